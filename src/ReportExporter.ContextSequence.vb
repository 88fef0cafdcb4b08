' Builds a table of adjacent-pair counts from a sequence of item indexes and writes statistics
' derived from it to text files and exported DataTables. Two scalar queries through DataTools
' supply the sequence length and the item count. Counts go into pairMatrix and are copied to cooc.
' From cooc the code derives row and column totals, presence counts, non-zero shares, ratios and
' profiles, then builds a summary table, a row-profile table, a column-profile table and a pairs
' table. DataTools state (CurrentCommand, QueryResult, OthersMode, KeepDiagonal) is shared with
' the caller, and file numbers 1 and 2 are reused for each output file in turn.
Partial Module ReportExporter

    Public Sub BuildPairwiseReport(ByRef contextItems() As Integer, ByRef labels() As String)

        ' contextItems() contains the LISTA indexes of the elements of the context
        ' labels() contains the LISTA labels of the elements
        ' ==============================================================================
        '              Create the co-occurrences matrix counting
        '              the occurrences of the elements j-i
        ' ==============================================================================
        Dim othersLimit As Integer
        Dim ratios As Single()
        Dim othersFound As Integer
        Dim othersShares As Single()
        Dim cooc(,), transposed(,) As Single
        Dim rowNonZero, colNonZero As Single()
        Dim rowProfileTable, colProfileTable, pairsTable As DataTable
        Dim i, j, k, m, itemCount, activeCount As Integer
        Dim rowTableName, colTableName, pairsTableName As String
        Dim contextLength, lastIndex As Integer
        Dim summaryPath, pairsPath As String
        ' All matrices and vectors are sized from labels.Length and used from index 1. Labels are
        ' read up to index itemCount, so itemCount must be at most labels.Length - 1, and every
        ' value in contextItems must lie in 1..itemCount.
        Dim n As Integer = labels.Length
        ReDim cooc(n, n)
        ReDim transposed(n, n)
        Dim firstCounts, sequence As Single()
        Dim pairMatrix(n, n) As Single
        Dim rowProfile(,) As Single
        Dim rowTotals(n) As Single
        Dim colTotals(n) As Single
        ' The sequence buffer has a fixed capacity of 3,000,000 positions, so contextLength must
        ' not exceed that.
        ReDim sequence(3000000)
        ReDim rowProfile(n, n)
        Dim colPresences As Single()
        Dim rowPresences(n) As Single
        ReDim colPresences(n)
        ReDim rowNonZero(n)
        ReDim colNonZero(n)
        ReDim ratios(n)
        ReDim firstCounts(3000000)

        ' Each scalar query result is written back into DataTools.QueryResult. It is reset to 0
        ' beforehand, so the value read is 0 if the query does not set it. The first query gives
        ' the number of context positions and the second gives the number of items.
        DataTools.CurrentCommand = StringTable.GetString(-1927297169)
        DataTools.QueryResult = 0
        DataTools.RunScalarQuery(DataTools.CurrentCommand, DataTools.QueryResult)
        contextLength = CInt(DataTools.QueryResult)
        DataTools.CurrentCommand = StringTable.GetString(-1927297262)
        DataTools.QueryResult = 0
        DataTools.RunScalarQuery(DataTools.CurrentCommand, DataTools.QueryResult)
        itemCount = CInt(DataTools.QueryResult)

        Dim text1, text2, text3, text4, text5, text6, text7, text8 As String
        Dim summaryTable As DataTable
        Dim grandTotal As Single
        Dim summaryRow As DataRow
        Dim rowValue As Single
        Dim rowProfileRow As DataRow
        Dim colValue As Single
        Dim colProfileRow, pairRow, largePairRow As DataRow
        Dim tableName As String

        ' File number 2 is closed before it is opened, so a handle left open by an earlier run
        ' cannot block the summary file.
        FileClose(2)
        summaryPath = DataTools.WorkFolder & StringTable.GetString(-1928135236) & DataTools.LicenseKey & StringTable.GetString(-1927297855)
        FileOpen(2, summaryPath, OpenMode.Output)
        ' vector sequence stores the indexes of LISTA for each element in the context
        For i = 1 To contextLength
            sequence(i) = contextItems(i)
        Next i
        ' Pairs are formed only between consecutive positions, so a context of length 0 or 1
        ' yields an all-zero matrix.
        lastIndex = contextLength
        ' Only the itemCount by itemCount block is cleared. Index 0 and any rows beyond itemCount
        ' keep their default zero.
        For i = 1 To itemCount
            firstCounts(i) = 0
            For j = 1 To itemCount
                pairMatrix(i, j) = 0 'co-occurrences matrix
            Next j
        Next i
        'Calculating co-occurrences matrix one element of the context
        '                          with another one of the same context
        For i = 2 To lastIndex
            ' Row index is the later element and column the earlier one. For the sequence 5,7 the
            ' cell (7,5) gains 1. firstCounts tallies how often each index appears as the earlier
            ' element. The loop covers positions 2 through contextLength.
            pairMatrix(CInt(sequence(i)), CInt(sequence(i - 1))) = pairMatrix(CInt(sequence(i)), CInt(sequence(i - 1))) + 1
            firstCounts(CInt(sequence(i - 1))) = firstCounts(CInt(sequence(i - 1))) + 1
        Next i
        ' From here cooc is the working count matrix. Row index is the later element and column
        ' index is the earlier one.
        For i = 1 To itemCount
            For j = 1 To itemCount
                cooc(i, j) = pairMatrix(i, j)
            Next j
        Next i

        pairsPath = DataTools.WorkFolder & StringTable.GetString(-1928135236) & DataTools.LicenseKey & StringTable.GetString(-1927297837)
        FileClose(1)
        ' When OthersMode is not 1, the last item is left out of the matrix file and out of the
        ' non-zero counts. The totals and profiles below still loop to itemCount.
        activeCount = itemCount
        If DataTools.OthersMode <> 1 Then activeCount = itemCount - 1 'Avoid "Others=" cases

        ' Store the co-occurrences file
        If itemCount <= 1000 Then
            FileClose(1)
            FileOpen(1, pairsPath, OpenMode.Output)
            Print(1, StringTable.GetString(-1928063754))
            For i = 1 To activeCount
                If labels(i) <> StringTable.GetString(-1927297801) Then Print(1, labels(i) + StringTable.GetString(-1927825843))
            Next i   'Store titles of concepts
            PrintLine(1, String.Empty)
            ' The special label compared here marks a row or column to hide. Once it is seen, rows
            ' and columns past activeCount - 1 are not written.
            othersFound = 0
            ' if a component row is "Others=", don't display
            ' following rows and (obviously also columns)
            For i = 1 To activeCount
                If labels(i) = StringTable.GetString(-1927297801) Then othersFound = 1 : othersLimit = activeCount - 1
            Next i

            'Export a matrix with element i in the row
            'and element j in the column
            For i = 1 To activeCount
                If othersFound = 1 And i > othersLimit Then Exit For
                If labels(i) <> StringTable.GetString(-1927297801) Then Print(1, labels(i) + StringTable.GetString(-1927825843)) ' Store labels (in LISTA) of concepts in rows
                For j = 1 To activeCount
                    If othersFound = 1 And j > othersLimit Then Exit For
                    ' With KeepDiagonal off, self-pairs are zeroed in cooc itself. The totals
                    ' computed later therefore exclude them as well.
                    If DataTools.KeepDiagonal = False Then If i = j Then cooc(i, j) = 0
                    ' The matrix is written transposed: file row i, column j holds cooc(j,i), the
                    ' count of i followed by j. For the sequence 5,7 the cell cooc(7,5) = 1
                    ' appears in file row 5, column 7.
                    Print(1, Str(cooc(j, i)) + StringTable.GetString(-1927825843))
                Next j
                PrintLine(1, String.Empty)
            Next i
            FileClose(1)
        End If

        '   Count the elements of the row having a co-occurrence value
        ' ==============================================================================
        For i = 1 To activeCount
            ' The diagonal zeroing is repeated over the full activeCount range, because the export
            ' loop may have stopped early or been skipped entirely. When activeCount is itemCount
            ' - 1, cell (itemCount,itemCount) keeps its count.
            For j = 1 To activeCount
                If DataTools.KeepDiagonal = False Then If i = j Then cooc(i, j) = 0
                If cooc(i, j) <> 0 Then rowNonZero(i) = rowNonZero(i) + 1
            Next j
        Next i

        '   Count the elements of the column having a co-occurrence value
        ' ==============================================================================
        For j = 1 To activeCount
            For i = 1 To activeCount
                If DataTools.KeepDiagonal = False Then If i = j Then cooc(i, j) = 0
                If cooc(j, i) <> 0 Then colNonZero(i) = colNonZero(i) + 1
            Next i
        Next j

        '   Row totals and presences
        ' ==============================================================================
        grandTotal = 0
        ' rowTotals(i) sums what followed-by-earlier counts row i holds, that is, how often item i
        ' came after something. rowPresences starts at itemCount and loses one for each cell below
        ' 1, so it ends as the number of cells holding at least 1.
        For i = 1 To itemCount
            rowTotals(i) = 0
            rowPresences(i) = itemCount
            For j = 1 To itemCount
                grandTotal = grandTotal + cooc(i, j)                        'grandTotal contains the sum of all the co-occurrences values
                rowTotals(i) = rowTotals(i) + cooc(i, j)
                If cooc(i, j) < 1 Then rowPresences(i) = rowPresences(i) - 1
            Next j
            ' An empty row gets total 1 so the division below gives zeros instead of dividing by
            ' zero. Its presence count is forced to 1.
            If rowTotals(i) = 0 Then rowTotals(i) = 1 : rowPresences(i) = 1
        Next i
        '   Row percentages
        ' ==============================================================================
        For i = 1 To itemCount
            For j = 1 To itemCount
                ' Each row profile sums to 1 for a non-empty row and to 0 for an empty one. For
                ' example, a row 2, 0, 6 with total 8 becomes 0.25, 0, 0.75.
                rowProfile(i, j) = cooc(i, j) / rowTotals(i)
            Next j
        Next i

        '   Column profile
        ' ==============================================================================
        For i = 1 To itemCount
            For j = 1 To itemCount
                ' transposed(j,i) = cooc(i,j). Row i of transposed therefore lists how often item
                ' i was followed by each item.
                transposed(j, i) = cooc(i, j)
            Next j
        Next i

        grandTotal = 0
        For i = 1 To itemCount
            colPresences(i) = itemCount
            For j = 1 To itemCount
                grandTotal = grandTotal + cooc(i, j)
                ' colTotals starts at zero from its declaration, so this loop must run only once
                ' per call. Each row of transposed is summed exactly like the row totals above.
                colTotals(i) = colTotals(i) + transposed(i, j)
                If transposed(i, j) < 1 Then colPresences(i) = colPresences(i) - 1
            Next j
            If colTotals(i) = 0 Then colTotals(i) = 1 : colPresences(i) = 1
        Next i

        ' co-occurrences cell divided by the sum of the column
        For i = 1 To itemCount
            For j = 1 To itemCount
                ' pairMatrix is reused here as the column profile. Each row i is transposed(i,·)
                ' divided by its own total, so each non-empty row sums to 1.
                pairMatrix(i, j) = transposed(i, j) / colTotals(i)
            Next j
        Next i

        For i = 1 To activeCount
            ' For the first activeCount items, the presence counts from the loops above are
            ' replaced by the non-zero counts taken while the diagonal was zeroed. Items beyond
            ' activeCount keep the earlier values.
            rowPresences(i) = rowNonZero(i)
            colPresences(i) = colNonZero(i)
            ' Non-zero counts become a share of the other activeCount - 1 items. With activeCount
            ' 5, a row with 2 non-zero cells gives 0.5, and a column with 3 gives 0.75, so the
            ' ratio is 1.5. A row share of 0 gives a ratio of 0.
            rowNonZero(i) = rowNonZero(i) / (activeCount - 1)
            colNonZero(i) = colNonZero(i) / (activeCount - 1)
            If rowNonZero(i) <> 0 Then
                ratios(i) = colNonZero(i) / rowNonZero(i)
            Else
                ratios(i) = 0
            End If
        Next i

        ReDim othersShares(n)
        For i = 1 To itemCount
            ' The share is computed only when the last label is the special label. Otherwise every
            ' item gets a share of 1.
            If labels(itemCount) = StringTable.GetString(-1927297801) Then
                ' This is the fraction of item i's doubled row total that does not involve the
                ' last item in either direction. For rowTotals(i) = 10, cooc(last,i) = 2 and
                ' cooc(i,last) = 3, it gives (20 - 5) / 20 = 0.75.
                othersShares(i) = (rowTotals(i) * 2 - (cooc(itemCount, i) + transposed(itemCount, i))) / (rowTotals(i) * 2)
                ' Large totals and shares for the last item are replaced with 1e8. This runs on
                ' every pass of the loop but changes only the last item's entries.
                If rowTotals(itemCount) > 50000 Then rowTotals(itemCount) = 1.0E+08!
                If rowNonZero(itemCount) > 500000 Then rowNonZero(itemCount) = 1.0E+08!
                If colNonZero(itemCount) > 500000 Then colNonZero(itemCount) = 1.0E+08!
            Else
                othersShares(i) = 1
            End If
        Next i

        ' The summary table has one row per item. Its first column holds the label, the next three
        ' hold the row total and presence counts, and the rest hold the rounded shares, ratio and
        ' combined presence.
        summaryTable = New DataTable
        summaryTable.Columns.Add(StringTable.GetString(-1927917366), Type.GetType(StringTable.GetString(-1927862110)))
        summaryTable.Columns.Add(StringTable.GetString(-1928261608), Type.GetType(StringTable.GetString(-1927862185)))
        summaryTable.Columns.Add(StringTable.GetString(-1927297797), Type.GetType(StringTable.GetString(-1927862185)))
        summaryTable.Columns.Add(StringTable.GetString(-1927871760), Type.GetType(StringTable.GetString(-1927862185)))
        summaryTable.Columns.Add(StringTable.GetString(-1927297906), Type.GetType(StringTable.GetString(-1927815541)))
        summaryTable.Columns.Add(StringTable.GetString(-1927297891), Type.GetType(StringTable.GetString(-1927815541)))
        summaryTable.Columns.Add(StringTable.GetString(-1927297875), Type.GetType(StringTable.GetString(-1927815541)))
        summaryTable.Columns.Add(StringTable.GetString(-1927297869), Type.GetType(StringTable.GetString(-1927815541)))
        summaryTable.Columns.Add(StringTable.GetString(-1927916590), Type.GetType(StringTable.GetString(-1927815541)))
        For i = 1 To itemCount
            summaryRow = summaryTable.NewRow
            summaryRow(StringTable.GetString(-1927917366)) = labels(i)
            summaryRow(StringTable.GetString(-1928261608)) = rowTotals(i)
            summaryRow(StringTable.GetString(-1927297797)) = rowPresences(i)
            summaryRow(StringTable.GetString(-1927871760)) = colPresences(i)
            summaryRow(StringTable.GetString(-1927297906)) = Math.Round(rowNonZero(i), 4)
            summaryRow(StringTable.GetString(-1927297891)) = Math.Round(colNonZero(i), 4)
            summaryRow(StringTable.GetString(-1927297875)) = Math.Round(ratios(i), 4)
            summaryRow(StringTable.GetString(-1927297869)) = Math.Round(othersShares(i), 4)
            ' The combined presence divides row plus column presences by itemCount - 1. For
            ' presences 3 and 4 among 8 items it gives 1.0.
            summaryRow(StringTable.GetString(-1927916590)) = Math.Round((rowPresences(i) + colPresences(i)) / (itemCount - 1), 4)
            summaryTable.Rows.Add(summaryRow)
        Next i
        ' The existing table is dropped and a command is run before export, so each call replaces
        ' the previous summary rather than adding to it.
        tableName = StringTable.GetString(-1927810670) : DataTools.DropTable(tableName)
        DataTools.CurrentCommand = StringTable.GetString(-1927297982) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.TargetTable = StringTable.GetString(-1927810670)
        DataTools.ExportTableToFile(summaryTable, DataTools.TargetTable)

        PrintLine(2, StringTable.GetString(-1927297551))
        PrintLine(2, StringTable.GetString(-1927846139))
        PrintLine(2, StringTable.GetString(-1927297635))
        PrintLine(2, StringTable.GetString(-1927297692))
        For i = 1 To itemCount
            ' Each field is the prefix string plus the value, cut to at most 6, 8 or 9 characters
            ' from the right. Fields are written in a different order from their assignment: the
            ' presences come before the shares.
            text1 = Right(StringTable.GetString(-1927297748) + Str(i), 6)
            text2 = Right(StringTable.GetString(-1927297743) + Str(rowTotals(i)), 8)
            text3 = Right(StringTable.GetString(-1927842074) + Format(rowNonZero(i), StringTable.GetString(-1927840687)), 9)
            text4 = Right(StringTable.GetString(-1927842074) + Format(colNonZero(i), StringTable.GetString(-1927840687)), 9)
            text5 = Right(StringTable.GetString(-1927297743) + Format(ratios(i), StringTable.GetString(-1927840687)), 8)
            text6 = Right(StringTable.GetString(-1927297743) + Str(rowPresences(i)), 8)
            text7 = Right(StringTable.GetString(-1927297743) + Str(colPresences(i)), 8)
            text8 = Right(StringTable.GetString(-1927842074) + Format(othersShares(i), StringTable.GetString(-1927840687)), 8)
            PrintLine(2, String.Concat(text1, text2, text6, text7, text3, text4, text5, text8))
        Next i
        PrintLine(2, StringTable.GetString(-1927846139))
        FileClose(2)
        ' These two drops clear the targets that the row-profile and column-profile tables are
        ' exported to further down.
        tableName = StringTable.GetString(-1927810580) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927810602) : DataTools.DropTable(tableName)

        DataTools.CurrentCommand = StringTable.GetString(-1927296320) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1928075685) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        FileClose(2)

        '   Row profiles
        ' ==============================================================================
        FileOpen(2, DataTools.WorkFolder & StringTable.GetString(-1927296367), OpenMode.Output)
        PrintLine(2, StringTable.GetString(-1927296324))
        For k = 1 To itemCount
            colTotals(k) = 0
        Next k
        ' colTotals is reused to hold the sum of each rowProfile row. Since each row already sums
        ' to 1, or to 0 which is replaced by 1, the division below leaves the profile values
        ' unchanged.
        For k = 1 To itemCount
            For m = 1 To itemCount
                colTotals(k) = colTotals(k) + rowProfile(k, m)
            Next m
            If colTotals(k) = 0 Then colTotals(k) = 1
        Next k

        rowProfileTable = New DataTable
        rowProfileTable.Columns.Add(StringTable.GetString(-1928076096), Type.GetType(StringTable.GetString(-1927862185)))
        rowProfileTable.Columns.Add(StringTable.GetString(-1928076076), Type.GetType(StringTable.GetString(-1927862185)))
        rowProfileTable.Columns.Add(StringTable.GetString(-1928076070), Type.GetType(StringTable.GetString(-1927815541)))
        For i = 1 To itemCount
            For j = 1 To itemCount
                ' The value comes from rowProfile(j,i) but is stored under keys i then j. A row or
                ' column carrying the special label is never written.
                rowValue = rowProfile(j, i) / colTotals(j)
                text2 = Right(StringTable.GetString(-1927296432) + Format(rowProfile(j, i) / colTotals(j), StringTable.GetString(-1927840687)), 10)
                ' Zero cells are left out, so the exported table and the text file hold only pairs
                ' with a non-zero profile.
                If rowValue <> 0 And labels(i) <> StringTable.GetString(-1927297801) And labels(j) <> StringTable.GetString(-1927297801) Then
                    rowProfileRow = rowProfileTable.NewRow()
                    rowProfileRow(StringTable.GetString(-1928076096)) = i
                    rowProfileRow(StringTable.GetString(-1928076076)) = j
                    rowProfileRow(StringTable.GetString(-1928076070)) = Math.Round(rowValue, 4)
                    rowProfileTable.Rows.Add(rowProfileRow)
                    Print(2, labels(i) + StringTable.GetString(-1927843045) + labels(j) + StringTable.GetString(-1927843045))
                    PrintLine(2, text2)
                End If
            Next j
        Next i
        rowTableName = StringTable.GetString(-1927810580)
        DataTools.ExportTableToFile(rowProfileTable, rowTableName)
        FileClose(2)

        '   Column profiles
        ' ==============================================================================
        FileOpen(2, DataTools.WorkFolder & StringTable.GetString(-1927296415), OpenMode.Output)
        PrintLine(2, StringTable.GetString(-1927296510))
        For k = 1 To itemCount
            colTotals(k) = 0
        Next k
        ' colTotals is reset once more and refilled with the row sums of the column profile held
        ' in pairMatrix.
        For k = 1 To itemCount
            For m = 1 To itemCount
                colTotals(k) = colTotals(k) + pairMatrix(k, m)
            Next m
            If colTotals(k) = 0 Then colTotals(k) = 1
        Next k

        colProfileTable = New DataTable
        colProfileTable.Columns.Add(StringTable.GetString(-1928076096), Type.GetType(StringTable.GetString(-1927862185)))
        colProfileTable.Columns.Add(StringTable.GetString(-1928076076), Type.GetType(StringTable.GetString(-1927862185)))
        colProfileTable.Columns.Add(StringTable.GetString(-1928076070), Type.GetType(StringTable.GetString(-1927815541)))
        For i = 1 To itemCount
            For j = 1 To itemCount
                ' As with the row profiles, pairMatrix(j,i) is stored under keys i then j, and
                ' zero cells or cells with the special label are skipped.
                colValue = pairMatrix(j, i) / colTotals(j)
                text2 = Right(StringTable.GetString(-1927296432) + Format(pairMatrix(j, i) / colTotals(j), StringTable.GetString(-1927840687)), 10)
                If colValue <> 0 And labels(i) <> StringTable.GetString(-1927297801) And labels(j) <> StringTable.GetString(-1927297801) Then
                    colProfileRow = colProfileTable.NewRow()
                    colProfileRow(StringTable.GetString(-1928076096)) = i
                    colProfileRow(StringTable.GetString(-1928076076)) = j
                    colProfileRow(StringTable.GetString(-1928076070)) = Math.Round(colValue, 4)
                    colProfileTable.Rows.Add(colProfileRow)
                    Print(2, labels(i) + StringTable.GetString(-1927843045) + labels(j) + StringTable.GetString(-1927843045))
                    PrintLine(2, text2)
                End If
            Next j
        Next i
        colTableName = StringTable.GetString(-1927810602)
        DataTools.ExportTableToFile(colProfileTable, colTableName)
        tableName = StringTable.GetString(-1927810640) : DataTools.DropTable(tableName)
        DataTools.CurrentCommand = StringTable.GetString(-1927296476) : DataTools.ExecuteCommand(DataTools.CurrentCommand)

        FileClose(2)
        FileClose(2)

        ' =====================================================================
        '   Calculate pairs of lemmata with co-oc values
        ' =====================================================================
        pairsTable = New DataTable
        ' These columns are added without a type, unlike the profile tables, so each value is
        ' stored as the column's default type.
        pairsTable.Columns.Add(StringTable.GetString(-1928076096))
        pairsTable.Columns.Add(StringTable.GetString(-1928076076))
        pairsTable.Columns.Add(StringTable.GetString(-1928076070))
        ' The readable pair listing is written only for up to 500 items. Above that, the same
        ' pairs are collected into the table only.
        If itemCount <= 500 Then

            ' stored co-occurrence file
            ' ==============================================================================
            FileOpen(2, DataTools.WorkFolder & StringTable.GetString(-1927296021), OpenMode.Output)
            PrintLine(2, StringTable.GetString(-1927846139))
            PrintLine(2, StringTable.GetString(-1927296105))
            PrintLine(2, StringTable.GetString(-1927296136))

            For i = 1 To itemCount
                For j = 1 To itemCount
                    ' if co-occurrences exist then
                    If cooc(i, j) > 0 Or transposed(i, j) > 0 Then
                        ' The special label is swapped for another string while a line is
                        ' formatted. It is swapped back below after every cell, so the caller's
                        ' ByRef labels array ends unchanged unless a label already equals the
                        ' substitute string.
                        If Trim(labels(j)) = StringTable.GetString(-1927297801) Then labels(j) = StringTable.GetString(-1927296800)
                        If Trim(labels(i)) = StringTable.GetString(-1927297801) Then labels(i) = StringTable.GetString(-1927296800)

                        text1 = Right(StringTable.GetString(-1927297748) + Str(cooc(i, j)), 6)
                        text2 = Right(StringTable.GetString(-1927842074) + Format(rowProfile(i, j), StringTable.GetString(-1927840687)), 10)
                        text3 = Right(StringTable.GetString(-1927843397) + labels(j), 20)
                        text4 = Right(StringTable.GetString(-1927843397) + labels(i), 22)
                        text5 = Right(StringTable.GetString(-1927843397) + labels(j), 22)
                        text6 = Right(StringTable.GetString(-1927842074) + Format(pairMatrix(i, j), StringTable.GetString(-1927840687)), 8)
                        text7 = Right(StringTable.GetString(-1927297748) + Str(transposed(i, j)), 8)

                        PrintLine(2, text1 & text2 & text3 & text4 & text5 & text6 & text7)
                    End If
                    If Trim(labels(j)) = StringTable.GetString(-1927296800) Then labels(j) = StringTable.GetString(-1927297801)
                    If Trim(labels(i)) = StringTable.GetString(-1927296800) Then labels(i) = StringTable.GetString(-1927297801)
                    ' transposed(i,j) > 0 means item i was followed by item j. Pairs involving the
                    ' last item are never added to the table.
                    If transposed(i, j) > 0 And i < itemCount And j < itemCount Then
                        pairRow = pairsTable.NewRow()
                        pairRow(StringTable.GetString(-1928076096)) = i
                        pairRow(StringTable.GetString(-1928076076)) = j
                        pairRow(StringTable.GetString(-1928076070)) = transposed(i, j)
                        pairsTable.Rows.Add(pairRow)
                    End If
                Next j

                PrintLine(2, StringTable.GetString(-1927296772))
                PrintLine(2, String.Empty)
                PrintLine(2, StringTable.GetString(-1927296105))
                PrintLine(2, StringTable.GetString(-1927296136))
            Next i

            PrintLine(2, StringTable.GetString(-1927846139))
            FileClose(2)
        Else

            ' puts the values in a matrix and not in file (DB management)
            ' ==============================================================================
            For i = 1 To itemCount
                For j = 1 To itemCount
                    ' The condition matches the one used in the smaller branch, so both branches
                    ' produce the same pairs table.
                    If transposed(i, j) > 0 And i < itemCount And j < itemCount Then
                        largePairRow = pairsTable.NewRow()
                        largePairRow(StringTable.GetString(-1928076096)) = i
                        largePairRow(StringTable.GetString(-1928076076)) = j
                        largePairRow(StringTable.GetString(-1928076070)) = transposed(i, j)
                        pairsTable.Rows.Add(largePairRow)
                    End If
                Next j
            Next i
        End If

        ' The pairs target was dropped earlier, alongside the column-profile export, so this
        ' export replaces the previous contents.
        pairsTableName = StringTable.GetString(-1927810640)
        DataTools.ExportTableToFile(pairsTable, pairsTableName)

    End Sub

End Module
