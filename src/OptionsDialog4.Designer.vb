<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsDialog4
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
    Public WithEvents NetworkGroup As System.Windows.Forms.GroupBox
    Public WithEvents NetworkRadio1 As System.Windows.Forms.RadioButton
    Public WithEvents NetworkRadio2 As System.Windows.Forms.RadioButton
    Public WithEvents ClassGroup As System.Windows.Forms.GroupBox
    Public WithEvents ClassRadio2 As System.Windows.Forms.RadioButton
    Public WithEvents ClassRadio3 As System.Windows.Forms.RadioButton
    Public WithEvents OkButton As System.Windows.Forms.Button
    Public WithEvents AbortButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.NetworkGroup = New System.Windows.Forms.GroupBox()
        Me.NetworkRadio1 = New System.Windows.Forms.RadioButton()
        Me.NetworkRadio2 = New System.Windows.Forms.RadioButton()
        Me.ClassGroup = New System.Windows.Forms.GroupBox()
        Me.ClassRadio2 = New System.Windows.Forms.RadioButton()
        Me.ClassRadio3 = New System.Windows.Forms.RadioButton()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.NetworkGroup.SuspendLayout()
        Me.ClassGroup.SuspendLayout()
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
        'NetworkGroup
        '
        Me.NetworkGroup.Controls.Add(Me.NetworkRadio1)
        Me.NetworkGroup.Controls.Add(Me.NetworkRadio2)
        Me.NetworkGroup.Location = New System.Drawing.Point(12, 28)
        Me.NetworkGroup.Name = "NetworkGroup"
        Me.NetworkGroup.Size = New System.Drawing.Size(144, 90)
        Me.NetworkGroup.TabIndex = 1
        Me.NetworkGroup.Text = "Network"
        '
        'NetworkRadio1
        '
        Me.NetworkRadio1.Location = New System.Drawing.Point(10, 22)
        Me.NetworkRadio1.Name = "NetworkRadio1"
        Me.NetworkRadio1.Size = New System.Drawing.Size(124, 22)
        Me.NetworkRadio1.TabIndex = 2
        Me.NetworkRadio1.Text = "1"
        '
        'NetworkRadio2
        '
        Me.NetworkRadio2.Location = New System.Drawing.Point(10, 50)
        Me.NetworkRadio2.Name = "NetworkRadio2"
        Me.NetworkRadio2.Size = New System.Drawing.Size(124, 22)
        Me.NetworkRadio2.TabIndex = 3
        Me.NetworkRadio2.Text = "2"
        '
        'ClassGroup
        '
        Me.ClassGroup.Controls.Add(Me.ClassRadio2)
        Me.ClassGroup.Controls.Add(Me.ClassRadio3)
        Me.ClassGroup.Location = New System.Drawing.Point(164, 28)
        Me.ClassGroup.Name = "ClassGroup"
        Me.ClassGroup.Size = New System.Drawing.Size(144, 90)
        Me.ClassGroup.TabIndex = 4
        Me.ClassGroup.Text = "Classification"
        '
        'ClassRadio2
        '
        Me.ClassRadio2.Location = New System.Drawing.Point(10, 22)
        Me.ClassRadio2.Name = "ClassRadio2"
        Me.ClassRadio2.Size = New System.Drawing.Size(124, 22)
        Me.ClassRadio2.TabIndex = 5
        Me.ClassRadio2.Text = "2"
        '
        'ClassRadio3
        '
        Me.ClassRadio3.Location = New System.Drawing.Point(10, 50)
        Me.ClassRadio3.Name = "ClassRadio3"
        Me.ClassRadio3.Size = New System.Drawing.Size(124, 22)
        Me.ClassRadio3.TabIndex = 6
        Me.ClassRadio3.Text = "3"
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(68, 130)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(80, 28)
        Me.OkButton.TabIndex = 7
        Me.OkButton.Text = "OK"
        '
        'AbortButton
        '
        Me.AbortButton.Location = New System.Drawing.Point(172, 130)
        Me.AbortButton.Name = "AbortButton"
        Me.AbortButton.Size = New System.Drawing.Size(80, 28)
        Me.AbortButton.TabIndex = 8
        Me.AbortButton.Text = "X"
        '
        'OptionsDialog4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(320, 170)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.ClassGroup)
        Me.Controls.Add(Me.NetworkGroup)
        Me.Controls.Add(Me.TitleLabel)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TopMost = True
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsDialog4"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.NetworkGroup.ResumeLayout(False)
        Me.ClassGroup.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
