Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

    Public WithEvents labMainMenu As System.Windows.Forms.Button
    Public WithEvents pictureRZ As System.Windows.Forms.PictureBox
    Public WithEvents attendere As System.Windows.Forms.Label
    Public WithEvents labVersione As System.Windows.Forms.Label
    Public WithEvents label5 As System.Windows.Forms.Label
    Public WithEvents imageTL1 As System.Windows.Forms.PictureBox
    Public WithEvents pathStrip As System.Windows.Forms.Button
    Public WithEvents settingsStrip As System.Windows.Forms.Button
    Public WithEvents frameTT2 As System.Windows.Forms.PictureBox
    Public WithEvents frameTT3 As System.Windows.Forms.Panel
    Public WithEvents myInterface As System.Windows.Forms.ComboBox
    Public WithEvents myNinterface As System.Windows.Forms.Label
    Public WithEvents imageLST As System.Windows.Forms.PictureBox
    Public WithEvents imageINT As System.Windows.Forms.PictureBox
    Public WithEvents labULN As System.Windows.Forms.Label
    Public WithEvents textWork As System.Windows.Forms.Label
    Public WithEvents labWork As System.Windows.Forms.Label
    Public WithEvents mnutualista As System.Windows.Forms.Label
    Public WithEvents mettereAnalisi2 As System.Windows.Forms.Label
    Public WithEvents mnuBase As System.Windows.Forms.Label
    Public WithEvents frecciabase As System.Windows.Forms.PictureBox
    Public WithEvents frecciavanzate As System.Windows.Forms.PictureBox
    Public WithEvents rimuovi As System.Windows.Forms.Label
    Public WithEvents imageRm As System.Windows.Forms.PictureBox
    Public WithEvents labImpostazioni As System.Windows.Forms.Label
    Public WithEvents warning As System.Windows.Forms.PictureBox
    Public WithEvents labAvvioMenu As System.Windows.Forms.Label
    Friend WithEvents groupMenu As System.Windows.Forms.GroupBox
    Public WithEvents labMenu6 As System.Windows.Forms.Button
    Public WithEvents labMenu5 As System.Windows.Forms.Button
    Public WithEvents labMenu1 As System.Windows.Forms.Button
    Friend WithEvents panelMenuItems As System.Windows.Forms.Panel
    Public WithEvents mnuItem5 As System.Windows.Forms.Label
    Public WithEvents mnuItem4 As System.Windows.Forms.Label
    Public WithEvents mnuItem3 As System.Windows.Forms.Label
    Public WithEvents mnuItem2 As System.Windows.Forms.Label
    Public WithEvents mnuItem1 As System.Windows.Forms.Label
    Friend WithEvents barrasfondoA As System.Windows.Forms.Panel
    Friend WithEvents contextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents detachSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents openSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents provvCorpus As System.Windows.Forms.Label
    Friend WithEvents panNormalizza As System.Windows.Forms.Panel
    Public WithEvents riepUnita As System.Windows.Forms.TextBox
    Public WithEvents riepRecord As System.Windows.Forms.TextBox
    Public WithEvents riepSegmenti As System.Windows.Forms.TextBox
    Public WithEvents riepLemmi As System.Windows.Forms.TextBox
    Public WithEvents riepForme As System.Windows.Forms.TextBox
    Public WithEvents riepBase As System.Windows.Forms.TextBox
    Public WithEvents picture1 As System.Windows.Forms.PictureBox

    ' The controls the main window's code uses that neither declaration set holds.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents HelpTips As System.Windows.Forms.ToolTip
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents SlideshowTimer As System.Windows.Forms.Timer
    Friend WithEvents MISWEnableMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents HomePicture As System.Windows.Forms.PictureBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents TimeLabel As System.Windows.Forms.Label
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel2 As System.Windows.Forms.Label
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents TagLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel2 As System.Windows.Forms.Label
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents StatusIcon As System.Windows.Forms.PictureBox
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents FileCountLabel As System.Windows.Forms.Label
    Friend WithEvents RadioOption2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOption1 As System.Windows.Forms.RadioButton
    Friend WithEvents ContactButton As System.Windows.Forms.Button
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents LinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents OpenNewLabel As System.Windows.Forms.Label
    Friend WithEvents ReportHtmlLabel As System.Windows.Forms.Label
    Friend WithEvents HelpLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents SidePicture As System.Windows.Forms.PictureBox
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents FileNameLabel As System.Windows.Forms.Label
    Friend WithEvents Button_Selection As System.Windows.Forms.Button
    Friend WithEvents ActiveWordLabel As System.Windows.Forms.Label
    Friend WithEvents ThumbnailBox13 As System.Windows.Forms.PictureBox
    Friend WithEvents ThumbnailBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents ThumbnailBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents ThumbnailBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_Results As System.Windows.Forms.Panel
    Friend WithEvents FilterGroup As System.Windows.Forms.GroupBox
    Friend WithEvents GridLabel As System.Windows.Forms.Label
    Friend WithEvents PaneCornus6 As System.Windows.Forms.Panel
    Friend WithEvents SearchPanel As System.Windows.Forms.Panel
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ThumbnailBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents ThumbnailBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents ThumbnailBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents ThumbnailBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents ModifiedLabel As System.Windows.Forms.Label
    Friend WithEvents ThumbnailBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents CategoryLabel As System.Windows.Forms.Label
    Friend WithEvents AvatarPicture As System.Windows.Forms.PictureBox
    Friend WithEvents ResolutionLabel As System.Windows.Forms.Label
    Friend WithEvents CountLabel2 As System.Windows.Forms.Label
    Friend WithEvents DateLabel2 As System.Windows.Forms.Label
    Friend WithEvents StatusLabel2 As System.Windows.Forms.Label
    Friend WithEvents PathLabel As System.Windows.Forms.Label
    Friend WithEvents SizeLabel2 As System.Windows.Forms.Label
    Friend WithEvents ProgressGauge As System.Windows.Forms.ProgressBar

    ' The section buttons: labMenu1 to labMenu6 select sections 1 to 6 (SectionIndex).
    ' The five option buttons of the shown section, mnuItem1 to mnuItem5, each beside its colour bar.
    ' The interface language list is myInterface (ApplyLanguageSelection).
    ' The counters of the import view, riepUnita, riepRecord, riepSegmenti, riepLemmi, riepForme and
    ' riepBase, are reset after each import; the first is the document count DatabaseSetup writes.
    ' The wait text of the import view, attendere, DatabaseSetup rewrites at each import step.
    ' The progress bar of the import view is ProgressGauge (DataTools.AdvanceProgressBar).
    ' The project list's menu (OnMenuItemClicked), which the code reaches as RowMenu.
    Friend ReadOnly Property RowMenu As System.Windows.Forms.ContextMenuStrip
        Get
            Return contextMenu1
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.HelpTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.IconList = New System.Windows.Forms.ImageList(Me.components)
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SlideshowTimer = New System.Windows.Forms.Timer(Me.components)
        Me.contextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.openSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.detachSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MISWEnableMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnProfile = New System.Windows.Forms.ToolStripButton()
        Me.DescriptionBox = New System.Windows.Forms.ToolStripTextBox()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.LogoPicture = New System.Windows.Forms.PictureBox()
        Me.HomePicture = New System.Windows.Forms.PictureBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.TimeLabel = New System.Windows.Forms.Label()
        Me.SizeLabel = New System.Windows.Forms.Label()
        Me.InfoLabel2 = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.TagLabel = New System.Windows.Forms.Label()
        Me.VersionLabel2 = New System.Windows.Forms.Label()
        Me.NoticeLabel = New System.Windows.Forms.Label()
        Me.ValueLabel = New System.Windows.Forms.Label()
        Me.StatusIcon = New System.Windows.Forms.PictureBox()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.FileCountLabel = New System.Windows.Forms.Label()
        Me.RadioOption2 = New System.Windows.Forms.RadioButton()
        Me.RadioOption1 = New System.Windows.Forms.RadioButton()
        Me.myInterface = New System.Windows.Forms.ComboBox()
        Me.ContactButton = New System.Windows.Forms.Button()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.LinkLabel = New System.Windows.Forms.LinkLabel()
        Me.GroupTool = New System.Windows.Forms.Panel()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.labMenu1 = New System.Windows.Forms.Button()
        Me.LabMenu2 = New System.Windows.Forms.Button()
        Me.LabMenu3 = New System.Windows.Forms.Button()
        Me.LabMenu4 = New System.Windows.Forms.Button()
        Me.labMenu5 = New System.Windows.Forms.Button()
        Me.labMenu6 = New System.Windows.Forms.Button()
        Me.OpenNewLabel = New System.Windows.Forms.Label()
        Me.ReportHtmlLabel = New System.Windows.Forms.Label()
        Me.HelpLabel = New System.Windows.Forms.Label()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.SidePicture = New System.Windows.Forms.PictureBox()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.FileNameLabel = New System.Windows.Forms.Label()
        Me.Button_Selection = New System.Windows.Forms.Button()
        Me.ActiveWordLabel = New System.Windows.Forms.Label()
        Me.panelMenuItems = New System.Windows.Forms.Panel()
        Me.ThumbnailBox13 = New System.Windows.Forms.PictureBox()
        Me.mnuItem1 = New System.Windows.Forms.Label()
        Me.BannerPicture = New System.Windows.Forms.PictureBox()
        Me.mnuItem2 = New System.Windows.Forms.Label()
        Me.ThumbnailBox12 = New System.Windows.Forms.PictureBox()
        Me.mnuItem3 = New System.Windows.Forms.Label()
        Me.ThumbnailBox11 = New System.Windows.Forms.PictureBox()
        Me.mnuItem4 = New System.Windows.Forms.Label()
        Me.ThumbnailBox10 = New System.Windows.Forms.PictureBox()
        Me.mnuItem5 = New System.Windows.Forms.Label()
        Me.Panel_Results = New System.Windows.Forms.Panel()
        Me.FilterGroup = New System.Windows.Forms.GroupBox()
        Me.GridLabel = New System.Windows.Forms.Label()
        Me.GridTabs = New System.Windows.Forms.TabControl()
        Me.GridTabPage = New System.Windows.Forms.TabPage()
        Me.GridPanel = New System.Windows.Forms.Panel()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.PaneCornus6 = New System.Windows.Forms.Panel()
        Me.SearchPanel = New System.Windows.Forms.Panel()
        Me.attendere = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.ThumbnailBox1 = New System.Windows.Forms.PictureBox()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.ThumbnailBox2 = New System.Windows.Forms.PictureBox()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.ThumbnailBox3 = New System.Windows.Forms.PictureBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.ThumbnailBox4 = New System.Windows.Forms.PictureBox()
        Me.ModifiedLabel = New System.Windows.Forms.Label()
        Me.ThumbnailBox5 = New System.Windows.Forms.PictureBox()
        Me.CategoryLabel = New System.Windows.Forms.Label()
        Me.AvatarPicture = New System.Windows.Forms.PictureBox()
        Me.ResolutionLabel = New System.Windows.Forms.Label()
        Me.riepUnita = New System.Windows.Forms.TextBox()
        Me.CountLabel2 = New System.Windows.Forms.Label()
        Me.riepRecord = New System.Windows.Forms.TextBox()
        Me.DateLabel2 = New System.Windows.Forms.Label()
        Me.riepSegmenti = New System.Windows.Forms.TextBox()
        Me.StatusLabel2 = New System.Windows.Forms.Label()
        Me.riepLemmi = New System.Windows.Forms.TextBox()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.riepForme = New System.Windows.Forms.TextBox()
        Me.SizeLabel2 = New System.Windows.Forms.Label()
        Me.riepBase = New System.Windows.Forms.TextBox()
        Me.ProgressGauge = New System.Windows.Forms.ProgressBar()
        Me.contextMenu1.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.GroupTool.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.panelMenuItems.SuspendLayout()
        Me.Panel_Results.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        Me.GridTabs.SuspendLayout()
        Me.GridTabPage.SuspendLayout()
        Me.GridPanel.SuspendLayout()
        Me.PaneCornus6.SuspendLayout()
        Me.SearchPanel.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'IconList: image 0 marks an unregistered copy, image 1 a registered one
        '
        Me.IconList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.IconList.ImageSize = New System.Drawing.Size(16, 16)
        Me.IconList.Images.Add(New System.Drawing.Bitmap(16, 16))
        Me.IconList.Images.Add(New System.Drawing.Bitmap(16, 16))
        '
        'RefreshTimer: the periodic licence check, switched on by the start-up
        '
        Me.RefreshTimer.Interval = 30000
        '
        'SlideshowTimer
        '
        Me.SlideshowTimer.Interval = 5000
        '
        'contextMenu1: open, delete, save a copy and restore a project of the list
        '
        Me.contextMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.openSelectedToolStripMenuItem, Me.detachSelectedToolStripMenuItem, New System.Windows.Forms.ToolStripMenuItem(), New System.Windows.Forms.ToolStripMenuItem(StringTable.GetString(-1928041091))})
        Me.contextMenu1.Name = "contextMenu1"
        Me.openSelectedToolStripMenuItem.Name = "openSelectedToolStripMenuItem"
        Me.detachSelectedToolStripMenuItem.Name = "detachSelectedToolStripMenuItem"
        '
        'MISWEnableMenuToolStripMenuItem
        '
        Me.MISWEnableMenuToolStripMenuItem.Enabled = False
        Me.MISWEnableMenuToolStripMenuItem.Name = "MISWEnableMenuToolStripMenuItem"
        '
        'MainToolStrip
        '
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnProfile, Me.DescriptionBox})
        Me.btnProfile.Name = "btnProfile"
        Me.btnProfile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.DescriptionBox.Name = "DescriptionBox"
        Me.DescriptionBox.ReadOnly = True
        Me.DescriptionBox.Size = New System.Drawing.Size(320, 25)
        '
        'MainToolStrip
        '
        Me.MainToolStrip.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainToolStrip.Name = "MainToolStrip"
        Me.MainToolStrip.TabIndex = 0
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.LogoPicture)
        Me.HeaderPanel.Controls.Add(Me.HomePicture)
        Me.HeaderPanel.Controls.Add(Me.TitleLabel)
        Me.HeaderPanel.Controls.Add(Me.TimeLabel)
        Me.HeaderPanel.Controls.Add(Me.SizeLabel)
        Me.HeaderPanel.Controls.Add(Me.InfoLabel2)
        Me.HeaderPanel.Controls.Add(Me.HintLabel)
        Me.HeaderPanel.Controls.Add(Me.TagLabel)
        Me.HeaderPanel.Controls.Add(Me.VersionLabel2)
        Me.HeaderPanel.Controls.Add(Me.NoticeLabel)
        Me.HeaderPanel.Controls.Add(Me.ValueLabel)
        Me.HeaderPanel.Controls.Add(Me.StatusIcon)
        Me.HeaderPanel.Size = New System.Drawing.Size(1100, 92)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.TabIndex = 1
        '
        'LogoPicture
        '
        Me.LogoPicture.Location = New System.Drawing.Point(8, 8)
        Me.LogoPicture.Size = New System.Drawing.Size(72, 72)
        Me.LogoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoPicture.Name = "LogoPicture"
        Me.LogoPicture.TabStop = False
        '
        'HomePicture
        '
        Me.HomePicture.Location = New System.Drawing.Point(88, 8)
        Me.HomePicture.Size = New System.Drawing.Size(40, 40)
        Me.HomePicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.HomePicture.Name = "HomePicture"
        Me.HomePicture.TabStop = False
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(136, 8)
        Me.TitleLabel.Size = New System.Drawing.Size(440, 22)
        Me.TitleLabel.Font = New System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont.FontFamily, 11!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Visible = False
        Me.TitleLabel.Name = "TitleLabel"
        '
        'TimeLabel
        '
        Me.TimeLabel.Location = New System.Drawing.Point(136, 34)
        Me.TimeLabel.Size = New System.Drawing.Size(440, 20)
        Me.TimeLabel.Font = New System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont.FontFamily, 9!, System.Drawing.FontStyle.Bold)
        Me.TimeLabel.Name = "TimeLabel"
        '
        'SizeLabel
        '
        Me.SizeLabel.Location = New System.Drawing.Point(136, 58)
        Me.SizeLabel.Size = New System.Drawing.Size(560, 20)
        Me.SizeLabel.Name = "SizeLabel"
        '
        'InfoLabel2
        '
        Me.InfoLabel2.Location = New System.Drawing.Point(700, 8)
        Me.InfoLabel2.Size = New System.Drawing.Size(390, 20)
        Me.InfoLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoLabel2.Name = "InfoLabel2"
        '
        'HintLabel
        '
        Me.HintLabel.Location = New System.Drawing.Point(700, 32)
        Me.HintLabel.Size = New System.Drawing.Size(120, 20)
        Me.HintLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HintLabel.Name = "HintLabel"
        '
        'TagLabel
        '
        Me.TagLabel.Location = New System.Drawing.Point(824, 32)
        Me.TagLabel.Size = New System.Drawing.Size(120, 20)
        Me.TagLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TagLabel.Name = "TagLabel"
        '
        'VersionLabel2
        '
        Me.VersionLabel2.Location = New System.Drawing.Point(948, 32)
        Me.VersionLabel2.Size = New System.Drawing.Size(142, 20)
        Me.VersionLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VersionLabel2.Name = "VersionLabel2"
        '
        'NoticeLabel
        '
        Me.NoticeLabel.Location = New System.Drawing.Point(700, 58)
        Me.NoticeLabel.Size = New System.Drawing.Size(240, 20)
        Me.NoticeLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoticeLabel.Visible = False
        Me.NoticeLabel.Name = "NoticeLabel"
        '
        'ValueLabel
        '
        Me.ValueLabel.Location = New System.Drawing.Point(944, 58)
        Me.ValueLabel.Size = New System.Drawing.Size(120, 20)
        Me.ValueLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ValueLabel.Name = "ValueLabel"
        '
        'StatusIcon
        '
        Me.StatusIcon.Location = New System.Drawing.Point(1070, 58)
        Me.StatusIcon.Size = New System.Drawing.Size(20, 20)
        Me.StatusIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusIcon.Name = "StatusIcon"
        Me.StatusIcon.TabStop = False
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.Controls.Add(Me.FileCountLabel)
        Me.ToolbarPanel.Controls.Add(Me.RadioOption2)
        Me.ToolbarPanel.Controls.Add(Me.RadioOption1)
        Me.ToolbarPanel.Controls.Add(Me.myInterface)
        Me.ToolbarPanel.Controls.Add(Me.ContactButton)
        Me.ToolbarPanel.Controls.Add(Me.BrowseButton)
        Me.ToolbarPanel.Controls.Add(Me.LinkLabel)
        Me.ToolbarPanel.Size = New System.Drawing.Size(1100, 40)
        Me.ToolbarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolbarPanel.Name = "ToolbarPanel"
        Me.ToolbarPanel.TabIndex = 2
        '
        'FileCountLabel
        '
        Me.FileCountLabel.Location = New System.Drawing.Point(8, 11)
        Me.FileCountLabel.Size = New System.Drawing.Size(150, 20)
        Me.FileCountLabel.Font = New System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont.FontFamily, 8.25!, System.Drawing.FontStyle.Bold)
        Me.FileCountLabel.Name = "FileCountLabel"
        '
        'RadioOption2
        '
        Me.RadioOption2.Location = New System.Drawing.Point(160, 8)
        Me.RadioOption2.Size = New System.Drawing.Size(150, 24)
        Me.RadioOption2.Checked = True
        Me.RadioOption2.Name = "RadioOption2"
        Me.RadioOption2.TabIndex = 3
        '
        'RadioOption1
        '
        Me.RadioOption1.Location = New System.Drawing.Point(314, 8)
        Me.RadioOption1.Size = New System.Drawing.Size(150, 24)
        Me.RadioOption1.Name = "RadioOption1"
        Me.RadioOption1.TabIndex = 4
        '
        'myInterface
        '
        Me.myInterface.Location = New System.Drawing.Point(470, 8)
        Me.myInterface.Size = New System.Drawing.Size(180, 24)
        Me.myInterface.Name = "myInterface"
        Me.myInterface.TabIndex = 5
        '
        'ContactButton
        '
        Me.ContactButton.Location = New System.Drawing.Point(660, 5)
        Me.ContactButton.Size = New System.Drawing.Size(130, 30)
        Me.ContactButton.Name = "ContactButton"
        Me.ContactButton.TabIndex = 6
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(796, 5)
        Me.BrowseButton.Size = New System.Drawing.Size(150, 30)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.TabIndex = 7
        '
        'LinkLabel
        '
        Me.LinkLabel.Location = New System.Drawing.Point(952, 11)
        Me.LinkLabel.Size = New System.Drawing.Size(140, 20)
        Me.LinkLabel.Name = "LinkLabel"
        Me.LinkLabel.TabIndex = 8
        '
        'GroupTool
        '
        Me.GroupTool.Controls.Add(Me.DescriptionLabel)
        Me.GroupTool.Controls.Add(Me.labMenu1)
        Me.GroupTool.Controls.Add(Me.LabMenu2)
        Me.GroupTool.Controls.Add(Me.LabMenu3)
        Me.GroupTool.Controls.Add(Me.LabMenu4)
        Me.GroupTool.Controls.Add(Me.labMenu5)
        Me.GroupTool.Controls.Add(Me.labMenu6)
        Me.GroupTool.Controls.Add(Me.OpenNewLabel)
        Me.GroupTool.Controls.Add(Me.ReportHtmlLabel)
        Me.GroupTool.Controls.Add(Me.HelpLabel)
        Me.GroupTool.Controls.Add(Me.VersionLabel)
        Me.GroupTool.Controls.Add(Me.NoteLabel)
        Me.GroupTool.Controls.Add(Me.SidePicture)
        Me.GroupTool.Controls.Add(Me.CancelButton)
        Me.GroupTool.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupTool.Width = 224
        Me.GroupTool.Name = "GroupTool"
        Me.GroupTool.TabIndex = 9
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(8, 8)
        Me.DescriptionLabel.Size = New System.Drawing.Size(208, 40)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        '
        'labMenu1
        '
        Me.labMenu1.Location = New System.Drawing.Point(8, 56)
        Me.labMenu1.Size = New System.Drawing.Size(208, 38)
        Me.labMenu1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labMenu1.Name = "labMenu1"
        Me.labMenu1.TabIndex = 10
        '
        'LabMenu2
        '
        Me.LabMenu2.Location = New System.Drawing.Point(8, 100)
        Me.LabMenu2.Size = New System.Drawing.Size(208, 38)
        Me.LabMenu2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabMenu2.Name = "LabMenu2"
        Me.LabMenu2.TabIndex = 11
        '
        'LabMenu3
        '
        Me.LabMenu3.Location = New System.Drawing.Point(8, 144)
        Me.LabMenu3.Size = New System.Drawing.Size(208, 38)
        Me.LabMenu3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabMenu3.Name = "LabMenu3"
        Me.LabMenu3.TabIndex = 12
        '
        'LabMenu4
        '
        Me.LabMenu4.Location = New System.Drawing.Point(8, 188)
        Me.LabMenu4.Size = New System.Drawing.Size(208, 38)
        Me.LabMenu4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabMenu4.Name = "LabMenu4"
        Me.LabMenu4.TabIndex = 13
        '
        'labMenu5
        '
        Me.labMenu5.Location = New System.Drawing.Point(8, 232)
        Me.labMenu5.Size = New System.Drawing.Size(208, 38)
        Me.labMenu5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labMenu5.Name = "labMenu5"
        Me.labMenu5.TabIndex = 14
        '
        'labMenu6
        '
        Me.labMenu6.Location = New System.Drawing.Point(8, 276)
        Me.labMenu6.Size = New System.Drawing.Size(208, 38)
        Me.labMenu6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labMenu6.Name = "labMenu6"
        Me.labMenu6.TabIndex = 15
        '
        'OpenNewLabel
        '
        Me.OpenNewLabel.Location = New System.Drawing.Point(8, 322)
        Me.OpenNewLabel.Size = New System.Drawing.Size(208, 20)
        Me.OpenNewLabel.Name = "OpenNewLabel"
        '
        'ReportHtmlLabel
        '
        Me.ReportHtmlLabel.Location = New System.Drawing.Point(8, 344)
        Me.ReportHtmlLabel.Size = New System.Drawing.Size(208, 20)
        Me.ReportHtmlLabel.Name = "ReportHtmlLabel"
        '
        'HelpLabel
        '
        Me.HelpLabel.Location = New System.Drawing.Point(8, 366)
        Me.HelpLabel.Size = New System.Drawing.Size(208, 20)
        Me.HelpLabel.Name = "HelpLabel"
        '
        'VersionLabel
        '
        Me.VersionLabel.Location = New System.Drawing.Point(8, 388)
        Me.VersionLabel.Size = New System.Drawing.Size(208, 20)
        Me.VersionLabel.Name = "VersionLabel"
        '
        'NoteLabel
        '
        Me.NoteLabel.Location = New System.Drawing.Point(8, 410)
        Me.NoteLabel.Size = New System.Drawing.Size(208, 40)
        Me.NoteLabel.Name = "NoteLabel"
        '
        'SidePicture
        '
        Me.SidePicture.Location = New System.Drawing.Point(8, 452)
        Me.SidePicture.Size = New System.Drawing.Size(208, 60)
        Me.SidePicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.SidePicture.Name = "SidePicture"
        Me.SidePicture.TabStop = False
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(8, 516)
        Me.CancelButton.Size = New System.Drawing.Size(208, 30)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.TabIndex = 16
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.FileNameLabel)
        Me.ContentPanel.Controls.Add(Me.Button_Selection)
        Me.ContentPanel.Controls.Add(Me.ActiveWordLabel)
        Me.ContentPanel.Controls.Add(Me.panelMenuItems)
        Me.ContentPanel.Controls.Add(Me.Panel_Results)
        Me.ContentPanel.Controls.Add(Me.FilterGroup)
        Me.ContentPanel.Controls.Add(Me.GridLabel)
        Me.ContentPanel.Controls.Add(Me.GridTabs)
        Me.ContentPanel.Controls.Add(Me.PaneCornus6)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.TabIndex = 17
        '
        'FileNameLabel
        '
        Me.FileNameLabel.Location = New System.Drawing.Point(12, 8)
        Me.FileNameLabel.Size = New System.Drawing.Size(700, 26)
        Me.FileNameLabel.Font = New System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont.FontFamily, 12!, System.Drawing.FontStyle.Bold)
        Me.FileNameLabel.Name = "FileNameLabel"
        '
        'Button_Selection
        '
        Me.Button_Selection.Location = New System.Drawing.Point(12, 40)
        Me.Button_Selection.Size = New System.Drawing.Size(220, 30)
        Me.Button_Selection.Name = "Button_Selection"
        Me.Button_Selection.TabIndex = 18
        '
        'ActiveWordLabel
        '
        Me.ActiveWordLabel.Location = New System.Drawing.Point(240, 46)
        Me.ActiveWordLabel.Size = New System.Drawing.Size(300, 20)
        Me.ActiveWordLabel.Visible = False
        Me.ActiveWordLabel.Name = "ActiveWordLabel"
        '
        'panelMenuItems
        '
        Me.panelMenuItems.Controls.Add(Me.ThumbnailBox13)
        Me.panelMenuItems.Controls.Add(Me.mnuItem1)
        Me.panelMenuItems.Controls.Add(Me.BannerPicture)
        Me.panelMenuItems.Controls.Add(Me.mnuItem2)
        Me.panelMenuItems.Controls.Add(Me.ThumbnailBox12)
        Me.panelMenuItems.Controls.Add(Me.mnuItem3)
        Me.panelMenuItems.Controls.Add(Me.ThumbnailBox11)
        Me.panelMenuItems.Controls.Add(Me.mnuItem4)
        Me.panelMenuItems.Controls.Add(Me.ThumbnailBox10)
        Me.panelMenuItems.Controls.Add(Me.mnuItem5)
        Me.panelMenuItems.Location = New System.Drawing.Point(12, 80)
        Me.panelMenuItems.Size = New System.Drawing.Size(540, 224)
        Me.panelMenuItems.Name = "panelMenuItems"
        Me.panelMenuItems.TabIndex = 19
        '
        'ThumbnailBox13
        '
        Me.ThumbnailBox13.Location = New System.Drawing.Point(0, 0)
        Me.ThumbnailBox13.Size = New System.Drawing.Size(10, 38)
        Me.ThumbnailBox13.BackColor = System.Drawing.Color.Silver
        Me.ThumbnailBox13.Name = "ThumbnailBox13"
        Me.ThumbnailBox13.TabStop = False
        '
        'mnuItem1
        '
        Me.mnuItem1.Location = New System.Drawing.Point(18, 0)
        Me.mnuItem1.Size = New System.Drawing.Size(520, 38)
        Me.mnuItem1.Font = New System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont.FontFamily, 9.75!, System.Drawing.FontStyle.Bold)
        Me.mnuItem1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mnuItem1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuItem1.Name = "mnuItem1"
        '
        'BannerPicture
        '
        Me.BannerPicture.Location = New System.Drawing.Point(0, 44)
        Me.BannerPicture.Size = New System.Drawing.Size(10, 38)
        Me.BannerPicture.BackColor = System.Drawing.Color.Silver
        Me.BannerPicture.Name = "BannerPicture"
        Me.BannerPicture.TabStop = False
        '
        'mnuItem2
        '
        Me.mnuItem2.Location = New System.Drawing.Point(18, 44)
        Me.mnuItem2.Size = New System.Drawing.Size(520, 38)
        Me.mnuItem2.Font = New System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont.FontFamily, 9.75!, System.Drawing.FontStyle.Bold)
        Me.mnuItem2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mnuItem2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuItem2.Name = "mnuItem2"
        '
        'ThumbnailBox12
        '
        Me.ThumbnailBox12.Location = New System.Drawing.Point(0, 88)
        Me.ThumbnailBox12.Size = New System.Drawing.Size(10, 38)
        Me.ThumbnailBox12.BackColor = System.Drawing.Color.Silver
        Me.ThumbnailBox12.Name = "ThumbnailBox12"
        Me.ThumbnailBox12.TabStop = False
        '
        'mnuItem3
        '
        Me.mnuItem3.Location = New System.Drawing.Point(18, 88)
        Me.mnuItem3.Size = New System.Drawing.Size(520, 38)
        Me.mnuItem3.Font = New System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont.FontFamily, 9.75!, System.Drawing.FontStyle.Bold)
        Me.mnuItem3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mnuItem3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuItem3.Name = "mnuItem3"
        '
        'ThumbnailBox11
        '
        Me.ThumbnailBox11.Location = New System.Drawing.Point(0, 132)
        Me.ThumbnailBox11.Size = New System.Drawing.Size(10, 38)
        Me.ThumbnailBox11.BackColor = System.Drawing.Color.Silver
        Me.ThumbnailBox11.Name = "ThumbnailBox11"
        Me.ThumbnailBox11.TabStop = False
        '
        'mnuItem4
        '
        Me.mnuItem4.Location = New System.Drawing.Point(18, 132)
        Me.mnuItem4.Size = New System.Drawing.Size(520, 38)
        Me.mnuItem4.Font = New System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont.FontFamily, 9.75!, System.Drawing.FontStyle.Bold)
        Me.mnuItem4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mnuItem4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuItem4.Name = "mnuItem4"
        '
        'ThumbnailBox10
        '
        Me.ThumbnailBox10.Location = New System.Drawing.Point(0, 176)
        Me.ThumbnailBox10.Size = New System.Drawing.Size(10, 38)
        Me.ThumbnailBox10.BackColor = System.Drawing.Color.Silver
        Me.ThumbnailBox10.Name = "ThumbnailBox10"
        Me.ThumbnailBox10.TabStop = False
        '
        'mnuItem5
        '
        Me.mnuItem5.Location = New System.Drawing.Point(18, 176)
        Me.mnuItem5.Size = New System.Drawing.Size(520, 38)
        Me.mnuItem5.Font = New System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont.FontFamily, 9.75!, System.Drawing.FontStyle.Bold)
        Me.mnuItem5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mnuItem5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuItem5.Name = "mnuItem5"
        '
        'Panel_Results
        '
        Me.Panel_Results.Location = New System.Drawing.Point(560, 80)
        Me.Panel_Results.Size = New System.Drawing.Size(300, 224)
        Me.Panel_Results.Visible = False
        Me.Panel_Results.Name = "Panel_Results"
        Me.Panel_Results.TabIndex = 20
        '
        'FilterGroup
        '
        Me.FilterGroup.Location = New System.Drawing.Point(560, 80)
        Me.FilterGroup.Size = New System.Drawing.Size(300, 224)
        Me.FilterGroup.Visible = False
        Me.FilterGroup.Name = "FilterGroup"
        Me.FilterGroup.TabIndex = 21
        '
        'GridLabel
        '
        Me.GridLabel.Location = New System.Drawing.Point(12, 314)
        Me.GridLabel.Size = New System.Drawing.Size(400, 20)
        Me.GridLabel.Visible = False
        Me.GridLabel.Name = "GridLabel"
        '
        'GridTabs
        '
        Me.GridTabs.TabPages.Add(Me.GridTabPage)
        Me.GridTabs.Location = New System.Drawing.Point(12, 338)
        Me.GridTabs.Size = New System.Drawing.Size(700, 300)
        Me.GridTabs.Visible = False
        Me.GridTabs.Name = "GridTabs"
        Me.GridTabs.TabIndex = 22
        '
        'GridTabPage
        '
        Me.GridTabPage.Controls.Add(Me.GridPanel)
        Me.GridTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.GridTabPage.Name = "GridTabPage"
        '
        'GridPanel
        '
        Me.GridPanel.Controls.Add(Me.DataGrid)
        Me.GridPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridPanel.Name = "GridPanel"
        Me.GridPanel.TabIndex = 23
        '
        'DataGrid
        '
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataGrid.Height = 260
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.ReadOnly = True
        Me.DataGrid.RowHeadersVisible = False
        Me.DataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGrid.ContextMenuStrip = Me.contextMenu1
        Me.DataGrid.Visible = False
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.TabIndex = 24
        '
        'PaneCornus6
        '
        Me.PaneCornus6.Location = New System.Drawing.Point(720, 338)
        Me.PaneCornus6.Size = New System.Drawing.Size(200, 100)
        Me.PaneCornus6.Visible = False
        Me.PaneCornus6.Name = "PaneCornus6"
        Me.PaneCornus6.TabIndex = 25
        '
        'SearchPanel
        '
        Me.SearchPanel.Controls.Add(Me.attendere)
        Me.SearchPanel.Controls.Add(Me.CaptionLabel)
        Me.SearchPanel.Controls.Add(Me.ThumbnailBox1)
        Me.SearchPanel.Controls.Add(Me.ErrorLabel)
        Me.SearchPanel.Controls.Add(Me.ThumbnailBox2)
        Me.SearchPanel.Controls.Add(Me.DetailLabel)
        Me.SearchPanel.Controls.Add(Me.ThumbnailBox3)
        Me.SearchPanel.Controls.Add(Me.NameLabel)
        Me.SearchPanel.Controls.Add(Me.ThumbnailBox4)
        Me.SearchPanel.Controls.Add(Me.ModifiedLabel)
        Me.SearchPanel.Controls.Add(Me.ThumbnailBox5)
        Me.SearchPanel.Controls.Add(Me.CategoryLabel)
        Me.SearchPanel.Controls.Add(Me.AvatarPicture)
        Me.SearchPanel.Controls.Add(Me.ResolutionLabel)
        Me.SearchPanel.Controls.Add(Me.riepUnita)
        Me.SearchPanel.Controls.Add(Me.CountLabel2)
        Me.SearchPanel.Controls.Add(Me.riepRecord)
        Me.SearchPanel.Controls.Add(Me.DateLabel2)
        Me.SearchPanel.Controls.Add(Me.riepSegmenti)
        Me.SearchPanel.Controls.Add(Me.StatusLabel2)
        Me.SearchPanel.Controls.Add(Me.riepLemmi)
        Me.SearchPanel.Controls.Add(Me.PathLabel)
        Me.SearchPanel.Controls.Add(Me.riepForme)
        Me.SearchPanel.Controls.Add(Me.SizeLabel2)
        Me.SearchPanel.Controls.Add(Me.riepBase)
        Me.SearchPanel.Controls.Add(Me.ProgressGauge)
        Me.SearchPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchPanel.Visible = False
        Me.SearchPanel.Name = "SearchPanel"
        Me.SearchPanel.TabIndex = 26
        '
        'attendere
        '
        Me.attendere.Location = New System.Drawing.Point(16, 8)
        Me.attendere.Size = New System.Drawing.Size(600, 24)
        Me.attendere.Font = New System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont.FontFamily, 11!, System.Drawing.FontStyle.Bold)
        Me.attendere.Name = "attendere"
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Location = New System.Drawing.Point(16, 40)
        Me.CaptionLabel.Size = New System.Drawing.Size(600, 22)
        Me.CaptionLabel.Font = New System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont.FontFamily, 9.75!, System.Drawing.FontStyle.Bold)
        Me.CaptionLabel.Name = "CaptionLabel"
        '
        'ThumbnailBox1
        '
        Me.ThumbnailBox1.Location = New System.Drawing.Point(16, 70)
        Me.ThumbnailBox1.Size = New System.Drawing.Size(24, 24)
        Me.ThumbnailBox1.Name = "ThumbnailBox1"
        Me.ThumbnailBox1.TabStop = False
        '
        'ErrorLabel
        '
        Me.ErrorLabel.Location = New System.Drawing.Point(48, 72)
        Me.ErrorLabel.Size = New System.Drawing.Size(400, 20)
        Me.ErrorLabel.Name = "ErrorLabel"
        '
        'ThumbnailBox2
        '
        Me.ThumbnailBox2.Location = New System.Drawing.Point(16, 100)
        Me.ThumbnailBox2.Size = New System.Drawing.Size(24, 24)
        Me.ThumbnailBox2.Name = "ThumbnailBox2"
        Me.ThumbnailBox2.TabStop = False
        '
        'DetailLabel
        '
        Me.DetailLabel.Location = New System.Drawing.Point(48, 102)
        Me.DetailLabel.Size = New System.Drawing.Size(400, 20)
        Me.DetailLabel.Name = "DetailLabel"
        '
        'ThumbnailBox3
        '
        Me.ThumbnailBox3.Location = New System.Drawing.Point(16, 130)
        Me.ThumbnailBox3.Size = New System.Drawing.Size(24, 24)
        Me.ThumbnailBox3.Name = "ThumbnailBox3"
        Me.ThumbnailBox3.TabStop = False
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(48, 132)
        Me.NameLabel.Size = New System.Drawing.Size(400, 20)
        Me.NameLabel.Name = "NameLabel"
        '
        'ThumbnailBox4
        '
        Me.ThumbnailBox4.Location = New System.Drawing.Point(16, 160)
        Me.ThumbnailBox4.Size = New System.Drawing.Size(24, 24)
        Me.ThumbnailBox4.Name = "ThumbnailBox4"
        Me.ThumbnailBox4.TabStop = False
        '
        'ModifiedLabel
        '
        Me.ModifiedLabel.Location = New System.Drawing.Point(48, 162)
        Me.ModifiedLabel.Size = New System.Drawing.Size(400, 20)
        Me.ModifiedLabel.Name = "ModifiedLabel"
        '
        'ThumbnailBox5
        '
        Me.ThumbnailBox5.Location = New System.Drawing.Point(16, 190)
        Me.ThumbnailBox5.Size = New System.Drawing.Size(24, 24)
        Me.ThumbnailBox5.Visible = False
        Me.ThumbnailBox5.Name = "ThumbnailBox5"
        Me.ThumbnailBox5.TabStop = False
        '
        'CategoryLabel
        '
        Me.CategoryLabel.Location = New System.Drawing.Point(48, 192)
        Me.CategoryLabel.Size = New System.Drawing.Size(400, 20)
        Me.CategoryLabel.Name = "CategoryLabel"
        '
        'AvatarPicture
        '
        Me.AvatarPicture.Location = New System.Drawing.Point(470, 70)
        Me.AvatarPicture.Size = New System.Drawing.Size(144, 144)
        Me.AvatarPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.AvatarPicture.Name = "AvatarPicture"
        Me.AvatarPicture.TabStop = False
        '
        'ResolutionLabel
        '
        Me.ResolutionLabel.Location = New System.Drawing.Point(16, 232)
        Me.ResolutionLabel.Size = New System.Drawing.Size(240, 20)
        Me.ResolutionLabel.Name = "ResolutionLabel"
        '
        'riepUnita
        '
        Me.riepUnita.Location = New System.Drawing.Point(260, 230)
        Me.riepUnita.Size = New System.Drawing.Size(160, 22)
        Me.riepUnita.ReadOnly = True
        Me.riepUnita.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.riepUnita.Name = "riepUnita"
        Me.riepUnita.TabIndex = 27
        '
        'CountLabel2
        '
        Me.CountLabel2.Location = New System.Drawing.Point(16, 262)
        Me.CountLabel2.Size = New System.Drawing.Size(240, 20)
        Me.CountLabel2.Name = "CountLabel2"
        '
        'riepRecord
        '
        Me.riepRecord.Location = New System.Drawing.Point(260, 260)
        Me.riepRecord.Size = New System.Drawing.Size(160, 22)
        Me.riepRecord.ReadOnly = True
        Me.riepRecord.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.riepRecord.Name = "riepRecord"
        Me.riepRecord.TabIndex = 28
        '
        'DateLabel2
        '
        Me.DateLabel2.Location = New System.Drawing.Point(16, 292)
        Me.DateLabel2.Size = New System.Drawing.Size(240, 20)
        Me.DateLabel2.Name = "DateLabel2"
        '
        'riepSegmenti
        '
        Me.riepSegmenti.Location = New System.Drawing.Point(260, 290)
        Me.riepSegmenti.Size = New System.Drawing.Size(160, 22)
        Me.riepSegmenti.ReadOnly = True
        Me.riepSegmenti.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.riepSegmenti.Name = "riepSegmenti"
        Me.riepSegmenti.TabIndex = 29
        '
        'StatusLabel2
        '
        Me.StatusLabel2.Location = New System.Drawing.Point(16, 322)
        Me.StatusLabel2.Size = New System.Drawing.Size(240, 20)
        Me.StatusLabel2.Name = "StatusLabel2"
        '
        'riepLemmi
        '
        Me.riepLemmi.Location = New System.Drawing.Point(260, 320)
        Me.riepLemmi.Size = New System.Drawing.Size(160, 22)
        Me.riepLemmi.ReadOnly = True
        Me.riepLemmi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.riepLemmi.Name = "riepLemmi"
        Me.riepLemmi.TabIndex = 30
        '
        'PathLabel
        '
        Me.PathLabel.Location = New System.Drawing.Point(16, 352)
        Me.PathLabel.Size = New System.Drawing.Size(240, 20)
        Me.PathLabel.Name = "PathLabel"
        '
        'riepForme
        '
        Me.riepForme.Location = New System.Drawing.Point(260, 350)
        Me.riepForme.Size = New System.Drawing.Size(160, 22)
        Me.riepForme.ReadOnly = True
        Me.riepForme.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.riepForme.Name = "riepForme"
        Me.riepForme.TabIndex = 31
        '
        'SizeLabel2
        '
        Me.SizeLabel2.Location = New System.Drawing.Point(16, 382)
        Me.SizeLabel2.Size = New System.Drawing.Size(240, 20)
        Me.SizeLabel2.Name = "SizeLabel2"
        '
        'riepBase
        '
        Me.riepBase.Location = New System.Drawing.Point(260, 380)
        Me.riepBase.Size = New System.Drawing.Size(160, 22)
        Me.riepBase.ReadOnly = True
        Me.riepBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.riepBase.Name = "riepBase"
        Me.riepBase.TabIndex = 32
        '
        'ProgressGauge
        '
        Me.ProgressGauge.Location = New System.Drawing.Point(16, 420)
        Me.ProgressGauge.Size = New System.Drawing.Size(600, 20)
        Me.ProgressGauge.Name = "ProgressGauge"
        Me.ProgressGauge.TabIndex = 33
        '
        'MainForm8
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1100, 720)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.SearchPanel)
        Me.Controls.Add(Me.GroupTool)
        Me.Controls.Add(Me.ToolbarPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.MainToolStrip)
        Me.MinimumSize = New System.Drawing.Size(900, 600)
        Me.Name = "MainForm8"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SearchPanel.ResumeLayout(False)
        Me.PaneCornus6.ResumeLayout(False)
        Me.GridPanel.ResumeLayout(False)
        Me.GridTabPage.ResumeLayout(False)
        Me.GridTabs.ResumeLayout(False)
        Me.FilterGroup.ResumeLayout(False)
        Me.Panel_Results.ResumeLayout(False)
        Me.panelMenuItems.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.GroupTool.ResumeLayout(False)
        Me.ToolbarPanel.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.contextMenu1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
