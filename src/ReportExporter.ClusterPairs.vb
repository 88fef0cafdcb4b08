' Builds a word co-occurrence report for a series of groups and writes it to a text file the user
' chooses. ExportSimilarityReport first sets the group count kod and the group names according to
' the mode string e. For each group it then loads a vocabulary and word-occurrence rows through
' DataTools commands, counts word pairs inside runs of equal context keys, and adds scored pair
' rows to one in-memory DataTable, which is saved once after the loop. It then asks for a file
' name and writes headers, per-group summaries and a lower-triangular group similarity matrix.
' Every query is first placed in the shared DataTools.CurrentCommand and then run from there.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Math
Imports Microsoft.VisualBasic.CompilerServices

Partial Module ReportExporter

    ''' <summary>
    ''' e is only read here, even though it is passed ByRef. It is compared with fixed table
    ''' strings. Any value other than the three listed in the Select Case below still does the setup
    ''' and the first group's vocabulary work, and then stops at Case Else.
    ''' </summary>
    Public Sub ExportSimilarityReport(ByRef e As String)

        ' Closing first disposes any instance left open from an earlier step, so the settings
        ' below go to a fresh default instance that My.Forms creates on next access.
        My.Forms.ProgressForm.Close()

        My.Forms.ProgressForm.Text = "Association Thesaurus"
        My.Forms.ProgressForm.TextLine1.Visible = True
        My.Forms.ProgressForm.TextLine1.Text = "Distances Matrix"

        My.Forms.ProgressForm.TextLine2.Text = "Results: HOT SPOTS"
        My.Forms.ProgressForm.TextLine2.Visible = True
        My.Forms.ProgressForm.TextLine3.Visible = False

        My.Forms.ProgressForm.Choice1.Visible = False
        My.Forms.ProgressForm.Choice2.Visible = False
        My.Forms.ProgressForm.Choice3.Visible = False
        My.Forms.ProgressForm.OkChoice.Visible = False
        My.Forms.ProgressForm.BusyBar.Visible = True
        My.Forms.ProgressForm.Show()


        ' Forces the form to paint now, because the rest of the method runs synchronously on the
        ' UI thread and gives the form no other chance to redraw until the dialog further down.
        My.Forms.ProgressForm.Refresh()

        Dim found As Int16
        Dim rowCount As Int32
        Dim resultTable As DataTable
        Dim reportName, chosenFile As String
        Dim i, j As Int32
        Dim k As Int16
        Dim nWords As Int32
        Dim kod As Int16
        Dim nRows As Int32
        Dim vcol As String
        Dim wordNames() As String
        Dim threshold As Double
        Dim wordFreq() As Int32
        Dim currentCluster As String
        Dim clusters() As String
        Dim cooc(,) As Int32
        Dim resultTableName As String
        Dim maxSpan As Int16
        Dim sfd As SaveFileDialog
        Dim defaultName, totalstring As String
        Dim dtCtx, dtCtxF, dtThes As DataTable
        Dim wordA, wordB As Int32
        Dim wordsCopy As DataTable
        Dim wordKeys(), contextKeys() As Int64
        Dim vocTableName As String
        Dim occTable, vocTable, freqTable As DataTable
        Dim ctxTableName As String
        Dim contextWords As DataTable
        Dim col As DataColumn
        Dim newRow As DataRow
        Dim pairRow As DataRow
        Dim simMatrix(,) As Double
        Dim maxDist As Single
        Dim nItems As Int32
        Dim nTotal As Int64
        Dim dtTotal, dtClusters, dtExtra, dtInfo, dtInfo2, dtCoords As DataTable
        Dim totalstring2 As String
        Dim dtNames2, dtNamesF2, dtSim As DataTable

        ' Clears two work tables so leftovers from an earlier run cannot mix in. The second name
        ' is also the one the pair results are saved under after the group loop.
        DataTools.DropTable(StringTable.bst(-1927869289))
        DataTools.DropTable(StringTable.bst(-1927869201))

        If e <> StringTable.bst(-1927912075) Then
            DataTools.CurrentCommand = StringTable.bst(-1927288607)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Else
            DataTools.CurrentCommand = StringTable.bst(-1927288362)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        found = 0
        If e <> StringTable.bst(-1927912075) Then
            ' For the non-X modes the group count comes from DataTools.dpb. clusters gets kod+1
            ' slots and is used from index 1, so slot 0 stays empty.
            kod = DataTools.dpb

            clusters = New String(kod) {}

            If e = StringTable.bst(-1928117526) Then
                found = 0
                If DataTools.TableExists(StringTable.bst(-1927926511)) Then
                    found = 1
                End If
            Else
                found = 0
                If DataTools.TableExists(StringTable.bst(-1928055731)) Then
                    found = 1
                End If
            End If
            ' With no stored name table, default names are built. Str adds a leading space for
            ' positive numbers, which Trim removes. For k below 10 a table-string prefix goes in
            ' front of the digit, so k=3 gives "Cont." & prefix & "3" and k=12 gives "Cont.12".
            If found <> 1 Then
                For k = 1 To kod
                    totalstring = Nothing
                    If k < 10 Then
                        totalstring = StringTable.bst(-1927862557) & Format(Trim(Str(k)), "")
                    Else
                        totalstring = Format(Trim(Str(k)), "")
                    End If
                    clusters(k) = "Cont." & totalstring
                Next
            Else
                ' Names come from column 1 of the stored table, with row k-1 giving group k. The
                ' table needs at least kod rows, or Rows(k-1) throws.
                If e = StringTable.bst(-1928117526) Then
                    DataTools.CurrentCommand = StringTable.bst(-1928009873)
                    dtCtx = DataTools.GetDataTable(DataTools.CurrentCommand)
                    For k = 1 To kod
                        clusters(k) = CStr(dtCtx.Rows(k - 1)(1))
                    Next
                Else
                    DataTools.CurrentCommand = StringTable.bst(-1928010549)
                    dtCtxF = DataTools.GetDataTable(DataTools.CurrentCommand)
                    For k = 1 To kod
                        clusters(k) = CStr(dtCtxF.Rows(k - 1)(1))
                    Next
                End If
            End If

        Else
            ' In mode X the group count comes from a scalar query instead of dpb. The names below
            ' are then read from column 0 of dtThes, which again needs at least kod rows.
            DataTools.CurrentCommand = StringTable.bst(-1927865532)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            kod = CShort(DataTools.ScalarResult)
            found = 0
            If DataTools.TableExists(StringTable.bst(-1927869413)) Then
                found = 1
            End If
            If found = 1 Then
                DataTools.CurrentCommand = StringTable.bst(-1927288386)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If

            DataTools.DropTable(StringTable.bst(-1927288456))
            DataTools.CurrentCommand = StringTable.bst(-1927288565)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            clusters = New String(kod) {}

            DataTools.CurrentCommand = StringTable.bst(-1927287117)
            dtThes = DataTools.GetDataTable(DataTools.CurrentCommand)
            For k = 1 To kod
                clusters(k) = CStr(dtThes.Rows(k - 1)(0))
            Next
        End If

        ' A single result table collects pair rows from all groups. It is saved only after the
        ' loop, so an early exit inside the loop discards every row gathered so far.
        resultTable = New DataTable

        For k = 1 To kod
            ' This work table name is written twice per non-X iteration, first with the context
            ' words at 170 and then with the renumbered vocabulary at 212. Dropping it here keeps
            ' each group separate.
            DataTools.DropTable(StringTable.bst(-1927342948))

            If e <> StringTable.bst(-1927912075) Then
                vcol = clusters(k)
                DataTools.CurrentCommand = StringTable.bst(-1927287239)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.bst(-1927286886) & Trim(Str(k)) & StringTable.bst(-1927286933) & Trim(Str(k)) & StringTable.bst(-1927287572)
                contextWords = DataTools.GetDataTable(DataTools.CurrentCommand)
                ' The new column is inserted at ordinal 0, so every original column shifts right
                ' by one. Column 2 is therefore the original column 1, and it is overwritten with
                ' a 1-based sequence; three rows get 1, 2, 3. Column 0 receives the upper-cased
                ' group name.
                contextWords.Columns.Add(StringTable.bst(-1927912075)).SetOrdinal(0)
                For i = 0 To contextWords.Rows.Count - 1
                    contextWords.Rows(i)(0) = UCase(vcol)
                    contextWords.Rows(i)(2) = i + 1
                Next
                ctxTableName = StringTable.bst(-1927342948)
                DataTools.SaveTable(contextWords, ctxTableName)
            Else
                vcol = clusters(k)
                DataTools.CurrentCommand = StringTable.bst(-1927287665) & UCase(vcol) & StringTable.bst(-1927287328)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If

            DataTools.CurrentCommand = StringTable.bst(-1927287407)
            vocTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            nWords = vocTable.Rows.Count
            ' An empty vocabulary ends the whole export. A message is shown, the work tables are
            ' dropped and the form is closed, and no report or result table is written.
            If nWords < 1 Then
                MsgBox(StringTable.bst(-1927287459))
                DataTools.DropTable(StringTable.bst(-1927869289))
                DataTools.DropTable(StringTable.bst(-1927342948))
                My.Forms.ProgressForm.Close()
                Exit Sub
            End If

            ' The copy takes column names only. New DataColumn objects default to String, so the
            ' copied values are stored as text before the renumbering below.
            wordsCopy = New DataTable
            For i = 0 To vocTable.Columns.Count - 1
                col = New DataColumn
                col.ColumnName = vocTable.Columns(i).ColumnName.ToString
                wordsCopy.Columns.Add(col)
            Next
            For i = 0 To vocTable.Rows.Count - 1
                newRow = wordsCopy.NewRow
                For j = 0 To vocTable.Columns.Count - 1
                    newRow(wordsCopy.Columns(j).ColumnName.ToString) = vocTable.Rows(i)(j)
                Next
                wordsCopy.Rows.Add(newRow)
            Next

            ' Both arrays have nWords+1 slots and are used from index 1. wordNames(i) matches the
            ' 1-based number written into wordsCopy for the same row.
            wordNames = New String(nWords) {}
            wordFreq = New Int32(nWords) {}
            For i = 1 To nWords
                wordsCopy.Rows(i - 1)(StringTable.bst(-1927866458)) = i
                wordNames(i) = CStr(vocTable.Rows(i - 1)(1))
            Next

            DataTools.CurrentCommand = StringTable.bst(-1927287539)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            vocTableName = StringTable.bst(-1927342948)
            DataTools.SaveTable(wordsCopy, vocTableName)

            DataTools.CurrentCommand = StringTable.bst(-1927287519)
            freqTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' nWords is reset to the frequency query's row count and used to size cooc. That count
            ' must not exceed the vocabulary count taken earlier, because wordFreq and wordNames
            ' were sized from it. The frequency column index is 4 outside mode X and 3 in mode X.
            nWords = freqTable.Rows.Count
            For i = 1 To nWords
                If e <> StringTable.bst(-1927912075) Then
                    wordFreq(i) = CInt(freqTable.Rows(i - 1)(4))
                Else
                    wordFreq(i) = CInt(freqTable.Rows(i - 1)(3))
                End If
            Next

            ' cooc is indexed directly by the word keys read at 270, so every key must lie in
            ' 0..nWords. maxSpan caps how far ahead one occurrence row looks for partners.
            cooc = New Int32(nWords, nWords) {}
            maxSpan = 2000
            found = 0
            If DataTools.TableExists(StringTable.bst(-1927911672)) Then
                found = 1
            End If

            ' Each accepted mode builds its own occurrence query. In mode Y and mode Z the text
            ' embeds dpb and the current group number k; in mode X it embeds the group name. Any
            ' other e shows a message, closes the form and leaves.
            Select Case e
                Case StringTable.bst(-1927912075)
                    currentCluster = clusters(k)
                    If found = 1 Then
                        DataTools.DropTable(StringTable.bst(-1927294278))
                        DataTools.CurrentCommand = StringTable.bst(-1927294377)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1927294136) & currentCluster & StringTable.bst(-1927294817)
                    Else
                        DataTools.DropTable(StringTable.bst(-1927294278))
                        DataTools.CurrentCommand = StringTable.bst(-1927294377)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1927294136) & currentCluster & StringTable.bst(-1927294817)
                    End If
                Case StringTable.bst(-1928117526)
                    If found = 1 Then
                        DataTools.CurrentCommand = StringTable.bst(-1927294945) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928056242) & Trim(Str(k)) & StringTable.bst(-1927294710)
                    Else
                        DataTools.CurrentCommand = StringTable.bst(-1927293187) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1927293043) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928056242) & Trim(Str(k)) & StringTable.bst(-1927293111)
                    End If
                Case StringTable.bst(-1928117512)
                    If found = 1 Then
                        DataTools.CurrentCommand = StringTable.bst(-1927293060) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1927971759) & Trim(Str(k)) & StringTable.bst(-1927293940)
                    Else
                        DataTools.CurrentCommand = StringTable.bst(-1927293450) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1927871041) & Trim(Str(k)) & StringTable.bst(-1927292283)
                    End If
                Case Else
                    MsgBox(StringTable.bst(-1927840791))
                    My.Forms.ProgressForm.Close()
                    Exit Sub
            End Select

            ' The occurrence rows carry a word key in column 0 and a context key in column 1. The
            ' temporary table behind the query is dropped as soon as the rows are read.
            occTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.bst(-1927294278))
            rowCount = occTable.Rows.Count
            wordKeys = New Int64(rowCount - 1) {}
            contextKeys = New Int64(rowCount - 1) {}
            ' The keys are copied into plain arrays so the nested counting loop does not go
            ' through DataRow lookups.
            For i = 0 To rowCount - 1
                wordKeys(i) = CLng(occTable.Rows(i)(0))
                contextKeys(i) = CLng(occTable.Rows(i)(1))
            Next

            ' Each row is paired with the rows after it until the context key changes or maxSpan
            ' rows have been checked. This assumes rows with the same context key are contiguous.
            ' Example with contexts [7,7,7,9] and words [1,2,3,2]: the counts gain (1,2), (1,3)
            ' and (2,3) once each, and row 2 stops at context 9. A word repeated in one context
            ' adds to its diagonal cell.
            wordA = 0
            wordB = 0
            Try
                For i = 0 To rowCount - 1
                    wordA = CInt(wordKeys(i))
                    For j = 1 To maxSpan
                        If i + j <= rowCount - 1 Then
                            If contextKeys(i + j) = contextKeys(i) Then
                                wordB = CInt(wordKeys(i + j))
                                cooc(wordA, wordB) = cooc(wordA, wordB) + 1
                            Else
                                Exit For
                            End If
                        End If
                    Next
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' The first pass adds in place, so for a=cooc(1,2)=2 and b=cooc(2,1)=1 it leaves
            ' cooc(1,2)=3 and cooc(2,1)=1+3=4. The second pass overwrites (2,1) with 3 when it
            ' visits (1,2), and then copies 3 back, giving symmetric a+b. Diagonal cells end up
            ' doubled, and they are never output.
            For i = 1 To nWords
                For j = 1 To nWords
                    cooc(i, j) = cooc(i, j) + cooc(j, i)
                Next
            Next
            For i = 1 To nWords
                For j = 1 To nWords
                    cooc(j, i) = cooc(i, j)
                Next
            Next

            ' The seven columns, used below, hold the group name, first word, its frequency,
            ' second word, its frequency, raw pair count and normalised score.
            If Not DataTools.TableExists(StringTable.bst(-1927869201)) Then
                DataTools.DropTable(StringTable.bst(-1927869201))
                DataTools.CurrentCommand = StringTable.bst(-1927292351)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                resultTable.Columns.Add(StringTable.bst(-1927291930))
                resultTable.Columns.Add(StringTable.bst(-1927937955))
                resultTable.Columns.Add(StringTable.bst(-1927291926))
                resultTable.Columns.Add(StringTable.bst(-1927937951))
                resultTable.Columns.Add(StringTable.bst(-1927291911))
                resultTable.Columns.Add(StringTable.bst(-1927292022))
                resultTable.Columns.Add(StringTable.bst(-1927292001))
            End If

            ' Because cooc is symmetric, each unordered pair is written twice, once in each word
            ' order. The score is count/(√fi·√fj); for example, count 3 with frequencies 4 and 9
            ' gives 3/(2·3)=0.5. A zero frequency makes the Double division infinite rather than
            ' raising an error.
            For i = 1 To nWords
                For j = 1 To nWords
                    If i <> j And cooc(i, j) > 0 Then
                        pairRow = resultTable.NewRow
                        pairRow(StringTable.bst(-1927291930)) = clusters(k)
                        pairRow(StringTable.bst(-1927937955)) = wordNames(i)
                        pairRow(StringTable.bst(-1927291926)) = Trim(Str(wordFreq(i)))
                        pairRow(StringTable.bst(-1927937951)) = wordNames(j)
                        pairRow(StringTable.bst(-1927291911)) = Trim(Str(wordFreq(j)))
                        pairRow(StringTable.bst(-1927292022)) = cooc(i, j)
                        pairRow(StringTable.bst(-1927292001)) = Format(cooc(i, j) / (Sqrt(wordFreq(i)) * Sqrt(wordFreq(j))), StringTable.bst(-1927840687))
                        resultTable.Rows.Add(pairRow)
                    End If
                Next
            Next
        Next k

        ' The accumulated pairs from all groups are saved once, and the per-group work tables are
        ' dropped.
        resultTableName = StringTable.bst(-1927869201)
        DataTools.SaveTable(resultTable, resultTableName)
        DataTools.DropTable(StringTable.bst(-1927288456))
        DataTools.DropTable(StringTable.bst(-1927869256))
        DataTools.CurrentCommand = StringTable.bst(-1927291988)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.bst(-1927869289))
        DataTools.DropTable(StringTable.bst(-1927342948))

        reportName = StringTable.bst(-1927292710)
        defaultName = reportName & StringTable.bst(-1927913316)
        sfd = New SaveFileDialog
        sfd.FileName = defaultName
        sfd.Filter = StringTable.bst(-1927912291)
        sfd.Title = StringTable.bst(-1927912268)
        sfd.InitialDirectory = DataTools.InitialDirectory
        ' The progress form is closed before the modal dialog. Cancelling or giving an empty name
        ' skips the file, but the result table saved above stays in the database.
        My.Forms.ProgressForm.Close()

        If sfd.ShowDialog() <> DialogResult.OK Or sfd.FileName = "" Then
        Else
            chosenFile = sfd.FileName
            ' The file is deleted first, so opening it in append mode still starts from an empty
            ' file.
            DataTools.DeleteFileIfExists(chosenFile)
            Using sw As New StreamWriter(sfd.FileName, True)
                sw.WriteLine(StringTable.bst(-1927913312))
                sw.WriteLine(StringTable.bst(-1927928252))
                sw.WriteLine(StringTable.bst(-1927292674))
                sw.WriteLine(StringTable.bst(-1927292752))
                sw.WriteLine(StringTable.bst(-1927914015))
                ' The date and time are the current values converted with the current culture's
                ' formats.
                sw.WriteLine(StringTable.bst(-1927913093) & CStr(Today) & StringTable.bst(-1927824847) & CStr(TimeOfDay))
                sw.WriteLine(StringTable.bst(-1927913175))
                sw.WriteLine(StringTable.bst(-1927913175))

                found = 0
                ' This section is written only when its source table exists. The query embeds kod,
                ' and each row gives a label in column 0 and a formatted value in column 1. The
                ' closing lines differ depending on whether there are more than three rows.
                If DataTools.TableExists(StringTable.bst(-1927840302)) Then
                    found = 1
                End If
                If found = 1 Then
                    sw.WriteLine(StringTable.bst(-1927292819))
                    sw.WriteLine(StringTable.bst(-1927913175))
                    sw.WriteLine(StringTable.bst(-1927913175))
                    DataTools.CurrentCommand = StringTable.bst(-1927292883) & CStr(kod) & StringTable.bst(-1927816488)
                    dtExtra = DataTools.GetDataTable(DataTools.CurrentCommand)
                    nRows = dtExtra.Rows.Count
                    sw.WriteLine(StringTable.bst(-1927915890))
                    sw.WriteLine(StringTable.bst(-1927887058))
                    sw.WriteLine(StringTable.bst(-1927292530))
                    For i = 0 To nRows - 1
                        sw.WriteLine(dtExtra.Rows(i)(0))
                        sw.WriteLine(StringTable.bst(-1928026213))
                        sw.WriteLine(Str(Format(dtExtra.Rows(i)(1), StringTable.bst(-1927840687))) & StringTable.bst(-1927292586))
                    Next
                    sw.WriteLine(StringTable.bst(-1927917955))
                    sw.WriteLine(StringTable.bst(-1927916393))
                    If nRows > 3 Then
                        sw.WriteLine(StringTable.bst(-1927913175))
                        sw.WriteLine(StringTable.bst(-1927292555))
                        sw.WriteLine(StringTable.bst(-1927292640))
                        sw.WriteLine(StringTable.bst(-1927291244))
                        sw.WriteLine(StringTable.bst(-1927913175))
                        sw.WriteLine(StringTable.bst(-1927913175))
                    Else
                        sw.WriteLine(StringTable.bst(-1927913175))
                        sw.WriteLine(StringTable.bst(-1927292555))
                        sw.WriteLine(StringTable.bst(-1927291267))
                        sw.WriteLine(StringTable.bst(-1927290915))
                        sw.WriteLine(StringTable.bst(-1927913175))
                        sw.WriteLine(StringTable.bst(-1927913175))
                    End If
                End If

                sw.WriteLine(StringTable.bst(-1927290956))
                sw.WriteLine(StringTable.bst(-1927913175))
                sw.WriteLine(StringTable.bst(-1927291023))
                sw.WriteLine(StringTable.bst(-1927913175))
                sw.WriteLine(StringTable.bst(-1927291694))
                sw.WriteLine(StringTable.bst(-1927914015))

                ' These group rows overwrite clusters() from index 1 with the names in column 0.
                ' The For loop above left k at kod+1, so nRows <> k-1 means the query returned a
                ' row count other than kod. More than kod rows would overrun clusters.
                DataTools.CurrentCommand = StringTable.bst(-1927291756)
                dtClusters = DataTools.GetDataTable(DataTools.CurrentCommand)
                nRows = dtClusters.Rows.Count
                If nRows <> k - 1 Then
                    sw.WriteLine(StringTable.bst(-1927291812))
                    sw.WriteLine(StringTable.bst(-1927914015))
                End If
                sw.WriteLine(StringTable.bst(-1927915890))
                sw.WriteLine(StringTable.bst(-1927887058))
                sw.WriteLine(StringTable.bst(-1927291448))
                For i = 1 To nRows
                    clusters(i) = CStr(dtClusters.Rows(i - 1)(0))
                    sw.WriteLine(dtClusters.Rows(i - 1)(0))
                    sw.WriteLine(StringTable.bst(-1928026213))
                    sw.WriteLine(Str(Format(dtClusters.Rows(i - 1)(1), StringTable.bst(-1927840687))))
                    sw.WriteLine(StringTable.bst(-1928026303))
                    sw.WriteLine(Str(Format(dtClusters.Rows(i - 1)(2), StringTable.bst(-1927840687))) & StringTable.bst(-1928026303) & Str(Format(dtClusters.Rows(i - 1)(3), StringTable.bst(-1927840687))) & StringTable.bst(-1927292586))
                Next
                sw.WriteLine(StringTable.bst(-1927917955))
                sw.WriteLine(StringTable.bst(-1927916393))
                sw.WriteLine(StringTable.bst(-1927914015))
                sw.WriteLine(StringTable.bst(-1927291460))
                sw.WriteLine(StringTable.bst(-1927914015))

                ' The last row's first column is printed as a value, and twice that value becomes
                ' the threshold for marking matrix cells. For example, 0.15 gives a threshold of
                ' 0.3. The query must return at least one row, or Rows(nTotal-1) throws.
                DataTools.CurrentCommand = StringTable.bst(-1927291521)
                dtTotal = DataTools.GetDataTable(DataTools.CurrentCommand)
                nTotal = dtTotal.Rows.Count
                threshold = CDbl(dtTotal.Rows(CInt(nTotal - 1))(0) * 2)
                sw.WriteLine(StringTable.bst(-1928099727) & Format(dtTotal.Rows(CInt(nTotal - 1))(0), StringTable.bst(-1927840687)) & StringTable.bst(-1927913175))
                sw.WriteLine(StringTable.bst(-1927914015))
                sw.WriteLine(StringTable.bst(-1927298364))
                sw.WriteLine(StringTable.bst(-1927914015))
                sw.WriteLine(StringTable.bst(-1927915890))
                sw.WriteLine(StringTable.bst(-1927887058))
                sw.WriteLine(StringTable.bst(-1927298424))

                ' Each group is looked up by its upper-cased name, and only groups with a matching
                ' row are printed. The line is passed through a Microsoft.VisualBasic.Strings
                ' member named by a table string, called by late binding.
                For k = 1 To kod
                    vcol = clusters(k)
                    DataTools.CurrentCommand = StringTable.bst(-1927298448) & UCase(vcol) & StringTable.bst(-1927298164)
                    dtInfo = DataTools.GetDataTable(DataTools.CurrentCommand)
                    If dtInfo.Rows.Count > 0 Then
                        sw.WriteLine(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {clusters(k) & (StringTable.bst(-1928008793) + dtInfo.Rows(0)(1) + StringTable.bst(-1927843113) + dtInfo.Rows(0)(2) + StringTable.bst(-1927915370) + Str(Format(dtInfo.Rows(0)(3), StringTable.bst(-1927840687))) + StringTable.bst(-1927292586))}, Nothing, Nothing, Nothing))
                    End If
                Next
                sw.WriteLine(StringTable.bst(-1927917955))
                sw.WriteLine(StringTable.bst(-1927916393))
                sw.WriteLine(StringTable.bst(-1927914015))
                sw.WriteLine(StringTable.bst(-1927298113))
                sw.WriteLine(StringTable.bst(-1927914015))
                sw.WriteLine(StringTable.bst(-1927915890))
                sw.WriteLine(StringTable.bst(-1927887058))
                sw.WriteLine(StringTable.bst(-1927298424))

                ' The second summary works the same way with a different query, but prints the
                ' group name upper-cased directly instead of through the late-bound call.
                For k = 1 To kod
                    vcol = clusters(k)
                    DataTools.CurrentCommand = StringTable.bst(-1927298303) & UCase(vcol) & StringTable.bst(-1927298915)
                    dtInfo2 = DataTools.GetDataTable(DataTools.CurrentCommand)
                    If dtInfo2.Rows.Count > 0 Then
                        sw.WriteLine(UCase(clusters(k)) & (StringTable.bst(-1928008793) + dtInfo2.Rows(0)(1) + StringTable.bst(-1927843113) + dtInfo2.Rows(0)(2) + StringTable.bst(-1927915370) + Str(Format(dtInfo2.Rows(0)(3), StringTable.bst(-1927840687))) + StringTable.bst(-1927292586)))
                    End If
                Next
                sw.WriteLine(StringTable.bst(-1927917955))
                sw.WriteLine(StringTable.bst(-1927916393))

                ' Outside mode X the names read at 423 are replaced again, using the same rule as
                ' at the start of the method. Mode X keeps the names from 423.
                If e <> StringTable.bst(-1927912075) Then
                    If e = StringTable.bst(-1928117526) Then
                        found = 0
                        If DataTools.TableExists(StringTable.bst(-1927926511)) Then
                            found = 1
                        End If
                    Else
                        found = 0
                        If DataTools.TableExists(StringTable.bst(-1928055731)) Then
                            found = 1
                        End If
                    End If
                    If found <> 1 Then
                        totalstring2 = Nothing
                        For k = 1 To kod
                            If k < 10 Then
                                totalstring2 = StringTable.bst(-1927862557) & Format(Trim(Str(k)), "")
                            Else
                                totalstring2 = Format(Trim(Str(k)), "")
                            End If
                            clusters(k) = "Cont." & totalstring2
                        Next
                    Else
                        If e = StringTable.bst(-1928117526) Then
                            DataTools.CurrentCommand = StringTable.bst(-1928009873)
                            dtNames2 = DataTools.GetDataTable(DataTools.CurrentCommand)
                            For k = 1 To kod
                                clusters(k) = CStr(dtNames2.Rows(k - 1)(1))
                            Next
                        Else
                            DataTools.CurrentCommand = StringTable.bst(-1928010549)
                            dtNamesF2 = DataTools.GetDataTable(DataTools.CurrentCommand)
                            For k = 1 To kod
                                clusters(k) = CStr(dtNamesF2.Rows(k - 1)(1))
                            Next
                        End If
                    End If

                    ' Each pair i<j gets a Euclidean distance over coordinate columns 2..nWords+1,
                    ' with nWords limited to nItems-1 and at most 10. Five rows, for example, use
                    ' columns 2 to 5. maxDist starts very low so the first distance replaces it.
                    maxDist = -99999.0F
                    DataTools.CurrentCommand = StringTable.bst(-1927299005)
                    dtCoords = DataTools.GetDataTable(DataTools.CurrentCommand)
                    rowCount = dtCoords.Rows.Count
                    nItems = rowCount
                    nWords = nItems - 1
                    If nWords > 10 Then
                        nWords = 10
                    End If
                    simMatrix = New Double(nItems, nItems) {}
                    For i = 1 To nItems - 1
                        For j = i + 1 To nItems
                            simMatrix(i, j) = 0
                            For k = 2 To nWords + 1
                                simMatrix(i, j) = simMatrix(i, j) + (dtCoords.Rows(i - 1)(k) - dtCoords.Rows(j - 1)(k)) ^ 2
                            Next
                            simMatrix(i, j) = Sqrt(simMatrix(i, j))
                            If simMatrix(i, j) > maxDist Then
                                maxDist = CSng(simMatrix(i, j))
                            End If
                        Next
                    Next
                    ' Distances become similarities as 1 - d/maxDist; for example, d=2 with
                    ' maxDist=4 gives 0.5. The farthest pair becomes 0, and cells never filled
                    ' (the diagonal and the lower triangle) become 1. If every distance is 0,
                    ' maxDist is 0 and the division does not give finite values.
                    For i = 1 To nItems
                        For j = 1 To nItems
                            simMatrix(i, j) = 1 - simMatrix(i, j) / maxDist
                        Next
                    Next
                    ' The mirror pass copies each upper cell into the lower triangle when it
                    ' visits i<j, then copies the same value back, so the upper-triangle values
                    ' win. simMatrix is read later up to index kod, so nItems must be at least
                    ' kod.
                    For i = 1 To nItems
                        For j = 1 To nItems
                            simMatrix(j, i) = simMatrix(i, j)
                        Next
                    Next
                Else
                    ' In mode X the matrix is filled from stored triples of first index, second
                    ' index and value, and self pairs are forced to 0. Nothing is mirrored, and
                    ' the printing reads only cells (k,i) with i≤k, so only triples whose first
                    ' index is not below the second appear. Indices must lie in 0..kod.
                    DataTools.CurrentCommand = StringTable.bst(-1927299012)
                    dtSim = DataTools.GetDataTable(DataTools.CurrentCommand)
                    rowCount = dtSim.Rows.Count
                    nItems = rowCount + 1
                    simMatrix = New Double(kod, kod) {}
                    For i = 1 To nItems - 1
                        If dtSim.Rows(i - 1)(0) <> dtSim.Rows(i - 1)(1) Then
                            simMatrix(CInt(dtSim.Rows(i - 1)(0)), CInt(dtSim.Rows(i - 1)(1))) = CDbl(dtSim.Rows(i - 1)(2))
                        Else
                            simMatrix(CInt(dtSim.Rows(i - 1)(0)), CInt(dtSim.Rows(i - 1)(1))) = 0
                        End If
                    Next
                End If

                sw.WriteLine(StringTable.bst(-1927914015))
                If e <> StringTable.bst(-1927912075) Then
                    sw.WriteLine(StringTable.bst(-1927298737))
                    sw.WriteLine(StringTable.bst(-1927913175))
                    sw.WriteLine(StringTable.bst(-1927298792))
                Else
                    sw.WriteLine(StringTable.bst(-1927297294) & Str(kod) & StringTable.bst(-1927297368))
                    sw.WriteLine(StringTable.bst(-1927913175))
                    sw.WriteLine(StringTable.bst(-1927297467))
                End If
                sw.WriteLine(StringTable.bst(-1927913175))
                sw.WriteLine(StringTable.bst(-1927915890))
                sw.WriteLine(StringTable.bst(-1927887058))
                For k = 1 To kod
                    sw.WriteLine(StringTable.bst(-1928008793) & UCase(clusters(k)) & StringTable.bst(-1927915605))
                Next
                sw.WriteLine(StringTable.bst(-1927297498))
                ' Only the lower triangle, including the diagonal, is printed. A cell exactly
                ' equal to 1 (the coordinate-mode diagonal) prints a fixed string and is reset to
                ' 0. Values at or above the threshold get a distinct prefix; with threshold 0.3, a
                ' value of 0.42 is marked and 0.2 is not.
                For k = 1 To kod
                    sw.WriteLine(UCase(clusters(k)))
                    For i = 1 To k
                        If simMatrix(k, i) <> 1 Then
                            If simMatrix(k, i) >= threshold Then
                                sw.WriteLine(StringTable.bst(-1927297486) & Format(simMatrix(k, i), StringTable.bst(-1927840687)) & StringTable.bst(-1927915605))
                            Else
                                sw.WriteLine(StringTable.bst(-1928008793) & Format(simMatrix(k, i), StringTable.bst(-1927840687)) & StringTable.bst(-1927915605))
                            End If
                        Else
                            simMatrix(k, i) = 0
                            sw.WriteLine(StringTable.bst(-1928120012))
                        End If
                    Next
                    sw.WriteLine(StringTable.bst(-1927297498))
                Next
                sw.WriteLine(StringTable.bst(-1927917955))
                sw.WriteLine(StringTable.bst(-1927916393))

                sw.WriteLine(StringTable.bst(-1927920770))
                FileClose(3)
                My.Forms.ProgressForm.Close()
            End Using
            ' The file is opened only after the Using block has flushed and closed the writer, so
            ' the launched program sees the complete report.
            Process.Start(sfd.FileName)
        End If

    End Sub

End Module
