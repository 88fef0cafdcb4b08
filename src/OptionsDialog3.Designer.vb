<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsDialog3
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
    Public WithEvents TypeRadio1 As System.Windows.Forms.RadioButton
    Public WithEvents TypeRadio2 As System.Windows.Forms.RadioButton
    Public WithEvents TypeRadio3 As System.Windows.Forms.RadioButton
    Public WithEvents TypeRadio4 As System.Windows.Forms.RadioButton
    Public WithEvents OkButton As System.Windows.Forms.Button
    Public WithEvents AbortButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.TypeRadio1 = New System.Windows.Forms.RadioButton()
        Me.TypeRadio2 = New System.Windows.Forms.RadioButton()
        Me.TypeRadio3 = New System.Windows.Forms.RadioButton()
        Me.TypeRadio4 = New System.Windows.Forms.RadioButton()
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
        Me.TitleLabel.Size = New System.Drawing.Size(276, 20)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = ""
        '
        'TypeRadio1
        '
        Me.TypeRadio1.Checked = True
        Me.TypeRadio1.Location = New System.Drawing.Point(20, 30)
        Me.TypeRadio1.Name = "TypeRadio1"
        Me.TypeRadio1.Size = New System.Drawing.Size(260, 22)
        Me.TypeRadio1.TabIndex = 1
        Me.TypeRadio1.Text = "Detailed report"
        '
        'TypeRadio2
        '
        Me.TypeRadio2.Location = New System.Drawing.Point(20, 54)
        Me.TypeRadio2.Name = "TypeRadio2"
        Me.TypeRadio2.Size = New System.Drawing.Size(260, 22)
        Me.TypeRadio2.TabIndex = 2
        Me.TypeRadio2.Text = "Summary report"
        '
        'TypeRadio3
        '
        Me.TypeRadio3.Location = New System.Drawing.Point(20, 78)
        Me.TypeRadio3.Name = "TypeRadio3"
        Me.TypeRadio3.Size = New System.Drawing.Size(260, 22)
        Me.TypeRadio3.TabIndex = 3
        Me.TypeRadio3.Text = "Tables only"
        '
        'TypeRadio4
        '
        Me.TypeRadio4.Location = New System.Drawing.Point(20, 102)
        Me.TypeRadio4.Name = "TypeRadio4"
        Me.TypeRadio4.Size = New System.Drawing.Size(260, 22)
        Me.TypeRadio4.TabIndex = 4
        Me.TypeRadio4.Text = "Export only"
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(58, 132)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(80, 28)
        Me.OkButton.TabIndex = 5
        Me.OkButton.Text = "OK"
        '
        'AbortButton
        '
        Me.AbortButton.Location = New System.Drawing.Point(162, 132)
        Me.AbortButton.Name = "AbortButton"
        Me.AbortButton.Size = New System.Drawing.Size(80, 28)
        Me.AbortButton.TabIndex = 6
        Me.AbortButton.Text = "X"
        '
        'OptionsDialog3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(300, 170)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.TypeRadio4)
        Me.Controls.Add(Me.TypeRadio3)
        Me.Controls.Add(Me.TypeRadio2)
        Me.Controls.Add(Me.TypeRadio1)
        Me.Controls.Add(Me.TitleLabel)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TopMost = True
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsDialog3"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
