<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ' The controls the form's code uses that MainForm7.vb does not declare.
    Friend WithEvents CurrentUrlBox As System.Windows.Forms.ToolStrip
    Friend WithEvents BtnCollapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditorBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents IncludedWordsBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents WordListLabel As System.Windows.Forms.Label
    Friend WithEvents CodesLabel As System.Windows.Forms.Label
    Friend WithEvents CodeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FirstFileBox As System.Windows.Forms.TextBox
    Friend WithEvents RuleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UniqueWordsLabel As System.Windows.Forms.Label
    Friend WithEvents NewCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RecordsLabel As System.Windows.Forms.Label
    Friend WithEvents UniqueWordsList As System.Windows.Forms.ListBox
    Friend WithEvents RetrievedFilesList As System.Windows.Forms.ListBox
    Friend WithEvents ResultTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RetrievalFrame As System.Windows.Forms.GroupBox
    Friend WithEvents ThesaurusRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ManualRetrievalRadio As System.Windows.Forms.RadioButton
    Friend WithEvents HierarchyRadio As System.Windows.Forms.RadioButton
    Friend WithEvents VocabularyFrame As System.Windows.Forms.GroupBox
    Friend WithEvents WordComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OrderRuleComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CategoryCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ModeOneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ModeTwoRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ModeThreeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ProfileMethodOption As System.Windows.Forms.RadioButton
    Friend WithEvents FilterLabel As System.Windows.Forms.Label
    Friend WithEvents MergeWordsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ReplyOption As System.Windows.Forms.RadioButton
    Friend WithEvents DeleteSymbolsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents AnalysisTipLabel As System.Windows.Forms.Label
    Friend WithEvents Genealogia As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DeletedWordsLabel As System.Windows.Forms.Label
    Friend WithEvents InfoPanel As System.Windows.Forms.Panel
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents ProgressPanel As System.Windows.Forms.Panel
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents InvokeButton As System.Windows.Forms.Button
    Friend WithEvents RunButton As System.Windows.Forms.Button
    Friend WithEvents ChartButton As System.Windows.Forms.Button
    Friend WithEvents ViewButton As System.Windows.Forms.Button
    Friend WithEvents GotoButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents DeleteParagraphButton As System.Windows.Forms.Button
    Friend WithEvents ToolsPanel As System.Windows.Forms.Panel
    Friend WithEvents ClearListButton As System.Windows.Forms.Button
    Friend WithEvents PathButton As System.Windows.Forms.Button
    Friend WithEvents SaveWordButton As System.Windows.Forms.Button
    Friend WithEvents Button45 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents buttonFREQ_A As System.Windows.Forms.Button
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents ChartModeCheck As System.Windows.Forms.CheckBox

    Private _dialogResult As Integer
    Private _rowIndex As Integer
    Private _columnIndex As Integer
    Private _itemNames(50) As String
    Private _currentSlot As Short
    Private _flagEnabled As Boolean
    Private _lastSlot As Short
    Private _modeCode As Short
    Private _currentText As String

    'NOTA: la procedura che segue e' richiesta da Progettazione Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.CurrentUrlBox = New System.Windows.Forms.ToolStrip()
        Me.BtnCollapse = New System.Windows.Forms.ToolStripButton()
        Me.EditorBox = New System.Windows.Forms.ToolStripTextBox()
        Me.IncludedWordsBox = New System.Windows.Forms.ToolStripTextBox()
        Me.WordListLabel = New System.Windows.Forms.Label()
        Me.CodesLabel = New System.Windows.Forms.Label()
        Me.CodeComboBox = New System.Windows.Forms.ComboBox()
        Me.SidePanel = New System.Windows.Forms.Panel()
        Me.FileList = New System.Windows.Forms.ListView()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.FirstFileBox = New System.Windows.Forms.TextBox()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.RuleTextBox = New System.Windows.Forms.TextBox()
        Me.UniqueWordsLabel = New System.Windows.Forms.Label()
        Me.NewCodeTextBox = New System.Windows.Forms.TextBox()
        Me.RecordsLabel = New System.Windows.Forms.Label()
        Me.UniqueWordsList = New System.Windows.Forms.ListBox()
        Me.RetrievedFilesList = New System.Windows.Forms.ListBox()
        Me.ResultTextBox = New System.Windows.Forms.TextBox()
        Me.RetrievalFrame = New System.Windows.Forms.GroupBox()
        Me.ThesaurusRadio = New System.Windows.Forms.RadioButton()
        Me.ManualRetrievalRadio = New System.Windows.Forms.RadioButton()
        Me.HierarchyRadio = New System.Windows.Forms.RadioButton()
        Me.VocabularyFrame = New System.Windows.Forms.GroupBox()
        Me.WordComboBox = New System.Windows.Forms.ComboBox()
        Me.OrderRuleComboBox = New System.Windows.Forms.ComboBox()
        Me.CategoryCombo = New System.Windows.Forms.ComboBox()
        Me.ScopeGroup = New System.Windows.Forms.GroupBox()
        Me.ListModeRadio = New System.Windows.Forms.RadioButton()
        Me.GridModeRadio = New System.Windows.Forms.RadioButton()
        Me.DetailsGroup = New System.Windows.Forms.GroupBox()
        Me.ModeOneRadio = New System.Windows.Forms.RadioButton()
        Me.ModeTwoRadio = New System.Windows.Forms.RadioButton()
        Me.ModeThreeRadio = New System.Windows.Forms.RadioButton()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.SortComboBox = New System.Windows.Forms.ComboBox()
        Me.ProfileMethodOption = New System.Windows.Forms.RadioButton()
        Me.FilterGroup = New System.Windows.Forms.GroupBox()
        Me.FilterComboBox = New System.Windows.Forms.ComboBox()
        Me.FilterLabel = New System.Windows.Forms.Label()
        Me.MergeWordsGroup = New System.Windows.Forms.GroupBox()
        Me.ReplyOption = New System.Windows.Forms.RadioButton()
        Me.DeleteSymbolsCheckBox = New System.Windows.Forms.CheckBox()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.AnalysisTipLabel = New System.Windows.Forms.Label()
        Me.Genealogia = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DeletedWordsLabel = New System.Windows.Forms.Label()
        Me.InfoPanel = New System.Windows.Forms.Panel()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.ProgressPanel = New System.Windows.Forms.Panel()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.ResultsGrid = New System.Windows.Forms.DataGridView()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.SubmitButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.UploadButton = New System.Windows.Forms.Button()
        Me.PreviousButton = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.InvokeButton = New System.Windows.Forms.Button()
        Me.RunButton = New System.Windows.Forms.Button()
        Me.ChartButton = New System.Windows.Forms.Button()
        Me.ViewButton = New System.Windows.Forms.Button()
        Me.GotoButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.SelectAllButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.ImportButton = New System.Windows.Forms.Button()
        Me.DownloadButton = New System.Windows.Forms.Button()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.DeleteParagraphButton = New System.Windows.Forms.Button()
        Me.ToolsPanel = New System.Windows.Forms.Panel()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ClearListButton = New System.Windows.Forms.Button()
        Me.PathButton = New System.Windows.Forms.Button()
        Me.SaveWordButton = New System.Windows.Forms.Button()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.buttonFREQ_A = New System.Windows.Forms.Button()
        Me.LanguageComboBox = New System.Windows.Forms.ComboBox()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.SaveLemmasButton = New System.Windows.Forms.Button()
        Me.ApplyModelButton = New System.Windows.Forms.Button()
        Me.SaveClassButton = New System.Windows.Forms.Button()
        Me.OpenOthersButton = New System.Windows.Forms.Button()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.ChartModeCheck = New System.Windows.Forms.CheckBox()
        Me.TitleTextBox = New System.Windows.Forms.TextBox()
        Me.CurrentUrlBox.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.RetrievalFrame.SuspendLayout()
        Me.VocabularyFrame.SuspendLayout()
        Me.ScopeGroup.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        Me.MergeWordsGroup.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.InfoPanel.SuspendLayout()
        Me.ProgressPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.ToolsPanel.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CurrentUrlBox
        '
        Me.CurrentUrlBox.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnCollapse, Me.EditorBox, Me.IncludedWordsBox})
        Me.CurrentUrlBox.AutoSize = False
        Me.CurrentUrlBox.Location = New System.Drawing.Point(0, 0)
        Me.CurrentUrlBox.Size = New System.Drawing.Size(1200, 48)
        Me.CurrentUrlBox.Name = "CurrentUrlBox"
        '
        'BtnCollapse
        '
        Me.BtnCollapse.Name = "BtnCollapse"
        Me.BtnCollapse.Text = "BtnCollapse"
        '
        'EditorBox
        '
        Me.EditorBox.AutoSize = False
        Me.EditorBox.Size = New System.Drawing.Size(350, 25)
        Me.EditorBox.Name = "EditorBox"
        '
        'IncludedWordsBox
        '
        Me.IncludedWordsBox.AutoSize = False
        Me.IncludedWordsBox.Size = New System.Drawing.Size(200, 25)
        Me.IncludedWordsBox.Name = "IncludedWordsBox"
        '
        'WordListLabel
        '
        Me.WordListLabel.Location = New System.Drawing.Point(12, 38)
        Me.WordListLabel.Size = New System.Drawing.Size(560, 18)
        Me.WordListLabel.Name = "WordListLabel"
        Me.WordListLabel.Text = "WordListLabel"
        '
        'CodesLabel
        '
        Me.CodesLabel.Location = New System.Drawing.Point(12, 62)
        Me.CodesLabel.Size = New System.Drawing.Size(270, 18)
        Me.CodesLabel.Name = "CodesLabel"
        Me.CodesLabel.Text = "CodesLabel"
        '
        'CodeComboBox
        '
        Me.CodeComboBox.Location = New System.Drawing.Point(290, 60)
        Me.CodeComboBox.Size = New System.Drawing.Size(282, 21)
        Me.CodeComboBox.Name = "CodeComboBox"
        '
        'SidePanel
        '
        Me.SidePanel.Controls.Add(Me.FileList)
        Me.SidePanel.Location = New System.Drawing.Point(12, 86)
        Me.SidePanel.Size = New System.Drawing.Size(560, 270)
        Me.SidePanel.Name = "SidePanel"
        '
        'FileList
        '
        Me.FileList.Name = "FileList"
        Me.FileList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileList.View = System.Windows.Forms.View.Details
        Me.FileList.FullRowSelect = True
        Me.FileList.HideSelection = False
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(12, 362)
        Me.BrowseButton.Size = New System.Drawing.Size(140, 26)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Text = "BrowseButton"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'FirstFileBox
        '
        Me.FirstFileBox.Location = New System.Drawing.Point(160, 365)
        Me.FirstFileBox.Size = New System.Drawing.Size(412, 20)
        Me.FirstFileBox.Name = "FirstFileBox"
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.RuleTextBox)
        Me.FooterPanel.Controls.Add(Me.UniqueWordsLabel)
        Me.FooterPanel.Controls.Add(Me.NewCodeTextBox)
        Me.FooterPanel.Controls.Add(Me.RecordsLabel)
        Me.FooterPanel.Location = New System.Drawing.Point(12, 394)
        Me.FooterPanel.Size = New System.Drawing.Size(560, 80)
        Me.FooterPanel.Name = "FooterPanel"
        '
        'RuleTextBox
        '
        Me.RuleTextBox.Location = New System.Drawing.Point(6, 6)
        Me.RuleTextBox.Size = New System.Drawing.Size(548, 20)
        Me.RuleTextBox.Name = "RuleTextBox"
        '
        'UniqueWordsLabel
        '
        Me.UniqueWordsLabel.Location = New System.Drawing.Point(6, 32)
        Me.UniqueWordsLabel.Size = New System.Drawing.Size(200, 18)
        Me.UniqueWordsLabel.Name = "UniqueWordsLabel"
        Me.UniqueWordsLabel.Text = "UniqueWordsLabel"
        '
        'NewCodeTextBox
        '
        Me.NewCodeTextBox.Location = New System.Drawing.Point(210, 30)
        Me.NewCodeTextBox.Size = New System.Drawing.Size(344, 20)
        Me.NewCodeTextBox.Name = "NewCodeTextBox"
        '
        'RecordsLabel
        '
        Me.RecordsLabel.Location = New System.Drawing.Point(6, 56)
        Me.RecordsLabel.Size = New System.Drawing.Size(548, 18)
        Me.RecordsLabel.Name = "RecordsLabel"
        Me.RecordsLabel.Text = "RecordsLabel"
        '
        'UniqueWordsList
        '
        Me.UniqueWordsList.Location = New System.Drawing.Point(12, 480)
        Me.UniqueWordsList.Size = New System.Drawing.Size(560, 108)
        Me.UniqueWordsList.Name = "UniqueWordsList"
        '
        'RetrievedFilesList
        '
        Me.RetrievedFilesList.Location = New System.Drawing.Point(12, 594)
        Me.RetrievedFilesList.Size = New System.Drawing.Size(280, 96)
        Me.RetrievedFilesList.Name = "RetrievedFilesList"
        '
        'ResultTextBox
        '
        Me.ResultTextBox.Location = New System.Drawing.Point(300, 594)
        Me.ResultTextBox.Size = New System.Drawing.Size(272, 96)
        Me.ResultTextBox.Name = "ResultTextBox"
        Me.ResultTextBox.Multiline = True
        Me.ResultTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'RetrievalFrame
        '
        Me.RetrievalFrame.Controls.Add(Me.ThesaurusRadio)
        Me.RetrievalFrame.Controls.Add(Me.ManualRetrievalRadio)
        Me.RetrievalFrame.Controls.Add(Me.HierarchyRadio)
        Me.RetrievalFrame.Location = New System.Drawing.Point(584, 136)
        Me.RetrievalFrame.Size = New System.Drawing.Size(300, 98)
        Me.RetrievalFrame.Name = "RetrievalFrame"
        Me.RetrievalFrame.Text = "RetrievalFrame"
        '
        'ThesaurusRadio
        '
        Me.ThesaurusRadio.Location = New System.Drawing.Point(12, 20)
        Me.ThesaurusRadio.Size = New System.Drawing.Size(276, 22)
        Me.ThesaurusRadio.Name = "ThesaurusRadio"
        Me.ThesaurusRadio.Text = "ThesaurusRadio"
        '
        'ManualRetrievalRadio
        '
        Me.ManualRetrievalRadio.Location = New System.Drawing.Point(12, 44)
        Me.ManualRetrievalRadio.Size = New System.Drawing.Size(276, 22)
        Me.ManualRetrievalRadio.Name = "ManualRetrievalRadio"
        Me.ManualRetrievalRadio.Text = "ManualRetrievalRadio"
        '
        'HierarchyRadio
        '
        Me.HierarchyRadio.Location = New System.Drawing.Point(12, 68)
        Me.HierarchyRadio.Size = New System.Drawing.Size(276, 22)
        Me.HierarchyRadio.Name = "HierarchyRadio"
        Me.HierarchyRadio.Text = "HierarchyRadio"
        '
        'VocabularyFrame
        '
        Me.VocabularyFrame.Controls.Add(Me.WordComboBox)
        Me.VocabularyFrame.Controls.Add(Me.OrderRuleComboBox)
        Me.VocabularyFrame.Controls.Add(Me.CategoryCombo)
        Me.VocabularyFrame.Location = New System.Drawing.Point(892, 136)
        Me.VocabularyFrame.Size = New System.Drawing.Size(296, 98)
        Me.VocabularyFrame.Name = "VocabularyFrame"
        Me.VocabularyFrame.Text = "VocabularyFrame"
        '
        'WordComboBox
        '
        Me.WordComboBox.Location = New System.Drawing.Point(12, 20)
        Me.WordComboBox.Size = New System.Drawing.Size(272, 21)
        Me.WordComboBox.Name = "WordComboBox"
        '
        'OrderRuleComboBox
        '
        Me.OrderRuleComboBox.Location = New System.Drawing.Point(12, 46)
        Me.OrderRuleComboBox.Size = New System.Drawing.Size(272, 21)
        Me.OrderRuleComboBox.Name = "OrderRuleComboBox"
        '
        'CategoryCombo
        '
        Me.CategoryCombo.Location = New System.Drawing.Point(12, 72)
        Me.CategoryCombo.Size = New System.Drawing.Size(272, 21)
        Me.CategoryCombo.Name = "CategoryCombo"
        '
        'ScopeGroup
        '
        Me.ScopeGroup.Controls.Add(Me.ListModeRadio)
        Me.ScopeGroup.Controls.Add(Me.GridModeRadio)
        Me.ScopeGroup.Location = New System.Drawing.Point(584, 238)
        Me.ScopeGroup.Size = New System.Drawing.Size(200, 70)
        Me.ScopeGroup.Name = "ScopeGroup"
        Me.ScopeGroup.Text = "ScopeGroup"
        '
        'ListModeRadio
        '
        Me.ListModeRadio.Location = New System.Drawing.Point(12, 20)
        Me.ListModeRadio.Size = New System.Drawing.Size(176, 22)
        Me.ListModeRadio.Name = "ListModeRadio"
        Me.ListModeRadio.Text = "ListModeRadio"
        '
        'GridModeRadio
        '
        Me.GridModeRadio.Location = New System.Drawing.Point(12, 42)
        Me.GridModeRadio.Size = New System.Drawing.Size(176, 22)
        Me.GridModeRadio.Name = "GridModeRadio"
        Me.GridModeRadio.Text = "GridModeRadio"
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Controls.Add(Me.ModeOneRadio)
        Me.DetailsGroup.Controls.Add(Me.ModeTwoRadio)
        Me.DetailsGroup.Controls.Add(Me.ModeThreeRadio)
        Me.DetailsGroup.Location = New System.Drawing.Point(792, 238)
        Me.DetailsGroup.Size = New System.Drawing.Size(200, 94)
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.Text = "DetailsGroup"
        '
        'ModeOneRadio
        '
        Me.ModeOneRadio.Location = New System.Drawing.Point(12, 20)
        Me.ModeOneRadio.Size = New System.Drawing.Size(176, 22)
        Me.ModeOneRadio.Name = "ModeOneRadio"
        Me.ModeOneRadio.Text = "ModeOneRadio"
        '
        'ModeTwoRadio
        '
        Me.ModeTwoRadio.Location = New System.Drawing.Point(12, 44)
        Me.ModeTwoRadio.Size = New System.Drawing.Size(176, 22)
        Me.ModeTwoRadio.Name = "ModeTwoRadio"
        Me.ModeTwoRadio.Text = "ModeTwoRadio"
        '
        'ModeThreeRadio
        '
        Me.ModeThreeRadio.Location = New System.Drawing.Point(12, 68)
        Me.ModeThreeRadio.Size = New System.Drawing.Size(176, 22)
        Me.ModeThreeRadio.Name = "ModeThreeRadio"
        Me.ModeThreeRadio.Text = "ModeThreeRadio"
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Controls.Add(Me.SortComboBox)
        Me.OptionsGroup.Controls.Add(Me.ProfileMethodOption)
        Me.OptionsGroup.Location = New System.Drawing.Point(1000, 238)
        Me.OptionsGroup.Size = New System.Drawing.Size(188, 94)
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.Text = "OptionsGroup"
        '
        'SortComboBox
        '
        Me.SortComboBox.Location = New System.Drawing.Point(12, 20)
        Me.SortComboBox.Size = New System.Drawing.Size(164, 21)
        Me.SortComboBox.Name = "SortComboBox"
        '
        'ProfileMethodOption
        '
        Me.ProfileMethodOption.Location = New System.Drawing.Point(12, 46)
        Me.ProfileMethodOption.Size = New System.Drawing.Size(164, 22)
        Me.ProfileMethodOption.Name = "ProfileMethodOption"
        Me.ProfileMethodOption.Text = "ProfileMethodOption"
        '
        'FilterGroup
        '
        Me.FilterGroup.Controls.Add(Me.FilterComboBox)
        Me.FilterGroup.Controls.Add(Me.FilterLabel)
        Me.FilterGroup.Location = New System.Drawing.Point(584, 336)
        Me.FilterGroup.Size = New System.Drawing.Size(300, 70)
        Me.FilterGroup.Name = "FilterGroup"
        Me.FilterGroup.Text = "FilterGroup"
        '
        'FilterComboBox
        '
        Me.FilterComboBox.Location = New System.Drawing.Point(12, 20)
        Me.FilterComboBox.Size = New System.Drawing.Size(276, 21)
        Me.FilterComboBox.Name = "FilterComboBox"
        '
        'FilterLabel
        '
        Me.FilterLabel.Location = New System.Drawing.Point(12, 46)
        Me.FilterLabel.Size = New System.Drawing.Size(276, 18)
        Me.FilterLabel.Name = "FilterLabel"
        Me.FilterLabel.Text = "FilterLabel"
        '
        'MergeWordsGroup
        '
        Me.MergeWordsGroup.Controls.Add(Me.ReplyOption)
        Me.MergeWordsGroup.Controls.Add(Me.DeleteSymbolsCheckBox)
        Me.MergeWordsGroup.Location = New System.Drawing.Point(892, 336)
        Me.MergeWordsGroup.Size = New System.Drawing.Size(296, 70)
        Me.MergeWordsGroup.Name = "MergeWordsGroup"
        Me.MergeWordsGroup.Text = "MergeWordsGroup"
        '
        'ReplyOption
        '
        Me.ReplyOption.Location = New System.Drawing.Point(12, 20)
        Me.ReplyOption.Size = New System.Drawing.Size(272, 22)
        Me.ReplyOption.Name = "ReplyOption"
        Me.ReplyOption.Text = "ReplyOption"
        '
        'DeleteSymbolsCheckBox
        '
        Me.DeleteSymbolsCheckBox.Location = New System.Drawing.Point(12, 44)
        Me.DeleteSymbolsCheckBox.Size = New System.Drawing.Size(272, 22)
        Me.DeleteSymbolsCheckBox.Name = "DeleteSymbolsCheckBox"
        Me.DeleteSymbolsCheckBox.Text = "DeleteSymbolsCheckBox"
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.HeaderLabel)
        Me.ContentPanel.Controls.Add(Me.AnalysisTipLabel)
        Me.ContentPanel.Controls.Add(Me.Genealogia)
        Me.ContentPanel.Controls.Add(Me.Label5)
        Me.ContentPanel.Controls.Add(Me.Label7)
        Me.ContentPanel.Controls.Add(Me.DeletedWordsLabel)
        Me.ContentPanel.Location = New System.Drawing.Point(584, 28)
        Me.ContentPanel.Size = New System.Drawing.Size(604, 104)
        Me.ContentPanel.Name = "ContentPanel"
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Location = New System.Drawing.Point(6, 4)
        Me.HeaderLabel.Size = New System.Drawing.Size(592, 18)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Text = "HeaderLabel"
        '
        'AnalysisTipLabel
        '
        Me.AnalysisTipLabel.Location = New System.Drawing.Point(6, 24)
        Me.AnalysisTipLabel.Size = New System.Drawing.Size(592, 18)
        Me.AnalysisTipLabel.Name = "AnalysisTipLabel"
        Me.AnalysisTipLabel.Text = "AnalysisTipLabel"
        '
        'Genealogia
        '
        Me.Genealogia.Location = New System.Drawing.Point(6, 44)
        Me.Genealogia.Size = New System.Drawing.Size(592, 18)
        Me.Genealogia.Name = "Genealogia"
        Me.Genealogia.Text = "Genealogia"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 64)
        Me.Label5.Size = New System.Drawing.Size(290, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Label5"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(302, 64)
        Me.Label7.Size = New System.Drawing.Size(296, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Label7"
        '
        'DeletedWordsLabel
        '
        Me.DeletedWordsLabel.Location = New System.Drawing.Point(6, 84)
        Me.DeletedWordsLabel.Size = New System.Drawing.Size(592, 18)
        Me.DeletedWordsLabel.Name = "DeletedWordsLabel"
        Me.DeletedWordsLabel.Text = "DeletedWordsLabel"
        '
        'InfoPanel
        '
        Me.InfoPanel.Controls.Add(Me.InfoLabel)
        Me.InfoPanel.Location = New System.Drawing.Point(584, 410)
        Me.InfoPanel.Size = New System.Drawing.Size(604, 24)
        Me.InfoPanel.Name = "InfoPanel"
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(4, 3)
        Me.InfoLabel.Size = New System.Drawing.Size(596, 18)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Text = "InfoLabel"
        '
        'ProgressPanel
        '
        Me.ProgressPanel.Controls.Add(Me.StatusLabel)
        Me.ProgressPanel.Controls.Add(Me.MessageLabel)
        Me.ProgressPanel.Controls.Add(Me.CountLabel)
        Me.ProgressPanel.Location = New System.Drawing.Point(584, 438)
        Me.ProgressPanel.Size = New System.Drawing.Size(604, 24)
        Me.ProgressPanel.Name = "ProgressPanel"
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(4, 3)
        Me.StatusLabel.Size = New System.Drawing.Size(196, 18)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Text = "StatusLabel"
        '
        'MessageLabel
        '
        Me.MessageLabel.Location = New System.Drawing.Point(204, 3)
        Me.MessageLabel.Size = New System.Drawing.Size(196, 18)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Text = "MessageLabel"
        '
        'CountLabel
        '
        Me.CountLabel.Location = New System.Drawing.Point(404, 3)
        Me.CountLabel.Size = New System.Drawing.Size(196, 18)
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.Text = "CountLabel"
        '
        'ResultsGrid
        '
        Me.ResultsGrid.Location = New System.Drawing.Point(584, 466)
        Me.ResultsGrid.Size = New System.Drawing.Size(604, 224)
        Me.ResultsGrid.Name = "ResultsGrid"
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.ReadOnly = True
        Me.ResultsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.SubmitButton)
        Me.MainPanel.Controls.Add(Me.OkButton)
        Me.MainPanel.Controls.Add(Me.ExitButton)
        Me.MainPanel.Controls.Add(Me.UploadButton)
        Me.MainPanel.Controls.Add(Me.PreviousButton)
        Me.MainPanel.Controls.Add(Me.NextButton)
        Me.MainPanel.Controls.Add(Me.InvokeButton)
        Me.MainPanel.Controls.Add(Me.RunButton)
        Me.MainPanel.Controls.Add(Me.ChartButton)
        Me.MainPanel.Controls.Add(Me.ViewButton)
        Me.MainPanel.Controls.Add(Me.GotoButton)
        Me.MainPanel.Controls.Add(Me.ApplyButton)
        Me.MainPanel.Controls.Add(Me.SelectAllButton)
        Me.MainPanel.Controls.Add(Me.EditButton)
        Me.MainPanel.Controls.Add(Me.ClearButton)
        Me.MainPanel.Controls.Add(Me.SearchButton)
        Me.MainPanel.Controls.Add(Me.ImportButton)
        Me.MainPanel.Controls.Add(Me.DownloadButton)
        Me.MainPanel.Controls.Add(Me.RemoveButton)
        Me.MainPanel.Controls.Add(Me.HelpButton)
        Me.MainPanel.Controls.Add(Me.ResetButton)
        Me.MainPanel.Controls.Add(Me.CancelButton)
        Me.MainPanel.Controls.Add(Me.SaveButton)
        Me.MainPanel.Controls.Add(Me.DeleteParagraphButton)
        Me.MainPanel.Location = New System.Drawing.Point(12, 696)
        Me.MainPanel.Size = New System.Drawing.Size(1176, 60)
        Me.MainPanel.Name = "MainPanel"
        '
        'SubmitButton
        '
        Me.SubmitButton.Location = New System.Drawing.Point(4, 3)
        Me.SubmitButton.Size = New System.Drawing.Size(94, 26)
        Me.SubmitButton.Name = "SubmitButton"
        Me.SubmitButton.Text = "SubmitButton"
        Me.SubmitButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(101, 3)
        Me.OkButton.Size = New System.Drawing.Size(94, 26)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Text = "OkButton"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'ExitButton
        '
        Me.ExitButton.Location = New System.Drawing.Point(198, 3)
        Me.ExitButton.Size = New System.Drawing.Size(94, 26)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Text = "ExitButton"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'UploadButton
        '
        Me.UploadButton.Location = New System.Drawing.Point(295, 3)
        Me.UploadButton.Size = New System.Drawing.Size(94, 26)
        Me.UploadButton.Name = "UploadButton"
        Me.UploadButton.Text = "UploadButton"
        Me.UploadButton.UseVisualStyleBackColor = True
        '
        'PreviousButton
        '
        Me.PreviousButton.Location = New System.Drawing.Point(392, 3)
        Me.PreviousButton.Size = New System.Drawing.Size(94, 26)
        Me.PreviousButton.Name = "PreviousButton"
        Me.PreviousButton.Text = "PreviousButton"
        Me.PreviousButton.UseVisualStyleBackColor = True
        '
        'NextButton
        '
        Me.NextButton.Location = New System.Drawing.Point(489, 3)
        Me.NextButton.Size = New System.Drawing.Size(94, 26)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Text = "NextButton"
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'InvokeButton
        '
        Me.InvokeButton.Location = New System.Drawing.Point(586, 3)
        Me.InvokeButton.Size = New System.Drawing.Size(94, 26)
        Me.InvokeButton.Name = "InvokeButton"
        Me.InvokeButton.Text = "InvokeButton"
        Me.InvokeButton.UseVisualStyleBackColor = True
        '
        'RunButton
        '
        Me.RunButton.Location = New System.Drawing.Point(683, 3)
        Me.RunButton.Size = New System.Drawing.Size(94, 26)
        Me.RunButton.Name = "RunButton"
        Me.RunButton.Text = "RunButton"
        Me.RunButton.UseVisualStyleBackColor = True
        '
        'ChartButton
        '
        Me.ChartButton.Location = New System.Drawing.Point(780, 3)
        Me.ChartButton.Size = New System.Drawing.Size(94, 26)
        Me.ChartButton.Name = "ChartButton"
        Me.ChartButton.Text = "ChartButton"
        Me.ChartButton.UseVisualStyleBackColor = True
        '
        'ViewButton
        '
        Me.ViewButton.Location = New System.Drawing.Point(877, 3)
        Me.ViewButton.Size = New System.Drawing.Size(94, 26)
        Me.ViewButton.Name = "ViewButton"
        Me.ViewButton.Text = "ViewButton"
        Me.ViewButton.UseVisualStyleBackColor = True
        '
        'GotoButton
        '
        Me.GotoButton.Location = New System.Drawing.Point(974, 3)
        Me.GotoButton.Size = New System.Drawing.Size(94, 26)
        Me.GotoButton.Name = "GotoButton"
        Me.GotoButton.Text = "GotoButton"
        Me.GotoButton.UseVisualStyleBackColor = True
        '
        'ApplyButton
        '
        Me.ApplyButton.Location = New System.Drawing.Point(1071, 3)
        Me.ApplyButton.Size = New System.Drawing.Size(94, 26)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Text = "ApplyButton"
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'SelectAllButton
        '
        Me.SelectAllButton.Location = New System.Drawing.Point(4, 32)
        Me.SelectAllButton.Size = New System.Drawing.Size(94, 26)
        Me.SelectAllButton.Name = "SelectAllButton"
        Me.SelectAllButton.Text = "SelectAllButton"
        Me.SelectAllButton.UseVisualStyleBackColor = True
        '
        'EditButton
        '
        Me.EditButton.Location = New System.Drawing.Point(101, 32)
        Me.EditButton.Size = New System.Drawing.Size(94, 26)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Text = "EditButton"
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'ClearButton
        '
        Me.ClearButton.Location = New System.Drawing.Point(198, 32)
        Me.ClearButton.Size = New System.Drawing.Size(94, 26)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Text = "ClearButton"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'SearchButton
        '
        Me.SearchButton.Location = New System.Drawing.Point(295, 32)
        Me.SearchButton.Size = New System.Drawing.Size(94, 26)
        Me.SearchButton.Name = "SearchButton"
        Me.SearchButton.Text = "SearchButton"
        Me.SearchButton.UseVisualStyleBackColor = True
        '
        'ImportButton
        '
        Me.ImportButton.Location = New System.Drawing.Point(392, 32)
        Me.ImportButton.Size = New System.Drawing.Size(94, 26)
        Me.ImportButton.Name = "ImportButton"
        Me.ImportButton.Text = "ImportButton"
        Me.ImportButton.UseVisualStyleBackColor = True
        '
        'DownloadButton
        '
        Me.DownloadButton.Location = New System.Drawing.Point(489, 32)
        Me.DownloadButton.Size = New System.Drawing.Size(94, 26)
        Me.DownloadButton.Name = "DownloadButton"
        Me.DownloadButton.Text = "DownloadButton"
        Me.DownloadButton.UseVisualStyleBackColor = True
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(586, 32)
        Me.RemoveButton.Size = New System.Drawing.Size(94, 26)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Text = "RemoveButton"
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Location = New System.Drawing.Point(683, 32)
        Me.HelpButton.Size = New System.Drawing.Size(94, 26)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Text = "HelpButton"
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(780, 32)
        Me.ResetButton.Size = New System.Drawing.Size(94, 26)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Text = "ResetButton"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(877, 32)
        Me.CancelButton.Size = New System.Drawing.Size(94, 26)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Text = "CancelButton"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(974, 32)
        Me.SaveButton.Size = New System.Drawing.Size(94, 26)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Text = "SaveButton"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'DeleteParagraphButton
        '
        Me.DeleteParagraphButton.Location = New System.Drawing.Point(1071, 32)
        Me.DeleteParagraphButton.Size = New System.Drawing.Size(94, 26)
        Me.DeleteParagraphButton.Name = "DeleteParagraphButton"
        Me.DeleteParagraphButton.Text = "DeleteParagraphButton"
        Me.DeleteParagraphButton.UseVisualStyleBackColor = True
        '
        'ToolsPanel
        '
        Me.ToolsPanel.Controls.Add(Me.PrintButton)
        Me.ToolsPanel.Controls.Add(Me.ExportButton)
        Me.ToolsPanel.Controls.Add(Me.DeleteButton)
        Me.ToolsPanel.Controls.Add(Me.CloseButton)
        Me.ToolsPanel.Controls.Add(Me.ClearListButton)
        Me.ToolsPanel.Controls.Add(Me.PathButton)
        Me.ToolsPanel.Controls.Add(Me.SaveWordButton)
        Me.ToolsPanel.Controls.Add(Me.Button45)
        Me.ToolsPanel.Controls.Add(Me.Button9)
        Me.ToolsPanel.Controls.Add(Me.buttonFREQ_A)
        Me.ToolsPanel.Controls.Add(Me.LanguageComboBox)
        Me.ToolsPanel.Location = New System.Drawing.Point(12, 760)
        Me.ToolsPanel.Size = New System.Drawing.Size(1176, 32)
        Me.ToolsPanel.Name = "ToolsPanel"
        '
        'PrintButton
        '
        Me.PrintButton.Location = New System.Drawing.Point(4, 3)
        Me.PrintButton.Size = New System.Drawing.Size(94, 26)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Text = "PrintButton"
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(101, 3)
        Me.ExportButton.Size = New System.Drawing.Size(94, 26)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Text = "ExportButton"
        Me.ExportButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(198, 3)
        Me.DeleteButton.Size = New System.Drawing.Size(94, 26)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Text = "DeleteButton"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(295, 3)
        Me.CloseButton.Size = New System.Drawing.Size(94, 26)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Text = "CloseButton"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ClearListButton
        '
        Me.ClearListButton.Location = New System.Drawing.Point(392, 3)
        Me.ClearListButton.Size = New System.Drawing.Size(94, 26)
        Me.ClearListButton.Name = "ClearListButton"
        Me.ClearListButton.Text = "ClearListButton"
        Me.ClearListButton.UseVisualStyleBackColor = True
        '
        'PathButton
        '
        Me.PathButton.Location = New System.Drawing.Point(489, 3)
        Me.PathButton.Size = New System.Drawing.Size(94, 26)
        Me.PathButton.Name = "PathButton"
        Me.PathButton.Text = "PathButton"
        Me.PathButton.UseVisualStyleBackColor = True
        '
        'SaveWordButton
        '
        Me.SaveWordButton.Location = New System.Drawing.Point(586, 3)
        Me.SaveWordButton.Size = New System.Drawing.Size(94, 26)
        Me.SaveWordButton.Name = "SaveWordButton"
        Me.SaveWordButton.Text = "SaveWordButton"
        Me.SaveWordButton.UseVisualStyleBackColor = True
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(683, 3)
        Me.Button45.Size = New System.Drawing.Size(94, 26)
        Me.Button45.Name = "Button45"
        Me.Button45.Text = "Button45"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(780, 3)
        Me.Button9.Size = New System.Drawing.Size(94, 26)
        Me.Button9.Name = "Button9"
        Me.Button9.Text = "Button9"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'buttonFREQ_A
        '
        Me.buttonFREQ_A.Location = New System.Drawing.Point(877, 3)
        Me.buttonFREQ_A.Size = New System.Drawing.Size(94, 26)
        Me.buttonFREQ_A.Name = "buttonFREQ_A"
        Me.buttonFREQ_A.Text = "buttonFREQ_A"
        Me.buttonFREQ_A.UseVisualStyleBackColor = True
        '
        'LanguageComboBox
        '
        Me.LanguageComboBox.Location = New System.Drawing.Point(974, 5)
        Me.LanguageComboBox.Size = New System.Drawing.Size(196, 21)
        Me.LanguageComboBox.Name = "LanguageComboBox"
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.Controls.Add(Me.SaveLemmasButton)
        Me.ToolbarPanel.Controls.Add(Me.ApplyModelButton)
        Me.ToolbarPanel.Controls.Add(Me.SaveClassButton)
        Me.ToolbarPanel.Controls.Add(Me.OpenOthersButton)
        Me.ToolbarPanel.Controls.Add(Me.CheckBox3)
        Me.ToolbarPanel.Controls.Add(Me.ChartModeCheck)
        Me.ToolbarPanel.Location = New System.Drawing.Point(12, 796)
        Me.ToolbarPanel.Size = New System.Drawing.Size(1176, 32)
        Me.ToolbarPanel.Name = "ToolbarPanel"
        '
        'SaveLemmasButton
        '
        Me.SaveLemmasButton.Location = New System.Drawing.Point(4, 3)
        Me.SaveLemmasButton.Size = New System.Drawing.Size(94, 26)
        Me.SaveLemmasButton.Name = "SaveLemmasButton"
        Me.SaveLemmasButton.Text = "SaveLemmasButton"
        Me.SaveLemmasButton.UseVisualStyleBackColor = True
        '
        'ApplyModelButton
        '
        Me.ApplyModelButton.Location = New System.Drawing.Point(101, 3)
        Me.ApplyModelButton.Size = New System.Drawing.Size(94, 26)
        Me.ApplyModelButton.Name = "ApplyModelButton"
        Me.ApplyModelButton.Text = "ApplyModelButton"
        Me.ApplyModelButton.UseVisualStyleBackColor = True
        '
        'SaveClassButton
        '
        Me.SaveClassButton.Location = New System.Drawing.Point(198, 3)
        Me.SaveClassButton.Size = New System.Drawing.Size(94, 26)
        Me.SaveClassButton.Name = "SaveClassButton"
        Me.SaveClassButton.Text = "SaveClassButton"
        Me.SaveClassButton.UseVisualStyleBackColor = True
        '
        'OpenOthersButton
        '
        Me.OpenOthersButton.Location = New System.Drawing.Point(295, 3)
        Me.OpenOthersButton.Size = New System.Drawing.Size(94, 26)
        Me.OpenOthersButton.Name = "OpenOthersButton"
        Me.OpenOthersButton.Text = "OpenOthersButton"
        Me.OpenOthersButton.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(396, 5)
        Me.CheckBox3.Size = New System.Drawing.Size(280, 22)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Text = "CheckBox3"
        '
        'ChartModeCheck
        '
        Me.ChartModeCheck.Location = New System.Drawing.Point(680, 5)
        Me.ChartModeCheck.Size = New System.Drawing.Size(280, 22)
        Me.ChartModeCheck.Name = "ChartModeCheck"
        Me.ChartModeCheck.Text = "ChartModeCheck"
        '
        'TitleTextBox
        '
        Me.TitleTextBox.Location = New System.Drawing.Point(12, 832)
        Me.TitleTextBox.Size = New System.Drawing.Size(1176, 20)
        Me.TitleTextBox.Name = "TitleTextBox"
        '
        'MainForm7
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1200, 860)
        Me.Controls.Add(Me.WordListLabel)
        Me.Controls.Add(Me.CodesLabel)
        Me.Controls.Add(Me.CodeComboBox)
        Me.Controls.Add(Me.SidePanel)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.FirstFileBox)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.UniqueWordsList)
        Me.Controls.Add(Me.RetrievedFilesList)
        Me.Controls.Add(Me.ResultTextBox)
        Me.Controls.Add(Me.RetrievalFrame)
        Me.Controls.Add(Me.VocabularyFrame)
        Me.Controls.Add(Me.ScopeGroup)
        Me.Controls.Add(Me.DetailsGroup)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Controls.Add(Me.FilterGroup)
        Me.Controls.Add(Me.MergeWordsGroup)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.InfoPanel)
        Me.Controls.Add(Me.ProgressPanel)
        Me.Controls.Add(Me.ResultsGrid)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.ToolsPanel)
        Me.Controls.Add(Me.ToolbarPanel)
        Me.Controls.Add(Me.TitleTextBox)
        Me.Controls.Add(Me.CurrentUrlBox)
        Me.Name = "MainForm7"
        Me.Text = "MainForm7"
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolbarPanel.ResumeLayout(False)
        Me.ToolsPanel.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.ProgressPanel.ResumeLayout(False)
        Me.InfoPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.MergeWordsGroup.ResumeLayout(False)
        Me.MergeWordsGroup.PerformLayout()
        Me.FilterGroup.ResumeLayout(False)
        Me.FilterGroup.PerformLayout()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.DetailsGroup.ResumeLayout(False)
        Me.DetailsGroup.PerformLayout()
        Me.ScopeGroup.ResumeLayout(False)
        Me.ScopeGroup.PerformLayout()
        Me.VocabularyFrame.ResumeLayout(False)
        Me.VocabularyFrame.PerformLayout()
        Me.RetrievalFrame.ResumeLayout(False)
        Me.RetrievalFrame.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.SidePanel.ResumeLayout(False)
        Me.CurrentUrlBox.ResumeLayout(False)
        Me.CurrentUrlBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
