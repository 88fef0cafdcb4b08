Imports System.Data.SqlClient

Partial Module ReportBuilder

    Public Sub BuildPairedTable()

        AnalysisType = 6
        ErrorCode = 0
        ReportStep = 1

        Dim rowCount As Integer
        Dim sourceTable As System.Data.DataTable
        Dim expectedIndex As Integer
        Dim pairedTable As System.Data.DataTable
        Dim rowIndex As Integer
        Dim newRow, nextRow As System.Data.DataRow
        Dim tableName As String
        Dim resultCount As Integer

        tableName = StringTable.GetText(-1927809831) : DropTable(tableName)
        CurrentCommand = StringTable.GetText(-1928103215) : ExecuteCommand(CurrentCommand)

        tableName = StringTable.GetText(-1927809207) : DropTable(tableName)
        Cursor.Current = Cursors.WaitCursor

        tableName = StringTable.GetText(-1927810684) : DropTable(tableName)
        CurrentCommand = StringTable.GetText(-1927453064) : ExecuteCommand(CurrentCommand)

        CurrentCommand = StringTable.GetText(-1927453134) : sourceTable = GetDataTable(CurrentCommand)

        rowCount = sourceTable.Rows.Count
        expectedIndex = 1

        pairedTable = New System.Data.DataTable
        pairedTable.Columns.Add(StringTable.GetText(-1927820605))

        For rowIndex = 0 To rowCount - 1
            newRow = pairedTable.NewRow
            If sourceTable.Rows(rowIndex)(1) = expectedIndex Then
                newRow(StringTable.GetText(-1927820605)) = sourceTable.Rows(rowIndex)(0)
                expectedIndex += 1
                pairedTable.Rows.Add(newRow)
            Else
                newRow(StringTable.GetText(-1927820605)) = StringTable.GetText(-1927297801)
                pairedTable.Rows.Add(newRow)
                expectedIndex += 2
                nextRow = pairedTable.NewRow
                nextRow(StringTable.GetText(-1927820605)) = sourceTable.Rows(rowIndex)(0)
                pairedTable.Rows.Add(nextRow)
            End If
        Next

        tableName = StringTable.GetText(-1927810684)
        ExportTableToFile(pairedTable, tableName)

        CurrentCommand = StringTable.GetText(-1927452828) : ExecuteCommand(CurrentCommand)
        tableName = StringTable.GetText(-1927809207) : DropTable(tableName)

        CurrentCommand = StringTable.GetText(-1927452905) : ExecuteCommand(CurrentCommand)
        CurrentCommand = StringTable.GetText(-1928047713) : CountResult = 0 : GetCount(CurrentCommand, CountResult)
        resultCount = CInt(CountResult)

        CurrentCommand = StringTable.GetText(-1928103403) : ExecuteCommand(CurrentCommand)
        CurrentCommand = StringTable.GetText(-1927453530) : ExecuteCommand(CurrentCommand)
        CurrentCommand = StringTable.GetText(-1928122588) : ExecuteCommand(CurrentCommand)
        CurrentCommand = StringTable.GetText(-1927453595) : ExecuteCommand(CurrentCommand)
        CurrentCommand = StringTable.GetText(-1927453299) : ExecuteCommand(CurrentCommand)
        Cursor.Current = Cursors.Default

    End Sub

    Public Sub ImportLinesFromFile()

        Dim newRow As System.Data.DataRow
        Dim checkStatus As Short
        Dim sourceFile As System.IO.FileInfo
        Dim fileLength As Long
        Dim line As String
        Dim reader, lineReader As System.IO.StreamReader
        Dim filePath As String
        Dim readPath, storedLine As String
        Dim recordCount As Integer
        Dim lineCount As Integer
        Dim storedLines As Long
        Dim invalidText As String
        Dim readException As Exception

        Dim dialogTitle As String = StringTable.GetText(-1927453386)
        Dim fileFilter As String = StringTable.GetText(-1927451967)
        Dim selectedFile As String = SelectFile(dialogTitle, fileFilter)

        ' 1°CONTROLLO: l'estensione e la lunghezza della riga
        If selectedFile = String.Empty Then

            MsgBox(StringTable.GetText(-1927957346), MsgBoxStyle.OkOnly) : ImportStatus = 1

        ElseIf Right(selectedFile, 13) <> StringTable.GetText(-1927451927) Then

            MsgBox(StringTable.GetText(-1927452027), MsgBoxStyle.OkOnly) : ImportStatus = 1

        Else

            filePath = selectedFile

            ' secondo controllo
            If Not IsUnicodeFile(filePath) Then

                If Not RewriteFileAsUtf8(filePath) Then

                    checkStatus = 0
                    Cursor.Current = Cursors.Default : ImportStatus = 1

                    Exit Sub

                End If

            End If

            Cursor.Current = Cursors.WaitCursor

            checkStatus = 1
            ' il cui numero di righe sia compreso fra 50 e 50000
            lineCount = 0

            ' apertura file
            sourceFile = New System.IO.FileInfo(selectedFile)

            fileLength = sourceFile.Length

            ' CONTROLLO Q.TA 1 -----------------------------------------------

            If fileLength.ToString = 0 Then

                MsgBox(StringTable.GetText(-1928082493), MsgBoxStyle.Critical) : Cursor.Current = Cursors.Default : ImportStatus = 1 : Exit Sub

            End If


            ' CONTROLLO Q.TA 2 e 3 -----------------------------------------------
            reader = New System.IO.StreamReader(selectedFile, System.Text.Encoding.GetEncoding(1252))
            Try

                While True

                    ' prendo una riga alla volta
                    line = reader.ReadLine

                    If line Is Nothing Then

                        Exit While

                    Else

                        line = Trim(line)

                        lineCount = lineCount + 1

                        InvalidCharFound = False : InvalidChar = StringTable.GetText(-1927971363)
                        FindInvalidCharacter(line, InvalidChar, InvalidCharFound)

                        If InvalidCharFound Then

                            invalidText = UCase(InvalidChar)

                        End If

                        If Len(line) > 50 Then invalidText = Messages(698)

                        If invalidText <> String.Empty Or invalidText = Messages(698) Then
                            ' ad ogni iterazione prendo la riga con il carattere errato

                            MsgBox(Messages(618) & Trim(Str(lineCount)) & Messages(764) & StringTable.GetText(-1927846952) & invalidText & StringTable.GetText(-1927957095) & Left(line, 55) & StringTable.GetText(-1927850533), MsgBoxStyle.Critical, StringTable.GetText(-1927846943))
                            checkStatus = 0
                            Exit While

                        End If

                    End If

                End While

            Catch readException

                System.Windows.Forms.MessageBox.Show(readException.ToString)

            Finally

                reader.Close()

            End Try

            ' CONTROLLO Q.TA 4 ----------------------------------------
            If checkStatus = 0 Then

                ImportStatus = 1 : Exit Sub

            ElseIf lineCount < 50 Or lineCount > 50000 Then

                checkStatus = 0

                MsgBox(StringTable.GetText(-1927957076) & Str(lineCount) & StringTable.GetText(-1927451986), MsgBoxStyle.Critical, StringTable.GetText(-1927846943))

                FileClose(1) : ImportStatus = 1 : Exit Sub

            End If

            ' -------------------------------------------------------------------------------
            FileClose(1)

            ' creo tabella per un ulteriore controllo sulla lunghezza delle singole   righe del file specificità

            Dim linesTable As System.Data.DataTable

            linesTable = New System.Data.DataTable
            linesTable.Columns.Add(StringTable.GetText(-1927820605))

            readPath = filePath
            lineReader = New System.IO.StreamReader(readPath, System.Text.Encoding.GetEncoding(1252))

            storedLines = 0
            While True

                storedLine = lineReader.ReadLine
                If storedLine Is Nothing Then
                    Exit While
                End If

                newRow = linesTable.NewRow
                newRow(0) = storedLine
                linesTable.Rows.Add(newRow)
                storedLines = storedLines + 1

            End While

            lineReader.Close()

            ' CONTROLLO Q.TA 5
            If checkStatus = 0 Then

                FileClose(1) : ImportStatus = 1 : Exit Sub

            ElseIf lineCount < 50 Or lineCount > 50000 Then

                checkStatus = 0

                MsgBox(StringTable.GetText(-1927957076) & Str(lineCount) & StringTable.GetText(-1927451986), MsgBoxStyle.Critical, StringTable.GetText(-1927846943))

                ImportStatus = 1 : Exit Sub

            End If

            ' CONTROLLO 6°
            DropTable(StringTable.GetText(-1927810684))
            CurrentCommand = StringTable.GetText(-1927453064) : ExecuteCommand(CurrentCommand)

            ExportTableToFile(linesTable, StringTable.GetText(-1927810684))

            DropTable(StringTable.GetText(-1927809207))
            CurrentCommand = StringTable.GetText(-1927452088) : ExecuteCommand(CurrentCommand)

            CurrentCommand = StringTable.GetText(-1928047713)
            CountResult = 0 : GetCount(CurrentCommand, CountResult)
            recordCount = CInt(CountResult)

            If recordCount > 5000L Then

                checkStatus = 0

                MsgBox(Messages(510), MsgBoxStyle.Critical, StringTable.GetText(-1927846943))
                MsgBox(StringTable.GetText(-1927452113) & Str(recordCount) & StringTable.GetText(-1927451698) & Str(5000L) & StringTable.GetText(-1927822137), MsgBoxStyle.Critical, StringTable.GetText(-1927846943))
                ImportStatus = 1

            Else

                CurrentCommand = StringTable.GetText(-1927451688) : ExecuteCommand(CurrentCommand)
                CurrentCommand = StringTable.GetText(-1927451742) : ExecuteCommand(CurrentCommand)
                CurrentCommand = StringTable.GetText(-1927451814) : ExecuteCommand(CurrentCommand)

            End If

            ' Fine controlli
        End If

    End Sub

    Public Sub SelectVolumeTier()

        ErrorCode = 0
        Options(49) = 0
        Options(47) = 0
        Progress = 0

        Dim ThesTypesCount As Long
        Dim ThesCatNumberNU As Short

        If IsManualSelection = False Then

            AnalysisType = 1 : Options(35) = 0
            IsBusy = True
            ScalarResult = 0 : CurrentCommand = StringTable.GetText(-1928044226) : GetScalar(CurrentCommand, ScalarResult)
            ThesTypesCount = ScalarResult

            If ThesTypesCount <= 100000 Then

                Options(48) = 1

            ElseIf ThesTypesCount > 100000 And ThesTypesCount <= 200000 Then

                Options(48) = 3

            ElseIf ThesTypesCount > 200000 And ThesTypesCount <= 500000 Then

                Options(48) = 5

            Else

                Options(48) = 10

            End If

            ' provvedo a settare le liste pareto
        Else

            My.Forms.AssetForm.ShowDialog()
            ' ripristino situazione
            If Progress = 15 Then
                Progress = 0 : Options(49) = 0 : Exit Sub
            End If

        End If

        ' Prendo i campi pertinenti
        If AnalysisType = 4 Or AnalysisType = 2 Then

            LanguageCodes(1) = StringTable.GetText(-1927866583)

        Else

            LanguageCodes(1) = String.Empty

        End If

        ScalarResult = 0 : ThesCatNumberNU = CShort(ScalarResult) : PreparePhase(ThesCatNumberNU) : ScalarResult = ThesCatNumberNU : Phase = CShort(ScalarResult)

        If LanguageCodes(1) = StringTable.GetText(-1927866583) Then

            LoadRecordsFromDatabase()

        End If

    End Sub

    Public Function ResolveStatusLevel() As Short

        QueryText = StringTable.GetText(-1927872107)
        If QueryHasRows(QueryText) Then

            CurrentCommand = StringTable.GetText(-1927452544) : ScalarResult = 0 : GetScalar(CurrentCommand, ScalarResult) : If ScalarResult < 2 Then ResolveStatusLevel = 0 Else ResolveStatusLevel = 1 ' 2° condizione

        End If

        QueryText = StringTable.GetText(-1927845828)
        If QueryHasRows(QueryText) Then ResolveStatusLevel = 2

    End Function

    Public Sub LoadRecordsFromDatabase()

        LanguageCodes(9) = LanguageCodes(2)
        LanguageCodes(10) = LanguageCodes(3)

        DialogResultCode = 0 : My.Forms.SelectionDialog.ShowDialog()

        ' Condizione 1 (Esce se usr scelte delle parole annulla)
        If LanguageCodes(19) = StringTable.GetText(-1927844008) Then

            IsBusy = False : Exit Sub

        End If

        ' Condizione 2
        If LanguageCodes(2) = LanguageCodes(9) And LanguageCodes(3) = LanguageCodes(10) Then

            IsBusy = False : Exit Sub

        End If

        ' Condizione 3
        If DialogResultCode = 3 Then
            DialogResultCode = 0
            IsBusy = False
            Exit Sub
        End If

        ' Condizione 4  (Esce se non ha accettato la soglia o superata causa Topic del te.so. iniziale )
        If LanguageCodes(3) = String.Empty Then

            DialogResultCode = 0 : IsBusy = False

            Exit Sub

        End If

        ' -----------------------------------------------------------------------------------------------------------------------------------
        Dim recordCount As Integer
        Dim rowIndex As Integer

        Cursor.Current = Cursors.WaitCursor

        ' P1  Costruisco condizione soglia numerica ---------------------------------------------------------

        DropTable(StringTable.GetText(-1927810185))
        DropTable(StringTable.GetText(-1927869218))

        ' determina il numero di soglie
        CurrentCommand = StringTable.GetText(-1927983758) : ScalarResult = 0 : GetScalar(CurrentCommand, ScalarResult)
        CategoryCount = CShort(ScalarResult)

        If CategoryCount > 8 Then
            MaxCategories = 8
        Else
            MaxCategories = CategoryCount
        End If
        ' ------------------------------------------------------------------------------------------------------

        ' P1 Crea indice per le istanze del testo
        CurrentCommand = StringTable.GetText(-1927452483) : ExecuteCommand(CurrentCommand)
        ' -----------------------------------------------------------------------------------------------------

        If LanguageCodes(2) = StringTable.GetText(-1927843111) Then

            DropTable(StringTable.GetText(-1927810185))

            CurrentCommand = StringTable.GetText(-1927452660) & LTrim(LanguageCodes(3)) & StringTable.GetText(-1927452202) & LTrim(LanguageCodes(3)) & StringTable.GetText(-1927452400) & LTrim(LanguageCodes(3)) & StringTable.GetText(-1927450883) & MaxCategories & StringTable.GetText(-1927816488)
            ExecuteCommand(CurrentCommand)

            CurrentCommand = StringTable.GetText(-1927451007) & LanguageCodes(3) & StringTable.GetText(-1927451032)
            ExecuteCommand(CurrentCommand)

        Else

            CurrentCommand = StringTable.GetText(-1927997798) & LanguageCodes(2) & StringTable.GetText(-1928237086) & LanguageCodes(2) & StringTable.GetText(-1928002387) & LanguageCodes(3) & StringTable.GetText(-1927843274)
            ExecuteCommand(CurrentCommand)

            If Phase = 1 Then

                DropTable(StringTable.GetText(-1927451134))
                CurrentCommand = StringTable.GetText(-1927451115) : ExecuteCommand(CurrentCommand)

                DropTable(StringTable.GetText(-1927450716))
                CurrentCommand = StringTable.GetText(-1927450711) : ExecuteCommand(CurrentCommand)
                CurrentCommand = StringTable.GetText(-1927451407) & MaxCategories & StringTable.GetText(-1927847559)

            Else

                DropTable(StringTable.GetText(-1927451134))
                CurrentCommand = StringTable.GetText(-1927451115) : ExecuteCommand(CurrentCommand)

                DropTable(StringTable.GetText(-1927450716))
                CurrentCommand = StringTable.GetText(-1927450711) : ExecuteCommand(CurrentCommand)

                CurrentCommand = StringTable.GetText(-1927451177) & MaxCategories & StringTable.GetText(-1927847559)

            End If

        End If

        ' Recupero TabStopword se la lingua non è separata --------------------------------------------------------------------

        If LanguageCodes(2) <> StringTable.GetText(-1927843111) Then

            Try

                Dim adapter As New SqlDataAdapter(CurrentCommand, Connection), resultTable As New DataTable

                adapter.Fill(resultTable)

                ExportTableToFile(resultTable, StringTable.GetText(-1927810185))

                DropTable(StringTable.GetText(-1927451134))

            Catch loadException As Exception

                MessageBox.Show(loadException.Message)
                Cursor.Current = Cursors.Default : IsBusy = False : Exit Sub

            End Try

        End If

        DropTable(StringTable.GetText(-1927450716))
        ' SOMMA CATEGORIE
        Dim firstTable As String = StringTable.GetText(-1927810185), firstColumn As String = StringTable.GetText(-1928194861)

        If ColumnExists(firstTable, firstColumn) Then

        Else

            CurrentCommand = StringTable.GetText(-1927941794) : ExecuteCommand(CurrentCommand)

        End If

        Dim secondTable As String = StringTable.GetText(-1927810185), secondColumn As String = StringTable.GetText(-1927397932)

        If ColumnExists(secondTable, secondColumn) Then

        Else

            CurrentCommand = StringTable.GetText(-1927451339) : ExecuteCommand(CurrentCommand)

        End If

        Dim thirdTable As String = StringTable.GetText(-1927810185), thirdColumn As String = StringTable.GetText(-1928234743)

        If ColumnExists(thirdTable, thirdColumn) Then

        Else

            CurrentCommand = StringTable.GetText(-1927458063) : ExecuteCommand(CurrentCommand)

        End If

        Dim otherTable As String = StringTable.GetText(-1927809207), otherColumn As String = StringTable.GetText(-1927397932)

        If ColumnExists(otherTable, otherColumn) Then

            CurrentCommand = StringTable.GetText(-1927458127) : ExecuteCommand(CurrentCommand)

        Else

            otherColumn = StringTable.GetText(-1928234743)
            If ColumnExists(otherTable, otherColumn) Then

                CurrentCommand = StringTable.GetText(-1927457818) : ExecuteCommand(CurrentCommand)

            End If

        End If

        Dim rankTable As String = StringTable.GetText(-1927810185), rankColumn As String = StringTable.GetText(-1927866458)

        If ColumnExists(rankTable, rankColumn) Then

            CurrentCommand = StringTable.GetText(-1927458044) : ExecuteCommand(CurrentCommand)

        End If

        CurrentCommand = StringTable.GetText(-1927458619) : ExecuteCommand(CurrentCommand)
        DropTable(StringTable.GetText(-1927811046))

        CurrentCommand = StringTable.GetText(-1927458567) : ExecuteCommand(CurrentCommand)

        CurrentCommand = StringTable.GetText(-1928058847) : ExecuteCommand(CurrentCommand)

        CurrentCommand = StringTable.GetText(-1927458747) : ExecuteCommand(CurrentCommand)
        CurrentCommand = StringTable.GetText(-1927458710)
        Dim rankedTable As DataTable = GetDataTable(CurrentCommand)

        rankedTable.Columns.Add(StringTable.GetText(-1927866458))
        For rowIndex = 0 To rankedTable.Rows.Count - 1

            rankedTable.Rows(rowIndex)(StringTable.GetText(-1927866458)) = (rowIndex + 1)

        Next

        ExportTableToFile(rankedTable, StringTable.GetText(-1927811046))

        ' PP Controllo max record raggiunto
        DropTable(StringTable.GetText(-1927810185))

        CurrentCommand = StringTable.GetText(-1927458367) : ExecuteCommand(CurrentCommand)
        CurrentCommand = StringTable.GetText(-1927909834)
        CountResult = 0 : GetCount(CurrentCommand, CountResult)
        recordCount = CInt(CountResult)

        If recordCount > 5000L Then

            MsgBox(Messages(699) & Str(5000L) & Messages(76), MsgBoxStyle.Exclamation) : IsBusy = False

        ElseIf recordCount < 10 Then

            MsgBox(Messages(548) & LanguageCodes(3) & StringTable.GetText(-1927819477) & Messages(320) & Str(recordCount) & Messages(666) & StringTable.GetText(-1927843940) & Messages(640), MsgBoxStyle.Exclamation)

            DropTable(StringTable.GetText(-1927810185)) : DropTable(StringTable.GetText(-1927869218))
            LanguageCodes(2) = String.Empty : LanguageCodes(3) = String.Empty : LanguageChecked = False : IsBusy = False

        End If

    End Sub

End Module
