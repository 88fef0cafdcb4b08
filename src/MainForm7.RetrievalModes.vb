' Lays out the main window and handles switching between three retrieval modes, each chosen with a
' radio button; a switch may clear working database tables, load numbered records and fill the
' results grid. A mode change runs OnModeChanged, which calls RefreshModeState to confirm and wipe
' earlier work. For the hierarchy choice it then calls LoadRecords, which calls BindGridData to
' count rows and bind the grid. The handlers coordinate through shared DataTools fields.
' ModuleReady is False while RefreshModeState runs, so the CheckedChanged events it raises return
' at once. ImportCode, Progress and SkipNextChange hold one-shot values that a later call reads
' and resets.
Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    Private Sub LayoutControls(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        '----------------------------------------------------------------------
        ' Adatta il Frame e i risultati al ridimensionamento della finestra
        ' Adapts the Frame and results to resize the window
        '----------------------------------------------------------------------
        Me.WordListLabel.Top = Me.CurrentUrlBox.Height - 10
        ' These two Top assignments run on every resize, even before the module is ready, because
        ' they come ahead of the ModuleReady check.
        Me.ContentPanel.Top = Me.CurrentUrlBox.Height - 20

        If Not DataTools.ModuleReady Then Return

        ' Only a width strictly between 500 and 1300 collapses and hides the grid and clears the
        ' included-words text: at 800 this happens, while at 1300 or 400 the grid is left as it
        ' was.
        If Me.Width > 500 And Me.Width < 1300 Then
            Me.ResultsGrid.Height = 20
            Me.IncludedWordsBox.TextBox.Text = String.Empty
            Me.ResultsGrid.Visible = False
        End If

        ' Each mode hides the controls that belong to the other mode, so this block must run
        ' before the per-mode positioning below.
        If Not DataTools.IsCodingMode Then
            Me.ContentPanel.Visible = False
            Me.VocabularyFrame.Visible = False
            Me.RetrievalFrame.Visible = False
        Else
            Me.WordListLabel.Visible = False
            Me.BrowseButton.Visible = False
            Me.FirstFileBox.Visible = False
            Me.CodeComboBox.Visible = False
        End If

        ' These are the default positions; the non-coding branch overwrites both, so they stand
        ' only in coding mode.
        Me.BrowseButton.Top = Me.SidePanel.Top + Me.SidePanel.Height + 10
        Me.FirstFileBox.Top = Me.BrowseButton.Top + 20

        If Not DataTools.IsCodingMode Then

            Me.FooterPanel.Top = Me.WordListLabel.Top + Me.WordListLabel.Height
            Me.CodeComboBox.Top = Me.FooterPanel.Top
            Me.SidePanel.Top = Me.CodeComboBox.Top + Me.CodeComboBox.Height
            ' The side panel takes what is left after the label, the URL box and three main-panel
            ' heights: with a height of 700, label 20, URL box 40 and main panel 50, it gets
            ' 700-20-40-150 = 490, and the word list below gets 510.
            Me.SidePanel.Height = Me.Height - Me.WordListLabel.Height - Me.CurrentUrlBox.Height - (Me.MainPanel.Height * 3)
            Me.UniqueWordsList.Height = Me.SidePanel.Height + 20
            Me.UniqueWordsList.Width = Me.Width - Me.SidePanel.Width - 250
            Me.BrowseButton.Top = Me.SidePanel.Top + Me.SidePanel.Height
            Me.FirstFileBox.Top = Me.BrowseButton.Top + Me.BrowseButton.Height + 5
            Me.ContentPanel.Visible = False
            Me.UniqueWordsList.Top = Me.FooterPanel.Top
            Me.MainPanel.Top = Me.BrowseButton.Top
            Me.MainPanel.Left = Me.UniqueWordsList.Left

        Else
            ' The side panel ends up as Height-230: at a height of 800 this line gives 550, the
            ' list gets 570, and the panel is set to 570 further down.
            Me.SidePanel.Height = Me.Height - 250
            Me.UniqueWordsList.Height = Me.SidePanel.Height + 20
            ' The width uses the side panel's current width, which is set to 230 only afterwards,
            ' so on a 1200-wide window with a 230 panel the list is 720 wide.
            Me.UniqueWordsList.Width = Me.Width - Me.SidePanel.Width - 250
            Me.FooterPanel.Top = Me.ContentPanel.Top + Me.ContentPanel.Height - 10
            Me.UniqueWordsList.Top = Me.FooterPanel.Top
            Me.SidePanel.Top = Me.FooterPanel.Top
            Me.UniqueWordsList.Visible = True
            Me.FooterPanel.Visible = False
            Me.SidePanel.Width = 230
            Me.ContentPanel.Left = 10
            Me.ContentPanel.Visible = True
            ' The frames form a vertical chain: the retrieval frame starts at the list top, the
            ' vocabulary frame sits below it, and the main panel sits below that. Each position
            ' reads the one set before it, so these lines must stay in order.
            Me.RetrievalFrame.Top = Me.UniqueWordsList.Top
            Me.RetrievalFrame.Left = Me.FileList.Left + Me.FileList.Width + 16
            Me.RetrievalFrame.Height = Me.FileList.Height
            Me.RetrievalFrame.Visible = True
            Me.VocabularyFrame.Left = Me.RetrievalFrame.Left
            Me.VocabularyFrame.Top = Me.RetrievalFrame.Top + Me.RetrievalFrame.Height + 5
            Me.VocabularyFrame.Visible = True
            Me.MainPanel.Top = Me.VocabularyFrame.Top + Me.VocabularyFrame.Height + 5
            Me.MainPanel.Left = Me.SidePanel.Left
            Me.MainPanel.Visible = True
            Me.SidePanel.Height = Me.UniqueWordsList.Height

            Me.ResetButton.Enabled = True
            '-----------------------------
        End If

        ' The title is rebuilt from ResultPath in upper case on every resize, so a changed path
        ' shows up on the next resize.
        Me.TitleTextBox.Text = UCase(DataTools.ResultPath)
        Me.TitleTextBox.Width = Me.Width

        If Not DataTools.IsCodingMode Then
            Me.TitleTextBox.Top = Me.MainPanel.Top + Me.MainPanel.Height + 5
        Else
            Me.TitleTextBox.Top = Me.MainPanel.Top + Me.MainPanel.Height
            ' In coding mode the word list is moved to the right of the retrieval frame, which was
            ' placed in the branch above.
            Me.UniqueWordsList.Left = Me.RetrievalFrame.Left + Me.RetrievalFrame.Width + 5
        End If
    End Sub

    ''' <summary>
    ''' Before sorting, strips a two-character marker from every other column header whose text
    ''' starts with either of the two marker strings. The clicked header keeps its marker so the
    ''' helper can work with it.
    ''' </summary>
    Private Sub SortByColumn(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles FileList.ColumnClick
        ' =============================================================================================
        '''RESET SORTING
        ' =============================================================================================
        Dim columnIndex As Short
        Dim helper As ListViewHelper = New ListViewHelper
        Dim sortHeader As ColumnHeader = FileList.Columns(e.Column)

        ' =============================================================================================
        ' Clear sort indicators
        For columnIndex = 0 To FileList.Columns.Count - 1
            ' The clicked column is skipped, and the two-character prefix is compared with both
            ' marker texts.
            If sortHeader.Index <> (columnIndex) And (Strings.Left(FileList.Columns(columnIndex).Text, 2) = _
                  StringTable.GetText(-1927821506) Or Strings.Left(FileList.Columns(columnIndex).Text, 2) = StringTable.GetText(-1927906585)) Then
                ' Keeps everything after the first two characters: a seven-character header keeps
                ' its last five.
                FileList.Columns(columnIndex).Text = Strings.Right(FileList.Columns(columnIndex).Text, _
                 Len(FileList.Columns(columnIndex).Text) - 2)
            End If
        Next
        helper.SortListViewByColumn(FileList, sender, e, sortHeader)
    End Sub

    ''' <summary>
    ''' Handles CheckedChanged for all three mode radios. A change fires both for the button that is
    ''' cleared and for the one that is set, so each branch tests Checked rather than relying on the
    ''' sender.
    ''' </summary>
    Private Sub OnModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThesaurusRadio.CheckedChanged, ManualRetrievalRadio.CheckedChanged, HierarchyRadio.CheckedChanged

        Dim found As Int16
        Dim dialog As DetailsDialog
        Dim tableName As String
        Dim parts() As String
        If Not DataTools.ModuleReady Then Return
        ' While SkipNextChange holds 112, the next call only resets it and does nothing else; the
        ' manual branch and BindGridData both set this value.
        If DataTools.SkipNextChange = 112 Then
            DataTools.SkipNextChange = 0
            Return
        End If

        If Not DataTools.ModuleReady Then Return

        ' While ImportCode holds 1144, every call returns here without resetting it;
        ' RefreshModeState clears it on its next run.
        If DataTools.ImportCode = 1144 Then Return

        ' Runs the confirm-and-clear step before any branch, so a declined reset, which sets the
        ' radio back, happens before this handler changes any controls.
        Me.RefreshModeState()

        ' These controls are disabled and the code list is emptied for every mode; LoadRecords
        ' enables them again when records load.
        Me.InvokeButton.Enabled = False
        Me.GridModeRadio.Enabled = False
        Me.ImportButton.Enabled = False
        Me.CodeComboBox.Items.Clear()
        Me.CodeComboBox.Refresh()

        ' Thesaurus mode turns off almost all input, including the file list, the grid and the
        ' code list.
        If Me.ThesaurusRadio.Checked Then

            DataTools.ImportCode = 0
            Me.CodesLabel.Enabled = True
            Me.CodesLabel.Text = UCase(DataTools.Messages(1516))
            '----------------------------------------
            Me.ClearButton.Enabled = False
            '----------------------------------------
            Me.SubmitButton.Enabled = False
            Me.OkButton.Enabled = False
            Me.ExitButton.Enabled = False
            Me.NewCodeTextBox.Text = String.Empty
            '----------------------------------------
            Me.BrowseButton.Enabled = False
            Me.NewCodeTextBox.Enabled = False
            Me.FileList.Enabled = False
            Me.FirstFileBox.Enabled = False
            Me.ResultsGrid.Enabled = False
            Me.DownloadButton.Enabled = False
            Me.CodeComboBox.Enabled = False
            '-----------------------------------------
            Me.ResetButton.Enabled = False
        End If

        If Me.HierarchyRadio.Checked Then

            DataTools.ImportCode = 0
            Me.CodesLabel.Enabled = True
            Me.CodesLabel.Text = UCase(DataTools.Messages(1412)) & StringTable.GetText(-1927846139) & UCase(DataTools.Messages(1134))

            Me.ClearButton.Enabled = False
            Me.SubmitButton.Enabled = False
            Me.OkButton.Enabled = False
            Me.ExitButton.Enabled = False
            Me.NewCodeTextBox.Text = String.Empty
            Me.BrowseButton.Enabled = False
            Me.NewCodeTextBox.Enabled = False
            Me.FileList.Enabled = True
            Me.FirstFileBox.Enabled = True
            Me.ResultsGrid.Enabled = False
            Me.DownloadButton.Enabled = False
            Me.CodeComboBox.Enabled = False
            Me.ResultsGrid.Visible = False
            Me.ResetButton.Enabled = False

            ' Called a second time after ImportCode was zeroed above, so a decline that leaves 745
            ' shows up in the test below.
            Me.RefreshModeState()

            ' Each of the three branches resets ImportCode to zero; the table check and record
            ' loading run only when it held neither 745 nor 8754.
            If DataTools.ImportCode = 745 Then
                DataTools.ImportCode = 0
            ElseIf DataTools.ImportCode = 8754 Then
                DataTools.ImportCode = 0
            Else
                DataTools.ImportCode = 0

                found = 0
                tableName = StringTable.GetText(-1927872107)
                ' If the required table is missing, the user is told so and sent back to Thesaurus
                ' mode instead of loading anything.
                If DataTools.TableExists(tableName) Then found = 1

                If found = 1 Then
                    Me.ResultsGrid.Visible = True
                    dialog = New DetailsDialog
                    dialog.ShowDialog()
                    dialog.Dispose()
                Else
                    MsgBox(DataTools.Messages(571), MsgBoxStyle.OkOnly, Nothing)
                    Me.ThesaurusRadio.Checked = True
                    Return
                End If

                ' With no language code in slot 2, ImportCode is set to 8754 and the radio is
                ' switched back. Setting Checked raises CheckedChanged, so this handler runs again
                ' for the new selection.
                If DataTools.LanguageCodes(2) = String.Empty Then
                    DataTools.ImportCode = 8754
                    Me.ThesaurusRadio.Checked = True
                    Me.FileList.Enabled = True
                    Me.ResultsGrid.Visible = True
                Else
                    ' Builds a yes/no question from two messages, a separator and the language
                    ' code in slot 2, with closing text after it.
                    parts = New String(5) {}
                    parts(0) = DataTools.Messages(301)
                    parts(1) = StringTable.GetText(-1927846139)
                    parts(2) = UCase(DataTools.Messages(1228))
                    parts(3) = StringTable.GetText(-1927846139)
                    parts(4) = DataTools.LanguageCodes(2)
                    parts(5) = StringTable.GetText(-1928205571)

                    Me._dialogResult = MsgBox(String.Concat(parts), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing)

                    ' Any answer but Yes returns to Thesaurus mode and clears the language code;
                    ' Yes loads the records and enables searching.
                    If _dialogResult <> MsgBoxResult.Yes Then
                        Me.ThesaurusRadio.Checked = True
                        DataTools.LanguageCodes(2) = String.Empty
                        Me.FileList.Enabled = True
                    Else
                        Me.LoadRecords()
                        Me.SearchButton.Enabled = True
                    End If
                End If
            End If

        Else

            If Me.ManualRetrievalRadio.Checked Then
                DataTools.ImportCode = 0
                Me.CodesLabel.Enabled = True
                Me.CodesLabel.Text = UCase(DataTools.Messages(1518))
                Me.ClearButton.Enabled = False
                Me.SearchButton.Enabled = True
                Me.SubmitButton.Enabled = False
                Me.OkButton.Enabled = False
                Me.ExitButton.Enabled = False
                Me.BrowseButton.Enabled = False
                Me.NewCodeTextBox.Visible = True
                Me.NewCodeTextBox.Enabled = True
                Me.FileList.Enabled = True
                Me.FirstFileBox.Enabled = True
                Me.ResultsGrid.Enabled = False
                Me.DownloadButton.Enabled = False
                Me.CodeComboBox.Enabled = False
                Me.ResultsGrid.Visible = False
                Me.ResetButton.Enabled = False
                DataTools.AutoSelect = False
                ' Setting 112 makes the next call to this handler return at once.
                DataTools.SkipNextChange = 112
            End If

            ' Outside manual mode the state is refreshed again; manual mode has already had its
            ' single refresh at the top.
            If Not Me.ManualRetrievalRadio.Checked Then
                Me.RefreshModeState()
            End If

            If DataTools.ImportCode = 745 Then
                DataTools.ImportCode = 0
            End If

        End If
    End Sub

    ''' <summary>
    ''' When the table named by StringTable.GetText(-1927809994) exists, the user is asked before
    ''' the working state is wiped. A decline restores the radio from _modeCode and leaves Progress
    ''' 41 and ImportCode 745 for the callers. Agreeing clears the lists, drops fourteen tables and
    ''' resets the controls and counters. ModuleReady stays False until every exit, so radio changes
    ''' made here do not re-enter OnModeChanged.
    ''' </summary>
    Private Sub RefreshModeState()
        DataTools.ModuleReady = False

        Dim found As Int16
        Dim index As Integer
        Dim tableName As String
        Dim parts() As String

        ' Progress 41 is left by a decline or by the manual-mode notice; the next call consumes it
        ' and skips all work.
        If DataTools.Progress = 41 Then
            DataTools.Progress = 0
            DataTools.ModuleReady = True
            Return
        End If

        If DataTools.ImportCode = 1144 Then
            DataTools.ImportCode = 0
            DataTools.ModuleReady = True
            Return
        End If

        ' DropDownList stops typed entries, so the box can only show items added to it.
        Me.CodeComboBox.DropDownStyle = ComboBoxStyle.DropDownList

        found = 0
        tableName = StringTable.GetText(-1927809994)
        If DataTools.TableExists(tableName) Then found = 1

        If found = 1 Then
            Me.ShowMessageForCode(10)

            ' The decision uses _dialogResult as it stands right after ShowMessageForCode(10); any
            ' answer but Yes keeps the current tables.
            If _dialogResult <> MsgBoxResult.Yes Then
                DataTools.Progress = 41
                DataTools.ImportCode = 1144

                ' Restores the radio for the last mode: codes 0 and 1 both map to Thesaurus, 2 to
                ' Manual and 3 to Hierarchy. LoadRecords sets code 3.
                If _modeCode = 0 Then Me.ThesaurusRadio.Checked = True
                If _modeCode = 1 Then Me.ThesaurusRadio.Checked = True
                If _modeCode = 2 Then Me.ManualRetrievalRadio.Checked = True
                If _modeCode = 3 Then Me.HierarchyRadio.Checked = True

                ' The 1144 set just above is replaced by 745; OnModeChanged reads 745 to skip its
                ' loading step and then resets it.
                DataTools.ImportCode = 745
                DataTools.ModuleReady = True
                Return
            End If

            Me.FileList.Items.Clear()
            Me.FileList.Columns.Clear()
            Me.NewCodeTextBox.Text = String.Empty
            '---------------------------------------------------------------------------------------
            DataTools.DropTable(StringTable.GetText(-1927809957))
            DataTools.DropTable(StringTable.GetText(-1927809923))
            DataTools.DropTable(StringTable.GetText(-1927810027))
            DataTools.DropTable(StringTable.GetText(-1927810021))
            DataTools.DropTable(StringTable.GetText(-1927809994))
            DataTools.DropTable(StringTable.GetText(-1927809595))
            DataTools.DropTable(StringTable.GetText(-1927809590))
            DataTools.DropTable(StringTable.GetText(-1927849265))
            DataTools.DropTable(StringTable.GetText(-1927809562))
            DataTools.DropTable(StringTable.GetText(-1927809549))
            DataTools.DropTable(StringTable.GetText(-1927809653))
            DataTools.DropTable(StringTable.GetText(-1927809637))
            DataTools.DropTable(StringTable.GetText(-1927809614))
            DataTools.DropTable(StringTable.GetText(-1927809707))

            Me.GotoButton.Enabled = False
            Me.ClearButton.Enabled = False
            Me.ExitButton.Enabled = False
            Me.SubmitButton.Enabled = False
            Me.OkButton.Enabled = False
            Me.BrowseButton.Enabled = False
            Me.HelpButton.Enabled = False
            Me.PreviousButton.Enabled = False
            Me.NextButton.Enabled = False
            Me.SelectAllButton.Enabled = False
            Me.EditButton.Enabled = False
            Me.RemoveButton.Enabled = False
            Me.LanguageComboBox.Enabled = False
            Me.DownloadButton.Enabled = False
            Me.ApplyButton.Enabled = False
            Me.UploadButton.Enabled = False
            Me.InvokeButton.Enabled = False
            Me.GridModeRadio.Enabled = False
            Me.GridModeRadio.Checked = True
            Me.ImportButton.Enabled = False

            Me.CodeComboBox.Items.Clear()

            Me.CodesLabel.Enabled = True

            DataTools.SelectedCount = 0
            Me.MessageLabel.Visible = False
            Me.OrderRuleComboBox.Visible = False
            Me.RuleTextBox.Text = String.Empty

            ' Only slots 1 to 50 are cleared; slot 0 of _itemNames is not touched.
            For index = 1 To 50
                _itemNames(index) = String.Empty
            Next

            _currentSlot = 0
            _lastSlot = 0

            Me.ResultsGrid.DataSource = Nothing
            Me.ResultsGrid.Refresh()

            Me.LoadItemList()
            ' 1144 makes OnModeChanged return early on later calls until the next run of this
            ' method clears it.
            DataTools.ImportCode = 1144

        End If

        ' In the non-Thesaurus modes, the fixed command runs only when the table named by
        ' StringTable.GetText(-1927809637) is missing. LoadRecords later writes its numbered list
        ' under that same name.
        If Not Me.ThesaurusRadio.Checked Then

            found = 0
            tableName = StringTable.GetText(-1927809637)
            If DataTools.TableExists(tableName) Then found = 1

            If found = 0 Then
                DataTools.CurrentCommand = StringTable.GetText(-1927881429)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

            End If
        End If

        If Me.ManualRetrievalRadio.Checked Then
            Me.ResultsGrid.Visible = False
            Me.NewCodeTextBox.Visible = True
            Me.NewCodeTextBox.Enabled = True

            parts = New String(5) {}
            parts(0) = DataTools.Messages(1501)
            parts(1) = StringTable.GetText(-1927855088)
            parts(2) = DataTools.Messages(1510)
            parts(3) = StringTable.GetText(-1928205690)
            parts(4) = DataTools.Messages(1502)
            parts(5) = StringTable.GetText(-1927843405)

            ' Shows the manual-mode notice, then sets Progress 41 so the next call to this method
            ' returns at once.
            MsgBox(String.Concat(parts), MsgBoxStyle.OkOnly, Nothing)

            DataTools.Progress = 41

        End If

        DataTools.ModuleReady = True
    End Sub

    ''' <summary>
    ''' Rebuilds the working data for the language code in slot 2. It drops the fourteen working
    ''' tables and runs a command built from that code. It then fills a three-column numbered table
    ''' and the code list from a query, exports the table and shows the results through BindGridData
    ''' and PopulateResultList.
    ''' </summary>
    Private Sub LoadRecords()
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Dim result As DataTable
        Dim tableName As String
        Dim source As DataTable
        Dim index As Integer
        Dim label As String
        Dim row As DataRow
        Dim parts() As String

        ' CLEAR
        '------------------------------------------------------------------------
        DataTools.DropTable(StringTable.GetText(-1927809957))
        DataTools.DropTable(StringTable.GetText(-1927809923))
        DataTools.DropTable(StringTable.GetText(-1927810027))
        DataTools.DropTable(StringTable.GetText(-1927810021))
        DataTools.DropTable(StringTable.GetText(-1927809994))
        DataTools.DropTable(StringTable.GetText(-1927809595))
        DataTools.DropTable(StringTable.GetText(-1927809590))
        DataTools.DropTable(StringTable.GetText(-1927849265))
        DataTools.DropTable(StringTable.GetText(-1927809562))
        DataTools.DropTable(StringTable.GetText(-1927809549))
        DataTools.DropTable(StringTable.GetText(-1927809653))
        DataTools.DropTable(StringTable.GetText(-1927809637))
        DataTools.DropTable(StringTable.GetText(-1927809614))
        DataTools.DropTable(StringTable.GetText(-1927809707))

        ' Slot 2 is copied into slot 0 before the command is built, so both hold the same code
        ' afterwards.
        DataTools.LanguageCodes(0) = DataTools.LanguageCodes(2)

        '---------------------------------------------------------------
        parts = New String(4) {}
        ' The language code is placed twice in the command text, between fixed fragments.
        parts(0) = StringTable.GetText(-1927982769)
        parts(1) = DataTools.LanguageCodes(2)
        parts(2) = StringTable.GetText(-1928205667)
        parts(3) = DataTools.LanguageCodes(2)
        parts(4) = StringTable.GetText(-1928205377)
        DataTools.CurrentCommand = String.Concat(parts)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        ' This name is dropped here and then reused as the export target below.
        DataTools.DropTable(StringTable.GetText(-1927809637))

        '-----------------------------------------------------------------
        Me.CodeComboBox.Items.Clear()
        DataTools.CurrentCommand = StringTable.GetText(-1928205485)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetText(-1927999312)
        source = DataTools.QueryTable(DataTools.CurrentCommand)
        result = New DataTable
        result.Columns.Add(StringTable.GetText(-1927820605))
        result.Columns.Add(StringTable.GetText(-1927840578))
        result.Columns.Add(StringTable.GetText(-1927888247))

        ' Numbers each source row. Index 0 gives the prefix text followed by 1, and index 9 gives
        ' 10 with no prefix, so only labels one to nine get the extra prefix.
        For index = 0 To source.Rows.Count - 1
            If index < 9 Then label = StringTable.GetText(-1927862557) & Format(Trim(Str(index + 1)), String.Empty) Else label = Format(Trim(Str(index + 1)), String.Empty)
            row = result.NewRow
            row(StringTable.GetText(-1927820605)) = StringTable.GetText(-1927923032) & label
            row(StringTable.GetText(-1927840578)) = source.Rows(index).Item(0)
            ' Str adds a leading space for positive numbers, so this column holds " 1", " 2" and
            ' so on, unlike the trimmed label.
            row(StringTable.GetText(-1927888247)) = Str(index + 1)
            ' The code list gets the first field of each source row, in the same order as the
            ' table rows.
            Me.CodeComboBox.Items.Add(source.Rows(index).Item(0))
            result.Rows.Add(row)
        Next index

        '*************************************************************************
        tableName = StringTable.GetText(-1927809637)
        DataTools.ExportTableToFile(result, tableName)
        '*************************************************************************

        DataTools.ImportCode = 1578

        ' The box shows the first code; with DropDownList style, setting Text selects the matching
        ' item.
        Me.CodeComboBox.Text = Me.CodeComboBox.Items.Item(0).ToString()
        Me.CodeComboBox.Enabled = True

        Me.ShowMessageForCode(15)

        Me.RuleTextBox.Text = UCase(DataTools.Messages(1520)) & StringTable.GetText(-1927843113) & UCase(DataTools.Messages(1427))
        Me.UniqueWordsLabel.Visible = False
        '--------------------------------------
        _modeCode = 3
        Me.UploadButton.Enabled = True
        Me.PreviousButton.Enabled = True
        Me.NextButton.Enabled = True
        Me.ResultsGrid.Enabled = True
        Me.SubmitButton.Enabled = True
        Me.ExitButton.Enabled = False
        ' Binds the grid directly, with the submit button as sender, as if it had been clicked.
        Me.BindGridData(Me.SubmitButton, New EventArgs)
        Me.PopulateResultList()
        '---------------------------------------------------------
        Me.CodesLabel.Enabled = False

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

        Me.InvokeButton.Enabled = True
        Me.GridModeRadio.Enabled = True
        Me.ImportButton.Enabled = False
        Me.UploadButton.BackColor = Drawing.Color.Gold
    End Sub

    ''' <summary>
    ''' Probes three counts to decide whether the select-all and edit buttons are enabled. It then
    ''' runs the filter query, replaces empty cells in every column after the first with 0, binds
    ''' the result, formats the grid and colours it by z-score.
    ''' </summary>
    Private Sub BindGridData(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubmitButton.Click
        Dim firstCount As Integer
        Dim secondCount As Integer
        Dim thirdCount As Integer
        Dim table As DataTable
        Dim filterArg As String
        Dim rowIndex As Integer
        Dim columnNumber As Integer
        Dim tableName As String

        DataTools.CurrentRow = 0
        Me.ResultsGrid.Visible = False

        DataTools.CurrentCommand = StringTable.GetText(-1928205508)
        ' ProbeSize is zeroed before each probe; if a call leaves it unchanged, that count reads
        ' as zero rather than the previous value.
        DataTools.ProbeSize = 0L
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
        firstCount = CInt(DataTools.ProbeSize)

        DataTools.CurrentCommand = StringTable.GetText(-1928206082)
        DataTools.ProbeSize = 0L
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
        secondCount = CInt(DataTools.ProbeSize)

        DataTools.CurrentCommand = StringTable.GetText(-1928206148)
        DataTools.ProbeSize = 0L
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
        thirdCount = CInt(DataTools.ProbeSize)

        ' All three thresholds must hold: counts of 3, 6 and 10 enable the buttons, while 3, 6 and
        ' 9 disable them.
        If firstCount > 2 And secondCount > 5 And thirdCount >= 10 Then
            Me.SelectAllButton.Enabled = True
            Me.EditButton.Enabled = True
        Else
            Me.SelectAllButton.Enabled = False
            Me.EditButton.Enabled = False
        End If

        tableName = StringTable.GetText(-1927810695)
        ' The same table name is dropped both before the command and again after the query.
        DataTools.DropTable(tableName)
        DataTools.CurrentCommand = StringTable.GetText(-1928206211)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        filterArg = Nothing
        ' filterArg starts as Nothing, and the query runs on FilterText as it stands after this
        ' call.
        DataTools.BuildFilterText(DataTools.FilterText, filterArg)
        table = DataTools.QueryTable(DataTools.FilterText)

        For rowIndex = 0 To table.Rows.Count - 1
            ' thirdCount is reused here as the column index, since its count is no longer needed.
            ' Column 0 is skipped, and Convert.ToString turns DBNull into an empty string, so null
            ' cells become 0 as well.
            For thirdCount = 1 To table.Columns.Count - 1
                If Convert.ToString(table.Rows(rowIndex)(thirdCount)) = String.Empty Then
                    table.Rows(rowIndex)(thirdCount) = 0
                End If
            Next
        Next

        tableName = StringTable.GetText(-1927810695)
        DataTools.DropTable(tableName)

        ' The data source is cleared before Rows.Clear, because DataGridView refuses to clear rows
        ' while it is bound.
        Me.ResultsGrid.DataSource = Nothing
        Me.ResultsGrid.Rows.Clear()
        Me.ResultsGrid.Visible = False
        Me.ResultsGrid.DataSource = table
        Me.ResultsGrid.Columns(0).Width = 250

        ' Every column after the first is right-aligned; the first column is widened to 250 and
        ' frozen so it stays in view while scrolling.
        For columnNumber = 1 To Me.ResultsGrid.Columns.Count - 1
            Me.ResultsGrid.Columns(columnNumber).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        Me.ResultsGrid.Columns(0).Frozen = True
        ' Colouring runs after binding and formatting, while the grid is still hidden, and the
        ' grid is shown only afterwards.
        DataTools.ColorGridByZScore(ResultsGrid)
        Me.ResultsGrid.Visible = True
        Me.ResultsGrid.Refresh()

        Me.ShowMessageForCode(19)

        Me.NewCodeTextBox.Visible = False
        Me.ResultsGrid.Visible = True
        Me.ResetButton.Enabled = True
        Me.InvokeButton.Enabled = True
        Me.GridModeRadio.Enabled = True
        ' 112 makes the next mode-change event return without redoing the mode logic.
        DataTools.SkipNextChange = 112
        Me.UploadButton.BackColor = Drawing.Color.Gold
    End Sub

End Class
