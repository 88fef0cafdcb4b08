' Builds a report by running a fixed sequence of database commands through DataTools, building
' intermediate tables both in memory and in the database, and then loading the results into arrays
' for Analyzer.AnalyzeTopicTables. Each command is built from StringTable.bst strings, sometimes
' joined with a column name, and placed in DataTools.CurrentCommand. It is then executed, read as
' a table, or read as a scalar into DataTools.ScalarResult. These shared fields carry state from
' step to step, so the order matters: tables are dropped before they are rebuilt, saved before
' later commands read them, and dropped again once their data is in arrays. Results leave through
' the arrays passed to the analyzer and through DataTools.ErrorCode, dqm and Completed.
Partial Module ReportBuilder

    ''' <summary>
    ''' Builds the co-occurrence and topic tables, then hands codes, frequencies and word pairs to
    ''' Analyzer.AnalyzeTopicTables. On the size cap, it returns early with ErrorCode 134.
    ''' </summary>
    Public Sub BuildReport()
        Dim ltmpb1, ltmy, prom, ltmp4, ltmp2, ltmp8, ltmpb9, ltmpb10, ltmp16, ltmp17, ltmp18, ltmp11 As DataTable
        Dim ltmr, ltmr9 As DataRow
        Dim ltmp As Object
        Dim Arg, Argomento1 As String
        Dim ltmxcol, ltmzrowsc, ltmyrowsc, ltmyrows1, From_value_x_col, To_value_x_col, kk As Long
        Dim ltmxlast1, ltmylast4 As Integer
        Dim prm As Integer
        Dim sq0 As Single
        Dim fld2(), recode(), t1sampled() As String
        Dim freq(,) As Single
        Dim j(), k(), co1() As Single

        ' Dropping these tables first means a repeated run does not meet tables left over from an
        ' earlier run.
        DataTools.DropTable(StringTable.bst(-1927850512))
        DataTools.DropTable(StringTable.bst(-1927850622))
        DataTools.DropTable(StringTable.bst(-1927850594))

        DataTools.CurrentCommand = StringTable.bst(-1927849390)
        ltmpb1 = DataTools.GetDataTable(DataTools.CurrentCommand)

        Dim ltmucb1 As Long = ltmpb1.Columns.Count
        Dim ltmxrowsc As Long = ltmpb1.Rows.Count
        DataTools.DropTable(StringTable.bst(-1928041538))

        DataTools.CurrentCommand = StringTable.bst(-1927467636)
        ' The first column of ltmy uses the same name that the row loop reads from ltmpb1, so each
        ' row key is copied across unchanged.
        Call DataTools.ExecuteCommand(DataTools.CurrentCommand) : ltmy = New DataTable
        ltmy.Columns.Add(StringTable.bst(-1927384741))

        ' COLUMNS
        For col As Integer = 1 To ltmpb1.Columns.Count - 4
            ' Indexes run from 1 to Count - 4, so column 0 (the row key) and the last three
            ' columns are skipped; for example, 10 columns give indexes 1 through 6.
            Arg = ltmpb1.Columns(col).ColumnName.ToString

            DataTools.CurrentCommand = StringTable.bst(-1927467590) & Arg & StringTable.bst(-1927462940)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
            ' The new column name wraps the source name in a fixed prefix and suffix, and the row
            ' loop below must build exactly the same name to address the cell.
            ltmy.Columns.Add(StringTable.bst(-1927861861) _
            & Arg & StringTable.bst(-1927861904))
        Next

        ' ROWS
        For row As Integer = 0 To ltmpb1.Rows.Count - 1

            ' ltmy gets one row per source row, holding the copied key with every per-column cell
            ' set to 0, so both tables have the same row count.
            ltmr = ltmy.NewRow()
            ltmr(StringTable.bst(-1927384741)) = ltmpb1.Rows(row)(StringTable.bst(-1927384741))

            For col As Integer = 1 To ltmpb1.Columns.Count - 4
                Arg = ltmpb1.Columns(col).ColumnName.ToString
                ltmr(StringTable.bst(-1927861861) _
                & Arg & StringTable.bst(-1927861904)) = 0
            Next

            ltmy.Rows.Add(ltmr)

        Next row

        Argomento1 = StringTable.bst(-1928041538)
        ' The table is stored under the name in Argomento1, and ltmy is then taken back from the
        ' same Object variable.
        ltmp = ltmy : DataTools.SaveTable(ltmp, Argomento1)

        ltmy = ltmp
        DataTools.DropTable(StringTable.bst(-1928041723))

        DataTools.CurrentCommand = StringTable.bst(-1927467666)
        ' prom holds three values per row: a position within one column's result, the source
        ' column name, and a value read from that result.
        Call DataTools.ExecuteCommand(DataTools.CurrentCommand) : prom = New DataTable
        prom.Columns.Add(StringTable.bst(-1927474485))
        prom.Columns.Add(StringTable.bst(-1927474466))
        prom.Columns.Add(StringTable.bst(-1927474461))

        ' COLUMNS
        For col As Integer = 1 To ltmpb1.Columns.Count - 4
            Arg = ltmpb1.Columns(col).ColumnName.ToString
            ' The column name is inserted four times into a single command, and the result rows
            ' are read into ltmp4.
            DataTools.CurrentCommand = StringTable.bst(-1927982769) _
            & Arg & StringTable.bst(-1927474448) _
            & Arg & StringTable.bst(-1927474537) _
            & Arg & StringTable.bst(-1927474619) _
            & Arg & StringTable.bst(-1927474606)

            ltmp4 = DataTools.GetDataTable(DataTools.CurrentCommand)

            ltmxcol = ltmp4.Rows.Count
            ' ROWS
            For row As Int64 = 0 To ltmxcol - 1

                ltmr9 = prom.NewRow()
                ' The position restarts for each source column and is 1-based; for example, a
                ' result with three rows gives 1, 2, 3.
                ltmr9(StringTable.bst(-1927474485)) = row + 1
                ltmr9(StringTable.bst(-1927474466)) = Arg
                ltmr9(StringTable.bst(-1927474461)) = ltmp4.Rows(row)(StringTable.bst(-1927285413))
                prom.Rows.Add(ltmr9)
            Next row
        Next col

        Argomento1 = StringTable.bst(-1928041723)
        ltmp = prom : DataTools.SaveTable(ltmp, Argomento1)

        prom = ltmp

        For col As Integer = 1 To ltmpb1.Columns.Count - 4
            Arg = ltmpb1.Columns(col).ColumnName.ToString
            ' This third pass over the same column range runs only after prom has been saved, so
            ' its commands can read that table.
            DataTools.CurrentCommand = StringTable.bst(-1927474576) _
            & Arg & StringTable.bst(-1927474657) _
            & Arg & StringTable.bst(-1927474345)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Next col

        DataTools.DropTable(StringTable.bst(-1928041648))
        prm = 0
        ' prm ends as 1 only when TableExists returns True and the scalar read below is nonzero. Either
        ' condition failing selects the other command.
        If DataTools.TableExists(StringTable.bst(-1927845828)) Then prm = 1

        DataTools.CurrentCommand = StringTable.bst(-1927474312)
        ' ScalarResult is reset to 0 before the call so that a value from an earlier step cannot
        ' affect the test below.
        DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

        If DataTools.ScalarResult = 0 Then
            prm = 0
        End If

        If prm = 1 Then
            DataTools.CurrentCommand = StringTable.bst(-1927474963)
        Else
            DataTools.CurrentCommand = StringTable.bst(-1927474732)
        End If

        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.bst(-1927474818)
        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.bst(-1928041618))

        DataTools.CurrentCommand = StringTable.bst(-1927474901) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.bst(-1927473506)
        ltmp2 = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' ltmucb1 now holds the row count of ltmp2, whose rows later drive one pair of commands
        ' each.
        ltmucb1 = ltmp2.Rows.Count

        DataTools.CurrentCommand = StringTable.bst(-1927473629) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.bst(-1927849265))

        DataTools.CurrentCommand = StringTable.bst(-1927473170) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.bst(-1928060076)
        ' The scalar read here is the count tested against the cap.
        DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

        ' The cap of 150000 is checked before any arrays are filled. Above it, the form is closed,
        ' the count is shown, ErrorCode is set to 134 and the Sub exits, so
        ' Analyzer.AnalyzeTopicTables never runs.
        If DataTools.ScalarResult > 150000 Then

            My.Forms.ProgressForm.Close()

            MsgBox(StringTable.bst(-1927473318) & Str(DataTools.ScalarResult) & StringTable.bst(-1927473284))
            ' The same tables this Sub builds are dropped on this path, so an aborted run leaves
            ' none of its intermediate tables behind.
            DataTools.DropTable(StringTable.bst(-1927843725))
            DataTools.DropTable(StringTable.bst(-1927841864))
            DataTools.DropTable(StringTable.bst(-1927842126))
            DataTools.DropTable(StringTable.bst(-1927842190))
            DataTools.DropTable(StringTable.bst(-1927842413))

            DataTools.DropTable(StringTable.bst(-1928041538))
            DataTools.DropTable(StringTable.bst(-1927849265))

            DataTools.DropTable(StringTable.bst(-1928041648))
            DataTools.DropTable(StringTable.bst(-1928041618))

            DataTools.DropTable(StringTable.bst(-1927845743))
            DataTools.DropTable(StringTable.bst(-1928041723))
            DataTools.dqm = 0
            DataTools.ErrorCode = 134
            Exit Sub
        End If

        For row As Integer = 0 To ltmp2.Rows.Count - 1
            ' Column 1 of each ltmp2 row supplies the value joined into the two commands that
            ' follow.
            Arg = ltmp2.Rows(row)(1)

            DataTools.CurrentCommand = StringTable.bst(-1927473387) & Arg & StringTable.bst(-1927462940)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.bst(-1927473346) _
            & Arg & StringTable.bst(-1927473941) _
            & Arg & StringTable.bst(-1927474039)

            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Next row

        DataTools.CurrentCommand = StringTable.bst(-1927474062)
        ltmp8 = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' ltmzrowsc is read before the tables below are dropped and is passed to the analyzer as a
        ' count.
        ltmzrowsc = ltmp8.Rows.Count

        DataTools.DropTable(StringTable.bst(-1928041538))
        DataTools.DropTable(StringTable.bst(-1928041648))
        DataTools.DropTable(StringTable.bst(-1927845743))

        DataTools.CurrentCommand = StringTable.bst(-1927473779)
        ltmpb9 = DataTools.GetDataTable(DataTools.CurrentCommand)
        ltmyrowsc = ltmpb9.Rows.Count
        ' The first two columns are not frequency values; for example, 7 columns give 5 frequency
        ' columns.
        ltmyrows1 = ltmpb9.Columns.Count - 2

        ' The arrays are filled from index 1, so index 0 stays unused. The upper bounds ltmyrowsc
        ' and ltmyrows1 match the highest index written.
        ReDim fld2(ltmyrows1), recode(ltmyrowsc), freq(ltmyrowsc, ltmyrows1)

        ' FLD
        For col As Integer = 2 To ltmpb9.Columns.Count - 1
            ' Column col goes to fld2(col - 1), so columns 2 to Count - 1 fill indexes 1 to
            ' ltmyrows1, in the same order as the columns of freq.
            fld2(col - 1) = ltmpb9.Columns(col).ColumnName.ToString
        Next col

        For row As Int64 = 1 To ltmyrowsc
            For col As Integer = 2 To ltmpb9.Columns.Count - 1
                freq(row, col - 1) = ltmpb9.Rows(row - 1)(col)
            Next col
        Next row

        ' CODES
        DataTools.CurrentCommand = StringTable.bst(-1927473733)
        ltmpb10 = DataTools.GetDataTable(DataTools.CurrentCommand)
        For yv As Int64 = 1 To ltmyrowsc
            ' Each code joins two fields of one row, both formatted with the same pattern. Index
            ' yv reads table row yv - 1, so ltmpb10 needs at least ltmyrowsc rows.
            recode(yv) = Format(ltmpb10.Rows(yv - 1)(0), StringTable.bst(-1927911621)) & Format(ltmpb10.Rows(yv - 1)(1), StringTable.bst(-1927911621))
        Next

        ReDim t1sampled(100)

        DataTools.CurrentCommand = StringTable.bst(-1927472415)
        ltmp16 = DataTools.GetDataTable(DataTools.CurrentCommand)
        ltmxlast1 = ltmp16.Rows.Count - 1
        ' The value comes from the last row of the result, so the result must not be empty;
        ' otherwise the row index becomes -1.
        From_value_x_col = ltmp16.Rows(ltmxlast1)(0)
        DataTools.CurrentCommand = StringTable.bst(-1927472456)
        ltmp17 = DataTools.GetDataTable(DataTools.CurrentCommand)
        ltmylast4 = ltmp17.Rows.Count - 1

        To_value_x_col = ltmp17.Rows(ltmylast4)(0)
        ' To_value_x_col, taken from the last row of ltmp17, sets both the size of t1sampled and
        ' the number of rows copied into it.
        ReDim t1sampled(To_value_x_col)

        DataTools.CurrentCommand = StringTable.bst(-1927449594)
        ltmp18 = DataTools.GetDataTable(DataTools.CurrentCommand)
        For i8 As Int64 = 1 To To_value_x_col
            ' Entry i8 takes row i8 - 1, so ltmp18 must have at least To_value_x_col rows.
            t1sampled(i8) = ltmp18.Rows(i8 - 1)(0)
        Next i8

        DataTools.CurrentCommand = StringTable.bst(-1927472623) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.bst(-1927472191) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927472143) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.bst(-1927472383) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.bst(-1927473007)
        ltmp11 = DataTools.GetDataTable(DataTools.CurrentCommand)

        sq0 = ltmp11.Rows.Count

        ' kk holds the same row count as sq0, passed to the analyzer as a Long.
        kk = sq0

        ReDim j(sq0), k(sq0), co1(sq0)

        For yv As Single = 0 To sq0 - 1
            ' co1, j and k take columns 0, 1 and 2 of the same row at a shared 1-based index, so
            ' the three arrays stay aligned entry by entry.
            co1(yv + 1) = ltmp11.Rows(yv)(0)

            j(yv + 1) = ltmp11.Rows(yv)(1)
            k(yv + 1) = ltmp11.Rows(yv)(2)
        Next

        DataTools.CurrentCommand = StringTable.bst(-1927472709) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.bst(-1927472779)

        DataTools.DropTable(StringTable.bst(-1927850723))

        DataTools.CurrentCommand = StringTable.bst(-1927472857) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.bst(-1927471132) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' The analyzer receives the counts together with the 1-based arrays; each count gives the
        ' highest index filled in the matching array.
        Analyzer.AnalyzeTopicTables(ltmyrows1, ltmyrowsc, ltmzrowsc, fld2, recode, freq, t1sampled, To_value_x_col, co1, j, k, kk)

        ' TEMPORARY PATCH TO LIMIT THE PROCESSING TO A NUMBER OF RECORDS TOO LARGE
        If ltmyrowsc <= 10000 Then DataTools.Completed = True Else DataTools.Completed = False
        ' These two tables were kept until after the analyzer call and are dropped only now,
        ' matching the cleanup done on the cap path.
        DataTools.DropTable(StringTable.bst(-1928041618))
        DataTools.DropTable(StringTable.bst(-1928041723))
    End Sub

End Module
