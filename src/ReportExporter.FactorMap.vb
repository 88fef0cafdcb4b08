' Numeric routines behind a factor map: rotating loading columns, standardising and centring data,
' placing units on a two-axis map, building the matrix handed to a sparse SVD, and percentile
' measures of a distribution. These routines don't call one another and keep no state of their
' own. Each reads and writes the arrays passed to it, and ByRef parameters carry outputs such as
' nUnits and result. The rotation, map and sparse-matrix code use 1-based indices with element 0
' unused, while the standardising, covariance and percentile code index from 0. Loading and
' exporting tables, running commands, layout and SVD all go through DataTools, SimilarityAnalyzer
' and AnalysisSolver.
Imports System.Threading

Partial Module ReportExporter

    ''' <summary>
    ''' Rotazione ortogonale delle colonne della matrice (criterio varimax)
    ''' </summary>
    ''' <param name="nCols">Numero di colonne (fattori)</param>
    ''' <param name="nRows">Numero di righe</param>
    ''' <param name="loadings">Matrice [righe, colonne] da ruotare</param>
    Public Sub JacobiRotate(ByRef nCols As Integer, ByRef nRows As Integer, ByRef loadings(,) As Double)
        Dim DX As Double, DY As Double
        Dim TAU As Double, MAXT As Double, R As Double
        Dim RowNorm() As Double
        Dim RotRows As Integer = nCols
        Dim Iter As Integer, MaxIter As Integer
        Dim LastCol As Integer = nCols
        Dim NumFactors As Integer = nCols
        Dim i As Integer
        Dim Angle As Double
        Dim j As Integer
        Dim Lft As Double, QMOD2_D As Double, QMOD2_C As Double, D As Double
        Dim D0() As Double, D1() As Double, D2() As Double
        Dim QMOD2_new As Double, QMOD2_Old As Double
        ' Rot and the scratch arrays are sized one past the counts so loops can run from 1,
        ' leaving index 0 unused. Rot starts as all zeros and only receives the same plane
        ' rotations as the loadings.
        Dim Rot(RotRows, LastCol) As Double
        ReDim RowNorm(nRows)
        ReDim D1(nRows)
        ReDim D2(nRows)
        ReDim D0(RotRows)
        ' Cap on full sweeps over every column pair. Reaching it shows a message and stops
        ' rotating.
        MaxIter = 40
        '----------------------------------------------------
        'Norma di ogni riga
        '----------------------------------------------------
        For i = 1 To nRows
            ' A row's norm is the square root of its sum of squares. E.g. a row (3, 4) has norm 5,
            ' becomes (0.6, 0.8) below, and is multiplied back by 5 in the final restore.
            QMOD2_D = 0
            For j = 1 To LastCol
                QMOD2_D = loadings(i, j) ^ 2 + QMOD2_D
            Next
            RowNorm(i) = System.Math.Sqrt(QMOD2_D)
        Next
        'Normalizzazione per riga
        For j = 1 To LastCol
            If True Then
            End If
            For i = 1 To nRows
                ' Rows with zero norm are left as they are, so there is no division by zero. They
                ' are all zeros, so the final multiply keeps them zero.
                If RowNorm(i) <> 0 Then
                    loadings(i, j) = loadings(i, j) / RowNorm(i)
                End If
            Next
        Next
        '
        '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬
        'LIMITE D'ITERAZIONI 40
        '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬

        'Calcolo di Q della matrice
        QMOD2_D = 0
        ' The criterion is nRows times the sum of fourth powers, minus the sum over columns of
        ' each column's squared sum of squares. E.g. rows (0.6, 0.8) and (0.8, 0.6) give 2 ×
        ' 1.0784 − (1² + 1²) = 0.1568.
        For i = 1 To nRows
            For j = 1 To LastCol
                QMOD2_D = loadings(i, j) ^ 4 + QMOD2_D
            Next
        Next
        QMOD2_C = 0 : D = 0
        For j = 1 To LastCol
            For i = 1 To nRows
                QMOD2_C = loadings(i, j) ^ 2 + QMOD2_C
            Next
            D = QMOD2_C ^ 2 + D
            QMOD2_C = 0
        Next
        QMOD2_Old = nRows * QMOD2_D - D
        For Iter = 1 To MaxIter
            ' Each sweep visits every column pair once, i from the last column down and j below
            ' it. With NumFactors equal to LastCol the lower bound is column 1.
            For i = LastCol To LastCol - NumFactors + 2 Step -1
                For j = i - 1 To LastCol - NumFactors + 1 Step -1
                    For L3 As Integer = 1 To nRows
                        ' For columns a (i) and b (j), D1 and D2 hold per row u = a² − b² and v =
                        ' 2ab. The pair's rotation angle comes from their sums and cross sums.
                        D1(L3) = loadings(L3, i) ^ 2 - loadings(L3, j) ^ 2
                        D2(L3) = 2 * loadings(L3, i) * loadings(L3, j)
                    Next L3
                    QMOD2_D = 0 : QMOD2_C = 0
                    DX = 0 : DY = 0
                    For L3 As Integer = 1 To nRows
                        DX = D1(L3) + DX
                        DY = D2(L3) + DY
                    Next L3
                    QMOD2_D = 0 : QMOD2_C = 0
                    For L3 As Integer = 1 To nRows
                        QMOD2_D = D1(L3) * D1(L3) - D2(L3) * D2(L3) + QMOD2_D
                        QMOD2_C = D1(L3) * D2(L3) + QMOD2_C
                    Next L3
                    ' TAU and R are the centred sums of u² − v² and of 2uv. A quarter of their
                    ' atan2 is the angle, and atan2 keeps the right quadrant when TAU is zero or
                    ' negative.
                    TAU = QMOD2_D - (DX * DX - DY * DY) / nRows
                    R = 2 * (QMOD2_C - DX * DY / nRows)
                    Angle = 0.25 * Math.Atan2(R, TAU)
                    MAXT = Math.Cos(Angle)
                    Lft = Math.Sin(Angle)
                    ' The new column i waits in D1 because column j must be computed from the old
                    ' column i value.
                    For L3 As Integer = 1 To nRows
                        D1(L3) = loadings(L3, i) * MAXT + loadings(L3, j) * Lft
                        loadings(L3, j) = -loadings(L3, i) * Lft + loadings(L3, j) * MAXT
                        loadings(L3, i) = D1(L3)
                    Next L3
                    ' Columns i and j of Rot get the same rotation, with D0 holding the new column
                    ' i for the same reason.
                    For L3 As Integer = 1 To RotRows
                        D0(L3) = Rot(L3, i) * MAXT + Rot(L3, j) * Lft
                        Rot(L3, j) = -Rot(L3, i) * Lft + Rot(L3, j) * MAXT
                        Rot(L3, i) = D0(L3)
                    Next L3
                Next j
            Next i  'Angolo di rotazione trovato
            'Ricalcolo di Q dopo UN'ITERAZIONE
            QMOD2_D = 0
            ' The criterion is recomputed exactly as before the loop, to measure this sweep's
            ' gain.
            For i = 1 To nRows
                For j = 1 To LastCol
                    QMOD2_D = loadings(i, j) ^ 4 + QMOD2_D
                Next
            Next
            QMOD2_C = 0 : D = 0
            For j = 1 To LastCol
                For i = 1 To nRows
                    QMOD2_C = loadings(i, j) ^ 2 + QMOD2_C
                Next
                D = QMOD2_C ^ 2 + D
                QMOD2_C = 0
            Next
            QMOD2_new = nRows * QMOD2_D - D
            ' Sweeps stop once the relative gain (new − old) / new falls below 0.0001. E.g. going
            ' from 0.15 to 0.15001 gives about 0.00007, which ends the loop.
            If (QMOD2_new - QMOD2_Old) / QMOD2_new < 0.0001 Then
                Exit For
            End If
            ' Reaching the limit leaves the loop, so the restore below still runs and the
            ' loadings get their scale back.
            If Iter = MaxIter Then
                ' This branch runs on the last allowed sweep without convergence.
                MsgBox(StringTable.GetString(-1927300501))
                Exit For
            End If
            ' The new criterion becomes the baseline for the next sweep's relative gain.
            QMOD2_Old = QMOD2_new
            QMOD2_Old = nRows * QMOD2_D - D
        Next
        '
        '------------------------------------------------------
        'RIPRISTINO DELLA MATRICE (NON PIU' NORMALIZZATA PER LA RIGA)
        '------------------------------------------------------
        For j = 1 To LastCol
            For i = 1 To nRows
                ' Each row is multiplied back by its saved norm, so the rotated loadings keep
                ' their original row lengths.
                loadings(i, j) = loadings(i, j) * RowNorm(i)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Writes into result the z-score of each value at indices 0 to lastIndex, using the mean and
    ''' the sample standard deviation. E.g. for 2, 4, 6 with lastIndex 2: mean 4, squared deviations
    ''' sum to 8, deviation √(8 / 2) = 2, results −1, 0, 1.
    ''' </summary>
    Public Sub Standardize(ByRef lastIndex As Integer, ByRef values() As Double, ByRef result() As Double)
        Dim SumSq As Double
        Dim Mean As Double
        Dim StdDev As Double
        Dim Total As Double = 0, Cnt As Integer
        For Cnt = 0 To lastIndex
            Total += values(Cnt)
        Next
        Mean = Total / (lastIndex + 1)
        SumSq = 0
        For Cnt = 0 To lastIndex
            SumSq += (values(Cnt) - Mean) ^ 2
        Next
        ' lastIndex equals the count minus one, so this is the sample, not the population,
        ' standard deviation.
        StdDev = System.Math.Sqrt(SumSq / lastIndex)

        For Cnt = 0 To lastIndex
            result(Cnt) = (values(Cnt) - Mean) / StdDev
        Next Cnt
    End Sub

    ''' <summary>
    ''' Loads a table whose first column gives unit labels, lays the units out on two axes from the
    ''' distances, centres the layout on the origin and exports label and coordinates. nUnits is
    ''' overwritten with the loaded row count, so distances must cover indices 1 to that count.
    ''' </summary>
    Public Sub ExportClusterTable(ByRef nUnits As Integer, ByVal distances(,) As Double)
        DataTools.CurrentCommand = StringTable.GetString(-1927300391)
        Dim Matrix(,) As Single, ResultTable As DataTable, NumAxes As Integer, Percent As Integer
        Dim MaxX As Single, MaxY As Single, LastCol As Integer, Weights() As Double
        Dim MinX As Single, MinY As Single, RowCount As Integer, TableName As String
        Dim Labels() As String, AxisCount As Integer, MethodName As String, SavedAxes As Integer
        Dim CenterX As Single, CenterY As Single
        Dim Source As DataTable = DataTools.LoadTable(DataTools.CurrentCommand)
        RowCount = Source.Rows.Count
        ReDim Labels(RowCount)
        LastCol = Source.Columns.Count - 1
        Dim Coord(,) As Single
        Dim Found As Byte
        Dim Row As DataRow
        Dim WindowName As String

        ' Labels are 0-based by table row, while coordinates are 1-based, so the export loop pairs
        ' label r with coordinate row r + 1.
        For r As Integer = 0 To Source.Rows.Count - 1
            For c As Integer = 0 To 0
                Labels(r) = CStr(Source.Rows(r)(0))
            Next c
        Next r

        NumAxes = 2 : nUnits = RowCount : SavedAxes = NumAxes
        ReDim Coord(nUnits, NumAxes)
        ReDim Matrix(nUnits, nUnits)
        ReDim Weights(120)
        DataTools.ProgressValue = 0 : Percent = 100
        For r As Integer = 1 To nUnits
            For c As Integer = 1 To nUnits
                ' The 1-based distances are copied into the single-precision matrix that the
                ' layout routine takes.
                Matrix(r, c) = distances(r, c)
            Next c
        Next r
        MethodName = StringTable.GetString(-1927912075)
        ' Coord(1..nUnits, 1..2) receives positions for the two axes requested in NumAxes.
        SimilarityAnalyzer.OptimizeWeights(nUnits, NumAxes, Matrix, Coord, MethodName)
        AxisCount = NumAxes
        ' The bounding box starts from the first unit and widens over all units.
        MaxX = Coord(1, 1) : MinX = Coord(1, 1) : MaxY = Coord(1, 2) : MinY = Coord(1, 2)
        For r As Integer = 1 To nUnits
            For c As Integer = 1 To AxisCount
                If Coord(r, 1) > MaxX Then MaxX = Coord(r, 1)
                If Coord(r, 1) < MinX Then MinX = Coord(r, 1)
                If Coord(r, 2) > MaxY Then MaxY = Coord(r, 2)
                If Coord(r, 2) < MinY Then MinY = Coord(r, 2)
            Next c
        Next r
        CenterX = 0 : CenterY = 0
        ' The centre is the midpoint of each axis range. E.g. x from −1 to 5 gives centre 2, so x
        ' shifts to −3 to 3.
        CenterX = MaxX - (MaxX - MinX) / 2
        CenterY = MaxY - (MaxY - MinY) / 2
        For r As Integer = 1 To nUnits
            For c As Integer = 1 To 1
                Coord(r, c) = Coord(r, c) - CenterX
            Next c
        Next r
        For r As Integer = 1 To nUnits
            For c As Integer = 2 To 2
                Coord(r, c) = Coord(r, c) - CenterY
            Next c
        Next r
        WindowName = StringTable.GetString(-1927850665)
        DataTools.DropTable(WindowName)
        WindowName = StringTable.GetString(-1927850665)
        DataTools.DropTable(WindowName)
        DataTools.CurrentCommand = StringTable.GetString(-1927300572)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        ResultTable = New DataTable
        ' Three columns, label then first-axis and second-axis coordinate, matching how each row
        ' is filled below.
        ResultTable.Columns.Add(StringTable.GetString(-1927853932))
        ResultTable.Columns.Add(StringTable.GetString(-1927864981))
        ResultTable.Columns.Add(StringTable.GetString(-1927864968))
        Found = 0 '1 = trovato almeno un num positivo
        For r As Integer = 0 To nUnits - 1
            Row = ResultTable.NewRow
            Row(StringTable.GetString(-1927853932)) = Labels(r)
            Row(StringTable.GetString(-1927864981)) = Coord(r + 1, 1)
            Row(StringTable.GetString(-1927864968)) = Coord(r + 1, 2)
            ' Found records whether any unit has a positive coordinate on either axis. If none
            ' does, a message replaces the export.
            If Coord(r + 1, 1) > 0 Or Coord(r + 1, 2) > 0 Then Found = 1
            ResultTable.Rows.Add(Row)
        Next
        If Found = 0 Then
            MsgBox(StringTable.GetString(-1927300105))
        Else
            TableName = StringTable.GetString(-1927850665)
            ' Only this branch writes the table out and runs the follow-up command.
            DataTools.ExportTableToFile(ResultTable, TableName)
            WindowName = StringTable.GetString(-1927866340)
            DataTools.DropTable(WindowName)
            DataTools.CurrentCommand = StringTable.GetString(-1927300198)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            WindowName = StringTable.GetString(-1927850665)
            DataTools.DropTable(WindowName)
        End If
    End Sub

    ''' <summary>
    ''' Turns counts into row proportions, derives a symmetric matrix between rows from them, stores
    ''' its positive cells in compressed-row form and passes that to the sparse SVD for 8 factors.
    ''' Rows whose total is not positive keep all-zero proportions.
    ''' </summary>
    Public Sub BuildSparseMatrix(ByRef nUnits As Integer, ByRef rowTotals() As Integer, ByRef counts(,) As Double)
        Dim j As Integer
        Dim nPositive As Integer = 0
        Dim nEntries As Integer
        Dim Prop(nUnits, nUnits) As Double
        Dim Work(,) As Double, SingVal() As Double, SingVec(,) As Double
        Dim Offset As Integer, Dimension As Integer, Size As Integer, NumFactors As Integer, NumVectors As Integer
        Dim EntryRow() As Integer, RowPtr() As Integer, ColIdx() As Integer
        Dim Values() As Double
        Dim EntryCol() As Single, RowStart() As Single, EntryValue() As Single
        Dim i As Integer, k As Integer
        Dim p As Single, q As Single
        For r As Integer = 1 To nUnits
            For c As Integer = 1 To nUnits
                ' This is the share of row r in column c. E.g. counts 2, 0, 6 with total 8 give
                ' 0.25, 0, 0.75.
                If rowTotals(r) > 0 Then
                    Prop(r, c) = counts(r, c) / rowTotals(r)
                    If Prop(r, c) > 0 Then nPositive += 1
                End If
            Next c
        Next r
        ReDim EntryCol(nPositive), EntryValue(nPositive), RowStart(nUnits + 1)
        FileClose(2)
        i = 0 : j = 0 : k = 0
        ReDim EntryRow(nPositive)
        ' Positive proportions are collected row by row in 1-based order, with the column, value
        ' and row of each.
        For i = 1 To nUnits
            For j = 1 To nUnits
                If Prop(i, j) > 0 Then
                    k += 1
                    ' RowStart(i) keeps the 1-based position of the first entry of row i. Rows
                    ' without entries keep 0 until they take the next row's start below.
                    If RowStart(i) = 0 Then RowStart(i) = k
                    EntryCol(k) = j
                    EntryValue(k) = Prop(i, j)
                    EntryRow(k) = i
                End If
            Next j
        Next i

        RowStart(nUnits + 1) = k + 1
        ' Walking backwards, each empty row takes the next row's start, so RowStart(i + 1) −
        ' RowStart(i) is that row's entry count. E.g. rows with 2, 0 and 1 entries give RowStart
        ' 1, 3, 3, 4.
        For i = nUnits To 1 Step -1
            If RowStart(i) = 0 Then RowStart(i) = RowStart(i + 1)
        Next i
        ' ReDim without Preserve zeroes Prop, so it can now serve as the accumulator for the row
        ' pairs.
        ReDim Work(nUnits, nUnits), Prop(nUnits, nUnits) : nEntries = 0

        ' Each entry of row r is matched with entries of later rows in the same column, and
        ' 2√(a·b) is subtracted. Only cells with EntryRow(q) above r change, so the diagonal and
        ' lower triangle stay zero here.
        For r As Integer = 1 To nUnits - 1
            For p = RowStart(r) To RowStart(r + 1) - 1
                For q = RowStart(r + 1) To nPositive
                    If q > nPositive Then Exit For
                    If EntryCol(p) = EntryCol(q) Then
                        Prop(r, EntryRow(q)) = Prop(r, EntryRow(q)) - 2 * Math.Sqrt(CDbl(EntryValue(p)) * EntryValue(q))
                    End If
                Next q
            Next p
        Next r
        Dim RowSum(nUnits) As Double
        For i = 1 To nUnits
            For n As Integer = CInt(RowStart(i)) To CInt(RowStart(i + 1)) - 1
                RowSum(i) += EntryValue(n)
            Next n
        Next i
        ' Adding both row sums leaves, for i < j, the sum over columns of (√a_ic − √a_jc)²,
        ' because each shared column already lost 2√(a_ic·a_jc). E.g. rows (0.25, 0.75) and (1,
        ' 0): 1 + 1 − 2√0.25 = 1.
        For i = 1 To nUnits - 1
            For j = i + 1 To nUnits
                Prop(i, j) += RowSum(i) + RowSum(j)
            Next j
        Next i
        nEntries = 0
        For i = 1 To nUnits
            For j = 1 To nUnits
                ' Upper-triangle cells are scaled by 1/√2 and every cell is mirrored, so Prop ends
                ' symmetric with a zero diagonal.
                If j > i Then Prop(i, j) = 1 / Math.Sqrt(2) * Prop(i, j)
                Prop(j, i) = Prop(i, j)
                If Prop(i, j) > 0 Or CLng(Prop(j, i)) <> 0 Then
                    nEntries += 1
                End If
            Next j
        Next i

        k = 0
        ReDim EntryCol(nEntries), EntryValue(nEntries), RowStart(nUnits + 1) 'codice duplicato x non invertire le righe cn le colonne
        i = 0 : j = 0
        ' The 1-based entry list is rebuilt from the symmetric matrix, keeping only positive cells
        ' and filling empty rows as before.
        For i = 1 To nUnits
            For j = 1 To nUnits
                If Prop(i, j) > 0 Then
                    k += 1
                    If RowStart(i) = 0 Then RowStart(i) = k
                    EntryCol(k) = j
                    EntryValue(k) = Prop(i, j)
                End If
            Next j
        Next i
        RowStart(nUnits + 1) = k + 1
        For i = nUnits To 1 Step -1
            If RowStart(i) = 0 Then RowStart(i) = RowStart(i + 1)
        Next i
        Dimension = nUnits
        '''''''''''''''''''''''''''''''''''''
        '   S V D Call
        '''''''''''''''''''''''''''''''''''''
        NumFactors = 8 : NumVectors = 8
        ' FactorCount is shared through DataTools and sizes the SVD outputs, with FactorCount − 1
        ' as the last vector index in SingVec.
        DataTools.FactorCount = NumFactors
        ReDim RowPtr(nUnits), ColIdx(nEntries - 1), Values(nEntries - 1)
        Offset = 0
        ' Converts to 0-based compressed rows: column indices drop by one, and RowPtr(n) =
        ' RowStart(n + 1) − 1, so RowPtr(nUnits) is the stored entry count. E.g. RowStart 1, 3, 3,
        ' 4 becomes RowPtr 0, 2, 2, 3.
        For n As Integer = 0 To nEntries - 1
            ColIdx(n) = CInt(EntryCol(n + 1) - 1)
            Values(n) = EntryValue(n + 1)
        Next n
        For n As Integer = 0 To nUnits
            RowPtr(n) = CInt(RowStart(n + 1) - 1)
        Next n
        Size = nUnits
        ReDim SingVal(DataTools.FactorCount), SingVec(DataTools.FactorCount - 1, Size)
        AnalysisSolver.SparseSvd(Size, Size, nEntries, ColIdx, RowPtr, Values, SingVal, SingVec)
    End Sub

    ''' <summary>
    ''' Centra ogni colonna della matrice sulla sua media; le colonne costanti vanno a zero.
    ''' result is the nCols by nCols covariance matrix of the centred columns.
    ''' </summary>
    Public Sub ProjectMatrixRows(ByVal data(,) As Double, ByVal nRows As Integer, ByVal nCols As Integer, ByRef result(,) As Double)
        Dim i As Integer = 0, j As Integer, k As Integer = 0
        Dim IsConstant() As Boolean, Means() As Double
        Dim Weight As Double = 0
        Means = New Double() {}
        Dim FirstRow() As Double = New Double() {}
        IsConstant = New Boolean() {} : j = 0
        ' Centring happens on a copy, so the caller's array keeps its values.
        data = CType(data.Clone(), Double(,))
        ReDim result(-1, -1)
        ' With zero or one row there is no usable n − 1 divisor, so the result is an nCols by
        ' nCols zero matrix.
        If nRows <= 1 Then
            ReDim result(nCols - 1, nCols - 1)
            For i = 0 To nCols - 1
                For k = 0 To nCols - 1
                    result(i, k) = 0
                Next
            Next
        Else
            ReDim Means(nCols - 1), FirstRow(nCols - 1), IsConstant(nCols - 1)  '3 arrays
            ReDim result(nCols - 1, nCols - 1)
            For i = 0 To nCols - 1
                Means(i) = 0           ' zero mean initialisation
                IsConstant(i) = True   ' flag iniziale
            Next
            For j = 0 To nCols - 1
                FirstRow(j) = data(0, j)
            Next
            ' Means accumulate each value times 1/nRows, so no final division is needed.
            Weight = Convert.ToDouble(1) / Convert.ToDouble(nRows)
            'START OF ITERATION
            For i = 0 To nRows - 1
                For j = 0 To nCols - 1
                    Means(j) = Means(j) + (Weight * data(i, j))
                Next
                For k = 0 To nCols - 1
                    ' A column stays flagged constant only while every row equals the first row's
                    ' value.
                    IsConstant(k) = (IsConstant(k) AndAlso Convert.ToDouble(data(i, k)) = Convert.ToDouble(FirstRow(k)))
                Next
            Next
            'Centre each column
            For i = 0 To nRows - 1
                For j = 0 To nCols - 1
                    data(i, j) = data(i, j) - Means(j)
                Next
                For k = 0 To nCols - 1
                    ' Constant columns are forced to exactly zero, so rounding in the mean leaves
                    ' no tiny residues.
                    If IsConstant(k) Then data(i, k) = 0
                Next
            Next
            ' result gets the covariance of the centred columns: the summed products divided by nRows - 1.
            For j = 0 To nCols - 1
                For k = 0 To nCols - 1
                    For i = 0 To nRows - 1
                        ' E.g. a column (1, 3) has mean 2, centres to (−1, 1) and gets variance (1
                        ' + 1) / 1 = 2.
                        result(j, k) = result(j, k) + data(i, j) * data(i, k) / (nRows - 1)
                    Next
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Estrae il livello di percentile dalla DISTRIBUZIONE delle UNITA nella mappa fattoriale
    ''' Only relative frequencies (count\sum[count])
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="values">Distribuzione unità sugli assi</param>
    ''' <param name="value">Livello percentile</param>
    ''' <returns>Il livello percentile base sull'area\frequenza N</returns>
    Public Function PercentileRank(Of T As IComparable(Of T))(values As IEnumerable(Of T), value As T) As Decimal
        Dim Below As Integer = 0
        Dim Equal As Integer = 0
        Dim Total As Integer = 0
        ' Values below and equal to value are counted in one pass. The rank is (below + half the
        ' equal count) × 100 / total, e.g. 1, 2, 2, 3 with value 2 gives (1 + 1) × 100 / 4 = 50.
        For Each item As T In values
            Dim IsMatch As Boolean = (item.CompareTo(value) < 0)
            If IsMatch = True Then Interlocked.Increment(Below)
            IsMatch = (item.CompareTo(value) = 0)
            If IsMatch = True Then Interlocked.Increment(Equal)
            Interlocked.Increment(Total)
        Next
        Dim Rank As Decimal = CDec((((Below + (CDec(0.5) * Equal))) * 100) / Total)
        Return Rank
    End Function

    ''' <summary>
    ''' Percentile dei valori con interpolazione lineare
    ''' </summary>
    Public Function Percentile(values As IEnumerable(Of Double), level As Double) As Double
        ' Sorts a copy of the values in ascending order. level is a fraction from 0 to 1, not a
        ' percentage, and maps to position level × (count − 1).
        Dim Sorted As Double() = values.ToArray()
        Array.Sort(Sorted)
        Dim Fraction As Double
        Dim Index As Integer
        Dim Result As Double
        Dim Position As Double = level * (Sorted.Length - 1)
        Index = CInt(Fix(Position)) 'Rounded down
        Fraction = Position - Index
        ' The result interpolates between the two neighbouring sorted values, and at the top
        ' position the last value is returned. E.g. 10, 20, 30, 40 at 0.5: position 1.5 gives 20 ×
        ' 0.5 + 30 × 0.5 = 25, while 1.0 gives 40.
        Dim HasNext As Boolean = (Index + 1 < Sorted.Length)
        If HasNext = True Then
            Result = (Sorted(Index) * (1 - Fraction)) + (Sorted(Index + 1) * Fraction)
        Else
            Result = Sorted(Index)
        End If
        Return Result
    End Function

End Module
