' Fills the form's result grids from query results and lays them out. LoadTables clears
' DataGridView2 and DataGridView3, then, depending on DataTools flags, either binds DataGridView4
' and DataGridView5 directly or builds two commands, loads each through DataTools.GetDataTable,
' hands the tables to ReportExporter.FillProbabilityColumn and binds them before
' ArrangeProximityGrids runs. BindResults works from Combo1 and the drk, dqw and dqm flags: it may
' run a setup command, loads tables, adds a computed column to each, binds and sizes the grids,
' then turns per-bin weights into percentages for _captionText and places the labels. Both methods
' hold every command's text in DataTools.CurrentCommand, so each query must be built right before
' the call that runs it.
Namespace GalleFen
Partial Public Class FormTabTables
    Inherits System.Windows.Forms.Form

    Private Sub LoadTables()

        ' The wait cursor stays until the reset at the end of the method.
        Cursor.Current = Cursors.WaitCursor
        Dim cy As Single
        Dim cel As Single
        ' cy is 3.84 when dqg(50) matches this table string and 1.96 otherwise. cel is its
        ' negation, so the first case gives -3.84.
        If DataTools.dqg(50) = StringTable.bst(-1928003274) Then
            cy = 3.84
        Else
            cy = 1.96
        End If
        cel = cy * -1
        ' DataSource is cleared before Rows.Clear because a DataGridView throws
        ' InvalidOperationException when rows are cleared while it is data-bound.
        DataGridView2.DataSource = Nothing
        DataGridView2.Rows.Clear()
        DataGridView3.DataSource = Nothing
        DataGridView3.Rows.Clear()
        ' When dpd(15) is 1, the tables go to DataGridView4 and DataGridView5. For any other value
        ' they go to DataGridView2 and DataGridView3.
        If DataTools.dpd(15) = 1 Then
            ' When dqg(49) matches, a single command built around LanguageCodes(2) and
            ' LanguageCodes(3) fills DataGridView4, and DataGridView5 is hidden further down.
            ' Otherwise two fixed commands fill DataGridView4 and DataGridView5.
            If DataTools.dqg(49) = StringTable.bst(-1927942825) Then
                DataTools.CurrentCommand = StringTable.bst(-1928259057) & DataTools.LanguageCodes(2) & StringTable.bst(-1928258783) _
                    & DataTools.LanguageCodes(3) & StringTable.bst(-1928258764)
                Dim Tab3 As DataTable
                Tab3 = DataTools.GetDataTable(DataTools.CurrentCommand)
                DataGridView4.DataSource = Tab3
            Else
                DataTools.CurrentCommand = StringTable.bst(-1928259500)
                Dim Tab4 As DataTable
                Tab4 = DataTools.GetDataTable(DataTools.CurrentCommand)
                DataGridView4.DataSource = Tab4

                DataTools.CurrentCommand = StringTable.bst(-1928259523)
                Dim TabVa As DataTable
                TabVa = DataTools.GetDataTable(DataTools.CurrentCommand)
                DataGridView5.DataSource = TabVa
            End If
            DataGridView4.Width = LayoutOffsets(1)
            DataGridView5.Width = LayoutOffsets(1)
            ' DataGridView5 columns are styled only in the branch that bound it. This relies on
            ' that table having at least two columns.
            If DataTools.dqg(49) <> StringTable.bst(-1927942825) Then
                DataGridView5.Columns(0).Width = DataGridView5.Width * 65 / 100
                DataGridView5.Columns(1).Width = DataGridView5.Width * 25 / 100
                DataGridView5.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DataGridView5.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            ' Columns take 65% and 25% of the grid width. A 400-pixel grid gives 260 and 100,
            ' leaving 10% spare.
            DataGridView4.Columns(0).Width = DataGridView4.Width * 65 / 100
            DataGridView4.Columns(1).Width = DataGridView4.Width * 25 / 100
            DataGridView4.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DataGridView4.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView4.Refresh()
            DataGridView5.Refresh()

            If DataTools.dqg(49) = StringTable.bst(-1927942825) Then DataGridView5.Visible = False Else DataGridView5.Visible = True

        Else
            Dim TabVar As DataTable
            Dim TabVal As DataTable
            ' There are four command pairs, one for each combination of dqg(49) and dqg(50). Each
            ' command interleaves fixed table strings with a code. With dqg(49) matching,
            ' LanguageCodes(3) is used for both tables. Otherwise FileExtensions(1) is used for
            ' the first table and FileExtensions(2) for the second.
            If DataTools.dqg(49) = StringTable.bst(-1927942825) Then
                If DataTools.dqg(50) = StringTable.bst(-1928003274) Then
                    DataTools.CurrentCommand = StringTable.bst(-1928259168) & DataTools.LanguageCodes(3) & StringTable.bst(-1928259235) _
                        & DataTools.LanguageCodes(3) & StringTable.bst(-1928259318) & DataTools.LanguageCodes(3) _
                        & StringTable.bst(-1928257979) & DataTools.LanguageCodes(3) & StringTable.bst(-1928257950)
                    TabVar = DataTools.GetDataTable(DataTools.CurrentCommand)
                    ' FillProbabilityColumn runs before binding, so the grid receives the table as
                    ' that call leaves it.
                    ReportExporter.FillProbabilityColumn(TabVar)
                    DataGridView2.DataSource = TabVar
                    DataTools.CurrentCommand = StringTable.bst(-1928259168) & DataTools.LanguageCodes(3) & StringTable.bst(-1928259235) _
                        & DataTools.LanguageCodes(3) & StringTable.bst(-1928259318) & DataTools.LanguageCodes(3) _
                        & StringTable.bst(-1928258030) & DataTools.LanguageCodes(3) & StringTable.bst(-1928257992)
                    TabVal = DataTools.GetDataTable(DataTools.CurrentCommand)
                    ReportExporter.FillProbabilityColumn(TabVal)
                    DataGridView3.DataSource = TabVal
                Else
                    DataTools.CurrentCommand = StringTable.bst(-1928259168) & DataTools.LanguageCodes(3) & StringTable.bst(-1928257553) _
                        & DataTools.LanguageCodes(3) & StringTable.bst(-1928257635) & DataTools.LanguageCodes(3) _
                        & StringTable.bst(-1928258359) & DataTools.LanguageCodes(3) & StringTable.bst(-1928258314)
                    TabVar = DataTools.GetDataTable(DataTools.CurrentCommand)
                    ReportExporter.FillProbabilityColumn(TabVar)
                    DataGridView2.DataSource = TabVar
                    DataTools.CurrentCommand = StringTable.bst(-1928259168) & DataTools.LanguageCodes(3) & StringTable.bst(-1928257553) _
                        & DataTools.LanguageCodes(3) & StringTable.bst(-1928257635) & DataTools.LanguageCodes(3) _
                        & StringTable.bst(-1928258393) & DataTools.LanguageCodes(3) & StringTable.bst(-1928258484)
                    TabVal = DataTools.GetDataTable(DataTools.CurrentCommand)
                    ReportExporter.FillProbabilityColumn(TabVal)
                    DataGridView3.DataSource = TabVal

                End If
                ' The grids are arranged only after both are bound, so ArrangeProximityGrids sees
                ' their final data.
                ArrangeProximityGrids()

            Else

                If DataTools.dqg(50) = StringTable.bst(-1928003274) Then
                    DataTools.CurrentCommand = StringTable.bst(-1928259168) & DataTools.FileExtensions(1) & StringTable.bst(-1928259235) _
                        & DataTools.FileExtensions(1) & StringTable.bst(-1928259318) & DataTools.FileExtensions(1) _
                        & StringTable.bst(-1928257979) & DataTools.FileExtensions(1) & StringTable.bst(-1928258435)
                    TabVar = DataTools.GetDataTable(DataTools.CurrentCommand)
                    ReportExporter.FillProbabilityColumn(TabVar)
                    DataGridView2.DataSource = TabVar

                    DataTools.CurrentCommand = StringTable.bst(-1928259168) & DataTools.FileExtensions(2) & StringTable.bst(-1928259235) _
                        & DataTools.FileExtensions(2) & StringTable.bst(-1928259318) & DataTools.FileExtensions(2) _
                        & StringTable.bst(-1928257979) & DataTools.FileExtensions(2) & StringTable.bst(-1928257950)
                    TabVal = DataTools.GetDataTable(DataTools.CurrentCommand)
                    ReportExporter.FillProbabilityColumn(TabVal)
                    DataGridView3.DataSource = TabVal
                Else
                    DataTools.CurrentCommand = StringTable.bst(-1928259168) & DataTools.FileExtensions(1) & StringTable.bst(-1928257553) _
                        & DataTools.FileExtensions(1) & StringTable.bst(-1928257635) & DataTools.FileExtensions(1) _
                        & StringTable.bst(-1928258514) & DataTools.FileExtensions(1) & StringTable.bst(-1928258314)
                    TabVar = DataTools.GetDataTable(DataTools.CurrentCommand)
                    ReportExporter.FillProbabilityColumn(TabVar)
                    DataGridView2.DataSource = TabVar

                    DataTools.CurrentCommand = StringTable.bst(-1928259168) & DataTools.FileExtensions(2) & StringTable.bst(-1928257553) _
                        & DataTools.FileExtensions(2) & StringTable.bst(-1928257635) & DataTools.FileExtensions(2) _
                        & StringTable.bst(-1928258092) & DataTools.FileExtensions(2) & StringTable.bst(-1928258314)
                    TabVal = DataTools.GetDataTable(DataTools.CurrentCommand)
                    ReportExporter.FillProbabilityColumn(TabVal)
                    DataGridView3.DataSource = TabVal
                End If

                ArrangeProximityGrids()

            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub BindResults()

        Dim Cb As String
        Dim Valore As Single
        Dim Value1 As Double
        Dim CCount As Double
        Dim Yates As Double
        Dim TotWeight As Integer
        Dim IntValue1 As Integer
        Dim Arr() As Double
        Dim C1 As Double
        Dim Value2 As Double
        Dim Tab1 As DataTable
        ' RSel has slots 0 to 500 for the column values copied from dtp1 below.
        Dim RSel(500) As String
        Combo1.Visible = True
        Dim SelValue As Double
        Dim CellCount As Integer
        Dim BinId As Short
        Dim RTot, TotOsserv As Double
        Dim WeiT As Integer
        ' Cb is the text of dpd(16). Str puts a leading space before non-negative numbers and Trim
        ' removes it, so 7 becomes "7".
        DataTools.CheckRegistrationValue(StringTable.bst(-1927976254))
        Cb = Trim(Str(DataTools.dpd(16)))
        If DataTools.drk <> 1 Then
            If DataTools.dqw = 1 Then
                ' Each dqm value from 1 to 4 picks one command. For any other value,
                ' CurrentCommand keeps its previous text and ExecuteCommand runs that text.
                If DataTools.dqm = 1 And DataTools.drc(1) <> "" Then
                    ' LTrim removes the space Str adds, so an item count of 3 is inserted as "3".
                    DataTools.CurrentCommand = StringTable.bst(-1928258063) & LTrim(Str(Combo1.Items.Count)) & StringTable.bst(-1928258211) _
                        & LTrim(Str(Combo1.Items.Count)) & StringTable.bst(-1928264967) & Trim(Cb) & StringTable.bst(-1928265085)
                End If
                If DataTools.dqm = 1 And DataTools.drc(1) = "" Then
                    DataTools.CurrentCommand = StringTable.bst(-1928265031) & Trim(Cb) & StringTable.bst(-1928264832)
                End If
                If DataTools.dqm = 2 Then
                    DataTools.CurrentCommand = StringTable.bst(-1928264782) & Trim(Cb) & StringTable.bst(-1928265485)
                End If
                If DataTools.dqm = 3 Then
                    DataTools.CurrentCommand = StringTable.bst(-1928265031) & Trim(Cb) & StringTable.bst(-1928264832)
                End If
                If DataTools.dqm = 4 Then
                    DataTools.CurrentCommand = StringTable.bst(-1928265550) & Trim(Cb) & StringTable.bst(-1928265085)
                End If

                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If
            ' dqw 2 mirrors the dqw 1 block, with Cb first prefixed by a table string. Here dqm 1
            ' with a non-empty drc(1) builds the same command as dqm 4, and dqm 1 with an empty
            ' drc(1) builds the same command as dqm 3.
            If DataTools.dqw = 2 Then
                Cb = StringTable.bst(-1927846139) & Cb
                If DataTools.dqm = 1 And DataTools.drc(1) <> "" Then
                    DataTools.CurrentCommand = StringTable.bst(-1928265342) & Trim(Cb) & StringTable.bst(-1928263977)
                End If
                If DataTools.dqm = 1 And DataTools.drc(1) = "" Then
                    DataTools.CurrentCommand = StringTable.bst(-1928264050) & Trim(Cb) & StringTable.bst(-1928263709)
                End If
                If DataTools.dqm = 2 Then DataTools.CurrentCommand = StringTable.bst(-1928263778) & Trim(Cb) & StringTable.bst(-1928264459)
                If DataTools.dqm = 3 Then DataTools.CurrentCommand = StringTable.bst(-1928264050) & Trim(Cb) & StringTable.bst(-1928263709)
                If DataTools.dqm = 4 Then DataTools.CurrentCommand = StringTable.bst(-1928265342) & Trim(Cb) & StringTable.bst(-1928263977)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If

            DataTools.CurrentCommand = StringTable.bst(-1928264523)
            Dim dtp1 As DataTable
            dtp1 = DataTools.GetDataTable(DataTools.CurrentCommand)

            ' Row values are copied from index 0. When the loop ends, _rowIndex equals
            ' dtp1.Rows.Count, so IntValue1 ends up holding the row count.
            For _rowIndex = 0 To dtp1.Rows.Count - 1
                RSel(_rowIndex) = dtp1.Rows(_rowIndex).Item(StringTable.bst(-1927820605))
            Next
            IntValue1 = _rowIndex

        End If
        If DataTools.drk <> 1 Then
            Try
                ' Val reads only the leading number in the combo text. "12abc" gives 12, and empty
                ' text gives 0.
                SelValue = Val(Combo1.Text)
                DataTools.CurrentCommand = StringTable.bst(-1928264595) & SelValue & StringTable.bst(-1928264256)
                Dim Tab4 As DataTable
                Tab4 = DataTools.GetDataTable(DataTools.CurrentCommand)
                ' The new column is the one at Item(2) only when the query returns exactly two
                ' columns, because Columns.Add appends at the end.
                Tab4.Columns.Add(StringTable.bst(-1928247409))

                C1 = 3.14159265358979
                For _rowIndex = 0 To Tab4.Rows.Count - 1
                    Valore = Tab4.Rows(_rowIndex).Item(1)
                    CCount = 0
                    Value1 = 0
                    Value1 = Valore
                    CCount = 1
                    ' Under VB precedence this is -(Value1^2)/2. The line after computes
                    ' 1/(2π)·e^Yates·2.15 and rounds it through the format string back into a
                    ' Double. Valore 0 gives about 0.3422, and Valore 1 gives about 0.0965 × 2.15
                    ' ≈ 0.2075.
                    Yates = Value1 ^ 2 * -1 / 2
                    Value2 = Format(1 / (2 * C1) * Math.Exp(Yates) * 2.15, StringTable.bst(-1927840687))
                    Tab4.Rows(_rowIndex).Item(2) = Value2
                Next
                DataGridView3.DataSource = Tab4
                DataGridView3.Visible = False
                ' Widths use floating division and are then rounded into the integer Width. The
                ' three columns take 90% of the grid.
                DataGridView3.Columns(0).Width = DataGridView3.Width * 50 / 100
                DataGridView3.Columns(1).Width = DataGridView3.Width * 20 / 100
                DataGridView3.Columns(2).Width = DataGridView3.Width * 20 / 100
                DataGridView3.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridView3.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridView3.Columns(1).DefaultCellStyle.Format = StringTable.bst(-1927840687)
                DataGridView3.Columns(2).DefaultCellStyle.Format = StringTable.bst(-1927840687)
                DataGridView3.Refresh()
                DataGridView3.Visible = True
                DataTools.CurrentCommand = StringTable.bst(-1928264206)
                Dim Tab5 As DataTable
                Tab5 = DataTools.GetDataTable(DataTools.CurrentCommand)

                DataGridView2.DataSource = Tab5
                DataGridView2.Visible = False
                ' With dqw 2, DataGridView2 is resized to LayoutOffsets(4) and DataGridView3 is
                ' moved to LayoutOffsets(5). Otherwise DataGridView2 keeps its width and uses a
                ' 60/25/15 split.
                If DataTools.dqw = 2 Then
                    DataGridView2.Width = LayoutOffsets(4)
                    DataGridView2.Columns(0).Width = DataGridView2.Width * 50 / 100
                    DataGridView2.Columns(1).Width = DataGridView2.Width * 20 / 100
                    DataGridView2.Columns(2).Width = DataGridView2.Width * 20 / 100
                    DataGridView3.Left = LayoutOffsets(5)
                Else
                    DataGridView2.Columns(0).Width = DataGridView2.Width * 60 / 100
                    DataGridView2.Columns(1).Width = DataGridView2.Width * 25 / 100
                    DataGridView2.Columns(2).Width = DataGridView2.Width * 15 / 100
                End If
                DataGridView2.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridView2.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridView2.Columns(2).DefaultCellStyle.Format = StringTable.bst(-1927840687)
                DataGridView3.Refresh()
                DataGridView2.Visible = True

                DataGridView3.Visible = True
            Catch ex As Exception
                ' Any failure in loading or styling is shown as a message, and the grids keep
                ' whatever state they had reached.
                MessageBox.Show(ex.Message)
            End Try

        Else
            Cb = Trim(Combo1.Text)
            ' BinId is a Short, so the number from Val must fit its range or the conversion
            ' throws. The quote doubling below lets the combo text sit inside a quoted literal in
            ' the command.
            BinId = Val(Cb)
            DataTools.CurrentCommand = StringTable.bst(-1928264405) & Replace(Cb, "'", "''") & StringTable.bst(-1928262930) _
                 & CInt(BinId) & StringTable.bst(-1928263158)
            Dim Tab3 As DataTable
            Tab3 = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' SetOrdinal(4) places the added column at index 4, where the loop writes. This holds
            ' only if the query returned at least four columns.
            Tab3.Columns.Add(StringTable.bst(-1928247409)).SetOrdinal(4)
            RTot = 0
            TotOsserv = 0
            CellCount = Tab3.Rows.Count
            ' Each row stores 1 minus ComputeProbability(1, Item(3)), formatted as text in the
            ' added column.
            For _rowIndex = 0 To CellCount - 1
                RTot = Tab3.Rows(_rowIndex).Item(3)
                TotOsserv = 1
                Yates = StatisticsCalculator.ComputeProbability(TotOsserv, RTot)
                Yates = 1 - Yates
                Tab3.Rows(_rowIndex).Item(4) = Format(Yates, StringTable.bst(-1927840687))
            Next
            Try
                DataGridView2.DataSource = Tab3
                DataGridView3.Visible = False

                ' The fixed 580-pixel width is split 40% plus four columns of 14%, which is 232
                ' and 81 pixels each, using 96% of the grid.
                DataGridView2.Width = 580
                With DataGridView2
                    .RowHeadersVisible = False
                    .Columns(0).HeaderCell.Value = DataTools.Messages(664)
                    .Columns(1).HeaderCell.Value = StringTable.bst(-1928250851)
                    .Columns(2).HeaderCell.Value = StringTable.bst(-1928250846)
                    .Columns(3).HeaderCell.Value = StringTable.bst(-1928250825)
                    .Columns(4).HeaderCell.Value = StringTable.bst(-1928247409)
                    .RowHeadersVisible = True
                End With

                DataGridView2.Columns(0).Width = DataGridView2.Width * 40 / 100
                DataGridView2.Columns(1).Width = DataGridView2.Width * 14 / 100
                DataGridView2.Columns(2).Width = DataGridView2.Width * 14 / 100
                DataGridView2.Columns(3).Width = DataGridView2.Width * 14 / 100
                DataGridView2.Columns(4).Width = DataGridView2.Width * 14 / 100
                DataGridView2.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridView2.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridView2.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridView2.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridView2.Columns(3).DefaultCellStyle.Format = StringTable.bst(-1927840687)
                DataGridView2.Columns(4).DefaultCellStyle.Format = StringTable.bst(-1927840687)
                DataGridView2.Visible = True

            Catch ex As Exception
            End Try

        End If
        ' Arr has indices 0 to dpb. Each bin id read from column 0 of Tab1 must fall in that
        ' range.
        Arr = New Double(DataTools.dpb) {}
        ' Both drk 1 cases load the same command. When drk is not 1 and dqm is outside 1 to 4,
        ' CurrentCommand still holds the text used for Tab5 (or the setup text on the drk 1 path),
        ' and that query is loaded again.
        If DataTools.drk = 1 And DataTools.dqw = 1 Then DataTools.CurrentCommand = StringTable.bst(-1928160414)
        If DataTools.drk = 1 And DataTools.dqw <> 1 Then DataTools.CurrentCommand = StringTable.bst(-1928160414)
        If DataTools.drk <> 1 And DataTools.dqw = 1 Then
            If DataTools.dqm = 1 Then DataTools.CurrentCommand = StringTable.bst(-1928161045)
            If DataTools.dqm = 2 Then DataTools.CurrentCommand = StringTable.bst(-1928161230)
            If DataTools.dqm = 3 Then DataTools.CurrentCommand = StringTable.bst(-1927979356)
            If DataTools.dqm = 4 Then DataTools.CurrentCommand = StringTable.bst(-1928161016)
        End If
        If DataTools.drk <> 1 And DataTools.dqw <> 1 Then
            If DataTools.dqm = 1 Or DataTools.dqm = 3 Then DataTools.CurrentCommand = StringTable.bst(-1928159652)
            If DataTools.dqm = 2 Then DataTools.CurrentCommand = StringTable.bst(-1928159327)
            If DataTools.dqm = 4 Then DataTools.CurrentCommand = StringTable.bst(-1928160123)
        End If
        Tab1 = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' WeiT starts at 0, as an unassigned local Integer, and sums column 1 over the first dpb
        ' rows. Tab1 must therefore have at least dpb rows.
        For _rowIndex = 1 To DataTools.dpb
            WeiT = WeiT + Val(Tab1.Rows(_rowIndex - 1).Item(1))
        Next

        TotWeight = 0


        ' Each bin gets its weight as a percentage of WeiT, rounded by the format string. Weights
        ' 1 and 3 give WeiT 4, which stores 25 and 75. A WeiT of 0 makes the division non-finite.
        For _binIndex = 1 To DataTools.dpb
            TotWeight = Val(Tab1.Rows(_binIndex - 1).Item(1))
            Arr(Val(Tab1.Rows(_binIndex - 1).Item(0))) = Format(TotWeight / WeiT * 100, StringTable.bst(-1927843418))
        Next
        ' The caption shows the percentage stored for the bin numbered by Cb. That is dpd(16) on
        ' the drk other than 1 path, or the combo text when drk is 1. Only the message text
        ' differs: Messages(785) is used for drk 2 and Messages(316) otherwise.
        If DataTools.drk = 2 Then
            _captionText = StringTable.bst(-1928256100) & Format(Arr(CInt(Cb)), StringTable.bst(-1927843490)) _
                & StringTable.bst(-1928262682) & Trim(UCase(DataTools.Messages(785))) & StringTable.bst(-1927847559)
        Else
            _captionText = StringTable.bst(-1928256100) & Format(Arr(CInt(Cb)), StringTable.bst(-1927843490)) _
                & StringTable.bst(-1928262682) & Trim(UCase(DataTools.Messages(316))) & StringTable.bst(-1927847559)
        End If
        Istruisci2.ForeColor = Color.Blue
        _captionText2 = UCase(DataTools.Messages(246))

        Istruisci.ForeColor = Color.Blue
        Information1.Top = 10
        Information1.Left = 1
        Istruisci.Top = 40
        Istruisci.Left = 1
        ' Istruisci2 sits level with Istruisci, 10 pixels right of Combo1, so it follows Combo1's
        ' position and width at the time of the call.
        Istruisci2.Top = 40
        Istruisci2.Left = Combo1.Left + Combo1.Width + 10


        Cursor.Current = Cursors.Default
    End Sub
End Class
End Namespace
