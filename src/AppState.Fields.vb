Option Strict Off
Option Explicit On

''' <summary>
''' The program's shared state: options, counters, flags, paths and work arrays that the forms
''' and modules hand to one another. Arrays are sized to the highest index the code uses.
''' </summary>
Partial Module AppState

    Public ActionCode As Integer
    Public ActionStep As Integer
    Public active_text As Integer
    Public ActiveLevelCount As Integer
    ' ExportForm's name for MainForm8's module number (FormNumber 6 opens it).
    Public Property ActiveModule As Integer
        Get
            Return FormNumber
        End Get
        Set(value As Integer)
            FormNumber = value
        End Set
    End Property
    Public ActiveRows As Integer
    ' MainForm10.12's name for SelectionStep, cleared with the two word buttons as MainForm10.10 clears it.
    Public Property ActiveSelection As Integer
        Get
            Return SelectionStep
        End Get
        Set(value As Integer)
            SelectionStep = value
        End Set
    End Property
    Public ActiveStep As Integer
    Public ActiveView As Integer
    Public AdvancedMode As Boolean
    Public allow_keyb_shortcut As Boolean
    Public AllVariables As Boolean
    Public AlternateForeColor As Color
    Public AlternateTables As Boolean
    Public AlternateTitles As Boolean
    Public AnalisiCorrentePathFile As String
    Public Analysis_Type As Integer
    Public AnalysisActive As Integer
    ' MainForm10.41's name for the title the grid window shows (TableViewerForm reads ReportTitle, as MainForm.3 sets it).
    Public Property AnalysisCaption As String
        Get
            Return ReportTitle
        End Get
        Set(value As String)
            ReportTitle = value
        End Set
    End Property
    Public AnalysisFlag As Boolean
    Public AnalysisKind As Integer
    Public AnalysisLevel As Integer
    Public AnalysisMode As Integer
    Public AnalysisPending As Boolean
    Public AnalysisReady As Boolean
    Public AnalysisRunning As Boolean
    Public AnalysisStage As Integer
    Public AnalysisStep As Integer
    Public AnalysisType As Integer
    ' MainForm.3's load name for ResultText in its file box, which MainForm.3's end of load and MainForm.4's resize fill from ResultText.
    Public ReadOnly Property AnoCaption As String
        Get
            Return ResultText
        End Get
    End Property
    Public AskLayoutSettings As Boolean
    Public AskUser As Boolean
    Public AutoChart As Boolean
    Public AutomaticFileStoring As Boolean
    Public AvailableCrossings As Integer
    Public batch_attivo As Integer
    Public BestDictionary As Integer
    ' MainForm10.42's name for the type 13 that GalleryForm.3 reads, as its twin MainForm10.32 sets AnalysisType = 13.
    Public Property BinCount As Integer
        Get
            Return AnalysisType
        End Get
        Set(value As Integer)
            AnalysisType = value
        End Set
    End Property
    Public bModAbb As Integer
    Public bRSC As Boolean
    Public BubbleActive As Boolean
    Public BubbleCaptions() As String
    ' MainForm9.6's name for the point labels.
    Public Property BubbleCases As String()
        Get
            Return BubbleLabels
        End Get
        Set(value As String())
            BubbleLabels = value
        End Set
    End Property
    Public BubbleLabels() As String
    Public BubbleMode As Integer
    Public BubbleOption As Boolean
    Public BubbleSizes() As Double
    Public BubbleStep As Integer
    ' MainForm10.21's names for the bubble chart's titles, which Form3Dbubble reads as ChartTitle and
    ' ChartSubtitle.
    Public Property BubbleSubtitle As String
        Get
            Return ChartSubtitle
        End Get
        Set(value As String)
            ChartSubtitle = value
        End Set
    End Property
    Public Property BubbleTitle As String
        Get
            Return ChartTitle
        End Get
        Set(value As String)
            ChartTitle = value
        End Set
    End Property
    ' MainForm10.21's name for the zero-based bubble radii.
    Public Property BubbleValues As Double()
        Get
            Return BubbleSizes
        End Get
        Set(value As Double())
            BubbleSizes = value
        End Set
    End Property
    Public BubbleX() As Double
    Public BubbleY() As Double
    Public BubbleZ() As Double
    Public CachedData As DataTable
    Public caller_module_name As Integer
    Public CallerCode As Integer
    Public CampioneSpezzoni As Boolean
    Public CanRun As Boolean
    Public CaseLabels() As String
    Public CaseMode As Integer
    Public CategoriesEdited As Boolean
    Public CategoryCount As Integer
    Public CategoryName As String
    Public CellMenuOption As Boolean
    Public CentroidsLoaded As Boolean
    ' The export kind (1 to 5) each ExportForm entry point sets before ExportReport, which reads it as ChartType.
    Public Property CFG_UCE As Integer
        Get
            Return ChartType
        End Get
        Set(value As Integer)
            ChartType = value
        End Set
    End Property
    Public ChangeRadius As Integer
    Public ChartCompleted As Boolean
    Public ChartCount As Integer
    Public ChartCounter As Integer
    Public ChartIndex As Integer
    ' FormTabCharts' name for the column names MainForm10.25 leaves for the target chart.
    Public Property ChartLabels As String()
        Get
            Return ChartVarNames
        End Get
        Set(value As String())
            ChartVarNames = value
        End Set
    End Property
    Public ChartMode As Integer
    ' The ekz slots: MainForm10.19's LoadChart titles the map with the data file OptionsDialog2 leaves in ekz(19).
    Public ReadOnly Property ChartOptions As String()
        Get
            Return ekz
        End Get
    End Property
    ' MainForm9.8's name for ekz, whose entries 4 and 12 FormTabCharts reads (as MainForm7.7 sets them).
    Public ReadOnly Property ChartSettings As String()
        Get
            Return ekz
        End Get
    End Property
    Public ChartsReady As Boolean
    Public ChartState As Integer
    Public ChartStatus As Integer
    Public ChartSubMode As Integer
    Public ChartSubtitle As String
    Public ChartTitle As String
    Public ChartTitles(2) As String
    Public ChartType As Integer
    Public ChartValues() As String
    Public ChartVarCount As Integer
    Public ChartVarNames() As String
    ' True, the only value MainForm10.9's LoadChartData writes, so its first chart in a session is shown as later ones are.
    Public ChartVisible As Boolean = True
    Public CheckResult As String
    Public Choices_Counter As Integer
    Public Choosing_Repetitions As Integer
    Public ClassLabels() As String
    Public CleaningCount As Integer
    Public CloseCancelled As Boolean
    Public clusnum As Integer
    Public ClusterCount As Integer
    Public ClusterDone As Boolean
    Public ClusteringChoice As Integer
    Public ClusterLabels() As String
    Public ClusterLevels As Integer
    Public ClusterMethod As Integer
    ' The level MainForm10.26 and its twin MainForm8.9 leave in elr(1) before RunStartup reaches BuildSimilarityTables.
    Public ReadOnly Property ClusterParameters As Integer()
        Get
            Return elr
        End Get
    End Property
    Public ClusterResult As Integer
    Public cnt As String
    Public codici_cluster As Integer
    Public ColorSequenceEnabled As Boolean
    Public ColumnCount As Integer
    Public ColumnCounter As Integer
    Public ColumnNames() As String
    ' The ekz slots: FormTabCharts.11 tests slot 2 for the t-score as FormTabCharts.13 and .14 test ekz(2).
    Public ReadOnly Property ColumnOptions As String()
        Get
            Return ekz
        End Get
    End Property
    Public ComboEventsEnabled As Boolean
    Public ComboReady As Boolean
    Public CommandLock As Integer
    Public CompactLayout As Boolean
    ' BuildGraph's flag, which its callers set just before it as SortAscending (MainForm10.42, .11, .2).
    Public Property CompareFlag As Boolean
        Get
            Return SortAscending
        End Get
        Set(value As Boolean)
            SortAscending = value
        End Set
    End Property
    Public CompareMode As Boolean
    Public ComponentCount As Integer
    Public CondizioniLemEsc As String
    Public ConfigChanged As Boolean
    Public ConfigOpen As Boolean
    ' The ekz slots: FormTabCharts.11 titles the chart with the row name its callers leave in ekz(7).
    Public ReadOnly Property ConfigValues As String()
        Get
            Return ekz
        End Get
    End Property
    Public ConfirmActions As Boolean
    Public ConstraintFlag As Integer
    Public ConstructMap As Boolean
    ' The ekz slots: FormTabTables.3 picks its texts by the ekz(12) its callers set, as FormTabTables.2 does.
    Public ReadOnly Property Context As String()
        Get
            Return ekz
        End Get
    End Property
    Public ContextActive As Boolean
    Public ContextCaption As String
    Public ContextLevel As Integer
    Public ContextMenuUsed As Boolean
    Public ContextNames() As String
    Public ContextScope As Integer
    Public ContextsReserved As Boolean
    Public Continuous_Variable_Thresholds As Integer
    Public ControlAction As Integer
    Public CooccurrenceMode As Integer
    Public CorpusFilePath As String
    Public CorpusIndexed As Boolean
    Public CorpusKind As Integer
    Public CorpusLanguage As String
    ' ExportReport2's name (DataImportModule.2, case 4) for the mode its twin ExportReport tests as AnalysisMode = 2.
    Public Property CorpusMode As Integer
        Get
            Return AnalysisMode
        End Get
        Set(value As Integer)
            AnalysisMode = value
        End Set
    End Property
    ' MainForm3's tools rewrite the corpus its caller imports (FilePath), as name and extension.
    Public ReadOnly Property CorpusOpenFile As String
        Get
            Return IO.Path.ChangeExtension(FilePath, Nothing)
        End Get
    End Property
    Public ReadOnly Property CorpusOpenFileExt As String
        Get
            Return IO.Path.GetExtension(FilePath)
        End Get
    End Property
    ' GalleryForm's and MainForm7's name for ResultText, the chosen corpus their title boxes show, as the twin loads in ChartForm.3/.4 and MainForm7.3's resize show it.
    Public ReadOnly Property CorpusTitle As String
        Get
            Return ResultText
        End Get
    End Property
    Public CounterIndex As Integer
    ' The elr slots: MainForm8.10 leaves the file size in slot 1 that MainForm3 shows as elr(1) and reads back its slot 5; RunCalculation takes slot 16, around which ChartForm.10 keeps elr(16).
    Public ReadOnly Property Counters As Integer()
        Get
            Return elr
        End Get
    End Property
    Public CountMode As Integer
    Public CountResult As Integer
    Public Counts(15) As Integer
    Public Criterion0 As Integer
    Public Criterion1 As Integer
    Public CrossingTotal As Integer
    Public CrossTableMode As Boolean
    Public ctrlsOK As Boolean
    Public Culture As Globalization.CultureInfo
    Public CultureName As String
    Public currEdit As String
    Public CurrentAnalysis As String
    Public CurrentCommand As Integer
    Public CurrentFileName As String
    Public CurrentId As Integer
    Public CurrentIndex As Integer
    Public CurrentLevel As Integer
    ' MainForm10's window mode (1 to 5), which ModificaGallery sets as emn from ReportType.
    Public Property CurrentMode As Integer
        Get
            Return emn
        End Get
        Set(value As Integer)
            emn = value
        End Set
    End Property
    Public CurrentStep As Integer
    Public CurrentSystem As Boolean
    Public CurrentTable As String
    Public CurrentTitle As String
    Public CurrentVariable As String
    Public curva As Integer
    Public CustomModeEnabled As Boolean
    ' RunBubbleAnalysis's name (ChartForm.20) for ClusterCount, the cluster count its queries take as ChartForm.14 does.
    Public Property DatabaseIndex As Integer
        Get
            Return ClusterCount
        End Get
        Set(value As Integer)
            ClusterCount = value
        End Set
    End Property
    Public DatabasePath As String
    Public DataFolder As String
    ' BuildHtmlReport's kind (1 or 3): MainForm10.25 calls it only in CurrentMode (emn) 1 and 3.
    Public ReadOnly Property DataSourceKind As Integer
        Get
            Return emn
        End Get
    End Property
    Public DataSourcePath As String
    Public DbMode As Integer
    Public DefaultArguments(0) As String
    Public DefaultReportCategory As Integer
    ' RunWorkflow's threshold: elr(1), which MainForm8.9 and OptionsDialog3 set (75 by default); 80 when it is not positive.
    Public ReadOnly Property DefaultThreshold As Double
        Get
            Return elr(1)
        End Get
    End Property
    Public DefaultThresholds(2) As String
    Public DeleteSurvey As Boolean
    Public DemoActive As Boolean
    Public DemoItems As New List(Of String)
    Public DendrogramMode As Boolean
    Public DendroLevel As Integer
    Public DendroMode As Boolean
    Public DetailFlag As Boolean
    Public Dialog_Choice As Integer
    Public DialogCode As Integer
    Public DialogFlag As Boolean
    ' The elr slots: MainForm10.33 sets slots 17 and 19 to 12 around ExportForm, whose twins ExportForm.2 and ExportForm.4 test elr(17) = 12 (ExportForm.3 as therm).
    Public ReadOnly Property DialogFlags As Integer()
        Get
            Return elr
        End Get
    End Property
    ' MainForm10's name for the mode MainForm4 reads as emu.
    Public Property DialogMode As Integer
        Get
            Return emu
        End Get
        Set(value As Integer)
            emu = value
        End Set
    End Property
    Public DialogOpen As Boolean
    Public DialogResultCode As Integer
    Public DialogsEnabled As Boolean
    Public DictionaryActive As Boolean
    Public DictionaryLoaded As Boolean
    Public DictionaryName As String
    Public DictionaryType As Integer
    Public DIM_KEY_FOUND As Boolean
    Public DIM_Key_Label As String
    Public DimensionCount As Integer
    Public DirSav As String
    Public DisplaySubMode As Integer
    Public DisplayValue As Double
    Public DistanceMatrix(,) As Double
    Public DocumentCount As Integer
    Public DocumentCounter As Integer
    Public DocumentNames As String
    Public DocumentPath As String
    Public DoubleMode As Boolean
    Public DualLegend As Boolean
    Public EditCount As Integer
    Public EditionLevel As Integer
    Public EditMode As Integer
    Public EigenCount As Integer
    Public EigenOptions(1) As Integer
    Public ekk As Boolean
    Public ekl As Integer
    Public ekn As Single
    Public ekp As String
    Public eku As String
    Public ekw As Integer
    Public ekz(62) As String
    Public ela As Integer
    Public ElabCharts As Boolean
    Public eld As Integer
    Public ele As Boolean
    ' The elr slots: ExportForm.2 tests slot 17 as its twin ExportForm.4 tests elr(17); slot 49 is the pair window BuildTransitionTable reads as elr(49).
    Public ReadOnly Property elg As Integer()
        Get
            Return elr
        End Get
    End Property
    Public elj As Integer
    ' The elr slots: FormTabTables' number box shows elr(16) and hands the choice back in slot 16.
    Public ReadOnly Property elk As Integer()
        Get
            Return elr
        End Get
    End Property
    Public elm As Integer
    Public elp As Integer
    ' Slots 1 to 50: MainForm10.7 clears Counters 1 to 50 when it closes, and FormTabTables clears elk(50).
    Public elr(50) As Integer
    Public elv As Integer
    Public CurrentFolder As String
    Public elx As String
    Public ely As Integer
    Public LemmiNormalized As Boolean
    Public emd As Boolean
    Public eme As Integer
    Public emf As Integer
    Public emn As Integer
    Public emr As Integer
    Public emu As Integer
    Public emw() As String
    Public emx As String
    Public emy() As String
    Public emz As String
    Public ena As String
    Public ene As Integer
    Public enf As Boolean
    Public eng As Boolean
    Public enh As String
    Public enj As Integer
    Public enk() As String
    Public eno As Integer
    Public enp As Integer
    Public ens As Integer
    Public entropy As Integer
    Public EntryMode As Integer
    Public enu As Integer
    Public EnvironmentType As Integer
    Public enx As Boolean
    Public eny As Boolean
    Public enz As Boolean
    Public eol As String
    Public eoo As String
    Public eor As Integer
    Public eos As Boolean
    Public eoz As Boolean
    Public epb As Integer
    Public epc As Boolean
    Public eph As Boolean
    Public epi As Boolean
    Public LastOversizedToken As String
    Public epm As Boolean
    Public epo As Boolean
    Public epq As Boolean
    Public epu(,) As Double
    Public epv As Boolean
    Public eqa As Integer
    Public eqb As Integer
    Public eqc As Integer
    Public eqd As Integer
    Public eqe As Double
    Public eqf As Double
    Public eqg As Integer
    Public eqh As Integer
    Public eqr As Boolean
    Public eqs As Boolean
    Public equ As Boolean
    Public era As Integer
    Public erb() As String
    Public ere As Boolean
    Public erh As Boolean
    Public erj As Boolean
    Public UseMap As Boolean
    Public EventsEnabled As Boolean
    Public ExecutingWebPage As Boolean
    Public ExitCode As Integer
    Public ExpandedView As Boolean
    Public ExportEnabled As Boolean
    Public ExportFlag As Boolean
    Public ExportMode As Integer
    Public ExportSelection(3) As String
    Public ExportStyle As Integer
    Public Exten As Integer
    Public ExtendedMode As Boolean
    Public ExtendedOutput As Boolean
    ' BuildSubsetChart2's name (FormTabCharts.12) for the mode its twin BuildPercentageChart (FormTabCharts.7) tests as AnalysisMode = 5.
    Public ReadOnly Property ExtenUse As Integer
        Get
            Return AnalysisMode
        End Get
    End Property
    Public ExternalCall As Boolean
    Public ExternalGroups As Boolean
    Public F_Focal_Length_NEG As Integer
    Public F_Focal_Length_POS As Integer
    Public F_Polarity As Integer
    Public FactorCount As Integer
    Public FieldNames(3) As String
    Public FileCount As Integer
    Public CurrentLabel As String
    ' The ekz slots: ExportRowsToFile (MainForm10.34) reads the chosen item ekz(4), as ExportToFile does.
    Public ReadOnly Property FileNames As String()
        Get
            Return ekz
        End Get
    End Property
    Public FilePaths(60) As String
    Public FileType As String
    Public FileTypeChosen As Boolean
    Public FilterIndex As Integer
    Public FiltroAvanzato As New List(Of String)
    Public FirstOptionChosen As Boolean
    Public FixedScale As Boolean
    Public Flag_Excel As Boolean
    Public Flag_Format_Ind2 As Boolean
    Public Flag_Optimize_Save As Boolean
    Public Flag_Profile As Boolean
    Public Flag_starter As Boolean
    Public flagcoll As Boolean
    Public FlaggedItemsPresent As Boolean
    Public FlowLevel As Integer
    Public ForbiddenChars As String
    ' MainForm8.5's stop after DataImportModule.ImportDataFile: its aborts set Import_Aborted to 1.
    Public Property ForeignTermsLocation As Integer
        Get
            Return Import_Aborted
        End Get
        Set(value As Integer)
            Import_Aborted = value
        End Set
    End Property
    ' MainForm.4's name for eng, set while MainForm4 (FormHost.InfoBoxForm) is open so that it works on table 858405888.
    Public Property FormIsOpen As Boolean
        Get
            Return eng
        End Get
        Set(value As Boolean)
            eng = value
        End Set
    End Property
    Public FormNumber As Integer
    Public FormOpen As Boolean
    Public FormReady As Boolean
    Public FormsList() As String
    Public FreeMode As Integer
    ' MainForm8.6's name for DialogOpen: cleared before the demo dialog and set before the gallery,
    ' where MainForm8.9 sets DialogOpen; the demo dialog reads it to know its caller.
    Public Property FromDemo As Boolean
        Get
            Return DialogOpen
        End Get
        Set(value As Boolean)
            DialogOpen = value
        End Set
    End Property
    ' MainForm10.8's name for the window mode emn (1 to 5, ModificaGallery's copy of ReportType): only its layout shows
    ' ContentPanel (type 5's controls, which ResetScreen captions) and SearchPanel (ApplyButton2, captioned for type 4),
    ' and it stacks FooterGroup, which the load shows for type 1; MainForm10.41 switches ReportType, then reruns both.
    Public ReadOnly Property FromFileOpenConc As Integer
        Get
            Return emn
        End Get
    End Property
    Public fullpath_tm As String
    Public FullTextQuery As Boolean
    Public GalleryOpen As Boolean
    Public GraphMode As Integer
    Public GraphSettings(7) As String
    Public GraphType As Integer
    Public GridCode As Integer
    Public GridColumn As Integer
    Public GridLoaded As Boolean
    Public GridMode As Integer
    ' MainForm10.6's load flag: False while the list is rebuilt, True after; MainForm10.24 and .42 read it as IsReady.
    Public Property GridReady As Boolean
        Get
            Return IsReady
        End Get
        Set(value As Boolean)
            IsReady = value
        End Set
    End Property
    Public GridRow As Integer
    Public GroupCodes(2) As String
    ' ChartForm.17's name for ClusterCount, the cluster count its queries take as ChartForm.14 does.
    Public Property GroupCount As Integer
        Get
            Return ClusterCount
        End Get
        Set(value As Integer)
            ClusterCount = value
        End Set
    End Property
    Public GroupMode As Boolean
    Public GSM_NumAssociazioni As Integer
    Public GuidedMode As Boolean
    Public HasDatabase As Boolean
    Public HasForbiddenChars As Boolean
    Public HasInvalidChar As Boolean
    Public HasSavedQuery As Boolean
    Public HidePairing As Boolean
    Public HighlightCode As Integer
    Public I_T_analysis As Integer
    Public IdMode As Integer
    Public IgnoreOversized As Boolean
    Public Import_Aborted As Integer
    Public ImportActive As Boolean
    Public ImportMode As Integer
    ' MainForm8.6's name for ViewMode: it sets 2 just before opening the gallery with the theme marker in ekz(1), and GalleryForm.3 opens the theme view on ViewMode = 2.
    Public Property ImportState As Integer
        Get
            Return ViewMode
        End Get
        Set(value As Integer)
            ViewMode = value
        End Set
    End Property
    Public ImpPointsFromMenu As Integer
    Public InitFlag As Boolean
    Public InputCorpus As String
    Public InputKind As Integer
    Public InterfaceMode As Integer
    Public InternalPath As String
    Public IntersectMode As Boolean
    Public InvalidChars As String
    Public IsAlternateMode As Boolean
    Public IsAnalysisLoaded As Boolean
    Public IsAutomaticRun As Boolean
    Public IsBusy As Boolean
    Public IsCalculating As Boolean
    Public IsCancelled As Boolean
    Public IsChartOpen As Boolean
    Public IsClosing As Boolean
    Public IsDirty As Boolean
    Public IsDrawing As Boolean
    Public IsEditing As Boolean
    Public IsExample As Boolean
    Public IsFiltered As Boolean
    ' ChartForm.3's name for WindowReady: PopulateMainForm swaps the windows between the same two settings as ChartForm.4's twin branch, and ChartForm.25 reads it as ProjectOpen.
    Public Property IsFormActive As Boolean
        Get
            Return WindowReady
        End Get
        Set(value As Boolean)
            WindowReady = value
        End Set
    End Property
    Public IsGeneralView As Boolean
    Public IsIdle As Boolean
    ' MainForm6.4's name for FormReady, which MainForm6.3's load sets once the window is laid out.
    Public Property IsLoaded As Boolean
        Get
            Return FormReady
        End Get
        Set(value As Boolean)
            FormReady = value
        End Set
    End Property
    Public IsMultiSelect As Boolean
    Public IsNewCorpus As Boolean
    Public IsProcessed As Boolean
    Public IsReady As Boolean
    Public IsRefreshing As Boolean
    Public IsReimport As Boolean
    Public IsRunning As Boolean
    Public IsSpecialMode As Boolean
    Public ItemCheckEnabled As Boolean
    Public ItemCodes() As Integer
    Public ItemCount As Integer
    ' ShowFilteredChart's name (FormTabCharts.11) for the column names the callers hand on for the target chart.
    Public ReadOnly Property ItemLabels As String()
        Get
            Return ChartVarNames
        End Get
    End Property
    Public ItemNames() As String
    Public ItemsAreRows As Boolean
    Public KeepDiagonal As Boolean
    Public KeepRowIds As Boolean
    Public KeyValue As Integer
    Public kwfile As Integer
    Public LabelCount As Integer
    ' The action code MainForm10.2 leaves in elp (332, 333, 335) before opening OptionsDialog2.
    Public Property LabelOutput As Integer
        Get
            Return elp
        End Get
        Set(value As Integer)
            elp = value
        End Set
    End Property
    Public Labels(2) As String
    Public LanguageChanged As Boolean
    Public LanguageChoice As Integer
    Public LanguageCode As String
    Public LanguageGALLEFEN As Integer
    Public LanguageId As Integer
    ' The corpus language MainForm8.6 sets as LanguageId, read by MainForm8.10's import message.
    Public Property LanguageIndex As Integer
        Get
            Return LanguageId
        End Get
        Set(value As Integer)
            LanguageId = value
        End Set
    End Property
    Public LanguageMode As Integer
    Public LanguageResources As Resources.ResourceManager
    Public LanguageSuffix As String
    Public LangUsed As Integer
    Public LastAction As Integer
    ' MainForm.6's last component, the top axis number RefreshGraph takes (ComponentCount).
    Public Property LastComponent As Double
        Get
            Return ComponentCount
        End Get
        Set(value As Double)
            ComponentCount = CInt(value)
        End Set
    End Property
    Public LastCount As Integer
    Public LastKey As Integer
    Public LastMode As Integer
    Public LastOperation As Integer
    Public LastOutputFile As String
    Public LayoutComputed As Integer
    Public LayoutExpField As Integer
    Public LayoutIterations As Integer
    Public LayoutMode As Integer
    Public LayoutRadius As Integer
    Public LayoutStress As Double
    Public LayoutValid As Boolean
    Public LegendLabels() As String
    Public LegendMode As Integer
    Public LemmaMode As Integer
    ' MainForm9.6's name for ele: its bubble chart picks the letter or number queries (same ids) as its twin GalleryForm.8 does on ele.
    Public ReadOnly Property LetterLabels As Boolean
        Get
            Return ele
        End Get
    End Property
    Public LicenseLevel As Integer
    Public Limit_of_number_of_words_in_cluster_analysis As Integer
    Public Limiter3 As Integer
    ' The elr slots: FormTabTables reads the number list MainForm9.2 leaves in elr(16), elr(17) before opening it.
    Public ReadOnly Property Limits As Integer()
        Get
            Return elr
        End Get
    End Property
    Public LineeEM As Integer
    Public LineeET As Integer
    Public LinksEnabled As Boolean
    Public ListIdxDoc_Uniq(20) As Integer
    ' MainForm7.4's name for ItemCheckEnabled: FillListView clears it while it checks every item and sets it after, as MainForm7.8's twin does around the same list's ItemCheck handler.
    Public Property ListReady As Boolean
        Get
            Return ItemCheckEnabled
        End Get
        Set(value As Boolean)
            ItemCheckEnabled = value
        End Set
    End Property
    Public LoadMode As Integer
    Public LoadStep As Integer
    Public LoadStopped As Boolean
    Public LongCounters(15) As Integer
    Public MachineCode As String
    Public MainFormActive As Boolean
    Public Manual_Tier_Choice As Boolean
    Public MappaHelp As Boolean
    Public MatrixKind As Integer
    Public MatrixMode As Integer
    Public MatrixPending As Boolean
    Public MaxClusters As Integer
    Public MaxCodes As Integer
    ' MainForm7's load sets the same 50 (MainForm7.vb:280); DataImportModule.5 reads it from mode two's run without that window.
    Public MaxItems As Integer = 50
    Public MaxLevels As Integer
    Public MaxModalities As Integer
    ' BuildChart's name (ChartForm.18) for FactorCount, the last axis ChartForm.17 accepts.
    Public Property MaxSessionWords As Integer
        Get
            Return FactorCount
        End Get
        Set(value As Integer)
            FactorCount = value
        End Set
    End Property
    Public MaxTot As Integer
    Public mCntDoc As Integer
    Public MeasureType As Integer
    Public MedoidAnalysis As Boolean
    Public MenuLocked As Boolean
    Public MenuState As Integer
    Public MetricNames(10) As String
    Public ModeCode As Integer
    ' ChartForm.4's load name for AnalysisType: type 3 only labels the controls, as in ChartForm.3.
    Public Property ModeLevel As Integer
        Get
            Return AnalysisType
        End Get
        Set(value As Integer)
            AnalysisType = value
        End Set
    End Property
    ' The elr slots: ChartForm.25 reads slot 13 as its twin ChartForm.6 reads elr(13).
    Public ReadOnly Property ModeValues As Integer()
        Get
            Return elr
        End Get
    End Property
    Public ModuleActive As Boolean
    Public ModuleNumber As Integer
    ' MainForm10.32's name for IsReady, which its twin OnRunClick (MainForm10.42) checks and sets at the same steps.
    Public Property ModuleVisited As Boolean
        Get
            Return IsReady
        End Get
        Set(value As Boolean)
            IsReady = value
        End Set
    End Property
    Public MoreInfoEnabled As Boolean
    Public MultiCorpus As Boolean
    Public muovi_tabella_excel As Boolean
    ' The elr slots: MainForm10.4's menu caption shows slot 48, which MainForm10.14 matches as elr(48).
    Public ReadOnly Property NetworkValues As Integer()
        Get
            Return elr
        End Get
    End Property
    Public NewFileCount As Integer
    Public NextAction As Integer
    Public NextStep As Integer
    Public nLingua As Integer
    Public NodeMode As Integer
    Public NofCllsSpred As Integer
    Public NoTitle As Boolean
    Public NoVariables As Boolean
    Public Nrec As Integer
    Public nTM As Integer
    Public NullsOption As Integer
    Public Number_Elements As Integer
    Public NumberOfCases As Integer
    ' BuildPlot2's name (ChartForm_01) for ClusterCount: one subset and one point per cluster.
    Public Property NumberOfSubsets As Integer
        Get
            Return ClusterCount
        End Get
        Set(value As Integer)
            ClusterCount = value
        End Set
    End Property
    ' The elr slots: OptionsDialog2 reads slot 13, which ChartForm sets as elr(13) and StatusValues(13).
    Public ReadOnly Property NumericOptions As Integer()
        Get
            Return elr
        End Get
    End Property
    ' The elr slots: ChartForm.3 reads slots 7 and 16 that AnalysisForm.2 and RunSetupFlow set as elr(7), elr(16) before opening ChartForm.
    Public ReadOnly Property NumericSettings As Integer()
        Get
            Return elr
        End Get
    End Property
    Public oggetti_chiave As Integer
    ' MainForm9.2's name for ResultText, the chosen corpus its file box shows, as MainForm's twin box and GalleryForm's title (CorpusTitle) show it.
    Public ReadOnly Property OpenCaption As String
        Get
            Return ResultText
        End Get
    End Property
    Public OpenConfirmed As Integer
    ' MainForm8.9 sets and tests it as 1, MainForm9.2 tests it = True: only text "1" answers both, so it is a String.
    Public OpenModeActive As String = "0"
    Public OptionCode As Integer
    Public opzGui_MultiColorConteggio As Boolean
    Public OutputIndex As Integer
    Public OutputMode As Integer
    Public OutputName As String
    ' The elr slots: RunAnalysis reads slot 16 in the run where RunStartup branches on elr(16).
    Public ReadOnly Property OutputOptions As Integer()
        Get
            Return elr
        End Get
    End Property
    Public OutputTableName As String
    Public p_Flag_Mode_ALT As Integer
    Public p_Flag_T_Format_ON As Integer
    Public p_Flag_T_Format_START As Integer
    Public PageIndex As Integer
    Public PanelColor As Color
    Public ParameterLabels() As String
    Public PareggiaAdesso As Boolean
    Public PendingCount As Integer
    Public PendingUpdate As Boolean
    Public Percentages(60) As String
    ' The ekz slots: FormTabCharts' Aggrega export reads the item MainForm10.25 leaves in ekz(4).
    Public ReadOnly Property percorso As String()
        Get
            Return ekz
        End Get
    End Property
    Public PlotKind As Integer
    Public PlotScale As Double
    Public PlotStage As Integer
    Public PlotType As Integer
    Public PointCount As Integer
    Public PositionMode As Integer
    Public PrintState As Integer
    Public PrintTitle As String
    Public ProbeCount As Integer
    Public ProbeSize As Integer
    Public ProbeValue As Single
    Public ProbeWordsActive As Boolean
    ' MainForm8.6's name for ele around RunSetupFlow, which clears it when the reset is declined, and DataImportModule's load.
    Public Property ProceedOk As Boolean
        Get
            Return ele
        End Get
        Set(value As Boolean)
            ele = value
        End Set
    End Property
    Public ProcessingMode As Integer
    ' The elr slots: ChartForm.3 consumes slot 1 = 6 as its twin ChartForm.4 consumes elr(1).
    Public ReadOnly Property ProcessStatus As Integer()
        Get
            Return elr
        End Get
    End Property
    ' ChartForm's report step: GenerateReport sets elm to 1414 that RunWorkflow reads here.
    Public ReadOnly Property ProductCode As Integer
        Get
            Return elm
        End Get
    End Property
    Public ProfileBase As Double
    Public ProfileLOK As Boolean
    Public ProfileMode As Integer
    Public ProfilePending As Boolean
    Public ProfileTotal As Integer
    Public ProgrammingMemory As String
    Public ProgressFlag As Boolean
    Public ProgressShown As Boolean
    Public ProgressValue As Integer
    Public ProjectFolder As String
    ' ChartForm.25's toolbar handlers run once ChartForm.4's load has shown the window (WindowReady), as
    ' MainForm10.41's toolbar handlers wait for the ShowForm its load sets.
    Public ReadOnly Property ProjectOpen As Boolean
        Get
            Return WindowReady
        End Get
    End Property
    Public ProjectPath As String
    Public QuaImportMode As Boolean
    ' PopulateMainForm's name (ChartForm.3) for ClusterCount, read where ChartForm.4 reads ClusterCount.
    Public Property QualitativeColumnCount As Integer
        Get
            Return ClusterCount
        End Get
        Set(value As Integer)
            ClusterCount = value
        End Set
    End Property
    Public QuaMapLoaded As Boolean
    Public QuaMapLoadedW As Boolean
    Public QuaMapStand As Boolean
    Public QuaNumVarSupp(1) As Integer
    Public QuaOnlyImportNglob(2) As String
    Public QuaOutput(11) As String
    Public QuaTyMapAssoc As Integer
    Public QueryResult As Integer
    Public QueryText As String
    Public RawValuesMode As Boolean
    Public RecordCount As Integer
    Public RecordCounters(16) As Integer
    Public RecordTotal As Integer
    Public ReembedMca As Integer
    Public ReferencePath As String
    Public ReferenceValue As String
    Public Refreshing As Boolean
    Public RefreshPending As Boolean
    Public RemovedWordCount As Integer
    Public RemovedWords() As String
    Public ReplaceConfirmed As Boolean
    ' ReportBuilder.13's name for ReportTitle in its page header, where its twin page in ExportForm.4 (same ids) puts ReportTitle.
    Public ReadOnly Property ReportCaption As String
        Get
            Return ReportTitle
        End Get
    End Property
    ' MainForm3's name for the corpus language (LanguageId, 1 to 6, 7 other).
    Public Property ReportCategory As Integer
        Get
            Return LanguageId
        End Get
        Set(value As Integer)
            LanguageId = value
        End Set
    End Property
    ' The ekz slots: FormTabCharts.8 reads the item ekz(4), or ekz(10) after InputDialog (ReadMode 622).
    Public ReadOnly Property ReportCodes As String()
        Get
            Return ekz
        End Get
    End Property
    ' GalleryForm.9's name for the ekz slots it leaves for FormTabTables: slots 49 and 50, which FormTabTables.6 and ReportBuilder_part1 read as ekz and no other file sets, and 1, the source its caption shows.
    Public ReadOnly Property ReportLabels As String()
        Get
            Return ekz
        End Get
    End Property
    Public ReportOR As Integer
    Public ReportPrefix As String
    Public ReportReady As Boolean
    Public ReportRequested As Boolean
    Public ReportSA As Integer
    Public ReportStep As Integer
    Public ReportTitle As String
    Public ReportType As Integer
    Public ReservedCount As Integer
    Public ResetCode As Integer
    Public ResetPending As Boolean
    Public ResetRequested As Boolean
    Public ResetWordsTable As Boolean
    Public ResponseType As Integer
    Public RestrictedMode As Integer
    Public ResultCount As Integer
    Public ResultMatrix(,) As Double
    Public ResultNames(5) As String
    Public ResultsGraphic As Boolean
    Public ResultValue As Integer
    Public ReturnCode As Integer
    Public ReturnToForm As Integer
    Public ReturnToMain As Boolean
    Public RowCount As Integer
    Public RowIds As New List(Of String)
    Public RowLabels() As String
    Public RowMargin As Integer
    Public Rows_Counter As Integer
    Public RowTotal As Integer
    Public RowValues() As String
    Public RunCounter As Integer
    Public RunMode As Integer
    Public ScalarResult As Integer
    Public ScalarValue As Integer
    Public SearchMode As Integer
    Public SegmentCount As Integer
    Public SegmenterOpen As Boolean
    Public SegmentIndex As Integer
    Public SegmentList As New List(Of String)
    Public SegmentMode As Integer
    Public SegmentsReady As Boolean
    ' BuildAnnotatedChart's name (FormTabCharts.4) for the mode LoadDetailChart (FormTabCharts.3) tests as AnalysisMode in the same closing lines.
    Public ReadOnly Property SelectedClick As Integer
        Get
            Return AnalysisMode
        End Get
    End Property
    Public SelectedCodes(2) As String
    Public SelectedCount As Integer
    ' ChartForm.3's name for ItemCount: PopulateMainForm counts the documents where ChartForm.4's twin branch sets ItemCount.
    Public Property SelectedDocumentCount As Integer
        Get
            Return ItemCount
        End Get
        Set(value As Integer)
            ItemCount = value
        End Set
    End Property
    Public SelectedDocuments() As String
    Public SelectedItem As Integer
    Public SelectedMode As Integer
    ' The ekz slots: MainForm10.27 leaves the chosen name in slot 5, which FormTabTables reads as ekz(5).
    Public ReadOnly Property SelectedNames As String()
        Get
            Return ekz
        End Get
    End Property
    ' MainForm9.7's answer of ConfirmDialog, which MainForm8.5 reads as ClusteringChoice.
    Public Property SelectedOption As Integer
        Get
            Return ClusteringChoice
        End Get
        Set(value As Integer)
            ClusteringChoice = value
        End Set
    End Property
    Public SelectedRows As Integer
    ' The value MainForm10.2 leaves in elp before ReportBuilder.ExportReport(Boolean), as RebuildTables reads it.
    Public Property SelectedThreshold As Integer
        Get
            Return elp
        End Get
        Set(value As Integer)
            elp = value
        End Set
    End Property
    Public SelectedUnits As Integer
    Public SelectedWordCount As Integer
    Public Selection_Active As Boolean
    Public Selection_Mode As Integer
    Public SelectionActive As Boolean
    Public SelectionCode As Integer
    Public SelectionCount As Integer
    Public SelectionDirty As Boolean
    Public SelectionDone As Boolean
    ' ChartForm.30's name for the title its twin ChartForm.28 sets as ReportTitle before LoadGrid.
    Public Property SelectionFilter As String
        Get
            Return ReportTitle
        End Get
        Set(value As String)
            ReportTitle = value
        End Set
    End Property
    Public SelectionFlags(1) As Integer
    Public SelectionIndex As Integer
    Public SelectionLevel As Integer
    Public SelectionMode As Integer
    ' The ekz slots: MainForm10.9 clears slots 1 to 50 and reads the chosen item ekz(4).
    Public ReadOnly Property Selections As String()
        Get
            Return ekz
        End Get
    End Property
    Public SelectionStep As Integer
    Public SelectionType As Integer
    ' The ekz slots under MainForm10.14's name: MainForm10.13 leaves the picked label in ekz(8).
    Public ReadOnly Property SelectionValues As String()
        Get
            Return ekz
        End Get
    End Property
    ' ChartForm.20's names for the bubble data Form3Dbubble reads.
    Public Property SeriesLabels As String()
        Get
            Return BubbleLabels
        End Get
        Set(value As String())
            BubbleLabels = value
        End Set
    End Property
    Public Property SeriesSizes As Double()
        Get
            Return BubbleSizes
        End Get
        Set(value As Double())
            BubbleSizes = value
        End Set
    End Property
    Public Property SeriesX As Double()
        Get
            Return BubbleX
        End Get
        Set(value As Double())
            BubbleX = value
        End Set
    End Property
    Public Property SeriesY As Double()
        Get
            Return BubbleY
        End Get
        Set(value As Double())
            BubbleY = value
        End Set
    End Property
    Public Property SeriesZ As Double()
        Get
            Return BubbleZ
        End Get
        Set(value As Double())
            BubbleZ = value
        End Set
    End Property
    Public SessionCount As Integer
    Public SessionCounter As Integer
    ' The ekz slots, as Selections in the twin code of MainForm10.9.
    Public ReadOnly Property SessionTexts As String()
        Get
            Return ekz
        End Get
    End Property
    ' The elr slots: ChartForm.4 reads slots 7 and 16 as ChartForm.3 reads them (NumericSettings).
    Public ReadOnly Property SettingValues As Integer()
        Get
            Return elr
        End Get
    End Property
    Public ShortLabels As Boolean
    Public ShortTitles As Boolean
    Public ShowAssociations As Boolean
    Public ShowCounts As Boolean
    Public ShowFamilyDetails As Boolean
    Public ShowForm As Boolean
    Public ShowImportNote As Boolean
    Public ShownColumns As Integer
    Public ShownRows As Integer
    Public ShowOriginalData As Boolean
    Public ShowPrintReport As Boolean
    Public ShowResults As Boolean
    Public ShowUnzipped As Boolean
    Public ShowWordsCollocationTrendDiagrams As Boolean
    Public SimilarityIndex As Integer
    Public SimulationLimit As Integer
    ' MainForm10.8's name for FormReady: MainForm10.5's ResetScreen sets FormReady just before its explicit
    ' HandleFormResize, as MainForm6.3's load does before its twin OnResize (same width and height rules,
    ' Opacity 0 while not ready); nothing set Simulator, so the window's layout never ran.
    Public ReadOnly Property Simulator As Boolean
        Get
            Return FormReady
        End Get
    End Property
    Public SkipAnalysis As Boolean
    Public SkipDialog As Boolean
    Public SkipFilter As Boolean
    Public Small_GalleFen(50) As Integer
    Public SmallCorpus As Boolean
    Public SortAscending As Boolean
    Public SourceKind As Integer
    Public SourceMode As Integer
    Public Stage As Integer
    Public StartMode As Integer
    Public StartupState As Integer
    ' The ekz slots: MainForm3 reads the corpus folder FormBuilder leaves in ekz(20).
    Public ReadOnly Property StartupValues As String()
        Get
            Return ekz
        End Get
    End Property
    ' The ekz slots: InputDialog edits ekz(10) that MainForm10.12 leaves here; slot 4 is the item.
    Public ReadOnly Property StateValues As String()
        Get
            Return ekz
        End Get
    End Property
    Public StatisticMode As Integer
    Public StatisticOptions(0) As String
    Public StatusCode As Integer
    Public StatusStep As Integer
    Public StatusText As String
    ' The elr slots: ChartForm.2 and .15 set slot 13 that ChartForm reads as elr(13).
    Public ReadOnly Property StatusValues As Integer()
        Get
            Return elr
        End Get
    End Property
    Public StepCode As Integer
    Public StepCounter As Integer
    Public StepFlag As Integer
    Public StepIndex As Integer
    Public StopListChanged As Boolean
    Public StopRecursion As Integer
    Public StopRequested As Boolean
    Public StoredCount As Integer
    Public SubsetStage As Integer
    Public SubtitleMode As Integer
    Public SummarySource As Boolean
    Public SupplementaryName As String
    Public SuppressToggle As Boolean
    ' The elr slots: FormTabTables.2 tests slot 49 in the mode where FormTabTables.3 tests elr(49).
    Public ReadOnly Property Switches As Integer()
        Get
            Return elr
        End Get
    End Property
    Public table_type As Integer
    Public TableCreated As Boolean
    Public TableFound As Boolean
    Public TableIndex As String
    Public TableKind As Integer
    Public TableLoaded As Boolean
    Public TableName As String
    ' The ekz slots: BuildPairCounts reads the mode-5 setting ExportForm.4 takes from ekz(19).
    Public ReadOnly Property TableNames As String()
        Get
            Return ekz
        End Get
    End Property
    ' The elr slots: GalleryForm sets slot 15 before FormTabTables reads it as elr(15).
    Public ReadOnly Property TableOptions As Integer()
        Get
            Return elr
        End Get
    End Property
    Public TablePoints As Integer
    Public TableReady As Boolean
    Public TablesActive As Boolean
    Public TablesReady As Boolean
    Public TableSuffix As String
    Public TabMode As Integer
    ' FormTabCharts' name for the parameters: the callers leave the chart's row name in ekz(7).
    Public ReadOnly Property TabNames As String()
        Get
            Return ekz
        End Get
    End Property
    Public tabRowCoocBack(50) As Integer
    Public tabRowCoocNew(50) As Integer
    ' MainForm8.6's name for emu: its import sets 10 (a mode MainForm4 reads) and its cleanup drops the six tables and clears it as ImportDatasets' twin clears emu.
    Public Property TaskCode As Integer
        Get
            Return emu
        End Get
        Set(value As Integer)
            emu = value
        End Set
    End Property
    Public taskTM As Integer
    Public TASW_HighBound As Double
    Public TASW_LowBound As Double
    Public TASW_NumberOfCurves As Integer
    Public Temp As Boolean
    ' ExportForm.4's name for WorkFolder, where MainForm10.17 and ReportBuilder.12 write and delete the same temporary tree file.
    Public ReadOnly Property TempFolder As String
        Get
            Return WorkFolder
        End Get
    End Property
    Public TemplateClickMode As Integer
    Public TemporalTemporalClicked As Boolean
    Public TermNames() As String
    Public test As Boolean
    Public TextFileCaption As String
    Public TextModified As Integer
    Public TextRowCount As Integer
    Public ThemesActive As Boolean
    ' ExportForm.3's name for the elr slots MainForm10.33 sets to 12 (17, 19) around p20_3.
    Public ReadOnly Property therm As Integer()
        Get
            Return elr
        End Get
    End Property
    ' The elr slots: BuildPairCounts keeps the pairs from slot 48 up, as its twin BuildCoOccurrenceTable does from elr(48).
    Public ReadOnly Property Thresholds As Integer()
        Get
            Return elr
        End Get
    End Property
    Public ThresholdValues(2) As Integer
    Public TimeSwitch As Boolean
    Public titles As New List(Of String)
    Public TitleSuffix As String
    Public tl_window As Integer
    Public TlFname As String
    ' ChartForm.29's name for ComboReady: ChartForm.2, ChartForm.10 and ChartForm.15 clear it while they reset the
    ' data-view radios and set it once FirstRadioButton is checked, and ToggleDataRefresh waits for it.
    Public Property ToggleEnabled As Boolean
        Get
            Return ComboReady
        End Get
        Set(value As Boolean)
            ComboReady = value
        End Set
    End Property
    Public TopFrequencyText As Object
    Public TopicCount As Integer
    Public topicmodeling_export As Integer
    Public total_active_selected_variables As Integer
    Public total_categories As Integer
    ' ApplyChartSettings's name (ChartForm.26) for ClusterCount, the number of cluster labels.
    Public Property total_clusters As Integer
        Get
            Return ClusterCount
        End Get
        Set(value As Integer)
            ClusterCount = value
        End Set
    End Property
    Public total_variables As Integer
    Public TotColonne As String
    Public TotRighe As String
    Public TrackCellEdits As Boolean
    Public Type_of_File As Integer
    Public TypeTxt As Boolean
    Public UiReady As Boolean
    Public UnitCount As Integer
    ' ExportReport's (ExportForm.4) name for elj, which its twin ExportData (ExportForm.2) tests before the same statements.
    Public ReadOnly Property UnitLevel As Integer
        Get
            Return elj
        End Get
    End Property
    Public UnitScope As Integer
    Public use_multiple_columns As Integer
    Public UseAltDialect As Boolean
    Public UseAlternateQuery As Boolean
    Public UseAlternateSource As Boolean
    Public UseAlternateTables As Boolean
    Public UseAltSource As Boolean
    Public UseAnnotations As Boolean
    Public UseColumnNames As Boolean
    Public UseCustomLabel As Boolean
    Public UseDotProduct As Boolean
    Public UseLemmas As Boolean
    Public UseModalView As Boolean
    Public UseOldCoWord As Boolean
    Public UsePairMode As Boolean
    Public UseProbe As Boolean
    Public USER_MatriceSimilarità As Integer
    Public USER_Tipo_Caratteristiche As Integer
    Public UserChoice As Integer
    Public UseRecordContext As Boolean
    ' DataImportModule.ExportReport's name for IsNewCorpus: GalleryForm.11's NEW CORPUS item sets IsNewCorpus True, calls
    ' ExportReport(1) and clears it, where the DEFAULT CATEGORIES item clears it before the same call; nothing read IsNewCorpus.
    Public ReadOnly Property UseSecondLanguage As Boolean
        Get
            Return IsNewCorpus
        End Get
    End Property
    Public UseSeries As Boolean
    Public UseVariableColumn As Boolean
    Public UsingDictionaryWin As Boolean
    Public ValueCode As Integer
    ' ShowFilteredChart's name (FormTabCharts.11) for the target chart's point count.
    Public ReadOnly Property ValueCount As Integer
        Get
            Return PointCount
        End Get
    End Property
    Public ValueLabel As String
    Public ValueMode As Integer
    Public VariableCount As Integer
    ' The ekz slots: FormTabTables.3 reads the two names FormTabTables.2 shows as ekz(1), ekz(2).
    Public ReadOnly Property VariableNames As String()
        Get
            Return ekz
        End Get
    End Property
    Public VariablesFileExists As Boolean
    Public VariablesLoading As Boolean
    Public VarLoaded(13) As String
    Public VGDSource As Integer
    Public ViewCode As Integer
    Public ViewMode As Integer
    Public VocabularyListName As String
    Public vPer(20) As String
    Public WeightingMode As Integer
    Public WindowCode As Integer
    Public WindowOpened As Boolean
    Public WindowReady As Boolean
    Public WKN As Integer
    Public wn As Integer
    Public Word2tag(7) As String
    Public WordList() As String
    Public WordMode As Boolean
    Public WordsPerBase As Boolean
    Public WorkFolder As String
    Public Xls_simboli_tabella(40) As String
    Public ZScoreMode As Boolean

    Public eqt As New List(Of String)
    Public [end]() As String
    Public alfa(505) As String
    Public ProfileMatrix(,) As Double
    Public FrequencyMatrix(,) As Double
    ' MainForm10.3's name for the row-normalised matrix MainForm10.12 leaves in ResultMatrix (elr(38) = 38 defers the row products to ComputeCorrelations).
    Public Property OccurrenceMatrix As Double(,)
        Get
            Return ResultMatrix
        End Get
        Set(value As Double(,))
            ResultMatrix = value
        End Set
    End Property
    Public SimilarityMatrix(,) As Double
    ' ShowFilteredChart's name (FormTabCharts.11) for the row values the callers hand on for the target chart.
    Public ReadOnly Property Frequencies As String()
        Get
            Return ChartValues
        End Get
    End Property

    ' MainForm7's and MainForm9's state for the bubble chart, the word window and its reads.
    ' MainForm9.10's name for the zero-based bubble radii that MainForm9.6 calls BubbleSizes.
    Public Property BubbleExtra As Double()
        Get
            Return BubbleSizes
        End Get
        Set(value As Double())
            BubbleSizes = value
        End Set
    End Property
    Public BubbleTags() As String
    Public IsPreloaded, UseAltQuery, KeepPointCount, ChartReady As Boolean
    Public ContextualMode, PropertiesMode, CorrespondenceMode As Boolean
    Public LoadedCount, FileKind, ClearScreenFlag As Integer
    Public WindowTexts(11) As String
    Public SettingsPath As String

End Module
