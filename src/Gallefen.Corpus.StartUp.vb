' Declares the designer side of a Windows Forms window: a constructor that runs
' InitializeComponent, a Dispose override that releases the components container, and fields for
' the form's controls, tooltip and menus. Controls declared WithEvents can be bound to handlers
' elsewhere in the partial class through Handles clauses. A few Integer and Short fields and two
' Boolean flags hold per-instance state that other members of the class can read and set.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class AnalysisForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The control fields below stay Nothing until InitializeComponent runs. DebuggerNonUserCode
    ''' makes the debugger step over this designer code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal e As Boolean)
        ' e is the disposing flag, so the components container is released only on an explicit
        ' Dispose call and left alone during finalization.
        If e Then
            ' _components stays Nothing when no component was added to it, and this check avoids a
            ' NullReferenceException in that case.
            If Not _components Is Nothing Then
                _components.Dispose()
            End If
        End If
        ' The base call runs whether e is True or False, so the form's own resources are released
        ' in both paths.
        MyBase.Dispose(e)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Unlike the controls below, this field is Public and not WithEvents, so no Handles clause can
    ''' bind to its events.
    ''' </summary>
    Public HelpToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Reassigning a WithEvents field moves its Handles-clause handlers to the new object, and
    ''' setting it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents _limitGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _classifyButton As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents _editContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _pasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _clearMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _option0Button As System.Windows.Forms.RadioButton
    Friend WithEvents _methodGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _method2Button As System.Windows.Forms.RadioButton
    Friend WithEvents _method1Button As System.Windows.Forms.RadioButton
    Friend WithEvents _secondGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _thirdGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents mmResult As System.Windows.Forms.TextBox
    Friend WithEvents _descriptionLabel As Nevron.UI.WinForm.Controls.NRichTextLabel
    Friend WithEvents _notesTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents _singleGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _exportContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _exportXlsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportCsvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _browseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents openTxtFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _firstPanel As System.Windows.Forms.Panel
    Friend WithEvents _clearButton As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents _objectiveGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _secondLabel As System.Windows.Forms.Label
    Friend WithEvents _option4Button As System.Windows.Forms.RadioButton
    Friend WithEvents _firstLabel As System.Windows.Forms.Label
    Friend WithEvents _option3Button As System.Windows.Forms.RadioButton
    Friend WithEvents _secondPanel As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents _variableComboBox As Nevron.UI.WinForm.Controls.NComboBox
    Friend WithEvents _progressBar As Nevron.UI.WinForm.Controls.NProgressBar
    Friend WithEvents _keywordLabel As System.Windows.Forms.Label
    Friend WithEvents _activeListView As System.Windows.Forms.ListView
    Friend WithEvents _variableLabel As System.Windows.Forms.Label
    Friend WithEvents _classLabel As System.Windows.Forms.Label
    Friend WithEvents _helpButton As Nevron.UI.WinForm.Controls.NButton

    Private _savedLeft As Integer
    Private _savedTop As Integer
    ''' <summary>
    ''' Short limits this value to -32768 through 32767. Under default overflow checking, storing a
    ''' larger Integer raises OverflowException.
    ''' </summary>
    Private _savedHeight As Short
    Private _savedRowIndex As Integer
    Private _savedRowCount As Short

    ''' <summary>
    ''' Both flags start False for every new instance of the form.
    ''' </summary>
    Private _isInitialized As Boolean = False
    Private _hasTwoItems As Boolean = False

#End Region


End Class
