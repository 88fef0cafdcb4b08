' Loads category labels and a coded sequence through DataTools and counts how often each code is
' directly followed by the next one. It writes the overall and per-segment count matrices,
' row-proportion matrices and interval-class matrices to a report file in DataTools.OutputFolder.
' Results go back through the ByRef arrays and through late-bound property sets on members of
' hostForm. The counting and report part runs only when a hostForm property matches a string-table
' entry, and the segment parts also need a non-empty DataTools.LanguageCodes(11). The caller must
' size every array for 1-based indexing up to categoryCount or the fetched row counts, and
' segmentStarts and segmentEnds are only read here, so they must already be filled.
Partial Module ChartConfigurator
    ''' <summary>
    ''' Every array parameter is indexed from 1, and none of them is resized here. Only the local
    ''' matrices are ReDim'd, so an undersized caller array fails at the first write past its bound.
    ''' </summary>
    Public Function ExportReport(hostForm As Object, ByRef categoryLabels As String(), ByRef sequenceLabels As String(), ByRef positions As Single(), ByRef codes As Single(), ByRef texts As String(), ByRef contexts As String(), ByRef chartSize As Single, ByRef isSelected As Boolean, ByRef isCancelled As Boolean, ByRef categoryCount As Short, ByRef selectedIndex As Integer, ByRef selectedCount As Integer, ByRef showDetails As Boolean, ByRef rowCount As Integer, ByRef weights As Double(,), ByRef maxCount As Integer, ByRef transitionCounts As Integer(,), ByRef segmentStarts As Integer(), ByRef segmentEnds As Integer(), ByRef segmentTransitions As Integer(,,)) As Object
        Dim segmentMatrix As Integer(,,)
        Dim total As Double
        Dim segmentCount As Short
        Dim useLabels As Short
        Dim i, j, k As Integer
        Dim intervalClasses As Short(,)
        Dim intervalCount As Short
        Dim lowerBounds, upperBounds As Double()
        Dim transitions As Double(,)
        Dim statistic As Double
        Dim previousKey As String
        Dim rowTotals As Integer()
        Dim rowSum As Integer
        Dim code As Short
        Dim expected As Double(,)
        Dim sequenceTable, codeTable, textTable, checkTable, contextTable, labelTable As DataTable
        Dim labelText, deletePath, reportPath As String
        Dim segmentTable As DataTable

        ' When the named label table exists, labels come from its rows. Otherwise each label is a
        ' fixed string-table prefix plus the index. Trim(Str(i)) is needed because Str puts a
        ' leading space before positive numbers, so Str(3) gives " 3" and the label ends in "3".
        If DataTools.TableExists(StringTable.GetString(-1927926511)) Then useLabels = 1
        If useLabels = 1 Then
            DataTools.CurrentCommand = StringTable.GetString(-1928009873)
            labelTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' This loop is bounded by the label table's row count, not by categoryCount. DataTable
            ' rows are 0-based, so row i-1 fills label slot i, and column 1 of each row holds the
            ' label.
            For i = 1 To labelTable.Rows.Count
                categoryLabels(i) = labelTable.Rows(i - 1)(1)
            Next
        Else
            For i = 1 To categoryCount
                categoryLabels(i) = StringTable.GetString(-1927923032) & Trim(Str(i))
            Next
        End If
        ' The table is prepared before the command that is built twice from categoryCount runs.
        ' The query that follows then reads the resulting sequence rows, and column 2 of each row
        ' holds the code.
        DataTools.PrepareTable(StringTable.GetString(-1928116237))
        DataTools.CurrentCommand = StringTable.GetString(-1927429537) & Trim(Str(categoryCount)) & StringTable.GetString(-1927429587) & Trim(Str(categoryCount)) & StringTable.GetString(-1927429361)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1928035839) & Trim(Str(categoryCount)) & StringTable.GetString(-1928035388)
        sequenceTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        rowCount = sequenceTable.Rows.Count
        For i = 1 To rowCount Step 1
            ' A DBNull code gets a fixed string-table label. A non-null code is either looked up
            ' one row at a time with a scalar query on the code, or turned into prefix plus
            ' trimmed code text, using the same choice as the category labels.
            If Not (IsDBNull(sequenceTable.Rows(i - 1)(2))) Then
                code = Val(sequenceTable.Rows(i - 1)(2))
                If useLabels = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928022826) & CStr(code) & StringTable.GetString(-1928022852)
                    ' labelText is reset before each scalar call so that a value from the previous
                    ' row cannot carry over into this row's label.
                    labelText = Nothing
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, labelText)
                    sequenceLabels(i) = labelText
                Else
                    sequenceLabels(i) = StringTable.GetString(-1927923032) & Trim(sequenceTable.Rows(i - 1)(2))
                End If
            Else
                sequenceLabels(i) = StringTable.GetString(-1928022951)
            End If
        Next
        ' Only cells 1..categoryCount of weights are cleared, so row 0 and column 0 keep whatever
        ' the caller left in them.
        For i = 1 To categoryCount Step 1
            For j = 1 To categoryCount Step 1
                weights(i, j) = 0
            Next
        Next
        ' A zero chartSize falls back to 200 before it is pushed to the host form. Any non-zero
        ' value passes through unchanged.
        If chartSize = 0 Then chartSize = 200
        isSelected = False
        isCancelled = False
        ' CallByName fetches a member of hostForm by a string-table name, then sets a property on
        ' that member. Nothing is checked at compile time, so a wrong name only fails when this
        ' line runs.
        CallByName(CallByName(hostForm, StringTable.GetString(-1927429904), CallType.Get), StringTable.GetString(-1927430011), CallType.Let, chartSize)
        CallByName(CallByName(hostForm, StringTable.GetString(-1927429904), CallType.Get), StringTable.GetString(-1928022465), CallType.Let, False)
        useLabels = 0
        If DataTools.TableExists(StringTable.GetString(-1927926511)) Then useLabels = 1
        DataTools.CurrentCommand = StringTable.GetString(-1928063035) & Trim(Str(categoryCount)) & StringTable.GetString(-1928063104) & Trim(Str(categoryCount)) & StringTable.GetString(-1928063070) & Trim(Str(categoryCount)) & StringTable.GetString(-1928063104) & Trim(Str(categoryCount)) & StringTable.GetString(-1928063786)
        codeTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        rowCount = codeTable.Rows.Count
        ' positions simply numbers the rows 1..rowCount. A code greater than 0 is kept as it is,
        ' and anything else becomes 0, so those transitions land in row or column 0 of the matrix,
        ' which none of the 1-based report loops print.
        For i = 1 To rowCount Step 1
            positions(i) = i
            If codeTable.Rows(i - 1)(2) > 0 Then
                codes(i) = codeTable.Rows(i - 1)(2)
            Else
                codes(i) = 0
            End If
        Next
        ' The whole counting and report block depends on this late-bound property comparison. When
        ' it does not match, only the text and context gathering and the final form settings run.
        If CallByName(CallByName(hostForm, StringTable.GetString(-1928052397), CallType.Get), StringTable.GetString(-1927422378), CallType.Get) = StringTable.GetString(-1927844832) Then
            ' The segment count comes from a query built around LanguageCodes(11). VB ReDim takes
            ' upper bounds, so segmentMatrix gets segmentCount+1 slices with indexes
            ' 0..segmentCount, and each slice is a categoryCount+1 square.
            If Not (DataTools.LanguageCodes(11) = String.Empty) Then
                DataTools.CurrentCommand = StringTable.GetString(-1928021596) & DataTools.LanguageCodes(11) & StringTable.GetString(-1928007985) & DataTools.LanguageCodes(11) & String.Empty
                segmentCount = 0
                DataTools.QueryCount(DataTools.CurrentCommand, segmentCount)
                ReDim segmentMatrix(segmentCount, categoryCount, categoryCount)
            End If
            CallByName(CallByName(hostForm, StringTable.GetString(-1928052592), CallType.Get), StringTable.GetString(-1928022465), CallType.Let, True)
            ' ReDim gives a fresh zero-filled matrix, so counts never build up across calls. Each
            ' cell (a, b) counts how many times code a is immediately followed by code b in the
            ' sequence.
            ReDim transitions(categoryCount, categoryCount)
            If DataTools.LanguageCodes(11) = String.Empty Then
                For i = 1 To rowCount Step 1
                    transitions(codes(i), codes(i + 1)) = transitions(codes(i), codes(i + 1)) + 1
                Next
            Else
                ' Each consecutive pair is counted in the overall matrix. It is also counted in
                ' every segment whose inclusive range segmentStarts(j)..segmentEnds(j) contains
                ' the pair's first position. For example, with start 1 and end 3, the pairs that
                ' begin at positions 1, 2 and 3 are counted for that segment, and overlapping
                ' ranges count a pair more than once.
                For i = 1 To rowCount Step 1
                    transitions(codes(i), codes(i + 1)) = transitions(codes(i), codes(i + 1)) + 1
                    For j = 1 To segmentCount Step 1
                        If i >= segmentStarts(j) And i <= segmentEnds(j) Then
                            segmentMatrix(j, codes(i), codes(i + 1)) = segmentMatrix(j, codes(i), codes(i + 1)) + 1
                        End If
                    Next
                Next
            End If
            ' The old report is deleted first because the writer below opens in append mode
            ' (True). Without the delete, each run would be added after the previous report
            ' instead of replacing it.
            reportPath = DataTools.OutputFolder & StringTable.GetString(-1928115786)
            deletePath = reportPath
            DataTools.DeleteFile(deletePath)

            ' The Using block closes and flushes the writer even if an exception is thrown while
            ' writing.
            Using writer As IO.StreamWriter = New IO.StreamWriter(reportPath, True)
                writer.WriteLine(StringTable.GetString(-1927913312))
                writer.WriteLine(StringTable.GetString(-1928119614))
                writer.WriteLine(StringTable.GetString(-1927429996))
                writer.WriteLine(StringTable.GetString(-1927913175))
                writer.WriteLine(StringTable.GetString(-1928119712))
                writer.WriteLine(StringTable.GetString(-1927914015))
                writer.WriteLine(StringTable.GetString(-1928119331))
                writer.WriteLine(StringTable.GetString(-1927913175))
                writer.WriteLine(StringTable.GetString(-1928119404))
                writer.WriteLine(StringTable.GetString(-1927913175))
                writer.WriteLine(StringTable.GetString(-1928119476))
                writer.WriteLine(StringTable.GetString(-1927914015))
                writer.WriteLine(StringTable.GetString(-1927915890))
                writer.WriteLine(StringTable.GetString(-1927887058))
                writer.WriteLine(StringTable.GetString(-1928119544))
                ' The header row writes each category label wrapped between the same two
                ' string-table entries that start every row label below.
                For i = 1 To categoryCount Step 1
                    writer.WriteLine(StringTable.GetString(-1928119524) & categoryLabels(i) & StringTable.GetString(-1928119513))
                Next i
                writer.WriteLine(StringTable.GetString(-1928119500))
                writer.WriteLine(StringTable.GetString(-1928120127))
                ReDim rowTotals(categoryCount)
                ' -9999 is a starting value below any count, so the first cell compared always
                ' replaces it. maxCount ends as the largest cell among rows and columns
                ' 1..categoryCount.
                maxCount = -9999
                ' Each row writes its categoryCount cells followed by the row sum. The same pass
                ' copies the counts into transitionCounts for the caller, keeps each row sum in
                ' rowTotals and adds it to total, which the classification call below receives.
                For i = 1 To categoryCount Step 1
                    writer.WriteLine(StringTable.GetString(-1928119524) & categoryLabels(i) & StringTable.GetString(-1928119513))
                    rowSum = 0
                    For j = 1 To categoryCount Step 1
                        writer.WriteLine(StringTable.GetString(-1928008793) & Str(transitions(i, j)) & StringTable.GetString(-1927915605))
                        transitionCounts(i, j) = transitions(i, j)
                        rowSum = rowSum + transitions(i, j)
                        If transitions(i, j) > maxCount Then maxCount = transitions(i, j)
                    Next j
                    writer.WriteLine(StringTable.GetString(-1928008793) & Str(rowSum) & StringTable.GetString(-1927915605))
                    writer.WriteLine(StringTable.GetString(-1928120127))
                    rowTotals(i) = rowSum
                    total = total + rowTotals(i)
                Next i
                writer.WriteLine(StringTable.GetString(-1927916393))
                writer.WriteLine(StringTable.GetString(-1927913175))
                writer.WriteLine(StringTable.GetString(-1928120107))
                writer.WriteLine(StringTable.GetString(-1927913175))
                writer.WriteLine(StringTable.GetString(-1927915890))
                writer.WriteLine(StringTable.GetString(-1927887058))
                writer.WriteLine(StringTable.GetString(-1928119544))
                For i = 1 To categoryCount Step 1
                    writer.WriteLine(StringTable.GetString(-1928119524) & categoryLabels(i) & StringTable.GetString(-1928119513))
                Next i
                writer.WriteLine(StringTable.GetString(-1928119500))
                writer.WriteLine(StringTable.GetString(-1928120127))
                ' The proportion matrix divides each cell by its row total. For example, row
                ' counts 2, 1 and 1 give a total of 4 and print 0.5, 0.25 and 0.25. The value is
                ' rounded through the format pattern and converted back to Double so that Str
                ' prints it. A row whose total is 0 prints its raw counts instead of dividing.
                For i = 1 To categoryCount Step 1
                    writer.WriteLine(StringTable.GetString(-1928119524) & categoryLabels(i) & StringTable.GetString(-1928119513))
                    For j = 1 To categoryCount Step 1
                        If rowTotals(i) > 0 Then
                            writer.WriteLine(StringTable.GetString(-1928008793) & Str(CDbl(Format(transitions(i, j) / rowTotals(i), StringTable.GetString(-1927843490)))) & StringTable.GetString(-1927915605))
                        Else
                            writer.WriteLine(StringTable.GetString(-1928008793) & Str(CDbl(Format(transitions(i, j), StringTable.GetString(-1927843490)))) & StringTable.GetString(-1927915605))
                        End If
                    Next j
                    ' The closing cell of every proportion row is the constant 1, not a computed
                    ' sum, whatever the row holds.
                    writer.WriteLine(StringTable.GetString(-1928008793) & Str(1) & StringTable.GetString(-1927915605))
                    writer.WriteLine(StringTable.GetString(-1928120127))
                Next i
                writer.WriteLine(StringTable.GetString(-1927913175))
                writer.WriteLine(StringTable.GetString(-1927916393))
                writer.WriteLine(StringTable.GetString(-1927913175))
                ' statistic and expected start from zero, and the bound arrays and intervalClasses
                ' are sized for this matrix. intervalCount is 7, which matches the seven class
                ' values the writing loops below handle.
                statistic = 0
                ReDim expected(categoryCount, categoryCount)
                intervalCount = 7
                ReDim lowerBounds(intervalCount)
                ReDim upperBounds(intervalCount)
                ReDim intervalClasses(categoryCount, categoryCount)
                ' The overall interval classification and its matrix are produced only for at
                ' least three categories. ClassifyMatrixIntervals receives the overall counts and
                ' their total, and the loop that follows reads intervalClasses for each cell.
                If categoryCount >= 3 Then
                    ReportExporter.ClassifyMatrixIntervals(transitions, total, expected, intervalCount, lowerBounds, upperBounds, intervalClasses, statistic)
                    writer.WriteLine(StringTable.GetString(-1927913175))
                    writer.WriteLine(StringTable.GetString(-1927915890))
                    writer.WriteLine(StringTable.GetString(-1927887058))
                    writer.WriteLine(StringTable.GetString(-1928119544))
                    For i = 1 To categoryCount Step 1
                        writer.WriteLine(StringTable.GetString(-1928119524) & categoryLabels(i) & StringTable.GetString(-1928119513))
                    Next
                    writer.WriteLine(StringTable.GetString(-1928120127))
                    ' Each cell writes the string-table entry for its class value from 1 to 7. A
                    ' cell whose class is outside that range writes nothing, so its row comes out
                    ' shorter.
                    For i = 1 To categoryCount
                        writer.WriteLine(StringTable.GetString(-1928119524) & categoryLabels(i) & StringTable.GetString(-1928119513))
                        For j = 1 To categoryCount
                            If intervalClasses(i, j) = 1 Then writer.WriteLine(StringTable.GetString(-1928120170))
                            If intervalClasses(i, j) = 2 Then writer.WriteLine(StringTable.GetString(-1928120237))
                            If intervalClasses(i, j) = 3 Then writer.WriteLine(StringTable.GetString(-1928120296))
                            If intervalClasses(i, j) = 4 Then writer.WriteLine(StringTable.GetString(-1928119835))
                            If intervalClasses(i, j) = 5 Then writer.WriteLine(StringTable.GetString(-1928119902))
                            If intervalClasses(i, j) = 6 Then writer.WriteLine(StringTable.GetString(-1928119953))
                            If intervalClasses(i, j) = 7 Then writer.WriteLine(StringTable.GetString(-1928120012))
                        Next j
                        writer.WriteLine(StringTable.GetString(-1928120127))
                    Next i
                    writer.WriteLine(StringTable.GetString(-1927913175))
                End If
                ' This block of fixed string-table lines is written under the same three-category
                ' condition as the classification matrix above.
                If categoryCount >= 3 Then
                    writer.WriteLine(StringTable.GetString(-1927913175))
                    writer.WriteLine(StringTable.GetString(-1928118542))
                    writer.WriteLine(StringTable.GetString(-1928118632))
                    writer.WriteLine(StringTable.GetString(-1928118632))
                    writer.WriteLine(StringTable.GetString(-1928118605))
                    writer.WriteLine(StringTable.GetString(-1928118605))
                    writer.WriteLine(StringTable.GetString(-1928118605))
                    writer.WriteLine(StringTable.GetString(-1928118605))
                    writer.WriteLine(StringTable.GetString(-1928118605))
                    writer.WriteLine(StringTable.GetString(-1928118605))
                    writer.WriteLine(StringTable.GetString(-1928118605))
                    writer.WriteLine(StringTable.GetString(-1928118697))
                    writer.WriteLine(StringTable.GetString(-1928118665))
                    writer.WriteLine(StringTable.GetString(-1928118723))
                    writer.WriteLine(StringTable.GetString(-1928118277))
                    writer.WriteLine(StringTable.GetString(-1928118463))
                    writer.WriteLine(StringTable.GetString(-1928118513))
                    writer.WriteLine(StringTable.GetString(-1928119083))
                    writer.WriteLine(StringTable.GetString(-1928119149))
                    writer.WriteLine(StringTable.GetString(-1928119206))
                    writer.WriteLine(StringTable.GetString(-1928120127))
                    writer.WriteLine(StringTable.GetString(-1927913175))
                    writer.WriteLine(StringTable.GetString(-1927916393))
                End If

                If Not (DataTools.LanguageCodes(11) = String.Empty) Then

                    ' The segment names come from a query built around LanguageCodes(11).
                    ' segmentCount is reassigned to this row count, so the loop assumes the
                    ' earlier count query returned at least as many segments as segmentMatrix was
                    ' sized for.
                    DataTools.CurrentCommand = StringTable.GetString(-1928009457) & DataTools.LanguageCodes(11) & StringTable.GetString(-1928007985) & DataTools.LanguageCodes(11) & StringTable.GetString(-1928007951)
                    segmentTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                    segmentCount = segmentTable.Rows.Count

                    For k = 1 To segmentCount
                        writer.WriteLine(StringTable.GetString(-1927913175))
                        ' The heading combines LanguageCodes(11) with the segment name taken from
                        ' column 1 of segment row k-1.
                        writer.WriteLine(StringTable.GetString(-1927430073) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927843113) + segmentTable.Rows(k - 1)(1) + StringTable.GetString(-1927914029))
                        writer.WriteLine(StringTable.GetString(-1927914015))
                        writer.WriteLine(StringTable.GetString(-1927915890))
                        writer.WriteLine(StringTable.GetString(-1927887058))
                        writer.WriteLine(StringTable.GetString(-1928119544))
                        For i = 1 To categoryCount Step 1
                            writer.WriteLine(StringTable.GetString(-1928119524) & categoryLabels(i) & StringTable.GetString(-1928119513))
                        Next

                        writer.WriteLine(StringTable.GetString(-1928119500))
                        writer.WriteLine(StringTable.GetString(-1928120127))
                        ' Row totals, total and statistic are reset for each segment so that
                        ' values from the overall matrix or an earlier segment do not leak into
                        ' this one.
                        ReDim rowTotals(categoryCount) : total = 0 : statistic = 0

                        ' The segment's counts are copied into transitions because the
                        ' classification call below reads that matrix. This overwrites the overall
                        ' counts, which transitionCounts already holds for the caller.
                        For i = 1 To categoryCount : For j = 1 To categoryCount
                                transitions(i, j) = segmentMatrix(k, i, j)
                                total = total + transitions(i, j)
                            Next j : Next i

                        writer.WriteLine(StringTable.GetString(-1928120127))

                        For i = 1 To categoryCount
                            writer.WriteLine(StringTable.GetString(-1928119524) & categoryLabels(i) & StringTable.GetString(-1928119513))
                            rowSum = 0 : rowTotals(i) = 0

                            ' Each segment row writes its counts and row sum, and also copies them
                            ' into segmentTransitions(k, i, j) for the caller.
                            For j = 1 To categoryCount
                                writer.WriteLine(StringTable.GetString(-1928008793) & Str(segmentMatrix(k, i, j)) & StringTable.GetString(-1927915605))
                                rowSum = rowSum + segmentMatrix(k, i, j)
                                segmentTransitions(k, i, j) = segmentMatrix(k, i, j)
                            Next

                            rowTotals(i) = rowSum
                            writer.WriteLine(StringTable.GetString(-1928008793) & Str(rowSum) & StringTable.GetString(-1927915605))
                            writer.WriteLine(StringTable.GetString(-1928120127))
                        Next
                        writer.WriteLine(StringTable.GetString(-1928120127))
                        writer.WriteLine(StringTable.GetString(-1927916393))
                        writer.WriteLine(StringTable.GetString(-1927913175))
                        writer.WriteLine(StringTable.GetString(-1927913175))
                        writer.WriteLine(StringTable.GetString(-1927430073) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927843113) + segmentTable.Rows(k - 1)(1) + StringTable.GetString(-1927914029))
                        writer.WriteLine(StringTable.GetString(-1927914015))
                        writer.WriteLine(StringTable.GetString(-1927915890))
                        writer.WriteLine(StringTable.GetString(-1927887058))
                        writer.WriteLine(StringTable.GetString(-1928119544))

                        For i = 1 To categoryCount Step 1
                            writer.WriteLine(StringTable.GetString(-1928119524) & categoryLabels(i) & StringTable.GetString(-1928119513))
                        Next

                        writer.WriteLine(StringTable.GetString(-1928119500))
                        writer.WriteLine(StringTable.GetString(-1928120127))
                        writer.WriteLine(StringTable.GetString(-1928120127))

                        For i = 1 To categoryCount Step 1
                            writer.WriteLine(StringTable.GetString(-1928119524) & categoryLabels(i) & StringTable.GetString(-1928119513))

                            For j = 1 To categoryCount Step 1

                                ' Segment proportions follow the same rule as the overall ones:
                                ' each cell is divided by its row total, or left as the raw count
                                ' when the row total is 0.
                                If rowTotals(i) > 0 Then
                                    writer.WriteLine(StringTable.GetString(-1928008793) & Str(CDbl(Format(segmentMatrix(k, i, j) / rowTotals(i), StringTable.GetString(-1927843490)))) & StringTable.GetString(-1927915605))
                                Else
                                    writer.WriteLine(StringTable.GetString(-1928008793) & Str(CDbl(Format(segmentMatrix(k, i, j), StringTable.GetString(-1927843490)))) & StringTable.GetString(-1927915605))
                                End If
                            Next j

                            writer.WriteLine(StringTable.GetString(-1928008793) & Str(1) & StringTable.GetString(-1927915605))
                            writer.WriteLine(StringTable.GetString(-1928120127))
                        Next i

                        writer.WriteLine(StringTable.GetString(-1928120127))
                        writer.WriteLine(StringTable.GetString(-1927916393))
                        writer.WriteLine(StringTable.GetString(-1927913175))
                        writer.WriteLine(StringTable.GetString(-1928120192))
                        ' The segment classification runs for every segment whatever categoryCount
                        ' is. It uses the segment counts and total placed in transitions above,
                        ' and reuses the same expected, bound and class arrays.
                        ReportExporter.ClassifyMatrixIntervals(transitions, total, expected, intervalCount, lowerBounds, upperBounds, intervalClasses, statistic)

                        writer.WriteLine(StringTable.GetString(-1927915890))
                        writer.WriteLine(StringTable.GetString(-1927887058))
                        writer.WriteLine(StringTable.GetString(-1928119544))

                        For i = 1 To categoryCount Step 1
                            writer.WriteLine(StringTable.GetString(-1928119524) & categoryLabels(i) & StringTable.GetString(-1928119513))
                        Next

                        writer.WriteLine(StringTable.GetString(-1928120127))
                        For i = 1 To categoryCount
                            writer.WriteLine(StringTable.GetString(-1928119524) & categoryLabels(i) & StringTable.GetString(-1928119513))
                            rowSum = 0 : For j = 1 To categoryCount
                                If intervalClasses(i, j) = 1 Then writer.WriteLine(StringTable.GetString(-1928120170))
                                If intervalClasses(i, j) = 2 Then writer.WriteLine(StringTable.GetString(-1928120237))
                                If intervalClasses(i, j) = 3 Then writer.WriteLine(StringTable.GetString(-1928120296))
                                If intervalClasses(i, j) = 4 Then writer.WriteLine(StringTable.GetString(-1928119835))
                                If intervalClasses(i, j) = 5 Then writer.WriteLine(StringTable.GetString(-1928119902))
                                If intervalClasses(i, j) = 6 Then writer.WriteLine(StringTable.GetString(-1928119953))
                                If intervalClasses(i, j) = 7 Then writer.WriteLine(StringTable.GetString(-1928120012))
                                rowSum = rowSum + segmentMatrix(k, i, j)
                            Next : writer.WriteLine(StringTable.GetString(-1928120127))
                        Next i
                        writer.WriteLine(StringTable.GetString(-1927916393))
                        writer.WriteLine(StringTable.GetString(-1927913175))
                    Next k
                End If
                writer.WriteLine(StringTable.GetString(-1927913175))
                writer.WriteLine(StringTable.GetString(-1927913175))
                writer.WriteLine(StringTable.GetString(-1927916378))
            End Using

            ' The default ProgressForm instance is closed once the report file has been written
            ' and the writer closed.
            My.Forms.ProgressForm.Close()
        End If
        ' texts is built from rows keyed by columns 0 and 1 joined together. Consecutive rows with
        ' the same key have their column 2 appended into one entry, and a change of key starts the
        ' next entry. For example, keys A, A, B give texts(1) = t1 & t2 and texts(2) = t3.
        DataTools.CurrentCommand = StringTable.GetString(-1927430021)
        textTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        rowCount = textTable.Rows.Count
        previousKey = String.Empty
        DataTools.CurrentCommand = StringTable.GetString(-1927429808)
        checkTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' When the check query returns fewer than two rows, previousKey is set to a marker entry.
        ' Every text row then receives the same string-table placeholder in consecutive slots
        ' instead of being grouped.
        If checkTable.Rows.Count < 2 Then
            previousKey = StringTable.GetString(-1927429882)
        Else
            ' previousKey starts as the first row's key, so the first row matches it and is
            ' appended into texts(1) while j is still 0.
            previousKey = textTable.Rows(0)(0) + textTable.Rows(0)(1)
        End If
        j = 0
        For i = 1 To rowCount Step 1
            If Not (previousKey = StringTable.GetString(-1927429882)) Then
                If textTable.Rows(i - 1)(0) + textTable.Rows(i - 1)(1) = previousKey Then
                    texts(j + 1) = texts(j + 1) + textTable.Rows(i - 1)(2)
                Else
                    j = j + 1
                    texts(j + 1) = textTable.Rows(i - 1)(2)
                End If
                previousKey = textTable.Rows(i - 1)(0) + textTable.Rows(i - 1)(1)
            Else
                j = j + 1
                texts(j) = StringTable.GetString(-1927429878)
            End If
        Next
        ' The first rowCount entries of texts and the context strings from column 1 are cut to at
        ' most 100 characters. Here rowCount is the context table's row count, and Left returns
        ' shorter strings unchanged.
        DataTools.CurrentCommand = StringTable.GetString(-1927429851)
        contextTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        rowCount = contextTable.Rows.Count
        For i = 1 To rowCount Step 1
            texts(i) = Left(texts(i), 100)
            contexts(i) = Left(contextTable.Rows(i - 1)(1), 100)
        Next
        ' The selection counters are reset, and the property on this host member is set True and
        ' then overridden, so its final value simply follows showDetails.
        selectedIndex = 0 : selectedCount = 0
        CallByName(CallByName(hostForm, StringTable.GetString(-1927429904), CallType.Get), StringTable.GetString(-1928022465), CallType.Let, True) : selectedIndex = 0 : selectedCount = 0
        If showDetails = False Then CallByName(CallByName(hostForm, StringTable.GetString(-1927429904), CallType.Get), StringTable.GetString(-1928022465), CallType.Let, False) Else CallByName(CallByName(hostForm, StringTable.GetString(-1927429904), CallType.Get), StringTable.GetString(-1928022465), CallType.Let, True)
        ' The last three late-bound sets switch the same-named property on three other hostForm
        ' members to True, False and True.
        CallByName(CallByName(hostForm, StringTable.GetString(-1927844542), CallType.Get), StringTable.GetString(-1928022465), CallType.Let, True)
        CallByName(CallByName(hostForm, StringTable.GetString(-1927844590), CallType.Get), StringTable.GetString(-1928022465), CallType.Let, False)
        CallByName(CallByName(hostForm, StringTable.GetString(-1928052678), CallType.Get), StringTable.GetString(-1928022465), CallType.Let, True)
    End Function
End Module
