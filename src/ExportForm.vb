Partial Friend NotInheritable Class ExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Print dialog created in InitializeComponent; being a component, it is never added to
    ''' Controls.
    ''' </summary>
    Friend WithEvents printDialog2 As System.Windows.Forms.PrintDialog

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportForm))
        Me.toolTipHelper = New System.Windows.Forms.ToolTip(Me._components)
        Me.ActionButton1 = New System.Windows.Forms.Button()
        Me.ActionButton2 = New System.Windows.Forms.Button()
        Me.ActionButton3 = New System.Windows.Forms.Button()
        Me.ItemListBox = New System.Windows.Forms.ListBox()
        Me.actionButton4 = New System.Windows.Forms.Button()
        Me.saveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.fontPicker = New System.Windows.Forms.FontDialog()
        Me.colorPicker = New System.Windows.Forms.ColorDialog()
        Me.openDialog = New System.Windows.Forms.OpenFileDialog()
        Me.printDialog2 = New System.Windows.Forms.PrintDialog()
        Me.ResultsListView = New System.Windows.Forms.ListView()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ValueLabel1 = New System.Windows.Forms.Label()
        Me.ValueLabel2 = New System.Windows.Forms.Label()
        Me.ValueLabel3 = New System.Windows.Forms.Label()
        Me.ValueLabel4 = New System.Windows.Forms.Label()
        Me.OptionRadio1 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio2 = New System.Windows.Forms.RadioButton()
        Me.ActionButton5 = New System.Windows.Forms.Button()
        Me.ActionButton6 = New System.Windows.Forms.Button()
        Me.ActionButton7 = New System.Windows.Forms.Button()
        Me.OptionRadio3 = New System.Windows.Forms.RadioButton()
        Me.optionsGroup = New System.Windows.Forms.GroupBox()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.optionRadio6 = New System.Windows.Forms.RadioButton()
        Me.ZoomLabel = New System.Windows.Forms.Label()
        Me.zoomValueLabel = New System.Windows.Forms.Label()
        Me.ZoomTrackBar = New System.Windows.Forms.TrackBar()
        Me.ActionButton8 = New System.Windows.Forms.Button()
        Me.optionRadio4 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio5 = New System.Windows.Forms.RadioButton()
        Me.CaptionLabel1 = New System.Windows.Forms.Label()
        Me.captionLabel2 = New System.Windows.Forms.Label()
        Me.CaptionLabel3 = New System.Windows.Forms.Label()
        Me.CaptionLabel4 = New System.Windows.Forms.Label()
        Me.CaptionLabel5 = New System.Windows.Forms.Label()
        Me.ImageBox1 = New System.Windows.Forms.PictureBox()
        Me.ImageBox2 = New System.Windows.Forms.PictureBox()
        Me.ImageBox3 = New System.Windows.Forms.PictureBox()
        Me.ImageBox4 = New System.Windows.Forms.PictureBox()
        Me.imageBox5 = New System.Windows.Forms.PictureBox()
        Me.ImageBox6 = New System.Windows.Forms.PictureBox()
        Me.PreviewGroup = New System.Windows.Forms.GroupBox()
        Me.ImageBox7 = New System.Windows.Forms.PictureBox()
        Me.ImageBox8 = New System.Windows.Forms.PictureBox()
        Me.ImageBox9 = New System.Windows.Forms.PictureBox()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.optionsGroup.SuspendLayout()
        CType(Me.ZoomTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PreviewGroup.SuspendLayout()
        CType(Me.ImageBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ActionButton1
        '
        Me.ActionButton1.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.ActionButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ActionButton1.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ActionButton1.Image = CType(resources.GetObject(StringTable.GetString(-1927844485)), System.Drawing.Image)
        Me.ActionButton1.Location = New System.Drawing.Point(317, 520)
        Me.ActionButton1.Name = StringTable.GetString(-1927844590)
        Me.ActionButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ActionButton1.Size = New System.Drawing.Size(37, 37)
        Me.ActionButton1.TabIndex = 54
        Me.ActionButton1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.toolTipHelper.SetToolTip(Me.ActionButton1, StringTable.GetString(-1928069983))
        Me.ActionButton1.UseVisualStyleBackColor = False
        '
        'ActionButton2
        '
        Me.ActionButton2.BackColor = System.Drawing.Color.FromArgb(255, 255, 204)
        Me.ActionButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ActionButton2.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ActionButton2.Image = CType(resources.GetObject(StringTable.GetString(-1927950891)), System.Drawing.Image)
        Me.ActionButton2.Location = New System.Drawing.Point(369, 520)
        Me.ActionButton2.Name = StringTable.GetString(-1927950866)
        Me.ActionButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ActionButton2.Size = New System.Drawing.Size(37, 37)
        Me.ActionButton2.TabIndex = 52
        Me.ActionButton2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.toolTipHelper.SetToolTip(Me.ActionButton2, StringTable.GetString(-1928069955))
        Me.ActionButton2.UseVisualStyleBackColor = False
        '
        'ActionButton3
        '
        Me.ActionButton3.BackColor = System.Drawing.Color.FromArgb(255, 255, 204)
        Me.ActionButton3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ActionButton3.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ActionButton3.Image = CType(resources.GetObject(StringTable.GetString(-1927845037)), System.Drawing.Image)
        Me.ActionButton3.Location = New System.Drawing.Point(472, 520)
        Me.ActionButton3.Name = StringTable.GetString(-1927845015)
        Me.ActionButton3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ActionButton3.Size = New System.Drawing.Size(37, 37)
        Me.ActionButton3.TabIndex = 46
        Me.ActionButton3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.toolTipHelper.SetToolTip(Me.ActionButton3, StringTable.GetString(-1928132091))
        Me.ActionButton3.UseVisualStyleBackColor = False
        '
        'ItemListBox
        '
        Me.ItemListBox.BackColor = System.Drawing.Color.White
        Me.ItemListBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ItemListBox.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemListBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ItemListBox.ItemHeight = 16
        Me.ItemListBox.Location = New System.Drawing.Point(319, 42)
        Me.ItemListBox.Name = StringTable.GetString(-1927951259)
        Me.ItemListBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ItemListBox.Size = New System.Drawing.Size(193, 404)
        Me.ItemListBox.Sorted = True
        Me.ItemListBox.TabIndex = 41
        Me.toolTipHelper.SetToolTip(Me.ItemListBox, StringTable.GetString(-1928070034))
        '
        'actionButton4
        '
        Me.actionButton4.BackColor = System.Drawing.Color.FromArgb(255, 255, 204)
        Me.actionButton4.Cursor = System.Windows.Forms.Cursors.Default
        Me.actionButton4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.actionButton4.Image = CType(resources.GetObject(StringTable.GetString(-1928070108)), System.Drawing.Image)
        Me.actionButton4.Location = New System.Drawing.Point(422, 520)
        Me.actionButton4.Name = StringTable.GetString(-1928070091)
        Me.actionButton4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.actionButton4.Size = New System.Drawing.Size(37, 37)
        Me.actionButton4.TabIndex = 45
        Me.actionButton4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.actionButton4.UseVisualStyleBackColor = False
        '
        'ResultsListView
        '
        Me.ResultsListView.AllowColumnReorder = True
        Me.ResultsListView.AutoArrange = False
        Me.ResultsListView.BackColor = System.Drawing.SystemColors.Window
        Me.ResultsListView.CheckBoxes = True
        Me.ResultsListView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ResultsListView.GridLines = True
        Me.ResultsListView.LabelWrap = False
        Me.ResultsListView.Location = New System.Drawing.Point(12, 42)
        Me.ResultsListView.MultiSelect = False
        Me.ResultsListView.Name = StringTable.GetString(-1927845111)
        Me.ResultsListView.Size = New System.Drawing.Size(251, 515)
        Me.ResultsListView.TabIndex = 51
        Me.ResultsListView.UseCompatibleStateImageBehavior = False
        Me.ResultsListView.View = System.Windows.Forms.View.Details
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.StatusLabel.Location = New System.Drawing.Point(450, 28)
        Me.StatusLabel.Name = StringTable.GetString(-1928070088)
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(65, 13)
        Me.StatusLabel.TabIndex = 49
        Me.StatusLabel.Text = StringTable.GetString(-1928003284)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.Red
        Me.TitleLabel.Location = New System.Drawing.Point(167, 28)
        Me.TitleLabel.Name = StringTable.GetString(-1928069674)
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(105, 17)
        Me.TitleLabel.TabIndex = 48
        Me.TitleLabel.Text = StringTable.GetString(-1928003284)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ValueLabel1
        '
        Me.ValueLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ValueLabel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ValueLabel1.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueLabel1.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.ValueLabel1.Location = New System.Drawing.Point(10, 28)
        Me.ValueLabel1.Name = StringTable.GetString(-1927951015)
        Me.ValueLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValueLabel1.Size = New System.Drawing.Size(149, 17)
        Me.ValueLabel1.TabIndex = 47
        Me.ValueLabel1.Text = StringTable.GetString(-1928069652)
        '
        'ValueLabel2
        '
        Me.ValueLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ValueLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ValueLabel2.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueLabel2.ForeColor = System.Drawing.Color.Black
        Me.ValueLabel2.Location = New System.Drawing.Point(15, 5)
        Me.ValueLabel2.Name = StringTable.GetString(-1928124806)
        Me.ValueLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValueLabel2.Size = New System.Drawing.Size(496, 21)
        Me.ValueLabel2.TabIndex = 44
        Me.ValueLabel2.Text = StringTable.GetString(-1928069756)
        Me.ValueLabel2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ValueLabel3
        '
        Me.ValueLabel3.BackColor = System.Drawing.Color.Transparent
        Me.ValueLabel3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ValueLabel3.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueLabel3.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.ValueLabel3.Location = New System.Drawing.Point(319, 28)
        Me.ValueLabel3.Name = StringTable.GetString(-1927846479)
        Me.ValueLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValueLabel3.Size = New System.Drawing.Size(133, 13)
        Me.ValueLabel3.TabIndex = 43
        Me.ValueLabel3.Text = StringTable.GetString(-1928069702)
        '
        'ValueLabel4
        '
        Me.ValueLabel4.BackColor = System.Drawing.Color.Transparent
        Me.ValueLabel4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ValueLabel4.Font = New System.Drawing.Font(StringTable.GetString(-1927851048), 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueLabel4.ForeColor = System.Drawing.Color.Black
        Me.ValueLabel4.Location = New System.Drawing.Point(151, 2)
        Me.ValueLabel4.Name = StringTable.GetString(-1927851030)
        Me.ValueLabel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValueLabel4.Size = New System.Drawing.Size(248, 21)
        Me.ValueLabel4.TabIndex = 42
        Me.ValueLabel4.Text = StringTable.GetString(-1927851014)
        Me.ValueLabel4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ValueLabel4.Visible = False
        '
        'OptionRadio1
        '
        Me.OptionRadio1.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.OptionRadio1.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionRadio1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionRadio1.Location = New System.Drawing.Point(789, 33)
        Me.OptionRadio1.Name = StringTable.GetString(-1928069806)
        Me.OptionRadio1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionRadio1.Size = New System.Drawing.Size(15, 15)
        Me.OptionRadio1.TabIndex = 25
        Me.OptionRadio1.TabStop = True
        Me.OptionRadio1.UseVisualStyleBackColor = False
        '
        'OptionRadio2
        '
        Me.OptionRadio2.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.OptionRadio2.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionRadio2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionRadio2.Location = New System.Drawing.Point(727, 33)
        Me.OptionRadio2.Name = StringTable.GetString(-1928069790)
        Me.OptionRadio2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionRadio2.Size = New System.Drawing.Size(15, 15)
        Me.OptionRadio2.TabIndex = 24
        Me.OptionRadio2.TabStop = True
        Me.OptionRadio2.UseVisualStyleBackColor = False
        '
        'ActionButton5
        '
        Me.ActionButton5.BackColor = System.Drawing.SystemColors.Control
        Me.ActionButton5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ActionButton5.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButton5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ActionButton5.Location = New System.Drawing.Point(317, 476)
        Me.ActionButton5.Name = StringTable.GetString(-1927951027)
        Me.ActionButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ActionButton5.Size = New System.Drawing.Size(193, 20)
        Me.ActionButton5.TabIndex = 57
        Me.ActionButton5.Text = StringTable.GetString(-1928069774)
        Me.ActionButton5.UseVisualStyleBackColor = False
        '
        'ActionButton6
        '
        Me.ActionButton6.BackColor = System.Drawing.SystemColors.Control
        Me.ActionButton6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ActionButton6.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButton6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ActionButton6.Location = New System.Drawing.Point(318, 455)
        Me.ActionButton6.Name = StringTable.GetString(-1928069870)
        Me.ActionButton6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ActionButton6.Size = New System.Drawing.Size(193, 20)
        Me.ActionButton6.TabIndex = 56
        Me.ActionButton6.Text = StringTable.GetString(-1928069855)
        Me.ActionButton6.UseVisualStyleBackColor = False
        '
        'ActionButton7
        '
        Me.ActionButton7.BackColor = System.Drawing.SystemColors.Control
        Me.ActionButton7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ActionButton7.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButton7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ActionButton7.Location = New System.Drawing.Point(317, 497)
        Me.ActionButton7.Name = StringTable.GetString(-1928069828)
        Me.ActionButton7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ActionButton7.Size = New System.Drawing.Size(193, 20)
        Me.ActionButton7.TabIndex = 55
        Me.ActionButton7.Text = StringTable.GetString(-1928076608)
        Me.ActionButton7.UseVisualStyleBackColor = False
        '
        'OptionRadio3
        '
        Me.OptionRadio3.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.OptionRadio3.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionRadio3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionRadio3.Location = New System.Drawing.Point(856, 33)
        Me.OptionRadio3.Name = StringTable.GetString(-1928076588)
        Me.OptionRadio3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionRadio3.Size = New System.Drawing.Size(15, 15)
        Me.OptionRadio3.TabIndex = 23
        Me.OptionRadio3.TabStop = True
        Me.OptionRadio3.UseVisualStyleBackColor = False
        '
        'optionsGroup
        '
        Me.optionsGroup.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.optionsGroup.Controls.Add(Me.FooterLabel)
        Me.optionsGroup.Controls.Add(Me.optionRadio6)
        Me.optionsGroup.Controls.Add(Me.ZoomLabel)
        Me.optionsGroup.Controls.Add(Me.zoomValueLabel)
        Me.optionsGroup.Controls.Add(Me.ZoomTrackBar)
        Me.optionsGroup.Controls.Add(Me.ActionButton8)
        Me.optionsGroup.Controls.Add(Me.OptionRadio1)
        Me.optionsGroup.Controls.Add(Me.OptionRadio2)
        Me.optionsGroup.Controls.Add(Me.OptionRadio3)
        Me.optionsGroup.Controls.Add(Me.optionRadio4)
        Me.optionsGroup.Controls.Add(Me.OptionRadio5)
        Me.optionsGroup.Controls.Add(Me.CaptionLabel1)
        Me.optionsGroup.Controls.Add(Me.captionLabel2)
        Me.optionsGroup.Controls.Add(Me.CaptionLabel3)
        Me.optionsGroup.Controls.Add(Me.CaptionLabel4)
        Me.optionsGroup.Controls.Add(Me.CaptionLabel5)
        Me.optionsGroup.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optionsGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optionsGroup.Location = New System.Drawing.Point(12, 570)
        Me.optionsGroup.Name = StringTable.GetString(-1928076572)
        Me.optionsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.optionsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optionsGroup.Size = New System.Drawing.Size(1008, 74)
        Me.optionsGroup.TabIndex = 53
        Me.optionsGroup.TabStop = False
        Me.optionsGroup.Text = StringTable.GetString(-1928076566)
        '
        'FooterLabel
        '
        Me.FooterLabel.BackColor = System.Drawing.Color.Transparent
        Me.FooterLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FooterLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLabel.ForeColor = System.Drawing.Color.Black
        Me.FooterLabel.Location = New System.Drawing.Point(565, 33)
        Me.FooterLabel.Name = StringTable.GetString(-1928076656)
        Me.FooterLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FooterLabel.Size = New System.Drawing.Size(36, 17)
        Me.FooterLabel.TabIndex = 121
        Me.FooterLabel.Text = StringTable.GetString(-1927904936)
        Me.FooterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optionRadio6
        '
        Me.optionRadio6.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.optionRadio6.Cursor = System.Windows.Forms.Cursors.Default
        Me.optionRadio6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optionRadio6.Location = New System.Drawing.Point(548, 33)
        Me.optionRadio6.Name = StringTable.GetString(-1928076635)
        Me.optionRadio6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optionRadio6.Size = New System.Drawing.Size(15, 15)
        Me.optionRadio6.TabIndex = 120
        Me.optionRadio6.TabStop = True
        Me.optionRadio6.UseVisualStyleBackColor = False
        '
        'ZoomLabel
        '
        Me.ZoomLabel.BackColor = System.Drawing.Color.Transparent
        Me.ZoomLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ZoomLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomLabel.ForeColor = System.Drawing.Color.Black
        Me.ZoomLabel.Location = New System.Drawing.Point(327, 21)
        Me.ZoomLabel.Name = StringTable.GetString(-1928076619)
        Me.ZoomLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZoomLabel.Size = New System.Drawing.Size(170, 17)
        Me.ZoomLabel.TabIndex = 118
        Me.ZoomLabel.Text = StringTable.GetString(-1928076732)
        Me.ZoomLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'zoomValueLabel
        '
        Me.zoomValueLabel.BackColor = System.Drawing.Color.Transparent
        Me.zoomValueLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.zoomValueLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.zoomValueLabel.ForeColor = System.Drawing.Color.Black
        Me.zoomValueLabel.Location = New System.Drawing.Point(39, 21)
        Me.zoomValueLabel.Name = StringTable.GetString(-1928076722)
        Me.zoomValueLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.zoomValueLabel.Size = New System.Drawing.Size(170, 17)
        Me.zoomValueLabel.TabIndex = 117
        Me.zoomValueLabel.Text = StringTable.GetString(-1928076732)
        '
        'ZoomTrackBar
        '
        Me.ZoomTrackBar.AutoSize = False
        Me.ZoomTrackBar.LargeChange = 2
        Me.ZoomTrackBar.Location = New System.Drawing.Point(60, 41)
        Me.ZoomTrackBar.Name = StringTable.GetString(-1928076707)
        Me.ZoomTrackBar.Size = New System.Drawing.Size(410, 30)
        Me.ZoomTrackBar.SmallChange = 2
        Me.ZoomTrackBar.TabIndex = 119
        Me.ZoomTrackBar.TickFrequency = 5
        Me.ZoomTrackBar.Value = 1
        '
        'ActionButton8
        '
        Me.ActionButton8.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.ActionButton8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ActionButton8.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButton8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ActionButton8.Image = CType(resources.GetObject(StringTable.GetString(-1928076704)), System.Drawing.Image)
        Me.ActionButton8.Location = New System.Drawing.Point(960, 21)
        Me.ActionButton8.Name = StringTable.GetString(-1927991891)
        Me.ActionButton8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ActionButton8.Size = New System.Drawing.Size(37, 37)
        Me.ActionButton8.TabIndex = 116
        Me.ActionButton8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ActionButton8.UseVisualStyleBackColor = False
        '
        'optionRadio4
        '
        Me.optionRadio4.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.optionRadio4.Checked = True
        Me.optionRadio4.Cursor = System.Windows.Forms.Cursors.Default
        Me.optionRadio4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optionRadio4.Location = New System.Drawing.Point(663, 33)
        Me.optionRadio4.Name = StringTable.GetString(-1928076673)
        Me.optionRadio4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optionRadio4.Size = New System.Drawing.Size(15, 15)
        Me.optionRadio4.TabIndex = 22
        Me.optionRadio4.TabStop = True
        Me.optionRadio4.UseVisualStyleBackColor = False
        '
        'OptionRadio5
        '
        Me.OptionRadio5.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.OptionRadio5.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionRadio5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionRadio5.Location = New System.Drawing.Point(608, 33)
        Me.OptionRadio5.Name = StringTable.GetString(-1928076785)
        Me.OptionRadio5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionRadio5.Size = New System.Drawing.Size(15, 15)
        Me.OptionRadio5.TabIndex = 21
        Me.OptionRadio5.TabStop = True
        Me.OptionRadio5.UseVisualStyleBackColor = False
        '
        'CaptionLabel1
        '
        Me.CaptionLabel1.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CaptionLabel1.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel1.ForeColor = System.Drawing.Color.Black
        Me.CaptionLabel1.Location = New System.Drawing.Point(804, 33)
        Me.CaptionLabel1.Name = StringTable.GetString(-1928076769)
        Me.CaptionLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CaptionLabel1.Size = New System.Drawing.Size(37, 15)
        Me.CaptionLabel1.TabIndex = 20
        Me.CaptionLabel1.Text = StringTable.GetString(-1927959522)
        Me.CaptionLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'captionLabel2
        '
        Me.captionLabel2.BackColor = System.Drawing.Color.Transparent
        Me.captionLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.captionLabel2.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.captionLabel2.ForeColor = System.Drawing.Color.Black
        Me.captionLabel2.Location = New System.Drawing.Point(742, 33)
        Me.captionLabel2.Name = StringTable.GetString(-1928076756)
        Me.captionLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.captionLabel2.Size = New System.Drawing.Size(37, 15)
        Me.captionLabel2.TabIndex = 19
        Me.captionLabel2.Text = StringTable.GetString(-1927959519)
        Me.captionLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CaptionLabel3
        '
        Me.CaptionLabel3.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CaptionLabel3.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel3.ForeColor = System.Drawing.Color.Black
        Me.CaptionLabel3.Location = New System.Drawing.Point(871, 33)
        Me.CaptionLabel3.Name = StringTable.GetString(-1928076751)
        Me.CaptionLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CaptionLabel3.Size = New System.Drawing.Size(73, 15)
        Me.CaptionLabel3.TabIndex = 18
        Me.CaptionLabel3.Text = StringTable.GetString(-1928076350)
        Me.CaptionLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CaptionLabel4
        '
        Me.CaptionLabel4.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CaptionLabel4.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel4.ForeColor = System.Drawing.Color.Black
        Me.CaptionLabel4.Location = New System.Drawing.Point(678, 33)
        Me.CaptionLabel4.Name = StringTable.GetString(-1928076335)
        Me.CaptionLabel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CaptionLabel4.Size = New System.Drawing.Size(44, 15)
        Me.CaptionLabel4.TabIndex = 17
        Me.CaptionLabel4.Text = StringTable.GetString(-1927959500)
        Me.CaptionLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CaptionLabel5
        '
        Me.CaptionLabel5.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CaptionLabel5.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel5.ForeColor = System.Drawing.Color.Black
        Me.CaptionLabel5.Location = New System.Drawing.Point(624, 33)
        Me.CaptionLabel5.Name = StringTable.GetString(-1928076314)
        Me.CaptionLabel5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CaptionLabel5.Size = New System.Drawing.Size(33, 17)
        Me.CaptionLabel5.TabIndex = 16
        Me.CaptionLabel5.Text = StringTable.GetString(-1927959489)
        Me.CaptionLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImageBox1
        '
        Me.ImageBox1.BackColor = System.Drawing.Color.White
        Me.ImageBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImageBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ImageBox1.Location = New System.Drawing.Point(8, 9)
        Me.ImageBox1.Name = StringTable.GetString(-1928128727)
        Me.ImageBox1.Size = New System.Drawing.Size(130, 130)
        Me.ImageBox1.TabIndex = 77
        Me.ImageBox1.TabStop = False
        '
        'ImageBox2
        '
        Me.ImageBox2.BackColor = System.Drawing.Color.White
        Me.ImageBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImageBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ImageBox2.Location = New System.Drawing.Point(170, 9)
        Me.ImageBox2.Name = StringTable.GetString(-1928128737)
        Me.ImageBox2.Size = New System.Drawing.Size(130, 130)
        Me.ImageBox2.TabIndex = 78
        Me.ImageBox2.TabStop = False
        '
        'ImageBox3
        '
        Me.ImageBox3.BackColor = System.Drawing.Color.White
        Me.ImageBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImageBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ImageBox3.Location = New System.Drawing.Point(8, 179)
        Me.ImageBox3.Name = StringTable.GetString(-1927959069)
        Me.ImageBox3.Size = New System.Drawing.Size(130, 130)
        Me.ImageBox3.TabIndex = 79
        Me.ImageBox3.TabStop = False
        '
        'ImageBox4
        '
        Me.ImageBox4.BackColor = System.Drawing.Color.White
        Me.ImageBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImageBox4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ImageBox4.Location = New System.Drawing.Point(170, 179)
        Me.ImageBox4.Name = StringTable.GetString(-1927959043)
        Me.ImageBox4.Size = New System.Drawing.Size(130, 130)
        Me.ImageBox4.TabIndex = 80
        Me.ImageBox4.TabStop = False
        '
        'imageBox5
        '
        Me.imageBox5.BackColor = System.Drawing.Color.White
        Me.imageBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imageBox5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imageBox5.Location = New System.Drawing.Point(8, 351)
        Me.imageBox5.Name = StringTable.GetString(-1927965969)
        Me.imageBox5.Size = New System.Drawing.Size(130, 130)
        Me.imageBox5.TabIndex = 81
        Me.imageBox5.TabStop = False
        '
        'ImageBox6
        '
        Me.ImageBox6.BackColor = System.Drawing.Color.White
        Me.ImageBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImageBox6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ImageBox6.InitialImage = My.Resources.LoadingImage
        Me.ImageBox6.Location = New System.Drawing.Point(170, 351)
        Me.ImageBox6.Name = StringTable.GetString(-1928076310)
        Me.ImageBox6.Size = New System.Drawing.Size(130, 130)
        Me.ImageBox6.TabIndex = 82
        Me.ImageBox6.TabStop = False
        '
        'PreviewGroup
        '
        Me.PreviewGroup.Controls.Add(Me.ImageBox7)
        Me.PreviewGroup.Controls.Add(Me.ImageBox8)
        Me.PreviewGroup.Controls.Add(Me.ImageBox9)
        Me.PreviewGroup.Controls.Add(Me.ImageBox6)
        Me.PreviewGroup.Controls.Add(Me.imageBox5)
        Me.PreviewGroup.Controls.Add(Me.ImageBox4)
        Me.PreviewGroup.Controls.Add(Me.ImageBox3)
        Me.PreviewGroup.Controls.Add(Me.ImageBox2)
        Me.PreviewGroup.Controls.Add(Me.ImageBox1)
        Me.PreviewGroup.Location = New System.Drawing.Point(552, 59)
        Me.PreviewGroup.Name = StringTable.GetString(-1927889570)
        Me.PreviewGroup.Size = New System.Drawing.Size(468, 498)
        Me.PreviewGroup.TabIndex = 83
        Me.PreviewGroup.TabStop = False
        '
        'ImageBox7
        '
        Me.ImageBox7.BackColor = System.Drawing.Color.White
        Me.ImageBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImageBox7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ImageBox7.Location = New System.Drawing.Point(331, 351)
        Me.ImageBox7.Name = StringTable.GetString(-1928076295)
        Me.ImageBox7.Size = New System.Drawing.Size(130, 130)
        Me.ImageBox7.TabIndex = 85
        Me.ImageBox7.TabStop = False
        '
        'ImageBox8
        '
        Me.ImageBox8.BackColor = System.Drawing.Color.White
        Me.ImageBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImageBox8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ImageBox8.Location = New System.Drawing.Point(331, 9)
        Me.ImageBox8.Name = StringTable.GetString(-1928076395)
        Me.ImageBox8.Size = New System.Drawing.Size(130, 130)
        Me.ImageBox8.TabIndex = 84
        Me.ImageBox8.TabStop = False
        '
        'ImageBox9
        '
        Me.ImageBox9.BackColor = System.Drawing.Color.White
        Me.ImageBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImageBox9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ImageBox9.Location = New System.Drawing.Point(331, 179)
        Me.ImageBox9.Name = StringTable.GetString(-1928076389)
        Me.ImageBox9.Size = New System.Drawing.Size(130, 130)
        Me.ImageBox9.TabIndex = 83
        Me.ImageBox9.TabStop = False
        '
        'NoteLabel
        '
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.NoteLabel.Font = New System.Drawing.Font(StringTable.GetString(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteLabel.ForeColor = System.Drawing.Color.Black
        Me.NoteLabel.Location = New System.Drawing.Point(565, 42)
        Me.NoteLabel.Name = StringTable.GetString(-1927959153)
        Me.NoteLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NoteLabel.Size = New System.Drawing.Size(455, 21)
        Me.NoteLabel.TabIndex = 84
        Me.NoteLabel.Text = StringTable.GetString(-1927959139)
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ExportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.ClientSize = New System.Drawing.Size(1032, 649)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.PreviewGroup)
        Me.Controls.Add(Me.actionButton4)
        Me.Controls.Add(Me.ResultsListView)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.ValueLabel1)
        Me.Controls.Add(Me.ValueLabel2)
        Me.Controls.Add(Me.ValueLabel3)
        Me.Controls.Add(Me.ValueLabel4)
        Me.Controls.Add(Me.ActionButton5)
        Me.Controls.Add(Me.ActionButton6)
        Me.Controls.Add(Me.ActionButton7)
        Me.Controls.Add(Me.ActionButton1)
        Me.Controls.Add(Me.optionsGroup)
        Me.Controls.Add(Me.ActionButton2)
        Me.Controls.Add(Me.ActionButton3)
        Me.Controls.Add(Me.ItemListBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.GetString(-1928076362)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable.GetString(-1927867645)
        Me.optionsGroup.ResumeLayout(False)
        CType(Me.ZoomTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PreviewGroup.ResumeLayout(False)
        CType(Me.ImageBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
