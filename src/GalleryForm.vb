' Declares the designer half of a Windows Forms window that owns a large set of controls: Nevron
' gallery items and buttons, Gigasoft ProEssentials chart controls, grids, list views, menus,
' dialogs and a timer. It also holds private state fields that other parts of the class use. The
' constructor runs InitializeComponent before anything else can touch these fields. The Dispose
' override releases the component container first and then hands off to the base form, so the
' window and its child controls are torn down last.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class GalleryForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal e As Boolean)
        ' The Try/Finally makes the base Dispose run even when disposing the container throws, so
        ' the form's window handle and child controls are still released.
        Try
            ' When e is True, the call came from an explicit Dispose and managed objects may be
            ' released. When it is False, the call came from the finalizer path and the container
            ' is skipped. The container stays Nothing when no non-visual component needed one,
            ' hence the null check.
            If e AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' This runs after the container is emptied. The base form then disposes its child
            ' controls and destroys its window handle.
            MyBase.Dispose(e)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field lets Handles clauses elsewhere in the class bind to the control's
    ''' events. Assigning a new instance to such a field moves those handlers from the old instance
    ''' to the new one. Friend access lets any code in the same assembly reach the controls
    ''' directly.
    ''' </summary>
    Friend WithEvents LabLista As System.Windows.Forms.GroupBox
    Friend WithEvents RifCorpus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TastoUscita As System.Windows.Forms.Button
    Friend WithEvents TastoHelp As System.Windows.Forms.Button
    ''' <summary>
    ''' These three fields are separate ProEssentials chart control types. Each one is declared and
    ''' disposed independently of the others.
    ''' </summary>
    Friend WithEvents Pego1 As Gigasoft.ProEssentials.Pego
    Friend WithEvents Pe3do1 As Gigasoft.ProEssentials.Pe3do
    Friend WithEvents Pesgo1 As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' The SalvaConNome prefix is shared by a print, a color, an open, a save and a font dialog. Go
    ''' by each field's declared type, not its name.
    ''' </summary>
    Friend WithEvents SalvaConNomePrint As System.Windows.Forms.PrintDialog
    Friend WithEvents SalvaConNomeColor As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can update the controls
    ''' here without marshaling calls.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TDisegna As System.Windows.Forms.ComboBox
    Friend WithEvents SalvaConNomeOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SalvaConNomeSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SalvaConNomeFont As System.Windows.Forms.FontDialog
    Friend WithEvents TabellaAnaco As System.Windows.Forms.RichTextBox
    Friend WithEvents SelGraf As System.Windows.Forms.ComboBox
    Friend WithEvents FrameGrafici As System.Windows.Forms.GroupBox
    Friend WithEvents ComboPrimo As System.Windows.Forms.ComboBox
    Friend WithEvents FrameX As System.Windows.Forms.GroupBox
    Friend WithEvents ComboSecondo As System.Windows.Forms.ComboBox
    Friend WithEvents FrameY As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' This DataGridView sits among the output panels below. Its rows and cells are reached through
    ''' this single field.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents PanelOutput As System.Windows.Forms.Panel
    Friend WithEvents PanelTools As System.Windows.Forms.Panel
    Friend WithEvents PanelPuls As System.Windows.Forms.Panel
    Friend WithEvents ListaVariabili As System.Windows.Forms.ComboBox
    Friend WithEvents FrameVTest As System.Windows.Forms.GroupBox
    Friend WithEvents FrameFattore As System.Windows.Forms.ComboBox
    Friend WithEvents TastoSalva As System.Windows.Forms.Button
    Friend WithEvents GrAutovalori As System.Windows.Forms.Button
    Friend WithEvents Marca As System.Windows.Forms.PictureBox
    Friend WithEvents LabVarScelta As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    ''' <summary>
    ''' Two context menu strips are declared, ContextMenu3 and ContextMenu1. The tool strip menu
    ''' items declared after each one are separate fields, so a handler can tell items apart by
    ''' which field raised the event.
    ''' </summary>
    Friend WithEvents ContextMenu3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SPanel As System.Windows.Forms.Panel
    Friend WithEvents SFrame1 As System.Windows.Forms.GroupBox
    Friend WithEvents SListaVariabili As System.Windows.Forms.ComboBox
    Friend WithEvents BotAnalisi As System.Windows.Forms.Button
    Friend WithEvents ExportDizio As System.Windows.Forms.Button
    Friend WithEvents SListView1 As System.Windows.Forms.ListView
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowValuesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportTableInxlsFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportTableIncsvFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickRowsAndCellsForFurtherOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCluster As System.Windows.Forms.Button
    Friend WithEvents OverTree As System.Windows.Forms.Button
    Friend WithEvents CorTree As System.Windows.Forms.Button
    Friend WithEvents HeatMapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupSpec As System.Windows.Forms.GroupBox
    Friend WithEvents btnCHI As System.Windows.Forms.Button
    Friend WithEvents btnAnalisi1 As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Despite its name, this field is typed as a ToolStripSplitButton, not a separator. It can
    ''' raise its own Click event and also carry a drop-down of items.
    ''' </summary>
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ReduceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnlargeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Two of the buttons are Nevron NButton controls rather than standard Windows Forms buttons.
    ''' Their events and properties follow the Nevron control, not System.Windows.Forms.Button.
    ''' </summary>
    Friend WithEvents ConfermaAnalisi As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents NButton3d As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents LabelGallery As System.Windows.Forms.Label
    Friend WithEvents PictGallery As System.Windows.Forms.PictureBox
    Friend WithEvents PanelGallery As System.Windows.Forms.Panel
    Friend WithEvents ImageListGallery As System.Windows.Forms.ImageList
    ''' <summary>
    ''' There are forty-seven NGalleryItem fields numbered 1 to 47. NGalleryPanel1 is declared
    ''' between items 45 and 46, so declaration order does not follow the numbering.
    ''' </summary>
    Friend WithEvents NGalleryItem1 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem2 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem3 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem4 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem5 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem6 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem7 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem8 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem9 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem10 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem11 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem12 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem13 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem14 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem15 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem16 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem17 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem18 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem19 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem20 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem21 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem22 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem23 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem24 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem25 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem26 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem27 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem28 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem29 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem30 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem31 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem32 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem33 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem34 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem35 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem36 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem37 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem38 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem39 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem40 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem41 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem42 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem43 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem44 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem45 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryPanel1 As Nevron.UI.WinForm.Controls.NGalleryPanel
    Friend WithEvents NGalleryItem46 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem47 As Nevron.UI.WinForm.Controls.NGalleryItem

    ''' <summary>
    ''' None of these state fields has an initializer. Integer and Short fields start at 0 and
    ''' String fields start at Nothing until code in the class assigns them. Code that reads a
    ''' string field before it is set must allow for Nothing.
    ''' </summary>
    Private MaxValue As Integer
    Private _selectedIndex As Short
    Private _selectedSubset As Short
    Private _corpusPath As String
    Private CurrentIndex As Integer
    Private ColumnIndex As Integer
    Private _margin As Integer
    Private GraphMode As Short
    Private PointCount As Integer
    Private _rowIndex As Integer
    Private ChartLabel As String
    Private TotalValue As Integer
    Private FirstMenuText As String
    Private SecondMenuText As String
    Private KeyCount As Integer
    Private ItemCount As Integer
    Private _currentItemText As String
    Private _outputFormat As String
    Private _analysisLabel As String
    Private _analysisIndex As Integer
    Private _matchedValue As String
    Private _measureIndex As Short
    Private _occurrenceLabel As String
    Private RowCount As Integer
    Private _totalLemmas As Integer
    Private _isLoaded As Boolean
    Private AnnotationIndex As Integer
    Private _windowEnd As Integer
    Private RowTotal As Integer
    Private _pageCount As Integer
    Private SearchText As String
    Private _level As Integer
    Private _languageCode As String
    Private _threshold As Integer
    Private _minFrequency As Integer
    Private _maxFrequency As Integer
    Private RowCount2 As Integer
    ''' <summary>
    ''' These four Booleans are the only state fields with initializers. They are set before the
    ''' constructor body runs. _isInitialized starts True while the other three start False.
    ''' </summary>
    Private _fileNameOverride As Boolean = False
    Private IsFollowUpShown As Boolean = False
    Private _showTrees As Boolean = False
    Private _isInitialized As Boolean = True

    ''' <summary>
    ''' Every control field above stays Nothing until InitializeComponent runs here. Any code that
    ''' reads those fields must therefore run only after construction.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
