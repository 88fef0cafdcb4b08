<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm4
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal e As Boolean)
        Try
            If e AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(e)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm4))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ColorPickerDialog = New System.Windows.Forms.ColorDialog()
        Me.PrintSetupDialog = New System.Windows.Forms.PrintDialog()
        Me.AnalyzeButton = New System.Windows.Forms.Button()
        Me.RestoreButton = New System.Windows.Forms.Button()
        Me.CoordinateButton = New System.Windows.Forms.Button()
        Me.FontPickerDialog = New System.Windows.Forms.FontDialog()
        Me.ButtonImages = New System.Windows.Forms.ImageList(Me.components)
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.InstructionsLabel = New System.Windows.Forms.Label()
        Me.LayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.LayoutPanel.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AnalyzeButton
        '
        Me.AnalyzeButton.BackColor = System.Drawing.SystemColors.Control
        Me.AnalyzeButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.AnalyzeButton.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AnalyzeButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AnalyzeButton.Location = New System.Drawing.Point(5, 509)
        Me.AnalyzeButton.Name = StringTable.bst(-1927991891)
        Me.AnalyzeButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AnalyzeButton.Size = New System.Drawing.Size(193, 19)
        Me.AnalyzeButton.TabIndex = 13
        Me.AnalyzeButton.Text = StringTable.bst(-1928178481)
        Me.AnalyzeButton.UseVisualStyleBackColor = False
        '
        'RestoreButton
        '
        Me.RestoreButton.BackColor = System.Drawing.SystemColors.Control
        Me.RestoreButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.RestoreButton.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RestoreButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RestoreButton.Location = New System.Drawing.Point(206, 528)
        Me.RestoreButton.Name = StringTable.bst(-1928178457)
        Me.RestoreButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RestoreButton.Size = New System.Drawing.Size(193, 19)
        Me.RestoreButton.TabIndex = 12
        Me.RestoreButton.Text = StringTable.bst(-1928178448)
        Me.RestoreButton.UseVisualStyleBackColor = False
        '
        'CoordinateButton
        '
        Me.CoordinateButton.BackColor = System.Drawing.SystemColors.Control
        Me.CoordinateButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CoordinateButton.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CoordinateButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CoordinateButton.Location = New System.Drawing.Point(5, 529)
        Me.CoordinateButton.Name = StringTable.bst(-1928178531)
        Me.CoordinateButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CoordinateButton.Size = New System.Drawing.Size(193, 19)
        Me.CoordinateButton.TabIndex = 11
        Me.CoordinateButton.Text = StringTable.bst(-1928178519)
        Me.CoordinateButton.UseVisualStyleBackColor = False
        '
        'ButtonImages
        '
        Me.ButtonImages.ImageStream = CType(resources.GetObject(StringTable.bst(-1927851461)), System.Windows.Forms.ImageListStreamer)
        Me.ButtonImages.TransparentColor = System.Drawing.Color.FromArgb(192, 192, 192)
        Me.ButtonImages.Images.SetKeyName(0, "")
        Me.ButtonImages.Images.SetKeyName(1, "")
        '
        'ClearButton
        '
        Me.ClearButton.BackColor = System.Drawing.SystemColors.Control
        Me.ClearButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ClearButton.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClearButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ClearButton.Location = New System.Drawing.Point(206, 509)
        Me.ClearButton.Name = StringTable.bst(-1928069870)
        Me.ClearButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ClearButton.Size = New System.Drawing.Size(193, 19)
        Me.ClearButton.TabIndex = 10
        Me.ClearButton.Text = StringTable.bst(-1928178622)
        Me.ClearButton.UseVisualStyleBackColor = False
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExitButton.Image = CType(resources.GetObject(StringTable.bst(-1928070108)), System.Drawing.Image)
        Me.ExitButton.Location = New System.Drawing.Point(403, 510)
        Me.ExitButton.Name = StringTable.bst(-1928070091)
        Me.ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitButton.Size = New System.Drawing.Size(37, 37)
        Me.ExitButton.TabIndex = 8
        Me.ExitButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'InstructionsLabel
        '
        Me.InstructionsLabel.BackColor = System.Drawing.Color.Transparent
        Me.InstructionsLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.InstructionsLabel.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 8.25!, System.Drawing.FontStyle.Bold)
        Me.InstructionsLabel.ForeColor = System.Drawing.Color.Black
        Me.InstructionsLabel.Location = New System.Drawing.Point(12, 9)
        Me.InstructionsLabel.Name = StringTable.bst(-1928124806)
        Me.InstructionsLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InstructionsLabel.Size = New System.Drawing.Size(432, 21)
        Me.InstructionsLabel.TabIndex = 7
        Me.InstructionsLabel.Text = StringTable.bst(-1928069756)
        Me.InstructionsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LayoutPanel
        '
        Me.LayoutPanel.ColumnCount = 1
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanel.Controls.Add(Me.DataGrid, 0, 0)
        Me.LayoutPanel.Location = New System.Drawing.Point(4, 33)
        Me.LayoutPanel.Name = StringTable.bst(-1927860727)
        Me.LayoutPanel.RowCount = 1
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanel.Size = New System.Drawing.Size(435, 470)
        Me.LayoutPanel.TabIndex = 14
        '
        'DataGrid
        '
        Me.DataGrid.AllowDrop = True
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.AllowUserToResizeRows = False
        Me.DataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGrid.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 9.75!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 9.75!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.EnableHeadersVisualStyles = False
        Me.DataGrid.Location = New System.Drawing.Point(3, 3)
        Me.DataGrid.MultiSelect = False
        Me.DataGrid.Name = StringTable.bst(-1927851378)
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 9.75!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGrid.RowHeadersWidth = 25
        Me.DataGrid.Size = New System.Drawing.Size(429, 464)
        Me.DataGrid.TabIndex = 0
        '
        'MainForm4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(255, 255, 204)
        Me.ClientSize = New System.Drawing.Size(445, 566)
        Me.ControlBox = False
        Me.Controls.Add(Me.LayoutPanel)
        Me.Controls.Add(Me.AnalyzeButton)
        Me.Controls.Add(Me.RestoreButton)
        Me.Controls.Add(Me.CoordinateButton)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.InstructionsLabel)
        Me.Font = New System.Drawing.Font(StringTable.bst(-1927844875), 9.75!, System.Drawing.FontStyle.Bold)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 29)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.bst(-1928178599)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable.bst(-1928178572)
        Me.TopMost = True
        Me.LayoutPanel.ResumeLayout(False)
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Public WithEvents ColorPickerDialog As System.Windows.Forms.ColorDialog
    Public WithEvents PrintSetupDialog As System.Windows.Forms.PrintDialog
    Public WithEvents AnalyzeButton As System.Windows.Forms.Button
    Public WithEvents RestoreButton As System.Windows.Forms.Button
    Public WithEvents CoordinateButton As System.Windows.Forms.Button
    Public WithEvents FontPickerDialog As System.Windows.Forms.FontDialog
    Public WithEvents ButtonImages As System.Windows.Forms.ImageList
    Public WithEvents ClearButton As System.Windows.Forms.Button
    Public WithEvents ExitButton As System.Windows.Forms.Button
    Public WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents ToolTips As System.Windows.Forms.ToolTip
    Public WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Public WithEvents InstructionsLabel As System.Windows.Forms.Label
    Friend WithEvents LayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
End Class
