' Builds class profiles for the chart form by running a long sequence of database commands through
' DataTools and then working on the results in memory. RunAnalysis follows one of two command
' families chosen by fromArchive. It repeatedly fills a scratch table, reads it into a DataTable
' and writes it back under a work-table name. It then fills a context-by-word matrix and weights
' for LogState.WriteResults, and reads per-class totals and values into arrays for
' ReportExporter.ComputeClassProfiles. Finally it writes the formatted profiles and per-class
' maxima back as tables. Most steps pass data through shared DataTools members such as
' CurrentCommand, ScalarResult, FilterText and ClassCount, so each command text must be set just
' before the call that runs it.
Partial Friend NotInheritable Class ChartForm
    Inherits Form

    ''' <summary>
    ''' Runs the whole analysis in one pass. fromArchive switches nearly every command to a second
    ''' set of stored texts, and batchMode decides when the progress form closes and the cursor
    ''' resets. tableName is ByRef and is replaced on the archive, non-batch path, so the caller
    ''' sees the new name. maxClass sets the upper bound of classTotals and must be at least the
    ''' number of columns returned by the totals query.
    ''' </summary>
    Private Sub RunAnalysis(ByVal fromArchive As Boolean, ByVal batchMode As Boolean, ByRef tableName As String, ByRef maxClass As Short)

        Dim groupCount, wordCount, columnLimit, classIndex As Integer
        Dim itemCount, factorCount, classTotal As Short
        Dim targetTable As String
        Dim profileTable As DataTable
        ' Indexed (context, word); any cell not listed by the pair query keeps its default of
        ' zero.
        Dim cooccurrence As Single(,)

        Dim numberText As String
        Dim rowIndex, columnIndex As Integer
        Dim words As String()
        ' Indexed (row, class), with rows from 0 and classes from 1, unlike profiles, whose items
        ' start at 1.
        Dim values As Double(,)
        Dim rowCount, keyLength, extraCount1, extraCount2 As Integer
        ' Zero-based by class: slot k-1 holds the maximum found for class k.
        Dim maxValues As Double()
        Dim keyText As String
        Dim normalize As Boolean
        Dim recodeTable, resultTable As DataTable
        ' Indexed (class, item), both from 1; row 0 and column 0 are allocated but not filled
        ' here.
        Dim profiles As Single(,)
        Dim contextTotal, itemTotal, checkCount, pairCount As Integer
        Dim found As Short
        Dim distinctCount As Integer
        Dim columnList, query As String
        Dim segmentTable, unitTable, baseTable, contextTable, totalsTable, classTable, valueTable As DataTable
        Dim weights As Single()
        Dim filterName As String
        ' Slot 0 stays unused; column k of the totals row lands in slot k+1.
        Dim classTotals As Integer()
        Dim writeHeader As Boolean
        Dim wordTableName As String
        Dim wordTable, pairTable, layoutTable As DataTable
        Dim profileName As String
        Dim etaName As String
        Dim columnName As String
        Dim lastTable As DataTable

        ' Non-archive path: runs the first stored command around tableName, marks it as the active
        ' name and drops a leftover table before the setup command.
        If fromArchive = False Then

            DataTools.CurrentCommand = StringTable.Lookup(-1928063646) & tableName & StringTable.Lookup(-1928062266) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.ActiveName = tableName
            DataTools.DropTable(StringTable.Lookup(-1927845828))

            ' The first language code picks one of two setup commands; whichever is chosen runs
            ' once below.
            If DataTools.LanguageCodes(1) <> StringTable.Lookup(-1928049069) Then
                DataTools.CurrentCommand = StringTable.Lookup(-1928062446)
            Else
                DataTools.CurrentCommand = StringTable.Lookup(-1928062197)
            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Else
            ' Archive path: the progress form is closed first, then the source command is built
            ' around tableName.
            My.Forms.ProgressForm.Close()
            If batchMode Then
                DataTools.CurrentCommand = StringTable.Lookup(-1928062918) & tableName & StringTable.Lookup(-1928062561) & tableName & StringTable.Lookup(-1928061205)
            Else
                ' Outside batch mode the table name is derived from the class count and written
                ' back to the ByRef parameter. Str puts a leading space before a non-negative
                ' number, so Trim is needed: a ClassCount of 5 gives " 5", trimmed to "5" and
                ' appended to the prefix.
                numberText = Str(DataTools.ClassCount) : tableName = StringTable.Lookup(-1927840311) & Trim(numberText)
                ' Setting 13 equal to 3 selects a different middle fragment; both variants embed
                ' tableName twice.
                If DataTools.Settings(13) <> 3 Then
                    DataTools.CurrentCommand = StringTable.Lookup(-1928061287) & tableName & StringTable.Lookup(-1928062561) & tableName & StringTable.Lookup(-1928061205)
                Else
                    DataTools.CurrentCommand = StringTable.Lookup(-1928061287) & tableName & StringTable.Lookup(-1928061314) & tableName & StringTable.Lookup(-1928061205)
                End If
            End If
            ' Runs the source command built above, then two follow-up commands, before the
            ' archive-side table is dropped.
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.Lookup(-1928061118) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.Lookup(-1928061184) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.ActiveName = tableName
            DataTools.DropTable(StringTable.Lookup(-1928054442))
            DataTools.CurrentCommand = StringTable.Lookup(-1928061739) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        ' Clears work tables, three of which are recreated below, so each create command meets no
        ' existing table.
        DataTools.DropTable(StringTable.Lookup(-1928061493))
        DataTools.DropTable(StringTable.Lookup(-1928061477))
        DataTools.DropTable(StringTable.Lookup(-1928061452))
        DataTools.DropTable(StringTable.Lookup(-1928061447))
        My.Forms.ProgressForm.Close()

        ' Each of the four blocks that follow uses the same scratch table. It is dropped, filled
        ' by a branch-specific command built around tableName, read into memory, dropped again,
        ' and its rows are written under a named work table.
        DataTools.DropTable(StringTable.Lookup(-1927810695))
        If fromArchive = False Then
            DataTools.CurrentCommand = StringTable.Lookup(-1928061553) & tableName & StringTable.Lookup(-1928061626) & tableName & StringTable.Lookup(-1928061592) & tableName
        Else
            DataTools.CurrentCommand = StringTable.Lookup(-1928068443) & tableName & StringTable.Lookup(-1928068520) & tableName
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        filterName = StringTable.Lookup(-1928068286)
        ' GetTable reads the select text from FilterText after BuildSelectQuery has run for
        ' filterName, so these two calls must stay in this order.
        DataTools.BuildSelectQuery(DataTools.FilterText, filterName) : baseTable = DataTools.GetTable(DataTools.FilterText)
        ' The scratch table can be dropped at once because baseTable now holds its rows.
        DataTools.DropTable(StringTable.Lookup(-1927810695))

        ' Column 0 is not listed by name. Columns 1 through Count-2 get a joining suffix, and the
        ' column left in the loop variable gets a closing suffix.
        columnList = StringTable.Lookup(-1927931137)
        For _currentIndex = 1 To baseTable.Columns.Count - 2
            columnList = columnList & StringTable.Lookup(-1927861861) & Trim(baseTable.Columns(_currentIndex).ColumnName.ToString) & StringTable.Lookup(-1927811756)
        Next
        ' After the loop ends, _currentIndex is one past its bound, which is Columns.Count - 1,
        ' the last column. Example: with 5 columns the loop runs 1 to 3 and this line uses column
        ' 4; with 2 columns the loop body is skipped and column 1 is still the last one.
        columnList = columnList & StringTable.Lookup(-1927861861) & Trim(baseTable.Columns(_currentIndex).ColumnName.ToString) & StringTable.Lookup(-1927840729)

        ' The create command must run before WriteTable, which copies baseTable's rows into the
        ' table just defined.
        targetTable = StringTable.Lookup(-1928061447) : DataTools.CurrentCommand = StringTable.Lookup(-1927840716) & targetTable & columnList : DataTools.ExecuteCommand(DataTools.CurrentCommand) : DataTools.WriteTable(baseTable, targetTable)

        ' Each branch drops its own table before running its matching command.
        If fromArchive = False Then
            DataTools.DropTable(StringTable.Lookup(-1927926415)) : DataTools.CurrentCommand = StringTable.Lookup(-1928068272)
        Else
            DataTools.DropTable(StringTable.Lookup(-1928054528)) : DataTools.CurrentCommand = StringTable.Lookup(-1928068889)
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.Lookup(-1928061447))
        DataTools.DropTable(StringTable.Lookup(-1927810695))

        ' Second block, same pattern with a different fragment, loading contextTable.
        If fromArchive = False Then
            DataTools.CurrentCommand = StringTable.Lookup(-1928069008) & tableName & StringTable.Lookup(-1928061626) & tableName & StringTable.Lookup(-1928069057) & tableName
        Else
            DataTools.CurrentCommand = StringTable.Lookup(-1928068746) & tableName & StringTable.Lookup(-1928068801) & tableName & StringTable.Lookup(-1928067357) & tableName
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.BuildSelectQuery(DataTools.FilterText, filterName) : contextTable = DataTools.GetTable(DataTools.FilterText)
        DataTools.DropTable(StringTable.Lookup(-1927810695))

        columnList = StringTable.Lookup(-1927931137)
        For _currentIndex = 1 To contextTable.Columns.Count - 2
            columnList = columnList & StringTable.Lookup(-1927861861) & Trim(contextTable.Columns(_currentIndex).ColumnName.ToString) & StringTable.Lookup(-1927811756)
        Next
        columnList = columnList & StringTable.Lookup(-1927861861) & Trim(contextTable.Columns(_currentIndex).ColumnName.ToString) & StringTable.Lookup(-1927840729)

        ' contextTable is written to its work table, consumed by the next command, and that work
        ' table is dropped right afterwards.
        targetTable = StringTable.Lookup(-1928061493) : DataTools.CurrentCommand = StringTable.Lookup(-1927840716) & targetTable & columnList : DataTools.ExecuteCommand(DataTools.CurrentCommand) : DataTools.WriteTable(contextTable, targetTable)

        DataTools.DropTable(StringTable.Lookup(-1928067545))
        DataTools.CurrentCommand = StringTable.Lookup(-1928067133) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.Lookup(-1928061493))

        If fromArchive = False Then
            ' groupCount is set only on the non-archive path. On the archive path it keeps its
            ' default of 0, and the later groupCount tests are reached only on the non-archive
            ' path.
            DataTools.CurrentCommand = StringTable.Lookup(-1928067182) : DataTools.ScalarResult = 0 : DataTools.GetScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : groupCount = CInt(DataTools.ScalarResult)
            ' A single group runs one extra command and sets SimpleMode to 1.
            If groupCount = 1 Then
                DataTools.CurrentCommand = StringTable.Lookup(-1928067253) : DataTools.ExecuteCommand(DataTools.CurrentCommand) : DataTools.SimpleMode = 1
            End If
        Else
            ' The archive path reads two counts through GetScalar instead of the group count.
            DataTools.CurrentCommand = StringTable.Lookup(-1927931307) : DataTools.ScalarResult = 0 : DataTools.GetScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : extraCount1 = CInt(DataTools.ScalarResult)
            DataTools.CurrentCommand = StringTable.Lookup(-1927909745) : DataTools.ScalarResult = 0 : DataTools.GetScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : extraCount2 = CInt(DataTools.ScalarResult)
        End If

        DataTools.DropTable(StringTable.Lookup(-1927810695))

        If fromArchive = False Then
            ' Third block, loading segmentTable under another work-table name.
            DataTools.CurrentCommand = StringTable.Lookup(-1928069008) & tableName & StringTable.Lookup(-1928061626) & tableName & StringTable.Lookup(-1928067287) & tableName
        Else
            DataTools.CurrentCommand = StringTable.Lookup(-1928068746) & tableName & StringTable.Lookup(-1928068801) & tableName & StringTable.Lookup(-1928067357) & tableName
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.BuildSelectQuery(DataTools.FilterText, filterName) : segmentTable = DataTools.GetTable(DataTools.FilterText)
        DataTools.DropTable(StringTable.Lookup(-1927810695))

        columnList = StringTable.Lookup(-1927931137)
        For _currentIndex = 1 To segmentTable.Columns.Count - 2
            columnList = columnList & StringTable.Lookup(-1927861861) & Trim(segmentTable.Columns(_currentIndex).ColumnName.ToString) & StringTable.Lookup(-1927811756)
        Next
        columnList = columnList & StringTable.Lookup(-1927861861) & Trim(segmentTable.Columns(_currentIndex).ColumnName.ToString) & StringTable.Lookup(-1927840729)

        targetTable = StringTable.Lookup(-1928061477) : DataTools.CurrentCommand = StringTable.Lookup(-1927840716) & targetTable & columnList : DataTools.ExecuteCommand(DataTools.CurrentCommand) : DataTools.WriteTable(segmentTable, targetTable)

        DataTools.DropTable(StringTable.Lookup(-1928067993))
        DataTools.DropTable(StringTable.Lookup(-1928068096))
        DataTools.DropTable(StringTable.Lookup(-1928068063))

        If fromArchive = False Then

            ' On the non-archive path, Phase 1 and the first language code together choose one of
            ' four commands.
            If DataTools.Phase = 1 Then
                If DataTools.LanguageCodes(1) <> StringTable.Lookup(-1928049069) Then DataTools.CurrentCommand = StringTable.Lookup(-1928068039) Else DataTools.CurrentCommand = StringTable.Lookup(-1928066326)
            Else
                If DataTools.LanguageCodes(1) <> StringTable.Lookup(-1928049069) Then DataTools.CurrentCommand = StringTable.Lookup(-1928066194) Else DataTools.CurrentCommand = StringTable.Lookup(-1928067031)
            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Else
            If DataTools.Phase = 1 Then DataTools.CurrentCommand = StringTable.Lookup(-1928065364) Else DataTools.CurrentCommand = StringTable.Lookup(-1928065364)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        DataTools.DropTable(StringTable.Lookup(-1927810695))

        If fromArchive = False Then
            ' Fourth block, loading unitTable; its destination is dropped just before being
            ' recreated, so the create command meets no existing table.
            DataTools.CurrentCommand = StringTable.Lookup(-1928065208) & tableName & StringTable.Lookup(-1928061626) & tableName & StringTable.Lookup(-1928065279) & tableName
        Else
            DataTools.CurrentCommand = StringTable.Lookup(-1928065980) & tableName & StringTable.Lookup(-1928065921) & tableName
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.BuildSelectQuery(DataTools.FilterText, filterName) : unitTable = DataTools.GetTable(DataTools.FilterText)
        DataTools.DropTable(StringTable.Lookup(-1927810695))

        columnList = StringTable.Lookup(-1927931137)
        For _currentIndex = 1 To unitTable.Columns.Count - 2
            columnList = columnList & StringTable.Lookup(-1927861861) & Trim(unitTable.Columns(_currentIndex).ColumnName.ToString) & StringTable.Lookup(-1927811756)
        Next
        columnList = columnList & StringTable.Lookup(-1927861861) & Trim(unitTable.Columns(_currentIndex).ColumnName.ToString) & StringTable.Lookup(-1927840729)

        DataTools.DropTable(StringTable.Lookup(-1928067993))
        targetTable = StringTable.Lookup(-1928067993) : DataTools.CurrentCommand = StringTable.Lookup(-1927840716) & targetTable & columnList : DataTools.ExecuteCommand(DataTools.CurrentCommand) : DataTools.WriteTable(unitTable, targetTable)

        ' On the non-archive path this command is skipped for a single group, while the archive
        ' path always runs it.
        If fromArchive = False Then
            If groupCount <> 1 Then
                DataTools.CurrentCommand = StringTable.Lookup(-1928065695) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If
        Else
            DataTools.CurrentCommand = StringTable.Lookup(-1928065695) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        If fromArchive = False Then
            ' Builds a key from a stored prefix and the second language code, and sends its length
            ' as text. Str adds a leading space, so a 7-character key is embedded as " 7". The
            ' command runs only when the first language code matches and there is more than one
            ' group.
            keyText = StringTable.Lookup(-1927842872) & DataTools.LanguageCodes(2)
            keyLength = Len(keyText)
            If DataTools.LanguageCodes(1) = StringTable.Lookup(-1928049069) And groupCount > 1 Then
                DataTools.CurrentCommand = StringTable.Lookup(-1928065742) & Str(keyLength) & StringTable.Lookup(-1928007022) & keyText & StringTable.Lookup(-1927843274)

                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If
        End If

        DataTools.DropTable(StringTable.Lookup(-1928061477))
        DataTools.DropTable(StringTable.Lookup(-1928061452))

        ' Sets the wait cursor and repaints the status label now, since the queries below run
        ' synchronously on the form's thread and would otherwise delay the repaint.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor : StatusLabel.ForeColor = Color.White : StatusLabel.Refresh()

        If fromArchive = False Then
            DataTools.CurrentCommand = StringTable.Lookup(-1928007003)
        Else
            DataTools.CurrentCommand = StringTable.Lookup(-1928007086)
        End If
        DataTools.ScalarResult = 0 : DataTools.GetScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : checkCount = CInt(DataTools.ScalarResult)

        ' A count below 1 ends the analysis: the user is warned, the cursor and progress form are
        ' reset, Progress is set to 69, and the form closes.
        If checkCount < 1 Then
            MsgBox(DataTools.Messages(759) & StringTable.Lookup(-1927921989) & DataTools.Messages(1113), MsgBoxStyle.Exclamation, StringTable.Lookup(-1927846943))
            System.Windows.Forms.Cursor.Current = Cursors.Default
            My.Forms.ProgressForm.Close()
            DataTools.Progress = 69 : Me.Close() : Exit Sub
        End If

        If fromArchive = False Then DataTools.QueryText = StringTable.Lookup(-1927926415) Else DataTools.QueryText = StringTable.Lookup(-1928054528)
        ' Later steps size arrays and loops from DataTools.ClassCount as it stands after these
        ' calls.
        DataTools.RunCountQuery(DataTools.QueryText, DataTools.ClassCount)

        DataTools.CurrentCommand = StringTable.Lookup(-1928007159) : DataTools.ScalarResult = 0 : DataTools.GetScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : checkCount = CInt(DataTools.ScalarResult)
        ' This second check tests a different count; here the cursor and progress form are reset
        ' only in batch mode before the form closes.
        If checkCount < 1 Then
            MsgBox(DataTools.Messages(759) & StringTable.Lookup(-1927921989) & DataTools.Messages(1113), MsgBoxStyle.Exclamation, StringTable.Lookup(-1927846943))
            If batchMode Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
                My.Forms.ProgressForm.Close()
            End If
            DataTools.Progress = 69 : Me.Close() : Exit Sub
        End If

        DataTools.QueryText = StringTable.Lookup(-1928067993) : DataTools.RunCountQuery(DataTools.QueryText, DataTools.ClassCount)

        ComboBox05.Enabled = True

        ' The matrix is built only when more than one pair exists; otherwise the Else branch
        ' supplies 1-by-1 placeholders.
        DataTools.CurrentCommand = StringTable.Lookup(-1928006713) : DataTools.CountResult = 0 : DataTools.QueryCount(DataTools.CurrentCommand, DataTools.CountResult) : pairCount = CInt(DataTools.CountResult)
        If pairCount > 1 Then

            DataTools.DropTable(StringTable.Lookup(-1928002145))

            If fromArchive = False Then
                If DataTools.LanguageCodes(1) <> StringTable.Lookup(-1928049069) Then DataTools.CurrentCommand = StringTable.Lookup(-1928006676) Else DataTools.CurrentCommand = StringTable.Lookup(-1928007426)
            Else
                DataTools.CurrentCommand = StringTable.Lookup(-1928007269)
            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.DropTable(StringTable.Lookup(-1928000028))
            DataTools.DropTable(StringTable.Lookup(-1928000007))
            DataTools.CurrentCommand = StringTable.Lookup(-1928006079) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
            ' The same command text serves twice: QueryValue gives the distinct count, and
            ' GetTable below loads the rows of that query.
            DataTools.CurrentCommand = StringTable.Lookup(-1928000157) : DataTools.ScalarResult = 0 : DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ScalarResult) : distinctCount = CInt(DataTools.ScalarResult)

            wordCount = distinctCount

            wordTable = DataTools.GetTable(DataTools.CurrentCommand) : wordTableName = StringTable.Lookup(-1928000028) : DataTools.WriteTable(wordTable, wordTableName)

            ' words is 1-based and slot 0 stays Nothing. The row count must not exceed wordCount,
            ' or the assignment goes out of range.
            ReDim words(wordCount)
            For _currentIndex = 1 To wordTable.Rows.Count
                words(_currentIndex) = CStr(wordTable.Rows(_currentIndex - 1)(0))
            Next

            ReDim weights(wordCount)

            If fromArchive = False Then
                DataTools.DropTable(StringTable.Lookup(-1928006112)) : DataTools.CurrentCommand = StringTable.Lookup(-1928006083) : DataTools.ExecuteCommand(DataTools.CurrentCommand) : DataTools.CurrentCommand = StringTable.Lookup(-1928005821) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
                ' contextTotal sets the first bound of the matrix, so it must cover every context
                ' index the pair query returns.
                DataTools.CurrentCommand = StringTable.Lookup(-1928005885) : DataTools.CountResult = 0 : DataTools.QueryCount(DataTools.CurrentCommand, DataTools.CountResult) : contextTotal = CInt(DataTools.CountResult)
                DataTools.CurrentCommand = StringTable.Lookup(-1928005835)
            Else
                DataTools.CurrentCommand = StringTable.Lookup(-1928047713) : DataTools.CountResult = 0 : DataTools.QueryCount(DataTools.CurrentCommand, DataTools.CountResult) : contextTotal = CInt(DataTools.CountResult)
                DataTools.CurrentCommand = StringTable.Lookup(-1928006261)
            End If

            pairTable = DataTools.GetTable(DataTools.CurrentCommand)

            ' Fills the matrix sparsely from pairTable: column 0 of each row is the context index,
            ' column 1 the word index and column 2 the value. If a pair repeats, the later row
            ' overwrites the earlier one. Example: a row (3, 12, 0.5) sets cooccurrence(3, 12) to
            ' 0.5.
            ReDim cooccurrence(contextTotal, wordCount)
            For _currentIndex = 0 To pairTable.Rows.Count - 1
                cooccurrence(CInt(pairTable.Rows(_currentIndex)(0)), CInt(pairTable.Rows(_currentIndex)(1))) = CSng(pairTable.Rows(_currentIndex)(2))
            Next

            DataTools.DropTable(StringTable.Lookup(-1928006112))

            ' layoutTable is read only for its column count, which sets the limit passed below.
            DataTools.CurrentCommand = StringTable.Lookup(-1928005022)
            layoutTable = DataTools.GetTable(DataTools.CurrentCommand)

            ' Four layout columns are not counted, and the limit is floored at 2. Example: 9
            ' columns give 5, while 5 columns give 1, which is raised to 2. The ReDim also resets
            ' weights to zeros before ComputeColumnSums fills it.
            columnLimit = layoutTable.Columns.Count - 4
            ReDim weights(wordCount) : If columnLimit < 2 Then columnLimit = 2

            ReportExporter.ComputeColumnSums(wordCount, contextTotal, weights, cooccurrence, columnLimit)

            ' Both scratch tables are dropped once the matrix and weights exist in memory.
            DataTools.DropTable(StringTable.Lookup(-1928000028))

            DataTools.DropTable(StringTable.Lookup(-1928000007))

        Else
            ' With one pair or none, minimal arrays are passed on and SimpleMode is set to 1 on
            ' either path.
            ReDim cooccurrence(1, 1) : ReDim words(1) : ReDim weights(1) : DataTools.SimpleMode = 1
        End If

        If batchMode Then
            My.Forms.ProgressForm.Close()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Else
            MessageLabel.Text = DataTools.Messages(266)
        End If

        MessageLabel.Text = String.Empty

        If fromArchive = False Then DataTools.CurrentCommand = StringTable.Lookup(-1928005100) Else DataTools.CurrentCommand = StringTable.Lookup(-1928004637)
        recodeTable = DataTools.GetTable(DataTools.CurrentCommand)
        ' Column 0 keeps its name, and each other name gets a prefix chosen by its length.
        ' Example: a column named 7 gets the first prefix, and one named 12 gets the second.
        For _currentIndex = 1 To recodeTable.Columns.Count - 1
            If Len(Trim(recodeTable.Columns(_currentIndex).ColumnName)) = 1 Then
                recodeTable.Columns(_currentIndex).ColumnName = StringTable.Lookup(-1928004794) & Trim(recodeTable.Columns(_currentIndex).ColumnName)
            Else
                recodeTable.Columns(_currentIndex).ColumnName = StringTable.Lookup(-1927841584) & Trim(recodeTable.Columns(_currentIndex).ColumnName)
            End If
        Next

        ' Renaming must finish before WriteResults, which receives the table together with the
        ' matrix, word list and weights built above.
        writeHeader = True : LogState.WriteResults(recodeTable, cooccurrence, words, wordCount, weights, StringTable.Lookup(-1927941756), writeHeader)

        DataTools.Completed = False

        ' recodeTable is disposed once written, and the grid is then bound to a freshly loaded
        ' result table.
        recodeTable.Dispose() : DataTools.CurrentCommand = StringTable.Lookup(-1928004791) : resultTable = DataTools.GetTable(DataTools.CurrentCommand)

        ' The data source is removed before Rows.Clear, because a DataGridView does not allow
        ' clearing rows while it is bound.
        DataGridView01.DataSource = Nothing : DataGridView01.Rows.Clear() : DataGridView01.DataSource = resultTable

        ' The header is set after binding, since binding creates the grid's columns.
        DataGridView01.Columns(0).HeaderCell.Value = StringTable.Lookup(-1927863618)

        FormatGridColumns()

        If fromArchive = False Then
            ReportExporter.RefreshReport() : If batchMode = False Then

                DataTools.DropTable(StringTable.Lookup(-1927850512)) : DataTools.DropTable(StringTable.Lookup(-1927850622)) : DataTools.DropTable(StringTable.Lookup(-1927850594))

                ' Two nested existence checks; found is reset to 0 before each.
                found = 0 : If DataTools.TableExists(StringTable.Lookup(-1927863234)) Then found = 1
                If found = 1 Then
                    found = 0 : If DataTools.TableExists(Paths(1)) Then found = 1
                    If found = 1 Then

                        DataTools.CurrentCommand = StringTable.Lookup(-1928005440) : DataTools.CurrentCommand = StringTable.Lookup(-1928005535)
                    End If
                End If

            End If

            My.Forms.ProgressForm.Text = DataTools.Messages(1053)

        Else
            If batchMode = False Then
                MessageLabel.Text = DataTools.Messages(266) : DataTools.Progress = 1414


                DataTools.DropTable(StringTable.Lookup(-1927850512)) : DataTools.DropTable(StringTable.Lookup(-1927850622)) : DataTools.DropTable(StringTable.Lookup(-1927850594))

            End If
            ReportExporter.RefreshReport()
            My.Forms.ProgressForm.Text = DataTools.Messages(1059)
        End If

        ' The progress form is turned into a busy indicator: two text lines and the busy bar are
        ' shown, and the third line, the choices and OK are hidden.
        My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(422)
        My.Forms.ProgressForm.TextLine2.Text = UCase(DataTools.Messages(219))
        My.Forms.ProgressForm.TextLine1.Visible = True
        My.Forms.ProgressForm.TextLine2.Visible = True
        My.Forms.ProgressForm.TextLine3.Visible = False
        My.Forms.ProgressForm.Choice1.Visible = False
        My.Forms.ProgressForm.Choice2.Visible = False
        My.Forms.ProgressForm.Choice3.Visible = False
        My.Forms.ProgressForm.OkChoice.Visible = False
        My.Forms.ProgressForm.BusyBar.Visible = True

        ' Refresh paints the form at once, since the work that follows does not return to the
        ' message loop.
        My.Forms.ProgressForm.Show() : My.Forms.ProgressForm.Refresh()


        ' classTotal keeps the class count as a Short for the combo box filled at the end.
        classTotal = DataTools.ClassCount

        If fromArchive = False Then
            ' Adds one fragment per class. Classes 2 to ClassCount-1 get the joining suffix, and
            ' the class left in classIndex after the loop gets the closing one. Example:
            ' ClassCount 4 adds classes 2 and 3, then 4; with ClassCount 2 or less the loop is
            ' skipped and the closing fragment uses 2.
            query = StringTable.Lookup(-1928005237)
            For classIndex = 2 To DataTools.ClassCount - 1
                query = query & StringTable.Lookup(-1928005303) & Trim(Str(classIndex)) & StringTable.Lookup(-1928005257) & Trim(Str(classIndex)) & StringTable.Lookup(-1927843413)
            Next
            query = query & StringTable.Lookup(-1928005303) & Trim(Str(classIndex)) & StringTable.Lookup(-1928005257) & Trim(Str(classIndex)) & StringTable.Lookup(-1928005373)
        Else

            query = StringTable.Lookup(-1928005335)
            For classIndex = 2 To DataTools.ClassCount - 1
                query = query & StringTable.Lookup(-1928003863) & Trim(Str(classIndex)) & StringTable.Lookup(-1928005257) & Trim(Str(classIndex)) & StringTable.Lookup(-1927843413)
            Next
            query = query & StringTable.Lookup(-1928003863) & Trim(Str(classIndex)) & StringTable.Lookup(-1928005257) & Trim(Str(classIndex)) & StringTable.Lookup(-1928003951)

        End If

        ' Only the first row is read, and its column k goes to classTotals(k+1).
        totalsTable = DataTools.GetTable(query)
        ReDim classTotals(maxClass)
        For _currentIndex = 0 To totalsTable.Columns.Count - 1
            classTotals(_currentIndex + 1) = CInt(totalsTable.Rows(0)(_currentIndex))
        Next


        DataTools.CurrentCommand = StringTable.Lookup(-1928003911) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.Lookup(-1928003971) : classTable = DataTools.GetTable(DataTools.CurrentCommand)

        ' Columns 1 to Count-2 of classTable are listed by caption, skipping the first and last.
        ' Example: with columns A, B, C, D only B and C are listed.
        columnList = String.Empty : For _currentIndex = 1 To classTable.Columns.Count - 2
            columnList = columnList & StringTable.Lookup(-1927861861) & Trim(classTable.Columns(_currentIndex).Caption) & StringTable.Lookup(-1928003625)
        Next
        ' Left drops the trailing character left by the last suffix. At least one listed column is
        ' required, since an empty list makes the length -1 and Left then raises an exception.
        columnList = Strings.Left(columnList, Len(columnList) - 1) : DataTools.CurrentCommand = StringTable.Lookup(-1928003623) & columnList : DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.Lookup(-1928003689))
        DataTools.CurrentCommand = StringTable.Lookup(-1928003678) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.Lookup(-1928003784) : DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.Lookup(-1928068096))
        DataTools.DropTable(StringTable.Lookup(-1928004466))

        DataTools.CurrentCommand = StringTable.Lookup(-1928004453) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.Lookup(-1928004141) : DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.Lookup(-1928004466))

        DataTools.CurrentCommand = StringTable.Lookup(-1928004338) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.Lookup(-1928011064) : DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.Lookup(-1928003689))

        DataTools.CurrentCommand = StringTable.Lookup(-1928011106) : DataTools.ScalarResult = 0 : DataTools.GetScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : itemTotal = CInt(DataTools.ScalarResult)
        ' profiles is sized from the item count read just above and the current class count.
        ReDim profiles(DataTools.ClassCount, itemTotal)

        normalize = True

        DataTools.CurrentCommand = StringTable.Lookup(-1928011180)
        valueTable = DataTools.GetTable(DataTools.CurrentCommand)

        ' Column 0 of valueTable is skipped, and columns 1 to ClassCount go into profiles(class,
        ' item). valueTable must have at least itemTotal rows.
        For rowIndex = 1 To itemTotal
            For _currentIndex = 1 To DataTools.ClassCount
                profiles(_currentIndex, rowIndex) = CSng(valueTable.Rows(rowIndex - 1)(_currentIndex))
            Next
        Next

        ' ComputeClassProfiles receives the arrays, which are reference types, so profiles as read
        ' below holds whatever values that call leaves in it.
        DataTools.ErrorCode = 1911 : ReportExporter.ComputeClassProfiles(classTotals, profiles, itemTotal, DataTools.ClassCount, normalize)

        DataTools.DropTable(StringTable.Lookup(-1928011218))


        factorCount = DataTools.FactorCount : query = StringTable.Lookup(-1928011208)
        ' Factors 1 to FactorCount-1 get a joining suffix and the last factor gets the closing
        ' one; a FactorCount of 1 skips the loop.
        For classIndex = 1 To factorCount - 1
            query = query & StringTable.Lookup(-1928010761) & Trim(Str(classIndex)) & StringTable.Lookup(-1927923519)
        Next
        query = query & StringTable.Lookup(-1928010761) & Trim(Str(factorCount)) & StringTable.Lookup(-1927923503)
        DataTools.ExecuteCommand(query)

        profileTable = New DataTable
        Try
            ' The first column is named by the same lookup used to copy the label from valueTable,
            ' so both tables must share that column name.
            profileTable.Columns.Add(StringTable.Lookup(-1927820605))
            For columnIndex = 1 To DataTools.ClassCount
                Dim column As New DataColumn
                column.ColumnName = StringTable.Lookup(-1928010759) & Trim(Str(columnIndex))
                profileTable.Columns.Add(column)
            Next


            For _currentIndex = 0 To valueTable.Rows.Count - 1
                Dim row As DataRow
                row = profileTable.NewRow
                row.Item(StringTable.Lookup(-1927820605)) = valueTable.Rows(_currentIndex).Item(StringTable.Lookup(-1927820605))
                For rowIndex = 1 To DataTools.ClassCount
                    ' Each value is formatted to text with a stored pattern, so the table holds
                    ' the rounded figures that values reads back below.
                    row.Item(StringTable.Lookup(-1928010759) & rowIndex) = Format(profiles(rowIndex, _currentIndex + 1), StringTable.Lookup(-1927840687))
                Next
                profileTable.Rows.Add(row)
            Next
            profileName = StringTable.Lookup(-1928011218) : DataTools.WriteTable(profileTable, profileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' values is filled by CDbl from the formatted text. Classes run up to ClassCount, so
        ' ClassCount must not exceed FactorCount + 1.
        ReDim values(itemTotal, DataTools.FactorCount + 1)

        For _currentIndex = 0 To profileTable.Rows.Count - 1
            For rowIndex = 1 To DataTools.ClassCount
                values(_currentIndex, rowIndex) = CDbl(profileTable.Rows(_currentIndex).Item(rowIndex))
            Next
        Next

        rowCount = profileTable.Rows.Count

        DataTools.CurrentCommand = StringTable.Lookup(-1928010878) : DataTools.ExecuteCommand(DataTools.CurrentCommand)


        If fromArchive = False Then

            DataTools.DropTable(StringTable.Lookup(-1928010830))
            DataTools.CurrentCommand = StringTable.Lookup(-1928010942) : DataTools.ExecuteCommand(DataTools.CurrentCommand)

            Dim objDT20 As New DataTable : objDT20.Columns.Add(StringTable.Lookup(-1927851933)) : objDT20.Columns.Add(StringTable.Lookup(-1928011004))
            ReDim maxValues(DataTools.ClassCount)

            ' For each class, keeps the largest value that is at least 3.84. maxValues starts at
            ' zero, so a class with no such value stays 0. Example: 2.1, 5.0 and 4.2 give 5.0.
            For _currentIndex = 1 To DataTools.ClassCount
                For rowIndex = 0 To rowCount - 1
                    If values(rowIndex, _currentIndex) >= 3.84 And values(rowIndex, _currentIndex) > maxValues(_currentIndex - 1) Then
                        maxValues(_currentIndex - 1) = values(rowIndex, _currentIndex)
                    End If
                Next
            Next

            ' One row per class pairs the class number with its maximum before the table is
            ' written under etaName.
            For _currentIndex = 1 To DataTools.ClassCount
                Dim objDR As DataRow = objDT20.NewRow
                objDR.Item(StringTable.Lookup(-1927851933)) = _currentIndex
                objDR.Item(StringTable.Lookup(-1928011004)) = maxValues(_currentIndex - 1)
                objDT20.Rows.Add(objDR)
            Next
            etaName = StringTable.Lookup(-1928010830)
            DataTools.WriteTable(objDT20, etaName)

            If batchMode Then My.Forms.ProgressForm.Close()
            Me.Refresh()
        Else
            ' The archive path hands the remaining work to RunAnalysis2 instead of building the
            ' maxima table.
            RunAnalysis2()
            Me.Refresh()
            If batchMode Then My.Forms.ProgressForm.Close()
        End If

        ' The loop bound is evaluated once, so removing item 0 that many times empties the list
        ' even though Count shrinks as it runs.
        For _currentIndex = 1 To ComboBox02.Items.Count
            ComboBox02.Items.RemoveAt(0)
        Next
        itemCount = classTotal
        ' Refills the list with 1 to the class count captured earlier and selects 1.
        For _currentIndex = 1 To itemCount
            ComboBox02.Items.Add(Trim(Str(_currentIndex)))
        Next
        ComboBox02.Text = Trim(Str(1))

        ' This final block runs only when the checked table exists; its inner steps need a second
        ' table as well.
        If DataTools.TableExists(StringTable.Lookup(-1927872107)) Then
            UpdateButtonState()
            DataTools.DropTable(StringTable.Lookup(-1927845743))
            DataTools.CurrentCommand = StringTable.Lookup(-1928036657) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
            If DataTools.TableExists(StringTable.Lookup(-1927845828)) Then
                DataTools.CurrentCommand = StringTable.Lookup(-1928036736) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.Lookup(-1927845561) : lastTable = DataTools.GetTable(DataTools.CurrentCommand)
                ' The third column's name is built into a query, and that query's scalar result is
                ' then embedded as text in the last command.
                columnName = lastTable.Columns(2).ColumnName.ToString
                DataTools.CurrentCommand = StringTable.Lookup(-1927909820) & columnName & StringTable.Lookup(-1928036768) & columnName & StringTable.Lookup(-1927861904)
                DataTools.ScalarResult = 0 : DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ScalarResult)
                DataTools.CurrentCommand = StringTable.Lookup(-1928036854) & DataTools.ScalarResult & StringTable.Lookup(-1927847559) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If
        End If

    End Sub

End Class
