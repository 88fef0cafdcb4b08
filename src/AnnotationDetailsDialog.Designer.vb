<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnotationDetailsDialog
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
    Public WithEvents ContentPanel As System.Windows.Forms.Panel
    Public WithEvents NotesBox As System.Windows.Forms.TextBox
    Public WithEvents OkButton As System.Windows.Forms.Button
    Public WithEvents CloseButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.NotesBox = New System.Windows.Forms.TextBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ContentPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TitleLabel.Location = New System.Drawing.Point(12, 6)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(396, 20)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = ""
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.NotesBox)
        Me.ContentPanel.Location = New System.Drawing.Point(12, 28)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Size = New System.Drawing.Size(396, 180)
        Me.ContentPanel.TabIndex = 1
        '
        'NotesBox
        '
        Me.NotesBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesBox.Multiline = True
        Me.NotesBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotesBox.Location = New System.Drawing.Point(0, 0)
        Me.NotesBox.Name = "NotesBox"
        Me.NotesBox.Size = New System.Drawing.Size(396, 180)
        Me.NotesBox.TabIndex = 2
        Me.NotesBox.Text = ""
        '
        'OkButton
        '
        Me.OkButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.OkButton.Location = New System.Drawing.Point(120, 214)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(80, 28)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "OK"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.CloseButton.Location = New System.Drawing.Point(220, 214)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(80, 28)
        Me.CloseButton.TabIndex = 4
        Me.CloseButton.Text = "X"
        '
        'AnnotationDetailsDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(420, 250)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TopMost = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnnotationDetailsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ContentPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
