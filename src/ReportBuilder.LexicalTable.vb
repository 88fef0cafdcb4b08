''' <summary>
''' Builds a numeric matrix from a query result and passes it, with per-column results from
''' ReportExporter.ComputeColumnSums, to Exporter.WriteLexicalTable. Build talks to the data store
''' only through DataTools' shared fields. Each command is put in CurrentCommand before
''' ExecuteCommand, ExecuteScalar or GetDataTable runs it, and counts are read back from
''' ScalarResult. The order is fixed: drop and rebuild work tables, run a query chosen by Phase,
''' LanguageCodes(1) and LanguageCodes(11), check row counts, save the labels table, fill the
''' matrix, then export. Either count check can fail, which shows a message, restores the cursor,
''' sets ErrorCode to 991 and skips the export.
''' </summary>
Module ReportBuilder

    Public Sub Build()

        Dim I, J, K, A, d As Integer
        Dim node_total_codes, nDocs, len_att As Integer
        Dim level As Short
        Dim tableName, filterArg As String
        Dim dtA, dtB, dtC1, dtD, dtW As DataTable
        Dim dtR As DataRow
        ' m is indexed from 1 in both dimensions, so row 0 and column 0 stay unused, as in the
        ' other 1-based arrays below.
        Dim m(,) As Single
        Dim id_doc() As String
        Dim ss() As Single

        ' These work tables are passed to DropTable before the LanguageCodes(1) test, so both
        ' branches start from the same cleared state.
        Call DataTools.DropTable(StringTable.GetString(-1927850723))
        Call DataTools.DropTable(StringTable.GetString(-1927849265))

        If DataTools.LanguageCodes(1) = StringTable.GetString(-1927850195) Then
            Call DataTools.DropTable(StringTable.GetString(-1927999915))
            Call DataTools.DropTable(StringTable.GetString(-1927999891))
            ' In this branch the command text is spliced together with LanguageCodes(2) and
            ' LanguageCodes(3) between the fixed fragments. Changing either code changes the SQL
            ' itself, not a parameter.
            DataTools.CurrentCommand = StringTable.GetString(-1927999996) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927471194) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927471244) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927861904)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927999570)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        ' IsBusy is cleared and the wait cursor is shown before the long run of commands. Only the
        ' two early-exit paths in this method set the cursor back to Default.
        DataTools.IsBusy = False
        Call DataTools.DropTable(StringTable.GetString(-1927850512))
        Call DataTools.DropTable(StringTable.GetString(-1927850622))
        Call DataTools.DropTable(StringTable.GetString(-1927850594))
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        DataTools.Progress = 0

        ' Both branches leave the count in node_total_codes. The else branch first drops and
        ' rebuilds a table from the language codes, and the count query runs against that rebuilt
        ' table.
        If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927850195) Then
            DataTools.CurrentCommand = StringTable.GetString(-1927941384)
            DataTools.ScalarResult = 0
            Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            node_total_codes = CInt(DataTools.ScalarResult)
        Else
            ' The table is passed to DropTable before the command below runs, so a rerun of Build
            ' does not meet a table left over from the previous run.
            Call DataTools.DropTable(StringTable.GetString(-1927810185))
            DataTools.CurrentCommand = StringTable.GetString(-1927471321) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927471907) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927999602) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927471718)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1927370950)
            DataTools.ScalarResult = 0
            Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            node_total_codes = CInt(DataTools.ScalarResult)

            DataTools.CurrentCommand = StringTable.GetString(-1927471786)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1927941794)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1927471847)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        End If

        ' This command runs on every path, after whichever language branch was taken and before
        ' the main query is chosen.
        DataTools.CurrentCommand = StringTable.GetString(-1928053139)
        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' -------------------------------------
        ' 1/2 - Query: params
        ' -------------------------------------
        level = 2

        ' Choose and Run QUERY
        If DataTools.Phase = 1 Then

            ' Four query variants exist per Phase value, from two tests: LanguageCodes(1) against
            ' one compared string and LanguageCodes(11) against another. level (2) is turned into
            ' text and placed inside each variant.
            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927850195) Then
                If DataTools.LanguageCodes(11) <> StringTable.GetString(-1927841460) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927478719) & level & StringTable.GetString(-1927478500)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927479104) & level & StringTable.GetString(-1928229397)
                End If
            Else
                If DataTools.LanguageCodes(11) <> StringTable.GetString(-1927841460) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927478888) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927477652) & level & StringTable.GetString(-1927477370)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927477332) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927478191) & level & StringTable.GetString(-1927477797)
                End If
            End If

        Else

            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927850195) Then
                If DataTools.LanguageCodes(11) <> StringTable.GetString(-1927841460) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927477774) & level & StringTable.GetString(-1927478500)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927476659) & level & StringTable.GetString(-1928229397)
                End If
            Else
                If DataTools.LanguageCodes(11) <> StringTable.GetString(-1927841460) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927478888) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927476443) & level & StringTable.GetString(-1927477370)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927477332) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927477057) & level & StringTable.GetString(-1927477797)
                End If
            End If

        End If

        ' Exactly one of the eight command strings built above reaches this call.
        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' ScalarResult is set to 0 before each ExecuteScalar so the value read afterwards starts
        ' from a known state.
        DataTools.CurrentCommand = StringTable.GetString(-1928060076)
        DataTools.ScalarResult = 0
        Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        K = CInt(DataTools.ScalarResult)

        ' Fewer than 50 records stops the build. For K = 40 the message includes " 40" (Str adds a
        ' leading space), ErrorCode becomes 991, and nothing below runs.
        If K < 50 Then

            MsgBox(DataTools.Messages(539) & Str(K) & DataTools.Messages(98) & StringTable.GetString(-1927841309) & DataTools.Messages(641), MsgBoxStyle.Information, StringTable.GetString(-1927846943))
            Windows.Forms.Cursor.Current = Cursors.Default
            DataTools.ErrorCode = 991

        Else

            DataTools.CurrentCommand = StringTable.GetString(-1927476799)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' create a vector of records
            ReDim DataTools.ResultRows(K)
            If DataTools.LanguageCodes(11) = StringTable.GetString(-1928041230) Then
                DataTools.CurrentCommand = StringTable.GetString(-1927476852)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927476941)
            End If

            dtB = DataTools.GetDataTable(DataTools.CurrentCommand)

            If DataTools.LanguageCodes(11) = StringTable.GetString(-1928041230) Then
                For I = 1 To K
                    ' Each entry joins two values formatted with the same format string. The else
                    ' loop below uses a formatted 0 for the second part, so entries keep the same
                    ' shape either way.
                    DataTools.ResultRows(I) = Format(dtB.Rows(I - 1)(0), StringTable.GetString(-1927911621)) & Format(dtB.Rows(I - 1)(1), StringTable.GetString(-1927911621))
                Next
            Else
                For I = 1 To K
                    DataTools.ResultRows(I) = Format(dtB.Rows(I - 1)(0), StringTable.GetString(-1927911621)) & Format(0, StringTable.GetString(-1927911621))
                Next
            End If


            ' vector length 
            DataTools.RowCount = K

            ' This repeats the Phase and LanguageCodes(11) selection from the main query. dtA is
            ' read with the variant that matches the one run above.
            If DataTools.Phase = 1 Then
                If DataTools.LanguageCodes(11) <> StringTable.GetString(-1927841460) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927475614)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927475391)
                End If
            Else
                If DataTools.LanguageCodes(11) <> StringTable.GetString(-1927841460) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927476154)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927475803)
                End If
            End If

            dtA = DataTools.GetDataTable(DataTools.CurrentCommand)

            ' -------------------------------------
            ' 1/3 - Create xTable Variables 
            ' -------------------------------------

            Call DataTools.DropTable(StringTable.GetString(-1927850723))

            DataTools.CurrentCommand = StringTable.GetString(-1927417190)

            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)


            ' The labels table gets one row per dtA row, in dtA order, using trimmed text from
            ' column 0. DataTools.Labels is 1-based, so Labels(J) matches dtA row J - 1.
            I = dtA.Rows.Count
            dtW = New DataTable
            dtW.Columns.Add(StringTable.GetString(-1927864142))

            ReDim DataTools.Labels(I)

            For J = 1 To I
                DataTools.Labels(J) = Trim(CStr(dtA.Rows(J - 1)(0)))
                dtR = dtW.NewRow
                dtR(StringTable.GetString(-1927864142)) = DataTools.Labels(J)
                dtW.Rows.Add(dtR)
            Next

            ' tableName is the same name passed to DropTable just before, so SaveTable writes into
            ' a name freshly cleared in this run.
            tableName = StringTable.GetString(-1927850723)
            Call DataTools.SaveTable(dtW, tableName)

            DataTools.CurrentCommand = StringTable.GetString(-1927471132)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' -------------------------------------
            ' 1/4 - Update tImported -> xTable
            ' -------------------------------------
            If I < 30 Then

                ' Str(I) puts the actual label count into the message, between fixed message
                ' texts.
                MsgBox(DataTools.Messages(672) & StringTable.GetString(-1927861869) & DataTools.Messages(271) & StringTable.GetString(-1928056242) & Str(I) & StringTable.GetString(-1927417261) & DataTools.Messages(641), MsgBoxStyle.Information, StringTable.GetString(-1927846943))
                Windows.Forms.Cursor.Current = Cursors.Default
                DataTools.ErrorCode = 991

            Else

                ' d starts at 0 and only changes when the matrix block below runs, so the export
                ' receives 0 as the column count whenever that block is skipped.
                d = 0
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                If DataTools.LanguageCodes(11) <> StringTable.GetString(-1927841460) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927417234)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927416971)
                End If

                ' nDocs is the row count of dtC1. Both are later passed together to
                ' WriteLexicalTable.
                dtC1 = DataTools.GetDataTable(DataTools.CurrentCommand)
                nDocs = dtC1.Rows.Count

                ' The matrix is built unless Mode is 1. When LanguageCodes(1) equals the compared
                ' string, it is built even when Mode is 1.
                If DataTools.Mode <> 1 Or DataTools.LanguageCodes(1) = StringTable.GetString(-1927850195) Then

                    If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927850195) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927850179)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927850877) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927850995) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927850989)
                    End If

                    ' compute length of text field
                    DataTools.ScalarResult = 0
                    ' len_att is the value GetFieldLength leaves in ScalarResult. Above 250 a
                    ' message is shown, and the test at the end of this section then skips the
                    ' matrix.
                    Call DataTools.GetFieldLength(DataTools.CurrentCommand, DataTools.ScalarResult)
                    len_att = CInt(DataTools.ScalarResult)
                    If len_att > 250 Then
                        MsgBox(DataTools.Messages(648) & StringTable.GetString(-1927843940) & DataTools.Messages(1104), MsgBoxStyle.Information, StringTable.GetString(-1927846943))
                    End If


                    DataTools.CurrentCommand = StringTable.GetString(-1927857335)
                    DataTools.ScalarResult = 0
                    Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    ' If the scalar is below 1 (or below 2 when LanguageCodes(1) matches), len_att
                    ' is forced to 500. That reuses the same over-250 test below to skip the
                    ' matrix without a second message.
                    If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927850195) Then
                        If DataTools.ScalarResult < 1 Then
                            len_att = 500
                        End If
                    Else
                        If DataTools.ScalarResult < 2 Then
                            len_att = 500
                        End If
                    End If

                    If len_att <= 250 Then

                        Call DataTools.DropTable(StringTable.GetString(-1928000007))
                        Call DataTools.DropTable(StringTable.GetString(-1927810695))

                        If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927850195) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927417824)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1927416081) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927415878) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927415992) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927415965)
                        End If

                        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        filterArg = Nothing
                        ' filterArg is cleared before the call. The table is then read with
                        ' whatever DataTools.FilterText holds after BuildQuery returns.
                        Call DataTools.BuildQuery(DataTools.FilterText, filterArg)
                        dtB = DataTools.GetDataTable(DataTools.FilterText)

                        ' The rows are already in dtB by this point, so passing the intermediate
                        ' table to DropTable does not affect the matrix fill.
                        Call DataTools.DropTable(StringTable.GetString(-1927810695))


                        ' Column 0 of dtB is excluded from the matrix. With 8 rows and 5 columns,
                        ' J = 8 and d = 4, and m(1..8, 1..4) takes dtB columns 1 to 4.
                        J = dtB.Rows.Count
                        d = dtB.Columns.Count - 1
                        ReDim m(J, d)


                        For I = 1 To J
                            For K = 1 To dtB.Columns.Count - 1
                                ' A DBNull cell becomes 0, and any other value goes through CSng.
                                ' A value that cannot be converted to Single throws here.
                                If dtB.Rows(I - 1)(K) Is DBNull.Value Then
                                    m(I, K) = 0
                                Else
                                    m(I, K) = CSng(dtB.Rows(I - 1)(K))
                                End If
                            Next K
                        Next I
                        ' id_doc(K) holds the name of dtB column K. It lines up with matrix column
                        ' K, so id_doc(0) is left empty.
                        ReDim id_doc(d)
                        For K = 1 To dtB.Columns.Count - 1
                            id_doc(K) = dtB.Columns(K).ColumnName.ToString
                        Next K

                        DataTools.CurrentCommand = StringTable.GetString(-1927849390)
                        dtD = DataTools.GetDataTable(DataTools.CurrentCommand)

                        ' A is dtD's column count minus 4, or minus 5 when LanguageCodes(1)
                        ' matches. With 7 columns that gives 3 or 2.
                        If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927850195) Then
                            A = dtD.Columns.Count - 4
                        Else
                            A = dtD.Columns.Count - 5
                        End If

                        ' ss gets one slot per matrix column, filled by ComputeColumnSums.
                        ReDim ss(d)
                        ' A negative result is replaced by 2. For example, 3 columns in the first
                        ' branch gives -1, which becomes 2.
                        If A < 0 Then
                            A = 2
                        End If

                        ' compute column means
                        Call ReportExporter.ComputeColumnSums(d, J, ss, m, A)

                    End If

                End If

                ' -------------------------------------
                ' 1/5  Calculation of definitive DATA
                ' -------------------------------------

                DataTools.CurrentCommand = StringTable.GetString(-1927416007)
                DataTools.ScalarResult = 0
                Call DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                ' J is reassigned from a new scalar count. That count, not the matrix row count,
                ' becomes WriteLexicalTable's third argument.
                J = CInt(DataTools.ScalarResult)

                ' Variable number = col number = d.
                Call Exporter.WriteLexicalTable(nDocs, dtC1, J, m, id_doc, CShort(d), ss, StringTable.GetString(-1927936077))

                ' Completed depends on RowCount, the record count K from the main query. For
                ' example, 10000 sets True and 10001 sets False.
                If DataTools.RowCount <= 10000 Then
                    DataTools.Completed = True
                Else
                    DataTools.Completed = False
                End If
            End If

        End If

    End Sub

End Module
