' Builds word-to-word similarity matrices from co-occurrence counts, exports them as tables, then
' places the words on a two-dimensional map by iterative stress reduction and writes a text report
' to a CSV file. SaveReport drives the work: it loads counts and frequencies, turns them into the
' index selected by dqw, derives dissimilarity profiles, then calls OptimizeWeights and
' AppendDistanceTable. OptimizeWeights starts ExportBuffer afresh with its stress log,
' AppendDistanceTable appends the centred coordinates, and SaveReport writes the buffer to disk
' and clears it, so the three must run in that order. The loop counters i, j and k are module
' fields shared by all three methods, so each call overwrites the counters of its caller.
Imports System.IO

Module SimilarityAnalyzer
    ''' <summary>
    ''' Shared loop counters: every method here loops on them, so no caller may keep a loop running
    ''' on i, j or k across a call into another method of this module.
    ''' </summary>
    Private i As Integer
    Private j As Integer
    Private k As Integer
    Private Nc As Integer
    Private Nr As Integer
    Private nt As Integer
    Private Ndim As Integer
    Private it As Long
    Private itmax As Long
    Private Stress As Double
    Private MDPc As Double
    Private Numeratore_ALS As Double
    Private Stressref As Double
    Private Minimos_ALS As Double
    ''' <summary>
    ''' These per-pair terms of the coordinate update are Single, so part of each step is computed
    ''' in single precision even though the accumulators are Double.
    ''' </summary>
    Private Denominatore_ALS_sup As Single
    Private Denominatore_ALS_inf As Single
    Private Xj_Xk As Single
    Private Xj_Xk_quad As Single
    Private sValore As String

    ''' <summary>
    ''' Similarity indices among words, tables, multidimensional scaling and text report
    ''' </summary>
    Public Sub SaveReport(ByRef File_Name_No_Ext As String)
        ' Freq_Tot sums all word frequencies and serves as the total count for the
        ' mutual-information index.
        Dim Freq_Tot As Integer
        '......matrice delle co-occorrenze
        CurrentCommand = StringTable.bst(-1927825647)
        Dim myData1 As DataTable
        ' Each row holds the word in column 0 and its co-occurrence counts in columns 1..Nc, with
        ' columns in the same order as the rows, so the row count also gives the column count.
        myData1 = GetDataTable(CurrentCommand)
        Nc = myData1.Rows.Count
        Nr = Nc
        nt = Nc
        ' Arrays are used 1-based; index 0 stays unused throughout.
        Dim Indice(Nr, nt) As Single
        '......array di vocaboli associati ai numeri
        Dim FC(Nr) As String
        Dim DV(Nr) As String
        Dim freq_origine(Nr, nt) As Single
        Dim FM(Nr) As Single
        Try
            ' Table row i becomes entry i+1. Diagonal cells are skipped, so Indice(i,i) stays 0,
            ' which keeps self-pairs out of later thresholds and sums.
            For i = 0 To Nc - 1
                FC(i + 1) = CStr(myData1.Rows(i)(0))
                DV(i + 1) = CStr(myData1.Rows(i)(0))
                For j = 1 To Nc
                    If i + 1 <> j Then
                        Indice(i + 1, j) = CSng(myData1.Rows(i)(j))
                    End If
                Next
            Next
        Catch myError As Exception
            ' After the message, processing continues with whatever rows were read.
            MessageBox.Show(myError.Message)
        End Try
        FM = New Single(Nc) {}
        Dim myDatas1 As New DataTable
        If drm = 0 Then
            CurrentCommand = StringTable.bst(-1927335181)
        Else
            CurrentCommand = StringTable.bst(-1927335328)
        End If
        ''....totale vocaboli
        myDatas1 = GetDataTable(CurrentCommand)
        ' Frequencies are matched to words by row position, so this query must return the words in
        ' the same order as the co-occurrence table.
        For i = 0 To Nc - 1
            FM(i + 1) = CSng(myDatas1.Rows(i)(1))
            Freq_Tot = Freq_Tot + FM(i + 1)
            'FM = somma singola delle frequenze d'uso del vocabolo
        Next
        ' Converts each off-diagonal count into the index selected by dqw. With count 2, FM(i)=8
        ' and FM(j)=2: case 1 gives 2/(√8·√2)=0.5, case 2 gives 4/(4+0+6)=0.4, case 3 gives
        ' 2/(8+2−2)=0.25 and case 4 gives 2²/(8·2)=0.25.
        For i = 1 To Nc
            For j = 1 To Nc
                If i <> j Then
                    Select Case dqw
                        Case 1 : Indice(i, j) = Indice(i, j) / (Math.Sqrt(FM(i)) * Math.Sqrt(FM(j)))
                        '.....Dice
                        Case 2 : Indice(i, j) = 2 * Indice(i, j) / (2 * Indice(i, j) + ((FM(j) - Indice(i, j)) + (FM(i) - Indice(i, j))))
                        '.....Jaccard 
                        Case 3 : Indice(i, j) = Indice(i, j) / (FM(i) + (FM(j) - Indice(i, j)))
                        Case 4 : Indice(i, j) = (Indice(i, j) ^ 2) / (FM(i) * FM(j))
                        ' Divides by whatever ReportExporter.SmallerFrequency returns for the two
                        ' frequencies rounded to integers.
                        Case 5 : Indice(i, j) = Indice(i, j) / ReportExporter.SmallerFrequency(CInt(FM(i)), CInt(FM(j)))
                        '.........mutua informazione
                        Case 6
                            ' Computes log2(p_ij/(p_i·p_j)) divided by −log2 p_ij, with every
                            ' probability taken over Freq_Tot. With count 2, FM 8 and 2, and
                            ' Freq_Tot 100: log2(0.02/0.0016)=3.64 and −log2 0.02=5.64, giving
                            ' about 0.65. Zero counts stay 0 because the logarithm is undefined
                            ' there.
                            If Indice(i, j) > 0 Then
                                Indice(i, j) = (Math.Log((Indice(i, j) / Freq_Tot) / ((FM(i) / Freq_Tot) * (FM(j) / Freq_Tot))) / Math.Log(2)) / (-(Math.Log(Indice(i, j) / Freq_Tot) / Math.Log(2)))
                            End If
                        Case Else
                            Indice(i, j) = (Indice(i, j) ^ 2) / (FM(i) * FM(j))
                    End Select
                    ' freq_origine holds the dissimilarity 1 − index; its diagonal is never set
                    ' and stays 0.
                    freq_origine(i, j) = 1 - Indice(i, j)
                End If
            Next
        Next

        'Qui si ricalcola la matrice come prodotto dei vettori normalizzati
        If dqw = 7 Then
            Dim Indice_1(Nc) As Double
            '.....copia simmetrica
            For i = 1 To Nc
                For j = 1 To Nc
                    ' By the time row i is reached, its entries left of the diagonal have already
                    ' been overwritten from earlier rows, so the norm is taken over the symmetric
                    ' row.
                    Indice(j, i) = Indice(i, j)
                    Indice_1(i) = Indice_1(i) + Indice(i, j) ^ 2   '.....Norma
                Next
            Next
            Dim Indice_1_2(Nc, Nc) As Double
            '......normalizzata
            For i = 1 To Nc
                For j = 1 To Nc
                    Indice_1_2(i, j) = Indice(i, j) / Math.Sqrt(Indice_1(i))
                Next
            Next
            '......prodotto
            Dim Indice_3(Nc, Nc)
            For j = 1 To Nc
                If j = Nc Then Exit For
                For k = j + 1 To Nc
                    For i = 1 To Nc
                        ' The upper triangle (j < k) is summed here and mirrored below it after
                        ' the sum, so the similarities and dissimilarities copied below are
                        ' symmetric.
                        Indice_3(j, k) += Indice_1_2(j, i) * Indice_1_2(k, i)
                    Next
                    Indice_3(k, j) = Indice_3(j, k)
                Next
            Next
            ' Only off-diagonal cells are copied, so Indice keeps a zero diagonal while the
            ' diagonal of Indice_3 is never computed.
            For i = 1 To Nc
                For j = 1 To Nc
                    If i <> j Then
                        Indice(i, j) = CSng(Indice_3(i, j))
                        freq_origine(i, j) = 1 - Indice(i, j)
                    End If
                Next
            Next
        End If
        ' Both output tables are dropped before being rebuilt below.
        DropTable("HMatVoci")
        DropTable("HSimVoci")
        ' The list of strongly similar pairs is built only when option 16 is 1.
        If OptionValues(16) = 1 Then
            Try
                CurrentCommand = "Truncate Table HSimVoci"
                ExecuteCommand(CurrentCommand)
                Dim myDatax As New DataTable

                myDatax.Columns.Add(StringTable.bst(-1927840598))
                myDatax.Columns.Add(StringTable.bst(-1927840578))
                myDatax.Columns.Add(StringTable.bst(-1927334980))
                myDatax.Columns.Add(StringTable.bst(-1927335097))
                myDatax.Columns.Add(StringTable.bst(-1927862206))
                myDatax.Columns.Add(StringTable.bst(-1927876764))
                Dim Somma_freq As Single = 0
                Dim SommaNeg As Single = 0
                For i = 1 To Nc
                    Somma_freq += 1
                    ' Somma_freq equals i at this point, so only the upper triangle and the
                    ' diagonal are scanned. The diagonal is 0 and fails the threshold, so each
                    ' unordered pair appears at most once.
                    For j = Somma_freq To Nc

                        ' Only pairs with an index above 0.15 are listed; 0.25 passes, while
                        ' exactly 0.15 does not.
                        If Indice(i, j) > 0.15 Then
                            Dim myDatax1 As DataRow = myDatax.NewRow()
                            myDatax1.Item(StringTable.bst(-1927840598)) = FC(i)
                            myDatax1.Item(StringTable.bst(-1927840578)) = FC(j)
                            myDatax1.Item(StringTable.bst(-1927334980)) = i
                            myDatax1.Item(StringTable.bst(-1927335097)) = j
                            myDatax1.Item(StringTable.bst(-1927862206)) = Indice(i, j)
                            myDatax1.Item(StringTable.bst(-1927876764)) = StringTable.bst(-1927844009)
                            myDatax.Rows.Add(myDatax1)
                            SommaNeg += 1
                        End If
                    Next
                Next

                ' The pair list is exported only when more than three pairs passed, so three or
                ' fewer produce no table.
                If SommaNeg > 3 Then
                    Dim Nome_Tabella1 As String = "HSimVoci"
                    ExportTableToFile(myDatax, Nome_Tabella1)
                End If
            Catch myError As Exception
                MessageBox.Show(myError.Message)
            End Try

        End If
        ' .....copia simmetrica
        For i = 1 To Nc
            For j = 1 To Nc
                Indice(j, i) = Indice(i, j)
            Next
        Next

        Try
            CurrentCommand = StringTable.bst(-1927335094)
            ' Builds one command with each trimmed word embedded between fixed pieces. Doubling
            ' single quotes lets a word containing an apostrophe sit inside an SQL string literal,
            ' and the last word takes a different closing piece.
            For i = 1 To Nc - 1
                CurrentCommand = CurrentCommand & StringTable.bst(-1927861861) & Replace(Trim(FC(i)), "'", "''") & StringTable.bst(-1927923519)
            Next
            CurrentCommand = CurrentCommand & StringTable.bst(-1927861861) & Replace(Trim(FC(Nc)), "'", "''") & StringTable.bst(-1927923503)

            ExecuteCommand(CurrentCommand)
            Dim myData As New DataTable
            myData.Columns.Add("Voci")
            For i = 1 To Nc
                Dim colonna As New DataColumn
                ' Words become column names, so two equal words make Columns.Add throw, and the
                ' whole matrix export then ends in the catch below.
                colonna.ColumnName = FC(i)
                myData.Columns.Add(colonna)
            Next

            For i = 1 To Nc
                Dim myDatax As DataRow = myData.NewRow()
                myDatax.Item("Voci") = FC(i)
                For j = 1 To Nc
                    ' Diagonal cells are left unset, so they stay DBNull in the exported matrix.
                    If i <> j Then
                        myDatax.Item(FC(j)) = Indice(i, j)
                    End If
                Next
                myData.Rows.Add(myDatax)
            Next
            Dim Nome_Tabella As String = "HMatVoci"
            ExportTableToFile(myData, Nome_Tabella)
        Catch myError As Exception
            MessageBox.Show(myError.Message)
        End Try

        '....per trigrammi
        If drm = 1 Then
            CurrentCommand = "Select * from FreqGruppiVoci1"
            Dim myDatax1 As DataTable
            Dim myDatax As DataTable
            myDatax1 = GetDataTable(CurrentCommand)
            myDatax = New DataTable
            myDatax.Columns.Add(StringTable.bst(-1927863541))
            myDatax.Columns.Add(StringTable.bst(-1927863521))
            myDatax.Columns.Add(StringTable.bst(-1927335154))

            For i = 0 To myDatax1.Rows.Count - 1
                For j = 1 To myDatax1.Columns.Count - 1

                    If IsDBNull(myDatax1.Rows(i)(j)) Then
                        myDatax1.Rows(i)(j) = 0
                    End If
                    If Not i = j And myDatax1.Rows(i)(j) <> 0 Then
                        Dim myDatax1y As DataRow = myDatax.NewRow()
                        myDatax1y(StringTable.bst(-1927863541)) = myDatax1.Rows(i)(0)
                        myDatax1y(StringTable.bst(-1927863521)) = myDatax1.Columns(j).ColumnName.ToString
                        myDatax1y(StringTable.bst(-1927335154)) = myDatax1.Rows(i)(j)
                        myDatax.Rows.Add(myDatax1y)
                    End If
                Next
            Next
        End If

        DropTable(StringTable.bst(-1927809320))
        '......frequenze delle parole di colonna
        Dim Freq_col(Nc) As Single
        ' Freq_col(i) sums row i's similarities to the other words.
        For i = 1 To Nc
            For j = 1 To Nc
                If i <> j Then Freq_col(i) = Freq_col(i) + Indice(i, j)
            Next
        Next
        Try
            CurrentCommand = StringTable.bst(-1927335150)
            ExecuteCommand(CurrentCommand)

            Dim myDatay As New DataTable
            myDatay.Columns.Add(StringTable.bst(-1927851933))
            myDatay.Columns.Add(StringTable.bst(-1927916590))
            myDatay.Columns.Add(StringTable.bst(-1927916573))

            For i = 1 To Nc
                Dim myDatay1 As DataRow = myDatay.NewRow()
                myDatay1(StringTable.bst(-1927851933)) = FC(i)
                ' The sum is divided by Nc, which counts the zero diagonal: with Nc=4 and
                ' similarities 0.2, 0.3 and 0.1, the value is 0.6/4=0.15. The third column is left
                ' empty.
                myDatay1(StringTable.bst(-1927916590)) = Freq_col(i) / Nc
                myDatay.Rows.Add(myDatay1)
            Next
            Dim Nome_Tabella102 As String = StringTable.bst(-1927809320)
            ExportTableToFile(myDatay, Nome_Tabella102)
        Catch myError As Exception
            MessageBox.Show(myError.Message)
        End Try

        '...........riscalatura per riga
        Dim FV(Nc) As Double
        For i = 1 To Nc
            For j = 1 To Nc
                FV(i) = FV(i) + freq_origine(i, j)
            Next
        Next
        For i = 1 To Nc
            For j = 1 To Nc
                freq_origine(i, j) = freq_origine(i, j) / FV(i)
            Next
        Next
        Ndim = 2
        Dim Coordinate(Nc, Ndim) As Single
        ' Indice_originale(i,j) is the Euclidean distance between the profiles of words i and j;
        ' it is symmetric with a zero diagonal.
        Dim Indice_originale(Nc, Nc) As Single
        For i = 1 To Nc
            For j = 1 To Nc
                Indice_originale(i, j) = 0
                For k = 1 To Nc
                    Indice_originale(i, j) = Indice_originale(i, j) + (freq_origine(i, k) - freq_origine(j, k)) ^ 2
                Next
                Indice_originale(i, j) = Math.Sqrt(Indice_originale(i, j))
            Next
        Next
        ' Inside OptimizeWeights the label passed here decides whether this matrix is used
        ' directly as the target distances or turned once more into distances between its rows.
        OptimizeWeights(Nc, Ndim, Indice_originale, Coordinate, "Lingua")
        ' Must follow OptimizeWeights, because that call starts ExportBuffer afresh and would
        ' discard anything appended before it.
        AppendDistanceTable(Nc, Ndim, Coordinate, FC)

        ' The report is named CtxCount_ plus the given name plus .csv; the ByRef argument is not
        ' modified.
        Dim nome_file_CSV As String = "CtxCount_" & File_Name_No_Ext & ".csv"

        duq(dpp & LicenseKey & nome_file_CSV)
        ' File.WriteAllText replaces any existing file, and Encoding.UTF8 makes it write a byte
        ' order mark first.
        File.WriteAllText(dpp & LicenseKey & nome_file_CSV, ExportBuffer, System.Text.Encoding.UTF8)
        ' .......mette percorso in memoria globale
        dqz = dpp & LicenseKey & nome_file_CSV
        ' The buffer is cleared so the next report starts empty.
        ExportBuffer = Nothing
    End Sub

    ''' <summary>
    ''' Centres the coordinates on their medians, appends them to the report and stores them in a table
    ''' </summary>
    Public Sub AppendDistanceTable(ByRef Num_Voci As Integer, ByRef Num_Dim As Integer, ByRef Coord(,) As Single, ByRef Voci() As String)
        Dim Tabella As DataTable
        Dim d As Integer
        Dim Asse1() As Double
        Dim Asse2() As Double
        ' Header and text rows get one column per axis, but centring and the stored table use only
        ' axes 1 and 2, so Num_Dim must be at least 2.
        Dim Num_Assi As Integer = Num_Dim
        ExportBuffer &= vbCrLf
        ExportBuffer &= vbCrLf
        ExportBuffer &= vbCrLf
        ExportBuffer &= StringTable.bst(-1927335807)
        ExportBuffer &= vbCrLf
        ExportBuffer &= vbCrLf
        ExportBuffer &= StringTable.bst(-1927335770)
        For d = 1 To Num_Assi
            ExportBuffer = ExportBuffer & StringTable.bst(-1927843545) & Trim(Str(d)) & StringTable.bst(-1927843541)
        Next
        ExportBuffer &= vbCrLf
        ExportBuffer &= StringTable.bst(-1927843523)
        For d = 1 To Num_Assi
            ExportBuffer &= StringTable.bst(-1927842090)
        Next
        ExportBuffer &= vbCrLf
        ' Copies the 1-based coordinates into 0-based arrays for ReportExporter.Median.
        Asse1 = New Double(Num_Voci - 1) {}
        Asse2 = New Double(Num_Voci - 1) {}
        For i = 0 To Num_Voci - 1
            Asse1(i) = Coord(i + 1, 1)
            Asse2(i) = Coord(i + 1, 2)
        Next
        Dim Media1 As Single = CSng(ReportExporter.Median(Asse1))
        Dim Media2 As Single = CSng(ReportExporter.Median(Asse2))
        i = 0
        j = 0
        ' Subtracts each axis median. Coord is ByRef, so the caller's coordinates change too. Axis
        ' values 1, 4 and 10 become −3, 0 and 6. The inner j loops run exactly once.
        For i = 1 To Num_Voci
            For j = 1 To 1
                Coord(i, 1) = Coord(i, 1) - Media1
            Next
        Next
        For i = 1 To Num_Voci
            For j = 2 To 2
                Coord(i, 2) = Coord(i, 2) - Media2
            Next
        Next
        DropTable(StringTable.bst(-1927809295))
        CurrentCommand = StringTable.bst(-1927335745)
        ExecuteCommand(CurrentCommand)
        Tabella = New DataTable
        Tabella.Columns.Add(StringTable.bst(-1927842223))
        Tabella.Columns.Add(StringTable.bst(-1927853932))
        Tabella.Columns.Add(StringTable.bst(-1927864981))
        Tabella.Columns.Add(StringTable.bst(-1927864968))
        For k = 1 To Num_Voci
            Dim myNewRow As DataRow = Tabella.NewRow()
            myNewRow.Item(StringTable.bst(-1927842223)) = StringTable.bst(-1927841052)
            ' The stored table keeps words in upper case, while the text report keeps their
            ' original case.
            myNewRow.Item(StringTable.bst(-1927853932)) = UCase(Voci(k))
            ' Pads or cuts the word to exactly 15 characters; "cat" gets twelve trailing spaces.
            ExportBuffer &= Left(Voci(k) & New String(" "c, 15), 15)
            For j = 1 To Num_Assi
                ' Five decimals are formatted, any comma decimal separator from the current
                ' culture becomes a dot, and Right keeps at most the last 9 characters of the
                ' fixed prefix followed by the number.
                sValore = Right(StringTable.bst(-1927842074) & Replace(Format(Coord(k, j), "#####0.00000"), ",", "."), 9)
                ExportBuffer &= sValore
            Next
            myNewRow.Item(StringTable.bst(-1927864981)) = Coord(k, 1)
            myNewRow.Item(StringTable.bst(-1927864968)) = Coord(k, 2)
            Tabella.Rows.Add(myNewRow)
            ExportBuffer &= vbCrLf
        Next
        ExportTableToFile(Tabella, StringTable.bst(-1927809295))
        ExportBuffer &= vbCrLf
        ExportBuffer &= vbCrLf
    End Sub

    ''' <summary>
    '''  Multidimensional coordinates by iterative reduction of the stress
    ''' </summary>
    Public Sub OptimizeWeights(ByRef Num_Voci As Integer, ByRef Num_Dim As Integer, ByRef Originale(,) As Single, ByRef Corrente(,) As Single, ByRef stringa_id As String)
        Dim alpha As Double
        Dim Somma_Dist As Double
        ' Indice_totale holds the target distances and Indice the current map distances, both
        ' indexed from 1 with row and column 0 unused.
        Dim Indice_totale(Num_Voci, Num_Voci) As Single
        Dim Indice(Num_Voci, Num_Voci) As Single
        ' MatriceDimArr(it) logs the stress of each iteration; at most 100 iterations run, so the
        ' 120 slots suffice.
        Dim MatriceDimArr(120) As Double
        dro = 0
        itmax = 100
        ' When the label equals this string-table entry, Originale is taken as the target
        ' distances; otherwise the targets are Euclidean distances between rows of Originale.
        If stringa_id = StringTable.bst(-1927912075) Then
            For i = 1 To Num_Voci
                For j = 1 To Num_Voci
                    Indice_totale(i, j) = Originale(i, j)
                Next
            Next
        Else
            For i = 1 To Num_Voci
                For j = 1 To Num_Voci
                    Indice_totale(i, j) = 0
                    For k = 1 To Num_Voci
                        Indice_totale(i, j) = Indice_totale(i, j) + (Originale(i, k) - Originale(j, k)) ^ 2
                    Next
                    Indice_totale(i, j) = Math.Sqrt(Indice_totale(i, j))
                Next
            Next
        End If
        '......coordinate iniziali
        For k = 1 To Num_Dim
            For i = 1 To Num_Voci
                Corrente(i, k) = i + k / (Num_Dim + 1)
            Next
        Next
        For i = 1 To Num_Voci
            For j = 1 To Num_Voci
                Indice(i, j) = 0
                For k = 1 To Num_Dim
                    Indice(i, j) = Indice(i, j) + (Corrente(i, k) - Corrente(j, k)) * (Corrente(i, k) - Corrente(j, k))
                Next
                Indice(i, j) = Math.Sqrt(Indice(i, j))
            Next
        Next

        Stress = 0.002  ' ......soglia di arresto
        it = 0
        alpha = 0.5
        Somma_Dist = 0
        ' Somma_Dist sums the target distances over pairs i<j and normalises the stress below.
        For i = 1 To Num_Voci - 1
            For j = i + 1 To Num_Voci
                Somma_Dist += Indice_totale(i, j)
            Next
        Next
        Do
            it += 1
            ' Each coordinate moves by a Newton-type step: Numeratore_ALS is minus the
            ' first-derivative sum over pair errors, Stressref is the absolute second-derivative
            ' sum, and the step is their ratio times alpha (0.5). Coordinates moved earlier in the
            ' sweep are used for later words, but Indice is only recomputed after the whole sweep.
            For i = 1 To Num_Voci
                For k = 1 To Num_Dim
                    Numeratore_ALS = 0
                    Stressref = 0
                    For j = 1 To Num_Voci
                        If j = i Then
                            '......la diagonale è esclusa
                        Else
                            ' Pairs whose target or current distance is at most 0.001 are skipped,
                            ' so no term divides by a near-zero distance.
                            If Indice_totale(i, j) <= 0.001 Then Continue For
                            If Indice(i, j) <= 0.001 Then Continue For
                            Xj_Xk = Corrente(i, k) - Corrente(j, k)
                            Xj_Xk_quad = Xj_Xk * Xj_Xk
                            Denominatore_ALS_inf = Indice_totale(i, j) - Indice(i, j)
                            Denominatore_ALS_sup = Indice_totale(i, j) * Indice(i, j)
                            Numeratore_ALS += Xj_Xk * Denominatore_ALS_inf / Denominatore_ALS_sup
                            Stressref += 1.0 / Denominatore_ALS_sup _
                                * (Denominatore_ALS_inf - Xj_Xk_quad / Indice(i, j) * _
                                (1.0 + Denominatore_ALS_inf / Indice(i, j)))
                        End If
                    Next
                    Numeratore_ALS = -Numeratore_ALS
                    Stressref = Math.Abs(-Stressref)
                    Minimos_ALS = Numeratore_ALS / Stressref
                    Corrente(i, k) = Corrente(i, k) - (alpha * Minimos_ALS)
                Next
            Next
            '......distanze correnti
            For i = 1 To Num_Voci - 1
                For j = i + 1 To Num_Voci
                    Indice(i, j) = 0
                    For k = 1 To Num_Dim
                        Indice(i, j) = Indice(i, j) + (Corrente(i, k) - Corrente(j, k)) * (Corrente(i, k) - Corrente(j, k))
                    Next
                    Indice(i, j) = Math.Sqrt(Indice(i, j))
                    Indice(j, i) = Indice(i, j)
                Next
            Next
            '......stress
            MDPc = 0
            For i = 1 To Num_Voci - 1
                For j = i + 1 To Num_Voci
                    If Indice_totale(i, j) > 0.001 Then
                        MDPc += (Indice_totale(i, j) - Indice(i, j)) * (Indice_totale(i, j) - Indice(i, j)) / Indice_totale(i, j)
                    End If
                Next
            Next

            MDPc /= Somma_Dist
            ' The loop stops when the stress reaches 0.002 or after itmax (100) iterations,
            ' whichever comes first.
            MatriceDimArr(it) = MDPc
        Loop Until MDPc <= Stress Or it >= itmax

        ' Plain assignment discards any earlier ExportBuffer content, so this method must run
        ' before anything else appends to the buffer.
        ExportBuffer = vbCrLf
        ExportBuffer = ExportBuffer & "     Causa              iter  =   1    St-1" & "-St  =  " & Replace( _
                                                 Format(MatriceDimArr(1), "#####0.00000"), ",", ".") & vbCrLf
        ExportBuffer &= vbCrLf
        ' Logs the stress at iterations 10, 20 … 100; iterations never reached print 0, the
        ' default of the array.
        For i = 10 To 100 Step 10
            ExportBuffer = ExportBuffer & "     Variazione Stress  iter  =   " & Str(i) & "    St-1" & "-St  = " & _
                Replace(Format(MatriceDimArr(i), "#####0.00000"), ",", ".") & vbCrLf
        Next
        ' dro keeps the stress of the last iteration.
        dro = MatriceDimArr(it)

    End Sub

End Module
