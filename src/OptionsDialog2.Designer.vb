<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsDialog2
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
    Public WithEvents NumberBox As System.Windows.Forms.NumericUpDown
    Public WithEvents FlagCheck As System.Windows.Forms.CheckBox
    Public WithEvents ValueCheck As System.Windows.Forms.CheckBox
    Public WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Public WithEvents OkButton As System.Windows.Forms.Button
    Public WithEvents AbortButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.NumberBox = New System.Windows.Forms.NumericUpDown()
        Me.FlagCheck = New System.Windows.Forms.CheckBox()
        Me.ValueCheck = New System.Windows.Forms.CheckBox()
        Me.CodeTextBox = New System.Windows.Forms.TextBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TitleLabel.Location = New System.Drawing.Point(12, 6)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(296, 20)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = ""
        '
        'NumberBox
        '
        Me.NumberBox.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumberBox.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumberBox.Value = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumberBox.Location = New System.Drawing.Point(12, 32)
        Me.NumberBox.Name = "NumberBox"
        Me.NumberBox.Size = New System.Drawing.Size(80, 20)
        Me.NumberBox.TabIndex = 1
        '
        'FlagCheck
        '
        Me.FlagCheck.Location = New System.Drawing.Point(110, 32)
        Me.FlagCheck.Name = "FlagCheck"
        Me.FlagCheck.Size = New System.Drawing.Size(198, 22)
        Me.FlagCheck.TabIndex = 2
        Me.FlagCheck.Text = "Flag"
        '
        'ValueCheck
        '
        Me.ValueCheck.Location = New System.Drawing.Point(110, 58)
        Me.ValueCheck.Name = "ValueCheck"
        Me.ValueCheck.Size = New System.Drawing.Size(198, 22)
        Me.ValueCheck.TabIndex = 3
        Me.ValueCheck.Text = "Option"
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(12, 88)
        Me.CodeTextBox.Name = "CodeTextBox"
        Me.CodeTextBox.Size = New System.Drawing.Size(296, 20)
        Me.CodeTextBox.TabIndex = 4
        Me.CodeTextBox.Text = ""
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(68, 126)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(80, 28)
        Me.OkButton.TabIndex = 5
        Me.OkButton.Text = "OK"
        '
        'AbortButton
        '
        Me.AbortButton.Location = New System.Drawing.Point(172, 126)
        Me.AbortButton.Name = "AbortButton"
        Me.AbortButton.Size = New System.Drawing.Size(80, 28)
        Me.AbortButton.TabIndex = 6
        Me.AbortButton.Text = "X"
        '
        'OptionsDialog2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(320, 170)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CodeTextBox)
        Me.Controls.Add(Me.ValueCheck)
        Me.Controls.Add(Me.FlagCheck)
        Me.Controls.Add(Me.NumberBox)
        Me.Controls.Add(Me.TitleLabel)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TopMost = True
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsDialog2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
