<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChoiceDialog
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public HintToolTip As System.Windows.Forms.ToolTip
    Public Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Public WithEvents MessageTextBox As System.Windows.Forms.RichTextBox
    Public WithEvents InfoLabel As System.Windows.Forms.Label
    Public WithEvents LanguageLabel7 As System.Windows.Forms.Label
    Public WithEvents LanguageLabel6 As System.Windows.Forms.Label
    Public WithEvents LanguageLabel5 As System.Windows.Forms.Label
    Public WithEvents LanguageLabel4 As System.Windows.Forms.Label
    Public WithEvents LanguageLabel3 As System.Windows.Forms.Label
    Public WithEvents LanguageLabel2 As System.Windows.Forms.Label
    Public WithEvents LanguageLabel1 As System.Windows.Forms.Label
    Public WithEvents FlagPicture7 As System.Windows.Forms.PictureBox
    Public WithEvents FlagPicture6 As System.Windows.Forms.PictureBox
    Public WithEvents FlagPicture5 As System.Windows.Forms.PictureBox
    Public WithEvents FlagPicture4 As System.Windows.Forms.PictureBox
    Public WithEvents FlagPicture3 As System.Windows.Forms.PictureBox
    Public WithEvents FlagPicture2 As System.Windows.Forms.PictureBox
    Public WithEvents FlagPicture1 As System.Windows.Forms.PictureBox
    Public WithEvents TitleLabel As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChoiceDialog))
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CancelButton = New System.Windows.Forms.Button
        Me.MessageTextBox = New System.Windows.Forms.RichTextBox
        Me.InfoLabel = New System.Windows.Forms.Label
        Me.LanguageLabel7 = New System.Windows.Forms.Label
        Me.LanguageLabel6 = New System.Windows.Forms.Label
        Me.LanguageLabel5 = New System.Windows.Forms.Label
        Me.LanguageLabel4 = New System.Windows.Forms.Label
        Me.LanguageLabel3 = New System.Windows.Forms.Label
        Me.LanguageLabel2 = New System.Windows.Forms.Label
        Me.LanguageLabel1 = New System.Windows.Forms.Label
        Me.FlagPicture7 = New System.Windows.Forms.PictureBox
        Me.FlagPicture6 = New System.Windows.Forms.PictureBox
        Me.FlagPicture5 = New System.Windows.Forms.PictureBox
        Me.FlagPicture4 = New System.Windows.Forms.PictureBox
        Me.FlagPicture3 = New System.Windows.Forms.PictureBox
        Me.FlagPicture2 = New System.Windows.Forms.PictureBox
        Me.FlagPicture1 = New System.Windows.Forms.PictureBox
        Me.TitleLabel = New System.Windows.Forms.Label
        CType(Me.FlagPicture7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagPicture6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagPicture5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagPicture4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagPicture3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagPicture2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagPicture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Location = New System.Drawing.Point(31, 82)
        Me.CancelButton.Name = "Puls3"
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(113, 24)
        Me.CancelButton.TabIndex = 10
        Me.CancelButton.Text = "Info"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'MessageTextBox
        '
        Me.MessageTextBox.BackColor = System.Drawing.Color.White
        Me.MessageTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MessageTextBox.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageTextBox.Location = New System.Drawing.Point(30, 138)
        Me.MessageTextBox.Name = "EditorCorpus"
        Me.MessageTextBox.ReadOnly = True
        Me.MessageTextBox.Size = New System.Drawing.Size(355, 223)
        Me.MessageTextBox.TabIndex = 8
        Me.MessageTextBox.Text = ""
        Me.MessageTextBox.Visible = False
        '
        'InfoLabel
        '
        Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InfoLabel.Location = New System.Drawing.Point(31, 116)
        Me.InfoLabel.Name = "LabelINFO"
        Me.InfoLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel.Size = New System.Drawing.Size(349, 17)
        Me.InfoLabel.TabIndex = 9
        Me.InfoLabel.Text = "DESCRIPTION"
        Me.InfoLabel.Visible = False
        '
        'LanguageLabel7
        '
        Me.LanguageLabel7.BackColor = System.Drawing.Color.Transparent
        Me.LanguageLabel7.Cursor = System.Windows.Forms.Cursors.Default
        Me.LanguageLabel7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanguageLabel7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LanguageLabel7.Location = New System.Drawing.Point(349, 60)
        Me.LanguageLabel7.Name = "LANG07"
        Me.LanguageLabel7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LanguageLabel7.Size = New System.Drawing.Size(49, 17)
        Me.LanguageLabel7.TabIndex = 7
        Me.LanguageLabel7.Text = "German"
        '
        'LanguageLabel6
        '
        Me.LanguageLabel6.BackColor = System.Drawing.Color.Transparent
        Me.LanguageLabel6.Cursor = System.Windows.Forms.Cursors.Default
        Me.LanguageLabel6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanguageLabel6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LanguageLabel6.Location = New System.Drawing.Point(299, 60)
        Me.LanguageLabel6.Name = "LANG06"
        Me.LanguageLabel6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LanguageLabel6.Size = New System.Drawing.Size(33, 17)
        Me.LanguageLabel6.TabIndex = 6
        Me.LanguageLabel6.Text = "Eng."
        Me.LanguageLabel6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LanguageLabel5
        '
        Me.LanguageLabel5.BackColor = System.Drawing.Color.Transparent
        Me.LanguageLabel5.Cursor = System.Windows.Forms.Cursors.Default
        Me.LanguageLabel5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanguageLabel5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LanguageLabel5.Location = New System.Drawing.Point(245, 60)
        Me.LanguageLabel5.Name = "LANG05"
        Me.LanguageLabel5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LanguageLabel5.Size = New System.Drawing.Size(33, 17)
        Me.LanguageLabel5.TabIndex = 5
        Me.LanguageLabel5.Text = "Est"
        Me.LanguageLabel5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LanguageLabel4
        '
        Me.LanguageLabel4.BackColor = System.Drawing.Color.Transparent
        Me.LanguageLabel4.Cursor = System.Windows.Forms.Cursors.Default
        Me.LanguageLabel4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanguageLabel4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LanguageLabel4.Location = New System.Drawing.Point(192, 60)
        Me.LanguageLabel4.Name = "LANG04"
        Me.LanguageLabel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LanguageLabel4.Size = New System.Drawing.Size(33, 17)
        Me.LanguageLabel4.TabIndex = 4
        Me.LanguageLabel4.Text = "Esp"
        Me.LanguageLabel4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LanguageLabel3
        '
        Me.LanguageLabel3.BackColor = System.Drawing.Color.Transparent
        Me.LanguageLabel3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LanguageLabel3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanguageLabel3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LanguageLabel3.Location = New System.Drawing.Point(139, 60)
        Me.LanguageLabel3.Name = "LANG03"
        Me.LanguageLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LanguageLabel3.Size = New System.Drawing.Size(33, 17)
        Me.LanguageLabel3.TabIndex = 3
        Me.LanguageLabel3.Text = "Ell"
        Me.LanguageLabel3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LanguageLabel2
        '
        Me.LanguageLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LanguageLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LanguageLabel2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanguageLabel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LanguageLabel2.Location = New System.Drawing.Point(85, 60)
        Me.LanguageLabel2.Name = "LANG02"
        Me.LanguageLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LanguageLabel2.Size = New System.Drawing.Size(33, 17)
        Me.LanguageLabel2.TabIndex = 2
        Me.LanguageLabel2.Text = "Fra"
        Me.LanguageLabel2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LanguageLabel1
        '
        Me.LanguageLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LanguageLabel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LanguageLabel1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanguageLabel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LanguageLabel1.Location = New System.Drawing.Point(32, 60)
        Me.LanguageLabel1.Name = "LANG01"
        Me.LanguageLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LanguageLabel1.Size = New System.Drawing.Size(33, 17)
        Me.LanguageLabel1.TabIndex = 1
        Me.LanguageLabel1.Text = "Ita"
        Me.LanguageLabel1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FlagPicture7
        '
        Me.FlagPicture7.Image = CType(resources.GetObject("Im07.Image"), System.Drawing.Image)
        Me.FlagPicture7.Location = New System.Drawing.Point(352, 32)
        Me.FlagPicture7.Name = "Im07"
        Me.FlagPicture7.Size = New System.Drawing.Size(32, 32)
        Me.FlagPicture7.TabIndex = 11
        Me.FlagPicture7.TabStop = False
        '
        'FlagPicture6
        '
        Me.FlagPicture6.Image = CType(resources.GetObject("Im06.Image"), System.Drawing.Image)
        Me.FlagPicture6.Location = New System.Drawing.Point(299, 32)
        Me.FlagPicture6.Name = "Im06"
        Me.FlagPicture6.Size = New System.Drawing.Size(32, 32)
        Me.FlagPicture6.TabIndex = 12
        Me.FlagPicture6.TabStop = False
        '
        'FlagPicture5
        '
        Me.FlagPicture5.Image = CType(resources.GetObject("Im05.Image"), System.Drawing.Image)
        Me.FlagPicture5.Location = New System.Drawing.Point(245, 32)
        Me.FlagPicture5.Name = "Im05"
        Me.FlagPicture5.Size = New System.Drawing.Size(32, 32)
        Me.FlagPicture5.TabIndex = 13
        Me.FlagPicture5.TabStop = False
        '
        'FlagPicture4
        '
        Me.FlagPicture4.Image = CType(resources.GetObject("Im04.Image"), System.Drawing.Image)
        Me.FlagPicture4.Location = New System.Drawing.Point(192, 32)
        Me.FlagPicture4.Name = "Im04"
        Me.FlagPicture4.Size = New System.Drawing.Size(32, 32)
        Me.FlagPicture4.TabIndex = 14
        Me.FlagPicture4.TabStop = False
        '
        'FlagPicture3
        '
        Me.FlagPicture3.Image = CType(resources.GetObject("Im03.Image"), System.Drawing.Image)
        Me.FlagPicture3.Location = New System.Drawing.Point(139, 32)
        Me.FlagPicture3.Name = "Im03"
        Me.FlagPicture3.Size = New System.Drawing.Size(32, 32)
        Me.FlagPicture3.TabIndex = 15
        Me.FlagPicture3.TabStop = False
        '
        'FlagPicture2
        '
        Me.FlagPicture2.Image = CType(resources.GetObject("Im02.Image"), System.Drawing.Image)
        Me.FlagPicture2.Location = New System.Drawing.Point(85, 32)
        Me.FlagPicture2.Name = "Im02"
        Me.FlagPicture2.Size = New System.Drawing.Size(32, 32)
        Me.FlagPicture2.TabIndex = 16
        Me.FlagPicture2.TabStop = False
        '
        'FlagPicture1
        '
        Me.FlagPicture1.Image = CType(resources.GetObject("Im01.Image"), System.Drawing.Image)
        Me.FlagPicture1.Location = New System.Drawing.Point(32, 32)
        Me.FlagPicture1.Name = "Im01"
        Me.FlagPicture1.Size = New System.Drawing.Size(32, 32)
        Me.FlagPicture1.TabIndex = 17
        Me.FlagPicture1.TabStop = False
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleLabel.Location = New System.Drawing.Point(32, 14)
        Me.TitleLabel.Name = "Mess2"
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(369, 17)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Indicate the language of your corpus:"
        Me.TitleLabel.Visible = False
        '
        'ChoiceDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(417, 371)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.MessageTextBox)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.LanguageLabel7)
        Me.Controls.Add(Me.LanguageLabel6)
        Me.Controls.Add(Me.LanguageLabel5)
        Me.Controls.Add(Me.LanguageLabel4)
        Me.Controls.Add(Me.LanguageLabel3)
        Me.Controls.Add(Me.LanguageLabel2)
        Me.Controls.Add(Me.LanguageLabel1)
        Me.Controls.Add(Me.FlagPicture7)
        Me.Controls.Add(Me.FlagPicture6)
        Me.Controls.Add(Me.FlagPicture5)
        Me.Controls.Add(Me.FlagPicture4)
        Me.Controls.Add(Me.FlagPicture3)
        Me.Controls.Add(Me.FlagPicture2)
        Me.Controls.Add(Me.FlagPicture1)
        Me.Controls.Add(Me.TitleLabel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "i"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " GALLEFEN - Language of this corpus"
        Me.TopMost = True
        CType(Me.FlagPicture7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagPicture6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagPicture5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagPicture4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagPicture3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagPicture2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagPicture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
