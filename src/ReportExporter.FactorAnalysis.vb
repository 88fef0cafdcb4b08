' Runs a truncated sparse SVD on a square matrix read as (column, row, value) rows and exports the
' first eleven vector components of each item as a labelled table. RunAnalysis reads the item
' count and per-item values, scales each entry according to DataTools.Metodo, packs the entries
' into compressed-column arrays, scales each column to unit length and calls
' AnalysisSolver.SparseSvd. For Metodo 1 it then rotates the loadings, exports them with row sums
' of squares and builds a symmetric distance matrix for clustering; for Metodo 3 it writes a
' three-column text file. BuildAnalysisTable repeats the packing, column scaling, SVD and first
' export on a caller-supplied table, without per-method scaling. Both methods go through
' DataTools.CurrentCommand and set DataTools.NSup, and the SVD output must exist before labels are
' attached.
Imports System.Math

Partial Module ReportExporter
    Public Sub RunAnalysis()
        ' The scalar read here is the item count; it becomes both the matrix dimension dyData and
        ' the size of the per-item array Righe.
        DataTools.CurrentCommand = StringTable.GetString(-1927866208)
        DataTools.ScalarResult = 0
        DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

        Dim i, k As Integer
        Dim dxData As Integer
        Dim dyData As Integer = CInt(DataTools.ScalarResult)
        Dim NumObject As Integer = CInt(DataTools.ScalarResult)
        Dim mx, my, dxTran, Dimension As Integer
        ' Righe has NumObject+1 slots, and rows of DbR fill it by position starting at 0, so item
        ' n (1-based in DbM) is found at Righe(n-1).
        Dim Righe(NumObject) As Integer
        Dim DbR, DbM As Data.DataTable

        DataTools.CurrentCommand = StringTable.GetString(-1927302788)
        DbR = DataTools.ReadTable(DataTools.CurrentCommand)
        For k = 0 To DbR.Rows.Count - 1
            Righe(k) = DbR.Rows(k)(1)
        Next

        If DataTools.Metodo = 1 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927301435)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927301589)
        End If
        ' Metodo 1 and the other methods read their matrix entries with different queries, but
        ' both give rows of (column id, row id, value) with 1-based ids.
        DbM = DataTools.ReadTable(DataTools.CurrentCommand)
        dxData = DbM.Rows.Count

        ' sort row for ascending index
        Dim NrItemsXSort(dxData - 1) As Integer
        Dim Mrow(dxData - 1) As Double
        Dim StartPos(dyData) As Integer
        Dim ColIndex(dyData) As Integer

        ' One pass both counts entries per column id and converts each row id to 0-based; together
        ' with StartPos this forms a compressed sparse column layout, which only holds if DbM rows
        ' arrive sorted by column id.
        For i = 0 To DbM.Rows.Count - 1
            ColIndex(DbM.Rows(i)(0)) += 1
            NrItemsXSort(i) = DbM.Rows(i)(1) - 1
            Mrow(i) = DbM.Rows(i)(2)
            If DataTools.Metodo = 1 Then
                ' Metodo 1 divides each entry by sqrt(Righe of its column item) times sqrt(Righe
                ' of its row item); for example a value of 6 with Righe values 4 and 9 becomes
                ' 6/(2*3) = 1.
                Mrow(i) = Mrow(i) / (Sqrt(Righe(DbM.Rows(i)(0) - 1)) * Sqrt(Righe(DbM.Rows(i)(1) - 1)))
            Else
                ' Other methods subtract the column item's Righe value instead; a value of 6 with
                ' Righe 4 becomes 2.
                Mrow(i) = Mrow(i) - Righe(DbM.Rows(i)(0) - 1)
            End If
        Next

        ' StartPos(i) is where 0-based column i begins in Mrow; because column ids are 1-based,
        ' StartPos(k) sums the counts of ids 1..k, and ColIndex(0) is never used. With counts 2,
        ' 3, 1 for three columns, StartPos becomes 0, 2, 5, 6.
        StartPos(0) = 0
        For k = 1 To dyData - 1
            If k = 1 Then
                StartPos(k) = ColIndex(k)
            Else
                StartPos(k) = ColIndex(k) + StartPos(k - 1)
            End If
        Next
        ' The closing pointer equals the entry count, so the loops over StartPos(i) to
        ' StartPos(i+1)-1 cover the last column too.
        StartPos(dyData) = dxData
        ' end prepare sort

        ' Column sum square
        Dim SqrtVal(dyData) As Single
        ' Each column is scaled to unit Euclidean length; for example, column values 3 and 4 give
        ' a sum of squares of 25 and become 0.6 and 0.8.
        mx = dyData
        Try
            For i = 0 To mx - 1
                For k = StartPos(i) To StartPos(i + 1) - 1
                    SqrtVal(i) += Mrow(k) ^ 2
                Next
            Next

            For i = 0 To mx - 1
                For k = StartPos(i) To StartPos(i + 1) - 1
                    ' SqrtVal is Single, so the norm is computed at single precision even though
                    ' Mrow is Double.
                    Mrow(k) /= Sqrt(SqrtVal(i))
                    ' A column whose entries are all zero gives 0/0 = NaN; such entries are
                    ' replaced by the small constant 0.0005 rather than left as NaN.
                    If Double.IsNaN(Mrow(k)) Then
                        Mrow(k) = 0.0005
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        'Get eigenvalues

        dxTran = 0
        ' NSup is the number of vectors requested from the solver, while dxTran is how many of
        ' them are exported; both are 11 for Metodo 1, and 50 are requested but only 11 are used
        ' otherwise.
        If DataTools.Metodo = 1 Then
            DataTools.NSup = 11
            dxTran = DataTools.NSup
        Else
            DataTools.NSup = 50
            dxTran = 11
        End If

        Dimension = mx
        Dim ValueArr(DataTools.NSup) As Double
        Dim AppIdx(DataTools.NSup - 1, Dimension) As Double
        ' The solver receives the column-normalized matrix as nonzero count, row indexes, column
        ' start pointers and values; it fills ValueArr and AppIdx, where AppIdx(i, k) is read
        ' below as component k of vector i.
        AnalysisSolver.SparseSvd(Dimension, Dimension, dxData, NrItemsXSort, StartPos, Mrow, ValueArr, AppIdx)

        DataTools.CurrentCommand = StringTable.GetString(-1927821881)
        Dim DbL As Data.DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
        ' Labels are matched to items by row position; if the label query returns fewer than mx
        ' rows, the remaining labels stay Nothing.
        Dim label(mx) As String
        For i = 0 To DbL.Rows.Count - 1
            label(i) = DbL.Rows(i)(0)
        Next

        ' The target table is dropped and recreated by a command before the new rows are built, so
        ' each run replaces the previous export.
        DataTools.DropTable(StringTable.GetString(-1927808490))
        DataTools.CurrentCommand = StringTable.GetString(-1927301242)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim DbM1 As Data.DataTable
        DbM1 = New Data.DataTable
        ' The first column holds the label and the next eleven hold one rounded vector component
        ' each, matching XEigNew indexes 0 to 10.
        DbM1.Columns.Add(StringTable.GetString(-1927820605), System.Type.GetType(StringTable.GetString(-1927862110)))
        DbM1.Columns.Add(StringTable.GetString(-1927820585), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927864981), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927864968), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927820581), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301337), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301324), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301319), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301938), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301933), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301920), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301899), System.Type.GetType(StringTable.GetString(-1927815541)))

        Dim XEigNew(Dimension, dxTran - 1) As Double
        Dim rw As Data.DataRow
        For k = 0 To Dimension - 1
            For i = 0 To dxTran - 1
                ' Components are rounded to five decimals before export, and the rounded values
                ' are reused for the rotation below.
                XEigNew(k, i) = Round(AppIdx(i, k), 5)
            Next
            rw = DbM1.NewRow
            rw(StringTable.GetString(-1927820605)) = label(k)
            rw(StringTable.GetString(-1927820585)) = XEigNew(k, 0)
            rw(StringTable.GetString(-1927864981)) = XEigNew(k, 1)
            rw(StringTable.GetString(-1927864968)) = XEigNew(k, 2)
            rw(StringTable.GetString(-1927820581)) = XEigNew(k, 3)
            rw(StringTable.GetString(-1927301337)) = XEigNew(k, 4)
            rw(StringTable.GetString(-1927301324)) = XEigNew(k, 5)
            rw(StringTable.GetString(-1927301319)) = XEigNew(k, 6)
            rw(StringTable.GetString(-1927301938)) = XEigNew(k, 7)
            rw(StringTable.GetString(-1927301933)) = XEigNew(k, 8)
            rw(StringTable.GetString(-1927301920)) = XEigNew(k, 9)
            rw(StringTable.GetString(-1927301899)) = XEigNew(k, 10)
            DbM1.Rows.Add(rw)
        Next
        Dim strTabName As String = StringTable.GetString(-1927808490)
        ' The export runs before the table is dropped at the end of the method, so the data goes
        ' out before that cleanup.
        DataTools.ExportTableToFile(DbM1, strTabName)

        my = dxTran
        mx = Dimension
        Dim ValueVec(mx, my) As Double

        If DataTools.Metodo = 1 Then
            ' Mrow2 is a 1-based copy of the rounded loadings (items by components), the layout
            ' JacobiRotate receives along with the component and item counts.
            Dim Mrow2(mx, my) As Double
            For k = 1 To Dimension
                For i = 1 To dxTran
                    Mrow2(k, i) = XEigNew(k - 1, i - 1)
                Next
            Next

            JacobiRotate(dxTran, Dimension, Mrow2)

            Dim SumSq(mx) As Double
            Dim r, c As Integer
            ' SumSq(r) is the sum of squared rotated loadings across all components of item r; for
            ' example, loadings 0.6 and 0.8 give 1.0.
            For r = 1 To mx
                For c = 1 To my
                    SumSq(r) += Mrow2(r, c) ^ 2
                Next
            Next

            DataTools.DropTable(StringTable.GetString(-1927301893))
            DataTools.CurrentCommand = StringTable.GetString(-1927301996)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            Dim DbM2 As Data.DataTable
            DbM2 = New Data.DataTable
            DbM2.Columns.Add(StringTable.GetString(-1927820605), System.Type.GetType(StringTable.GetString(-1927862110)))
            DbM2.Columns.Add(StringTable.GetString(-1927302094), System.Type.GetType(StringTable.GetString(-1927815541)))
            DbM2.Columns.Add(StringTable.GetString(-1927864981), System.Type.GetType(StringTable.GetString(-1927815541)))
            DbM2.Columns.Add(StringTable.GetString(-1927864968), System.Type.GetType(StringTable.GetString(-1927815541)))
            DbM2.Columns.Add(StringTable.GetString(-1927820581), System.Type.GetType(StringTable.GetString(-1927815541)))
            DbM2.Columns.Add(StringTable.GetString(-1927301337), System.Type.GetType(StringTable.GetString(-1927815541)))
            DbM2.Columns.Add(StringTable.GetString(-1927301324), System.Type.GetType(StringTable.GetString(-1927815541)))
            DbM2.Columns.Add(StringTable.GetString(-1927301319), System.Type.GetType(StringTable.GetString(-1927815541)))
            DbM2.Columns.Add(StringTable.GetString(-1927301938), System.Type.GetType(StringTable.GetString(-1927815541)))
            DbM2.Columns.Add(StringTable.GetString(-1927301933), System.Type.GetType(StringTable.GetString(-1927815541)))
            DbM2.Columns.Add(StringTable.GetString(-1927301920), System.Type.GetType(StringTable.GetString(-1927815541)))
            DbM2.Columns.Add(StringTable.GetString(-1927301899), System.Type.GetType(StringTable.GetString(-1927815541)))

            ' Each exported row carries the label, the row's SumSq, and rotated components 1 to
            ' 10; the eleventh rotated column is not written to this table.
            For k = 1 To mx
                rw = DbM2.NewRow
                rw(StringTable.GetString(-1927820605)) = label(k - 1)
                rw(StringTable.GetString(-1927302094)) = SumSq(k)
                rw(StringTable.GetString(-1927864981)) = Mrow2(k, 1)
                rw(StringTable.GetString(-1927864968)) = Mrow2(k, 2)
                rw(StringTable.GetString(-1927820581)) = Mrow2(k, 3)
                rw(StringTable.GetString(-1927301337)) = Mrow2(k, 4)
                rw(StringTable.GetString(-1927301324)) = Mrow2(k, 5)
                rw(StringTable.GetString(-1927301319)) = Mrow2(k, 6)
                rw(StringTable.GetString(-1927301938)) = Mrow2(k, 7)
                rw(StringTable.GetString(-1927301933)) = Mrow2(k, 8)
                rw(StringTable.GetString(-1927301920)) = Mrow2(k, 9)
                rw(StringTable.GetString(-1927301899)) = Mrow2(k, 10)
                DbM2.Rows.Add(rw)
            Next
            strTabName = StringTable.GetString(-1927301893)
            DataTools.ExportTableToFile(DbM2, strTabName)

            DataTools.DropTable(StringTable.GetString(-1927301690))
            DataTools.CurrentCommand = StringTable.GetString(-1927301676)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927866340))
            DataTools.CurrentCommand = StringTable.GetString(-1927301721)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1927300391)
            Dim DbC As Data.DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
            my = DbC.Rows.Count
            mx = DbC.Columns.Count - 1
            ' Only fields 1 to 3 of each DbC row are copied, into 1-based rows and columns of
            ' Mdata; field 0 is skipped.
            Dim Mdata(my, mx) As Double
            Dim Dist(my, my) As Double
            For i = 0 To DbC.Rows.Count - 1
                Mdata(i + 1, 1) = DbC.Rows(i)(1)
                Mdata(i + 1, 2) = DbC.Rows(i)(2)
                Mdata(i + 1, 3) = DbC.Rows(i)(3)
            Next

            ComputeEuclideanDistances(my, mx, Mdata, Dist)

            ' For every i and k this copies Dist(i, k) into Dist(k, i); entries below the diagonal
            ' take the values above it, and entries above it are written back unchanged, so the
            ' matrix becomes symmetric from its upper triangle.
            For i = 1 To my
                For k = 1 To my
                    Dist(k, i) = Dist(i, k)
                Next
            Next
            ExportClusterTable(my, Dist)
        End If

        If DataTools.Metodo = 3 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927300450)
            Dim DbX As Data.DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
            Dim gx As Integer = DbX.Rows.Count
            Dim gy As Integer = 3
            For i = 0 To DbX.Rows.Count - 1
                For k = 1 To gy
                    ' ValueVec is filled with 1-based indexes from the first three fields of each
                    ' DbX row; gy is fixed at 3.
                    ValueVec(i + 1, k) = DbX.Rows(i)(k)
                Next
            Next

            DataTools.DeleteFile(DataTools.Output & StringTable.GetString(-1927861738))
            Try
                Dim fileName As String = DataTools.Output & StringTable.GetString(-1927861738)
                DataTools.DeleteFile(fileName)
                ' The file is opened in append mode but deleted just before, so it holds only this
                ' run's output: a header line with the row count, separator and column count, then
                ' one line per row.
                Using sw As New IO.StreamWriter(fileName, True)
                    Dim writeRow As String
                    Dim i2, k2 As Integer
                    sw.WriteLine(gx & StringTable.GetString(-1927846139) & gy)
                    For i2 = 1 To gx
                        writeRow = String.Empty
                        For k2 = 1 To gy
                            ' Each value is formatted, has one substring replaced by another, and
                            ' is followed by the separator, so every data line ends with a
                            ' trailing separator.
                            writeRow &= Replace(Format(ValueVec(i2, k2), StringTable.GetString(-1927843418)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)) & StringTable.GetString(-1927846139)
                        Next
                        sw.WriteLine(writeRow)
                    Next
                    sw.Close()
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            DataTools.DimC2 = gy
            DataTools.DimData2 = 5
            ' InsBuf1 is allocated for 5 rows by 3 columns, matching DimData2 and DimC2, and is
            ' passed to DB_Inserisce without being filled here, so it holds only zeros.
            Dim InsBuf1(DataTools.DimData2, DataTools.DimC2) As Double

            ArrayHelper.DB_Inserisce(DataTools.DimData2, InsBuf1)
        End If

        ' Five tables, including the ones exported above, are dropped at the end whether or not a
        ' method-specific branch ran.
        DataTools.DropTable(StringTable.GetString(-1927300533))
        DataTools.DropTable(StringTable.GetString(-1927808490))
        DataTools.DropTable(StringTable.GetString(-1927301893))
        DataTools.DropTable(StringTable.GetString(-1927301690))
        DataTools.DropTable(StringTable.GetString(-1927300507))
    End Sub

    ''' <summary>
    ''' Builds the same normalized compressed-column matrix as RunAnalysis from a caller-supplied
    ''' DbM, with dyData as the item count. Unlike RunAnalysis, it applies no Righe-based scaling
    ''' and always requests 11 vectors. It then exports labelled, rounded components to the same
    ''' table name that RunAnalysis uses, so the two methods overwrite each other's output.
    ''' </summary>
    Public Sub BuildAnalysisTable(ByRef DbM As Data.DataTable, ByRef dyData As Integer)
        Dim i, k, mx, dxTran, Dimension As Integer
        Dim dxData As Integer = DbM.Rows.Count

        ' sort row for ascending index
        Dim NrItemsXSort(dxData - 1) As Integer
        Dim Mrow(dxData - 1) As Double
        Dim StartPos(dyData) As Integer
        Dim ColIndex(dyData) As Integer

        For i = 0 To DbM.Rows.Count - 1
            ' As in RunAnalysis, column ids must be 1-based and rows sorted by column id for
            ' StartPos to address each column's entries.
            ColIndex(DbM.Rows(i)(0)) += 1
            NrItemsXSort(i) = DbM.Rows(i)(1) - 1
            Mrow(i) = DbM.Rows(i)(2)
        Next

        StartPos(0) = 0
        For k = 1 To dyData - 1
            If k = 1 Then
                StartPos(k) = ColIndex(k)
            Else
                StartPos(k) = ColIndex(k) + StartPos(k - 1)
            End If
        Next
        StartPos(dyData) = dxData
        ' end prepare sort

        ' Column sum square
        Dim SqrtVal(dyData) As Single
        mx = dyData
        Try
            For i = 0 To mx - 1
                For k = StartPos(i) To StartPos(i + 1) - 1
                    SqrtVal(i) += Mrow(k) ^ 2
                Next
            Next

            For i = 0 To mx - 1
                For k = StartPos(i) To StartPos(i + 1) - 1
                    Mrow(k) /= Sqrt(SqrtVal(i))
                    ' All-zero columns produce NaN here, and each such entry is set to 0.0005.
                    If Double.IsNaN(Mrow(k)) Then
                        Mrow(k) = 0.0005
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        'Get eigenvalues

        dxTran = 0
        DataTools.NSup = 11
        dxTran = DataTools.NSup

        Dimension = mx
        Dim ValueArr(DataTools.NSup) As Double
        Dim AppIdx(DataTools.NSup - 1, Dimension) As Double
        ' The ByRef DbM and dyData are only read here, never reassigned, so the caller's values
        ' come back unchanged.
        AnalysisSolver.SparseSvd(Dimension, Dimension, dxData, NrItemsXSort, StartPos, Mrow, ValueArr, AppIdx)

        DataTools.CurrentCommand = StringTable.GetString(-1927821881)
        Dim DbL As Data.DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
        Dim label(mx) As String
        For i = 0 To DbL.Rows.Count - 1
            label(i) = DbL.Rows(i)(0)
        Next

        DataTools.DropTable(StringTable.GetString(-1927808490))
        DataTools.CurrentCommand = StringTable.GetString(-1927301242)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim DbM1 As Data.DataTable
        DbM1 = New Data.DataTable
        DbM1.Columns.Add(StringTable.GetString(-1927820605), System.Type.GetType(StringTable.GetString(-1927862110)))
        DbM1.Columns.Add(StringTable.GetString(-1927820585), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927864981), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927864968), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927820581), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301337), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301324), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301319), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301938), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301933), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301920), System.Type.GetType(StringTable.GetString(-1927815541)))
        DbM1.Columns.Add(StringTable.GetString(-1927301899), System.Type.GetType(StringTable.GetString(-1927815541)))

        Dim XEigNew(Dimension, dxTran - 1) As Double
        Dim rw As Data.DataRow
        For k = 0 To Dimension - 1
            For i = 0 To dxTran - 1
                XEigNew(k, i) = Round(AppIdx(i, k), 5)
            Next
            rw = DbM1.NewRow
            rw(StringTable.GetString(-1927820605)) = label(k)
            rw(StringTable.GetString(-1927820585)) = XEigNew(k, 0)
            rw(StringTable.GetString(-1927864981)) = XEigNew(k, 1)
            rw(StringTable.GetString(-1927864968)) = XEigNew(k, 2)
            rw(StringTable.GetString(-1927820581)) = XEigNew(k, 3)
            rw(StringTable.GetString(-1927301337)) = XEigNew(k, 4)
            rw(StringTable.GetString(-1927301324)) = XEigNew(k, 5)
            rw(StringTable.GetString(-1927301319)) = XEigNew(k, 6)
            rw(StringTable.GetString(-1927301938)) = XEigNew(k, 7)
            rw(StringTable.GetString(-1927301933)) = XEigNew(k, 8)
            rw(StringTable.GetString(-1927301920)) = XEigNew(k, 9)
            rw(StringTable.GetString(-1927301899)) = XEigNew(k, 10)
            DbM1.Rows.Add(rw)
        Next
        Dim strTabName As String = StringTable.GetString(-1927808490)
        DataTools.ExportTableToFile(DbM1, strTabName)
    End Sub

End Module
