Namespace GalleFen

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class FormSegmenter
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

        Public WithEvents FileTextBox As System.Windows.Forms.TextBox
        Public WithEvents BrowseButton As System.Windows.Forms.Button
        Public WithEvents SizeLabel As System.Windows.Forms.Label
        Public WithEvents SizeBox As System.Windows.Forms.NumericUpDown
        Public WithEvents SegmentButton As System.Windows.Forms.Button
        Public WithEvents AbortButton As System.Windows.Forms.Button
        Public WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.FileTextBox = New System.Windows.Forms.TextBox()
            Me.BrowseButton = New System.Windows.Forms.Button()
            Me.SizeLabel = New System.Windows.Forms.Label()
            Me.SizeBox = New System.Windows.Forms.NumericUpDown()
            Me.SegmentButton = New System.Windows.Forms.Button()
            Me.AbortButton = New System.Windows.Forms.Button()
            Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
            Me.SuspendLayout()
            '
            'FileTextBox
            '
            Me.FileTextBox.Location = New System.Drawing.Point(12, 14)
            Me.FileTextBox.Name = "FileTextBox"
            Me.FileTextBox.Size = New System.Drawing.Size(320, 20)
            Me.FileTextBox.TabIndex = 0
            Me.FileTextBox.Text = ""
            '
            'BrowseButton
            '
            Me.BrowseButton.Location = New System.Drawing.Point(340, 12)
            Me.BrowseButton.Name = "BrowseButton"
            Me.BrowseButton.Size = New System.Drawing.Size(68, 24)
            Me.BrowseButton.TabIndex = 1
            Me.BrowseButton.Text = "..."
            '
            'SizeLabel
            '
            Me.SizeLabel.BackColor = System.Drawing.Color.Transparent
            Me.SizeLabel.Location = New System.Drawing.Point(12, 48)
            Me.SizeLabel.Name = "SizeLabel"
            Me.SizeLabel.Size = New System.Drawing.Size(120, 20)
            Me.SizeLabel.TabIndex = 2
            Me.SizeLabel.Text = "Words per segment"
            '
            'SizeBox
            '
            Me.SizeBox.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
            Me.SizeBox.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
            Me.SizeBox.Value = New Decimal(New Integer() {1000, 0, 0, 0})
            Me.SizeBox.Location = New System.Drawing.Point(140, 46)
            Me.SizeBox.Name = "SizeBox"
            Me.SizeBox.Size = New System.Drawing.Size(100, 20)
            Me.SizeBox.TabIndex = 3
            '
            'SegmentButton
            '
            Me.SegmentButton.Location = New System.Drawing.Point(110, 92)
            Me.SegmentButton.Name = "SegmentButton"
            Me.SegmentButton.Size = New System.Drawing.Size(90, 30)
            Me.SegmentButton.TabIndex = 4
            Me.SegmentButton.Text = "OK"
            '
            'AbortButton
            '
            Me.AbortButton.Location = New System.Drawing.Point(220, 92)
            Me.AbortButton.Name = "AbortButton"
            Me.AbortButton.Size = New System.Drawing.Size(90, 30)
            Me.AbortButton.TabIndex = 5
            Me.AbortButton.Text = "X"
            '
            'FormSegmenter
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
            Me.ClientSize = New System.Drawing.Size(420, 140)
            Me.Controls.Add(Me.AbortButton)
            Me.Controls.Add(Me.SegmentButton)
            Me.Controls.Add(Me.SizeBox)
            Me.Controls.Add(Me.SizeLabel)
            Me.Controls.Add(Me.BrowseButton)
            Me.Controls.Add(Me.FileTextBox)
            Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.TopMost = True
            Me.ControlBox = False
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "FormSegmenter"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = ""
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
    End Class

End Namespace
