<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportDialog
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

    Public WithEvents OptionButton1 As System.Windows.Forms.Label
    Public WithEvents OptionButton2 As System.Windows.Forms.Label
    Public WithEvents OptionButton3 As System.Windows.Forms.Label
    Public WithEvents OptionButton4 As System.Windows.Forms.Label
    Public WithEvents OptionButton5 As System.Windows.Forms.Label
    Public WithEvents DocumentButton As System.Windows.Forms.Button
    Public WithEvents ReportButton As System.Windows.Forms.Button
    Public WithEvents InfoLabel As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OptionButton1 = New System.Windows.Forms.Label()
        Me.OptionButton2 = New System.Windows.Forms.Label()
        Me.OptionButton3 = New System.Windows.Forms.Label()
        Me.OptionButton4 = New System.Windows.Forms.Label()
        Me.OptionButton5 = New System.Windows.Forms.Label()
        Me.DocumentButton = New System.Windows.Forms.Button()
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OptionButton1
        '
        Me.OptionButton1.BackColor = System.Drawing.Color.Transparent
        Me.OptionButton1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OptionButton1.Location = New System.Drawing.Point(12, 8)
        Me.OptionButton1.Name = "OptionButton1"
        Me.OptionButton1.Size = New System.Drawing.Size(416, 20)
        Me.OptionButton1.TabIndex = 0
        Me.OptionButton1.Text = ""
        '
        'OptionButton2
        '
        Me.OptionButton2.BackColor = System.Drawing.Color.Transparent
        Me.OptionButton2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OptionButton2.Location = New System.Drawing.Point(12, 30)
        Me.OptionButton2.Name = "OptionButton2"
        Me.OptionButton2.Size = New System.Drawing.Size(416, 20)
        Me.OptionButton2.TabIndex = 1
        Me.OptionButton2.Text = ""
        '
        'OptionButton3
        '
        Me.OptionButton3.BackColor = System.Drawing.Color.Transparent
        Me.OptionButton3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OptionButton3.Location = New System.Drawing.Point(12, 52)
        Me.OptionButton3.Name = "OptionButton3"
        Me.OptionButton3.Size = New System.Drawing.Size(416, 20)
        Me.OptionButton3.TabIndex = 2
        Me.OptionButton3.Text = ""
        '
        'OptionButton4
        '
        Me.OptionButton4.BackColor = System.Drawing.Color.Transparent
        Me.OptionButton4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OptionButton4.Location = New System.Drawing.Point(12, 74)
        Me.OptionButton4.Name = "OptionButton4"
        Me.OptionButton4.Size = New System.Drawing.Size(416, 20)
        Me.OptionButton4.TabIndex = 3
        Me.OptionButton4.Text = ""
        '
        'OptionButton5
        '
        Me.OptionButton5.BackColor = System.Drawing.Color.Transparent
        Me.OptionButton5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OptionButton5.Location = New System.Drawing.Point(12, 96)
        Me.OptionButton5.Name = "OptionButton5"
        Me.OptionButton5.Size = New System.Drawing.Size(416, 20)
        Me.OptionButton5.TabIndex = 4
        Me.OptionButton5.Text = ""
        '
        'DocumentButton
        '
        Me.DocumentButton.Location = New System.Drawing.Point(120, 126)
        Me.DocumentButton.Name = "DocumentButton"
        Me.DocumentButton.Size = New System.Drawing.Size(90, 32)
        Me.DocumentButton.TabIndex = 5
        Me.DocumentButton.Text = "PDF"
        '
        'ReportButton
        '
        Me.ReportButton.Location = New System.Drawing.Point(230, 126)
        Me.ReportButton.Name = "ReportButton"
        Me.ReportButton.Size = New System.Drawing.Size(90, 32)
        Me.ReportButton.TabIndex = 6
        Me.ReportButton.Text = "TXT"
        '
        'InfoLabel
        '
        Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InfoLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.InfoLabel.Location = New System.Drawing.Point(120, 172)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(200, 28)
        Me.InfoLabel.TabIndex = 7
        Me.InfoLabel.Text = ""
        '
        'ExportDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(440, 220)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.ReportButton)
        Me.Controls.Add(Me.DocumentButton)
        Me.Controls.Add(Me.OptionButton5)
        Me.Controls.Add(Me.OptionButton4)
        Me.Controls.Add(Me.OptionButton3)
        Me.Controls.Add(Me.OptionButton2)
        Me.Controls.Add(Me.OptionButton1)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TopMost = True
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExportDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
