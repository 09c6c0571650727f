<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides Dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents Attendere As System.Windows.Forms.Label
    Friend WithEvents LabVersione As System.Windows.Forms.Label
    Friend WithEvents PathStrip As System.Windows.Forms.Button
    Friend WithEvents SettingsStrip As System.Windows.Forms.Button
    Friend WithEvents FrameTT2 As System.Windows.Forms.PictureBox
    Friend WithEvents FrameTT3 As System.Windows.Forms.Panel
    Friend WithEvents MyNinterface As System.Windows.Forms.Label
    Friend WithEvents frecciavanzate As System.Windows.Forms.PictureBox
    Friend WithEvents Warning As System.Windows.Forms.PictureBox
    Friend WithEvents PanelMenuItems As System.Windows.Forms.Panel
    Friend WithEvents barrasfondoA As System.Windows.Forms.Panel
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DetachSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanNormalizza As System.Windows.Forms.Panel
    Friend WithEvents Image3 As System.Windows.Forms.PictureBox
    Friend WithEvents Image4 As System.Windows.Forms.PictureBox
    Friend WithEvents Image5 As System.Windows.Forms.PictureBox
    Friend WithEvents Image6 As System.Windows.Forms.PictureBox
    Friend WithEvents Descrizione As System.Windows.Forms.Label
    Friend WithEvents tmrValidate As System.Windows.Forms.Timer
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents MoveSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents Demo As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageMail As System.Windows.Forms.PictureBox
    Friend WithEvents ImageIntern As System.Windows.Forms.PictureBox
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents LabOpzioni As System.Windows.Forms.Label
    Friend WithEvents MyLevel As System.Windows.Forms.PictureBox
    Friend WithEvents tmrRLC As System.Windows.Forms.Timer
    Friend WithEvents Pictm5 As System.Windows.Forms.PictureBox
    Friend WithEvents Pictm4 As System.Windows.Forms.PictureBox
    Friend WithEvents Pictm3 As System.Windows.Forms.PictureBox
    Friend WithEvents Pictm1 As System.Windows.Forms.PictureBox
    Friend WithEvents Pictm2 As System.Windows.Forms.PictureBox
    Friend WithEvents PanGrid As System.Windows.Forms.Panel
    Friend WithEvents TabGrid As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents cscheme As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ImageTL1 As System.Windows.Forms.PictureBox
    Friend WithEvents fraNTP As System.Windows.Forms.GroupBox
    Friend WithEvents shpValidateNTP As System.Windows.Forms.PictureBox
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents lblNTPMessage As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblAuth As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MyProjectsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LexicalToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DictionaryBuildingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextScreeningToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopWordListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultiWordListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WordSegmentationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OtherToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VariableManagerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CorpusAdvancedSearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContigencyTablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuickStartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeyWordsListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupMenu As System.Windows.Forms.Panel
    Friend WithEvents GroupTool2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents LabMenu6 As System.Windows.Forms.Button
    Friend WithEvents LabMenu5 As System.Windows.Forms.Button
    Friend WithEvents GroupTool As System.Windows.Forms.Panel
    Friend WithEvents Built As System.Windows.Forms.Label
    Friend WithEvents fraRLC As System.Windows.Forms.GroupBox
    Friend WithEvents lblRLS_IP As System.Windows.Forms.Label
    Friend WithEvents lblRLCMessage As System.Windows.Forms.Label
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents PanAggiunto As System.Windows.Forms.Panel
    Friend WithEvents Suppo3 As System.Windows.Forms.Panel
    Friend WithEvents MyInterface As System.Windows.Forms.ComboBox
    Friend WithEvents Suppo4 As System.Windows.Forms.Panel
    Friend WithEvents Dark As System.Windows.Forms.RadioButton
    Friend WithEvents Blue As System.Windows.Forms.RadioButton
    Friend WithEvents Silver As System.Windows.Forms.RadioButton
    Friend WithEvents Suppo2 As System.Windows.Forms.Panel
    Friend WithEvents showAll As System.Windows.Forms.RadioButton
    Friend WithEvents useDefault As System.Windows.Forms.RadioButton
    Friend WithEvents Suppo1 As System.Windows.Forms.Panel
    Friend WithEvents mnutualista As System.Windows.Forms.Label
    Friend WithEvents Rimuovi As System.Windows.Forms.Label
    Friend WithEvents HBeginner As System.Windows.Forms.PictureBox
    Friend WithEvents IdentifierListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LicenseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActivateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents myinterfaccia As System.Windows.Forms.Label
    Friend WithEvents ProvvCorpus As System.Windows.Forms.Label
    Friend WithEvents LabMenu4 As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents LabMenu3 As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents LabMenu2 As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents LabMenu1 As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents WordEmbeddingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeyContextsOfThematicWordsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WizardSupervisedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private _pendingMessage As String
    Private _hasPendingNotice As Boolean
    Private _retryCount As Integer
    Private _progressValue As Integer
    Private _totalItems As Integer
    Private _currentItem As Integer
    Private _hasPendingUpdate As Boolean
    Private _isValidated As Boolean
    Private _isRunning As Boolean
    Private _serverAddress As String
    Private _elapsedStartTicks As Long
    Private _lastSentBytes As Long
    Private _lastReceivedBytes As Long
    Private _totalBytesSent As Long
    Private _totalBytesReceived As Long
    Private _lastCheckTicks As Long
    Private _timeoutTicks As Long
    Private _stage As Integer = 2
    Private _isLicensed As Boolean = False
    Private _countSuffix As String = String.Empty
    Private _previousCursor As System.Windows.Forms.Cursor
    Private _userName As String
    Private _organization As String
    Private _hostName As String
    Private _runClock As New System.Diagnostics.Stopwatch()
    Private _errorCode As Short = 0
    Private _baseTitle As String = String.Empty
    Private _titleText As String = Nothing
    Private _isClosing As Boolean = False
    Private _serverSocket As New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
    Private Shared _singleInstanceMutex As System.Threading.Mutex
End Class
