Option Strict Off
Option Explicit On

''' <summary>
''' The notice DataTools.LoadConfiguration shows when neither a licence file nor a setup file is
''' present: the program goes on in its restricted mode. Its text is the program's own
''' restricted-mode message, Messages(1177), which InfoLabel2 of the main window shows afterwards.
''' </summary>
Friend Class SetupDialog
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
        If DataTools.Messages IsNot Nothing AndAlso DataTools.Messages.Length > 1177 Then
            NoticeLabel.Text = DataTools.Messages(1177)
        End If
        Me.Text = Application.ProductName
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.NoticeLabel = New System.Windows.Forms.Label()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'NoticeLabel
        '
        Me.NoticeLabel.Location = New System.Drawing.Point(16, 16)
        Me.NoticeLabel.Name = "NoticeLabel"
        Me.NoticeLabel.Size = New System.Drawing.Size(368, 96)
        Me.NoticeLabel.TabIndex = 0
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(296, 124)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(88, 28)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        '
        'SetupDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.ClientSize = New System.Drawing.Size(400, 166)
        Me.Controls.Add(Me.NoticeLabel)
        Me.Controls.Add(Me.OkButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetupDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub

End Class
