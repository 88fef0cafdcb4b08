Option Strict Off
Option Explicit On

''' <summary>
''' The About box of the main window (MainForm8.OnAboutClick): the program's name and version, as
''' the assembly gives them, under the main window's icon.
''' </summary>
Friend Class AboutDialog
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents IconPicture As System.Windows.Forms.PictureBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
        NameLabel.Text = Application.ProductName
        VersionLabel.Text = Application.ProductVersion
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub AboutDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.Owner IsNot Nothing AndAlso Me.Owner.Icon IsNot Nothing Then
            Me.Icon = Me.Owner.Icon
            IconPicture.Image = Me.Owner.Icon.ToBitmap()
        End If
        Me.Text = NameLabel.Text
    End Sub

    Private Sub InitializeComponent()
        Me.IconPicture = New System.Windows.Forms.PictureBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.OkButton = New System.Windows.Forms.Button()
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'IconPicture
        '
        Me.IconPicture.Location = New System.Drawing.Point(16, 16)
        Me.IconPicture.Name = "IconPicture"
        Me.IconPicture.Size = New System.Drawing.Size(48, 48)
        Me.IconPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.IconPicture.TabIndex = 0
        Me.IconPicture.TabStop = False
        '
        'NameLabel
        '
        Me.NameLabel.Font = New System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont.FontFamily, 12.0!, System.Drawing.FontStyle.Bold)
        Me.NameLabel.Location = New System.Drawing.Point(80, 16)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(300, 24)
        Me.NameLabel.TabIndex = 1
        '
        'VersionLabel
        '
        Me.VersionLabel.Location = New System.Drawing.Point(80, 44)
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.Size = New System.Drawing.Size(300, 20)
        Me.VersionLabel.TabIndex = 2
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(292, 80)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(88, 28)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "OK"
        '
        'AboutDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.OkButton
        Me.ClientSize = New System.Drawing.Size(396, 122)
        Me.Controls.Add(Me.IconPicture)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.OkButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
