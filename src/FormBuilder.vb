Imports Microsoft.Win32
Imports System.Resources

Partial Public Class FormBuilder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays Nothing unless the designer creates components. Dispose checks for that before
    ''' releasing it.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer = Nothing

    Friend WithEvents button1 As System.Windows.Forms.Button
    Friend WithEvents pbDemo As System.Windows.Forms.PictureBox
    Friend WithEvents btnExport_ex As System.Windows.Forms.Button
    Friend WithEvents pnlMinHeight As System.Windows.Forms.Panel
    Friend WithEvents pnlMaxHeight As System.Windows.Forms.Panel

    Private _isBusy As Boolean = False

    Public m_ExcelTable As DataTable ' allows to read data from the excel file
    Public m_MyTextStrings As List(Of String) ' List of Column Text To Analyze
    Public m_ExcelTableVariables As DataTable ' a table to memorize variables names and values
    Public m_MyModesTable As DataTable ' keeps variables for modes
    Private _corpusView As DataView
    Private _lastFileName As String
    Private _currentFilePath As String
    Private _workingForm As frmWorking
    Private _textWorker As VariableManagerForm
    Private _excelWorker As ExcelWorker
    Private _csvWorker As CsvWorker
    Public b_CancelWork As Boolean = False
    Public g_sErrors As String = String.Empty
    Public s_WorkType As String = StringLookup.GetString(858270062)
    Private _isCorpusLoaded As Boolean = False

    ' CORPUS
    Public m_iTextColIndex As Integer = -1 ' index of the text cash
    ''' <summary>
    ''' Both text column indexes stay -1 until a text column is chosen.
    ''' </summary>
    Public m_iTextColIndexArray As Integer = -1 ' index of the text cash in the array (col.index - excluded cols)
    Private _pendingText As String = String.Empty
    ''' <summary>
    ''' Declared as Short, so it can hold indexes only up to 32767.
    ''' </summary>
    Private _lastSelectedIndex As Short = 0

    ''' <summary>
    ''' Builds the designer layout first, then marks demo copies, loads the language resources,
    ''' registers the registry keys, and sizes the panels to the banner before applying localized
    ''' text.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        Dim e As RegistryStore

        ' Add any initialization after the InitializeComponent() call.
        If AppState._setupCompleted Then
            ' Appended only when AppState._setupCompleted is True. Otherwise the label keeps its
            ' designer text.
            lblVer.Text &= " Demo"
        End If

        ' Assigned before ApplyLocalizedText runs at the end of the constructor, so the shared
        ' language resources exist by the time localized text is applied.
        AppState.LanguageResources = New ResourceManager("lan.strings", GetType(FormBuilder).Assembly)

        ' The store lives under the current user hive, so the saved size and screening settings
        ' are per user. It is held in a local variable and is not kept once the constructor
        ' returns.
        e = New RegistryStore
        e.SetMainKey(Registry.CurrentUser)
        e.SetSubKey("Software\GALLEFEN")
        e.AddKeys("SizeX")
        e.AddKeys("SizeY")
        e.AddKeys("Screening")

        ' Must add this to fix size of excel vars list when screen is high-resolution
        Me.pnlMinHeight.Top = Me.TopCenter.Height

        ' Lifts the TextBox default limit of 32767 characters, so long corpus texts are not cut
        ' off when typed or pasted.
        txtCorpusDetail.MaxLength = Int32.MaxValue
        ' Gives pnlMaxHeight the same height as the top banner, matching the offset given to
        ' pnlMinHeight above.
        Me.pnlMaxHeight.Height = Me.TopCenter.Height
        ApplyLocalizedText()
    End Sub

    ''' <summary>
    ''' Only the designer container is released here, and only on an explicit dispose. On the
    ''' finalizer path (disposing False), managed components are not touched.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
