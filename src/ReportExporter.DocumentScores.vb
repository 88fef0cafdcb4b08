' Runs a database-driven scoring export. It prepares working tables with SQL from StringTable,
' counts documents, terms and dimensions, builds 1-based proportion and group arrays, passes them
' to Solver.Solve, and saves each case's score per dimension as a new table.
' DataTools.AnalysisMode selects one of two branches with the same pipeline shape. They differ in
' how counts are queried (ExecuteScalar with ProbeSize versus QueryScalar with ScalarResult), in
' when dimensionCount is read, and in whether sparse input is possible. Either branch stops with a
' localized message and sets AnalysisMode to 99 when fewer than 50 documents are found. State
' passes through DataTools members such as ImportCode, FileExtensions, Counters, CurrentTableName
' and ResultRows, so the order of the SQL calls matters.
Partial Friend Module ReportExporter

    Public Sub ExportResults()
        Dim scores(,) As Double
        Dim tempResult As Object
        Dim rowCount As Integer
        Dim tableName As String
        Dim j, lastColumn, rowIndex, termCount As Integer
        Dim rowTotals() As Double
        Dim proportions(,) As Double
        Dim isFiltered As Boolean
        Dim counterValue As Short
        Dim frequencies(,) As Single
        Dim caseCount As Integer
        Dim dimensionCount As Short
        Dim termTotal, docCount As Integer
        Dim groupSizes() As Integer
        Dim weights(), valuesA(), groupStarts(), valuesB() As Single
        Dim tempObject As Object
        Dim sql As String
        Dim filterTable As DataTable
        Dim filterExtra As String
        Dim columnTotals() As Integer
        Dim columnIndex As Integer
        Dim resultTable, namesTable, matrixTable, groupTable, preparedTable, weightTable As DataTable
        Dim groupRow, weightIndex, sumIndex, fillIndex, totalIndex, ratioIndex As Integer
        Dim sparseTable As DataTable
        Dim caseIndex As Integer
        Dim newRow As DataRow
        Dim resultTable2, groupTable2, matrixTable2, preparedTable2 As DataTable
        Dim groupRow2, weightIndex2, sumIndex2, fillIndex2, totalIndex2, ratioIndex2, caseIndex2 As Integer
        Dim newRow2 As DataRow
        ' Clears the table named by this entry before any statement in this method runs.
        Dim dropName As String = StringTable.GetString(-1927809923)
        DataTools.DropTable(dropName)

        ' FormatCode 75 needs only one statement. Otherwise ImportCode is resolved from FormatCode
        ' and then from the first file extension, and later checks override earlier ones. For
        ' example, FormatCode 2 with an extension matching the second string ends with ImportCode
        ' 1. If nothing matches, ImportCode keeps whatever value it already had.
        If DataTools.FormatCode = 75 Then
            sql = StringTable.GetString(-1927284228)
            DataTools.ExecuteSql(sql)
        Else
            If DataTools.FormatCode = 2 Then
                DataTools.ImportCode = 2
            End If
            If DataTools.FileExtensions(1) = StringTable.GetString(-1927841052) Then
                DataTools.ImportCode = 2
            End If
            If DataTools.FileExtensions(1) = StringTable.GetString(-1928071285) Then
                DataTools.ImportCode = 1
            End If
            ' The extension is cleared once it has been read, so a later run without a new
            ' extension falls back to FormatCode or the existing ImportCode.
            DataTools.FileExtensions(1) = String.Empty
            If DataTools.ImportCode = 1 Then
                sql = StringTable.GetString(-1927284373)
            Else
                sql = StringTable.GetString(-1927283020)
            End If
            DataTools.ExecuteSql(sql)
            termTotal = 0
            docCount = 0
            ' The wait cursor is set only in this branch and is not restored anywhere in this
            ' method.
            Cursor.Current = Cursors.WaitCursor
        End If

        sql = StringTable.GetString(-1927282697)
        DataTools.ExecuteSql(sql)
        dropName = StringTable.GetString(-1927810021)
        DataTools.DropTable(dropName)
        If DataTools.AnalysisMode = 1 Then
            sql = StringTable.GetString(-1927282754)
        Else
            sql = StringTable.GetString(-1927282906)
        End If
        DataTools.ExecuteSql(sql)
        sql = StringTable.GetString(-1927283568)
        DataTools.ExecuteSql(sql)
        dropName = StringTable.GetString(-1927810695)
        DataTools.DropTable(dropName)
        sql = StringTable.GetString(-1927283631)
        DataTools.ExecuteSql(sql)
        filterExtra = Nothing
        ' FilterText is the query read right after this call, so BuildFilterText must run before
        ' GetDataTable.
        DataTools.BuildFilterText(DataTools.FilterText, filterExtra)
        filterTable = DataTools.GetDataTable(DataTools.FilterText)
        dropName = StringTable.GetString(-1927810695)
        DataTools.DropTable(dropName)

        sql = StringTable.GetString(-1927931137)
        For columnIndex = 1 To filterTable.Columns.Count - 2
            sql = sql & StringTable.GetString(-1927861861) & Trim(filterTable.Columns(columnIndex).ColumnName.ToString()) & StringTable.GetString(-1927811756)
        Next
        lastColumn = filterTable.Columns.Count - 1
        sql = sql & StringTable.GetString(-1927861861) & Trim(filterTable.Columns(lastColumn).ColumnName.ToString()) & StringTable.GetString(-1927840729)
        tableName = StringTable.GetString(-1927283215)
        ' The table name is placed before the column list. That statement runs first, and
        ' SaveTable then writes filterTable's rows under the same name.
        sql = StringTable.GetString(-1927840716) & tableName & sql
        DataTools.ExecuteSql(sql)
        DataTools.SaveTable(filterTable, tableName)

        dropName = StringTable.GetString(-1927809614)
        DataTools.DropTable(dropName)
        sql = StringTable.GetString(-1927283315)
        DataTools.ExecuteSql(sql)
        dropName = StringTable.GetString(-1927283215)
        DataTools.DropTable(dropName)

        If DataTools.AnalysisMode = 1 Then
            sql = StringTable.GetString(-1928205033)
            ' ProbeSize is reset to 0 before each scalar query, and the value read afterwards is
            ' taken as the count. CShort overflows above 32767.
            DataTools.ProbeSize = 0
            DataTools.ExecuteScalar(sql, DataTools.ProbeSize)
            DataTools.CurrentCount = CInt(DataTools.ProbeSize)
            dimensionCount = CShort(DataTools.CurrentCount)
            sql = StringTable.GetString(-1927283419)
            DataTools.ProbeSize = 0
            DataTools.ExecuteScalar(sql, DataTools.ProbeSize)
            termTotal = CInt(DataTools.ProbeSize)
            dropName = StringTable.GetString(-1927849265)
            DataTools.DropTable(dropName)
            ' The value of Counters(16) is spliced into the SQL text and then zeroed, so each
            ' value is used by one run only.
            counterValue = CShort(DataTools.Counters(16))
            sql = StringTable.GetString(-1927290166) & counterValue & StringTable.GetString(-1927816488)
            DataTools.ExecuteSql(sql)
            DataTools.Counters(16) = 0
            sql = StringTable.GetString(-1928060076)
            DataTools.ProbeSize = 0
            DataTools.ExecuteScalar(sql, DataTools.ProbeSize)
            docCount = CInt(DataTools.ProbeSize)

            ' Below 50 documents (for example 49), the progress form is closed and a message is
            ' shown for LanguageIndex 1 to 4. Any other language index shows nothing. AnalysisMode
            ' becomes 99 and no result table is written.
            If docCount < 50 Then
                My.Forms.ProgressForm.Close()
                Select Case DataTools.LanguageIndex
                    Case 1
                        MsgBox(StringTable.GetString(-1927346636) & Str(docCount) & StringTable.GetString(-1927346632), MsgBoxStyle.Critical)
                    Case 2
                        MsgBox(StringTable.GetString(-1927346265) & Str(docCount) & StringTable.GetString(-1927346261), MsgBoxStyle.Critical)
                    Case 3
                        MsgBox(StringTable.GetString(-1927346394) & Str(docCount) & StringTable.GetString(-1927289866), MsgBoxStyle.Critical)
                    Case 4
                        MsgBox(StringTable.GetString(-1927347048) & Str(docCount) & StringTable.GetString(-1927347028), MsgBoxStyle.Critical)
                End Select
                DataTools.AnalysisMode = 99
            Else
                sql = StringTable.GetString(-1928060159)
                DataTools.ExecuteSql(sql)
                ' New String(docCount) gives indexes 0 to docCount, and names fill from index 1.
                ' namesTable must therefore have at most docCount rows.
                DataTools.ResultRows = New String(docCount) {}
                sql = StringTable.GetString(-1927290038)
                namesTable = DataTools.GetDataTable(sql)
                For rowIndex = 1 To namesTable.Rows.Count
                    DataTools.ResultRows(rowIndex) = Trim(CStr(namesTable.Rows(rowIndex - 1)(0)))
                Next

                ' Each row of groupTable holds a case id in column 0 and two values in columns 1
                ' and 2. valuesA and valuesB are filled from index 1 in row order, and groupSizes
                ' sums column 2 per id.
                sql = StringTable.GetString(-1927290102)
                groupTable = DataTools.GetDataTable(sql)
                rowCount = groupTable.Rows.Count
                tempResult = Nothing
                tempObject = Nothing
                ReDim valuesA(rowCount)
                ReDim valuesB(rowCount)
                ReDim groupSizes(docCount + 1)
                ReDim weights(docCount)
                ReDim groupStarts(docCount + 1)
                For groupRow = 0 To rowCount - 1
                    valuesA(groupRow + 1) = CSng(groupTable.Rows(groupRow)(1))
                    valuesB(groupRow + 1) = CSng(groupTable.Rows(groupRow)(2))
                    ' Late-bound addition of the running Integer and the cell value. For example,
                    ' two rows for id 2 with column 2 values 3 and 4 give groupSizes(2) = 7.
                    groupSizes(CInt(groupTable.Rows(groupRow)(0))) = CInt(groupSizes(CInt(groupTable.Rows(groupRow)(0))) + groupTable.Rows(groupRow)(2))
                    ' groupStarts records the 1-based row where each id first appears after a
                    ' change of id, so rows must be ordered by id for groups to be contiguous.
                    ' With ids 1,1,2,2,2 and docCount 2, the starts are 1, 3 and the sentinel 6.
                    ' The first row always writes slot 1 whatever its id. Ids with no rows keep 0.
                    If groupRow = 0 Then
                        groupStarts(1) = 1
                    ElseIf groupTable.Rows(groupRow)(0) <> groupTable.Rows(groupRow - 1)(0) Then
                        groupStarts(CInt(groupTable.Rows(groupRow)(0))) = groupRow + 1
                    End If
                Next
                ' This sentinel lets the last group's end be found as the next start minus one.
                groupStarts(docCount + 1) = rowCount + 1

                sql = StringTable.GetString(-1927290396)
                weightTable = DataTools.GetDataTable(sql)
                ' Every case weight is 1, so the weight column in the result is constant.
                For weightIndex = 1 To docCount
                    weights(weightIndex) = 1
                Next

                caseCount = docCount
                termCount = termTotal
                ReDim proportions(dimensionCount, termTotal)
                sql = StringTable.GetString(-1927290571)
                ' The same query runs twice. The first result is handed to PrepareTable after
                ' CurrentTableName is set, and the second read, taken after preparation, supplies
                ' the matrix.
                DataTools.CurrentTableName = StringTable.GetString(-1927809614)
                preparedTable = DataTools.GetDataTable(sql)
                DataTools.PrepareTable(preparedTable)
                matrixTable = DataTools.GetDataTable(sql)
                rowCount = matrixTable.Rows.Count
                ReDim rowTotals(dimensionCount)
                ReDim columnTotals(dimensionCount)
                ' Rows 0 to termTotal-1 of the matrix are terms and columns 1 to dimensionCount
                ' are dimensions. The matrix needs at least termTotal rows. CInt rounds each
                ' running total to an Integer.
                For sumIndex = 1 To dimensionCount
                    For j = 0 To termTotal - 1
                        columnTotals(sumIndex) = CInt(columnTotals(sumIndex) + matrixTable.Rows(j)(sumIndex))
                    Next
                Next

                isFiltered = False
                ' frequencies is the transpose of the matrix, shifted to 1-based terms. For
                ' example, matrix row 0, column 2 lands in frequencies(2, 1).
                ReDim frequencies(dimensionCount, termTotal)
                For fillIndex = 1 To dimensionCount
                    For j = 0 To termTotal - 1
                        frequencies(fillIndex, j + 1) = CSng(matrixTable.Rows(j)(fillIndex))
                    Next
                Next
                ' Runs before row totals are taken, and frequencies is read only after this call.
                WeightColumns(columnTotals, frequencies, termTotal, dimensionCount, isFiltered)

                ' Dense path. Only positive entries count. For example, a dimension with
                ' frequencies 2, 0 and 6 gets rowTotal 8 and proportions 0.25, 0 and 0.75. Entries
                ' of 0 or less keep proportion 0, so an all-zero dimension never divides by its
                ' zero total.
                If Not DataTools.UseSparseInput Then
                    For totalIndex = 1 To dimensionCount
                        For j = 1 To termTotal
                            If frequencies(totalIndex, j) > 0 Then
                                rowTotals(totalIndex) = rowTotals(totalIndex) + frequencies(totalIndex, j)
                            End If
                        Next
                    Next
                    For ratioIndex = 1 To dimensionCount
                        For j = 1 To termTotal
                            If frequencies(ratioIndex, j) > 0 Then
                                proportions(ratioIndex, j) = frequencies(ratioIndex, j) / rowTotals(ratioIndex)
                            End If
                        Next
                    Next
                Else
                    ' Sparse path. Each row holds a dimension, a term and a value, and proportions
                    ' come from these rows rather than from frequencies. Duplicate dimension-term
                    ' pairs add to the total twice, while the later row's proportion replaces the
                    ' earlier one. Dimension or term ids outside the array bounds fail.
                    sql = StringTable.GetString(-1927289193)
                    sparseTable = DataTools.GetDataTable(sql)
                    rowCount = sparseTable.Rows.Count
                    For j = 0 To rowCount - 1
                        If sparseTable.Rows(j)(2) > 0 Then
                            rowTotals(CInt(sparseTable.Rows(j)(0))) = CDbl(rowTotals(CInt(sparseTable.Rows(j)(0))) + sparseTable.Rows(j)(2))
                        End If
                    Next
                    For j = 0 To rowCount - 1
                        If sparseTable.Rows(j)(2) > 0 Then
                            proportions(CInt(sparseTable.Rows(j)(0)), CInt(sparseTable.Rows(j)(1))) = CDbl(sparseTable.Rows(j)(2) / rowTotals(CInt(sparseTable.Rows(j)(0))))
                        End If
                    Next
                    ' Sparse input applies to one run only and is switched off after it is used.
                    DataTools.UseSparseInput = False
                End If

                ' scores is indexed by case and dimension from 1. Solve receives all the arrays
                ' built above, and scores is read back afterwards.
                ReDim scores(caseCount, dimensionCount)
                Solver.Solve(dimensionCount, weights, proportions, scores, caseCount, termCount, groupStarts, valuesA, valuesB, groupSizes)

                dropName = StringTable.GetString(-1927809957)
                DataTools.DropTable(dropName)
                sql = StringTable.GetString(-1927288854)
                DataTools.ExecuteSql(sql)
                ' Writes one row per case per dimension, so 60 cases and 3 dimensions give 180
                ' rows. Columns added by name alone are String columns, so the numbers are stored
                ' as text.
                resultTable = New DataTable()
                resultTable.Columns.Add(StringTable.GetString(-1927923488))
                resultTable.Columns.Add(StringTable.GetString(-1927289018))
                resultTable.Columns.Add(StringTable.GetString(-1927925764))
                For caseIndex = 1 To caseCount
                    For j = 1 To dimensionCount
                        newRow = resultTable.NewRow()
                        newRow(StringTable.GetString(-1927923488)) = caseIndex
                        newRow(StringTable.GetString(-1927289018)) = weights(caseIndex)
                        newRow(StringTable.GetString(-1927925764)) = scores(caseIndex, j)
                        resultTable.Rows.Add(newRow)
                    Next
                Next
                ' CurrentTableName is switched to the result table's name before it is used by
                ' SaveTable.
                DataTools.CurrentTableName = StringTable.GetString(-1927809957)
                DataTools.SaveTable(resultTable, DataTools.CurrentTableName)
            End If
        Else
            ' Second branch: the group table is read before the counts, and dimensionCount is
            ' queried only after the document check.
            dropName = StringTable.GetString(-1927850710)
            DataTools.DropTable(dropName)
            dropName = StringTable.GetString(-1928058228)
            DataTools.DropTable(dropName)
            sql = StringTable.GetString(-1927289013)
            DataTools.ExecuteSql(sql)
            counterValue = CShort(DataTools.Counters(16))
            sql = StringTable.GetString(-1928058044) & counterValue & StringTable.GetString(-1928058636)
            DataTools.ExecuteSql(sql)
            DataTools.Counters(16) = 0
            sql = StringTable.GetString(-1927289751)
            DataTools.ExecuteSql(sql)
            sql = StringTable.GetString(-1928057657)
            groupTable2 = DataTools.GetDataTable(sql)
            rowCount = groupTable2.Rows.Count
            ' groupTable2 is already held in memory, so this table can be dropped before it is
            ' used.
            dropName = StringTable.GetString(-1928058228)
            DataTools.DropTable(dropName)
            sql = StringTable.GetString(-1927289795)
            DataTools.ScalarResult = 0
            ' Counts here go through QueryScalar and ScalarResult, each reset to 0 before the
            ' call.
            DataTools.QueryScalar(sql, DataTools.ScalarResult)
            termTotal = CInt(DataTools.ScalarResult)
            sql = StringTable.GetString(-1927289374)
            DataTools.ScalarResult = 0
            DataTools.QueryScalar(sql, DataTools.ScalarResult)
            docCount = CInt(DataTools.ScalarResult)

            ' Same 50-document limit as the first branch, with different message endings.
            If docCount < 50 Then
                My.Forms.ProgressForm.Close()
                Select Case DataTools.LanguageIndex
                    Case 1
                        MsgBox(StringTable.GetString(-1927346636) & Str(docCount) & StringTable.GetString(-1927289444), MsgBoxStyle.Critical)
                    Case 2
                        MsgBox(StringTable.GetString(-1927346265) & Str(docCount) & StringTable.GetString(-1927289487), MsgBoxStyle.Critical)
                    Case 3
                        MsgBox(StringTable.GetString(-1927346394) & Str(docCount) & StringTable.GetString(-1927288102), MsgBoxStyle.Critical)
                    Case 4
                        MsgBox(StringTable.GetString(-1927347048) & Str(docCount) & StringTable.GetString(-1927288130), MsgBoxStyle.Critical)
                End Select
                DataTools.AnalysisMode = 99
            Else
                ReDim valuesA(rowCount)
                ReDim valuesB(rowCount)
                ReDim groupSizes(docCount + 1)
                ReDim weights(docCount)
                ReDim groupStarts(docCount + 1)
                For groupRow2 = 0 To rowCount - 1
                    valuesA(groupRow2 + 1) = CSng(groupTable2.Rows(groupRow2)(1))
                    valuesB(groupRow2 + 1) = CSng(groupTable2.Rows(groupRow2)(2))
                    groupSizes(CInt(groupTable2.Rows(groupRow2)(0))) = CInt(groupSizes(CInt(groupTable2.Rows(groupRow2)(0))) + groupTable2.Rows(groupRow2)(2))
                    If groupRow2 = 0 Then
                        groupStarts(1) = 1
                    ElseIf groupTable2.Rows(groupRow2)(0) <> groupTable2.Rows(groupRow2 - 1)(0) Then
                        groupStarts(CInt(groupTable2.Rows(groupRow2)(0))) = groupRow2 + 1
                    End If
                Next
                groupStarts(docCount + 1) = rowCount + 1

                sql = StringTable.GetString(-1927288284)
                ' Every case weight is again 1.
                For weightIndex2 = 1 To docCount
                    weights(weightIndex2) = 1
                Next

                sql = StringTable.GetString(-1927287959)
                DataTools.ScalarResult = 0
                DataTools.QueryScalar(sql, DataTools.ScalarResult)
                DataTools.CurrentCount = CInt(DataTools.ScalarResult)
                dimensionCount = CShort(DataTools.CurrentCount)
                ' This branch alone stores the dimension count in FactorCount.
                DataTools.FactorCount = dimensionCount
                caseCount = docCount
                termCount = termTotal
                ReDim proportions(dimensionCount, termTotal)
                sql = StringTable.GetString(-1927290571)
                DataTools.CurrentTableName = StringTable.GetString(-1927809614)
                preparedTable2 = DataTools.GetDataTable(sql)
                DataTools.PrepareTable(preparedTable2)
                matrixTable2 = DataTools.GetDataTable(sql)
                rowCount = matrixTable2.Rows.Count
                ReDim rowTotals(dimensionCount)
                ReDim columnTotals(dimensionCount)
                For sumIndex2 = 1 To dimensionCount
                    For j = 0 To termTotal - 1
                        columnTotals(sumIndex2) = CInt(columnTotals(sumIndex2) + matrixTable2.Rows(j)(sumIndex2))
                    Next
                Next

                isFiltered = False
                isFiltered = False
                ReDim frequencies(dimensionCount, termTotal)
                For fillIndex2 = 1 To dimensionCount
                    For j = 0 To termTotal - 1
                        frequencies(fillIndex2, j + 1) = CSng(matrixTable2.Rows(j)(fillIndex2))
                    Next
                Next
                WeightColumns(columnTotals, frequencies, termTotal, dimensionCount, isFiltered)
                tempResult = Nothing
                tempObject = Nothing

                ' This branch has only the dense computation and neither consults nor resets
                ' UseSparseInput.
                For totalIndex2 = 1 To dimensionCount
                    For j = 1 To termTotal
                        If frequencies(totalIndex2, j) > 0 Then
                            rowTotals(totalIndex2) = rowTotals(totalIndex2) + frequencies(totalIndex2, j)
                        End If
                    Next
                Next
                For ratioIndex2 = 1 To dimensionCount
                    For j = 1 To termTotal
                        If frequencies(ratioIndex2, j) > 0 Then
                            proportions(ratioIndex2, j) = frequencies(ratioIndex2, j) / rowTotals(ratioIndex2)
                        End If
                    Next
                Next

                ReDim scores(caseCount, dimensionCount)
                Solver.Solve(dimensionCount, weights, proportions, scores, caseCount, termCount, groupStarts, valuesA, valuesB, groupSizes)

                ' Writes to the same result table name as the first branch, so whichever branch
                ' runs replaces that output.
                dropName = StringTable.GetString(-1927809957)
                DataTools.DropTable(dropName)
                sql = StringTable.GetString(-1927288854)
                DataTools.ExecuteSql(sql)
                resultTable2 = New DataTable()
                resultTable2.Columns.Add(StringTable.GetString(-1927923488))
                resultTable2.Columns.Add(StringTable.GetString(-1927289018))
                resultTable2.Columns.Add(StringTable.GetString(-1927925764))
                For caseIndex2 = 1 To caseCount
                    For j = 1 To dimensionCount
                        newRow2 = resultTable2.NewRow()
                        newRow2(StringTable.GetString(-1927923488)) = caseIndex2
                        newRow2(StringTable.GetString(-1927289018)) = weights(caseIndex2)
                        newRow2(StringTable.GetString(-1927925764)) = scores(caseIndex2, j)
                        resultTable2.Rows.Add(newRow2)
                    Next
                Next
                DataTools.CurrentTableName = StringTable.GetString(-1927809957)
                DataTools.SaveTable(resultTable2, DataTools.CurrentTableName)
            End If
        End If
    End Sub

End Module
