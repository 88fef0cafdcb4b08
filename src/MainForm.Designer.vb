Partial Class MainForm
    Inherits Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ZoomInButton = New System.Windows.Forms.Button()
        Me.ZoomOutButton = New System.Windows.Forms.Button()
        Me.TitleTextBox = New System.Windows.Forms.TextBox()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.ColorSet = New System.Windows.Forms.ComboBox()
        Me.CopyButton = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.LoadButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.MainChart = New Gigasoft.ProEssentials.Pego()
        Me.Chart3D = New Gigasoft.ProEssentials.Pe3do()
        Me.GraphChart = New Gigasoft.ProEssentials.Pesgo()
        Me.IconList = New System.Windows.Forms.ImageList(Me._components)
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.SeriesCombo = New System.Windows.Forms.ComboBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.FontFamilyCombo = New System.Windows.Forms.ComboBox()
        Me.StyleGroup = New System.Windows.Forms.GroupBox()
        Me.ThemeGroup = New System.Windows.Forms.GroupBox()
        Me.ThemeCombo = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.EditSet = New System.Windows.Forms.Button()
        Me.LeftCombo = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.MarkerCombo = New System.Windows.Forms.ComboBox()
        Me.ScaleGroup = New System.Windows.Forms.GroupBox()
        Me.PieChart = New Gigasoft.ProEssentials.Pepco()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.RightPanel = New System.Windows.Forms.Panel()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolStripOpenButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripPrintButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripExportButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSearchBox = New System.Windows.Forms.ToolStripTextBox()
        Me.OptionsGroup.SuspendLayout()
        Me.StyleGroup.SuspendLayout()
        Me.ThemeGroup.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OptionsGroup.Controls.Add(Me.OkButton)
        Me.OptionsGroup.Controls.Add(Me.Button10)
        Me.OptionsGroup.Controls.Add(Me.PrintButton)
        Me.OptionsGroup.Controls.Add(Me.ZoomInButton)
        Me.OptionsGroup.Controls.Add(Me.ZoomOutButton)
        Me.OptionsGroup.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionsGroup.ForeColor = System.Drawing.Color.White
        Me.OptionsGroup.Location = New System.Drawing.Point(5, 5)
        Me.OptionsGroup.Name = StringTable.bst(-1927978718)
        Me.OptionsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroup.Size = New System.Drawing.Size(167, 148)
        Me.OptionsGroup.TabIndex = 69
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = StringTable.bst(-1927978691)
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.SystemColors.Control
        Me.OkButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OkButton.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 6.25!, System.Drawing.FontStyle.Bold)
        Me.OkButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OkButton.Image = My.Resources.ebf()
        Me.OkButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OkButton.Location = New System.Drawing.Point(12, 17)
        Me.OkButton.Name = StringTable.bst(-1927868139)
        Me.OkButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OkButton.Size = New System.Drawing.Size(145, 20)
        Me.OkButton.TabIndex = 98
        Me.OkButton.Text = StringTable.bst(-1927868124)
        Me.OkButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.SystemColors.Control
        Me.Button10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button10.Font = New System.Drawing.Font(StringTable.bst(-1927846798), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button10.Location = New System.Drawing.Point(12, 118)
        Me.Button10.Name = StringTable.bst(-1927977277)
        Me.Button10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button10.Size = New System.Drawing.Size(145, 20)
        Me.Button10.TabIndex = 48
        Me.Button10.Text = StringTable.bst(-1927977253)
        Me.Button10.UseVisualStyleBackColor = False
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.SystemColors.Control
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.Font = New System.Drawing.Font(StringTable.bst(-1927846798), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Location = New System.Drawing.Point(12, 92)
        Me.PrintButton.Name = StringTable.bst(-1927977228)
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(145, 20)
        Me.PrintButton.TabIndex = 46
        Me.PrintButton.Text = StringTable.bst(-1927977221)
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'ZoomInButton
        '
        Me.ZoomInButton.BackColor = System.Drawing.SystemColors.Control
        Me.ZoomInButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ZoomInButton.Font = New System.Drawing.Font(StringTable.bst(-1927846798), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomInButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZoomInButton.Location = New System.Drawing.Point(12, 67)
        Me.ZoomInButton.Name = StringTable.bst(-1927977323)
        Me.ZoomInButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZoomInButton.Size = New System.Drawing.Size(145, 20)
        Me.ZoomInButton.TabIndex = 45
        Me.ZoomInButton.Text = StringTable.bst(-1927977318)
        Me.ZoomInButton.UseVisualStyleBackColor = False
        '
        'ZoomOutButton
        '
        Me.ZoomOutButton.BackColor = System.Drawing.SystemColors.Control
        Me.ZoomOutButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ZoomOutButton.Font = New System.Drawing.Font(StringTable.bst(-1927846798), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomOutButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZoomOutButton.Location = New System.Drawing.Point(12, 43)
        Me.ZoomOutButton.Name = StringTable.bst(-1927977302)
        Me.ZoomOutButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZoomOutButton.Size = New System.Drawing.Size(145, 20)
        Me.ZoomOutButton.TabIndex = 44
        Me.ZoomOutButton.Text = StringTable.bst(-1927977403)
        Me.ZoomOutButton.UseVisualStyleBackColor = False
        '
        'TitleTextBox
        '
        Me.TitleTextBox.AcceptsReturn = True
        Me.TitleTextBox.BackColor = System.Drawing.Color.White
        Me.TitleTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TitleTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TitleTextBox.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TitleTextBox.Location = New System.Drawing.Point(3, 544)
        Me.TitleTextBox.MaxLength = 0
        Me.TitleTextBox.Name = StringTable.bst(-1927844848)
        Me.TitleTextBox.ReadOnly = True
        Me.TitleTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleTextBox.Size = New System.Drawing.Size(790, 11)
        Me.TitleTextBox.TabIndex = 76
        Me.TitleTextBox.Text = StringTable.bst(-1927844832)
        '
        'ResetButton
        '
        Me.ResetButton.BackColor = System.Drawing.SystemColors.Control
        Me.ResetButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetButton.Font = New System.Drawing.Font(StringTable.bst(-1927846798), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetButton.Location = New System.Drawing.Point(4, 394)
        Me.ResetButton.Name = StringTable.bst(-1927977389)
        Me.ResetButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetButton.Size = New System.Drawing.Size(167, 20)
        Me.ResetButton.TabIndex = 82
        Me.ResetButton.Text = StringTable.bst(-1927977374)
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'ColorSet
        '
        Me.ColorSet.BackColor = System.Drawing.SystemColors.Window
        Me.ColorSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.ColorSet.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColorSet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ColorSet.Location = New System.Drawing.Point(186, 9)
        Me.ColorSet.Name = StringTable.bst(-1927977352)
        Me.ColorSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ColorSet.Size = New System.Drawing.Size(41, 21)
        Me.ColorSet.TabIndex = 80
        Me.ToolTip1.SetToolTip(Me.ColorSet, StringTable.bst(-1927977461))
        Me.ColorSet.Visible = False
        '
        'CopyButton
        '
        Me.CopyButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CopyButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CopyButton.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopyButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CopyButton.Image = CType(resources.GetObject(StringTable.bst(-1927844811)), System.Drawing.Image)
        Me.CopyButton.Location = New System.Drawing.Point(134, 1)
        Me.CopyButton.Name = StringTable.bst(-1927844403)
        Me.CopyButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CopyButton.Size = New System.Drawing.Size(37, 37)
        Me.CopyButton.TabIndex = 71
        Me.CopyButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.CopyButton, StringTable.bst(-1927844385))
        Me.CopyButton.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Image = CType(resources.GetObject(StringTable.bst(-1927845037)), System.Drawing.Image)
        Me.Command2.Location = New System.Drawing.Point(89, 1)
        Me.Command2.Name = StringTable.bst(-1927845015)
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(37, 37)
        Me.Command2.TabIndex = 72
        Me.Command2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Command2, StringTable.bst(-1927844368))
        Me.Command2.UseVisualStyleBackColor = False
        '
        'LoadButton
        '
        Me.LoadButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LoadButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.LoadButton.Enabled = False
        Me.LoadButton.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LoadButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LoadButton.Image = CType(resources.GetObject(StringTable.bst(-1927844439)), System.Drawing.Image)
        Me.LoadButton.Location = New System.Drawing.Point(44, 1)
        Me.LoadButton.Name = StringTable.bst(-1927844542)
        Me.LoadButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LoadButton.Size = New System.Drawing.Size(37, 37)
        Me.LoadButton.TabIndex = 74
        Me.LoadButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.LoadButton, StringTable.bst(-1927844515))
        Me.LoadButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.Enabled = False
        Me.CancelButton.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Image = CType(resources.GetObject(StringTable.bst(-1927844485)), System.Drawing.Image)
        Me.CancelButton.Location = New System.Drawing.Point(1, 1)
        Me.CancelButton.Name = StringTable.bst(-1927844590)
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(37, 37)
        Me.CancelButton.TabIndex = 76
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.CancelButton, StringTable.bst(-1927844573))
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'MainChart
        '
        Me.MainChart.Location = New System.Drawing.Point(6, 5)
        Me.MainChart.Name = StringTable.bst(-1927851491)
        Me.MainChart.Size = New System.Drawing.Size(597, 504)
        Me.MainChart.TabIndex = 89
        Me.MainChart.Text = StringTable.bst(-1927851491)
        Me.MainChart.Visible = False
        '
        'Chart3D
        '
        Me.Chart3D.Location = New System.Drawing.Point(6, 5)
        Me.Chart3D.Name = StringTable.bst(-1927851487)
        Me.Chart3D.Size = New System.Drawing.Size(597, 504)
        Me.Chart3D.TabIndex = 88
        Me.Chart3D.Text = StringTable.bst(-1927851487)
        Me.Chart3D.Visible = False
        '
        'GraphChart
        '
        Me.GraphChart.Location = New System.Drawing.Point(6, 5)
        Me.GraphChart.Name = StringTable.bst(-1927851466)
        Me.GraphChart.Size = New System.Drawing.Size(597, 504)
        Me.GraphChart.TabIndex = 87
        Me.GraphChart.Text = StringTable.bst(-1927851466)
        Me.GraphChart.Visible = False
        '
        'IconList
        '
        Me.IconList.ImageStream = CType(resources.GetObject(StringTable.bst(-1927851461)), System.Windows.Forms.ImageListStreamer)
        Me.IconList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.IconList.Images.SetKeyName(0, "")
        Me.IconList.Images.SetKeyName(1, "")
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 250
        '
        'SeriesCombo
        '
        Me.SeriesCombo.BackColor = System.Drawing.SystemColors.Window
        Me.SeriesCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.SeriesCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SeriesCombo.Enabled = False
        Me.SeriesCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SeriesCombo.Location = New System.Drawing.Point(12, 122)
        Me.SeriesCombo.Name = StringTable.bst(-1927977437)
        Me.SeriesCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SeriesCombo.Size = New System.Drawing.Size(145, 21)
        Me.SeriesCombo.TabIndex = 30
        '
        'FontFamilyCombo
        '
        Me.FontFamilyCombo.BackColor = System.Drawing.SystemColors.Window
        Me.FontFamilyCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.FontFamilyCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontFamilyCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FontFamilyCombo.Location = New System.Drawing.Point(12, 146)
        Me.FontFamilyCombo.Name = StringTable.bst(-1927851101)
        Me.FontFamilyCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FontFamilyCombo.Size = New System.Drawing.Size(144, 21)
        Me.FontFamilyCombo.TabIndex = 18
        '
        'StyleGroup
        '
        Me.StyleGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.StyleGroup.Controls.Add(Me.ThemeGroup)
        Me.StyleGroup.Controls.Add(Me.Button2)
        Me.StyleGroup.Controls.Add(Me.EditSet)
        Me.StyleGroup.Controls.Add(Me.SeriesCombo)
        Me.StyleGroup.Controls.Add(Me.FontFamilyCombo)
        Me.StyleGroup.Controls.Add(Me.LeftCombo)
        Me.StyleGroup.Controls.Add(Me.GroupBox2)
        Me.StyleGroup.Controls.Add(Me.MarkerCombo)
        Me.StyleGroup.Controls.Add(Me.ScaleGroup)
        Me.StyleGroup.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StyleGroup.ForeColor = System.Drawing.Color.White
        Me.StyleGroup.Location = New System.Drawing.Point(5, 159)
        Me.StyleGroup.Name = StringTable.bst(-1927851087)
        Me.StyleGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.StyleGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StyleGroup.Size = New System.Drawing.Size(167, 229)
        Me.StyleGroup.TabIndex = 68
        Me.StyleGroup.TabStop = False
        Me.StyleGroup.Text = StringTable.bst(-1927851188)
        '
        'ThemeGroup
        '
        Me.ThemeGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ThemeGroup.Controls.Add(Me.ThemeCombo)
        Me.ThemeGroup.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemeGroup.ForeColor = System.Drawing.Color.White
        Me.ThemeGroup.Location = New System.Drawing.Point(12, 172)
        Me.ThemeGroup.Name = StringTable.bst(-1927977410)
        Me.ThemeGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.ThemeGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThemeGroup.Size = New System.Drawing.Size(144, 41)
        Me.ThemeGroup.TabIndex = 99
        Me.ThemeGroup.TabStop = False
        Me.ThemeGroup.Text = StringTable.bst(-1927977012)
        '
        'ThemeCombo
        '
        Me.ThemeCombo.BackColor = System.Drawing.SystemColors.Window
        Me.ThemeCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ThemeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ThemeCombo.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ThemeCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ThemeCombo.Location = New System.Drawing.Point(7, 14)
        Me.ThemeCombo.Name = StringTable.bst(-1927976992)
        Me.ThemeCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThemeCombo.Size = New System.Drawing.Size(129, 21)
        Me.ThemeCombo.TabIndex = 17
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.Font = New System.Drawing.Font(StringTable.bst(-1927846798), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(11, 46)
        Me.Button2.Name = StringTable.bst(-1927976970)
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(145, 20)
        Me.Button2.TabIndex = 98
        Me.Button2.Text = StringTable.bst(-1927977082)
        Me.Button2.UseVisualStyleBackColor = False
        '
        'EditSet
        '
        Me.EditSet.BackColor = System.Drawing.SystemColors.Control
        Me.EditSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.EditSet.Font = New System.Drawing.Font(StringTable.bst(-1927846798), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EditSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EditSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EditSet.Location = New System.Drawing.Point(12, 20)
        Me.EditSet.Name = StringTable.bst(-1927867533)
        Me.EditSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EditSet.Size = New System.Drawing.Size(145, 22)
        Me.EditSet.TabIndex = 97
        Me.EditSet.Text = StringTable.bst(-1927977060)
        Me.EditSet.UseVisualStyleBackColor = False
        '
        'LeftCombo
        '
        Me.LeftCombo.BackColor = System.Drawing.SystemColors.Window
        Me.LeftCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LeftCombo.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LeftCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LeftCombo.Location = New System.Drawing.Point(22, 87)
        Me.LeftCombo.Name = StringTable.bst(-1927851138)
        Me.LeftCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LeftCombo.Size = New System.Drawing.Size(41, 21)
        Me.LeftCombo.TabIndex = 40
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox2.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(14, 73)
        Me.GroupBox2.Name = StringTable.bst(-1927851249)
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(57, 45)
        Me.GroupBox2.TabIndex = 41
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = StringTable.bst(-1927851236)
        '
        'MarkerCombo
        '
        Me.MarkerCombo.BackColor = System.Drawing.SystemColors.Window
        Me.MarkerCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.MarkerCombo.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarkerCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MarkerCombo.Location = New System.Drawing.Point(108, 86)
        Me.MarkerCombo.Name = StringTable.bst(-1927851231)
        Me.MarkerCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MarkerCombo.Size = New System.Drawing.Size(41, 21)
        Me.MarkerCombo.TabIndex = 42
        '
        'ScaleGroup
        '
        Me.ScaleGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ScaleGroup.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScaleGroup.ForeColor = System.Drawing.Color.White
        Me.ScaleGroup.Location = New System.Drawing.Point(99, 72)
        Me.ScaleGroup.Name = StringTable.bst(-1927851204)
        Me.ScaleGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.ScaleGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScaleGroup.Size = New System.Drawing.Size(57, 45)
        Me.ScaleGroup.TabIndex = 43
        Me.ScaleGroup.TabStop = False
        Me.ScaleGroup.Text = StringTable.bst(-1927851839)
        '
        'PieChart
        '
        Me.PieChart.Location = New System.Drawing.Point(6, 5)
        Me.PieChart.Name = StringTable.bst(-1927977043)
        Me.PieChart.Size = New System.Drawing.Size(597, 504)
        Me.PieChart.TabIndex = 90
        Me.PieChart.Text = StringTable.bst(-1927977043)
        Me.PieChart.Visible = False
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.PieChart)
        Me.LeftPanel.Controls.Add(Me.MainChart)
        Me.LeftPanel.Controls.Add(Me.Chart3D)
        Me.LeftPanel.Controls.Add(Me.GraphChart)
        Me.LeftPanel.Location = New System.Drawing.Point(186, 27)
        Me.LeftPanel.Name = StringTable.bst(-1927851818)
        Me.LeftPanel.Size = New System.Drawing.Size(614, 515)
        Me.LeftPanel.TabIndex = 92
        '
        'RightPanel
        '
        Me.RightPanel.Controls.Add(Me.OptionsGroup)
        Me.RightPanel.Controls.Add(Me.ResetButton)
        Me.RightPanel.Controls.Add(Me.StyleGroup)
        Me.RightPanel.Location = New System.Drawing.Point(1, 27)
        Me.RightPanel.Name = StringTable.bst(-1927851789)
        Me.RightPanel.Size = New System.Drawing.Size(178, 426)
        Me.RightPanel.TabIndex = 94
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BottomPanel.Controls.Add(Me.CancelButton)
        Me.BottomPanel.Controls.Add(Me.CopyButton)
        Me.BottomPanel.Controls.Add(Me.Command2)
        Me.BottomPanel.Controls.Add(Me.LoadButton)
        Me.BottomPanel.Location = New System.Drawing.Point(3, 593)
        Me.BottomPanel.Name = StringTable.bst(-1927851629)
        Me.BottomPanel.Size = New System.Drawing.Size(177, 43)
        Me.BottomPanel.TabIndex = 95
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Location = New System.Drawing.Point(399, 1)
        Me.StatusLabel.Name = StringTable.bst(-1927851613)
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(401, 17)
        Me.StatusLabel.TabIndex = 96
        Me.StatusLabel.Text = StringTable.bst(-1927851599)
        Me.StatusLabel.Visible = False
        '
        'MainToolStrip
        '
        Me.MainToolStrip.BackColor = System.Drawing.Color.White
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripOpenButton, Me.ToolStripPrintButton, Me.ToolStripExportButton, Me.ToolStripSearchBox})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = StringTable.bst(-1927851744)
        Me.MainToolStrip.Size = New System.Drawing.Size(1211, 63)
        Me.MainToolStrip.TabIndex = 122
        Me.MainToolStrip.Text = StringTable.bst(-1927851744)
        '
        'ToolStripOpenButton
        '
        Me.ToolStripOpenButton.AutoSize = False
        Me.ToolStripOpenButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripOpenButton.Image = CType(resources.GetObject(StringTable.bst(-1927851727)), System.Drawing.Image)
        Me.ToolStripOpenButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripOpenButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripOpenButton.Name = StringTable.bst(-1927850282)
        Me.ToolStripOpenButton.Size = New System.Drawing.Size(60, 60)
        Me.ToolStripOpenButton.Text = StringTable.bst(-1927850259)
        '
        'ToolStripPrintButton
        '
        Me.ToolStripPrintButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripPrintButton.Image = My.Resources.fcl()
        Me.ToolStripPrintButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripPrintButton.Name = StringTable.bst(-1927850255)
        Me.ToolStripPrintButton.Size = New System.Drawing.Size(23, 60)
        Me.ToolStripPrintButton.Text = StringTable.bst(-1927850360)
        '
        'ToolStripExportButton
        '
        Me.ToolStripExportButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.HelpMenuItem})
        Me.ToolStripExportButton.Name = StringTable.bst(-1927850330)
        Me.ToolStripExportButton.Size = New System.Drawing.Size(16, 60)
        Me.ToolStripExportButton.Visible = False
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Name = StringTable.bst(-1927850312)
        Me.FileMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.FileMenuItem.Text = StringTable.bst(-1927850402)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = StringTable.bst(-1927850397)
        Me.HelpMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.HelpMenuItem.Text = StringTable.bst(-1927850494)
        '
        'ToolStripSearchBox
        '
        Me.ToolStripSearchBox.BackColor = System.Drawing.Color.White
        Me.ToolStripSearchBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripSearchBox.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSearchBox.Name = StringTable.bst(-1927850480)
        Me.ToolStripSearchBox.ReadOnly = True
        Me.ToolStripSearchBox.Size = New System.Drawing.Size(1200, 14)
        Me.ToolStripSearchBox.Text = StringTable.bst(-1927850456)
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1211, 734)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.TitleTextBox)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.RightPanel)
        Me.Controls.Add(Me.LeftPanel)
        Me.Controls.Add(Me.ColorSet)
        Me.Icon = CType(resources.GetObject(StringTable.bst(-1927845240)), System.Drawing.Icon)
        Me.Name = StringTable.bst(-1927977038)
        Me.Text = StringTable.bst(-1927850107)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.OptionsGroup.ResumeLayout(False)
        Me.StyleGroup.ResumeLayout(False)
        Me.ThemeGroup.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
