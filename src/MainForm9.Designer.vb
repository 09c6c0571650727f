<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal e As Boolean)
        Try
            If e AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(e)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents _rifCorpusBox As System.Windows.Forms.TextBox
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _exitButton As System.Windows.Forms.Button
    Friend WithEvents _pegoChart As Gigasoft.ProEssentials.Pego
    Friend WithEvents _pe3doChart As Gigasoft.ProEssentials.Pe3do
    Friend WithEvents _pesgoChart As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents _imageList As System.Windows.Forms.ImageList
    Friend WithEvents _waitLabel As System.Windows.Forms.Label
    Friend WithEvents _printDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents _colorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents _timer As System.Windows.Forms.Timer
    Friend WithEvents _drawComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _fontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents _graphSelectorBox As System.Windows.Forms.ComboBox
    Friend WithEvents _graphFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _firstComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _xFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _secondComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _yFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _outputPanel As System.Windows.Forms.Panel
    Friend WithEvents _pulsePanel As System.Windows.Forms.Panel
    Friend WithEvents _matrixClusterLabel As System.Windows.Forms.Label
    Friend WithEvents _shortHelpLabel As System.Windows.Forms.Label
    Friend WithEvents _saveButton As System.Windows.Forms.Button
    Friend WithEvents _autoValuesButton As System.Windows.Forms.Button
    Friend WithEvents _anacoTable As System.Windows.Forms.RichTextBox
    Friend WithEvents _picture2Box As System.Windows.Forms.PictureBox
    Friend WithEvents _label5 As System.Windows.Forms.Label
    Friend WithEvents _image1Box As System.Windows.Forms.PictureBox
    Friend WithEvents _clusterButton As System.Windows.Forms.Button
    Friend WithEvents _suggestionBox As System.Windows.Forms.PictureBox
    Friend WithEvents _dataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _svdFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _svdSummaryButton As System.Windows.Forms.Button
    Friend WithEvents _svdWordsButton As System.Windows.Forms.Button
    Friend WithEvents _contextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _saveAsXlsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _saveAsCsvItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _toolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _clusterSvdButton As System.Windows.Forms.Button
    Friend WithEvents _tsneButton As System.Windows.Forms.Button
    Friend WithEvents _galleryItem1 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem2 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem3 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem4 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem5 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem6 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem7 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem8 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem9 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem10 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem11 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem12 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem13 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem14 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem15 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem16 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem17 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem18 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem19 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem20 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem21 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem22 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem23 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem24 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem25 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem26 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem27 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem28 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem29 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem30 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem31 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem32 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem33 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem34 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem35 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem36 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem37 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem38 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem39 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents _galleryItem40 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem412 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem422 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem432 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem442 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem452 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents SecondImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents PrimaryPicture2 As System.Windows.Forms.PictureBox
    Friend WithEvents TitleLabel3 As System.Windows.Forms.Label
    Friend WithEvents GalleryPicture2 As System.Windows.Forms.PictureBox
    Friend WithEvents GalleryLabel2 As System.Windows.Forms.Label
    Friend WithEvents GalleryImages2 As System.Windows.Forms.ImageList
    Friend WithEvents GalleryPanel2 As Nevron.UI.WinForm.Controls.NGalleryPanel

    Private _counterA As Integer
    Private _shortStateA As Short
    Private PlotResult As Short
    Private _textStateA As String
    Private _intStateA As Integer
    Private _intStateB As Integer
    Private _intStateC As Integer
    Private _intStateD As Integer
    Private _intStateE As Integer
    Private _intStateF As Integer
    Private _intStateG As Integer
    Private PointCount As Integer
    Private ThresholdIndex As Integer
    Private PlotLabel As String
    Private _textStateC As String
    Private _intStateJ As Integer
    Private _textStateD As String
    Private _intStateK As Integer
    Private _intStateL As Integer
    Private _textStateE As String
    Private _textStateF As String
    Private _textStateG As String
    Private _intStateM As Integer
    Private _intStateN As Integer
    Private _intStateO As Integer
    Private _textStateH As String
    Private _textStateI As String
    Private _flagA As Boolean = False
    Private _lastDialogResult As Short
    Private _intStateP As Integer
    Private _textStateJ As String
    Private _textStateK As String
    Private _intStateQ As Integer
    Private RowCount As Integer
    Private _floatStateA As Single
    Private _floatStateB As Single
    Private _intStateS As Integer
    Private _flagB As Boolean
    Private _intStateT As Integer
    Private _rowIndex As Integer
    Private ColumnIndex As Integer
    Private _intStateW As Integer
    Private _baseLimit As Short
    Private _currentUser As String
    Private _intStateX As Integer
    Private _intStateY As Integer
    Private _intStateZ As Integer
    Private _flagC As Boolean = False
    Private _flagD As Boolean = False
    Private _analysisEngine As AnalysisData
    Private _documentTitles As String()
    Private _documentMatrix As Double()()
    Private _resultData As Double()()
    Private _flagE As Boolean = True
End Class
