' Imports a selected input file through a fixed sequence of steps, then shows the resulting record
' list in the form's grid. PrepareDownload checks the selected file's size and sets the report
' folder. RunUpdateSequence validates the input and runs the DatabaseSetup and DataTools stages in
' a fixed order, switching panels as it goes, and finishes by calling LoadRecordList to fill the
' grid from a text file under My Documents. The steps pass state to each other through shared
' DataTools fields such as ErrorCode, OptionValues and StepIndex: this code sets ErrorCode 999
' when it stops early and treats 991 as a signal to restore the grid view. OnTimerTick separately
' rechecks registration and activation, and uses the three private fields to decide what it does.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Data.OleDb


Partial Friend NotInheritable Class MainForm8
    Inherits Form

    ''' <summary>
    ''' When True, the next timer tick sets the error texts, marks HasFatalError and returns before
    ''' any config or activation work.
    ''' </summary>
    Dim _isLoading As Boolean
    ''' <summary>
    ''' Counter raised by 2 on each tick while _forceCheck is set. Its string form is the input to
    ''' the checksum written to the config store, so after three forced ticks the value hashed is
    ''' "6".
    ''' </summary>
    Dim _itemCount As Integer
    ''' <summary>
    ''' When True, each tick rewrites the three ConfigValues plus a fresh checksum and also forces
    ''' RefreshLicenseState, even when already registered.
    ''' </summary>
    Dim _forceCheck As Boolean


    ''' <summary>
    ''' Rebuilds the two-column grid from a delimited text file in My Documents. It shows the grid
    ''' when the file has at least one non-empty line. When the file is empty it deletes the file
    ''' and hides the grid. When the file is missing it reports this unless ErrorCode is 23.
    ''' </summary>
    Private Sub LoadRecordList()

        Dim tmp1 As String, line As String, vect() As String
        Dim i As Integer, sw As Boolean
        Dim xh As Integer, kount0 As Integer, hgt As Integer

        ' Unbinding the data source first is needed because Rows.Clear is not allowed on a bound
        ' grid, and rows are added manually below.
        DataGrid.DataSource = Nothing
        DataGrid.Rows.Clear()

        Dim jFile As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + StringTable.GetString(-1928044219)
        Dim tmp3 As String = Nothing
        Dim tmp4 As String = Nothing

        If File.Exists(jFile) Then
            ' Header texts follow LanguageIndex 1 to 4. Any other value leaves tmp3 and tmp4 as
            ' Nothing, so both headers end up blank.
            Select Case DataTools.LanguageIndex
                Case Is = 1
                    tmp3 = StringTable.GetString(-1928046697)
                    tmp4 = StringTable.GetString(-1928046683)
                Case Is = 2
                    tmp3 = StringTable.GetString(-1928046680)
                    tmp4 = StringTable.GetString(-1928046657)
                Case Is = 3
                    tmp3 = StringTable.GetString(-1928046697)
                    tmp4 = StringTable.GetString(-1928046770)
                Case Is = 4
                    tmp3 = StringTable.GetString(-1928046765)
                    tmp4 = StringTable.GetString(-1928046750)
            End Select
            ' Columns are created only on the first load. Headers are reassigned on every call so
            ' that they follow a language change.
            If DataGrid.Columns.Count < 2 Then
                DataGrid.Columns.Add(StringTable.GetString(-1928046734), tmp3)
                DataGrid.Columns.Add(StringTable.GetString(-1927863521), tmp4)
            End If
            DataGrid.Columns.Item(0).HeaderCell.Value = tmp3
            DataGrid.Columns.Item(1).HeaderCell.Value = tmp4

            Dim myStream As New StreamReader(jFile)
            kount0 = 0
            Do Until myStream.Peek() = -1
                line = myStream.ReadLine
                ' Blank lines are skipped and do not advance kount0, so kount0 always equals the
                ' number of rows actually added.
                If line <> String.Empty Then
                    sw = line.Contains(StringTable.GetString(-1927968230))
                    If sw Then
                        line = line.Replace(StringTable.GetString(-1927968230), StringTable.GetString(-1927968212))
                    End If
                    ' A limit of -1 means no cap on the number of parts, so every delimited field
                    ' becomes one cell value for Rows.Add.
                    vect = Split(line, StringTable.GetString(-1927825843), -1)
                    DataGrid.Rows.Add(vect)
                    ' kount0 is the index of the row just added. This holds only because the grid
                    ' is sorted after the loop, so during reading each row is appended at the end.
                    tmp1 = CStr(DataGrid.Rows(kount0).Cells(0).Value)
                    ' Removes the last four characters of the first field. For example,
                    ' "record0001" becomes "record".
                    DataGrid.Rows(kount0).Cells(0).Value = Strings.Left(tmp1, Len(tmp1) - 4)
                    kount0 = kount0 + 1
                End If
            Loop

            If kount0 = 0 Then
                Select Case DataTools.LanguageIndex
                    Case Is = 1
                        MsgBox(StringTable.GetString(-1928046843), vbOKOnly)
                    Case Is = 2
                        MsgBox(StringTable.GetString(-1928046823), vbOKOnly)
                    Case Is = 3
                        MsgBox(StringTable.GetString(-1928047417), vbOKOnly)
                    Case Is = 4
                        MsgBox(StringTable.GetString(-1928047390), vbOKOnly)
                End Select
                ' The reader is closed before DeleteFileSafe so the file is not still open when
                ' the delete is attempted.
                myStream.Close()
                myStream.Dispose()

                GridLabel.Visible = False
                DataGrid.Visible = False
                GridTabs.Visible = False
                DataTools.DeleteFileSafe(jFile)

            Else
                GridTabs.Visible = True
                GridTabs.Refresh()

                ' Column widths are percentages of the grid width. A 500-pixel grid gives 120 and
                ' 340 pixels, which leaves 8 percent for the row header and scroll bar.
                DataGrid.Columns(0).Width = DataGrid.Width * 24 / 100
                DataGrid.Columns(1).Width = DataGrid.Width * 68 / 100
                DataGrid.Sort(DataGrid.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

                ' Height fits all rows plus one spare row and the header. With 5 rows, 22-pixel
                ' rows and a 23-pixel header: 6 * 22 + 23 = 155, which is at most 200, so the grid
                ' becomes 155 high. Any result above 200 sets a fixed 260 instead.
                xh = DataGrid.RowCount + 1
                hgt = xh * DataGrid.RowTemplate.Height + DataGrid.ColumnHeadersHeight
                If hgt <= 200 Then
                    DataGrid.Height = hgt
                Else
                    DataGrid.Height = 260
                End If
                GridLabel.Visible = True
                DataGrid.Refresh()
                DataGrid.Visible = True
                GridTabs.Visible = True
                GridTabs.Refresh()

                myStream.Close()
                myStream.Dispose()

            End If

        Else

            ' A missing list file is reported and the grid hidden except when ErrorCode is already
            ' 23. In that case the grid's visibility is left as it was.
            If DataTools.ErrorCode <> 23 Then
                Select Case DataTools.LanguageIndex
                    Case Is = 1
                        MsgBox(StringTable.GetString(-1928046843), vbOKOnly)
                    Case Is = 2
                        MsgBox(StringTable.GetString(-1928046823), vbOKOnly)
                    Case Is = 3
                        MsgBox(StringTable.GetString(-1928047417), vbOKOnly)
                    Case Is = 4
                        MsgBox(StringTable.GetString(-1928047390), vbOKOnly)
                End Select
                GridLabel.Visible = False
                DataGrid.Visible = False
                GridTabs.Visible = False
                DataTools.ErrorCode = 7115

            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets ReportFolder from myFile and records the selected file's size in OptionValues(1). It
    ''' sets ErrorCode 999 for an empty file, or when the user declines to continue with a file
    ''' under 5000 bytes. Neither ByRef argument is changed.
    ''' </summary>
    Private Sub PrepareDownload(ByRef pathtext As String, ByRef myFile As String)

        Dim x As Long, rispo As Integer

        Dim myinfo As New FileInfo(DataTools.SelectedFilePath)
        x = myinfo.Length
        Dim temp_old As Single
        ' Size in thousands of bytes. 12345 bytes gives 12.345, and OptionValues(1) stores Int of
        ' it, 12.
        temp_old = CSng(x / 1000)

        ' RunMode 55 uses myFile unchanged. Otherwise a trailing backslash is added when missing,
        ' so "C:\out" becomes "C:\out\".
        If DataTools.RunMode = 55 Then
            DataTools.ReportFolder = myFile
        ElseIf Strings.Right(myFile, 1) <> "\" Then
            DataTools.ReportFolder = myFile & "\"
        Else
            DataTools.ReportFolder = myFile
        End If

        ' All ten option slots are reset before the checks, so even an early exit leaves them
        ' zeroed except for slot 1.
        For i As Integer = 1 To 10
            DataTools.OptionValues(i) = 0
        Next i

        DataTools.OptionValues(1) = Int(temp_old)

        ' Only a 0-byte file gives zero here. One byte already yields 0.001.
        If temp_old = 0 Then
            MsgBox(StringTable.GetString(-1928047473) & pathtext & StringTable.GetString(-1928047444), vbOKOnly)
            DataTools.ErrorCode = 999
            Exit Sub
        End If

        If temp_old < 5 Then
            ' Files under 5000 bytes need confirmation. The default button is No, so pressing
            ' Enter cancels the run.
            rispo = MsgBox(DataTools.Messages(515) & vbCrLf & DataTools.Messages(711) & vbCrLf & DataTools.Messages(1189), vbYesNo + vbQuestion + vbDefaultButton2, StringTable.GetString(-1927846943))
            If rispo = vbNo Then
                DataTools.ErrorCode = 999
                Exit Sub
            End If
        End If

        DataTools.EnsureFileWithinLimit(DataTools.SelectedFilePath)

    End Sub

    ''' <summary>
    ''' Runs the whole import. It validates the input, shows the MainForm3 dialog, then runs the
    ''' calculation, replacement, import, setup, attribute and update stages in this order, and
    ''' finally reloads the grid and status labels. If ImportAndExportText or RunSetup leaves
    ''' ErrorCode 991, the method resets it and restores the grid view instead of continuing.
    ''' </summary>
    Private Sub RunUpdateSequence(ByRef myfile As String, ByRef myfile2 As String)

        Dim prool As String
        Dim myf As MainForm3
        Dim sp1 As Integer, sp2 As Integer
        Dim app As String = Nothing
        DataTools.FileExtensions(3) = UCase(myfile)
        DataTools.IsProcessed = False

        prool = DatabaseSetup.CheckInputFile(DataTools.SelectedFilePath, myfile, myfile2)

        ' Any result other than the expected marker string from CheckInputFile ends the run with
        ' ErrorCode 999 before any dialog is shown.
        If prool <> StringTable.GetString(-1928039839) Then
            DataTools.ErrorCode = 999
            Exit Sub
        End If

        myf = New MainForm3
        myf.ShowDialog(Me)

        ' After the dialog closes, OptionValues(10) = 2 ends the run with ErrorCode 3. The slot is
        ' reset to 0 so the next run does not read the same stop signal.
        If DataTools.OptionValues(10) = 2 Then
            DataTools.OptionValues(10) = 0

            DataTools.ErrorCode = 3
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        AvatarPicture.Image = My.Resources.LoadBitmap8()
        AvatarPicture.Refresh()

        ' StepIndex is the shared progress position. SetProgressStep is given 1 here and 3 after
        ' the replacement pipeline.
        DataTools.StepIndex = 1
        DataTools.SetProgressStep(DataTools.StepIndex)

        Cursor.Current = Cursors.WaitCursor

        DataTools.CalculateDataset(DataTools.ResultPath, DataTools.DatasetColumns, DataTools.LicenseKey)

        Cursor.Current = Cursors.WaitCursor

        ' The panel switch and the forced Refresh calls below repaint the screen immediately,
        ' because the long stages that follow run on the UI thread and would otherwise leave the
        ' old layout drawn.
        ContentPanel.Visible = False
        SearchPanel.Visible = True
        ToolbarPanel.Visible = False
        FileNameLabel.Visible = False

        HeaderPanel.Refresh()
        CaptionLabel.Refresh()
        ErrorLabel.Refresh()
        DetailLabel.Refresh()
        NameLabel.Refresh()
        ModifiedLabel.Refresh()
        CategoryLabel.Refresh()

        ThumbnailBox1.Refresh()
        ThumbnailBox2.Refresh()
        ThumbnailBox3.Refresh()
        ThumbnailBox4.Refresh()
        ThumbnailBox5.Refresh()
        AvatarPicture.Refresh()

        ResolutionLabel.Refresh()
        riepUnita.Refresh()
        CountLabel2.Refresh()
        riepRecord.Refresh()
        DateLabel2.Refresh()
        riepSegmenti.Refresh()
        StatusLabel2.Refresh()
        riepLemmi.Refresh()
        PathLabel.Refresh()
        riepForme.Refresh()
        SizeLabel2.Refresh()
        riepBase.Refresh()


        GridLabel.Visible = False
        DataGrid.Visible = False
        GridTabs.Visible = False

        SearchPanel.Refresh()
        DataGrid.Refresh()

        Cursor.Current = Cursors.WaitCursor
        DatabaseSetup.RunReplacementPipeline()

        DataTools.StepIndex = 3
        DataTools.SetProgressStep(DataTools.StepIndex)

        DatabaseSetup.ImportAndExportText()

        ' 991 after import resets the error and returns to the grid without running setup or later
        ' stages.
        If DataTools.ErrorCode = 991 Then

            DataTools.ErrorCode = 0
            Dim ent As New MainForm3
            ent.Close()
            SearchPanel.Visible = False
            GridLabel.Visible = True
            DataGrid.Visible = True
            GridTabs.Visible = True
            SearchPanel.Refresh()
            DataGrid.Refresh()
            Cursor.Current = Cursors.Default
        Else


            Cursor.Current = Cursors.WaitCursor
            DatabaseSetup.RunSetup()

            ' 991 after RunSetup also restores the toolbar and content panel, re-lays out the
            ' form, and clears TimeLabel and ResultPath.
            If DataTools.ErrorCode = 991 Then

                Dim ent As New MainForm3
                ent.Close()

                DataTools.ErrorCode = 0
                SearchPanel.Visible = False
                ContentPanel.Visible = True

                SearchPanel.Refresh()
                DataGrid.Refresh()
                Cursor.Current = Cursors.Default

                ToolbarPanel.Visible = True
                GridLabel.Visible = True
                DataGrid.Visible = True
                GridTabs.Visible = True
                OnFormResize(Me, New EventArgs())
                TimeLabel.Text = String.Empty
                DataTools.ResultPath = String.Empty
            Else

                'ATTRIBUTI
                ThumbnailBox5.Visible = True
                ThumbnailBox5.Refresh()
                DataTools.ProcessAttributes(DataTools.LicenseKey)

                DataTools.ApplyUpdateScript(DataTools.LicenseKey)

                DataTools.IsProcessed = False

                ' With OptionValues(5) = 1, the notice suffix depends on OutputFormat 1 to 6.
                ' Otherwise the generic suffix is used unless SuppressNotice is set. If app stays
                ' Nothing, the & concatenation below treats it as an empty string.
                If DataTools.OptionValues(5) = 1 Then
                    Select Case DataTools.OutputFormat
                        Case Is = 1
                            app = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047426)
                        Case Is = 2
                            app = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047542)
                        Case Is = 3
                            app = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047514)
                        Case Is = 4
                            app = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047502)
                        Case Is = 5
                            app = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047603)
                        Case Is = 6
                            app = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047590)
                        Case Else
                            If DataTools.SuppressNotice = False Then app = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047563)
                    End Select
                Else
                    If DataTools.SuppressNotice = False Then app = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047563)
                End If

                If DataTools.OneStepMode Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928047557)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                End If

                ProgressGauge.Value = 100
                ' The completion message gains an extra ending in drag-and-drop mode. Both
                ' drag-drop flags are cleared here so the next run starts in normal mode.
                If DataTools.DragDropMode = False Then
                    MsgBox(DataTools.Messages(615) & StringTable.GetString(-1927843940) & app, vbInformation)
                Else

                    If DataTools.SuppressNotice Then
                        MsgBox(DataTools.Messages(615) & StringTable.GetString(-1927843940) & app & StringTable.GetString(-1928047135), vbInformation)
                        DataTools.SuppressNotice = False
                        DataTools.DragDropMode = False

                    Else
                        MsgBox(DataTools.Messages(615) & StringTable.GetString(-1927843940) & app & StringTable.GetString(-1928047231), vbInformation)
                        DataTools.DragDropMode = False

                    End If
                End If

                DataTools.PendingCount = 0

                Cursor.Current = Cursors.WaitCursor

                SearchPanel.Visible = False
                ToolbarPanel.Visible = True
                FileNameLabel.Visible = True
                GridLabel.Visible = True
                DataGrid.Visible = True
                GridTabs.Visible = True
                SearchPanel.Refresh()
                DataGrid.Refresh()

                ContentPanel.Visible = True

                DataTools.IsEditing = False

                riepUnita.Text = StringTable.GetString(-1927862557)
                riepRecord.Text = StringTable.GetString(-1927862557)
                riepSegmenti.Text = StringTable.GetString(-1927862557)
                riepLemmi.Text = StringTable.GetString(-1927862557)
                riepForme.Text = StringTable.GetString(-1927862557)
                riepBase.Text = StringTable.GetString(-1927862557)

                ' In split mode, MainForm5 runs modally while minimized, and the main window is
                ' maximized afterwards. The other branch runs CodeFile and PrepareCoding before
                ' counting.
                If DataTools.SplitMode = True Then

                    Dim splitForm As New MainForm5
                    splitForm.WindowState = FormWindowState.Minimized
                    splitForm.ShowDialog(Me)
                    WindowState = FormWindowState.Maximized

                    ' sp1 and sp2 start at zero before CountSegments. Str puts a leading space
                    ' before non-negative numbers, so 12 appears as " 12" in SizeLabel.
                    sp1 = 0
                    sp2 = 0

                    DataTools.CountSegments(sp1, sp2)

                    SizeLabel.Text = UCase(DataTools.Messages(1462)) & StringTable.GetString(-1928044363) & Str(sp1) & StringTable.GetString(-1928044358) & TitleText & StringTable.GetString(-1927871654) & Str(sp2) & StringTable.GetString(-1927847559)
                    SizeLabel.Refresh()

                Else

                    Cursor.Current = Cursors.WaitCursor

                    DataTools.CodeFile()
                    DataTools.PrepareCoding()

                    VersionLabel.Enabled = True
                    HelpLabel.Enabled = False

                    sp1 = 0
                    sp2 = 0

                    DataTools.CountSegments(sp1, sp2)

                    SizeLabel.Text = UCase(DataTools.Messages(1462)) & StringTable.GetString(-1928044363) & Str(sp1) & StringTable.GetString(-1928044358) & TitleText & StringTable.GetString(-1927871654) & Str(sp2) & StringTable.GetString(-1927847559)
                    SizeLabel.Refresh()
                    LinkLabel.Enabled = True

                End If

                ' The record list is reloaded only after all stages have run, so the grid shows
                ' the file produced by this run.
                LoadRecordList()

                DataTools.UpdateStatus()

                TimeLabel.Text = StringTable.GetString(-1927983850) & UCase(DataTools.LicenseKey) & DataTools.VersionSuffix

                Cursor.Current = Cursors.Default

                DataTools.CompleteRun()

            End If

        End If

    End Sub

    Private Sub OnAboutClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel.Click
        Dim fer As New AboutDialog
        fer.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Periodic registration and activation check. The timer is switched off while the tick runs
    ''' and switched back on at the normal end, on the short-wait exit and in the error handler. The
    ''' missing-file and _isLoading exits leave it off, so no further ticks occur after them.
    ''' </summary>
    Private Sub OnTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick

        Dim attempts As Integer
        Dim cartaApp As String, checksum As String, configPath As String
        Dim reader As ConfigReader
        Dim elapsed As TimeSpan

        Try

            ' Disabling first stops message boxes shown during this tick from letting another tick
            ' start the same work.
            RefreshTimer.Enabled = False

            cartaApp = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\cart_app.mdb"

            ' Without the config database the status is set to unregistered, and the method
            ' returns before any other check.
            If File.Exists(cartaApp) = False Then

                ValueLabel.Text = StringTable.GetString(-1928047196)

                StatusIcon.Image = Me.IconList.Images(0)
                DataTools.IsRegistered = False
                Exit Sub
            End If

            If _isLoading Then

                ValueLabel.Text = StringTable.GetString(-1928047172)
                DataTools.HasFatalError = True

                StatusIcon.Image = Me.IconList.Images(0)
                DataTools.IsRegistered = False

                Select Case DataTools.LanguageIndex
                    Case Is = 1
                        TitleLabel.Text = UCase(StringTable.GetString(-1928047286))
                        NoteLabel.Text = StringTable.GetString(-1928047254)
                    Case Is = 2
                        TitleLabel.Text = UCase(StringTable.GetString(-1928047352))
                        NoteLabel.Text = StringTable.GetString(-1928047320)
                    Case Is = 3
                        TitleLabel.Text = UCase(StringTable.GetString(-1928045876))
                        NoteLabel.Text = StringTable.GetString(-1928045854)
                    Case Is = 4
                        TitleLabel.Text = UCase(StringTable.GetString(-1928045952))
                        NoteLabel.Text = StringTable.GetString(-1928045914)
                End Select

                DataTools.HasPrimaryConfig = False
                InfoLabel2.Text = DataTools.Messages(1177)
                TitleLabel.Visible = True
                TitleLabel.Refresh()
                Exit Sub
            End If

            If _forceCheck Then

                _itemCount = _itemCount + 2

                configPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\cart_app.mdb"
                reader = New ConfigReader(configPath)

                ' The checksum is computed over the new counter value before the writes, so the
                ' stored checksum matches the value written in this tick.
                checksum = ChecksumHelper.ComputeChecksum(CStr(_itemCount), StringTable.GetString(-1928039843))

                ' Each write is followed by Save, so values written before a failure stay stored.
                reader.WriteValue(StringTable.GetString(-1927934913), StringTable.GetString(-1927896601), DataTools.ConfigValues(0))
                reader.Save()
                reader.WriteValue(StringTable.GetString(-1927896599), StringTable.GetString(-1927896590), DataTools.ConfigValues(1))
                reader.Save()
                reader.WriteValue(StringTable.GetString(-1927896700), StringTable.GetString(-1927896691), DataTools.ConfigValues(2))
                reader.Save()
                reader.WriteValue(StringTable.GetString(-1927896681), StringTable.GetString(-1927896680), checksum)
                reader.Save()

            End If

            ' RefreshLicenseState runs when not registered or when forced. Because Or does not
            ' short-circuit, both conditions are always evaluated.
            If Not DataTools.IsRegistered Or _forceCheck Then
                RefreshLicenseState()
            End If

            attempts = 0

            If DataTools.HasPrimaryConfig Then

                elapsed = LoadTimer.Elapsed

                ' TimeSpan.Hours is only the hours part of the elapsed time (0 to 23), not the
                ' total. After 26 hours it is 2, which is still under 5, so the activation check
                ' is skipped again.
                If ValueLabel.Text = StringTable.GetString(-1928039586) And Val(elapsed.Hours) < 5 Then
                    RefreshTimer.Enabled = True
                    Exit Sub
                End If

                ' CheckActivation is retried until it succeeds. ActivationResult holds the marker
                ' string after a success and is empty after a failure.
                For attempts = 0 To 10
                    If DataTools.CheckActivation() Then
                        DataTools.ActivationResult = StringTable.GetString(-1928039839)
                        Exit For
                    End If
                    DataTools.ActivationResult = String.Empty
                    attempts = attempts + 1
                Next

                attempts = 0

                ' If no attempt succeeded, the license state is refreshed once more.
                If DataTools.ActivationResult <> StringTable.GetString(-1928039839) Then
                    RefreshLicenseState()
                End If

            End If

            RefreshTimer.Enabled = True

        Catch ex As Exception

            ' Any exception is shown in full, the status is set to unregistered, and the timer is
            ' re-enabled so checking continues on later ticks.
            MessageBox.Show(ex.ToString)
            DataTools.IsRegistered = False
            StatusIcon.Image = Me.IconList.Images(0)
            RefreshTimer.Enabled = True

        End Try

    End Sub


End Class
