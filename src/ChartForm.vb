' The Windows Forms Designer half of a partial, non-inheritable form class that holds a large set
' of buttons, combo boxes, panels, dialogs and chart controls. Each control is a Friend WithEvents
' field, alongside private fixed-size arrays and flags whose upper bounds are set here.
' Construction resets two AppState flags and then builds the controls through InitializeComponent.
' Disposal releases the designer's component container before the base Form cleans up. The
' DesignerGenerated attribute marks the class as owned by the Designer, which rewrites its own
' sections when the form is edited visually, so manual changes there may not survive.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    'Richiesto da Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls with Handles clauses. Assigning a different
    ''' instance to a field moves those handlers to the new object, and each field stays Nothing
    ''' until it is assigned. Friend makes the controls reachable from anywhere in the same
    ''' assembly.
    ''' </summary>
    Friend WithEvents TastoEstrai As System.Windows.Forms.Button
    Friend WithEvents TastoCasi As System.Windows.Forms.Button
    Friend WithEvents cmdLabel As System.Windows.Forms.Button
    Friend WithEvents cmdBayes As System.Windows.Forms.Button
    Friend WithEvents FrameCluster As System.Windows.Forms.GroupBox
    Friend WithEvents Partition_Renamed As System.Windows.Forms.Button
    Friend WithEvents cmdWeight As System.Windows.Forms.Button
    Friend WithEvents cmdSent As System.Windows.Forms.Button
    Friend WithEvents CmdWord As System.Windows.Forms.Button
    Friend WithEvents FrameCluster2 As System.Windows.Forms.Button
    Friend WithEvents FramVar As System.Windows.Forms.GroupBox
    Friend WithEvents NewView As System.Windows.Forms.ComboBox
    Friend WithEvents RifCorpus As System.Windows.Forms.TextBox
    Friend WithEvents ExportDizio As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ComboCluster As System.Windows.Forms.ComboBox
    Friend WithEvents TastoUscita As System.Windows.Forms.Button
    Friend WithEvents TastoHelp As System.Windows.Forms.Button
    Friend WithEvents TastoSalva As System.Windows.Forms.Button
    ''' <summary>
    ''' Four ProEssentials chart controls (Pego here, Pe3do, Pesgo and Pepco further down) are kept
    ''' as separate fields, so each chart kind has its own instance and its own events.
    ''' </summary>
    Friend WithEvents Pego1 As Gigasoft.ProEssentials.Pego
    Friend WithEvents Pe3do1 As Gigasoft.ProEssentials.Pe3do
    Friend WithEvents Pesgo1 As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents MDiscourse As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MySimDoc As System.Windows.Forms.Button
    ''' <summary>
    ''' Each common dialog field holds one reusable dialog instance, so settings left on it, such as
    ''' a chosen file or colour, persist between uses while the form lives.
    ''' </summary>
    Friend WithEvents SalvaConNomePrint As System.Windows.Forms.PrintDialog
    Friend WithEvents NetOut As System.Windows.Forms.Button
    Friend WithEvents LastTwenty As System.Windows.Forms.Button
    Friend WithEvents ThemeStart As System.Windows.Forms.Button
    Friend WithEvents _OptSeq_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptSeq_0 As System.Windows.Forms.RadioButton
    Friend WithEvents MStop As System.Windows.Forms.Button
    Friend WithEvents SalvaConNomeColor As System.Windows.Forms.ColorDialog
    Friend WithEvents MContinue As System.Windows.Forms.Button
    Friend WithEvents MyFast As System.Windows.Forms.Button
    Friend WithEvents MySlow As System.Windows.Forms.Button
    Friend WithEvents FrameDinam As System.Windows.Forms.GroupBox
    Friend WithEvents ComboDin As System.Windows.Forms.ComboBox
    Friend WithEvents TastoEntrambe As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly without marshalling.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GrVariabili As System.Windows.Forms.ComboBox
    Friend WithEvents SalvaConNomeOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SalvaConNomeSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FrameFattore As System.Windows.Forms.ComboBox
    Friend WithEvents SalvaConNomeFont As System.Windows.Forms.FontDialog
    Friend WithEvents TabellaRepertori As System.Windows.Forms.RichTextBox
    Friend WithEvents GrLemmi As System.Windows.Forms.ComboBox
    Friend WithEvents FrameGrafici As System.Windows.Forms.GroupBox
    Friend WithEvents ComboPrimo As System.Windows.Forms.ComboBox
    Friend WithEvents FrameX As System.Windows.Forms.GroupBox
    Friend WithEvents ComboSecondo As System.Windows.Forms.ComboBox
    Friend WithEvents FrameY As System.Windows.Forms.GroupBox
    Friend WithEvents Pepco1 As Gigasoft.ProEssentials.Pepco
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents PanelOutput As System.Windows.Forms.Panel
    Friend WithEvents ComboFattore As System.Windows.Forms.ComboBox
    Friend WithEvents PanelInizio As System.Windows.Forms.Panel
    Friend WithEvents PanelTools As System.Windows.Forms.Panel
    Friend WithEvents PanelPuls As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LabCostruzione As System.Windows.Forms.Label
    Friend WithEvents LabArchiviazione As System.Windows.Forms.Label
    Friend WithEvents LabCaratterizzazione As System.Windows.Forms.Label
    Friend WithEvents LabPredisposizione As System.Windows.Forms.Label
    Friend WithEvents LabAnalisi As System.Windows.Forms.Label
    Friend WithEvents Image1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Picture1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TastoEsporta As System.Windows.Forms.Button
    Friend WithEvents OverTree As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowValuesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportTableInxlsFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportTableIncsvFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickRowsAndCellsForFurtherOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CBnewLem As System.Windows.Forms.RadioButton
    Friend WithEvents CBnewVar As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ReduceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnlargeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The Nevron gallery items are separate fields and need not be declared in numeric order; the
    ''' number in a name says nothing about position.
    ''' </summary>
    Friend WithEvents NButton3d As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents PanelGallery As System.Windows.Forms.Panel
    Friend WithEvents NGalleryItem1 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem2 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem3 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem5 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem6 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem7 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem8 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryPanel1 As Nevron.UI.WinForm.Controls.NGalleryPanel
    Friend WithEvents NGalleryItem9 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem10 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem11 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem12 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem13 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NGalleryItem4 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem14 As Nevron.UI.WinForm.Controls.NGalleryItem

    ''' <summary>
    ''' Visual Basic array declarations give the upper bound, not the length, so Labels(50) has 51
    ''' slots indexed 0 to 50.
    ''' </summary>
    Private Labels(50) As String       ' Labels temi
    Private _isBusy As Boolean
    Private _rowCount As Integer
    Private _columnCount As Integer
    Private _rowIndex As Integer
    Private _clusterCount As Integer
    Private _currentFile As String
    Private BaseValue As Single
    ''' <summary>
    ''' Each of these five arrays has 100001 elements, indices 0 to 100000, allocated when the form
    ''' is created. The Single arrays start at 0 and the String arrays start with every entry
    ''' Nothing; one Single array of this size takes about 400 KB.
    ''' </summary>
    Private Heights(100000) As Single
    Private Offsets(100000) As Single
    Private Descriptions(100000) As String
    Private ColumnTitles(100000) As String
    Private Codes(100000) As String
    ''' <summary>
    ''' Counts and PreviousCounts share the 0 to 50 range of Labels, 51 entries each, so an index
    ''' valid for one is valid for the others.
    ''' </summary>
    Private Counts(50) As Integer
    Private PreviousCounts(50) As Integer
    ''' <summary>
    ''' DataGrid is 51 by 51, which gives 2601 Double cells indexed 0 to 50 in both dimensions;
    ''' IndexGrid below has the same shape with Integer cells.
    ''' </summary>
    Private DataGrid(50, 50) As Double
    Private IndexGrid(50, 50) As Integer
    ''' <summary>
    ''' CubeData is 21 by 51 by 51, which gives 54621 Integers (about 218 KB), indexed 0 to 20 in
    ''' the first dimension and 0 to 50 in the other two.
    ''' </summary>
    Private CubeData(20, 50, 50) As Integer
    Private Markers(2) As Short
    ''' <summary>
    ''' LeftIndices and ColumnMap have 21 entries each, indices 0 to 20, the same range as the first
    ''' dimension of CubeData.
    ''' </summary>
    Private LeftIndices(20) As Integer
    Private ColumnMap(20) As Integer
    Private MaxValue As Integer
    Private _hasPartition As Boolean
    Private MatchCount As Integer
    ''' <summary>
    ''' IsBusy is a separate field from _isBusy. Names in Visual Basic ignore case, but the
    ''' underscore makes them distinct, so setting one leaves the other unchanged.
    ''' </summary>
    Private IsBusy As Boolean
    Private IsComplete As Boolean
    Private Is3dEnabled As Boolean
    Private Limit As Integer
    Private SelectionState As Integer
    Private IsReady As Boolean
    Private _filePaths() As String
    ''' <summary>
    ''' Only _isDirty and _imageToggled get explicit start values. Every other Boolean here starts
    ''' False by default, and _activeTabName's Nothing is already the String default.
    ''' </summary>
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' _table starts as Nothing, so any member access before a DataTable is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Private _table As DataTable
    Private _imageToggled As Boolean = True
    Private _activeTabName As String = Nothing
    Private _threshold As Single
    Private _ratio As Single

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, since every WithEvents field
    ''' below is Nothing until it does. DialogsEnabled and ComboReady are cleared first (RunSetupFlow clears DialogsEnabled on
    ''' its other paths; an earlier chart window leaves ComboReady set): InitializeComponent checks LogRadio,
    ''' whose handler refreshes the chart when DialogsEnabled is set, and FirstRadioButton, whose handler acts when ComboReady is.
    ''' </summary>
    Public Sub New()
        AppState.DialogsEnabled = False : AppState.ComboReady = False
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method under Just My Code. Try/Finally
    ''' guarantees that the base Form.Dispose runs, releasing the window handle and child controls,
    ''' even if disposing the container throws.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only when disposing is True. On the finalizer path
            ' (False) the objects they hold may already be finalized, and the guard also skips the
            ' call when no container was ever assigned.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' This call runs on both paths, so the base class always gets to clean up whatever the
            ' outcome of the block above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
