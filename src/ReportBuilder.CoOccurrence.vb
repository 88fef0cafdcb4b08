' Builds a three-column UNIT/FREQUENCY/WEIGHT table from one of six query sources chosen by e,
' then exports it either as data tables or as a chart page that the user saves and that is then
' opened. Control runs in a fixed order: reset the working table, fill the in-memory table for the
' chosen case, export it under the working table's name, then branch on DataTools.TableOutputMode.
' In table mode, a second, wide table with fixed 50 rows is built from per-unit queries and
' exported. Otherwise the page text is assembled in the shared DataTools.ExportBuffer and a local
' buffer, and then written to the chosen file. Every query goes through the shared
' DataTools.CurrentCommand field, and row items are converted implicitly or through late binding.
Imports System.IO
Imports System.Math
Imports Microsoft.VisualBasic.CompilerServices

Partial Module ReportBuilder
    ''' <summary>
    ''' Builds the co-occurrence table of the chosen kind and exports it
    ''' as a data table or as a chart page.
    ''' </summary>
    Public Sub BuildReport(ByVal e As Integer)
        Dim i, j, h, ii, p, idr As Integer
        Dim Re, Re_, Qc, Ris, Kn, Kti, Ka, K As String
        Dim Null3 As String
        Dim Temporaneo, Null1, tOcc, tOcc1, tOcc2, tOcc4, tNull, TT, T4, T6, T7, T8 As DataTable
        Dim SQR, dNum, dNum2 As Double
        Dim Ns08, sNum, fNum As Single
        Dim iNum, iNum1, iNum2, iNum4 As Int16
        Dim N4, N6, Ne2, i2, i3, Jr As Integer
        Dim Row1, Row2, Row4, Rec, dr As DataRow
        Dim Ar_T(), Ar_Names(), Ids() As String
        Dim Ar_N(,) As String
        Dim Ar_Va(,) As Double
        Dim BufferO As String
        Dim DO_ As SaveFileDialog
        Dim sw As StreamWriter

        ' Starts by dropping the working table; each early exit below drops the same name again
        ' before showing its message, so an aborted run ends without that table.
        DataTools.DropTable(StringTable.bst(-1927861464))

        ' The same mode flag later decides WEIGHT's column type, whether values are rounded and
        ' capped at 999, and which of the two export paths runs.
        If Not DataTools.TableOutputMode Then
            DataTools.CurrentCommand = StringTable.bst(-1927861446)
        Else
            DataTools.CurrentCommand = StringTable.bst(-1927372162)
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' Collector for every case: each branch appends rows with these three columns, and the
        ' whole table is exported once after the Select.
        Temporaneo = New DataTable
        Temporaneo.Columns.Add("UNIT", System.Type.GetType("System.String"))
        Temporaneo.Columns.Add("FREQUENCY", System.Type.GetType("System.String"))

        If Not DataTools.TableOutputMode Then
            Temporaneo.Columns.Add("WEIGHT", System.Type.GetType("System.Double"))
        Else
            ' In table mode the WEIGHT column's type name comes from the string table instead of
            ' Double, so each value assigned below is converted to that type on Add.
            Temporaneo.Columns.Add("WEIGHT", System.Type.GetType(StringTable.bst(-1927815541)))
        End If

        ' A value of e outside 1 to 6 matches no case, so an empty three-column table goes on to
        ' the export steps.
        Select Case e

            Case 1
                ' idr serves only as a found flag here; it is reused as a row counter in the chart
                ' export.
                idr = 0
                If DataTools.TableExists(StringTable.bst(-1927998909)) Then
                    idr = 1
                End If
                If idr = 0 Then
                    DataTools.DropTable(StringTable.bst(-1927861464))
                    MsgBox(StringTable.bst(-1927366161), MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

                ' 3.84 = chi-2 at 5% (1 Df); 1.96 = z at 5%
                If My.Forms.AnalysisForm.SelIndiciBox.Text = DataTools.Messages(1298) Then
                    ' The threshold chosen here is compared with every data cell below.
                    Ns08 = 3.84
                Else
                    Ns08 = 1.96
                End If

                DataTools.CurrentCommand = StringTable.bst(-1927942248)
                Null1 = DataTools.QueryTable(DataTools.CurrentCommand)
                ' Columns.Count - 1 leaves out column 0, which holds the row labels; 52 columns
                ' gives 51 data columns, which is over 50 and aborts.
                If (Null1.Columns.Count - 1) > 50 Then
                    DataTools.DropTable(StringTable.bst(-1927861464))
                    MsgBox(StringTable.bst(-1927366272), MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

                ' Walks every data cell column by column; each cell at or above the threshold
                ' becomes one row, whose unit comes from the column name and whose frequency comes
                ' from the label in column 0.
                For j = 1 To Null1.Columns.Count - 1
                    For h = 0 To Null1.Rows.Count - 1
                        If Val(Null1.Rows(h).Item(j)) >= Ns08 Then
                            If Not DataTools.TableOutputMode Then
                                ' Math.Round rounds halves to even, and the step below lifts an
                                ' exact half back up: 2.5 rounds to 2, and 2.5 - 2 >= 0.5 gives 3;
                                ' 3.5 rounds to 4 and stays 4; 1000.4 rounds to 1000, which is
                                ' capped at 999 and not incremented.
                                If Int(Math.Round(Val(Null1.Rows(h).Item(j)))) > 999 Then
                                    SQR = 999
                                Else
                                    SQR = Int(Math.Round(Val(Null1.Rows(h).Item(j))))
                                End If
                                If SQR < 999 And (Null1.Rows(h).Item(j) - SQR) >= 0.5 Then
                                    SQR = SQR + 1
                                End If
                            Else
                                ' Table mode keeps the raw cell value with no rounding or cap.
                                SQR = Null1.Rows(h).Item(j)
                            End If

                            Row1 = Temporaneo.NewRow
                            ' Mid from position 4 drops the first three characters of the column
                            ' name before upper-casing, so "ab_word" becomes "WORD".
                            Row1("UNIT") = Trim(UCase(Mid(Null1.Columns(j).ColumnName, 4, Len(Null1.Columns(j).ColumnName))))
                            ' The label passes through a Strings function called by late binding
                            ' under a name taken from the string table, then is trimmed; the same
                            ' pattern is used for every text value below.
                            Row1("FREQUENCY") = Trim(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {Null1.Rows(h)(0)}, Nothing, Nothing, Nothing))
                            Row1("WEIGHT") = SQR
                            Temporaneo.Rows.Add(Row1)
                        End If
                    Next
                Next

            Case 2
                DataTools.CurrentCommand = StringTable.bst(-1928057485)
                DataTools.ScalarResult = 0
                DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

                ' iNum4 picks the labelling scheme: when the lookup table is absent, labels are
                ' built from the variable number; when it is present, they are read by position
                ' from a lookup query. The config flag only decides which table name is checked.
                iNum4 = 0
                If Not DataTools.UseLegacyConfig Then
                    If DataTools.TableExists(StringTable.bst(-1927926511)) Then
                        iNum4 = 1
                    End If
                Else
                    If DataTools.TableExists(StringTable.bst(-1928055731)) Then
                        iNum4 = 1
                    End If
                End If

                If Not (iNum4 = 1) Then
                    Try
                        ' A variable whose query returns no rows is skipped, and the loop goes
                        ' on with the higher-numbered variables.
                        For i2 = 1 To DataTools.VariableCount
                            ' Str gives a leading space for positive numbers, such as Str(7) = "
                            ' 7", hence the Trim at every use.
                            Ka = Str(i2)
                            If Not DataTools.UseLegacyConfig Then
                                ' The variable number is spliced into the same query six times;
                                ' the legacy config swaps only the fragments between the splices.
                                DataTools.CurrentCommand = StringTable.bst(-1928008307) & Trim(Ka) & StringTable.bst(-1928008260) & Trim(Ka) & StringTable.bst(-1928008360) & Trim(Ka) & StringTable.bst(-1928008260) & Trim(Ka) & StringTable.bst(-1928015130) & Trim(Ka) & StringTable.bst(-1928015212)
                            Else
                                DataTools.CurrentCommand = StringTable.bst(-1928008307) & Trim(Ka) & StringTable.bst(-1928015172) & Trim(Ka) & StringTable.bst(-1928015270) & Trim(Ka) & StringTable.bst(-1928015172) & Trim(Ka) & StringTable.bst(-1928014877) & Trim(Ka) & StringTable.bst(-1928015212)
                            End If
                            tOcc = DataTools.QueryTable(DataTools.CurrentCommand)
                            N4 = tOcc.Rows.Count
                            If N4 > 0 Then
                                For i3 = 0 To N4 - 1
                                    ' This case uses the fixed 3.84 rather than the selectable
                                    ' threshold, and also requires column 2 to be positive.
                                    If Val(tOcc.Rows(i3)(1)) >= 3.84 And Val(tOcc.Rows(i3)(2)) > 0 Then
                                        Kn = Nothing
                                        ' Numbers below 10 get an extra prefix from the string
                                        ' table, so 7 becomes prefix plus "7" while 12 stays "12".
                                        If i2 < 10 Then
                                            Kn = StringTable.bst(-1927862557) & Format(Trim(Str(i2)), "")
                                        Else
                                            Kn = Format(Trim(Str(i2)), "")
                                        End If

                                        If Not DataTools.TableOutputMode Then
                                            If Int(Math.Round(Val(tOcc.Rows(i3)(1)))) > 999 Then
                                                dNum2 = 999
                                            Else
                                                dNum2 = Int(Math.Round(Val(tOcc.Rows(i3)(1))))
                                            End If
                                            If dNum2 < 999 And Val(tOcc.Rows(i3)(1)) - dNum2 >= 0.5 Then
                                                dNum2 = dNum2 + 1
                                            End If
                                        Else
                                            dNum2 = tOcc.Rows(i3)(1)
                                        End If

                                        Row2 = Temporaneo.NewRow
                                        Row2("UNIT") = StringTable.bst(-1927923032) & Kn
                                        Row2("FREQUENCY") = Trim(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {tOcc.Rows(i3)(0)}, Nothing, Nothing, Nothing))
                                        Row2("WEIGHT") = dNum2
                                        Temporaneo.Rows.Add(Row2)
                                    End If
                                Next
                            Else
                                Continue For
                            End If
                        Next
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                Else
                    If Not DataTools.UseLegacyConfig Then
                        DataTools.CurrentCommand = StringTable.bst(-1928014957)
                    Else
                        DataTools.CurrentCommand = StringTable.bst(-1928015063)
                    End If
                    ' Queried once: row i2 - 1 supplies the label for variable i2, so its row
                    ' order must follow the variable numbering and it needs at least VariableCount
                    ' rows.
                    tOcc1 = DataTools.QueryTable(DataTools.CurrentCommand)
                    Try
                        For i2 = 1 To DataTools.VariableCount
                            Ka = Str(i2)
                            If Not DataTools.UseLegacyConfig Then
                                DataTools.CurrentCommand = StringTable.bst(-1928008307) & Trim(Ka) & StringTable.bst(-1928008260) & Trim(Ka) & StringTable.bst(-1928008360) & Trim(Ka) & StringTable.bst(-1928008260) & Trim(Ka) & StringTable.bst(-1928015130) & Trim(Ka) & StringTable.bst(-1928015212)
                            Else
                                DataTools.CurrentCommand = StringTable.bst(-1928008307) & Trim(Ka) & StringTable.bst(-1928015172) & Trim(Ka) & StringTable.bst(-1928015270) & Trim(Ka) & StringTable.bst(-1928015172) & Trim(Ka) & StringTable.bst(-1928014877) & Trim(Ka) & StringTable.bst(-1928015212)
                            End If
                            tOcc2 = DataTools.QueryTable(DataTools.CurrentCommand)
                            N4 = tOcc2.Rows.Count
                            If N4 > 0 Then
                                For i3 = 0 To N4 - 1
                                    If Val(tOcc2.Rows(i3)(1)) >= 3.84 And tOcc2.Rows(i3)(2) > 0 Then
                                        ' In this branch the value is Int(Math.Round()) capped at
                                        ' 999, so rounding to even stands: 2.5 gives 2 and 3.5
                                        ' gives 4.
                                        If Not DataTools.TableOutputMode Then
                                            If Int(Math.Round(Val(tOcc2.Rows(i3)(1)))) > 999 Then
                                                dNum2 = 999
                                            Else
                                                dNum2 = Int(Math.Round(Val(tOcc2.Rows(i3)(1))))
                                            End If
                                        Else
                                            dNum2 = tOcc2.Rows(i3)(1)
                                        End If

                                        Row2 = Temporaneo.NewRow
                                        Row2("UNIT") = Trim(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {tOcc1.Rows(i2 - 1)(1)}, Nothing, Nothing, Nothing))
                                        Row2("FREQUENCY") = Trim(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {tOcc2.Rows(i3)(0)}, Nothing, Nothing, Nothing))
                                        Row2("WEIGHT") = dNum2
                                        Temporaneo.Rows.Add(Row2)
                                    End If
                                Next
                            Else
                                Continue For
                            End If
                        Next
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If

            Case 3
                iNum = 0
                If DataTools.TableExists(StringTable.bst(-1927809994)) Then
                    iNum = 1
                End If
                If iNum = 0 Then
                    DataTools.DropTable(StringTable.bst(-1927861464))
                    MsgBox(StringTable.bst(-1927366161), MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

                DataTools.CurrentCommand = StringTable.bst(-1928223659)
                tNull = DataTools.QueryTable(DataTools.CurrentCommand)
                ' An empty result, with no columns or no rows, aborts with the same message as a
                ' missing table.
                If tNull.Columns.Count = 0 Or tNull.Rows.Count = 0 Then
                    DataTools.DropTable(StringTable.bst(-1927861464))
                    MsgBox(StringTable.bst(-1927366161), MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

                Ne2 = tNull.Rows.Count
                p = tNull.Columns.Count
                ' Unlike case 1, the limit here counts every column, including the label columns.
                If p > 50 Then
                    DataTools.DropTable(StringTable.bst(-1927861464))
                    MsgBox(StringTable.bst(-1927366272), MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                iNum2 = CShort(p)

                Try
                    For iNum1 = 0 To Ne2 - 1
                        Row4 = Temporaneo.NewRow
                        Row4("UNIT") = Trim(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {tNull.Rows(iNum1)(0)}, Nothing, Nothing, Nothing))
                        Row4("FREQUENCY") = Trim(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {tNull.Rows(iNum1)(1)}, Nothing, Nothing, Nothing))
                        ' Str of column 2 carries a leading space for non-negative numbers, which
                        ' Trim removes; the resulting text is converted to WEIGHT's column type
                        ' when the row is added.
                        Row4("WEIGHT") = Trim(UCase(Str(tNull.Rows(iNum1)(2))))
                        Temporaneo.Rows.Add(Row4)
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            Case 4
                ' Level 2 picks a different query and, below, scales the value by 10 before
                ' rounding.
                If DataTools.AnalysisLevel = 2 Then
                    DataTools.CurrentCommand = StringTable.bst(-1927371823)
                Else
                    DataTools.CurrentCommand = StringTable.bst(-1927364892)
                End If
                tOcc4 = DataTools.QueryTable(DataTools.CurrentCommand)

                For h = 0 To tOcc4.Rows.Count - 1
                    Null3 = Nothing
                    ' The comparison with 10 is late-bound on the row item, which is converted to
                    ' a number for it.
                    If tOcc4.Rows(h)(0) < 10 Then
                        Null3 = StringTable.bst(-1927862557) & Format(Trim(tOcc4.Rows(h)(0)), "")
                    Else
                        Null3 = Format(Trim(tOcc4.Rows(h)(0)), "")
                    End If

                    If Not DataTools.TableOutputMode Then
                        If DataTools.AnalysisLevel = 2 Then
                            ' With level 2, a value of 12.36 becomes 123.6, rounds to 124 and
                            ' stays under the 999 cap.
                            sNum = tOcc4.Rows(h)(2) * 10
                        Else
                            sNum = tOcc4.Rows(h)(2)
                        End If

                        If Int(Math.Round(Val(sNum))) > 999 Then
                            dNum = 999
                        Else
                            dNum = Int(Math.Round(Val(sNum)))
                        End If

                        If dNum < 999 And Val(sNum) - dNum >= 0.5 Then
                            dNum = dNum + 1
                        End If
                    Else
                        dNum = tOcc4.Rows(h)(2)
                    End If

                    Rec = Temporaneo.NewRow
                    ' The unit label is a string-table prefix plus the number, which is itself
                    ' prefixed when it is below 10.
                    Rec("UNIT") = StringTable.bst(-1927862215) & Trim(Null3)
                    Rec("FREQUENCY") = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {tOcc4.Rows(h)(1)}, Nothing, Nothing, Nothing)
                    Rec("WEIGHT") = dNum
                    Temporaneo.Rows.Add(Rec)
                Next

            Case 5
                DataTools.CurrentCommand = StringTable.bst(-1927865532)
                DataTools.ScalarResult = 0
                DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                ' The scalar count is checked against 50 before any rows are read, and this case
                ' has its own message.
                If DataTools.ScalarResult > 50 Then
                    DataTools.DropTable(StringTable.bst(-1927861464))
                    MsgBox(StringTable.bst(-1927364779), MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

                DataTools.CurrentCommand = StringTable.bst(-1927364857)
                T4 = DataTools.QueryTable(DataTools.CurrentCommand)
                ' The loop starts at index 1, so row 0 of the result is not copied; case 6 does
                ' the same.
                For N4 = 1 To T4.Rows.Count - 1
                    fNum = T4.Rows(N4)(2)
                    If Not DataTools.TableOutputMode Then
                        ' Non-table mode scales by 10 and rounds with no 999 cap: 0.47 gives 4.7,
                        ' which rounds to 5.
                        fNum = Int(Math.Round(Val(fNum * 10)))
                    End If

                    Row1 = Temporaneo.NewRow
                    Row1("UNIT") = Trim(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {T4.Rows(N4)(0)}, Nothing, Nothing, Nothing))
                    Row1("FREQUENCY") = Trim(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {T4.Rows(N4)(1)}, Nothing, Nothing, Nothing))
                    Row1("WEIGHT") = fNum
                    Temporaneo.Rows.Add(Row1)
                Next

            Case 6
                If Not DataTools.TableExists(StringTable.bst(-1927810695)) Then
                    DataTools.DropTable(StringTable.bst(-1927861464))
                    MsgBox(StringTable.bst(-1927366161), MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

                DataTools.CurrentCommand = StringTable.bst(-1927365397)
                DataTools.ScalarResult = 0
                ' Here the 50 limit applies to the column count that ReadColumnCount writes into
                ' ScalarResult.
                DataTools.ReadColumnCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                If DataTools.ScalarResult > 50 Then
                    DataTools.DropTable(StringTable.bst(-1927861464))
                    MsgBox(StringTable.bst(-1927366272), MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

                DataTools.CurrentCommand = StringTable.bst(-1927365471)
                T6 = DataTools.QueryTable(DataTools.CurrentCommand)
                For N6 = 1 To T6.Rows.Count - 1
                    Row1 = Temporaneo.NewRow
                    Row1("UNIT") = Trim(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {T6.Rows(N6)(0)}, Nothing, Nothing, Nothing))
                    Row1("FREQUENCY") = Trim(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {T6.Rows(N6)(1)}, Nothing, Nothing, Nothing))
                    ' Values are copied raw, with no rounding in either mode.
                    Row1("WEIGHT") = T6.Rows(N6)(2)
                    Temporaneo.Rows.Add(Row1)
                Next
        End Select

        ' The collected rows are exported under the working table's name, which is the same name
        ' dropped at the start and at every exit.
        Ris = StringTable.bst(-1927861464)
        DataTools.ExportTableToFile(Temporaneo, Ris)

        If DataTools.TableOutputMode Then
            ' Table mode drops the second output table and recreates it with a column list built
            ' from the unit query.
            DataTools.DropTable(StringTable.bst(-1927849292))
            DataTools.CurrentCommand = StringTable.bst(-1927861816)
            T7 = DataTools.QueryTable(DataTools.CurrentCommand)
            Re = StringTable.bst(-1927861869)
            i = 0
            ' Every unit but the last gets one closing fragment, and the last gets another. After
            ' the loop i equals Count - 1, so with 3 units the loop handles 0 and 1 and the line
            ' below handles 2. With 1 unit the loop is skipped and i stays 0. The query must
            ' return at least one row.
            For i = 0 To T7.Rows.Count - 2
                Re = Re & StringTable.bst(-1927861861) & Trim(T7.Rows(i)(0)) & StringTable.bst(-1927861853) & Str(i) & StringTable.bst(-1927861950)
            Next
            Re = Re & StringTable.bst(-1927861861) & Trim(T7.Rows(i)(0)) & StringTable.bst(-1927861853) & Str(i) & StringTable.bst(-1927861933)
            Re_ = StringTable.bst(-1927849292)
            ' The full command is a prefix, then the second table's name, then the generated
            ' column list.
            DataTools.CurrentCommand = StringTable.bst(-1927840716) & Re_ & Re
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' T8 holds two columns per unit: the unit's name column and a value column numbered
            ' from 1, whose name is built by the same expression used again when filling rows.
            T8 = New DataTable
            ReDim Ar_T(T7.Rows.Count - 1)
            For i = 0 To T7.Rows.Count - 1
                T8.Columns.Add(Trim(T7.Rows(i)(0)))
                T8.Columns.Add(StringTable.bst(-1927861917) & Str(i + 1) & StringTable.bst(-1927861904))
                Ar_T(i) = Trim(T7.Rows(i)(0))
            Next

            DataTools.CurrentCommand = StringTable.bst(-1927861816)
            TT = DataTools.QueryTable(DataTools.CurrentCommand)
            ReDim Ar_Names(TT.Rows.Count - 1)
            ' The arrays have 51 slots per unit, so a per-unit query returning more than 51 rows
            ' would index past them; only slots 0 to 49 are copied out below.
            ReDim Ar_N(TT.Rows.Count - 1, 50)
            ReDim Ar_Va(TT.Rows.Count - 1, 50)

            ' For case 5 the value comes from column 4 of the per-unit result; for every other
            ' case it comes from column 1 of a different query.
            If e = 5 Then
                For i = 0 To TT.Rows.Count - 1
                    Ar_Names(i) = TT.Rows(i)(0)
                    DataTools.CurrentCommand = StringTable.bst(-1927372032) & Ar_Names(i) & StringTable.bst(-1927372684)
                    T4 = DataTools.QueryTable(DataTools.CurrentCommand)
                    For N4 = 0 To T4.Rows.Count - 1
                        Ar_N(i, N4) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {T4.Rows(N4)(0)}, Nothing, Nothing, Nothing)
                        Ar_Va(i, N4) = T4.Rows(N4)(4)
                    Next
                Next
            Else
                For i = 0 To TT.Rows.Count - 1
                    Ar_Names(i) = TT.Rows(i)(0)
                    DataTools.CurrentCommand = StringTable.bst(-1927372336) & Ar_Names(i) & StringTable.bst(-1927860564)
                    T6 = DataTools.QueryTable(DataTools.CurrentCommand)
                    For N6 = 0 To T6.Rows.Count - 1
                        Ar_N(i, N6) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {T6.Rows(N6)(0)}, Nothing, Nothing, Nothing)
                        Ar_Va(i, N6) = T6.Rows(N6)(1)
                    Next
                Next
            End If

            ' Always 50 rows: a unit with fewer entries leaves its trailing slots at the array
            ' defaults, Nothing for names and 0 for values.
            For i = 0 To 49
                dr = T8.NewRow
                For p = 0 To TT.Rows.Count - 1
                    dr(Ar_T(p)) = Ar_N(p, i)
                    ' This column name must match the one built when T8's columns were added, or
                    ' the assignment finds no column.
                    dr(StringTable.bst(-1927861917) & Str(p + 1) & StringTable.bst(-1927861904)) = Ar_Va(p, i)
                Next
                T8.Rows.Add(dr)
            Next

            Qc = StringTable.bst(-1927849292)
            ' The wide table is exported under the second table's name, and only then is the
            ' working table dropped.
            DataTools.ExportTableToFile(T8, Qc)
            DataTools.DropTable(StringTable.bst(-1927861464))
        Else
            Kti = StringTable.bst(-1927913316)
            ' The chart flag picks the suggested file name prefix here and, below, the header
            ' fragments and the resource header and footer.
            If Not DataTools.UseAlternateChart Then
                Kn = StringTable.bst(-1928088574) & Kti
            Else
                Kn = StringTable.bst(-1927365612) & Kti
            End If

            DO_ = New SaveFileDialog
            DO_.FileName = Kn
            DO_.Filter = StringTable.bst(-1928063750) & Kti
            DO_.Title = StringTable.bst(-1927872988)
            DO_.InitialDirectory = DataTools.InitialDirectory

            ' Cancelling or leaving the name blank drops the working table and writes nothing.
            If Not (DO_.ShowDialog() = DialogResult.OK) Or DO_.FileName = "" Then
                Cursor.Current = Cursors.Default
                DataTools.DropTable(StringTable.bst(-1927861464))
            Else
                Cursor.Current = Cursors.WaitCursor
                ' ExportBuffer is shared module state: it is reset here, filled with one block per
                ' unit, then emptied once copied into BufferO.
                DataTools.ExportBuffer = ""
                DataTools.ExportBuffer = StringTable.bst(-1927365600)
                DataTools.ExportBuffer &= StringTable.bst(-1927365590)
                DataTools.ExportBuffer &= StringTable.bst(-1927365182)

                DataTools.CurrentCommand = StringTable.bst(-1927861816)
                tOcc = DataTools.QueryTable(DataTools.CurrentCommand)
                ReDim Ids(tOcc.Rows.Count - 1)
                For ii = 0 To tOcc.Rows.Count - 1
                    Ids(ii) = tOcc.Rows(ii)(0)
                    DataTools.ExportBuffer &= StringTable.bst(-1927365600)
                    DataTools.ExportBuffer = DataTools.ExportBuffer & StringTable.bst(-1927365160) & UCase(Ids(ii)) & StringTable.bst(-1927365137)
                    DataTools.ExportBuffer &= StringTable.bst(-1927365182)
                    DataTools.CurrentCommand = StringTable.bst(-1927365134) & Ids(ii) & StringTable.bst(-1927860564)
                    tOcc1 = DataTools.QueryTable(DataTools.CurrentCommand)
                    idr = 0
                    ' The loop stops one row short. idr counts its passes, so it ends at Count - 1
                    ' and the last row is written below with a different closing fragment. With 4
                    ' rows the loop writes 0 to 2 and idr is 3. Each unit's query must return at
                    ' least one row.
                    For Jr = 0 To tOcc1.Rows.Count - 2
                        ' Each point is the label through the late-bound function and Str of
                        ' column 2, with the pieces wrapped in double quotes through Chr(34).
                        DataTools.ExportBuffer = DataTools.ExportBuffer & StringTable.bst(-1927872829) & StringTable.bst(-1927808203) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {tOcc1.Rows(Jr)(1)}, Nothing, Nothing, Nothing) & Chr(34) & StringTable.bst(-1927303169) & Chr(34) & Str(tOcc1.Rows(Jr)(2)) & Chr(34) & StringTable.bst(-1927872777) & StringTable.bst(-1927841309)
                        idr = idr + 1
                    Next
                    DataTools.ExportBuffer = DataTools.ExportBuffer & StringTable.bst(-1927872829) & StringTable.bst(-1927808203) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {tOcc1.Rows(idr)(1)}, Nothing, Nothing, Nothing) & Chr(34) & StringTable.bst(-1927303169) & Chr(34) & Str(tOcc1.Rows(idr)(2)) & Chr(34) & StringTable.bst(-1927846071) & StringTable.bst(-1927841309)
                    DataTools.ExportBuffer &= StringTable.bst(-1927365297)
                    DataTools.ExportBuffer &= StringTable.bst(-1927913051)
                    ' The separator goes only between unit blocks, never after the last one.
                    If ii < tOcc.Rows.Count - 1 Then
                        DataTools.ExportBuffer &= StringTable.bst(-1928093977)
                    End If
                Next
                DataTools.ExportBuffer &= StringTable.bst(-1927365297)
                DataTools.ExportBuffer &= StringTable.bst(-1927913051)

                ' A path under the common application-data folder plus a fixed suffix is embedded
                ' in the page header.
                Qc = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1927874420)
                BufferO = Nothing
                BufferO = StringTable.bst(-1927874398)
                BufferO &= StringTable.bst(-1927874376)
                BufferO = BufferO & StringTable.bst(-1927874465) & Qc & StringTable.bst(-1927874443)
                BufferO &= StringTable.bst(-1927874553)
                If Not DataTools.UseAlternateChart Then
                    BufferO &= StringTable.bst(-1928092034)
                    BufferO = BufferO & StringTable.bst(-1927874077) & DataTools.ChartTitle & StringTable.bst(-1927365284)
                Else
                    BufferO &= StringTable.bst(-1927365250)
                    BufferO = BufferO & StringTable.bst(-1927874077) & DataTools.ChartTitle & StringTable.bst(-1927365284)
                End If
                If Not DataTools.UseAlternateChart Then
                    BufferO &= StringTable.bst(-1928092144)
                    BufferO &= StringTable.bst(-1928091673)
                    BufferO &= StringTable.bst(-1927365347)
                Else
                    BufferO &= StringTable.bst(-1927372079)
                End If

                ' Cases 1, 2 and 4 share one fragment, while 3, 5 and 6 each add their own.
                Select Case e
                    Case 1
                        BufferO &= StringTable.bst(-1927372149)
                    Case 2
                        BufferO &= StringTable.bst(-1927372149)
                    Case 3
                        BufferO &= StringTable.bst(-1927372389)
                    Case 4
                        BufferO &= StringTable.bst(-1927372149)
                    Case 5
                        BufferO &= StringTable.bst(-1927372224)
                    Case 6
                        BufferO &= StringTable.bst(-1928091779)
                End Select
                BufferO &= StringTable.bst(-1928092546)

                If Not DataTools.UseAlternateChart Then
                    Ris = My.Resources.HtmlHeader()
                Else
                    Ris = My.Resources.HtmlHeaderAlternate()
                End If
                ' The page is assembled in order: header fragments, resource header, unit blocks,
                ' resource footer, with a line fragment between the parts.
                BufferO = BufferO & StringTable.bst(-1927841309) & Ris & StringTable.bst(-1927841309)
                BufferO &= DataTools.ExportBuffer
                DataTools.ExportBuffer = ""

                If Not DataTools.UseAlternateChart Then
                    K = My.Resources.HtmlFooter()
                Else
                    K = My.Resources.HtmlFooterAlternate()
                End If
                BufferO = BufferO & StringTable.bst(-1927841309) & K

                Try
                    ' The existing file is removed first, so the writer opened in append mode
                    ' starts from an empty file.
                    DataTools.DeleteExistingFile(DO_.FileName)
                    sw = New StreamWriter(DO_.FileName, True)
                    Using sw
                        sw.WriteLine(BufferO)
                        sw.Close()
                        Cursor.Current = Cursors.Default
                        ' Opening the file with its associated application sits inside the Try, so
                        ' a failure to launch is also reported through the message box.
                        Process.Start(DO_.FileName)
                    End Using
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                ' Reached whether the write succeeded or failed, so the working table is always
                ' dropped on this path.
                DataTools.DropTable(StringTable.bst(-1927861464))
            End If
        End If
    End Sub

End Module
