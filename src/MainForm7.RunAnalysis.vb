' Runs an analysis from the run button. It locks most of the form's controls and shows an options
' dialog. It then takes one of three paths: restore the controls, prepare tables for analysis type
' 10, or export results, run a series of StringTable commands, offer a report, and rebuild the
' language list and results grid. The steps pass their state through shared DataTools fields
' (AnalysisType, ErrorCode, ItemCount, FormatCode, CurrentCommand, ScalarResult) and the form
' field _modeCode, so each field must be set before the call that reads it. Both PrepareTables and
' the run handler end by calling OnShowTableClick, which binds ResultsGrid and decides whether
' SelectAllButton and EditButton are usable.
Option Strict Off
Imports System.Text

Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every outcome of this handler depends on ItemCount on entry, then on ErrorCode and
    ''' AnalysisType as the options dialog leaves them. Commands go through the shared
    ''' CurrentCommand field, and each count is read back from the shared ScalarResult field.
    ''' </summary>
    Private Sub OnRunAnalysisClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RunButton.Click
        ' Called first, so the warning appears before any branch runs, including the 99999
        ' shortcut.
        Call ReportBuilder.ShowRowCountWarning()
        Dim firstItem As Object
        Dim optionsDialog As OptionsDialog3
        Dim i, helpTopic, thirdCount, secondCount, firstCount, rowCount As Integer
        Dim hasLanguageTable, hasLanguages As Short
        Dim languageTable As DataTable

        ' When ItemCount holds 99999, the handler only resets it to 0 and returns. Any other value
        ' is also reset to 0 before the full run, so the recount below starts from a known value.
        If DataTools.ItemCount = 99999 Then
            DataTools.ItemCount = 0
        Else
            DataTools.ItemCount = 0
            GridModeRadio.Checked = True
            ListModeRadio.Enabled = False
            GridModeRadio.Enabled = False
            SelectAllButton.Enabled = False
            EditButton.Enabled = False
            ImportButton.Enabled = False
            ' Each checked mode radio overwrites _modeCode in turn. If none is checked, _modeCode
            ' keeps its earlier value. Later code tests only for 3.
            If ModeOneRadio.Checked Then
                _modeCode = 1
            End If
            If ModeTwoRadio.Checked Then
                _modeCode = 2
            End If
            If ModeThreeRadio.Checked Then
                _modeCode = 3
            End If
            If _modeCode = 3 Then
                DataTools.FormatCode = 75
            End If
            helpTopic = 115
            ' The prior AnalysisType is kept in i and cleared to 0 while the dialog runs. If the
            ' dialog leaves ErrorCode at 3, that saved value is written back.
            i = DataTools.AnalysisType
            DataTools.AnalysisType = 0
            DataTools.ComboReady = False
            optionsDialog = New OptionsDialog3
            optionsDialog.ShowDialog()
            ' ErrorCode 3 undoes the lockdown: the old AnalysisType is restored, ErrorCode is
            ' reset to 0, and the navigation and edit buttons come back.
            If DataTools.ErrorCode = 3 Then
                DataTools.AnalysisType = CShort(i)
                i = 0
                DataTools.ErrorCode = 0
                EditButton.Enabled = True
                SelectAllButton.Enabled = True
                PreviousButton.Enabled = True
                NextButton.Enabled = True
            Else
                ' Any other ErrorCode starts the run. Nearly every control is disabled, the file
                ' list and code combo are emptied, ErrorCode becomes 315, and the wait cursor is
                ' shown.
                i = 0
                BrowseButton.Enabled = False
                FileList.Enabled = False
                RunButton.Enabled = False
                ClearButton.Enabled = False
                ViewButton.Enabled = False
                SearchButton.Enabled = True
                CodeComboBox.Text = ""
                CodeComboBox.Enabled = False
                FileList.Items.Clear()
                FileList.Refresh()
                FileList.Columns.Clear()
                FileList.Enabled = False
                CodeComboBox.Items.Clear()
                DataTools.ErrorCode = 315
                DownloadButton.Enabled = False
                HelpButton.Enabled = False
                PrintButton.Enabled = False
                SubmitButton.Enabled = False
                OkButton.Enabled = False
                ExitButton.Enabled = False
                ImportButton.Enabled = False
                RemoveButton.Enabled = False
                LanguageComboBox.Enabled = False
                SelectAllButton.Enabled = False
                EditButton.Enabled = False
                ChartButton.Enabled = False
                Cursor.Current = Cursors.WaitCursor
                DataTools.CurrentCommand = StringTable.GetString(-1928205508)
                ' ScalarResult is zeroed before each ExecuteScalar call. A call that writes
                ' nothing therefore yields a count of 0, not a value left over from an earlier
                ' query.
                DataTools.ScalarResult = 0
                Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                DataTools.ItemCount = CInt(DataTools.ScalarResult)
                ' For AnalysisType 10, PrepareTables builds the tables and fills the grid. The
                ' user then sees a message chosen by LanguageIndex 1 to 4. Any other index shows
                ' no message.
                If DataTools.AnalysisType = 10 Then
                    Call PrepareTables()
                    InfoLabel.Text = UCase(DataTools.Messages(801)) + StringTable.GetString(-1927855088) + UCase(DataTools.Messages(785)) + StringTable.GetString(-1927847559)
                    InfoPanel.Visible = True
                    InfoLabel.Visible = True
                    RemoveButton.Enabled = True
                    hasLanguageTable = 0
                    If DataTools.TableExists(StringTable.GetString(-1927872107)) Then
                        hasLanguageTable = 1
                    End If
                    ' PrepareTables has just enabled ExitButton, so after this check Exit is
                    ' usable only when the language table exists.
                    If Not (hasLanguageTable = 1) Then
                        ExitButton.Enabled = False
                    End If
                    Select Case DataTools.LanguageIndex
                        Case 1
                            MsgBox(StringTable.GetString(-1928211090), MsgBoxStyle.OkOnly)
                        Case 2
                            MsgBox(StringTable.GetString(-1928211174), MsgBoxStyle.OkOnly)
                        Case 3
                            MsgBox(StringTable.GetString(-1928209717), MsgBoxStyle.OkOnly)
                        Case 4
                            MsgBox(StringTable.GetString(-1928209672), MsgBoxStyle.OkOnly)
                    End Select
                Else
                    ' The progress form is styled and shown as a busy indicator. Refresh paints it
                    ' before the export, which runs on the UI thread.
                    My.Forms.ProgressForm.BackColor = ColorTranslator.FromOle(&HC0FFFF)
                    My.Forms.ProgressForm.TextLine1.BackColor = ColorTranslator.FromOle(&HC0FFFF)
                    My.Forms.ProgressForm.TextLine2.BackColor = ColorTranslator.FromOle(&HC0FFFF)
                    My.Forms.ProgressForm.Text = Trim(UCase(DataTools.Messages(1528)))
                    My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(407)
                    My.Forms.ProgressForm.TextLine2.Text = UCase(DataTools.Messages(219))
                    My.Forms.ProgressForm.TextLine1.Visible = True
                    My.Forms.ProgressForm.TextLine2.Visible = True
                    My.Forms.ProgressForm.TextLine3.Visible = False
                    My.Forms.ProgressForm.Choice1.Visible = False
                    My.Forms.ProgressForm.Choice2.Visible = False
                    My.Forms.ProgressForm.Choice3.Visible = False
                    My.Forms.ProgressForm.OkChoice.Visible = False
                    My.Forms.ProgressForm.BusyBar.Visible = True
                    My.Forms.ProgressForm.Show()
                    My.Forms.ProgressForm.Refresh()
                    ' FormatCode 75 is set again for mode 3 just before the export. On the non-99
                    ' path it is cleared to 0 after the export.
                    If _modeCode = 3 Then
                        DataTools.FormatCode = 75
                    End If
                    ' ExportMode is true only for the duration of ExportResults.
                    DataTools.ExportMode = True
                    Call ReportExporter.ExportResults()
                    DataTools.ExportMode = False
                    ' If AnalysisType is 99 after the export, the run ends with only the cursor
                    ' restored and AnalysisType cleared. None of the later commands, prompts or
                    ' grid refreshes happen.
                    If DataTools.AnalysisType = 99 Then
                        Cursor.Current = Cursors.Default
                        DataTools.AnalysisType = 0
                    Else
                        DataTools.FormatCode = 0
                        ' Drops a table, then runs one of two commands, chosen by whether
                        ' AnalysisType is 1.
                        Call DataTools.DropTable(StringTable.GetString(-1927809562))
                        If DataTools.AnalysisType = 1 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927888290)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1928014799)
                        End If
                        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        My.Forms.ProgressForm.Close()
                        ' On Yes, type 1 writes the detailed report and every other type writes
                        ' the summary report. On No, no report is written.
                        _dialogResult = MsgBox(DataTools.Messages(1204), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                        If _dialogResult = vbYes Then
                            If DataTools.AnalysisType = 1 Then
                                Call WriteDetailedReport()
                            Else
                                Call WriteSummaryReport()
                            End If
                        End If
                        ResetButton.Enabled = True
                        ' Re-runs the same count query as before the dialog, so the button rules
                        ' below use the row count as it stands after the commands.
                        DataTools.CurrentCommand = StringTable.GetString(-1928205508)
                        DataTools.ScalarResult = 0
                        Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                        DataTools.ItemCount = CInt(DataTools.ScalarResult)
                        PrintButton.Enabled = True
                        HelpButton.Enabled = True
                        RemoveButton.Enabled = True
                        ' Enables SelectAll and Edit for counts 3 through 50. For example, 2
                        ' disables them, 50 enables them and 51 disables them. OnShowTableClick,
                        ' called further down, then replaces this decision with its own rule.
                        If DataTools.ItemCount > 2 And DataTools.ItemCount <= 50 Then
                            SelectAllButton.Enabled = True
                            EditButton.Enabled = True
                        Else
                            SelectAllButton.Enabled = False
                            EditButton.Enabled = False
                        End If
                        ' Both analysis types enable the chart for counts 2 through 50. For
                        ' example, 1 disables it and 2 enables it.
                        If DataTools.AnalysisType = 1 Then
                            If DataTools.ItemCount > 1 And DataTools.ItemCount <= 50 Then
                                ChartButton.Enabled = True
                            Else
                                ChartButton.Enabled = False
                            End If
                        Else
                            If DataTools.ItemCount > 1 And DataTools.ItemCount <= 50 Then
                                ChartButton.Enabled = True
                            Else
                                ChartButton.Enabled = False
                            End If
                        End If
                        ' Removing index 0 once per original item empties the combo before it is
                        ' refilled.
                        For i = 1 To LanguageComboBox.Items.Count
                            LanguageComboBox.Items.RemoveAt(0)
                        Next
                        hasLanguages = 0
                        If DataTools.TableExists(StringTable.GetString(-1927872107)) Then
                            hasLanguages = 1
                        End If
                        ' When the language table exists, the combo is filled from column 0 of
                        ' each returned row and shows the first row's value. ComboReady is held
                        ' False while Text is set and turned True afterwards.
                        If hasLanguages = 1 Then
                            LanguageComboBox.Items.Clear()
                            DataTools.CurrentCommand = StringTable.GetString(-1927977658)
                            languageTable = DataTools.GetTable(DataTools.CurrentCommand)
                            rowCount = languageTable.Rows.Count
                            firstItem = languageTable.Rows(0)(0)
                            i = 0
                            For i = 0 To rowCount - 1
                                LanguageComboBox.Items.Add(languageTable.Rows(i)(0))
                            Next
                            DataTools.ComboReady = False
                            LanguageComboBox.Text = CStr(firstItem)
                            LanguageComboBox.Enabled = True
                            DataTools.ComboReady = True
                            ExitButton.Enabled = True
                        Else
                            LanguageComboBox.Enabled = False
                        End If
                        ' Closes the progress form, drops a table, then shows the same busy form
                        ' again for the type-specific commands that follow.
                        My.Forms.ProgressForm.Close()
                        Call DataTools.DropTable(StringTable.GetString(-1927809549))
                        My.Forms.ProgressForm.Text = Trim(UCase(DataTools.Messages(1528)))
                        My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(407)
                        My.Forms.ProgressForm.TextLine2.Text = UCase(DataTools.Messages(219))
                        My.Forms.ProgressForm.TextLine1.Visible = True
                        My.Forms.ProgressForm.TextLine2.Visible = True
                        My.Forms.ProgressForm.TextLine3.Visible = False
                        My.Forms.ProgressForm.Choice1.Visible = False
                        My.Forms.ProgressForm.Choice2.Visible = False
                        My.Forms.ProgressForm.Choice3.Visible = False
                        My.Forms.ProgressForm.OkChoice.Visible = False
                        My.Forms.ProgressForm.BusyBar.Visible = True
                        My.Forms.ProgressForm.Show()
                        My.Forms.ProgressForm.Refresh()
                        ' Type 1 drops two tables, runs five commands in order, then drops the
                        ' same two tables again. The tables are cleared both before and after the
                        ' command sequence. Other types run a single command.
                        If DataTools.AnalysisType = 1 Then
                            Call DataTools.DropTable(StringTable.GetString(-1928209746))
                            Call DataTools.DropTable(StringTable.GetString(-1928209730))
                            DataTools.CurrentCommand = StringTable.GetString(-1928209846)
                            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1928209913)
                            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1928209878)
                            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1928209593)
                            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1928210246)
                            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            Call DataTools.DropTable(StringTable.GetString(-1928209746))
                            Call DataTools.DropTable(StringTable.GetString(-1928209730))
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1928209931)
                            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If
                        My.Forms.ProgressForm.Close()
                        ' Drops the table whose existence OnShowTableClick checks, then runs a
                        ' type-specific command before the grid refresh below. If that table is
                        ' absent when OnShowTableClick runs, the grid is left as it was.
                        Call DataTools.DropTable(StringTable.GetString(-1927809707))
                        If DataTools.AnalysisType = 1 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1928208740)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1928208446)
                        End If
                        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        If DataTools.AnalysisType = 1 Then
                            ' The label text comes from a message chosen by analysis type, joined
                            ' with shared StringTable pieces and message 322 in upper case.
                            InfoLabel.Text = DataTools.Messages(313) + StringTable.GetString(-1927855088) + UCase(DataTools.Messages(322)) + StringTable.GetString(-1927847559)
                        Else
                            InfoLabel.Text = DataTools.Messages(1360) + StringTable.GetString(-1927855088) + UCase(DataTools.Messages(322)) + StringTable.GetString(-1927847559)
                        End If
                        InfoPanel.Visible = True
                        InfoLabel.Visible = True
                        ' Calls the OK handler directly, which rebinds ResultsGrid and resets
                        ' SelectedRow to 0.
                        Call OnShowTableClick(OkButton, New System.EventArgs)
                        OkButton.Enabled = True
                        ' Type 1 reads three counts. The message shows thirdCount, firstCount and
                        ' ItemCount in that order, in the language chosen by LanguageIndex 1 to 4.
                        ' Str adds a leading space to non-negative numbers, so 12 appears as " 12"
                        ' between the text pieces.
                        If DataTools.AnalysisType = 1 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927887328)
                            DataTools.ScalarResult = 0
                            Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                            firstCount = CInt(DataTools.ScalarResult)
                            DataTools.CurrentCommand = StringTable.GetString(-1928208536)
                            DataTools.ScalarResult = 0
                            Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                            secondCount = CInt(DataTools.ScalarResult)
                            DataTools.CurrentCommand = StringTable.GetString(-1927866905)
                            DataTools.ScalarResult = 0
                            Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                            thirdCount = CInt(DataTools.ScalarResult)
                            Select Case DataTools.LanguageIndex
                                Case 1
                                    MsgBox(StringTable.GetString(-1928209203) + Str(thirdCount) + StringTable.GetString(-1928209176) + Str(firstCount) + StringTable.GetString(-1928209269) + Str(DataTools.ItemCount) + StringTable.GetString(-1928209217), MsgBoxStyle.Information)
                                Case 2
                                    MsgBox(StringTable.GetString(-1928209343) + Str(thirdCount) + StringTable.GetString(-1928209302) + Str(firstCount) + StringTable.GetString(-1928209385) + Str(DataTools.ItemCount) + StringTable.GetString(-1928209217), MsgBoxStyle.Information)
                                Case 3
                                    MsgBox(StringTable.GetString(-1928209350) + Str(thirdCount) + StringTable.GetString(-1928208928) + Str(firstCount) + StringTable.GetString(-1928209023) + Str(DataTools.ItemCount) + StringTable.GetString(-1928209217), MsgBoxStyle.Information)
                                Case 4
                                    MsgBox(StringTable.GetString(-1928208969) + Str(thirdCount) + StringTable.GetString(-1928209063) + Str(firstCount) + StringTable.GetString(-1928209145) + Str(DataTools.ItemCount) + StringTable.GetString(-1928209217), MsgBoxStyle.Information)
                            End Select
                        Else
                            ' Other types read two counts and build the same kind of message from
                            ' their own text pieces. The final pieces are shared with type 1.
                            DataTools.CurrentCommand = StringTable.GetString(-1928209100)
                            DataTools.ScalarResult = 0
                            Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                            firstCount = CInt(DataTools.ScalarResult)
                            DataTools.CurrentCommand = StringTable.GetString(-1928047794)
                            DataTools.ScalarResult = 0
                            Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                            thirdCount = CInt(DataTools.ScalarResult)
                            Select Case DataTools.LanguageIndex
                                Case 1
                                    MsgBox(StringTable.GetString(-1928215999) + Str(thirdCount) + StringTable.GetString(-1928215955) + Str(firstCount) + StringTable.GetString(-1928209269) + Str(DataTools.ItemCount) + StringTable.GetString(-1928209217), MsgBoxStyle.Information)
                                Case 2
                                    MsgBox(StringTable.GetString(-1928216055) + Str(thirdCount) + StringTable.GetString(-1928216009) + Str(firstCount) + StringTable.GetString(-1928209385) + Str(DataTools.ItemCount) + StringTable.GetString(-1928209217), MsgBoxStyle.Information)
                                Case 3
                                    MsgBox(StringTable.GetString(-1928215587) + Str(thirdCount) + StringTable.GetString(-1928215560) + Str(firstCount) + StringTable.GetString(-1928209023) + Str(DataTools.ItemCount) + StringTable.GetString(-1928209217), MsgBoxStyle.Information)
                                Case 4
                                    MsgBox(StringTable.GetString(-1928215655) + Str(thirdCount) + StringTable.GetString(-1928215621) + Str(firstCount) + StringTable.GetString(-1928209145) + Str(DataTools.ItemCount) + StringTable.GetString(-1928209217), MsgBoxStyle.Information)
                            End Select
                        End If
                        ' Hides the progress panel, enables the grid and restores the cursor.
                        ' RunButton stays disabled, so the run cannot be started again from this
                        ' state.
                        ProgressPanel.Visible = False
                        ResultsGrid.Enabled = True
                        Cursor.Current = Cursors.Default
                        RunButton.Enabled = False
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the tables used by analysis type 10. It drops two tables, including the one
    ''' OnShowTableClick reads, and runs two commands chosen by _modeCode. It then enables the
    ''' submit, OK and exit buttons, refills the language combo, and fills the grid through
    ''' OnShowTableClick.
    ''' </summary>
    Private Sub PrepareTables()
        Dim selectedLanguage As Object
        Dim helpTopic As Short = 23
        Dim rowCount As Integer
        Dim hasLanguages As Short
        Dim i As Integer
        Dim languageTable As DataTable
        Call DataTools.DropTable(StringTable.GetString(-1927809707))
        Call DataTools.DropTable(StringTable.GetString(-1927809675))
        ' Modes other than 3 run two fixed commands. Mode 3 places LanguageCodes(0) between two
        ' StringTable pieces to form its first command.
        If Not (_modeCode = 3) Then
            DataTools.CurrentCommand = StringTable.GetString(-1928215710)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928216478)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1928216193) + DataTools.LanguageCodes(0) + StringTable.GetString(-1928215037)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928214587)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If
        SubmitButton.Enabled = True
        OkButton.Enabled = True
        ExitButton.Enabled = True
        Cursor.Current = Cursors.Default
        hasLanguages = 0
        If DataTools.TableExists(StringTable.GetString(-1927872107)) Then
            hasLanguages = 1
        End If
        ' When the language table exists, the combo is filled with column 0 of each row, and
        ' Remove is enabled along with it. When it is missing, both the combo and Remove are
        ' disabled.
        If hasLanguages = 1 Then
            LanguageComboBox.Items.Clear()
            DataTools.CurrentCommand = StringTable.GetString(-1927977658)
            languageTable = DataTools.GetTable(DataTools.CurrentCommand)
            rowCount = languageTable.Rows.Count
            ' The first row is read only when the table has rows. With no rows, selectedLanguage
            ' is never assigned before Text is set.
            If rowCount > 0 Then selectedLanguage = languageTable.Rows(0)(0)
            i = 0
            For i = 0 To rowCount - 1
                LanguageComboBox.Items.Add(languageTable.Rows(i)(0))
            Next
            LanguageComboBox.Text = CStr(selectedLanguage)
            LanguageComboBox.Enabled = True
            ExitButton.Enabled = True
            RemoveButton.Enabled = True
        Else
            LanguageComboBox.Enabled = False
            RemoveButton.Enabled = False
        End If
        ' Called last, so the grid is bound after the tables above have been built.
        Call OnShowTableClick(OkButton, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Rebinds ResultsGrid from a pivot query and decides whether SelectAll and Edit are usable. It
    ''' does nothing beyond resetting SelectedRow when the source table is missing. Both
    ''' PrepareTables and the run handler call it directly, and the OK button calls it on click.
    ''' </summary>
    Private Sub OnShowTableClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        DataTools.SelectedRow = 0
        Dim j, secondCount, firstCount As Integer
        Dim hasTable As Short = 0
        Dim resultTable As DataTable
        Dim emptyText As String
        Dim i, k As Integer
        If DataTools.TableExists(StringTable.GetString(-1927809707)) Then
            hasTable = 1
        End If
        If Not (hasTable = 1) Then Exit Sub

        ' Three counts are read in sequence. Each one reuses ScalarResult, so each value must be
        ' copied out before the next query runs.
        DataTools.CurrentCommand = StringTable.GetString(-1928214687)
        DataTools.ScalarResult = 0
        Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        firstCount = CInt(DataTools.ScalarResult)
        DataTools.CurrentCommand = StringTable.GetString(-1928215330)
        DataTools.ScalarResult = 0
        Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        secondCount = CInt(DataTools.ScalarResult)
        DataTools.CurrentCommand = StringTable.GetString(-1928215473)
        DataTools.ScalarResult = 0
        Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        j = CInt(DataTools.ScalarResult)
        ' Enables SelectAll and Edit only when all three thresholds are met. For example, counts
        ' of 3, 6 and 10 enable them, while 3, 6 and 9 disable them. VB's And evaluates both
        ' sides, but every operand here is already computed.
        If firstCount > 2 And secondCount > 5 And j >= 10 Then
            SelectAllButton.Enabled = True
            EditButton.Enabled = True
        Else
            SelectAllButton.Enabled = False
            EditButton.Enabled = False
        End If
        firstCount = 0
        secondCount = 0
        j = 0
        ' A helper table is dropped before the command runs, and dropped again after the pivot
        ' data is loaded, so it exists only during this fill.
        Call DataTools.DropTable(StringTable.GetString(-1927810695))
        DataTools.CurrentCommand = StringTable.GetString(-1928215100)
        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        emptyText = Nothing
        ' BuildPivotQuery receives FilterText together with a Nothing second argument. FilterText
        ' is then used as the query text for GetTable.
        Call DataTools.BuildPivotQuery(DataTools.FilterText, emptyText)
        resultTable = DataTools.GetTable(DataTools.FilterText)
        ' Column 0 is left as it is, and blank cells in every later column become 0.
        ' Convert.ToString returns an empty string for DBNull, so a null count cell in column 2
        ' displays as 0.
        For i = 0 To resultTable.Rows.Count - 1
            For j = 1 To resultTable.Columns.Count - 1
                If Convert.ToString(resultTable.Rows(i)(j)) = "" Then
                    resultTable.Rows(i)(j) = 0
                End If
            Next
        Next
        Call DataTools.DropTable(StringTable.GetString(-1927810695))
        ' The grid is unbound before Rows.Clear, because a DataGridView bound to a data source
        ' does not allow its rows to be cleared directly. It stays hidden while the new table is
        ' bound.
        ResultsGrid.DataSource = Nothing
        ResultsGrid.Rows.Clear()
        ResultsGrid.Visible = False
        ResultsGrid.DataSource = resultTable
        ' Column 0 is widened to 250 and frozen, so it stays in view when scrolling sideways. The
        ' remaining columns are right-aligned.
        ResultsGrid.Columns(0).Width = 250
        For k = 1 To ResultsGrid.Columns.Count - 1
            ResultsGrid.Columns(k).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next
        ResultsGrid.Columns(0).Frozen = True
        ' Coloring runs after binding and formatting, so ColorGridByZScore sees the final cell
        ' values, including the zeros that replaced blanks.
        Call DataTools.ColorGridByZScore(ResultsGrid)
        ResultsGrid.Visible = True
        ResultsGrid.Refresh()
        ResetButton.Enabled = True
        ListModeRadio.Enabled = True
        GridModeRadio.Enabled = True
    End Sub
End Class
