<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColumnDialog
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

    Public WithEvents ColumnList As System.Windows.Forms.ListBox
    Public WithEvents KeywordList As System.Windows.Forms.ListBox
    Public WithEvents ExtractButton As System.Windows.Forms.Button
    Public WithEvents CloseButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ColumnList = New System.Windows.Forms.ListBox()
        Me.KeywordList = New System.Windows.Forms.ListBox()
        Me.ExtractButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ColumnList
        '
        Me.ColumnList.Location = New System.Drawing.Point(12, 12)
        Me.ColumnList.Name = "ColumnList"
        Me.ColumnList.Size = New System.Drawing.Size(200, 256)
        Me.ColumnList.TabIndex = 0
        '
        'KeywordList
        '
        Me.KeywordList.Location = New System.Drawing.Point(228, 12)
        Me.KeywordList.Name = "KeywordList"
        Me.KeywordList.Size = New System.Drawing.Size(200, 256)
        Me.KeywordList.TabIndex = 1
        '
        'ExtractButton
        '
        Me.ExtractButton.Location = New System.Drawing.Point(112, 280)
        Me.ExtractButton.Name = "ExtractButton"
        Me.ExtractButton.Size = New System.Drawing.Size(100, 28)
        Me.ExtractButton.TabIndex = 2
        Me.ExtractButton.Text = ">>"
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(228, 280)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(100, 28)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "X"
        '
        'ColumnDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(440, 320)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.ExtractButton)
        Me.Controls.Add(Me.KeywordList)
        Me.Controls.Add(Me.ColumnList)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.TopMost = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ColumnDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
