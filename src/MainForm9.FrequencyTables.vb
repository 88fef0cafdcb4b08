' Handles the run button in two ways, chosen by DataTools.AnalysisMode. In mode 3 it builds a set
' of database tables through a long fixed run of drop, execute and save calls on DataTools, but
' only when one named table is absent. It then loads a query result into the results grid,
' renaming and styling its columns. In any other mode it shows a progress form and rebuilds
' working tables. It then works out a value for each pair of ids from a query, saves the positive
' ones as rows, opens the export dialog modally and drops the working tables. SQL text and table
' and column names all come from StringTable, and most queries go through
' DataTools.CurrentCommand.
#Region " Imports "

Imports System.Data.SqlClient

#End Region

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

#Region " # Metodi "

    Private Sub RunAnalysis(sender As Object, e As System.EventArgs) Handles RunButton.Click

        ' Mode 3 leads to the grid display, with a one-time build before it. Every other mode
        ' leads to the pairwise computation and export.
        If DataTools.AnalysisMode = 3 Then

            Cursor.Current = Cursors.WaitCursor

            Dim str2 As String, str6 As String, x5 As Integer
            Dim str4 As String, str5 As String

            str4 = StringTable.GetString(-1927868812)
            str5 = StringTable.GetString(-1927868921)
            x5 = 0

            str6 = StringTable.GetString(-1927868738)
            ' When this table already exists, the whole build is skipped and only the display part
            ' below runs.
            If DataTools.TableExists(str6) = False Then

                Dim t1, t2, t3, t4, ffm, i2, i3, i4 As Integer

                t1 = 0
                DataTools.CurrentCommand = StringTable.GetString(-1927936608)
                Dim tab1 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                ' tab1b stacks the rows of two queries into one three-column table. It copies each
                ' source row's first three columns by position, so both queries must return them
                ' in the same order.
                Dim tab1b As New DataTable
                tab1b.Columns.Add(StringTable.GetString(-1927863541))
                tab1b.Columns.Add(StringTable.GetString(-1927863521))
                tab1b.Columns.Add(StringTable.GetString(-1927936668))
                For t1 = 0 To tab1.Rows.Count - 1
                    Dim src1 As DataRow = tab1b.NewRow
                    src1(StringTable.GetString(-1927863541)) = tab1.Rows(t1)(0)
                    src1(StringTable.GetString(-1927863521)) = tab1.Rows(t1)(1)
                    src1(StringTable.GetString(-1927936668)) = tab1.Rows(t1)(2)
                    tab1b.Rows.Add(src1)
                Next
                DataTools.CurrentCommand = StringTable.GetString(-1927936657)
                Dim tab3 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                For t3 = 0 To tab3.Rows.Count - 1
                    Dim src1 As DataRow = tab1b.NewRow
                    src1(StringTable.GetString(-1927863541)) = tab3.Rows(t3)(0)
                    src1(StringTable.GetString(-1927863521)) = tab3.Rows(t3)(1)
                    src1(StringTable.GetString(-1927936668)) = tab3.Rows(t3)(2)
                    tab1b.Rows.Add(src1)
                Next
                ' The combined table is built only for this call and is disposed as soon as it
                ' returns.
                ReportExporter.ComputeCommunities(tab1b)
                tab1b.Dispose()
                str6 = StringTable.GetString(-1927868738)
                DataTools.DropTable(str6)

                DataTools.CurrentCommand = StringTable.GetString(-1927936735)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927935262)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927935480)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                str6 = StringTable.GetString(-1927808431)
                DataTools.DropTable(str6)
                DataTools.CurrentCommand = StringTable.GetString(-1927935056)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                Dim tab2 As New DataTable
                tab2.Columns.Add(StringTable.GetString(-1927847745))
                tab2.Columns.Add(StringTable.GetString(-1927935187))
                tab2.Columns.Add(StringTable.GetString(-1927935181))
                tab2.Columns.Add(StringTable.GetString(-1927935807))
                tab2.Columns.Add(StringTable.GetString(-1927935786))
                tab2.Columns.Add(StringTable.GetString(-1927935771))

                ' ProbeSize is zeroed and then filled by GetScalar. The weighting loop below
                ' divides by it. It is overwritten by a second scalar further down, so the
                ' weighting must stay before that second read.
                DataTools.ProbeSize = 0
                DataTools.CurrentCommand = StringTable.GetString(-1927935765)
                DataTools.GetScalar(DataTools.CurrentCommand, DataTools.ProbeSize)

                x5 = 0
                DataTools.CurrentCommand = StringTable.GetString(-1927865562)
                DataTools.GetCount(DataTools.CurrentCommand, x5)

                ' Each array is sized by x5, giving indices 0 to x5. The output loop reads 1 to
                ' x5. Ids in column 0 of the following queries must lie in that range, or the
                ' indexing throws.
                Dim rowCounts(x5) As Integer
                Dim totalCounts(x5) As Integer
                Dim docCounts(x5) As Integer

                Dim ff1 As Integer

                DataTools.CurrentCommand = StringTable.GetString(-1927935826)
                Dim tabulatoA As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                For ff1 = 0 To tabulatoA.Rows.Count - 1
                    ' Column 0 is the id and column 3 is the amount. The amount goes to
                    ' totalCounts for every row, but to rowCounts only when columns 1 and 2 are
                    ' equal. Example: rows (4,a,a,2) and (4,a,b,5) give rowCounts(4)=2 and
                    ' totalCounts(4)=7.
                    If tabulatoA.Rows(ff1)(1) = tabulatoA.Rows(ff1)(2) Then rowCounts(tabulatoA.Rows(ff1)(0)) += tabulatoA.Rows(ff1)(3)
                    totalCounts(tabulatoA.Rows(ff1)(0)) += tabulatoA.Rows(ff1)(3)
                Next

                DataTools.CurrentCommand = StringTable.GetString(-1927935989)
                Dim tabulatoB As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                For ff1 = 0 To tabulatoB.Rows.Count - 1
                    If tabulatoB.Rows(ff1)(1) = tabulatoB.Rows(ff1)(2) Then rowCounts(tabulatoB.Rows(ff1)(0)) += tabulatoB.Rows(ff1)(3)
                    totalCounts(tabulatoB.Rows(ff1)(0)) += tabulatoB.Rows(ff1)(3)
                Next

                DataTools.CurrentCommand = StringTable.GetString(-1927935491)
                Dim tabulatoC As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                For ff1 = 0 To tabulatoC.Rows.Count - 1
                    ' docCounts adds one per returned row for the id in column 0, across two
                    ' queries, whatever the other columns hold.
                    docCounts(tabulatoC.Rows(ff1)(0)) += 1
                Next

                DataTools.CurrentCommand = StringTable.GetString(-1927935672)
                Dim tabulatoD As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                For ff1 = 0 To tabulatoD.Rows.Count - 1
                    docCounts(tabulatoD.Rows(ff1)(0)) += 1
                Next

                ' Scrittura tabella
                For t1 = 1 To x5
                    Dim fr2 As DataRow = tab2.NewRow
                    fr2(StringTable.GetString(-1927847745)) = t1
                    fr2(StringTable.GetString(-1927935187)) = rowCounts(t1)
                    fr2(StringTable.GetString(-1927935181)) = totalCounts(t1)
                    ' The weight is rowCounts times the natural log of ProbeSize over docCounts.
                    ' Example: ProbeSize 200, docCounts 20, rowCounts 3 gives 3 × ln(10) ≈ 6.91.
                    ' Ids with no rowCounts get zeros in both columns.
                    If rowCounts(t1) > 0 Then
                        fr2(StringTable.GetString(-1927935807)) = rowCounts(t1) * Math.Log(DataTools.ProbeSize / docCounts(t1))
                        fr2(StringTable.GetString(-1927935786)) = docCounts(t1)
                    Else
                        fr2(StringTable.GetString(-1927935807)) = 0
                        fr2(StringTable.GetString(-1927935786)) = 0
                    End If
                    ' The last column is written as 0 for every row here.
                    fr2(StringTable.GetString(-1927935771)) = 0
                    tab2.Rows.Add(fr2)
                Next
                str6 = StringTable.GetString(-1927808431)
                ' This saved table is consumed by the command run next, and the same name is
                ' dropped right after it.
                DataTools.SaveTable(tab2, str6)

                str6 = StringTable.GetString(-1927809876)
                DataTools.DropTable(str6)

                DataTools.CurrentCommand = StringTable.GetString(-1927935711)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                str6 = StringTable.GetString(-1927808431)
                DataTools.DropTable(str6)

                DataTools.CurrentCommand = StringTable.GetString(-1927934457)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                str6 = StringTable.GetString(-1927808391)
                DataTools.DropTable(str6)

                str6 = StringTable.GetString(-1927861464)
                DataTools.DropTable(str6)
                DataTools.CurrentCommand = StringTable.GetString(-1927934144)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                ' ProbeSize now takes a different scalar. It sizes y1 and bounds the label loop
                ' below.
                DataTools.CurrentCommand = StringTable.GetString(-1927831805)
                DataTools.ProbeSize = 0
                DataTools.GetScalar(DataTools.CurrentCommand, DataTools.ProbeSize)

                str6 = StringTable.GetString(-1927808272)
                DataTools.DropTable(str6)
                DataTools.CurrentCommand = StringTable.GetString(-1927934200)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                ' y1 is filled from index 1, to match the 1-based loop counter t6. If tab4 has
                ' more rows than ProbeSize, the indexing throws. If it has fewer, the slots left
                ' over stay Nothing, and Trim turns them into empty text in the label.
                Dim y1(DataTools.ProbeSize) As String
                DataTools.CurrentCommand = StringTable.GetString(-1927934737)
                Dim tab4 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                For t4 = 0 To tab4.Rows.Count - 1
                    y1(t4 + 1) = tab4.Rows(t4)(0)
                Next

                Dim tab6 As New DataTable
                tab6.Columns.Add(StringTable.GetString(-1927862125))
                tab6.Columns.Add(StringTable.GetString(-1927935771))
                str2 = String.Empty
                ' The prefix depends on how many digits t6 has and on whether the total reaches
                ' 100. Example with ProbeSize 150: t6=7 takes the prefix at -1927934913, t6=42
                ' takes the one at -1927862557, and t6=120 takes none. Str adds a leading space
                ' for positive numbers, which Trim removes.
                For t6 As Integer = 1 To CInt(DataTools.ProbeSize)
                    If DataTools.ProbeSize < 100 Then
                        If t6 < 10 Then
                            str2 = StringTable.GetString(-1927862557) & Format(Trim(Str(t6)), String.Empty)
                        Else
                            str2 = Format(Trim(Str(t6)), String.Empty)
                        End If
                    Else
                        If t6 < 10 Then
                            str2 = StringTable.GetString(-1927934913) & Format(Trim(Str(t6)), String.Empty)
                        ElseIf t6 >= 10 And t6 < 100 Then
                            str2 = StringTable.GetString(-1927862557) & Format(Trim(Str(t6)), String.Empty)
                        ElseIf t6 >= 100 Then
                            str2 = Format(Trim(Str(t6)), String.Empty)
                        End If
                    End If
                    Dim src1 As DataRow = tab6.NewRow
                    ' Each label joins the prefixed number, a separator and the upper-cased y1
                    ' entry. The second column stores t6-1 as a zero-based index.
                    src1(StringTable.GetString(-1927862125)) = str2 & StringTable.GetString(-1927842872) & UCase(Trim(y1(t6)))
                    src1(StringTable.GetString(-1927935771)) = t6 - 1
                    tab6.Rows.Add(src1)
                Next
                str6 = StringTable.GetString(-1927861464)
                ' The same name was dropped before this save and is dropped again after the next
                ' few commands have used it.
                DataTools.SaveTable(tab6, str6)

                str6 = StringTable.GetString(-1927849292)
                DataTools.DropTable(str6)

                DataTools.CurrentCommand = StringTable.GetString(-1927861816)
                Dim tableA2 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

                ' msql is built as an opening fragment, then one piece per tableA2 row. Every row
                ' but the last ends with one fragment and the last row ends with a closing
                ' fragment.
                Dim msql As String = StringTable.GetString(-1927861869)

                Dim f1, f2, f3 As Integer

                ' Once this loop ends, f1 is left at Rows.Count-1, and the statement after the
                ' loop uses it for the final row. Example: with 3 rows the loop handles rows 0 and
                ' 1, and then row 2 gets the closing fragment.
                For f1 = 0 To tableA2.Rows.Count - 2
                    ' Str(f1) inserts the number with a leading space for non-negative values.
                    msql = msql & StringTable.GetString(-1927861861) & Trim(tableA2.Rows(f1)(0)) & StringTable.GetString(-1927861853) & Str(f1) & StringTable.GetString(-1927861950)
                Next

                msql = msql & StringTable.GetString(-1927861861) & Trim(tableA2.Rows(f1)(0)) & StringTable.GetString(-1927861853) & Str(f1) & StringTable.GetString(-1927861933)

                str6 = StringTable.GetString(-1927808444)
                DataTools.DropTable(str6)
                DataTools.CurrentCommand = StringTable.GetString(-1927934528)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                str6 = StringTable.GetString(-1927849292)
                ' The command text is a prefix from StringTable, the target table name and the
                ' assembled msql.
                DataTools.CurrentCommand = StringTable.GetString(-1927840716) & str6 & msql
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                str6 = StringTable.GetString(-1927810695)
                DataTools.DropTable(str6)

                DataTools.CurrentCommand = StringTable.GetString(-1927934565)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                Dim tab9 As New DataTable

                ' tab9 gets two columns per tableA2 row: the trimmed name and a generated name
                ' built around Str(t9+1). DataTable rejects duplicate column names, so the names
                ' in tableA2 must be distinct.
                Dim tableB(tableA2.Rows.Count - 1) As String
                For t9 = 0 To tableA2.Rows.Count - 1
                    tab9.Columns.Add(Trim(tableA2.Rows(t9)(0)))
                    tab9.Columns.Add(StringTable.GetString(-1927861917) & Str(t9 + 1) & StringTable.GetString(-1927861904))
                    tableB(t9) = Trim(tableA2.Rows(t9)(0))
                Next

                Dim fr9 As DataRow
                DataTools.CurrentCommand = StringTable.GetString(-1927861816)
                ' tab10 reruns the same query as tableA2. tab9's columns come from tableA2, but
                ' the filling below loops over tab10, so both must return the same rows in the
                ' same order.
                Dim tab10 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                Dim tableNames(tab10.Rows.Count - 1) As String
                Dim maxRows As Integer = 5000
                ' Each table keeps at most maxRows+1 entries, at indices 0 to 5000. A per-table
                ' query returning more rows would overflow the second index.
                Dim tableC(tab10.Rows.Count - 1, maxRows) As String
                Dim tableD(tab10.Rows.Count - 1, maxRows) As Double
                For f1 = 0 To tab10.Rows.Count - 1
                    tableNames(f1) = tab10.Rows(f1)(0)
                    ' The per-table query is built by wrapping the table name. Its column 0 is
                    ' stored upper-cased as text and its column 1 as a Double.
                    DataTools.CurrentCommand = StringTable.GetString(-1927875953) & tableNames(f1) & StringTable.GetString(-1927876019)
                    Dim tab11 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                    For _columnIndex = 0 To tab11.Rows.Count - 1
                        tableC(f1, _columnIndex) = UCase(tab11.Rows(_columnIndex)(0))
                        tableD(f1, _columnIndex) = tab11.Rows(_columnIndex)(1)
                    Next
                Next

                ' Only positions 0 to 49 become rows, each placing every table's text and number
                ' side by side. Positions past a table's row count come out as Nothing and 0.
                For f2 = 0 To 49
                    fr9 = tab9.NewRow
                    For _columnIndex = 0 To tab10.Rows.Count - 1
                        fr9(tableB(_columnIndex)) = tableC(_columnIndex, f2)
                        fr9(StringTable.GetString(-1927861917) & Str(_columnIndex + 1) & StringTable.GetString(-1927861904)) = tableD(_columnIndex, f2)
                    Next
                    tab9.Rows.Add(fr9)
                Next

                str6 = StringTable.GetString(-1927849292)
                DataTools.SaveTable(tab9, str6)

                str6 = StringTable.GetString(-1927868738)
                DataTools.DropTable(str6)

                DataTools.CurrentCommand = StringTable.GetString(-1927876000)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetString(-1927875627)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetString(-1927875711)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                str6 = StringTable.GetString(-1927809859)
                DataTools.DropTable(str6)
                DataTools.CurrentCommand = StringTable.GetString(-1927875804)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetString(-1927876406)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetString(-1927876357)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                str6 = StringTable.GetString(-1927861464)
                DataTools.DropTable(str6)

                i2 = i2

                ' These four entries are added once per build, after all the tables above are in
                ' place.
                GetTestSelector.Items.Add(UCase(_labels(7)))
                GetTestSelector.Items.Add(UCase(_labels(10)))
                GetTestSelector.Items.Add(DataTools.Messages(1309))
                GetTestSelector.Items.Add(UCase(_labels(11)))
                str6 = StringTable.GetString(-1927866218)
                DataTools.DropTable(str6)
                ' StepCode is set to 99 at the end of a build and reset to 0 after the display
                ' below.
                DataTools.StepCode = 99
            End If

            DataTools.CurrentCommand = StringTable.GetString(-1927876599)
            Dim tabella = DataTools.GetTable(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927860670)
            Dim dgv1 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927876131)
            Dim dgv2 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            ' dgv2 maps names: a column of dgv1 whose name equals column 0 of a dgv2 row is
            ' renamed to that row's column 1. This runs before the prefix renaming below, so that
            ' renaming sees the mapped names.
            For _rowIndex = 0 To dgv2.Rows.Count - 1
                For _columnIndex = 0 To dgv1.Columns.Count - 1
                    If dgv1.Columns(_columnIndex).ColumnName = dgv2.Rows(_rowIndex)(0) Then
                        dgv1.Columns(_columnIndex).ColumnName = dgv2.Rows(_rowIndex)(1)
                    End If
                Next
            Next
            ' Columns whose first five characters match a fixed string are renamed in order with a
            ' running number. Str keeps its leading space, so the second match ends in " 2".
            Dim fname As Integer = 1
            For _rowIndex = 0 To dgv1.Columns.Count - 1
                If Strings.Left(dgv1.Columns(_rowIndex).ColumnName, 5) = StringTable.GetString(-1927860622) Then
                    dgv1.Columns(_rowIndex).ColumnName = StringTable.GetString(-1927876197) & Str(fname)
                    fname = fname + 1
                End If
            Next

            GetResultsGrid.Dock = DockStyle.Fill
            GetPreviewBrowser.Visible = False
            ' The old binding and rows are cleared before dgv1 is bound, so the column loop below
            ' sees only dgv1's columns.
            GetResultsGrid.DataSource = Nothing
            GetResultsGrid.Rows.Clear()
            GetResultsGrid.DataSource = dgv1
            Dim grid As DataGridView = GetResultsGrid

            For _rowIndex = 0 To GetResultsGrid.Columns.Count - 1
                ' IsCountColumn picks the style by column index. Count columns get a format, grey
                ' background and 70 px width. The other columns get 180 px, with a white
                ' background in demo mode and light yellow otherwise.
                If IsCountColumn(_rowIndex) Then
                    GetResultsGrid.Columns(_rowIndex).DefaultCellStyle.Format = StringTable.GetString(-1927840687)
                    GetResultsGrid.Columns(_rowIndex).DefaultCellStyle.BackColor = Drawing.Color.LightGray
                    GetResultsGrid.Columns(_rowIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    GetResultsGrid.Columns(_rowIndex).Width = 70
                Else
                    If DataTools.IsDemoMode Then
                        GetResultsGrid.Columns(_rowIndex).DefaultCellStyle.BackColor = Drawing.Color.White
                    Else
                        GetResultsGrid.Columns(_rowIndex).DefaultCellStyle.BackColor = Drawing.Color.LightYellow
                    End If
                    GetResultsGrid.Columns(_rowIndex).Width = 180
                End If
            Next

            Dim column As DataGridViewColumn

            ' Header-click sorting is turned off on every column.
            For Each column In GetResultsGrid.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            GetMainChart.Visible = False
            GetLegendChart.Visible = False

            GetResultsGrid.Refresh()
            GetResultsGrid.Visible = True
            GetResultsGrid.Refresh()

            GetSidePanel.Show()
            GetSidePanel.Visible = True
            GetSidePanel.Refresh()
            GetCancelButton.Enabled = False
            ' Calls the resize handler directly so the layout is worked out again after the
            ' visibility changes above.
            HandleFormResize(Me, New EventArgs)

            ' This runs after binding, because cells exist only then. Zero cells in count columns
            ' get the same fore and back colour, so the zero does not show.
            For _rowIndex = 0 To GetResultsGrid.RowCount - 1
                For _columnIndex = 0 To GetResultsGrid.Columns.Count - 1
                    If IsCountColumn(_columnIndex) Then
                        If GetResultsGrid.Rows(_rowIndex).Cells(_columnIndex).Value = Convert.ToDouble(0) Then
                            GetResultsGrid.Rows(_rowIndex).Cells(_columnIndex).Style = _
                            New DataGridViewCellStyle With { _
                                .ForeColor = Drawing.Color.LightGray, _
                                .BackColor = Drawing.Color.LightGray _
                            }
                        End If
                    End If
                Next
            Next
            GetResultsGrid.Refresh()

            Cursor.Current = Cursors.Default

            ' Both step markers go back to 0 after the display, whether or not the build ran.
            DataTools.StepCode = 0
            DataTools.StepFlag = 0

            Dim flag As Short = 0
            str6 = StringTable.GetString(-1927868738)
            ' flag records whether the guard table exists at this point, after any build.
            If DataTools.TableExists(str6) Then

                flag = 1

            End If

            Dim i As Integer = GetMeasureSelector.Items.Count
            If DataTools.ModeIndex = 0 And flag = 1 Then

                ' The count check stops the five measure labels from being added again on later
                ' clicks in mode 0.
                If GetMeasureSelector.Items.Count < 5 Then
                    GetMeasureSelector.Items.Add(UCase(_labels(3)))
                    GetMeasureSelector.Items.Add(UCase(_labels(12)))
                    GetMeasureSelector.Items.Add(UCase(_labels(4)))
                    GetMeasureSelector.Items.Add(UCase(_labels(5)))
                    GetMeasureSelector.Items.Add(UCase(_labels(6)))
                End If
            End If

        Else

            Dim str6 As String

            ' The window title includes LanguageCodes(3) only when LanguageCodes(1) is not empty.
            ' LanguageCodes(4) always ends it.
            If DataTools.LanguageCodes(1) = String.Empty Then
                DataTools.WindowTitle = StringTable.GetString(-1927831951) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927876183) & DataTools.LanguageCodes(4)
            Else
                DataTools.WindowTitle = StringTable.GetString(-1927831951) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927843113) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927876183) & DataTools.LanguageCodes(4)
            End If

            Cursor.Current = Cursors.WaitCursor

            ' The progress form is set to show only the first text line and the busy bar. Show is
            ' non-modal, so the work below goes on, and Refresh paints the form before the
            ' blocking steps.
            My.Forms.ProgressForm.Text = DataTools.Messages(1068)
            My.Forms.ProgressForm.TextLine2.Visible = False
            My.Forms.ProgressForm.TextLine1.Text = UCase(DataTools.Messages(219))
            My.Forms.ProgressForm.TextLine1.Visible = True
            My.Forms.ProgressForm.Choice1.Visible = False
            My.Forms.ProgressForm.OkChoice.Visible = False
            My.Forms.ProgressForm.Choice2.Visible = False
            My.Forms.ProgressForm.OkChoice.Visible = False
            My.Forms.ProgressForm.Choice3.Visible = False
            My.Forms.ProgressForm.BusyBar.Visible = True
            My.Forms.ProgressForm.Show()
            My.Forms.ProgressForm.Refresh()

            ' Each working table is dropped and then created again by a command. The tables built
            ' at -1927874897 and -1927874664 splice in LanguageCodes(4).
            str6 = StringTable.GetString(-1927850051)
            DataTools.DropTable(str6)
            DataTools.CurrentCommand = StringTable.GetString(-1927876273)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1927874897) & DataTools.LanguageCodes(4) & StringTable.GetString(-1927866227)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            str6 = StringTable.GetString(-1927809072)
            DataTools.DropTable(str6)
            DataTools.CurrentCommand = StringTable.GetString(-1927874979)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1927874664) & DataTools.LanguageCodes(4) & StringTable.GetString(-1927866227)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            str6 = StringTable.GetString(-1927869278)
            DataTools.DropTable(str6)
            DataTools.CurrentCommand = StringTable.GetString(-1927874741)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            Dim str1 As String = StringTable.GetString(-1927875342)
            Dim NewTable As DataTable
            ' This query bypasses CurrentCommand and fills through an adapter on
            ' DataTools.Connection.
            Dim MyDataAdapter As New SqlDataAdapter(str1, DataTools.Connection)

            NewTable = New DataTable()
            MyDataAdapter.Fill(NewTable)

            Dim length As Integer = NewTable.Rows.Count
            ' myVector holds the ids from column 3, starting at index 1. Later arrays are indexed
            ' by these id values, not by position, so every id must lie between 0 and length.
            Dim myVector(length) As Integer
            Dim myVector2(length, length) As Double
            For _rowIndex = 0 To length - 1
                myVector(_rowIndex + 1) = NewTable.Rows(_rowIndex)(3)
            Next

            str6 = StringTable.GetString(-1927875410)
            DataTools.DropTable(str6)
            DataTools.CurrentCommand = StringTable.GetString(-1927875516)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' The first two characters of the selected measure decide the path: the in-place
            ' product sums below, or ReportExporter for any other measure.
            If Strings.Left(GetMeasureSelector.Text, 2) = StringTable.GetString(-1927821544) Then
                DataTools.CurrentCommand = StringTable.GetString(-1927866208)
                DataTools.ScalarCount = 0
                DataTools.ReadScalarLong(DataTools.CurrentCommand, DataTools.ScalarCount)
                ' ncol bounds the columns read from WeightMatrix and ProductMatrix, from 1 to
                ' ncol.
                Dim ncol As Integer = CInt(DataTools.ScalarCount)
                Dim num(length) As Double
                Dim contab(length, length) As Double
                For _rowIndex = 1 To length
                    For _columnIndex = 1 To ncol
                        ' num adds up the squares of the positive weights for each id.
                        If DataTools.WeightMatrix(myVector(_rowIndex), _columnIndex) > 0 Then
                            num(myVector(_rowIndex)) = num(myVector(_rowIndex)) + DataTools.WeightMatrix(myVector(_rowIndex), _columnIndex) ^ 2
                        End If
                    Next
                Next

                ' Only pairs with row < column are summed. Each pair adds the product of the two
                ' ids' values in every column where both are positive.
                For _rowIndex = 1 To length
                    For _columnIndex = _rowIndex + 1 To length
                        For DetailRowIndex = 1 To ncol
                            If DataTools.ProductMatrix(myVector(_rowIndex), DetailRowIndex) > 0 And DataTools.ProductMatrix(myVector(_columnIndex), DetailRowIndex) > 0 Then
                                contab(myVector(_rowIndex), myVector(_columnIndex)) = contab(myVector(_rowIndex), myVector(_columnIndex)) + DataTools.ProductMatrix(myVector(_rowIndex), DetailRowIndex) * DataTools.ProductMatrix(myVector(_columnIndex), DetailRowIndex)
                            End If
                        Next
                    Next
                Next

                Dim newcontab As New DataTable
                newcontab.Columns.Add(StringTable.GetString(-1927937955), Type.GetType(StringTable.GetString(-1927862185)))
                newcontab.Columns.Add(StringTable.GetString(-1927937951), Type.GetType(StringTable.GetString(-1927862185)))
                newcontab.Columns.Add(StringTable.GetString(-1927840419), Type.GetType(StringTable.GetString(-1927815541)))
                ' Mirroring happens during the write-out. Visiting (r,c) with r<c copies the sum
                ' to the opposite cell. Visiting it with r>c copies back the same value. The
                ' diagonal stays 0 and is skipped. Example: ids 1 and 2 with products 2×3 and 1×4
                ' emit (1,2,10) and (2,1,10).
                For _rowIndex = 1 To length
                    For _columnIndex = 1 To length
                        contab(myVector(_columnIndex), myVector(_rowIndex)) = contab(myVector(_rowIndex), myVector(_columnIndex))
                        If contab(myVector(_rowIndex), myVector(_columnIndex)) > 0 Then
                            Dim newcontabrow As DataRow = newcontab.NewRow
                            newcontabrow(StringTable.GetString(-1927937955)) = myVector(_rowIndex)
                            newcontabrow(StringTable.GetString(-1927937951)) = myVector(_columnIndex)
                            newcontabrow(StringTable.GetString(-1927840419)) = contab(myVector(_rowIndex), myVector(_columnIndex))
                            newcontab.Rows.Add(newcontabrow)
                        End If
                    Next
                Next
                str6 = StringTable.GetString(-1927875410)
                DataTools.SaveTable(newcontab, str6)
            Else
                Dim mm As String = UCase(GetMeasureSelector.Text)

                Dim e1 As Single
                Dim e2 As Object
                ' ComputeSimilarityMatrix fills myVector2, indexed by id values. Only positive
                ' cells become rows, and both orders of each pair are read as the callee stored
                ' them.
                ReportExporter.ComputeSimilarityMatrix(mm, e1, e2, myVector2)

                Dim newcontab As New DataTable
                newcontab.Columns.Add(StringTable.GetString(-1927937955), Type.GetType(StringTable.GetString(-1927862185)))
                newcontab.Columns.Add(StringTable.GetString(-1927937951), Type.GetType(StringTable.GetString(-1927862185)))
                newcontab.Columns.Add(StringTable.GetString(-1927840419), Type.GetType(StringTable.GetString(-1927815541)))
                For _rowIndex = 1 To length
                    For _columnIndex = 1 To length
                        If myVector2(myVector(_rowIndex), myVector(_columnIndex)) > 0 Then
                            Dim newcontabrow As DataRow = newcontab.NewRow
                            newcontabrow(StringTable.GetString(-1927937955)) = myVector(_rowIndex)
                            newcontabrow(StringTable.GetString(-1927937951)) = myVector(_columnIndex)
                            newcontabrow(StringTable.GetString(-1927840419)) = myVector2(myVector(_rowIndex), myVector(_columnIndex))
                            newcontab.Rows.Add(newcontabrow)
                        End If
                    Next
                Next
                str6 = StringTable.GetString(-1927875410)
                DataTools.SaveTable(newcontab, str6)
            End If

            My.Forms.ProgressForm.Close()

            ' Menu flags 17 and 19 are set to 12 only while the export dialog is open. ShowDialog
            ' blocks until it closes, and then they go back to 0.
            DataTools.MenuFlags(17) = 12
            DataTools.MenuFlags(19) = 12
            My.Forms.ExportForm.ShowDialog()

            DataTools.Progress = 3

            DataTools.MenuFlags(17) = 0
            DataTools.MenuFlags(19) = 0

            ' These are the four working tables this branch dropped and created again at its
            ' start.
            str6 = StringTable.GetString(-1927869278)
            DataTools.DropTable(str6)
            str6 = StringTable.GetString(-1927809072)
            DataTools.DropTable(str6)
            str6 = StringTable.GetString(-1927850051)
            DataTools.DropTable(str6)
            str6 = StringTable.GetString(-1927875410)
            DataTools.DropTable(str6)

        End If

    End Sub

#End Region

End Class
