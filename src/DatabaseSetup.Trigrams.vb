Partial Module DatabaseSetup

    Public Sub BuildReport()

        Cursor.Current = Cursors.WaitCursor

        My.Forms.ProgressForm.Text = DataTools.Messages(1074)
        My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(422)
        My.Forms.ProgressForm.TextLine2.Text = UCase(DataTools.Messages(219))
        My.Forms.ProgressForm.TextLine1.Visible = True
        My.Forms.ProgressForm.TextLine2.Visible = True
        My.Forms.ProgressForm.TextLine3.Visible = False
        My.Forms.ProgressForm.Choice1.Visible = False
        My.Forms.ProgressForm.Choice2.Visible = False
        My.Forms.ProgressForm.Choice3.Visible = False
        My.Forms.ProgressForm.OkChoice.Visible = False
        My.Forms.ProgressForm.BusyBar.Visible = True
        My.Forms.ProgressForm.Show()
        My.Forms.ProgressForm.Refresh()

        Dim Tx1 As String = DataTools.TempFolder + StringTable.GetString(-1928178042)

        Dim Params As String = DataTools.TempFolder + StringTable.GetString(-1927388173)
        DataTools.DeleteFile(Params)

        Dim Params_1 As String = DataTools.TempFolder + StringTable.GetString(-1927388173)

        ' === Genera i Params
        Dim x = IO.File.ReadAllLines(Tx1, System.Text.Encoding.GetEncoding(1252)).Where(AddressOf HasNoPrefix)
        IO.File.WriteAllLines(Params_1, x, System.Text.Encoding.GetEncoding(1252))

        Dim Indici_Dizionario As Dictionary(Of String(), Integer)

        Dim inputString_01 As String

        Try

            Dim sr As New IO.StreamReader(Params_1, System.Text.Encoding.UTF8)
            Try
                inputString_01 = sr.ReadToEnd()
            Finally
                If sr IsNot Nothing Then
                    sr.Dispose()
                End If
            End Try
        Catch ex As Exception

            MessageBox.Show(ex.Message)
        End Try

        Indici_Dizionario = New Dictionary(Of String(), Integer)(New DataTools.ArrayComparer(Of String)())

        Dim Separatori_01 As String = String.Empty

        If DataTools.LineMode = False Then
            Separatori_01 = StringTable.GetString(-1928315543)
        Else
            Separatori_01 = StringTable.GetString(-1927360848)
        End If

        Dim words() As String = inputString_01.Split(Separatori_01.ToCharArray, StringSplitOptions.RemoveEmptyEntries)

        ' === scorre le word
        For i As Integer = 0 To words.Length - 3

            Dim key_01 As String() = New String() {words(i), words(i + 1), words(i + 2)}
            Dim n As Integer = 0
            Indici_Dizionario.TryGetValue(key_01, n)
            Indici_Dizionario.Item(key_01) = n + 1

        Next

        DataTools.DropTable(StringTable.GetString(-1927361013))

        DataTools.CurrentCommand = StringTable.GetString(-1927360998)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim Trigammi As New DataTable(StringTable.GetString(-1927983459))
        Trigammi.Columns.Add(StringTable.GetString(-1927863541))
        Trigammi.Columns.Add(StringTable.GetString(-1927863521))
        Trigammi.Columns.Add(StringTable.GetString(-1927360619))
        Trigammi.Columns.Add(StringTable.GetString(-1927860622))

        For Each Trigramma As KeyValuePair(Of String(), Integer) In Indici_Dizionario
            Dim Tm1 As String = Trigramma.Key(0)
            Dim Tm2 As String = Trigramma.Key(1)
            Dim Tm3 As String = Trigramma.Key(2)
            Dim vjm As Integer = Trigramma.Value
            If Trigramma.Value < 3 Then Continue For

            Dim Riga_01 As DataRow = Trigammi.NewRow 'Crea una nuova riga

            Riga_01.Item(StringTable.GetString(-1927863541)) = Left(Trigramma.Key(0), 50)
            Riga_01.Item(StringTable.GetString(-1927863521)) = Left(Trigramma.Key(1), 50)
            Riga_01.Item(StringTable.GetString(-1927360619)) = Left(Trigramma.Key(2), 50)
            Riga_01.Item(StringTable.GetString(-1927860622)) = Trigramma.Value
            Trigammi.Rows.Add(Riga_01)

        Next

        Dim dbOutput As String = StringTable.GetString(-1927361013)
        DataTools.ExportTableToFile(Trigammi, dbOutput)

        DataTools.DeleteFile(Params)

        DataTools.AdvanceProgressBar()

        Dim dbName As String = DataTools.ResultName
        Dim dbPath As String = DataTools.ResultPath

        Select Case DataTools.LanguageIndex
            Case 1
                DataTools.CurrentCommand = StringTable.GetString(-1927360615) + dbPath + StringTable.GetString(-1927386978) + dbName + StringTable.GetString(-1927387909)
            Case 2
                DataTools.CurrentCommand = StringTable.GetString(-1927360615) + dbPath + StringTable.GetString(-1927386978) + dbName + StringTable.GetString(-1927388126)
            Case 3
                DataTools.CurrentCommand = StringTable.GetString(-1927360615) + dbPath + StringTable.GetString(-1927386978) + dbName + StringTable.GetString(-1927387831)
            Case 4
                DataTools.CurrentCommand = StringTable.GetString(-1927360615) + dbPath + StringTable.GetString(-1927386978) + dbName + StringTable.GetString(-1927386384)
            Case 5
                DataTools.CurrentCommand = StringTable.GetString(-1927360615) + dbPath + StringTable.GetString(-1927386978) + dbName + StringTable.GetString(-1927386593)
            Case 6
                DataTools.CurrentCommand = StringTable.GetString(-1927360615) + dbPath + StringTable.GetString(-1927386978) + dbName + StringTable.GetString(-1927386298)
            Case Else
                DataTools.CurrentCommand = StringTable.GetString(-1927360615) + dbPath + StringTable.GetString(-1927386978) + dbName + StringTable.GetString(-1927386953)
        End Select
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927360700)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927361324)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927361436)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.AdvanceProgressBar()

        DataTools.CurrentCommand = StringTable.GetString(-1927361486)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927361178)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927368055)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927368130)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927367709)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.AdvanceProgressBar()

        DataTools.CurrentCommand = StringTable.GetString(-1927367768)
        Dim Collect_01 As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)

        Dim Collect As New DataTable(StringTable.GetString(-1927367821))
        Collect.Columns.Add(StringTable.GetString(-1927863618))
        Collect.Columns.Add(StringTable.GetString(-1927832923))

        For kours = 0 To Collect_01.Rows.Count - 1

            Dim Etichetta As String
            Etichetta = Nothing
            If Collect_01.Rows(kours).Item(0) <> StringTable.GetString(-1927367936) Then
                Etichetta = Collect_01.Rows(kours).Item(0) '' etichetta
                Etichetta = Etichetta + StringTable.GetString(-1927846139) + Collect_01.Rows(kours).Item(1)
            Else
                Etichetta = Collect_01.Rows(kours).Item(1)
            End If
            If Collect_01.Rows(kours).Item(2) <> StringTable.GetString(-1927367936) Then
                Etichetta = Etichetta + StringTable.GetString(-1927846139) + Collect_01.Rows(kours).Item(2)
            End If

            If Len(Etichetta) <= 50 Then
                Dim Riga As DataRow = Collect.NewRow
                Riga.Item(StringTable.GetString(-1927863618)) = Etichetta
                Riga.Item(StringTable.GetString(-1927832923)) = Collect_01.Rows(kours).Item(3)
                Collect.Rows.Add(Riga)
            End If

        Next

        DataTools.AdvanceProgressBar()

        dbOutput = StringTable.GetString(-1928167709)
        DataTools.ExportTableToFile(Collect, dbOutput)
        Collect.Dispose()
        Collect.Clear()

        DataTools.DropTable(StringTable.GetString(-1927367915))

        DataTools.CurrentCommand = StringTable.GetString(-1927367897)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927368478)
        DataTools.RowCount = 0
        DataTools.CountRows(DataTools.CurrentCommand, DataTools.RowCount)

        If DataTools.RowCount > 1 Then
            Dim Testo_Coppie As String

            DataTools.CurrentCommand = StringTable.GetString(-1927368567)
            DataTools.ReadText(DataTools.CurrentCommand, Testo_Coppie)

            Dim Coppie As New Dictionary(Of String(), Integer)(New DataTools.ArrayComparer(Of String)())

            Dim words_001() As String = Testo_Coppie.Split(Separatori_01.ToCharArray, StringSplitOptions.RemoveEmptyEntries)

            ' === scorre le word
            For i As Integer = 0 To words_001.Length - 2
                Dim chiave As String() = New String() {words_001(i), words_001(i + 1)}
                Dim Quantita As Integer = 0
                Coppie.TryGetValue(chiave, Quantita)
                Coppie.Item(chiave) = Quantita + 1
            Next

            DataTools.DropTable(StringTable.GetString(-1927368587))

            DataTools.CurrentCommand = StringTable.GetString(-1927368704)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            Dim objTable_001 As DataTable

            objTable_001 = New DataTable(StringTable.GetString(-1927368217))

            objTable_001.Columns.Add(StringTable.GetString(-1927863541))
            objTable_001.Columns.Add(StringTable.GetString(-1927863521))
            objTable_001.Columns.Add(StringTable.GetString(-1927860622))

            For Each Coppia As KeyValuePair(Of String(), Integer) In Coppie

                Dim Parola_1 As String = Coppia.Key(0)
                Dim Parola_2 As String = Coppia.Key(1)
                Dim Frequenza As Integer = Coppia.Value

                If Coppia.Value < 3 Then Continue For

                Dim riga As DataRow = objTable_001.NewRow
                riga.Item(StringTable.GetString(-1927863541)) = Coppia.Key(0)
                riga.Item(StringTable.GetString(-1927863521)) = Coppia.Key(1)
                riga.Item(StringTable.GetString(-1927860622)) = Coppia.Value
                objTable_001.Rows.Add(riga)

            Next

            Dim nameTable As String

            nameTable = StringTable.GetString(-1927368202)

            DataTools.ExportTableToFile(objTable_001, nameTable)

            DataTools.AdvanceProgressBar()

            DataTools.CurrentCommand = StringTable.GetString(-1927368319)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1927368418)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1927366997)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1927367068)
            Dim Task_01 As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)

            Dim Collect_02 As New DataTable(StringTable.GetString(-1927367143))
            Collect_02.Columns.Add(StringTable.GetString(-1927863618))
            Collect_02.Columns.Add(StringTable.GetString(-1927832923))

            For kours = 0 To Task_01.Rows.Count - 1

                Dim Etichetta As String
                Etichetta = Nothing
                Etichetta = Task_01.Rows(kours).Item(0) '' etichetta
                Etichetta = Etichetta + StringTable.GetString(-1927846139) + Task_01.Rows(kours).Item(1)

                Dim Riga As DataRow = Collect_02.NewRow
                Riga.Item(StringTable.GetString(-1927863618)) = Etichetta
                Riga.Item(StringTable.GetString(-1927832923)) = Task_01.Rows(kours).Item(2)
                Collect_02.Rows.Add(Riga)

            Next

            dbOutput = StringTable.GetString(-1928167709)
            DataTools.ExportTableToFile(Collect_02, dbOutput)
            Collect_02.Dispose()
            Collect_02.Clear()

        End If

        My.Forms.ProgressForm.Close()

        DataTools.AdvanceProgressBar()

        DataTools.DropTable(StringTable.GetString(-1927367121))

        DataTools.CurrentCommand = StringTable.GetString(-1927367108)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1928167709))

        DataTools.CurrentCommand = StringTable.GetString(-1927366771)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1927367121))

        DataTools.CurrentCommand = StringTable.GetString(-1928179356)

        DataTools.ProbeSize = 0
        DataTools.GetSize(DataTools.CurrentCommand, DataTools.ProbeSize)
        If DataTools.ProbeSize > 5000 Then
            MsgBox(StringTable.GetString(-1927366818))

            DataTools.DropTable(StringTable.GetString(-1927366886))

            DataTools.CurrentCommand = StringTable.GetString(-1927366872)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.DropTable(StringTable.GetString(-1928167709))

            DataTools.CurrentCommand = StringTable.GetString(-1927367431)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.DropTable(StringTable.GetString(-1927366886))
        End If

        DataTools.DropTable(StringTable.GetString(-1928172544))
        DataTools.DropTable(StringTable.GetString(-1927361013))
        DataTools.DropTable(StringTable.GetString(-1927367915))
        DataTools.DropTable(StringTable.GetString(-1927368202))

        Cursor.Current = Cursors.Default

    End Sub

    Public Sub LoadCatalog()

        Dim _06_Conteggio_Caratteri_Linee_NC_01 As DataTable
        Dim Contatore_Righe As Integer
        Dim dbOutput As String
        Dim Posizione As Long
        Dim Riga_Testo As String
        Dim Riga_Nuova As DataRow
        Dim objReader As IO.StreamReader

        Dim s_parse() As String
        Dim e1 As Exception

        If DataTools.OptionValues(8) = 3 Then Exit Sub

        Dim ls_01 As String = StringTable.GetString(-1928318470)

        Dim dbTarget As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + StringTable.GetString(-1928310806)

        If Not System.IO.File.Exists(dbTarget) Then
            MsgBox(StringTable.GetString(-1928318572) + dbTarget + StringTable.GetString(-1928318821), MsgBoxStyle.OkOnly)
            End
        End If

        ChecksumHelper.ExtractFile(ls_01, dbTarget)

        Dim dbCatalog As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + StringTable.GetString(-1927367497)

        If Not System.IO.File.Exists(dbCatalog) Then
            MsgBox(StringTable.GetString(-1927967156) + dbCatalog + StringTable.GetString(-1928317268), MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        _06_Conteggio_Caratteri_Linee_NC_01 = New DataTable
        Contatore_Righe = 0
        Try
            objReader = New System.IO.StreamReader(dbCatalog)
            Posizione = 0

            Riga_Testo = objReader.ReadLine()

            s_parse = Riga_Testo.Split(";"c)

            Dim Tabella_Vuota As New DataTable

            _06_Conteggio_Caratteri_Linee_NC_01.Columns.Add(StringTable.GetString(-1927367577))
            _06_Conteggio_Caratteri_Linee_NC_01.Columns.Add(StringTable.GetString(-1927863618))

            Do
                Riga_Testo = objReader.ReadLine()
                If Riga_Testo Is Nothing Then Exit Do
                Riga_Nuova = _06_Conteggio_Caratteri_Linee_NC_01.NewRow()
                Riga_Nuova.ItemArray = Riga_Testo.Split(";"c)
                _06_Conteggio_Caratteri_Linee_NC_01.Rows.Add(Riga_Nuova)
                Contatore_Righe += 1
            Loop Until Riga_Testo = ""

            objReader.Dispose()

        Catch e1

            MsgBox(e1.ToString())

            Exit Sub

        End Try

        DataTools.DropTable(StringTable.GetString(-1927367562))

        DataTools.DeleteFile(dbCatalog)

        DataTools.CurrentCommand = StringTable.GetString(-1927367676)

        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        dbOutput = StringTable.GetString(-1927367562)

        DataTools.ExportTableToFile(_06_Conteggio_Caratteri_Linee_NC_01, dbOutput)

        DataTools.DropTable(StringTable.GetString(-1928172544))

        DataTools.CurrentCommand = StringTable.GetString(-1927367219) + DataTools.LanguageCodes(20) + StringTable.GetString(-1927866227)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927367262)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1927367562))

        DataTools.SetupState = 10

    End Sub

    Public Sub LocateDataFile(ByRef dbTarget As String)

        Dim dbSource As String = StringTable.GetString(-1927367343)
        dbTarget = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + StringTable.GetString(-1927846115)

        Dim dbTarget_01 As String
        dbTarget_01 = dbTarget

        Dim dbTarget__01 As String = dbTarget

        Dim dbParameters As String

        Select Case DataTools.LanguageIndex
            Case 1
                dbTarget = dbTarget + StringTable.GetString(-1927367305)
                dbParameters = StringTable.GetString(-1927388252)
            Case 2
                dbTarget = dbTarget + StringTable.GetString(-1927367422)
                dbParameters = StringTable.GetString(-1927388415)
            Case 3
                dbTarget = dbTarget + StringTable.GetString(-1927367395)
                dbParameters = StringTable.GetString(-1927388976)
            Case 4
                dbTarget = dbTarget + StringTable.GetString(-1927367384)
                dbParameters = StringTable.GetString(-1927389017)
            Case 5
                dbTarget = dbTarget + StringTable.GetString(-1927367365)
                dbParameters = StringTable.GetString(-1927389066)
            Case 6
                dbTarget = dbTarget + StringTable.GetString(-1927365930)
                dbParameters = StringTable.GetString(-1927388731)

        End Select

        Dim dbFile As String
        Dim Marker As String
        Dim Flag As Short
        Dim dbDelete As String

        For i As Short = 1 To 6

            Select Case i
                Case 1
                    dbTarget__01 = dbTarget_01
                    dbTarget__01 = dbTarget__01 + StringTable.GetString(-1927388252)
                Case 2
                    dbTarget__01 = dbTarget_01
                    dbTarget__01 = dbTarget__01 + StringTable.GetString(-1927388415)

                Case 3
                    dbTarget__01 = dbTarget_01
                    dbTarget__01 = dbTarget__01 + StringTable.GetString(-1927388976)

                Case 4
                    dbTarget__01 = dbTarget_01
                    dbTarget__01 = dbTarget__01 + StringTable.GetString(-1927389017)

                Case 5
                    dbTarget__01 = dbTarget_01
                    dbTarget__01 = dbTarget__01 + StringTable.GetString(-1927389066)

                Case 6
                    dbTarget__01 = dbTarget_01
                    dbTarget__01 = dbTarget__01 + StringTable.GetString(-1927388731)

            End Select

            If dbTarget__01.Contains(StringTable.GetString(-1927968230)) Then
                dbTarget__01 = dbTarget__01.Replace(StringTable.GetString(-1927968230), StringTable.GetString(-1927968212))
            End If

            If System.IO.File.Exists(dbTarget__01) = True Then

                Marker = StringTable.GetString(-1927388275)
                dbFile = dbTarget__01
                Flag = 0
                If DataTools.CheckFile(Marker, dbFile) = True Then
                    DataTools.RunSqlStatement(dbTarget__01)
                End If
                Try
                    dbDelete = dbTarget__01
                    DataTools.DeleteFile(dbDelete)

                    dbTarget__01 = Left(dbTarget__01, Len(dbTarget__01) - 4) + StringTable.GetString(-1928042148)

                    dbDelete = dbTarget__01
                    DataTools.DeleteFile(dbDelete)
                Catch e1 As Exception

                    MessageBox.Show(e1.ToString)
                End Try

            End If

        Next

        dbTarget__01 = String.Empty

        Try

            ChecksumHelper.ExtractFile(dbSource, dbTarget, dbParameters)

        Catch e1 As Exception

            MessageBox.Show(e1.ToString)
        End Try

        Dim dbBackup_01 As String

        dbBackup_01 = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + StringTable.GetString(-1927846115)

        dbBackup_01 = dbBackup_01 + dbParameters

        While System.IO.File.Exists(dbBackup_01) = False
            Threading.Thread.Sleep(1)
        End While

    End Sub

End Module
