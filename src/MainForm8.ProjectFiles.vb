' Validates and opens project files, runs the menu actions chosen by a section index, and handles
' the grid's context menu for deleting, restoring, opening and copying stored projects. Most state
' passes through shared DataTools fields. ErrorCode serves as a stop signal: values such as 999,
' 991, 7115 and 3 are checked right after a call and reset to 0. SuspendUpdates and ResumeUpdates
' bracket the long-running steps, and IsIdle is cleared while a modal form runs. Opening a file
' follows a fixed chain: validate the name and contents, settle the project type, then call
' PrepareDownload and RunUpdateSequence with the file name and folder.
Imports System.IO

Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the file in DataTools.SelectedFilePath one step at a time and stops with a message at
    ''' the first failed check. Only when every check passes does it call PrepareDownload and then
    ''' RunUpdateSequence. Updates are suspended on entry, and no matching ResumeUpdates call
    ''' appears in this method.
    ''' </summary>
    Private Sub OpenProjectFile()
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        DataTools.SuspendUpdates()

        Dim FileTitle As String = System.IO.Path.GetFileNameWithoutExtension(DataTools.SelectedFilePath)

        ' The title, without its extension, must be 3 to 25 characters long inclusive. "ab" is
        ' rejected, while "abc" and a 25-character name pass.
        If Len(FileTitle) < 3 Then
            MsgBox(StringTable.GetString(-1928040529))
        ElseIf Len(FileTitle) > 25 Then
            MsgBox(StringTable.GetString(-1927971428))
        Else
            ' InvalidText is primed and the flag cleared before the call, and both are read back
            ' afterwards, so CheckFileName reports its result through these two fields.
            DataTools.InvalidText = StringTable.GetString(-1927971363)
            DataTools.HasInvalidChars = False
            DataTools.CheckFileName(FileTitle, DataTools.InvalidText, DataTools.HasInvalidChars)

            Dim BadChars As String = Nothing
            If DataTools.HasInvalidChars Then
                BadChars = UCase(DataTools.InvalidText)
                MsgBox(StringTable.GetString(-1927971355) & BadChars)
            Else
                ' Drops the last four characters, which is a dot plus a three-letter extension,
                ' and appends a string-table suffix. "C:\p\Data.txt" becomes "C:\p\Data" plus that
                ' suffix. If that companion file already exists, the open is refused.
                Dim IniFile As String = Strings.Left(DataTools.SelectedFilePath, Len(DataTools.SelectedFilePath) - 4) & StringTable.GetString(-1928044539)
                If File.Exists(IniFile) Then
                    MsgBox(StringTable.GetString(-1928042104) & IniFile & StringTable.GetString(-1928040610))
                Else
                    ' A file that fails the size check ends the method before any reader is
                    ' opened.
                    If Not DataTools.EnsureFileWithinLimit(DataTools.SelectedFilePath) Then Exit Sub

                    Dim Sr As New StreamReader(DataTools.SelectedFilePath)
                    Dim Head As String
                    Dim LineNo As Integer
                    ' Only the first three lines are inspected. If any of them starts with the
                    ' five-character marker, the file is refused, and the reader is disposed
                    ' before the early exit.
                    For LineNo = 0 To 2
                        Head = Strings.Left(Sr.ReadLine(), 5)
                        If Head = StringTable.GetString(-1927971120) Then
                            Sr.Dispose()
                            MsgBox(StringTable.GetString(-1928040652))
                            Exit Sub
                        End If
                    Next

                    Dim BaseName As String = DataTools.SelectedFilePath
                    BaseName = Strings.Left(BaseName, Len(BaseName) - 4)
                    Sr.Dispose()

                    ' The pending type is applied only when no project type is set yet. Pending
                    ' values 1 to 6 carry over unchanged, and anything else, including 0 or 7,
                    ' becomes 7. Example: pending 4 gives ProjectType 4. The pending value is
                    ' reset to 0 in every branch.
                    If DataTools.ProjectType = 0 Then
                        Select Case DataTools.PendingProjectType
                            Case 1
                                DataTools.ProjectType = 1
                                DataTools.PendingProjectType = 0
                            Case 2
                                DataTools.ProjectType = 2
                                DataTools.PendingProjectType = 0
                            Case 3
                                DataTools.ProjectType = 3
                                DataTools.PendingProjectType = 0
                            Case 4
                                DataTools.ProjectType = 4
                                DataTools.PendingProjectType = 0
                            Case 5
                                DataTools.ProjectType = 5
                                DataTools.PendingProjectType = 0
                            Case 6
                                DataTools.ProjectType = 6
                                DataTools.PendingProjectType = 0
                            Case Else
                                DataTools.ProjectType = 7
                                DataTools.PendingProjectType = 0
                        End Select
                    End If

                    If DataTools.SelectedFilePath = String.Empty Then Exit Sub

                    ' For a file path, DirectoryInfo.Name yields the last segment, which is the
                    ' file name with its extension.
                    Dim FileName As String = New DirectoryInfo(DataTools.SelectedFilePath).Name
                    Dim NameLength As Integer = Len(FileName)
                    Dim PathLength As String = CStr(Len(DataTools.SelectedFilePath))
                    ' Cutting the name's length off the full path leaves the folder with its
                    ' trailing separator. "C:\data\Book.txt" is 16 characters and "Book.txt" is 8,
                    ' so the folder is "C:\data\".
                    Dim FolderPath As String = Strings.Left(DataTools.SelectedFilePath, PathLength - NameLength)

                    ' ErrorCode 999 after PrepareDownload means stop. It is reset so later checks
                    ' are not misled.
                    PrepareDownload(FileName, FolderPath)
                    If DataTools.ErrorCode = 999 Then
                        DataTools.ErrorCode = 0
                    Else
                        ' ActionCode 55 and ProjectName are set before RunUpdateSequence runs.
                        ' Afterwards, codes 999 and 3 are both treated as handled and cleared.
                        DataTools.ActionCode = 55
                        DataTools.ProjectName = FileName
                        RunUpdateSequence(FileName, FolderPath)
                        If DataTools.ErrorCode = 999 Or DataTools.ErrorCode = 3 Then
                            DataTools.ErrorCode = 0
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the module chosen by SectionIndex. Actions 2, 3, 4 and 6 need an open project,
    ''' meaning ResultPath is not empty.
    ''' </summary>
    Private Sub OnMainActionClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItem3.Click

        ' VB's And does not short-circuit, so CheckConfiguration is called even when ConfigLoaded
        ' is False. The action is blocked only when both conditions hold.
        If DataTools.ConfigLoaded And Not CheckConfiguration() Then
            MsgBox(StringTable.GetString(-1928037577))
            Exit Sub
        End If

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Every action except section 1 first saves the current report, provided a project is
        ' open.
        If DataTools.SectionIndex <> 1 And DataTools.ResultPath <> String.Empty Then ReportBuilder.SaveReport()

        Select Case DataTools.SectionIndex
            Case 1
                ' ErrorCode 7115 from LoadRecordList cancels the action. The exit skips the common
                ' ResumeUpdates at the end.
                LoadRecordList()
                If DataTools.ErrorCode = 7115 Then
                    DataTools.ErrorCode = 0
                    Exit Sub
                End If

                ' Selecting Rows(0) requires the grid to hold at least one row.
                DataGrid.CurrentCell = DataGrid.Rows(0).Cells(0)
                DataTools.IsIdle = True

                If DataGrid.Visible Then
                    PaneCornus6.Visible = True
                    MsgBox(DataTools.Messages(1446))
                End If

            Case 2
                If DataTools.ResultPath = String.Empty Then

                    MsgBox(StringTable.GetString(-1928041564))
                    Exit Sub

                Else

                    ' ErrorCode 4, LanguageCodes(12) and ThesaurusMode are set before the modal
                    ' form opens. The main form is maximized again once the dialog closes.
                    DataTools.SuspendUpdates()

                    DataTools.IsIdle = False
                    DataTools.ErrorCode = 4

                    DataTools.LanguageCodes(12) = StringTable.GetString(-1927989655)
                    DataTools.ThesaurusMode = False

                    Dim f As New MainForm2
                    f.WindowState = System.Windows.Forms.FormWindowState.Minimized
                    f.ShowDialog(Me)
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

                    DataTools.ResumeUpdates()
                End If

            Case 3
                If DataTools.ResultPath = String.Empty Then
                    MsgBox(StringTable.GetString(-1928041564))
                    Exit Sub
                End If
                DataTools.IsIdle = False

                ' BdcMode is set before this form opens, and ActionCode is reset to 0 after it
                ' closes.
                DataTools.BdcMode = True

                Dim bc As New MainForm7

                bc.WindowState = FormWindowState.Minimized
                bc.ShowDialog(Me)
                Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

                DataTools.ActionCode = 0

                DataTools.ResumeUpdates()

            Case 4
                If DataTools.ResultPath = String.Empty Then

                    MsgBox(StringTable.GetString(-1928041564))
                    Exit Sub

                Else
                    DataTools.SuspendUpdates()

                    ' Without segments, one modal form does the work. With segments, a pipeline
                    ' runs instead: an optional preprocessing dialog, the similarity analysis, a
                    ' chart form and finally the corpus analysis view.
                    If Not DataTools.UseSegments Then
                        DataTools.IsIdle = False

                        Dim CMx As New MainForm6
                        CMx.ShowDialog(Me)
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

                    Else
                        DataTools.Progress = 0
                        DataTools.SegmentStep = 1
                        DataTools.IsIdle = False
                        DataTools.SegmentsActive = True

                        If DataTools.UsePreprocessing Then
                            Dim SPx As New AssetForm
                            My.Forms.AssetForm.ShowDialog(Me)
                            DataTools.IsIdle = False

                            ' Progress 15 after the preprocessing dialog means it was abandoned.
                            ' The segment state is rolled back and updates are resumed before
                            ' exiting.
                            If DataTools.Progress = 15 Then
                                DataTools.Progress = 0
                                DataTools.SegmentStep = 0
                                DataTools.SegmentsActive = False
                                DataTools.ResumeUpdates()
                                DataTools.IsIdle = True
                                Exit Sub
                            End If

                            DataTools.LanguageCodes(1) = DataTools.LanguageCodes(1)
                            DataTools.AnalysisPending = False

                            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                            ' The progress form is set up to show only two text lines and the busy
                            ' bar. It is opened modelessly with Show, so the analysis below can
                            ' run while it stays on screen.
                            My.Forms.ProgressForm.Text = StringTable.GetString(-1927850160)
                            My.Forms.ProgressForm.TextLine3.Text = DataTools.Messages(407)
                            My.Forms.ProgressForm.TextLine2.Text = UCase(DataTools.Messages(219))
                            My.Forms.ProgressForm.TextLine3.Visible = True
                            My.Forms.ProgressForm.TextLine2.Visible = True
                            My.Forms.ProgressForm.TextLine1.Visible = False
                            My.Forms.ProgressForm.Choice1.Visible = False
                            My.Forms.ProgressForm.Choice2.Visible = False
                            My.Forms.ProgressForm.Choice3.Visible = False
                            My.Forms.ProgressForm.OkChoice.Visible = False
                            My.Forms.ProgressForm.BusyBar.Visible = True
                            My.Forms.ProgressForm.Show()
                            My.Forms.ProgressForm.Refresh()

                            ' UseLegacyConfig is on unless LanguageCodes(11) holds one particular
                            ' string-table value.
                            If DataTools.LanguageCodes(11) = StringTable.GetString(-1928041230) Then
                                DataTools.UseLegacyConfig = False

                            Else
                                DataTools.UseLegacyConfig = True

                            End If

                        Else
                            ' Without preprocessing, LanguageCodes(11) is set and
                            ' SkipPreprocessing is raised, which turns UseLegacyConfig off on the
                            ' next line.
                            DataTools.LanguageCodes(11) = StringTable.GetString(-1928041341)
                            DataTools.SkipPreprocessing = True
                        End If

                        If DataTools.SkipPreprocessing Then DataTools.UseLegacyConfig = False

                        ' The progress form is closed once the analysis returns. ErrorCode 991
                        ' means the analysis was abandoned, so state is restored and the method
                        ' exits.
                        ReportExporter.RunSimilarityAnalysis()
                        My.Forms.ProgressForm.Close()

                        If DataTools.ErrorCode = 991 Then
                            DataTools.ErrorCode = 0
                            DataTools.ResumeUpdates()
                            DataTools.IsIdle = True
                            Exit Sub
                        End If

                        DataTools.SegmentsActive = True

                        Dim Ix As New ChartForm2

                        Ix.WindowState = System.Windows.Forms.FormWindowState.Minimized
                        Ix.ShowDialog(Me)
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

                        ' AnalysisPending is raised only for the duration of ShowCorpusAnalysis.
                        DataTools.AnalysisPending = True

                        ShowCorpusAnalysis(Me, New System.EventArgs)
                        DataTools.AnalysisPending = False

                        DataTools.ResumeUpdates()
                    End If
                End If

            Case 5
                ' SegmenterOpen is true only while the segmenter dialog is open.
                DataTools.SegmenterOpen = True

                Dim Sx As New GalleFen.FormSegmenter
                Sx.ShowDialog()

                DataTools.SegmenterOpen = False

                ' A segmented file leads to a load with pending type 7. OpenProjectFile then turns
                ' it into ProjectType 7 if no type is set.
                If DataTools.SelectedFilePath <> String.Empty And DataTools.SegmentCount > 0 Then

                    DataTools.PendingProjectType = 7
                    ' Format 1 goes through OpenProjectFile's full checks. Otherwise the file is
                    ' loaded directly, and GetDirectoryName gives the folder without the trailing
                    ' separator that OpenProjectFile's folder keeps.
                    If DataTools.ProjectFormat = 1 Then
                        OpenProjectFile()

                    Else

                        DataTools.ErrorCode = 0

                        Dim a As String = System.IO.Path.GetFileName(DataTools.SelectedFilePath)
                        Dim pth As String = System.IO.Path.GetDirectoryName(DataTools.SelectedFilePath)

                        PrepareDownload(a, pth)
                        If DataTools.ErrorCode = 999 Then
                            DataTools.ErrorCode = 0
                            Exit Sub
                        End If
                        DataTools.ActionCode = 55
                        DataTools.ProjectName = a
                        RunUpdateSequence(a, pth)

                    End If

                End If
                ' This exit skips the common ResumeUpdates and IsIdle reset below.
                Exit Sub

            Case 6
                If DataTools.ResultPath = String.Empty Then
                    MsgBox(StringTable.GetString(-1928041564))
                    Exit Sub
                End If
                DataTools.IsIdle = False

                Dim Nm As New MainForm5
                Nm.WindowState = System.Windows.Forms.FormWindowState.Minimized
                Nm.ShowDialog(Me)
                Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

                DataTools.ResumeUpdates()

                ' A phase above 1 turns preprocessing on and runs the success handler followed by
                ' the neutral-state handler.
                If DataTools.Phase > 1 Then
                    DataTools.UsePreprocessing = True
                    ShowSuccessState(Me, New System.EventArgs)
                    ShowNeutralState(Me, New System.EventArgs)
                End If

        End Select

        ' The common tail is reached only by branches that did not exit early.
        DataTools.ResumeUpdates()

        DataTools.IsIdle = True
    End Sub

#Region "Delete, Restore, Open, Save a copy"

    ''' <summary>
    ''' Dispatches on the clicked item's text. The Case values are runtime strings compared in
    ''' order, so the first match wins.
    ''' </summary>
    Private Sub OnMenuItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles contextMenu1.ItemClicked

        Dim S70 As String
        Dim cr As Short = DataGrid.CurrentCell.RowIndex
        Dim ex As String = e.ClickedItem.ToString
        ' Defaults to the first cell's value plus the same suffix OpenProjectFile uses for its
        ' companion file. Most branches then overwrite it with the path in the second cell.
        Dim x As String = DataGrid.CurrentRow.Cells(0).Value & StringTable.GetString(-1928044539)

        RowMenu.Hide()

        Select Case ex
            ' Delete branch. The currently open project cannot be deleted.
            Case DataTools.Messages(1715)

                x = DataGrid.CurrentRow.Cells(1).Value
                If x = DataTools.ResultPath Then
                    MsgBox(StringTable.GetString(-1928041315) & x & StringTable.GetString(-1928041282))
                    Exit Sub
                End If

                ' The warning text is chosen by LanguageIndex 1 to 4. Any other index leaves S70
                ' unset.
                Select Case DataTools.LanguageIndex
                    Case 1
                        S70 = StringTable.GetString(-1928041461)
                    Case 2
                        S70 = StringTable.GetString(-1928041018)
                    Case 3
                        S70 = StringTable.GetString(-1928040965)
                    Case 4
                        S70 = StringTable.GetString(-1928041029)
                End Select

                Dim OX As Integer

                ' Only Yes continues. Closing the dialog or choosing No ends the method.
                OX = MsgBox(S70, MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, StringTable.GetString(-1927846943))
                ' DefaultButton2 makes No the default choice.
                If OX = MsgBoxResult.No Then Exit Sub

                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ' Runs the SQL statement, then deletes the project file and a sibling file. The
                ' sibling's name is the project path with its last four characters replaced by
                ' another suffix.
                DataTools.RunSqlStatement(x)

                x = DataGrid.CurrentRow.Cells(1).Value

                Dim FazX As String = x
                DataTools.DeleteFile(FazX)

                x = Strings.Left(x, Len(x) - 4) & StringTable.GetString(-1928042148)

                FazX = x
                DataTools.DeleteFile(FazX)

                x = DataGrid.CurrentRow.Cells(0).Value & StringTable.GetString(-1928044539)

                ' A list file under the user's Personal folder holds one line per project. The
                ' first line that starts with the first cell's value plus the suffix is located by
                ' its index.
                Dim Folder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & StringTable.GetString(-1928044219)

                Dim Jx As String = String.Empty
                Dim Sr As New StreamReader(Folder)

                Dim Kx, Kxx As Integer

                Do While Sr.Peek() <> -1
                    Jx = Sr.ReadLine()
                    If Strings.Left(Jx, Len(x)) = x Then
                        ' Kxx keeps its initial 0 unless a matching line is found.
                        Kxx = Kx
                        Exit Do
                    End If
                    Kx += 1
                Loop

                ' The reader is closed before the whole file is read again, the located line is
                ' removed and the rest is written back.
                Sr.Close()
                Sr.Dispose()

                Dim AllLine As List(Of String) = New List(Of String)(System.IO.File.ReadAllLines(Folder))
                AllLine.RemoveAt(Kxx)
                System.IO.File.WriteAllLines(Folder, AllLine.ToArray())

                ' The grid row is removed and the list is then reloaded from the source.
                DataGrid.Rows.Remove(DataGrid.CurrentRow)

                LoadRecordList()

                Cursor.Current = System.Windows.Forms.Cursors.Default

            Case StringTable.GetString(-1928041091)
                ' Restore is refused when the first menu item's text equals a particular message
                ' plus suffix. Otherwise, once confirmed, the SQL statement runs on the path in
                ' the second cell.
                If RowMenu.Items(0).Text = DataTools.Messages(1718) & StringTable.GetString(-1927871654) Then
                    MsgBox(DataTools.Messages(1739))
                    Exit Sub
                End If

                x = DataGrid.CurrentRow.Cells(1).Value
                Dim OX As Integer
                OX = MsgBox(StringTable.GetString(-1928041196), MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, StringTable.GetString(-1927846943))
                If OX = MsgBoxResult.No Then
                    Exit Sub
                Else
                    DataTools.RunSqlStatement(x)
                End If

            ' Open branch. The suffix is evidently four characters long, since it is compared with
            ' the last four characters of the path. A stored path that does not end with it gets
            ' the first cell's value plus the suffix appended.
            Case DataTools.Messages(1721)
                ' Open
                DataTools.ResultPath = DataGrid.CurrentRow.Cells(1).Value.ToString

                Dim ErgonX As String = DataGrid.CurrentRow.Cells(0).Value.ToString & StringTable.GetString(-1928044539)

                If Strings.Right(DataTools.ResultPath, 4) <> StringTable.GetString(-1928044539) Then
                    DataTools.ResultPath = DataTools.ResultPath & ErgonX
                End If

                If DataTools.ResultPath.Contains(StringTable.GetString(-1927968230)) Then DataTools.ResultPath = DataTools.ResultPath.Replace(StringTable.GetString(-1927968230), StringTable.GetString(-1927968212))

                ' Loading proceeds only for an existing file that ends with the suffix. The
                ' connection string is the prefix, the options and the source followed by the file
                ' path.
                If File.Exists(DataTools.ResultPath) Then
                    If Strings.Right(DataTools.ResultPath, 4) = StringTable.GetString(-1928044539) Then
                        ReportBuilder.ResetReport()

                        DataTools.ConnectionPrefix = StringTable.GetString(-1927968203)
                        DataTools.ConnectionOptions = StringTable.GetString(-1927967797)
                        DataTools.ConnectionSource = StringTable.GetString(-1928044536) & DataTools.ResultPath
                        DataTools.Connection = New SqlClient.SqlConnection(DataTools.ConnectionPrefix & DataTools.ConnectionOptions & DataTools.ConnectionSource)

                        ' When a fatal error is flagged, a missing required table aborts the open
                        ' and clears ResultPath, so later actions treat no project as open.
                        If DataTools.HasFatalError Then
                            Dim S6 As String = StringTable.GetString(-1928044512)
                            If Not DataTools.TableExists(S6) Then
                                DataTools.ResumeUpdates()
                                DataTools.ResultPath = String.Empty
                                MsgBox(DataTools.Messages(516))
                                Exit Sub
                            End If
                        End If

                        ' Cutting the four suffix characters off ErgonX gives back the first
                        ' cell's value. "Alpha" plus the suffix returns "Alpha".
                        Dim CorpusFile As String = Strings.Left(ErgonX, Len(ErgonX) - 4)

                        DataTools.RegisterCorpus(CorpusFile)

                        ' LanguageCodes(20) holds a string-table value only while the corpus is
                        ' being opened and sized, and is cleared afterwards.
                        DataTools.LanguageCodes(20) = StringTable.GetString(-1928044492)

                        DataTools.OpenCorpus(DataTools.ResultPath, DataTools.CorpusOptions, ErgonX)

                        ' A phase above 1 enables HelpLabel and disables VersionLabel. Otherwise
                        ' it is the reverse.
                        If DataTools.Phase > 1 Then

                            VersionLabel.Enabled = False
                            HelpLabel.Enabled = True
                        Else

                            VersionLabel.Enabled = True
                            HelpLabel.Enabled = False

                        End If

                        Dim RRR, LLL As Integer
                        ' GetMatrixSize fills both counts by reference. Str puts a leading space
                        ' before non-negative numbers, so Str(12) gives " 12".
                        DataTools.GetMatrixSize(RRR, LLL)

                        Me.SizeLabel.Text =
                            UCase(DataTools.Messages(1462)) &
                            StringTable.GetString(-1928044363) & Str(RRR) & StringTable.GetString(-1928044358) & TitleText & StringTable.GetString(-1927871654) & Str(LLL) & StringTable.GetString(-1927847559)

                        Me.SizeLabel.Refresh()

                        LinkLabel.Enabled = True

                        DataTools.LanguageCodes(20) = String.Empty

                        DataTools.CorpusDirectory = DataTools.ResultPath
                        DataTools.LicenseKey = Strings.Left(ErgonX, Len(ErgonX) - 4)

                        ' ErrorCode is set to 1111 just before LoadConfiguration runs.
                        DataTools.ErrorCode = 1111
                        DataTools.LoadConfiguration()

                        TimeLabel.Text = StringTable.GetString(-1927983850) & UCase(DataTools.LicenseKey) & DataTools.CorpusSuffix

                        Dim dirX As DirectoryInfo = New DirectoryInfo(DataTools.CorpusDirectory)
                        ' CorpusDirectory starts as the file path, which is not a directory. It is
                        ' then replaced by the parent folder plus the string-table piece that
                        ' CopyDirectoryTree uses as its path joiner.
                        If Not dirX.Exists Then DataTools.CorpusDirectory = dirX.Parent.FullName & StringTable.GetString(-1928044099)

                        DataTools.ResumeUpdates()
                        Select Case DataTools.LanguageIndex
                            Case 1
                                MsgBox(StringTable.GetString(-1928044183))
                            Case 2
                                MsgBox(StringTable.GetString(-1928041167))
                            Case 3
                                MsgBox(StringTable.GetString(-1928047989))
                            Case 4
                                MsgBox(StringTable.GetString(-1928048020))
                        End Select

                        ShowSuccessState(Me, New System.EventArgs)
                    End If
                Else
                    MsgBox(StringTable.GetString(-1928048077))
                End If

            ' Copy branch. The folder containing the selected project file is copied whole into
            ' the folder the user picks. The open project cannot be copied.
            Case DataTools.ReportFileName
                ' Duplicate, save a copy
                x = DataGrid.CurrentRow.Cells(1).Value
                If x = DataTools.ResultPath Then
                    MsgBox(StringTable.GetString(-1928047654) & x)
                    Exit Sub
                End If

                Dim NewName As String
                Dim MyFolderBrowser As New System.Windows.Forms.FolderBrowserDialog

                MyFolderBrowser.ShowNewFolderButton = True
                If MyFolderBrowser.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    NewName = MyFolderBrowser.SelectedPath
                Else
                    MsgBox(StringTable.GetString(-1928047739))
                    Exit Sub
                End If

                Dim ExtractName As String = Path.GetDirectoryName(x)
                CopyDirectoryTree(ExtractName, NewName)
                MsgBox(DataTools.Messages(1709))

            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Copies SourceDir into TargetDir recursively. A source folder that cannot be listed is
    ''' skipped silently, and errors while deleting old files are caught and ignored. Errors while
    ''' copying files or subfolders are passed on to the caller.
    ''' </summary>
    Private Sub CopyDirectoryTree(SourceDir As String, TargetDir As String)

        Dim dir As DirectoryInfo = New DirectoryInfo(SourceDir)

        ' Create the target directory and copy the contents of the source directory into it.
        System.IO.Directory.CreateDirectory(TargetDir)

        Dim Files As FileInfo()
        Try
            ' Only an access error on listing is swallowed, which leaves this folder and its
            ' subfolders uncopied.
            Files = dir.GetFiles()
        Catch ex As UnauthorizedAccessException
            Exit Sub
        End Try

        ' Existing target files with the same names are deleted first, because File.Copy without
        ' an overwrite flag throws when the destination exists. Any failure during this pass stops
        ' the deletions and is ignored.
        Try
            For Each fi As FileInfo In Files
                Dim Twx As String = TargetDir & StringTable.GetString(-1928044099) & fi.Name
                If File.Exists(Twx) Then

                    Dim Fazx As String = Twx
                    DataTools.DeleteFile(Fazx)

                End If
            Next
        Catch ex As Exception
        End Try

        For Each fi As FileInfo In Files
            ' The destination is the target folder, the joiner, and the part of the file's full
            ' path after SourceDir.
            System.IO.File.Copy(fi.FullName, TargetDir & StringTable.GetString(-1928044099) & fi.FullName.Substring(SourceDir.Length))
        Next

        Try
            ' Each subfolder is copied recursively into the same relative place under the target.
            ' Throw re-raises the original exception with its stack trace intact.
            For Each di As DirectoryInfo In dir.GetDirectories
                CopyDirectoryTree(di.FullName, TargetDir & StringTable.GetString(-1928044099) & di.FullName.Substring(SourceDir.Length))
            Next
        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region
End Class
