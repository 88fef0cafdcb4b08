<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BrowseDialog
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
    Public WithEvents ContentBox As System.Windows.Forms.TextBox
    Public WithEvents CloseButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ContentBox = New System.Windows.Forms.TextBox()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TitleLabel.Location = New System.Drawing.Point(12, 6)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(496, 20)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = ""
        '
        'ContentBox
        '
        Me.ContentBox.Multiline = True
        Me.ContentBox.ReadOnly = True
        Me.ContentBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ContentBox.WordWrap = False
        Me.ContentBox.Location = New System.Drawing.Point(12, 30)
        Me.ContentBox.Name = "ContentBox"
        Me.ContentBox.Size = New System.Drawing.Size(496, 306)
        Me.ContentBox.TabIndex = 1
        Me.ContentBox.Text = ""
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(220, 344)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(80, 28)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "X"
        '
        'BrowseDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(520, 380)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.ContentBox)
        Me.Controls.Add(Me.TitleLabel)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TopMost = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BrowseDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
