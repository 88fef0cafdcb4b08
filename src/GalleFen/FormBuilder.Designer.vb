Namespace GalleFen
Partial Public Class FormBuilder
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBuilder))
        Me.PanelToolbar = New System.Windows.Forms.Panel()
        Me.SplitMain = New System.Windows.Forms.SplitContainer()
        Me.gvExcel = New System.Windows.Forms.DataGridView()
        Me.gvSelNameCol = New System.Windows.Forms.DataGridView()
        Me.gvSelCols = New System.Windows.Forms.DataGridView()
        Me.PanelLeft = New System.Windows.Forms.Panel()
        Me.PanelRight = New System.Windows.Forms.Panel()
        Me.lbVars = New System.Windows.Forms.ListBox()
        Me.LabelVars = New System.Windows.Forms.Label()
        Me.PanelModes = New System.Windows.Forms.Panel()
        Me.lbModes = New System.Windows.Forms.ListBox()
        Me.LabelModes = New System.Windows.Forms.Label()
        Me.pnSelectField = New System.Windows.Forms.Panel()
        Me.LabelTop = New System.Windows.Forms.Label()
        Me.pbSelCol_01 = New System.Windows.Forms.Button()
        Me.TextPath = New System.Windows.Forms.TextBox()
        Me.PanelCorpus = New System.Windows.Forms.Panel()
        Me.LabelCorpus = New System.Windows.Forms.Label()
        Me.ButtonRun = New System.Windows.Forms.Button()
        Me.TextFilter = New System.Windows.Forms.TextBox()
        Me.PanelFilter = New System.Windows.Forms.Panel()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.LabelDetail = New System.Windows.Forms.Label()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.txtOutput = New System.Windows.Forms.RichTextBox()
        Me.SplitterMain = New System.Windows.Forms.Splitter()
        Me.PanelDetail = New System.Windows.Forms.Panel()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ButtonExport = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.xDrawerHelpBtn = New System.Windows.Forms.Button()
        Me.txtCorpusDetail = New System.Windows.Forms.TextBox()
        Me.ButtonDetail = New System.Windows.Forms.Button()
        Me.LabelFooter = New System.Windows.Forms.Label()
        Me.pbOutput = New System.Windows.Forms.ProgressBar()
        Me.PanelFooter = New System.Windows.Forms.Panel()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.NavigationPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ButtonStop = New System.Windows.Forms.Button()
        Me.ButtonReset = New System.Windows.Forms.Button()
        Me.CheckOptionAlt = New System.Windows.Forms.CheckBox()
        Me.LabelHint = New System.Windows.Forms.Label()
        Me.LabelNote = New System.Windows.Forms.Label()
        Me.FileTypeCombo = New System.Windows.Forms.ComboBox()
        Me.LabelStatusText = New System.Windows.Forms.Label()
        Me.SidePanel = New System.Windows.Forms.Panel()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.LabelProgress = New System.Windows.Forms.Label()
        Me.CheckOption = New System.Windows.Forms.CheckBox()
        Me.lblFileNameField = New System.Windows.Forms.Label()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.TastoCorpusDis = New System.Windows.Forms.Button()
        Me.CorpusButton = New System.Windows.Forms.Button()
        Me.IconList = New System.Windows.Forms.ImageList(Me._components)
        Me.btnScreening = New System.Windows.Forms.Button()
        Me.btnExportExcel = New System.Windows.Forms.Button()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.ButtonOpen = New System.Windows.Forms.Button()
        Me.LanguageButton = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.ImportDialog = New System.Windows.Forms.OpenFileDialog()
        Me.ExportDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.TemplateDialog = New System.Windows.Forms.OpenFileDialog()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.LogoPicture = New System.Windows.Forms.PictureBox()
        Me.ScanButton = New System.Windows.Forms.Button()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.PictureIcon = New System.Windows.Forms.PictureBox()
        Me.PictureThumb = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.PanelToolbar.SuspendLayout()
        CType(Me.SplitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitMain.Panel1.SuspendLayout()
        Me.SplitMain.Panel2.SuspendLayout()
        Me.SplitMain.SuspendLayout()
        CType(Me.gvExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSelNameCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSelCols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLeft.SuspendLayout()
        Me.PanelRight.SuspendLayout()
        Me.PanelModes.SuspendLayout()
        Me.pnSelectField.SuspendLayout()
        Me.PanelCorpus.SuspendLayout()
        Me.PanelFilter.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.PanelDetail.SuspendLayout()
        Me.PanelFooter.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureThumb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelToolbar
        '
        Me.PanelToolbar.Controls.Add(Me.SplitMain)
        Me.PanelToolbar.Controls.Add(Me.pbOutput)
        Me.PanelToolbar.Controls.Add(Me.PanelFooter)
        Me.PanelToolbar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelToolbar.Location = New System.Drawing.Point(0, 70)
        Me.PanelToolbar.Name = "xPanel_TOP"
        Me.PanelToolbar.Size = New System.Drawing.Size(1219, 520)
        Me.PanelToolbar.TabIndex = 5
        '
        'SplitMain
        '
        Me.SplitMain.BackColor = System.Drawing.Color.NavajoWhite
        Me.SplitMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitMain.Location = New System.Drawing.Point(0, 201)
        Me.SplitMain.Name = "xSplCont"
        Me.SplitMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitMain.Panel1
        '
        Me.SplitMain.Panel1.Controls.Add(Me.gvExcel)
        Me.SplitMain.Panel1.Controls.Add(Me.gvSelNameCol)
        Me.SplitMain.Panel1.Controls.Add(Me.gvSelCols)
        Me.SplitMain.Panel1.Controls.Add(Me.PanelLeft)
        '
        'SplitMain.Panel2
        '
        Me.SplitMain.Panel2.Controls.Add(Me.ContentPanel)
        Me.SplitMain.Panel2.Controls.Add(Me.SplitterMain)
        Me.SplitMain.Panel2.Controls.Add(Me.PanelDetail)
        Me.SplitMain.Size = New System.Drawing.Size(1219, 319)
        Me.SplitMain.SplitterDistance = 212
        Me.SplitMain.TabIndex = 10
        '
        'gvExcel
        '
        Me.gvExcel.AllowUserToAddRows = False
        Me.gvExcel.AllowUserToDeleteRows = False
        Me.gvExcel.AllowUserToResizeRows = False
        Me.gvExcel.BackgroundColor = System.Drawing.Color.White
        Me.gvExcel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gvExcel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gvExcel.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gvExcel.Location = New System.Drawing.Point(0, 50)
        Me.gvExcel.Name = "gvExcel"
        Me.gvExcel.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gvExcel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.gvExcel.Size = New System.Drawing.Size(951, 160)
        Me.gvExcel.TabIndex = 2
        '
        'gvSelNameCol
        '
        Me.gvSelNameCol.AllowUserToAddRows = False
        Me.gvSelNameCol.AllowUserToDeleteRows = False
        Me.gvSelNameCol.AllowUserToResizeRows = False
        Me.gvSelNameCol.BackgroundColor = System.Drawing.Color.White
        Me.gvSelNameCol.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gvSelNameCol.ColumnHeadersVisible = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gvSelNameCol.DefaultCellStyle = DataGridViewCellStyle1
        Me.gvSelNameCol.Dock = System.Windows.Forms.DockStyle.Top
        Me.gvSelNameCol.Location = New System.Drawing.Point(0, 25)
        Me.gvSelNameCol.MultiSelect = False
        Me.gvSelNameCol.Name = "gvSelNameCol"
        Me.gvSelNameCol.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gvSelNameCol.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.gvSelNameCol.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.gvSelNameCol.Size = New System.Drawing.Size(951, 25)
        Me.gvSelNameCol.TabIndex = 5
        Me.gvSelNameCol.Visible = False
        '
        'gvSelCols
        '
        Me.gvSelCols.AllowUserToAddRows = False
        Me.gvSelCols.AllowUserToDeleteRows = False
        Me.gvSelCols.AllowUserToResizeRows = False
        Me.gvSelCols.BackgroundColor = System.Drawing.Color.White
        Me.gvSelCols.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gvSelCols.ColumnHeadersVisible = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gvSelCols.DefaultCellStyle = DataGridViewCellStyle2
        Me.gvSelCols.Dock = System.Windows.Forms.DockStyle.Top
        Me.gvSelCols.Location = New System.Drawing.Point(0, 0)
        Me.gvSelCols.MultiSelect = False
        Me.gvSelCols.Name = "gvSelCols"
        Me.gvSelCols.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gvSelCols.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.gvSelCols.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.ColumnHeaderSelect
        Me.gvSelCols.Size = New System.Drawing.Size(951, 25)
        Me.gvSelCols.TabIndex = 4
        '
        'PanelLeft
        '
        Me.PanelLeft.BackColor = System.Drawing.SystemColors.Window
        Me.PanelLeft.Controls.Add(Me.PanelRight)
        Me.PanelLeft.Controls.Add(Me.PanelModes)
        Me.PanelLeft.Controls.Add(Me.pnSelectField)
        Me.PanelLeft.Controls.Add(Me.PanelFilter)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelLeft.Location = New System.Drawing.Point(951, 0)
        Me.PanelLeft.Name = "Panel1"
        Me.PanelLeft.Size = New System.Drawing.Size(266, 210)
        Me.PanelLeft.TabIndex = 3
        '
        'PanelRight
        '
        Me.PanelRight.Controls.Add(Me.lbVars)
        Me.PanelRight.Controls.Add(Me.LabelVars)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRight.Location = New System.Drawing.Point(0, 31)
        Me.PanelRight.Name = "Panel4"
        Me.PanelRight.Size = New System.Drawing.Size(134, 131)
        Me.PanelRight.TabIndex = 4
        '
        'lbVars
        '
        Me.lbVars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbVars.FormattingEnabled = True
        Me.lbVars.Location = New System.Drawing.Point(0, 16)
        Me.lbVars.Name = "lbVars"
        Me.lbVars.Size = New System.Drawing.Size(134, 115)
        Me.lbVars.TabIndex = 1
        '
        'LabelVars
        '
        Me.LabelVars.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelVars.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelVars.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelVars.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelVars.ForeColor = System.Drawing.Color.Moccasin
        Me.LabelVars.Location = New System.Drawing.Point(0, 0)
        Me.LabelVars.Name = "Label1"
        Me.LabelVars.Size = New System.Drawing.Size(134, 16)
        Me.LabelVars.TabIndex = 4
        Me.LabelVars.Text = "Variables"
        Me.LabelVars.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PanelModes
        '
        Me.PanelModes.Controls.Add(Me.lbModes)
        Me.PanelModes.Controls.Add(Me.LabelModes)
        Me.PanelModes.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelModes.Location = New System.Drawing.Point(134, 31)
        Me.PanelModes.Name = "Panel5"
        Me.PanelModes.Size = New System.Drawing.Size(132, 131)
        Me.PanelModes.TabIndex = 5
        '
        'lbModes
        '
        Me.lbModes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbModes.FormattingEnabled = True
        Me.lbModes.Location = New System.Drawing.Point(0, 16)
        Me.lbModes.Name = "lbModes"
        Me.lbModes.Size = New System.Drawing.Size(132, 115)
        Me.lbModes.TabIndex = 2
        '
        'LabelModes
        '
        Me.LabelModes.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelModes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelModes.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelModes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelModes.ForeColor = System.Drawing.Color.Moccasin
        Me.LabelModes.Location = New System.Drawing.Point(0, 0)
        Me.LabelModes.Name = "Label2"
        Me.LabelModes.Size = New System.Drawing.Size(132, 16)
        Me.LabelModes.TabIndex = 5
        Me.LabelModes.Text = "Selection Criteria"
        Me.LabelModes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnSelectField
        '
        Me.pnSelectField.BackColor = System.Drawing.Color.Moccasin
        Me.pnSelectField.Controls.Add(Me.LabelTop)
        Me.pnSelectField.Controls.Add(Me.pbSelCol_01)
        Me.pnSelectField.Controls.Add(Me.TextPath)
        Me.pnSelectField.Controls.Add(Me.PanelCorpus)
        Me.pnSelectField.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnSelectField.Location = New System.Drawing.Point(0, 162)
        Me.pnSelectField.Name = "pnSelectField"
        Me.pnSelectField.Size = New System.Drawing.Size(266, 48)
        Me.pnSelectField.TabIndex = 3
        Me.pnSelectField.Visible = False
        '
        'LabelTop
        '
        Me.LabelTop.AutoSize = True
        Me.LabelTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelTop.Location = New System.Drawing.Point(6, 3)
        Me.LabelTop.Name = "Label19"
        Me.LabelTop.Size = New System.Drawing.Size(81, 15)
        Me.LabelTop.TabIndex = 3
        Me.LabelTop.Text = "Write Object"
        '
        'pbSelCol_01
        '
        Me.pbSelCol_01.Image = CType(resources.GetObject("pbSelCol_01.Image"), System.Drawing.Image)
        Me.pbSelCol_01.Location = New System.Drawing.Point(105, 16)
        Me.pbSelCol_01.Name = "pbSelCol_01"
        Me.pbSelCol_01.Size = New System.Drawing.Size(26, 26)
        Me.pbSelCol_01.TabIndex = 2
        Me.pbSelCol_01.UseVisualStyleBackColor = True
        '
        'TextPath
        '
        Me.TextPath.Location = New System.Drawing.Point(3, 19)
        Me.TextPath.MaxLength = 15
        Me.TextPath.Name = "txbWriteObj"
        Me.TextPath.Size = New System.Drawing.Size(103, 20)
        Me.TextPath.TabIndex = 1
        '
        'PanelCorpus
        '
        Me.PanelCorpus.Controls.Add(Me.LabelCorpus)
        Me.PanelCorpus.Controls.Add(Me.ButtonRun)
        Me.PanelCorpus.Controls.Add(Me.TextFilter)
        Me.PanelCorpus.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelCorpus.Location = New System.Drawing.Point(134, 0)
        Me.PanelCorpus.Name = "Panel7"
        Me.PanelCorpus.Size = New System.Drawing.Size(132, 48)
        Me.PanelCorpus.TabIndex = 0
        Me.PanelCorpus.Visible = False
        '
        'LabelCorpus
        '
        Me.LabelCorpus.AutoSize = True
        Me.LabelCorpus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCorpus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelCorpus.Location = New System.Drawing.Point(3, 3)
        Me.LabelCorpus.Name = "Label33"
        Me.LabelCorpus.Size = New System.Drawing.Size(66, 15)
        Me.LabelCorpus.TabIndex = 5
        Me.LabelCorpus.Text = "Case ID"
        '
        'ButtonRun
        '
        Me.ButtonRun.Image = CType(resources.GetObject("pbSelRowField.Image"), System.Drawing.Image)
        Me.ButtonRun.Location = New System.Drawing.Point(105, 16)
        Me.ButtonRun.Name = "pbSelRowField"
        Me.ButtonRun.Size = New System.Drawing.Size(26, 26)
        Me.ButtonRun.TabIndex = 4
        Me.ButtonRun.UseVisualStyleBackColor = True
        '
        'TextFilter
        '
        Me.TextFilter.Location = New System.Drawing.Point(3, 19)
        Me.TextFilter.Name = "pbSelColWordNum"
        Me.TextFilter.Size = New System.Drawing.Size(103, 20)
        Me.TextFilter.TabIndex = 3
        '
        'PanelFilter
        '
        Me.PanelFilter.Controls.Add(Me.ButtonClear)
        Me.PanelFilter.Controls.Add(Me.LabelDetail)
        Me.PanelFilter.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFilter.Location = New System.Drawing.Point(0, 0)
        Me.PanelFilter.Name = "Panel6"
        Me.PanelFilter.Size = New System.Drawing.Size(266, 31)
        Me.PanelFilter.TabIndex = 0
        Me.PanelFilter.Visible = False
        '
        'ButtonClear
        '
        Me.ButtonClear.Image = CType(resources.GetObject("pbWordIndex.Image"), System.Drawing.Image)
        Me.ButtonClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonClear.Location = New System.Drawing.Point(168, 2)
        Me.ButtonClear.Name = "pbWordIndex"
        Me.ButtonClear.Size = New System.Drawing.Size(94, 27)
        Me.ButtonClear.TabIndex = 0
        Me.ButtonClear.Text = "Corpus Position"
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'LabelDetail
        '
        Me.LabelDetail.BackColor = System.Drawing.Color.Moccasin
        Me.LabelDetail.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDetail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelDetail.Location = New System.Drawing.Point(0, 0)
        Me.LabelDetail.Name = "lblWordIndex"
        Me.LabelDetail.Size = New System.Drawing.Size(266, 31)
        Me.LabelDetail.TabIndex = 1
        Me.LabelDetail.Text = "Word Index"
        Me.LabelDetail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.txtOutput)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.MinimumSize = New System.Drawing.Size(200, 0)
        Me.ContentPanel.Name = "rtbConcordanze"
        Me.ContentPanel.Size = New System.Drawing.Size(839, 101)
        Me.ContentPanel.TabIndex = 9
        '
        'txtOutput
        '
        Me.txtOutput.BackColor = System.Drawing.Color.White
        Me.txtOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutput.Location = New System.Drawing.Point(0, 0)
        Me.txtOutput.MinimumSize = New System.Drawing.Size(200, 4)
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.Size = New System.Drawing.Size(839, 101)
        Me.txtOutput.TabIndex = 10
        Me.txtOutput.Text = ""
        '
        'SplitterMain
        '
        Me.SplitterMain.BackColor = System.Drawing.Color.NavajoWhite
        Me.SplitterMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Right
        Me.SplitterMain.Location = New System.Drawing.Point(839, 0)
        Me.SplitterMain.Name = "Splitter6"
        Me.SplitterMain.Size = New System.Drawing.Size(7, 101)
        Me.SplitterMain.TabIndex = 7
        Me.SplitterMain.TabStop = False
        '
        'PanelDetail
        '
        Me.PanelDetail.Controls.Add(Me.CloseButton)
        Me.PanelDetail.Controls.Add(Me.PrintButton)
        Me.PanelDetail.Controls.Add(Me.ButtonExport)
        Me.PanelDetail.Controls.Add(Me.ButtonSave)
        Me.PanelDetail.Controls.Add(Me.xDrawerHelpBtn)
        Me.PanelDetail.Controls.Add(Me.txtCorpusDetail)
        Me.PanelDetail.Controls.Add(Me.ButtonDetail)
        Me.PanelDetail.Controls.Add(Me.LabelFooter)
        Me.PanelDetail.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelDetail.Location = New System.Drawing.Point(846, 0)
        Me.PanelDetail.MinimumSize = New System.Drawing.Size(370, 0)
        Me.PanelDetail.Name = "Panel35"
        Me.PanelDetail.Size = New System.Drawing.Size(371, 101)
        Me.PanelDetail.TabIndex = 8
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(220, 15)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(32, 14)
        Me.CloseButton.TabIndex = 13
        Me.CloseButton.UseVisualStyleBackColor = True
        Me.CloseButton.Visible = False
        '
        'PrintButton
        '
        Me.PrintButton.Location = New System.Drawing.Point(220, 1)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(32, 14)
        Me.PrintButton.TabIndex = 12
        Me.PrintButton.UseVisualStyleBackColor = True
        Me.PrintButton.Visible = False
        '
        'ButtonExport
        '
        Me.ButtonExport.Image = CType(resources.GetObject("ButtonExport.Image"), System.Drawing.Image)
        Me.ButtonExport.Location = New System.Drawing.Point(182, 1)
        Me.ButtonExport.Name = "ButtonExport"
        Me.ButtonExport.Size = New System.Drawing.Size(32, 28)
        Me.ButtonExport.TabIndex = 11
        Me.ButtonExport.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        Me.ButtonSave.Image = CType(resources.GetObject("ButtonSave.Image"), System.Drawing.Image)
        Me.ButtonSave.Location = New System.Drawing.Point(106, 1)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(32, 28)
        Me.ButtonSave.TabIndex = 10
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'xDrawerHelpBtn
        '
        Me.xDrawerHelpBtn.Image = CType(resources.GetObject("xDrawerHelpBtn.Image"), System.Drawing.Image)
        Me.xDrawerHelpBtn.Location = New System.Drawing.Point(144, 1)
        Me.xDrawerHelpBtn.Name = "xDrawerHelpBtn"
        Me.xDrawerHelpBtn.Size = New System.Drawing.Size(32, 28)
        Me.xDrawerHelpBtn.TabIndex = 9
        Me.xDrawerHelpBtn.UseVisualStyleBackColor = True
        '
        'txtCorpusDetail
        '
        Me.txtCorpusDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCorpusDetail.Location = New System.Drawing.Point(0, 31)
        Me.txtCorpusDetail.Multiline = True
        Me.txtCorpusDetail.Name = "txbControlDetail"
        Me.txtCorpusDetail.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCorpusDetail.Size = New System.Drawing.Size(371, 70)
        Me.txtCorpusDetail.TabIndex = 6
        '
        'ButtonDetail
        '
        Me.ButtonDetail.Image = CType(resources.GetObject("lblCorpusPosition.Image"), System.Drawing.Image)
        Me.ButtonDetail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDetail.Location = New System.Drawing.Point(273, 2)
        Me.ButtonDetail.Name = "lblCorpusPosition"
        Me.ButtonDetail.Size = New System.Drawing.Size(94, 27)
        Me.ButtonDetail.TabIndex = 7
        Me.ButtonDetail.Text = "Corpus Position"
        Me.ButtonDetail.UseVisualStyleBackColor = True
        Me.ButtonDetail.Visible = False
        '
        'LabelFooter
        '
        Me.LabelFooter.BackColor = System.Drawing.Color.Moccasin
        Me.LabelFooter.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelFooter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFooter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelFooter.Location = New System.Drawing.Point(0, 0)
        Me.LabelFooter.Name = "LabelFooter"
        Me.LabelFooter.Size = New System.Drawing.Size(371, 31)
        Me.LabelFooter.TabIndex = 8
        Me.LabelFooter.Text = "Details"
        Me.LabelFooter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbOutput
        '
        Me.pbOutput.Dock = System.Windows.Forms.DockStyle.Top
        Me.pbOutput.Location = New System.Drawing.Point(0, 184)
        Me.pbOutput.Name = "pbOutput"
        Me.pbOutput.Size = New System.Drawing.Size(1219, 17)
        Me.pbOutput.TabIndex = 9
        Me.pbOutput.Visible = False
        '
        'PanelFooter
        '
        Me.PanelFooter.BackColor = System.Drawing.SystemColors.Control
        Me.PanelFooter.Controls.Add(Me.ToolbarPanel)
        Me.PanelFooter.Controls.Add(Me.SidePanel)
        Me.PanelFooter.Controls.Add(Me.FooterPanel)
        Me.PanelFooter.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFooter.Location = New System.Drawing.Point(0, 0)
        Me.PanelFooter.Name = "TabPage1"
        Me.PanelFooter.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.PanelFooter.Size = New System.Drawing.Size(1219, 184)
        Me.PanelFooter.TabIndex = 8
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolbarPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolbarPanel.Controls.Add(Me.NavigationPanel)
        Me.ToolbarPanel.Controls.Add(Me.TitleLabel)
        Me.ToolbarPanel.Controls.Add(Me.ButtonStop)
        Me.ToolbarPanel.Controls.Add(Me.ButtonReset)
        Me.ToolbarPanel.Controls.Add(Me.CheckOptionAlt)
        Me.ToolbarPanel.Controls.Add(Me.LabelHint)
        Me.ToolbarPanel.Controls.Add(Me.LabelNote)
        Me.ToolbarPanel.Controls.Add(Me.FileTypeCombo)
        Me.ToolbarPanel.Controls.Add(Me.LabelStatusText)
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolbarPanel.Location = New System.Drawing.Point(0, 116)
        Me.ToolbarPanel.Name = "Panel22"
        Me.ToolbarPanel.Size = New System.Drawing.Size(1219, 58)
        Me.ToolbarPanel.TabIndex = 20
        '
        'NavigationPanel
        '
        Me.NavigationPanel.Location = New System.Drawing.Point(0, 4)
        Me.NavigationPanel.Name = "Panel20"
        Me.NavigationPanel.Size = New System.Drawing.Size(5, 58)
        Me.NavigationPanel.TabIndex = 8
        Me.NavigationPanel.Visible = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(3, 4)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(159, 13)
        Me.TitleLabel.TabIndex = 16
        Me.TitleLabel.Text = "Title"
        '
        'ButtonStop
        '
        Me.ButtonStop.Enabled = False
        Me.ButtonStop.Image = CType(resources.GetObject("ButtonStop.Image"), System.Drawing.Image)
        Me.ButtonStop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonStop.Location = New System.Drawing.Point(775, 17)
        Me.ButtonStop.Name = "ButtonStop"
        Me.ButtonStop.Size = New System.Drawing.Size(70, 29)
        Me.ButtonStop.TabIndex = 4
        Me.ButtonStop.Text = "Stop"
        Me.ButtonStop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonStop.UseVisualStyleBackColor = True
        '
        'ButtonReset
        '
        Me.ButtonReset.Image = CType(resources.GetObject("ButtonReset.Image"), System.Drawing.Image)
        Me.ButtonReset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonReset.Location = New System.Drawing.Point(864, 17)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(70, 29)
        Me.ButtonReset.TabIndex = 5
        Me.ButtonReset.Text = "Reset"
        Me.ButtonReset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonReset.UseVisualStyleBackColor = True
        '
        'CheckOptionAlt
        '
        Me.CheckOptionAlt.Checked = True
        Me.CheckOptionAlt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckOptionAlt.Image = CType(resources.GetObject("cbSortableKWIC.Image"), System.Drawing.Image)
        Me.CheckOptionAlt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckOptionAlt.Location = New System.Drawing.Point(596, 18)
        Me.CheckOptionAlt.Name = "cbSortableKWIC"
        Me.CheckOptionAlt.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.CheckOptionAlt.Size = New System.Drawing.Size(165, 35)
        Me.CheckOptionAlt.TabIndex = 8
        Me.CheckOptionAlt.Text = "Sortable KWIC "
        Me.CheckOptionAlt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckOptionAlt.UseVisualStyleBackColor = True
        '
        'LabelHint
        '
        Me.LabelHint.BackColor = System.Drawing.Color.Ivory
        Me.LabelHint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelHint.Location = New System.Drawing.Point(74, 25)
        Me.LabelHint.Name = "Panel11"
        Me.LabelHint.Size = New System.Drawing.Size(209, 21)
        Me.LabelHint.TabIndex = 7
        '
        'LabelNote
        '
        Me.LabelNote.AutoSize = True
        Me.LabelNote.Location = New System.Drawing.Point(11, 26)
        Me.LabelNote.Name = "Label5"
        Me.LabelNote.Size = New System.Drawing.Size(60, 13)
        Me.LabelNote.TabIndex = 6
        Me.LabelNote.Text = "Lista parole"
        '
        'FileTypeCombo
        '
        Me.FileTypeCombo.BackColor = System.Drawing.Color.Khaki
        Me.FileTypeCombo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileTypeCombo.FormattingEnabled = True
        Me.FileTypeCombo.Items.AddRange(New Object() {"Case ID", "Doc. Parziale", "Documento", "Frammento di testo", "Paragrafo", "Variable"})
        Me.FileTypeCombo.Location = New System.Drawing.Point(414, 18)
        Me.FileTypeCombo.Name = "lblMsgKWIC"
        Me.FileTypeCombo.Size = New System.Drawing.Size(166, 28)
        Me.FileTypeCombo.TabIndex = 2
        '
        'LabelStatusText
        '
        Me.LabelStatusText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStatusText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelStatusText.Location = New System.Drawing.Point(289, 24)
        Me.LabelStatusText.Name = "tbFiltroKWIC"
        Me.LabelStatusText.Size = New System.Drawing.Size(119, 15)
        Me.LabelStatusText.TabIndex = 3
        Me.LabelStatusText.Text = "Filtro"
        Me.LabelStatusText.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SidePanel
        '
        Me.SidePanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.SidePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SidePanel.Controls.Add(Me.StatusPanel)
        Me.SidePanel.Controls.Add(Me.StatusLabel)
        Me.SidePanel.Controls.Add(Me.HelpButton)
        Me.SidePanel.Controls.Add(Me.ButtonHelp)
        Me.SidePanel.Controls.Add(Me.LabelProgress)
        Me.SidePanel.Controls.Add(Me.CheckOption)
        Me.SidePanel.Controls.Add(Me.lblFileNameField)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SidePanel.Location = New System.Drawing.Point(0, 58)
        Me.SidePanel.Name = "rbModelDiachronic"
        Me.SidePanel.Size = New System.Drawing.Size(1219, 58)
        Me.SidePanel.TabIndex = 19
        Me.SidePanel.Visible = False
        '
        'StatusPanel
        '
        Me.StatusPanel.Location = New System.Drawing.Point(14, 5)
        Me.StatusPanel.Name = "Panel13"
        Me.StatusPanel.Size = New System.Drawing.Size(5, 116)
        Me.StatusPanel.TabIndex = 9
        Me.StatusPanel.Visible = False
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(3, 2)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(121, 13)
        Me.StatusLabel.TabIndex = 15
        Me.StatusLabel.Text = "Status"
        '
        'HelpButton
        '
        Me.HelpButton.Image = CType(resources.GetObject("HelpButton.Image"), System.Drawing.Image)
        Me.HelpButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpButton.Location = New System.Drawing.Point(676, 5)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(55, 37)
        Me.HelpButton.TabIndex = 7
        Me.HelpButton.Text = "Help"
        Me.HelpButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HelpButton.UseVisualStyleBackColor = True
        Me.HelpButton.Visible = False
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Image = CType(resources.GetObject("ButtonHelp.Image"), System.Drawing.Image)
        Me.ButtonHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonHelp.Location = New System.Drawing.Point(3, 19)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(165, 29)
        Me.ButtonHelp.TabIndex = 9
        Me.ButtonHelp.Text = "Help"
        Me.ButtonHelp.UseVisualStyleBackColor = True
        '
        'LabelProgress
        '
        Me.LabelProgress.BackColor = System.Drawing.Color.Ivory
        Me.LabelProgress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProgress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelProgress.Location = New System.Drawing.Point(322, 26)
        Me.LabelProgress.Name = "cbKWIC_SortCol"
        Me.LabelProgress.Size = New System.Drawing.Size(331, 21)
        Me.LabelProgress.TabIndex = 11
        Me.LabelProgress.Visible = False
        '
        'CheckOption
        '
        Me.CheckOption.Checked = True
        Me.CheckOption.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckOption.Image = CType(resources.GetObject("cbKWICposition.Image"), System.Drawing.Image)
        Me.CheckOption.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckOption.Location = New System.Drawing.Point(174, 16)
        Me.CheckOption.Name = "cbKWICposition"
        Me.CheckOption.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.CheckOption.Size = New System.Drawing.Size(134, 36)
        Me.CheckOption.TabIndex = 3
        Me.CheckOption.Text = "Position in file"
        Me.CheckOption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckOption.UseVisualStyleBackColor = True
        '
        'lblFileNameField
        '
        Me.lblFileNameField.AutoSize = True
        Me.lblFileNameField.Location = New System.Drawing.Point(319, 11)
        Me.lblFileNameField.Name = "lblDiachr_in_KWIC"
        Me.lblFileNameField.Size = New System.Drawing.Size(60, 13)
        Me.lblFileNameField.TabIndex = 10
        Me.lblFileNameField.Text = "Lista parole"
        Me.lblFileNameField.Visible = False
        '
        'FooterPanel
        '
        Me.FooterPanel.BackColor = System.Drawing.SystemColors.Control
        Me.FooterPanel.Controls.Add(Me.MainPanel)
        Me.FooterPanel.Controls.Add(Me.ButtonPanel)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FooterPanel.Location = New System.Drawing.Point(0, 0)
        Me.FooterPanel.Name = "Panel19"
        Me.FooterPanel.Size = New System.Drawing.Size(1219, 58)
        Me.FooterPanel.TabIndex = 18
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MainPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainPanel.Controls.Add(Me.ClearButton)
        Me.MainPanel.Controls.Add(Me.RefreshButton)
        Me.MainPanel.Controls.Add(Me.TastoCorpusDis)
        Me.MainPanel.Controls.Add(Me.CorpusButton)
        Me.MainPanel.Controls.Add(Me.btnScreening)
        Me.MainPanel.Controls.Add(Me.btnExportExcel)
        Me.MainPanel.Controls.Add(Me.SearchButton)
        Me.MainPanel.Controls.Add(Me.ResetButton)
        Me.MainPanel.Controls.Add(Me.OkButton)
        Me.MainPanel.Controls.Add(Me.ButtonOpen)
        Me.MainPanel.Controls.Add(Me.LanguageButton)
        Me.MainPanel.Controls.Add(Me.ButtonClose)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "Panel30"
        Me.MainPanel.Size = New System.Drawing.Size(1219, 58)
        Me.MainPanel.TabIndex = 15
        '
        'ClearButton
        '
        Me.ClearButton.Enabled = False
        Me.ClearButton.Image = CType(resources.GetObject("pbAudioPlay.Image"), System.Drawing.Image)
        Me.ClearButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ClearButton.Location = New System.Drawing.Point(860, 8)
        Me.ClearButton.Name = "pbAudioPlay"
        Me.ClearButton.Size = New System.Drawing.Size(87, 40)
        Me.ClearButton.TabIndex = 126
        Me.ClearButton.Text = "Play"
        Me.ClearButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'RefreshButton
        '
        Me.RefreshButton.Enabled = False
        Me.RefreshButton.Image = CType(resources.GetObject("pbAudioStop.Image"), System.Drawing.Image)
        Me.RefreshButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.RefreshButton.Location = New System.Drawing.Point(947, 8)
        Me.RefreshButton.Name = "pbAudioStop"
        Me.RefreshButton.Size = New System.Drawing.Size(82, 40)
        Me.RefreshButton.TabIndex = 125
        Me.RefreshButton.Text = "Stop"
        Me.RefreshButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RefreshButton.UseVisualStyleBackColor = True
        '
        'TastoCorpusDis
        '
        Me.TastoCorpusDis.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TastoCorpusDis.Cursor = System.Windows.Forms.Cursors.Default
        Me.TastoCorpusDis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TastoCorpusDis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TastoCorpusDis.Image = CType(resources.GetObject("cbKWIC_remove_quote.Image"), System.Drawing.Image)
        Me.TastoCorpusDis.Location = New System.Drawing.Point(1114, 8)
        Me.TastoCorpusDis.Name = "cbKWIC_remove_quote"
        Me.TastoCorpusDis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TastoCorpusDis.Size = New System.Drawing.Size(40, 40)
        Me.TastoCorpusDis.TabIndex = 124
        Me.TastoCorpusDis.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TastoCorpusDis.UseVisualStyleBackColor = False
        '
        'CorpusButton
        '
        Me.CorpusButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CorpusButton.ImageIndex = 0
        Me.CorpusButton.ImageList = Me.IconList
        Me.CorpusButton.Location = New System.Drawing.Point(1030, 8)
        Me.CorpusButton.Name = "CorpusButton"
        Me.CorpusButton.Size = New System.Drawing.Size(82, 40)
        Me.CorpusButton.TabIndex = 122
        Me.CorpusButton.Text = "Corpus"
        Me.CorpusButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CorpusButton.UseVisualStyleBackColor = True
        '
        'IconList
        '
        Me.IconList.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        Me.IconList.Images.SetKeyName(0, "image0.png")
        Me.IconList.Images.SetKeyName(1, "image1.png")
        Me.IconList.Images.SetKeyName(2, "image2.png")
        Me.IconList.Images.SetKeyName(3, "image3.png")
        '
        'btnScreening
        '
        Me.btnScreening.Enabled = False
        Me.btnScreening.Image = CType(resources.GetObject("pbLeggitor.Image"), System.Drawing.Image)
        Me.btnScreening.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnScreening.Location = New System.Drawing.Point(508, 8)
        Me.btnScreening.Name = "pbLeggitor"
        Me.btnScreening.Size = New System.Drawing.Size(122, 40)
        Me.btnScreening.TabIndex = 17
        Me.btnScreening.Text = "Concordanze"
        Me.btnScreening.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnScreening.UseVisualStyleBackColor = True
        '
        'btnExportExcel
        '
        Me.btnExportExcel.Enabled = False
        Me.btnExportExcel.Image = CType(resources.GetObject("pbSearchFiltradoSu.Image"), System.Drawing.Image)
        Me.btnExportExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportExcel.Location = New System.Drawing.Point(718, 8)
        Me.btnExportExcel.Name = "pbSearchFiltradoSu"
        Me.btnExportExcel.Size = New System.Drawing.Size(141, 40)
        Me.btnExportExcel.TabIndex = 2
        Me.btnExportExcel.Text = "Chr. filtrato: secondo"
        Me.btnExportExcel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExportExcel.UseVisualStyleBackColor = True
        '
        'SearchButton
        '
        Me.SearchButton.Enabled = False
        Me.SearchButton.Image = CType(resources.GetObject("pbSearchFiltradoGiu.Image"), System.Drawing.Image)
        Me.SearchButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SearchButton.Location = New System.Drawing.Point(631, 8)
        Me.SearchButton.Name = "pbSearchFiltradoGiu"
        Me.SearchButton.Size = New System.Drawing.Size(86, 40)
        Me.SearchButton.TabIndex = 11
        Me.SearchButton.Text = "Cronologia"
        Me.SearchButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SearchButton.UseVisualStyleBackColor = True
        '
        'ResetButton
        '
        Me.ResetButton.Image = CType(resources.GetObject("lblGeneraConc.Image"), System.Drawing.Image)
        Me.ResetButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ResetButton.Location = New System.Drawing.Point(376, 8)
        Me.ResetButton.Name = "lblGeneraConc"
        Me.ResetButton.Size = New System.Drawing.Size(131, 40)
        Me.ResetButton.TabIndex = 14
        Me.ResetButton.Text = "Cronol. filtrata"
        Me.ResetButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Image = CType(resources.GetObject("pbConcPrint.Image"), System.Drawing.Image)
        Me.OkButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OkButton.Location = New System.Drawing.Point(1061, 8)
        Me.OkButton.Name = "pbConcPrint"
        Me.OkButton.Size = New System.Drawing.Size(96, 40)
        Me.OkButton.TabIndex = 12
        Me.OkButton.Text = "Stampa" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Concordanze"
        Me.OkButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OkButton.UseVisualStyleBackColor = True
        Me.OkButton.Visible = False
        '
        'ButtonOpen
        '
        Me.ButtonOpen.Image = CType(resources.GetObject("pbHelpConcordance.Image"), System.Drawing.Image)
        Me.ButtonOpen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOpen.Location = New System.Drawing.Point(256, 8)
        Me.ButtonOpen.Name = "pbHelpConcordance"
        Me.ButtonOpen.Size = New System.Drawing.Size(120, 40)
        Me.ButtonOpen.TabIndex = 13
        Me.ButtonOpen.Text = "Help Concordance"
        Me.ButtonOpen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonOpen.UseVisualStyleBackColor = True
        '
        'LanguageButton
        '
        Me.LanguageButton.Image = CType(resources.GetObject("pbScelgoGraficoConc.Image"), System.Drawing.Image)
        Me.LanguageButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LanguageButton.Location = New System.Drawing.Point(3, 8)
        Me.LanguageButton.Name = "pbScelgoGraficoConc"
        Me.LanguageButton.Size = New System.Drawing.Size(117, 40)
        Me.LanguageButton.TabIndex = 1
        Me.LanguageButton.Text = "Muovi parole"
        Me.LanguageButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LanguageButton.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.Image = CType(resources.GetObject("scaricaChrono.Image"), System.Drawing.Image)
        Me.ButtonClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonClose.Location = New System.Drawing.Point(121, 8)
        Me.ButtonClose.Name = "scaricaChrono"
        Me.ButtonClose.Size = New System.Drawing.Size(134, 40)
        Me.ButtonClose.TabIndex = 12
        Me.ButtonClose.Text = "Cronologia"
        Me.ButtonClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonPanel
        '
        Me.ButtonPanel.BackColor = System.Drawing.Color.LemonChiffon
        Me.ButtonPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonPanel.Location = New System.Drawing.Point(377, 0)
        Me.ButtonPanel.Name = "Panel24"
        Me.ButtonPanel.Size = New System.Drawing.Size(330, 58)
        Me.ButtonPanel.TabIndex = 16
        '
        'ImportDialog
        '
        Me.ImportDialog.AddExtension = False
        Me.ImportDialog.FileName = "500"
        Me.ImportDialog.Filter = "Bibliografia | *.csv"
        Me.ImportDialog.Multiselect = True
        '
        'ExportDialog
        '
        Me.ExportDialog.AddExtension = False
        Me.ExportDialog.DefaultExt = "butts"
        Me.ExportDialog.FileName = "900"
        Me.ExportDialog.Filter = "Files .butts | *.butts"
        '
        'OpenDialog
        '
        Me.OpenDialog.DefaultExt = "butts"
        '
        'TemplateDialog
        '
        Me.TemplateDialog.FileName = "TemplateDialog"
        '
        'PanelMain
        '
        Me.PanelMain.BackgroundImage = CType(resources.GetObject("Panel33.BackgroundImage"), System.Drawing.Image)
        Me.PanelMain.Controls.Add(Me.BackButton)
        Me.PanelMain.Controls.Add(Me.LogoPicture)
        Me.PanelMain.Controls.Add(Me.ScanButton)
        Me.PanelMain.Controls.Add(Me.LabelStatus)
        Me.PanelMain.Controls.Add(Me.PictureIcon)
        Me.PanelMain.Controls.Add(Me.PictureThumb)
        Me.PanelMain.Controls.Add(Me.PictureBox6)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "Panel33"
        Me.PanelMain.Size = New System.Drawing.Size(1219, 70)
        Me.PanelMain.TabIndex = 4
        '
        'BackButton
        '
        Me.BackButton.Enabled = False
        Me.BackButton.Image = CType(resources.GetObject("MenuStrip1.Image"), System.Drawing.Image)
        Me.BackButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BackButton.Location = New System.Drawing.Point(169, 16)
        Me.BackButton.Name = "MenuStrip1"
        Me.BackButton.Size = New System.Drawing.Size(87, 40)
        Me.BackButton.TabIndex = 126
        Me.BackButton.Text = "Play"
        Me.BackButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BackButton.UseVisualStyleBackColor = True
        Me.BackButton.Visible = False
        '
        'LogoPicture
        '
        Me.LogoPicture.BackColor = System.Drawing.Color.Transparent
        Me.LogoPicture.Dock = System.Windows.Forms.DockStyle.Right
        Me.LogoPicture.Image = CType(resources.GetObject("Panel31.Image"), System.Drawing.Image)
        Me.LogoPicture.Location = New System.Drawing.Point(996, 0)
        Me.LogoPicture.Name = "Panel31"
        Me.LogoPicture.Size = New System.Drawing.Size(75, 70)
        Me.LogoPicture.TabIndex = 6
        Me.LogoPicture.TabStop = False
        Me.LogoPicture.Visible = False
        '
        'ScanButton
        '
        Me.ScanButton.Location = New System.Drawing.Point(209, 27)
        Me.ScanButton.Name = "LogoShadowPanel"
        Me.ScanButton.Size = New System.Drawing.Size(75, 23)
        Me.ScanButton.TabIndex = 5
        Me.ScanButton.Text = "LogoShadowPanel"
        Me.ScanButton.UseVisualStyleBackColor = True
        Me.ScanButton.Visible = False
        '
        'LabelStatus
        '
        Me.LabelStatus.AutoSize = True
        Me.LabelStatus.BackColor = System.Drawing.Color.Transparent
        Me.LabelStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelStatus.Location = New System.Drawing.Point(148, 0)
        Me.LabelStatus.Name = "Label_CO_AUT"
        Me.LabelStatus.Size = New System.Drawing.Size(34, 13)
        Me.LabelStatus.TabIndex = 4
        Me.LabelStatus.Text = "xLabel"
        Me.LabelStatus.Visible = False
        '
        'PictureIcon
        '
        Me.PictureIcon.BackColor = System.Drawing.Color.Transparent
        Me.PictureIcon.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureIcon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureIcon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureIcon.Location = New System.Drawing.Point(148, 0)
        Me.PictureIcon.Name = "PictureBox2"
        Me.PictureIcon.Size = New System.Drawing.Size(923, 70)
        Me.PictureIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureIcon.TabIndex = 2
        Me.PictureIcon.TabStop = False
        '
        'PictureThumb
        '
        Me.PictureThumb.BackgroundImage = CType(resources.GetObject("PictureBox4.BackgroundImage"), System.Drawing.Image)
        Me.PictureThumb.Dock = System.Windows.Forms.DockStyle.Right
        Me.PictureThumb.Location = New System.Drawing.Point(1071, 0)
        Me.PictureThumb.Name = "PictureBox4"
        Me.PictureThumb.Size = New System.Drawing.Size(148, 70)
        Me.PictureThumb.TabIndex = 3
        Me.PictureThumb.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(148, 70)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 0
        Me.PictureBox6.TabStop = False
        '
        'FormBuilder
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1219, 590)
        Me.Controls.Add(Me.PanelToolbar)
        Me.Controls.Add(Me.PanelMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(938, 398)
        Me.Name = "FormBuilder"
        Me.Text = " "
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PanelToolbar.ResumeLayout(False)
        Me.SplitMain.Panel1.ResumeLayout(False)
        Me.SplitMain.Panel2.ResumeLayout(False)
        CType(Me.SplitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitMain.ResumeLayout(False)
        CType(Me.gvExcel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSelNameCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSelCols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLeft.ResumeLayout(False)
        Me.PanelRight.ResumeLayout(False)
        Me.PanelModes.ResumeLayout(False)
        Me.pnSelectField.ResumeLayout(False)
        Me.pnSelectField.PerformLayout()
        Me.PanelCorpus.ResumeLayout(False)
        Me.PanelCorpus.PerformLayout()
        Me.PanelFilter.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.PanelDetail.ResumeLayout(False)
        Me.PanelDetail.PerformLayout()
        Me.PanelFooter.ResumeLayout(False)
        Me.ToolbarPanel.ResumeLayout(False)
        Me.ToolbarPanel.PerformLayout()
        Me.SidePanel.ResumeLayout(False)
        Me.SidePanel.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureThumb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
