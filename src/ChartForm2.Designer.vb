Partial Friend NotInheritable Class ChartForm2
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChartForm2))
        Me.OutputTextBox = New System.Windows.Forms.TextBox()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.RunButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.SizeButton = New System.Windows.Forms.Button()
        Me.LoadButton = New System.Windows.Forms.Button()
        Me.FactorComboBox = New System.Windows.Forms.ComboBox()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.ItemMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Chart = New Gigasoft.ProEssentials.Pego()
        Me.Chart3D = New Gigasoft.ProEssentials.Pe3do()
        Me.SecondaryChart = New Gigasoft.ProEssentials.Pesgo()
        Me.IconList = New System.Windows.Forms.ImageList(Me._components)
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.PrintSetup = New System.Windows.Forms.PrintDialog()
        Me.ColorPicker = New System.Windows.Forms.ColorDialog()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ChartTypeCombo = New System.Windows.Forms.ComboBox()
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FontPicker = New System.Windows.Forms.FontDialog()
        Me.LegendCombo = New System.Windows.Forms.ComboBox()
        Me.DisplayGroup = New System.Windows.Forms.GroupBox()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.AxisCombo = New System.Windows.Forms.ComboBox()
        Me.AxisGroup = New System.Windows.Forms.GroupBox()
        Me.SeriesCombo = New System.Windows.Forms.ComboBox()
        Me.SeriesGroup = New System.Windows.Forms.GroupBox()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.NotesBox = New System.Windows.Forms.RichTextBox()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.VTestFrame = New System.Windows.Forms.GroupBox()
        Me.BothButton = New System.Windows.Forms.Button()
        Me.LabVTestComboBox = New System.Windows.Forms.ComboBox()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.LogoPicture = New System.Windows.Forms.PictureBox()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.PreviewPicture = New System.Windows.Forms.PictureBox()
        Me.DataGroup = New System.Windows.Forms.GroupBox()
        Me.ShowAllButton = New System.Windows.Forms.Button()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.ThumbnailPicture = New System.Windows.Forms.PictureBox()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.PrintToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ActionButtonItem = New System.Windows.Forms.ToolStripButton()
        Me.ZoomSplitButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchTextBoxItem = New System.Windows.Forms.ToolStripTextBox()
        Me.ClusterSvdButton = New System.Windows.Forms.Button()
        Me.OutputButton = New System.Windows.Forms.Button()
        Me.OptionsButton = New System.Windows.Forms.Button()
        Me.Saventidea = New System.Windows.Forms.Button()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ItemMenu.SuspendLayout()
        Me.DisplayGroup.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.VTestFrame.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataGroup.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        CType(Me.ThumbnailPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TB_free
        '
        Me.OutputTextBox.AcceptsReturn = True
        Me.OutputTextBox.BackColor = System.Drawing.Color.White
        Me.OutputTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.OutputTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.OutputTextBox.Font = New System.Drawing.Font("Times New Roman", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OutputTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.OutputTextBox.Location = New System.Drawing.Point(3, 576)
        Me.OutputTextBox.MaxLength = 0
        Me.OutputTextBox.Name = "TB_free"
        Me.OutputTextBox.ReadOnly = True
        Me.OutputTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OutputTextBox.Size = New System.Drawing.Size(790, 11)
        Me.OutputTextBox.TabIndex = 76
        Me.OutputTextBox.Text = ""
        '
        'Button22
        '
        Me.RunButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RunButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.RunButton.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RunButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RunButton.Image = CType(resources.GetObject("Button22.Image"), System.Drawing.Image)
        Me.RunButton.Location = New System.Drawing.Point(134, 1)
        Me.RunButton.Name = "Button22"
        Me.RunButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunButton.Size = New System.Drawing.Size(37, 37)
        Me.RunButton.TabIndex = 71
        Me.RunButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintToolTip.SetToolTip(Me.RunButton, "Fine tune view area")
        Me.RunButton.UseVisualStyleBackColor = False
        '
        'Button23
        '
        Me.ResetButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ResetButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetButton.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetButton.Image = CType(resources.GetObject("Button23.Image"), System.Drawing.Image)
        Me.ResetButton.Location = New System.Drawing.Point(89, 1)
        Me.ResetButton.Name = "Button23"
        Me.ResetButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetButton.Size = New System.Drawing.Size(37, 37)
        Me.ResetButton.TabIndex = 72
        Me.ResetButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintToolTip.SetToolTip(Me.ResetButton, "Increases the size of the frame")
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'Button24
        '
        Me.SizeButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SizeButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SizeButton.Enabled = False
        Me.SizeButton.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SizeButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SizeButton.Image = CType(resources.GetObject("Button24.Image"), System.Drawing.Image)
        Me.SizeButton.Location = New System.Drawing.Point(44, 1)
        Me.SizeButton.Name = "Button24"
        Me.SizeButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeButton.Size = New System.Drawing.Size(37, 37)
        Me.SizeButton.TabIndex = 74
        Me.SizeButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintToolTip.SetToolTip(Me.SizeButton, "Increases the size of the frame")
        Me.SizeButton.UseVisualStyleBackColor = False
        '
        'Button25
        '
        Me.LoadButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LoadButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.LoadButton.Enabled = False
        Me.LoadButton.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LoadButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LoadButton.Image = CType(resources.GetObject("Button25.Image"), System.Drawing.Image)
        Me.LoadButton.Location = New System.Drawing.Point(1, 1)
        Me.LoadButton.Name = "Button25"
        Me.LoadButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LoadButton.Size = New System.Drawing.Size(37, 37)
        Me.LoadButton.TabIndex = 76
        Me.LoadButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintToolTip.SetToolTip(Me.LoadButton, "Increases the size of the frame")
        Me.LoadButton.UseVisualStyleBackColor = False
        '
        'CB_table_rows
        '
        Me.FactorComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.FactorComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.FactorComboBox.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FactorComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FactorComboBox.Location = New System.Drawing.Point(114, 22)
        Me.FactorComboBox.Name = "CB_table_rows"
        Me.FactorComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FactorComboBox.Size = New System.Drawing.Size(41, 21)
        Me.FactorComboBox.TabIndex = 70
        Me.HintToolTip.SetToolTip(Me.FactorComboBox, "number of rows to be visualised")
        Me.FactorComboBox.Visible = False
        '
        'DG_table
        '
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.AllowUserToResizeRows = False
        Me.DataGrid.BackgroundColor = System.Drawing.Color.White
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid.ContextMenuStrip = Me.ItemMenu
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid.MultiSelect = False
        Me.DataGrid.Name = "DG_table"
        Me.DataGrid.RowHeadersWidth = 25
        Me.DataGrid.Size = New System.Drawing.Size(614, 515)
        Me.DataGrid.TabIndex = 91
        Me.DataGrid.Visible = False
        '
        'CMS_table
        '
        Me.ItemMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.ViewMenuItem})
        Me.ItemMenu.Name = "CMS_table"
        Me.ItemMenu.Size = New System.Drawing.Size(136, 48)
        '
        'ToolStripMenuItem1
        '
        Me.FileMenuItem.Name = "ToolStripMenuItem1"
        Me.FileMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.FileMenuItem.Text = "copy"
        '
        'ToolStripMenuItem2
        '
        Me.ViewMenuItem.Name = "ToolStripMenuItem2"
        Me.ViewMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.ViewMenuItem.Text = "save as (*.xls)"
        '
        'ES_text
        '
        Me.Chart.Location = New System.Drawing.Point(6, 5)
        Me.Chart.Name = "ES_text"
        Me.Chart.Size = New System.Drawing.Size(597, 504)
        Me.Chart.TabIndex = 89
        Me.Chart.Text = "ES_text"
        '
        'Pe3DO1
        '
        Me.Chart3D.Location = New System.Drawing.Point(6, 5)
        Me.Chart3D.Name = "Pe3DO1"
        Me.Chart3D.Size = New System.Drawing.Size(597, 504)
        Me.Chart3D.TabIndex = 88
        Me.Chart3D.Text = "Pe3DO1"
        '
        'ES_svg
        '
        Me.SecondaryChart.Location = New System.Drawing.Point(6, 5)
        Me.SecondaryChart.Name = "ES_svg"
        Me.SecondaryChart.Size = New System.Drawing.Size(597, 504)
        Me.SecondaryChart.TabIndex = 87
        Me.SecondaryChart.Text = "ES_svg"
        '
        'ImageList1
        '
        Me.IconList.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.IconList.Images.SetKeyName(0, "")
        Me.IconList.Images.SetKeyName(1, "")
        '
        'Label11
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Location = New System.Drawing.Point(34, 11)
        Me.StatusLabel.Name = "Label11"
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(981, 17)
        Me.StatusLabel.TabIndex = 75
        Me.StatusLabel.Text = "Focus on word"
        Me.StatusLabel.Visible = False
        '
        'Timer1
        '
        Me.RefreshTimer.Interval = 250
        '
        'CMBfiltro
        '
        Me.ChartTypeCombo.BackColor = System.Drawing.SystemColors.Window
        Me.ChartTypeCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChartTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChartTypeCombo.Enabled = False
        Me.ChartTypeCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChartTypeCombo.Location = New System.Drawing.Point(12, 69)
        Me.ChartTypeCombo.Name = "CMBfiltro"
        Me.ChartTypeCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChartTypeCombo.Size = New System.Drawing.Size(145, 21)
        Me.ChartTypeCombo.TabIndex = 30
        '
        'T_word_count
        '
        Me.LegendCombo.BackColor = System.Drawing.SystemColors.Window
        Me.LegendCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LegendCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LegendCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LegendCombo.Location = New System.Drawing.Point(12, 93)
        Me.LegendCombo.Name = "T_word_count"
        Me.LegendCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LegendCombo.Size = New System.Drawing.Size(145, 21)
        Me.LegendCombo.TabIndex = 18
        '
        'GroupBox26
        '
        Me.DisplayGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DisplayGroup.Controls.Add(Me.SaveButton)
        Me.DisplayGroup.Controls.Add(Me.ChartTypeCombo)
        Me.DisplayGroup.Controls.Add(Me.LegendCombo)
        Me.DisplayGroup.Controls.Add(Me.AxisCombo)
        Me.DisplayGroup.Controls.Add(Me.AxisGroup)
        Me.DisplayGroup.Controls.Add(Me.SeriesCombo)
        Me.DisplayGroup.Controls.Add(Me.SeriesGroup)
        Me.DisplayGroup.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplayGroup.ForeColor = System.Drawing.Color.White
        Me.DisplayGroup.Location = New System.Drawing.Point(5, 196)
        Me.DisplayGroup.Name = "GroupBox26"
        Me.DisplayGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.DisplayGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DisplayGroup.Size = New System.Drawing.Size(167, 159)
        Me.DisplayGroup.TabIndex = 68
        Me.DisplayGroup.TabStop = False
        Me.DisplayGroup.Text = "Words and Lemma"
        '
        'Button21
        '
        Me.SaveButton.BackColor = System.Drawing.SystemColors.Control
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton.Location = New System.Drawing.Point(11, 120)
        Me.SaveButton.Name = "Button21"
        Me.SaveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton.Size = New System.Drawing.Size(145, 24)
        Me.SaveButton.TabIndex = 44
        Me.SaveButton.Text = "For single words"
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'CB_variable_color_selection_3
        '
        Me.AxisCombo.BackColor = System.Drawing.SystemColors.Window
        Me.AxisCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.AxisCombo.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AxisCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AxisCombo.Location = New System.Drawing.Point(22, 35)
        Me.AxisCombo.Name = "CB_variable_color_selection_3"
        Me.AxisCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AxisCombo.Size = New System.Drawing.Size(41, 21)
        Me.AxisCombo.TabIndex = 40
        '
        'GroupBox27
        '
        Me.AxisGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AxisGroup.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AxisGroup.ForeColor = System.Drawing.Color.White
        Me.AxisGroup.Location = New System.Drawing.Point(14, 20)
        Me.AxisGroup.Name = "GroupBox27"
        Me.AxisGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.AxisGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AxisGroup.Size = New System.Drawing.Size(57, 45)
        Me.AxisGroup.TabIndex = 41
        Me.AxisGroup.TabStop = False
        Me.AxisGroup.Text = "Color"
        '
        'CB_word_bkg_search
        '
        Me.SeriesCombo.BackColor = System.Drawing.SystemColors.Window
        Me.SeriesCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.SeriesCombo.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeriesCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SeriesCombo.Location = New System.Drawing.Point(106, 35)
        Me.SeriesCombo.Name = "CB_word_bkg_search"
        Me.SeriesCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SeriesCombo.Size = New System.Drawing.Size(41, 21)
        Me.SeriesCombo.TabIndex = 42
        '
        'GroupBox15
        '
        Me.SeriesGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SeriesGroup.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeriesGroup.ForeColor = System.Drawing.Color.White
        Me.SeriesGroup.Location = New System.Drawing.Point(99, 19)
        Me.SeriesGroup.Name = "GroupBox15"
        Me.SeriesGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.SeriesGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SeriesGroup.Size = New System.Drawing.Size(57, 45)
        Me.SeriesGroup.TabIndex = 43
        Me.SeriesGroup.TabStop = False
        Me.SeriesGroup.Text = "Limit"
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.DataGrid)
        Me.MainPanel.Controls.Add(Me.Chart)
        Me.MainPanel.Controls.Add(Me.Chart3D)
        Me.MainPanel.Controls.Add(Me.SecondaryChart)
        Me.MainPanel.Controls.Add(Me.NotesBox)
        Me.MainPanel.Location = New System.Drawing.Point(186, 27)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(614, 515)
        Me.MainPanel.TabIndex = 92
        '
        'TB_TOP_TEXT
        '
        Me.NotesBox.BackColor = System.Drawing.Color.White
        Me.NotesBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NotesBox.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesBox.Location = New System.Drawing.Point(8, 6)
        Me.NotesBox.Name = "TB_TOP_TEXT"
        Me.NotesBox.ReadOnly = True
        Me.NotesBox.Size = New System.Drawing.Size(599, 503)
        Me.NotesBox.TabIndex = 90
        Me.NotesBox.Text = ""
        Me.NotesBox.Visible = False
        '
        'Panel21
        '
        Me.ToolbarPanel.Controls.Add(Me.VTestFrame)
        Me.ToolbarPanel.Controls.Add(Me.ExportButton)
        Me.ToolbarPanel.Controls.Add(Me.LogoPicture)
        Me.ToolbarPanel.Controls.Add(Me.CaptionLabel)
        Me.ToolbarPanel.Controls.Add(Me.PreviewPicture)
        Me.ToolbarPanel.Controls.Add(Me.DisplayGroup)
        Me.ToolbarPanel.Controls.Add(Me.DataGroup)
        Me.ToolbarPanel.Controls.Add(Me.OutputButton)
        Me.ToolbarPanel.Controls.Add(Me.OptionsButton)
        Me.ToolbarPanel.Controls.Add(Me.Saventidea)
        Me.ToolbarPanel.Location = New System.Drawing.Point(1, 27)
        Me.ToolbarPanel.Name = "Panel21"
        Me.ToolbarPanel.Size = New System.Drawing.Size(178, 489)
        Me.ToolbarPanel.TabIndex = 94
        '
        'GroupBox28
        '
        Me.VTestFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.VTestFrame.Controls.Add(Me.FactorComboBox)
        Me.VTestFrame.Controls.Add(Me.BothButton)
        Me.VTestFrame.Controls.Add(Me.LabVTestComboBox)
        Me.VTestFrame.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VTestFrame.ForeColor = System.Drawing.Color.White
        Me.VTestFrame.Location = New System.Drawing.Point(5, 361)
        Me.VTestFrame.Name = "GroupBox28"
        Me.VTestFrame.Padding = New System.Windows.Forms.Padding(0)
        Me.VTestFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VTestFrame.Size = New System.Drawing.Size(167, 88)
        Me.VTestFrame.TabIndex = 101
        Me.VTestFrame.TabStop = False
        Me.VTestFrame.Text = "Memorize"
        '
        'Btn_mem_revision
        '
        Me.BothButton.BackColor = System.Drawing.SystemColors.Control
        Me.BothButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.BothButton.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BothButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BothButton.Location = New System.Drawing.Point(12, 52)
        Me.BothButton.Name = "Btn_mem_revision"
        Me.BothButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BothButton.Size = New System.Drawing.Size(145, 24)
        Me.BothButton.TabIndex = 24
        Me.BothButton.Text = "Revision table"
        Me.BothButton.UseVisualStyleBackColor = False
        '
        'Cb_memorize_sentences
        '
        Me.LabVTestComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.LabVTestComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabVTestComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LabVTestComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LabVTestComboBox.Location = New System.Drawing.Point(12, 22)
        Me.LabVTestComboBox.Name = "Cb_memorize_sentences"
        Me.LabVTestComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabVTestComboBox.Size = New System.Drawing.Size(90, 21)
        Me.LabVTestComboBox.TabIndex = 14
        '
        'BTNfiltro
        '
        Me.ExportButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportButton.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportButton.Location = New System.Drawing.Point(5, 459)
        Me.ExportButton.Name = "BTNfiltro"
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(168, 28)
        Me.ExportButton.TabIndex = 86
        Me.ExportButton.Text = "GO"
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'PB_word_searching
        '
        Me.LogoPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.LogoPicture.Image = CType(resources.GetObject("PB_word_searching.Image"), System.Drawing.Image)
        Me.LogoPicture.Location = New System.Drawing.Point(36, 85)
        Me.LogoPicture.Name = "PB_word_searching"
        Me.LogoPicture.Size = New System.Drawing.Size(101, 101)
        Me.LogoPicture.TabIndex = 72
        Me.LogoPicture.TabStop = False
        '
        'Label26
        '
        Me.CaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CaptionLabel.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel.ForeColor = System.Drawing.Color.White
        Me.CaptionLabel.Location = New System.Drawing.Point(31, 44)
        Me.CaptionLabel.Name = "Label26"
        Me.CaptionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CaptionLabel.Size = New System.Drawing.Size(124, 33)
        Me.CaptionLabel.TabIndex = 71
        Me.CaptionLabel.Text = "Searching for all the words beginning with the types"
        '
        'PictureBox7
        '
        Me.PreviewPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.PreviewPicture.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PreviewPicture.Location = New System.Drawing.Point(21, 5)
        Me.PreviewPicture.Name = "PictureBox7"
        Me.PreviewPicture.Size = New System.Drawing.Size(130, 36)
        Me.PreviewPicture.TabIndex = 73
        Me.PreviewPicture.TabStop = False
        '
        'GroupBox18
        '
        Me.DataGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataGroup.Controls.Add(Me.ShowAllButton)
        Me.DataGroup.Controls.Add(Me.RemoveButton)
        Me.DataGroup.Controls.Add(Me.ClearButton)
        Me.DataGroup.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGroup.ForeColor = System.Drawing.Color.White
        Me.DataGroup.Location = New System.Drawing.Point(6, 365)
        Me.DataGroup.Name = "GroupBox18"
        Me.DataGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.DataGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DataGroup.Size = New System.Drawing.Size(167, 119)
        Me.DataGroup.TabIndex = 100
        Me.DataGroup.TabStop = False
        Me.DataGroup.Text = "Memorize"
        Me.DataGroup.Visible = False
        '
        'Button41
        '
        Me.ShowAllButton.BackColor = System.Drawing.SystemColors.Control
        Me.ShowAllButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ShowAllButton.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ShowAllButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ShowAllButton.Location = New System.Drawing.Point(11, 52)
        Me.ShowAllButton.Name = "Button41"
        Me.ShowAllButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowAllButton.Size = New System.Drawing.Size(145, 24)
        Me.ShowAllButton.TabIndex = 89
        Me.ShowAllButton.Text = "Show all cases"
        Me.ShowAllButton.UseVisualStyleBackColor = False
        Me.ShowAllButton.Visible = False
        '
        'Btn_Multi_format
        '
        Me.RemoveButton.BackColor = System.Drawing.SystemColors.Control
        Me.RemoveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.RemoveButton.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold)
        Me.RemoveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RemoveButton.Location = New System.Drawing.Point(11, 82)
        Me.RemoveButton.Name = "Btn_Multi_format"
        Me.RemoveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RemoveButton.Size = New System.Drawing.Size(145, 24)
        Me.RemoveButton.TabIndex = 88
        Me.RemoveButton.Text = "Show all cases"
        Me.RemoveButton.UseVisualStyleBackColor = False
        Me.RemoveButton.Visible = False
        '
        'Button30
        '
        Me.ClearButton.BackColor = System.Drawing.SystemColors.Control
        Me.ClearButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ClearButton.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ClearButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ClearButton.Location = New System.Drawing.Point(11, 22)
        Me.ClearButton.Name = "Button30"
        Me.ClearButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ClearButton.Size = New System.Drawing.Size(145, 24)
        Me.ClearButton.TabIndex = 87
        Me.ClearButton.Text = "Word teasing"
        Me.ClearButton.UseVisualStyleBackColor = False
        Me.ClearButton.Visible = False
        '
        'Panel2
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BottomPanel.Controls.Add(Me.LoadButton)
        Me.BottomPanel.Controls.Add(Me.RunButton)
        Me.BottomPanel.Controls.Add(Me.ResetButton)
        Me.BottomPanel.Controls.Add(Me.SizeButton)
        Me.BottomPanel.Location = New System.Drawing.Point(3, 593)
        Me.BottomPanel.Name = "Panel2"
        Me.BottomPanel.Size = New System.Drawing.Size(177, 43)
        Me.BottomPanel.TabIndex = 95
        '
        'Label72
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.White
        Me.TitleLabel.Location = New System.Drawing.Point(399, 1)
        Me.TitleLabel.Name = "Label72"
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(401, 17)
        Me.TitleLabel.TabIndex = 96
        Me.TitleLabel.Text = "Select text to be annotated as function words / Not use"
        Me.TitleLabel.Visible = False
        '
        'Label1
        '
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HeaderLabel.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.ForeColor = System.Drawing.Color.White
        Me.HeaderLabel.Location = New System.Drawing.Point(34, 1)
        Me.HeaderLabel.Name = "Label1"
        Me.HeaderLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HeaderLabel.Size = New System.Drawing.Size(948, 17)
        Me.HeaderLabel.TabIndex = 97
        Me.HeaderLabel.Text = "Select text to be annotated as function words / Not use"
        '
        'Panel22
        '
        Me.ThumbnailPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.ThumbnailPicture.Image = CType(resources.GetObject("Panel22.Image"), System.Drawing.Image)
        Me.ThumbnailPicture.Location = New System.Drawing.Point(6, 4)
        Me.ThumbnailPicture.Name = "Panel22"
        Me.ThumbnailPicture.Size = New System.Drawing.Size(24, 24)
        Me.ThumbnailPicture.TabIndex = 98
        Me.ThumbnailPicture.TabStop = False
        '
        'ToolStrip1
        '
        Me.MainToolStrip.BackColor = System.Drawing.Color.White
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintToolButton, Me.ActionButtonItem, Me.ZoomSplitButton, Me.SearchTextBoxItem})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = "ToolStrip1"
        Me.MainToolStrip.Size = New System.Drawing.Size(1211, 63)
        Me.MainToolStrip.TabIndex = 122
        Me.MainToolStrip.Text = "ToolStrip1"
        '
        'Btn_restart
        '
        Me.PrintToolButton.AutoSize = False
        Me.PrintToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolButton.Image = CType(resources.GetObject("Btn_restart.Image"), System.Drawing.Image)
        Me.PrintToolButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PrintToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolButton.Name = "Btn_restart"
        Me.PrintToolButton.Size = New System.Drawing.Size(60, 60)
        Me.PrintToolButton.Text = "Analysis of the deleted texts"
        '
        'Btn_save
        '
        Me.ActionButtonItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ActionButtonItem.Image = My.Resources.lemma_arrows1
        Me.ActionButtonItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ActionButtonItem.Name = "Btn_save"
        Me.ActionButtonItem.Size = New System.Drawing.Size(23, 60)
        Me.ActionButtonItem.Text = "Clear"
        '
        'Btn_focus
        '
        Me.ZoomSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpMenuItem, Me.ExitMenuItem})
        Me.ZoomSplitButton.Name = "Btn_focus"
        Me.ZoomSplitButton.Size = New System.Drawing.Size(16, 60)
        Me.ZoomSplitButton.Visible = False
        '
        'ToolStripMenuItem
        '
        Me.HelpMenuItem.Name = "ToolStripMenuItem"
        Me.HelpMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.HelpMenuItem.Text = "copy"
        '
        'ToolStripMenuItem5
        '
        Me.ExitMenuItem.Name = "ToolStripMenuItem5"
        Me.ExitMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.ExitMenuItem.Text = "save as"
        '
        'Lab_notification
        '
        Me.SearchTextBoxItem.BackColor = System.Drawing.Color.White
        Me.SearchTextBoxItem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SearchTextBoxItem.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchTextBoxItem.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SearchTextBoxItem.Name = "Lab_notification"
        Me.SearchTextBoxItem.ReadOnly = True
        Me.SearchTextBoxItem.Size = New System.Drawing.Size(1200, 14)
        Me.SearchTextBoxItem.Text = "Insert the text to analyze in the field below"
        '
        'Button71
        '
        Me.ClusterSvdButton.BackColor = System.Drawing.SystemColors.Control
        Me.ClusterSvdButton.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ClusterSvdButton.Location = New System.Drawing.Point(5, 529)
        Me.ClusterSvdButton.Name = "Button71"
        Me.ClusterSvdButton.Size = New System.Drawing.Size(168, 28)
        Me.ClusterSvdButton.TabIndex = 123
        Me.ClusterSvdButton.Text = "Cluster Analyses GO"
        Me.ClusterSvdButton.UseVisualStyleBackColor = False
        Me.ClusterSvdButton.Visible = False
        '
        'OutputButton
        '
        Me.OutputButton.Location = New System.Drawing.Point(5, 491)
        Me.OutputButton.Name = "OutputButton"
        Me.OutputButton.Size = New System.Drawing.Size(168, 24)
        Me.OutputButton.TabIndex = 124
        Me.OutputButton.Visible = False
        '
        'OptionsButton
        '
        Me.OptionsButton.Location = New System.Drawing.Point(5, 491)
        Me.OptionsButton.Name = "OptionsButton"
        Me.OptionsButton.Size = New System.Drawing.Size(168, 24)
        Me.OptionsButton.TabIndex = 125
        Me.OptionsButton.Visible = False
        '
        'Saventidea
        '
        Me.Saventidea.Location = New System.Drawing.Point(5, 491)
        Me.Saventidea.Name = "Saventidea"
        Me.Saventidea.Size = New System.Drawing.Size(168, 24)
        Me.Saventidea.TabIndex = 126
        Me.Saventidea.Visible = False
        '
        'T
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1211, 734)
        Me.Controls.Add(Me.ClusterSvdButton)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.ThumbnailPicture)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.OutputTextBox)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.ToolbarPanel)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "T"
        Me.Text = "GALLEFEN Plus 2019"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ItemMenu.ResumeLayout(False)
        Me.DisplayGroup.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.ToolbarPanel.ResumeLayout(False)
        Me.VTestFrame.ResumeLayout(False)
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataGroup.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        CType(Me.ThumbnailPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private _components As System.ComponentModel.IContainer
    Friend WithEvents SizeButton As System.Windows.Forms.Button
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ItemMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Chart As Gigasoft.ProEssentials.Pego
    Friend WithEvents Chart3D As Gigasoft.ProEssentials.Pe3do
    Friend WithEvents SecondaryChart As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents ShowAllButton As System.Windows.Forms.Button
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents PrintToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ActionButtonItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZoomSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClusterSvdButton As System.Windows.Forms.Button
    ' Buttons the code names but the first commit's designer does not place; nothing shows them.
    Friend WithEvents OutputButton As System.Windows.Forms.Button
    Friend WithEvents OptionsButton As System.Windows.Forms.Button
    Friend WithEvents Saventidea As System.Windows.Forms.Button

End Class
