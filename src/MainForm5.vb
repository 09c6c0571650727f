' Designer-generated partial form that declares the window's controls and dialogs: a corpus path
' box, help, exit and output buttons, tab pages holding data grids, radio-button panels, a context
' menu and a tool strip with save-as-table items. The constructor builds these controls through
' InitializeComponent, and Dispose releases the component container before handing off to the base
' form. The private fields at the end hold scan, paging, font-size, occurrence-limit and status
' state for the form's other members to share.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents fields start as Nothing, and under VB rules their Handles subscriptions attach
    ''' only when a control is assigned to the field, so code that relies on those events should run
    ''' after InitializeComponent.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The flag is True when called through Dispose() rather than from the finalizer, and only
        ' then is it proper to release other managed components.
        If disposing Then
            ' The container can still be Nothing if no components were ever added to it.
            If _componentContainer IsNot Nothing Then
                _componentContainer.Dispose()
            End If
        End If
        ' Runs on both paths, so the base form always gets to release its window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _componentContainer As System.ComponentModel.IContainer

    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents CorpusPathBox As System.Windows.Forms.TextBox
    Public WithEvents HelpButton As System.Windows.Forms.Button
    Public WithEvents ExitButton As System.Windows.Forms.Button
    Public WithEvents OutputButton As System.Windows.Forms.Button
    ''' <summary>
    ''' These dialogs are declared without WithEvents, so no Handles clause can bind to their
    ''' events.
    ''' </summary>
    Public OpenCorpusDialog As System.Windows.Forms.OpenFileDialog
    Public SaveResultDialog As System.Windows.Forms.SaveFileDialog
    Public FontChooser As System.Windows.Forms.FontDialog
    Public ColorChooser As System.Windows.Forms.ColorDialog
    Public PrintChooser As System.Windows.Forms.PrintDialog
    Friend WithEvents SecondTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SecondDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TabImageList As System.Windows.Forms.ImageList
    Friend WithEvents FourthContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FourthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ThirdDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents FirstPanel As System.Windows.Forms.Panel
    Friend WithEvents SecondPanel As System.Windows.Forms.Panel
    Friend WithEvents TotalListBox As System.Windows.Forms.TextBox
    Friend WithEvents SubsetsRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CorpusRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ThirdPanel As System.Windows.Forms.Panel
    Friend WithEvents SixthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomizedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents AutomaticRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ThirdLabel As System.Windows.Forms.Label
    Friend WithEvents FirstTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SecondTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CancelGrid As System.Windows.Forms.DataGridView
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents FirstToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitToolButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ReduceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnlargeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveTableAsXlsxMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveTableAsCsvMenuItem As System.Windows.Forms.ToolStripMenuItem

#Region "Form-level variables"

    ''' <summary>
    ''' Until assigned, these fields hold their type defaults: 0 for the numbers, Nothing for the
    ''' strings, False for the flag.
    ''' </summary>
    Private _scanIndex As Integer
    Private _lastSearchText As String
    Private _processedCount As Long
    Private _currentPage As Integer
    Private _fontSizeStep As Short
    Private _exportFileName As String
    ''' <summary>
    ''' Short caps these limits at 32767; with VB's default overflow checking, narrowing a larger
    ''' value such as 40000 into them throws OverflowException.
    ''' </summary>
    Private _minimumOccurrences As Short
    Private _maximumOccurrences As Short
    Private _analysisLabelText As String
    Private _hasPendingChanges As Boolean
    Private _statusText As String

#End Region

End Class
