' Derives outlier bounds from the columns of a queried table and runs a database command for each
' summary statistic outside its bound, and loads up to twenty sample values into the shared
' DataTools.dqv array. It also holds numeric helpers for medians, size scores and matrix centring
' and normalisation. Each database step first stores its command text in DataTools.CurrentCommand
' and then passes it on. DataTools.dsr works as a run-once flag for the threshold check.
Partial Module ReportExporter
    Public Generator As New Random()

#Region "Publics"
    Sub RunThresholdChecks()
        ' dsr is set to True only after every check below has run, so later calls do nothing until
        ' some other code clears it.
        If DataTools.dsr = True Then Exit Sub

        Dim casesTable As DataTable

        DataTools.CurrentCommand = StringTable.bst(-1927337259)

        casesTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' Each of the six aggregate expressions is evaluated over every row, since the filter is
        ' empty. Odd-numbered results are tested against lower bounds and even-numbered ones
        ' against upper bounds.
        Dim stat1 As Double = Convert.ToDouble(casesTable.Compute(StringTable.bst(-1927337339), String.Empty))
        Dim stat2 As Double = Convert.ToDouble(casesTable.Compute(StringTable.bst(-1927337321), String.Empty))
        Dim stat3 As Double = Convert.ToDouble(casesTable.Compute(StringTable.bst(-1927337311), String.Empty))
        Dim stat4 As Double = Convert.ToDouble(casesTable.Compute(StringTable.bst(-1927337293), String.Empty))
        Dim stat5 As Double = Convert.ToDouble(casesTable.Compute(StringTable.bst(-1927337395), String.Empty))
        Dim stat6 As Double = Convert.ToDouble(casesTable.Compute(StringTable.bst(-1927337377), String.Empty))

        ' An empty table gives lastRow = -1 and empty arrays, and Median then fails when it
        ' indexes them, so at least one row is required.
        Dim lastRow As Integer = casesTable.Rows.Count - 1
        Dim values1(), values2(), values3() As Double
        ReDim values1(lastRow)
        ReDim values2(lastRow)
        ReDim values3(lastRow)
        Dim median1, median2, median3 As Double

        For row As Integer = 0 To lastRow
            ' Columns are read by position, 2 to 4, and each cell is converted implicitly to
            ' Double.
            values1(row) = casesTable.Rows(row).Item(2)
            values2(row) = casesTable.Rows(row).Item(3)
            values3(row) = casesTable.Rows(row).Item(4)
        Next

        median1 = Median(values1)
        median2 = Median(values2)
        median3 = Median(values3)

        Dim deviations1(), deviations2(), deviations3() As Double
        ReDim deviations1(lastRow)
        ReDim deviations2(lastRow)
        ReDim deviations3(lastRow)
        For row As Integer = 0 To lastRow
            deviations1(row) = Math.Abs(values1(row) - median1)
            deviations2(row) = Math.Abs(values2(row) - median2)
            deviations3(row) = Math.Abs(values3(row) - median3)
        Next

        Dim spread1, spread2, spread3 As Double

        ' Taking the median of absolute deviations gives a spread measure that a few extreme rows
        ' barely shift.
        spread1 = Median(deviations1)
        spread2 = Median(deviations2)
        spread3 = Median(deviations3)

        Dim n As Integer

        n = 4

        Dim Ax, Ay, Bx, By, Cx, Cy As Double

        ' Each bound is the median plus or minus four spreads, widened by one more unit. For
        ' example, median 10 and spread 2 give Ax = 10 - 8 - 1 = 1 and Bx = 19.
        Ax = median1 - (n * spread1) - 1.0
        Bx = median1 + (n * spread1) + 1.0
        Ay = median2 - (n * spread2) - 1.0
        By = median2 + (n * spread2) + 1.0
        Cx = median3 - (n * spread3) - 1.0
        Cy = median3 + (n * spread3) + 1.0

        Dim naxd, naxu, nayd, nayu, nazd, nazu As Integer
        ' Assigning a Double to an Integer rounds to the nearest even value on ties, so a bound of
        ' 2.5 becomes 2 and 3.5 becomes 4. These integers are what go into the command text.
        naxd = Ax
        naxu = Bx
        nayd = Ay
        nayu = By
        nazd = Cx
        nazu = Cy
        ' The six checks are independent, so any number of commands, from none to six, can run in
        ' one call.
        If stat1 < Ax Then
            DataTools.CurrentCommand = StringTable.bst(-1927337367) & naxd & StringTable.bst(-1927337454) & naxd & StringTable.bst(-1927847559)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If
        If stat2 > Bx Then
            DataTools.CurrentCommand = StringTable.bst(-1927337367) & naxu & StringTable.bst(-1927337430) & naxu & StringTable.bst(-1927847559)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If
        If stat3 < Ay Then
            DataTools.CurrentCommand = StringTable.bst(-1927337022) & nayd & StringTable.bst(-1927336981) & nayd & StringTable.bst(-1927847559)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If
        If stat4 > By Then
            DataTools.CurrentCommand = StringTable.bst(-1927337022) & nayu & StringTable.bst(-1927337076) & nayu & StringTable.bst(-1927847559)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If
        If stat5 < Cx Then
            DataTools.CurrentCommand = StringTable.bst(-1927337052) & nazd & StringTable.bst(-1927337139) & nazd & StringTable.bst(-1927847559)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If
        If stat6 > Cy Then
            DataTools.CurrentCommand = StringTable.bst(-1927337052) & nazu & StringTable.bst(-1927337430) & nazu & StringTable.bst(-1927847559)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        DataTools.dsr = True

    End Sub
    Sub LoadSamples()
        Dim i, count As Integer
        count = 20
        ' The array gets indices 0 to 20. Only 1 to 20 are used, and they are reset to 0 first, so
        ' unfilled slots stay 0.
        ReDim DataTools.dqv(count)
        For i = 1 To count
            DataTools.dqv(i) = 0
        Next
        Try
            Dim table As DataTable
            DataTools.CurrentCommand = StringTable.bst(-1927337115)
            table = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' Fewer than twenty rows caps the count. Column 2 of row i goes, as text, into slot i
            ' + 1.
            If table.Rows.Count < count Then count = table.Rows.Count
            For i = 0 To count - 1
                DataTools.dqv(i + 1) = table.Rows(i).Item(2).ToString
            Next
            Return
        Catch ex As Exception
            ' Errors are shown instead of raised, and dqv keeps the zeros plus any values stored
            ' before the failure.
            MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Sub
    Function Median(ByVal values() As Double) As Double
        ' The array is sorted as a clone so that the caller's order is left unchanged. For
        ' example, {3,1,2} gives 2, and {4,1,3,2} sorts to 1,2,3,4 and gives (2+3)/2 = 2.5.
        Dim sorted() As Double = values.Clone()
        Array.Sort(sorted)
        Dim count As Integer = sorted.Length

        If count Mod 2 = 0 Then
            Median = (sorted(count \ 2 - 1) + sorted(count \ 2)) / 2
        Else
            Median = sorted(count \ 2)
        End If
    End Function
    ''' <summary>
    ''' Maps a size to a score in steps of 5 across fixed ranges, for example 175 gives 55. Values
    ''' below 100 or above 5000 match no branch, and the function returns the Integer default of 0.
    ''' </summary>
    Function GetBinScore(ByVal value As Integer) As Integer
        Dim size As Integer = value

        If size >= 100 AndAlso size <= 150 Then
            Return 50
        ElseIf size >= 151 AndAlso size <= 200 Then
            Return 55
        ElseIf size >= 201 AndAlso size <= 250 Then
            Return 60
        ElseIf size >= 251 AndAlso size <= 300 Then
            Return 65
        ElseIf size >= 301 AndAlso size <= 500 Then
            Return 70
        ElseIf size >= 501 AndAlso size <= 750 Then
            Return 75
        ElseIf size >= 751 AndAlso size <= 5000 Then
            Return 80
        End If

    End Function
    ''' <summary>
    ''' The input is read with 1-based indices into a flat row-major copy. The matrix is then
    ''' reallocated 0-based, without its old contents, and refilled. Finally each entry is divided
    ''' by the square roots of the matching diagonal entries. For example, 2 with diagonals 4 and 9
    ''' becomes 2/(2*3) ≈ 0.333.
    ''' </summary>
    Sub NormalizeByDiagonal(ByRef rows As Integer, ByRef cols As Integer, ByRef matrix(,) As Single)
        Dim n As Integer = 0
        Dim values() As Double
        ReDim values(rows * cols - 1)
        Dim index As Integer = 0
        For n = 0 To rows - 1
            For j As Integer = 0 To cols - 1
                values(index) = matrix(n + 1, j + 1)
                index += 1
            Next
        Next
        ReDim matrix(cols, cols)
        n = 0
        For j1 As Integer = 0 To rows - 1
            For i As Integer = 0 To cols - 1
                matrix(j1, i) = CSng(values(n))
                n += 1
            Next
        Next

        For i As Integer = 0 To rows - 1
            For j As Integer = 0 To cols - 1
                ' The diagonal entries are read from the copy, as the matrix's own are divided in turn.
                matrix(i, j) = matrix(i, j) / (Math.Sqrt(values(i * cols + i)) * Math.Sqrt(values(j * cols + j)))
            Next
        Next
    End Sub
    ''' <summary>
    ''' rows and cols are inclusive upper indices, so the data has rows + 1 cases and cols + 1
    ''' variables. On return the matrix holds the (cols + 1)-square covariance matrix, or the
    ''' correlation matrix when normalize is set.
    ''' </summary>
    Sub CenterAndCovariance(ByRef rows As Integer, ByRef cols As Integer, ByRef matrix(,) As Single, ByRef normalize As Boolean)

        Dim cov(,) As Double
        ReDim cov(cols, cols)
        Dim i, j As Integer
        Dim means() As Double
        ReDim means(cols)

        ' cumulate data for each case and then calculate the mean
        For j = 0 To cols
            means(j) = 0#
            For i = 0 To rows
                means(j) = means(j) + matrix(i, j)
            Next
            means(j) = means(j) / CSng(rows + 1)
        Next

        ' removing the mean value
        For i = 0 To rows
            For j = 0 To cols
                matrix(i, j) = matrix(i, j) - means(j)
            Next
        Next

        ' calculating the variance-covariance table
        For i = 0 To cols
            ' Only the upper triangle is summed, and each sum is mirrored, because the products
            ' are symmetric.
            For j = i To cols
                cov(i, j) = 0
                For l As Integer = 0 To rows
                    cov(i, j) = cov(i, j) + matrix(l, i) * matrix(l, j)
                Next
                cov(j, i) = cov(i, j)
            Next
        Next

        ' Reallocating discards the centred data, which is no longer needed once cov is filled.
        ReDim matrix(cols, cols)
        For i = 0 To cols
            For j = 0 To cols
                ' The sums are divided by rows, which is one less than the case count. For
                ' example, three cases with centred values -1, 0 and 1 give a variance of 2/2 = 1.
                cov(i, j) = cov(i, j) / rows                 ' normalize the values
                matrix(i, j) = CSng(cov(i, j))                  ' copy array from Double to Single format
            Next
        Next


        ' Each covariance is divided by the product of the two standard deviations, so the
        ' diagonal becomes 1. For example, covariance 1 with variances 4 and 1 gives 1/(2*1) =
        ' 0.5.
        If normalize Then
            ' Δημιουγία πίνακα συνημίτονων δηλαδή θετικότητας (positivity)
            ' δημιουργόυνται από την μαθηματική πράξη του εσωτερικού
            ' γινομένου των διανυσμάτων

            For i = 0 To cols
                For j = 0 To cols
                    matrix(i, j) = CSng(cov(i, j) / (Math.Sqrt(cov(i, i)) * Math.Sqrt(cov(j, j))))
                Next
            Next
        End If
    End Sub
#End Region

End Module
