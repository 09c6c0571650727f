<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm6
    Inherits System.Windows.Forms.Form

    Public Sub New()
        AppState.FormReady = False
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents _corpusRefBox As System.Windows.Forms.TextBox
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _imageList As System.Windows.Forms.ImageList
    Friend WithEvents _printSaveDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents _colorSaveDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents _openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _fontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents _outputPanel As System.Windows.Forms.Panel
    Friend WithEvents _pulsePanel As System.Windows.Forms.Panel
    Friend WithEvents _saveXlsButton As System.Windows.Forms.Button
    Friend WithEvents _gridContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _gridMenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _gridMenuItemThree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _cellContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _showValuesItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportXlsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportCsvItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _clickHelpItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rowsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _rowsOptionTwo As System.Windows.Forms.RadioButton
    Friend WithEvents _rowsOptionOne As System.Windows.Forms.RadioButton
    Friend WithEvents _rowsLabel As System.Windows.Forms.Label
    Friend WithEvents _valuesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _valuesOptionTwo As System.Windows.Forms.RadioButton
    Friend WithEvents _valuesOptionOne As System.Windows.Forms.RadioButton
    Friend WithEvents _valuesLabel As System.Windows.Forms.Label
    Friend WithEvents _contextLabel As System.Windows.Forms.Label
    Friend WithEvents _contextOptionTwo As System.Windows.Forms.RadioButton
    Friend WithEvents _contextOptionOne As System.Windows.Forms.RadioButton
    Friend WithEvents _subsetCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _modCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _varCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _contextGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _subsetHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents _subsetLabel As System.Windows.Forms.Label
    Friend WithEvents _subsetOneLabel As System.Windows.Forms.Label
    Friend WithEvents _varLabel As System.Windows.Forms.Label
    Friend WithEvents _tableButton As System.Windows.Forms.Button
    Friend WithEvents _heatMapItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _analysisButton As System.Windows.Forms.Button
    Friend WithEvents _toolStrip As System.Windows.Forms.ToolStrip

    Private _rowIndex As Integer
    Private _stateTwo As Integer
    Private _colIndex As Integer


    ' The layout code's container for the components (ToolTip, menus, ImageList, Timer) is the
    ' one Dispose releases.
    Private Property dst() As System.ComponentModel.IContainer
        Get
            Return components
        End Get
        Set(ByVal value As System.ComponentModel.IContainer)
            components = value
        End Set
    End Property
    Private Function GetMaxColLabel() As Label
        Return MaxColLabel
    End Function
    Private Sub SetMaxColLabel(ByVal value As Label)
        MaxColLabel = value
    End Sub
    Private Function GetExecuteButton() As Nevron.UI.WinForm.Controls.NButton
        Return ExecuteButton
    End Function
    Private Sub SetExecuteButton(ByVal value As Nevron.UI.WinForm.Controls.NButton)
        ExecuteButton = value
    End Sub
    Private Function GetFormCountBox() As TextBox
        Return FormCountBox
    End Function
    Private Sub SetFormCountBox(ByVal value As TextBox)
        FormCountBox = value
    End Sub
    Private Function GetLemmaCountBox() As TextBox
        Return LemmaCountBox
    End Function
    Private Sub SetLemmaCountBox(ByVal value As TextBox)
        LemmaCountBox = value
    End Sub
    Private Function GetMinColLabel() As Label
        Return MinColLabel
    End Function
    Private Sub SetMinColLabel(ByVal value As Label)
        MinColLabel = value
    End Sub
    Private Function GetTopicUpDown() As NumericUpDown
        Return TopicNumeric
    End Function
    Private Sub SetTopicUpDown(ByVal value As NumericUpDown)
        TopicNumeric = value
    End Sub
    Private Function GetToolStripButton1() As ToolStripButton
        Return ToolStripButton1
    End Function
    Private Sub SetToolStripButton1(ByVal value As ToolStripButton)
        ToolStripButton1 = value
    End Sub
    Private Function GetToolStripButton2() As ToolStripButton
        Return ToolStripButton2
    End Function
    Private Sub SetToolStripButton2(ByVal value As ToolStripButton)
        ToolStripButton2 = value
    End Sub
    Private Function GetToolStripSplitButton() As ToolStripSplitButton
        Return ToolStripSplitButton
    End Function
    Private Sub SetToolStripSplitButton(ByVal value As ToolStripSplitButton)
        ToolStripSplitButton = value
    End Sub
    Private Function GetReduceMenuItem() As ToolStripMenuItem
        Return ReduceItem
    End Function
    Private Sub SetReduceMenuItem(ByVal value As ToolStripMenuItem)
        ReduceItem = value
    End Sub
    Private Function GetEnlargeMenuItem() As ToolStripMenuItem
        Return EnlargeItem
    End Function
    Private Sub SetEnlargeMenuItem(ByVal value As ToolStripMenuItem)
        EnlargeItem = value
    End Sub
    Private Function GetToolStripTextBox() As ToolStripTextBox
        Return ToolStripTextBox
    End Function
    Private Sub SetToolStripTextBox(ByVal value As ToolStripTextBox)
        ToolStripTextBox = value
    End Sub

    ' Older names the code uses for the controls above.
    Private ReadOnly Property term1_GW() As ComboBox
        Get
            Return LimitCombo
        End Get
    End Property
    Private ReadOnly Property TbxWordSel() As ComboBox
        Get
            Return LimitCombo
        End Get
    End Property
    Private ReadOnly Property Cmb_SingleTexts_Semantic() As ComboBox
        Get
            Return LimitCombo
        End Get
    End Property
    Private ReadOnly Property Cmb_CT_Keywords_choice() As ContextMenuStrip
        Get
            Return CellMenu
        End Get
    End Property
    Private ReadOnly Property F01_BiblioAnalysis_Menu() As ContextMenuStrip
        Get
            Return CellMenu
        End Get
    End Property
    Private ReadOnly Property Btn_Allarga_Chiavi() As Nevron.UI.WinForm.Controls.NButton
        Get
            Return ExecuteButton
        End Get
    End Property
    Private ReadOnly Property Btn_Run_CT_Keywords() As ToolStripButton
        Get
            Return ToolStripButton1
        End Get
    End Property
    Private ReadOnly Property ExecuteToolButton() As ToolStripButton
        Get
            Return ToolStripButton1
        End Get
    End Property
    Private ReadOnly Property NumericUpDown1() As NumericUpDown
        Get
            Return TopicNumeric
        End Get
    End Property
    Private ReadOnly Property numDocInt() As NumericUpDown
        Get
            Return TopicNumeric
        End Get
    End Property
    Private ReadOnly Property Panel1() As ToolStrip
        Get
            Return MainToolStrip
        End Get
    End Property
    Private ReadOnly Property TextBox1() As ToolStripButton
        Get
            Return ToolStripButton1
        End Get
    End Property
    Friend StemPanel As New Panel
    Friend StemmingCBtn As New CheckBox
End Class
