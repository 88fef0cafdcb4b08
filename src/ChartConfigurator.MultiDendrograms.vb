' Builds a category-to-category transition report as a file and opens it. Label and item rows come
' from two queries whose text depends on reduced. Each item's category is parsed from its second
' column, and each consecutive pair of items is counted into a transition matrix that is also
' copied into DataTools.dtm and countMatrix. The report then holds the counts with row sums and
' the row-normalised proportions. For three or more categories outside reduced mode, it also holds
' an interval classification from ReportExporter.ClassifyMatrixIntervals. The caller's arrays must
' already be sized, because every index here is 1-based up to a row count or categoryCount.
Imports System.IO

Partial Module ChartConfigurator

   ''' <summary>
   ''' The method fills labels, itemNames, positions, categories and countMatrix, and returns
   ''' itemCount and maxCount through ByRef. categoryCount is an input that bounds every matrix
   ''' loop, whatever number of label rows the query returns.
   ''' </summary>
   Public Function DrawMultiDendrograms(ByRef reduced As Boolean, ByRef labels() As String, ByRef itemNames() As String, ByRef positions() As Single, ByRef categories() As Single, ByRef categoryCount As Short,
                        ByRef itemCount As Integer, ByRef matrix(,) As Double, ByRef maxCount As Integer, ByRef countMatrix(,) As Integer, ByRef auxiliary() As Integer, ByRef auxiliaryCube(,,) As Integer) As Object

      ' Running sum of every count in the 1..categoryCount block, handed to the interval
      ' classifier.
      Dim total As Double = 0.0

      Windows.Forms.Cursor.Current = Cursors.WaitCursor

      ' CurrentCommand is shared state that is passed straight to GetDataTable, and the reduced
      ' flag picks one of two query strings for it.
      If Not reduced Then
         DataTools.CurrentCommand = StringTable.bst(-1927428540)
      Else
         DataTools.CurrentCommand = StringTable.bst(-1927428589)
      End If
      Dim labelTable = DataTools.GetDataTable(DataTools.CurrentCommand)
      Dim startIndex = 1
      Dim labelCount = labelTable.Rows.Count
      ' Row i-1 of the table fills slot i, so labels needs room for index labelCount; slot 0 is
      ' left untouched.
      For i = startIndex To labelCount
         labels(i) = CStr(labelTable.Rows(i - 1).Item(0))
      Next i

      If Not reduced Then
         DataTools.CurrentCommand = StringTable.bst(-1927428140)
      Else
         DataTools.CurrentCommand = StringTable.bst(-1927428187)
      End If
      Dim itemTable = DataTools.GetDataTable(DataTools.CurrentCommand)
      ' itemCount goes back to the caller and bounds each per-item loop below.
      itemCount = itemTable.Rows.Count
      Dim rowCount = itemCount
      For i = startIndex To rowCount
         itemNames(i) = CStr(itemTable.Rows(i - 1).Item(0))
      Next i
      ' Clears the caller's matrix over the 1..categoryCount block only.
      For i = startIndex To categoryCount : For j = startIndex To categoryCount
            matrix(i, j) = 0.0
         Next j : Next i
      For i = startIndex To itemCount
         ' Positions start as the plain 1-based order, so item 1 is at position 1.
         positions(i) = i
         ' The category is the numeric value of the last two characters of column 1. A value
         ' ending in "07" gives 7, and a non-numeric ending gives 0 through Val.
         categories(i) = CSng(Val(Right(CStr(itemTable.Rows(i - 1).Item(1)), 2)))
      Next i

      ' Indices run from 0 to categoryCount+1 in each dimension, so a parsed category above
      ' categoryCount+1 throws when used as an index here.
      Dim transitions = New Double(categoryCount + 1, categoryCount + 1) {}
      For i = startIndex To itemCount
         ' Each item and the one after it form a pair. For example, categories 2, 2, 3 add one to
         ' cell (2,2) and one to cell (2,3).
         transitions(CInt(categories(i)), CInt(categories(i + 1))) += 1.0
         ' DataTools.dtm receives the running count after each increment, so it ends with the same
         ' totals as transitions for every pair that was seen.
         DataTools.dtm(CInt(categories(i)), CInt(categories(i + 1))) = transitions(CInt(categories(i)), CInt(categories(i + 1)))
      Next i

      Dim reportPath = DataTools.dpp & StringTable.bst(-1928115786)
      Dim pathCopy = reportPath
      ' The writer below opens in append mode, so this delete call is what keeps lines from an
      ' earlier run out of the report.
      DataTools.DeleteFileIfExists(pathCopy)
      Using writer As New StreamWriter(reportPath, True)
         writer.WriteLine(StringTable.bst(-1927913312))
         writer.WriteLine(StringTable.bst(-1928119614))
         writer.WriteLine(StringTable.bst(-1927429996))
         writer.WriteLine(StringTable.bst(-1927913175))

         If Not reduced Then
            writer.WriteLine(StringTable.bst(-1928119712))
            writer.WriteLine(StringTable.bst(-1927914015))
         End If

         writer.WriteLine(StringTable.bst(-1928119331)) : writer.WriteLine(StringTable.bst(-1927913175))
         writer.WriteLine(StringTable.bst(-1928119404))
         writer.WriteLine(StringTable.bst(-1927913175))

         If Not reduced Then
            writer.WriteLine(StringTable.bst(-1928119476))
         End If

         writer.WriteLine(StringTable.bst(-1927914015))
         writer.WriteLine(StringTable.bst(-1927915890))
         writer.WriteLine(StringTable.bst(-1927887058))
         writer.WriteLine(StringTable.bst(-1928119544))

         ' Header row with one line per label, each wrapped in the same pair of fixed strings;
         ' this header repeats before every matrix section.
         For i = startIndex To categoryCount
            writer.WriteLine(StringTable.bst(-1928119524) & labels(i) & StringTable.bst(-1928119513))
         Next i

         writer.WriteLine(StringTable.bst(-1928119500))
         writer.WriteLine(StringTable.bst(-1928120127))

         Dim rowTotals = New Integer(categoryCount) {}
         ' The start value lies below any count, so the first cell replaces it; maxCount stays
         ' -9999 only when categoryCount is below 1.
         maxCount = -9999
         For i = startIndex To categoryCount
            writer.WriteLine(StringTable.bst(-1928119524) & labels(i) & StringTable.bst(-1928119513))
            Dim rowSum = 0
            For j = startIndex To categoryCount
               ' Str puts a leading space in front of non-negative numbers, so each count cell
               ' carries that space.
               writer.WriteLine(StringTable.bst(-1928008793) & Str(transitions(i, j)) & StringTable.bst(-1927915605))
               countMatrix(i, j) = CInt(transitions(i, j))
               rowSum = CInt(rowSum + transitions(i, j))
               If transitions(i, j) > maxCount Then maxCount = CInt(transitions(i, j))
            Next j
            ' After the cells, the row sum is written as an extra column.
            writer.WriteLine(StringTable.bst(-1928008793) & Str(rowSum) & StringTable.bst(-1927915605))
            writer.WriteLine(StringTable.bst(-1928120127))
            ' Row sums are kept for the proportion table below.
            rowTotals(i) = rowSum
            total += rowTotals(i)
         Next i

         writer.WriteLine(StringTable.bst(-1927916393))
         writer.WriteLine(StringTable.bst(-1927913175))
         writer.WriteLine(StringTable.bst(-1928120107))
         writer.WriteLine(StringTable.bst(-1927913175))

         writer.WriteLine(StringTable.bst(-1927915890))
         writer.WriteLine(StringTable.bst(-1927887058))
         writer.WriteLine(StringTable.bst(-1928119544))

         For i = startIndex To categoryCount
            writer.WriteLine(StringTable.bst(-1928119524) & labels(i) & StringTable.bst(-1928119513))
         Next i

         writer.WriteLine(StringTable.bst(-1928119500))
         writer.WriteLine(StringTable.bst(-1928120127))

         For i = startIndex To categoryCount
            writer.WriteLine(StringTable.bst(-1928119524) & labels(i) & StringTable.bst(-1928119513))
            For j = startIndex To categoryCount
               ' Each count is divided by its row total, so counts 2, 1, 1 give 0.5, 0.25, 0.25.
               ' Counts are never negative, so a zero total only comes from an all-zero row, and
               ' the raw value written is then 0.
               If rowTotals(i) > 0 Then
                  ' Format rounds the value with the table's format string, CDbl reads that text
                  ' back as a number under the current culture, and Str prints it.
                  writer.WriteLine(StringTable.bst(-1928008793) & Str(CDbl(Format(transitions(i, j) / rowTotals(i), StringTable.bst(-1927843490)))) & StringTable.bst(-1927915605))
               Else
                  writer.WriteLine(StringTable.bst(-1928008793) & Str(CDbl(Format(transitions(i, j), StringTable.bst(-1927843490)))) & StringTable.bst(-1927915605))
               End If
            Next j

            ' The closing column writes the literal 1 for every row.
            writer.WriteLine(StringTable.bst(-1928008793) & Str(1) & StringTable.bst(-1927915605))
            writer.WriteLine(StringTable.bst(-1928120127))

         Next i

         writer.WriteLine(StringTable.bst(-1927913175))
         writer.WriteLine(StringTable.bst(-1927916393))
         writer.WriteLine(StringTable.bst(-1927913175))

         Dim threshold = 0.0
         ' These arrays and the threshold go to the classifier; only classLabels is read back in
         ' this method.
         Dim classMatrix = New Double(categoryCount, categoryCount) {}
         ' Seven classes, which matches the seven label values tested below; the bound arrays get
         ' indices 0..7.
         Dim classCount As Short = 7
         Dim lowerBounds = New Double(classCount) {}
         Dim upperBounds = New Double(classCount) {}

         Dim classLabels = New Short(categoryCount, categoryCount) {}

         ' The classification section appears only for three or more categories outside reduced
         ' mode.
         If categoryCount >= 3 And Not reduced Then
            ReportExporter.ClassifyMatrixIntervals(transitions, total, classMatrix, classCount, lowerBounds, upperBounds, classLabels, threshold)

            writer.WriteLine(StringTable.bst(-1927913175))
            writer.WriteLine(StringTable.bst(-1927915890))
            writer.WriteLine(StringTable.bst(-1927887058))
            writer.WriteLine(StringTable.bst(-1928119544))

            For i = startIndex To categoryCount
               writer.WriteLine(StringTable.bst(-1928119524) & labels(i) & StringTable.bst(-1928119513))
            Next i

            writer.WriteLine(StringTable.bst(-1928120127))

            For i = startIndex To categoryCount
               writer.WriteLine(StringTable.bst(-1928119524) & labels(i) & StringTable.bst(-1928119513))
               For j = startIndex To categoryCount

                  ' Each class value from 1 to 7 selects its own fixed line. Any other value
                  ' writes nothing for that cell, which leaves that row with fewer lines.
                  If classLabels(i, j) = 1 Then writer.WriteLine(StringTable.bst(-1928120170))
                  If classLabels(i, j) = 2 Then writer.WriteLine(StringTable.bst(-1928120237))
                  If classLabels(i, j) = 3 Then writer.WriteLine(StringTable.bst(-1928120296))
                  If classLabels(i, j) = 4 Then writer.WriteLine(StringTable.bst(-1928119835))

                  If classLabels(i, j) = 5 Then writer.WriteLine(StringTable.bst(-1928119902))
                  If classLabels(i, j) = 6 Then writer.WriteLine(StringTable.bst(-1928119953))
                  If classLabels(i, j) = 7 Then writer.WriteLine(StringTable.bst(-1928120012))

               Next j
               writer.WriteLine(StringTable.bst(-1928120127))

            Next i

            writer.WriteLine(StringTable.bst(-1927913175))

         End If

         ' The same condition guards a fixed block of lines written after the classified matrix.
         If categoryCount >= 3 And Not reduced Then
            writer.WriteLine(StringTable.bst(-1927913175))
            writer.WriteLine(StringTable.bst(-1928118542))
            writer.WriteLine(StringTable.bst(-1928118632))
            writer.WriteLine(StringTable.bst(-1928118632))
            writer.WriteLine(StringTable.bst(-1928118605))
            writer.WriteLine(StringTable.bst(-1928118605))
            writer.WriteLine(StringTable.bst(-1928118605))
            writer.WriteLine(StringTable.bst(-1928118605))
            writer.WriteLine(StringTable.bst(-1928118605))
            writer.WriteLine(StringTable.bst(-1928118605))
            writer.WriteLine(StringTable.bst(-1928118605))
            writer.WriteLine(StringTable.bst(-1928118697))
            writer.WriteLine(StringTable.bst(-1928118665))
            writer.WriteLine(StringTable.bst(-1928118723))
            writer.WriteLine(StringTable.bst(-1928118277))
            writer.WriteLine(StringTable.bst(-1928118463))
            writer.WriteLine(StringTable.bst(-1928118513))
            writer.WriteLine(StringTable.bst(-1928119083))
            writer.WriteLine(StringTable.bst(-1928119149))
            writer.WriteLine(StringTable.bst(-1928119206))
            writer.WriteLine(StringTable.bst(-1928120127))
            writer.WriteLine(StringTable.bst(-1927913175))
            writer.WriteLine(StringTable.bst(-1927916393))
         End If

         ' These closing lines are written in every mode.
         writer.WriteLine(StringTable.bst(-1927913175))
         writer.WriteLine(StringTable.bst(-1927913175))
         writer.WriteLine(StringTable.bst(-1927916378))

      End Using

      ' The cursor is reset before the file is handed to the shell, so it looks normal while the
      ' associated program opens.
      Windows.Forms.Cursor.Current = Cursors.Default

      ' Process.Start with a file path lets the shell open the file in the program registered for
      ' its extension.
      Process.Start(reportPath)
      ' Closes the default ProgressForm instance once the report has been launched.
      My.Forms.ProgressForm.Close()

   End Function

End Module
