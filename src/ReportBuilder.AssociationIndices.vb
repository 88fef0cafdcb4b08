Option Strict Off
Imports System.Math

Partial Module ReportBuilder
    '
    ' Indici di associazione tra i lemmi e matrice delle co-occorrenze
    '
    Public Sub BuildSimilarityTable(ByRef matrice(,) As Long)
        Dim Esiste As Int16 = 0
        Dim EsisteB As Int16
        Dim dtLemmi, dtChi2, dtRisultati, dtElenco, dtParole, dtOccorrenze, dtMatrice As DataTable
        Dim dtr As DataRow
        Dim FreqLem() As Int32
        Dim Lemmi() As String
        Dim Parole() As String
        Dim NumLemmi As Long
        Dim NumParole As Int32
        Dim Ntot As Long
        Dim Contatore As Long
        Dim InizioJ As Long
        Dim I2, J2 As Long
        Dim SingleChisquare As Double
        Dim NumeroRighe As Int32
        Dim Risposta As Int16
        Dim soglia_ChiQh As Single
        Dim Matrice_Chi2_Multipla(,) As Double
        Dim I3, J3 As Long
        Dim Valore_calcolato2 As Single
        Dim InizioRiga As Single
        Dim cell As Single
        Dim MVET() As Double
        Dim qw2 As Long
        Dim qw3 As Single
        Dim krt1, wrt1 As Long
        Dim Sel_int2 As Int32
        Dim nomeTabella, nomeCampo As String
        Dim UltimaRiga As Long
        Dim Finestra As Int32
        Dim r As Long
        Dim k As Int32
        Dim i, j As Int32
        Dim colonna As DataColumn

        If DataTools.TableExists(StringTable.bst(-1927809348)) Then
            Esiste = 1
        End If

        If Esiste = 0 Then
            DataTools.CurrentCommand = StringTable.bst(-1927375698)
            dtLemmi = DataTools.GetDataTable(DataTools.CurrentCommand)
            ReDim FreqLem(dtLemmi.Rows.Count)
            ReDim Lemmi(dtLemmi.Rows.Count)
            NumLemmi = dtLemmi.Rows.Count
            Ntot = 0
            For i = 0 To dtLemmi.Rows.Count - 1
                FreqLem(i + 1) = CInt(dtLemmi.Rows(i)(1))
                Lemmi(i + 1) = CStr(dtLemmi.Rows(i)(0))
                Ntot = Ntot + FreqLem(i + 1)
            Next i

            DataTools.DropTable(StringTable.bst(-1927375870))

            Try
                DataTools.CurrentCommand = StringTable.bst(-1927375841)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                dtChi2 = New DataTable
                dtChi2.Columns.Add(StringTable.bst(-1927815461))
                dtChi2.Columns.Add(StringTable.bst(-1927815427))
                dtChi2.Columns.Add(StringTable.bst(-1927815552))
                dtChi2.Columns.Add(StringTable.bst(-1927847244))
                dtChi2.Columns.Add(StringTable.bst(-1927865697))
                dtChi2.Columns.Add(StringTable.bst(-1927815467))
                dtChi2.Columns.Add(StringTable.bst(-1927815441))
                dtChi2.Columns.Add(StringTable.bst(-1927911672))

                Contatore = 0
                InizioJ = 2
                For I2 = 1 To NumLemmi
                    For J2 = InizioJ To NumLemmi
                        Select Case DataTools.dqw
                            Case 1
                                SingleChisquare = CDbl(Format(matrice(I2, J2) / (Sqrt(FreqLem(I2)) * Sqrt(FreqLem(J2))), StringTable.bst(-1927840687)))
                            Case 2
                                ' formula di Dice
                                SingleChisquare = CDbl(Format((2 * matrice(I2, J2)) / (2 * matrice(I2, J2) + (FreqLem(I2) - matrice(I2, J2)) + (FreqLem(J2) - matrice(I2, J2))), StringTable.bst(-1927840687)))
                            Case 3
                                ' formula di Jaccard
                                SingleChisquare = CDbl(Format(matrice(I2, J2) / (FreqLem(I2) + (FreqLem(J2) - matrice(I2, J2))), StringTable.bst(-1927840687)))
                            Case 4
                                SingleChisquare = CDbl(Format((matrice(I2, J2) ^ 2) / (FreqLem(I2) * FreqLem(J2)), StringTable.bst(-1927840687)))
                            Case 5
                                SingleChisquare = CDbl(Format(matrice(I2, J2) / ReportExporter.SmallerFrequency(FreqLem(I2), FreqLem(J2)), StringTable.bst(-1927840687)))
                            Case 6
                                ' formula di mutual information
                                If matrice(I2, J2) > 0 Then
                                    SingleChisquare = CDbl(Format(Log(matrice(I2, J2) / Ntot / (FreqLem(I2) / Ntot * FreqLem(J2) / Ntot)) / Log(2) / -(Log(matrice(I2, J2) / Ntot) / Log(2)), StringTable.bst(-1927840687)))
                                Else
                                    SingleChisquare = 0
                                End If
                            Case Else
                                SingleChisquare = CDbl(Format((matrice(I2, J2) ^ 2) / (FreqLem(I2) * FreqLem(J2)), StringTable.bst(-1927840687)))
                        End Select

                        If Not (I2 = J2) And Not (SingleChisquare = 0) Then
                            dtr = dtChi2.NewRow
                            dtr(StringTable.bst(-1927815461)) = matrice(I2, J2)
                            dtr(StringTable.bst(-1927815427)) = FreqLem(J2)
                            dtr(StringTable.bst(-1927815552)) = FreqLem(I2)
                            dtr(StringTable.bst(-1927847244)) = Trim(Format(SingleChisquare, StringTable.bst(-1927840687)))
                            dtr(StringTable.bst(-1927865697)) = 0
                            dtr(StringTable.bst(-1927815467)) = Lemmi(I2)
                            dtr(StringTable.bst(-1927815441)) = Lemmi(J2)
                            dtr(StringTable.bst(-1927911672)) = Contatore + 1
                            dtChi2.Rows.Add(dtr)
                            Contatore = Contatore + 1
                        End If
                    Next J2
                    InizioJ = InizioJ + 1
                Next I2

                DataTools.ExportTableToFile(dtChi2, StringTable.bst(-1927375870))

                NumeroRighe = 0
                DataTools.CurrentCommand = StringTable.bst(-1927375438)
                DataTools.ExecuteScalar(DataTools.CurrentCommand, NumeroRighe)

                If NumeroRighe > 2000000 Then
                    Risposta = CShort(MsgBox(StringTable.bst(-1927375516) & Str(NumeroRighe) & StringTable.bst(-1927375595) & DataTools.Messages(920), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.bst(-1927846943)))
                    If Risposta <> MsgBoxResult.Yes Then
                        DataTools.DropTable(StringTable.bst(-1927809511))
                        DataTools.DropTable(StringTable.bst(-1927809053))
                        DataTools.DropTable(StringTable.bst(-1927869278))
                        DataTools.DropTable(StringTable.bst(-1927375870))
                        DataTools.ErrorCode = 999
                        Exit Sub
                    End If
                End If

                DataTools.DropTable(StringTable.bst(-1927808409))
                DataTools.CurrentCommand = StringTable.bst(-1927374126)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                RunChiSquareTest()
                If DataTools.ErrorCode = 999 Then
                    Exit Sub
                End If

                soglia_ChiQh = 3.84F
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                DataTools.ErrorCode = 999
                Exit Sub
            End Try

            DataTools.DropTable(StringTable.bst(-1927869384))

            ReDim Matrice_Chi2_Multipla(CInt(NumLemmi), CInt(NumLemmi))
            For I3 = 2 To NumLemmi
                For J3 = 1 To I3 - 1
                    Select Case DataTools.dqw
                        Case 1
                            SingleChisquare = CDbl(Format(matrice(I3, J3) / (Sqrt(FreqLem(I3)) * Sqrt(FreqLem(J3))), StringTable.bst(-1927840687)))
                        Case 2
                            ' formula di Dice
                            SingleChisquare = CDbl(Format((2 * matrice(I3, J3)) / (2 * matrice(I3, J3) + (FreqLem(I3) - matrice(I3, J3)) + (FreqLem(J3) - matrice(I3, J3))), StringTable.bst(-1927840687)))
                        Case 3
                            ' formula di Jaccard
                            SingleChisquare = CDbl(Format(matrice(I3, J3) / (FreqLem(I3) + (FreqLem(J3) - matrice(I3, J3))), StringTable.bst(-1927840687)))
                        Case 4
                            SingleChisquare = CDbl(Format((matrice(I3, J3) ^ 2) / (FreqLem(I3) * FreqLem(J3)), StringTable.bst(-1927840687)))
                        Case 5
                            SingleChisquare = CDbl(Format(matrice(I3, J3) / ReportExporter.SmallerFrequency(FreqLem(I3), FreqLem(J3)), StringTable.bst(-1927840687)))
                        Case 6
                            ' formula di mutual information
                            If matrice(I3, J3) > 0 Then
                                SingleChisquare = CDbl(Format(Log(matrice(I3, J3) / Ntot / (FreqLem(I3) / Ntot * FreqLem(J3) / Ntot)) / Log(2) / -(Log(matrice(I3, J3) / Ntot) / Log(2)), StringTable.bst(-1927840687)))
                            Else
                                SingleChisquare = 0
                            End If
                        Case Else
                            SingleChisquare = CDbl(Format((matrice(I3, J3) ^ 2) / (FreqLem(I3) * FreqLem(J3)), StringTable.bst(-1927840687)))
                    End Select

                    If I3 = J3 Then
                        SingleChisquare = 0
                    End If

                    Matrice_Chi2_Multipla(I3 - 1, J3) = SingleChisquare
                Next J3
            Next I3

            DataTools.DropTable(StringTable.bst(-1927374227))

            Valore_calcolato2 = CSng(NumLemmi * (NumLemmi - 1) / 2)
            InizioRiga = 0
            cell = 1
            ReDim MVET(CInt(Valore_calcolato2))
            For qw2 = 1 To NumLemmi - 1
                InizioRiga += 1
                For qw3 = InizioRiga To NumLemmi - 1
                    MVET(CInt(cell)) = 1 - Matrice_Chi2_Multipla(CInt(qw3), qw2)
                    cell += 1
                    If qw3 = NumLemmi Then
                        Exit For
                    End If
                Next qw3
                If qw2 = NumLemmi Then
                    Exit For
                End If
            Next qw2

            krt1 = NumLemmi
            wrt1 = NumLemmi
            If DataTools.doz(1) < 50 Or DataTools.doz(1) > 100 Then
                Sel_int2 = ReportExporter.GetBinScore(CInt(krt1))
            Else
                Sel_int2 = DataTools.doz(1)
            End If
            DataTools.dss = False
            Analysis.ClusterDistances(krt1, wrt1, Sel_int2, MVET)

            DataTools.DropTable(StringTable.bst(-1928116571))
            DataTools.CurrentCommand = StringTable.bst(-1927374221)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.bst(-1927373856)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            If DataTools.ScalarResult < 3 Then
                DataTools.DropTable(StringTable.bst(-1927809371))
                DataTools.DropTable(StringTable.bst(-1928116571))
                MsgBox(DataTools.Messages(262) & StringTable.bst(-1927373939), MsgBoxStyle.Exclamation, StringTable.bst(-1927846943))
                DataTools.ErrorCode = 999
                Exit Sub
            End If

            If DataTools.LanguageCodes(1) <> StringTable.bst(-1927871167) Then
                DataTools.CurrentCommand = StringTable.bst(-1927373919)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1927373919)
            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        DataTools.CurrentCommand = StringTable.bst(-1927875342)
        dtRisultati = DataTools.GetDataTable(DataTools.CurrentCommand)
        NumLemmi = dtRisultati.Rows.Count
        If dtRisultati.Columns.Count <= 5 Then
            DataTools.CurrentCommand = StringTable.bst(-1927374635)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927374711)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        DataTools.DropTable(StringTable.bst(-1927809415))
        DataTools.DropTable(StringTable.bst(-1927809437))
        DataTools.DropTable(StringTable.bst(-1927374779))
        DataTools.DropTable(StringTable.bst(-1927374762))
        DataTools.DropTable(StringTable.bst(-1927374745))
        DataTools.DropTable(StringTable.bst(-1927809477))
        DataTools.DropTable(StringTable.bst(-1927809415))
        DataTools.DropTable(StringTable.bst(-1927374734))
        DataTools.DropTable(StringTable.bst(-1927374846))

        If DataTools.LanguageCodes(1) <> StringTable.bst(-1927871167) Then
            DataTools.CurrentCommand = StringTable.bst(-1927374830)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Else
            DataTools.CurrentCommand = StringTable.bst(-1927374830)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        DataTools.CurrentCommand = StringTable.bst(-1927374573)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927373166)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927373251)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.bst(-1927374734))
        DataTools.DropTable(StringTable.bst(-1927374846))

        DataTools.CurrentCommand = StringTable.bst(-1927372935)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927373671)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927373419)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        If DataTools.LanguageCodes(1) <> StringTable.bst(-1927871167) Then
            DataTools.CurrentCommand = StringTable.bst(-1927380259)
        Else
            If DataTools.LanguageCodes(2) = StringTable.bst(-1927843111) Then
                DataTools.CurrentCommand = StringTable.bst(-1927380019)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1927380739)
            End If
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.bst(-1927374779))
        DataTools.DropTable(StringTable.bst(-1927374762))
        DataTools.DropTable(StringTable.bst(-1927374745))
        DataTools.DropTable(StringTable.bst(-1927374779))

        DataTools.CurrentCommand = StringTable.bst(-1927380575)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.bst(-1927809477))
        DataTools.CurrentCommand = StringTable.bst(-1927379261)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.bst(-1927374779))

        EsisteB = 0
        If DataTools.TableExists(StringTable.bst(-1927809451)) Then
            EsisteB = 1
        End If
        If EsisteB = 1 Then
            nomeTabella = StringTable.bst(-1927809451)
            nomeCampo = StringTable.bst(-1927379327)
            If Not DataTools.ColumnExists(nomeTabella, nomeCampo) Then
                DataTools.CurrentCommand = StringTable.bst(-1927379306)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If
            DataTools.CurrentCommand = StringTable.bst(-1927379353)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927379035)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        DataTools.DropTable(StringTable.bst(-1927379739))
        DataTools.CurrentCommand = StringTable.bst(-1927379735)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        dtElenco = New DataTable
        dtElenco.Columns.Add(StringTable.bst(-1927820605))
        dtElenco.Columns.Add(StringTable.bst(-1927935771))

        DataTools.CurrentCommand = StringTable.bst(-1927379800)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.bst(-1927379852)
        dtParole = DataTools.GetDataTable(DataTools.CurrentCommand)
        NumParole = dtParole.Rows.Count
        ReDim Parole(NumParole)
        For i = 0 To dtParole.Rows.Count - 1
            Parole(i + 1) = CStr(dtParole.Rows(i)(0))
            dtr = dtElenco.NewRow
            dtr(StringTable.bst(-1927820605)) = dtParole.Rows(i)(0)
            dtr(StringTable.bst(-1927935771)) = dtParole.Rows(i)(2)
            dtElenco.Rows.Add(dtr)
        Next i

        DataTools.ExportTableToFile(dtElenco, StringTable.bst(-1927379739))

        ' matrice delle co-occorrenze
        DataTools.CurrentCommand = StringTable.bst(-1927379912)
        dtOccorrenze = DataTools.GetDataTable(DataTools.CurrentCommand)
        ReDim matrice(NumParole, NumParole)
        Finestra = 2000
        UltimaRiga = dtOccorrenze.Rows.Count - 1
        For r = 0 To UltimaRiga
            For k = 1 To Finestra
                If r + k <= UltimaRiga Then
                    If dtOccorrenze.Rows(r + k)(0) = dtOccorrenze.Rows(r)(0) Then
                        matrice(CInt(dtOccorrenze.Rows(r)(1)), CInt(dtOccorrenze.Rows(r + k)(1))) += 1
                    Else
                        Exit For
                    End If
                End If
            Next k
        Next r

        For i = 1 To NumParole
            For j = 1 To NumParole
                matrice(j, i) = matrice(i, j)
            Next j
        Next i

        Try
            DataTools.CurrentCommand = StringTable.bst(-1927342584)
            For i = 1 To NumParole - 1
                DataTools.CurrentCommand = DataTools.CurrentCommand & StringTable.bst(-1927861861) & Trim(Parole(i)) & StringTable.bst(-1927811756)
            Next i
            DataTools.CurrentCommand = DataTools.CurrentCommand & StringTable.bst(-1927861861) & Trim(Parole(NumParole)) & StringTable.bst(-1927840729)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            dtMatrice = New DataTable
            dtMatrice.Columns.Add(StringTable.bst(-1927935771))
            For i = 1 To NumParole
                colonna = New DataColumn
                colonna.ColumnName = Parole(i)
                dtMatrice.Columns.Add(colonna)
            Next i

            For i = 1 To NumParole
                dtr = dtMatrice.NewRow
                dtr(StringTable.bst(-1927935771)) = Parole(i)
                For j = 1 To NumParole
                    dtr(Parole(j)) = matrice(i, j)
                Next j
                dtMatrice.Rows.Add(dtr)
            Next i

            DataTools.ExportTableToFile(dtMatrice, StringTable.bst(-1927809437))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            DataTools.ErrorCode = 999
            Exit Sub
        End Try

        DataTools.DropTable(StringTable.bst(-1927379739))
        DataTools.drm = 0
    End Sub
    '
    ' Test del Chi2 sulle tabelle 2x2
    '
    Public Sub RunChiSquareTest()
        Dim Colonna1, Colonna2, FreqA, FreqB, FreqC, FreqD As Single
        Dim ChiA, ChiB, ChiC, ChiD As Single
        Dim UltimaRiga As Int32
        Dim AttesoA, AttesoB, AttesoC, AttesoD As Single
        Dim Chi2value, Riga1, Riga2 As Single
        Dim Ntot As Long
        Dim dtChi2, dtDati As DataTable
        Dim i As Int32
        Dim dtr As DataRow

        If DataTools.LanguageCodes(1) <> StringTable.bst(-1927871167) Then
            DataTools.CurrentCommand = StringTable.bst(-1928185854)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            Ntot = DataTools.ScalarResult
        Else
            If DataTools.LanguageCodes(2) <> StringTable.bst(-1927843111) Then
                DataTools.CurrentCommand = StringTable.bst(-1927379604)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1927378189)
            End If
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            Ntot = DataTools.ScalarResult
        End If

        Try
            DataTools.CurrentCommand = StringTable.bst(-1927378411)
            dtDati = DataTools.GetDataTable(DataTools.CurrentCommand)
            UltimaRiga = dtDati.Rows.Count - 1

            DataTools.DropTable(StringTable.bst(-1927377947))
            DataTools.CurrentCommand = StringTable.bst(-1927377932)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            dtChi2 = New DataTable
            dtChi2.Columns.Add(StringTable.bst(-1927865697))
            dtChi2.Columns.Add(StringTable.bst(-1927911672))

            For i = 0 To UltimaRiga
                Chi2value = 0
                FreqA = CSng(dtDati.Rows(i)(0))
                FreqB = CSng(dtDati.Rows(i)(1))
                FreqC = CSng(dtDati.Rows(i)(2))
                FreqD = Ntot - (FreqA + FreqB + FreqC)
                If Not (FreqD = 0) Then
                    Riga1 = FreqA + FreqB
                    Riga2 = FreqC + FreqD
                    Colonna1 = FreqA + FreqC
                    Colonna2 = FreqB + FreqD
                    AttesoA = Riga1 * Colonna1 / Ntot
                    AttesoB = Riga1 * Colonna2 / Ntot
                    AttesoC = Riga2 * Colonna1 / Ntot
                    AttesoD = Riga2 * Colonna2 / Ntot
                    ChiA = CSng((FreqA - AttesoA) ^ 2 / AttesoA)
                    ChiB = CSng((FreqB - AttesoB) ^ 2 / AttesoB)
                    ChiC = CSng((FreqC - AttesoC) ^ 2 / AttesoC)
                    ChiD = CSng((FreqD - AttesoD) ^ 2 / AttesoD)
                    Chi2value = ChiA + ChiB + ChiC + ChiD
                End If
                dtr = dtChi2.NewRow
                dtr(StringTable.bst(-1927865697)) = Chi2value
                dtr(StringTable.bst(-1927911672)) = i + 1
                dtChi2.Rows.Add(dtr)
            Next i

            DataTools.ExportTableToFile(dtChi2, StringTable.bst(-1927377947))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            DataTools.DropTable(StringTable.bst(-1927809511))
            DataTools.DropTable(StringTable.bst(-1927809053))
            DataTools.DropTable(StringTable.bst(-1927869278))
            DataTools.DropTable(StringTable.bst(-1927375870))
            DataTools.ErrorCode = 999
            Exit Sub
        End Try

        DataTools.CurrentCommand = StringTable.bst(-1927378004)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.bst(-1927377947))
    End Sub
    '
End Module
