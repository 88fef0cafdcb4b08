Partial Friend NotInheritable Class MainForm5
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm5))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.HelpButton = New System.Windows.Forms.Button
        Me.ExitButton = New System.Windows.Forms.Button
        Me.OutputButton = New System.Windows.Forms.Button
        Me.toolsMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.R_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.L_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.T_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.notesTextBox = New System.Windows.Forms.TextBox
        Me.modeCombo = New System.Windows.Forms.ComboBox
        Me.ChoiceCombo = New System.Windows.Forms.ComboBox
        Me.ThesSearch_TextB = New System.Windows.Forms.TextBox
        Me.OpenCorpusDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveResultsDialog = New System.Windows.Forms.SaveFileDialog
        Me.FontPickerDialog = New System.Windows.Forms.FontDialog
        Me.ColorPickerDialog = New System.Windows.Forms.ColorDialog
        Me.PrintResultsDialog = New System.Windows.Forms.PrintDialog
        Me.mainMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.GridMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.GridMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.GridMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.GridMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.GridMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox_selection_scope = New System.Windows.Forms.GroupBox
        Me.infoButton = New System.Windows.Forms.Button
        Me.Alluppercase_rb = New System.Windows.Forms.RadioButton
        Me.Case_sensitive_rb = New System.Windows.Forms.RadioButton
        Me.selectionLabel = New System.Windows.Forms.Label
        Me.infoLabel = New System.Windows.Forms.Label
        Me.ThesLib_lstbx = New System.Windows.Forms.ListBox
        Me.RowMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FindInTxt_btn = New System.Windows.Forms.Button
        Me.listLabel = New System.Windows.Forms.Label
        Me.Search_terms_fixed = New System.Windows.Forms.GroupBox
        Me.AllTerms_btn = New System.Windows.Forms.Button
        Me.tableList = New System.Windows.Forms.ComboBox
        Me.GroupBox_thesaurus = New System.Windows.Forms.GroupBox
        Me.cancelGrid = New System.Windows.Forms.DataGridView
        Me.IdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.viewMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ThesaurusMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ThesaurusMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.Library_GroupBox = New System.Windows.Forms.GroupBox
        Me.ResetButton = New System.Windows.Forms.Button
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.DifferentFonts_btn = New System.Windows.Forms.Button
        Me.FirstModeRadio = New System.Windows.Forms.RadioButton
        Me.SecondModeRadio = New System.Windows.Forms.RadioButton
        Me.ModeLabel = New System.Windows.Forms.Label
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.LibraryButton1 = New System.Windows.Forms.Button
        Me.LibraryButton2 = New System.Windows.Forms.Button
        Me.LibraryButton3 = New System.Windows.Forms.Button
        Me.Library_NumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.Library_TextBox = New System.Windows.Forms.TextBox
        Me.IconButton1 = New System.Windows.Forms.Button
        Me.ValueTextBox1 = New System.Windows.Forms.TextBox
        Me.ValueTextBox2 = New System.Windows.Forms.TextBox
        Me.IconButton2 = New System.Windows.Forms.Button
        Me.ValueTextBox3 = New System.Windows.Forms.TextBox
        Me.IconButton3 = New System.Windows.Forms.Button
        Me.IconButton4 = New System.Windows.Forms.Button
        Me.Library_label = New System.Windows.Forms.Label
        Me.OpenFile_dialog = New System.Windows.Forms.OpenFileDialog
        Me.TreeViewImage = New System.Windows.Forms.PictureBox
        Me.Output_label = New System.Windows.Forms.Label
        Me.primaryTab = New System.Windows.Forms.TabControl
        Me.overviewTab = New System.Windows.Forms.TabPage
        Me.itemsGrid = New System.Windows.Forms.DataGridView
        Me.secondaryTab = New System.Windows.Forms.TabPage
        Me.MainGrid = New System.Windows.Forms.DataGridView
        Me.reportTab = New System.Windows.Forms.TabPage
        Me.ResultsGrid = New System.Windows.Forms.DataGridView
        Me.ImageIcons = New System.Windows.Forms.ImageList(Me._components)
        Me.ApplyButton = New System.Windows.Forms.Button
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.TopPanel = New System.Windows.Forms.Panel
        Me.BottomPanel = New System.Windows.Forms.Panel
        Me.YesRadio = New System.Windows.Forms.RadioButton
        Me.NoRadio = New System.Windows.Forms.RadioButton
        Me.OptionsActionButton = New System.Windows.Forms.Button
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.HintLabel = New System.Windows.Forms.Label
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.DetailsGroup = New System.Windows.Forms.GroupBox
        Me.CodeTextBox = New System.Windows.Forms.TextBox
        Me.ContactGroup = New System.Windows.Forms.GroupBox
        Me.EmailTextBox = New System.Windows.Forms.TextBox
        Me.PhoneGroup = New System.Windows.Forms.GroupBox
        Me.PhoneTextBox = New System.Windows.Forms.TextBox
        Me.AddressGroup = New System.Windows.Forms.GroupBox
        Me.StreetTextBox = New System.Windows.Forms.TextBox
        Me.CityTextBox = New System.Windows.Forms.TextBox
        Me.ZipTextBox = New System.Windows.Forms.TextBox
        Me.CountryTextBox = New System.Windows.Forms.TextBox
        Me.RegionTextBox = New System.Windows.Forms.TextBox
        Me.NameLabel = New System.Windows.Forms.Label
        Me.CodeLabel = New System.Windows.Forms.Label
        Me.EmailLabel = New System.Windows.Forms.Label
        Me.PhoneLabel = New System.Windows.Forms.Label
        Me.AddressLabel = New System.Windows.Forms.Label
        Me.MiddlePanel = New System.Windows.Forms.Panel
        Me.secondFrame = New System.Windows.Forms.GroupBox
        Me.segmentsLabel = New System.Windows.Forms.Label
        Me.totalUsBox = New System.Windows.Forms.TextBox
        Me.QueryWithin = New System.Windows.Forms.Label
        Me.totalUcBox = New System.Windows.Forms.TextBox
        Me.lemmasCaptionLabel = New System.Windows.Forms.Label
        Me.occurrencesLabel = New System.Windows.Forms.Label
        Me.totalLemmasCountBox = New System.Windows.Forms.TextBox
        Me.totalOccurrencesCountBox = New System.Windows.Forms.TextBox
        Me.exportCorpusButton = New System.Windows.Forms.Button
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.Retrieve_btn = New System.Windows.Forms.ToolStripButton
        Me.Exportimport_btn = New System.Windows.Forms.ToolStripButton
        Me.ManageTextFiles_btn = New System.Windows.Forms.ToolStripSplitButton
        Me.kif_import_btn = New System.Windows.Forms.ToolStripMenuItem
        Me.SNA_import_btn = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSearchBox = New System.Windows.Forms.ToolStripTextBox
        Me.commandPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.titleLabel = New System.Windows.Forms.Label
        Me.projectNameLabel = New System.Windows.Forms.Label
        Me.descriptionLabel = New System.Windows.Forms.Label
        Me.instructionLabel = New System.Windows.Forms.Label
        Me.sourceLabel = New System.Windows.Forms.Label
        Me.sourceButton = New System.Windows.Forms.Button
        Me.targetLabel = New System.Windows.Forms.Label
        Me.importFilesButton = New System.Windows.Forms.Button
        Me.importFolderButton = New System.Windows.Forms.Button
        Me.importTextButton = New System.Windows.Forms.Button
        Me.importTableButton = New System.Windows.Forms.Button
        Me.loadButton = New System.Windows.Forms.Button
        Me.analysisButton = New System.Windows.Forms.Button
        Me.previewButton = New System.Windows.Forms.Button
        Me.summaryLabel = New System.Windows.Forms.Label
        Me.summaryButton = New System.Windows.Forms.Button
        Me.clearButton = New System.Windows.Forms.Button
        Me.settingsButton = New System.Windows.Forms.Button
        Me.printButton = New System.Windows.Forms.Button
        Me.toolsMenu.SuspendLayout()
        Me.mainMenu.SuspendLayout()
        Me.GroupBox_selection_scope.SuspendLayout()
        Me.RowMenu.SuspendLayout()
        Me.Search_terms_fixed.SuspendLayout()
        Me.GroupBox_thesaurus.SuspendLayout()
        CType(Me.cancelGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.viewMenu.SuspendLayout()
        Me.Library_GroupBox.SuspendLayout()
        CType(Me.Library_NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeViewImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.primaryTab.SuspendLayout()
        Me.overviewTab.SuspendLayout()
        CType(Me.itemsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.secondaryTab.SuspendLayout()
        CType(Me.MainGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.reportTab.SuspendLayout()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        Me.ContactGroup.SuspendLayout()
        Me.PhoneGroup.SuspendLayout()
        Me.AddressGroup.SuspendLayout()
        Me.MiddlePanel.SuspendLayout()
        Me.secondFrame.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.commandPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpButton
        '
        Me.HelpButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.HelpButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpButton.Image = CType(resources.GetObject(StringTable.GetString(-1927845037)), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(95, 677)
        Me.HelpButton.Name = StringTable.GetString(-1927845015)
        Me.HelpButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton.Size = New System.Drawing.Size(37, 37)
        Me.HelpButton.TabIndex = 12
        Me.HelpButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.HelpButton, StringTable.GetString(-1928180576))
        Me.HelpButton.UseVisualStyleBackColor = False
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExitButton.Image = CType(resources.GetObject(StringTable.GetString(-1927844811)), System.Drawing.Image)
        Me.ExitButton.Location = New System.Drawing.Point(170, 677)
        Me.ExitButton.Name = StringTable.GetString(-1927844403)
        Me.ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitButton.Size = New System.Drawing.Size(37, 37)
        Me.ExitButton.TabIndex = 1
        Me.ExitButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.ExitButton, StringTable.GetString(-1927844385))
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'OutputButton
        '
        Me.OutputButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.OutputButton.ContextMenuStrip = Me.toolsMenu
        Me.OutputButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OutputButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OutputButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OutputButton.Image = CType(resources.GetObject(StringTable.GetString(-1928180667)), System.Drawing.Image)
        Me.OutputButton.Location = New System.Drawing.Point(17, 677)
        Me.OutputButton.Name = StringTable.GetString(-1928180643)
        Me.OutputButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OutputButton.Size = New System.Drawing.Size(37, 37)
        Me.OutputButton.TabIndex = 0
        Me.OutputButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.OutputButton, StringTable.GetString(-1928180625))
        Me.OutputButton.UseVisualStyleBackColor = False
        '
        'toolsMenu
        '
        Me.toolsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.R_ToolStripMenuItem, Me.L_ToolStripMenuItem, Me.T_ToolStripMenuItem})
        Me.toolsMenu.Name = StringTable.GetString(-1927851366)
        Me.toolsMenu.Size = New System.Drawing.Size(204, 70)
        '
        'R_ToolStripMenuItem
        '
        Me.R_ToolStripMenuItem.Name = StringTable.GetString(-1927861244)
        Me.R_ToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.R_ToolStripMenuItem.Text = StringTable.GetString(-1927991782)
        '
        'L_ToolStripMenuItem
        '
        Me.L_ToolStripMenuItem.Name = StringTable.GetString(-1927860795)
        Me.L_ToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.L_ToolStripMenuItem.Text = StringTable.GetString(-1927991356)
        '
        'T_ToolStripMenuItem
        '
        Me.T_ToolStripMenuItem.Name = StringTable.GetString(-1928180721)
        Me.T_ToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.T_ToolStripMenuItem.Text = StringTable.GetString(-1928180686)
        '
        'notesTextBox
        '
        Me.notesTextBox.AcceptsReturn = True
        Me.notesTextBox.BackColor = System.Drawing.Color.White
        Me.notesTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.notesTextBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.notesTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.notesTextBox.Location = New System.Drawing.Point(15, 225)
        Me.notesTextBox.MaxLength = 0
        Me.notesTextBox.Name = StringTable.GetString(-1928180272)
        Me.notesTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.notesTextBox.Size = New System.Drawing.Size(149, 23)
        Me.notesTextBox.TabIndex = 37
        Me.HelpToolTip.SetToolTip(Me.notesTextBox, StringTable.GetString(-1928180255))
        '
        'modeCombo
        '
        Me.modeCombo.BackColor = System.Drawing.SystemColors.Window
        Me.modeCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.modeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.modeCombo.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.modeCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.modeCombo.Location = New System.Drawing.Point(926, 27)
        Me.modeCombo.Name = StringTable.GetString(-1927950926)
        Me.modeCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.modeCombo.Size = New System.Drawing.Size(37, 22)
        Me.modeCombo.TabIndex = 56
        Me.HelpToolTip.SetToolTip(Me.modeCombo, StringTable.GetString(-1928180350))
        '
        'ChoiceCombo
        '
        Me.ChoiceCombo.BackColor = System.Drawing.SystemColors.Window
        Me.ChoiceCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChoiceCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChoiceCombo.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChoiceCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChoiceCombo.Location = New System.Drawing.Point(14, 15)
        Me.ChoiceCombo.Name = StringTable.GetString(-1928180328)
        Me.ChoiceCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChoiceCombo.Size = New System.Drawing.Size(164, 21)
        Me.ChoiceCombo.TabIndex = 16
        Me.HelpToolTip.SetToolTip(Me.ChoiceCombo, StringTable.GetString(-1928180305))
        '
        'ThesSearch_TextB
        '
        Me.ThesSearch_TextB.AcceptsReturn = True
        Me.ThesSearch_TextB.BackColor = System.Drawing.Color.White
        Me.ThesSearch_TextB.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ThesSearch_TextB.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ThesSearch_TextB.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThesSearch_TextB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ThesSearch_TextB.Location = New System.Drawing.Point(-28, 714)
        Me.ThesSearch_TextB.MaxLength = 0
        Me.ThesSearch_TextB.Name = StringTable.GetString(-1927844848)
        Me.ThesSearch_TextB.ReadOnly = True
        Me.ThesSearch_TextB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThesSearch_TextB.Size = New System.Drawing.Size(739, 11)
        Me.ThesSearch_TextB.TabIndex = 23
        Me.ThesSearch_TextB.Text = StringTable.GetString(-1927844832)
        '
        'mainMenu
        '
        Me.mainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GridMenuItem1, Me.GridMenuItem2, Me.GridMenuItem3, Me.GridMenuItem4, Me.GridMenuItem5})
        Me.mainMenu.Name = StringTable.GetString(-1927991307)
        Me.mainMenu.Size = New System.Drawing.Size(189, 114)
        '
        'GridMenuItem1
        '
        Me.GridMenuItem1.Name = StringTable.GetString(-1928180389)
        Me.GridMenuItem1.Size = New System.Drawing.Size(188, 22)
        Me.GridMenuItem1.Text = StringTable.GetString(-1928180356)
        '
        'GridMenuItem2
        '
        Me.GridMenuItem2.Name = StringTable.GetString(-1928180469)
        Me.GridMenuItem2.Size = New System.Drawing.Size(188, 22)
        Me.GridMenuItem2.Text = StringTable.GetString(-1928180456)
        '
        'GridMenuItem3
        '
        Me.GridMenuItem3.Name = StringTable.GetString(-1928180425)
        Me.GridMenuItem3.Size = New System.Drawing.Size(188, 22)
        Me.GridMenuItem3.Text = StringTable.GetString(-1928187196)
        '
        'GridMenuItem4
        '
        Me.GridMenuItem4.Name = StringTable.GetString(-1928187177)
        Me.GridMenuItem4.Size = New System.Drawing.Size(188, 22)
        Me.GridMenuItem4.Text = StringTable.GetString(-1928187173)
        '
        'GridMenuItem5
        '
        Me.GridMenuItem5.Name = StringTable.GetString(-1928187145)
        Me.GridMenuItem5.Size = New System.Drawing.Size(188, 22)
        Me.GridMenuItem5.Text = StringTable.GetString(-1927983627)
        '
        'GroupBox_selection_scope
        '
        Me.GroupBox_selection_scope.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox_selection_scope.Controls.Add(Me.infoButton)
        Me.GroupBox_selection_scope.Controls.Add(Me.Alluppercase_rb)
        Me.GroupBox_selection_scope.Controls.Add(Me.Case_sensitive_rb)
        Me.GroupBox_selection_scope.Controls.Add(Me.selectionLabel)
        Me.GroupBox_selection_scope.Controls.Add(Me.notesTextBox)
        Me.GroupBox_selection_scope.Controls.Add(Me.infoLabel)
        Me.GroupBox_selection_scope.Controls.Add(Me.ThesLib_lstbx)
        Me.GroupBox_selection_scope.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox_selection_scope.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.GroupBox_selection_scope.ForeColor = System.Drawing.Color.White
        Me.GroupBox_selection_scope.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox_selection_scope.Name = StringTable.GetString(-1927889570)
        Me.GroupBox_selection_scope.Size = New System.Drawing.Size(210, 264)
        Me.GroupBox_selection_scope.TabIndex = 25
        Me.GroupBox_selection_scope.TabStop = False
        Me.GroupBox_selection_scope.Text = StringTable.GetString(-1928187142)
        '
        'infoButton
        '
        Me.infoButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.infoButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.infoButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.infoButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.infoButton.Image = CType(resources.GetObject(StringTable.GetString(-1928187240)), System.Drawing.Image)
        Me.infoButton.Location = New System.Drawing.Point(168, 223)
        Me.infoButton.Name = StringTable.GetString(-1928187214)
        Me.infoButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.infoButton.Size = New System.Drawing.Size(27, 26)
        Me.infoButton.TabIndex = 61
        Me.infoButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.infoButton.UseVisualStyleBackColor = False
        '
        'Alluppercase_rb
        '
        Me.Alluppercase_rb.AutoSize = True
        Me.Alluppercase_rb.Location = New System.Drawing.Point(115, 21)
        Me.Alluppercase_rb.Name = StringTable.GetString(-1928187314)
        Me.Alluppercase_rb.Size = New System.Drawing.Size(52, 16)
        Me.Alluppercase_rb.TabIndex = 40
        Me.Alluppercase_rb.Text = StringTable.GetString(-1928187177)
        Me.Alluppercase_rb.UseVisualStyleBackColor = True
        '
        'Case_sensitive_rb
        '
        Me.Case_sensitive_rb.AutoSize = True
        Me.Case_sensitive_rb.Checked = True
        Me.Case_sensitive_rb.Location = New System.Drawing.Point(11, 21)
        Me.Case_sensitive_rb.Name = StringTable.GetString(-1928187297)
        Me.Case_sensitive_rb.Size = New System.Drawing.Size(63, 16)
        Me.Case_sensitive_rb.TabIndex = 39
        Me.Case_sensitive_rb.TabStop = True
        Me.Case_sensitive_rb.Text = StringTable.GetString(-1928180425)
        Me.Case_sensitive_rb.UseVisualStyleBackColor = True
        '
        'selectionLabel
        '
        Me.selectionLabel.BackColor = System.Drawing.Color.Transparent
        Me.selectionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.selectionLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.selectionLabel.ForeColor = System.Drawing.Color.White
        Me.selectionLabel.Location = New System.Drawing.Point(16, 42)
        Me.selectionLabel.Name = StringTable.GetString(-1927951015)
        Me.selectionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.selectionLabel.Size = New System.Drawing.Size(180, 15)
        Me.selectionLabel.TabIndex = 38
        Me.selectionLabel.Text = StringTable.GetString(-1927916559)
        '
        'infoLabel
        '
        Me.infoLabel.BackColor = System.Drawing.Color.Transparent
        Me.infoLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.infoLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.infoLabel.ForeColor = System.Drawing.Color.White
        Me.infoLabel.Location = New System.Drawing.Point(17, 211)
        Me.infoLabel.Name = StringTable.GetString(-1928187281)
        Me.infoLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.infoLabel.Size = New System.Drawing.Size(180, 17)
        Me.infoLabel.TabIndex = 36
        Me.infoLabel.Text = StringTable.GetString(-1928187269)
        '
        'ThesLib_lstbx
        '
        Me.ThesLib_lstbx.BackColor = System.Drawing.Color.White
        Me.ThesLib_lstbx.ContextMenuStrip = Me.RowMenu
        Me.ThesLib_lstbx.Cursor = System.Windows.Forms.Cursors.Default
        Me.ThesLib_lstbx.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThesLib_lstbx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ThesLib_lstbx.Location = New System.Drawing.Point(15, 60)
        Me.ThesLib_lstbx.Name = StringTable.GetString(-1928187372)
        Me.ThesLib_lstbx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThesLib_lstbx.Size = New System.Drawing.Size(180, 121)
        Me.ThesLib_lstbx.TabIndex = 27
        '
        'RowMenu
        '
        Me.RowMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportMenuItem, Me.EditMenuItem, Me.HelpMenuItem})
        Me.RowMenu.Name = StringTable.GetString(-1927851366)
        Me.RowMenu.Size = New System.Drawing.Size(191, 70)
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = StringTable.GetString(-1927867947)
        Me.ExportMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ExportMenuItem.Text = StringTable.GetString(-1927983627)
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = StringTable.GetString(-1928187355)
        Me.EditMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.EditMenuItem.Text = StringTable.GetString(-1928187330)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = StringTable.GetString(-1927868356)
        Me.HelpMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.HelpMenuItem.Text = StringTable.GetString(-1928186927)
        '
        'FindInTxt_btn
        '
        Me.FindInTxt_btn.BackColor = System.Drawing.SystemColors.Control
        Me.FindInTxt_btn.Cursor = System.Windows.Forms.Cursors.Default
        Me.FindInTxt_btn.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FindInTxt_btn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FindInTxt_btn.Location = New System.Drawing.Point(14, 46)
        Me.FindInTxt_btn.Name = StringTable.GetString(-1927991891)
        Me.FindInTxt_btn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FindInTxt_btn.Size = New System.Drawing.Size(166, 23)
        Me.FindInTxt_btn.TabIndex = 36
        Me.FindInTxt_btn.Text = StringTable.GetString(-1928186904)
        Me.FindInTxt_btn.UseVisualStyleBackColor = False
        '
        'listLabel
        '
        Me.listLabel.BackColor = System.Drawing.Color.Transparent
        Me.listLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.listLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listLabel.ForeColor = System.Drawing.Color.White
        Me.listLabel.Location = New System.Drawing.Point(16, 72)
        Me.listLabel.Name = StringTable.GetString(-1928187001)
        Me.listLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.listLabel.Size = New System.Drawing.Size(127, 13)
        Me.listLabel.TabIndex = 13
        Me.listLabel.Text = StringTable.GetString(-1927868203)
        Me.listLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Search_terms_fixed
        '
        Me.Search_terms_fixed.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Search_terms_fixed.Controls.Add(Me.AllTerms_btn)
        Me.Search_terms_fixed.Controls.Add(Me.tableList)
        Me.Search_terms_fixed.Controls.Add(Me.FindInTxt_btn)
        Me.Search_terms_fixed.Controls.Add(Me.listLabel)
        Me.Search_terms_fixed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Search_terms_fixed.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.Search_terms_fixed.ForeColor = System.Drawing.Color.White
        Me.Search_terms_fixed.Location = New System.Drawing.Point(4, 364)
        Me.Search_terms_fixed.Name = StringTable.GetString(-1928186992)
        Me.Search_terms_fixed.Padding = New System.Windows.Forms.Padding(0)
        Me.Search_terms_fixed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Search_terms_fixed.Size = New System.Drawing.Size(193, 121)
        Me.Search_terms_fixed.TabIndex = 32
        Me.Search_terms_fixed.TabStop = False
        Me.Search_terms_fixed.Text = StringTable.GetString(-1927962742)
        '
        'AllTerms_btn
        '
        Me.AllTerms_btn.BackColor = System.Drawing.SystemColors.Control
        Me.AllTerms_btn.Cursor = System.Windows.Forms.Cursors.Default
        Me.AllTerms_btn.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AllTerms_btn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AllTerms_btn.Location = New System.Drawing.Point(14, 20)
        Me.AllTerms_btn.Name = StringTable.GetString(-1928186973)
        Me.AllTerms_btn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AllTerms_btn.Size = New System.Drawing.Size(166, 23)
        Me.AllTerms_btn.TabIndex = 70
        Me.AllTerms_btn.Text = StringTable.GetString(-1928186949)
        Me.AllTerms_btn.UseVisualStyleBackColor = False
        '
        'tableList
        '
        Me.tableList.BackColor = System.Drawing.SystemColors.Window
        Me.tableList.Cursor = System.Windows.Forms.Cursors.Default
        Me.tableList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tableList.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tableList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tableList.Location = New System.Drawing.Point(14, 88)
        Me.tableList.Name = StringTable.GetString(-1928187054)
        Me.tableList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tableList.Size = New System.Drawing.Size(166, 22)
        Me.tableList.TabIndex = 37
        '
        'GroupBox_thesaurus
        '
        Me.GroupBox_thesaurus.Controls.Add(Me.cancelGrid)
        Me.GroupBox_thesaurus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox_thesaurus.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.GroupBox_thesaurus.ForeColor = System.Drawing.Color.White
        Me.GroupBox_thesaurus.Location = New System.Drawing.Point(4, 291)
        Me.GroupBox_thesaurus.Name = StringTable.GetString(-1927985062)
        Me.GroupBox_thesaurus.Size = New System.Drawing.Size(210, 240)
        Me.GroupBox_thesaurus.TabIndex = 41
        Me.GroupBox_thesaurus.TabStop = False
        Me.GroupBox_thesaurus.Text = StringTable.GetString(-1928187027)
        '
        'cancelGrid
        '
        Me.cancelGrid.AllowDrop = True
        Me.cancelGrid.AllowUserToAddRows = False
        Me.cancelGrid.AllowUserToDeleteRows = False
        Me.cancelGrid.AllowUserToOrderColumns = True
        Me.cancelGrid.AllowUserToResizeRows = False
        Me.cancelGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.cancelGrid.BackgroundColor = System.Drawing.Color.White
        Me.cancelGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.cancelGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.cancelGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IdColumn, Me.NameColumn})
        Me.cancelGrid.ContextMenuStrip = Me.viewMenu
        Me.cancelGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cancelGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.cancelGrid.GridColor = System.Drawing.SystemColors.ActiveBorder
        Me.cancelGrid.Location = New System.Drawing.Point(3, 14)
        Me.cancelGrid.MultiSelect = False
        Me.cancelGrid.Name = StringTable.GetString(-1927951259)
        Me.cancelGrid.RowHeadersVisible = False
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cancelGrid.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.cancelGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.cancelGrid.Size = New System.Drawing.Size(204, 223)
        Me.cancelGrid.TabIndex = 0
        '
        'IdColumn
        '
        Me.IdColumn.HeaderText = StringTable.GetString(-1927863618)
        Me.IdColumn.Name = StringTable.GetString(-1928187132)
        '
        'NameColumn
        '
        Me.NameColumn.HeaderText = StringTable.GetString(-1927832923)
        Me.NameColumn.Name = StringTable.GetString(-1928187126)
        '
        'viewMenu
        '
        Me.viewMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ThesaurusMenuItem1, Me.ThesaurusMenuItem2})
        Me.viewMenu.Name = StringTable.GetString(-1927851366)
        Me.viewMenu.Size = New System.Drawing.Size(175, 48)
        '
        'ThesaurusMenuItem1
        '
        Me.ThesaurusMenuItem1.Name = StringTable.GetString(-1928187112)
        Me.ThesaurusMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.ThesaurusMenuItem1.Text = StringTable.GetString(-1928187711)
        '
        'ThesaurusMenuItem2
        '
        Me.ThesaurusMenuItem2.Name = StringTable.GetString(-1928187685)
        Me.ThesaurusMenuItem2.Size = New System.Drawing.Size(174, 22)
        Me.ThesaurusMenuItem2.Text = StringTable.GetString(-1928187774)
        '
        'Library_GroupBox
        '
        Me.Library_GroupBox.Controls.Add(Me.ResetButton)
        Me.Library_GroupBox.Controls.Add(Me.BrowseButton)
        Me.Library_GroupBox.Controls.Add(Me.DifferentFonts_btn)
        Me.Library_GroupBox.Controls.Add(Me.FirstModeRadio)
        Me.Library_GroupBox.Controls.Add(Me.SecondModeRadio)
        Me.Library_GroupBox.Controls.Add(Me.ModeLabel)
        Me.Library_GroupBox.Controls.Add(Me.CloseButton)
        Me.Library_GroupBox.Controls.Add(Me.SaveButton)
        Me.Library_GroupBox.Controls.Add(Me.LibraryButton1)
        Me.Library_GroupBox.Controls.Add(Me.LibraryButton2)
        Me.Library_GroupBox.Controls.Add(Me.LibraryButton3)
        Me.Library_GroupBox.Controls.Add(Me.Library_NumericUpDown)
        Me.Library_GroupBox.Controls.Add(Me.Library_TextBox)
        Me.Library_GroupBox.Controls.Add(Me.IconButton1)
        Me.Library_GroupBox.Controls.Add(Me.ValueTextBox1)
        Me.Library_GroupBox.Controls.Add(Me.ValueTextBox2)
        Me.Library_GroupBox.Controls.Add(Me.IconButton2)
        Me.Library_GroupBox.Controls.Add(Me.ValueTextBox3)
        Me.Library_GroupBox.Controls.Add(Me.IconButton3)
        Me.Library_GroupBox.Controls.Add(Me.IconButton4)
        Me.Library_GroupBox.Controls.Add(Me.Library_label)
        Me.Library_GroupBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Library_GroupBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.Library_GroupBox.ForeColor = System.Drawing.Color.White
        Me.Library_GroupBox.Location = New System.Drawing.Point(4, 3)
        Me.Library_GroupBox.Name = StringTable.GetString(-1928187750)
        Me.Library_GroupBox.Size = New System.Drawing.Size(193, 357)
        Me.Library_GroupBox.TabIndex = 55
        Me.Library_GroupBox.TabStop = False
        Me.Library_GroupBox.Text = StringTable.GetString(-1928187734)
        '
        'ResetButton
        '
        Me.ResetButton.BackColor = System.Drawing.Color.PaleGreen
        Me.ResetButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.ResetButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetButton.Location = New System.Drawing.Point(14, 90)
        Me.ResetButton.Name = StringTable.GetString(-1927983520)
        Me.ResetButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetButton.Size = New System.Drawing.Size(166, 24)
        Me.ResetButton.TabIndex = 81
        Me.ResetButton.Text = StringTable.GetString(-1928187837)
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'BrowseButton
        '
        Me.BrowseButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BrowseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.BrowseButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BrowseButton.Image = CType(resources.GetObject(StringTable.GetString(-1928187812)), System.Drawing.Image)
        Me.BrowseButton.Location = New System.Drawing.Point(14, 120)
        Me.BrowseButton.Name = StringTable.GetString(-1927889100)
        Me.BrowseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BrowseButton.Size = New System.Drawing.Size(27, 29)
        Me.BrowseButton.TabIndex = 76
        Me.BrowseButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BrowseButton.UseVisualStyleBackColor = False
        '
        'DifferentFonts_btn
        '
        Me.DifferentFonts_btn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DifferentFonts_btn.Cursor = System.Windows.Forms.Cursors.Default
        Me.DifferentFonts_btn.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DifferentFonts_btn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DifferentFonts_btn.Image = CType(resources.GetObject(StringTable.GetString(-1928187799)), System.Drawing.Image)
        Me.DifferentFonts_btn.Location = New System.Drawing.Point(14, 18)
        Me.DifferentFonts_btn.Name = StringTable.GetString(-1928187898)
        Me.DifferentFonts_btn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DifferentFonts_btn.Size = New System.Drawing.Size(27, 29)
        Me.DifferentFonts_btn.TabIndex = 75
        Me.DifferentFonts_btn.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DifferentFonts_btn.UseVisualStyleBackColor = False
        '
        'FirstModeRadio
        '
        Me.FirstModeRadio.AutoSize = True
        Me.FirstModeRadio.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.FirstModeRadio.ForeColor = System.Drawing.Color.Aqua
        Me.FirstModeRadio.Location = New System.Drawing.Point(45, 126)
        Me.FirstModeRadio.Name = StringTable.GetString(-1928187883)
        Me.FirstModeRadio.Size = New System.Drawing.Size(80, 16)
        Me.FirstModeRadio.TabIndex = 74
        Me.FirstModeRadio.Text = StringTable.GetString(-1928187865)
        Me.FirstModeRadio.UseVisualStyleBackColor = True
        '
        'SecondModeRadio
        '
        Me.SecondModeRadio.AutoSize = True
        Me.SecondModeRadio.Checked = True
        Me.SecondModeRadio.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.SecondModeRadio.ForeColor = System.Drawing.Color.White
        Me.SecondModeRadio.Location = New System.Drawing.Point(45, 24)
        Me.SecondModeRadio.Name = StringTable.GetString(-1928187856)
        Me.SecondModeRadio.Size = New System.Drawing.Size(76, 16)
        Me.SecondModeRadio.TabIndex = 73
        Me.SecondModeRadio.TabStop = True
        Me.SecondModeRadio.Text = StringTable.GetString(-1928187455)
        Me.SecondModeRadio.UseVisualStyleBackColor = True
        '
        'ModeLabel
        '
        Me.ModeLabel.AutoSize = True
        Me.ModeLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.ModeLabel.Location = New System.Drawing.Point(47, 147)
        Me.ModeLabel.Name = StringTable.GetString(-1927889899)
        Me.ModeLabel.Size = New System.Drawing.Size(50, 12)
        Me.ModeLabel.TabIndex = 77
        Me.ModeLabel.Text = StringTable.GetString(-1928187439)
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Image = CType(resources.GetObject(StringTable.GetString(-1928187422)), System.Drawing.Image)
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.CloseButton.Location = New System.Drawing.Point(151, 205)
        Me.CloseButton.Name = StringTable.GetString(-1928187394)
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(29, 29)
        Me.CloseButton.TabIndex = 72
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton.Image = CType(resources.GetObject(StringTable.GetString(-1928187508)), System.Drawing.Image)
        Me.SaveButton.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.SaveButton.Location = New System.Drawing.Point(151, 160)
        Me.SaveButton.Name = StringTable.GetString(-1928187496)
        Me.SaveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton.Size = New System.Drawing.Size(29, 29)
        Me.SaveButton.TabIndex = 71
        Me.SaveButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'LibraryButton1
        '
        Me.LibraryButton1.BackColor = System.Drawing.SystemColors.Control
        Me.LibraryButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LibraryButton1.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LibraryButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LibraryButton1.Location = New System.Drawing.Point(14, 267)
        Me.LibraryButton1.Name = StringTable.GetString(-1928187474)
        Me.LibraryButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LibraryButton1.Size = New System.Drawing.Size(166, 23)
        Me.LibraryButton1.TabIndex = 70
        Me.LibraryButton1.Text = StringTable.GetString(-1928187457)
        Me.LibraryButton1.UseVisualStyleBackColor = False
        '
        'LibraryButton2
        '
        Me.LibraryButton2.BackColor = System.Drawing.SystemColors.Control
        Me.LibraryButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LibraryButton2.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LibraryButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LibraryButton2.Location = New System.Drawing.Point(14, 238)
        Me.LibraryButton2.Name = StringTable.GetString(-1928187574)
        Me.LibraryButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LibraryButton2.Size = New System.Drawing.Size(166, 23)
        Me.LibraryButton2.TabIndex = 69
        Me.LibraryButton2.Text = StringTable.GetString(-1928187559)
        Me.LibraryButton2.UseVisualStyleBackColor = False
        '
        'LibraryButton3
        '
        Me.LibraryButton3.BackColor = System.Drawing.SystemColors.Control
        Me.LibraryButton3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LibraryButton3.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LibraryButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LibraryButton3.Location = New System.Drawing.Point(14, 324)
        Me.LibraryButton3.Name = StringTable.GetString(-1928187542)
        Me.LibraryButton3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LibraryButton3.Size = New System.Drawing.Size(166, 23)
        Me.LibraryButton3.TabIndex = 68
        Me.LibraryButton3.Text = StringTable.GetString(-1928187642)
        Me.LibraryButton3.UseVisualStyleBackColor = False
        '
        'Library_NumericUpDown
        '
        Me.Library_NumericUpDown.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Library_NumericUpDown.Location = New System.Drawing.Point(127, 297)
        Me.Library_NumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Library_NumericUpDown.Name = StringTable.GetString(-1927851325)
        Me.Library_NumericUpDown.Size = New System.Drawing.Size(50, 21)
        Me.Library_NumericUpDown.TabIndex = 67
        Me.Library_NumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Library_TextBox
        '
        Me.Library_TextBox.AcceptsReturn = True
        Me.Library_TextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Library_TextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Library_TextBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Library_TextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Library_TextBox.Location = New System.Drawing.Point(15, 297)
        Me.Library_TextBox.MaxLength = 0
        Me.Library_TextBox.Multiline = True
        Me.Library_TextBox.Name = StringTable.GetString(-1928187630)
        Me.Library_TextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Library_TextBox.Size = New System.Drawing.Size(100, 21)
        Me.Library_TextBox.TabIndex = 66
        Me.Library_TextBox.Text = StringTable.GetString(-1928187609)
        Me.Library_TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'IconButton1
        '
        Me.IconButton1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.IconButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.IconButton1.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IconButton1.Image = CType(resources.GetObject(StringTable.GetString(-1928187607)), System.Drawing.Image)
        Me.IconButton1.Location = New System.Drawing.Point(14, 204)
        Me.IconButton1.Name = StringTable.GetString(-1928186171)
        Me.IconButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IconButton1.Size = New System.Drawing.Size(27, 29)
        Me.IconButton1.TabIndex = 62
        Me.IconButton1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.IconButton1.UseVisualStyleBackColor = False
        '
        'ValueTextBox1
        '
        Me.ValueTextBox1.AcceptsReturn = True
        Me.ValueTextBox1.BackColor = System.Drawing.Color.White
        Me.ValueTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ValueTextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ValueTextBox1.Font = New System.Drawing.Font(StringTable.GetString(-1927846798), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueTextBox1.ForeColor = System.Drawing.Color.Black
        Me.ValueTextBox1.Location = New System.Drawing.Point(47, 206)
        Me.ValueTextBox1.MaxLength = 0
        Me.ValueTextBox1.Name = StringTable.GetString(-1928186165)
        Me.ValueTextBox1.ReadOnly = True
        Me.ValueTextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValueTextBox1.Size = New System.Drawing.Size(98, 26)
        Me.ValueTextBox1.TabIndex = 59
        Me.ValueTextBox1.Text = StringTable.GetString(-1927862557)
        Me.ValueTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ValueTextBox2
        '
        Me.ValueTextBox2.AcceptsReturn = True
        Me.ValueTextBox2.BackColor = System.Drawing.Color.White
        Me.ValueTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ValueTextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ValueTextBox2.Font = New System.Drawing.Font(StringTable.GetString(-1927846798), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueTextBox2.ForeColor = System.Drawing.Color.Black
        Me.ValueTextBox2.Location = New System.Drawing.Point(47, 161)
        Me.ValueTextBox2.MaxLength = 0
        Me.ValueTextBox2.Name = StringTable.GetString(-1928186149)
        Me.ValueTextBox2.ReadOnly = True
        Me.ValueTextBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValueTextBox2.Size = New System.Drawing.Size(98, 26)
        Me.ValueTextBox2.TabIndex = 56
        Me.ValueTextBox2.Text = StringTable.GetString(-1927862557)
        Me.ValueTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'IconButton2
        '
        Me.IconButton2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.IconButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.IconButton2.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IconButton2.Image = CType(resources.GetObject(StringTable.GetString(-1928186124)), System.Drawing.Image)
        Me.IconButton2.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.IconButton2.Location = New System.Drawing.Point(151, 53)
        Me.IconButton2.Name = StringTable.GetString(-1928186240)
        Me.IconButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IconButton2.Size = New System.Drawing.Size(29, 29)
        Me.IconButton2.TabIndex = 54
        Me.IconButton2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.IconButton2.UseVisualStyleBackColor = False
        '
        'ValueTextBox3
        '
        Me.ValueTextBox3.AcceptsReturn = True
        Me.ValueTextBox3.BackColor = System.Drawing.Color.White
        Me.ValueTextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ValueTextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ValueTextBox3.Font = New System.Drawing.Font(StringTable.GetString(-1927846798), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueTextBox3.ForeColor = System.Drawing.Color.Black
        Me.ValueTextBox3.Location = New System.Drawing.Point(47, 54)
        Me.ValueTextBox3.MaxLength = 0
        Me.ValueTextBox3.Name = StringTable.GetString(-1928186218)
        Me.ValueTextBox3.ReadOnly = True
        Me.ValueTextBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValueTextBox3.Size = New System.Drawing.Size(98, 26)
        Me.ValueTextBox3.TabIndex = 53
        Me.ValueTextBox3.Text = StringTable.GetString(-1927862557)
        Me.ValueTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'IconButton3
        '
        Me.IconButton3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.IconButton3.Cursor = System.Windows.Forms.Cursors.Default
        Me.IconButton3.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IconButton3.Image = CType(resources.GetObject(StringTable.GetString(-1928186204)), System.Drawing.Image)
        Me.IconButton3.Location = New System.Drawing.Point(14, 159)
        Me.IconButton3.Name = StringTable.GetString(-1928186192)
        Me.IconButton3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IconButton3.Size = New System.Drawing.Size(27, 29)
        Me.IconButton3.TabIndex = 50
        Me.IconButton3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.IconButton3.UseVisualStyleBackColor = False
        '
        'IconButton4
        '
        Me.IconButton4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.IconButton4.Cursor = System.Windows.Forms.Cursors.Default
        Me.IconButton4.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconButton4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IconButton4.Image = CType(resources.GetObject(StringTable.GetString(-1928186298)), System.Drawing.Image)
        Me.IconButton4.Location = New System.Drawing.Point(14, 53)
        Me.IconButton4.Name = StringTable.GetString(-1928186286)
        Me.IconButton4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IconButton4.Size = New System.Drawing.Size(27, 29)
        Me.IconButton4.TabIndex = 42
        Me.IconButton4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.IconButton4.UseVisualStyleBackColor = False
        '
        'Library_label
        '
        Me.Library_label.AutoSize = True
        Me.Library_label.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.Library_label.Location = New System.Drawing.Point(45, 190)
        Me.Library_label.Name = StringTable.GetString(-1927964221)
        Me.Library_label.Size = New System.Drawing.Size(70, 12)
        Me.Library_label.TabIndex = 65
        Me.Library_label.Text = StringTable.GetString(-1928186272)
        '
        'OpenFile_dialog
        '
        Me.OpenFile_dialog.FileName = StringTable.GetString(-1928186253)
        '
        'TreeViewImage
        '
        Me.TreeViewImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.TreeViewImage.Image = CType(resources.GetObject(StringTable.GetString(-1927852003)), System.Drawing.Image)
        Me.TreeViewImage.Location = New System.Drawing.Point(896, 28)
        Me.TreeViewImage.Name = StringTable.GetString(-1927851992)
        Me.TreeViewImage.Size = New System.Drawing.Size(24, 24)
        Me.TreeViewImage.TabIndex = 57
        Me.TreeViewImage.TabStop = False
        '
        'Output_label
        '
        Me.Output_label.BackColor = System.Drawing.Color.Transparent
        Me.Output_label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Output_label.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Output_label.ForeColor = System.Drawing.Color.White
        Me.Output_label.Location = New System.Drawing.Point(969, 35)
        Me.Output_label.Name = StringTable.GetString(-1928186359)
        Me.Output_label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Output_label.Size = New System.Drawing.Size(180, 17)
        Me.Output_label.TabIndex = 62
        Me.Output_label.Text = StringTable.GetString(-1927916559)
        '
        'primaryTab
        '
        Me.primaryTab.Controls.Add(Me.overviewTab)
        Me.primaryTab.Controls.Add(Me.secondaryTab)
        Me.primaryTab.Controls.Add(Me.reportTab)
        Me.primaryTab.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.primaryTab.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.primaryTab.ImageList = Me.ImageIcons
        Me.primaryTab.ItemSize = New System.Drawing.Size(160, 25)
        Me.primaryTab.Location = New System.Drawing.Point(225, 23)
        Me.primaryTab.Name = StringTable.GetString(-1928186338)
        Me.primaryTab.SelectedIndex = 0
        Me.primaryTab.Size = New System.Drawing.Size(401, 536)
        Me.primaryTab.TabIndex = 63
        '
        'overviewTab
        '
        Me.overviewTab.BackColor = System.Drawing.Color.LightGreen
        Me.overviewTab.Controls.Add(Me.itemsGrid)
        Me.overviewTab.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.overviewTab.ForeColor = System.Drawing.SystemColors.Desktop
        Me.overviewTab.ImageKey = StringTable.GetString(-1928186328)
        Me.overviewTab.Location = New System.Drawing.Point(4, 29)
        Me.overviewTab.Name = StringTable.GetString(-1927963515)
        Me.overviewTab.Padding = New System.Windows.Forms.Padding(3)
        Me.overviewTab.Size = New System.Drawing.Size(393, 503)
        Me.overviewTab.TabIndex = 0
        Me.overviewTab.Text = StringTable.GetString(-1928185914)
        '
        'itemsGrid
        '
        Me.itemsGrid.AllowDrop = True
        Me.itemsGrid.AllowUserToAddRows = False
        Me.itemsGrid.AllowUserToDeleteRows = False
        Me.itemsGrid.AllowUserToOrderColumns = True
        Me.itemsGrid.AllowUserToResizeRows = False
        Me.itemsGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.itemsGrid.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.itemsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.itemsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.itemsGrid.ContextMenuStrip = Me.mainMenu
        Me.itemsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.itemsGrid.Location = New System.Drawing.Point(3, 3)
        Me.itemsGrid.MultiSelect = False
        Me.itemsGrid.Name = StringTable.GetString(-1927851378)
        Me.itemsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.itemsGrid.Size = New System.Drawing.Size(387, 497)
        Me.itemsGrid.TabIndex = 1
        '
        'secondaryTab
        '
        Me.secondaryTab.BackColor = System.Drawing.Color.Yellow
        Me.secondaryTab.Controls.Add(Me.MainGrid)
        Me.secondaryTab.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.secondaryTab.ImageKey = StringTable.GetString(-1928185898)
        Me.secondaryTab.Location = New System.Drawing.Point(4, 29)
        Me.secondaryTab.Name = StringTable.GetString(-1928185874)
        Me.secondaryTab.Padding = New System.Windows.Forms.Padding(3)
        Me.secondaryTab.Size = New System.Drawing.Size(393, 503)
        Me.secondaryTab.TabIndex = 1
        Me.secondaryTab.Text = StringTable.GetString(-1927999045)
        '
        'MainGrid
        '
        Me.MainGrid.AllowDrop = True
        Me.MainGrid.AllowUserToAddRows = False
        Me.MainGrid.AllowUserToDeleteRows = False
        Me.MainGrid.AllowUserToOrderColumns = True
        Me.MainGrid.AllowUserToResizeRows = False
        Me.MainGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.MainGrid.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MainGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.MainGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MainGrid.ContextMenuStrip = Me.mainMenu
        Me.MainGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainGrid.Location = New System.Drawing.Point(3, 3)
        Me.MainGrid.MultiSelect = False
        Me.MainGrid.Name = StringTable.GetString(-1927868384)
        Me.MainGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.MainGrid.Size = New System.Drawing.Size(387, 497)
        Me.MainGrid.TabIndex = 2
        '
        'reportTab
        '
        Me.reportTab.BackColor = System.Drawing.Color.Aqua
        Me.reportTab.Controls.Add(Me.ResultsGrid)
        Me.reportTab.ImageKey = StringTable.GetString(-1928185859)
        Me.reportTab.Location = New System.Drawing.Point(4, 29)
        Me.reportTab.Name = StringTable.GetString(-1928185976)
        Me.reportTab.Padding = New System.Windows.Forms.Padding(3)
        Me.reportTab.Size = New System.Drawing.Size(393, 503)
        Me.reportTab.TabIndex = 2
        Me.reportTab.Text = StringTable.GetString(-1928185953)
        '
        'ResultsGrid
        '
        Me.ResultsGrid.AllowDrop = True
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.AllowUserToDeleteRows = False
        Me.ResultsGrid.AllowUserToOrderColumns = True
        Me.ResultsGrid.AllowUserToResizeRows = False
        Me.ResultsGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.ResultsGrid.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ResultsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.ResultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid.ContextMenuStrip = Me.mainMenu
        Me.ResultsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsGrid.Location = New System.Drawing.Point(3, 3)
        Me.ResultsGrid.MultiSelect = False
        Me.ResultsGrid.Name = StringTable.GetString(-1928185942)
        Me.ResultsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResultsGrid.Size = New System.Drawing.Size(387, 497)
        Me.ResultsGrid.TabIndex = 3
        '
        'ImageIcons
        '
        Me.ImageIcons.ImageStream = CType(resources.GetObject(StringTable.GetString(-1927851461)), System.Windows.Forms.ImageListStreamer)
        Me.ImageIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageIcons.Images.SetKeyName(0, StringTable.GetString(-1928186328))
        Me.ImageIcons.Images.SetKeyName(1, StringTable.GetString(-1928185898))
        Me.ImageIcons.Images.SetKeyName(2, StringTable.GetString(-1928185859))
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.SystemColors.Control
        Me.ApplyButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ApplyButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyButton.Location = New System.Drawing.Point(4, 267)
        Me.ApplyButton.Name = StringTable.GetString(-1928186042)
        Me.ApplyButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApplyButton.Size = New System.Drawing.Size(210, 23)
        Me.ApplyButton.TabIndex = 71
        Me.ApplyButton.Text = StringTable.GetString(-1928186949)
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Location = New System.Drawing.Point(969, 63)
        Me.StatusLabel.Name = StringTable.GetString(-1928186017)
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(108, 17)
        Me.StatusLabel.TabIndex = 72
        Me.StatusLabel.Text = StringTable.GetString(-1927984896)
        '
        'TopPanel
        '
        Me.TopPanel.Controls.Add(Me.Library_GroupBox)
        Me.TopPanel.Controls.Add(Me.Search_terms_fixed)
        Me.TopPanel.Location = New System.Drawing.Point(13, 18)
        Me.TopPanel.Name = StringTable.GetString(-1927868306)
        Me.TopPanel.Size = New System.Drawing.Size(200, 488)
        Me.TopPanel.TabIndex = 73
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.YesRadio)
        Me.BottomPanel.Controls.Add(Me.NoRadio)
        Me.BottomPanel.Controls.Add(Me.OptionsActionButton)
        Me.BottomPanel.Controls.Add(Me.OptionsGroup)
        Me.BottomPanel.Controls.Add(Me.DetailsGroup)
        Me.BottomPanel.Controls.Add(Me.ContactGroup)
        Me.BottomPanel.Controls.Add(Me.PhoneGroup)
        Me.BottomPanel.Controls.Add(Me.AddressGroup)
        Me.BottomPanel.Location = New System.Drawing.Point(880, 88)
        Me.BottomPanel.Name = StringTable.GetString(-1928130243)
        Me.BottomPanel.Size = New System.Drawing.Size(200, 498)
        Me.BottomPanel.TabIndex = 74
        '
        'YesRadio
        '
        Me.YesRadio.AutoSize = True
        Me.YesRadio.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.YesRadio.Location = New System.Drawing.Point(95, 458)
        Me.YesRadio.Name = StringTable.GetString(-1928186003)
        Me.YesRadio.Size = New System.Drawing.Size(62, 16)
        Me.YesRadio.TabIndex = 41
        Me.YesRadio.Text = StringTable.GetString(-1927984813)
        Me.YesRadio.UseVisualStyleBackColor = True
        '
        'NoRadio
        '
        Me.NoRadio.AutoSize = True
        Me.NoRadio.Checked = True
        Me.NoRadio.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.NoRadio.Location = New System.Drawing.Point(7, 458)
        Me.NoRadio.Name = StringTable.GetString(-1927984799)
        Me.NoRadio.Size = New System.Drawing.Size(56, 16)
        Me.NoRadio.TabIndex = 40
        Me.NoRadio.TabStop = True
        Me.NoRadio.Text = StringTable.GetString(-1928185987)
        Me.NoRadio.UseVisualStyleBackColor = True
        '
        'OptionsActionButton
        '
        Me.OptionsActionButton.BackColor = System.Drawing.SystemColors.Control
        Me.OptionsActionButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionsActionButton.Enabled = False
        Me.OptionsActionButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionsActionButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionsActionButton.Location = New System.Drawing.Point(4, 475)
        Me.OptionsActionButton.Name = StringTable.GetString(-1927861009)
        Me.OptionsActionButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsActionButton.Size = New System.Drawing.Size(193, 20)
        Me.OptionsActionButton.TabIndex = 36
        Me.OptionsActionButton.Text = StringTable.GetString(-1927860998)
        Me.OptionsActionButton.UseVisualStyleBackColor = False
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OptionsGroup.Controls.Add(Me.HintLabel)
        Me.OptionsGroup.Controls.Add(Me.NameTextBox)
        Me.OptionsGroup.Controls.Add(Me.ChoiceCombo)
        Me.OptionsGroup.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionsGroup.ForeColor = System.Drawing.Color.White
        Me.OptionsGroup.Location = New System.Drawing.Point(4, 382)
        Me.OptionsGroup.Name = StringTable.GetString(-1927984723)
        Me.OptionsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroup.Size = New System.Drawing.Size(193, 74)
        Me.OptionsGroup.TabIndex = 33
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = StringTable.GetString(-1928186110)
        '
        'HintLabel
        '
        Me.HintLabel.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HintLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.ForeColor = System.Drawing.Color.White
        Me.HintLabel.Location = New System.Drawing.Point(137, 44)
        Me.HintLabel.Name = StringTable.GetString(-1928130986)
        Me.HintLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HintLabel.Size = New System.Drawing.Size(53, 17)
        Me.HintLabel.TabIndex = 29
        Me.HintLabel.Text = StringTable.GetString(-1928186089)
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NameTextBox
        '
        Me.NameTextBox.AcceptsReturn = True
        Me.NameTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NameTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NameTextBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NameTextBox.Location = New System.Drawing.Point(14, 41)
        Me.NameTextBox.MaxLength = 0
        Me.NameTextBox.Name = StringTable.GetString(-1928186085)
        Me.NameTextBox.ReadOnly = True
        Me.NameTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NameTextBox.Size = New System.Drawing.Size(105, 23)
        Me.NameTextBox.TabIndex = 18
        Me.NameTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DetailsGroup
        '
        Me.DetailsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DetailsGroup.Controls.Add(Me.CodeTextBox)
        Me.DetailsGroup.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailsGroup.ForeColor = System.Drawing.Color.White
        Me.DetailsGroup.Location = New System.Drawing.Point(4, 105)
        Me.DetailsGroup.Name = StringTable.GetString(-1928186071)
        Me.DetailsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.DetailsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailsGroup.Size = New System.Drawing.Size(193, 47)
        Me.DetailsGroup.TabIndex = 34
        Me.DetailsGroup.TabStop = False
        Me.DetailsGroup.Text = StringTable.GetString(-1928186050)
        '
        'CodeTextBox
        '
        Me.CodeTextBox.AcceptsReturn = True
        Me.CodeTextBox.BackColor = System.Drawing.Color.White
        Me.CodeTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CodeTextBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodeTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CodeTextBox.Location = New System.Drawing.Point(14, 15)
        Me.CodeTextBox.MaxLength = 0
        Me.CodeTextBox.Name = StringTable.GetString(-1928186686)
        Me.CodeTextBox.ReadOnly = True
        Me.CodeTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CodeTextBox.Size = New System.Drawing.Size(164, 23)
        Me.CodeTextBox.TabIndex = 20
        Me.CodeTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ContactGroup
        '
        Me.ContactGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ContactGroup.Controls.Add(Me.EmailTextBox)
        Me.ContactGroup.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactGroup.ForeColor = System.Drawing.Color.White
        Me.ContactGroup.Location = New System.Drawing.Point(4, 0)
        Me.ContactGroup.Name = StringTable.GetString(-1927992035)
        Me.ContactGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.ContactGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ContactGroup.Size = New System.Drawing.Size(193, 47)
        Me.ContactGroup.TabIndex = 32
        Me.ContactGroup.TabStop = False
        Me.ContactGroup.Text = StringTable.GetString(-1927965138)
        '
        'EmailTextBox
        '
        Me.EmailTextBox.AcceptsReturn = True
        Me.EmailTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EmailTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.EmailTextBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EmailTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.EmailTextBox.Location = New System.Drawing.Point(14, 15)
        Me.EmailTextBox.MaxLength = 0
        Me.EmailTextBox.Name = StringTable.GetString(-1928186666)
        Me.EmailTextBox.ReadOnly = True
        Me.EmailTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EmailTextBox.Size = New System.Drawing.Size(164, 23)
        Me.EmailTextBox.TabIndex = 8
        Me.EmailTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PhoneGroup
        '
        Me.PhoneGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PhoneGroup.Controls.Add(Me.PhoneTextBox)
        Me.PhoneGroup.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhoneGroup.ForeColor = System.Drawing.Color.White
        Me.PhoneGroup.Location = New System.Drawing.Point(4, 53)
        Me.PhoneGroup.Name = StringTable.GetString(-1928186655)
        Me.PhoneGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.PhoneGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PhoneGroup.Size = New System.Drawing.Size(193, 47)
        Me.PhoneGroup.TabIndex = 31
        Me.PhoneGroup.TabStop = False
        Me.PhoneGroup.Text = StringTable.GetString(-1927964723)
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.AcceptsReturn = True
        Me.PhoneTextBox.BackColor = System.Drawing.Color.White
        Me.PhoneTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PhoneTextBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhoneTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PhoneTextBox.Location = New System.Drawing.Point(14, 15)
        Me.PhoneTextBox.MaxLength = 0
        Me.PhoneTextBox.Name = StringTable.GetString(-1928186634)
        Me.PhoneTextBox.ReadOnly = True
        Me.PhoneTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PhoneTextBox.Size = New System.Drawing.Size(164, 23)
        Me.PhoneTextBox.TabIndex = 6
        Me.PhoneTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'AddressGroup
        '
        Me.AddressGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AddressGroup.Controls.Add(Me.StreetTextBox)
        Me.AddressGroup.Controls.Add(Me.CityTextBox)
        Me.AddressGroup.Controls.Add(Me.ZipTextBox)
        Me.AddressGroup.Controls.Add(Me.CountryTextBox)
        Me.AddressGroup.Controls.Add(Me.RegionTextBox)
        Me.AddressGroup.Controls.Add(Me.NameLabel)
        Me.AddressGroup.Controls.Add(Me.CodeLabel)
        Me.AddressGroup.Controls.Add(Me.EmailLabel)
        Me.AddressGroup.Controls.Add(Me.PhoneLabel)
        Me.AddressGroup.Controls.Add(Me.AddressLabel)
        Me.AddressGroup.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddressGroup.ForeColor = System.Drawing.Color.White
        Me.AddressGroup.Location = New System.Drawing.Point(4, 156)
        Me.AddressGroup.Name = StringTable.GetString(-1928186745)
        Me.AddressGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.AddressGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AddressGroup.Size = New System.Drawing.Size(193, 220)
        Me.AddressGroup.TabIndex = 35
        Me.AddressGroup.TabStop = False
        Me.AddressGroup.Text = StringTable.GetString(-1927861161)
        '
        'StreetTextBox
        '
        Me.StreetTextBox.AcceptsReturn = True
        Me.StreetTextBox.BackColor = System.Drawing.Color.White
        Me.StreetTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.StreetTextBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StreetTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.StreetTextBox.Location = New System.Drawing.Point(14, 108)
        Me.StreetTextBox.MaxLength = 0
        Me.StreetTextBox.Name = StringTable.GetString(-1928186732)
        Me.StreetTextBox.ReadOnly = True
        Me.StreetTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StreetTextBox.Size = New System.Drawing.Size(164, 23)
        Me.StreetTextBox.TabIndex = 31
        Me.StreetTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CityTextBox
        '
        Me.CityTextBox.AcceptsReturn = True
        Me.CityTextBox.BackColor = System.Drawing.Color.White
        Me.CityTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CityTextBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CityTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CityTextBox.Location = New System.Drawing.Point(14, 67)
        Me.CityTextBox.MaxLength = 0
        Me.CityTextBox.Name = StringTable.GetString(-1928186721)
        Me.CityTextBox.ReadOnly = True
        Me.CityTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CityTextBox.Size = New System.Drawing.Size(164, 23)
        Me.CityTextBox.TabIndex = 30
        Me.CityTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ZipTextBox
        '
        Me.ZipTextBox.AcceptsReturn = True
        Me.ZipTextBox.BackColor = System.Drawing.Color.White
        Me.ZipTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ZipTextBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZipTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ZipTextBox.Location = New System.Drawing.Point(14, 28)
        Me.ZipTextBox.MaxLength = 0
        Me.ZipTextBox.Name = StringTable.GetString(-1928186718)
        Me.ZipTextBox.ReadOnly = True
        Me.ZipTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZipTextBox.Size = New System.Drawing.Size(164, 23)
        Me.ZipTextBox.TabIndex = 29
        Me.ZipTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CountryTextBox
        '
        Me.CountryTextBox.AcceptsReturn = True
        Me.CountryTextBox.BackColor = System.Drawing.Color.White
        Me.CountryTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CountryTextBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountryTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CountryTextBox.Location = New System.Drawing.Point(14, 147)
        Me.CountryTextBox.MaxLength = 0
        Me.CountryTextBox.Name = StringTable.GetString(-1928186700)
        Me.CountryTextBox.ReadOnly = True
        Me.CountryTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CountryTextBox.Size = New System.Drawing.Size(164, 23)
        Me.CountryTextBox.TabIndex = 23
        Me.CountryTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RegionTextBox
        '
        Me.RegionTextBox.AcceptsReturn = True
        Me.RegionTextBox.BackColor = System.Drawing.Color.White
        Me.RegionTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RegionTextBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RegionTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RegionTextBox.Location = New System.Drawing.Point(14, 187)
        Me.RegionTextBox.MaxLength = 0
        Me.RegionTextBox.Name = StringTable.GetString(-1928186695)
        Me.RegionTextBox.ReadOnly = True
        Me.RegionTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RegionTextBox.Size = New System.Drawing.Size(164, 23)
        Me.RegionTextBox.TabIndex = 22
        Me.RegionTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NameLabel
        '
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.NameLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel.ForeColor = System.Drawing.Color.White
        Me.NameLabel.Location = New System.Drawing.Point(40, 172)
        Me.NameLabel.Name = StringTable.GetString(-1928130950)
        Me.NameLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NameLabel.Size = New System.Drawing.Size(113, 17)
        Me.NameLabel.TabIndex = 28
        Me.NameLabel.Text = StringTable.GetString(-1928186808)
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CodeLabel
        '
        Me.CodeLabel.BackColor = System.Drawing.Color.Transparent
        Me.CodeLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CodeLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodeLabel.ForeColor = System.Drawing.Color.White
        Me.CodeLabel.Location = New System.Drawing.Point(40, 134)
        Me.CodeLabel.Name = StringTable.GetString(-1927964172)
        Me.CodeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CodeLabel.Size = New System.Drawing.Size(113, 17)
        Me.CodeLabel.TabIndex = 27
        Me.CodeLabel.Text = StringTable.GetString(-1928186790)
        Me.CodeLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'EmailLabel
        '
        Me.EmailLabel.BackColor = System.Drawing.Color.Transparent
        Me.EmailLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.EmailLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EmailLabel.ForeColor = System.Drawing.Color.White
        Me.EmailLabel.Location = New System.Drawing.Point(40, 54)
        Me.EmailLabel.Name = StringTable.GetString(-1927846450)
        Me.EmailLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EmailLabel.Size = New System.Drawing.Size(113, 17)
        Me.EmailLabel.TabIndex = 26
        Me.EmailLabel.Text = StringTable.GetString(-1928186776)
        Me.EmailLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PhoneLabel
        '
        Me.PhoneLabel.BackColor = System.Drawing.Color.Transparent
        Me.PhoneLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.PhoneLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhoneLabel.ForeColor = System.Drawing.Color.White
        Me.PhoneLabel.Location = New System.Drawing.Point(40, 93)
        Me.PhoneLabel.Name = StringTable.GetString(-1927846479)
        Me.PhoneLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PhoneLabel.Size = New System.Drawing.Size(113, 17)
        Me.PhoneLabel.TabIndex = 25
        Me.PhoneLabel.Text = StringTable.GetString(-1928186753)
        Me.PhoneLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'AddressLabel
        '
        Me.AddressLabel.BackColor = System.Drawing.Color.Transparent
        Me.AddressLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.AddressLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddressLabel.ForeColor = System.Drawing.Color.White
        Me.AddressLabel.Location = New System.Drawing.Point(40, 14)
        Me.AddressLabel.Name = StringTable.GetString(-1928130964)
        Me.AddressLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AddressLabel.Size = New System.Drawing.Size(113, 17)
        Me.AddressLabel.TabIndex = 24
        Me.AddressLabel.Text = StringTable.GetString(-1928186869)
        Me.AddressLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MiddlePanel
        '
        Me.MiddlePanel.Controls.Add(Me.ApplyButton)
        Me.MiddlePanel.Controls.Add(Me.GroupBox_thesaurus)
        Me.MiddlePanel.Controls.Add(Me.GroupBox_selection_scope)
        Me.MiddlePanel.Location = New System.Drawing.Point(633, 28)
        Me.MiddlePanel.Name = StringTable.GetString(-1928186836)
        Me.MiddlePanel.Size = New System.Drawing.Size(224, 534)
        Me.MiddlePanel.TabIndex = 77
        '
        'secondFrame
        '
        Me.secondFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.secondFrame.Controls.Add(Me.segmentsLabel)
        Me.secondFrame.Controls.Add(Me.totalUsBox)
        Me.secondFrame.Controls.Add(Me.QueryWithin)
        Me.secondFrame.Controls.Add(Me.totalUcBox)
        Me.secondFrame.Controls.Add(Me.lemmasCaptionLabel)
        Me.secondFrame.Controls.Add(Me.occurrencesLabel)
        Me.secondFrame.Controls.Add(Me.totalLemmasCountBox)
        Me.secondFrame.Controls.Add(Me.totalOccurrencesCountBox)
        Me.secondFrame.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.secondFrame.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.secondFrame.ForeColor = System.Drawing.Color.White
        Me.secondFrame.Location = New System.Drawing.Point(17, 526)
        Me.secondFrame.Name = StringTable.GetString(-1928091484)
        Me.secondFrame.Padding = New System.Windows.Forms.Padding(0)
        Me.secondFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.secondFrame.Size = New System.Drawing.Size(193, 115)
        Me.secondFrame.TabIndex = 103
        Me.secondFrame.TabStop = False
        Me.secondFrame.Text = StringTable.GetString(-1928186831)
        '
        'segmentsLabel
        '
        Me.segmentsLabel.BackColor = System.Drawing.Color.Transparent
        Me.segmentsLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentsLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.segmentsLabel.ForeColor = System.Drawing.Color.White
        Me.segmentsLabel.Location = New System.Drawing.Point(14, 60)
        Me.segmentsLabel.Name = StringTable.GetString(-1928186431)
        Me.segmentsLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentsLabel.Size = New System.Drawing.Size(146, 13)
        Me.segmentsLabel.TabIndex = 65
        Me.segmentsLabel.Text = StringTable.GetString(-1928091479)
        '
        'totalUsBox
        '
        Me.totalUsBox.AcceptsReturn = True
        Me.totalUsBox.BackColor = System.Drawing.Color.White
        Me.totalUsBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.totalUsBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.totalUsBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.totalUsBox.Location = New System.Drawing.Point(14, 75)
        Me.totalUsBox.MaxLength = 0
        Me.totalUsBox.Name = StringTable.GetString(-1928186403)
        Me.totalUsBox.ReadOnly = True
        Me.totalUsBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.totalUsBox.Size = New System.Drawing.Size(166, 23)
        Me.totalUsBox.TabIndex = 64
        Me.totalUsBox.Text = StringTable.GetString(-1927862557)
        Me.totalUsBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'QueryWithin
        '
        Me.QueryWithin.BackColor = System.Drawing.Color.Transparent
        Me.QueryWithin.Cursor = System.Windows.Forms.Cursors.Default
        Me.QueryWithin.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QueryWithin.ForeColor = System.Drawing.Color.White
        Me.QueryWithin.Location = New System.Drawing.Point(14, 15)
        Me.QueryWithin.Name = StringTable.GetString(-1928186399)
        Me.QueryWithin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.QueryWithin.Size = New System.Drawing.Size(146, 13)
        Me.QueryWithin.TabIndex = 63
        Me.QueryWithin.Text = StringTable.GetString(-1928186382)
        '
        'totalUcBox
        '
        Me.totalUcBox.AcceptsReturn = True
        Me.totalUcBox.BackColor = System.Drawing.Color.White
        Me.totalUcBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.totalUcBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.totalUcBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.totalUcBox.Location = New System.Drawing.Point(14, 30)
        Me.totalUcBox.MaxLength = 0
        Me.totalUcBox.Name = StringTable.GetString(-1928186488)
        Me.totalUcBox.ReadOnly = True
        Me.totalUcBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.totalUcBox.Size = New System.Drawing.Size(166, 23)
        Me.totalUcBox.TabIndex = 62
        Me.totalUcBox.Text = StringTable.GetString(-1927862557)
        Me.totalUcBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lemmasCaptionLabel
        '
        Me.lemmasCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.lemmasCaptionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lemmasCaptionLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lemmasCaptionLabel.ForeColor = System.Drawing.Color.White
        Me.lemmasCaptionLabel.Location = New System.Drawing.Point(17, 188)
        Me.lemmasCaptionLabel.Name = StringTable.GetString(-1928186468)
        Me.lemmasCaptionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lemmasCaptionLabel.Size = New System.Drawing.Size(113, 15)
        Me.lemmasCaptionLabel.TabIndex = 59
        Me.lemmasCaptionLabel.Text = StringTable.GetString(-1927965118)
        Me.lemmasCaptionLabel.Visible = False
        '
        'occurrencesLabel
        '
        Me.occurrencesLabel.BackColor = System.Drawing.Color.Transparent
        Me.occurrencesLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.occurrencesLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.occurrencesLabel.ForeColor = System.Drawing.Color.White
        Me.occurrencesLabel.Location = New System.Drawing.Point(11, 123)
        Me.occurrencesLabel.Name = StringTable.GetString(-1928186451)
        Me.occurrencesLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.occurrencesLabel.Size = New System.Drawing.Size(121, 15)
        Me.occurrencesLabel.TabIndex = 57
        Me.occurrencesLabel.Text = StringTable.GetString(-1928186437)
        Me.occurrencesLabel.Visible = False
        '
        'totalLemmasCountBox
        '
        Me.totalLemmasCountBox.AcceptsReturn = True
        Me.totalLemmasCountBox.BackColor = System.Drawing.Color.White
        Me.totalLemmasCountBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.totalLemmasCountBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.totalLemmasCountBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.totalLemmasCountBox.Location = New System.Drawing.Point(17, 162)
        Me.totalLemmasCountBox.MaxLength = 0
        Me.totalLemmasCountBox.Name = StringTable.GetString(-1928186532)
        Me.totalLemmasCountBox.ReadOnly = True
        Me.totalLemmasCountBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.totalLemmasCountBox.Size = New System.Drawing.Size(80, 23)
        Me.totalLemmasCountBox.TabIndex = 29
        Me.totalLemmasCountBox.Text = StringTable.GetString(-1927862557)
        Me.totalLemmasCountBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.totalLemmasCountBox.Visible = False
        '
        'totalOccurrencesCountBox
        '
        Me.totalOccurrencesCountBox.AcceptsReturn = True
        Me.totalOccurrencesCountBox.BackColor = System.Drawing.Color.White
        Me.totalOccurrencesCountBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.totalOccurrencesCountBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.totalOccurrencesCountBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.totalOccurrencesCountBox.Location = New System.Drawing.Point(17, 141)
        Me.totalOccurrencesCountBox.MaxLength = 0
        Me.totalOccurrencesCountBox.Name = StringTable.GetString(-1928186526)
        Me.totalOccurrencesCountBox.ReadOnly = True
        Me.totalOccurrencesCountBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.totalOccurrencesCountBox.Size = New System.Drawing.Size(80, 23)
        Me.totalOccurrencesCountBox.TabIndex = 27
        Me.totalOccurrencesCountBox.Text = StringTable.GetString(-1927862557)
        Me.totalOccurrencesCountBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.totalOccurrencesCountBox.Visible = False
        '
        'exportCorpusButton
        '
        Me.exportCorpusButton.BackColor = System.Drawing.SystemColors.Control
        Me.exportCorpusButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.exportCorpusButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.exportCorpusButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.exportCorpusButton.Location = New System.Drawing.Point(17, 643)
        Me.exportCorpusButton.Name = StringTable.GetString(-1928186512)
        Me.exportCorpusButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.exportCorpusButton.Size = New System.Drawing.Size(193, 24)
        Me.exportCorpusButton.TabIndex = 104
        Me.exportCorpusButton.Text = StringTable.GetString(-1928186624)
        Me.exportCorpusButton.UseVisualStyleBackColor = False
        '
        'ToolStrip
        '
        Me.ToolStrip.BackColor = System.Drawing.Color.White
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Retrieve_btn, Me.Exportimport_btn, Me.ManageTextFiles_btn, Me.toolStripSearchBox})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = StringTable.GetString(-1927851744)
        Me.ToolStrip.Size = New System.Drawing.Size(1158, 63)
        Me.ToolStrip.TabIndex = 122
        Me.ToolStrip.Text = StringTable.GetString(-1927851744)
        '
        'Retrieve_btn
        '
        Me.Retrieve_btn.AutoSize = False
        Me.Retrieve_btn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Retrieve_btn.Image = CType(resources.GetObject(StringTable.GetString(-1927851727)), System.Drawing.Image)
        Me.Retrieve_btn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Retrieve_btn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Retrieve_btn.Name = StringTable.GetString(-1927850282)
        Me.Retrieve_btn.Size = New System.Drawing.Size(60, 60)
        Me.Retrieve_btn.Text = StringTable.GetString(-1927850259)
        '
        'Exportimport_btn
        '
        Me.Exportimport_btn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Exportimport_btn.Image = CType(My.Resources.Close2_22, System.Drawing.Image)
        Me.Exportimport_btn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Exportimport_btn.Name = StringTable.GetString(-1927850255)
        Me.Exportimport_btn.Size = New System.Drawing.Size(23, 60)
        Me.Exportimport_btn.Text = StringTable.GetString(-1927850360)
        '
        'ManageTextFiles_btn
        '
        Me.ManageTextFiles_btn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.kif_import_btn, Me.SNA_import_btn})
        Me.ManageTextFiles_btn.Name = StringTable.GetString(-1927850330)
        Me.ManageTextFiles_btn.Size = New System.Drawing.Size(16, 60)
        Me.ManageTextFiles_btn.Visible = False
        '
        'kif_import_btn
        '
        Me.kif_import_btn.Name = StringTable.GetString(-1927850312)
        Me.kif_import_btn.Size = New System.Drawing.Size(113, 22)
        Me.kif_import_btn.Text = StringTable.GetString(-1927850402)
        '
        'SNA_import_btn
        '
        Me.SNA_import_btn.Name = StringTable.GetString(-1927850397)
        Me.SNA_import_btn.Size = New System.Drawing.Size(113, 22)
        Me.SNA_import_btn.Text = StringTable.GetString(-1927850494)
        '
        'toolStripSearchBox
        '
        Me.toolStripSearchBox.BackColor = System.Drawing.Color.White
        Me.toolStripSearchBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.toolStripSearchBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolStripSearchBox.Name = StringTable.GetString(-1927850480)
        Me.toolStripSearchBox.ReadOnly = True
        Me.toolStripSearchBox.Size = New System.Drawing.Size(1200, 14)
        Me.toolStripSearchBox.Text = StringTable.GetString(-1927850456)
        '
        'commandPanel
        '
        Me.commandPanel.AutoScroll = True
        Me.commandPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.titleLabel, Me.projectNameLabel, Me.descriptionLabel, Me.instructionLabel, Me.sourceLabel, Me.sourceButton, Me.targetLabel, Me.importFilesButton, Me.importFolderButton, Me.importTextButton, Me.importTableButton, Me.loadButton, Me.analysisButton, Me.previewButton, Me.summaryLabel, Me.summaryButton, Me.clearButton, Me.settingsButton, Me.printButton})
        Me.commandPanel.Location = New System.Drawing.Point(225, 566)
        Me.commandPanel.Size = New System.Drawing.Size(650, 170)
        '
        'titleLabel
        '
        Me.titleLabel.AutoSize = True
        Me.titleLabel.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        '
        'projectNameLabel
        '
        Me.projectNameLabel.AutoSize = True
        Me.projectNameLabel.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        '
        'descriptionLabel
        '
        Me.descriptionLabel.AutoSize = True
        Me.descriptionLabel.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        '
        'instructionLabel
        '
        Me.instructionLabel.AutoSize = True
        Me.instructionLabel.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        '
        'sourceLabel
        '
        Me.sourceLabel.AutoSize = True
        Me.sourceLabel.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        '
        'sourceButton
        '
        Me.sourceButton.Size = New System.Drawing.Size(150, 23)
        Me.sourceButton.UseVisualStyleBackColor = True
        '
        'targetLabel
        '
        Me.targetLabel.AutoSize = True
        Me.targetLabel.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        '
        'importFilesButton
        '
        Me.importFilesButton.Size = New System.Drawing.Size(150, 23)
        Me.importFilesButton.UseVisualStyleBackColor = True
        '
        'importFolderButton
        '
        Me.importFolderButton.Size = New System.Drawing.Size(150, 23)
        Me.importFolderButton.UseVisualStyleBackColor = True
        '
        'importTextButton
        '
        Me.importTextButton.Size = New System.Drawing.Size(150, 23)
        Me.importTextButton.UseVisualStyleBackColor = True
        '
        'importTableButton
        '
        Me.importTableButton.Size = New System.Drawing.Size(150, 23)
        Me.importTableButton.UseVisualStyleBackColor = True
        '
        'loadButton
        '
        Me.loadButton.Size = New System.Drawing.Size(150, 23)
        Me.loadButton.UseVisualStyleBackColor = True
        '
        'analysisButton
        '
        Me.analysisButton.Size = New System.Drawing.Size(150, 23)
        Me.analysisButton.UseVisualStyleBackColor = True
        '
        'previewButton
        '
        Me.previewButton.Size = New System.Drawing.Size(150, 23)
        Me.previewButton.UseVisualStyleBackColor = True
        '
        'summaryLabel
        '
        Me.summaryLabel.AutoSize = True
        Me.summaryLabel.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        '
        'summaryButton
        '
        Me.summaryButton.Size = New System.Drawing.Size(150, 23)
        Me.summaryButton.UseVisualStyleBackColor = True
        '
        'clearButton
        '
        Me.clearButton.Size = New System.Drawing.Size(150, 23)
        Me.clearButton.UseVisualStyleBackColor = True
        '
        'settingsButton
        '
        Me.settingsButton.Size = New System.Drawing.Size(150, 23)
        Me.settingsButton.UseVisualStyleBackColor = True
        '
        'printButton
        '
        Me.printButton.Size = New System.Drawing.Size(150, 23)
        Me.printButton.UseVisualStyleBackColor = True
        '
        'MainForm5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1158, 741)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.exportCorpusButton)
        Me.Controls.Add(Me.secondFrame)
        Me.Controls.Add(Me.MiddlePanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.primaryTab)
        Me.Controls.Add(Me.Output_label)
        Me.Controls.Add(Me.modeCombo)
        Me.Controls.Add(Me.TreeViewImage)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.OutputButton)
        Me.Controls.Add(Me.ThesSearch_TextB)
        Me.Controls.Add(Me.commandPanel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject(StringTable.GetString(-1927845240)), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = StringTable.GetString(-1928186599)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable.GetString(-1928186572)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.toolsMenu.ResumeLayout(False)
        Me.mainMenu.ResumeLayout(False)
        Me.GroupBox_selection_scope.ResumeLayout(False)
        Me.GroupBox_selection_scope.PerformLayout()
        Me.RowMenu.ResumeLayout(False)
        Me.Search_terms_fixed.ResumeLayout(False)
        Me.GroupBox_thesaurus.ResumeLayout(False)
        CType(Me.cancelGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.viewMenu.ResumeLayout(False)
        Me.Library_GroupBox.ResumeLayout(False)
        Me.Library_GroupBox.PerformLayout()
        CType(Me.Library_NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeViewImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.primaryTab.ResumeLayout(False)
        Me.overviewTab.ResumeLayout(False)
        CType(Me.itemsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.secondaryTab.ResumeLayout(False)
        CType(Me.MainGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.reportTab.ResumeLayout(False)
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomPanel.PerformLayout()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.DetailsGroup.ResumeLayout(False)
        Me.DetailsGroup.PerformLayout()
        Me.ContactGroup.ResumeLayout(False)
        Me.ContactGroup.PerformLayout()
        Me.PhoneGroup.ResumeLayout(False)
        Me.PhoneGroup.PerformLayout()
        Me.AddressGroup.ResumeLayout(False)
        Me.AddressGroup.PerformLayout()
        Me.MiddlePanel.ResumeLayout(False)
        Me.secondFrame.ResumeLayout(False)
        Me.secondFrame.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.commandPanel.ResumeLayout(False)
        Me.commandPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents toolsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents R_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents L_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents T_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents notesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents modeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ChoiceCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ThesSearch_TextB As System.Windows.Forms.TextBox
    Friend WithEvents mainMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GridMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox_selection_scope As System.Windows.Forms.GroupBox
    Friend WithEvents infoButton As System.Windows.Forms.Button
    Friend WithEvents Alluppercase_rb As System.Windows.Forms.RadioButton
    Friend WithEvents Case_sensitive_rb As System.Windows.Forms.RadioButton
    Friend WithEvents selectionLabel As System.Windows.Forms.Label
    Friend WithEvents infoLabel As System.Windows.Forms.Label
    Friend WithEvents ThesLib_lstbx As System.Windows.Forms.ListBox
    Friend WithEvents RowMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindInTxt_btn As System.Windows.Forms.Button
    Friend WithEvents listLabel As System.Windows.Forms.Label
    Friend WithEvents Search_terms_fixed As System.Windows.Forms.GroupBox
    Friend WithEvents AllTerms_btn As System.Windows.Forms.Button
    Friend WithEvents tableList As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox_thesaurus As System.Windows.Forms.GroupBox
    Friend WithEvents IdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents viewMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ThesaurusMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThesaurusMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Library_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents DifferentFonts_btn As System.Windows.Forms.Button
    Friend WithEvents FirstModeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SecondModeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ModeLabel As System.Windows.Forms.Label
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents LibraryButton1 As System.Windows.Forms.Button
    Friend WithEvents LibraryButton2 As System.Windows.Forms.Button
    Friend WithEvents LibraryButton3 As System.Windows.Forms.Button
    Friend WithEvents Library_NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Library_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents IconButton1 As System.Windows.Forms.Button
    Friend WithEvents ValueTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ValueTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents IconButton2 As System.Windows.Forms.Button
    Friend WithEvents ValueTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents IconButton3 As System.Windows.Forms.Button
    Friend WithEvents IconButton4 As System.Windows.Forms.Button
    Friend WithEvents Library_label As System.Windows.Forms.Label
    Friend WithEvents OpenFile_dialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TreeViewImage As System.Windows.Forms.PictureBox
    Friend WithEvents Output_label As System.Windows.Forms.Label
    Friend WithEvents primaryTab As System.Windows.Forms.TabControl
    Friend WithEvents overviewTab As System.Windows.Forms.TabPage
    Friend WithEvents itemsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents secondaryTab As System.Windows.Forms.TabPage
    Friend WithEvents MainGrid As System.Windows.Forms.DataGridView
    Friend WithEvents reportTab As System.Windows.Forms.TabPage
    Friend WithEvents ResultsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ImageIcons As System.Windows.Forms.ImageList
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents YesRadio As System.Windows.Forms.RadioButton
    Friend WithEvents NoRadio As System.Windows.Forms.RadioButton
    Friend WithEvents OptionsActionButton As System.Windows.Forms.Button
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContactGroup As System.Windows.Forms.GroupBox
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PhoneGroup As System.Windows.Forms.GroupBox
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddressGroup As System.Windows.Forms.GroupBox
    Friend WithEvents StreetTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ZipTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CountryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RegionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents PhoneLabel As System.Windows.Forms.Label
    Friend WithEvents AddressLabel As System.Windows.Forms.Label
    Friend WithEvents MiddlePanel As System.Windows.Forms.Panel
    Friend WithEvents Retrieve_btn As System.Windows.Forms.ToolStripButton
    Friend WithEvents Exportimport_btn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ManageTextFiles_btn As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents kif_import_btn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SNA_import_btn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents commandPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents titleLabel As System.Windows.Forms.Label
    Friend WithEvents projectNameLabel As System.Windows.Forms.Label
    Friend WithEvents descriptionLabel As System.Windows.Forms.Label
    Friend WithEvents instructionLabel As System.Windows.Forms.Label
    Friend WithEvents sourceLabel As System.Windows.Forms.Label
    Friend WithEvents sourceButton As System.Windows.Forms.Button
    Friend WithEvents targetLabel As System.Windows.Forms.Label
    Friend WithEvents importFilesButton As System.Windows.Forms.Button
    Friend WithEvents importFolderButton As System.Windows.Forms.Button
    Friend WithEvents importTextButton As System.Windows.Forms.Button
    Friend WithEvents importTableButton As System.Windows.Forms.Button
    Friend WithEvents loadButton As System.Windows.Forms.Button
    Friend WithEvents analysisButton As System.Windows.Forms.Button
    Friend WithEvents previewButton As System.Windows.Forms.Button
    Friend WithEvents summaryLabel As System.Windows.Forms.Label
    Friend WithEvents summaryButton As System.Windows.Forms.Button
    Friend WithEvents clearButton As System.Windows.Forms.Button
    Friend WithEvents settingsButton As System.Windows.Forms.Button
    Friend WithEvents printButton As System.Windows.Forms.Button

End Class
