Partial Class MainForm2
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm2))
        Me.MainLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.ResultsGrid = New System.Windows.Forms.DataGridView
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel
        Me.ExportGrid = New System.Windows.Forms.DataGridView
        Me.SearchGroup = New System.Windows.Forms.GroupBox
        Me.LogBox = New System.Windows.Forms.RichTextBox
        Me.NotesBox = New System.Windows.Forms.RichTextBox
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.HelpTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.NextButton = New System.Windows.Forms.Button
        Me.ButtonIramutId = New System.Windows.Forms.Button
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.FooterLabel = New System.Windows.Forms.Label
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.SearchButton = New System.Windows.Forms.Button
        Me.FilterGroup = New System.Windows.Forms.GroupBox
        Me.RefreshButton = New System.Windows.Forms.Button
        Me.LimitLabel = New System.Windows.Forms.Label
        Me.CountLabel = New System.Windows.Forms.Label
        Me.LimitUpDown = New System.Windows.Forms.NumericUpDown
        Me.PageUpDown = New System.Windows.Forms.NumericUpDown
        Me.SaveButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.ApplyButton = New System.Windows.Forms.Button
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.FirstModeRadio = New System.Windows.Forms.RadioButton
        Me.SecondModeRadio = New System.Windows.Forms.RadioButton
        Me.ThresholdGroup = New System.Windows.Forms.GroupBox
        Me.LowRadio = New System.Windows.Forms.RadioButton
        Me.HighRadio = New System.Windows.Forms.RadioButton
        Me.SearchBox = New System.Windows.Forms.TextBox
        Me.LabelExportToExcel = New System.Windows.Forms.Label
        Me.SortGroup = New System.Windows.Forms.GroupBox
        Me.ButtonMcaRows = New System.Windows.Forms.Button
        Me.NumUpDownMaxMcaRows = New System.Windows.Forms.NumericUpDown
        Me.AscendingRadio = New System.Windows.Forms.RadioButton
        Me.DescendingRadio = New System.Windows.Forms.RadioButton
        Me.PreviousButton = New System.Windows.Forms.Button
        Me.ButtonCrossedCorrel_ok = New System.Windows.Forms.Button
        Me.LastPageButton = New System.Windows.Forms.Button
        Me.ButtonPanel = New System.Windows.Forms.Panel
        Me.AdvancedGroup = New System.Windows.Forms.GroupBox
        Me.OkButton = New System.Windows.Forms.Button
        Me.FilterThresholdButton = New System.Windows.Forms.Button
        Me.ConfirmButton = New System.Windows.Forms.Button
        Me.MessageLabel = New System.Windows.Forms.Label
        Me.CloseButton = New System.Windows.Forms.Button
        Me.HelpButton = New System.Windows.Forms.Button
        Me.NameBox = New System.Windows.Forms.TextBox
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.ResetButton = New System.Windows.Forms.Button
        Me.EnableCheck = New System.Windows.Forms.CheckBox
        Me.PathBox = New System.Windows.Forms.TextBox
        Me.PathLabel = New System.Windows.Forms.Label
        Me.GroupBoxCorrelations = New System.Windows.Forms.GroupBox
        Me.LabelSelectCorrType = New System.Windows.Forms.Label
        Me.NumUpDownCorrelations_MinFreq = New System.Windows.Forms.NumericUpDown
        Me.NumUpDownCorrelations_Pearson = New System.Windows.Forms.NumericUpDown
        Me.CorrelationsButton = New System.Windows.Forms.Button
        Me.LabelDominant = New System.Windows.Forms.Label
        Me.CorrelationsTypeLabel = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonLoad = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonUnLoad = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonEditUserTemplate = New System.Windows.Forms.ToolStripSplitButton
        Me.ToolStripButtonAdaptText = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripButtonEditAddVar = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripTextBoxSelectionSegm = New System.Windows.Forms.ToolStripTextBox
        Me.AnalysisTextBox = New System.Windows.Forms.TextBox
        Me.CrossTabGrid = New System.Windows.Forms.DataGridView
        Me.TokenCountUpDown = New System.Windows.Forms.NumericUpDown
        Me.SourceUpDown = New System.Windows.Forms.NumericUpDown
        Me.MeasureUpDown = New System.Windows.Forms.NumericUpDown
        Me.pctMax = New System.Windows.Forms.PictureBox
        Me.MainLayoutPanel.SuspendLayout()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel8.SuspendLayout()
        CType(Me.ExportGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SearchGroup.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        CType(Me.LimitUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PageUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsGroup.SuspendLayout()
        Me.ThresholdGroup.SuspendLayout()
        Me.SortGroup.SuspendLayout()
        CType(Me.NumUpDownMaxMcaRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonPanel.SuspendLayout()
        Me.AdvancedGroup.SuspendLayout()
        Me.GroupBoxCorrelations.SuspendLayout()
        CType(Me.NumUpDownCorrelations_MinFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDownCorrelations_Pearson, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.CrossTabGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TokenCountUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SourceUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MeasureUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.ColumnCount = 1
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainLayoutPanel.Controls.Add(Me.ResultsGrid, 0, 0)
        Me.MainLayoutPanel.Location = New System.Drawing.Point(263, 22)
        Me.MainLayoutPanel.Name = "TableLayoutPanel7"
        Me.MainLayoutPanel.RowCount = 1
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainLayoutPanel.Size = New System.Drawing.Size(421, 217)
        Me.MainLayoutPanel.TabIndex = 2
        '
        'ResultsGrid
        '
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.AllowUserToDeleteRows = False
        Me.ResultsGrid.AllowUserToResizeRows = False
        Me.ResultsGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.ResultsGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.ResultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsGrid.Location = New System.Drawing.Point(3, 3)
        Me.ResultsGrid.MultiSelect = False
        Me.ResultsGrid.Name = "DataGridViewVars"
        Me.ResultsGrid.RowHeadersWidth = 25
        Me.ResultsGrid.Size = New System.Drawing.Size(415, 211)
        Me.ResultsGrid.TabIndex = 0
        Me.HelpTip.SetToolTip(Me.ResultsGrid, "Selct by left click.")
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 1
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.ExportGrid, 0, 0)
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(12, 22)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 1
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(232, 326)
        Me.TableLayoutPanel8.TabIndex = 3
        '
        'ExportGrid
        '
        Me.ExportGrid.AllowUserToAddRows = False
        Me.ExportGrid.AllowUserToDeleteRows = False
        Me.ExportGrid.AllowUserToResizeRows = False
        Me.ExportGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.ExportGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.ExportGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ExportGrid.DefaultCellStyle = DataGridViewCellStyle1
        Me.ExportGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExportGrid.Location = New System.Drawing.Point(3, 3)
        Me.ExportGrid.MultiSelect = False
        Me.ExportGrid.Name = "DataGridViewCorrLink"
        Me.ExportGrid.RowHeadersWidth = 25
        Me.ExportGrid.Size = New System.Drawing.Size(226, 320)
        Me.ExportGrid.TabIndex = 0
        '
        'SearchGroup
        '
        Me.SearchGroup.BackColor = System.Drawing.Color.Transparent
        Me.SearchGroup.Controls.Add(Me.LogBox)
        Me.SearchGroup.Controls.Add(Me.NotesBox)
        Me.SearchGroup.Controls.Add(Me.TitleLabel)
        Me.SearchGroup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SearchGroup.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchGroup.ForeColor = System.Drawing.Color.White
        Me.SearchGroup.Location = New System.Drawing.Point(266, 245)
        Me.SearchGroup.Name = "GroupBoxItemCode"
        Me.SearchGroup.Size = New System.Drawing.Size(416, 109)
        Me.SearchGroup.TabIndex = 27
        Me.SearchGroup.TabStop = False
        Me.SearchGroup.Text = "Items codes:"
        '
        'LogBox
        '
        Me.LogBox.BackColor = System.Drawing.Color.Khaki
        Me.LogBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LogBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LogBox.Location = New System.Drawing.Point(1, 75)
        Me.LogBox.Name = "RichTextBoxCategoryCode"
        Me.LogBox.ReadOnly = True
        Me.LogBox.Size = New System.Drawing.Size(414, 30)
        Me.LogBox.TabIndex = 6
        Me.LogBox.Text = String.Empty
        '
        'NotesBox
        '
        Me.NotesBox.BackColor = System.Drawing.Color.BlanchedAlmond
        Me.NotesBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NotesBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesBox.ForeColor = System.Drawing.Color.Blue
        Me.NotesBox.Location = New System.Drawing.Point(1, 1)
        Me.NotesBox.Name = "RichTextBoxItemCode"
        Me.NotesBox.ReadOnly = True
        Me.NotesBox.Size = New System.Drawing.Size(414, 80)
        Me.NotesBox.TabIndex = 5
        Me.NotesBox.Text = String.Empty
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.ForeColor = System.Drawing.Color.White
        Me.TitleLabel.Location = New System.Drawing.Point(131, 41)
        Me.TitleLabel.Name = "LabelItemCode"
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(154, 19)
        Me.TitleLabel.TabIndex = 99
        Me.TitleLabel.Text = "Selection Code:"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NextButton
        '
        Me.NextButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.NextButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.NextButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NextButton.Image = CType(resources.GetObject("ButtonVarsSort.Image"), System.Drawing.Image)
        Me.NextButton.Location = New System.Drawing.Point(96, 122)
        Me.NextButton.Name = "ButtonVarsSort"
        Me.NextButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NextButton.Size = New System.Drawing.Size(37, 37)
        Me.NextButton.TabIndex = 115
        Me.NextButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpTip.SetToolTip(Me.NextButton, "Sort variables in alphabetical order")
        Me.NextButton.UseVisualStyleBackColor = False
        '
        'ButtonIramutId
        '
        Me.ButtonIramutId.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ButtonIramutId.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonIramutId.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonIramutId.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonIramutId.Image = CType(resources.GetObject("ButtonIramutId.Image"), System.Drawing.Image)
        Me.ButtonIramutId.Location = New System.Drawing.Point(50, 130)
        Me.ButtonIramutId.Name = "ButtonIramutId"
        Me.ButtonIramutId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonIramutId.Size = New System.Drawing.Size(38, 37)
        Me.ButtonIramutId.TabIndex = 123
        Me.ButtonIramutId.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpTip.SetToolTip(Me.ButtonIramutId, "Create segments from scpss selection")
        Me.ButtonIramutId.UseVisualStyleBackColor = False
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Location = New System.Drawing.Point(13, 7)
        Me.StatusLabel.Name = "LabelVarsObserve"
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(206, 13)
        Me.StatusLabel.TabIndex = 100
        Me.StatusLabel.Text = "Variables:"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FooterLabel
        '
        Me.FooterLabel.BackColor = System.Drawing.Color.Transparent
        Me.FooterLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FooterLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLabel.ForeColor = System.Drawing.Color.White
        Me.FooterLabel.Location = New System.Drawing.Point(264, 7)
        Me.FooterLabel.Name = "LabelCorrLinkObserve"
        Me.FooterLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FooterLabel.Size = New System.Drawing.Size(591, 15)
        Me.FooterLabel.TabIndex = 101
        Me.FooterLabel.Text = "Variables:"
        Me.FooterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.ButtonIramutId)
        Me.ContentPanel.Controls.Add(Me.SearchButton)
        Me.ContentPanel.Controls.Add(Me.FilterGroup)
        Me.ContentPanel.Controls.Add(Me.SaveButton)
        Me.ContentPanel.Controls.Add(Me.CancelButton)
        Me.ContentPanel.Controls.Add(Me.ApplyButton)
        Me.ContentPanel.Controls.Add(Me.OptionsGroup)
        Me.ContentPanel.Controls.Add(Me.ThresholdGroup)
        Me.ContentPanel.Location = New System.Drawing.Point(12, 453)
        Me.ContentPanel.Name = "PanelContingency"
        Me.ContentPanel.Size = New System.Drawing.Size(232, 176)
        Me.ContentPanel.TabIndex = 107
        '
        'SearchButton
        '
        Me.SearchButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SearchButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SearchButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SearchButton.Image = CType(resources.GetObject("ButtonExportContingencyAsXls.Image"), System.Drawing.Image)
        Me.SearchButton.Location = New System.Drawing.Point(192, 130)
        Me.SearchButton.Name = "ButtonExportContingencyAsXls"
        Me.SearchButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SearchButton.Size = New System.Drawing.Size(37, 37)
        Me.SearchButton.TabIndex = 120
        Me.SearchButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.SearchButton.UseVisualStyleBackColor = False
        '
        'FilterGroup
        '
        Me.FilterGroup.BackColor = System.Drawing.Color.Transparent
        Me.FilterGroup.Controls.Add(Me.RefreshButton)
        Me.FilterGroup.Controls.Add(Me.LimitLabel)
        Me.FilterGroup.Controls.Add(Me.CountLabel)
        Me.FilterGroup.Controls.Add(Me.LimitUpDown)
        Me.FilterGroup.Controls.Add(Me.PageUpDown)
        Me.FilterGroup.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.FilterGroup.ForeColor = System.Drawing.Color.White
        Me.FilterGroup.Location = New System.Drawing.Point(4, 84)
        Me.FilterGroup.Name = "GroupBoxExportPcIdentifiers"
        Me.FilterGroup.Size = New System.Drawing.Size(225, 45)
        Me.FilterGroup.TabIndex = 119
        Me.FilterGroup.TabStop = False
        Me.FilterGroup.Text = "Export identifiers:"
        '
        'RefreshButton
        '
        Me.RefreshButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RefreshButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.RefreshButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefreshButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RefreshButton.Image = CType(resources.GetObject("ButtonPcIdScpss.Image"), System.Drawing.Image)
        Me.RefreshButton.Location = New System.Drawing.Point(192, 13)
        Me.RefreshButton.Name = "ButtonPcIdScpss"
        Me.RefreshButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RefreshButton.Size = New System.Drawing.Size(27, 26)
        Me.RefreshButton.TabIndex = 139
        Me.RefreshButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.RefreshButton.UseVisualStyleBackColor = False
        '
        'LimitLabel
        '
        Me.LimitLabel.BackColor = System.Drawing.Color.Transparent
        Me.LimitLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LimitLabel.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.LimitLabel.ForeColor = System.Drawing.Color.White
        Me.LimitLabel.Location = New System.Drawing.Point(91, 18)
        Me.LimitLabel.Name = "ButtonPcIdCloud"
        Me.LimitLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LimitLabel.Size = New System.Drawing.Size(30, 15)
        Me.LimitLabel.TabIndex = 138
        Me.LimitLabel.Text = "SC-1"
        Me.LimitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CountLabel
        '
        Me.CountLabel.BackColor = System.Drawing.Color.Transparent
        Me.CountLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CountLabel.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.CountLabel.ForeColor = System.Drawing.Color.White
        Me.CountLabel.Location = New System.Drawing.Point(5, 20)
        Me.CountLabel.Name = "LabelPcIdentifiers"
        Me.CountLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CountLabel.Size = New System.Drawing.Size(25, 13)
        Me.CountLabel.TabIndex = 137
        Me.CountLabel.Text = "PcId:"
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LimitUpDown
        '
        Me.LimitUpDown.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LimitUpDown.Location = New System.Drawing.Point(127, 16)
        Me.LimitUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.LimitUpDown.Name = "ButtonPcIdCourts"
        Me.LimitUpDown.Size = New System.Drawing.Size(53, 21)
        Me.LimitUpDown.TabIndex = 136
        Me.LimitUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'PageUpDown
        '
        Me.PageUpDown.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PageUpDown.Location = New System.Drawing.Point(36, 15)
        Me.PageUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PageUpDown.Name = "ButtonPcIdXORrules"
        Me.PageUpDown.Size = New System.Drawing.Size(53, 21)
        Me.PageUpDown.TabIndex = 135
        Me.PageUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton.Image = CType(resources.GetObject("ButtonExportContingencyPxP.Image"), System.Drawing.Image)
        Me.SaveButton.Location = New System.Drawing.Point(99, 130)
        Me.SaveButton.Name = "ButtonExportContingencyPxP"
        Me.SaveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton.Size = New System.Drawing.Size(38, 37)
        Me.SaveButton.TabIndex = 118
        Me.SaveButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Image = CType(resources.GetObject("ButtonExportXls_Vars.Image"), System.Drawing.Image)
        Me.CancelButton.Location = New System.Drawing.Point(147, 130)
        Me.CancelButton.Name = "ButtonExportXls_Vars"
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(37, 37)
        Me.CancelButton.TabIndex = 116
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ApplyButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ApplyButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyButton.Image = CType(resources.GetObject("ButtonExportEditedTemplateToXls.Image"), System.Drawing.Image)
        Me.ApplyButton.Location = New System.Drawing.Point(4, 130)
        Me.ApplyButton.Name = "ButtonExportEditedTemplateToXls"
        Me.ApplyButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApplyButton.Size = New System.Drawing.Size(37, 37)
        Me.ApplyButton.TabIndex = 115
        Me.ApplyButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.Transparent
        Me.OptionsGroup.Controls.Add(Me.FirstModeRadio)
        Me.OptionsGroup.Controls.Add(Me.SecondModeRadio)
        Me.OptionsGroup.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.OptionsGroup.ForeColor = System.Drawing.Color.White
        Me.OptionsGroup.Location = New System.Drawing.Point(4, 1)
        Me.OptionsGroup.Name = "GroupBoxRadioCorrLinksExportMode"
        Me.OptionsGroup.Size = New System.Drawing.Size(225, 39)
        Me.OptionsGroup.TabIndex = 114
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Chi square:"
        '
        'FirstModeRadio
        '
        Me.FirstModeRadio.AutoSize = True
        Me.FirstModeRadio.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.FirstModeRadio.ForeColor = System.Drawing.Color.White
        Me.FirstModeRadio.Location = New System.Drawing.Point(95, 14)
        Me.FirstModeRadio.Name = "RadioButtonExportSelectedCats"
        Me.FirstModeRadio.Size = New System.Drawing.Size(62, 16)
        Me.FirstModeRadio.TabIndex = 99
        Me.FirstModeRadio.Text = "selected"
        Me.FirstModeRadio.UseVisualStyleBackColor = True
        '
        'SecondModeRadio
        '
        Me.SecondModeRadio.AutoSize = True
        Me.SecondModeRadio.Checked = True
        Me.SecondModeRadio.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.SecondModeRadio.ForeColor = System.Drawing.Color.White
        Me.SecondModeRadio.Location = New System.Drawing.Point(10, 14)
        Me.SecondModeRadio.Name = "RadioButtonExportAllCategories"
        Me.SecondModeRadio.Size = New System.Drawing.Size(64, 16)
        Me.SecondModeRadio.TabIndex = 98
        Me.SecondModeRadio.TabStop = True
        Me.SecondModeRadio.Text = "all values"
        Me.SecondModeRadio.UseVisualStyleBackColor = True
        '
        'ThresholdGroup
        '
        Me.ThresholdGroup.BackColor = System.Drawing.Color.Transparent
        Me.ThresholdGroup.Controls.Add(Me.LowRadio)
        Me.ThresholdGroup.Controls.Add(Me.HighRadio)
        Me.ThresholdGroup.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.ThresholdGroup.ForeColor = System.Drawing.Color.White
        Me.ThresholdGroup.Location = New System.Drawing.Point(4, 42)
        Me.ThresholdGroup.Name = "GroupBoxRadioExportVarsMode"
        Me.ThresholdGroup.Size = New System.Drawing.Size(225, 39)
        Me.ThresholdGroup.TabIndex = 107
        Me.ThresholdGroup.TabStop = False
        Me.ThresholdGroup.Text = "Export variables:"
        '
        'LowRadio
        '
        Me.LowRadio.AutoSize = True
        Me.LowRadio.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.LowRadio.ForeColor = System.Drawing.Color.White
        Me.LowRadio.Location = New System.Drawing.Point(95, 14)
        Me.LowRadio.Name = "RadioButtonCorrLinksBasic"
        Me.LowRadio.Size = New System.Drawing.Size(64, 16)
        Me.LowRadio.TabIndex = 83
        Me.LowRadio.Text = "standard"
        Me.LowRadio.UseVisualStyleBackColor = True
        '
        'HighRadio
        '
        Me.HighRadio.AutoSize = True
        Me.HighRadio.Checked = True
        Me.HighRadio.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.HighRadio.ForeColor = System.Drawing.Color.White
        Me.HighRadio.Location = New System.Drawing.Point(10, 14)
        Me.HighRadio.Name = "RadioButtonCorrLinksDominant"
        Me.HighRadio.Size = New System.Drawing.Size(55, 16)
        Me.HighRadio.TabIndex = 82
        Me.HighRadio.TabStop = True
        Me.HighRadio.Text = "weight"
        Me.HighRadio.UseVisualStyleBackColor = True
        '
        'SearchBox
        '
        Me.SearchBox.AcceptsReturn = True
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SearchBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SearchBox.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.SearchBox.Location = New System.Drawing.Point(1, 635)
        Me.SearchBox.MaxLength = 0
        Me.SearchBox.Name = "TextBoxFilterCapWords"
        Me.SearchBox.ReadOnly = True
        Me.SearchBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SearchBox.Size = New System.Drawing.Size(739, 11)
        Me.SearchBox.TabIndex = 108
        Me.SearchBox.Text = "all values"
        '
        'LabelExportToExcel
        '
        Me.LabelExportToExcel.BackColor = System.Drawing.Color.Transparent
        Me.LabelExportToExcel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelExportToExcel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelExportToExcel.ForeColor = System.Drawing.Color.White
        Me.LabelExportToExcel.Location = New System.Drawing.Point(450, 7)
        Me.LabelExportToExcel.Name = "LabelExportToExcel"
        Me.LabelExportToExcel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelExportToExcel.Size = New System.Drawing.Size(650, 15)
        Me.LabelExportToExcel.TabIndex = 109
        Me.LabelExportToExcel.Text = "LabelExportToExcel"
        Me.LabelExportToExcel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SortGroup
        '
        Me.SortGroup.BackColor = System.Drawing.Color.Transparent
        Me.SortGroup.Controls.Add(Me.ButtonMcaRows)
        Me.SortGroup.Controls.Add(Me.NumUpDownMaxMcaRows)
        Me.SortGroup.Controls.Add(Me.AscendingRadio)
        Me.SortGroup.Controls.Add(Me.DescendingRadio)
        Me.SortGroup.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.SortGroup.ForeColor = System.Drawing.Color.White
        Me.SortGroup.Location = New System.Drawing.Point(3, 33)
        Me.SortGroup.Name = "GroupBoxMCAMode"
        Me.SortGroup.Size = New System.Drawing.Size(317, 39)
        Me.SortGroup.TabIndex = 107
        Me.SortGroup.TabStop = False
        Me.SortGroup.Text = "Export variables:"
        '
        'ButtonMcaRows
        '
        Me.ButtonMcaRows.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonMcaRows.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonMcaRows.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMcaRows.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonMcaRows.Image = CType(resources.GetObject("ButtonMcaRows.Image"), System.Drawing.Image)
        Me.ButtonMcaRows.Location = New System.Drawing.Point(281, 9)
        Me.ButtonMcaRows.Name = "ButtonMcaRows"
        Me.ButtonMcaRows.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonMcaRows.Size = New System.Drawing.Size(27, 26)
        Me.ButtonMcaRows.TabIndex = 142
        Me.ButtonMcaRows.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonMcaRows.UseVisualStyleBackColor = False
        '
        'NumUpDownMaxMcaRows
        '
        Me.NumUpDownMaxMcaRows.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.NumUpDownMaxMcaRows.Location = New System.Drawing.Point(223, 13)
        Me.NumUpDownMaxMcaRows.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDownMaxMcaRows.Name = "NumUpDownMaxMcaRows"
        Me.NumUpDownMaxMcaRows.Size = New System.Drawing.Size(44, 18)
        Me.NumUpDownMaxMcaRows.TabIndex = 137
        Me.NumUpDownMaxMcaRows.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'AscendingRadio
        '
        Me.AscendingRadio.AutoSize = True
        Me.AscendingRadio.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.AscendingRadio.ForeColor = System.Drawing.Color.White
        Me.AscendingRadio.Location = New System.Drawing.Point(129, 14)
        Me.AscendingRadio.Name = "RadioButtonMCAdisabled"
        Me.AscendingRadio.Size = New System.Drawing.Size(65, 16)
        Me.AscendingRadio.TabIndex = 83
        Me.AscendingRadio.Text = "disabled"
        Me.AscendingRadio.UseVisualStyleBackColor = True
        '
        'DescendingRadio
        '
        Me.DescendingRadio.AutoSize = True
        Me.DescendingRadio.Checked = True
        Me.DescendingRadio.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.DescendingRadio.ForeColor = System.Drawing.Color.White
        Me.DescendingRadio.Location = New System.Drawing.Point(34, 14)
        Me.DescendingRadio.Name = "RadioButtonMCA"
        Me.DescendingRadio.Size = New System.Drawing.Size(55, 16)
        Me.DescendingRadio.TabIndex = 82
        Me.DescendingRadio.TabStop = True
        Me.DescendingRadio.Text = "weight"
        Me.DescendingRadio.UseVisualStyleBackColor = True
        '
        'PreviousButton
        '
        Me.PreviousButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PreviousButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PreviousButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviousButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PreviousButton.Image = CType(resources.GetObject("ButtonExportRxV.Image"), System.Drawing.Image)
        Me.PreviousButton.Location = New System.Drawing.Point(186, 122)
        Me.PreviousButton.Name = "ButtonExportRxV"
        Me.PreviousButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PreviousButton.Size = New System.Drawing.Size(37, 37)
        Me.PreviousButton.TabIndex = 116
        Me.PreviousButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PreviousButton.UseVisualStyleBackColor = False
        '
        'ButtonCrossedCorrel_ok
        '
        Me.ButtonCrossedCorrel_ok.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ButtonCrossedCorrel_ok.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonCrossedCorrel_ok.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCrossedCorrel_ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonCrossedCorrel_ok.Image = CType(resources.GetObject("ButtonCrossedCorrel_ok.Image"), System.Drawing.Image)
        Me.ButtonCrossedCorrel_ok.Location = New System.Drawing.Point(284, 122)
        Me.ButtonCrossedCorrel_ok.Name = "ButtonCrossedCorrel_ok"
        Me.ButtonCrossedCorrel_ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonCrossedCorrel_ok.Size = New System.Drawing.Size(37, 37)
        Me.ButtonCrossedCorrel_ok.TabIndex = 120
        Me.ButtonCrossedCorrel_ok.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonCrossedCorrel_ok.UseVisualStyleBackColor = False
        '
        'LastPageButton
        '
        Me.LastPageButton.BackColor = System.Drawing.Color.PaleGreen
        Me.LastPageButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.LastPageButton.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.LastPageButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LastPageButton.Location = New System.Drawing.Point(3, 7)
        Me.LastPageButton.Name = "ButtonExportReps"
        Me.LastPageButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LastPageButton.Size = New System.Drawing.Size(317, 24)
        Me.LastPageButton.TabIndex = 121
        Me.LastPageButton.Text = "export repetitions (used words) ..."
        Me.LastPageButton.UseVisualStyleBackColor = False
        Me.LastPageButton.Visible = False
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.AdvancedGroup)
        Me.ButtonPanel.Controls.Add(Me.ConfirmButton)
        Me.ButtonPanel.Controls.Add(Me.MessageLabel)
        Me.ButtonPanel.Controls.Add(Me.CloseButton)
        Me.ButtonPanel.Controls.Add(Me.HelpButton)
        Me.ButtonPanel.Controls.Add(Me.NameBox)
        Me.ButtonPanel.Controls.Add(Me.BrowseButton)
        Me.ButtonPanel.Controls.Add(Me.ResetButton)
        Me.ButtonPanel.Controls.Add(Me.EnableCheck)
        Me.ButtonPanel.Controls.Add(Me.PathBox)
        Me.ButtonPanel.Controls.Add(Me.PathLabel)
        Me.ButtonPanel.Controls.Add(Me.LastPageButton)
        Me.ButtonPanel.Controls.Add(Me.ButtonCrossedCorrel_ok)
        Me.ButtonPanel.Controls.Add(Me.GroupBoxCorrelations)
        Me.ButtonPanel.Controls.Add(Me.PreviousButton)
        Me.ButtonPanel.Controls.Add(Me.NextButton)
        Me.ButtonPanel.Controls.Add(Me.SortGroup)
        Me.ButtonPanel.Location = New System.Drawing.Point(267, 453)
        Me.ButtonPanel.Name = "PanelCorrelations"
        Me.ButtonPanel.Size = New System.Drawing.Size(1125, 162)
        Me.ButtonPanel.TabIndex = 121
        Me.ButtonPanel.Visible = False
        '
        'AdvancedGroup
        '
        Me.AdvancedGroup.BackColor = System.Drawing.Color.Transparent
        Me.AdvancedGroup.Controls.Add(Me.OkButton)
        Me.AdvancedGroup.Controls.Add(Me.FilterThresholdButton)
        Me.AdvancedGroup.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.AdvancedGroup.ForeColor = System.Drawing.Color.White
        Me.AdvancedGroup.Location = New System.Drawing.Point(874, 33)
        Me.AdvancedGroup.Name = "GroupBoxFilterCorrel"
        Me.AdvancedGroup.Size = New System.Drawing.Size(225, 74)
        Me.AdvancedGroup.TabIndex = 132
        Me.AdvancedGroup.TabStop = False
        Me.AdvancedGroup.Text = "Filter:"
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.SystemColors.Control
        Me.OkButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OkButton.Enabled = False
        Me.OkButton.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OkButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OkButton.Location = New System.Drawing.Point(16, 48)
        Me.OkButton.Name = "ButtonFilterCorrel"
        Me.OkButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OkButton.Size = New System.Drawing.Size(193, 20)
        Me.OkButton.TabIndex = 78
        Me.OkButton.Text = "filter on selected words"
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'FilterThresholdButton
        '
        Me.FilterThresholdButton.BackColor = System.Drawing.SystemColors.Control
        Me.FilterThresholdButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.FilterThresholdButton.Enabled = False
        Me.FilterThresholdButton.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterThresholdButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FilterThresholdButton.Location = New System.Drawing.Point(16, 17)
        Me.FilterThresholdButton.Name = "NumUpDownFilterCorrel"
        Me.FilterThresholdButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FilterThresholdButton.Size = New System.Drawing.Size(193, 20)
        Me.FilterThresholdButton.TabIndex = 77
        Me.FilterThresholdButton.Text = "equal or higher than"
        Me.FilterThresholdButton.UseVisualStyleBackColor = False
        '
        'ConfirmButton
        '
        Me.ConfirmButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ConfirmButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ConfirmButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfirmButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ConfirmButton.Image = CType(resources.GetObject("RadioButtonCorrPerc.Image"), System.Drawing.Image)
        Me.ConfirmButton.Location = New System.Drawing.Point(2, 122)
        Me.ConfirmButton.Name = "RadioButtonCorrPerc"
        Me.ConfirmButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ConfirmButton.Size = New System.Drawing.Size(37, 37)
        Me.ConfirmButton.TabIndex = 131
        Me.ConfirmButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ConfirmButton.UseVisualStyleBackColor = False
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoSize = True
        Me.MessageLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.ForeColor = System.Drawing.Color.White
        Me.MessageLabel.Location = New System.Drawing.Point(345, 68)
        Me.MessageLabel.Name = "RadioButtonCorrComplete"
        Me.MessageLabel.Size = New System.Drawing.Size(85, 13)
        Me.MessageLabel.TabIndex = 130
        Me.MessageLabel.Text = "entire corpus"
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(712, 86)
        Me.CloseButton.Name = "ButtonFilterCorrel"
        Me.CloseButton.Size = New System.Drawing.Size(150, 21)
        Me.CloseButton.TabIndex = 129
        Me.CloseButton.Text = "FILTER"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Location = New System.Drawing.Point(555, 86)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(150, 21)
        Me.HelpButton.TabIndex = 128
        Me.HelpButton.Text = "Help"
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'NameBox
        '
        Me.NameBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameBox.Location = New System.Drawing.Point(347, 87)
        Me.NameBox.Name = "TextBoxDocsOutput"
        Me.NameBox.Size = New System.Drawing.Size(200, 20)
        Me.NameBox.TabIndex = 123
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(712, 41)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(150, 21)
        Me.BrowseButton.TabIndex = 127
        Me.BrowseButton.Text = "Browse"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(555, 41)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Size = New System.Drawing.Size(150, 21)
        Me.ResetButton.TabIndex = 125
        Me.ResetButton.Text = "Reset"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'EnableCheck
        '
        Me.EnableCheck.AutoSize = True
        Me.EnableCheck.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnableCheck.ForeColor = System.Drawing.Color.White
        Me.EnableCheck.Location = New System.Drawing.Point(348, 122)
        Me.EnableCheck.Name = "EnableCheck"
        Me.EnableCheck.Size = New System.Drawing.Size(93, 17)
        Me.EnableCheck.TabIndex = 124
        Me.EnableCheck.Text = "Enable"
        Me.EnableCheck.UseVisualStyleBackColor = True
        '
        'PathBox
        '
        Me.PathBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathBox.Location = New System.Drawing.Point(347, 42)
        Me.PathBox.Name = "PathBox"
        Me.PathBox.Size = New System.Drawing.Size(200, 20)
        Me.PathBox.TabIndex = 122
        '
        'PathLabel
        '
        Me.PathLabel.AutoSize = True
        Me.PathLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathLabel.ForeColor = System.Drawing.Color.White
        Me.PathLabel.Location = New System.Drawing.Point(344, 25)
        Me.PathLabel.Name = "LabelDocsOutput"
        Me.PathLabel.Size = New System.Drawing.Size(70, 13)
        Me.PathLabel.TabIndex = 126
        Me.PathLabel.Text = "Documents:"
        '
        'GroupBoxCorrelations
        '
        Me.GroupBoxCorrelations.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxCorrelations.Controls.Add(Me.LabelSelectCorrType)
        Me.GroupBoxCorrelations.Controls.Add(Me.NumUpDownCorrelations_MinFreq)
        Me.GroupBoxCorrelations.Controls.Add(Me.NumUpDownCorrelations_Pearson)
        Me.GroupBoxCorrelations.Controls.Add(Me.CorrelationsButton)
        Me.GroupBoxCorrelations.Controls.Add(Me.LabelDominant)
        Me.GroupBoxCorrelations.Controls.Add(Me.CorrelationsTypeLabel)
        Me.GroupBoxCorrelations.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.GroupBoxCorrelations.ForeColor = System.Drawing.Color.White
        Me.GroupBoxCorrelations.Location = New System.Drawing.Point(3, 78)
        Me.GroupBoxCorrelations.Name = "GroupBoxCorrelations"
        Me.GroupBoxCorrelations.Size = New System.Drawing.Size(317, 39)
        Me.GroupBoxCorrelations.TabIndex = 119
        Me.GroupBoxCorrelations.TabStop = False
        Me.GroupBoxCorrelations.Text = "Correlations"
        '
        'LabelSelectCorrType
        '
        Me.LabelSelectCorrType.BackColor = System.Drawing.Color.Transparent
        Me.LabelSelectCorrType.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelSelectCorrType.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.LabelSelectCorrType.ForeColor = System.Drawing.Color.White
        Me.LabelSelectCorrType.Location = New System.Drawing.Point(114, 15)
        Me.LabelSelectCorrType.Name = "LabelSelectCorrType"
        Me.LabelSelectCorrType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelSelectCorrType.Size = New System.Drawing.Size(70, 15)
        Me.LabelSelectCorrType.TabIndex = 146
        Me.LabelSelectCorrType.Text = "min. freq :"
        Me.LabelSelectCorrType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumUpDownCorrelations_MinFreq
        '
        Me.NumUpDownCorrelations_MinFreq.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumUpDownCorrelations_MinFreq.Location = New System.Drawing.Point(187, 13)
        Me.NumUpDownCorrelations_MinFreq.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDownCorrelations_MinFreq.Name = "NumUpDownCorrelations_MinFreq"
        Me.NumUpDownCorrelations_MinFreq.Size = New System.Drawing.Size(44, 18)
        Me.NumUpDownCorrelations_MinFreq.TabIndex = 145
        Me.NumUpDownCorrelations_MinFreq.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumUpDownCorrelations_Pearson
        '
        Me.NumUpDownCorrelations_Pearson.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.NumUpDownCorrelations_Pearson.Location = New System.Drawing.Point(70, 13)
        Me.NumUpDownCorrelations_Pearson.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDownCorrelations_Pearson.Name = "NumUpDownCorrelations_Pearson"
        Me.NumUpDownCorrelations_Pearson.Size = New System.Drawing.Size(44, 18)
        Me.NumUpDownCorrelations_Pearson.TabIndex = 144
        Me.NumUpDownCorrelations_Pearson.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CorrelationsButton
        '
        Me.CorrelationsButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CorrelationsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CorrelationsButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CorrelationsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CorrelationsButton.Image = CType(resources.GetObject("CorrelationsButton.Image"), System.Drawing.Image)
        Me.CorrelationsButton.Location = New System.Drawing.Point(281, 9)
        Me.CorrelationsButton.Name = "CorrelationsButton"
        Me.CorrelationsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CorrelationsButton.Size = New System.Drawing.Size(27, 26)
        Me.CorrelationsButton.TabIndex = 143
        Me.CorrelationsButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CorrelationsButton.UseVisualStyleBackColor = False
        '
        'LabelDominant
        '
        Me.LabelDominant.BackColor = System.Drawing.Color.Transparent
        Me.LabelDominant.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelDominant.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.LabelDominant.ForeColor = System.Drawing.Color.White
        Me.LabelDominant.Location = New System.Drawing.Point(235, 15)
        Me.LabelDominant.Name = "LabelDominant"
        Me.LabelDominant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelDominant.Size = New System.Drawing.Size(60, 15)
        Me.LabelDominant.TabIndex = 139
        Me.LabelDominant.Text = "Dominant:"
        Me.LabelDominant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CorrelationsTypeLabel
        '
        Me.CorrelationsTypeLabel.BackColor = System.Drawing.Color.Transparent
        Me.CorrelationsTypeLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CorrelationsTypeLabel.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.CorrelationsTypeLabel.ForeColor = System.Drawing.Color.White
        Me.CorrelationsTypeLabel.Location = New System.Drawing.Point(6, 15)
        Me.CorrelationsTypeLabel.Name = "CorrelationsTypeLabel"
        Me.CorrelationsTypeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CorrelationsTypeLabel.Size = New System.Drawing.Size(60, 15)
        Me.CorrelationsTypeLabel.TabIndex = 138
        Me.CorrelationsTypeLabel.Text = "Type:"
        Me.CorrelationsTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.White
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonLoad, Me.ToolStripButtonUnLoad, Me.ToolStripButtonEditUserTemplate, Me.ToolStripTextBoxSelectionSegm})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1370, 63)
        Me.ToolStrip1.TabIndex = 122
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonLoad
        '
        Me.ToolStripButtonLoad.AutoSize = False
        Me.ToolStripButtonLoad.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonLoad.Image = CType(resources.GetObject("ToolStripButtonLoad.Image"), System.Drawing.Image)
        Me.ToolStripButtonLoad.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonLoad.Name = "ToolStripButtonLoad"
        Me.ToolStripButtonLoad.Size = New System.Drawing.Size(60, 60)
        Me.ToolStripButtonLoad.Text = "Load Corpus"
        '
        'ToolStripButtonUnLoad
        '
        Me.ToolStripButtonUnLoad.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonUnLoad.Image = My.Resources.Dismiss3216
        Me.ToolStripButtonUnLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonUnLoad.Name = "ToolStripButtonUnLoad"
        Me.ToolStripButtonUnLoad.Size = New System.Drawing.Size(23, 60)
        Me.ToolStripButtonUnLoad.Text = "Unload Corpus"
        '
        'ToolStripButtonEditUserTemplate
        '
        Me.ToolStripButtonEditUserTemplate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonAdaptText, Me.ToolStripButtonEditAddVar})
        Me.ToolStripButtonEditUserTemplate.Name = "ToolStripButtonEditUserTemplate"
        Me.ToolStripButtonEditUserTemplate.Size = New System.Drawing.Size(16, 60)
        Me.ToolStripButtonEditUserTemplate.Visible = False
        '
        'ToolStripButtonAdaptText
        '
        Me.ToolStripButtonAdaptText.Name = "ToolStripButtonAdaptText"
        Me.ToolStripButtonAdaptText.Size = New System.Drawing.Size(113, 22)
        Me.ToolStripButtonAdaptText.Text = "Text"
        '
        'ToolStripButtonEditAddVar
        '
        Me.ToolStripButtonEditAddVar.Name = "ToolStripButtonEditAddVar"
        Me.ToolStripButtonEditAddVar.Size = New System.Drawing.Size(113, 22)
        Me.ToolStripButtonEditAddVar.Text = "Variables"
        '
        'ToolStripTextBoxSelectionSegm
        '
        Me.ToolStripTextBoxSelectionSegm.BackColor = System.Drawing.Color.White
        Me.ToolStripTextBoxSelectionSegm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripTextBoxSelectionSegm.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripTextBoxSelectionSegm.Name = "ToolStripTextBoxSelectionSegm"
        Me.ToolStripTextBoxSelectionSegm.ReadOnly = True
        Me.ToolStripTextBoxSelectionSegm.Size = New System.Drawing.Size(1200, 63)
        Me.ToolStripTextBoxSelectionSegm.Text = "Selection: no file selected"
        '
        'AnalysisTextBox
        '
        Me.AnalysisTextBox.Location = New System.Drawing.Point(700, 70)
        Me.AnalysisTextBox.MaxLength = 0
        Me.AnalysisTextBox.Multiline = True
        Me.AnalysisTextBox.Name = "AnalysisTextBox"
        Me.AnalysisTextBox.ReadOnly = True
        Me.AnalysisTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.AnalysisTextBox.Size = New System.Drawing.Size(660, 250)
        '
        'CrossTabGrid
        '
        Me.CrossTabGrid.AllowUserToAddRows = False
        Me.CrossTabGrid.AllowUserToDeleteRows = False
        Me.CrossTabGrid.Location = New System.Drawing.Point(700, 330)
        Me.CrossTabGrid.Name = "CrossTabGrid"
        Me.CrossTabGrid.ReadOnly = True
        Me.CrossTabGrid.RowHeadersWidth = 25
        Me.CrossTabGrid.Size = New System.Drawing.Size(660, 115)
        '
        'TokenCountUpDown
        '
        Me.TokenCountUpDown.Location = New System.Drawing.Point(12, 358)
        Me.TokenCountUpDown.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.TokenCountUpDown.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.TokenCountUpDown.Name = "TokenCountUpDown"
        Me.TokenCountUpDown.Size = New System.Drawing.Size(60, 20)
        Me.TokenCountUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'SourceUpDown
        '
        Me.SourceUpDown.Location = New System.Drawing.Point(80, 358)
        Me.SourceUpDown.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SourceUpDown.Name = "SourceUpDown"
        Me.SourceUpDown.Size = New System.Drawing.Size(60, 20)
        '
        'MeasureUpDown
        '
        Me.MeasureUpDown.Location = New System.Drawing.Point(148, 358)
        Me.MeasureUpDown.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.MeasureUpDown.Name = "MeasureUpDown"
        Me.MeasureUpDown.Size = New System.Drawing.Size(60, 20)
        '
        'pctMax
        '
        Me.pctMax.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pctMax.Image = My.Resources.RestoreIcon()
        Me.pctMax.Location = New System.Drawing.Point(1346, 2)
        Me.pctMax.Name = "pctMax"
        Me.pctMax.Size = New System.Drawing.Size(20, 20)
        Me.pctMax.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'MainForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1370, 653)
        Me.Controls.Add(Me.pctMax)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.LabelExportToExcel)
        Me.Controls.Add(Me.SearchBox)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.FooterLabel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.SearchGroup)
        Me.Controls.Add(Me.TableLayoutPanel8)
        Me.Controls.Add(Me.MainLayoutPanel)
        Me.Controls.Add(Me.AnalysisTextBox)
        Me.Controls.Add(Me.CrossTabGrid)
        Me.Controls.Add(Me.TokenCountUpDown)
        Me.Controls.Add(Me.SourceUpDown)
        Me.Controls.Add(Me.MeasureUpDown)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "LoadResource"
        Me.Text = "Select information type"
        Me.TopMost = True
        Me.MainLayoutPanel.ResumeLayout(False)
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel8.ResumeLayout(False)
        CType(Me.ExportGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SearchGroup.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.FilterGroup.ResumeLayout(False)
        CType(Me.LimitUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PageUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.ThresholdGroup.ResumeLayout(False)
        Me.ThresholdGroup.PerformLayout()
        Me.SortGroup.ResumeLayout(False)
        Me.SortGroup.PerformLayout()
        CType(Me.NumUpDownMaxMcaRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ButtonPanel.PerformLayout()
        Me.AdvancedGroup.ResumeLayout(False)
        Me.GroupBoxCorrelations.ResumeLayout(False)
        CType(Me.NumUpDownCorrelations_MinFreq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDownCorrelations_Pearson, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.CrossTabGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TokenCountUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SourceUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MeasureUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
