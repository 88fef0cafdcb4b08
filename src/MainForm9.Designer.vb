Partial Class MainForm9
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm9))
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dg4 = New System.Windows.Forms.DataGridView()
        Me.cms3 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.GraficoSvettoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraficoSvariable6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElabExploreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SvuotaGriglieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.cbo4A = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cbo7B = New System.Windows.Forms.ComboBox()
        Me.cms10 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.tsmuTCM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmuSortLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmuSortCent = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmuSortRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.PesGo1 = New Gigasoft.ProEssentials.Pesgo()
        Me.PegoCloud1 = New Gigasoft.ProEssentials.Pego()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.DetailsGroup = New System.Windows.Forms.GroupBox()
        Me.PageBox = New System.Windows.Forms.ComboBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PBClip = New System.Windows.Forms.PictureBox()
        Me.lblElab3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnPLegenda = New System.Windows.Forms.Button()
        Me.btnRefreshGraph = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbo7A = New System.Windows.Forms.ComboBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.CategoryBox = New System.Windows.Forms.ComboBox()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.SidePanel = New System.Windows.Forms.Panel()
        Me.PreviewBrowser = New System.Windows.Forms.WebBrowser()
        Me.ResultsGrid = New System.Windows.Forms.DataGridView()
        Me.RowMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.SubmitButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.ViewBox = New System.Windows.Forms.ComboBox()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.FilterGroup = New System.Windows.Forms.GroupBox()
        Me.SortBox = New System.Windows.Forms.ComboBox()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NewToolButton = New System.Windows.Forms.ToolStripButton()
        Me.HomeToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ShareSplitButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dg4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cms3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.cms10.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        CType(Me.PBClip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RowMenu.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.StatusPanel.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.dg4, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 45)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(230, 326)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'dg4
        '
        Me.dg4.AllowUserToAddRows = False
        Me.dg4.AllowUserToDeleteRows = False
        Me.dg4.AllowUserToResizeRows = False
        Me.dg4.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dg4.BackgroundColor = System.Drawing.Color.White
        Me.dg4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg4.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.dg4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg4.ContextMenuStrip = Me.cms3
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg4.DefaultCellStyle = DataGridViewCellStyle21
        Me.dg4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg4.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dg4.EnableHeadersVisualStyles = False
        Me.dg4.Location = New System.Drawing.Point(3, 3)
        Me.dg4.MultiSelect = False
        Me.dg4.Name = "dg4"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg4.RowHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.dg4.RowHeadersWidth = 25
        Me.dg4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg4.Size = New System.Drawing.Size(224, 320)
        Me.dg4.TabIndex = 0
        '
        'cms3
        '
        Me.cms3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GraficoSvettoreToolStripMenuItem, Me.GraficoSvariable6ToolStripMenuItem, Me.ElabExploreToolStripMenuItem, Me.SvuotaGriglieToolStripMenuItem})
        Me.cms3.Name = "cms3"
        Me.cms3.Size = New System.Drawing.Size(264, 92)
        '
        'GraficoSvettoreToolStripMenuItem
        '
        Me.GraficoSvettoreToolStripMenuItem.Name = "GraficoSvettoreToolStripMenuItem"
        Me.GraficoSvettoreToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.GraficoSvettoreToolStripMenuItem.Text = "Grafica SVettore"
        '
        'GraficoSvariable6ToolStripMenuItem
        '
        Me.GraficoSvariable6ToolStripMenuItem.Name = "GraficoSvariable6ToolStripMenuItem"
        Me.GraficoSvariable6ToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.GraficoSvariable6ToolStripMenuItem.Text = "Grafica SVariable6"
        '
        'ElabExploreToolStripMenuItem
        '
        Me.ElabExploreToolStripMenuItem.Name = "ElabExploreToolStripMenuItem"
        Me.ElabExploreToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.ElabExploreToolStripMenuItem.Text = "Esplora Stessa Variabile"
        '
        'SvuotaGriglieToolStripMenuItem
        '
        Me.SvuotaGriglieToolStripMenuItem.Name = "SvuotaGriglieToolStripMenuItem"
        Me.SvuotaGriglieToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.SvuotaGriglieToolStripMenuItem.Text = "Svuota Griglie"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button3.Enabled = False
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button3.Location = New System.Drawing.Point(3, 115)
        Me.Button3.Name = "Button3"
        Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button3.Size = New System.Drawing.Size(225, 21)
        Me.Button3.TabIndex = 28
        Me.Button3.Text = "Last of Data "
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.Control
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button4.Location = New System.Drawing.Point(3, 88)
        Me.Button4.Name = "Button4"
        Me.Button4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button4.Size = New System.Drawing.Size(225, 21)
        Me.Button4.TabIndex = 27
        Me.Button4.Text = "First of Data "
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button4.UseVisualStyleBackColor = False
        '
        'cbo4A
        '
        Me.cbo4A.BackColor = System.Drawing.SystemColors.Window
        Me.cbo4A.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbo4A.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo4A.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo4A.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cbo4A.Location = New System.Drawing.Point(9, 14)
        Me.cbo4A.Name = "cbo4A"
        Me.cbo4A.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo4A.Size = New System.Drawing.Size(208, 21)
        Me.cbo4A.TabIndex = 12
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.cbo4A)
        Me.GroupBox4.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.White
        Me.GroupBox4.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox4.Size = New System.Drawing.Size(225, 41)
        Me.GroupBox4.TabIndex = 25
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "LinkingVariables"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.cbo7B)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Location = New System.Drawing.Point(3, 41)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(225, 41)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "WordsOfText"
        '
        'cbo7B
        '
        Me.cbo7B.BackColor = System.Drawing.SystemColors.Window
        Me.cbo7B.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbo7B.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo7B.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo7B.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cbo7B.Location = New System.Drawing.Point(9, 14)
        Me.cbo7B.Name = "cbo7B"
        Me.cbo7B.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo7B.Size = New System.Drawing.Size(208, 21)
        Me.cbo7B.TabIndex = 10
        '
        'cms10
        '
        Me.cms10.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmuTCM, Me.tsmuSortLeft, Me.tsmuSortCent, Me.tsmuSortRight})
        Me.cms10.Name = "cms2"
        Me.cms10.Size = New System.Drawing.Size(261, 92)
        '
        'tsmuTCM
        '
        Me.tsmuTCM.Name = "tsmuTCM"
        Me.tsmuTCM.Size = New System.Drawing.Size(260, 22)
        Me.tsmuTCM.Text = "Save The Selected Segments"
        '
        'tsmuSortLeft
        '
        Me.tsmuSortLeft.Name = "tsmuSortLeft"
        Me.tsmuSortLeft.Size = New System.Drawing.Size(260, 22)
        Me.tsmuSortLeft.Text = "Sort by Frequency (cut @ Left)"
        '
        'tsmuSortCent
        '
        Me.tsmuSortCent.Name = "tsmuSortCent"
        Me.tsmuSortCent.Size = New System.Drawing.Size(260, 22)
        Me.tsmuSortCent.Text = "Sort by Frequency (cut @ Center)"
        '
        'tsmuSortRight
        '
        Me.tsmuSortRight.Name = "tsmuSortRight"
        Me.tsmuSortRight.Size = New System.Drawing.Size(260, 22)
        Me.tsmuSortRight.Text = "Sort by Frequency (cut @ Right)"
        '
        'TextBox3
        '
        Me.TextBox3.AcceptsReturn = True
        Me.TextBox3.BackColor = System.Drawing.Color.White
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TextBox3.Location = New System.Drawing.Point(12, 601)
        Me.TextBox3.MaxLength = 0
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox3.Size = New System.Drawing.Size(790, 11)
        Me.TextBox3.TabIndex = 23
        Me.TextBox3.Text = "@"
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.Enabled = False
        Me.PrintButton.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.PrintButton.Location = New System.Drawing.Point(50, 3)
        Me.PrintButton.Name = "Button5"
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(37, 37)
        Me.PrintButton.TabIndex = 75
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.PrintButton, "Refresh")
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'ClearButton
        '
        Me.ClearButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClearButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ClearButton.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClearButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ClearButton.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.ClearButton.Location = New System.Drawing.Point(4, 3)
        Me.ClearButton.Name = "Button1"
        Me.ClearButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ClearButton.Size = New System.Drawing.Size(37, 37)
        Me.ClearButton.TabIndex = 76
        Me.ClearButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.ClearButton, "True New Chart")
        Me.ClearButton.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.Enabled = False
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(69, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(37, 37)
        Me.Button2.TabIndex = 76
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button2, "Refresh")
        Me.Button2.UseVisualStyleBackColor = False
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitButton.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExitButton.Image = CType(resources.GetObject("Button13.Image"), System.Drawing.Image)
        Me.ExitButton.Location = New System.Drawing.Point(97, 3)
        Me.ExitButton.Name = "Button13"
        Me.ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitButton.Size = New System.Drawing.Size(37, 37)
        Me.ExitButton.TabIndex = 77
        Me.ExitButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'PesGo1
        '
        Me.PesGo1.Location = New System.Drawing.Point(325, 45)
        Me.PesGo1.Name = "PesGo1"
        Me.PesGo1.Size = New System.Drawing.Size(650, 650)
        Me.PesGo1.TabIndex = 34
        Me.PesGo1.Text = "PesGo1"
        '
        'PegoCloud1
        '
        Me.PegoCloud1.Location = New System.Drawing.Point(325, 45)
        Me.PegoCloud1.Name = "PegoCloud1"
        Me.PegoCloud1.Size = New System.Drawing.Size(650, 650)
        Me.PegoCloud1.TabIndex = 35
        Me.PegoCloud1.Text = "PegoCloud1"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.DetailsGroup)
        Me.Panel7.Controls.Add(Me.Button11)
        Me.Panel7.Controls.Add(Me.Button12)
        Me.Panel7.Controls.Add(Me.GroupBox4)
        Me.Panel7.Controls.Add(Me.Button3)
        Me.Panel7.Controls.Add(Me.Button4)
        Me.Panel7.Controls.Add(Me.GroupBox3)
        Me.Panel7.Location = New System.Drawing.Point(12, 395)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(232, 171)
        Me.Panel7.TabIndex = 36
        '
        'DetailsGroup
        '
        Me.DetailsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DetailsGroup.Controls.Add(Me.PageBox)
        Me.DetailsGroup.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailsGroup.ForeColor = System.Drawing.Color.White
        Me.DetailsGroup.Location = New System.Drawing.Point(3, 82)
        Me.DetailsGroup.Name = "GroupBox7"
        Me.DetailsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.DetailsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailsGroup.Size = New System.Drawing.Size(223, 41)
        Me.DetailsGroup.TabIndex = 32
        Me.DetailsGroup.TabStop = False
        Me.DetailsGroup.Text = "SortModeForSurfacePlot"
        '
        'PageBox
        '
        Me.PageBox.BackColor = System.Drawing.SystemColors.Window
        Me.PageBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.PageBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PageBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PageBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PageBox.Location = New System.Drawing.Point(9, 14)
        Me.PageBox.Name = "cbo10_Denos"
        Me.PageBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PageBox.Size = New System.Drawing.Size(208, 21)
        Me.PageBox.TabIndex = 10
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.SystemColors.Control
        Me.Button11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button11.Location = New System.Drawing.Point(2, 150)
        Me.Button11.Name = "Button11"
        Me.Button11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button11.Size = New System.Drawing.Size(225, 21)
        Me.Button11.TabIndex = 31
        Me.Button11.Text = "Network Creation"
        Me.Button11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.SystemColors.Control
        Me.Button12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button12.Location = New System.Drawing.Point(2, 133)
        Me.Button12.Name = "Button12"
        Me.Button12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button12.Size = New System.Drawing.Size(225, 21)
        Me.Button12.TabIndex = 30
        Me.Button12.Text = "Vocabulary Analysis"
        Me.Button12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button12.UseVisualStyleBackColor = False
        '
        'PBClip
        '
        Me.PBClip.BackColor = System.Drawing.Color.Transparent
        Me.PBClip.BackgroundImage = CType(resources.GetObject("PBClip.BackgroundImage"), System.Drawing.Image)
        Me.PBClip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PBClip.InitialImage = Nothing
        Me.PBClip.Location = New System.Drawing.Point(98, 73)
        Me.PBClip.Name = "PBClip"
        Me.PBClip.Size = New System.Drawing.Size(271, 118)
        Me.PBClip.TabIndex = 38
        Me.PBClip.TabStop = False
        Me.PBClip.Visible = False
        '
        'lblElab3
        '
        Me.lblElab3.BackColor = System.Drawing.Color.Transparent
        Me.lblElab3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblElab3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblElab3.ForeColor = System.Drawing.Color.White
        Me.lblElab3.Location = New System.Drawing.Point(23, 2)
        Me.lblElab3.Name = "lblElab3"
        Me.lblElab3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblElab3.Size = New System.Drawing.Size(120, 18)
        Me.lblElab3.TabIndex = 39
        Me.lblElab3.Text = "ContentsAnalysis"
        Me.lblElab3.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(243, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(120, 18)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "ClusterAnalysis"
        Me.Label5.Visible = False
        '
        'btnPLegenda
        '
        Me.btnPLegenda.BackColor = System.Drawing.SystemColors.Control
        Me.btnPLegenda.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPLegenda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPLegenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPLegenda.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPLegenda.Location = New System.Drawing.Point(23, 23)
        Me.btnPLegenda.Name = "btnPLegenda"
        Me.btnPLegenda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPLegenda.Size = New System.Drawing.Size(198, 21)
        Me.btnPLegenda.TabIndex = 41
        Me.btnPLegenda.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPLegenda.UseVisualStyleBackColor = False
        Me.btnPLegenda.Visible = False
        '
        'btnRefreshGraph
        '
        Me.btnRefreshGraph.BackColor = System.Drawing.SystemColors.Control
        Me.btnRefreshGraph.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRefreshGraph.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefreshGraph.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefreshGraph.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRefreshGraph.Location = New System.Drawing.Point(243, 23)
        Me.btnRefreshGraph.Name = "btnRefreshGraph"
        Me.btnRefreshGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRefreshGraph.Size = New System.Drawing.Size(198, 21)
        Me.btnRefreshGraph.TabIndex = 42
        Me.btnRefreshGraph.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRefreshGraph.UseVisualStyleBackColor = False
        Me.btnRefreshGraph.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Button14)
        Me.Panel2.Controls.Add(Me.GroupBox8)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.Button6)
        Me.Panel2.Controls.Add(Me.GroupBox6)
        Me.Panel2.Location = New System.Drawing.Point(1092, 330)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(232, 206)
        Me.Panel2.TabIndex = 37
        Me.Panel2.Visible = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.SystemColors.Control
        Me.Button14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button14.Image = CType(resources.GetObject("Button14.Image"), System.Drawing.Image)
        Me.Button14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button14.Location = New System.Drawing.Point(3, 160)
        Me.Button14.Name = "Button14"
        Me.Button14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button14.Size = New System.Drawing.Size(223, 21)
        Me.Button14.TabIndex = 30
        Me.Button14.Text = "True New Chart"
        Me.Button14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button14.UseVisualStyleBackColor = False
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox8.Controls.Add(Me.ComboBox3)
        Me.GroupBox8.Controls.Add(Me.ComboBox2)
        Me.GroupBox8.Controls.Add(Me.ComboBox1)
        Me.GroupBox8.Controls.Add(Me.Label2)
        Me.GroupBox8.Controls.Add(Me.Label1)
        Me.GroupBox8.Controls.Add(Me.Label3)
        Me.GroupBox8.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.ForeColor = System.Drawing.Color.White
        Me.GroupBox8.Location = New System.Drawing.Point(3, 51)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox8.Size = New System.Drawing.Size(223, 59)
        Me.GroupBox8.TabIndex = 29
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = ""
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox3.Location = New System.Drawing.Point(163, 27)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox3.Size = New System.Drawing.Size(41, 20)
        Me.ComboBox3.TabIndex = 12
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox2.Location = New System.Drawing.Point(93, 27)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox2.Size = New System.Drawing.Size(41, 20)
        Me.ComboBox2.TabIndex = 11
        Me.ComboBox2.Text = ""
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox1.Location = New System.Drawing.Point(16, 27)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox1.Size = New System.Drawing.Size(41, 20)
        Me.ComboBox1.TabIndex = 10
        Me.ComboBox1.Text = ""
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(94, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = ""
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(16, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = ""
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(163, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(40, 14)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = ""
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.cbo7A)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(223, 42)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "LinkingVariables"
        '
        'cbo7A
        '
        Me.cbo7A.BackColor = System.Drawing.SystemColors.Window
        Me.cbo7A.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbo7A.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo7A.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo7A.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cbo7A.Location = New System.Drawing.Point(9, 14)
        Me.cbo7A.Name = "cbo7A"
        Me.cbo7A.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbo7A.Size = New System.Drawing.Size(208, 21)
        Me.cbo7A.TabIndex = 12
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.SystemColors.Control
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button6.Enabled = False
        Me.Button6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button6.Location = New System.Drawing.Point(3, 182)
        Me.Button6.Name = "Button6"
        Me.Button6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button6.Size = New System.Drawing.Size(223, 21)
        Me.Button6.TabIndex = 28
        Me.Button6.Text = "Last of Data "
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button6.UseVisualStyleBackColor = False
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox6.Controls.Add(Me.CategoryBox)
        Me.GroupBox6.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.White
        Me.GroupBox6.Location = New System.Drawing.Point(3, 115)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox6.Size = New System.Drawing.Size(223, 42)
        Me.GroupBox6.TabIndex = 24
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "SortModeForSurfacePlot"
        '
        'CategoryBox
        '
        Me.CategoryBox.BackColor = System.Drawing.SystemColors.Window
        Me.CategoryBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.CategoryBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CategoryBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CategoryBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CategoryBox.Location = New System.Drawing.Point(9, 14)
        Me.CategoryBox.Name = "cbo6C"
        Me.CategoryBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CategoryBox.Size = New System.Drawing.Size(208, 21)
        Me.CategoryBox.TabIndex = 10
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.Button15)
        Me.HeaderPanel.Controls.Add(Me.Button2)
        Me.HeaderPanel.Controls.Add(Me.SaveButton)
        Me.HeaderPanel.Controls.Add(Me.CancelButton)
        Me.HeaderPanel.Location = New System.Drawing.Point(1081, 182)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(230, 43)
        Me.HeaderPanel.TabIndex = 43
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button15.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button15.Image = CType(resources.GetObject("Button15.Image"), System.Drawing.Image)
        Me.Button15.Location = New System.Drawing.Point(130, 3)
        Me.Button15.Name = "Button15"
        Me.Button15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button15.Size = New System.Drawing.Size(37, 37)
        Me.Button15.TabIndex = 77
        Me.Button15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button15.UseVisualStyleBackColor = False
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton.Image = CType(resources.GetObject("SaveButton.Image"), System.Drawing.Image)
        Me.SaveButton.Location = New System.Drawing.Point(190, 3)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton.Size = New System.Drawing.Size(37, 37)
        Me.SaveButton.TabIndex = 31
        Me.SaveButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton.ContextMenuStrip = Me.cms10
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.Enabled = False
        Me.CancelButton.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Image = CType(resources.GetObject("CancelButton.Image"), System.Drawing.Image)
        Me.CancelButton.Location = New System.Drawing.Point(5, 3)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(37, 37)
        Me.CancelButton.TabIndex = 29
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.lblElab3)
        Me.FooterPanel.Controls.Add(Me.btnRefreshGraph)
        Me.FooterPanel.Controls.Add(Me.btnPLegenda)
        Me.FooterPanel.Controls.Add(Me.Label5)
        Me.FooterPanel.Controls.Add(Me.PBClip)
        Me.FooterPanel.Location = New System.Drawing.Point(303, 45)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Size = New System.Drawing.Size(672, 623)
        Me.FooterPanel.TabIndex = 44
        '
        'SidePanel
        '
        Me.SidePanel.Controls.Add(Me.PreviewBrowser)
        Me.SidePanel.Controls.Add(Me.ResultsGrid)
        Me.SidePanel.Location = New System.Drawing.Point(260, 45)
        Me.SidePanel.Name = "SidePanel"
        Me.SidePanel.Size = New System.Drawing.Size(614, 515)
        Me.SidePanel.TabIndex = 93
        Me.SidePanel.Visible = False
        '
        'PreviewBrowser
        '
        Me.PreviewBrowser.Location = New System.Drawing.Point(0, 0)
        Me.PreviewBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.PreviewBrowser.Name = "WB1"
        Me.PreviewBrowser.Size = New System.Drawing.Size(614, 515)
        Me.PreviewBrowser.TabIndex = 92
        Me.PreviewBrowser.Visible = False
        '
        'ResultsGrid
        '
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.AllowUserToDeleteRows = False
        Me.ResultsGrid.AllowUserToOrderColumns = True
        Me.ResultsGrid.AllowUserToResizeRows = False
        Me.ResultsGrid.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ResultsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle29
        Me.ResultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid.ContextMenuStrip = Me.RowMenu
        Me.ResultsGrid.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle30.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle30.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ResultsGrid.DefaultCellStyle = DataGridViewCellStyle30
        Me.ResultsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.ResultsGrid.EnableHeadersVisualStyles = False
        Me.ResultsGrid.Location = New System.Drawing.Point(0, 0)
        Me.ResultsGrid.MultiSelect = False
        Me.ResultsGrid.Name = "dg1"
        Me.ResultsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.ResultsGrid.ShowCellToolTips = False
        Me.ResultsGrid.Size = New System.Drawing.Size(614, 515)
        Me.ResultsGrid.TabIndex = 91
        '
        'RowMenu
        '
        Me.RowMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.EditMenuItem})
        Me.RowMenu.Name = "cms3"
        Me.RowMenu.Size = New System.Drawing.Size(206, 48)
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Name = "SortCloudToolStripMenuItem"
        Me.FileMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.FileMenuItem.Text = "Esplora Stessa Variabile"
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = "EditMenuItem"
        Me.EditMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.EditMenuItem.Text = "Svuota Griglie"
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.ExitButton)
        Me.ContentPanel.Controls.Add(Me.ClearButton)
        Me.ContentPanel.Controls.Add(Me.PrintButton)
        Me.ContentPanel.Controls.Add(Me.Button16)
        Me.ContentPanel.Controls.Add(Me.ExportButton)
        Me.ContentPanel.Location = New System.Drawing.Point(1082, 248)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Size = New System.Drawing.Size(230, 43)
        Me.ContentPanel.TabIndex = 94
        Me.ContentPanel.Visible = False
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button16.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button16.Image = CType(resources.GetObject("Button16.Image"), System.Drawing.Image)
        Me.Button16.Location = New System.Drawing.Point(190, 3)
        Me.Button16.Name = "Button16"
        Me.Button16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button16.Size = New System.Drawing.Size(37, 37)
        Me.Button16.TabIndex = 31
        Me.Button16.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button16.UseVisualStyleBackColor = False
        '
        'ExportButton
        '
        Me.ExportButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportButton.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportButton.Image = CType(resources.GetObject("ExportButton.Image"), System.Drawing.Image)
        Me.ExportButton.Location = New System.Drawing.Point(143, 3)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(37, 37)
        Me.ExportButton.TabIndex = 30
        Me.ExportButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'StatusPanel
        '
        Me.StatusPanel.Controls.Add(Me.SubmitButton)
        Me.StatusPanel.Controls.Add(Me.CloseButton)
        Me.StatusPanel.Controls.Add(Me.OptionsGroup)
        Me.StatusPanel.Controls.Add(Me.SearchButton)
        Me.StatusPanel.Controls.Add(Me.ResetButton)
        Me.StatusPanel.Controls.Add(Me.FilterGroup)
        Me.StatusPanel.Controls.Add(Me.ApplyButton)
        Me.StatusPanel.Controls.Add(Me.NextButton)
        Me.StatusPanel.Location = New System.Drawing.Point(1092, 542)
        Me.StatusPanel.Name = "StatusPanel"
        Me.StatusPanel.Size = New System.Drawing.Size(232, 228)
        Me.StatusPanel.TabIndex = 95
        Me.StatusPanel.Visible = False
        '
        'SubmitButton
        '
        Me.SubmitButton.BackColor = System.Drawing.SystemColors.Control
        Me.SubmitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SubmitButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubmitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SubmitButton.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.SubmitButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SubmitButton.Location = New System.Drawing.Point(3, 114)
        Me.SubmitButton.Name = "Button7"
        Me.SubmitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SubmitButton.Size = New System.Drawing.Size(225, 21)
        Me.SubmitButton.TabIndex = 101
        Me.SubmitButton.Text = "True New Chart"
        Me.SubmitButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SubmitButton.UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.SystemColors.Control
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButton.Location = New System.Drawing.Point(3, 5)
        Me.CloseButton.Name = "Button10"
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(223, 21)
        Me.CloseButton.TabIndex = 100
        Me.CloseButton.Text = "Start"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OptionsGroup.Controls.Add(Me.ViewBox)
        Me.OptionsGroup.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionsGroup.ForeColor = System.Drawing.Color.White
        Me.OptionsGroup.Location = New System.Drawing.Point(3, 67)
        Me.OptionsGroup.Name = "GroupBox1"
        Me.OptionsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroup.Size = New System.Drawing.Size(225, 42)
        Me.OptionsGroup.TabIndex = 33
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Measure2"
        '
        'ViewBox
        '
        Me.ViewBox.BackColor = System.Drawing.SystemColors.Window
        Me.ViewBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ViewBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ViewBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ViewBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ViewBox.Location = New System.Drawing.Point(9, 15)
        Me.ViewBox.Name = "cbo7C"
        Me.ViewBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ViewBox.Size = New System.Drawing.Size(208, 21)
        Me.ViewBox.TabIndex = 12
        '
        'SearchButton
        '
        Me.SearchButton.BackColor = System.Drawing.SystemColors.Control
        Me.SearchButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SearchButton.Enabled = False
        Me.SearchButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SearchButton.Location = New System.Drawing.Point(3, 199)
        Me.SearchButton.Name = "Button8"
        Me.SearchButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SearchButton.Size = New System.Drawing.Size(223, 21)
        Me.SearchButton.TabIndex = 31
        Me.SearchButton.Text = "Last of Data "
        Me.SearchButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SearchButton.UseVisualStyleBackColor = False
        '
        'ResetButton
        '
        Me.ResetButton.BackColor = System.Drawing.SystemColors.Control
        Me.ResetButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetButton.Enabled = False
        Me.ResetButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetButton.Location = New System.Drawing.Point(3, 178)
        Me.ResetButton.Name = "Button9"
        Me.ResetButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetButton.Size = New System.Drawing.Size(223, 21)
        Me.ResetButton.TabIndex = 30
        Me.ResetButton.Text = "First of Data "
        Me.ResetButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'FilterGroup
        '
        Me.FilterGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FilterGroup.Controls.Add(Me.SortBox)
        Me.FilterGroup.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterGroup.ForeColor = System.Drawing.Color.White
        Me.FilterGroup.Location = New System.Drawing.Point(3, 25)
        Me.FilterGroup.Name = "GroupBox5"
        Me.FilterGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.FilterGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FilterGroup.Size = New System.Drawing.Size(225, 42)
        Me.FilterGroup.TabIndex = 25
        Me.FilterGroup.TabStop = False
        Me.FilterGroup.Text = "Measure2"
        '
        'SortBox
        '
        Me.SortBox.BackColor = System.Drawing.SystemColors.Window
        Me.SortBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.SortBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SortBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SortBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SortBox.Location = New System.Drawing.Point(9, 14)
        Me.SortBox.Name = "cbo6D"
        Me.SortBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SortBox.Size = New System.Drawing.Size(208, 21)
        Me.SortBox.TabIndex = 12
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.SystemColors.Control
        Me.ApplyButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ApplyButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyButton.Location = New System.Drawing.Point(3, 157)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApplyButton.Size = New System.Drawing.Size(223, 21)
        Me.ApplyButton.TabIndex = 28
        Me.ApplyButton.Text = ""
        Me.ApplyButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'NextButton
        '
        Me.NextButton.BackColor = System.Drawing.SystemColors.Control
        Me.NextButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.NextButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NextButton.Location = New System.Drawing.Point(3, 136)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NextButton.Size = New System.Drawing.Size(223, 21)
        Me.NextButton.TabIndex = 27
        Me.NextButton.Text = ""
        Me.NextButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.NextButton.UseVisualStyleBackColor = False
        '
        'OpenButton
        '
        Me.OpenButton.BackColor = System.Drawing.SystemColors.Control
        Me.OpenButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OpenButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpenButton.Image = CType(resources.GetObject("OpenButton.Image"), System.Drawing.Image)
        Me.OpenButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OpenButton.Location = New System.Drawing.Point(15, 572)
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OpenButton.Size = New System.Drawing.Size(225, 21)
        Me.OpenButton.TabIndex = 96
        Me.OpenButton.Text = "True New Chart"
        Me.OpenButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.OpenButton.UseVisualStyleBackColor = False
        Me.OpenButton.Visible = False
        '
        'MainToolStrip
        '
        Me.MainToolStrip.BackColor = System.Drawing.Color.White
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolButton, Me.HomeToolButton, Me.ShareSplitButton, Me.SearchTextBox})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = "ToolStrip1"
        Me.MainToolStrip.Size = New System.Drawing.Size(1370, 63)
        Me.MainToolStrip.TabIndex = 122
        Me.MainToolStrip.Text = "ToolStrip1"
        '
        'NewToolButton
        '
        Me.NewToolButton.AutoSize = False
        Me.NewToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolButton.Image = CType(resources.GetObject("btnHome.Image"), System.Drawing.Image)
        Me.NewToolButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NewToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolButton.Name = "btnHome"
        Me.NewToolButton.Size = New System.Drawing.Size(60, 60)
        Me.NewToolButton.Text = "Start_Here"
        '
        'HomeToolButton
        '
        Me.HomeToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HomeToolButton.Image = CType(resources.GetObject("btnBck.Image"), System.Drawing.Image)
        Me.HomeToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HomeToolButton.Name = "btnBck"
        Me.HomeToolButton.Size = New System.Drawing.Size(23, 60)
        Me.HomeToolButton.Text = "Back to Contents"
        '
        'ShareSplitButton
        '
        Me.ShareSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintMenuItem, Me.SaveMenuItem})
        Me.ShareSplitButton.Name = "btnElab3"
        Me.ShareSplitButton.Size = New System.Drawing.Size(16, 60)
        Me.ShareSplitButton.Visible = False
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = "btnElabN"
        Me.PrintMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.PrintMenuItem.Text = "Nuovo"
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = "mnuElab3A"
        Me.SaveMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.SaveMenuItem.Text = "Aggiorna"
        '
        'SearchTextBox
        '
        Me.SearchTextBox.BackColor = System.Drawing.Color.White
        Me.SearchTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SearchTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchTextBox.Name = "txtStartTopicEdit"
        Me.SearchTextBox.ReadOnly = True
        Me.SearchTextBox.Size = New System.Drawing.Size(1200, 63)
        Me.SearchTextBox.Text = "TopicEdit"
        '
        'MainForm9
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.InitializeMissingControls()
        Me.ClientSize = New System.Drawing.Size(1370, 749)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.OpenButton)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.StatusPanel)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.SidePanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.PegoCloud1)
        Me.Controls.Add(Me.PesGo1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.FooterPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm9"
        Me.Text = "MainForm9"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dg4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cms3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.cms10.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.DetailsGroup.ResumeLayout(False)
        CType(Me.PBClip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.SidePanel.ResumeLayout(False)
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RowMenu.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.StatusPanel.ResumeLayout(False)
        Me.OptionsGroup.ResumeLayout(False)
        Me.FilterGroup.ResumeLayout(False)
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#Region "Declaration of Global Components of Form"
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents dg4 As DataGridView
    Friend WithEvents cms3 As ContextMenuStrip
    Friend WithEvents GraficoSvettoreToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GraficoSvariable6ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ElabExploreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SvuotaGriglieToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents cbo4A As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbo7B As System.Windows.Forms.ComboBox
    Friend WithEvents cms10 As ContextMenuStrip
    Friend WithEvents tsmuTCM As ToolStripMenuItem
    Friend WithEvents tsmuSortLeft As ToolStripMenuItem
    Friend WithEvents tsmuSortCent As ToolStripMenuItem
    Friend WithEvents tsmuSortRight As ToolStripMenuItem
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents PrintButton As Button
    Friend WithEvents ClearButton As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents PesGo1 As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents PegoCloud1 As Gigasoft.ProEssentials.Pego
    Friend WithEvents Panel7 As Panel
    Friend WithEvents DetailsGroup As GroupBox
    Friend WithEvents PageBox As ComboBox
    Friend WithEvents Button11 As Button
    Friend WithEvents Button12 As Button
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents PBClip As PictureBox
    Friend WithEvents lblElab3 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents btnPLegenda As Button
    Friend WithEvents btnRefreshGraph As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Button14 As Button
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents cbo7A As ComboBox
    Friend WithEvents Button6 As Button
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents CategoryBox As ComboBox
    Friend WithEvents HeaderPanel As Panel
    Friend WithEvents Button15 As Button
    Friend WithEvents FooterPanel As Panel
    Friend WithEvents SidePanel As Panel
    Friend WithEvents PreviewBrowser As WebBrowser
    Friend WithEvents ResultsGrid As DataGridView
    Friend WithEvents RowMenu As ContextMenuStrip
    Friend WithEvents FileMenuItem As ToolStripMenuItem
    Friend WithEvents EditMenuItem As ToolStripMenuItem
    Friend WithEvents ContentPanel As Panel
    Friend WithEvents Button16 As Button
    Friend WithEvents StatusPanel As Panel
    Friend WithEvents SubmitButton As Button
    Friend WithEvents CloseButton As Button
    Friend WithEvents OptionsGroup As GroupBox
    Friend WithEvents ViewBox As ComboBox
    Friend WithEvents SearchButton As Button
    Friend WithEvents ResetButton As Button
    Friend WithEvents FilterGroup As GroupBox
    Friend WithEvents SortBox As ComboBox
    Friend WithEvents ApplyButton As Button
    Friend WithEvents NextButton As Button
    Friend WithEvents OpenButton As Button
    Friend WithEvents MainToolStrip As ToolStrip
    Friend WithEvents NewToolButton As ToolStripButton
    Friend WithEvents HomeToolButton As ToolStripButton
    Friend WithEvents ShareSplitButton As ToolStripSplitButton
    Friend WithEvents PrintMenuItem As ToolStripMenuItem
    Friend WithEvents SaveMenuItem As ToolStripMenuItem
    Friend WithEvents SearchTextBox As ToolStripTextBox
#End Region

End Class
