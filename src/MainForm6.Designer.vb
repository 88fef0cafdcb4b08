Partial Friend NotInheritable Class MainForm6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the controls the handlers use: the toolbar, the choice of counts (GroupBox1), of
    ''' words or segments (GroupBox2) and of subset or window with its three combo boxes
    ''' (GroupBox3), the run buttons, the result grid in Panel1 with its two menus, and the path
    ''' box at the bottom. Sizes and places follow OnFormResize.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeLayout()
        Me._components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.toolStrip = New System.Windows.Forms.ToolStrip
        Me.saveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSplitButton = New System.Windows.Forms.ToolStripSplitButton
        Me.reduceMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.enlargeMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.searchTextBox = New System.Windows.Forms.ToolStripTextBox
        Me.exportToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.Button3 = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CaseCountBox = New System.Windows.Forms.TextBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.WordsTextBox = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.OptionLabel = New System.Windows.Forms.Label
        Me.ComboBox3Label = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox1Label = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.DiagramButton = New System.Windows.Forms.Button
        Me.analysisButton = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me._showValuesMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.heatMapMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me._exportXlsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me._exportCsvMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me._clickHelpMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me._outputCopyMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me._outputClearMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.toolStrip.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolStrip
        '
        Me.toolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.saveToolStripButton, Me.toolStripSplitButton, Me.searchTextBox, Me.exportToolStripButton})
        Me.toolStrip.Location = New System.Drawing.Point(0, 0)
        Me.toolStrip.Size = New System.Drawing.Size(990, 25)
        '
        'saveToolStripButton
        '
        Me.saveToolStripButton.AutoSize = False
        Me.saveToolStripButton.Size = New System.Drawing.Size(24, 22)
        '
        'toolStripSplitButton
        '
        Me.toolStripSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.reduceMenuItem, Me.enlargeMenuItem})
        Me.toolStripSplitButton.AutoSize = False
        Me.toolStripSplitButton.Size = New System.Drawing.Size(36, 22)
        '
        'searchTextBox
        '
        Me.searchTextBox.ReadOnly = True
        Me.searchTextBox.Size = New System.Drawing.Size(400, 25)
        '
        'exportToolStripButton
        '
        Me.exportToolStripButton.AutoSize = False
        Me.exportToolStripButton.Size = New System.Drawing.Size(24, 22)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(8, 35)
        Me.Button3.Size = New System.Drawing.Size(32, 32)
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Controls.Add(Me.DiagramButton)
        Me.Panel2.Controls.Add(Me.analysisButton)
        Me.Panel2.Location = New System.Drawing.Point(5, 72)
        Me.Panel2.Size = New System.Drawing.Size(272, 480)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CaseCountBox)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.WordsTextBox)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(264, 110)
        Me.GroupBox1.TabStop = False
        Me.Label1.Location = New System.Drawing.Point(26, 22)
        Me.Label1.Size = New System.Drawing.Size(140, 18)
        Me.CaseCountBox.Location = New System.Drawing.Point(170, 19)
        Me.CaseCountBox.ReadOnly = True
        Me.CaseCountBox.Size = New System.Drawing.Size(85, 20)
        Me.RadioButton1.Location = New System.Drawing.Point(8, 50)
        Me.RadioButton1.Size = New System.Drawing.Size(16, 16)
        Me.Label2.Location = New System.Drawing.Point(26, 50)
        Me.Label2.Size = New System.Drawing.Size(140, 18)
        Me.TextBox2.Location = New System.Drawing.Point(170, 47)
        Me.TextBox2.Size = New System.Drawing.Size(85, 20)
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(8, 78)
        Me.RadioButton2.Size = New System.Drawing.Size(16, 16)
        Me.Label3.Location = New System.Drawing.Point(26, 78)
        Me.Label3.Size = New System.Drawing.Size(140, 18)
        Me.WordsTextBox.Location = New System.Drawing.Point(170, 75)
        Me.WordsTextBox.Size = New System.Drawing.Size(85, 20)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 118)
        Me.GroupBox2.Size = New System.Drawing.Size(264, 70)
        Me.GroupBox2.TabStop = False
        Me.Label4.Location = New System.Drawing.Point(8, 18)
        Me.Label4.Size = New System.Drawing.Size(250, 18)
        Me.RadioButton3.Enabled = False
        Me.RadioButton3.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton3.Size = New System.Drawing.Size(120, 20)
        Me.RadioButton4.Checked = True
        Me.RadioButton4.Location = New System.Drawing.Point(135, 40)
        Me.RadioButton4.Size = New System.Drawing.Size(120, 20)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.HeaderLabel)
        Me.GroupBox3.Controls.Add(Me.RadioButton5)
        Me.GroupBox3.Controls.Add(Me.RadioButton6)
        Me.GroupBox3.Controls.Add(Me.OptionLabel)
        Me.GroupBox3.Controls.Add(Me.ComboBox3Label)
        Me.GroupBox3.Controls.Add(Me.ComboBox3)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.ComboBox2)
        Me.GroupBox3.Controls.Add(Me.ComboBox1Label)
        Me.GroupBox3.Controls.Add(Me.ComboBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 193)
        Me.GroupBox3.Size = New System.Drawing.Size(264, 220)
        Me.GroupBox3.TabStop = False
        Me.HeaderLabel.Location = New System.Drawing.Point(8, 16)
        Me.HeaderLabel.Size = New System.Drawing.Size(250, 18)
        Me.RadioButton5.Enabled = False
        Me.RadioButton5.Location = New System.Drawing.Point(8, 36)
        Me.RadioButton5.Size = New System.Drawing.Size(120, 20)
        Me.RadioButton6.Checked = True
        Me.RadioButton6.Location = New System.Drawing.Point(135, 36)
        Me.RadioButton6.Size = New System.Drawing.Size(120, 20)
        Me.OptionLabel.Location = New System.Drawing.Point(8, 58)
        Me.OptionLabel.Size = New System.Drawing.Size(250, 18)
        Me.ComboBox3Label.Location = New System.Drawing.Point(8, 80)
        Me.ComboBox3Label.Size = New System.Drawing.Size(250, 16)
        Me.ComboBox3.Enabled = False
        Me.ComboBox3.Location = New System.Drawing.Point(8, 97)
        Me.ComboBox3.Size = New System.Drawing.Size(248, 21)
        Me.Label8.Enabled = False
        Me.Label8.Location = New System.Drawing.Point(8, 124)
        Me.Label8.Size = New System.Drawing.Size(250, 16)
        Me.ComboBox2.Enabled = False
        Me.ComboBox2.Location = New System.Drawing.Point(8, 141)
        Me.ComboBox2.Size = New System.Drawing.Size(248, 21)
        Me.ComboBox1Label.Enabled = False
        Me.ComboBox1Label.Location = New System.Drawing.Point(8, 168)
        Me.ComboBox1Label.Size = New System.Drawing.Size(250, 16)
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.Location = New System.Drawing.Point(8, 185)
        Me.ComboBox1.Size = New System.Drawing.Size(248, 21)
        '
        'DiagramButton
        '
        Me.DiagramButton.Enabled = False
        Me.DiagramButton.Location = New System.Drawing.Point(3, 420)
        Me.DiagramButton.Size = New System.Drawing.Size(264, 26)
        Me.DiagramButton.UseVisualStyleBackColor = True
        '
        'analysisButton
        '
        Me.analysisButton.Enabled = False
        Me.analysisButton.Location = New System.Drawing.Point(3, 450)
        Me.analysisButton.Size = New System.Drawing.Size(264, 26)
        Me.analysisButton.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(8, 560)
        Me.Button4.Size = New System.Drawing.Size(264, 23)
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.Button2)
        Me.Panel3.Location = New System.Drawing.Point(5, 585)
        Me.Panel3.Size = New System.Drawing.Size(272, 36)
        Me.Button1.Location = New System.Drawing.Point(3, 3)
        Me.Button1.Size = New System.Drawing.Size(32, 30)
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button2.Location = New System.Drawing.Point(40, 3)
        Me.Button2.Size = New System.Drawing.Size(32, 30)
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Location = New System.Drawing.Point(283, 35)
        Me.Panel1.Size = New System.Drawing.Size(700, 580)
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.ReadOnly = True
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._showValuesMenuItem, Me.heatMapMenuItem, Me._exportXlsMenuItem, Me._exportCsvMenuItem, Me._clickHelpMenuItem})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._outputCopyMenuItem, Me._outputClearMenuItem})
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(0, 628)
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(990, 20)
        '
        'MainForm6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(990, 650)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.toolStrip)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.toolStrip.ResumeLayout(False)
        Me.toolStrip.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
