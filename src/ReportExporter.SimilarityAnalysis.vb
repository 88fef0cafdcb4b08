' Builds a sparse matrix from database queries, weights and row-normalizes it, hands it in
' compressed-row form to AnalysisSolver.ComputeSvd, and exports eigenvalues, percentages, unit
' scores, term scores and term contributions as tables. UseLegacyConfig selects which queries run
' and how the threshold setting is scaled. CooccurrenceMode replaces the term-by-unit matrix with
' a square term-by-term matrix of cosine coefficients. All database access goes through DataTools:
' each query text is held in DataTools.CurrentCommand, scalar answers come back in
' DataTools.ScalarResult, and labels are shared through DataTools.Labels. The order matters:
' counts and labels must be known before the arrays are sized, the arrays filled before the solver
' runs, and the solver finished before any result table is written.
Partial Module ReportExporter

    ''' <summary>
    ''' Runs the whole pipeline in one pass. When the unit count is out of range it warns, sets
    ''' DataTools.ErrorCode to 69 and returns before any matrix array is built; otherwise it ends
    ''' after writing five tables through ExportTableToFile.
    ''' </summary>
    Public Sub RunSimilarityAnalysis()

        Dim nonZeroCount As Integer             ' number of non-zero cells
        Dim nTerms As Integer                   ' rows of the matrix
        Dim thresholdLevel As Integer           ' selection level
        Dim nDocs As Integer                    ' columns of the matrix
        Dim docCount As Integer                 ' number of docs/units
        Dim termCount As Integer                ' number of terms
        Dim labelCount As Integer
        Dim entryCount As Integer
        Dim eigenTable As DataTable
        Dim contributionTable As DataTable
        Dim docScoresTable As DataTable
        Dim termScoresTable As DataTable
        Dim eigenValues() As Double
        Dim docScores(,) As Double
        Dim total As Double
        Dim lastDimension As Integer
        Dim docNames() As String
        Dim percent() As Double
        Dim rowCounts() As Integer
        Dim decrement As Double
        Dim cumulative As Double
        Dim entries As New DataTable
        Dim contributions() As Double
        Dim factorCount As Integer
        Dim savedTermCount As Integer
        Dim savedDocCount As Integer
        Dim docFreq() As Integer
        ' colIndex, rowStart and values form a compressed-row matrix: the entries of row i sit at
        ' positions rowStart(i) through rowStart(i + 1) - 1 of values, and their 0-based column
        ' numbers sit at the same positions of colIndex.
        Dim colIndex() As Integer
        Dim rowStart() As Integer
        Dim values() As Double
        Dim docNamesTable As DataTable
        Dim termTable As DataTable
        Dim singlesFound As Boolean
        Dim zeroFlag As Short
        Dim singleCount As Integer
        Dim docTable As DataTable
        Dim labelsTable As DataTable
        Dim contextTable As DataTable
        Dim vocabularyTable As DataTable
        Dim legacyLabels As DataTable
        Dim term1 As Integer
        Dim term2 As Integer
        Dim pairValues() As Object
        Dim rowIds() As Long
        Dim colIds() As Long
        Dim termOccur() As Integer
        Dim pairCount As Long
        Dim freqTable As DataTable
        Dim square(,) As Integer
        Dim maxSpan As Short
        Dim rowNorms() As Single
        Dim termFreq() As Double
        Dim weightNorms() As Single
        Dim eigenRow As DataRow
        Dim docRow As DataRow
        Dim termRow As DataRow
        Dim contributionRow As DataRow

        Cursor.Current = Cursors.WaitCursor

        ' The non-legacy path needs only the term count here; the legacy path also loads the unit
        ' count and copies the first column of the term query into DataTools.ResultRows.
        If Not DataTools.UseLegacyConfig Then
            DataTools.CurrentCommand = StringTable.GetString(-1927941384)
            DataTools.ScalarResult = 0
            DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            termCount = CInt(DataTools.ScalarResult)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1928047794)
            DataTools.ScalarResult = 0
            DataTools.QueryScalarLegacy(DataTools.CurrentCommand, DataTools.ScalarResult)
            docCount = CInt(DataTools.ScalarResult)
            DataTools.CurrentCommand = StringTable.GetString(-1928053090)
            DataTools.ScalarResult = 0
            DataTools.QueryScalarLegacy(DataTools.CurrentCommand, DataTools.ScalarResult)
            termCount = CInt(DataTools.ScalarResult)
            ' ResultRows gets termCount + 1 slots, so the names fill indices 1 through termCount
            ' and index 0 stays empty; termTable must hold at least termCount rows.
            DataTools.ResultRows = New String(termCount) {}
            termTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            For i As Integer = 1 To termCount
                DataTools.ResultRows(i) = CStr(termTable.Rows(i - 1)(0))
            Next
        End If

        If Not DataTools.UseLegacyConfig Then
            zeroFlag = 0
            labelCount = 0
            ' Settings(16) values 1 to 5 pass straight through; any other value leaves
            ' thresholdLevel at 0, which the next check turns into the default of 2.
            Select Case DataTools.Settings(16)
                Case 1
                    thresholdLevel = 1
                Case 2
                    thresholdLevel = 2
                Case 3
                    thresholdLevel = 3
                Case 4
                    thresholdLevel = 4
                Case 5
                    thresholdLevel = 5
            End Select
            If thresholdLevel = 0 Then
                thresholdLevel = 2
            End If

            DataTools.DropTable(StringTable.GetString(-1927850723))
            DataTools.CurrentCommand = StringTable.GetString(-1928053139)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927849265))

            ' Four query texts are possible, chosen by Phase and by whether the first language
            ' code equals a fixed value; each one splices thresholdLevel between its own prefix
            ' and the same suffix.
            If DataTools.Phase = 1 Then
                If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928053210) & CStr(thresholdLevel) & StringTable.GetString(-1927816488)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928052945) & CStr(thresholdLevel) & StringTable.GetString(-1927816488)
                End If
            Else
                If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928053251) & CStr(thresholdLevel) & StringTable.GetString(-1927816488)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928060282) & CStr(thresholdLevel) & StringTable.GetString(-1927816488)
                End If
            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1928060076)
            DataTools.ScalarResult = 0
            DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            docCount = CInt(DataTools.ScalarResult)

            ' The allowed unit count is 50 to 300000. Outside that range the progress form is
            ' closed, the count is shown in the warning, and the routine stops with ErrorCode 69.
            If docCount < 50 Or docCount > 300000L Then
                Cursor.Current = Cursors.Default
                My.Forms.ProgressForm.Close()
                MsgBox(DataTools.Messages(541) & StringTable.GetString(-1927850543) & Str(docCount) & StringTable.GetString(-1928060033) & DataTools.Messages(750), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                DataTools.ErrorCode = 69
                Exit Sub
            End If

            DataTools.CurrentCommand = StringTable.GetString(-1928060159)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            ' Unit names go into ResultRows at 1-based indices, so docTable must return at least
            ' docCount rows.
            DataTools.ResultRows = New String(docCount) {}
            DataTools.CurrentCommand = StringTable.GetString(-1928060722)
            docTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            For i As Integer = 1 To docCount
                DataTools.ResultRows(i) = CStr(docTable.Rows(i - 1)(0))
            Next
            DataTools.RowCount = docCount

            ' checks whether every unit holds a single term
            singlesFound = False
            DataTools.CurrentCommand = StringTable.GetString(-1928060779)
            DataTools.ScalarResult = 0
            DataTools.CountRecords(DataTools.CurrentCommand, DataTools.ScalarResult)
            DataTools.CurrentCommand = StringTable.GetString(-1928060779)
            singleCount = 0
            DataTools.CountRecords(DataTools.CurrentCommand, singleCount)
            If DataTools.ScalarResult = singleCount Then
                singlesFound = True
            End If

            ' singlesFound and Phase together pick one of four label queries.
            If Not singlesFound Then
                If DataTools.Phase = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928060862)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928060502)
                End If
            Else
                If DataTools.Phase = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928059246)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928058920)
                End If
            End If
            labelsTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' The label table is written under the same name that was dropped before the label
            ' query, so each run replaces the earlier copy before the following command runs.
            DataTools.ExportTableToFile(labelsTable, StringTable.GetString(-1927850723))
            DataTools.CurrentCommand = StringTable.GetString(-1928059098)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            labelCount = labelsTable.Rows.Count
            ' Labels is 1-based with labelCount + 1 slots. A conversion that throws, such as CStr
            ' on a DBNull value, is caught and shown, and the labels after it stay Nothing.
            DataTools.Labels = New String(labelCount) {}
            Try
                For i As Integer = 0 To labelsTable.Rows.Count - 1
                    DataTools.Labels(i + 1) = CStr(labelsTable.Rows(i)(0))
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' A non-zero label count becomes the number of matrix rows, so rows and labels agree;
            ' with no labels, a queried term count above 250 is replaced by 0.
            If Not labelCount = 0 Then
                termCount = labelCount
            End If
            If termCount > 250 Then
                termCount = labelCount
            End If

            ' Each row of entries names a term in column 0 and a unit in column 1, both 1-based;
            ' the term-by-unit path also stores a weight in column 2. The compressed-row build
            ' below needs rows grouped by ascending term, and the co-occurrence count needs each
            ' unit's rows to be consecutive.
            If DataTools.CooccurrenceMode Then
                DataTools.CurrentCommand = StringTable.GetString(-1927303250)
                entries = DataTools.GetDataTable(DataTools.CurrentCommand)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928064384)
                entries = DataTools.GetDataTable(DataTools.CurrentCommand)
            End If
            nonZeroCount = entries.Rows.Count
        Else
            DataTools.DropTable(StringTable.GetString(-1927850710))
            ' Legacy thresholds are doubled, from 1 to 2 up to 5 to 10. The doubled value is
            ' written back, so afterwards Settings(16) holds, for example, 6 where it held 3.
            Select Case DataTools.Settings(16)
                Case 1
                    thresholdLevel = 2
                Case 2
                    thresholdLevel = 4
                Case 3
                    thresholdLevel = 6
                Case 4
                    thresholdLevel = 8
                Case 5
                    thresholdLevel = 10
            End Select
            DataTools.Settings(16) = thresholdLevel
            If thresholdLevel = 0 Then
                thresholdLevel = 2
            End If

            DataTools.DropTable(StringTable.GetString(-1928058228))
            DataTools.CurrentCommand = StringTable.GetString(-1928058221)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928058044) & CStr(thresholdLevel) & StringTable.GetString(-1928058636)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1928058742)
            DataTools.ScalarResult = 0
            DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

            ' The legacy range is 100 to 300000 units, and the upper bound is also printed in the
            ' warning text.
            If DataTools.ScalarResult < 100L Or DataTools.ScalarResult > 300000L Then
                My.Forms.ProgressForm.Close()
                MsgBox(DataTools.Messages(1387) & StringTable.GetString(-1927850543) & Str(DataTools.ScalarResult) & StringTable.GetString(-1927304028) & Str(300000L) & StringTable.GetString(-1928058787) & DataTools.Messages(750), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                DataTools.ErrorCode = 69
                Exit Sub
            End If

            DataTools.DropTable(StringTable.GetString(-1927811046))
            DataTools.CurrentCommand = StringTable.GetString(-1928058778)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928058847)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928058415)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928058373)
            contextTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928058545)
            vocabularyTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' The added column numbers the vocabulary rows 1, 2, 3 in query order before the table
            ' is exported, giving each term a consecutive index. The exported table is dropped
            ' again once the following command has run.
            vocabularyTable.Columns.Add(StringTable.GetString(-1927866458))
            For i As Integer = 0 To vocabularyTable.Rows.Count - 1
                vocabularyTable.Rows(i)(StringTable.GetString(-1927866458)) = i + 1
            Next
            DataTools.ExportTableToFile(vocabularyTable, StringTable.GetString(-1927811046))

            DataTools.DropTable(StringTable.GetString(-1927850710))
            DataTools.CurrentCommand = StringTable.GetString(-1928058599)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927811046))
        End If

        ' In legacy mode, entries, the unit count and the trimmed labels are read only after the
        ' work tables above exist, and Labels again uses indices 1 through labelCount.
        If DataTools.UseLegacyConfig Then
            DataTools.CurrentCommand = StringTable.GetString(-1928064179)
            entries = DataTools.GetDataTable(DataTools.CurrentCommand)
            nonZeroCount = entries.Rows.Count
            DataTools.DropTable(StringTable.GetString(-1928058228))
            DataTools.CurrentCommand = StringTable.GetString(-1928058742)
            DataTools.ScalarResult = 0
            DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            docCount = CInt(DataTools.ScalarResult)
            DataTools.CurrentCommand = StringTable.GetString(-1927304002)
            legacyLabels = DataTools.GetDataTable(DataTools.CurrentCommand)
            labelCount = legacyLabels.Rows.Count
            DataTools.Labels = New String(labelCount) {}
            For i As Integer = 1 To labelCount
                DataTools.Labels(i) = Trim(CStr(legacyLabels.Rows(i - 1)(0)))
            Next
        End If

        ' rowStart, rowCounts and docFreq get termCount + 1 slots: rowCounts is indexed by 1-based
        ' term number, and rowStart needs one slot past the last row to close it.
        colIndex = New Integer(nonZeroCount - 1) {}
        values = New Double(nonZeroCount - 1) {}
        rowStart = New Integer(termCount) {}
        rowCounts = New Integer(termCount) {}
        docFreq = New Integer(termCount) {}
        savedTermCount = termCount
        savedDocCount = docCount

        If DataTools.CooccurrenceMode Then
            ' square terms-by-terms matrix
            nTerms = termCount
            ' square is indexed 1 through nTerms in both directions; index 0 is never filled.
            square = New Integer(nTerms, nTerms) {}
            DataTools.Options(49) = DataTools.Options(49)
            maxSpan = 2000
            termOccur = New Integer(nTerms) {}
            nonZeroCount = entries.Rows.Count
            rowIds = New Long(nonZeroCount - 1) {}
            colIds = New Long(nonZeroCount - 1) {}
            For i As Integer = 0 To nonZeroCount - 1
                rowIds(i) = CLng(entries.Rows(i)(0))
                colIds(i) = CLng(entries.Rows(i)(1))
            Next

            term1 = 0
            term2 = 0
            Try
                ' For each entry the loop looks ahead at most maxSpan rows while the unit stays
                ' the same, stops at the first different unit, and counts each ordered pair once.
                ' For a unit listing terms 3, 5, 7 in that order it adds (3,5), (3,7) and (5,7). A
                ' term id above nTerms throws; the message is shown and the counts gathered so far
                ' are kept.
                For i As Integer = 0 To nonZeroCount - 1
                    term1 = CInt(rowIds(i))
                    termOccur(term1) += 1
                    For k As Integer = 1 To maxSpan
                        If i + k <= nonZeroCount - 1 Then
                            If colIds(i + k) = colIds(i) Then
                                term2 = CInt(rowIds(i + k))
                                square(term1, term2) += 1
                            Else
                                Exit For
                            End If
                        End If
                    Next
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' This in-place pass and the copy in the next loop together make square symmetric with
            ' both directions added. Starting from square(3,5) = 2 and square(5,3) = 1, the first
            ' pass gives square(3,5) = 3 and square(5,3) = 4, and the copy sets both back to 3.
            ' Diagonal cells end up doubled.
            For i As Integer = 1 To nTerms
                For j As Integer = 1 To nTerms
                    square(i, j) = square(i, j) + square(j, i)
                Next
            Next

            ' nonZeroCount here includes diagonal cells, so the arrays sized from it can be larger
            ' than the number of pairs actually stored.
            nonZeroCount = 0
            For i As Integer = 1 To nTerms
                For j As Integer = 1 To nTerms
                    If Not square(i, j) = 0 Then
                        nonZeroCount += 1
                    End If
                    square(j, i) = square(i, j)
                Next
            Next

            rowIds = New Long(nonZeroCount - 1) {}
            colIds = New Long(nonZeroCount - 1) {}
            pairValues = New Object(nonZeroCount - 1) {}
            pairCount = 0
            ' Diagonal cells are skipped, and rows and columns are visited in ascending order, so
            ' the pairs come out grouped by row as the compressed-row prefix sums require.
            For i As Integer = 1 To nTerms
                For j As Integer = 1 To nTerms
                    If Not i = j And square(i, j) >= 1 Then
                        rowIds(CInt(pairCount)) = i
                        colIds(CInt(pairCount)) = j
                        pairValues(CInt(pairCount)) = square(i, j)
                        pairCount += 1
                    End If
                Next
            Next

            nonZeroCount = CInt(pairCount)
            ' Shrinking square and clearing entries releases the large work arrays before the
            ' solver runs.
            square = New Integer(1, 1) {}
            entries = Nothing
            colIndex = New Integer(nonZeroCount - 1) {}
            values = New Double(nonZeroCount - 1) {}
            termFreq = New Double(termCount) {}
            DataTools.CurrentCommand = StringTable.GetString(-1927304078)
            freqTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' termFreq(i + 1) takes column 1 of the frequency query, so that query must list terms
            ' in the same order as their 1-based ids.
            For i As Integer = 0 To freqTable.Rows.Count - 1
                termFreq(i + 1) = CDbl(freqTable.Rows(i)(1))
            Next

            ' cosine coefficient of every couple
            For i As Integer = 0 To nonZeroCount - 1
                ' A pair counted 3 times for terms with frequencies 4 and 9 gets 3 / (2 * 3) =
                ' 0.5. colIds are shifted to 0-based column numbers for the solver.
                rowCounts(CInt(rowIds(i))) += 1
                colIndex(i) = CInt(colIds(i) - 1L)
                values(i) = CDbl(pairValues(i) / (Math.Sqrt(termFreq(CInt(rowIds(i)))) * Math.Sqrt(termFreq(CInt(colIds(i))))))
            Next

            ' rowStart(i) is the running sum of rowCounts(1) through rowCounts(i), so 0-based row
            ' i holds term i + 1. With rowCounts(1) = 2 and rowCounts(2) = 3, rowStart begins 0,
            ' 2, 5; term 1 occupies positions 0 and 1 and term 2 positions 2 to 4. The last slot
            ' is set to the total entry count.
            rowStart = New Integer(termCount) {}
            rowStart(0) = 0
            For i As Integer = 1 To termCount - 1
                If i = 1 Then
                    rowStart(i) = rowCounts(i)
                Else
                    rowStart(i) = rowCounts(i) + rowStart(i - 1)
                End If
            Next
            rowStart(termCount) = nonZeroCount

            rowNorms = New Single(termCount) {}
            nTerms = termCount
            ' Both dimensions equal termCount because the matrix is term by term.
            nDocs = termCount
            DataTools.DropTable(StringTable.GetString(-1927810946))
            Try
                ' Each row is scaled to unit length by dividing by the square root of its summed
                ' squares. A NaN, as when a zero frequency has made a value infinite, is replaced
                ' by 0.0005, so the solver never receives NaN.
                For i As Integer = 0 To nTerms - 1
                    For k As Integer = rowStart(i) To rowStart(i + 1) - 1
                        rowNorms(i) = CSng(rowNorms(i) + values(k) ^ 2)
                    Next
                Next
                For i As Integer = 0 To nTerms - 1
                    For k As Integer = rowStart(i) To rowStart(i + 1) - 1
                        values(k) = values(k) / Math.Sqrt(rowNorms(i))
                        If Double.IsNaN(values(k)) Then
                            values(k) = 0.0005
                        End If
                    Next
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        If Not DataTools.CooccurrenceMode Then
            If DataTools.UseLegacyConfig Then
                ' Legacy entries carry their own weight in column 2, while the other path records
                ' only presence, with a weight of 1.
                For i As Integer = 0 To entries.Rows.Count - 1
                    rowCounts(CInt(entries.Rows(i)(0))) += 1
                    colIndex(i) = CInt(entries.Rows(i)(1) - 1)
                    values(i) = CDbl(entries.Rows(i)(2))
                Next
            Else
                For i As Integer = 0 To entries.Rows.Count - 1
                    rowCounts(CInt(entries.Rows(i)(0))) += 1
                    colIndex(i) = CInt(entries.Rows(i)(1) - 1)
                    values(i) = 1
                Next
            End If

            ' Same prefix-sum layout as in the co-occurrence path, again assuming entries are
            ' grouped by ascending term.
            rowStart = New Integer(termCount) {}
            rowStart(0) = 0
            For i As Integer = 1 To termCount - 1
                If i = 1 Then
                    rowStart(i) = rowCounts(i)
                Else
                    rowStart(i) = rowCounts(i) + rowStart(i - 1)
                End If
            Next
            rowStart(termCount) = nonZeroCount

            weightNorms = New Single(termCount) {}
            nTerms = termCount
            ' docFreq(i) is the number of stored entries in row i. That equals the count of units
            ' in which term i + 1 appears when each term-unit pair occurs once.
            For i As Integer = 0 To nTerms - 1
                docFreq(i) = rowStart(i + 1) - rowStart(i)
            Next
            nDocs = docCount

            ' TF-IDF weighting and normalization
            Try
                ' Each value is multiplied by ln(nDocs / docFreq): with 1000 units and a term in
                ' 10 of them, the factor is ln 100, about 4.6. A term present in every unit gets
                ' ln 1 = 0, so its row norm is 0; the 0 / 0 division yields NaN, which becomes
                ' 0.0005.
                For i As Integer = 0 To nTerms - 1
                    For k As Integer = rowStart(i) To rowStart(i + 1) - 1
                        values(k) = values(k) * Math.Log(nDocs / docFreq(i))
                        weightNorms(i) = CSng(weightNorms(i) + values(k) ^ 2)
                    Next
                Next
                For i As Integer = 0 To nTerms - 1
                    For k As Integer = rowStart(i) To rowStart(i + 1) - 1
                        values(k) = values(k) / Math.Sqrt(weightNorms(i))
                        If Double.IsNaN(values(k)) Then
                            values(k) = 0.0005
                        End If
                    Next
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' The weighted values are copied back into column 2 of entries at the same positions,
            ' which lines up because values was filled in entries order.
            For i As Integer = 0 To entries.Rows.Count - 1
                entries.Rows(i)(2) = values(i)
            Next
        End If

        entryCount = nonZeroCount
        ' 21 dimensions are requested. eigenValues has 22 slots, and the score arrays have rows 0
        ' to 20 with one column per unit or term plus a spare. ActiveRoutine is 222 only while the
        ' solver runs; ColumnScores is allocated here and read afterwards as term scores.
        DataTools.DimensionCount = 21
        eigenValues = New Double(DataTools.DimensionCount) {}
        docScores = New Double(DataTools.DimensionCount - 1, nDocs) {}
        DataTools.ActiveRoutine = 222
        DataTools.ColumnScores = New Double(DataTools.DimensionCount - 1, nTerms) {}
        AnalysisSolver.ComputeSvd(nTerms, nDocs, nonZeroCount, colIndex, rowStart, values, eigenValues, docScores)
        DataTools.ActiveRoutine = 0

        ' percentages of the eigenvalues
        percent = New Double(termCount - 1) {}
        ' Eigenvalues past the 21 computed ones are extrapolated on a straight line falling from
        ' eigenValues(20) to 0 at the last slot. With termCount = 121 the decrement is
        ' eigenValues(20) / 100, and percent(120) reaches 0. All slots are then rescaled to
        ' percentages of their sum; termCount must exceed 21 for the decrement to be finite.
        decrement = eigenValues(DataTools.DimensionCount - 1) / (termCount - 1 - (DataTools.DimensionCount - 1))
        lastDimension = DataTools.DimensionCount - 1
        total = 0
        For i As Integer = 0 To lastDimension
            percent(i) = eigenValues(i)
            total += percent(i)
        Next
        For i As Integer = lastDimension + 1 To termCount - 1
            percent(i) = percent(i - 1) - decrement
            total += percent(i)
        Next
        cumulative = 0
        For i As Integer = 0 To termCount - 1
            percent(i) = percent(i) / total * 100
            cumulative += percent(i)
        Next

        DataTools.DropTable(StringTable.GetString(-1927843725))
        DataTools.CurrentCommand = StringTable.GetString(-1927843825)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' The eigen table lists dimensions 1 to 20 with their eigenvalue and formatted percentage;
        ' the 21st computed dimension is not written.
        eigenTable = New DataTable
        eigenTable.Columns.Add(StringTable.GetString(-1927843374))
        eigenTable.Columns.Add(StringTable.GetString(-1927843355))
        eigenTable.Columns.Add(StringTable.GetString(-1927843351))
        For i As Integer = 1 To DataTools.DimensionCount - 1
            eigenRow = eigenTable.NewRow()
            eigenRow(StringTable.GetString(-1927843374)) = i
            eigenRow(StringTable.GetString(-1927843355)) = eigenValues(i - 1)
            eigenRow(StringTable.GetString(-1927843351)) = Format(percent(i - 1), StringTable.GetString(-1927840687))
            eigenTable.Rows.Add(eigenRow)
        Next
        DataTools.ExportTableToFile(eigenTable, StringTable.GetString(-1927843725))

        ' document scores
        docScoresTable = New DataTable
        factorCount = DataTools.DimensionCount
        DataTools.AddIndexedColumns(docScoresTable, factorCount, StringTable.GetString(-1927850638))
        ' Names come from one of three queries, and the co-occurrence query overrides both others.
        ' Co-occurrence names are used as text, while other names pass through Str, which puts a
        ' leading space before positive numbers.
        docNames = New String(nDocs) {}
        If DataTools.UseLegacyConfig Then
            DataTools.CurrentCommand = StringTable.GetString(-1927303770)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927303836)
        End If
        If DataTools.CooccurrenceMode Then
            DataTools.CurrentCommand = StringTable.GetString(-1927303917)
        End If
        docNamesTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        For i As Integer = 0 To docNamesTable.Rows.Count - 1
            If DataTools.CooccurrenceMode Then
                docNames(i) = CStr(docNamesTable.Rows(i)(0))
            Else
                docNames(i) = Str(docNamesTable.Rows(i)(0))
            End If
        Next
        ' Writes one row per matrix column, holding its name, a fixed string in the second column,
        ' and each dimension's score rounded to 5 decimals under a column name ending in the
        ' dimension number 1 to 21.
        For i As Integer = 0 To nDocs - 1
            docRow = docScoresTable.NewRow()
            docRow(StringTable.GetString(-1927842226)) = docNames(i)
            docRow(StringTable.GetString(-1927842223)) = StringTable.GetString(-1927842204)
            For k As Integer = 0 To DataTools.DimensionCount - 1
                docRow(StringTable.GetString(-1927842194) & CStr(k + 1)) = Format(Math.Round(docScores(k, i), 5))
            Next
            docScoresTable.Rows.Add(docRow)
        Next
        DataTools.ExportTableToFile(docScoresTable, StringTable.GetString(-1927850638))

        ' term scores and contributions
        termScoresTable = New DataTable
        factorCount = DataTools.DimensionCount
        DataTools.AddIndexedColumns(termScoresTable, factorCount, StringTable.GetString(-1927842126))
        DataTools.DropTable(StringTable.GetString(-1927850739))
        DataTools.CurrentCommand = StringTable.GetString(-1927310633)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        contributionTable = New DataTable
        contributionTable.Columns.Add(StringTable.GetString(-1927853932))
        contributionTable.Columns.Add(StringTable.GetString(-1927842597))
        contributions = New Double(nTerms) {}
        ' Term rows pair Labels(i + 1) with ColumnScores(k, i), since labels are 1-based and
        ' scores 0-based. A term's contribution sums absolute score times eigenvalue over all 21
        ' dimensions. Each addend passes through a format string and back through CDbl, so it is
        ' rounded before summing. For example, scores 0.1 and -0.2 on eigenvalues 0.5 and 0.3 give
        ' 0.05 + 0.06 = 0.11 before rounding.
        For i As Integer = 0 To nTerms - 1
            termRow = termScoresTable.NewRow()
            termRow(StringTable.GetString(-1927842226)) = Trim(DataTools.Labels(i + 1))
            termRow(StringTable.GetString(-1927842223)) = StringTable.GetString(-1927841052)
            For k As Integer = 0 To DataTools.DimensionCount - 1
                termRow(StringTable.GetString(-1927842194) & CStr(k + 1)) = Format(Math.Round(DataTools.ColumnScores(k, i), 5))
                contributions(i) += CDbl(Format(Math.Abs(DataTools.ColumnScores(k, i)) * eigenValues(k), StringTable.GetString(-1927843418)))
            Next
            termScoresTable.Rows.Add(termRow)
        Next
        DataTools.ExportTableToFile(termScoresTable, StringTable.GetString(-1927842126))

        ' The contribution table is written after the term scores, under the name dropped before
        ' the term loop, listing each trimmed label with its summed contribution.
        For i As Integer = 0 To nTerms - 1
            contributionRow = contributionTable.NewRow()
            contributionRow(StringTable.GetString(-1927853932)) = Trim(DataTools.Labels(i + 1))
            contributionRow(StringTable.GetString(-1927842597)) = contributions(i)
            contributionTable.Rows.Add(contributionRow)
        Next
        DataTools.ExportTableToFile(contributionTable, StringTable.GetString(-1927850739))

    End Sub

End Module
