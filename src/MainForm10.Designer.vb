<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents PanelKEY As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Sottoinsiemi As System.Windows.Forms.Button
    Friend WithEvents TastoTabella As System.Windows.Forms.Button
    Friend WithEvents FrameIndex As System.Windows.Forms.GroupBox
    Friend WithEvents FrameGrafici As System.Windows.Forms.GroupBox
    Friend WithEvents ComboMappe As System.Windows.Forms.ComboBox
    Friend WithEvents RifCorpus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelCom As System.Windows.Forms.Panel
    Friend WithEvents SelIndici As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenu3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SelectedItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowMembersOfTheSelectedItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveTheTableAsxlsxFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveTheTableAscsvFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAllCooccurrenceValuesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAllValuesOfTheSelectedIndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MyMeasure As System.Windows.Forms.Button
    Friend WithEvents GraficiCoppie As System.Windows.Forms.Button
    Friend WithEvents Picture1 As System.Windows.Forms.PictureBox
    Friend WithEvents LabPrimo As System.Windows.Forms.Label
    Friend WithEvents LabSecondo As System.Windows.Forms.Label
    Friend WithEvents PrimoL As System.Windows.Forms.Button
    Friend WithEvents SecondoL As System.Windows.Forms.Button
    Friend WithEvents PanMappe As System.Windows.Forms.Panel
    Friend WithEvents FrameAFC As System.Windows.Forms.GroupBox
    Friend WithEvents ComboFattore As System.Windows.Forms.ComboBox
    Friend WithEvents ComboSecondo As System.Windows.Forms.ComboBox
    Friend WithEvents ComboPrimo As System.Windows.Forms.ComboBox
    Friend WithEvents LabAsseY As System.Windows.Forms.Label
    Friend WithEvents LabAsseX As System.Windows.Forms.Label
    Friend WithEvents LABVTEST As System.Windows.Forms.Label
    Friend WithEvents mFrameGrafici As System.Windows.Forms.GroupBox
    Friend WithEvents mComboMappe As System.Windows.Forms.ComboBox
    Friend WithEvents mSottoinsiemi As System.Windows.Forms.Button
    Friend WithEvents mFrameTabelle As System.Windows.Forms.GroupBox
    Friend WithEvents mComboTabelle As System.Windows.Forms.ComboBox
    Friend WithEvents PanPuls As System.Windows.Forms.Panel
    Friend WithEvents TastoUscita As System.Windows.Forms.Button
    Friend WithEvents TastoSalva As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelOutput As System.Windows.Forms.Panel
    Friend WithEvents PanelT1 As System.Windows.Forms.Panel
    Friend WithEvents TastoUscitaT As System.Windows.Forms.Button
    Friend WithEvents TastoHelpT As System.Windows.Forms.Button
    Friend WithEvents TastoEsportaT As System.Windows.Forms.Button
    Friend WithEvents TastoSalvaT As System.Windows.Forms.Button
    Friend WithEvents PanelT2 As System.Windows.Forms.Panel
    Friend WithEvents ExportDizio As System.Windows.Forms.Button
    Friend WithEvents MappaMDS As System.Windows.Forms.Button
    Friend WithEvents Esplora As System.Windows.Forms.GroupBox
    Friend WithEvents SelOut As System.Windows.Forms.ComboBox
    Friend WithEvents ModelTest As System.Windows.Forms.Button
    Friend WithEvents RinominaTop As System.Windows.Forms.Button
    Friend WithEvents CmdDendro As System.Windows.Forms.Button
    Friend WithEvents TMappe As System.Windows.Forms.GroupBox
    Friend WithEvents ComboTemi As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GrMakAss As System.Windows.Forms.Button
    Friend WithEvents OverTree As System.Windows.Forms.Button
    Friend WithEvents TastoEsporta As System.Windows.Forms.Button
    Friend WithEvents TastoAdia As System.Windows.Forms.Button
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents TastoHelp As System.Windows.Forms.Button
    Friend WithEvents frTabelleAss As System.Windows.Forms.GroupBox
    Friend WithEvents tabAssociazioni As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ReduceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnlargeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents GMtopic As System.Windows.Forms.Button
    Friend WithEvents PanelRQA As System.Windows.Forms.Panel
    Friend WithEvents btGrMakerRQA As System.Windows.Forms.Button
    Friend WithEvents GroupBox3rqa As System.Windows.Forms.GroupBox
    Friend WithEvents cbVarRQA As System.Windows.Forms.ComboBox
    Friend WithEvents btExportRQA As System.Windows.Forms.Button
    Friend WithEvents btRenameRQA As System.Windows.Forms.Button
    Friend WithEvents GroupBox1rqa As System.Windows.Forms.GroupBox
    Friend WithEvents cbTableRQA As System.Windows.Forms.ComboBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2rqa As System.Windows.Forms.GroupBox
    Friend WithEvents PanelInizio As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxDyn As System.Windows.Forms.GroupBox
    Friend WithEvents btSimilar As System.Windows.Forms.RadioButton
    Friend WithEvents btMarkov As System.Windows.Forms.RadioButton
    Friend WithEvents btRQA As System.Windows.Forms.RadioButton
    Friend WithEvents btTopic As System.Windows.Forms.RadioButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btRealT As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Pesgo1 As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents Pego1 As Gigasoft.ProEssentials.Pego
    Friend WithEvents ImageListGallery As System.Windows.Forms.ImageList
    Friend WithEvents LabelGallery As System.Windows.Forms.Label
    Friend WithEvents PictGallery As System.Windows.Forms.PictureBox
    Friend WithEvents PanelGallery As System.Windows.Forms.Panel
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
    Friend WithEvents NGalleryItem46 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem47 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem48 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents NGalleryItem49 As Nevron.UI.WinForm.Controls.NGalleryItem

    Private _analysisData As AnalysisData
    Private _tableNames() As String
    Private _coordinates()() As Double
    Private _distances()() As Double
    Private _threshold As Decimal = 250D
    Private _stringFormat As System.Drawing.StringFormat
    Private _entries(500) As String
    Private _selectedIndex As Short
    Private _rowCount As Integer
    Private _rowIndex As Integer
    Private _columnIndex As Integer
    Private _maxScaleX As Single
    Private _maxScaleY As Single
    Private _dataMode As Short
    Private _rowCount2 As Integer
    Private _statusInfo As String
    Private _currentTable As String
    Private _tableTitle As String
    Private _recordCountCurrent As Integer
    Private _displayLimit As Integer
    Private _stepSize As Integer
    Private _windowSize As Integer
    Private _offsetX As Single
    Private _offsetY As Single
    Private _chartType As Short
    Private _categoryMax As Integer
    Private _categoryCount As Integer
    Private _lag As Integer
    Private _plotIndex As Integer
    Private _annotationIndex As Integer
    Private ReplaceIndex As Integer
    Private TitleSuffix As String
    Private _recordCountStored As Integer
    Private _columnIndex2 As Integer
    Private PageOffset As Integer
    Private _scaledValue As Single
    Private _annotationTexts() As String
    Private _loadStage As Short
    Private _isBusy As Boolean = False
    Private _selectedName As String
    Private StatusText As String = String.Empty
    Private IsInitialized As Boolean = False
    Private _fileNames() As String
    Private _labels(16) As String
    Private _hasPendingSelection As Boolean = False
    Private _autoSave As Boolean = True
    Private _language As String = String.Empty
    Private _imageToggled As Boolean = True
    Private ReportShown As Boolean = False
    Private ButtonCaption As String = Nothing

    Public Sub New()
        AppState.ShowForm = False
        AppState.FormReady = False
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
