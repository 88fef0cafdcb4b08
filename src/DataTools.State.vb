' The shared state of the DataTools module: the variables and arrays that the forms and modules
' read and set as DataTools.X (or cn.X in AnalysisForm.AxisMap, or unqualified inside the modules). Each
' type follows its uses. Where one value stands under several names (the same hidden strings
' around it, or one side setting it and the other reading it), the other names are properties
' over one storage, so a value set under one name is read under all of them.
Partial Module DataTools

    ' ----------------------------------------------------------------- one value, several names
    ' The message table: UiTexts (MainForm8.Startup) and MessageTexts (MainForm8.SectionMenus, MainForm9.CellGrid) read the
    ' same texts by the same indexes as Messages.
    Public ReadOnly Property UiTexts As String()
        Get
            Return Messages
        End Get
    End Property
    Public ReadOnly Property MessageTexts As String()
        Get
            Return Messages
        End Get
    End Property
    ' One status code: a dialog sets it under one name and its caller reads it under the other
    ' (LanguageForm sets ImportCode = 999 and MainForm8.FirstOptions reads ErrorCode = 999; FormTabDemo sets
    ' 55, GalleFen/FormTabCharts.CrossTabChart 333 and ChartForm.ClusterRuns 45, all read back as ErrorCode).
    Public Property ErrorCode As Integer
        Get
            Return ImportCode
        End Get
        Set(ByVal value As Integer)
            ImportCode = CShort(value)
        End Set
    End Property
    ' The connection string parts, set in MainForm8.FourthOption as ProviderString, ExtendedProperties and
    ' DataSourceString and in MainForm8.ProjectFiles as ConnectionPrefix, ConnectionOptions and
    ' ConnectionSource (the same hidden strings), read in ReportExporter under the first
    ' names and as ConnectionPrefix, ConnectionDatabase, ConnectionSuffix.
    Public ProviderString As String
    Public ExtendedProperties As String
    Public DataSourceString As String
    Public Connection As System.Data.SqlClient.SqlConnection
    Public Property ConnectionPrefix As String
        Get
            Return ProviderString
        End Get
        Set(ByVal value As String)
            ProviderString = value
        End Set
    End Property
    Public Property ConnectionOptions As String
        Get
            Return ExtendedProperties
        End Get
        Set(ByVal value As String)
            ExtendedProperties = value
        End Set
    End Property
    Public Property ConnectionSource As String
        Get
            Return DataSourceString
        End Get
        Set(ByVal value As String)
            DataSourceString = value
        End Set
    End Property
    Public ReadOnly Property ConnectionDatabase As String
        Get
            Return ExtendedProperties
        End Get
    End Property
    Public ReadOnly Property ConnectionSuffix As String
        Get
            Return DataSourceString
        End Get
    End Property
    ' The whole connection string of the open project (New SqlDataAdapter(sql, ConnectionString)).
    Public ReadOnly Property ConnectionString As String
        Get
            Return ProviderString & ExtendedProperties & DataSourceString
        End Get
    End Property
    ' The database server part: DatabasePath in MainForm8.Startup and DatabaseSetup, with the same
    ' hidden strings around it.
    Public DatabasePath As String
    ' The work folder (set by LoadPaths). The same file names (hidden strings) are appended to it
    ' under each of these names: dpp, TempFolder, vbPrjDir, Output, OutputFolder, WorkingFolder,
    ' WorkFolder, WorkingPath and DataFolder.
    Public dpp As String
    Public Property TempFolder As String
        Get
            Return dpp
        End Get
        Set(ByVal value As String)
            dpp = value
        End Set
    End Property
    Public Property vbPrjDir As String
        Get
            Return dpp
        End Get
        Set(ByVal value As String)
            dpp = value
        End Set
    End Property
    Public Property Output As String
        Get
            Return dpp
        End Get
        Set(ByVal value As String)
            dpp = value
        End Set
    End Property
    Public Property OutputFolder As String
        Get
            Return dpp
        End Get
        Set(ByVal value As String)
            dpp = value
        End Set
    End Property
    Public Property WorkingFolder As String
        Get
            Return dpp
        End Get
        Set(ByVal value As String)
            dpp = value
        End Set
    End Property
    Public Property WorkFolder As String
        Get
            Return dpp
        End Get
        Set(ByVal value As String)
            dpp = value
        End Set
    End Property
    Public Property WorkingPath As String
        Get
            Return dpp
        End Get
        Set(ByVal value As String)
            dpp = value
        End Set
    End Property
    Public Property DataFolder As String
        Get
            Return dpp
        End Get
        Set(ByVal value As String)
            dpp = value
        End Set
    End Property
    ' The open project's path: ProjectFolder in MainForm8.FourthOption, CorpusDirectory in the same steps of
    ' MainForm8.ProjectFiles.
    Public ProjectFolder As String
    Public Property CorpusDirectory As String
        Get
            Return ProjectFolder
        End Get
        Set(ByVal value As String)
            ProjectFolder = value
        End Set
    End Property
    ' The share of each axis, shown in the chart subtitles as String.Format(<H>, X(axis)). It is
    ' cleared (ReDim 50) before ReportBuilder.Export, after which MainForm reads it as ClusterShares.
    Public AxisInertia() As Double
    Public Property FactorValues As Double()
        Get
            Return AxisInertia
        End Get
        Set(ByVal value As Double())
            AxisInertia = value
        End Set
    End Property
    Public Property ClusterShares As Double()
        Get
            Return AxisInertia
        End Get
        Set(ByVal value As Double())
            AxisInertia = value
        End Set
    End Property
    Public Property AxisValues As Double()
        Get
            Return AxisInertia
        End Get
        Set(ByVal value As Double())
            AxisInertia = value
        End Set
    End Property
    ' The values and their count handed to GalleFen.FormTabCharts: ChartForm.TableGrid fills ResultValues
    ' and SelectedCount, MainForm9.CellClick ResultValues and ResultCount, MainForm7.TextReports
    ' ChartValues and ChartItemCount; FormTabCharts reads them as ResultValues/ResultCount and as
    ' CategoricalDValues/CatsOnGraph.
    Public ResultValues() As String
    Public SelectedCount As Integer
    Public Property ChartValues As String()
        Get
            Return ResultValues
        End Get
        Set(ByVal value As String())
            ResultValues = value
        End Set
    End Property
    Public Property CategoricalDValues As String()
        Get
            Return ResultValues
        End Get
        Set(ByVal value As String())
            ResultValues = value
        End Set
    End Property
    Public Property ResultCount As Integer
        Get
            Return SelectedCount
        End Get
        Set(ByVal value As Integer)
            SelectedCount = value
        End Set
    End Property
    Public Property ChartItemCount As Integer
        Get
            Return SelectedCount
        End Get
        Set(ByVal value As Integer)
            SelectedCount = value
        End Set
    End Property
    Public Property CatsOnGraph As Integer
        Get
            Return SelectedCount
        End Get
        Set(ByVal value As Integer)
            SelectedCount = value
        End Set
    End Property
    ' ----------------------------------------------------------------------------- variables
    Public QueryText As String
    Public duk As New List(Of String)
    Public AbortCode As Integer
    Public AbortFlag As Integer
    Public ActionCode As Integer
    Public ActivationResult As String
    Public ActiveChart As Integer
    Public ActiveCount As Integer
    Public ActiveFormCode As Integer
    Public ActiveLanguage As String
    Public ActiveMode As Integer
    Public ActiveName As String
    Public ActiveRoutine As Integer
    Public ActiveScreen As Integer
    Public ActiveTab As Integer
    Public ActiveTable As String
    Public ActiveTaskCount As Integer
    Public ActiveTool As Integer
    Public ActiveViewCode As Integer
    Public AdHocStopWordsNumber As Integer
    Public AdminMSG As Integer
    Public AdvancedMode As Boolean
    Public AllowRefresh As Boolean
    Public AnalysisDone As Boolean
    Public AnalysisKind As Integer
    Public AnalysisLevel As Integer
    Public AnalysisMode As Integer
    Public AnalysisName As String
    Public AnalysisPending As Boolean
    Public AnalysisResult As Integer
    Public AnalysisStage As Integer
    Public AnalysisState As Integer
    Public AnalysisType As Integer
    Public AnnotationMode As Boolean
    Public AppCulture As System.Globalization.CultureInfo
    Public AskBeforeExit As Boolean
    Public att As Integer
    Public AutoAnalysis As Boolean
    Public AutoSelect As Boolean
    Public AutoSelectMode As Integer
    Public AutoStart As Boolean = True
    Public AxisCount As Integer
    Public AxisLimit As Integer
    Public BaseFileName As String
    Public BdcMode As Boolean
    Public blnAdvanced As Boolean
    Public blnAssociazioneDocumento As Boolean
    Public blncorpoinglese As Boolean
    Public blnFormattazioneFinale As Boolean
    Public blnFormattazionePronta As Boolean
    Public blnMappaAttiva As Boolean
    Public blnModified As Boolean
    Public blnPreProcessingExit As Boolean
    Public BrowseMode As Integer
    Public bubble_chart As Boolean
    Public BubbleMode As Boolean
    Public BuilderMode As Boolean
    Public C_delete As String
    Public CalculationType As Integer
    Public CallerId As Integer
    Public CancelCode As Integer
    Public Cancelled As Boolean
    Public CanInteract As Boolean
    Public CategorizationType As Integer
    Public CategoryCount As Integer
    Public CategoryMode As Integer
    Public ChartCaption As String
    Public ChartFormOpen As Boolean
    Public ChartIndex As Integer
    Public ChartKind As Integer
    Public ChartMode As Integer
    Public ChartPointTotal As Integer
    Public ChartRefresh As Boolean
    Public ChartRequested As Boolean
    Public ChartsPending As Boolean
    Public ChartsReady As Boolean
    Public ChartSubMode As Integer
    Public ChartTitle As String
    Public CheckHandlingEnabled As Boolean
    Public ClassCount As Integer
    Public ClassificationMode As Integer
    Public cls As Integer
    Public ClusterCount As Long
    Public ClusterIndex As Integer
    Public ClusterMethod As Integer
    Public ClusterNumber As Integer
    Public ClusterSource As Integer
    Public ClusterState As Integer
    Public ClusterView As Boolean
    Public ColorMode As Integer
    Public ColumnCount As Integer
    Public ColumnNumber As Integer
    Public Combo As Integer
    Public ComboReady As Boolean
    Public CommandIndex As Integer
    Public CommandsEnabled As Boolean
    Public CommandText As String
    Public CommandType As Integer
    Public CompactOutput As Boolean
    Public Completed As Boolean
    Public ContextCount As Integer
    Public ContextMode As Integer
    Public ContextType As Integer
    Public ControlsReady As Boolean
    Public CooccurrenceMode As Boolean
    Public CorpsDimension As Integer
    Public CorpusLanguage As Integer
    Public CorpusLevel As Integer
    Public CorpusMaxLemmas As Integer
    Public CorpusMode As Integer
    Public CorpusOptions As String
    Public CorpusSource As Integer
    Public CorpusSuffix As String
    Public CorpusType As Integer
    Public CountKey As String
    Public CountResult As Long
    Public coword_mode_for_map As Boolean
    Public CrossTabMode As Integer
    Public CultureName As String
    Public CurrentChartType As Integer
    Public CurrentChoice As Integer
    Public CurrentCount As Integer
    Public CurrentFileName As String
    Public CurrentId As Integer
    Public CurrentLanguage As String
    Public CurrentLevel As Integer
    Public CurrentModeText As String
    Public CurrentPage As Integer
    Public CurrentProject As String
    Public CurrentRow As Integer
    Public CurrentStep As Integer
    Public CurrentTableName As String
    Public CurrentTitle As String
    Public CustomTitleMode As Boolean
    Public DataChanged As Boolean
    Public DataMode As Integer
    Public DatasetColumns As Integer
    Public DataValid As Boolean
    Public Decoder As System.Resources.ResourceManager
    Public DecoderKey As System.Globalization.CultureInfo
    Public DecompositionMode As Integer
    Public DefaultCalculationType As Integer
    Public DefaultFolder As String
    Public DemoBackColor As Color
    Public DemoForeColor As Color
    Public DemoIndex As Integer
    Public DendroMode As Integer
    Public Depth As Integer
    Public DetailedOutput As Boolean
    Public DialogChoice As Integer
    Public DialogFlag As Boolean
    Public DialogMode As Integer
    ' Set while the import dialog (MainForm4) is open; MainForm4 reads it as DialogFlag.
    Public Property DialogOpen As Boolean
        Get
            Return DialogFlag
        End Get
        Set(ByVal value As Boolean)
            DialogFlag = value
        End Set
    End Property
    Public DialogResultCode As Integer
    Public DictionaryMode As Integer
    Public DimC2 As Integer
    Public DimData2 As Integer
    Public Dimension As Integer
    Public DimensionCount As Integer
    Public Dimensions As Integer
    Public DisplayMode As Integer
    Public DistanceFilePath As String
    Public DistanceMode As Integer
    Public DistanceSource As Integer
    Public doc As String
    Public DocCount As Long
    Public DocumentCount As Integer
    Public DocumentMode As Integer
    Public doe As Long
    Public dog As Long
    Public doi As String
    Public dol As Boolean
    Public dor As Boolean
    Public dot As Integer
    Public DotsSelected As Boolean
    Public doy As Boolean
    Public dpb As Integer
    Public dpc As Integer
    Public dpg As String
    Public dpi As Integer
    Public dpm As Integer
    Public dpo As Integer
    Public dpq As String
    Public dps As Boolean
    Public dpw As Boolean
    Public dpx As Integer
    Public dpy As Integer
    Public dqj As Integer
    Public dqm As Integer
    Public dqw As Integer
    Public dqx As Boolean
    Public dqz As String
    Public DragDropMode As Boolean
    Public drb As Integer
    Public drg As Integer
    Public drk As Integer
    Public drl As Integer
    Public drm As Integer
    Public dro As Double
    Public drp As Boolean
    Public dsg As String
    Public dsr As Boolean
    Public dss As Boolean
    Public dst As Integer
    Public dsv As Boolean
    Public dsx As Boolean
    Public dsy As String
    Public dtc As Integer
    Public dtd As String
    Public dth As Boolean
    Public dti As Boolean
    Public dtn As Boolean
    Public dwf As String
    Public EdgeFound As Boolean
    Public EdgeMessage As String
    Public ETA_Hyperlinks As String
    Public EventsEnabled As Boolean
    Public ExcelAsTableSource As Boolean
    Public ExcludedCount As Integer
    Public ExpandedLayout As Boolean
    Public ExpertMode As Boolean
    Public ExplainOutliers As Boolean
    Public ExportActive As Boolean
    Public ExportMode As Boolean
    Public ExportStatus As Integer
    Public ExtendedMode As Boolean
    Public ExtraEnabled As Boolean
    Public FactorCount As Integer
    Public fattoriv As Integer
    Public FiguraN As Integer
    Public FilterFlag As Boolean
    Public FilterText As String
    Public FontName As String
    Public FormInitialized As Boolean
    Public FormMode As Integer
    Public FormReady As Boolean
    Public FormsLocked As Boolean
    Public FrequencySource As Integer
    Public FrequencyThreshold As Integer
    Public FsWin As Boolean
    Public G_chosen_LanguageTool As Integer
    Public G_generationChart As Integer
    Public G_Lemmatization As Integer
    Public G_nChars As Integer
    Public G_SingleNgram As Integer
    Public G_TextBoxTotalWord As Integer
    Public GL_ModuleOnFocus As String
    Public global_Radio As String
    Public GraphMode As Integer
    Public GridImportActive As Boolean
    Public GroupMode As Integer
    Public HandlersEnabled As Boolean
    Public HasData As Boolean
    Public HasExcelSource As Boolean
    Public HasInvalidChars As Boolean
    Public HasUnsavedData As Boolean
    Public HeaderReader As System.IO.StreamReader
    Public IgnoreNextChange As Boolean
    Public ImportMode As Integer
    Public ImportStatus As Integer
    Public IncludeAssertionsInProfiling As Boolean
    Public Index_Rank As Integer
    Public IndexValue As Long
    Public InitialIndex As Integer
    Public InputFileName As String
    Public InteractiveMode As Boolean
    Public InterfaceLevel As Integer
    Public intRows As Integer
    Public InvalidChar As String
    Public InvalidCharacters As String
    Public InvalidCharFound As Boolean
    Public InvalidChars As String
    Public InvalidText As String
    Public IsBusy As Boolean
    Public IsCodingMode As Boolean
    Public IsCorpusOpen As Boolean
    Public IsDataReady As Boolean
    Public IsEditing As Boolean
    Public IsFormOpen As Boolean
    Public IsFormReady As Boolean
    Public IsFromConceptMap As Boolean
    Public IsIdle As Boolean
    Public IsInteractive As Boolean
    Public IsManualSelection As Boolean
    Public IsNewServer As Boolean
    Public IsProcessed As Boolean
    Public IsProcessing As Boolean
    Public IsReady As Boolean
    Public IsReopening As Boolean
    Public IsScaled As Boolean
    Public IsStandaloneMode As Boolean
    Public IsSubsetMode As Boolean
    Public IsTemplateMode As Boolean
    Public IsTransposed As Boolean
    Public ItalianUI As Boolean
    Public ItemCount As Long
    Public ItemLimit As Integer
    Public ItemRowCount As Integer
    Public iWordMassimo As Integer
    Public KeepDiagonal As Boolean
    Public KeyField As String
    Public KeyWordComparisons As Integer
    Public KeywordMode As Boolean
    Public LanguageChecked As Boolean
    Public LanguageCode As String
    Public LanguageTag As String
    Public LastClusterIndex As String
    Public LearningRate As Double
    Public LevelCount As Integer
    Public LexiconSize As Integer
    Public LicenseCaption As String
    Public LimitValue As Integer
    Public LineMode As Boolean
    Public LineNumber As Integer
    Public lingua As Integer
    Public ListSize As Integer
    Public ln As Integer
    Public LongResult As Long
    Public LongToken As String
    Public LongTokenAccepted As Boolean
    Public MacroMode As Boolean
    Public Mat As Integer
    Public MatrixRows As Integer
    Public MaxCategories As Integer
    Public MaxFrequencyText As String
    Public MaxItemCount As Integer
    ' A choice: 10, the cap MainForm5's AddEntry puts on variables; the builder's example (11 documents in two halves) fits it.
    Public MaxNumOfVariables As Integer = 10
    Public MaxNumQWords As String
    Public maxOccur As Integer
    Public MeasureType As Integer
    Public MenuUsed As Boolean
    Public Metodo As Integer
    Public mHelp As Color
    Public MinFrequency As Integer
    Public MinUnits As Integer
    Public Mode As Integer
    Public ModeIndex As Integer
    Public ModelIndex As Integer
    Public ModuleReady As Boolean
    Public myAnalysisType As Integer
    Public myLicense As String
    Public NameInvalid As Boolean
    Public NB As Integer
    Public ndocON As Integer
    Public NeedsUpdate As Boolean
    Public NetworkMode As Integer
    Public NetworkType As Integer
    Public NomePannello As String
    Public NormalizationMode As Integer
    Public NoValidValuesText As String
    Public nparON As Integer
    Public NSup As Integer
    Public Nt1 As String
    Public NumberedOutput As Integer
    Public NumDoc As Integer
    Public numHalfLevels As String
    Public NumLoop As Integer
    Public numPageSetup As Integer
    Public numResults As Long
    Public OneStepMode As Boolean
    Public OperationMode As Integer
    Public OptionFlag As Boolean
    Public OptionsChanged As Boolean
    Public OthersMode As Integer
    Public OutputFilePath As String
    Public OutputFormat As Integer
    Public OutputMode As Integer
    Public OutputName As String
    ' The export kind ExportForm's buttons set as ClusterSource.
    Public Property OutputType As Integer
        Get
            Return ClusterSource
        End Get
        Set(ByVal value As Integer)
            ClusterSource = value
        End Set
    End Property
    Public PairState As Integer
    Public PannelloNuvole As String
    Public ParagraphMode As Integer
    Public ParamAlpha As Double
    Public ParamBeta As Double
    Public ParamDocuments As Integer
    Public ParamIterations As Integer
    Public ParamTokens As Integer
    Public ParamTopics As Integer
    Public ParamTopicsChosen As Integer
    Public ParamWords As Integer
    Public paroleProfili As Integer
    Public pathdial As Boolean
    Public PatternTable As DataTable
    Public pbDynamicMap As Boolean
    Public pClassCount As Integer
    Public pClusterCount As Integer
    Public PendingCount As Integer
    Public PendingJobs As Integer
    Public PendingProjectType As Integer
    Public PeriodCount As Integer
    Public pFreqFile As String
    Public Phase As Integer
    Public PlotModeX As Integer
    Public PlotModeY As Integer
    Public PlotPercent As Boolean
    Public pModalita As Integer
    Public pnActiveCriterion As String
    Public pnExecutionsCorpus As Integer
    Public PointCount As Integer
    Public PointStyle As Integer
    Public pOutputToExe As Integer
    Public PrecVariableFrequence As Integer
    Public pRelaz As Integer
    Public PreserveGrid As Integer
    Public PrimaryListLoaded As Boolean
    Public ProcessLevel As Integer
    Public ProcessRunning As Boolean
    Public ProcessStage As Integer
    Public ProcessState As Integer
    Public ProcessStatus As Integer
    Public ProfileMode As Boolean
    Public Progress As Integer
    Public ProgressMode As Integer
    Public ProgressStage As Integer
    Public ProgressStep As Integer
    Public ProgressValue As Integer
    Public ProgressVisible As Boolean
    Public ProjectFormat As Integer
    Public ProjectLoaded As Boolean
    Public ProjectMode As Integer
    Public ProjectName As String
    Public ProjectPath As String
    Public ProjectTable As DataTable
    Public ProjectType As Integer
    Public pTot_doc As Integer
    Public pVarCount As Integer
    Public qualiProfili As Integer
    Public QuantityText As String
    Public QueryLimit As Integer
    Public QueryResult As Long
    Public Radio2_1 As String
    Public Radio4_1 As String
    Public Radio_1 As String
    Public recdon As Integer
    Public recmod As Integer
    Public RecordCount As Long
    Public RecordPointer As Integer
    Public RecordsPast As Integer
    Public recpar As Integer
    Public recrnd As Boolean
    Public RedrawCode As Integer
    Public ReferenceValue As String
    Public ReloadRequested As Boolean
    Public ReportDate As Date
    Public ReportFileName As String
    Public ReportFolder As String
    Public ReportMode As Integer
    Public ReportStep As Integer
    Public ReportTitle As String
    Public ReservedCount As Integer
    Public ResizeEnabled As Boolean
    Public ResourceTempLoc As String
    Public RestrictedMode As Integer
    Public ResultName As String
    Public ResultsPending As Boolean
    Public ResultsReady As Boolean
    Public ReturnCode As Integer
    Public ReturnMode As Integer
    Public RowCount As Long
    Public RowCountResult As Long
    Public RunMode As Integer
    Public RunState As Integer
    Public S_Search_num_records As String
    Public S_Show_All1 As String
    Public S_Show_All2 As String
    Public SaveChanges As Boolean
    Public ScalarCount As Long
    Public ScalarResult As Long
    Public ScalarValue As Long
    Public ScaleFactor As Integer
    Public SchedaF9 As Integer
    Public search_by As Integer
    Public SearchActive As Boolean
    Public SecondaryListLoaded As Boolean
    Public SecondaryResult As Long
    Public SecondGroupInfo As String
    Public SecondGroupPrefix As String
    Public SectionIndex As Integer
    Public SectionMode As Integer
    Public SectionUnits As Integer
    Public SegmentCount As Integer
    Public SegmenterOpen As Boolean
    Public SegmentsActive As Boolean
    Public SegmentStep As Integer
    Public SelectedCode As String
    Public SelectedColumns As Integer
    Public SelectedCriterion As Integer
    Public SelectedNumber As Integer
    Public SelectedRow As Integer
    Public SelectedUnit As Integer
    Public SelectedValue As Integer
    Public SelectionCount As Integer
    Public SelectionIndex As Integer
    Public SelectionLevel As Integer
    Public SelectionMode As Integer
    Public SelectionStep As Integer
    Public SelRow1 As Long
    Public SeriesNumber As Integer
    Public SettingsFile As String
    Public SettingsTable As DataTable
    Public SettingWidth As String
    Public SetupState As Integer
    Public SHOW_WORDS_ON_THE_MAP As Boolean
    Public ShowAll As Integer
    Public ShowDemoResults As Boolean
    Public ShowFrequencyMatrix As Boolean
    Public ShowGrid As Boolean
    Public ShowingTable As Boolean
    Public ShowLabels As Boolean
    Public ShowOptionsDialog As Boolean
    Public ShowResults As Boolean
    Public ShowWeights As Boolean
    Public SimilarityMode As Integer
    Public SimpleMode As Integer
    Public SingleResult As Long
    Public SkipDialog As Boolean
    Public SkipNextChange As Integer
    Public SkipPreprocessing As Boolean
    Public SkipTest As Boolean
    Public SourceMode As Integer
    Public SourcePath As String
    Public SourceType As Integer
    Public SplitMode As Boolean
    Public StartMode As Integer
    Public StartPageVisible As Boolean
    Public StatusCode As Integer
    Public StatusFlag As Boolean
    Public StatusLevel As Integer
    Public StatusSuffix As String
    Public StemmingDone As Boolean
    Public StepCode As Integer
    Public StepFlag As Integer
    Public StepIndex As Integer
    Public StoredLevel As Integer
    Public SubsampleCount As Integer
    Public SubsetCount As Integer
    Public SuppressNotice As Boolean
    Public SWinternet As Boolean
    Public Ta10RM As String
    Public TABA As Integer
    Public TableCreated As Boolean
    Public TableName As String
    Public TableNumber As Integer
    Public TableOutputMode As Boolean
    Public TablesReady As Boolean
    Public TableTargetPoints As Integer
    Public TargetTable As String
    Public TargetTableName As String
    Public TaskType As Integer
    Public TextColumnCount As Integer
    Public TextLibraryMode As Boolean
    Public ThemeBackColor As Color
    Public ThemeForeColor As Color
    Public ThesaurusMode As Boolean
    Public TipoCategoria As Integer
    Public TitleValue As Date
    Public TokenCount As Integer
    Public ToolTip1 As Color
    Public ToolTipSuffix As String
    Public Top_Numbers As Integer
    Public TopicCount As Integer
    ' The response-word count TopicPickerForm shows, and the most topics it offers.
    Public vmro As Integer
    Public vmrio As Integer
    Public TotalResult As Long
    Public TotalRows As Integer
    Public TotalUnits As Integer
    Public trd_slice As Boolean
    Public UiReady As Boolean
    Public UnitType As Integer
    Public UseAlternateChart As Boolean
    Public UseAlternateSource As Boolean
    Public UseDefaultSelection As Boolean
    Public UseFixedTitle As Boolean
    Public UseFullMode As Boolean
    Public UseLanguageTables As Boolean
    Public UseLemmas As Boolean
    Public UsePreprocessing As Boolean
    Public UseSampleData As Boolean
    Public UseSegments As Boolean
    Public UseSimilarity As Boolean
    Public UseSparseInput As Boolean
    Public UseStemFile As Boolean
    Public UseStemming As Boolean
    Public UseWeightedLabels As Boolean
    Public V1 As String
    Public V21 As String
    Public V22 As String
    Public V31 As String
    Public V311 As String
    Public V312 As String
    Public V313 As String
    Public V314 As String
    Public V32 As String
    Public V41 As String
    Public V411 As String
    Public V412 As String
    Public V413 As String
    Public V414 As String
    Public V42 As String
    Public V5 As String
    Public VariableCount As Integer
    Public VariableNumber As Integer
    Public VersionSuffix As String
    Public ViewCode As Integer
    Public ViewMode As Integer
    Public warnStart As Boolean
    Public WhereClause As String
    Public WindowTitle As String
    Public WithMiniTabs As Boolean
    Public WordCategory As Integer
    Public WordCount As Integer
    Public WordLimit As Integer
    Public WordMode As Integer
    Public WorkingFilePath As String
    Public WorkMode As Integer
    Public Writing As Integer
    Public ZScoreMode As Boolean

    ' -------------------------------------------------------------------------------- arrays
    Public AnalysisOptions(6) As String
    Public AnalysisParams(16) As Integer
    Public AnalysisSettings(49) As String
    Public ColumnScores(,) As Double
    Public ComboboxStates(1) As Integer
    Public CommandFlags(1) As Integer
    Public Counters(16) As Integer
    Public CurrentQuestions(5) As String
    Public DisplayFlags(1) As Integer
    Public DistanceMatrix(,) As Double
    Public doz(49) As Integer
    Public dpd(50) As Integer
    ' Parameters is OptionValues under the name the import's readers use: slot 1 the file
    ' size (the 30000 limit), 5 the mode, 6 the unit level, 8, 11 the key, 13, 15 and 16 the same
    ' choices.
    Public dqg(50) As String
    Public dqv() As String
    Public drc(1) As String
    Public dtm(,) As Double
    Public EssentialStopWords(20) As Integer
    Public ExcludedNames() As String
    Public Flags(15) As Integer
    Public FormCounts(2) As Integer
    Public FrequencyMatrix(,) As Double
    Public G_NgramFrequency(2) As String
    Public IntSettings(17) As Integer
    Public Labels() As String
    Public LanguageCodes(20) As String
    Public LanguageSettings(17) As Integer
    Public LastCounts(2) As Integer
    Public MenuFlags(19) As Integer
    Public ModeFlags(13) As Integer
    Public OptionFlags(49) As Integer
    Public Options(49) As Object
    Public OptionValues(48) As Integer
    Public PairValues(,) As Double
    Public ReadOnly Property Parameters As Integer()
        Get
            Return OptionValues
        End Get
    End Property
    Public ParameterValues(48) As Boolean
    Public pcl(17) As Integer
    Public PendingRequests(3) As String
    Public ProductMatrix(,) As Double
    Public ReportTitles(50) As String
    Public ResultRows(1) As String
    Public SelectedOptions(2) As String
    Public SelectedVariables(2) As String
    Public SelectionLabels(2) As String
    Public SequenceOrder() As Integer
    Public SequencePosition() As Integer
    Public SessionFlags(1) As Integer
    Public SessionSettings(16) As Integer
    Public Settings(50) As Object
    Public Somme(1) As Double
    Public StartupFlags(5) As Integer
    Public StateFlags(47) As Integer
    Public StepStatus(13) As Integer
    Public TableNames(5) As String
    Public TokenIndex(1) As Integer
    Public UtenteN(13) As Integer
    Public Values(20) As String
    Public WeightMatrix(,) As Double

End Module
