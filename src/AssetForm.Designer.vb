<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AssetForm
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
    Public WithEvents ModeRadio1 As System.Windows.Forms.RadioButton
    Public WithEvents ModeRadio2 As System.Windows.Forms.RadioButton
    Public WithEvents ModeRadio3 As System.Windows.Forms.RadioButton
    Public WithEvents ModeRadio4 As System.Windows.Forms.RadioButton
    Public WithEvents FullModeCheck As System.Windows.Forms.CheckBox
    Public WithEvents SubsetCheck As System.Windows.Forms.CheckBox
    Public WithEvents SubsetTextBox As System.Windows.Forms.TextBox
    Public WithEvents OkButton As System.Windows.Forms.Button
    Public WithEvents AbortButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ModeRadio1 = New System.Windows.Forms.RadioButton()
        Me.ModeRadio2 = New System.Windows.Forms.RadioButton()
        Me.ModeRadio3 = New System.Windows.Forms.RadioButton()
        Me.ModeRadio4 = New System.Windows.Forms.RadioButton()
        Me.FullModeCheck = New System.Windows.Forms.CheckBox()
        Me.SubsetCheck = New System.Windows.Forms.CheckBox()
        Me.SubsetTextBox = New System.Windows.Forms.TextBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TitleLabel.Location = New System.Drawing.Point(12, 8)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(336, 20)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = ""
        '
        'ModeRadio1
        '
        Me.ModeRadio1.Location = New System.Drawing.Point(20, 34)
        Me.ModeRadio1.Name = "ModeRadio1"
        Me.ModeRadio1.Size = New System.Drawing.Size(150, 22)
        Me.ModeRadio1.TabIndex = 1
        Me.ModeRadio1.Text = "Text miner"
        '
        'ModeRadio2
        '
        Me.ModeRadio2.Location = New System.Drawing.Point(190, 34)
        Me.ModeRadio2.Name = "ModeRadio2"
        Me.ModeRadio2.Size = New System.Drawing.Size(150, 22)
        Me.ModeRadio2.TabIndex = 2
        Me.ModeRadio2.Text = "Text classifier"
        '
        'ModeRadio3
        '
        Me.ModeRadio3.Location = New System.Drawing.Point(20, 60)
        Me.ModeRadio3.Name = "ModeRadio3"
        Me.ModeRadio3.Size = New System.Drawing.Size(150, 22)
        Me.ModeRadio3.TabIndex = 3
        Me.ModeRadio3.Text = "Profiling"
        '
        'ModeRadio4
        '
        Me.ModeRadio4.Location = New System.Drawing.Point(190, 60)
        Me.ModeRadio4.Name = "ModeRadio4"
        Me.ModeRadio4.Size = New System.Drawing.Size(150, 22)
        Me.ModeRadio4.TabIndex = 4
        Me.ModeRadio4.Text = "Network analysis"
        '
        'FullModeCheck
        '
        Me.FullModeCheck.Location = New System.Drawing.Point(20, 94)
        Me.FullModeCheck.Name = "FullModeCheck"
        Me.FullModeCheck.Size = New System.Drawing.Size(320, 22)
        Me.FullModeCheck.TabIndex = 5
        Me.FullModeCheck.Text = "Full mode"
        '
        'SubsetCheck
        '
        Me.SubsetCheck.Location = New System.Drawing.Point(20, 122)
        Me.SubsetCheck.Name = "SubsetCheck"
        Me.SubsetCheck.Size = New System.Drawing.Size(100, 22)
        Me.SubsetCheck.TabIndex = 6
        Me.SubsetCheck.Text = "Subset"
        '
        'SubsetTextBox
        '
        Me.SubsetTextBox.Enabled = False
        Me.SubsetTextBox.Location = New System.Drawing.Point(124, 122)
        Me.SubsetTextBox.Name = "SubsetTextBox"
        Me.SubsetTextBox.Size = New System.Drawing.Size(216, 20)
        Me.SubsetTextBox.TabIndex = 7
        Me.SubsetTextBox.Text = ""
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(92, 170)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(80, 30)
        Me.OkButton.TabIndex = 8
        Me.OkButton.Text = "OK"
        '
        'AbortButton
        '
        Me.AbortButton.Location = New System.Drawing.Point(188, 170)
        Me.AbortButton.Name = "AbortButton"
        Me.AbortButton.Size = New System.Drawing.Size(80, 30)
        Me.AbortButton.TabIndex = 9
        Me.AbortButton.Text = "X"
        '
        'AssetForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(360, 230)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.SubsetTextBox)
        Me.Controls.Add(Me.SubsetCheck)
        Me.Controls.Add(Me.FullModeCheck)
        Me.Controls.Add(Me.ModeRadio4)
        Me.Controls.Add(Me.ModeRadio3)
        Me.Controls.Add(Me.ModeRadio2)
        Me.Controls.Add(Me.ModeRadio1)
        Me.Controls.Add(Me.TitleLabel)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TopMost = True
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AssetForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
