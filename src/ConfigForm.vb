' Defines the configuration window's controls and its per-session state. The constructor calls
' InitializeComponent, the usual designer-generated method that builds the control tree, before
' any field below is used. Dispose then releases the component container before the base form
' tears down its own window handle and child controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class ConfigForm
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these controls WithEvents lets Handles clauses in the class attach to their
    ''' events, and assigning a new control to a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents _panelKwic As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _kwicGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _panelKey As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _keyGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _groupKwicOptions As System.Windows.Forms.GroupBox
    Friend WithEvents _richSegment As System.Windows.Forms.RichTextBox
    Friend WithEvents _richVariable As System.Windows.Forms.RichTextBox
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _panelPuls As Panel
    Friend WithEvents _groupSubsetType As GroupBox
    Friend WithEvents _rdSubset As RadioButton
    Friend WithEvents _rdCorpus As RadioButton
    Friend WithEvents _groupUnitType As GroupBox
    Friend WithEvents _rdLemmas As RadioButton
    Friend WithEvents _rdWords As RadioButton
    Friend WithEvents _groupMinMaxOcc As GroupBox
    Friend WithEvents _numMax As NumericUpDown
    Friend WithEvents _numMin As NumericUpDown
    Friend WithEvents _groupDisplay As GroupBox
    Friend WithEvents _rdNgramDisplay As RadioButton
    Friend WithEvents _rdWordsDisplay As RadioButton
    Friend WithEvents _panelDisplay As Panel
    Friend WithEvents _lblReplace As Label
    Friend WithEvents _btnReplaceAll As Button
    Friend WithEvents _btnReplace As Button
    Friend WithEvents _txtReplacement As TextBox
    Friend WithEvents _btnFindNext As Button
    Friend WithEvents _btnFind As Button
    Friend WithEvents _chkMatchCase As CheckBox
    Friend WithEvents _txtSearchTerm As TextBox
    Friend WithEvents _lblSearch As Label
    Friend WithEvents _groupMultiword As GroupBox
    Friend WithEvents _btnApply As Button
    Friend WithEvents _btnRead As Button
    Friend WithEvents _btnCompare As Button
    Friend WithEvents _numNgram As NumericUpDown
    Friend WithEvents _groupNgram As GroupBox
    Friend WithEvents _numRight As NumericUpDown
    Friend WithEvents _numLeft As NumericUpDown
    Friend WithEvents _btnSpanGo As Button
    Friend WithEvents _lblRight As Label
    Friend WithEvents _lblLeft As Label
    Friend WithEvents _lblWord As System.Windows.Forms.Label
    Friend WithEvents _btnWordTree As Button
    Friend WithEvents _toolStrip As ToolStrip
    Friend WithEvents _toolStripButton As ToolStripButton
    Friend WithEvents _toolStripSplit As ToolStripSplitButton
    Friend WithEvents _reduceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _enlargeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents _toolStripButtonSecond As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' These plain state fields are not wired to any control; fields without an initializer start
    ''' as Nothing for strings and arrays, and 0 for integers.
    ''' </summary>
    Private _selectedWord As String
    Private _selectedLemma As String
    Private _firstIndex As Integer
    Private _lastIndex As Integer
    Private _corpusPath As String
    Private _reportTitle As String
    Private _saveName As String
    Private _searchCount As Integer
    Private _outputText As String
    Private _contextWidth As Integer
    Private _contextLimit As Integer
    Private _selectedFiles As String()
    ''' <summary>
    ''' In Visual Basic, field initializers run after the base Form constructor and before
    ''' InitializeComponent, so these values are already set if an event fires during control setup.
    ''' </summary>
    Private _pageIndex As Integer = 0
    Private _isBusy As Boolean = False
    Private _isLoaded As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first, since every WithEvents control field is Nothing until it
    ''' does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the container throws.
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects must not be touched. The Nothing check covers a form that never created a
            ' component container.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
