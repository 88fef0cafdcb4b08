' Handles two grid context menus and a legend button, and fills the results grid with tables built
' from SQL-style command strings run through DataTools. Every step shares state through DataTools
' fields such as ViewMode, CurrentCommand, ErrorCode, SelectedValue and the LanguageCodes slots.
' Dialogs take no arguments: a caller fills LanguageCodes or ErrorCode, calls ShowDialog, then
' reads those fields back and clears the slots. LoadReportTable and FormatResultGrid each bind a
' freshly built DataTable to the results grid, hide the main chart and show the side panel.
Partial Friend NotInheritable Class MainForm9
    Inherits Form

#Region "Declarations"
#End Region

#Region "Frequency List - GridView 01"

#Region "GridView Context Menu"

    ''' <summary>
    ''' Opens the chart's built-in popup menu for each chart that is visible. In ViewMode 3 only the
    ''' first chart is checked; in any other mode both charts are checked, and their menus open one
    ''' after the other.
    ''' </summary>
    Private Sub ShowPopupMenus(sender As Object, e As System.EventArgs) Handles btnPLegenda.Click
        Dim TabsD As Integer

        If DataTools.ViewMode = 3 Then
            If GetChart().Visible Then TabsD = GetChart().PeFunction.Dialog.PopupMenu(1, 1)
        Else
            If GetChart().Visible Then TabsD = GetChart().PeFunction.Dialog.PopupMenu(1, 1)
            If GetSecondChart().Visible Then TabsD = GetSecondChart().PeFunction.Dialog.PopupMenu(1, 1)
        End If

    End Sub

    Private Sub HandleMenuItemClick(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cms3.ItemClicked
        Dim Rw As Integer = WordsGrid.CurrentCell.RowIndex
        Dim Row As String = e.ClickedItem.ToString
        Dim Wrd As String = WordsGrid.CurrentRow.Cells(0).Value

        ' The word menu is hidden before any dialog, export or save runs.
        GetWordMenu().Hide()

        ' Menu items are matched by their displayed text against entries in Messages, so item
        ' captions must equal those strings exactly. Any other item falls to Case Else and does
        ' nothing.
        Select Case Row

            Case DataTools.Messages(1742)

                '   Open Context
                '   ====================
                If GetWordMenu().Items(0).Text = DataTools.Messages(1718) & StringTable.GetString(-1927871654) Then
                    MsgBox(DataTools.Messages(1739))
                    Exit Sub
                Else
                    If DataTools.LanguageCodes(2) = StringTable.GetString(-1927843111) Then
                        MsgBox(StringTable.GetString(-1927833991))
                        Exit Sub
                    End If
                    ' The annotation dialog takes its word from LanguageCodes(12), not from a
                    ' parameter, so this slot must be filled before ShowDialog.
                    DataTools.LanguageCodes(12) = WordsGrid.CurrentRow.Cells(0).Value.ToString
                    ' VB's And evaluates both operands. In this branch the word is also copied to
                    ' slot 10 and slot 8 is set; an empty word exits before the dialog opens.
                    If DataTools.ViewMode = 4 And DataTools.CallerId <> 1 Then
                        DataTools.LanguageCodes(8) = StringTable.GetString(-1927834057)
                        DataTools.LanguageCodes(10) = DataTools.LanguageCodes(12)
                        If DataTools.LanguageCodes(10) = String.Empty Then Exit Sub
                        Dim V_01 As New AnnotationDetailsDialog()
                        V_01.ShowDialog()
                        ' ErrorCode is read after the dialog returns. When it equals 622 the word
                        ' list is queried again and rebound.
                        If DataTools.ErrorCode = 622 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927834053)
                            Dim dt As DataTable
                            dt = DataTools.QueryTable(DataTools.CurrentCommand)
                            '   ----------------
                            WordsGrid.DataSource = Nothing
                            ' DataSource is cleared first because calling Rows.Clear on a
                            ' data-bound DataGridView raises an exception.
                            WordsGrid.Rows.Clear()
                            WordsGrid.DataSource = dt
                            ' The widths are 75% and 20% of the grid width, and the Double result
                            ' is rounded on assignment. For a 400 px grid the columns become 300
                            ' and 80, leaving 20 px unassigned.
                            WordsGrid.Columns(0).Width = WordsGrid.Width * 75 / 100
                            WordsGrid.Columns(1).Width = WordsGrid.Width * 20 / 100
                            WordsGrid.Columns(0).ReadOnly = True
                            WordsGrid.Columns(1).ReadOnly = True
                            WordsGrid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                            WordsGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            WordsGrid.Cursor = Cursors.Hand
                            ' When SelectedValue is 98, the graph is rebuilt for the word placed
                            ' in slot 6. Otherwise the mode handler runs as if the stat button had
                            ' been clicked.
                            If DataTools.SelectedValue = 98 Then
                                DataTools.LanguageCodes(6) = DataTools.LanguageCodes(12)
                                BuildGraph2()
                            Else
                                HandleModeChanged(GetStatButton(), New System.EventArgs)
                            End If
                        End If
                        ' Slots 10, 12, 11 and 8 are cleared once the dialog closes, so the next
                        ' dialog opening does not see old values. Slot 6 keeps the word.
                        DataTools.LanguageCodes(10) = String.Empty
                        DataTools.LanguageCodes(6) = DataTools.LanguageCodes(12)
                        DataTools.LanguageCodes(12) = String.Empty
                        DataTools.LanguageCodes(11) = String.Empty
                        DataTools.LanguageCodes(8) = String.Empty
                    Else
                        ' Slot 11 takes one of two table strings, depending on whether
                        ' LanguageCodes(1) equals either of two values. Or evaluates both
                        ' comparisons.
                        If DataTools.LanguageCodes(1) = StringTable.GetString(-1927866583) Or DataTools.LanguageCodes(1) = StringTable.GetString(-1927871167) Then
                            DataTools.LanguageCodes(11) = StringTable.GetString(-1927833811)
                        Else
                            DataTools.LanguageCodes(11) = StringTable.GetString(-1927833793)
                        End If
                        Dim V_01 As New AnnotationDetailsDialog()
                        V_01.ShowDialog()

                        ' Slots 12 and 11 are cleared so a later dialog does not reuse this word.
                        DataTools.LanguageCodes(12) = String.Empty
                        DataTools.LanguageCodes(11) = String.Empty
                    End If
                End If
                Exit Sub

            Case DataTools.Messages(1737)
                ' Export and save pass the grid together with a table string. Save uses the same
                ' string as the results-grid save in HandleSecondaryMenuClick.
                DataTools.ExportGrid(WordsGrid, StringTable.GetString(-1927825801))
                Exit Sub

            Case DataTools.Messages(1736)
                DataTools.SaveGrid(WordsGrid, StringTable.GetString(-1927863256))
                Exit Sub

            Case Else
                Exit Sub

        End Select

    End Sub

    ''' <summary>
    ''' Gives the results grid the same export and save actions. It hides the word menu, not RowMenu
    ''' itself.
    ''' </summary>
    Private Sub HandleSecondaryMenuClick(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles RowMenu.ItemClicked
        Dim Row As String = e.ClickedItem.ToString

        GetWordMenu().Hide()
        Select Case Row

            Case DataTools.Messages(1737)
                DataTools.ExportGrid(GetResultsGrid(), StringTable.GetString(-1927863636))
                Exit Sub

            Case DataTools.Messages(1736)
                DataTools.SaveGrid(GetResultsGrid(), StringTable.GetString(-1927863256))
                Exit Sub

            Case Else
                Exit Sub

        End Select

    End Sub
#End Region

#Region " Manage Empty Words"
    ''' <summary>
    ''' Sets up FormatDialog so only the excluded-text box, title, caption and stat button show. The
    ''' close button is made visible and then hidden, and the later assignment wins.
    ''' </summary>
    Private Sub LoadReportTable()
        Dim oSelect As New FormatDialog
        oSelect.Text = StringTable.GetString(-1927834423)
        oSelect.GetOptionsPanel().Visible = False
        oSelect.GetExcludedTextBox().Text = DataTools.Messages(932)
        oSelect.GetExcludedTextBox().Visible = True
        oSelect.GetMinTextBox().Visible = False
        oSelect.GetMaxTextBox().Visible = False
        oSelect.GetTitleLabel().Text = UCase(DataTools.Messages(443))
        oSelect.GetCaptionLabel().Text = DataTools.Messages(1255)
        oSelect.GetMaxTextBox().Visible = False
        oSelect.GetTitleLabel().Visible = True
        oSelect.GetCaptionLabel().Visible = True
        oSelect.GetCloseButton().Visible = True
        oSelect.GetEmptyCheckBox().Visible = False
        oSelect.GetStatButton().Visible = True
        oSelect.GetCloseButton().Visible = False
        ' ErrorCode is preset to 561 before the dialog opens. If it comes back as 3, the method
        ' stops without querying; otherwise SelectedValue supplies the chosen number.
        DataTools.ErrorCode = 561
        oSelect.ShowDialog()
        If DataTools.ErrorCode = 3 Then
            oSelect.Close()
            Exit Sub
        Else
            oSelect.Close()
            Dim Rw As Integer
            Dim sRw As String
            Dim sNext As String
            DataTools.ErrorCode = 0
            Cursor.Current = Cursors.WaitCursor
            '   ----------
            Rw = DataTools.SelectedValue - 1
            DataTools.SelectedValue = 0
            sRw = Str(Rw)
            sNext = Str(Rw + 1)
            Dim dt As DataTable
            '   -----------------------
            DataTools.CurrentCommand = StringTable.GetString(-1927834372) & Trim(sRw) & StringTable.GetString(-1927834486) & Trim(sNext) & StringTable.GetString(-1927834469) & Trim(sRw) & StringTable.GetString(-1927834486) & Trim(sNext) & String.Empty
            dt = DataTools.QueryTable(DataTools.CurrentCommand)
            '   --------------
            Dim F_02 As Integer = 0
            ' The same command also yields F_02, which sets how many rows are built. dt must
            ' therefore hold at least F_02 rows, because the loop indexes dt up to F_02−1.
            DataTools.ReadLongValue(DataTools.CurrentCommand, F_02)
            '   ----------
            Rw = Rw + 1
            sRw = Str(Rw)
            sNext = Str(Rw + 1)
            '   ------------------------
            Dim txt As String = StringTable.GetString(-1927834547) & Trim(sRw)
            Dim ftr As String = StringTable.GetString(-1927834530)
            Dim newDataTab As New DataTable()
            newDataTab.Columns.Add(txt)
            newDataTab.Columns.Add(ftr)
            '   ----------
            Dim ID_09 As String
            ' The third column is typed through Type.GetType on a table string and holds the count
            ' of detail rows.
            newDataTab.Columns.Add(StringTable.GetString(-1927834519), Type.GetType(StringTable.GetString(-1927862185)))
            newDataTab.Columns.Add(StringTable.GetString(-1927864060))
            Rw = Rw - 1
            sRw = Str(Rw)
            '   ----------
            For DetailRowIndex = 0 To F_02 - 1
                Dim NewRw As DataRow = newDataTab.NewRow
                '   -------------- Column 01
                If DetailRowIndex < 9 Then
                    ID_09 = StringTable.GetString(-1927862557) & Format(Trim(Str(DetailRowIndex + 1)), String.Empty)
                Else
                    ID_09 = Format(Trim(Str(DetailRowIndex + 1)), String.Empty)
                End If
                NewRw(txt) = StringTable.GetString(-1927834497) & ID_09
                '   -------------- Column 02
                If dt.Rows(DetailRowIndex).Item(1) < 9 Then
                    ID_09 = StringTable.GetString(-1927862557) & Format(Trim(dt.Rows(DetailRowIndex).Item(1) + 1), String.Empty)
                Else
                    ID_09 = Format(Trim(Str(dt.Rows(DetailRowIndex).Item(1) + 1)), String.Empty)
                End If
                NewRw(ftr) = StringTable.GetString(-1927834497) & ID_09
                '   -------------
                DataTools.CurrentCommand = StringTable.GetString(-1927834372) & Trim(sRw) & StringTable.GetString(-1927834610) & Trim(sRw) & StringTable.GetString(-1927871041) & DetailRowIndex & StringTable.GetString(-1927834170)
                Dim dt_02 As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
                '   -------------- Column 03
                Dim ID As String = Str(DetailRowIndex)
                '   ------------------
                NewRw(StringTable.GetString(-1927834519)) = dt_02.Rows.Count
                '   ----------
                For _rowIndex = 0 To dt_02.Rows.Count - 1
                    ' The fourth column collects, for each detail row, its uppercased item 1, a
                    ' separator, the trimmed item 2 number and a terminating string.
                    NewRw(StringTable.GetString(-1927864060)) += UCase(dt_02.Rows(_rowIndex).Item(1)) & StringTable.GetString(-1927855088) & Trim(Str(dt_02.Rows(_rowIndex).Item(2))) & StringTable.GetString(-1927864097)
                Next _rowIndex
                '   --------------
                newDataTab.Rows.Add(NewRw)
            Next DetailRowIndex

            ' The grid is unbound and cleared before the new table is attached, for the same
            ' reason as in the word grid.
            GetResultsGrid().DataSource = Nothing
            GetResultsGrid().Rows.Clear()
            GetResultsGrid().DataSource = newDataTab
            '   ----------------
            GetResultsGrid().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The fourth column is set to 3000 px wide so the long joined text shows.
            GetResultsGrid().Columns(3).Width = 3000
            GetResultsGrid().Refresh()
            GetChart().Visible = False
            '   -----------------
            GetSidePanel().Visible = True
            Cursor.Current = Cursors.Default
            '   ----------

        End If

    End Sub

    ''' <summary>
    ''' Builds a column list from a probe query, whose column count minus 3 gives the last index. A
    ''' 6-column result gives Ultimo_01 = 3, so four prefix-plus-index entries are joined. The last
    ''' two characters are then cut off, which assumes the separator is two characters long.
    ''' MsDat_11 is only read, never changed.
    ''' </summary>
    Private Sub FormatResultGrid(ByRef MsDat_11 As String)
        Dim KeyCol As Short = 0
        Dim Vl_01 As Double
        Dim dt_01 As DataTable
        Dim K2 As Integer
        Dim FV_01 As String
        Dim Posz_01 As Integer
        Dim Ultimo_01 As Short

        DataTools.StatusFlag = False
        DataTools.CurrentCommand = StringTable.GetString(-1927834130)
        Dim dt As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
        Ultimo_01 = dt.Columns.Count - 3
        FV_01 = String.Empty
        For _rowIndex = 0 To Ultimo_01
            FV_01 += StringTable.GetString(-1927834497) & Trim(Str(_rowIndex)) & StringTable.GetString(-1927847568)
        Next _rowIndex
        FV_01 = Strings.Left(FV_01, Len(FV_01) - 2)
        DataTools.CurrentCommand = StringTable.GetString(-1927834221) & FV_01 & StringTable.GetString(-1927834294)
        dt_01 = DataTools.QueryTable(DataTools.CurrentCommand)
        '   -------------------------
        DataTools.CurrentCommand = StringTable.GetString(-1927834265)
        Vl_01 = 0
        ' Vl_01 is the divisor for the added share column. Each row's value in a named column is
        ' divided by it and formatted with a table pattern.
        DataTools.ReadDoubleValue(DataTools.CurrentCommand, Vl_01)
        dt_01.Columns.Add(StringTable.GetString(-1927834351))
        For _rowIndex = 0 To dt_01.Rows.Count - 1
            dt_01.Rows(_rowIndex).Item(StringTable.GetString(-1927820605)) = UCase(dt_01.Rows(_rowIndex).Item(StringTable.GetString(-1927820605)))
            dt_01.Rows(_rowIndex).Item(StringTable.GetString(-1927834351)) = Format(dt_01.Rows(_rowIndex).Item(StringTable.GetString(-1927834332)) / Vl_01, StringTable.GetString(-1927840687))
            ' Adds 1 to each of columns 0 through Count−4. A 7-column table updates columns 0 to
            ' 3.
            For _columnIndex = 0 To dt_01.Columns.Count - 4
                dt_01.Rows(_rowIndex).Item(_columnIndex) += 1
            Next _columnIndex
        Next _rowIndex
        GetResultsGrid().DataSource = Nothing
        GetResultsGrid().Rows.Clear()
        GetResultsGrid().DataSource = dt_01
        '   --------------
        Posz_01 = 0
        ' Posz_01 is read only in ViewMode 4. Outside ViewModes 3 and 4, column 1's header
        ' therefore starts with " 0".
        If DataTools.ViewMode = 4 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927834327)
            DataTools.ReadLongValue(DataTools.CurrentCommand, Posz_01)
        End If

        If DataTools.ViewMode = 3 Then
            GetResultsGrid().Columns(0).HeaderText = StringTable.GetString(-1927832851)
        Else
            GetResultsGrid().Columns(0).HeaderText = StringTable.GetString(-1927832837)
            GetResultsGrid().Columns(1).HeaderText = Str(Posz_01) & StringTable.GetString(-1927832937)
        End If
        GetResultsGrid().Columns(dt.Columns.Count - 1).HeaderText = StringTable.GetString(-1927832923)
        '   -----------
        GetResultsGrid().Columns(dt.Columns.Count - 2).Width = 250
        GetResultsGrid().Columns(dt.Columns.Count).Width = 250
        ' Each column is right-aligned. A column whose header begins with the prefix string is
        ' renamed to a label plus its trailing number plus one. For example, a header ending in
        ' "12" becomes label & "13", with a leading table character dropped first. KeyCol records
        ' the column whose header equals a table string.
        For _rowIndex = 0 To GetResultsGrid().Columns.Count - 1
            Dim Pre_01 As String = Strings.Left(GetResultsGrid().Columns(_rowIndex).HeaderText, 8)
            Dim Pre_02 As String = Strings.Right(GetResultsGrid().Columns(_rowIndex).HeaderText, 2)
            If Strings.Left(Pre_02, 1) = StringTable.GetString(-1927842872) Then Pre_02 = Strings.Right(Pre_02, Len(Pre_02) - 1)
            Dim Pre_03 As Integer = Val(Pre_02)
            Pre_03 = Pre_03 + 1
            If Pre_01 = StringTable.GetString(-1927834497) Then
                GetResultsGrid().Columns(_rowIndex).HeaderText = StringTable.GetString(-1927834547) & Trim(Str(Pre_03))
            End If
            If GetResultsGrid().Columns(_rowIndex).HeaderText = StringTable.GetString(-1927820605) Then KeyCol = _rowIndex
            GetResultsGrid().Columns(_rowIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next _rowIndex
        GetResultsGrid().Columns(dt.Columns.Count).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        '   -----------
        GetResultsGrid().Rows(0).Cells(dt.Columns.Count - 2).Style.BackColor = Drawing.Color.LightGreen
        For _rowIndex = 1 To GetResultsGrid().Rows.Count - 1
            If GetResultsGrid().Rows(_rowIndex).Cells(dt.Columns.Count - 3).Value <> GetResultsGrid().Rows(_rowIndex - 1).Cells(dt.Columns.Count - 3).Value Then
                GetResultsGrid().Rows(_rowIndex).Cells(dt.Columns.Count - 2).Style.BackColor = Drawing.Color.LightGreen
            End If
        Next _rowIndex

        ' Column-wide defaults are set as well: column 0 is yellow and column Count−3 is green.
        GetResultsGrid().Columns(0).DefaultCellStyle.BackColor = Drawing.Color.Yellow
        GetResultsGrid().Columns(dt.Columns.Count - 3).DefaultCellStyle.BackColor = Drawing.Color.LightGreen
        '   ----------
        If MsDat_11 <> String.Empty Then
            For K2 = 0 To GetResultsGrid().Rows.Count - 1
                If UCase(GetResultsGrid().Rows(K2).Cells(KeyCol).Value) = UCase(MsDat_11) Then
                    '   Scroll to Keyword ------
                    Dim Vwc As Int64 = K2
                    GetResultsGrid().CurrentCell = GetResultsGrid().Rows(Vwc).Cells(1)
                    BuildChartData(MsDat_11)
                    _labels(8) = String.Empty
                    Exit For
                End If
            Next K2
        End If

        GetResultsGrid().Refresh()
        ' As in LoadReportTable, the grid stays visible while the main chart is hidden and the
        ' side panel shown.
        GetChart().Visible = False
        GetSidePanel().Visible = True

    End Sub


#End Region


#End Region


End Class
