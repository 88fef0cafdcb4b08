Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ' Prepares the window when it is loaded
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' selectedItem is declared here and is read only where the format-99 branch sets the
        ' ComboBox01 text. No line of this method assigns it, so it keeps its initial Nothing.
        Dim selectedItem As Object = Nothing
        ' resultCount is the number of occurrence rows in _resultTable. It sizes unitIndexes and
        ' weights, pins the last offset and bounds the non-legacy export loop. The legacy block
        ' sets it again from a table read later.
        Dim resultCount As Integer
        ' sizeCode starts at 0 as a Short default. Each configuration maps OptionValues(16) to it
        ' differently, and it is concatenated into command text as plain decimal digits.
        Dim sizeCode As Short
        ' unitCount is assigned in several places. The value it holds when clustering starts
        ' becomes totalUnits for the inverse-frequency factor and the upper bound of
        ' clusterAssignments.
        Dim unitCount As Integer
        ' itemCount is the number of labels read on the non-legacy path. When it is non-zero it
        ' replaces wordCount.
        Dim itemCount As Integer
        ' wordCount is the number of word slots. The per-word arrays are sized 0 to wordCount, and
        ' the offsets and weighting loops run over classCount, which is copied from it.
        Dim wordCount As Integer
        ' fileFlag is used as a 0/1 marker for whether a given table exists. It is reset to 0
        ' before every check because several branches reuse it.
        Dim fileFlag As Short
        ' rowTotal holds either a table's row count or a scalar count, depending on the branch
        ' that sets it last.
        Dim rowTotal As Integer
        ' analysisId is a fixed prefix followed by the trimmed stored number. It is passed to
        ' RunAnalysis after clustering.
        Dim analysisId As String

        ' In demo mode the theme colours are applied to the whole form first, and then the five
        ' buttons get the theme back colour set on them one by one.
        If DataTools.IsDemoMode Then
            DataTools.ApplyTheme(Me, DataTools.ThemeBackColor, DataTools.ThemeForeColor)
            Button18.BackColor = DataTools.ThemeBackColor
            Button20.BackColor = DataTools.ThemeBackColor
            Button22.BackColor = DataTools.ThemeBackColor
            Button21.BackColor = DataTools.ThemeBackColor
            Button19.BackColor = DataTools.ThemeBackColor
        End If

        ' Multiline lets the hosted text box take a height other than the single-line font height.
        InfoTextBox.TextBox.Multiline = True
        ' The hosted text box keeps its X position but is moved to the top edge of its host.
        InfoTextBox.TextBox.Location = New Point(InfoTextBox.TextBox.Location.X, 0)
        ' The setting key comes from the string table. The value read for it from the settings
        ' file is shown upper-cased in the info box.
        Dim settingKey As String = StringTable.GetString(-1928064272)
        Dim settingText As String = String.Empty
        ' settingText starts empty and is handed to ReadIniString. Whatever it holds afterwards is
        ' upper-cased into the text box, so a value that is not found leaves the box empty.
        DataTools.ReadIniString(settingKey, settingText, DataTools.SettingsFile)
        InfoTextBox.TextBox.Text = UCase(settingText)
        ' The window reuses the main form's icon.
        Me.Icon = MainForm.Icon
        ' FormInitialized is set before any control text is localised.
        DataTools.FormInitialized = True

        ' The context menu must have at least four items, because items 0 to 3 are addressed
        ' directly and a shorter menu would throw here.
        GridContextMenu.Items(0).Text = DataTools.Messages(1743)
        GridContextMenu.Items(1).Text = DataTools.Messages(1735)
        GridContextMenu.Items(2).Text = DataTools.Messages(1734)
        GridContextMenu.Items(3).Text = DataTools.Messages(1713)

        ' Language indexes 1 to 4 each choose their own string. Any other index falls back to the
        ' case 1 string, but without upper-casing.
        Select Case DataTools.LanguageIndex
            Case 1
                SessionLabel.Text = UCase(StringTable.GetString(-1927871919))
            Case 2
                SessionLabel.Text = UCase(StringTable.GetString(-1927871966))
            Case 3
                SessionLabel.Text = UCase(StringTable.GetString(-1927871495))
            Case 4
                SessionLabel.Text = UCase(StringTable.GetString(-1927871665))
            Case Else
                SessionLabel.Text = StringTable.GetString(-1927871919)
        End Select

        ' Without an open corpus only the screen is refreshed
        If Not DataTools.IsCorpusOpen Then
            ' With no corpus open, none of the analysis below runs. After RefreshScreen, control
            ' goes straight to the closing OnFormLoad2 call.
            RefreshScreen()
        Else
            ' The startup checks run before any caption is localised and before any table work
            ' starts.
            DataTools.RunStartupChecks()

            ' Tooltips and captions
            Dim languageLabel As String = String.Empty
            ' languageLabel is filled here and later shown in PathLabel. In case 4 it is assigned
            ' twice, so the second string is the one kept.
            Select Case DataTools.LanguageIndex
                Case 1
                    ToolTip01.SetToolTip(SessionLabel, StringTable.GetString(-1927871855))
                    languageLabel = UCase(StringTable.GetString(-1928054332))
                Case 2
                    ToolTip01.SetToolTip(SessionLabel, StringTable.GetString(-1927871897))
                    languageLabel = UCase(StringTable.GetString(-1928054308))
                Case 3
                    ToolTip01.SetToolTip(SessionLabel, StringTable.GetString(-1927871950))
                    languageLabel = UCase(StringTable.GetString(-1928054283))
                Case 4
                    ToolTip01.SetToolTip(SessionLabel, StringTable.GetString(-1927871602))
                    languageLabel = UCase(StringTable.GetString(-1928054387))
                    languageLabel = UCase(StringTable.GetString(-1928054365))
                Case Else
                    ToolTip01.SetToolTip(SessionLabel, StringTable.GetString(-1927871855))
                    languageLabel = UCase(StringTable.GetString(-1928054332))
            End Select

            ' From here on every caption and tooltip is looked up by number in the Messages table.
            ' Changing a number changes the text shown and nothing else.
            ContextMenuStrip3.Items(0).Text = DataTools.Messages(1735)
            ContextMenuStrip3.Items(1).Text = DataTools.Messages(1734)
            StepLabel1.Text = DataTools.Messages(1008)
            StepLabel2.Text = DataTools.Messages(1010)
            ' Button02's tooltip is set here and its caption further down. The two come from
            ' different message numbers.
            ToolTip01.SetToolTip(Button02, DataTools.Messages(1011))
            ToolTip01.SetToolTip(Button11, DataTools.Messages(1112))
            ' The group caption is cut to at most 16 characters.
            GroupBox01.Text = Strings.Left(DataTools.Messages(15), 16)
            PathLabel.Text = languageLabel
            ToolTip01.SetToolTip(ComboBox06, DataTools.Messages(1404))
            ToolTip01.SetToolTip(ComboBox05, DataTools.Messages(1404))
            ToolTip01.SetToolTip(Button12, DataTools.Messages(185))
            InfoLabel1.Text = DataTools.Messages(210)
            InfoLabel2.Text = DataTools.Messages(211)
            ToolTip01.SetToolTip(Button03, DataTools.Messages(212))
            ToolTip01.SetToolTip(ClusterComboBox, DataTools.Messages(1404))
            StepLabel3.Text = DataTools.Messages(260)
            Button02.Text = DataTools.Messages(263)
            Button09.Text = UCase(DataTools.Messages(1479))
            StepLabel5.Text = DataTools.Messages(275)
            GroupBox02.Text = DataTools.Messages(31)
            ToolTip01.SetToolTip(Button01, DataTools.Messages(456))
            Button06.Text = DataTools.Messages(485)
            Button03.Text = DataTools.Messages(635)
            StepLabel4.Text = DataTools.Messages(673)
            Button08.Text = DataTools.Messages(807)
            CaptionLabel.Text = StringTable.GetString(-1928050968)
            DocumentsLabel.Text = DataTools.Messages(671)
            ' This caption is replaced a few lines further on by a string-table value, so message
            ' 350 does not stay on Button05.
            Button05.Text = DataTools.Messages(350)
            Button07.Text = StringTable.GetString(-1927977504)
            ToolTip01.SetToolTip(Button07, DataTools.Messages(240))
            ' Button13's tooltip is set several times in this method, and each later assignment
            ' replaces the earlier one. The value that stays is the one set in the UseLegacyConfig
            ' block below.
            ToolTip01.SetToolTip(Button23, DataTools.Messages(891))
            ToolTip01.SetToolTip(Button13, DataTools.Messages(891))
            ToolTip01.SetToolTip(ComboBox02, DataTools.Messages(924))
            Button04.Text = DataTools.Messages(1367)
            ToolTip01.SetToolTip(Button04, DataTools.Messages(1368))
            DependentVarLabel.Text = DataTools.Messages(323)
            Button10.Text = UCase(DataTools.Messages(1524))
            ToolTip01.SetToolTip(Button13, DataTools.Messages(891))
            ToolTip01.SetToolTip(Button11, DataTools.Messages(1112))

            Dim vocabularyTip As String = String.Empty
            ' There is no Case Else here. For a language index outside 1 to 4, vocabularyTip stays
            ' empty, and Button05 gets an empty tooltip.
            Select Case DataTools.LanguageIndex
                Case 1
                    ToolTip01.SetToolTip(Button13, StringTable.GetString(-1927872359))
                    vocabularyTip = StringTable.GetString(-1927871721)
                Case 2
                    ToolTip01.SetToolTip(Button13, StringTable.GetString(-1927872420))
                    vocabularyTip = StringTable.GetString(-1927871702)
                Case 3
                    ToolTip01.SetToolTip(Button13, StringTable.GetString(-1927872489))
                    vocabularyTip = StringTable.GetString(-1927872299)
                Case 4
                    ToolTip01.SetToolTip(Button13, StringTable.GetString(-1927872047))
                    vocabularyTip = StringTable.GetString(-1927872279)
            End Select
            Button05.Text = StringTable.GetString(-1927867645)
            ToolTip01.SetToolTip(Button05, vocabularyTip)

            ' The two configurations differ in the title message, the Button01 caption and which
            ' of Button14 or Button15 is shown. Both buttons start disabled and are enabled only
            ' at the end of a completed analysis.
            If Not DataTools.UseLegacyConfig Then
                ' The title is message 1080, a separator, the upper-cased license key and a
                ' closing string. On the non-legacy path it is rebuilt further down with corpus
                ' details.
                Me.Text = DataTools.Messages(1080) & StringTable.GetString(-1928054341) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927838482)
                Button01.Text = DataTools.Messages(315)
                Button14.Visible = True
                Button15.Visible = False
                Button14.Enabled = False
                Button15.Enabled = False
                ToolTip01.SetToolTip(Button20, DataTools.Messages(1594))
                ToolTip01.SetToolTip(Button22, DataTools.Messages(1595))
                ToolTip01.SetToolTip(Button21, DataTools.Messages(1596))
                ToolTip01.SetToolTip(Button19, DataTools.Messages(1597))
                ToolTip01.SetToolTip(Button13, DataTools.Messages(1598))
                ' The same message 48 is used for both Button14's caption and the GroupBox03
                ' title, upper-cased in both places.
                Button14.Text = UCase(DataTools.Messages(48))
                GroupBox03.Text = UCase(DataTools.Messages(48))
                RadioButton02.Text = DataTools.Messages(1599)
                RadioButton01.Text = DataTools.Messages(1600)
                ToolTip01.SetToolTip(Button17, DataTools.Messages(891))
                Button16.Text = UCase(DataTools.Messages(1601))
                ' On the non-legacy path these two language codes are cleared before any corpus
                ' work.
                DataTools.LanguageCodes(11) = String.Empty
                DataTools.LanguageCodes(13) = String.Empty
            Else
                ' On the legacy path the title uses message 1081 in place of 1080, with the same
                ' separator and key.
                Me.Text = DataTools.Messages(1081) & StringTable.GetString(-1928054341) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927838482)
                Button01.Text = DataTools.Messages(1360)
                Button14.Visible = False
                Button15.Visible = True
                Button14.Enabled = False
                Button15.Enabled = False
                Button15.Text = UCase(DataTools.Messages(1602))
                ToolTip01.SetToolTip(Button13, DataTools.Messages(1598))
            End If

            ' The result path is shown upper-cased in TextBox01.
            TextBox01.Text = UCase(DataTools.ResultPath)
            ' Each of these lists gets two fixed entries, and its text is set to the first one, so
            ' the first entry is the starting choice.
            ComboBox06.Items.Clear()
            ComboBox06.Items.Add(StringTable.GetString(-1927850076))
            ComboBox06.Items.Add(StringTable.GetString(-1927850951))
            ComboBox06.Text = StringTable.GetString(-1927850076)

            ComboBox05.Items.Clear()
            ComboBox05.Items.Add(DataTools.Messages(1495))
            ComboBox05.Items.Add(DataTools.Messages(1496))
            ComboBox05.Text = DataTools.Messages(1495)

            ' The busy flag is cleared before the lists are filled and before any long query runs.
            DataTools.IsBusy = False

            ComboBox04.Items.Clear()
            ComboBox04.Items.Add(DataTools.Messages(1013))
            ComboBox04.Items.Add(UCase(DataTools.Messages(1477)))
            ComboBox04.Text = DataTools.Messages(1013)

            ' _hasResults is reset at the start of each load, before any results exist.
            _hasResults = False

            ' Paths has bounds 0 to 4. Only slots 1 to 4 are filled, and slot 0 stays Nothing.
            ReDim Paths(4)
            ' The four path names depend on the configuration. Paths(1) is checked for existence
            ' on the non-legacy path to choose between building and reusing data, and the Paths(3)
            ' table is dropped before RunAnalysis.
            If DataTools.UseLegacyConfig Then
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

            ' Each panel and label is made visible and repainted at once with Refresh. The layout
            ' is therefore drawn before the long database work below runs on this thread.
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

            ' LanguageCodes(7) is cleared on every load that reaches this point, in both
            ' configurations.
            DataTools.LanguageCodes(7) = String.Empty
            ' Progress 3 stops after the panels are shown and before any results are loaded.
            If DataTools.Progress = 3 Then
                ' Leaving here also skips the closing OnFormLoad2 call. The same is true of every
                ' other Exit Sub in this method.
                Exit Sub
            End If

            If Not DataTools.UseLegacyConfig Then
                Dim corpusName As String
                ' In this case the title also carries LanguageCodes(3).
                If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                    ' corpusName is the upper-cased license key in both branches. The branches
                    ' differ only in what is appended after it.
                    corpusName = UCase(DataTools.LicenseKey)
                    Me.Text = DataTools.Messages(1080) & StringTable.GetString(-1927850547) & UCase(DataTools.Messages(324)) & StringTable.GetString(-1927850543) & UCase(corpusName) & StringTable.GetString(-1927850533)
                Else
                    corpusName = UCase(DataTools.LicenseKey)
                    Me.Text = DataTools.Messages(1080) & StringTable.GetString(-1927850547) & UCase(DataTools.Messages(324)) & StringTable.GetString(-1927850543) & UCase(corpusName) & StringTable.GetString(-1927850516) & UCase(DataTools.Messages(979)) & StringTable.GetString(-1927850543) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927850533)
                End If

                ' hasSubCorpus records whether a certain table exists. Its command runs only in
                ' that case, after the button states have been updated.
                Dim hasSubCorpus As Integer = 0
                If DataTools.TableExists(StringTable.GetString(-1927872107)) Then
                    hasSubCorpus = 1
                End If
                ' UpdateButtonState is called whether or not the table exists, and before its
                ' command runs.
                UpdateButtonState()
                If hasSubCorpus = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928054494)
                    DataTools.RunCommand(DataTools.CurrentCommand)
                End If
            End If

            ' Display flag 6 skips the whole load once, and is reset so the next load runs
            ' normally.
            If DataTools.DisplayFlags(1) = 6 Then
                DataTools.DisplayFlags(1) = 0
            Else
                ' These three tables are dropped before ShowResults is called, so ShowResults runs
                ' with them absent.
                DataTools.DropTable(StringTable.GetString(-1927850512))
                DataTools.DropTable(StringTable.GetString(-1927850622))
                DataTools.DropTable(StringTable.GetString(-1927850594))
                ShowResults()

                ' Empty grid for the first rows
                Dim gridTable As New DataTable
                ' The placeholder grid uses the same two column names as the previews built later,
                ' so the grid's column layout stays the same while its content is replaced.
                gridTable.Columns.Add(StringTable.GetString(-1928053015))
                gridTable.Columns.Add(StringTable.GetString(-1928052998))
                Try
                    ' The loop writes 51 placeholder rows, indices 0 to 50, all set to zero.
                    For _currentIndex = 0 To 50
                        Dim newRow As DataRow = gridTable.NewRow()
                        newRow(StringTable.GetString(-1928053015)) = 0
                        newRow(StringTable.GetString(-1928052998)) = 0
                        gridTable.Rows.Add(newRow)
                    Next
                Catch ex As Exception
                    ' A failure while building rows is only shown. The grid is still bound to
                    ' whatever rows were added before it.
                    MessageBox.Show(ex.Message)
                End Try
                ' The grid is unbound before Rows.Clear, because DataGridView refuses to clear
                ' rows while a data source is bound.
                DataGridView01.DataSource = Nothing
                DataGridView01.Rows.Clear()
                DataGridView01.DataSource = gridTable
                ' Only column 0's header text is replaced by a fixed caption. Column 1 keeps its
                ' column name as its header.
                DataGridView01.Columns(0).HeaderCell.Value = StringTable.GetString(-1927863618)
                ' A frozen first column stays in view while the grid scrolls horizontally.
                DataGridView01.Columns(0).Frozen = True
                DataGridView01.Visible = True
                DataGridView01.Refresh()

                ' CountKey is set once here and is not read again in this method.
                DataTools.CountKey = StringTable.GetString(-1927936077)

                ' The word count source depends on the configuration. Non-legacy reads it with one
                ' scalar query. Legacy reads two corpus numbers, keeps the second as wordCount and
                ' reads the same command again as a table for the context rows.
                If Not DataTools.UseLegacyConfig Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927941384)
                    DataTools.ScalarResult = 0
                    ' ScalarResult is zeroed before each query, so a call that leaves it unchanged
                    ' makes the count read as 0.
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    wordCount = CInt(DataTools.ScalarResult)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928047794)
                    DataTools.ScalarResult = 0
                    DataTools.ReadCorpusNumber(DataTools.CurrentCommand, DataTools.ScalarResult)
                    unitCount = CInt(DataTools.ScalarResult)
                    DataTools.CurrentCommand = StringTable.GetString(-1928053090)
                    DataTools.ScalarResult = 0
                    DataTools.ReadCorpusNumber(DataTools.CurrentCommand, DataTools.ScalarResult)
                    wordCount = CInt(DataTools.ScalarResult)
                    ' ReDim gives ResultRows slots 0 to wordCount, and the loop below fills slots
                    ' 1 to wordCount.
                    ReDim DataTools.ResultRows(wordCount)
                    ' The table is read with the same command whose scalar gave wordCount. If it
                    ' returns fewer than wordCount rows, the fill loop throws outside any Try.
                    Dim contextTable As DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
                    For _currentIndex = 1 To wordCount
                        ' The context table must hold at least wordCount rows. Row i-1 goes into
                        ' slot i, so ResultRows is 1-based.
                        DataTools.ResultRows(_currentIndex) = CStr(contextTable.Rows(_currentIndex - 1)(0))
                    Next
                End If

                ' The progress window's title and second line depend on the configuration. The
                ' first line is message 404 in both.
                If Not DataTools.UseLegacyConfig Then
                    ProgressForm.Text = DataTools.Messages(1053)
                    ProgressForm.TextLine1.Text = DataTools.Messages(404)
                    ProgressForm.TextLine2.Text = DataTools.Messages(314)
                Else
                    ProgressForm.Text = DataTools.Messages(1059)
                    ProgressForm.TextLine1.Text = DataTools.Messages(404)
                    ProgressForm.TextLine2.Text = DataTools.Messages(375)
                End If
                ' Only the two text lines and the busy bar are shown, and the choice and OK
                ' controls are hidden. The window therefore only reports progress and takes no
                ' input.
                ProgressForm.TextLine1.Visible = True
                ProgressForm.TextLine2.Visible = True
                ProgressForm.TextLine3.Visible = False
                ProgressForm.Choice1.Visible = False
                ProgressForm.Choice2.Visible = False
                ProgressForm.Choice3.Visible = False
                ProgressForm.OkChoice.Visible = False
                ProgressForm.BusyBar.Visible = True
                ' Show is not modal, so this method carries on with the progress window open.
                ' Refresh paints it before the next query blocks the thread.
                ProgressForm.Show()
                ProgressForm.Refresh()

                If Not DataTools.UseLegacyConfig Then
                    Dim hasAssociations As Short = 0
                    ' When the Paths(1) table already exists, the units and labels are read from
                    ' stored tables in the Else branch, and none are built here.
                    If DataTools.TableExists(Paths(1)) Then
                        hasAssociations = 1
                    End If
                    ' itemCount is set to 0 before either branch, so a branch that reads no labels
                    ' leaves wordCount as it was configured.
                    itemCount = 0
                    ' On the non-legacy path sizeCode equals option 16 when that option is between
                    ' 1 and 5, and stays 0 otherwise.
                    Select Case DataTools.OptionValues(16)
                        Case 1
                            sizeCode = 1
                        Case 2
                            sizeCode = 2
                        Case 3
                            sizeCode = 3
                        Case 4
                            sizeCode = 4
                        Case 5
                            sizeCode = 5
                    End Select

                    If hasAssociations = 0 Then
                        ' The command text is built by string concatenation, with sizeCode written
                        ' as plain digits. Option 16 set to 3 gives sizeCode 3, and the digit 3 is
                        ' written between the prefix and suffix. Phase and the first language code
                        ' together choose one of four prefixes.
                        DataTools.CurrentCommand = StringTable.GetString(-1928053139)
                        DataTools.RunCommand(DataTools.CurrentCommand)
                        DataTools.DropTable(StringTable.GetString(-1927849265))
                        If DataTools.Phase = 1 Then
                            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                                DataTools.CurrentCommand = StringTable.GetString(-1928053210) & sizeCode & StringTable.GetString(-1927816488)
                            Else
                                DataTools.CurrentCommand = StringTable.GetString(-1928052945) & sizeCode & StringTable.GetString(-1927816488)
                            End If
                        Else
                            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                                DataTools.CurrentCommand = StringTable.GetString(-1928053251) & sizeCode & StringTable.GetString(-1927816488)
                            Else
                                DataTools.CurrentCommand = StringTable.GetString(-1928060282) & sizeCode & StringTable.GetString(-1927816488)
                            End If
                        End If
                        DataTools.RunCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.GetString(-1928060076)
                        DataTools.ScalarResult = 0
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                        ' unitCount comes from a scalar query and is checked against its allowed
                        ' range before any array is sized with it.
                        unitCount = CInt(DataTools.ScalarResult)
                        ' A unit count outside 50 to 300000 ends the load. The progress window is
                        ' closed, ErrorCode is set to 69 and the form closes itself.
                        If unitCount < 50 Or unitCount > 300000 Then
                            ' The cursor is restored and the progress window closed before the
                            ' message box appears, so the message is not hidden behind them.
                            Cursor.Current = Cursors.Default
                            ProgressForm.Close()
                            ' Str puts a leading space before the unit count in this message.
                            MsgBox(DataTools.Messages(541) & StringTable.GetString(-1927850543) & Str(unitCount) & StringTable.GetString(-1928060033) & DataTools.Messages(750), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                            DataTools.ErrorCode = 69
                            Me.Close()
                            Exit Sub
                        End If

                        ' After this command, ResultRows is resized to slots 0 to unitCount. Its
                        ' earlier contents are discarded.
                        DataTools.CurrentCommand = StringTable.GetString(-1928060159)
                        DataTools.RunCommand(DataTools.CurrentCommand)
                        ReDim DataTools.ResultRows(unitCount)
                        DataTools.CurrentCommand = StringTable.GetString(-1928060722)
                        ' unitTable must hold at least unitCount rows. The fill loop below reads
                        ' rows 0 to unitCount-1 and is not inside a Try.
                        Dim unitTable As DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
                        Dim firstUnits As New DataTable
                        firstUnits.Columns.Add(StringTable.GetString(-1928053015))
                        Try
                            ' The preview shows at most 51 unit rows, fewer when the unit table
                            ' is shorter.
                            For _currentIndex = 0 To Math.Min(50, unitTable.Rows.Count - 1)
                                Dim unitRow As DataRow = firstUnits.NewRow()
                                ' Only column 0 of each unit row is copied into the one-column
                                ' preview.
                                unitRow(StringTable.GetString(-1928053015)) = unitTable.Rows(_currentIndex)(0)
                                firstUnits.Rows.Add(unitRow)
                            Next
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                        ' The grid is unbound and cleared before each rebind, in the same order as
                        ' for the placeholder grid.
                        DataGridView01.DataSource = Nothing
                        DataGridView01.Rows.Clear()
                        DataGridView01.DataSource = firstUnits
                        DataGridView01.Columns(0).HeaderCell.Value = StringTable.GetString(-1927863618)
                        DataGridView01.Visible = True
                        DataGridView01.Refresh()
                        ' Here the first column is frozen after the refresh, while the placeholder
                        ' grid freezes it before.
                        DataGridView01.Columns(0).Frozen = True

                        For rowIndex As Integer = 1 To unitCount
                            ' ResultRows is 1-based here as well, with slot 0 left unused.
                            DataTools.ResultRows(rowIndex) = CStr(unitTable.Rows(rowIndex - 1)(0))
                        Next
                        ' RowCount is kept equal to the number of unit rows just stored.
                        DataTools.RowCount = unitCount

                        ' sameCount is True when the two scalar reads, ScalarResult and
                        ' storedCount, come back equal. Together with Phase, it chooses one of
                        ' four label queries.
                        Dim sameCount As Boolean = False
                        DataTools.CurrentCommand = StringTable.GetString(-1928060779)
                        DataTools.ScalarResult = 0
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                        DataTools.CurrentCommand = StringTable.GetString(-1928060779)
                        Dim storedCount As Integer = 0
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, storedCount)
                        If DataTools.ScalarResult = storedCount Then
                            sameCount = True
                        End If
                        If Not sameCount Then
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

                        ' The label table is saved to a file before the following command runs,
                        ' and the labels are then read from the same in-memory table.
                        Dim labelTable As DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
                        Dim labelFile As String = StringTable.GetString(-1927850723)
                        DataTools.WriteTableFile(labelTable, labelFile)
                        DataTools.CurrentCommand = StringTable.GetString(-1928059098)
                        DataTools.RunCommand(DataTools.CurrentCommand)
                        ' itemCount is the number of label rows. Labels gets slots 0 to itemCount,
                        ' and slot 0 is left unused.
                        itemCount = labelTable.Rows.Count
                        ReDim DataTools.Labels(itemCount)
                        Try
                            For _currentIndex = 0 To labelTable.Rows.Count - 1
                                ' Labels is 1-based, so label i comes from table row i-1.
                                DataTools.Labels(_currentIndex + 1) = CStr(labelTable.Rows(_currentIndex)(0))
                            Next
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    Else
                        ' fileFlag marks whether saved results exist for the reuse branch.
                        fileFlag = 0
                        If DataTools.TableExists(StringTable.GetString(-1927926454)) Then
                            fileFlag = 1
                        End If
                        ' When this file exists, saved results are shown and the method returns
                        ' before any weighting or clustering.
                        If fileFlag = 1 Then
                            ProgressForm.Close()
                            LoadOptions()
                            RefreshDisplay()
                            HiddenCategoriesItem.Visible = False
                            ClassificationComboBox.Text = DataTools.Messages(266)
                            ' The ComboBox05 handler is called directly, with a new EventArgs, so
                            ' the current selection is applied without any user action.
                            ComboBox05_SelectedIndexChanged(ComboBox05, New System.EventArgs)
                            ' Events are switched off only while the two windows change state. In
                            ' this branch the method then returns without running OnFormLoad2.
                            DataTools.EventsEnabled = False
                            MainForm.WindowState = FormWindowState.Minimized
                            MainForm.ShowInTaskbar = False
                            Me.WindowState = FormWindowState.Maximized
                            Me.ShowInTaskbar = True
                            Me.Visible = True
                            DataTools.EventsEnabled = True
                            Exit Sub
                        End If

                        ' On the reuse path the units come from a stored table. Each value is
                        ' trimmed before it goes into ResultRows slots 1 to unitCount.
                        DataTools.CurrentCommand = StringTable.GetString(-1928059677)
                        Dim rowsTable As DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
                        unitCount = rowsTable.Rows.Count
                        ReDim DataTools.ResultRows(unitCount)
                        For rowIndex As Integer = 1 To unitCount
                            DataTools.ResultRows(rowIndex) = Trim(CStr(rowsTable.Rows(rowIndex - 1)(0)))
                        Next

                        ' The labels are read from another stored table, trimmed, and placed in
                        ' slots 1 to itemCount.
                        DataTools.CurrentCommand = StringTable.GetString(-1928059810)
                        Dim namesTable As DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
                        itemCount = namesTable.Rows.Count
                        ReDim DataTools.Labels(itemCount)
                        For labelIndex As Integer = 1 To itemCount
                            DataTools.Labels(labelIndex) = Trim(CStr(namesTable.Rows(labelIndex - 1)(0)))
                        Next
                    End If

                    ' A non-zero label count replaces the configured word count.
                    If itemCount <> 0 Then
                        wordCount = itemCount
                    End If
                    ' When itemCount is non-zero, wordCount already equals it, so this check
                    ' changes nothing. It has an effect only when itemCount is 0 and the
                    ' configured count is above 250. Then wordCount becomes 0 and the per-word
                    ' arrays keep just slot 0.
                    If wordCount > 250 Then
                        wordCount = itemCount
                    End If

                    DataTools.CurrentCommand = StringTable.GetString(-1928064384)
                    ' _resultTable holds one row per occurrence. Column 0 is a word index, column
                    ' 1 a 1-based unit index, and column 2 receives the weight later.
                    _resultTable = DataTools.ReadTable(DataTools.CurrentCommand)
                    ' resultCount sizes the weight arrays later on, so it must match the rows of
                    ' _resultTable.
                    resultCount = _resultTable.Rows.Count
                    Dim previewTable As New DataTable
                    previewTable.Columns.Add(StringTable.GetString(-1928053015))
                    previewTable.Columns.Add(StringTable.GetString(-1928052998))
                    Try
                        ' The preview shows column 1 first and column 0 second, and stops at 51
                        ' rows, fewer when the table is shorter.
                        For _currentIndex = 0 To Math.Min(50, _resultTable.Rows.Count - 1)
                            Dim previewRow As DataRow = previewTable.NewRow()
                            ' Column 1, the unit index, goes into the first preview column, and
                            ' column 0, the word index, into the second.
                            previewRow(StringTable.GetString(-1928053015)) = _resultTable.Rows(_currentIndex)(1)
                            previewRow(StringTable.GetString(-1928052998)) = _resultTable.Rows(_currentIndex)(0)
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
                    ' Format code 99 only fills the selection lists and returns without
                    ' clustering.
                    If DataTools.FormatCode = 99 Then
                        ' On the format-99 path no weights or clusters are computed. Only the
                        ' lists are prepared before the method returns.
                        ComboBox01.Visible = True
                        ' Removing item 0 Count times leaves the list empty.
                        For _currentIndex = 1 To ComboBox01.Items.Count
                            ComboBox01.Items.RemoveAt(0)
                        Next
                        ' fileFlag marks whether the sub-corpus table exists. Only then are its
                        ' values offered in ComboBox01.
                        fileFlag = 0
                        If DataTools.TableExists(StringTable.GetString(-1927872107)) Then
                            fileFlag = 1
                        End If
                        ' UpdateButtonState is called after the table check and before the list is
                        ' filled.
                        UpdateButtonState()
                        If fileFlag = 1 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927977658)
                            Dim subCorpusTable As DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
                            ' rowTotal is the number of rows in the sub-corpus table. Each row's
                            ' first value is offered except the reserved one.
                            rowTotal = subCorpusTable.Rows.Count
                            For _currentIndex = 0 To rowTotal - 1
                                If subCorpusTable.Rows(_currentIndex)(0) <> StringTable.GetString(-1927843272) Then
                                    ComboBox01.Items.Add(subCorpusTable.Rows(_currentIndex)(0))
                                End If
                            Next
                            ' Mid starting at 4 drops the first three characters of message 720.
                            ComboBox01.Items.Add(Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))))
                            ' selectedItem is never assigned, so CStr gives an empty string and
                            ' the combo text is cleared.
                            ComboBox01.Text = CStr(selectedItem)
                        Else
                            ' Without the table the list holds only the shortened message 720, and
                            ' that item is also selected.
                            ComboBox01.Items.Clear()
                            ComboBox01.Items.Add(Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))))
                            ComboBox01.Text = Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720)))
                        End If

                        ' The same table check is repeated to decide whether message 1223 joins
                        ' the classification list.
                        fileFlag = 0
                        If DataTools.TableExists(StringTable.GetString(-1927872107)) Then
                            fileFlag = 1
                        End If
                        UpdateButtonState()
                        ' The classification list is built in a fixed order: 266 first, then 1223
                        ' only when the table exists, then 672 and 1248. Message 1360 is added
                        ' last, only when the corpus number allows it.
                        ClassificationComboBox.Items.Clear()
                        ClassificationComboBox.Items.Add(DataTools.Messages(266))
                        If fileFlag = 1 Then
                            ClassificationComboBox.Items.Add(DataTools.Messages(1223))
                        End If
                        ClassificationComboBox.Items.Add(DataTools.Messages(672))
                        ClassificationComboBox.Items.Add(DataTools.Messages(1248))
                        DataTools.CurrentCommand = StringTable.GetString(-1928049054)
                        DataTools.SecondaryResult = 0
                        ' SecondaryResult is zeroed and then filled from the corpus for the 3000
                        ' limit check below.
                        DataTools.ReadCorpusNumber(DataTools.CurrentCommand, DataTools.SecondaryResult)
                        ' This option is offered only when the corpus number is 3000 or less.
                        If DataTools.SecondaryResult <= 3000 Then
                            ClassificationComboBox.Items.Add(DataTools.Messages(1360))
                        End If
                        ClassificationComboBox.Text = DataTools.Messages(266)
                        ' Button04 and Button10 stay disabled on this path, and the busy flag is
                        ' cleared before the method returns.
                        Button04.Enabled = False
                        DataTools.IsBusy = False
                        Button10.Enabled = False
                        ProgressForm.Close()
                        ' The method returns right after this refresh, so OnFormLoad2 is not
                        ' called on the format-99 path.
                        RefreshDisplay()
                        Exit Sub
                    End If

                    ' This table is dropped before the size code is derived, and again after the
                    ' copy table has been saved.
                    DataTools.DropTable(StringTable.GetString(-1927850710))
                    ' On the legacy path sizes 1 to 5 are doubled to 2 to 10. Any other value
                    ' leaves sizeCode at 0.
                    Select Case DataTools.OptionValues(16)
                        Case 1
                            sizeCode = 2
                        Case 2
                            sizeCode = 4
                        Case 3
                            sizeCode = 6
                        Case 4
                            sizeCode = 8
                        Case 5
                            sizeCode = 10
                    End Select
                    ' The doubled code is written back, so later readers of OptionValues(16) see 2
                    ' to 10, or 0.
                    DataTools.OptionValues(16) = sizeCode
                    ' The drop and the first command prepare the table. The second command embeds
                    ' the doubled size code, so option 3 writes 6 into the command text.
                    DataTools.DropTable(StringTable.GetString(-1928058228))
                    DataTools.CurrentCommand = StringTable.GetString(-1928058221)
                    DataTools.RunCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1928058044) & sizeCode & StringTable.GetString(-1928058636)
                    DataTools.RunCommand(DataTools.CurrentCommand)

                    ' Checks the number of charts
                    DataTools.CurrentCommand = StringTable.GetString(-1928058742)
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    ' The chart count must lie between 20 and 30000, otherwise the load stops with
                    ' the same ErrorCode 69 as the unit-count check.
                    If DataTools.ScalarResult < 20 Or DataTools.ScalarResult > 30000 Then
                        ProgressForm.Close()
                        ' Str(30000L) shows the upper limit in the message with a leading space,
                        ' next to the count that was found.
                        MsgBox(DataTools.Messages(1387) & StringTable.GetString(-1927850543) & Str(DataTools.ScalarResult) & StringTable.GetString(-1928058812) & Str(30000L) & StringTable.GetString(-1928058787) & DataTools.Messages(750), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                        DataTools.ErrorCode = 69
                        Me.Close()
                        Exit Sub
                    End If

                    ' The copy table is dropped before the three preparation commands run, and
                    ' dropped again after its file has been written.
                    DataTools.DropTable(StringTable.GetString(-1927811046))
                    DataTools.CurrentCommand = StringTable.GetString(-1928058778)
                    DataTools.RunCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1928058847)
                    DataTools.RunCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1928058415)
                    DataTools.RunCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.GetString(-1928058373)
                    Dim historyTable As DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1928058545)
                    ' copyTable is read as a DataTable, given a sequence column and saved to a
                    ' file. The data store itself gets no new column from this.
                    Dim copyTable As DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
                    ' A 1-based sequence column is added to every row before the table is saved.
                    copyTable.Columns.Add(StringTable.GetString(-1927866458))
                    For _currentIndex = 0 To copyTable.Rows.Count - 1
                        ' Row 0 gets 1, row 1 gets 2, and so on, so the numbering follows the
                        ' order in which the query returned the rows.
                        copyTable.Rows(_currentIndex)(StringTable.GetString(-1927866458)) = _currentIndex + 1
                    Next
                    ' The file is written under the same string key as the table dropped before
                    ' and after this write.
                    Dim copyFile As String = StringTable.GetString(-1927811046)
                    DataTools.WriteTableFile(copyTable, copyFile)

                    DataTools.DropTable(StringTable.GetString(-1927850710))
                    ' This command runs after the second drop of the first table and before the
                    ' copy table is dropped.
                    DataTools.CurrentCommand = StringTable.GetString(-1928058599)
                    DataTools.RunCommand(DataTools.CurrentCommand)
                    DataTools.DropTable(StringTable.GetString(-1927811046))
                End If

                ' Optional export of the lists
                If DataTools.OptionValues(7) = 5 Then
                    ' When option 7 is 5, the progress window is closed before any save dialog is
                    ' shown.
                    ProgressForm.Close()
                    Dim exportDialog As New SaveFileDialog
                    ' Both export dialogs use the same filter, title and initial directory, and
                    ' differ only in the suggested file name.
                    exportDialog.FileName = StringTable.GetString(-1927915497)
                    exportDialog.Filter = StringTable.GetString(-1927827005)
                    exportDialog.Title = StringTable.GetString(-1927826984)
                    exportDialog.InitialDirectory = DataTools.InitialDirectory

                    If Not DataTools.UseLegacyConfig Then
                        ' The export runs only when the user confirms with a non-empty file name.
                        ' On the non-legacy path it writes the first resultCount rows of
                        ' _resultTable, columns 0 and 1.
                        If exportDialog.ShowDialog() = DialogResult.OK AndAlso exportDialog.FileName <> String.Empty Then
                            Try
                                Dim outputName As String = exportDialog.FileName
                                ' The output name is registered before the file is opened for
                                ' writing.
                                DataTools.RegisterOutputFile(outputName)
                                ' The writer opens in append mode, so exporting to an existing
                                ' file adds lines after its current content.
                                Using writer As New System.IO.StreamWriter(exportDialog.FileName, True)
                                    writer.WriteLine(StringTable.GetString(-1928064095))
                                    For _currentIndex = 0 To resultCount - 1
                                        Dim line As String = Nothing
                                        ' Str puts a leading space before non-negative numbers, so
                                        ' each number in the line starts with a space.
                                        line = Str(_resultTable.Rows(_currentIndex)(0)) & StringTable.GetString(-1927825843) & Str(_resultTable.Rows(_currentIndex)(1)) & StringTable.GetString(-1928057187)
                                        writer.WriteLine(line)
                                    Next
                                    writer.Close()
                                End Using
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        End If
                    Else
                        ' On the legacy path the table to export is read before the dialog opens,
                        ' so the query runs even when the user cancels.
                        DataTools.CurrentCommand = StringTable.GetString(-1928057178)
                        Dim reducedTable As DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
                        If exportDialog.ShowDialog() = DialogResult.OK AndAlso exportDialog.FileName <> String.Empty Then
                            Try
                                Dim outputName As String = exportDialog.FileName
                                DataTools.RegisterOutputFile(outputName)
                                Using writer As New System.IO.StreamWriter(exportDialog.FileName, True)
                                    writer.WriteLine(StringTable.GetString(-1928057103))
                                    For _currentIndex = 0 To reducedTable.Rows.Count - 1
                                        Dim line As String = Nothing
                                        ' Each legacy export line holds three numbers, each
                                        ' formatted with Str and joined by the same separator
                                        ' string.
                                        line = Str(reducedTable.Rows(_currentIndex)(0)) & StringTable.GetString(-1927825843) & Str(reducedTable.Rows(_currentIndex)(1)) & StringTable.GetString(-1927825843) & Str(reducedTable.Rows(_currentIndex)(2))
                                        writer.WriteLine(line)
                                    Next
                                    writer.Close()
                                End Using
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        End If
                    End If

                    ' The second dialog is shown when option 7 is 5, whatever the outcome of the
                    ' first one.
                    Dim frequencyDialog As New SaveFileDialog
                    frequencyDialog.FileName = StringTable.GetString(-1928057319)
                    frequencyDialog.Filter = StringTable.GetString(-1927827005)
                    frequencyDialog.Title = StringTable.GetString(-1927826984)
                    frequencyDialog.InitialDirectory = DataTools.InitialDirectory
                    If frequencyDialog.ShowDialog() = DialogResult.OK AndAlso frequencyDialog.FileName <> String.Empty Then
                        If Not DataTools.UseLegacyConfig Then
                            ' The frequency query is chosen by configuration, and it runs only
                            ' after the user has confirmed a file name.
                            DataTools.CurrentCommand = StringTable.GetString(-1928057296)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1928056928)
                        End If
                        Dim frequencyTable As DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
                        Try
                            Dim outputName As String = frequencyDialog.FileName
                            DataTools.RegisterOutputFile(outputName)
                            Using writer As New System.IO.StreamWriter(frequencyDialog.FileName, True)
                                writer.WriteLine(StringTable.GetString(-1928057053))
                                For _currentIndex = 0 To frequencyTable.Rows.Count - 1
                                    Dim line As String = Nothing
                                    ' Only column 0 is passed through Str. Column 1 is appended as
                                    ' stored, without a leading space.
                                    line = Str(frequencyTable.Rows(_currentIndex)(0)) + StringTable.GetString(-1927825843) + frequencyTable.Rows(_currentIndex)(1)
                                    writer.WriteLine(line)
                                Next
                                writer.Close()
                            End Using
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                End If

                ' On the legacy path _resultTable is read only here, so the weighting below works
                ' on this table and not on the earlier one.
                If DataTools.UseLegacyConfig Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928064179)
                    _resultTable = DataTools.ReadTable(DataTools.CurrentCommand)
                    Dim unitsTable As New DataTable
                    ' This preview's first column uses a different name from the other previews,
                    ' and column 1 of the result goes into it.
                    unitsTable.Columns.Add(StringTable.GetString(-1928057846))
                    unitsTable.Columns.Add(StringTable.GetString(-1928052998))
                    Try
                        ' Same 51-row limit as the other previews, fewer when the table is
                        ' shorter.
                        For _currentIndex = 0 To Math.Min(50, _resultTable.Rows.Count - 1)
                            Dim unitsRow As DataRow = unitsTable.NewRow()
                            unitsRow(StringTable.GetString(-1928057846)) = _resultTable.Rows(_currentIndex)(1)
                            unitsRow(StringTable.GetString(-1928052998)) = _resultTable.Rows(_currentIndex)(0)
                            unitsTable.Rows.Add(unitsRow)
                        Next
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    DataGridView01.DataSource = Nothing
                    DataGridView01.Rows.Clear()
                    DataGridView01.DataSource = unitsTable
                    DataGridView01.Columns(0).HeaderCell.Value = StringTable.GetString(-1927863618)
                    DataGridView01.Columns(0).Frozen = True
                    DataGridView01.Visible = True
                    DataGridView01.Refresh()

                    ' On the legacy path this is the only place resultCount is set, because the
                    ' earlier count belongs to the other branch.
                    resultCount = _resultTable.Rows.Count
                    DataTools.DropTable(StringTable.GetString(-1928058228))
                    ' This is the same query as the chart-count check. Its scalar now becomes the
                    ' unit count for weighting.
                    DataTools.CurrentCommand = StringTable.GetString(-1928058742)
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    ' On the legacy path the unit count used for the inverse frequency comes from
                    ' this config value, replacing the corpus value read earlier.
                    unitCount = CInt(DataTools.ScalarResult)
                End If

                ' Weights of the occurrences
                Dim unitIndexes() As Integer
                ' ReDim gives an upper bound, so these arrays hold exactly resultCount entries.
                ' When resultCount is 0 they are empty.
                ReDim unitIndexes(resultCount - 1)
                Dim weights() As Double
                ' weights and unitIndexes run in parallel: entry i of each describes row i of
                ' _resultTable.
                ReDim weights(resultCount - 1)
                Dim offsets() As Integer
                ' The per-word arrays use indices 0 to wordCount, one more than the number of
                ' words.
                ReDim offsets(wordCount)
                Dim wordFrequencies() As Integer
                ' wordFrequencies is filled by counting rows per word index. A word index above
                ' wordCount throws in the loops below, and those loops are not inside a Try.
                ReDim wordFrequencies(wordCount)
                Dim spans() As Integer
                ReDim spans(wordCount)

                If DataTools.UseLegacyConfig Then
                    ' The legacy rows carry a third column with a starting weight, and it is read
                    ' as Double.
                    For _currentIndex = 0 To _resultTable.Rows.Count - 1
                        ' Column 0 holds the word index, which must lie between 0 and wordCount.
                        ' Column 1 holds a 1-based unit index, stored here 0-based.
                        wordFrequencies(CInt(_resultTable.Rows(_currentIndex)(0))) += 1
                        ' The unit index is shifted down by one. A stored unit 1 becomes index 0
                        ' and a stored unit 5 becomes index 4.
                        unitIndexes(_currentIndex) = CInt(_resultTable.Rows(_currentIndex)(1) - 1)
                        ' In the legacy layout each occurrence brings its own starting weight.
                        ' Otherwise every occurrence starts at 1, so only presence is weighted.
                        weights(_currentIndex) = CDbl(_resultTable.Rows(_currentIndex)(2))
                    Next
                Else
                    For _currentIndex = 0 To _resultTable.Rows.Count - 1
                        wordFrequencies(CInt(_resultTable.Rows(_currentIndex)(0))) += 1
                        unitIndexes(_currentIndex) = CInt(_resultTable.Rows(_currentIndex)(1) - 1)
                        weights(_currentIndex) = 1
                    Next
                End If

                ' Cumulative distribution of the frequencies
                ReDim offsets(wordCount)
                ' offsets(i) is the first row of word i+1, so rows must arrive sorted by word
                ' index. With word frequencies 3, 2 and 4 (wordCount 3, resultCount 9), offsets
                ' becomes 0, 3, 5, 9 and the spans become 3, 2, 4.
                offsets(0) = 0
                ' Only slots 1 to wordCount-1 are accumulated. The last slot is pinned to
                ' resultCount below, so the last word's range is whatever rows are left.
                For _currentIndex = 1 To wordCount - 1
                    ' The first slot takes the frequency alone. Because offsets(0) is 0, the
                    ' general formula would give the same value.
                    If _currentIndex = 1 Then
                        offsets(_currentIndex) = wordFrequencies(_currentIndex)
                    Else
                        offsets(_currentIndex) = wordFrequencies(_currentIndex) + offsets(_currentIndex - 1)
                    End If
                Next
                ' This closing offset bounds the last word's range. Without it the final inner
                ' loop would read a zero upper bound.
                offsets(wordCount) = resultCount

                Dim norms() As Single
                ' norms starts at zero for every word slot, and each pass below adds squared
                ' weights to it.
                ReDim norms(wordCount)
                ' classCount equals wordCount. The span loop, the weighting loops and RunKMeans
                ' all see the same number of word slots.
                Dim classCount As Integer = wordCount
                For _currentIndex = 0 To classCount - 1
                    ' The span is the number of rows of word i+1, which is the number of units it
                    ' occurs in. Rows of word 0 fall before offsets(0) and are never weighted.
                    spans(_currentIndex) = offsets(_currentIndex + 1) - offsets(_currentIndex)
                Next

                ' totalUnits is the unit count from whichever branch set unitCount last. Every log
                ' factor divides this by a span.
                Dim totalUnits As Integer = unitCount
                ' If any step throws, the words after it keep their unscaled weights, and the
                ' message is only shown.
                Try
                    For _currentIndex = 0 To classCount - 1
                        ' A word with no rows has an empty range, so its zero span is never used
                        ' as a divisor.
                        For position As Integer = offsets(_currentIndex) To offsets(_currentIndex + 1) - 1
                            ' The division is floating-point and the factor is an inverse
                            ' frequency. With 100 units and a span of 4, each occurrence is
                            ' multiplied by ln(25), about 3.219. A word found in every unit gets
                            ' ln(1) = 0, and all its weights become 0.
                            weights(position) = weights(position) * Math.Log(totalUnits / spans(_currentIndex))
                            ' The squared weights are summed in a Single, so each word's norm
                            ' carries single precision even though the weights are Double.
                            norms(_currentIndex) = norms(_currentIndex) + weights(position) ^ 2
                        Next
                    Next
                    For _currentIndex = 0 To classCount - 1
                        ' The second pass runs over the same offset ranges, so it rescales exactly
                        ' the weights the first pass changed.
                        For position As Integer = offsets(_currentIndex) To offsets(_currentIndex + 1) - 1
                            ' Each word's vector is scaled to unit length. Four weights of 3.219
                            ' have norm sqrt(4 × 3.219²) = 6.438, so each becomes 0.5.
                            weights(position) = weights(position) / Math.Sqrt(norms(_currentIndex))
                            ' A zero sum gives NaN: a tiny value is used instead
                            If Double.IsNaN(weights(position)) Then
                                ' Only NaN is replaced. Infinite or negative results from the log
                                ' factor pass through unchanged.
                                weights(position) = 0.0005
                            End If
                        Next
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                ' This write-back covers every row of the table, including rows outside the word
                ' ranges that kept their starting weight.
                For _currentIndex = 0 To _resultTable.Rows.Count - 1
                    ' Column 2 of the result table must exist, because the normalised weights
                    ' overwrite it before the table is written to file.
                    _resultTable.Rows(_currentIndex)(2) = weights(_currentIndex)
                Next

                ' The target table is dropped and the command runs before the weighted table is
                ' written under the same string key.
                DataTools.DropTable(StringTable.GetString(-1928064875))
                DataTools.CurrentCommand = StringTable.GetString(-1928064859)
                DataTools.RunCommand(DataTools.CurrentCommand)
                Dim resultFile As String = StringTable.GetString(-1928064875)
                DataTools.WriteTableFile(_resultTable, resultFile)
                ' After this point the method does not read the result table again.
                _resultTable.Dispose()

                ' Cluster analysis
                Dim maxClusters As Short
                ' At least 10 cluster slots are allocated, even when fewer clusters are
                ' configured.
                If DataTools.ClusterCount > 10 Then
                    ' ClusterCount is used when it is above 10. For example, 14 gives 14 and 6
                    ' gives 10.
                    maxClusters = DataTools.ClusterCount
                Else
                    maxClusters = 10
                End If

                ' These two commands run after the weights are saved and before RunKMeans is
                ' called.
                DataTools.CurrentCommand = StringTable.GetString(-1928065021)
                DataTools.RunCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928064962)
                DataTools.RunCommand(DataTools.CurrentCommand)

                Dim clusterAssignments() As Integer
                ' The assignment array is indexed up to unitCount. It is filled in place by
                ' RunKMeans.
                ReDim clusterAssignments(unitCount)
                ' AxisCount is set to 3 before clustering, and this method does not change it
                ' afterwards.
                DataTools.AxisCount = 3
                Dim associations(,) As Integer
                ' These matrices have upper bound maxClusters in both dimensions, so each holds
                ' (maxClusters+1)² cells.
                ReDim associations(maxClusters, maxClusters)
                Dim quadraticDistances(,) As Double
                ReDim quadraticDistances(maxClusters, maxClusters)
                Dim reduced(,) As Double
                ReDim reduced(maxClusters, maxClusters)

                Cursor.Current = Cursors.WaitCursor
                StepLabel3.ForeColor = Color.White

                ' The arrays are passed in the layout built above. Word slot i uses entries
                ' offsets(i) to offsets(i+1)-1 of unitIndexes and weights, and clusterAssignments
                ' is indexed by unit.
                ClusterEngine.RunKMeans(maxClusters, clusterAssignments, unitCount, wordCount, resultCount, offsets, unitIndexes, weights, associations, quadraticDistances, reduced)

                ' ErrorCode takes whatever ClusterIndex holds once RunKMeans returns, before
                ' ClusterIndex is overwritten below.
                DataTools.ErrorCode = DataTools.ClusterIndex
                ' ClusterCount is one more than the ClusterIndex read right after clustering. It
                ' is taken before ClusterIndex is replaced below.
                DataTools.ClusterCount = CShort(DataTools.ClusterIndex + 1)

                Cursor.Current = Cursors.WaitCursor
                ' Each step label turns white and is repainted as its stage is reached, so the
                ' user sees progress while the thread stays busy.
                StepLabel4.ForeColor = Color.White
                StepLabel4.Refresh()

                ' On the legacy path the intermediate tables are dropped and a command runs
                ' between the clustering and the analysis steps.
                If DataTools.UseLegacyConfig Then
                    DataTools.DropTable(StringTable.GetString(-1927849265))
                    DataTools.CurrentCommand = StringTable.GetString(-1928057825)
                    DataTools.RunCommand(DataTools.CurrentCommand)
                    DataTools.DropTable(StringTable.GetString(-1927850710))
                End If

                Cursor.Current = Cursors.WaitCursor
                StepLabel5.ForeColor = Color.White
                StepLabel5.Refresh()

                ' The stored number read here is used twice, as the suffix of analysisId and as
                ' the new ClusterIndex.
                DataTools.CurrentCommand = StringTable.GetString(-1928057472)
                DataTools.ScalarResult = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                ' Str puts a leading space before a non-negative number, and Trim removes it. A
                ' stored 7 therefore yields the prefix followed directly by "7".
                analysisId = StringTable.GetString(-1927840311) & Trim(Str(DataTools.ScalarResult))
                ' From here on ClusterIndex holds the stored ini value. The summary's
                ' clusterNumber uses this value, not the one that set ClusterCount.
                DataTools.ClusterIndex = CShort(DataTools.ScalarResult)

                ' The Paths(3) table is dropped right before RunAnalysis, so the analysis does not
                ' find an earlier version of it.
                DataTools.DropTable(Paths(3))
                Dim rebuild As Boolean = True
                ' RunAnalysis receives the configuration flag, the rebuild flag set to True, the
                ' identifier and the cluster index that was just stored.
                Me.RunAnalysis(DataTools.UseLegacyConfig, rebuild, analysisId, DataTools.ClusterIndex)

                ' Removing item 0 Count times empties the list before it is refilled.
                For _currentIndex = 1 To ComboBox01.Items.Count
                    ComboBox01.Items.RemoveAt(0)
                Next
                ' The sub-corpus table is checked again here. The result decides how ComboBox01
                ' and the classification list are filled.
                fileFlag = 0
                If DataTools.TableExists(StringTable.GetString(-1927872107)) Then
                    fileFlag = 1
                End If
                UpdateButtonState()

                If fileFlag = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928057413)
                    Dim conditionTable As DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
                    rowTotal = conditionTable.Rows.Count
                    ' On the non-legacy path every condition value is listed. On the legacy path
                    ' the list is not cleared again, and the reserved value is left out.
                    If Not DataTools.UseLegacyConfig Then
                        ComboBox01.Items.Clear()
                        For _currentIndex = 0 To rowTotal - 1
                            ComboBox01.Items.Add(conditionTable.Rows(_currentIndex)(0))
                            ' Text is set to the first row's value on every pass, so it ends as
                            ' that value.
                            ComboBox01.Text = CStr(conditionTable.Rows(0)(0))
                        Next
                    Else
                        For _currentIndex = 0 To rowTotal - 1
                            ' One reserved value is left out of the list.
                            If conditionTable.Rows(_currentIndex)(0) <> StringTable.GetString(-1927843272) Then
                                ComboBox01.Items.Add(conditionTable.Rows(_currentIndex)(0))
                                ' As in the other branch, the text is taken from row 0, even when
                                ' row 0 holds the reserved value. With no rows, the text is left
                                ' unchanged.
                                ComboBox01.Text = CStr(conditionTable.Rows(0)(0))
                            End If
                        Next
                    End If
                    ' The condition table is disposed once its values have been copied into the
                    ' list.
                    conditionTable.Dispose()
                    ' The shortened message 720 is always added as the last item.
                    ComboBox01.Items.Add(Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))))
                Else
                    ComboBox01.Items.Clear()
                    ComboBox01.Items.Add(Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))))
                    ComboBox01.Text = Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720)))
                End If

                For _currentIndex = 1 To ClusterComboBox.Items.Count
                    ClusterComboBox.Items.RemoveAt(0)
                Next
                ' The three level lists are cleared and then refilled with the same numbers 1 to
                ' ItemLimit. With an ItemLimit of 0 they stay empty.
                TopLevelComboBox.Items.Clear()
                LowLevelComboBox.Items.Clear()
                ClusterComboBox.Items.Clear()
                ' The items run from 1 to ItemLimit. Str gives each one a leading space.
                For _currentIndex = 1 To DataTools.ItemLimit
                    TopLevelComboBox.Items.Add(Str(_currentIndex))
                    LowLevelComboBox.Items.Add(Str(_currentIndex))
                    ClusterComboBox.Items.Add(Str(_currentIndex))
                Next
                ' The starting text of each level list comes from the string table, and it does
                ' not have to be one of the listed items.
                TopLevelComboBox.Text = StringTable.GetString(-1927850582)
                LowLevelComboBox.Text = StringTable.GetString(-1927850574)
                ClusterComboBox.Text = StringTable.GetString(-1927850582)

                ' ComboBox03 gets a single fixed entry, which is also its text.
                ComboBox03.Items.Clear()
                ComboBox03.Items.Add(StringTable.GetString(-1927844832))
                ComboBox03.Text = StringTable.GetString(-1927844832)

                ' The classification list is rebuilt in the same order as in the format-99 branch.
                ' The optional entries are added below, per configuration.
                ClassificationComboBox.Items.Clear()
                ClassificationComboBox.Items.Add(DataTools.Messages(266))
                If fileFlag = 1 Then
                    ClassificationComboBox.Items.Add(DataTools.Messages(1223))
                End If
                ClassificationComboBox.Items.Add(DataTools.Messages(672))
                ClassificationComboBox.Items.Add(DataTools.Messages(1248))
                ' The normal cursor is restored before the final setup and the summary message.
                Cursor.Current = Cursors.Default

                If Not DataTools.UseLegacyConfig Then
                    ClassificationComboBox.Text = DataTools.Messages(266)
                    ' rowTotal is taken from a scalar query and drives the first Button14
                    ' decision. That decision is made again after the summary, with totalCount.
                    DataTools.CurrentCommand = StringTable.GetString(-1928037924)
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    rowTotal = CInt(DataTools.ScalarResult)
                    ' Option 308 is offered only up to 3000 rows, and only when the first language
                    ' code differs from the compared value.
                    If rowTotal <= 3000 And DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                        ClassificationComboBox.Items.Add(DataTools.Messages(308))
                    End If
                    ' Button14 is enabled only up to 100000 rows, under the same language
                    ' condition.
                    If rowTotal <= 100000 And DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                        Button14.Enabled = True
                    Else
                        Button14.Enabled = False
                    End If

                    ' The three action buttons are enabled, the step labels hidden and the working
                    ' controls shown. Button14 and Button01 are made visible only on this path.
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

                    Dim totalCount As Integer
                    ' When the first language code matches, the total comes from the corpus
                    ' number, without zeroing ScalarResult first. Otherwise it uses the same query
                    ' as rowTotal above.
                    If DataTools.LanguageCodes(1) = StringTable.GetString(-1928049069) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927866567)
                        DataTools.ReadCorpusNumber(DataTools.CurrentCommand, DataTools.ScalarResult)
                        totalCount = CInt(DataTools.ScalarResult)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1928037924)
                        DataTools.ScalarResult = 0
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                        totalCount = CInt(DataTools.ScalarResult)
                    End If
                    ' selectedCount is read with the same query in both configurations and fills
                    ' the first figure of the summary.
                    DataTools.CurrentCommand = StringTable.GetString(-1928057485)
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    Dim selectedCount As Integer = CInt(DataTools.ScalarResult)

                    ' The progress window is closed before the summary box appears.
                    ProgressForm.Close()
                    RestoreLayout()
                    ' These three viewers are hidden on the non-legacy path only, before the
                    ' summary appears.
                    Pe3doViewer.Visible = False
                    PepsoViewer.Visible = False
                    PegoViewer.Visible = False
                    ' clusterNumber is copied from ClusterIndex, which by now holds the stored
                    ' number and not the value that set ClusterCount.
                    Dim clusterNumber As Short = DataTools.ClusterIndex

                    ' Summary of the analysis
                    MsgBox(DataTools.Messages(1603) & StringTable.GetString(-1927850543) & Str(selectedCount) & StringTable.GetString(-1928057561) & Str(CDbl(Format(selectedCount / totalCount * 100, StringTable.GetString(-1928057557)))) & StringTable.GetString(-1928057537) & DataTools.Messages(1604) & StringTable.GetString(-1927850543) & Str(totalCount) & StringTable.GetString(-1928064318) & DataTools.Messages(1605) & StringTable.GetString(-1928064299) & Str(DataTools.ClusterCount) & StringTable.GetString(-1927846139) & DataTools.Messages(1606) & StringTable.GetString(-1927846952) & DataTools.Messages(1607) & StringTable.GetString(-1928064294) & Str(clusterNumber) & StringTable.GetString(-1927825932) & DataTools.Messages(1606) & StringTable.GetString(-1927846952) & DataTools.Messages(1608) & StringTable.GetString(-1927846952) & DataTools.Messages(1609), MsgBoxStyle.Information, DataTools.Messages(1610))

                    ' This second check replaces the Button14 state set from rowTotal, so
                    ' totalCount decides the final state.
                    If totalCount <= 100000 And DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                        Button14.Enabled = True
                    Else
                        Button14.Enabled = False
                    End If
                Else
                    ' The legacy path reads the corpus number without zeroing ScalarResult. If the
                    ' call leaves it unchanged, the previous scalar decides the 3000 check.
                    DataTools.CurrentCommand = StringTable.GetString(-1928049054)
                    DataTools.ReadCorpusNumber(DataTools.CurrentCommand, DataTools.ScalarResult)
                    If DataTools.ScalarResult <= 3000 Then
                        ClassificationComboBox.Items.Add(DataTools.Messages(1360))
                    End If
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

                    ' The legacy total comes from its own scalar query, and the selected count
                    ' from the same query as on the other path.
                    DataTools.CurrentCommand = StringTable.GetString(-1927931307)
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    Dim totalCount As Integer = CInt(DataTools.ScalarResult)
                    DataTools.CurrentCommand = StringTable.GetString(-1928057485)
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    Dim selectedCount As Integer = CInt(DataTools.ScalarResult)
                    Dim clusterNumber As Short = DataTools.ClusterIndex

                    ProgressForm.Close()
                    RestoreLayout()

                    ' Summary of the analysis
                    MsgBox(DataTools.Messages(1587) & StringTable.GetString(-1927850543) & Str(selectedCount) & StringTable.GetString(-1928057561) & Str(CDbl(Format(selectedCount / totalCount * 100, StringTable.GetString(-1928057557)))) & StringTable.GetString(-1928057537) & DataTools.Messages(1604) & StringTable.GetString(-1927850543) & Str(totalCount) & StringTable.GetString(-1928064318) & DataTools.Messages(1605) & StringTable.GetString(-1928064299) & Str(DataTools.ClusterCount) & StringTable.GetString(-1927846139) & DataTools.Messages(1606) & StringTable.GetString(-1927846952) & DataTools.Messages(1607) & StringTable.GetString(-1928064294) & Str(clusterNumber) & StringTable.GetString(-1927825932) & DataTools.Messages(1606) & StringTable.GetString(-1927846952) & DataTools.Messages(1608) & StringTable.GetString(-1927846952) & DataTools.Messages(1609), MsgBoxStyle.Information, DataTools.Messages(1612))

                    ' Button15 is shown here. Above 3000 selected units it keeps the disabled
                    ' state set earlier on this path.
                    Button15.Visible = True
                    If selectedCount <= 3000 Then
                        ' Up to 3000 selected units, the button is usable only when language code
                        ' 13 matches the compared value, and is hidden otherwise.
                        If DataTools.LanguageCodes(13) = StringTable.GetString(-1927839922) Then
                            Button15.Enabled = True
                            Button15.Visible = True
                        Else
                            Button15.Enabled = False
                            Button15.Visible = False
                        End If
                    End If
                End If

                ' PesgoViewer is hidden and then shown again in turn. It ends visible on both
                ' paths.
                PesgoViewer.Visible = False
                PesgoViewer.Visible = True
                Cursor.Current = Cursors.Default
                ' EventsEnabled is False only while the main window is minimised and this one
                ' maximised, and is set back to True afterwards.
                DataTools.EventsEnabled = False
                MainForm.WindowState = FormWindowState.Minimized
                MainForm.ShowInTaskbar = False
                Me.WindowState = FormWindowState.Maximized
                Me.ShowInTaskbar = True
                Me.Visible = True
                DataTools.EventsEnabled = True
                ' Button05 is enabled last, once the window is visible.
                Button05.Enabled = True

                ' A missing registry value becomes an empty string. Val then gives 0, so the
                ' settings dialog opens.
                Dim registryValue As String = CStr(My.Computer.Registry.GetValue(StringTable.GetString(-1927896812), StringTable.GetString(-1928064275), Nothing))
                ' Val reads leading digits only. A stored "3x" counts as 3 and skips the dialog,
                ' while "0" or text that is not a number opens it.
                If Val(registryValue) < 1 Then
                    ' The settings handler is called directly with this form as sender and a new
                    ' EventArgs.
                    ShowSettings(Me, New System.EventArgs)
                End If
            End If
        End If
        ' OnFormLoad2 is reached after the no-corpus path and after a full load. It is not reached
        ' after any of the early Exit Sub statements above.
        OnFormLoad2(sender, e)
    End Sub

End Class
