' Fills the WordIndex grid with query results and builds the instruction texts and label layout
' around it, all driven by shared values in DataTools. LoadResultGrid picks one query when
' AnalysisMode is 1, or a two-group query assembled from dqg(1) and dqg(2) otherwise. Either way
' it may insert a computed column at index 5, then sets alignment, formats and widths on the bound
' grid. RefreshDisplay picks texts and positions according to LanguageCodes(12); its third branch
' hides WordIndex and shows DataGridView2 through DataGridView5. Both methods overwrite
' DataTools.CurrentCommand or the caption fields, so the last call wins.
Namespace GalleFen
    Partial Public Class FormTabTables
        Inherits Form

        ''' <summary>
        ''' Binds a DataTable to WordIndex and then styles it. Every styling step indexes columns 0
        ''' to 4, and sometimes 5, so the query must return at least five columns.
        ''' </summary>
        Private Sub LoadResultGrid()
            Dim Livello#, PercLevel#, Freq&
            Dim Percent1#, Percent2#
            Dim CTab As DataTable, DC As DataColumn, CTab2 As DataTable
            Dim colarray() As String
            ' Any AnalysisMode other than 1 is handled as the two-group case.
            If DataTools.AnalysisMode = 1 Then
                ' A dpc of 2 takes precedence over LanguageIndex when choosing the query.
                If DataTools.dpc = 2 Then
                    DataTools.CurrentCommand = StringTable.bst(-1928249060)
                ElseIf DataTools.LanguageIndex = 1 Then
                    DataTools.CurrentCommand = StringTable.bst(-1928247636)
                Else
                    DataTools.CurrentCommand = StringTable.bst(-1928247770)
                End If
                ' Tabella principale
                CTab = DataTools.GetDataTable(DataTools.CurrentCommand)
                ' When dpc is 2 no extra column is added, and the column-5 styling at the end is
                ' skipped for the same condition.
                If Not DataTools.dpc = 2 Then
                    DC = New DataColumn
                    DC.ColumnName = StringTable.bst(-1928247409)
                    CTab.Columns.Add(DC)
                    ' Moving the new column to ordinal 5 shifts any later query columns one place
                    ' to the right, and the loop below writes to Item(5) relying on this position.
                    DC.SetOrdinal(5)
                    ' With zero rows Freq is 0, so the loop runs from 0 to -1 and does nothing.
                    Livello = 0 : PercLevel = 0 : Freq = CTab.Rows.Count
                    For _rowIndex = 0 To Freq - 1
                        ' The cell value is converted implicitly to Double, so a null or
                        ' non-numeric value in column 4 would raise an error here.
                        Livello = CTab.Rows(_rowIndex).Item(4)
                        PercLevel = 1
                        Percent1 = StatisticsCalculator.ComputeProbability(PercLevel, Livello)
                        ' The stored value is the complement of ComputeProbability(1, Livello). For
                        ' example, if it returns 0.25, the cell gets 0.75.
                        Percent1 = 1 - Percent1
                        ' The new DataColumn has no DataType set, so it is a String column and
                        ' holds the already formatted text rather than a number.
                        CTab.Rows(_rowIndex).Item(5) = Format(Percent1, StringTable.bst(-1927840687))
                    Next
                End If
                ' metto la tabella
                GetWordIndex().DataSource = CTab
                ' The header is replaced after binding, because binding sets it from the query's
                ' column name.
                GetWordIndex().Columns(0).HeaderCell.Value = StringTable.bst(-1928247407)
            Else ' se ci sono due gruppi di dati
                ' If either group name is empty the method returns before binding, so the grid
                ' keeps whatever it showed before. Or evaluates both sides.
                If DataTools.dqg(1) = "" Or DataTools.dqg(2) = "" Then Exit Sub
                ' filtrati
                colarray = {StringTable.bst(-1928247386), DataTools.dqg(1), StringTable.bst(-1928247457), DataTools.dqg(2), StringTable.bst(-1928247548), DataTools.dqg(1), StringTable.bst(-1928248186), DataTools.dqg(2), StringTable.bst(-1928248148)}
                DataTools.CurrentCommand = String.Concat(colarray)
                CTab2 = DataTools.GetDataTable(DataTools.CurrentCommand)
                DC = New DataColumn
                DC.ColumnName = StringTable.bst(-1928247409)
                CTab2.Columns.Add(DC)
                ' Same placement rule as the single-set case: the loop writes into Item(5).
                DC.SetOrdinal(5)
                Livello = 0 : PercLevel = 0 : Freq = CTab2.Rows.Count
                For _rowIndex = 0 To Freq - 1
                    Livello = CTab2.Rows(_rowIndex).Item(4)
                    PercLevel = 1
                    Percent2 = StatisticsCalculator.ComputeProbability(PercLevel, Livello)
                    ' As in the single-set branch, the complement of ComputeProbability(1, column
                    ' 4) is stored.
                    Percent2 = 1 - Percent2
                    CTab2.Rows(_rowIndex).Item(5) = Format(Percent2, StringTable.bst(-1927840687))
                Next
                'metto la tabella in griglia
                GetWordIndex().DataSource = CTab2
                ' The two-group case uses a different first-column header from the single-set
                ' case.
                GetWordIndex().Columns(0).HeaderCell.Value = StringTable.bst(-1927863618)
            End If

            ' Columns 1 to 4 are right-aligned in both modes. Only the column formats differ.
            GetWordIndex().Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GetWordIndex().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GetWordIndex().Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GetWordIndex().Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If DataTools.AnalysisMode = 1 Then
                ' Column 1 gets the numeric format only in single-set mode. Column 4 gets it in
                ' both.
                GetWordIndex().Columns(1).DefaultCellStyle.Format = StringTable.bst(-1927840687)
            End If
            GetWordIndex().Columns(4).DefaultCellStyle.Format = StringTable.bst(-1927840687)
            If DataTools.AnalysisMode = 1 Then
                ' Widths are fractions of the grid width; the Double result is converted to
                ' Integer. With a 800-pixel grid, mode 1 gives 300 plus four columns of 100, and
                ' with column 5 the total is 800.
                GetWordIndex().Columns(0).Width = GetWordIndex().Width * 3 / 8
                GetWordIndex().Columns(1).Width = GetWordIndex().Width * 1 / 8
                GetWordIndex().Columns(2).Width = GetWordIndex().Width * 1 / 8
                GetWordIndex().Columns(3).Width = GetWordIndex().Width * 1 / 8
                GetWordIndex().Columns(4).Width = GetWordIndex().Width * 1 / 8
            Else
                ' In the two-group case columns 1 and 2 are widened to 1.25/8. With an 800-pixel
                ' grid that is 300, 125, 125, 100, 100, plus 100 for column 5, so the total is 850
                ' and exceeds the grid width.
                GetWordIndex().Columns(0).Width = GetWordIndex().Width * 3 / 8
                GetWordIndex().Columns(1).Width = GetWordIndex().Width * 1.25 / 8
                GetWordIndex().Columns(2).Width = GetWordIndex().Width * 1.25 / 8
                GetWordIndex().Columns(3).Width = GetWordIndex().Width * 1 / 8
                GetWordIndex().Columns(4).Width = GetWordIndex().Width * 1 / 8
            End If
            GetWordIndex().Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            GetWordIndex().Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            GetWordIndex().Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            GetWordIndex().Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            GetWordIndex().Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Column 5 is styled only under the same dpc test used for adding it in single-set
            ' mode. In two-group mode the column exists regardless of dpc but is styled only when
            ' dpc is not 2.
            If Not DataTools.dpc = 2 Then
                GetWordIndex().Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                GetWordIndex().Columns(5).DefaultCellStyle.Format = StringTable.bst(-1927840687)
                GetWordIndex().Columns(5).Width = GetWordIndex().Width * 1 / 8
                GetWordIndex().Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        End Sub

        ''' <summary>
        ''' Sets CaptionText, _captionText, _captionText2 and _fourthText, colours and positions the
        ''' labels, and in one branch switches the visible grids. If LanguageCodes(12) matches none
        ''' of the three compared strings, only LettForm is computed and nothing on screen changes.
        ''' </summary>
        Private Sub RefreshDisplay()
            Dim LettForm$ = String.Empty, formlang$
            ' Veicola istruzioni ed informazioni sulla specifica tabella

            Select Case DataTools.LanguageIndex
                ' LanguageIndex values 1 to 4 each pick a suffix, and anything else uses a
                ' fallback. LettForm is used only in the first branch when doz(49) is 0.
                Case 1
                    LettForm = StringTable.bst(-1928248210)
                Case 2
                    LettForm = StringTable.bst(-1928248294)
                Case 3
                    LettForm = StringTable.bst(-1928247854)
                Case 4
                    LettForm = StringTable.bst(-1928247821)
                Case Else
                    LettForm = StringTable.bst(-1927871855)
            End Select

            ' ISTRUZIONI
            formlang = DataTools.LanguageCodes(12)
            If formlang = StringTable.bst(-1927824893) Then
                CaptionText = DataTools.Messages(1470)
                Istruisci.ForeColor = ColorTranslator.FromOle(&HC00000)
                ' A zero doz(49) appends LettForm. A nonzero value is embedded as a number
                ' instead, with Trim removing the leading space that Str adds to non-negative
                ' values.
                If DataTools.doz(49) = 0 Then
                    _captionText = DataTools.Messages(1471) & StringTable.bst(-1927971227) & DataTools.Messages(1303) & StringTable.bst(-1927871041) & DataTools.Messages(1472) & LettForm
                Else
                    _captionText = DataTools.Messages(1471) & StringTable.bst(-1927971227) & DataTools.Messages(1303) & StringTable.bst(-1927871041) & DataTools.Messages(1472) & StringTable.bst(-1928247893) & Trim(Str(DataTools.doz(49))) & StringTable.bst(-1927846139) & LCase(DataTools.Messages(672)) & StringTable.bst(-1927847559)
                End If
                ' Labels are stacked 15 pixels apart: LabSpiega sits 15 below Istruisci2.Top and
                ' Information1 15 below LabSpiega.
                Istruisci2.Height = 15
                If DataTools.dpc = 2 Then
                    ' With dpc 2 the second caption is shorter and omits the Messages(1302) and
                    ' Messages(322) parts.
                    _captionText2 = DataTools.Messages(1446) & StringTable.bst(-1928170730) & DataTools.Messages(795) & StringTable.bst(-1928247994)
                Else
                    _captionText2 = DataTools.Messages(1446) & StringTable.bst(-1928170730) & DataTools.Messages(795) & StringTable.bst(-1927855088) & DataTools.Messages(1302) & StringTable.bst(-1927871041) & UCase(DataTools.Messages(322)) & StringTable.bst(-1927847559)
                End If
                Information1.ForeColor = ColorTranslator.FromOle(&HC00000)
                Information1.Refresh()
                ' Str keeps a leading space for non-negative numbers, so _firstValue and
                ' _columnCount appear with a space before them.
                _fourthText = DataTools.Messages(1300) & StringTable.bst(-1927909407) & UCase(DataTools.LanguageCodes(4)) & StringTable.bst(-1928247962) & Str(_firstValue) & StringTable.bst(-1928247960) & DataTools.Messages(1303) & StringTable.bst(-1927871654) & Str(_columnCount)
                LabSpiega.Left = Istruisci.Left
                LabSpiega.Top = Istruisci2.Top + 15
                Information1.Left = Istruisci.Left
                Information1.Top = LabSpiega.Top + 15
            ElseIf formlang = StringTable.bst(-1927821383) Then
                CaptionText = DataTools.Messages(1470)
                Istruisci.ForeColor = ColorTranslator.FromOle(&HC00000)
                _captionText = DataTools.Messages(1471) & StringTable.bst(-1927971227) & DataTools.Messages(1303) & StringTable.bst(-1927871041) & DataTools.Messages(1472)
                Istruisci2.Height = 15
                LabSpiega.Left = Istruisci.Left
                LabSpiega.Top = Istruisci2.Top + 15
                ' Reports each group name together with its dpd count, dqg(1) with dpd(1) and
                ' dqg(2) with dpd(2).
                _fourthText = StringTable.bst(-1928247939) & DataTools.dqg(1) & StringTable.bst(-1927847568) & DataTools.Messages(1303) & StringTable.bst(-1927971759) & Str(DataTools.dpd(1)) & StringTable.bst(-1928248064) & DataTools.dqg(2) & StringTable.bst(-1927847568) & DataTools.Messages(1303) & StringTable.bst(-1927971759) & Str(DataTools.dpd(2))
                LabSpiega.Height = 15
                Information1.Top = LabSpiega.Top + 15
                Information1.Left = Istruisci.Left
                _captionText2 = DataTools.Messages(1446) & StringTable.bst(-1928170730) & DataTools.Messages(795) & StringTable.bst(-1928248043) & LCase(DataTools.Messages(322)) & StringTable.bst(-1927847559)
                Information1.ForeColor = ColorTranslator.FromOle(&HC00000)
                Information1.Refresh()
            ElseIf formlang = StringTable.bst(-1927992223) Then
                ' This branch sets the form title directly, not CaptionText.
                Me.Text = DataTools.Messages(1052)
                Dim add1$ = Nothing, add2$ = Nothing
                ' Only when dpc is 3 do the two texts use different extensions. Otherwise both use
                ' FileExtensions(1).
                If DataTools.dpc = 3 Then
                    add1 = UCase(DataTools.Messages(1703)) & StringTable.bst(-1927843113) & DataTools.FileExtensions(1)
                    add2 = UCase(DataTools.Messages(1704)) & StringTable.bst(-1927843113) & DataTools.FileExtensions(2)
                Else
                    add1 = UCase(DataTools.Messages(1705)) & StringTable.bst(-1927843113) & DataTools.FileExtensions(1)
                    add2 = UCase(DataTools.Messages(1706)) & StringTable.bst(-1927843113) & DataTools.FileExtensions(1)
                End If
                _captionText = UCase(DataTools.Messages(302)) & StringTable.bst(-1928248028) & DataTools.LanguageCodes(3) & StringTable.bst(-1927838482)
                Istruisci2.Top = 10
                Istruisci2.Left = 1
                ' Here CaptionText takes add1 and _captionText2 takes add2. _captionText is set
                ' above and replaced below when dpc is 3.
                CaptionText = add1
                Istruisci.Left = 1
                Istruisci.Top = 30
                _captionText2 = add2
                If DataTools.dpc = 3 Then
                    _captionText = UCase(DataTools.Messages(303)) & StringTable.bst(-1927824847) & DataTools.FileExtensions(1) & StringTable.bst(-1927843113) & DataTools.FileExtensions(2)
                End If
                Information1.Top = 50
                Information1.Left = 1
                GetTabControl1().TabPages.Item(0).Text = DataTools.Messages(988)
                GetTabControl1().TabPages.Item(1).Text = DataTools.Messages(987)
                ' Only the grids on the currently selected tab get their headers set, so after a
                ' tab change this method must run again to label the others.
                If GetTabControl1().SelectedIndex = 0 Then
                    If DataTools.dpc = 3 Then
                        GetDataGridView2().Columns(0).HeaderText = DataTools.FileExtensions(1) & StringTable.bst(-1928248017)
                        GetDataGridView3().Columns(0).HeaderText = DataTools.FileExtensions(2) & StringTable.bst(-1928248017)
                    Else
                        GetDataGridView2().Columns(0).HeaderText = DataTools.LanguageCodes(3) & StringTable.bst(-1928248017)
                        GetDataGridView3().Columns(0).HeaderText = DataTools.LanguageCodes(3) & StringTable.bst(-1928248014)
                    End If
                Else
                    If DataTools.dpc = 3 Then
                        GetDataGridView4().Columns(0).HeaderText = DataTools.FileExtensions(1)
                        GetDataGridView5().Columns(0).HeaderText = DataTools.FileExtensions(2)
                    Else
                        ' When dpc is not 3, DataGridView5 keeps its existing header.
                        GetDataGridView4().Columns(0).HeaderText = DataTools.LanguageCodes(3)
                    End If
                End If
                ' WordIndex is hidden and all four other grids are shown before the dpd(15) check
                ' may hide one again.
                GetWordIndex().Visible = False
                GetDataGridView2().Visible = True
                GetDataGridView3().Visible = True
                GetDataGridView4().Visible = True
                GetDataGridView5().Visible = True
                ' A dpd(15) of 1 replaces CaptionText with the same message used for the second
                ' tab's title. It also hides DataGridView5 unless dpc is 3.
                If DataTools.dpd(15) = 1 Then
                    CaptionText = DataTools.Messages(987)
                    If Not DataTools.dpc = 3 Then
                        GetDataGridView5().Visible = False
                    End If
                End If
            End If
        End Sub

    End Class
End Namespace
