Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

    Friend WithEvents LogoPicture As PictureBox
    Friend WithEvents BannerPicture As PictureBox
    Friend WithEvents GroupTool As Panel
    Public WithEvents LabMenu4 As Button
    Public WithEvents LabMenu3 As Button
    Public WithEvents LabMenu2 As Button
    Friend WithEvents GridPanel As Panel
    Friend WithEvents GridTabs As TabControl
    Friend WithEvents GridTabPage As TabPage
    Friend WithEvents DataGrid As DataGridView
    Friend WithEvents MainToolStrip As ToolStrip
    Friend WithEvents FirstToolButton As ToolStripButton
    Protected WithEvents DescriptionBox As ToolStripTextBox
    Friend WithEvents btnProfile As ToolStripButton
    Friend WithEvents btnChangeNew As ToolStripButton
    Friend WithEvents squareProf As ToolStripButton
    Friend WithEvents SecondToolButton As ToolStripButton

    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' WS_EX_COMPOSITED makes Windows paint this form and all its child controls in one
            ' double-buffered pass. This is what stops the grid and toolbar from flickering while
            ' they redraw.
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    Private Overloads Sub OnFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Frees the form and its controls as soon as it closes, so nothing may use this instance
        ' afterwards.
        Me.Dispose()
    End Sub

    Private Sub ConfirmExit(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim A As String = DataTools.Messages(1291)
        ' Only Yes lets the close go ahead. Any other answer cancels it and leaves the form open.
        If MessageBox.Show(A, StringTable.bst(-1927963170), MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then
            e.Cancel = True
        End If
    End Sub

    ' ------------------------------------------------------------------ start-up steps

    ''' <summary>
    ''' Section 1, the corpus section (labMenu1): a project file, the
    ''' project list, a new corpus and a demo corpus, none of which needs an open project, so every
    ''' option is enabled. The start-up shows it first, with ImportCode 971, which skips the access
    ''' message as ImportCode 23 skips the message of LoadRecordList.
    ''' </summary>
    Private Sub UpdateCorpusView() Handles labMenu1.Click
        If DataTools.ImportCode <> 971 And DataTools.ConfigLoaded And Not CheckAccess() Then
            MsgBox(StringTable.GetString(-1928037577))
            Exit Sub
        End If
        SearchPanel.Visible = False
        ContentPanel.Visible = True
        ToolbarPanel.Visible = True
        FileNameLabel.Visible = True
        Panel_Results.Visible = False
        FileNameLabel.Text = StringTable.GetString(-1928040234) & UCase(Trim(labMenu1.Text))
        DataTools.SectionIndex = 1
        mnuItem1.Enabled = True
        mnuItem2.Enabled = True
        mnuItem3.Enabled = True
        mnuItem4.Enabled = True
        mnuItem5.Visible = False
        ThumbnailBox10.Visible = False
        ThumbnailBox13.BackColor = Color.Silver
        BannerPicture.BackColor = Color.Silver
        ThumbnailBox12.BackColor = Color.Silver
        ThumbnailBox11.BackColor = Color.Silver
    End Sub

    ''' <summary>
    ''' The working mode: RadioOption2 is the basic mode, RadioOption1 the expert mode, in which
    ''' the analyses first ask for their options (ExpertMode, read by HandleActionClick).
    ''' </summary>
    Private Sub CorpusOptionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioOption1.CheckedChanged
        DataTools.ExpertMode = RadioOption1.Checked
    End Sub

    ''' <summary>
    ''' Once the window is ready, a change of mode redraws the options of the shown section.
    ''' </summary>
    Private Sub AlphabetChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioOption2.CheckedChanged
        If Not DataTools.UiReady Then Exit Sub
        RefreshView(sender, e)
    End Sub

    ''' <summary>
    ''' With a loaded licence the side note gives way to FilterGroup, brought to the front, and
    ''' SlideshowTimer runs.
    ''' </summary>
    Private Sub StartSlideshow()
        FilterGroup.BringToFront()
        SlideshowTimer.Start()
    End Sub

    ''' <summary>
    ''' Stores that the first-run notice has been shown, so the next start does not show it again.
    ''' </summary>
    Private Sub CompleteFirstRun()
        My.Computer.Registry.SetValue(StringTable.GetText(-1927896812), StringTable.GetText(-1927967042),
                                      Str(DataTools.LanguageIndex), Microsoft.Win32.RegistryValueKind.String)
    End Sub

    ''' <summary>
    ''' The window is filled in and shown: the wait cursor ends and the window takes the focus.
    ''' </summary>
    Private Sub FinishStartup()
        Cursor.Current = Cursors.Default
        Activate()
    End Sub

    ''' <summary>
    ''' The dates of a primary licence: StartOffsetSeconds and EndOffsetSeconds count from the base
    ''' date 1990-01-01. Outside that period the licence no longer holds and the window returns to
    ''' the restricted state; inside it, RefreshTimer repeats the check every TimeoutMs.
    ''' </summary>
    Private Sub CheckDemoLicense()
        Dim baseDate As New Date(1990, 1, 1, 0, 0, 0)
        Dim startDate As Date = DateAdd(DateInterval.Second, StartOffsetSeconds, baseDate)
        Dim endDate As Date = DateAdd(DateInterval.Second, EndOffsetSeconds, baseDate)
        If Now < startDate Or Now > endDate Then
            DataTools.HasFatalError = True
            DataTools.HasPrimaryConfig = False
            DataTools.IsRegistered = False
            NoticeLabel.Visible = False
            InfoLabel2.Text = DataTools.UiTexts(1177)
            InfoLabel2.Refresh()
        Else
            RefreshTimer.Interval = TimeoutMs
        End If
    End Sub

    ''' <summary>
    ''' The licence state after a check: registered only while a primary licence is in use and its
    ''' activation check passes (DataTools.CheckActivation); otherwise the restricted state.
    ''' </summary>
    Private Sub RefreshLicenseState()
        DataTools.IsRegistered = DataTools.HasPrimaryConfig AndAlso DataTools.CheckActivation()
        If DataTools.IsRegistered Then
            ValueLabel.Text = StringTable.GetString(-1928039586)
            StatusIcon.Image = IconList.Images(1)
        Else
            DataTools.HasFatalError = True
            StatusIcon.Image = IconList.Images(0)
            InfoLabel2.Text = DataTools.Messages(1177)
            InfoLabel2.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Asked before each action while a licence file is loaded (DataTools.LoadConfiguration): the
    ''' licence file must still be there and still name a product and a positive count.
    ''' CanProceed, IsProjectReady, HasOpenProject and CheckConfiguration are the same check.
    ''' </summary>
    Private Function CheckAccess() As Boolean
        Dim licensePath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetString(-1928039707)
        If Not System.IO.File.Exists(licensePath) Then Return False
        Dim reader As New ConfigReader(licensePath)
        Dim productName As String = reader.eji(StringTable.GetString(-1927963814), StringTable.GetString(-1928039808), String.Empty)
        Dim productCount As Double = Val(reader.eji(StringTable.GetString(-1927963814), StringTable.GetString(-1928039786), String.Empty))
        Return productName <> String.Empty And productCount > 0
    End Function

    Private Function CanProceed() As Boolean
        Return CheckAccess()
    End Function

    Private Function IsProjectReady() As Boolean
        Return CheckAccess()
    End Function

    Private Function HasOpenProject() As Boolean
        Return CheckAccess()
    End Function

    Private Function CheckConfiguration() As Boolean
        Return CheckAccess()
    End Function

    ' ------------------------------------------------------------------ redrawing after a step

    ''' <summary>
    ''' Runs the selector of the shown section again, so its options follow what the last step
    ''' changed. ShowCorpusAnalysis, ReloadProject, ReloadMainForm and UpdateMenuState, called after
    ''' a module window closes or a step ends, do the same.
    ''' </summary>
    Private Sub RefreshView(ByVal sender As Object, ByVal e As EventArgs)
        Select Case DataTools.SectionIndex
            Case 1
                UpdateCorpusView()
            Case 2
                ShowErrorState(sender, e)
            Case 3
                ShowInfoState(sender, e)
            Case 4
                ShowSuccessState(sender, e)
            Case 5
                ShowNeutralState(sender, e)
            Case 6
                InitializeControls(sender, e)
        End Select
    End Sub

    Private Sub ShowCorpusAnalysis(ByVal sender As Object, ByVal e As EventArgs)
        RefreshView(sender, e)
    End Sub

    Private Sub ReloadProject(ByVal sender As Object, ByVal e As EventArgs)
        RefreshView(sender, e)
    End Sub

    Private Sub ReloadMainForm(ByVal sender As Object, ByVal e As EventArgs)
        RefreshView(sender, e)
    End Sub

    Private Sub UpdateMenuState()
        RefreshView(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Repaints the summary labels after a results panel has been shown.
    ''' </summary>
    Private Sub UpdateStatusBar()
        TimeLabel.Refresh()
        SizeLabel.Refresh()
    End Sub

    ''' <summary>
    ''' Keeps the two columns of the project list at 24% and 68% of the grid's width, as
    ''' LoadRecordList sets them, when the window changes size.
    ''' </summary>
    Private Sub OnFormResize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If DataGrid Is Nothing OrElse DataGrid.Columns.Count < 2 Then Exit Sub
        DataGrid.Columns(0).Width = DataGrid.Width * 24 / 100
        DataGrid.Columns(1).Width = DataGrid.Width * 68 / 100
    End Sub

End Class
