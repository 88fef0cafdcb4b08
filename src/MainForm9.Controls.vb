Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

#Region "Controls the handlers use that InitializeComponent does not create"

    ' The two combo boxes of the command column. The handlers reach each of them under several
    ' names: the same item lists (Messages 328/364/..., _labels 1-16) are added, compared and drawn
    ' through all of them.
    Friend WithEvents MeasureBox As ComboBox
    Friend WithEvents ModeBox As ComboBox
    Friend WithEvents ModeGroup As GroupBox
    Friend WithEvents GroupBoxA As GroupBox
    Friend WithEvents SettingsGroup As GroupBox
    Friend WithEvents AnalysisButton As Button
    Friend WithEvents RunButton As Button
    Friend WithEvents ChartButton As Button
    Friend WithEvents AdvancedButton As Button
    Friend WithEvents InfoButton As Button
    Friend WithEvents ResultLabel As Label
    Friend WithEvents DetailLabel As Label
    Friend WithEvents TitleLabel As Label
    Friend WithEvents CommandBox As ComboBox
    Friend WithEvents btnStat As Button
    Friend WithEvents cmdFrequency As Button
    Friend WithEvents cbxTabMin As ComboBox
    Friend WithEvents cbxTabMax As ComboBox
    Friend WithEvents ButtonA As Button
    Friend WithEvents ButtonRefresh As Button
    Friend WithEvents GroupBoxB As GroupBox
    Friend WithEvents GroupBoxC As GroupBox
    Friend WithEvents TextBoxA As TextBox
    Friend WithEvents TextBoxC As TextBox
    Friend WithEvents TextBoxD As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents Cluster_Report As Button
    Friend WithEvents ig01 As Button
    Friend WithEvents Button_sele_special_words As Button

    ' Panels, labels and pictures that the resize handler lays out.
    Friend WithEvents Ta_Panel17 As Panel
    Friend WithEvents Ta_Panel21 As Panel
    Friend WithEvents Ta_Panel26 As Panel
    Friend WithEvents Ta_Panel29 As Panel
    Friend WithEvents Ta_Panel31 As Panel
    Friend WithEvents Ta_TextBox5 As TextBox
    Friend WithEvents Ta_Label43 As Label
    Friend WithEvents Ta_RootImage8 As PictureBox
    Friend WithEvents Dt_DateTimePicker3 As DateTimePicker

    ' Views that the handlers only hide.
    Friend WithEvents TreeChartPanel As Panel
    Friend WithEvents PcaPanel As Panel
    Friend WithEvents LegendPanel As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents WordListView As ListView
    Friend WithEvents TreeView1 As TreeView
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents PictureBox13 As PictureBox

    ' Tool buttons and menus.
    Friend WithEvents ChartToolsButton As ToolStripButton
    Friend WithEvents GraphToolButton As ToolStripButton
    Friend WithEvents ChartMenu As ContextMenuStrip
    Friend WithEvents ReDrawToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HotSpotDataTipsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportMenu As ToolStripMenuItem
    Friend WithEvents cmd_RadarMap As ContextMenuStrip

    ' The charts, one control for each name the jobs draw on.
    Friend WithEvents PeFunction1 As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents ScatterChart As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents AxPE1 As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents Pegasus As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents PeX As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents hl01 As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents GridG As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents ProEssentials1 As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents Pesgo2 As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents PEtable_6_1 As Gigasoft.ProEssentials.Pego
    Friend WithEvents New_PEimage_6_1 As Gigasoft.ProEssentials.Pego

    ''' <summary>
    ''' Creates the controls above (and the ones MainForm9.MapControls.vb and MainForm9.WordPair.vb declare):
    ''' the command column in Ta_Panel17, the map options in Ta_Panel26, the charts to the right of
    ''' the left column, where HandleFormResize expects them. InitializeComponent calls it before it
    ''' sizes the form, because the Resize handler already lays these controls out then.
    ''' </summary>
    Private Sub InitializeMissingControls()
        ' The left column: HandleFormResize puts the charts at Panel2's right edge.
        Panel2.Left = 0

        Ta_Panel17 = New Panel With {.Name = "Ta_Panel17", .Location = New Point(0, 380), .Size = New Size(242, 300), .AutoScroll = True}
        Ta_Panel26 = New Panel With {.Name = "Ta_Panel26", .Location = New Point(0, 380), .Size = New Size(242, 200), .Visible = False}
        Ta_Panel21 = New Panel With {.Name = "Ta_Panel21", .Location = New Point(242, 63), .Size = New Size(900, 20), .Visible = False}
        Ta_Panel29 = New Panel With {.Name = "Ta_Panel29", .Location = New Point(3, 5), .Size = New Size(225, 30)}
        Ta_TextBox5 = New TextBox With {.Name = "Ta_TextBox5", .Location = New Point(3, 35), .Size = New Size(225, 20), .ReadOnly = True}
        Ta_Label43 = New Label With {.Name = "Ta_Label43", .Location = New Point(3, 57), .Size = New Size(225, 13), .Visible = False}
        Ta_Panel31 = New Panel With {.Name = "Ta_Panel31", .Location = New Point(3, 72), .Size = New Size(225, 30)}
        Dt_DateTimePicker3 = New DateTimePicker With {.Name = "Dt_DateTimePicker3", .Location = New Point(3, 104), .Size = New Size(225, 20)}
        Panel2.Controls.AddRange(New Control() {Ta_Panel29, Ta_TextBox5, Ta_Label43, Ta_Panel31, Dt_DateTimePicker3})
        Ta_RootImage8 = New PictureBox With {.Name = "Ta_RootImage8", .Location = New Point(0, 600), .Size = New Size(232, 40), .Visible = False}

        ' Command column.
        AnalysisButton = New Button With {.Name = "AnalysisButton", .Location = New Point(3, 3), .Size = New Size(225, 21)}
        ModeBox = New ComboBox With {.Name = "ModeBox", .Location = New Point(9, 14), .Size = New Size(208, 21)}
        ModeGroup = New GroupBox With {.Name = "ModeGroup", .Location = New Point(3, 23), .Size = New Size(225, 42)}
        ModeGroup.Controls.Add(ModeBox)
        RunButton = New Button With {.Name = "RunButton", .Location = New Point(3, 67), .Size = New Size(225, 21)}
        ChartButton = New Button With {.Name = "ChartButton", .Location = New Point(3, 91), .Size = New Size(225, 21)}
        MeasureBox = New ComboBox With {.Name = "MeasureBox", .Location = New Point(9, 14), .Size = New Size(208, 21)}
        GroupBoxA = New GroupBox With {.Name = "GroupBoxA", .Location = New Point(3, 115), .Size = New Size(225, 42)}
        GroupBoxA.Controls.Add(MeasureBox)
        FirstWordLabel = New Label With {.Name = "FirstWordLabel", .Location = New Point(6, 18), .Size = New Size(70, 13)}
        FirstWordBox = New TextBox With {.Name = "FirstWordBox", .Location = New Point(80, 15), .Size = New Size(138, 20)}
        SecondWordLabel = New Label With {.Name = "SecondWordLabel", .Location = New Point(6, 44), .Size = New Size(70, 13)}
        SecondWordBox = New TextBox With {.Name = "SecondWordBox", .Location = New Point(80, 41), .Size = New Size(138, 20)}
        SettingsGroup = New GroupBox With {.Name = "SettingsGroup", .Location = New Point(3, 160), .Size = New Size(225, 70)}
        SettingsGroup.Controls.AddRange(New Control() {FirstWordLabel, FirstWordBox, SecondWordLabel, SecondWordBox})
        ResultLabel = New Label With {.Name = "ResultLabel", .Location = New Point(6, 234), .Size = New Size(220, 13)}
        AdvancedButton = New Button With {.Name = "AdvancedButton", .Location = New Point(3, 250), .Size = New Size(110, 21)}
        InfoButton = New Button With {.Name = "InfoButton", .Location = New Point(118, 250), .Size = New Size(110, 21)}
        btnStat = New Button With {.Name = "btnStat", .Location = New Point(3, 274), .Size = New Size(110, 21)}
        cmdFrequency = New Button With {.Name = "cmdFrequency", .Location = New Point(118, 274), .Size = New Size(110, 21)}
        cbxTabMin = New ComboBox With {.Name = "cbxTabMin", .Location = New Point(3, 298), .Size = New Size(110, 21)}
        cbxTabMax = New ComboBox With {.Name = "cbxTabMax", .Location = New Point(118, 298), .Size = New Size(110, 21)}
        ButtonA = New Button With {.Name = "ButtonA", .Location = New Point(3, 322), .Size = New Size(225, 21)}
        ButtonRefresh = New Button With {.Name = "ButtonRefresh", .Location = New Point(3, 346), .Size = New Size(225, 21)}
        TextBoxA = New TextBox With {.Name = "TextBoxA", .Location = New Point(3, 370), .Size = New Size(225, 20)}
        TextBoxC = New TextBox With {.Name = "TextBoxC", .Location = New Point(3, 392), .Size = New Size(225, 20)}
        TextBoxD = New TextBox With {.Name = "TextBoxD", .Location = New Point(3, 414), .Size = New Size(225, 20)}
        TextBox1 = New TextBox With {.Name = "TextBox1", .Location = New Point(3, 436), .Size = New Size(225, 20)}
        RichTextBox1 = New RichTextBox With {.Name = "RichTextBox1", .Location = New Point(3, 458), .Size = New Size(225, 60)}
        GroupBoxB = New GroupBox With {.Name = "GroupBoxB", .Location = New Point(3, 520), .Size = New Size(225, 40), .Visible = False}
        GroupBoxC = New GroupBox With {.Name = "GroupBoxC", .Location = New Point(3, 562), .Size = New Size(225, 40), .Visible = False}
        Cluster_Report = New Button With {.Name = "Cluster_Report", .Location = New Point(3, 604), .Size = New Size(225, 21), .Visible = False}
        Ta_Panel17.Controls.AddRange(New Control() {AnalysisButton, ModeGroup, RunButton, ChartButton, GroupBoxA, SettingsGroup, ResultLabel,
            AdvancedButton, InfoButton, btnStat, cmdFrequency, cbxTabMin, cbxTabMax, ButtonA, ButtonRefresh,
            TextBoxA, TextBoxC, TextBoxD, TextBox1, RichTextBox1, GroupBoxB, GroupBoxC, Cluster_Report})

        ' Map options (MainForm9.MapControls.vb declares them): the two axis/category boxes, the factor box
        ' and the button that redraws the map with them.
        _primoCombo = New ComboBox With {.Name = "_primoCombo", .Location = New Point(9, 16), .Size = New Size(100, 21)}
        _secondoCombo = New ComboBox With {.Name = "_secondoCombo", .Location = New Point(115, 16), .Size = New Size(100, 21)}
        _factorCombo = New ComboBox With {.Name = "_factorCombo", .Location = New Point(9, 42), .Size = New Size(100, 21)}
        _coupleGraphsButton = New Button With {.Name = "_coupleGraphsButton", .Location = New Point(115, 42), .Size = New Size(100, 21)}
        _affFrame = New GroupBox With {.Name = "_affFrame", .Location = New Point(3, 3), .Size = New Size(225, 72)}
        _affFrame.Controls.AddRange(New Control() {_primoCombo, _secondoCombo, _factorCombo, _coupleGraphsButton})
        CommandBox = New ComboBox With {.Name = "CommandBox", .Location = New Point(3, 80), .Size = New Size(225, 21)}
        TitleLabel = New Label With {.Name = "TitleLabel", .Location = New Point(3, 105), .Size = New Size(225, 13)}
        ig01 = New Button With {.Name = "ig01", .Location = New Point(3, 122), .Size = New Size(110, 21)}
        Button_sele_special_words = New Button With {.Name = "Button_sele_special_words", .Location = New Point(118, 122), .Size = New Size(110, 21)}
        Ta_Panel26.Controls.AddRange(New Control() {_affFrame, CommandBox, TitleLabel, ig01, Button_sele_special_words})

        ' Views that are only ever hidden by the handlers.
        TreeChartPanel = New Panel With {.Name = "TreeChartPanel", .Visible = False}
        PcaPanel = New Panel With {.Name = "PcaPanel", .Visible = False}
        LegendPanel = New Panel With {.Name = "LegendPanel", .Visible = False}
        Panel3 = New Panel With {.Name = "Panel3", .Visible = False}
        WordListView = New ListView With {.Name = "WordListView", .Visible = False}
        TreeView1 = New TreeView With {.Name = "TreeView1", .Visible = False}
        PictureBox2 = New PictureBox With {.Name = "PictureBox2", .Visible = False}
        PictureBox4 = New PictureBox With {.Name = "PictureBox4", .Visible = False}
        PictureBox5 = New PictureBox With {.Name = "PictureBox5", .Visible = False}
        PictureBox6 = New PictureBox With {.Name = "PictureBox6", .Visible = False}
        PictureBox13 = New PictureBox With {.Name = "PictureBox13", .Visible = False}

        ' Tool buttons (MainForm9.WordPair.vb declares ToolButton1-4) and the chart menus.
        ToolButton1 = New ToolStripButton With {.Name = "ToolButton1", .Visible = False}
        ToolButton2 = New ToolStripButton With {.Name = "ToolButton2", .Visible = False}
        ToolButton3 = New ToolStripButton With {.Name = "ToolButton3", .Visible = False}
        ToolButton4 = New ToolStripButton With {.Name = "ToolButton4", .Visible = False}
        ChartToolsButton = New ToolStripButton With {.Name = "ChartToolsButton", .Visible = False}
        GraphToolButton = New ToolStripButton With {.Name = "GraphToolButton", .Visible = False}
        MainToolStrip.Items.AddRange(New ToolStripItem() {ToolButton1, ToolButton2, ToolButton3, ToolButton4, ChartToolsButton, GraphToolButton})
        ReDrawToolStripMenuItem = New ToolStripMenuItem With {.Name = "ReDrawToolStripMenuItem"}
        HotSpotDataTipsToolStripMenuItem = New ToolStripMenuItem With {.Name = "HotSpotDataTipsToolStripMenuItem"}
        ExportMenu = New ToolStripMenuItem With {.Name = "ExportMenu"}
        ChartMenu = New ContextMenuStrip(_components) With {.Name = "ChartMenu"}
        ChartMenu.Items.AddRange(New ToolStripItem() {HotSpotDataTipsToolStripMenuItem, New ToolStripMenuItem(), ReDrawToolStripMenuItem, ExportMenu})
        cmd_RadarMap = New ContextMenuStrip(_components) With {.Name = "cmd_RadarMap"}
        cmd_RadarMap.Items.AddRange(New ToolStripItem() {New ToolStripMenuItem(), New ToolStripMenuItem()})

        ' The charts, hidden until a job draws on one. The info panel of the two-word comparison
        ' (MainForm9.WordPair.vb) sits in the same place.
        PeFunction1 = New Gigasoft.ProEssentials.Pesgo With {.Name = "PeFunction1"}
        ScatterChart = New Gigasoft.ProEssentials.Pesgo With {.Name = "ScatterChart"}
        AxPE1 = New Gigasoft.ProEssentials.Pesgo With {.Name = "AxPE1"}
        Pegasus = New Gigasoft.ProEssentials.Pesgo With {.Name = "Pegasus"}
        PeX = New Gigasoft.ProEssentials.Pesgo With {.Name = "PeX"}
        hl01 = New Gigasoft.ProEssentials.Pesgo With {.Name = "hl01"}
        GridG = New Gigasoft.ProEssentials.Pesgo With {.Name = "GridG"}
        ProEssentials1 = New Gigasoft.ProEssentials.Pesgo With {.Name = "ProEssentials1"}
        Pesgo2 = New Gigasoft.ProEssentials.Pesgo With {.Name = "Pesgo2"}
        SecondChart = New Gigasoft.ProEssentials.Pesgo With {.Name = "SecondChart"}
        PEtable_6_1 = New Gigasoft.ProEssentials.Pego With {.Name = "PEtable_6_1"}
        New_PEimage_6_1 = New Gigasoft.ProEssentials.Pego With {.Name = "New_PEimage_6_1"}
        MainChart = New Gigasoft.ProEssentials.Pego With {.Name = "MainChart"}
        InfoPanel = New Panel With {.Name = "InfoPanel"}
        DetailLabel = New Label With {.Name = "DetailLabel", .Location = New Point(10, 10), .AutoSize = True}
        InfoPanel.Controls.Add(DetailLabel)
        For Each chart As Control In ChartArea()
            chart.Location = New Point(242, 68)
            chart.Size = New Size(1078, 620)
            chart.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
            chart.Visible = False
        Next

    End Sub

    ''' <summary>
    ''' Puts the controls InitializeMissingControls made on the form, behind the designer's: the
    ''' charts then over the designer's chart placeholders, and the results and search panels over
    ''' the charts.
    ''' </summary>
    Private Sub PlaceMissingControls()
        Me.Controls.AddRange(New Control() {Ta_Panel17, Ta_Panel26, Ta_Panel21, Ta_RootImage8, TreeChartPanel, PcaPanel,
            LegendPanel, Panel3, WordListView, TreeView1, PictureBox2, PictureBox4, PictureBox5, PictureBox6, PictureBox13})
        Me.Controls.AddRange(ChartArea())
        For Each chart As Control In ChartArea()
            chart.BringToFront()
        Next
        SidePanel.BringToFront()
        Ta_Panel21.BringToFront()
    End Sub

    ' The controls that share the chart area.
    Private Function ChartArea() As Control()
        Return New Control() {PeFunction1, ScatterChart, AxPE1, Pegasus, PeX, hl01, GridG, ProEssentials1, Pesgo2,
            SecondChart, PEtable_6_1, New_PEimage_6_1, MainChart, InfoPanel}
    End Function

#End Region

#Region "Names the handlers reach the controls by"

    ' The results grid, the side panel and the other InitializeComponent controls.
    Private ReadOnly Property GetResultsGrid As DataGridView
        Get
            Return ResultsGrid
        End Get
    End Property

    Private ReadOnly Property GetSidePanel As Panel
        Get
            Return SidePanel
        End Get
    End Property

    ' The table-view switch (BindResultsGrid/LoadSummaryPage hide the charts and show the side
    ' panel; BuildChart2 hides it to show the chart).

    Private ReadOnly Property GetPreviewBrowser As WebBrowser
        Get
            Return PreviewBrowser
        End Get
    End Property

    Private ReadOnly Property GetSortBox As ComboBox
        Get
            Return SortBox
        End Get
    End Property

    Private ReadOnly Property GetViewBox As ComboBox
        Get
            Return ViewBox
        End Get
    End Property

    Private ReadOnly Property GetCloseButton As Button
        Get
            Return CloseButton
        End Get
    End Property

    Private ReadOnly Property GetSearchTextBox As ToolStripTextBox
        Get
            Return SearchTextBox
        End Get
    End Property

    Private ReadOnly Property GetHomeToolButton As ToolStripButton
        Get
            Return HomeToolButton
        End Get
    End Property

    Private ReadOnly Property GetOpenButton As Button
        Get
            Return OpenButton
        End Get
    End Property

    Private ReadOnly Property GetResetButton As Button
        Get
            Return ResetButton
        End Get
    End Property

    Private ReadOnly Property GetPageBox As ComboBox
        Get
            Return PageBox
        End Get
    End Property

    Private ReadOnly Property GetSearchButton As Button
        Get
            Return SearchButton
        End Get
    End Property

    Private ReadOnly Property GetHeaderPanel As Panel
        Get
            Return HeaderPanel
        End Get
    End Property

    ' InitializeComponent names this button "Button1".
    Private ReadOnly Property GetClearButton As Button
        Get
            Return ClearButton
        End Get
    End Property

    ' Print and report share the tooltip StringTable(-1927850118) & Messages(1478).
    Private ReadOnly Property GetPrintButton As Button
        Get
            Return PrintButton
        End Get
    End Property

    Private ReadOnly Property GetDetailsGroup As GroupBox
        Get
            Return DetailsGroup
        End Get
    End Property

    Private ReadOnly Property GetApplyButton As Button
        Get
            Return ApplyButton
        End Get
    End Property

    Private ReadOnly Property GetRowMenu As ContextMenuStrip
        Get
            Return RowMenu
        End Get
    End Property

    Private ReadOnly Property GetNextButton As Button
        Get
            Return NextButton
        End Get
    End Property

    Private ReadOnly Property GetFilterGroup As GroupBox
        Get
            Return FilterGroup
        End Get
    End Property

    Private ReadOnly Property GetOptionsGroup As GroupBox
        Get
            Return OptionsGroup
        End Get
    End Property

    ' The export button carries the tooltip Messages(185).
    Private ReadOnly Property GetExportButton As Button
        Get
            Return ExportButton
        End Get
    End Property

    Private ReadOnly Property GetSaveButton As Button
        Get
            Return SaveButton
        End Get
    End Property

    Private ReadOnly Property GetCancelButton As Button
        Get
            Return CancelButton
        End Get
    End Property

    Private ReadOnly Property btnCancel As Button
        Get
            Return CancelButton
        End Get
    End Property

    Private ReadOnly Property GetMainToolTip As ToolTip
        Get
            Return ToolTip1
        End Get
    End Property

    ' The left column; HandleFormResize sizes it.
    Private ReadOnly Property GetNavigationPanel As Panel
        Get
            Return Panel2
        End Get
    End Property

    ' The path line at the bottom (UCase(ResultPath) / UCase(ProjectPath)).

    ' The word list at the left: lemmas/words with their counts, read by CurrentRow.Cells(0).
    Private ReadOnly Property WordsGrid As DataGridView
        Get
            Return dg4
        End Get
    End Property

    Private ReadOnly Property GetWordsGrid As DataGridView
        Get
            Return dg4
        End Get
    End Property

    ' The word list's menu (four items: Messages 1718, 1742, 1737, 1736).

    Private ReadOnly Property GetWordMenu As ContextMenuStrip
        Get
            Return cms3
        End Get
    End Property

    ' The output menu (four items: Messages 1733, 1732, 1728, 1729), handled by
    ' ExportMenuItemClick, which hides it first.
    Private ReadOnly Property GetOutputMenu As ContextMenuStrip
        Get
            Return cms10
        End Get
    End Property

    ' The measure/analysis box (Messages 328, 364, ... or _labels 1-16).
    Private ReadOnly Property GetMeasureBox As ComboBox
        Get
            Return MeasureBox
        End Get
    End Property

    Private ReadOnly Property GetMeasureSelector As ComboBox
        Get
            Return MeasureBox
        End Get
    End Property

    ' The display/mode box (Messages 363, 322, 1309, 796, 890, _labels(15), ...).
    Private ReadOnly Property GetModeBox As ComboBox
        Get
            Return ModeBox
        End Get
    End Property

    Private ReadOnly Property GetDisplayBox As ComboBox
        Get
            Return ModeBox
        End Get
    End Property

    Private ReadOnly Property GetModeSelector As ComboBox
        Get
            Return ModeBox
        End Get
    End Property

    Private ReadOnly Property ModeSelector As ComboBox
        Get
            Return ModeBox
        End Get
    End Property

    Private ReadOnly Property GetTestSelector As ComboBox
        Get
            Return ModeBox
        End Get
    End Property

    Private ReadOnly Property GetModeGroup As GroupBox
        Get
            Return ModeGroup
        End Get
    End Property

    Private ReadOnly Property GetSettingsGroup As GroupBox
        Get
            Return SettingsGroup
        End Get
    End Property

    Private ReadOnly Property GetAnalysisButton As Button
        Get
            Return AnalysisButton
        End Get
    End Property

    Private ReadOnly Property GetRunButton As Button
        Get
            Return RunButton
        End Get
    End Property

    ' The chart button carries Messages(164) under both names.
    Private ReadOnly Property GetChartButton As Button
        Get
            Return ChartButton
        End Get
    End Property

    Private ReadOnly Property GetGraphButton As Button
        Get
            Return ChartButton
        End Get
    End Property

    Private ReadOnly Property GetAdvancedButton As Button
        Get
            Return AdvancedButton
        End Get
    End Property

    Private ReadOnly Property GetInfoButton As Button
        Get
            Return InfoButton
        End Get
    End Property

    Private ReadOnly Property GetResultLabel As Label
        Get
            Return ResultLabel
        End Get
    End Property

    Private ReadOnly Property GetTitleLabel As Label
        Get
            Return TitleLabel
        End Get
    End Property

    Private ReadOnly Property GetCommandBox As ComboBox
        Get
            Return CommandBox
        End Get
    End Property

    Private ReadOnly Property GetStatButton As Button
        Get
            Return btnStat
        End Get
    End Property

    ' The two words of the comparison (MainForm9.WordPair.vb): labels Messages(656)/(658).
    Private ReadOnly Property GetFirstLabel As Label
        Get
            Return FirstWordLabel
        End Get
    End Property

    Private ReadOnly Property GetSecondLabel As Label
        Get
            Return SecondWordLabel
        End Get
    End Property

    Private ReadOnly Property GetFirstWordBox As TextBox
        Get
            Return FirstWordBox
        End Get
    End Property

    Private ReadOnly Property GetFirstValueBox As TextBox
        Get
            Return FirstWordBox
        End Get
    End Property

    Private ReadOnly Property GetFirstInput As TextBox
        Get
            Return FirstWordBox
        End Get
    End Property

    Private ReadOnly Property GetFirstSearchBox As TextBox
        Get
            Return FirstWordBox
        End Get
    End Property

    Private ReadOnly Property GetSecondWordBox As TextBox
        Get
            Return SecondWordBox
        End Get
    End Property

    Private ReadOnly Property GetSecondValueBox As TextBox
        Get
            Return SecondWordBox
        End Get
    End Property

    Private ReadOnly Property GetSecondInput As TextBox
        Get
            Return SecondWordBox
        End Get
    End Property

    Private ReadOnly Property GetSecondSearchBox As TextBox
        Get
            Return SecondWordBox
        End Get
    End Property

    ' LoadAnalysis: the two variables of the ring map (ApplySearchFilter reads the same boxes).
    Private ReadOnly Property txt_Variables As TextBox
        Get
            Return FirstWordBox
        End Get
    End Property

    Private ReadOnly Property txt_Cases As TextBox
        Get
            Return SecondWordBox
        End Get
    End Property

    Private ReadOnly Property GetDetailPanel As Panel
        Get
            Return InfoPanel
        End Get
    End Property

    Private ReadOnly Property GetDetailLabel As Label
        Get
            Return DetailLabel
        End Get
    End Property

    ' The map options: the two axis/category boxes, the factor box and their frame.
    Private ReadOnly Property GetMapPanel As GroupBox
        Get
            Return _affFrame
        End Get
    End Property

    Private ReadOnly Property FirstClusterBox As ComboBox
        Get
            Return _primoCombo
        End Get
    End Property

    Private ReadOnly Property SecondClusterBox As ComboBox
        Get
            Return _secondoCombo
        End Get
    End Property

    Private ReadOnly Property GetLeftCategoryBox As ComboBox
        Get
            Return _primoCombo
        End Get
    End Property

    Private ReadOnly Property GetRightCategoryBox As ComboBox
        Get
            Return _secondoCombo
        End Get
    End Property

    Private ReadOnly Property GetSearchPanel As Panel
        Get
            Return Ta_Panel21
        End Get
    End Property

    Private ReadOnly Property GetTreeChartPanel As Panel
        Get
            Return TreeChartPanel
        End Get
    End Property

    Private ReadOnly Property GetPcaPanel As Panel
        Get
            Return PcaPanel
        End Get
    End Property

    Private ReadOnly Property GetLegendPanel As Panel
        Get
            Return LegendPanel
        End Get
    End Property

    Private ReadOnly Property GetTreeView As TreeView
        Get
            Return TreeView1
        End Get
    End Property

    Private ReadOnly Property GetWordListView As ListView
        Get
            Return WordListView
        End Get
    End Property

    ' Charts.
    Private ReadOnly Property GetChart As Gigasoft.ProEssentials.Pego
        Get
            Return PEtable_6_1
        End Get
    End Property

    Private ReadOnly Property GetGraph As Gigasoft.ProEssentials.Pesgo
        Get
            Return ProEssentials1
        End Get
    End Property

    Private ReadOnly Property GetPlotControl As Gigasoft.ProEssentials.Pesgo
        Get
            Return PeFunction1
        End Get
    End Property

    Private ReadOnly Property GetAnnotationGraph As Gigasoft.ProEssentials.Pesgo
        Get
            Return GridG
        End Get
    End Property

    Private ReadOnly Property GetSecondChart As Gigasoft.ProEssentials.Pesgo
        Get
            Return SecondChart
        End Get
    End Property

    Private ReadOnly Property GetMainChart As Gigasoft.ProEssentials.Pego
        Get
            Return MainChart
        End Get
    End Property

    ' The designer's two chart placeholders, hidden when a table takes the chart area.
    Private ReadOnly Property GetChartControl As Gigasoft.ProEssentials.Pesgo
        Get
            Return PesGo1
        End Get
    End Property

    Private ReadOnly Property GetAuxiliaryChart As Gigasoft.ProEssentials.Pesgo
        Get
            Return PesGo1
        End Get
    End Property

    Private ReadOnly Property GetSecondaryChart As Gigasoft.ProEssentials.Pego
        Get
            Return PegoCloud1
        End Get
    End Property

    Private ReadOnly Property GetLegendChart As Gigasoft.ProEssentials.Pego
        Get
            Return PegoCloud1
        End Get
    End Property

#End Region

#Region "State and routines the handlers use that stand nowhere else"

    ' Close-time state (HandleFormClosing): the data mode, the emoticon-export switch, the
    ' sub-corpus slots and the flags it resets.
    Private FlagDati As Short
    Private InibisciEmoticon As Short
    Private Logo_T As Short
    Private Thesaurus_Loaded As Boolean
    Private TN_Thesaurus As Short
    Private Argomenti_Modificati As Boolean
    Private FreqCum As Long
    Private SelectedItemCount As Integer
    Private SubCorpusType(50) As Short
    Private DocCaption(50) As String
    ' Set before the options dialog opens (ValidateAndOpenDialog, ApplySearchFilter).
    Private DialogAccepted As Boolean
    ' Report state of BuildReportData2.
    Private ReportPending As Boolean
    Private TotalCount As Long
    ' InitializeScreen: the corpus caption shown in TextBoxA and the flag reset before RenderChart.
    Private don As String = String.Empty
    Private dtl As Boolean
    ' HandleFormResize, task 5: lay out the styled grid columns.
    Private cmn_t1 As Boolean

    ' The table names HandleFormClosing records on every close, in order (some twice).
    Private ReadOnly _calledNames As New List(Of String)

    Private Sub RememberCalled(ByVal tableName As String)
        _calledNames.Add(tableName)
    End Sub

    ' Fills the word list at the left with the lemmas and their counts, laid out as BuildGraph2
    ' and HandleAnnotationHotSpot lay it out when they refill it.
    Private Sub LoadEntries()
        DataTools.CurrentCommand = StringTable.GetString(-1927834053)
        Dim entries As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        WordsGrid.DataSource = Nothing
        WordsGrid.Rows.Clear()
        WordsGrid.DataSource = entries
        WordsGrid.Columns(0).Width = CInt(WordsGrid.Width * 75 / 100)
        WordsGrid.Columns(1).Width = CInt(WordsGrid.Width * 20 / 100)
        WordsGrid.Columns(0).ReadOnly = True
        WordsGrid.Columns(1).ReadOnly = True
        WordsGrid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        WordsGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        WordsGrid.Cursor = Cursors.Hand
    End Sub

    ' Task 4 (the lemma graph screen): the word list the graph is drawn from.
    Private Sub InitializeChartScreen()
        LoadEntries()
    End Sub

    ' Task 5: the title line over the results names the view chosen in ViewBox.
    Private Sub UpdateTitle()
        GetTitleLabel().Text = UCase(GetViewBox().Text)
    End Sub

    Private Sub RefreshView()
        GetResultsGrid().Refresh()
        GetSidePanel().Refresh()
    End Sub

    ' Redraws the map whose title ApplyMainTitle has just followed.
    Private Sub UpdateChart()
        GetGraph().Refresh()
    End Sub

    ' The results of the analysis (HandleButtonClick) and of the chosen entry (SelectMatchingRow,
    ' LoadView) are shown as the summary matrix.
    Private Sub ShowResults()
        ShowSummaryGrid()
    End Sub

    Private Sub RefreshGrid()
        ShowSummaryGrid()
    End Sub

    ' The default table after the table settings: the frequency matrix with its default sort.
    Private Sub LoadDefaultTable()
        BindResultsGrid()
    End Sub

    ' DispatchCommand's two table views, shown in place of the map and its legend.
    Private Sub ShowResultsTable()
        BindResultsGrid()
    End Sub

    Private Sub ShowSummaryTable()
        BindSummaryGrid()
    End Sub

    ' Task 5 layout with no results grid to show: the preview takes the whole side panel.
    Private Sub FitPreviewToSidePanel()
        GetPreviewBrowser().SetBounds(0, 0, GetSidePanel().Width, GetSidePanel().Height)
    End Sub

    ' A word chosen in view mode 5 redraws the view chosen in ViewBox.
    Private Sub UpdateDisplay()
        HandleModeChanged(GetViewBox(), EventArgs.Empty)
    End Sub

    ' ChooseEntry: LoadView resets FormMode 98, which is why the caller sets it before each call.
    Private Sub RefreshMainView()
        LoadView()
    End Sub

    ' ShowFilterDialog: the map is drawn again with the filter just set.
    Private Sub ReloadFiltered()
        LoadAndPlot()
    End Sub

    ' OnConfirmClick: the data matrix the map is drawn from.
    Private Sub MakeDataMatrix()
        PrepareData()
    End Sub

    ' BuildChart2: the contexts of the two words (LanguageCodes 5 and 6) with both highlighted.
    Private Sub ShowAnnotatedResults()
        ExportHighlightedReport(DataTools.LanguageCodes(5), DataTools.LanguageCodes(6))
    End Sub

    ' ActionButtonClick with the results already built: show them again, then export them.
    Private Sub show_new_X_and_export()
        GetResultsGrid().Visible = True
        GetSidePanel().Visible = True
        ExportButtonClick(Me, EventArgs.Empty)
    End Sub

    ' Appends the marker as the newest Tabs row; ActionButtonClick reads the last row back.
    Private Sub Exit_Dot_Sub(ByVal marker As String)
        Dim tabs As DataTable = DataTools.GetDataTable("SELECT * FROM Tabs WHERE 1 = 0")
        Using db As New SqlClient.SqlConnection(DataTools.ConnectionString)
            db.Open()
            Using command As New SqlClient.SqlCommand("INSERT INTO Tabs ([" & tabs.Columns(0).ColumnName & "]) VALUES (@marker)", db)
                command.Parameters.AddWithValue("@marker", marker)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' The grid and chart handed back after the shared settings were applied to them.
    Private Sub SetResultsGrid(ByVal grid As DataGridView)
        ResultsGrid = grid
    End Sub

    Private Sub SetChart(ByVal chart As Gigasoft.ProEssentials.Pego)
        PEtable_6_1 = chart
    End Sub

    ' Runs once the results grid and its header are complete: back to the top, nothing selected.
    Private Sub Sel_Header_Top(ByVal sender As Object, ByVal e As EventArgs)
        If GetResultsGrid().Visible AndAlso GetResultsGrid().RowCount > 0 Then GetResultsGrid().FirstDisplayedScrollingRowIndex = 0
        GetResultsGrid().ClearSelection()
    End Sub

    ' Whether a results-grid column holds numbers (any numeric type) or counts (whole numbers).
    Private Function IsNumericColumn(ByVal columnIndex As Integer) As Boolean
        Dim valueType As Type = GetResultsGrid().Columns(columnIndex).ValueType
        If valueType Is Nothing Then Return False
        Select Case Type.GetTypeCode(valueType)
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                 TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                Return True
        End Select
        Return False
    End Function

    Private Function IsCountColumn(ByVal columnIndex As Integer) As Boolean
        Dim valueType As Type = GetResultsGrid().Columns(columnIndex).ValueType
        If valueType Is Nothing Then Return False
        Select Case Type.GetTypeCode(valueType)
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                 TypeCode.Int64, TypeCode.UInt64
                Return True
        End Select
        Return False
    End Function

    ' The results grid as a table: each "Name={column,^title^}" entry of the spec is one table
    ' column, titled as given, holding that grid column's values.
    Private Function Trasforma_GL_to_DataTable(ByVal spec As String) As DataTable
        Dim table As New DataTable
        Dim entries As System.Text.RegularExpressions.MatchCollection =
            System.Text.RegularExpressions.Regex.Matches(spec, "\w+=\{(\d+),\^([^\^]*)\^\}")
        For Each entry As System.Text.RegularExpressions.Match In entries
            table.Columns.Add(entry.Groups(2).Value)
        Next
        For Each gridRow As DataGridViewRow In GetResultsGrid().Rows
            If gridRow.IsNewRow Then Continue For
            Dim values(entries.Count - 1) As Object
            For k As Integer = 0 To entries.Count - 1
                values(k) = gridRow.Cells(CInt(entries(k).Groups(1).Value)).Value
            Next
            table.Rows.Add(values)
        Next
        Return table
    End Function

    ' Writes the table as an Excel-readable file with the project's own exporter (one delimited
    ' sheet); True when it was written.
    Private Function Print_XLS(ByVal fileName As String, ByVal table As DataTable, ByVal sheetName As String, ByVal failText As String) As Boolean
        Return DataTools.ExportDataTableToExcel(fileName, table, vbTab, failText)
    End Function

#End Region

End Class
