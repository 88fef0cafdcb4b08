' Rebuilds the chart form for a session in RefreshScreen, in two stages. First it fills captions,
' tooltips and combo defaults from DataTools.Messages and StringTable in the user's language.
' Then, unless DataTools.Progress is 3, it runs a chain of database commands through DataTools,
' each set in the shared CurrentCommand and then executed or queried, often into the shared
' ProbeSize buffer. It checks counts against fixed limits and shows 51-row previews in
' DataGridView01. It packs the result rows into 1-based arrays for DataCalculator.Calculate, then
' calls RunAnalysis, refills the option lists and reports totals in a summary message.
' UseLegacyConfig picks different commands, exports and controls at almost every step.
Imports System.IO

Partial Class ChartForm
    Inherits System.Windows.Forms.Form

    '''<summary>Setup of previous session</summary>
    Private Sub RefreshScreen()

        ' Startup checks run before any localized text or session state below is read.
        DataTools.RunStartupChecks()
        Dim selectedText As Object
        Dim rowCount As Integer
        Dim level As Short
        Dim categoryCount As Integer
        Dim labelCount As Integer
        Dim depthCode As String
        Dim gridTable As DataTable
        Dim i, j As Integer
        Dim classMatrix(,) As String
        Dim lemmaCount, maxDocs As Integer
        Dim tooltipText, licenseText As String
        Dim useActive As Short
        Dim totalDocs As Integer
        Dim secondGroupText As String
        Dim classLimit, depth As Short
        Dim docsTotal, outputCount, wordCount, itemCount As Integer
        ' These arrays are all 1-based with index 0 unused. They are sized later from rowCount,
        ' categoryCount and wordCount and handed together to DataCalculator.Calculate.
        Dim wordsPerFrequency(), docsPerCategory(), cumulativeDocs() As Integer
        Dim runFlag As Boolean
        Dim hasActive As Short
        Dim registryValue As String
        Dim activeFlags() As Integer
        Dim frequencies() As Single
        Dim categoryStart() As Integer
        Dim docCounts() As Single
        Dim sessionPath As String = String.Empty
        Dim groupText As String
        Dim classTotals() As Integer
        Dim chartFlag As Integer
        Dim gridRow As DataRow
        Dim wordsTable, previewTable, categoryGrid As DataTable
        Dim sameCount As Boolean
        Dim tableName As String
        Dim countCheck As Integer
        Dim categoriesTable, docsTable As DataTable
        Dim categoryRow As DataRow
        Dim classTable, wordsClassTable As DataTable
        Dim previewRow As DataRow
        Dim dicTable, docTable, classList As DataTable
        Dim saveDialog, summaryDialog As SaveFileDialog
        Dim exportPath, legacyPath, summaryPath As String
        Dim line, legacyLine, summaryLine As String
        Dim exportTable, summaryTable As DataTable
        Dim varexGrid As DataTable
        Dim varexRow As DataRow
        Dim associationsTable As DataTable
        ' LanguageIndex is 1-based, so subtracting 1 gives the case selector: LanguageIndex 2
        ' selects Case 1. Any value outside 1 to 4 falls to Case Else, which repeats the Case 0
        ' strings.
        Dim analysisIndex As Short = DataTools.LanguageIndex - 1

        ' Each language case sets the session label's tooltip and the upper-cased text that
        ' PathLabel shows a few lines below.
        Select Case analysisIndex
            Case 0 : ToolTip01.SetToolTip(SessionLabel, StringTable.GetString(-1927871855))
                sessionPath = UCase(StringTable.GetString(-1928054332))
            Case 1 : ToolTip01.SetToolTip(SessionLabel, StringTable.GetString(-1927871897))
                sessionPath = UCase(StringTable.GetString(-1928054308))
            Case 2 : ToolTip01.SetToolTip(SessionLabel, StringTable.GetString(-1927871950))
                sessionPath = UCase(StringTable.GetString(-1928054283))
            Case 3 : ToolTip01.SetToolTip(SessionLabel, StringTable.GetString(-1927871602))
                sessionPath = UCase(StringTable.GetString(-1928054387))
                sessionPath = UCase(StringTable.GetString(-1928054365))
            Case Else : ToolTip01.SetToolTip(SessionLabel, StringTable.GetString(-1927871855))
                sessionPath = UCase(StringTable.GetString(-1928054332))
        End Select

        ' Menu item texts come from fixed Messages indices; ContextMenuStrip3 must already hold at
        ' least two items, or Items(1) throws.
        ContextMenuStrip3.Items(0).Text = DataTools.Messages(1735)
        ContextMenuStrip3.Items(1).Text = DataTools.Messages(1734)

        StepLabel1.Text = DataTools.Messages(1008)
        StepLabel2.Text = DataTools.Messages(1010)
        ToolTip01.SetToolTip(Button02, DataTools.Messages(1011))
        ToolTip01.SetToolTip(Button11, DataTools.Messages(1112))
        ' Left caps the group box caption at 16 characters; a shorter message passes through
        ' unchanged.
        GroupBox01.Text = Microsoft.VisualBasic.Left(DataTools.Messages(15), 16)
        PathLabel.Text = sessionPath
        ToolTip01.SetToolTip(ComboBox06, DataTools.Messages(1404))
        ToolTip01.SetToolTip(ComboBox05, DataTools.Messages(1404))
        ToolTip01.SetToolTip(Button12, DataTools.Messages(185))
        InfoLabel1.Text = DataTools.Messages(210)
        InfoLabel2.Text = DataTools.Messages(211)
        ToolTip01.SetToolTip(Button03, DataTools.Messages(212))
        ToolTip01.SetToolTip(ClusterComboBox, DataTools.Messages(1404))
        StepLabel3.Text = DataTools.Messages(260)
        Button02.Text = DataTools.Messages(263)

        'OPZIONI LINGUISTICHE - Tesauro
        '-------------------------------
        Button09.Text = UCase(DataTools.Messages(1479))
        StepLabel5.Text = DataTools.Messages(275)
        GroupBox02.Text = DataTools.Messages(31)
        ToolTip01.SetToolTip(Button01, DataTools.Messages(456))

        Button06.Text = DataTools.Messages(485)
        Button03.Text = DataTools.Messages(635)
        StepLabel4.Text = DataTools.Messages(673)
        Button08.Text = DataTools.Messages(807)
        CaptionLabel.Text = StringTable.GetString(-1928050968)

        'Selez documenti
        '----------------
        DocumentsLabel.Text = DataTools.Messages(671)
        Button07.Text = StringTable.GetString(-1927977504)
        ToolTip01.SetToolTip(Button07, DataTools.Messages(240))

        ToolTip01.SetToolTip(Button23, DataTools.Messages(891))
        ToolTip01.SetToolTip(Button13, DataTools.Messages(891))
        ToolTip01.SetToolTip(ComboBox02, DataTools.Messages(924))
        Button04.Text = DataTools.Messages(1367)
        ToolTip01.SetToolTip(Button04, DataTools.Messages(1368))
        '-------------------------------------------------------

        DependentVarLabel.Text = DataTools.Messages(323)
        Button10.Text = UCase(DataTools.Messages(1524))
        ' Button13 and Button11 get tooltips more than once in this method; only the last
        ' assignment reached at run time is shown.
        ToolTip01.SetToolTip(Button13, DataTools.Messages(891))
        ToolTip01.SetToolTip(Button11, DataTools.Messages(1112))

        ' The wait cursor stays from here until an abort path or the end of the long setup resets
        ' it to the default.
        Cursor.Current = Cursors.WaitCursor
        tooltipText = String.Empty
        ' Recomputed with the same 1-based to 0-based mapping as above.
        analysisIndex = DataTools.LanguageIndex - 1
        Select Case analysisIndex
            ' This Select has no Case Else, so for a language index outside 0 to 3 Button13 keeps
            ' its earlier tooltip and Button05 gets an empty tooltip.
            Case 0 : ToolTip01.SetToolTip(Button13, StringTable.GetString(-1927872359)) : tooltipText = StringTable.GetString(-1927871721)
            Case 1 : ToolTip01.SetToolTip(Button13, StringTable.GetString(-1927872420)) : tooltipText = StringTable.GetString(-1927871702)
            Case 2 : ToolTip01.SetToolTip(Button13, StringTable.GetString(-1927872489)) : tooltipText = StringTable.GetString(-1927872299)
            Case 3 : ToolTip01.SetToolTip(Button13, StringTable.GetString(-1927872047)) : tooltipText = StringTable.GetString(-1927872279)
        End Select
        Button05.Text = StringTable.GetString(-1927867645)
        ToolTip01.SetToolTip(Button05, tooltipText)

        ' Both modes hide and disable Button14 and Button15 here. Only the end of the analysis
        ' path re-enables them, based on document counts.
        If DataTools.UseLegacyConfig = False Then
            ' The window title is a mode-specific message followed by the upper-cased LicenseKey
            ' between two fixed table strings.
            Me.Text = DataTools.Messages(1080) & StringTable.GetString(-1928054341) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927838482)
            Button01.Text = DataTools.Messages(315)
            Button14.Visible = False
            Button15.Visible = False
            Button14.Enabled = False
            Button15.Enabled = False
            '------------------------------------------------------------------
            ToolTip01.SetToolTip(Button20, DataTools.Messages(1594))
            ToolTip01.SetToolTip(Button22, DataTools.Messages(1595))
            ToolTip01.SetToolTip(Button21, DataTools.Messages(1596))
            ToolTip01.SetToolTip(Button19, DataTools.Messages(1597))
            ToolTip01.SetToolTip(Button13, DataTools.Messages(1598))
            Button14.Text = UCase(DataTools.Messages(48))
            GroupBox03.Text = UCase(DataTools.Messages(48))
            RadioButton02.Text = DataTools.Messages(1599)
            RadioButton01.Text = DataTools.Messages(1600)
            ToolTip01.SetToolTip(Button17, DataTools.Messages(891))
            Button16.Text = UCase(DataTools.Messages(1601))
            ' LanguageCodes entries 11 and 13 are cleared only in non-legacy mode. Entry 13 is
            ' read again only in the legacy branch near the end, where it decides Button15.
            DataTools.LanguageCodes(11) = String.Empty
            DataTools.LanguageCodes(13) = String.Empty
        Else
            Me.Text = DataTools.Messages(1081) & StringTable.GetString(-1928054341) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927838482)
            Button01.Text = DataTools.Messages(1360)
            Button14.Visible = False
            Button15.Visible = False
            Button14.Enabled = False
            Button15.Enabled = False
            Button15.Text = UCase(DataTools.Messages(1602))
            ToolTip01.SetToolTip(Button13, DataTools.Messages(1598))
        End If

        ' The result path is shown upper-cased, like the other path texts on this form.
        TextBox01.Text = UCase(DataTools.ResultPath)
        ComboBox06.Items.Clear()
        ComboBox06.Items.Add(StringTable.GetString(-1927850076))
        ComboBox06.Items.Add(StringTable.GetString(-1927850951))
        ' Each combo's Text is set to the same string as its first item, so the default shown
        ' matches an entry in the list.
        ComboBox06.Text = StringTable.GetString(-1927850076)
        ComboBox05.Items.Clear()
        ComboBox05.Items.Add(DataTools.Messages(1495))
        ComboBox05.Items.Add(DataTools.Messages(1496))
        ComboBox05.Text = DataTools.Messages(1495)
        DataTools.IsBusy = False
        ComboBox04.Items.Clear()
        ComboBox04.Items.Add(DataTools.Messages(1013))
        ComboBox04.Items.Add(UCase(DataTools.Messages(1477)))
        ComboBox04.Text = DataTools.Messages(1013)
        ' The results flag is cleared here, and nothing in this method sets it again.
        _hasResults = False
        ' ReDim gives indices 0 to 4, and index 0 is never used. Entries 1 to 4 hold table names
        ' that depend on the mode. Paths(1) existing decides useActive below, and Paths(3) is
        ' dropped before RunAnalysis.
        ReDim Paths(4)
        If DataTools.UseLegacyConfig = True Then
            Paths(1) = StringTable.GetString(-1928055731)
            Paths(2) = StringTable.GetString(-1928054442)
            Paths(3) = StringTable.GetString(-1928054418)
            Paths(4) = StringTable.GetString(-1928054528)
        Else
            Paths(1) = StringTable.GetString(-1927926511)
            Paths(2) = StringTable.GetString(-1927845828)
            Paths(3) = StringTable.GetString(-1927926439)
            Paths(4) = StringTable.GetString(-1927926415)
        End If
        ' Refresh repaints each control immediately, so the layout appears before the long
        ' blocking work on the UI thread begins.
        OptionsPanel1.Visible = True
        OptionsPanel2.Visible = True
        OptionsPanel2.Refresh()
        DependentVarLabel.Visible = True
        DependentVarLabel.Refresh()
        ActiveDocsLabel.Visible = True
        ActiveDocsLabel.Refresh()
        TotalDocsLabel.Visible = True
        TotalDocsLabel.Refresh()
        SecondGroupLabel.Refresh()
        OptionsPanel3.Visible = True
        OptionsPanel3.Refresh()
        OptionsPanel1.Visible = True
        OptionsPanel1.Refresh()
        DataGridView01.Visible = True
        DataTools.LanguageCodes(7) = String.Empty

        ' When Progress is 3, only the captions and defaults above are applied and the whole data
        ' setup is skipped.
        If DataTools.Progress <> 3 Then
            If DataTools.UseLegacyConfig = False Then
                ' The title gets an extra segment with Messages(979) and LanguageCodes(3) only
                ' when LanguageCodes(1) equals this table string. The same comparison later gates
                ' several classification options and Button14.
                If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                    licenseText = UCase(DataTools.LicenseKey)
                    Me.Text = DataTools.Messages(1080) & StringTable.GetString(-1927850547) & UCase(DataTools.Messages(324)) & StringTable.GetString(-1927850543) & UCase(licenseText) & StringTable.GetString(-1927850533)
                Else
                    licenseText = UCase(DataTools.LicenseKey)
                    Me.Text = DataTools.Messages(1080) & StringTable.GetString(-1927850547) & UCase(DataTools.Messages(324)) & StringTable.GetString(-1927850543) & UCase(licenseText) & StringTable.GetString(-1927850516) & UCase(DataTools.Messages(979)) & StringTable.GetString(-1927850543) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927850533)
                End If
                chartFlag = 0
                ' chartFlag becomes 1 only when the table exists. In that case a fixed command
                ' runs before UpdateButtonState reads the state.
                If DataTools.TableExists(StringTable.GetString(-1927872107)) Then chartFlag = 1
                If chartFlag = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928054494)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                End If
                UpdateButtonState()
            End If

            ' A SessionFlags(1) value of 6 is consumed here: it is reset to 0 and this call skips
            ' the rebuild, so the next call performs it.
            If DataTools.SessionFlags(1) = 6 Then
                DataTools.SessionFlags(1) = 0
            Else
                ' Three work tables are dropped before ShowResults runs and the grid is reset.
                DataTools.DropTable(StringTable.GetString(-1927850512))
                DataTools.DropTable(StringTable.GetString(-1927850622))
                DataTools.DropTable(StringTable.GetString(-1927850594))
                ShowResults()
                ' A placeholder frame of 51 rows (0 to 50 inclusive) filled with zeros keeps
                ' DataGridView01 a fixed size until real data replaces it.
                gridTable = New DataTable
                gridTable.Columns.Add(StringTable.GetString(-1928053015))
                gridTable.Columns.Add(StringTable.GetString(-1928052998))
                Try
                    ' The form-level field _currentIndex is the loop counter for almost every loop
                    ' in this method.
                    For _currentIndex = 0 To 50
                        gridRow = gridTable.NewRow
                        gridRow(StringTable.GetString(-1928053015)) = 0
                        gridRow(StringTable.GetString(-1928052998)) = 0
                        gridTable.Rows.Add(gridRow)
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                ' The grid is unbound before Rows.Clear because clearing the rows of a data-bound
                ' DataGridView raises InvalidOperationException. The new source is bound
                ' afterwards.
                DataGridView01.DataSource = Nothing
                DataGridView01.Rows.Clear()
                DataGridView01.DataSource = gridTable
                DataGridView01.Columns(0).HeaderCell.Value = StringTable.GetString(-1927863618)
                ' Freezing column 0 keeps it visible while the grid scrolls horizontally.
                DataGridView01.Columns(0).Frozen = True
                DataGridView01.Visible = True
                DataGridView01.Refresh()

                DataTools.NoValidValuesText = StringTable.GetString(-1927936077)
                ' Takes up to 8 characters of SecondGroupInfo just after SecondGroupPrefix. If the
                ' searched string first occurs at position 6 of that slice, Left keeps only the
                ' first 5 characters; otherwise all 8 are kept.
                groupText = Mid(DataTools.SecondGroupInfo, Len(DataTools.SecondGroupPrefix) + 1, 8)
                If InStr(1, groupText, StringTable.GetString(-1927843405)) > 0 Then
                    secondGroupText = DataTools.SecondGroupPrefix & Microsoft.VisualBasic.Left(groupText, InStr(1, groupText, StringTable.GetString(-1927843405)) - 1) & StringTable.GetString(-1927842872) & DataTools.NoValidValuesText & StringTable.GetString(-1928053112)
                Else
                    secondGroupText = DataTools.SecondGroupPrefix & Microsoft.VisualBasic.Left(groupText, 8) & StringTable.GetString(-1927842872) & DataTools.NoValidValuesText & StringTable.GetString(-1928053112)
                End If

                ' Non-legacy mode reads wordCount as a single scalar. Legacy mode reads
                ' categoryCount and wordCount and also copies the word list into ResultRows.
                If DataTools.UseLegacyConfig = False Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927941384)
                    ' ProbeSize is the shared buffer that these query helpers fill. It is zeroed
                    ' before each query that writes into it, so no earlier count is carried over.
                    DataTools.ProbeSize = 0
                    DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                    wordCount = CInt(DataTools.ProbeSize)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928047794)
                    DataTools.ProbeSize = 0
                    DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ProbeSize)
                    categoryCount = CInt(DataTools.ProbeSize)
                    DataTools.CurrentCommand = StringTable.GetString(-1928053090)
                    DataTools.ProbeSize = 0
                    DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ProbeSize)
                    wordCount = CInt(DataTools.ProbeSize)
                    ' The command that produced the count is run again as a table query. Row r
                    ' (0-based) goes to ResultRows(r + 1). A table with fewer rows than wordCount
                    ' throws here, since no Try wraps this loop.
                    ReDim DataTools.ResultRows(wordCount)
                    wordsTable = DataTools.QueryTable(DataTools.CurrentCommand)
                    For _currentIndex = 1 To wordCount
                        DataTools.ResultRows(_currentIndex) = CStr(wordsTable.Rows(_currentIndex - 1).Item(0))
                    Next
                End If

                If DataTools.UseLegacyConfig = False Then
                    ' The progress form shows mode-specific captions with only the busy bar.
                    ' TextLine3 and the choice buttons are hidden, and Show is modeless, so this
                    ' method keeps running.
                    My.Forms.ProgressForm.Text = DataTools.Messages(1053) : My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(404) : My.Forms.ProgressForm.TextLine2.Text = DataTools.Messages(314)
                Else
                    My.Forms.ProgressForm.Text = DataTools.Messages(1059) : My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(404) : My.Forms.ProgressForm.TextLine2.Text = DataTools.Messages(375)
                End If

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

                If DataTools.UseLegacyConfig = False Then

                    useActive = 0
                    ' useActive is 1 when the Paths(1) table exists. That selects between loading
                    ' stored category data and building it with fresh commands.
                    If DataTools.TableExists(Paths(1)) Then useActive = 1

                    labelCount = 0

                    ' level copies SessionSettings(16) only for values 1 to 5. Any other value
                    ' leaves the Short local at its default of 0.
                    Select Case DataTools.SessionSettings(16)
                        Case 1 : level = 1
                        Case 2 : level = 2
                        Case 3 : level = 3
                        Case 4 : level = 4
                        Case 5 : level = 5
                    End Select

                    ' This branch builds the category data with fresh commands, because the
                    ' Paths(1) table is absent.
                    If useActive = 0 Then

                        DataTools.CurrentCommand = StringTable.GetString(-1928053139)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.DropTable(StringTable.GetString(-1927849265))
                        If DataTools.Phase = 1 Then
                            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                                ' Phase and LanguageCodes(1) pick one of four command prefixes,
                                ' and CStr(level) is spliced in before a common suffix. For
                                ' example, level 3 inserts the text 3.
                                DataTools.CurrentCommand = StringTable.GetString(-1928053210) & CStr(level) & StringTable.GetString(-1927816488)
                            Else
                                DataTools.CurrentCommand = StringTable.GetString(-1928052945) & CStr(level) & StringTable.GetString(-1927816488)
                            End If
                        Else
                            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                                DataTools.CurrentCommand = StringTable.GetString(-1928053251) & CStr(level) & StringTable.GetString(-1927816488)
                            Else
                                DataTools.CurrentCommand = StringTable.GetString(-1928060282) & CStr(level) & StringTable.GetString(-1927816488)
                            End If
                        End If
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.GetString(-1928060076)
                        DataTools.ProbeSize = 0
                        DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                        categoryCount = CInt(DataTools.ProbeSize)
                        ' The category count must lie between 50 and 300000 inclusive. Outside
                        ' that range, for example 49 or 300001, the progress form closes, a
                        ' warning shows the count, ImportCode becomes 69 and the form closes
                        ' without further setup.
                        If categoryCount < 50 Or categoryCount > 300000 Then
                            Cursor.Current = Cursors.Default
                            My.Forms.ProgressForm.Close()
                            MsgBox(DataTools.Messages(541) & StringTable.GetString(-1927850543) & Str(categoryCount) & StringTable.GetString(-1928060033) & DataTools.Messages(750), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                            DataTools.ImportCode = 69
                            Me.Close()
                            Exit Sub
                        End If
                        DataTools.CurrentCommand = StringTable.GetString(-1928060159)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        ' ResultRows is resized to categoryCount before the category names are
                        ' copied into indices 1 upward.
                        ReDim DataTools.ResultRows(categoryCount)
                        DataTools.CurrentCommand = StringTable.GetString(-1928060722)
                        categoriesTable = DataTools.QueryTable(DataTools.CurrentCommand)
                        ' Only the first 51 categories are previewed. With exactly 50 categories,
                        ' Rows(50) is out of range: the Catch shows the exception message and the
                        ' grid keeps the 50 rows already added.
                        categoryGrid = New DataTable
                        categoryGrid.Columns.Add(StringTable.GetString(-1928053015))
                        Try
                            For _currentIndex = 0 To 50
                                categoryRow = categoryGrid.NewRow
                                categoryRow(StringTable.GetString(-1928053015)) = categoriesTable.Rows(_currentIndex).Item(0)
                                categoryGrid.Rows.Add(categoryRow)
                            Next
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                        DataGridView01.DataSource = Nothing
                        DataGridView01.Rows.Clear()
                        DataGridView01.DataSource = categoryGrid
                        DataGridView01.Columns(0).HeaderCell.Value = StringTable.GetString(-1927863618)
                        DataGridView01.Visible = True
                        DataGridView01.Refresh()
                        DataGridView01.Columns(0).Frozen = True

                        ' ResultRows(1 to categoryCount) takes the first column of categoriesTable
                        ' in row order, and RowCount then records how many were stored.
                        For i = 1 To categoryCount
                            DataTools.ResultRows(i) = CStr(categoriesTable.Rows(i - 1).Item(0))
                        Next
                        DataTools.RowCount = categoryCount

                        ' The same command text is counted twice, first into ProbeSize and then
                        ' into countCheck. sameCount is True when both results agree, and that
                        ' flag together with Phase picks one of four document commands.
                        sameCount = False
                        DataTools.CurrentCommand = StringTable.GetString(-1928060779)
                        DataTools.ProbeSize = 0
                        DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ProbeSize)
                        DataTools.CurrentCommand = StringTable.GetString(-1928060779)
                        countCheck = 0
                        DataTools.QueryCount(DataTools.CurrentCommand, countCheck)
                        If DataTools.ProbeSize = countCheck Then sameCount = True

                        If sameCount = False Then
                            If DataTools.Phase = 1 Then
                                DataTools.CurrentCommand = StringTable.GetString(-1928060862)
                            Else
                                DataTools.CurrentCommand = StringTable.GetString(-1928060502)
                            End If
                        Else
                            If DataTools.Phase = 1 Then
                                DataTools.CurrentCommand = StringTable.GetString(-1928059246)
                            Else
                                DataTools.CurrentCommand = StringTable.GetString(-1928058920)
                            End If
                        End If

                        ' docsTable is written out with ExportTableToFile under tableName, and a
                        ' follow-up command runs before its rows are read into Labels.
                        docsTable = DataTools.QueryTable(DataTools.CurrentCommand)
                        tableName = StringTable.GetString(-1927850723)
                        DataTools.ExportTableToFile(docsTable, tableName)
                        DataTools.CurrentCommand = StringTable.GetString(-1928059098)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        labelCount = docsTable.Rows.Count
                        ' Labels is 1-based: row r of docsTable goes to Labels(r + 1) as a string,
                        ' and labelCount equals the row count.
                        ReDim DataTools.Labels(labelCount)
                        Try
                            For _currentIndex = 0 To docsTable.Rows.Count - 1
                                DataTools.Labels(_currentIndex + 1) = CStr(docsTable.Rows(_currentIndex).Item(0))
                            Next
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try

                    Else

                        ' When useActive is 1 and this further table exists, a saved state is
                        ' restored and the method returns without recomputing.
                        hasActive = 0
                        If DataTools.TableExists(StringTable.GetString(-1927926454)) Then hasActive = 1

                        If hasActive = 1 Then
                            ' Restoring runs LoadOptions and RefreshDisplay, selects the
                            ' Messages(266) entry, calls the ComboBox05 handler directly, and then
                            ' swaps windows.
                            LoadOptions()
                            RefreshDisplay()
                            HiddenCategoriesItem.Visible = False
                            ClassificationComboBox.Text = DataTools.Messages(266)
                            ComboBox05_SelectedIndexChanged(ComboBox05, New System.EventArgs)
                            ' IsReady is False only while the main form is minimized and taken off
                            ' the taskbar and this form is maximized and shown.
                            DataTools.IsReady = False
                            My.Forms.MainForm8.WindowState = FormWindowState.Minimized
                            My.Forms.MainForm8.ShowInTaskbar = False
                            WindowState = FormWindowState.Maximized
                            ShowInTaskbar = True
                            Me.Visible = True
                            DataTools.IsReady = True
                            Exit Sub
                        End If
                        ' Otherwise ResultRows and Labels are refilled from two stored tables,
                        ' trimming each value. Both arrays are 1-based, with row r going to index
                        ' r + 1.
                        DataTools.CurrentCommand = StringTable.GetString(-1928059677)
                        classTable = DataTools.QueryTable(DataTools.CurrentCommand)
                        categoryCount = classTable.Rows.Count
                        ReDim DataTools.ResultRows(categoryCount)
                        For i = 1 To categoryCount
                            DataTools.ResultRows(i) = Trim(CStr(classTable.Rows(i - 1).Item(0)))
                        Next
                        DataTools.CurrentCommand = StringTable.GetString(-1928059810)
                        wordsClassTable = DataTools.QueryTable(DataTools.CurrentCommand)
                        labelCount = wordsClassTable.Rows.Count
                        For j = 1 To labelCount
                            DataTools.Labels(j) = Trim(CStr(wordsClassTable.Rows(j - 1).Item(0)))
                        Next
                    End If

                    ' Loaded labels override wordCount. When labelCount is 0, a wordCount above
                    ' 250 becomes 0 on the next line; for example, 300 becomes 0.
                    If labelCount <> 0 Then wordCount = labelCount
                    If wordCount > 250 Then wordCount = labelCount

                    ' _resultTable is the main source for the arrays below: column 0 is read as a
                    ' category index, column 1 as a frequency, and in legacy mode column 2 as a
                    ' document count.
                    DataTools.CurrentCommand = StringTable.GetString(-1928059422)
                    _resultTable = DataTools.QueryTable(DataTools.CurrentCommand)
                    rowCount = _resultTable.Rows.Count

                    ' A two-column preview of the first 51 result rows. A shorter table ends the
                    ' loop through the caught exception, and the rows added so far stay in the
                    ' grid.
                    previewTable = New DataTable
                    previewTable.Columns.Add(StringTable.GetString(-1928053015))
                    previewTable.Columns.Add(StringTable.GetString(-1928052998))
                    Try
                        For _currentIndex = 0 To 50
                            previewRow = previewTable.NewRow
                            previewRow(StringTable.GetString(-1928053015)) = _resultTable.Rows(_currentIndex).Item(0)
                            previewRow(StringTable.GetString(-1928052998)) = _resultTable.Rows(_currentIndex).Item(1)
                            previewTable.Rows.Add(previewRow)
                        Next
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    DataGridView01.DataSource = Nothing
                    DataGridView01.Rows.Clear()
                    DataGridView01.DataSource = previewTable
                    DataGridView01.Visible = True
                    DataGridView01.Columns(0).HeaderCell.Value = StringTable.GetString(-1927863618)
                    DataGridView01.Columns(0).Frozen = True
                    DataGridView01.Refresh()

                Else

                    ' In legacy mode, FormatCode 99 rebuilds only the lists and buttons from
                    ' stored tables and returns before any computation.
                    If DataTools.FormatCode = 99 Then
                        ComboBox01.Visible = True
                        ' For reads Items.Count once at the start, so removing item 0 that many
                        ' times empties the list.
                        For _currentIndex = 1 To ComboBox01.Items.Count
                            ComboBox01.Items.RemoveAt(0)
                        Next
                        hasActive = 0
                        If DataTools.TableExists(StringTable.GetString(-1927872107)) Then hasActive = 1
                        UpdateButtonState()
                        If hasActive = 1 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927977658)
                            classList = DataTools.QueryTable(DataTools.CurrentCommand)
                            itemCount = classList.Rows.Count
                            _currentIndex = 0
                            For _currentIndex = 0 To itemCount - 1
                                ' Rows equal to this table string are skipped. Messages(720) from
                                ' its fourth character is then appended as the last entry; for
                                ' example, abcdefg gives defg.
                                If classList.Rows(_currentIndex).Item(0) <> StringTable.GetString(-1927843272) Then ComboBox01.Items.Add(classList.Rows(_currentIndex).Item(0))
                            Next
                            ComboBox01.Items.Add(Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))))
                            ' The combo's text is set from selectedText, converted with CStr.
                            ComboBox01.Text = CStr(selectedText)
                        Else
                            ComboBox01.Items.Clear() : ComboBox01.Items.Add(Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720)))) : ComboBox01.Text = Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720)))
                        End If
                        ' The table check and UpdateButtonState run again before the
                        ' classification list is rebuilt.
                        hasActive = 0
                        If DataTools.TableExists(StringTable.GetString(-1927872107)) Then hasActive = 1
                        UpdateButtonState()

                        ClassificationComboBox.Items.Clear() : ClassificationComboBox.Items.Add(DataTools.Messages(266))

                        ' Messages(1223) is offered only when the table exists, and Messages(1360)
                        ' only when the document count read into DocCount is 3000 or less.
                        If hasActive = 1 Then ClassificationComboBox.Items.Add(DataTools.Messages(1223))
                        ClassificationComboBox.Items.Add(DataTools.Messages(672))
                        ClassificationComboBox.Items.Add(DataTools.Messages(1248))
                        DataTools.CurrentCommand = StringTable.GetString(-1928049054)
                        DataTools.DocCount = 0
                        DataTools.QueryValue(DataTools.CurrentCommand, DataTools.DocCount)
                        If DataTools.DocCount <= 3000 Then ClassificationComboBox.Items.Add(DataTools.Messages(1360))
                        ClassificationComboBox.Text = DataTools.Messages(266)
                        Button04.Enabled = False
                        DataTools.IsBusy = False
                        Button10.Enabled = False
                        RefreshDisplay()
                        Exit Sub
                    End If

                    ' Legacy computing path. level doubles SessionSettings(16), so 1 to 5 map to 2
                    ' to 10, and the doubled value is written back into SessionSettings(16); for
                    ' example, 3 becomes 6.
                    DataTools.DropTable(StringTable.GetString(-1927850710))
                    Select Case DataTools.SessionSettings(16)
                        Case 1 : level = 2
                        Case 2 : level = 4
                        Case 3 : level = 6
                        Case 4 : level = 8
                        Case 5 : level = 10
                    End Select
                    DataTools.SessionSettings(16) = level
                    DataTools.DropTable(StringTable.GetString(-1928058228))
                    DataTools.CurrentCommand = StringTable.GetString(-1928058221)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    ' level is spliced between two table strings, the same way as in the
                    ' non-legacy command above.
                    DataTools.CurrentCommand = StringTable.GetString(-1928058044) & CStr(level) & StringTable.GetString(-1928058636)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1928058742)
                    DataTools.ProbeSize = 0
                    DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                    ' The count must lie between 20 and 30000 inclusive. Otherwise the method
                    ' aborts exactly like the category check, setting ImportCode to 69, and the
                    ' message also quotes the 30000 limit.
                    If DataTools.ProbeSize < 20 Or DataTools.ProbeSize > 30000 Then
                        My.Forms.ProgressForm.Close()
                        MsgBox(DataTools.Messages(1387) & StringTable.GetString(-1927850543) & Str(DataTools.ProbeSize) & StringTable.GetString(-1928058812) & Str(30000L) & StringTable.GetString(-1928058787) & DataTools.Messages(750), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                        DataTools.ImportCode = 69
                        Me.Close()
                        Exit Sub
                    End If
                    ' Drops a work table, runs three commands, and then reads dicTable and
                    ' docTable for the numbering step.
                    DataTools.DropTable(StringTable.GetString(-1927811046))
                    DataTools.CurrentCommand = StringTable.GetString(-1928058778)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1928058847)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1928058415)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1928058373)
                    dicTable = DataTools.QueryTable(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1928058545)
                    docTable = DataTools.QueryTable(DataTools.CurrentCommand)
                    ' The added column numbers docTable's rows in order; for example, three rows
                    ' get 1, 2 and 3. The table is then exported under the name dropped just
                    ' before.
                    docTable.Columns.Add(StringTable.GetString(-1927866458))
                    For _currentIndex = 0 To docTable.Rows.Count - 1
                        docTable.Rows(_currentIndex).Item(StringTable.GetString(-1927866458)) = _currentIndex + 1
                    Next
                    DataTools.ExportTableToFile(docTable, StringTable.GetString(-1927811046))
                    DataTools.DropTable(StringTable.GetString(-1927850710))
                    DataTools.CurrentCommand = StringTable.GetString(-1928058599)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.DropTable(StringTable.GetString(-1927811046))
                End If

                ' When SessionSettings(7) is 5, the results are also written to text files. The
                ' progress form is closed before the modal save dialogs open.
                If DataTools.SessionSettings(7) = 5 Then

                    My.Forms.ProgressForm.Close()

                    saveDialog = New SaveFileDialog()
                    saveDialog.FileName = StringTable.GetString(-1927915497)
                    saveDialog.Filter = StringTable.GetString(-1927827005)
                    saveDialog.Title = StringTable.GetString(-1927826984)
                    saveDialog.InitialDirectory = DataTools.InitialDirectory
                    If DataTools.UseLegacyConfig = False Then
                        If saveDialog.ShowDialog() = DialogResult.OK AndAlso saveDialog.FileName <> String.Empty Then
                            Try
                                exportPath = saveDialog.FileName
                                DataTools.PrepareOutputFile(exportPath)
                                ' The second argument True opens the file for appending, so lines
                                ' go after whatever the file already holds once PrepareOutputFile
                                ' has handled the path.
                                Using writer As New StreamWriter(saveDialog.FileName, True)
                                    writer.WriteLine(StringTable.GetString(-1928057103))
                                    For _currentIndex = 0 To rowCount - 1
                                        ' Each line is column 2 and column 1 of the result row,
                                        ' joined by fixed strings. Str puts a leading space before
                                        ' non-negative numbers; for example, Str(5) gives a space
                                        ' followed by 5.
                                        line = Nothing : line = Str(_resultTable.Rows(_currentIndex).Item(2)) & StringTable.GetString(-1927825843) & Str(_resultTable.Rows(_currentIndex).Item(1)) & StringTable.GetString(-1928057187)
                                        writer.WriteLine(line)
                                    Next
                                    writer.Close()
                                End Using
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        End If
                    Else
                        ' The legacy export reads its own table and writes three numeric columns
                        ' per line, in column order 0, 1, 2.
                        DataTools.CurrentCommand = StringTable.GetString(-1928057178)
                        exportTable = DataTools.QueryTable(DataTools.CurrentCommand)
                        If saveDialog.ShowDialog() = DialogResult.OK AndAlso saveDialog.FileName <> String.Empty Then
                            Try
                                legacyPath = saveDialog.FileName
                                DataTools.PrepareOutputFile(legacyPath)
                                Using legacyWriter As New StreamWriter(saveDialog.FileName, True)
                                    legacyWriter.WriteLine(StringTable.GetString(-1928057103))
                                    For _currentIndex = 0 To exportTable.Rows.Count - 1
                                        legacyLine = Nothing : legacyLine = Str(exportTable.Rows(_currentIndex).Item(0)) & StringTable.GetString(-1927825843) & Str(exportTable.Rows(_currentIndex).Item(1)) & StringTable.GetString(-1928057187) & Str(exportTable.Rows(_currentIndex).Item(2))
                                        legacyWriter.WriteLine(legacyLine)
                                    Next
                                    legacyWriter.Close()
                                End Using
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        End If
                    End If

                    ' The summary dialog is independent of the first one, so cancelling the first
                    ' still opens the second.
                    summaryDialog = New SaveFileDialog()
                    summaryDialog.FileName = StringTable.GetString(-1928057319)
                    summaryDialog.Filter = StringTable.GetString(-1927827005)
                    summaryDialog.Title = StringTable.GetString(-1927826984)
                    summaryDialog.InitialDirectory = DataTools.InitialDirectory

                    If summaryDialog.ShowDialog() = DialogResult.OK AndAlso summaryDialog.FileName <> String.Empty Then
                        If DataTools.UseLegacyConfig = False Then
                            DataTools.CurrentCommand = StringTable.GetString(-1928057296)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1928056928)
                        End If
                        summaryTable = DataTools.QueryTable(DataTools.CurrentCommand)
                        Try
                            summaryPath = summaryDialog.FileName
                            DataTools.PrepareOutputFile(summaryPath)
                            Using summaryWriter As New StreamWriter(summaryDialog.FileName, True)
                                summaryWriter.WriteLine(StringTable.GetString(-1928057053))
                                For _currentIndex = 0 To summaryTable.Rows.Count - 1
                                    ' Column 0 goes through Str, but column 1 is concatenated as
                                    ' it is, without numeric formatting.
                                    summaryLine = Nothing : summaryLine = Str(summaryTable.Rows(_currentIndex).Item(0)) & StringTable.GetString(-1927825843) & summaryTable.Rows(_currentIndex).Item(1)
                                    summaryWriter.WriteLine(summaryLine)
                                Next
                                summaryWriter.Close()
                            End Using
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                End If

                ' Legacy mode replaces _resultTable with a new query and previews it under a
                ' different first column name. It then resets rowCount and rereads categoryCount
                ' as a scalar after a table drop.
                If DataTools.UseLegacyConfig Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928057657)
                    _resultTable = DataTools.QueryTable(DataTools.CurrentCommand)
                    varexGrid = New DataTable
                    varexGrid.Columns.Add(StringTable.GetString(-1928057846))
                    varexGrid.Columns.Add(StringTable.GetString(-1928052998))
                    Try
                        For _currentIndex = 0 To 50
                            varexRow = varexGrid.NewRow
                            varexRow(StringTable.GetString(-1928057846)) = _resultTable.Rows(_currentIndex).Item(0)
                            varexRow(StringTable.GetString(-1928052998)) = _resultTable.Rows(_currentIndex).Item(1)
                            varexGrid.Rows.Add(varexRow)
                        Next
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    DataGridView01.DataSource = Nothing
                    DataGridView01.Rows.Clear()
                    DataGridView01.DataSource = varexGrid
                    DataGridView01.Columns(0).HeaderCell.Value = StringTable.GetString(-1927863618)
                    DataGridView01.Columns(0).Frozen = True
                    DataGridView01.Visible = True
                    DataGridView01.Refresh()
                    rowCount = _resultTable.Rows.Count
                    DataTools.DropTable(StringTable.GetString(-1928058228))
                    DataTools.CurrentCommand = StringTable.GetString(-1928058742)
                    DataTools.ProbeSize = 0
                    DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                    categoryCount = CInt(DataTools.ProbeSize)
                End If

                ' frequencies and docCounts hold one entry per result row at indices 1 to
                ' rowCount. docsPerCategory and categoryStart reserve one slot past categoryCount,
                ' and wordsPerFrequency is indexed directly by frequency value up to wordCount +
                ' 1.
                ReDim frequencies(rowCount)
                ReDim docCounts(rowCount)
                ReDim docsPerCategory(categoryCount + 1)
                ReDim wordsPerFrequency(wordCount + 1)
                ReDim cumulativeDocs(categoryCount)
                ReDim activeFlags(categoryCount)
                ReDim categoryStart(categoryCount + 1)

                Try
                    ' Rows are assumed grouped by category. For categories 1,1,2,2,2:
                    ' docsPerCategory(1) = 2, docsPerCategory(2) = 3, categoryStart(1) = 1 and
                    ' categoryStart(2) = 3.
                    For _currentIndex = 0 To rowCount - 1
                        frequencies(_currentIndex + 1) = CSng(_resultTable.Rows(_currentIndex).Item(1))
                        If DataTools.UseLegacyConfig = False Then
                            ' Non-legacy mode weighs every row as 1; legacy mode takes the weight
                            ' from column 2.
                            docCounts(_currentIndex + 1) = 1
                        Else
                            docCounts(_currentIndex + 1) = CSng(_resultTable.Rows(_currentIndex).Item(2))
                        End If
                        ' The row's frequency value is itself the index, so a frequency above
                        ' wordCount + 1, or a category above categoryCount + 1, throws. The Catch
                        ' then shows the message, and the remaining rows are skipped.
                        wordsPerFrequency(_resultTable.Rows(_currentIndex).Item(1)) = wordsPerFrequency(_resultTable.Rows(_currentIndex).Item(1)) + 1
                        docsPerCategory(_resultTable.Rows(_currentIndex).Item(0)) = docsPerCategory(_resultTable.Rows(_currentIndex).Item(0)) + 1
                        ' In this single-line If, row 0 always sets categoryStart(1) = 1, whatever
                        ' its category. A later row sets its category's start only when the
                        ' category differs from the previous row's.
                        If _currentIndex = 0 Then categoryStart(1) = 1 Else If _resultTable.Rows(_currentIndex).Item(0) <> _resultTable.Rows(_currentIndex - 1).Item(0) Then categoryStart(_resultTable.Rows(_currentIndex).Item(0)) = _currentIndex + 1
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                ' The sentinel makes each category k span categoryStart(k) to categoryStart(k + 1)
                ' - 1, the last one included; in the example above, categoryStart(3) = 6.
                categoryStart(categoryCount + 1) = rowCount + 1
                maxDocs = 0
                ' Every category is marked active. cumulativeDocs keeps a running total, so counts
                ' 2 and 3 give totals 2 and 5, and maxDocs records the largest count.
                For _currentIndex = 1 To categoryCount
                    activeFlags(_currentIndex) = 1
                    If _currentIndex = 1 Then
                        cumulativeDocs(1) = docsPerCategory(1)
                    Else
                        cumulativeDocs(_currentIndex) = cumulativeDocs(_currentIndex - 1) + docsPerCategory(_currentIndex)
                    End If
                    If docsPerCategory(_currentIndex) > maxDocs Then maxDocs = docsPerCategory(_currentIndex)
                Next

                Cursor.Current = Cursors.WaitCursor
                ' Turning a step label white and repainting it shows progress while the UI thread
                ' is blocked.
                StepLabel3.ForeColor = Color.White
                StepLabel3.Refresh()
                ' classLimit is never below 10: a ClassCount of 7 gives 10, and 12 gives 12.
                If DataTools.ClassCount > 10 Then classLimit = DataTools.ClassCount Else classLimit = 10
                totalDocs = categoryCount
                lemmaCount = wordCount
                ' Non-legacy mode allocates class totals and a two-row class matrix, while legacy
                ' mode resizes ResultRows to wordCount.
                If DataTools.UseLegacyConfig = False Then
                    ReDim classTotals(classLimit)
                    ReDim classMatrix(1, classLimit)
                Else
                    ReDim DataTools.ResultRows(wordCount)
                End If
                ' All the arrays built above are passed in one call. Afterwards classLimit is
                ' reloaded from DataTools.ClassCount, the value that the summary message also
                ' reports.
                DataCalculator.Calculate(classLimit, activeFlags, totalDocs, lemmaCount, rowCount, categoryStart, frequencies, docCounts, docsPerCategory, wordsPerFrequency, cumulativeDocs)
                classLimit = DataTools.ClassCount

                Cursor.Current = Cursors.WaitCursor
                StepLabel4.ForeColor = Color.White
                StepLabel4.Refresh()

                If DataTools.UseLegacyConfig Then
                    DataTools.DropTable(StringTable.GetString(-1927849265))
                    DataTools.CurrentCommand = StringTable.GetString(-1928057825)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.DropTable(StringTable.GetString(-1927850710))
                End If

                Cursor.Current = Cursors.WaitCursor
                StepLabel5.ForeColor = Color.White
                StepLabel5.Refresh()
                ' The counted value is trimmed of Str's leading space and appended to a table
                ' string, so a count of 12 ends depthCode with 12. The same count is stored in
                ' Depth, where CShort fails above 32767.
                DataTools.CurrentCommand = StringTable.GetString(-1928057472)
                DataTools.ProbeSize = 0
                DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ProbeSize)
                depthCode = StringTable.GetString(-1927840311) & Trim(Str(DataTools.ProbeSize))
                DataTools.Depth = CShort(DataTools.ProbeSize)
                ' The Paths(3) table is dropped before RunAnalysis receives the mode, runFlag,
                ' depthCode and Depth.
                DataTools.DropTable(Paths(3))
                runFlag = True
                Me.RunAnalysis(DataTools.UseLegacyConfig, runFlag, depthCode, DataTools.Depth)

                ' ComboBox01 is emptied with RemoveAt(0) and refilled only if the table exists. In
                ' both modes the Messages(720) tail is appended last.
                For _currentIndex = 1 To ComboBox01.Items.Count
                    ComboBox01.Items.RemoveAt(0)
                Next
                hasActive = 0
                If DataTools.TableExists(StringTable.GetString(-1927872107)) Then hasActive = 1
                UpdateButtonState()
                If hasActive = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928057413)
                    associationsTable = DataTools.QueryTable(DataTools.CurrentCommand)
                    itemCount = associationsTable.Rows.Count
                    If DataTools.UseLegacyConfig = False Then
                        ComboBox01.Items.Clear()
                        _currentIndex = 0
                        ' Text is set to the first row's value on every pass, which leaves the
                        ' same result as setting it once.
                        For _currentIndex = 0 To itemCount - 1
                            ComboBox01.Items.Add(associationsTable.Rows(_currentIndex).Item(0))
                            ComboBox01.Text = associationsTable.Rows(0).Item(0)
                        Next
                    Else
                        _currentIndex = 0
                        For _currentIndex = 0 To itemCount - 1
                            ' Legacy mode skips rows equal to the same excluded value as in the
                            ' FormatCode 99 path.
                            If associationsTable.Rows(_currentIndex).Item(0) <> StringTable.GetString(-1927843272) Then
                                ComboBox01.Items.Add(associationsTable.Rows(_currentIndex).Item(0))
                                ComboBox01.Text = associationsTable.Rows(0).Item(0)
                            End If
                        Next
                    End If
                    associationsTable.Dispose()
                    ComboBox01.Items.Add(Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))))
                Else
                    ComboBox01.Items.Clear()
                    ComboBox01.Items.Add(Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))))
                    ComboBox01.Text = Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720)))
                End If

                For _currentIndex = 1 To ClusterComboBox.Items.Count
                    ClusterComboBox.Items.RemoveAt(0)
                Next

                TopLevelComboBox.Items.Clear()
                LowLevelComboBox.Items.Clear()
                ClusterComboBox.Items.Clear()
                ' Items are added as Str text, so a LevelCount of 3 gives the entries 1, 2 and 3,
                ' each with a leading space. The defaults on the next lines come from fixed table
                ' strings.
                For _currentIndex = 1 To DataTools.LevelCount
                    TopLevelComboBox.Items.Add(Str(_currentIndex))
                    LowLevelComboBox.Items.Add(Str(_currentIndex))
                    ClusterComboBox.Items.Add(Str(_currentIndex))
                Next
                TopLevelComboBox.Text = StringTable.GetString(-1927850582)
                LowLevelComboBox.Text = StringTable.GetString(-1927850574)
                ClusterComboBox.Text = StringTable.GetString(-1927850582)

                ComboBox03.Items.Clear()
                ComboBox03.Items.Add(StringTable.GetString(-1927844832))
                ComboBox03.Text = StringTable.GetString(-1927844832)

                ' Messages(266), 672 and 1248 are always offered, and Messages(1223) only when the
                ' table exists. Each mode appends one further count-gated option below.
                ClassificationComboBox.Items.Clear()
                ClassificationComboBox.Items.Add(DataTools.Messages(266))
                If hasActive = 1 Then ClassificationComboBox.Items.Add(DataTools.Messages(1223))
                ClassificationComboBox.Items.Add(DataTools.Messages(672))
                ClassificationComboBox.Items.Add(DataTools.Messages(1248))

                Cursor.Current = Cursors.Default
                If DataTools.UseLegacyConfig = False Then
                    ClassificationComboBox.Text = DataTools.Messages(266)
                    ' itemCount decides two things: Messages(308) is offered when it is 3000 or
                    ' less, and Button14 is enabled when it is 100000 or less. Both apply only
                    ' when LanguageCodes(1) differs from the gating table string.
                    DataTools.CurrentCommand = StringTable.GetString(-1928037924)
                    DataTools.ProbeSize = 0
                    DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                    itemCount = CInt(DataTools.ProbeSize)
                    If itemCount <= 3000 And DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then ClassificationComboBox.Items.Add(DataTools.Messages(308))

                    If itemCount <= 100000 And DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                        Button14.Enabled = True
                    Else
                        Button14.Enabled = False
                    End If

                    Button12.Enabled = True
                    Button13.Enabled = True
                    Button11.Enabled = True
                    StepLabel1.Visible = False
                    StepLabel3.Visible = False
                    StepLabel4.Visible = False
                    StepLabel5.Visible = False
                    StepLabel2.Visible = False
                    ClusterComboBox.Visible = True
                    GroupBox01.Visible = True
                    ComboBox06.Visible = True
                    Button08.Visible = True
                    Button07.Visible = True
                    Button03.Visible = True
                    Button06.Visible = True
                    Button09.Visible = True
                    ComboBox04.Visible = True
                    Button10.Visible = True
                    Button14.Visible = True
                    Button02.Visible = True
                    Button04.Visible = True
                    PathLabel.Visible = True
                    InfoLabel1.Visible = True
                    InfoLabel2.Visible = True
                    TopLevelComboBox.Visible = True
                    LowLevelComboBox.Visible = True
                    ComboBox05.Visible = True
                    Button01.Visible = True
                    ClassificationComboBox.Visible = True
                    Button05.Visible = True

                    ' The source of docsTotal depends on the same LanguageCodes(1) comparison used
                    ' for the title above.
                    If DataTools.LanguageCodes(1) = StringTable.GetString(-1928049069) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927866567)
                        DataTools.ProbeSize = 0
                        DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ProbeSize)
                        docsTotal = CInt(DataTools.ProbeSize)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1928037924)
                        DataTools.ProbeSize = 0
                        DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                        docsTotal = CInt(DataTools.ProbeSize)
                    End If
                    DataTools.CurrentCommand = StringTable.GetString(-1928057485)
                    DataTools.ProbeSize = 0
                    DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                    outputCount = CInt(DataTools.ProbeSize)

                    My.Forms.ProgressForm.Close()
                    RestoreLayout()
                    Pe3doViewer.Visible = False
                    PepsoViewer.Visible = False
                    PegoViewer.Visible = False
                    depth = DataTools.Depth
                    ' The percentage is outputCount divided by docsTotal, times 100, passed
                    ' through Format and back to Double; for example, 450 of 1200 gives 37.5. The
                    ' class count and Depth are reported alongside.
                    MsgBox(DataTools.Messages(1603) & StringTable.GetString(-1927850543) & Str(outputCount) & StringTable.GetString(-1928057561) _
                           & Str(CDbl(Format(outputCount / docsTotal * 100, StringTable.GetString(-1928057557)))) & StringTable.GetString(-1928057537) & DataTools.Messages(1604) & StringTable.GetString(-1927850543) & Str(docsTotal) & StringTable.GetString(-1928064318) & DataTools.Messages(1605) & StringTable.GetString(-1928064299) & Str(DataTools.ClassCount) & StringTable.GetString(-1927846139) & DataTools.Messages(1606) & StringTable.GetString(-1927846952) & DataTools.Messages(1607) & StringTable.GetString(-1928064294) & Str(depth) & StringTable.GetString(-1927825932) & DataTools.Messages(1606) & StringTable.GetString(-1927846952) & DataTools.Messages(1608) & StringTable.GetString(-1927846952) & DataTools.Messages(1609), MsgBoxStyle.Information, DataTools.Messages(1610))

                    ' Button14 is decided again against docsTotal, replacing the itemCount-based
                    ' setting made before the message.
                    If docsTotal <= 100000 And DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                        Button14.Enabled = True
                    Else
                        Button14.Enabled = False
                    End If
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928049054)
                    DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ProbeSize)
                    ' Legacy mode offers Messages(1360) when the count read back is 3000 or less.
                    If DataTools.ProbeSize <= 3000 Then ClassificationComboBox.Items.Add(DataTools.Messages(1360))
                    ClassificationComboBox.Text = DataTools.Messages(266)
                    Button12.Enabled = True
                    Button13.Enabled = True
                    Button11.Enabled = True
                    StepLabel1.Visible = False
                    StepLabel3.Visible = False
                    StepLabel4.Visible = False
                    StepLabel5.Visible = False
                    StepLabel2.Visible = False
                    ClusterComboBox.Visible = True
                    GroupBox01.Visible = True
                    ComboBox06.Visible = True
                    Button08.Visible = True
                    Button03.Visible = True
                    Button06.Visible = True
                    Button09.Visible = True
                    ComboBox04.Visible = True
                    PathLabel.Visible = True
                    InfoLabel1.Visible = True
                    InfoLabel2.Visible = True
                    TopLevelComboBox.Visible = True
                    LowLevelComboBox.Visible = True
                    ComboBox05.Visible = True
                    Button02.Visible = True
                    Button04.Visible = True
                    Button10.Visible = True
                    Button07.Visible = True
                    ClassificationComboBox.Visible = True
                    Button05.Visible = True

                    DataTools.CurrentCommand = StringTable.GetString(-1927931307)
                    DataTools.ProbeSize = 0
                    DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                    docsTotal = CInt(DataTools.ProbeSize)
                    DataTools.CurrentCommand = StringTable.GetString(-1928057485)
                    DataTools.ProbeSize = 0
                    DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                    outputCount = CInt(DataTools.ProbeSize)
                    depth = DataTools.Depth

                    My.Forms.ProgressForm.Close()
                    RestoreLayout()
                    MsgBox(DataTools.Messages(1587) & StringTable.GetString(-1927850543) & Str(outputCount) & StringTable.GetString(-1928057561) _
                           & Str(CDbl(Format(outputCount / docsTotal * 100, StringTable.GetString(-1928057557)))) & StringTable.GetString(-1928057537) & DataTools.Messages(1604) & StringTable.GetString(-1927850543) & Str(docsTotal) & StringTable.GetString(-1928064318) & DataTools.Messages(1605) & StringTable.GetString(-1928064299) & Str(DataTools.ClassCount) & StringTable.GetString(-1927846139) & DataTools.Messages(1606) & StringTable.GetString(-1927846952) & DataTools.Messages(1607) & StringTable.GetString(-1928064294) & Str(depth) & StringTable.GetString(-1927825932) & DataTools.Messages(1606) & StringTable.GetString(-1927846952) & DataTools.Messages(1608) & StringTable.GetString(-1927846952) & DataTools.Messages(1609), MsgBoxStyle.Information, DataTools.Messages(1612))

                    ' When outputCount is 3000 or less, LanguageCodes(13) decides whether Button15
                    ' shows and is enabled. Above 3000 it stays visible but keeps the Enabled
                    ' False set at the start.
                    Button15.Visible = True
                    If outputCount <= 3000 Then
                        If DataTools.LanguageCodes(13) = StringTable.GetString(-1927839922) Then
                            Button15.Enabled = True
                            Button15.Visible = True
                        Else
                            Button15.Enabled = False
                            Button15.Visible = False
                        End If
                    End If
                End If

                ' Switching Visible off and then on makes PesgoViewer show again after the layout
                ' restore.
                PesgoViewer.Visible = False
                PesgoViewer.Visible = True

                Cursor.Current = Cursors.Default
                ' The same window swap as in the restore path: the main form is minimized and
                ' taken off the taskbar, and this form is maximized, with IsReady False only
                ' during the swap.
                DataTools.IsReady = False
                My.Forms.MainForm8.WindowState = FormWindowState.Minimized
                My.Forms.MainForm8.ShowInTaskbar = False
                WindowState = FormWindowState.Maximized
                ShowInTaskbar = True
                Me.Visible = True
                DataTools.IsReady = True
                Button05.Enabled = True

                ' When the value is absent, GetValue returns the Nothing default and Val yields 0,
                ' so the settings dialog opens; a stored number of 1 or more skips it.
                registryValue = CStr(My.Computer.Registry.GetValue(StringTable.GetString(-1927896812), _
                                                                   StringTable.GetString(-1928064275), _
                                                                   Nothing))

                If Val(registryValue) < 1 Then ShowSettings(Me, New EventArgs)

            End If

        End If

    End Sub

End Class
