<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormatDialog
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents TitleLabel As System.Windows.Forms.Label
    Public WithEvents OptionsPanel As System.Windows.Forms.Panel
    Public WithEvents FormatButton1 As System.Windows.Forms.Button
    Public WithEvents FormatButton2 As System.Windows.Forms.Button
    Public WithEvents FormatButton3 As System.Windows.Forms.Button
    Public WithEvents FormatButton4 As System.Windows.Forms.Button
    Public WithEvents ExcludedTextBox As System.Windows.Forms.TextBox
    Public WithEvents MinTextBox As System.Windows.Forms.TextBox
    Public WithEvents MaxTextBox As System.Windows.Forms.TextBox
    Public WithEvents EmptyCheckBox As System.Windows.Forms.CheckBox
    Public WithEvents StatButton As System.Windows.Forms.Button
    Public WithEvents CloseButton As System.Windows.Forms.Button
    Public WithEvents CaptionLabel As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.FormatButton1 = New System.Windows.Forms.Button()
        Me.FormatButton2 = New System.Windows.Forms.Button()
        Me.FormatButton3 = New System.Windows.Forms.Button()
        Me.FormatButton4 = New System.Windows.Forms.Button()
        Me.ExcludedTextBox = New System.Windows.Forms.TextBox()
        Me.MinTextBox = New System.Windows.Forms.TextBox()
        Me.MaxTextBox = New System.Windows.Forms.TextBox()
        Me.EmptyCheckBox = New System.Windows.Forms.CheckBox()
        Me.StatButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.OptionsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TitleLabel.Location = New System.Drawing.Point(12, 10)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(376, 22)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = ""
        '
        'OptionsPanel
        '
        Me.OptionsPanel.Controls.Add(Me.FormatButton1)
        Me.OptionsPanel.Controls.Add(Me.FormatButton2)
        Me.OptionsPanel.Controls.Add(Me.FormatButton3)
        Me.OptionsPanel.Controls.Add(Me.FormatButton4)
        Me.OptionsPanel.Location = New System.Drawing.Point(12, 38)
        Me.OptionsPanel.Name = "OptionsPanel"
        Me.OptionsPanel.Size = New System.Drawing.Size(376, 44)
        Me.OptionsPanel.TabIndex = 1
        '
        'FormatButton1
        '
        Me.FormatButton1.Location = New System.Drawing.Point(4, 6)
        Me.FormatButton1.Name = "FormatButton1"
        Me.FormatButton1.Size = New System.Drawing.Size(86, 32)
        Me.FormatButton1.TabIndex = 2
        Me.FormatButton1.Text = "CSV"
        '
        'FormatButton2
        '
        Me.FormatButton2.Location = New System.Drawing.Point(96, 6)
        Me.FormatButton2.Name = "FormatButton2"
        Me.FormatButton2.Size = New System.Drawing.Size(86, 32)
        Me.FormatButton2.TabIndex = 3
        Me.FormatButton2.Text = "XLS"
        '
        'FormatButton3
        '
        Me.FormatButton3.Location = New System.Drawing.Point(188, 6)
        Me.FormatButton3.Name = "FormatButton3"
        Me.FormatButton3.Size = New System.Drawing.Size(86, 32)
        Me.FormatButton3.TabIndex = 4
        Me.FormatButton3.Text = "Wordstat"
        '
        'FormatButton4
        '
        Me.FormatButton4.Location = New System.Drawing.Point(280, 6)
        Me.FormatButton4.Name = "FormatButton4"
        Me.FormatButton4.Size = New System.Drawing.Size(86, 32)
        Me.FormatButton4.TabIndex = 5
        Me.FormatButton4.Text = "SPSS"
        '
        'ExcludedTextBox
        '
        Me.ExcludedTextBox.Visible = False
        Me.ExcludedTextBox.Location = New System.Drawing.Point(12, 90)
        Me.ExcludedTextBox.Name = "ExcludedTextBox"
        Me.ExcludedTextBox.Size = New System.Drawing.Size(376, 20)
        Me.ExcludedTextBox.TabIndex = 6
        Me.ExcludedTextBox.Text = ""
        '
        'MinTextBox
        '
        Me.MinTextBox.Visible = False
        Me.MinTextBox.Location = New System.Drawing.Point(12, 116)
        Me.MinTextBox.Name = "MinTextBox"
        Me.MinTextBox.Size = New System.Drawing.Size(120, 20)
        Me.MinTextBox.TabIndex = 7
        Me.MinTextBox.Text = ""
        '
        'MaxTextBox
        '
        Me.MaxTextBox.Visible = False
        Me.MaxTextBox.Location = New System.Drawing.Point(140, 116)
        Me.MaxTextBox.Name = "MaxTextBox"
        Me.MaxTextBox.Size = New System.Drawing.Size(120, 20)
        Me.MaxTextBox.TabIndex = 8
        Me.MaxTextBox.Text = ""
        '
        'EmptyCheckBox
        '
        Me.EmptyCheckBox.Visible = False
        Me.EmptyCheckBox.Location = New System.Drawing.Point(268, 116)
        Me.EmptyCheckBox.Name = "EmptyCheckBox"
        Me.EmptyCheckBox.Size = New System.Drawing.Size(120, 20)
        Me.EmptyCheckBox.TabIndex = 9
        Me.EmptyCheckBox.Text = ""
        '
        'StatButton
        '
        Me.StatButton.Visible = False
        Me.StatButton.Location = New System.Drawing.Point(12, 146)
        Me.StatButton.Name = "StatButton"
        Me.StatButton.Size = New System.Drawing.Size(120, 28)
        Me.StatButton.TabIndex = 10
        Me.StatButton.Text = "OK"
        '
        'CloseButton
        '
        Me.CloseButton.Visible = False
        Me.CloseButton.Location = New System.Drawing.Point(140, 146)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(120, 28)
        Me.CloseButton.TabIndex = 11
        Me.CloseButton.Text = "X"
        '
        'CaptionLabel
        '
        Me.CaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CaptionLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CaptionLabel.Location = New System.Drawing.Point(12, 186)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Size = New System.Drawing.Size(376, 28)
        Me.CaptionLabel.TabIndex = 12
        Me.CaptionLabel.Text = ""
        '
        'FormatDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(400, 230)
        Me.Controls.Add(Me.CaptionLabel)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.StatButton)
        Me.Controls.Add(Me.EmptyCheckBox)
        Me.Controls.Add(Me.MaxTextBox)
        Me.Controls.Add(Me.MinTextBox)
        Me.Controls.Add(Me.ExcludedTextBox)
        Me.Controls.Add(Me.OptionsPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ControlBox = False
        Me.KeyPreview = True
        Me.TopMost = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormatDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.OptionsPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
