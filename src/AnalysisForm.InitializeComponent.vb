Partial Friend NotInheritable Class AnalysisForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnalysisForm))
        DataGridViewCellStyle13 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle14 = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MainGroup = New System.Windows.Forms.GroupBox()
        Me.ItemsListView = New System.Windows.Forms.ListView()
        Me.ThemeComboBox = New System.Windows.Forms.ComboBox()
        Me.PathTextBox = New System.Windows.Forms.TextBox()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.PrimaryButton = New System.Windows.Forms.Button()
        Me.SecondaryButton = New System.Windows.Forms.Button()
        Me.butt_all = New System.Windows.Forms.Button()
        Me.PaletteComboBox = New System.Windows.Forms.ComboBox()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.ItemContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChartControl = New Gigasoft.ProEssentials.Pego()
        Me.ChartControl3D = New Gigasoft.ProEssentials.Pe3do()
        Me.SecondChartControl = New Gigasoft.ProEssentials.Pesgo()
        Me.IconImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.PrintOptionsDialog = New System.Windows.Forms.PrintDialog()
        Me.ColorPickerDialog = New System.Windows.Forms.ColorDialog()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ChartTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.OpenDataDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveImageDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FontPickerDialog = New System.Windows.Forms.FontDialog()
        Me.NotesTextBox = New System.Windows.Forms.RichTextBox()
        Me.LegendComboBox = New System.Windows.Forms.ComboBox()
        Me.LegendGroup = New System.Windows.Forms.GroupBox()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.AxisComboBox = New System.Windows.Forms.ComboBox()
        Me.AxisGroup = New System.Windows.Forms.GroupBox()
        Me.SeriesComboBox = New System.Windows.Forms.ComboBox()
        Me.SeriesGroup = New System.Windows.Forms.GroupBox()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ShowValuesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportXlsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportCsvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClickRowsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HeatMapMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.CenterPanel = New System.Windows.Forms.Panel()
        Me.Analisi1Button = New System.Windows.Forms.Button()
        Me.GroupSpec = New System.Windows.Forms.GroupBox()
        Me.VtestButton = New System.Windows.Forms.Button()
        Me.ChiButton = New System.Windows.Forms.Button()
        Me.CorTreeButton = New System.Windows.Forms.Button()
        Me.ClusterButton = New System.Windows.Forms.Button()
        Me.ThemeGroup = New System.Windows.Forms.GroupBox()
        Me.MarkerComboBox = New System.Windows.Forms.ComboBox()
        Me.LineStyleComboBox = New System.Windows.Forms.ComboBox()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.RightPanel = New System.Windows.Forms.Panel()
        Me.PreviewPictureBox = New System.Windows.Forms.PictureBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.OverTreeButton = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SListView1 = New System.Windows.Forms.ListView()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.ExportDizioButton = New System.Windows.Forms.Button()
        Me.Frame4Box = New System.Windows.Forms.GroupBox()
        Me.SelCompareBox = New System.Windows.Forms.ComboBox()
        Me.Frame5Box = New System.Windows.Forms.GroupBox()
        Me.SelIndiciBox = New System.Windows.Forms.ComboBox()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.GridComboBox = New System.Windows.Forms.ComboBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.ReduceMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnlargeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.MainGroup.SuspendLayout()
        Me.ItemContextMenu.SuspendLayout()
        Me.LegendGroup.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu1.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.CenterPanel.SuspendLayout()
        Me.GroupSpec.SuspendLayout()
        Me.ThemeGroup.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BottomPanel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame4Box.SuspendLayout()
        Me.Frame5Box.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainGroup
        '
        Me.MainGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MainGroup.Controls.Add(Me.ItemsListView)
        Me.MainGroup.Controls.Add(Me.ThemeComboBox)
        Me.MainGroup.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.MainGroup.ForeColor = System.Drawing.Color.White
        Me.MainGroup.Location = New System.Drawing.Point(5, 0)
        Me.MainGroup.Name = StringTable.GetString(-1927991705)
        Me.MainGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.MainGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MainGroup.Size = New System.Drawing.Size(167, 191)
        Me.MainGroup.TabIndex = 69
        Me.MainGroup.TabStop = False
        Me.MainGroup.Text = StringTable.GetString(-1927991690)
        '
        'ItemsListView
        '
        Me.ItemsListView.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ItemsListView.BackColor = System.Drawing.SystemColors.Window
        Me.ItemsListView.CheckBoxes = True
        Me.ItemsListView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ItemsListView.FullRowSelect = True
        Me.ItemsListView.GridLines = True
        Me.ItemsListView.LabelEdit = True
        Me.ItemsListView.Location = New System.Drawing.Point(10, 45)
        Me.ItemsListView.Name = StringTable.GetString(-1927845111)
        Me.ItemsListView.Size = New System.Drawing.Size(148, 141)
        Me.ItemsListView.TabIndex = 54
        Me.ItemsListView.UseCompatibleStateImageBehavior = False
        Me.ItemsListView.View = System.Windows.Forms.View.Details
        '
        'ThemeComboBox
        '
        Me.ThemeComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.ThemeComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ThemeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ThemeComboBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ThemeComboBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ThemeComboBox.Location = New System.Drawing.Point(13, 19)
        Me.ThemeComboBox.Name = StringTable.GetString(-1927991795)
        Me.ThemeComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThemeComboBox.Size = New System.Drawing.Size(145, 21)
        Me.ThemeComboBox.Sorted = True
        Me.ThemeComboBox.TabIndex = 53
        '
        'PathTextBox
        '
        Me.PathTextBox.AcceptsReturn = True
        Me.PathTextBox.BackColor = System.Drawing.Color.White
        Me.PathTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PathTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PathTextBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PathTextBox.Location = New System.Drawing.Point(2, 636)
        Me.PathTextBox.MaxLength = 0
        Me.PathTextBox.Name = StringTable.GetString(-1927844848)
        Me.PathTextBox.ReadOnly = True
        Me.PathTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PathTextBox.Size = New System.Drawing.Size(790, 11)
        Me.PathTextBox.TabIndex = 76
        Me.PathTextBox.Text = StringTable.GetString(-1927844832)
        '
        'PrimaryButton
        '
        Me.PrimaryButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PrimaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrimaryButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrimaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrimaryButton.Image = CType(resources.GetObject(StringTable.GetString(-1927844811)), System.Drawing.Image)
        Me.PrimaryButton.Location = New System.Drawing.Point(134, 1)
        Me.PrimaryButton.Name = StringTable.GetString(-1927844403)
        Me.PrimaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrimaryButton.Size = New System.Drawing.Size(37, 37)
        Me.PrimaryButton.TabIndex = 71
        Me.PrimaryButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.PrimaryButton, StringTable.GetString(-1927844385))
        Me.PrimaryButton.UseVisualStyleBackColor = False
        '
        'SecondaryButton
        '
        Me.SecondaryButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SecondaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SecondaryButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SecondaryButton.Image = CType(resources.GetObject(StringTable.GetString(-1927845037)), System.Drawing.Image)
        Me.SecondaryButton.Location = New System.Drawing.Point(89, 1)
        Me.SecondaryButton.Name = StringTable.GetString(-1927845015)
        Me.SecondaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondaryButton.Size = New System.Drawing.Size(37, 37)
        Me.SecondaryButton.TabIndex = 72
        Me.SecondaryButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.SecondaryButton, StringTable.GetString(-1927844368))
        Me.SecondaryButton.UseVisualStyleBackColor = False
        '
        'butt_all
        '
        Me.butt_all.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.butt_all.Cursor = System.Windows.Forms.Cursors.Default
        Me.butt_all.Enabled = False
        Me.butt_all.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butt_all.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butt_all.Image = CType(resources.GetObject(StringTable.GetString(-1927844439)), System.Drawing.Image)
        Me.butt_all.Location = New System.Drawing.Point(44, 1)
        Me.butt_all.Name = StringTable.GetString(-1927844542)
        Me.butt_all.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.butt_all.Size = New System.Drawing.Size(37, 37)
        Me.butt_all.TabIndex = 74
        Me.butt_all.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.butt_all, StringTable.GetString(-1927844515))
        Me.butt_all.UseVisualStyleBackColor = False
        '
        'PaletteComboBox
        '
        Me.PaletteComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.PaletteComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.PaletteComboBox.Enabled = False
        Me.PaletteComboBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.PaletteComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PaletteComboBox.Location = New System.Drawing.Point(115, 15)
        Me.PaletteComboBox.Name = StringTable.GetString(-1927851325)
        Me.PaletteComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PaletteComboBox.Size = New System.Drawing.Size(41, 21)
        Me.PaletteComboBox.TabIndex = 26
        Me.HelpToolTip.SetToolTip(Me.PaletteComboBox, StringTable.GetString(-1927851298))
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ApplyButton.ContextMenuStrip = Me.ItemContextMenu
        Me.ApplyButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ApplyButton.Enabled = False
        Me.ApplyButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyButton.Image = CType(resources.GetObject(StringTable.GetString(-1927844485)), System.Drawing.Image)
        Me.ApplyButton.Location = New System.Drawing.Point(3, 0)
        Me.ApplyButton.Name = StringTable.GetString(-1927844590)
        Me.ApplyButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApplyButton.Size = New System.Drawing.Size(37, 37)
        Me.ApplyButton.TabIndex = 75
        Me.ApplyButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.ApplyButton, StringTable.GetString(-1927844573))
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'ItemContextMenu
        '
        Me.ItemContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportMenuItem, Me.ImportMenuItem})
        Me.ItemContextMenu.Name = StringTable.GetString(-1927851366)
        Me.ItemContextMenu.Size = New System.Drawing.Size(204, 48)
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = StringTable.GetString(-1927861244)
        Me.ExportMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ExportMenuItem.Text = StringTable.GetString(-1927991782)
        '
        'ImportMenuItem
        '
        Me.ImportMenuItem.Name = StringTable.GetString(-1927860795)
        Me.ImportMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ImportMenuItem.Text = StringTable.GetString(-1927991356)
        '
        'ChartControl
        '
        Me.ChartControl.Location = New System.Drawing.Point(6, 5)
        Me.ChartControl.Name = StringTable.GetString(-1927851491)
        Me.ChartControl.Size = New System.Drawing.Size(597, 504)
        Me.ChartControl.TabIndex = 89
        Me.ChartControl.Text = StringTable.GetString(-1927851491)
        '
        'ChartControl3D
        '
        Me.ChartControl3D.Location = New System.Drawing.Point(6, 5)
        Me.ChartControl3D.Name = StringTable.GetString(-1927851487)
        Me.ChartControl3D.Size = New System.Drawing.Size(597, 504)
        Me.ChartControl3D.TabIndex = 88
        Me.ChartControl3D.Text = StringTable.GetString(-1927851487)
        '
        'SecondChartControl
        '
        Me.SecondChartControl.Location = New System.Drawing.Point(6, 5)
        Me.SecondChartControl.Name = StringTable.GetString(-1927851466)
        Me.SecondChartControl.Size = New System.Drawing.Size(597, 504)
        Me.SecondChartControl.TabIndex = 87
        Me.SecondChartControl.Text = StringTable.GetString(-1927851466)
        '
        'IconImageList
        '
        Me.IconImageList.ImageStream = CType(resources.GetObject(StringTable.GetString(-1927851461)), System.Windows.Forms.ImageListStreamer)
        Me.IconImageList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.IconImageList.Images.SetKeyName(0, "")
        Me.IconImageList.Images.SetKeyName(1, "")
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 250
        '
        'ChartTypeComboBox
        '
        Me.ChartTypeComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.ChartTypeComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChartTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChartTypeComboBox.Enabled = False
        Me.ChartTypeComboBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ChartTypeComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChartTypeComboBox.Location = New System.Drawing.Point(12, 64)
        Me.ChartTypeComboBox.Name = StringTable.GetString(-1927851108)
        Me.ChartTypeComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChartTypeComboBox.Size = New System.Drawing.Size(145, 21)
        Me.ChartTypeComboBox.TabIndex = 30
        '
        'NotesTextBox
        '
        Me.NotesTextBox.BackColor = System.Drawing.Color.White
        Me.NotesTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NotesTextBox.Font = New System.Drawing.Font(StringTable.GetString(-1927851048), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesTextBox.Location = New System.Drawing.Point(7, 5)
        Me.NotesTextBox.Name = StringTable.GetString(-1927851808)
        Me.NotesTextBox.ReadOnly = True
        Me.NotesTextBox.Size = New System.Drawing.Size(599, 503)
        Me.NotesTextBox.TabIndex = 67
        Me.NotesTextBox.Text = ""
        '
        'LegendComboBox
        '
        Me.LegendComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.LegendComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.LegendComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LegendComboBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.LegendComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LegendComboBox.Location = New System.Drawing.Point(12, 89)
        Me.LegendComboBox.Name = StringTable.GetString(-1927851101)
        Me.LegendComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LegendComboBox.Size = New System.Drawing.Size(144, 21)
        Me.LegendComboBox.TabIndex = 18
        '
        'LegendGroup
        '
        Me.LegendGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LegendGroup.Controls.Add(Me.CloseButton)
        Me.LegendGroup.Controls.Add(Me.ChartTypeComboBox)
        Me.LegendGroup.Controls.Add(Me.LegendComboBox)
        Me.LegendGroup.Controls.Add(Me.AxisComboBox)
        Me.LegendGroup.Controls.Add(Me.AxisGroup)
        Me.LegendGroup.Controls.Add(Me.SeriesComboBox)
        Me.LegendGroup.Controls.Add(Me.SeriesGroup)
        Me.LegendGroup.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.LegendGroup.ForeColor = System.Drawing.Color.White
        Me.LegendGroup.Location = New System.Drawing.Point(4, 251)
        Me.LegendGroup.Name = StringTable.GetString(-1927851087)
        Me.LegendGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.LegendGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LegendGroup.Size = New System.Drawing.Size(167, 142)
        Me.LegendGroup.TabIndex = 68
        Me.LegendGroup.TabStop = False
        Me.LegendGroup.Text = StringTable.GetString(-1927991322)
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.SystemColors.Control
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Location = New System.Drawing.Point(11, 112)
        Me.CloseButton.Name = StringTable.GetString(-1927851182)
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(145, 23)
        Me.CloseButton.TabIndex = 44
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'AxisComboBox
        '
        Me.AxisComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.AxisComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.AxisComboBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AxisComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AxisComboBox.Location = New System.Drawing.Point(22, 31)
        Me.AxisComboBox.Name = StringTable.GetString(-1927851138)
        Me.AxisComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AxisComboBox.Size = New System.Drawing.Size(41, 21)
        Me.AxisComboBox.TabIndex = 40
        '
        'AxisGroup
        '
        Me.AxisGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AxisGroup.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AxisGroup.ForeColor = System.Drawing.Color.White
        Me.AxisGroup.Location = New System.Drawing.Point(14, 15)
        Me.AxisGroup.Name = StringTable.GetString(-1927851249)
        Me.AxisGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.AxisGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AxisGroup.Size = New System.Drawing.Size(57, 45)
        Me.AxisGroup.TabIndex = 41
        Me.AxisGroup.TabStop = False
        Me.AxisGroup.Text = StringTable.GetString(-1927851236)
        '
        'SeriesComboBox
        '
        Me.SeriesComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.SeriesComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.SeriesComboBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeriesComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SeriesComboBox.Location = New System.Drawing.Point(108, 30)
        Me.SeriesComboBox.Name = StringTable.GetString(-1927851231)
        Me.SeriesComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SeriesComboBox.Size = New System.Drawing.Size(41, 21)
        Me.SeriesComboBox.TabIndex = 42
        '
        'SeriesGroup
        '
        Me.SeriesGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SeriesGroup.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeriesGroup.ForeColor = System.Drawing.Color.White
        Me.SeriesGroup.Location = New System.Drawing.Point(99, 14)
        Me.SeriesGroup.Name = StringTable.GetString(-1927851204)
        Me.SeriesGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.SeriesGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SeriesGroup.Size = New System.Drawing.Size(57, 45)
        Me.SeriesGroup.TabIndex = 43
        Me.SeriesGroup.TabStop = False
        Me.SeriesGroup.Text = StringTable.GetString(-1927851839)
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.AllowUserToResizeRows = False
        Me.DataGrid.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle13.Font = New System.Drawing.Font(StringTable.GetString(-1927868403), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid.ContextMenuStrip = Me.ContextMenu1
        Me.DataGrid.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font(StringTable.GetString(-1927868403), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGrid.EnableHeadersVisualStyles = False
        Me.DataGrid.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid.MultiSelect = False
        Me.DataGrid.Name = StringTable.GetString(-1927851378)
        Me.DataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGrid.ShowCellToolTips = False
        Me.DataGrid.Size = New System.Drawing.Size(614, 515)
        Me.DataGrid.TabIndex = 91
        '
        'ContextMenu1
        '
        Me.ContextMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowValuesMenuItem, Me.ExportXlsMenuItem, Me.ExportCsvMenuItem, Me.ClickRowsMenuItem, Me.HeatMapMenuItem})
        Me.ContextMenu1.Name = StringTable.GetString(-1927991307)
        Me.ContextMenu1.Size = New System.Drawing.Size(278, 114)
        '
        'ShowValuesMenuItem
        '
        Me.ShowValuesMenuItem.Name = StringTable.GetString(-1927991424)
        Me.ShowValuesMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ShowValuesMenuItem.Text = StringTable.GetString(-1927991390)
        '
        'ExportXlsMenuItem
        '
        Me.ExportXlsMenuItem.Name = StringTable.GetString(-1927991364)
        Me.ExportXlsMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ExportXlsMenuItem.Text = StringTable.GetString(-1927991782)
        '
        'ExportCsvMenuItem
        '
        Me.ExportCsvMenuItem.Name = StringTable.GetString(-1927991454)
        Me.ExportCsvMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ExportCsvMenuItem.Text = StringTable.GetString(-1927991356)
        '
        'ClickRowsMenuItem
        '
        Me.ClickRowsMenuItem.Name = StringTable.GetString(-1927991536)
        Me.ClickRowsMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ClickRowsMenuItem.Text = StringTable.GetString(-1927992118)
        '
        'HeatMapMenuItem
        '
        Me.HeatMapMenuItem.Name = StringTable.GetString(-1927992071)
        Me.HeatMapMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.HeatMapMenuItem.Text = StringTable.GetString(-1927992168)
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.DataGrid)
        Me.LeftPanel.Controls.Add(Me.NotesTextBox)
        Me.LeftPanel.Controls.Add(Me.ChartControl)
        Me.LeftPanel.Controls.Add(Me.ChartControl3D)
        Me.LeftPanel.Controls.Add(Me.SecondChartControl)
        Me.LeftPanel.Location = New System.Drawing.Point(186, 27)
        Me.LeftPanel.Name = StringTable.GetString(-1927851818)
        Me.LeftPanel.Size = New System.Drawing.Size(614, 515)
        Me.LeftPanel.TabIndex = 92
        '
        'CenterPanel
        '
        Me.CenterPanel.Controls.Add(Me.Analisi1Button)
        Me.CenterPanel.Controls.Add(Me.GroupSpec)
        Me.CenterPanel.Controls.Add(Me.CorTreeButton)
        Me.CenterPanel.Controls.Add(Me.ClusterButton)
        Me.CenterPanel.Controls.Add(Me.ThemeGroup)
        Me.CenterPanel.Controls.Add(Me.MainGroup)
        Me.CenterPanel.Controls.Add(Me.LegendGroup)
        Me.CenterPanel.Controls.Add(Me.ResetButton)
        Me.CenterPanel.Location = New System.Drawing.Point(3, 27)
        Me.CenterPanel.Name = StringTable.GetString(-1927851789)
        Me.CenterPanel.Size = New System.Drawing.Size(178, 575)
        Me.CenterPanel.TabIndex = 94
        '
        'Analisi1Button
        '
        Me.Analisi1Button.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Analisi1Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.Analisi1Button.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Analisi1Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Analisi1Button.Image = CType(resources.GetObject(StringTable.GetString(-1927992145)), System.Drawing.Image)
        Me.Analisi1Button.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Analisi1Button.Location = New System.Drawing.Point(143, 218)
        Me.Analisi1Button.Name = StringTable.GetString(-1927992249)
        Me.Analisi1Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Analisi1Button.Size = New System.Drawing.Size(29, 29)
        Me.Analisi1Button.TabIndex = 100
        Me.Analisi1Button.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Analisi1Button.UseVisualStyleBackColor = False
        '
        'GroupSpec
        '
        Me.GroupSpec.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupSpec.Controls.Add(Me.VtestButton)
        Me.GroupSpec.Controls.Add(Me.ChiButton)
        Me.GroupSpec.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupSpec.ForeColor = System.Drawing.Color.White
        Me.GroupSpec.Location = New System.Drawing.Point(3, 470)
        Me.GroupSpec.Name = StringTable.GetString(-1927992239)
        Me.GroupSpec.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupSpec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupSpec.Size = New System.Drawing.Size(167, 74)
        Me.GroupSpec.TabIndex = 99
        Me.GroupSpec.TabStop = False
        Me.GroupSpec.Text = StringTable.GetString(-1927992223)
        '
        'VtestButton
        '
        Me.VtestButton.BackColor = System.Drawing.SystemColors.Control
        Me.VtestButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.VtestButton.Enabled = False
        Me.VtestButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.VtestButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VtestButton.Location = New System.Drawing.Point(11, 42)
        Me.VtestButton.Name = StringTable.GetString(-1927992205)
        Me.VtestButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VtestButton.Size = New System.Drawing.Size(145, 23)
        Me.VtestButton.TabIndex = 46
        Me.VtestButton.Text = StringTable.GetString(-1927850951)
        Me.VtestButton.UseVisualStyleBackColor = False
        '
        'ChiButton
        '
        Me.ChiButton.BackColor = System.Drawing.SystemColors.Control
        Me.ChiButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChiButton.Enabled = False
        Me.ChiButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ChiButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChiButton.Location = New System.Drawing.Point(11, 19)
        Me.ChiButton.Name = StringTable.GetString(-1927992318)
        Me.ChiButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChiButton.Size = New System.Drawing.Size(145, 23)
        Me.ChiButton.TabIndex = 45
        Me.ChiButton.Text = StringTable.GetString(-1927992297)
        Me.ChiButton.UseVisualStyleBackColor = False
        '
        'CorTreeButton
        '
        Me.CorTreeButton.BackColor = System.Drawing.SystemColors.Control
        Me.CorTreeButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CorTreeButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.25!, System.Drawing.FontStyle.Bold)
        Me.CorTreeButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CorTreeButton.Image = My.Resources.ok_24_ok_24__1_
        Me.CorTreeButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CorTreeButton.Location = New System.Drawing.Point(7, 193)
        Me.CorTreeButton.Name = StringTable.GetString(-1927992281)
        Me.CorTreeButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CorTreeButton.Size = New System.Drawing.Size(167, 25)
        Me.CorTreeButton.TabIndex = 98
        Me.CorTreeButton.Text = StringTable.GetString(-1927868124)
        Me.CorTreeButton.UseVisualStyleBackColor = False
        '
        'ClusterButton
        '
        Me.ClusterButton.BackColor = System.Drawing.SystemColors.Control
        Me.ClusterButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ClusterButton.Enabled = False
        Me.ClusterButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ClusterButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ClusterButton.Location = New System.Drawing.Point(4, 546)
        Me.ClusterButton.Name = StringTable.GetString(-1927851950)
        Me.ClusterButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ClusterButton.Size = New System.Drawing.Size(167, 25)
        Me.ClusterButton.TabIndex = 85
        Me.ClusterButton.Text = StringTable.GetString(-1927851933)
        Me.ClusterButton.UseVisualStyleBackColor = False
        '
        'ThemeGroup
        '
        Me.ThemeGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ThemeGroup.Controls.Add(Me.PaletteComboBox)
        Me.ThemeGroup.Controls.Add(Me.MarkerComboBox)
        Me.ThemeGroup.Controls.Add(Me.LineStyleComboBox)
        Me.ThemeGroup.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemeGroup.ForeColor = System.Drawing.Color.White
        Me.ThemeGroup.Location = New System.Drawing.Point(3, 395)
        Me.ThemeGroup.Name = StringTable.GetString(-1927851892)
        Me.ThemeGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.ThemeGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThemeGroup.Size = New System.Drawing.Size(167, 74)
        Me.ThemeGroup.TabIndex = 84
        Me.ThemeGroup.TabStop = False
        Me.ThemeGroup.Text = StringTable.GetString(-1927978691)
        '
        'MarkerComboBox
        '
        Me.MarkerComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.MarkerComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.MarkerComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MarkerComboBox.Enabled = False
        Me.MarkerComboBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.MarkerComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MarkerComboBox.Location = New System.Drawing.Point(11, 42)
        Me.MarkerComboBox.Name = StringTable.GetString(-1927851870)
        Me.MarkerComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MarkerComboBox.Size = New System.Drawing.Size(145, 21)
        Me.MarkerComboBox.TabIndex = 25
        '
        'LineStyleComboBox
        '
        Me.LineStyleComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.LineStyleComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.LineStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LineStyleComboBox.Enabled = False
        Me.LineStyleComboBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.LineStyleComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LineStyleComboBox.Location = New System.Drawing.Point(11, 15)
        Me.LineStyleComboBox.Name = StringTable.GetString(-1927992267)
        Me.LineStyleComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LineStyleComboBox.Size = New System.Drawing.Size(100, 21)
        Me.LineStyleComboBox.TabIndex = 17
        '
        'ResetButton
        '
        Me.ResetButton.BackColor = System.Drawing.SystemColors.Control
        Me.ResetButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ResetButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetButton.Location = New System.Drawing.Point(5, 219)
        Me.ResetButton.Name = StringTable.GetString(-1927991872)
        Me.ResetButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetButton.Size = New System.Drawing.Size(137, 28)
        Me.ResetButton.TabIndex = 83
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'RightPanel
        '
        Me.RightPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.RightPanel.Controls.Add(Me.ApplyButton)
        Me.RightPanel.Controls.Add(Me.PrimaryButton)
        Me.RightPanel.Controls.Add(Me.SecondaryButton)
        Me.RightPanel.Controls.Add(Me.butt_all)
        Me.RightPanel.Location = New System.Drawing.Point(0, 672)
        Me.RightPanel.Name = StringTable.GetString(-1927851629)
        Me.RightPanel.Size = New System.Drawing.Size(177, 43)
        Me.RightPanel.TabIndex = 95
        '
        'PreviewPictureBox
        '
        Me.PreviewPictureBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.PreviewPictureBox.Image = CType(resources.GetObject(StringTable.GetString(-1927991842)), System.Drawing.Image)
        Me.PreviewPictureBox.Location = New System.Drawing.Point(171, 233)
        Me.PreviewPictureBox.Name = StringTable.GetString(-1927991832)
        Me.PreviewPictureBox.Size = New System.Drawing.Size(16, 16)
        Me.PreviewPictureBox.TabIndex = 45
        Me.PreviewPictureBox.TabStop = False
        Me.PreviewPictureBox.Visible = False
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.StatusLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.StatusLabel.Location = New System.Drawing.Point(822, 27)
        Me.StatusLabel.Name = StringTable.GetString(-1927991812)
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(145, 24)
        Me.StatusLabel.TabIndex = 96
        Me.StatusLabel.Visible = False
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.OverTreeButton)
        Me.BottomPanel.Controls.Add(Me.GroupBox1)
        Me.BottomPanel.Controls.Add(Me.ExitButton)
        Me.BottomPanel.Controls.Add(Me.ExportDizioButton)
        Me.BottomPanel.Controls.Add(Me.Frame4Box)
        Me.BottomPanel.Controls.Add(Me.Frame5Box)
        Me.BottomPanel.Controls.Add(Me.OptionsGroup)
        Me.BottomPanel.Location = New System.Drawing.Point(822, 62)
        Me.BottomPanel.Name = StringTable.GetString(-1927991921)
        Me.BottomPanel.Size = New System.Drawing.Size(178, 432)
        Me.BottomPanel.TabIndex = 97
        '
        'OverTreeButton
        '
        Me.OverTreeButton.BackColor = System.Drawing.SystemColors.Control
        Me.OverTreeButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OverTreeButton.Enabled = False
        Me.OverTreeButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.25!, System.Drawing.FontStyle.Bold)
        Me.OverTreeButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OverTreeButton.Image = My.Resources.ok_24_ok_24__1_
        Me.OverTreeButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OverTreeButton.Location = New System.Drawing.Point(6, 153)
        Me.OverTreeButton.Name = StringTable.GetString(-1927868139)
        Me.OverTreeButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OverTreeButton.Size = New System.Drawing.Size(167, 24)
        Me.OverTreeButton.TabIndex = 97
        Me.OverTreeButton.Text = StringTable.GetString(-1927868124)
        Me.OverTreeButton.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.SListView1)
        Me.GroupBox1.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(6, 177)
        Me.GroupBox1.Name = StringTable.GetString(-1927889570)
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(167, 185)
        Me.GroupBox1.TabIndex = 75
        Me.GroupBox1.TabStop = False
        '
        'SListView1
        '
        Me.SListView1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.SListView1.BackColor = System.Drawing.SystemColors.Window
        Me.SListView1.CheckBoxes = True
        Me.SListView1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.SListView1.FullRowSelect = True
        Me.SListView1.GridLines = True
        Me.SListView1.LabelEdit = True
        Me.SListView1.Location = New System.Drawing.Point(9, 10)
        Me.SListView1.Name = StringTable.GetString(-1927991908)
        Me.SListView1.OwnerDraw = True
        Me.SListView1.Size = New System.Drawing.Size(148, 171)
        Me.SListView1.TabIndex = 71
        Me.SListView1.UseCompatibleStateImageBehavior = False
        Me.SListView1.View = System.Windows.Forms.View.Details
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitButton.Enabled = False
        Me.ExitButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.25!, System.Drawing.FontStyle.Bold)
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExitButton.Location = New System.Drawing.Point(6, 368)
        Me.ExitButton.Name = StringTable.GetString(-1927991891)
        Me.ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitButton.Size = New System.Drawing.Size(167, 24)
        Me.ExitButton.TabIndex = 74
        Me.ExitButton.Text = StringTable.GetString(-1927991874)
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'ExportDizioButton
        '
        Me.ExportDizioButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExportDizioButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportDizioButton.Enabled = False
        Me.ExportDizioButton.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.25!, System.Drawing.FontStyle.Bold)
        Me.ExportDizioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportDizioButton.Location = New System.Drawing.Point(6, 392)
        Me.ExportDizioButton.Name = StringTable.GetString(-1927866643)
        Me.ExportDizioButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportDizioButton.Size = New System.Drawing.Size(167, 24)
        Me.ExportDizioButton.TabIndex = 73
        Me.ExportDizioButton.TabStop = False
        Me.ExportDizioButton.Text = StringTable.GetString(-1927991980)
        Me.ExportDizioButton.UseVisualStyleBackColor = False
        '
        'Frame4Box
        '
        Me.Frame4Box.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame4Box.Controls.Add(Me.SelCompareBox)
        Me.Frame4Box.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4Box.ForeColor = System.Drawing.Color.White
        Me.Frame4Box.Location = New System.Drawing.Point(5, 104)
        Me.Frame4Box.Name = StringTable.GetString(-1927991968)
        Me.Frame4Box.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4Box.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4Box.Size = New System.Drawing.Size(167, 47)
        Me.Frame4Box.TabIndex = 72
        Me.Frame4Box.TabStop = False
        Me.Frame4Box.Text = StringTable.GetString(-1927991947)
        '
        'SelCompareBox
        '
        Me.SelCompareBox.BackColor = System.Drawing.SystemColors.Window
        Me.SelCompareBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.SelCompareBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SelCompareBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelCompareBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SelCompareBox.Location = New System.Drawing.Point(8, 16)
        Me.SelCompareBox.Name = StringTable.GetString(-1927992052)
        Me.SelCompareBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SelCompareBox.Size = New System.Drawing.Size(151, 21)
        Me.SelCompareBox.TabIndex = 17
        '
        'Frame5Box
        '
        Me.Frame5Box.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame5Box.Controls.Add(Me.SelIndiciBox)
        Me.Frame5Box.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5Box.ForeColor = System.Drawing.Color.White
        Me.Frame5Box.Location = New System.Drawing.Point(5, 51)
        Me.Frame5Box.Name = StringTable.GetString(-1927992035)
        Me.Frame5Box.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5Box.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5Box.Size = New System.Drawing.Size(167, 47)
        Me.Frame5Box.TabIndex = 71
        Me.Frame5Box.TabStop = False
        Me.Frame5Box.Text = StringTable.GetString(-1927992030)
        '
        'SelIndiciBox
        '
        Me.SelIndiciBox.BackColor = System.Drawing.SystemColors.Window
        Me.SelIndiciBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.SelIndiciBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SelIndiciBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelIndiciBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SelIndiciBox.Location = New System.Drawing.Point(8, 16)
        Me.SelIndiciBox.Name = StringTable.GetString(-1927861066)
        Me.SelIndiciBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SelIndiciBox.Size = New System.Drawing.Size(151, 21)
        Me.SelIndiciBox.TabIndex = 13
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OptionsGroup.Controls.Add(Me.GridComboBox)
        Me.OptionsGroup.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold)
        Me.OptionsGroup.ForeColor = System.Drawing.Color.White
        Me.OptionsGroup.Location = New System.Drawing.Point(5, 0)
        Me.OptionsGroup.Name = StringTable.GetString(-1927992002)
        Me.OptionsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroup.Size = New System.Drawing.Size(167, 45)
        Me.OptionsGroup.TabIndex = 69
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = StringTable.GetString(-1927991690)
        '
        'GridComboBox
        '
        Me.GridComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.GridComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.GridComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GridComboBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.GridComboBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridComboBox.Location = New System.Drawing.Point(11, 15)
        Me.GridComboBox.Name = StringTable.GetString(-1927998772)
        Me.GridComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GridComboBox.Size = New System.Drawing.Size(145, 21)
        Me.GridComboBox.Sorted = True
        Me.GridComboBox.TabIndex = 53
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.White
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = StringTable.GetString(-1927851744)
        Me.ToolStrip1.Size = New System.Drawing.Size(1094, 63)
        Me.ToolStrip1.TabIndex = 122
        Me.ToolStrip1.Text = StringTable.GetString(-1927851744)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.AutoSize = False
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject(StringTable.GetString(-1927851727)), System.Drawing.Image)
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = StringTable.GetString(-1927850282)
        Me.ToolStripButton1.Size = New System.Drawing.Size(60, 60)
        Me.ToolStripButton1.Text = StringTable.GetString(-1927850259)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = My.Resources.BackImage
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = StringTable.GetString(-1927850255)
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 60)
        Me.ToolStripButton2.Text = StringTable.GetString(-1927850360)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReduceMenuItem, Me.EnlargeMenuItem})
        Me.ToolStripSeparator1.Name = StringTable.GetString(-1927850330)
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(16, 60)
        Me.ToolStripSeparator1.Visible = False
        '
        'ReduceMenuItem
        '
        Me.ReduceMenuItem.Name = StringTable.GetString(-1927850312)
        Me.ReduceMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.ReduceMenuItem.Text = StringTable.GetString(-1927850402)
        '
        'EnlargeMenuItem
        '
        Me.EnlargeMenuItem.Name = StringTable.GetString(-1927850397)
        Me.EnlargeMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.EnlargeMenuItem.Text = StringTable.GetString(-1927850494)
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.BackColor = System.Drawing.Color.White
        Me.ToolStripTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripTextBox1.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripTextBox1.Name = StringTable.GetString(-1927850480)
        Me.ToolStripTextBox1.ReadOnly = True
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(1200, 14)
        Me.ToolStripTextBox1.Text = StringTable.GetString(-1927850456)
        '
        'AnalysisForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1094, 743)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.LeftPanel)
        Me.Controls.Add(Me.PreviewPictureBox)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.PathTextBox)
        Me.Controls.Add(Me.CenterPanel)
        Me.Controls.Add(Me.RightPanel)
        Me.Icon = CType(resources.GetObject(StringTable.GetString(-1927845240)), System.Drawing.Icon)
        Me.Name = StringTable.GetString(-1927998758)
        Me.Text = StringTable.GetString(-1927998733)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainGroup.ResumeLayout(False)
        Me.ItemContextMenu.ResumeLayout(False)
        Me.LegendGroup.ResumeLayout(False)
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu1.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.CenterPanel.ResumeLayout(False)
        Me.GroupSpec.ResumeLayout(False)
        Me.ThemeGroup.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BottomPanel.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Frame4Box.ResumeLayout(False)
        Me.Frame5Box.ResumeLayout(False)
        Me.OptionsGroup.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
