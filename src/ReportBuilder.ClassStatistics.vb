' Builds a clustering statistics text report from a chain of database commands run through
' DataTools. First it copies a query result into a table with one column per class, then it sums
' each class's variables from membership rows and the caller's data matrix. From those sums it
' derives centroids, signed squared-share contributions, frequency-weighted overall means,
' between- and within-class sums of squares, per-element distances and, when a confusion matrix is
' read, a kappa agreement value. Every step shares state through DataTools fields such as
' CurrentCommand and FilterText, and later queries read tables that earlier commands and SaveTable
' calls create, so the steps must run in this order.
Imports System.IO

Partial Module ReportBuilder

    ''' <summary>
    ''' dataMatrix is indexed as (element number, variable number) with both starting at 1, where
    ''' the element number comes from membership column 0. classCountText gives the class count for
    ''' most loops; because it is ByRef, the overwrite at 167 is visible to the caller. mode is read
    ''' only at the end, to decide whether drp is cleared.
    ''' </summary>
    Public Sub WriteStatisticsReport(ByRef mode As String, ByRef title As String, ByRef classCountText As String, ByRef dataMatrix(,) As Double)

        ' These keep their default zero unless the confusion-matrix block at 332 runs, and the
        ' report prints kappa and totalAgreement only under conditions that include that block.
        Dim kappa As Double, totalAgreement As Double
        Dim agreementLabel As String
        Dim confusion(,) As Double
        Dim totalCount As Integer
        Dim expectedAgreement As Double, observedAgreement As Double
        Dim colTotals() As Integer, rowTotals() As Integer

        ' The wait cursor is set back to the default both on the early exit at 74 and at the end
        ' of the method.
        Cursor.Current = Cursors.WaitCursor
        ' The first command is picked by dqm from 1 to 4, but drk = 1 overrides it with its own
        ' command whatever dqm is. When dqm is outside 1 to 4 and drk <> 1, CurrentCommand keeps
        ' the text it held before this call.
        DataTools.DropTable(StringTable.bst(-1927810695))

        If DataTools.dqm = 1 Then DataTools.CurrentCommand = StringTable.bst(-1927465817)
        If DataTools.dqm = 2 Then DataTools.CurrentCommand = StringTable.bst(-1927465616)

        If DataTools.drk = 1 Then
            DataTools.CurrentCommand = StringTable.bst(-1927464670)
        Else
            If DataTools.dqm = 3 Then DataTools.CurrentCommand = StringTable.bst(-1927463960)
            If DataTools.dqm = 4 Then DataTools.CurrentCommand = StringTable.bst(-1927464771)
        End If

        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' BuildSelectQuery is called with FilterText, and sourceTable is then read with
        ' FilterText.
        DataTools.BuildSelectQuery(DataTools.FilterText, Nothing)
        Dim sourceTable As DataTable = DataTools.GetDataTable(DataTools.FilterText)

        ' The table dropped at 16 is dropped again once it has been read, so from here its rows
        ' exist only in sourceTable.
        DataTools.DropTable(StringTable.bst(-1927810695))

        ' When dqw = 2, dpb takes dqj. dpb then sets the number of class fragments in the command
        ' at 39 to 43 and the number of class columns in resultTable at 48, so both see the same
        ' count.
        If DataTools.dqw = 2 Then DataTools.dpb = DataTools.dqj

        DataTools.DropTable(StringTable.bst(-1927977691))

        ' The command text is a head, one fragment pair around each class index and a tail. For
        ' example, dpb = 3 gives the head followed by three fragments carrying "1", "2" and "3",
        ' then the tail.
        DataTools.CurrentCommand = StringTable.bst(-1927463393)
        For classIndex As Integer = 1 To DataTools.dpb
            DataTools.CurrentCommand = DataTools.CurrentCommand & StringTable.bst(-1927462958) & Trim(CStr(classIndex)) & StringTable.bst(-1927462940)
        Next
        DataTools.CurrentCommand &= StringTable.bst(-1927847559)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim resultTable As New DataTable()
        resultTable.Columns.Add(StringTable.bst(-1927820605))
        For classIndex As Integer = 1 To DataTools.dpb
            resultTable.Columns.Add(StringTable.bst(-1927861861) & Trim(CStr(classIndex)) & StringTable.bst(-1927861904))
        Next

        Dim rowCount As Integer = sourceTable.Rows.Count
        Dim columnCount As Integer = sourceTable.Columns.Count
        Dim newRow As DataRow

        ' Each source row's key is copied by name, and source column i (from 1) goes to the class
        ' column named with i. The source therefore must have at most dpb + 1 columns; a column
        ' name that resultTable lacks raises an error from the DataRow indexer.
        For rowIndex As Integer = 0 To rowCount - 1
            newRow = resultTable.NewRow()
            newRow(StringTable.bst(-1927820605)) = sourceTable.Rows(rowIndex)(StringTable.bst(-1927820605))
            For columnIndex As Integer = 1 To columnCount - 1
                newRow(StringTable.bst(-1927861861) & Trim(CStr(columnIndex)) & StringTable.bst(-1927861904)) = sourceTable.Rows(rowIndex)(columnIndex)
            Next
            resultTable.Rows.Add(newRow)
        Next

        ' resultTable is stored under the name dropped at 37, replacing whatever the command at 44
        ' created there.
        DataTools.SaveTable(resultTable, StringTable.bst(-1927977691))

        DataTools.CurrentCommand = StringTable.bst(-1928264523)
        Dim elementTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        Dim elementRows As Integer = elementTable.Rows.Count
        Dim elementColumns As Integer = elementTable.Columns.Count

        ' When the query returns no rows, a message is shown and the method returns with nothing
        ' written. On this path the drp reset at 635 and the dtn export at 627 do not run.
        If elementRows < 1 Then
            MsgBox(DataTools.Messages(759) & StringTable.bst(-1927921989) & DataTools.Messages(1113), MsgBoxStyle.Exclamation, StringTable.bst(-1927846943))
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        DataTools.dul(StringTable.bst(-1927977691), DataTools.dpb)

        DataTools.CurrentCommand = StringTable.bst(-1927462936)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' These fixed arrays are indexed 1 to 50 by class and by variable. A class number or drb
        ' above 50 raises IndexOutOfRangeException. counts is Short, so a class count per variable
        ' must stay within Short range.
        Dim classSizes(50) As Integer
        Dim centroids(50, 50) As Single
        Dim sums(50, 50) As Single
        Dim counts(50, 50) As Short

        ' Because the empty case returns at 75, this block runs whenever control reaches it.
        If elementRows > 0 Then

            For classIndex As Integer = 1 To 50
                classSizes(classIndex) = 0
            Next

            ' With drk = 1 the command depends on whether LanguageCodes(11) equals a fixed string;
            ' otherwise a single command is used.
            If DataTools.drk = 1 Then
                If DataTools.LanguageCodes(11) <> StringTable.bst(-1927841460) Then
                    DataTools.CurrentCommand = StringTable.bst(-1927463008)
                Else
                    DataTools.CurrentCommand = StringTable.bst(-1927463694)
                End If
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1927463462)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If

            ' Class sizes are filled by row position: row 0 goes to class 1, row 1 to class 2, and
            ' so on. The query's row order therefore decides which class gets which size, and more
            ' than 50 rows overflows classSizes.
            DataTools.CurrentCommand = StringTable.bst(-1927470366)
            Dim sizeTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            For rowIndex As Integer = 0 To sizeTable.Rows.Count - 1
                classSizes(rowIndex + 1) = CInt(sizeTable.Rows(rowIndex)(StringTable.bst(-1927470437)))
            Next

            ' With drk = 1 the cross table is rebuilt from the filtered query. SaveTable writes
            ' filteredTable over the same name, and dul is called again with it, so
            ' BuildStatisticsReport at 126 sees the rebuilt table.
            If DataTools.drk = 1 Then
                DataTools.DropTable(StringTable.bst(-1927810695))
                DataTools.CurrentCommand = StringTable.bst(-1927470417)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.BuildSelectQuery(DataTools.FilterText, Nothing)
                Dim filteredTable As DataTable = DataTools.GetDataTable(DataTools.FilterText)
                DataTools.CurrentCommand = StringTable.bst(-1927849390)
                Dim layoutTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                Dim layoutColumns As Integer = layoutTable.Columns.Count
                DataTools.SaveTable(filteredTable, StringTable.bst(-1927977691))
                DataTools.dul(StringTable.bst(-1927977691), DataTools.dpb)
                DataTools.dsg = StringTable.bst(-1927470239)
            End If

            ReportExporter.BuildStatisticsReport(StringTable.bst(-1927977691), classSizes)

            DataTools.CurrentCommand = StringTable.bst(-1927470229)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927470299)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' For each row, columns 1 to Count - 2 are summed, skipping the first and last
            ' columns, and the sum goes into the named column. For example, with columns key, c1,
            ' c2, c3 and the total column, Count is 5 and indexes 1 to 3 are summed. The command
            ' at 144 runs before SaveTable writes the totals back under the same name.
            DataTools.CurrentCommand = StringTable.bst(-1928264523)
            Dim totalsTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            Dim rowSum As Integer
            For rowIndex As Integer = 0 To totalsTable.Rows.Count - 1
                rowSum = 0
                For columnIndex As Integer = 1 To totalsTable.Columns.Count - 2
                    rowSum += totalsTable.Rows(rowIndex)(columnIndex)
                Next
                totalsTable.Rows(rowIndex)(StringTable.bst(-1927981478)) = rowSum
            Next

            DataTools.CurrentCommand = StringTable.bst(-1927470876)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.SaveTable(totalsTable, StringTable.bst(-1927977691))

            ' In membership rows, column 0 is the element number into dataMatrix and column 2 is
            ' the class number. This table drives the sums below and memberCount at 563.
            DataTools.CurrentCommand = StringTable.bst(-1927470976)
            Dim membership As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            Dim variableCount As Integer = DataTools.drb

            ' Only classes 1 to dpb and variables 1 to drb are reset, which are the ranges the
            ' sums below rely on.
            For classIndex As Integer = 1 To DataTools.dpb
                For variableIndex As Integer = 1 To variableCount
                    counts(classIndex, variableIndex) = 0
                    sums(classIndex, variableIndex) = 0
                Next
            Next

            ' Each member adds its value for every variable to its class's sum and adds one to
            ' that class's count. counts(c, v) is therefore the same for every v: the number of
            ' members of class c. For example, class 2 with elements whose variable 1 values are
            ' 1.5 and 2.5 gives sums(2,1) = 4 and counts(2,1) = 2.
            For rowIndex As Integer = 0 To membership.Rows.Count - 1
                For variableIndex As Integer = 1 To variableCount
                    sums(CInt(membership.Rows(rowIndex)(2)), variableIndex) = sums(CInt(membership.Rows(rowIndex)(2)), variableIndex) + dataMatrix(CInt(membership.Rows(rowIndex)(0)), variableIndex)
                    counts(CInt(membership.Rows(rowIndex)(2)), variableIndex) += 1
                Next
            Next

            ' When drp is False, centroids are computed here from the sums. When drp is True, they
            ' are loaded at 267 from a stored table instead.
            If Not DataTools.drp Then
                ' classCountText takes dqj under the same dqw = 2 condition that set dpb at 35, so
                ' the class loops below agree with the class columns.
                If DataTools.dqw = 2 Then classCountText = CStr(DataTools.dqj)

                DataTools.CurrentCommand = StringTable.bst(-1927471024)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.bst(-1927337259)
                Dim centroidSource As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                ' The centroid table has two label columns, then one column per variable. Str(3)
                ' gives " 3", and Trim turns it into "3", so the names carry no space.
                Dim centroidTable As New DataTable()
                centroidTable.Columns.Add(StringTable.bst(-1927842226))
                centroidTable.Columns.Add(StringTable.bst(-1927842223))
                For variableIndex As Integer = 1 To DataTools.drb
                    centroidTable.Columns.Add(StringTable.bst(-1927842194) & Trim(Str(variableIndex)))
                Next

                Dim centroidRow As DataRow
                ' The Double counter runs to Val(classCountText) and is used directly as an array
                ' index. Val("4") is 4; text that does not start with a number gives 0, and then
                ' the loop does not run.
                For classIndex As Double = 1 To Val(classCountText)
                    centroidRow = centroidTable.NewRow()
                    centroidRow(StringTable.bst(-1927842226)) = StringTable.bst(-1927975722) & LTrim(Str(classIndex))
                    centroidRow(StringTable.bst(-1927842223)) = StringTable.bst(-1927986759)
                    For variableIndex As Integer = 1 To DataTools.drb
                        ' Each centroid is the class mean, sum divided by member count. A class
                        ' with no members gives 0/0, which is NaN for Single. The cell holds the
                        ' formatted text, while centroids keeps the unrounded value.
                        centroids(classIndex, variableIndex) = sums(classIndex, variableIndex) / counts(classIndex, variableIndex)
                        centroidRow(StringTable.bst(-1927842194) & Trim(Str(variableIndex))) = Format(centroids(classIndex, variableIndex), StringTable.bst(-1927843418))
                    Next
                    centroidTable.Rows.Add(centroidRow)
                Next

                DataTools.SaveTable(centroidTable, StringTable.bst(-1927842126))

                DataTools.CurrentCommand = StringTable.bst(-1927471074)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.bst(-1927470626)
                Dim contributionSource As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                ' Each cell is the variable's squared centroid over the sum of that class's
                ' squared centroids, signed like the centroid. For example, centroids 3 and -4
                ' give sumSquares = 25, so the cells are 0.36 and -0.64. The magnitudes for one
                ' class add to 1 before rounding.
                Dim contributionTable As New DataTable()
                contributionTable.Columns.Add(StringTable.bst(-1927842226))
                contributionTable.Columns.Add(StringTable.bst(-1927842223))
                For variableIndex As Integer = 1 To DataTools.drb
                    contributionTable.Columns.Add(StringTable.bst(-1927842194) & Trim(Str(variableIndex)))
                Next

                Dim contributionRow As DataRow
                Dim sumSquares As Double
                For classIndex As Double = 1 To Val(classCountText)
                    contributionRow = contributionTable.NewRow()
                    contributionRow(StringTable.bst(-1927842226)) = StringTable.bst(-1927975722) & LTrim(Str(classIndex))
                    contributionRow(StringTable.bst(-1927842223)) = StringTable.bst(-1927986759)
                    sumSquares = 0
                    For variableIndex As Integer = 1 To DataTools.drb
                        sumSquares = centroids(classIndex, variableIndex) ^ 2 + sumSquares
                    Next
                    For variableIndex As Integer = 1 To DataTools.drb
                        If centroids(classIndex, variableIndex) < 0 Then
                            ' Format returns text, and CDbl parses it back so it can be negated.
                            ' The format string must therefore produce text that CDbl accepts in
                            ' the current culture.
                            contributionRow(StringTable.bst(-1927842194) & Trim(Str(variableIndex))) = CDbl(Format(centroids(classIndex, variableIndex) ^ 2 / sumSquares, StringTable.bst(-1927843418))) * -1
                        Else
                            contributionRow(StringTable.bst(-1927842194) & Trim(Str(variableIndex))) = Format(centroids(classIndex, variableIndex) ^ 2 / sumSquares, StringTable.bst(-1927843418))
                        End If
                    Next
                    contributionTable.Rows.Add(contributionRow)
                Next

                DataTools.SaveTable(contributionTable, StringTable.bst(-1927842190))
            End If

            ' Index 0 is unused. Query rows fill classes by position from 1, so more rows than
            ' classes overflows the array, and classes beyond the returned rows stay 0.
            Dim classFrequencies(CInt(classCountText)) As Short

            If DataTools.dqw = 1 Then
                DataTools.CurrentCommand = StringTable.bst(-1927470720)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1927470823)
            End If
            Dim frequencyTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            Dim frequencyRows As Integer = frequencyTable.Rows.Count
            For rowIndex As Integer = 0 To frequencyRows - 1
                classFrequencies(rowIndex + 1) = CShort(frequencyTable.Rows(rowIndex)(StringTable.bst(-1928003284)))
            Next

            Dim classTotals(CInt(classCountText)) As Integer

            ' Within each dqw branch, every dqm value from 1 to 4 sets the same command text. If
            ' dqm is outside that range, CurrentCommand still holds the frequency query from 233
            ' or 235.
            If DataTools.drk <> 1 Then
                If DataTools.dqw = 1 Then
                    If DataTools.dqm = 1 Or DataTools.dqm = 3 Then DataTools.CurrentCommand = StringTable.bst(-1927469500)
                    If DataTools.dqm = 2 Then DataTools.CurrentCommand = StringTable.bst(-1927469500)
                    If DataTools.dqm = 4 Then DataTools.CurrentCommand = StringTable.bst(-1927469500)
                Else
                    If DataTools.dqm = 1 Or DataTools.dqm = 3 Then DataTools.CurrentCommand = StringTable.bst(-1927979948)
                    If DataTools.dqm = 2 Then DataTools.CurrentCommand = StringTable.bst(-1927979948)
                    If DataTools.dqm = 4 Then DataTools.CurrentCommand = StringTable.bst(-1927979948)
                End If
                Dim classTotalTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                For rowIndex As Integer = 0 To classTotalTable.Rows.Count - 1
                    ' Totals are stored by class number, and each row's total is added to
                    ' totalCount, so a class missing from the query adds nothing.
                    classTotals(CInt(classTotalTable.Rows(rowIndex)(0))) = CInt(classTotalTable.Rows(rowIndex)(1))
                    totalCount = totalCount + CInt(classTotalTable.Rows(rowIndex)(1))
                Next
            End If

            ' These arrays are new and therefore zeroed, which the running totals at 291 rely on.
            Dim classMeans(CInt(classCountText), DataTools.drb) As Single
            Dim overallMeans(DataTools.drb) As Single

            ' Stored row r fills class r + 1. Columns 2 to drb + 1 give variables 1 to drb, so the
            ' first two columns are skipped, matching the two label columns in the layout built at
            ' 174.
            If DataTools.drp Then
                DataTools.CurrentCommand = StringTable.bst(-1927469070)
                Dim storedCentroids As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                For rowIndex As Integer = 0 To storedCentroids.Rows.Count - 1
                    For columnIndex As Integer = 2 To DataTools.drb + 1
                        centroids(rowIndex + 1, columnIndex - 1) = CSng(storedCentroids.Rows(rowIndex)(columnIndex))
                    Next
                Next
            End If

            ' classMeans copies whichever centroids are current, computed at 187 or loaded at 272.
            ' The sums of squares below use this copy, while centroids itself is rescaled later at
            ' 567.
            For classIndex As Double = 1 To Val(classCountText)
                For variableIndex As Integer = 1 To DataTools.drb
                    classMeans(classIndex, variableIndex) = centroids(classIndex, variableIndex)
                Next
            Next

            ' The overall mean is the average of the class means, weighted by class frequency.
            ' Class means 2 and 6 with frequencies 1 and 3 give 5.
            Dim frequencyTotal As Double = 0
            For classIndex As Double = 1 To Val(classCountText)
                frequencyTotal += classFrequencies(classIndex)
            Next
            For variableIndex As Integer = 1 To DataTools.drb
                For classIndex As Double = 1 To Val(classCountText)
                    overallMeans(variableIndex) = overallMeans(variableIndex) + classMeans(classIndex, variableIndex) * classFrequencies(classIndex)
                Next
                overallMeans(variableIndex) = overallMeans(variableIndex) / frequencyTotal
            Next

            Dim betweenSS As Double = 0
            Dim classDeviation As Double
            For classIndex As Double = 1 To Val(classCountText)
                classDeviation = 0
                For variableIndex As Integer = 1 To DataTools.drb
                    classDeviation += (classMeans(classIndex, variableIndex) - overallMeans(variableIndex)) ^ 2 * classFrequencies(classIndex)
                Next
                betweenSS += classDeviation
            Next

            ' For each element, the squared gaps to its class mean are summed over variables,
            ' added to its class's within total and to its own distance, and the distance is then
            ' square-rooted. For example, values (1, 5) against class mean (4, 1) give 9 + 16 = 25
            ' and a distance of 5. distances is 1-based by row position, and the class is parsed
            ' with Val(Trim(...)), so padded text is accepted.
            Dim withinByClass(CInt(classCountText)) As Single
            DataTools.CurrentCommand = StringTable.bst(-1927470976)
            Dim elementClasses As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            Dim elementCount As Integer = elementClasses.Rows.Count
            Dim distances(elementCount) As Single
            Dim elementClass As Integer, elementIndex As Integer

            For itemIndex As Integer = 1 To elementCount
                elementClass = CInt(Val(Trim(CStr(elementClasses.Rows(itemIndex - 1)(2)))))
                elementIndex = CInt(elementClasses.Rows(itemIndex - 1)(0))
                For variableIndex As Integer = 1 To DataTools.drb
                    withinByClass(elementClass) = withinByClass(elementClass) + (dataMatrix(elementIndex, variableIndex) - classMeans(elementClass, variableIndex)) ^ 2
                    distances(itemIndex) = distances(itemIndex) + (dataMatrix(elementIndex, variableIndex) - classMeans(elementClass, variableIndex)) ^ 2
                Next
                distances(itemIndex) = Math.Sqrt(distances(itemIndex))
            Next

            Dim withinSS As Double = 0
            For classIndex As Integer = 1 To CInt(Val(classCountText))
                withinByClass(classIndex) = withinByClass(classIndex) / elementCount
                withinSS += withinByClass(classIndex)
            Next

            betweenSS /= elementCount
            Dim classCount As Integer = CInt(Val(classCountText))

            ' Query rows give (row class, column class, count). Cells the query does not return
            ' stay 0 after the ReDim.
            If DataTools.dqw = 0 Or DataTools.drp Then
                ReDim confusion(DataTools.dpb, DataTools.dpb)
                DataTools.CurrentCommand = StringTable.bst(-1927469204)
                Dim confusionTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                Dim confusionRows As Integer = confusionTable.Rows.Count
                For rowIndex As Integer = 0 To confusionRows - 1
                    confusion(CInt(confusionTable.Rows(rowIndex)(0)), CInt(confusionTable.Rows(rowIndex)(1))) = CDbl(confusionTable.Rows(rowIndex)(2))
                Next

                ' Row i totals across cells (i, j) and column i totals down cells (j, i). Both
                ' arrays are Integer, so each Double sum is rounded to a whole number when it is
                ' assigned.
                ReDim colTotals(DataTools.dpb)
                ReDim rowTotals(DataTools.dpb)

                For first As Integer = 1 To DataTools.dpb
                    For second As Integer = 1 To DataTools.dpb
                        rowTotals(first) = rowTotals(first) + confusion(first, second)
                        colTotals(first) = colTotals(first) + confusion(second, first)
                    Next
                Next

                ' totalAgreement is the grand total N, the sum of all row totals.
                For classIndex As Integer = 1 To DataTools.dpb
                    totalAgreement += rowTotals(classIndex)
                Next

                ' Observed agreement is the diagonal sum over N, and expected agreement is the sum
                ' of row total × column total over N². For the matrix [[20, 5], [10, 15]]: N = 50,
                ' observed = 35/50 = 0.7, rows are 25 and 25, columns are 30 and 20, and expected
                ' = (750 + 500)/2500 = 0.5.
                For classIndex As Integer = 1 To DataTools.dpb
                    observedAgreement += confusion(classIndex, classIndex)
                Next
                observedAgreement /= totalAgreement

                For classIndex As Integer = 1 To DataTools.dpb
                    expectedAgreement += rowTotals(classIndex) * colTotals(classIndex)
                Next
                expectedAgreement /= totalAgreement ^ 2

                ' Continuing the example, kappa = (0.7 - 0.5)/(1 - 0.5) = 0.4.
                kappa = (observedAgreement - expectedAgreement) / (1 - expectedAgreement)
            End If

            ' The folder built from dpp and one table string is created when it is missing. The
            ' file path is dpp, another string and the file name.
            Dim reportBaseName As String = StringTable.bst(-1927469896)
            Dim licenseName As String = DataTools.LicenseKey
            Dim reportFileName As String = reportBaseName & StringTable.bst(-1927913316)
            Dim reportPath As String = DataTools.dpp & StringTable.bst(-1928135236) & reportFileName

            If Not Directory.Exists(DataTools.dpp & StringTable.bst(-1928316953)) Then
                Directory.CreateDirectory(DataTools.dpp & StringTable.bst(-1928316953))
            End If

            ' The old file is deleted first, so the writer opened in append mode (True) starts
            ' from an empty file.
            Dim checkedPath As String = reportPath
            DataTools.DeleteFileIfExists(checkedPath)

            Using writer As New StreamWriter(reportPath, True)
                writer.WriteLine(StringTable.bst(-1927913312))
                writer.WriteLine(StringTable.bst(-1927469993))
                writer.WriteLine(StringTable.bst(-1927887030) & licenseName & StringTable.bst(-1927470069))
                writer.WriteLine(StringTable.bst(-1927914015))

                ' The matrix is written one cell per line: a header row with a cell per class,
                ' then for each row class its label, its cells and its row total, and finally a
                ' row of column totals ending with the grand total.
                If DataTools.dqw = 0 Or DataTools.drp Then
                    writer.WriteLine(StringTable.bst(-1927470019))
                    writer.WriteLine(StringTable.bst(-1927914015))
                    writer.WriteLine(StringTable.bst(-1927915890))
                    writer.WriteLine(StringTable.bst(-1927887058))
                    writer.WriteLine(StringTable.bst(-1928119544))
                    For classIndex As Integer = 1 To DataTools.dpb
                        writer.WriteLine(StringTable.bst(-1927469691) & Str(classIndex) & StringTable.bst(-1928119513))
                    Next
                    writer.WriteLine(StringTable.bst(-1928119500))
                    writer.WriteLine(StringTable.bst(-1928120127))

                    For first As Integer = 1 To DataTools.dpb
                        writer.WriteLine(StringTable.bst(-1927469691) & Str(first) & StringTable.bst(-1928119513))
                        For second As Integer = 1 To DataTools.dpb
                            writer.WriteLine(StringTable.bst(-1928008793) & Str(confusion(first, second)) & StringTable.bst(-1927915605))
                        Next
                        writer.WriteLine(StringTable.bst(-1928008793) & Str(rowTotals(first)) & StringTable.bst(-1927915605))
                        writer.WriteLine(StringTable.bst(-1928120127))
                    Next

                    writer.WriteLine(StringTable.bst(-1927919487))
                    writer.WriteLine(StringTable.bst(-1927469674))
                    For classIndex As Integer = 1 To DataTools.dpb
                        writer.WriteLine(StringTable.bst(-1928008793) & Str(colTotals(classIndex)) & StringTable.bst(-1927915605))
                    Next
                    writer.WriteLine(StringTable.bst(-1928008793) & Str(totalAgreement) & StringTable.bst(-1927915605))
                    writer.WriteLine(StringTable.bst(-1928120127))

                    ' The bands are below 0.2, up to 0.4, up to 0.6, up to 0.8, and above 0.8. The
                    ' 0.4 in the example falls in the second band.
                    Select Case kappa
                        Case Is < 0.2
                            agreementLabel = StringTable.bst(-1927469638)
                        Case Is <= 0.4
                            agreementLabel = StringTable.bst(-1927469736)
                        Case Is <= 0.6
                            agreementLabel = StringTable.bst(-1927469823)
                        Case Is <= 0.8
                            agreementLabel = StringTable.bst(-1927469770)
                        Case Is > 0.8
                            agreementLabel = StringTable.bst(-1927468322)
                    End Select

                    writer.WriteLine(StringTable.bst(-1927916393))
                    writer.WriteLine(StringTable.bst(-1927914015))
                    writer.WriteLine(StringTable.bst(-1927468295) & Format(kappa, StringTable.bst(-1927840687)))
                    writer.WriteLine(StringTable.bst(-1927468361) & agreementLabel & StringTable.bst(-1927468458))
                    writer.WriteLine(StringTable.bst(-1927914015))
                End If

                ' drk = 2 writes the element count and totalCount; any other value writes only the
                ' element count. totalAgreement is written only when dqw = 0, which is also a
                ' condition under which the confusion block at 332 runs.
                If DataTools.drk = 2 Then
                    If DataTools.dqw = 0 Then
                        writer.WriteLine(StringTable.bst(-1927468442) & Str(totalAgreement))
                        writer.WriteLine(StringTable.bst(-1927914015))
                    End If
                    writer.WriteLine(StringTable.bst(-1927468492) & Str(elementCount))
                    writer.WriteLine(StringTable.bst(-1927914015))
                    writer.WriteLine(StringTable.bst(-1927468156) & Str(totalCount))
                Else
                    If DataTools.dqw = 0 Then
                        writer.WriteLine(StringTable.bst(-1927468101) & Str(totalAgreement))
                        writer.WriteLine(StringTable.bst(-1927914015))
                    End If
                    writer.WriteLine(StringTable.bst(-1927468268) & Str(elementCount))
                    writer.WriteLine(StringTable.bst(-1927914015))
                End If

                writer.WriteLine(StringTable.bst(-1927914015))

                If DataTools.drk = 2 Then
                    writer.WriteLine(StringTable.bst(-1927468825))
                Else
                    writer.WriteLine(StringTable.bst(-1927468883))
                End If

                writer.WriteLine(StringTable.bst(-1927914015))
                writer.WriteLine(StringTable.bst(-1927915890))
                writer.WriteLine(StringTable.bst(-1927887058))

                ' With dtn set, totalCount is replaced by the first cell of a query before the
                ' percentages are written, overriding any sum from 260.
                If DataTools.dtn Then
                    DataTools.CurrentCommand = StringTable.bst(-1927468940)
                    Dim totalTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                    totalCount = CInt(totalTable.Rows(0)(0))
                End If

                ' drk = 2 divides classTotals by totalCount; any other value divides
                ' classFrequencies by elementCount. For example, 12 of 48 gives 25. The closing
                ' line prints the divisor and 100.
                For classIndex As Integer = 1 To classCount
                    If DataTools.drk = 2 Then
                        writer.WriteLine(StringTable.bst(-1927851933) & Str(classIndex) & StringTable.bst(-1928026213) & Str(classTotals(classIndex)) & StringTable.bst(-1928026303) & Format(classTotals(classIndex) / totalCount * 100, StringTable.bst(-1928057557)) & StringTable.bst(-1928026254))
                    Else
                        writer.WriteLine(StringTable.bst(-1927851933) & Str(classIndex) & StringTable.bst(-1928026213) & Str(classFrequencies(classIndex)) & StringTable.bst(-1928026303) & Format(classFrequencies(classIndex) / elementCount * 100, StringTable.bst(-1928057557)) & StringTable.bst(-1928026254))
                    End If
                Next

                If DataTools.drk = 2 Then
                    writer.WriteLine(StringTable.bst(-1927469012) & Str(totalCount) & StringTable.bst(-1928026303) & Format(100, StringTable.bst(-1928057557)) & StringTable.bst(-1928026254))
                Else
                    writer.WriteLine(StringTable.bst(-1927469012) & Str(elementCount) & StringTable.bst(-1928026303) & Format(100, StringTable.bst(-1928057557)) & StringTable.bst(-1928026254))
                End If

                writer.WriteLine(StringTable.bst(-1927917955))
                writer.WriteLine(StringTable.bst(-1927916393))
                writer.WriteLine(StringTable.bst(-1927914015))

                ' The cross table is written only when the table exists, the scalar count exceeds
                ' 1 and dtn is off. ScalarResult is set to 0 first, so if the call leaves it
                ' unchanged, no earlier value is reused.
                Dim crossTableFlag As Short = 0
                If DataTools.TableExists(StringTable.bst(-1927977691)) Then crossTableFlag = 1

                DataTools.CurrentCommand = StringTable.bst(-1928047794)
                DataTools.ScalarResult = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                Dim crossTableCount As Integer = CInt(DataTools.ScalarResult)

                If crossTableFlag = 1 And crossTableCount > 1 And Not DataTools.dtn Then
                    writer.WriteLine(StringTable.bst(-1927468586))
                    DataTools.CurrentCommand = StringTable.bst(-1927468636)
                    Dim crossTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                    writer.WriteLine(StringTable.bst(-1927915890))
                    writer.WriteLine(StringTable.bst(-1927887058))
                    writer.WriteLine(StringTable.bst(-1927468753))
                    For classIndex As Integer = 1 To classCount
                        writer.WriteLine(StringTable.bst(-1927469691) & Str(classIndex) & StringTable.bst(-1928119513))
                    Next
                    writer.WriteLine(StringTable.bst(-1928120127))

                    Dim crossRowTotal As Integer
                    ' Each cell is shown as a percentage of its row's total across classes 1 to
                    ' classCount. For example, a row of 3 and 1 prints 75 and 25.
                    For rowIndex As Integer = 0 To crossTable.Rows.Count - 1
                        writer.WriteLine(StringTable.bst(-1928119524) + crossTable.Rows(rowIndex)(0) + StringTable.bst(-1928119513))
                        crossRowTotal = 0
                        For classIndex As Integer = 1 To classCount
                            crossRowTotal += crossTable.Rows(rowIndex)(classIndex)
                        Next
                        For classIndex As Integer = 1 To classCount
                            writer.WriteLine(StringTable.bst(-1928008793) & Format(crossTable.Rows(rowIndex)(classIndex) / crossRowTotal * 100, StringTable.bst(-1928057557)) & StringTable.bst(-1927915605))
                        Next
                        writer.WriteLine(StringTable.bst(-1928120127))
                    Next

                    writer.WriteLine(StringTable.bst(-1927916393))
                    writer.WriteLine(StringTable.bst(-1927914015))
                End If

                ' In the example, between 3 and within 1 give a share at 543 of 3/(3 + 1) = 0.75.
                writer.WriteLine(StringTable.bst(-1927468741))
                writer.WriteLine(Format(betweenSS, StringTable.bst(-1927843418)))
                writer.WriteLine(StringTable.bst(-1927914015))
                writer.WriteLine(StringTable.bst(-1927467390))
                writer.WriteLine(Format(withinSS, StringTable.bst(-1927843418)))
                writer.WriteLine(StringTable.bst(-1927914015))
                writer.WriteLine(StringTable.bst(-1927915890))
                writer.WriteLine(StringTable.bst(-1927887058))

                ' The per-class values printed here are the within totals already divided by
                ' elementCount, so they add up to withinSS.
                Dim withinTotal As Double = 0
                For classIndex As Integer = 1 To classCount
                    writer.WriteLine(StringTable.bst(-1927851933) & Str(classIndex) & StringTable.bst(-1928026213) & Format(withinByClass(classIndex), StringTable.bst(-1927843418)) & StringTable.bst(-1927292586))
                    withinTotal += withinByClass(classIndex)
                Next

                writer.WriteLine(StringTable.bst(-1927916393))
                writer.WriteLine(StringTable.bst(-1927914015))
                writer.WriteLine(StringTable.bst(-1927467447))
                Dim betweenShare As Double = betweenSS / (betweenSS + withinSS)
                writer.WriteLine(Format(betweenShare, StringTable.bst(-1927843418)))
                writer.WriteLine(StringTable.bst(-1927914015))
                writer.WriteLine(StringTable.bst(-1927467508))
                writer.WriteLine(StringTable.bst(-1927914015))
                writer.WriteLine(StringTable.bst(-1927915890))

                ' This block prints the centroids as they stand before the rescaling at 567.
                For classIndex As Integer = 1 To classCount
                    writer.WriteLine(StringTable.bst(-1927887058))
                    writer.WriteLine(StringTable.bst(-1927851933) & Str(classIndex))
                    For variableIndex As Integer = 1 To DataTools.drb
                        writer.WriteLine(StringTable.bst(-1928026213) & Format(centroids(classIndex, variableIndex), StringTable.bst(-1927843418)) & StringTable.bst(-1927467067))
                    Next
                    writer.WriteLine(StringTable.bst(-1927467053))
                Next

                writer.WriteLine(StringTable.bst(-1927917955))
                writer.WriteLine(StringTable.bst(-1927916393))
                writer.WriteLine(StringTable.bst(-1927914015))

                ' When drp is False, each centroid is multiplied in place by sqrt(n × (N - 1)/(N -
                ' n)), where N is the membership row count and n is the class's member count. For
                ' example, N = 10 and n = 4 give sqrt(36/6) ≈ 2.449, so 0.5 becomes about 1.22.
                ' When drp is True, the loaded centroids are printed unchanged in the second
                ' block.
                Dim memberCount As Integer = membership.Rows.Count
                If Not DataTools.drp Then
                    For classIndex As Double = 1 To Val(classCountText)
                        For variableIndex As Integer = 1 To DataTools.drb
                            centroids(classIndex, variableIndex) = centroids(classIndex, variableIndex) * Math.Sqrt(counts(classIndex, variableIndex) * ((memberCount - 1) / (memberCount - counts(classIndex, variableIndex))))
                        Next
                    Next
                End If

                writer.WriteLine(StringTable.bst(-1927467028))
                writer.WriteLine(StringTable.bst(-1927914015))
                writer.WriteLine(StringTable.bst(-1927915890))

                For classIndex As Integer = 1 To classCount
                    writer.WriteLine(StringTable.bst(-1927887058))
                    writer.WriteLine(StringTable.bst(-1927851933) & Str(classIndex))
                    For variableIndex As Integer = 1 To DataTools.drb
                        writer.WriteLine(StringTable.bst(-1928026213) & Format(centroids(classIndex, variableIndex), StringTable.bst(-1927843418)) & StringTable.bst(-1927467067))
                    Next
                    writer.WriteLine(StringTable.bst(-1927467053))
                Next

                ' The table dropped here is refilled at 616 with one row per element, holding its
                ' label and distance.
                DataTools.DropTable(StringTable.bst(-1927976295))
                DataTools.CurrentCommand = StringTable.bst(-1927467099)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                Dim distanceTable As New DataTable()
                distanceTable.Columns.Add(StringTable.bst(-1927820605))
                distanceTable.Columns.Add(StringTable.bst(-1927467153))

                writer.WriteLine(StringTable.bst(-1927917955))
                writer.WriteLine(StringTable.bst(-1927916393))
                writer.WriteLine(StringTable.bst(-1927914015))

                ' itemTable row r is paired with distances(r + 1), so it must list elements in the
                ' same order as elementClasses at 308 and have at least elementCount rows. Column
                ' 1 is the label and column 2 the class.
                DataTools.CurrentCommand = StringTable.bst(-1927467149)
                Dim itemTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                writer.WriteLine(StringTable.bst(-1927467229))
                writer.WriteLine(StringTable.bst(-1927914015))
                writer.WriteLine(StringTable.bst(-1927915890))
                writer.WriteLine(StringTable.bst(-1927467807))
                writer.WriteLine(StringTable.bst(-1927919487))

                Dim distanceRow As DataRow
                For rowIndex As Integer = 0 To elementCount - 1
                    writer.WriteLine(StringTable.bst(-1928119524) & Str(rowIndex + 1) & StringTable.bst(-1928236944) & Trim(CStr(itemTable.Rows(rowIndex)(1))) & StringTable.bst(-1928237055) & Str(Val(Trim(CStr(itemTable.Rows(rowIndex)(2))))) & StringTable.bst(-1928237011) & Format(distances(rowIndex + 1), StringTable.bst(-1927843418)) & StringTable.bst(-1927915331))
                    writer.WriteLine(StringTable.bst(-1927919487))
                    distanceRow = distanceTable.NewRow()
                    distanceRow(StringTable.bst(-1927820605)) = Trim(CStr(itemTable.Rows(rowIndex)(1)))
                    distanceRow(StringTable.bst(-1927467153)) = distances(rowIndex + 1)
                    distanceTable.Rows.Add(distanceRow)
                Next

                DataTools.SaveTable(distanceTable, StringTable.bst(-1927976295))

                writer.WriteLine(StringTable.bst(-1927917955))
                writer.WriteLine(StringTable.bst(-1927916393))
                writer.WriteLine(StringTable.bst(-1927915890))
                writer.WriteLine(StringTable.bst(-1927916393))
                writer.WriteLine(StringTable.bst(-1927916378))
                ' FileClose closes file number 3 of the FileOpen system; the StreamWriter itself
                ' is closed by End Using.
                FileClose(3)
            End Using
        End If

        ' With dtn set, a query result is passed to dul, with dpi set to 812 for the call and back
        ' to 0 after it.
        If DataTools.dtn Then
            DataTools.CurrentCommand = StringTable.bst(-1927467957)
            Dim exportTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            DataTools.dpi = 812
            DataTools.dul(exportTable)
            DataTools.dpi = 0
        End If

        ' drp is cleared only when mode equals this string, and only on the full path; the early
        ' return at 75 leaves it unchanged.
        If mode = StringTable.bst(-1927982780) Then DataTools.drp = False

        Cursor.Current = Cursors.Default

    End Sub

End Module
