Option Strict Off
Option Explicit On

Partial Module ReportExporter

    Function PrepareClassIntervals(ByRef values() As Double,
                 ByRef valueCount As Double,
                 ByRef classes() As Double,
                 ByRef classCount As Integer)

        ' values() = vettore valori da rappresentare in istogramma
        ' valueCount = numero esatto di valori nel vettore values()
        ' classes() = vettore di appoggio, ritornato
        ' classCount = numero classi, definito nel richiamo della presente procedure

        Dim i As Integer
        Dim mean, stdDev, maxValue, minValue As Double
        Dim range, classWidth As Double
        Dim deviations() As Double
        'calcolo media (mean)
        For i = 1 To valueCount
            ' values is ByRef, so the caller's array is left divided by valueCount.
            values(i) = values(i) / valueCount
            mean = mean + values(i)
        Next i
        mean = mean / valueCount
        'calcolo dev.std.(stdDev)
        stdDev = 0
        ' Indices run from 0 to valueCount, and index 0 is unused by the 1-based loops.
        ReDim deviations(valueCount)
        For i = 1 To valueCount
            deviations(i) = (values(i) - mean) ^ 2
            stdDev = stdDev + deviations(i)
        Next i
        stdDev = stdDev / valueCount
        stdDev = Math.Sqrt(stdDev)
        'standardizz. dev.std
        maxValue = -999999
        minValue = 999999
        For i = 1 To valueCount
            deviations(i) = (values(i) - mean) / stdDev
            If deviations(i) > maxValue Then maxValue = deviations(i)
            If deviations(i) < minValue Then minValue = deviations(i)
        Next i
        range = maxValue - minValue
        classWidth = range / classCount
        For i = 1 To classCount
            classes(i) = 2
        Next i
        Return Nothing
    End Function

    ''' <summary>
    ''' Standardizes a VariableCount-square matrix and sorts its cells into seven equal-width
    ''' intervals. classCount only sets the width, so the bound arrays need index 7.
    ''' </summary>
    Function ClassifyMatrixIntervals(ByRef data(,) As Double, ByRef divisor As Double,
                 ByRef standardized(,) As Double, ByRef classCount As Short, ByRef upperBounds() As Double,
                 ByRef lowerBounds() As Double, ByRef classes(,) As Short, ByRef mean As Double)
        '   data(,) = matrice dati
        '   divisor = valore medio della matrice
        '   standardized(,) = matrice di supporto
        '   classCount = numero classi
        '   upperBounds() = estremi superiori delle classi
        '   lowerBounds() = estremi inferiori delle classi
        '   classes(,) = matrice degli output
        '   mean = media dei valori della matrice (ritornata)

        Dim i, j As Integer
        Dim deviation As Double
        For i = 1 To DataTools.VariableCount
            For j = 1 To DataTools.VariableCount
                ' A divisor of zero or less leaves data unscaled. Otherwise data is divided in
                ' place and the caller sees the scaled matrix.
                If divisor > 0 Then
                    data(i, j) = data(i, j) / divisor
                End If
                ' mean is ByRef and is not reset here, so the caller must pass 0.
                mean += data(i, j)
            Next j
        Next i
        mean = mean / (DataTools.VariableCount * DataTools.VariableCount)

        ' ----------- calcolo la deviazione (deviation)
        deviation = 0
        For i = 1 To DataTools.VariableCount
            For j = 1 To DataTools.VariableCount
                standardized(i, j) = (data(i, j) - mean) ^ 2
                deviation += standardized(i, j)
            Next j
        Next i

        deviation = deviation / (DataTools.VariableCount * DataTools.VariableCount)
        deviation = Math.Sqrt(deviation)

        ' -----------  standardizzo la deviazione
        Dim maxValue, minValue As Double
        Dim range, classWidth As Double
        maxValue = -999999
        minValue = 999999
        For i = 1 To DataTools.VariableCount
            For j = 1 To DataTools.VariableCount
                ' When all cells are equal, deviation is 0. In that case standardized() keeps the
                ' squared differences, which are all 0.
                If deviation > 0 Then
                    standardized(i, j) = (data(i, j) - mean) / deviation
                End If
                If standardized(i, j) > maxValue Then maxValue = standardized(i, j)
                If standardized(i, j) < minValue Then minValue = standardized(i, j)
            Next j
        Next i
        range = maxValue - minValue
        classWidth = range / classCount
        '
        lowerBounds(1) = minValue
        upperBounds(1) = minValue + classWidth
        '
        lowerBounds(2) = lowerBounds(1) + classWidth
        upperBounds(2) = upperBounds(1) + classWidth
        '
        lowerBounds(3) = lowerBounds(2) + classWidth
        upperBounds(3) = upperBounds(2) + classWidth
        '
        lowerBounds(4) = lowerBounds(3) + classWidth
        upperBounds(4) = upperBounds(3) + classWidth
        '
        lowerBounds(5) = lowerBounds(4) + classWidth
        upperBounds(5) = upperBounds(4) + classWidth
        '
        lowerBounds(6) = lowerBounds(5) + classWidth
        upperBounds(6) = upperBounds(5) + classWidth
        '
        lowerBounds(7) = lowerBounds(6) + classWidth
        ' The last upper bound is set to maxValue instead of being summed, so rounding in the
        ' repeated additions cannot leave the largest value out of class 1.
        upperBounds(7) = maxValue

        ' --------------------------------------------------------------
        ' questa parte di codice mi permette di indicare per ogni elemento
        ' della prossimità a quale colonna appartiene ...
        ' quindi ad una specifica classe
        '
        For i = 1 To DataTools.VariableCount
            For j = 1 To DataTools.VariableCount
                ' The checks run from the top interval down, and each match overwrites the last. A
                ' value on a shared bound therefore goes to the lower interval. The highest
                ' interval is class 1 and the lowest is class 7. A value that matches none keeps
                ' what classes() already held.
                If standardized(i, j) <= maxValue And standardized(i, j) >= lowerBounds(7) Then classes(i, j) = 1
                If standardized(i, j) <= upperBounds(6) And standardized(i, j) >= lowerBounds(6) Then classes(i, j) = 2
                If standardized(i, j) <= upperBounds(5) And standardized(i, j) >= lowerBounds(5) Then classes(i, j) = 3
                If standardized(i, j) <= upperBounds(4) And standardized(i, j) >= lowerBounds(4) Then classes(i, j) = 4
                If standardized(i, j) <= upperBounds(3) And standardized(i, j) >= lowerBounds(3) Then classes(i, j) = 5
                If standardized(i, j) <= upperBounds(2) And standardized(i, j) >= lowerBounds(2) Then classes(i, j) = 6
                If standardized(i, j) <= upperBounds(1) And standardized(i, j) >= lowerBounds(1) Then classes(i, j) = 7
            Next j
        Next i
        Return Nothing
    End Function

    Sub FillProbabilityColumn(ByRef table As DataTable)
        Dim column As New DataColumn
        column.ColumnName = "PROXIMITY"
        ' The new column is appended last. Values are written to Item(4), so the table must hold
        ' exactly four columns before this call for them to land in PROXIMITY.
        table.Columns.Add(column)

        Dim rowCount As Long
        Dim distance, degrees, probability As Single
        Dim rowIndex, rowTotal As Long
        Dim density As Single
        Dim pi As Double
        Dim index, lastIndex As Long
        ' ora calcolo lo shi2 per ogni cella della tabella (asse "C3"
        If DataTools.Settings(50) = "DF" Then
            ' ( N.B.: per maggiore rapidità si usano due cicli separati... )
            ' #####IN BASE ALLA DISTANZA ######
            distance = 0 : degrees = 0
            rowCount = table.Rows.Count
            lastIndex = rowCount - 1
            For rowIndex = 0 To lastIndex
                distance = CDbl(table.Rows(rowIndex).Item(3))
                degrees = 1
                distance = Math.Abs(distance)
                probability = StatisticsCalculator.ComputeProbability(degrees, distance)
                ' Probabilities at or above 0.999 become 0.0001; all others are replaced by their
                ' complement.
                If probability >= 0.999 Then
                    probability = 0.0001
                Else
                    probability = 1 - probability
                End If
                ' Left turns the Single into text in the current culture and keeps five
                ' characters, so 0.03456 is stored as "0.034".
                table.Rows(rowIndex).Item(4) = Left(probability, 5)
            Next rowIndex
        Else
            ' ######IN BASE ALLA MISURA MAPLE #########
            density = 0 : pi = 3.14159265358979
            rowTotal = table.Rows.Count
            For index = 0 To rowTotal - 1
                density = CDbl(table.Rows(index).Item(3))
                density = density * density * -1 / 2
                ' Example: an input of 2 gives Exp(-2)/(2π)*2.15, about 0.046, and an input of 0
                ' gives about 0.342.
                density = 1 / (2 * pi) * Math.Exp(density) * 2.15
                If density <= 0.0001 Then density = 0.0001
                table.Rows(index).Item(4) = Left(density, 5)
            Next index
        End If
    End Sub

    Sub ComputePairwiseDistances(ByRef itemCount As Long, ByRef variableCount As Short,
            ByRef data(,) As Double, ByRef result(,) As Double)
        Dim i, j As Long
        Dim correlation As Double

        Dim first(), second() As Double
        Dim k As Integer

        For i = 1 To itemCount
            ' Only pairs with j > i are filled. The diagonal and the lower triangle are left
            ' unchanged.
            For j = i + 1 To itemCount
                correlation = 0
                ' ComputeCorrelation receives zero-based copies of rows i and j, with column k
                ' stored at index k - 1.
                ReDim first(variableCount - 1)
                ReDim second(variableCount - 1)
                For k = 1 To variableCount
                    first(k - 1) = data(i, k)
                    second(k - 1) = data(j, k)
                Next k
                ReportExporter.ComputeCorrelation(first, second, correlation)
                result(i, j) = correlation
            Next j
        Next i
    End Sub


    Sub ComputeCosineSimilarity(ByRef itemCount As Long, ByRef variableCount As Short,
           ByRef data(,) As Double, ByRef result(,) As Double)
        Dim lengths() As Double
        Dim item As Long
        Dim first, index, second As Long
        Dim col As Integer

        ReDim lengths(itemCount)
        For item = 1 To itemCount
            'for a qualsiasi item, ci calcolo la lunghezza
            For col = 1 To variableCount
                lengths(item) += data(item, col) ^ 2
            Next col
        Next item

        'normalizzo la lunghezza
        For index = 1 To itemCount
            ' L / Sqrt(L) equals Sqrt(L), so 9 becomes 3. An all-zero item gives 0/0 = NaN, which
            ' spreads into every similarity involving that item.
            lengths(index) = lengths(index) / Math.Sqrt(lengths(index))
        Next index

        'misuro similarità (prodotto scalare)
        For first = 1 To itemCount
            For second = first + 1 To itemCount
                For col = 1 To variableCount
                    ' This accumulates, so result must start at zero. Only the upper triangle
                    ' (first < second) is written.
                    result(first, second) += data(first, col) * data(second, col) / (lengths(first) * lengths(second))
                Next col
            Next second
        Next first
    End Sub


    Sub ComputeEuclideanDistances(ByRef itemCount As Long, ByRef variableCount As Short,
            ByRef data(,) As Double, ByRef result(,) As Double)
        Dim first, second As Long
        Dim col As Integer
        Dim i, j As Long

        ' misuro il quadrato della differenza fra ogni item
        For first = 1 To itemCount
            For second = first + 1 To itemCount
                For col = 1 To variableCount
                    ' This sums into result, so the upper triangle must start at zero. Example:
                    ' (1,2) and (4,6) add 9 + 16 = 25, which gives a distance of 5.
                    result(first, second) += (data(first, col) - data(second, col)) ^ 2
                Next col
            Next second
        Next first

        ' misuro la distanza euclidea (radice quadrata della differenza al quadrato)
        For i = 1 To itemCount
            For j = 1 To itemCount
                ' The whole matrix is rooted, but only the upper triangle holds sums. Cells
                ' holding zero stay zero.
                result(i, j) = Math.Sqrt(result(i, j))
            Next j
        Next i
    End Sub

    Sub BuildStatisticsReport(ByRef mode As String, ByRef columnTotals() As Integer)
        '#############################################################
        '######### valore inserito in colonna 1
        '#############################################################
        ' mode = parametro perlustrazione
        ' columnTotals() = dati da processare
        '
        '--------------------------------------------------------------
        Dim totalsMatrix(,) As Single
        ' matrice corrispondente alla tabella dati
        ' indispensabile per poi fare il calcolo del
        ' valore chi2... 
        '--------------------------------------------------------------
        Dim triadic(,,) As Single
        ' matrice triadiche...
        ' x = classi
        ' y = attributi (parole) che permettono di identificare
        '     in quale classe la sua frequenza è significativamente
        '     maggiore rispetto alla media
        ' z = valori delle quattro celle (asse longitudinale 3°)
        '--------------------------------------------------------------
        Dim values(,) As Single
        ' matrice dei valori: prima le frequenze, poi i valori standardizzati
        '--------------------------------------------------------------
        Dim frequencies(,) As Single
        ' accoglie le frequenze empiriche
        '--------------------------------------------------------------
        Dim weight As Single
        ' variabile di appoggio
        '--------------------------------------------------------------
        Dim resultTable As DataTable
        ' variabile (datatable) di appoggio per importare i valori
        ' calcolati. Mi permette poi di
        ' trasformare questi valori in labels IHR ...
        '--------------------------------------------------------------
        Dim i, j, k, columnCount As Integer
        Dim tableName As String
        Dim rowCount As Integer
        ' variabili contattori per il ciclo...
        '--------------------------------------------------------------
        Dim expected, variance As Single
        ' variabili di appoggio per calcolare i valori dell'analisi
        '--------------------------------------------------------------
        Dim rowTotals() As Single
        ' accoglie i valori marginali di riga (output triadico)
        '--------------------------------------------------------------
        Dim grandTotal As Single
        ' accoglie la somma dei totali marginali di colonna
        ' questo valore è costante, in quanto ripetuto ..
        ' lungo tutti gli assi delle "X" (classi)
        '--------------------------------------------------------------
        Dim sourceTable As DataTable
        Dim totalSum As Integer
        ' somma di tutti i valori della tabella dati
        '--------------------------------------------------------------
        Dim newRow As DataRow
        ' variabile di appoggio per importare i valori calcolati
        ' nel datatable (resultTable)
        ' nel quale verranno trasformati in labels IHR ...
        '--------------------------------------------------------------
        ' _____ ESTRAGGO LA TABELLA DATI DAL DB E LA METTO IN MATRICE
        '--------------------------------------------------------------
        DataTools.CurrentCommand = "select * " & _
            "from contingency_table " & _
            "where numofwords<>0 " & _
            "and user='" & Replace(mode, "'", "''") & "'" & _
            "and mod='" & Replace(mode, "'", "''") & "'"
        ' mode is matched against both user and mod, with single quotes doubled for the SQL
        ' literal.
        sourceTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' valore massimo righe
        rowCount = sourceTable.Rows.Count
        ' valore massimo colonne
        If mode = "B" Then
            ' Column 0 holds the word. With mode "B" every other column is a value column;
            ' otherwise the last two columns are left out.
            columnCount = sourceTable.Columns.Count - 1
        Else
            columnCount = sourceTable.Columns.Count - 3
        End If

        ReDim values(rowCount, columnCount)
        ReDim frequencies(rowCount, columnCount)
        ' Only row 1 of totalsMatrix is used, so columnCount can be at most 100.
        ReDim totalsMatrix(100, 100)
        ReDim triadic(rowCount, columnCount, 4)
        ReDim rowTotals(rowCount)
        weight = 1 / (columnCount)
        grandTotal = 0
        '
        For i = 1 To columnCount
            ' columnTotals() is 1-based and needs columnCount entries. Their sum, not the table
            ' total, becomes grandTotal.
            totalsMatrix(1, i) = Val(CStr(columnTotals(i)))
            grandTotal = grandTotal + totalsMatrix(1, i)
        Next i

        '#############################################################
        For i = 1 To rowCount
            For j = 1 To columnCount
                values(i, j) = CType(sourceTable.Rows(i - 1).Item(j), Single)
                frequencies(i, j) = values(i, j)
            Next j
        Next i

        totalSum = 0
        For i = 1 To rowCount
            rowTotals(i) = 0
            For j = 1 To columnCount
                totalSum += values(i, j)
                rowTotals(i) += values(i, j)
            Next j
        Next i

        ' _____________________ impartisco i valori della matrice
        ' _____________________ NECESSARI per l'analisi
        For i = 1 To rowCount
            For j = 1 To columnCount
                triadic(i, j, 1) = values(i, j)
                triadic(i, j, 2) = totalsMatrix(1, j) - values(i, j)
                triadic(i, j, 3) = rowTotals(i) - values(i, j)
                ' The four cells form the 2x2 table for this word and column: the cell, the rest
                ' of the column, the rest of the row and everything else. Together they add up to
                ' grandTotal.
                triadic(i, j, 4) = grandTotal - totalsMatrix(1, j) - triadic(i, j, 3)
            Next j
        Next i
        '#############################################################

        ' _____________________ impartisco i valori dell'analisi
        For i = 1 To rowCount
            For j = 1 To columnCount
                expected = 0
                expected = 0
                ' If grandTotal is 0, Single division raises no error, and the results become NaN
                ' or infinity.
                expected = totalsMatrix(1, j) * rowTotals(i) / grandTotal
                ' This is the hypergeometric variance of the cell: column total times (N minus
                ' column total)/(N minus 1) times p(1 - p), where p is the row share. Example:
                ' column 20, row 10, N 100 and cell 5 give expected 2, variance 1.455 and a value
                ' of 2.49.
                variance = totalsMatrix(1, j) * ((grandTotal - totalsMatrix(1, j)) / (grandTotal - 1)) * (rowTotals(i) / grandTotal) * (1 - (rowTotals(i) / grandTotal))
                If variance > 0 Then
                    values(i, j) = CType((triadic(i, j, 1) - expected) / (Math.Sqrt(variance)), Single)
                Else
                    values(i, j) = triadic(i, j, 1) - expected
                End If
            Next j
        Next i

        '—————————————————————————————————————————
        ' _____ ELIMINO LA TABELLA DATI, E NE FACCIO UNA NUOVA 
        '—————————————————————————————————————————

        ' _____ elimino la tabella dati imputata
        DataTools.DropTable("tesi_psy_blocks_matrix")

        ' _____ elimino la tabella dati "matrice"
        DataTools.CurrentCommand = "DROP TABLE " & "conti"
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        '—————————————————————————————————————————
        ' ora inserisco questi valori nel datatable(resultTable)
        ' per trasformarli poi in labels IHR ...
        '—————————————————————————————————————————
        resultTable = New DataTable
        ' Columns added by name are of type String, so rank and value are stored as text.
        resultTable.Columns.Add("word")
        resultTable.Columns.Add("wranking")
        resultTable.Columns.Add("vchi2")
        ' ___________ leggo i valori della matrice values()
        For j = 1 To columnCount
            For k = 1 To rowCount
                newRow = resultTable.NewRow
                newRow.Item("word") = sourceTable.Rows(k - 1).Item(0)
                newRow.Item("wranking") = j
                newRow.Item("vchi2") = values(k, j)
                resultTable.Rows.Add(newRow)
            Next k
        Next j

        tableName = "tesi_psy_blocks_matrix"
        ' This replaces the table dropped above. Rows run column by column, so each word appears
        ' once per value column, with wranking as the 1-based column index.
        DataTools.SaveTable(resultTable, tableName)

        '—————————————————————————————————————————
    End Sub


End Module
