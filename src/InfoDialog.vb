Option Strict Off
Option Explicit On

''' <summary>
''' Shown by the main window after an activation code has been entered (MainForm8.Startup): it gives the
''' key built for this machine, DataTools.EncodedKey, in a read-only box it can be copied from.
''' Its title is the activation prompt's title, Messages(1252).
''' </summary>
Friend Class InfoDialog
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents KeyBox As System.Windows.Forms.TextBox
    Friend WithEvents OkButton As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
        KeyBox.Text = DataTools.EncodedKey
        If DataTools.Messages IsNot Nothing AndAlso DataTools.Messages.Length > 1252 Then
            Me.Text = DataTools.Messages(1252)
        End If
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.KeyBox = New System.Windows.Forms.TextBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'KeyBox
        '
        Me.KeyBox.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 12.0!)
        Me.KeyBox.Location = New System.Drawing.Point(16, 20)
        Me.KeyBox.Name = "KeyBox"
        Me.KeyBox.ReadOnly = True
        Me.KeyBox.Size = New System.Drawing.Size(368, 26)
        Me.KeyBox.TabIndex = 0
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(296, 64)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(88, 28)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        '
        'InfoDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.ClientSize = New System.Drawing.Size(400, 106)
        Me.Controls.Add(Me.KeyBox)
        Me.Controls.Add(Me.OkButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InfoDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
