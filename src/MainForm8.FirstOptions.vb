' Runs the actions behind two menu items, choosing what each does from the section stored in
' DataTools.SectionIndex, and coordinating the shared DataTools state with ReportBuilder and a
' series of modal dialogs. Both handlers first refuse to run when a result path is needed but
' empty, or when a configuration is loaded but no project is open; otherwise they set the wait
' cursor and, for most sections, call ReportBuilder.PrepareAnalysis before branching. Dialogs and
' helper routines pass results back only through DataTools fields such as ErrorCode,
' DialogResultCode, IsBusy, Progress and LanguageCodes, so each call is followed by a check of
' those fields and a reset of the ones that signal cancel or failure. ShowEntryPrompt serves the
' main handler's section 2 path and leaves a marker in LanguageCodes(1) that decides whether
' records are loaded from the database. Many branches set CanInteract to False before showing a
' dialog and maximize this form when it closes.
Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the first menu item: validates state, then runs a different modal workflow per
    ''' section (1 to 6), reading each dialog's outcome from DataTools flags rather than from
    ''' ShowDialog's return value.
    ''' </summary>
    Private Sub HandleMainAction(sender As Object, e As EventArgs) Handles mnuItem1.Click
        Dim builderForm As GalleFen.FormBuilder
        Dim fileName As String
        Dim folderPath As String
        Dim promptText As String
        Dim chartWindow As ChartForm
        Dim progressWindow As ProgressDialog
        Dim chartWindow2 As ChartForm2
        Dim browseWindow As BrowseDialog
        Dim sectionForm As MainForm6

        ' Sections 0, 1 and 5 skip the result-path check, so only sections 2, 3, 4 and 6 demand a
        ' ResultPath before continuing.
        If DataTools.SectionIndex <> 5 And DataTools.SectionIndex > 1 And DataTools.ResultPath = String.Empty Then
            MsgBox(StringTable.GetString(-1928041564))
        ElseIf DataTools.ConfigLoaded And Not HasOpenProject() Then
            MsgBox(StringTable.GetString(-1928037577))
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Sections 1 and 5 open their own dialogs without analysis preparation; every other
            ' section prepares the analysis first.
            If DataTools.SectionIndex <> 1 And DataTools.SectionIndex <> 5 Then
                ReportBuilder.PrepareAnalysis()
            End If

            Select Case DataTools.SectionIndex
                Case 1
                    ' ErrorCode is cleared so that a 999 seen after the builder closes can only
                    ' come from that dialog.
                    DataTools.ErrorCode = 0
                    builderForm = New GalleFen.FormBuilder()
                    builderForm.ShowDialog(Me)
                    WindowState = System.Windows.Forms.FormWindowState.Maximized
                    DataTools.RefreshState()
                    ' 999 after the builder dialog means a file was produced and should be
                    ' downloaded and updated.
                    If DataTools.ErrorCode = 999 Then
                        DataTools.ErrorCode = 0
                        fileName = DataTools.CurrentFileName
                        ' The folder is built from LanguageCodes(20), a separator-like table
                        ' string, the file name minus its last four characters, and the separator
                        ' again; for "sample.dat" (10 characters) Left keeps 6, giving "sample".
                        folderPath = DataTools.LanguageCodes(20) & StringTable.GetString(-1928044099) & Strings.Left(DataTools.CurrentFileName, Len(DataTools.CurrentFileName) - 4) & StringTable.GetString(-1928044099)
                        DataTools.SelectedFilePath = folderPath & fileName
                        PrepareDownload(fileName, folderPath)
                        ' PrepareDownload reports failure through ErrorCode 999, which is cleared
                        ' here so it does not leak into the next action.
                        If DataTools.ErrorCode = 999 Then
                            DataTools.ErrorCode = 0
                            Exit Sub
                        End If
                        ' CommandIndex and CurrentFileName must be set before RunUpdateSequence,
                        ' which reads its context from DataTools.
                        DataTools.CommandIndex = 55
                        DataTools.CurrentFileName = fileName
                        RunUpdateSequence(fileName, folderPath)
                    End If
                Case 2
                    DataTools.ResetState()
                    ' IsBusy is raised before the prompt so the prompt path can clear it to signal
                    ' that the user backed out.
                    DataTools.IsBusy = True
                    promptText = DataTools.Messages(1061)
                    ShowEntryPrompt(promptText)
                    If Not DataTools.IsBusy Then
                        Exit Sub
                    End If
                    ' ErrorCode 3 from the prompt is the cancel signal; it is reset before
                    ' returning.
                    If DataTools.ErrorCode = 3 Then
                        DataTools.ErrorCode = 0
                        Exit Sub
                    End If
                    ' Slots 2 and 3 are cleared so values from an earlier run are not reused by
                    ' later queries.
                    DataTools.LanguageCodes(2) = String.Empty
                    DataTools.LanguageCodes(3) = String.Empty
                    ' ShowEntryPrompt stores this same table string in LanguageCodes(1) when its
                    ' dialog ends with ErrorCode 2; only then are records loaded, otherwise the
                    ' slot is emptied.
                    If DataTools.LanguageCodes(1) = StringTable.GetString(-1927871626) Then
                        ReportBuilder.LoadRecordsFromDatabase()
                    Else
                        DataTools.LanguageCodes(1) = String.Empty
                    End If
                    ' A DialogResultCode of 3 or a cleared IsBusy raised while loading records
                    ' stops the action here.
                    If DataTools.DialogResultCode = 3 Or Not DataTools.IsBusy Then
                        DataTools.DialogResultCode = 0
                        Exit Sub
                    End If
                    ' ScalarResult is reset before each call that writes into it, because
                    ' LoadPhase and ExecuteScalar return their values through this shared field.
                    DataTools.ScalarResult = 0
                    DataTools.LoadPhase(DataTools.ScalarResult)
                    DataTools.Phase = DataTools.ScalarResult
                    DataTools.CommandIndex = 2
                    DataTools.StepIndex = 1
                    DataTools.ScalarResult = 0
                    DataTools.CurrentCommand = StringTable.GetString(-1928044226)
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    ' The scalar count is bucketed into OptionValues(48): under 100000 gives 1, up
                    ' to 499999 gives 3, up to 999999 gives 5, and 1000000 or more gives 7; a
                    ' count of 250000 therefore yields 3.
                    If DataTools.ScalarResult < 100000 Then
                        DataTools.OptionValues(48) = 1
                    ElseIf DataTools.ScalarResult >= 100000 And DataTools.ScalarResult < 500000 Then
                        DataTools.OptionValues(48) = 3
                    ElseIf DataTools.ScalarResult >= 500000 And DataTools.ScalarResult < 1000000 Then
                        DataTools.OptionValues(48) = 5
                    ElseIf DataTools.ScalarResult >= 1000000 Then
                        DataTools.OptionValues(48) = 7
                    End If
                    ReportBuilder.ShowResultsPanel()
                    UpdateStatusBar()
                Case 3
                    DataTools.ResetState()
                    DataTools.IsBusy = True
                    ' UseLegacyConfig is turned on for RunStartup and turned back off on each exit
                    ' path shown below that leaves early.
                    DataTools.UseLegacyConfig = True
                    ReportBuilder.RunStartup()
                    ' RunStartup signals abort either by clearing IsBusy or by setting ErrorCode
                    ' 3.
                    If Not DataTools.IsBusy Or DataTools.ErrorCode = 3 Then
                        DataTools.UseLegacyConfig = False
                        Exit Sub
                    End If
                    DataTools.CanInteract = False
                    chartWindow = New ChartForm()
                    chartWindow.ShowDialog(Me)
                    ' ErrorCode 69 from the chart window leads to re-showing this form and
                    ' refreshing state instead of maximizing it.
                    If DataTools.ErrorCode = 69 Then
                        DataTools.UseLegacyConfig = False
                        Show()
                        DataTools.RefreshState()
                        Exit Sub
                    End If
                    WindowState = System.Windows.Forms.FormWindowState.Maximized
                    DataTools.RefreshState()
                Case 4
                    DataTools.ResetState()
                    DataTools.Mode = 0
                    ' A table-defined statement is executed before the progress dialog opens, with
                    ' Mode reset to 0 first.
                    DataTools.ExecuteNonQuery(StringTable.GetString(-1927810185))
                    DataTools.CanInteract = False
                    progressWindow = New ProgressDialog()
                    progressWindow.ShowDialog(Me)
                    DataTools.CanInteract = False
                    ' DialogResultCode 4 from the progress dialog means the user declined to
                    ' continue.
                    If DataTools.DialogResultCode = 4 Then
                        DataTools.DialogResultCode = 0
                        Exit Sub
                    End If
                    DataTools.ProcessStage = 10
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    DataTools.Progress = 0
                    TitleLabel.Visible = True
                    TitleLabel.Refresh()
                    ' The default ProgressForm instance is shown modelessly as a busy indicator,
                    ' with all choice buttons hidden, while BuildReport runs on this thread; it is
                    ' closed right after BuildReport returns.
                    My.Forms.ProgressForm.Text = DataTools.Messages(1064)
                    My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(407)
                    My.Forms.ProgressForm.TextLine3.Text = DataTools.Messages(819)
                    My.Forms.ProgressForm.TextLine1.Visible = True
                    My.Forms.ProgressForm.TextLine3.Visible = True
                    My.Forms.ProgressForm.Choice1.Visible = False
                    My.Forms.ProgressForm.Choice2.Visible = False
                    My.Forms.ProgressForm.Choice3.Visible = False
                    My.Forms.ProgressForm.Choice4.Visible = False
                    My.Forms.ProgressForm.OkChoice.Visible = False
                    My.Forms.ProgressForm.BusyBar.Visible = True
                    My.Forms.ProgressForm.Show()
                    My.Forms.ProgressForm.Refresh()
                    ReportBuilder.BuildReport()
                    My.Forms.ProgressForm.Close()
                    ' BuildReport reports two outcomes: 134 simply stops, while 234 runs six
                    ' table-defined statements and resets ProcessStage before stopping.
                    If DataTools.ErrorCode = 134 Then
                        DataTools.ErrorCode = 0
                        Exit Sub
                    End If
                    If DataTools.ErrorCode = 234 Then
                        DataTools.ExecuteNonQuery(StringTable.GetString(-1928041538))
                        DataTools.ExecuteNonQuery(StringTable.GetString(-1927849265))
                        DataTools.ExecuteNonQuery(StringTable.GetString(-1928041648))
                        DataTools.ExecuteNonQuery(StringTable.GetString(-1928041618))
                        DataTools.ExecuteNonQuery(StringTable.GetString(-1927845743))
                        DataTools.ExecuteNonQuery(StringTable.GetString(-1928041723))
                        DataTools.ProcessStage = 0
                        DataTools.ErrorCode = 0
                        Exit Sub
                    End If
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    DataTools.IsReopening = False
                    ' The second chart window opens minimized and modal; IsReopening is True only
                    ' for the RefreshView call after it closes.
                    chartWindow2 = New ChartForm2()
                    chartWindow2.WindowState = System.Windows.Forms.FormWindowState.Minimized
                    chartWindow2.ShowDialog(Me)
                    WindowState = System.Windows.Forms.FormWindowState.Maximized
                    DataTools.IsReopening = True
                    RefreshView(Me, New EventArgs())
                    DataTools.IsReopening = False
                    ' This section returns here, so the CanInteract reset after the Select is not
                    ' reached on this path.
                    Exit Sub
                Case 5
                    ' BrowseMode and LanguageCodes(20) are set only for the lifetime of the browse
                    ' dialog and cleared once it closes.
                    DataTools.BrowseMode = 3
                    DataTools.LanguageCodes(20) = StringTable.GetString(-1928041701)
                    browseWindow = New BrowseDialog()
                    browseWindow.ShowDialog(Me)
                    DataTools.LanguageCodes(20) = String.Empty
                    DataTools.BrowseMode = 0
                Case 6
                    DataTools.ResetState()
                    DataTools.CanInteract = False
                    sectionForm = New MainForm6()
                    sectionForm.ShowDialog(Me)
                    WindowState = System.Windows.Forms.FormWindowState.Maximized
            End Select
            ' Reached only by paths that did not exit early; those earlier exits leave CanInteract
            ' as they set it.
            DataTools.CanInteract = True
        End If
    End Sub

    ''' <summary>
    ''' Shows a choice dialog for the section 2 workflow when the registered user's status level is
    ''' positive, and reports the outcome through ErrorCode and LanguageCodes(1); title is only
    ''' read.
    ''' </summary>
    Private Sub ShowEntryPrompt(ByRef title As String)
        ' StatusLevel is recomputed on each call and DialogResultCode is cleared so stale values
        ' from a prior dialog are not read.
        DataTools.StatusLevel = ReportBuilder.ResolveStatusLevel()
        DataTools.DialogResultCode = 0
        Dim promptForm As ProgressForm

        ' Unregistered users get ErrorCode 1 and an empty LanguageCodes(1), so the caller will not
        ' load records; with StatusLevel 0 or below nothing is shown and no flag is changed.
        If Not DataTools.IsRegistered Then
            DataTools.ErrorCode = 1
            DataTools.LanguageCodes(1) = String.Empty
        ElseIf DataTools.StatusLevel > 0 Then
            ' A fresh ProgressForm is configured as a chooser: the first text line and first
            ' choice are hidden, choices 2 to 4 and OK are shown, and the busy bar is hidden.
            promptForm = New ProgressForm()
            promptForm.Text = title
            promptForm.TextLine1.Visible = False
            promptForm.TextLine3.Text = DataTools.Messages(841)
            promptForm.TextLine3.Visible = True
            promptForm.Choice1.Visible = False
            promptForm.Choice2.Text = StringTable.GetString(-1927844832)
            promptForm.Choice3.Text = DataTools.Messages(982)
            promptForm.Choice4.Text = DataTools.Messages(1255)
            promptForm.Choice2.Visible = True
            promptForm.Choice3.Visible = True
            promptForm.Choice4.Visible = True
            promptForm.OkChoice.Visible = True
            promptForm.BusyBar.Visible = False
            promptForm.ShowDialog(Me)
            ' CurrentFileName is replaced with a fixed table string on every path through the
            ' dialog, before its result is inspected.
            DataTools.CurrentFileName = StringTable.GetString(-1928041682)
            ' On ErrorCode 3 the default ProgressForm instance is closed and the method returns
            ' before TitleLabel is hidden; the caller then sees ErrorCode 3 and stops.
            If DataTools.ErrorCode = 3 Then
                My.Forms.ProgressForm.Close()
                Exit Sub
            End If
            ' ErrorCode 2 sets the marker the caller compares against to decide whether to load
            ' records from the database.
            If DataTools.ErrorCode = 2 Then
                DataTools.LanguageCodes(1) = StringTable.GetString(-1927871626)
            End If
        End If
        TitleLabel.Visible = False
    End Sub

    ''' <summary>
    ''' Handles the second menu item: validates state, opens an editor directly for section 5
    ''' without a result path, and otherwise runs a per-section workflow driven by DataTools flags.
    ''' </summary>
    Private Sub HandleSecondaryAction(sender As Object, e As EventArgs) Handles mnuItem2.Click
        Dim editorForm As MainForm2
        Dim nameLength As Integer
        Dim pathLength As String
        Dim folderExists As Boolean
        Dim entryName As String
        Dim parentPath As String
        Dim demoForm As GalleFen.FormTabDemo
        Dim backupPath As String
        Dim baseName As String
        Dim demoFolder As String
        Dim listPath As String
        Dim lineIndex As Integer
        Dim foundIndex As Integer
        Dim lines As List(Of String)
        Dim extraPath As String
        Dim listReader As System.IO.StreamReader
        Dim answer As Integer
        Dim currentLine As String
        Dim chartWindow As ChartForm
        Dim analysisWindow As AnalysisForm
        Dim assetWindow As AssetForm
        Dim exportPath As String
        Dim editorForm2 As MainForm2
        Dim exportFile As System.IO.FileInfo
        Dim exportSize As Long
        Dim editorForm3 As MainForm2
        Dim editorForm4 As MainForm2
        Dim exportWindow As ExportDialog

        ' Unlike the first handler, only section 1 and section 5 skip the result-path check here;
        ' section 5 with an empty path is handled by the branch below.
        If DataTools.SectionIndex <> 1 And DataTools.SectionIndex <> 5 And DataTools.ResultPath = String.Empty Then
            MsgBox(StringTable.GetString(-1928041564))
        ElseIf DataTools.ConfigLoaded And Not HasOpenProject() Then
            MsgBox(StringTable.GetString(-1928037577))
        ElseIf DataTools.ResultPath = String.Empty And DataTools.SectionIndex = 5 Then
            ' With no result path in section 5, the editor opens with an empty export buffer and
            ' IsEditing set only while it is shown.
            DataTools.ResetState()
            DataTools.CanInteract = False
            DataTools.ExportBuffer = String.Empty
            DataTools.IsEditing = True
            editorForm = New MainForm2()
            editorForm.ShowDialog(Me)
            WindowState = System.Windows.Forms.FormWindowState.Maximized
            DataTools.IsEditing = False
            DataTools.RefreshState()
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Section 5 also prepares the analysis here, unlike in the first handler.
            If DataTools.SectionIndex <> 1 Then
                ReportBuilder.PrepareAnalysis()
            End If

            Select Case DataTools.SectionIndex
                Case 1
                    ' HasFatalError is set only when neither configuration is present and no
                    ' configuration is loaded; InfoLabel2 then shows a message and is refreshed at
                    ' once so it appears while the work continues.
                    If Not DataTools.HasPrimaryConfig And Not DataTools.HasSecondaryConfig Then
                        If Not DataTools.ConfigLoaded Then
                            DataTools.HasFatalError = True
                            InfoLabel2.Text = DataTools.Messages(1177)
                            InfoLabel2.Refresh()
                        Else
                            DataTools.HasFatalError = False
                        End If
                    Else
                        DataTools.HasFatalError = False
                    End If
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    DataTools.ResetState()
                    DataTools.ErrorCode = 0
                    ' The demo folder is a table-defined subpath of the user's Documents folder;
                    ' if it does not exist the user is told where it was expected and nothing else
                    ' runs.
                    demoFolder = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringTable.GetString(-1928041672)
                    folderExists = System.IO.Directory.Exists(demoFolder)
                    If Not folderExists Then
                        MsgBox(StringTable.GetString(-1928042286) & Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringTable.GetString(-1928042341))
                        Exit Sub
                    End If
                    DataTools.ShowDemoResults = False
                    demoForm = New GalleFen.FormTabDemo()
                    demoForm.ShowDialog()
                    ' The demo form returns 55 in ErrorCode when a selection was made; any other
                    ' value ends the action with ErrorCode cleared.
                    If DataTools.ErrorCode <> 55 Then
                        DataTools.ErrorCode = 0
                        Exit Sub
                    End If
                    DataTools.ErrorCode = 0

                    ' The upper-cased code in LanguageCodes(19) is matched against six table
                    ' strings to pick LanguageIndex 1 to 6; with no match LanguageIndex keeps its
                    ' prior value.
                    Select Case UCase(DataTools.LanguageCodes(19))
                        Case StringTable.GetString(-1927968395)
                            DataTools.LanguageIndex = 1
                        Case StringTable.GetString(-1927968488)
                            DataTools.LanguageIndex = 2
                        Case StringTable.GetString(-1927968503)
                            DataTools.LanguageIndex = 3
                        Case StringTable.GetString(-1927968389)
                            DataTools.LanguageIndex = 4
                        Case StringTable.GetString(-1928042411)
                            DataTools.LanguageIndex = 5
                        Case StringTable.GetString(-1928042395)
                            DataTools.LanguageIndex = 6
                    End Select

                    demoFolder = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringTable.GetString(-1928042389)
                    ' The selected path is the demo folder plus a language-specific subpath plus
                    ' the file name held in LanguageCodes(20); a LanguageIndex outside 1 to 6
                    ' leaves SelectedFilePath unchanged.
                    Select Case DataTools.LanguageIndex
                        Case 1
                            DataTools.SelectedFilePath = demoFolder & StringTable.GetString(-1928042491) & DataTools.LanguageCodes(20)
                        Case 2
                            DataTools.SelectedFilePath = demoFolder & StringTable.GetString(-1928042475) & DataTools.LanguageCodes(20)
                        Case 3
                            DataTools.SelectedFilePath = demoFolder & StringTable.GetString(-1928042459) & DataTools.LanguageCodes(20)
                        Case 4
                            DataTools.SelectedFilePath = demoFolder & StringTable.GetString(-1928042443) & DataTools.LanguageCodes(20)
                        Case 5
                            DataTools.SelectedFilePath = demoFolder & StringTable.GetString(-1928042043) & DataTools.LanguageCodes(20)
                        Case 6
                            DataTools.SelectedFilePath = demoFolder & StringTable.GetString(-1928042027) & DataTools.LanguageCodes(20)
                    End Select
                    ' Both slots are cleared once consumed so a later run does not see this
                    ' selection.
                    DataTools.LanguageCodes(19) = String.Empty
                    DataTools.LanguageCodes(20) = String.Empty

                    If Not System.IO.File.Exists(DataTools.SelectedFilePath) Then
                        MsgBox(StringTable.GetString(-1928042011) & DataTools.SelectedFilePath)
                        Exit Sub
                    End If

                    ' The companion path swaps the last four characters of the selected path for a
                    ' table-defined suffix; its presence is checked next.
                    backupPath = Strings.Left(DataTools.SelectedFilePath, Len(DataTools.SelectedFilePath) - 4) & StringTable.GetString(-1928044539)
                    If System.IO.File.Exists(backupPath) Then
                        ' The default button is No, so pressing Enter leaves the files untouched.
                        answer = MsgBox(StringTable.GetString(-1928042104) & backupPath & StringTable.GetString(-1928042076), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, StringTable.GetString(-1927846943))
                        If answer = MsgBoxResult.No Then
                            Exit Sub
                        End If
                        ' The companion file is run as SQL before it is deleted; the extra
                        ' parentheses pass a copy of each path so the callee cannot change
                        ' backupPath or extraPath.
                        DataTools.RunSqlStatement(backupPath)
                        DataTools.DeleteFileIfExists((backupPath))
                        extraPath = Strings.Left(backupPath, Len(backupPath) - 4) & StringTable.GetString(-1928042148)
                        DataTools.DeleteFileIfExists((extraPath))
                        ' Finds the first line of the list file that starts with backupPath; with
                        ' no match foundIndex stays -1 and the file is rewritten unchanged.
                        listPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringTable.GetString(-1928044219)
                        currentLine = String.Empty
                        listReader = New System.IO.StreamReader(listPath)
                        lineIndex = 0
                        foundIndex = -1
                        ' If the matching entry is the third line, lineIndex is 2 when the loop
                        ' exits, and RemoveAt(2) drops that same line from the re-read copy.
                        Do While listReader.Peek() <> -1
                            currentLine = listReader.ReadLine()
                            If Strings.Left(currentLine, Len(backupPath)) = backupPath Then
                                foundIndex = lineIndex
                                Exit Do
                            End If
                            lineIndex += 1
                        Loop
                        ' The reader is closed before ReadAllLines and WriteAllLines reopen the
                        ' same file.
                        listReader.Close()
                        listReader.Dispose()
                        lines = New List(Of String)(System.IO.File.ReadAllLines(listPath))
                        If foundIndex >= 0 Then
                            lines.RemoveAt(foundIndex)
                        End If
                        System.IO.File.WriteAllLines(listPath, lines.ToArray())
                        ' The grid row removed is whichever row is current, then the list is
                        ' reloaded from its source; the action ends without downloading.
                        DataGrid.Rows.Remove(DataGrid.CurrentRow)
                        LoadRecordList()
                        Exit Sub
                    End If

                    ' The name without its last four characters must be at most 25 characters; for
                    ' example a 30-character name is rejected with a message.
                    baseName = System.IO.Path.GetFileName(DataTools.SelectedFilePath)
                    baseName = Strings.Left(baseName, Len(baseName) - 4)
                    If Len(baseName) > 25 Then
                        MsgBox(baseName & StringTable.GetString(-1928042141))
                        Exit Sub
                    End If
                    DataTools.NameInvalid = False
                    DataTools.InvalidCharacters = StringTable.GetString(-1928042212)
                    ' CheckName reports through its third argument; NameInvalid is cleared first
                    ' so a True can only come from this call.
                    DataTools.CheckName(baseName, DataTools.InvalidCharacters, DataTools.NameInvalid)
                    If DataTools.NameInvalid Then
                        MsgBox(baseName & StringTable.GetString(-1928042204) & DataTools.InvalidCharacters & StringTable.GetString(-1927850533))
                        Exit Sub
                    End If

                    ' Each of six table substrings found in the path sets DemoIndex 1 to 6; when
                    ' several match, the last one tested wins, and LanguageIndex is zeroed
                    ' whenever one matches.
                    If InStr(1, DataTools.SelectedFilePath, StringTable.GetString(-1928042183)) > 0 Then
                        DataTools.DemoIndex = 1
                        DataTools.LanguageIndex = 0
                    End If
                    If InStr(1, DataTools.SelectedFilePath, StringTable.GetString(-1928040753)) > 0 Then
                        DataTools.DemoIndex = 2
                        DataTools.LanguageIndex = 0
                    End If
                    If InStr(1, DataTools.SelectedFilePath, StringTable.GetString(-1928040739)) > 0 Then
                        DataTools.DemoIndex = 3
                        DataTools.LanguageIndex = 0
                    End If
                    If InStr(1, DataTools.SelectedFilePath, StringTable.GetString(-1928040733)) > 0 Then
                        DataTools.DemoIndex = 4
                        DataTools.LanguageIndex = 0
                    End If
                    If InStr(1, DataTools.SelectedFilePath, StringTable.GetString(-1928040719)) > 0 Then
                        DataTools.DemoIndex = 5
                        DataTools.LanguageIndex = 0
                    End If
                    If InStr(1, DataTools.SelectedFilePath, StringTable.GetString(-1928040825)) > 0 Then
                        DataTools.DemoIndex = 6
                        DataTools.LanguageIndex = 0
                    End If

                    ' When no substring check set DemoIndex and it is still 0, the language index
                    ' chosen earlier picks DemoIndex 1 to 6, and any other value gives 7;
                    ' LanguageIndex is always zeroed.
                    If DataTools.DemoIndex = 0 Then
                        Select Case DataTools.LanguageIndex
                            Case 1
                                DataTools.DemoIndex = 1
                                DataTools.LanguageIndex = 0
                            Case 2
                                DataTools.DemoIndex = 2
                                DataTools.LanguageIndex = 0
                            Case 3
                                DataTools.DemoIndex = 3
                                DataTools.LanguageIndex = 0
                            Case 4
                                DataTools.DemoIndex = 4
                                DataTools.LanguageIndex = 0
                            Case 5
                                DataTools.DemoIndex = 5
                                DataTools.LanguageIndex = 0
                            Case 6
                                DataTools.DemoIndex = 6
                                DataTools.LanguageIndex = 0
                            Case Else
                                DataTools.DemoIndex = 7
                                DataTools.LanguageIndex = 0
                        End Select
                    End If

                    If DataTools.SelectedFilePath = String.Empty Then
                        Exit Sub
                    End If
                    ' DirectoryInfo.Name yields the last path segment, the file name; removing its
                    ' length from the end leaves the folder with its trailing separator, so a
                    ' 20-character path whose name has 8 characters gives a 12-character folder.
                    entryName = New System.IO.DirectoryInfo(DataTools.SelectedFilePath).Name
                    nameLength = Len(entryName)
                    pathLength = Len(DataTools.SelectedFilePath)
                    parentPath = Strings.Left(DataTools.SelectedFilePath, pathLength - nameLength)
                    PrepareDownload(entryName, parentPath)
                    ' 999 from PrepareDownload aborts before the update; after RunUpdateSequence
                    ' both 999 and 3 end the action with ErrorCode cleared.
                    If DataTools.ErrorCode = 999 Then
                        DataTools.ErrorCode = 0
                        Exit Sub
                    End If
                    DataTools.CommandIndex = 55
                    DataTools.CurrentFileName = entryName
                    RunUpdateSequence(entryName, parentPath)
                    If DataTools.ErrorCode = 999 Or DataTools.ErrorCode = 3 Then
                        DataTools.ErrorCode = 0
                        Exit Sub
                    End If
                Case 2
                    DataTools.ResetState()
                    DataTools.IsBusy = True
                    ' SelectVolumeTier signals cancel by clearing IsBusy; this path then sets
                    ' CommandIndex 1 where the first handler's section 2 sets 2.
                    ReportBuilder.SelectVolumeTier()
                    If Not DataTools.IsBusy Then
                        Exit Sub
                    End If
                    DataTools.CommandIndex = 1
                    ReportBuilder.ShowResultsPanel()
                    UpdateStatusBar()
                Case 3
                    DataTools.ResetState()
                    DataTools.IsBusy = True
                    ' Here RunStartup runs with UseLegacyConfig False; it is still cleared on
                    ' every early exit below.
                    DataTools.UseLegacyConfig = False
                    ReportBuilder.RunStartup()
                    ' StepIndex 99 from RunStartup ends the action without touching ErrorCode.
                    If DataTools.StepIndex = 99 Then
                        DataTools.UseLegacyConfig = False
                        Exit Sub
                    End If
                    If Not DataTools.IsBusy Or DataTools.ErrorCode = 3 Then
                        DataTools.ErrorCode = 0
                        DataTools.UseLegacyConfig = False
                        Exit Sub
                    End If
                    ' ErrorCode 1532 from RunStartup leads to reloading the project instead of
                    ' opening the chart.
                    If DataTools.ErrorCode = 1532 Then
                        DataTools.UseLegacyConfig = False
                        ReloadProject(Me, New EventArgs())
                        Exit Sub
                    End If
                    DataTools.CanInteract = False
                    ' ErrorCode is cleared before the chart window so a 69 afterward can only come
                    ' from it.
                    DataTools.ErrorCode = 0
                    chartWindow = New ChartForm()
                    chartWindow.ShowDialog(Me)
                    If DataTools.ErrorCode = 69 Then
                        DataTools.UseLegacyConfig = False
                        Show()
                        DataTools.RefreshState()
                        Exit Sub
                    End If
                    WindowState = System.Windows.Forms.FormWindowState.Maximized
                    DataTools.RefreshState()
                Case 4
                    DataTools.ResetState()
                    ' The query embeds CorpusType; a count below 1 shows a message built from
                    ' Messages(641) with only its first letter kept as is and the rest
                    ' lower-cased, so "ABC" becomes "Abc".
                    DataTools.CurrentCommand = StringTable.GetString(-1928040811) & CStr(DataTools.CorpusType) & StringTable.GetString(-1928040933)
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                    If DataTools.ScalarResult < 1 Then
                        MsgBox(StringTable.GetString(-1928040510) & Strings.Left(DataTools.Messages(641), 1) & LCase(Strings.Right(DataTools.Messages(641), Len(DataTools.Messages(641)) - 1)) & StringTable.GetString(-1927843405))
                        DataTools.AnalysisState = 0
                        Exit Sub
                    End If
                    DataTools.Progress = 0
                    DataTools.AnalysisState = 2
                    DataTools.CanInteract = False
                    ' Unregistered users skip the asset dialog and are marked for full mode with
                    ' ErrorCode 2.
                    If Not DataTools.IsRegistered Then
                        DataTools.UseFullMode = True
                        DataTools.ErrorCode = 2
                    Else
                        assetWindow = New AssetForm()
                        My.Forms.AssetForm.ShowDialog(Me)
                    End If
                    DataTools.CanInteract = False
                    ' Progress equal to 15 after the asset step is the abort signal; AnalysisState
                    ' returns to 0.
                    If DataTools.Progress = 15 Then
                        DataTools.Progress = 0
                        DataTools.AnalysisState = 0
                        Exit Sub
                    End If
                    ' A non-empty LanguageCodes(1) means a second selection is needed; the slot is
                    ' overwritten with a table string before the default AnalysisForm instance is
                    ' shown.
                    If DataTools.LanguageCodes(1) <> String.Empty Then
                        DataTools.DialogResultCode = 0
                        DataTools.LanguageCodes(1) = StringTable.GetString(-1927997814)
                        My.Forms.AnalysisForm.ShowDialog(Me)
                        TitleLabel.Visible = True
                        TitleLabel.Refresh()
                        If DataTools.DialogResultCode = 3 Then
                            DataTools.DialogResultCode = 0
                            DataTools.AnalysisState = 0
                            Exit Sub
                        End If
                        ' The count query combines LanguageCodes(2) and LanguageCodes(3) as set by
                        ' that dialog; fewer than 10 rows stops the analysis with a warning, where
                        ' Str adds a leading space to the non-negative count.
                        DataTools.CurrentCommand = StringTable.GetString(-1927943018) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927942779)
                        DataTools.ScalarResult = 0
                        DataTools.ExecuteCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                        If DataTools.ScalarResult < 10 Then
                            MsgBox(StringTable.GetString(-1927906585) & UCase(DataTools.LanguageCodes(3)) & StringTable.GetString(-1927942742) & DataTools.Messages(672) & StringTable.GetString(-1927942722) & Str(DataTools.ScalarResult) & StringTable.GetString(-1927942848) & DataTools.Messages(542), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                            DataTools.AnalysisState = 0
                            Exit Sub
                        End If
                    End If
                    DataTools.ProcessStage = 0
                    DataTools.Completed = False
                    DataTools.CurrentCommand = StringTable.GetString(-1928040455)
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteTotal(DataTools.CurrentCommand, DataTools.ScalarResult)
                    ' A total of 10000 or more turns UseFullMode off; below that it keeps whatever
                    ' value earlier steps set.
                    If DataTools.ScalarResult >= 10000 Then
                        DataTools.UseFullMode = False
                    End If
                    DataTools.ShowDemoResults = True
                    DataTools.AnalysisState = 2
                    DataTools.CanInteract = False
                    DataTools.ErrorCode = 0
                    DataTools.Cancelled = False
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    ' The analysis window is shown minimized and modal; RefreshView runs before
                    ' and after RefreshState so the view reflects both the finished analysis and
                    ' the refreshed state.
                    analysisWindow = New AnalysisForm()
                    analysisWindow.WindowState = System.Windows.Forms.FormWindowState.Minimized
                    analysisWindow.ShowDialog(Me)
                    RefreshView(Me, New EventArgs())
                    WindowState = System.Windows.Forms.FormWindowState.Maximized
                    DataTools.AnalysisState = 0
                    DataTools.RefreshState()
                    RefreshView(Me, New EventArgs())
                Case 5
                    DataTools.ResetState()
                    If DataTools.ResultPath <> String.Empty Then
                        ' The export file shares the result path minus its last four characters
                        ' plus a table suffix; only sizes strictly between 100 and 10,500,000
                        ' bytes are read as UTF-8 into ExportBuffer, anything else gives an empty
                        ' buffer.
                        exportPath = Strings.Left(DataTools.ResultPath, Len(DataTools.ResultPath) - 4) & StringTable.GetString(-1927911078)
                        If System.IO.File.Exists(exportPath) Then
                            exportFile = New System.IO.FileInfo(exportPath)
                            exportSize = exportFile.Length
                            If exportSize < 10500000 And exportSize > 100 Then
                                ' Using closes the reader even if ReadToEnd throws.
                                Using exportReader As New System.IO.StreamReader(exportPath, System.Text.Encoding.UTF8)
                                    DataTools.ExportBuffer = exportReader.ReadToEnd()
                                End Using
                            Else
                                DataTools.ExportBuffer = String.Empty
                            End If
                            DataTools.CanInteract = False
                            DataTools.IsEditing = True
                            editorForm2 = New MainForm2()
                            editorForm2.ShowDialog(Me)
                            WindowState = System.Windows.Forms.FormWindowState.Maximized
                            DataTools.IsEditing = False
                            ' The buffer is emptied after the editor closes so its contents do not
                            ' carry over to the next edit.
                            DataTools.ExportBuffer = String.Empty
                        Else
                            ' Without an export file, or without a result path, the editor opens
                            ' with an empty buffer; each variant sets IsEditing only while the
                            ' editor is open.
                            DataTools.CanInteract = False
                            DataTools.ExportBuffer = String.Empty
                            DataTools.IsEditing = True
                            editorForm3 = New MainForm2()
                            editorForm3.ShowDialog(Me)
                            WindowState = System.Windows.Forms.FormWindowState.Maximized
                            DataTools.IsEditing = False
                        End If
                    Else
                        DataTools.CanInteract = False
                        DataTools.ExportBuffer = String.Empty
                        DataTools.IsEditing = True
                        editorForm4 = New MainForm2()
                        editorForm4.ShowDialog(Me)
                        WindowState = System.Windows.Forms.FormWindowState.Maximized
                        DataTools.IsEditing = False
                    End If
                    DataTools.RefreshState()
                Case 6
                    DataTools.ResetState()
                    DataTools.CanInteract = False
                    ' Section 6 only shows the export dialog; unlike the other sections it neither
                    ' maximizes this form nor refreshes state afterward.
                    exportWindow = New ExportDialog()
                    exportWindow.ShowDialog(Me)
            End Select
        End If
    End Sub

End Class
