' Fits a topic model to a document–term corpus held in database tables, then writes the results
' back as tables and exported files. RunSampling first counts documents and vocabulary, asks for
' or defaults the number of topics, and may rebuild the working tables before loading every (term,
' document, frequency) entry into arrays. The entries are expanded to one slot per token and each
' token gets a random topic. Repeated sampling sweeps then update three count arrays that must
' stay in step with each token's topic. The final topic of every token is exported, and from it
' the code builds per-topic word lists, a topic summary and a unique name for each topic.
' Everything passes through shared DataTools state (CurrentCommand, ScalarResult, ErrorCode,
' IsBusy, LanguageCodes), so the order of the set-command, reset, then count-or-execute steps
' matters.
Imports Microsoft.VisualBasic.CompilerServices

Partial Module ReportBuilder

    ''' <summary>
    ''' Runs the whole pipeline on the UI thread in one call. Each early stop (too few documents,
    ''' too many tokens, cancelled dialog, declined prompt) drops its working tables and sets
    ''' DataTools.IsBusy to False, except the ErrorCode 122 path, which leaves IsBusy True.
    ''' </summary>
    Public Sub RunSampling()
        Dim duplicateFound As Integer
        Dim beta As Double
        Dim entryTerms() As Integer
        Dim alpha As Double
        Dim resultCount, matchCount, duplicateAgain, sourceIndex, entryCount As Integer
        Dim termIndex() As Integer
        Dim entries(,) As Double
        Dim entryCounter, currentTerm, termOffset As Long
        Dim termTopicCounts() As Long
        Dim tokenTerms() As Double
        Dim summaryOut, namesTable, assignmentTable, topicWordsTable As DataTable
        Dim i, j, m, r, tokenIndex, docCount As Integer
        Dim smallCorpusLimit, mediumCorpusLimit As Long
        Dim totalTokens As Object
        Dim topicTokens As Integer
        Dim topicKey As Object
        Dim docIds() As Integer
        Dim remaining As Long
        Dim summaryRows As Integer
        Dim termIds(), frequencies() As Integer
        Dim minFrequency As Integer
        Dim topicNames() As String
        Dim candidate As Object
        Dim itemCount As Integer
        Dim docTopicSize, termTopicSize As Long
        Dim modelTermCount, iterations, lastLabel, labelIndex As Integer
        Dim entryTotal, tokenSum As Long
        Dim documentCount, termCount, vocabularySize, modelDocCount As Integer
        Dim order() As Long
        Dim probabilities() As Double
        Dim entryDocs(), termOffsets(), entryFreqs() As Single
        Dim swapIndex As Long
        Dim answer As Short
        Dim selectionLevel As Integer
        Dim topicCount As Integer
        Dim totalsTable, entriesTable, summaryTable, topicList As DataTable
        Dim swapValue As Long
        Dim topicRows, topic, topicNumber, lastWord As Integer
        Dim probabilitySum As Double
        Dim totalDocuments As Integer
        Dim phaseName As String
        Dim tokenTotal, repeatedEntries As Integer
        Dim docIndex() As Integer
        Dim numberOfDocs As Long
        Dim alphaSum As Double
        Dim currentDoc, docOffset As Long
        Dim docTopicCounts() As Long
        Dim tokenDocs() As Double
        Dim lastIndex, entryIndex As Integer
        Dim tokenTopics(), topicTotals() As Long
        Dim languageName As String
        Dim n As Single
        Dim confirmMessage As String
        Dim repeatCount As Double
        Dim iteration As Integer
        Dim cumulative As Double
        Dim topicCounter As Long
        Dim position As Integer
        Dim threshold As Double
        Dim t As Integer
        Dim rowIndex As Integer
        Dim newRow As DataRow
        Dim lastRow As Integer
        Dim countTable, wordsTable As DataTable
        Dim w As Integer
        Dim topicLabel As String
        Dim wordRow, summaryRow, nameRow As DataRow
        Dim labelTable As DataTable

        ' Clears the working table and re-runs the command that fills it, so the document and
        ' vocabulary counts below describe the current data rather than a previous run.
        DataTools.DropTable(StringTable.GetString(-1927869278))
        DataTools.CurrentCommand = StringTable.GetString(-1927371531)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927369843)
        ' CountRows returns its count through ScalarResult, which is zeroed before each call so
        ' this call's count starts from zero.
        DataTools.ScalarResult = 0
        DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
        documentCount = CInt(DataTools.ScalarResult)
        DataTools.CurrentCommand = StringTable.GetString(-1927931307)
        DataTools.ScalarResult = 0
        DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
        vocabularySize = CInt(DataTools.ScalarResult)

        ' Fewer than 50 documents stops the run before any dialog. The message is built from
        ' localized DataTools.Messages entries around the document count.
        If documentCount < 50 Then
            MsgBox(DataTools.Messages(630) & Str(documentCount) & StringTable.GetString(-1927461830) & DataTools.Messages(672) & StringTable.GetString(-1927416450) & DataTools.Messages(542), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
            DataTools.DropTable(StringTable.GetString(-1927869278))
            DataTools.IsBusy = False
        Else
            ' An existing result table is reported only through ErrorCode 4. The topic picker
            ' shown below can read that code.
            If DataTools.TableExists(StringTable.GetString(-1927872107)) Then
                DataTools.ErrorCode = 4
            End If
            ' The picker dialog reads these two slots, so they must be set before it opens. Str
            ' pads positive numbers with a leading space, so 120 is stored as " 120".
            DataTools.LanguageCodes(5) = Str(vocabularySize)
            DataTools.LanguageCodes(6) = Str(documentCount)
            ' Without a user the run takes 10 topics and ErrorCode 1, which leads into the normal
            ' path below. In interactive mode the picker sets TopicCount and ErrorCode itself.
            If Not DataTools.InteractiveMode Then
                DataTools.Progress = 0
                DataTools.TopicCount = 10
                DataTools.ErrorCode = 1
            Else
                My.Forms.TopicPickerForm.ShowDialog()
                My.Forms.TopicPickerForm.Close()
            End If

            ' ErrorCode 3 or a cleared IsBusy means the picker was cancelled. ErrorCode 122 drops
            ' the working table but leaves IsBusy True. Only the remaining codes go on to
            ' sampling.
            If DataTools.ErrorCode = 3 Or Not DataTools.IsBusy Then
                My.Forms.ProgressForm.Close()
                DataTools.DropTable(StringTable.GetString(-1927869278))
                DataTools.IsBusy = False
            ElseIf DataTools.ErrorCode = 122 Then
                DataTools.DropTable(StringTable.GetString(-1927869278))
                DataTools.IsBusy = True
            Else
                My.Forms.ProgressForm.Close()
                ' ErrorCode 2 presets LanguageCodes(1) to a marker string and opens a second
                ' dialog. DialogChoice 3 there ends the run. Any other code empties
                ' LanguageCodes(1), so every later marker test takes the default branch.
                If DataTools.ErrorCode = 2 Then
                    DataTools.DialogChoice = 0
                    DataTools.LanguageCodes(1) = StringTable.GetString(-1927872092)
                    My.Forms.MainForm9.ShowDialog()
                    If DataTools.DialogChoice = 3 Then
                        DataTools.IsBusy = False
                        Exit Sub
                    End If
                Else
                    DataTools.LanguageCodes(1) = ""
                End If

                ' On the marker path a table is rebuilt from a command that embeds
                ' LanguageCodes(2) twice and LanguageCodes(3) once. The second dialog is expected
                ' to have filled those slots.
                If DataTools.LanguageCodes(1) = StringTable.GetString(-1927872092) Then
                    DataTools.DropTable(StringTable.GetString(-1927869218))
                    DataTools.CurrentCommand = StringTable.GetString(-1927997798) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928237086) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927843274)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                End If

                ' The marker path rebuilds the main working table with one of two commands picked
                ' by DataTools.Phase. The vocabulary size is then recounted with QueryCount, and
                ' three follow-up commands run. The default path only recounts with CountRows.
                If DataTools.LanguageCodes(1) = StringTable.GetString(-1927872092) Then
                    DataTools.DropTable(StringTable.GetString(-1927869278))
                    If DataTools.Phase = 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927416556)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927415241)
                    End If
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927415598)
                    DataTools.ScalarResult = 0
                    DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                    vocabularySize = CInt(DataTools.ScalarResult)
                    DataTools.CurrentCommand = StringTable.GetString(-1927415739)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927415807)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927415757)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927931307)
                    DataTools.ScalarResult = 0
                    DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
                    vocabularySize = CInt(DataTools.ScalarResult)
                End If

                ' The rebuild may have changed the document set, so documents are counted again
                ' and the 50-document minimum is checked a second time.
                DataTools.CurrentCommand = StringTable.GetString(-1927369843)
                DataTools.ScalarResult = 0
                DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
                documentCount = CInt(DataTools.ScalarResult)

                If documentCount < 50 Then
                    If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927872092) Then
                        MsgBox(DataTools.Messages(630) & Str(documentCount) & StringTable.GetString(-1927461830) & DataTools.Messages(672) & StringTable.GetString(-1927416450) & DataTools.Messages(542), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                    Else
                        ' On the marker path the warning names the uppercased LanguageCodes(3) as
                        ' well as the document count.
                        MsgBox(StringTable.GetString(-1927906585) & UCase(DataTools.LanguageCodes(3)) & StringTable.GetString(-1927942742) & DataTools.Messages(672) & StringTable.GetString(-1927942722) & Str(documentCount) & StringTable.GetString(-1927415457) & DataTools.Messages(542), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                    End If
                    DataTools.IsBusy = False
                Else
                    If DataTools.LanguageCodes(1) = StringTable.GetString(-1927872092) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927415439)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1928180071)
                    End If
                    ' The token total is read from the first cell of the first row. A query with
                    ' no rows would fail here.
                    totalsTable = DataTools.QueryTable(DataTools.CurrentCommand)
                    tokenTotal = CInt(totalsTable.Rows(0)(0))

                    ' Corpora over 5,000,000 tokens are refused with a message. Its text includes
                    ' the measured total and the limit.
                    If tokenTotal > 5000000L Then
                        languageName = ""
                        ' LanguageIndex 1 to 4 picks the name shown in the message. Any other
                        ' value leaves it empty.
                        Select Case DataTools.LanguageIndex
                            Case 1
                                languageName = StringTable.GetString(-1928180167)
                            Case 2
                                languageName = StringTable.GetString(-1928179746)
                            Case 3
                                languageName = StringTable.GetString(-1928179836)
                            Case 4
                                languageName = StringTable.GetString(-1928179810)
                        End Select
                        MsgBox(DataTools.Messages(852) & StringTable.GetString(-1927843940) & languageName & StringTable.GetString(-1928048500) & Str(tokenTotal) & StringTable.GetString(-1928179780) & Str(5000000L) & StringTable.GetString(-1927847559))
                        DataTools.DropTable(StringTable.GetString(-1927869278))
                        DataTools.DropTable(StringTable.GetString(-1927869218))
                        Cursor.Current = Cursors.Default
                        DataTools.IsBusy = False
                    Else
                        phaseName = ""
                        If DataTools.Phase = 1 Then
                            phaseName = StringTable.GetString(-1927998254)
                        Else
                            phaseName = StringTable.GetString(-1927998239)
                        End If
                        ' Only the default path runs these two commands, which splice phaseName
                        ' into the command text. The intermediate table is dropped before and
                        ' after so no stale copy stays.
                        If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927872092) Then
                            DataTools.DropTable(StringTable.GetString(-1927414101))
                            DataTools.CurrentCommand = StringTable.GetString(-1927414081) & phaseName & StringTable.GetString(-1927413880)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1927413931)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.DropTable(StringTable.GetString(-1927414101))
                        End If
                        DataTools.LanguageCodes(5) = Str(vocabularySize)
                        DataTools.LanguageCodes(6) = Str(documentCount)
                        ' The chosen topic count is copied to a local, and the shared value is
                        ' reset to 0 for the next run.
                        topicCount = DataTools.TopicCount
                        DataTools.TopicCount = 0
                        Cursor.Current = Cursors.WaitCursor
                        My.Forms.ProgressForm.Text = DataTools.Messages(1437)
                        My.Forms.ProgressForm.TextLine2.Text = DataTools.Messages(404)
                        My.Forms.ProgressForm.TextLine1.Text = UCase(DataTools.Messages(219))
                        My.Forms.ProgressForm.TextLine2.Visible = True
                        My.Forms.ProgressForm.TextLine1.Visible = True
                        My.Forms.ProgressForm.TextLine3.Visible = False
                        My.Forms.ProgressForm.Choice1.Visible = False
                        My.Forms.ProgressForm.Choice2.Visible = False
                        My.Forms.ProgressForm.Choice3.Visible = False
                        ' Hiding and reshowing the busy bar, followed by Show and Refresh, makes
                        ' the progress form paint now. The long work below runs on the same thread
                        ' and gives the form no other chance to repaint.
                        My.Forms.ProgressForm.BusyBar.Visible = False
                        My.Forms.ProgressForm.BusyBar.Visible = True
                        My.Forms.ProgressForm.Show()
                        My.Forms.ProgressForm.Refresh()
                        DataTools.DropTable(StringTable.GetString(-1927849265))

                        ' Only option values 1 to 5 pass through as the selection level. Anything
                        ' else becomes 0. The option is then reset, and the level is spliced into
                        ' one of two filtering commands depending on the marker.
                        selectionLevel = 0
                        Select Case DataTools.OptionValues(16)
                            Case 1
                                selectionLevel = 1
                            Case 2
                                selectionLevel = 2
                            Case 3
                                selectionLevel = 3
                            Case 4
                                selectionLevel = 4
                            Case 5
                                selectionLevel = 5
                        End Select
                        DataTools.OptionValues(16) = 0
                        If DataTools.LanguageCodes(1) = StringTable.GetString(-1927872092) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927414547) & selectionLevel & StringTable.GetString(-1927414341)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1927414431) & selectionLevel & StringTable.GetString(-1927414341)
                        End If
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927369843)
                        DataTools.ScalarResult = 0
                        DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
                        documentCount = CInt(DataTools.ScalarResult)
                        ' termCount is read from ScalarResult after the next call. That call
                        ' writes its count into tokenTotal, so termCount holds this earlier count.
                        DataTools.CurrentCommand = StringTable.GetString(-1928060076)
                        DataTools.ScalarResult = 0
                        DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
                        DataTools.CurrentCommand = StringTable.GetString(-1927421433)
                        tokenTotal = 0
                        DataTools.CountRows(DataTools.CurrentCommand, tokenTotal)
                        termCount = CInt(DataTools.ScalarResult)
                        entryCount = 0
                        DataTools.CurrentCommand = StringTable.GetString(-1927460632)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927420987)
                        ' Entry rows are copied into arrays that start at index 1. Index 0 stays
                        ' 0, which gives the offset loop below a zero sentinel at position 0.
                        ' Column 0 is the term id and column 1 the document id.
                        entriesTable = DataTools.QueryTable(DataTools.CurrentCommand)
                        lastIndex = entriesTable.Rows.Count - 1
                        ReDim frequencies(lastIndex + 1)
                        ReDim termIds(lastIndex + 1)
                        ReDim docIds(lastIndex + 1)
                        entryCount = 0
                        For r = 0 To lastIndex
                            frequencies(r + 1) = CInt(entriesTable.Rows(r)(StringTable.GetString(-1927421697)))
                            termIds(r + 1) = CInt(entriesTable.Rows(r)(0))
                            docIds(r + 1) = CInt(entriesTable.Rows(r)(1))
                            entryCount = entryCount + 1
                        Next
                        FileClose(2)
                        ReDim entryDocs(entryCount)
                        ReDim entryFreqs(entryCount)
                        ReDim termOffsets(termCount + 1)
                        FileClose(2)
                        ' The loop walks positions 0 to entryCount. Later rows with the same term
                        ' overwrite earlier ones, so termOffsets(t) ends as the last position
                        ' holding term t, and termOffsets(0) is 0. With rows sorted by term, ids
                        ' 1,1,2 at positions 1 to 3 give termOffsets(1)=2 and termOffsets(2)=3.
                        entryIndex = 0
                        sourceIndex = 0
                        For r = 0 To entryCount
                            termOffsets(termIds(r)) = entryIndex
                            entryDocs(entryIndex) = docIds(sourceIndex)
                            entryFreqs(entryIndex) = frequencies(sourceIndex)
                            entryIndex = entryIndex + 1
                            sourceIndex = sourceIndex + 1
                        Next
                        ' Sets one slot past the last term id. The expansion loop below reads
                        ' offsets only up to termOffsets(termCount).
                        termOffsets(termCount + 1) = entryIndex + 1

                        ' The form is recolored and relabelled for the sampling phase. The token
                        ' total is shown in its first line.
                        My.Forms.ProgressForm.BackColor = ColorTranslator.FromOle(&HC0FFFF)
                        My.Forms.ProgressForm.TextLine2.BackColor = ColorTranslator.FromOle(&HC0FFFF)
                        My.Forms.ProgressForm.TextLine1.BackColor = ColorTranslator.FromOle(&HC0FFFF)
                        My.Forms.ProgressForm.TextLine3.BackColor = ColorTranslator.FromOle(&HC0FFFF)
                        My.Forms.ProgressForm.BusyBar.BackColor = ColorTranslator.FromOle(&HC0FFFF)
                        My.Forms.ProgressForm.Text = DataTools.Messages(1437)
                        My.Forms.ProgressForm.TextLine2.Text = DataTools.Messages(407)
                        My.Forms.ProgressForm.TextLine1.Text = StringTable.GetString(-1927421812) & Str(tokenTotal) & StringTable.GetString(-1927850533)
                        My.Forms.ProgressForm.TextLine3.Text = UCase(DataTools.Messages(219))
                        My.Forms.ProgressForm.TextLine2.Visible = True
                        My.Forms.ProgressForm.TextLine1.Visible = True
                        My.Forms.ProgressForm.TextLine3.Visible = True
                        My.Forms.ProgressForm.Choice1.Visible = False
                        My.Forms.ProgressForm.Choice2.Visible = False
                        My.Forms.ProgressForm.Choice3.Visible = False
                        My.Forms.ProgressForm.BusyBar.Visible = False
                        My.Forms.ProgressForm.BusyBar.Visible = True
                        My.Forms.ProgressForm.Show()
                        My.Forms.ProgressForm.Refresh()

                        ' The difference between neighbouring offsets is the number of entries for
                        ' each term. With offsets 0,2,3, term 1 is written twice and term 2 once,
                        ' so entryTerms(1..3) = 1,1,2, aligned with entryDocs and entryFreqs by
                        ' position.
                        itemCount = termCount
                        docCount = documentCount
                        ReDim entryTerms(entryCount)
                        entryCounter = 0
                        repeatedEntries = 0
                        For i = 0 To itemCount - 1
                            For n = 1 To termOffsets(i + 1) - termOffsets(i)
                                entryCounter = entryCounter + 1
                                entryTerms(CInt(entryCounter)) = i + 1
                                repeatedEntries = repeatedEntries + 1
                            Next
                        Next
                        entryCount = repeatedEntries
                        itemCount = termCount
                        docCount = documentCount
                        modelTermCount = itemCount
                        modelDocCount = docCount
                        entryTotal = entryCount
                        ' Default priors and sweep count. The settings dialog below may replace
                        ' all three.
                        alpha = 0.01
                        beta = 0.05
                        iterations = 100
                        ' Row i of entries takes 1-based position i+1 of the source arrays.
                        ' Columns 1 to 3 hold term, document and frequency, and column 0 is
                        ' unused.
                        ReDim entries(CInt(entryTotal), 3)
                        For i = 0 To CInt(entryTotal - 1)
                            entries(i, 1) = entryTerms(i + 1)
                            entries(i, 2) = entryDocs(i + 1)
                            entries(i, 3) = entryFreqs(i + 1)
                        Next
                        tokenSum = 0
                        For i = 0 To CInt(entryTotal - 1)
                            tokenSum = CLng(tokenSum + entries(i, 3))
                        Next
                        ' itemCount now becomes the number of tokens, the sum of all frequencies,
                        ' and every token array below is sized by it. Smaller jobs get more
                        ' sweeps: 800,000 tokens with 10 topics gives 8,000,000, which is under
                        ' 10,000,000, so 300 sweeps. 1,500,000 tokens with 10 topics gives 200
                        ' sweeps.
                        itemCount = CInt(tokenSum)
                        smallCorpusLimit = 10000000
                        mediumCorpusLimit = 20000000
                        If itemCount * topicCount < mediumCorpusLimit Then
                            iterations = 200
                        End If
                        If itemCount * topicCount < smallCorpusLimit Then
                            iterations = 300
                        End If

                        ' ParamDocuments equal to 9999 opens the settings dialog. The corpus sizes
                        ' and current defaults are copied in, and alpha, beta, iterations and
                        ' topic count are read back afterwards, even if the user changed nothing.
                        If DataTools.ParamDocuments = 9999 Then
                            My.Forms.ProgressForm.Hide()
                            My.Forms.ProgressForm.Refresh()
                            DataTools.ParamDocuments = modelDocCount
                            DataTools.ParamWords = modelTermCount
                            DataTools.ParamTokens = itemCount
                            DataTools.ParamTopics = topicCount
                            DataTools.ParamAlpha = alpha
                            DataTools.ParamBeta = beta
                            DataTools.ParamIterations = CShort(iterations)
                            DataTools.ParamTopicsChosen = topicCount
                            DataTools.ErrorCode = 0
                            My.Forms.SettingsDialog2.ShowDialog()
                            My.Forms.SettingsDialog2.Close()
                            ' ErrorCode 3 from the settings dialog asks for confirmation, with No
                            ' as the default button. Yes drops every working table and ends the
                            ' run. No continues with the dialog's values.
                            If DataTools.ErrorCode = 3 Then
                                confirmMessage = ""
                                Select Case DataTools.LanguageIndex
                                    Case 1
                                        confirmMessage = StringTable.GetString(-1927421779)
                                    Case 2
                                        confirmMessage = StringTable.GetString(-1927421871)
                                    Case 3
                                        confirmMessage = StringTable.GetString(-1927421952)
                                    Case 4
                                        confirmMessage = StringTable.GetString(-1927421898)
                                End Select
                                answer = CShort(MsgBox(confirmMessage, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2))
                                If answer = MsgBoxResult.Yes Then
                                    My.Forms.ProgressForm.Close()
                                    Cursor.Current = Cursors.Default
                                    DataTools.ErrorCode = 0
                                    DataTools.DropTable(StringTable.GetString(-1927421466))
                                    DataTools.DropTable(StringTable.GetString(-1927868974))
                                    DataTools.DropTable(StringTable.GetString(-1927849265))
                                    DataTools.DropTable(StringTable.GetString(-1927869278))
                                    DataTools.IsBusy = False
                                    My.Forms.ProgressForm.Close()
                                    Cursor.Current = Cursors.Default
                                    Exit Sub
                                End If
                            End If
                            DataTools.ErrorCode = 0
                            alpha = DataTools.ParamAlpha
                            beta = DataTools.ParamBeta
                            iterations = DataTools.ParamIterations
                            topicCount = DataTools.ParamTopicsChosen
                            My.Forms.ProgressForm.Show()
                            My.Forms.ProgressForm.Refresh()
                        End If

                        ' Each entry is repeated once per occurrence. Term 4 in document 2 with
                        ' frequency 3 becomes three consecutive tokens, each with term 4 and
                        ' document 2.
                        ReDim tokenTerms(itemCount)
                        ReDim tokenDocs(itemCount)
                        tokenIndex = 0
                        For i = 0 To CInt(entryTotal - 1)
                            For repeatCount = 1 To entries(i, 3)
                                tokenTerms(tokenIndex) = entries(i, 1)
                                tokenDocs(tokenIndex) = entries(i, 2)
                                tokenIndex = tokenIndex + 1
                            Next
                        Next
                        ' Term and document ids are turned into 0-based indexes for the flat count
                        ' arrays. Id 1 becomes index 0.
                        ReDim docIndex(itemCount)
                        ReDim termIndex(itemCount)
                        For i = 0 To itemCount - 1
                            docIndex(i) = CInt(Int(tokenDocs(i) - 1))
                            termIndex(i) = CInt(Int(tokenTerms(i) - 1))
                        Next
                        ' numberOfDocs is the highest document index plus one, taken from the
                        ' tokens rather than the counted documents. It scales alpha in the
                        ' denominator of the sampling weight.
                        numberOfDocs = 0
                        For i = 0 To itemCount - 1
                            If docIndex(i) > numberOfDocs Then
                                numberOfDocs = docIndex(i)
                            End If
                        Next
                        numberOfDocs = numberOfDocs + 1

                        ' The doc-topic and term-topic counts are flat arrays indexed row *
                        ' topicCount + topic. With 10 topics, document index 3 and topic 2 is slot
                        ' 32. The extra topicCount slots leave room past the last row.
                        ReDim tokenTopics(itemCount)
                        docTopicSize = modelDocCount * topicCount + topicCount
                        termTopicSize = modelTermCount * topicCount + topicCount
                        ReDim docTopicCounts(CInt(docTopicSize))
                        ReDim termTopicCounts(CInt(termTopicSize))
                        ReDim topicTotals(topicCount)
                        For i = 0 To topicCount - 1
                            topicTotals(i) = 0
                        Next
                        ' Rnd(-1) followed by Randomize with a fixed seed restarts the Visual
                        ' Basic generator at a repeatable point. Each random phase below does
                        ' this, so the same input gives the same assignments every run.
                        Rnd(-1)
                        Randomize(0)
                        currentDoc = 0
                        currentTerm = 0
                        topic = 0
                        For i = 0 To itemCount - 1
                            currentDoc = docIndex(i)
                            currentTerm = termIndex(i)
                            ' Int(topicCount * Rnd()) is in 0 to topicCount-1 because Rnd is below
                            ' 1. All three counts are raised for the drawn topic so they agree
                            ' with tokenTopics before sampling.
                            topic = CInt(Int(topicCount * Rnd()))
                            tokenTopics(i) = topic
                            docTopicCounts(CInt(currentDoc * topicCount + topic)) = docTopicCounts(CInt(currentDoc * topicCount + topic)) + 1
                            termTopicCounts(CInt(currentTerm * topicCount + topic)) = termTopicCounts(CInt(currentTerm * topicCount + topic)) + 1
                            topicTotals(topic) = topicTotals(topic) + 1
                        Next

                        ' Fisher–Yates shuffle: position i swaps with a random position from i to
                        ' the end. Every sweep then visits the tokens in this same fixed order.
                        ReDim order(itemCount)
                        For i = 0 To itemCount - 1
                            order(i) = i
                        Next
                        Rnd(-1)
                        Randomize(0)
                        remaining = 0
                        swapIndex = 0
                        swapValue = 0
                        For i = 0 To itemCount - 1
                            remaining = itemCount - i
                            swapIndex = CLng(i + Int(remaining * Rnd()))
                            swapValue = order(CInt(swapIndex))
                            order(CInt(swapIndex)) = order(i)
                            order(i) = swapValue
                        Next

                        ReDim probabilities(topicCount)
                        alphaSum = numberOfDocs * alpha
                        Rnd(-1)
                        Randomize(0)
                        docOffset = 0
                        termOffset = 0
                        probabilitySum = 0
                        ' Each sweep resamples every token's topic once, so the total work is
                        ' iterations times tokens times topics.
                        For iteration = 0 To iterations - 1
                            For position = 0 To itemCount - 1
                                i = CInt(order(position))
                                currentDoc = docIndex(i)
                                currentTerm = termIndex(i)
                                topic = CInt(tokenTopics(i))
                                ' The token's own assignment is removed from all three counts
                                ' first. Otherwise the token would count toward its own topic and
                                ' bias the draw toward keeping it.
                                topicTotals(topic) = topicTotals(topic) - 1
                                docOffset = currentDoc * topicCount
                                termOffset = currentTerm * topicCount
                                docTopicCounts(CInt(docOffset + topic)) = docTopicCounts(CInt(docOffset + topic)) - 1
                                termTopicCounts(CInt(termOffset + topic)) = termTopicCounts(CInt(termOffset + topic)) - 1
                                probabilitySum = 0
                                topicCounter = 0
                                cumulative = 0
                                For t = 0 To topicCount - 1
                                    topicCounter = topicCounter + 1
                                    ' The weight for topic t grows with the token's document count
                                    ' for t plus alpha and its term count for t plus beta. It is
                                    ' divided by the topic's total plus alphaSum. The weights are
                                    ' not normalized; the draw below scales by their sum.
                                    probabilities(t) = (docTopicCounts(CInt(docOffset + t)) + alpha) / (topicTotals(t) + alphaSum) * (termTopicCounts(CInt(termOffset + t)) + beta)
                                    probabilitySum = probabilitySum + probabilities(t)
                                    If topicCounter = 1 Then
                                        cumulative = probabilities(t)
                                    End If
                                Next
                                ' Draws a topic with chance proportional to its weight. For
                                ' weights 0.2, 0.5, 0.3 and Rnd 0.6, the threshold is 0.6.
                                ' Cumulative starts at 0.2, moves to topic 1 at 0.7, and stops, so
                                ' topic 1 is chosen.
                                threshold = probabilitySum * Rnd()
                                topic = 0
                                Do While threshold > cumulative
                                    topic = topic + 1
                                    cumulative = cumulative + probabilities(topic)
                                Loop
                                ' The drawn topic is added back to the same three counts. Their
                                ' totals therefore equal the token count after every step.
                                tokenTopics(i) = topic
                                docTopicCounts(CInt(docOffset + topic)) = docTopicCounts(CInt(docOffset + topic)) + 1
                                termTopicCounts(CInt(termOffset + topic)) = termTopicCounts(CInt(termOffset + topic)) + 1
                                topicTotals(topic) = topicTotals(topic) + 1
                            Next
                        Next

                        ' Large work arrays are shrunk to free memory before the export.
                        ' tokenTerms, tokenDocs and tokenTopics are kept because the assignment
                        ' table is built from them.
                        ReDim termIndex(1)
                        ReDim termTopicCounts(1)
                        ReDim entries(1, 1)
                        ReDim entryDocs(1)
                        ReDim termOffsets(1)
                        ReDim entryFreqs(1)
                        ReDim docIndex(1)
                        ReDim entryTerms(1)
                        ReDim docIds(1)
                        ReDim termIds(1)
                        ReDim frequencies(1)
                        ReDim order(1)
                        ReDim docTopicCounts(1)
                        ReDim topicTotals(1)

                        DataTools.DropTable(StringTable.GetString(-1927868974))
                        DataTools.CurrentCommand = StringTable.GetString(-1927421456)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        ' One row per token holds term id, document id and topic. Topics are
                        ' written 1-based, so internal topic 0 is stored as 1.
                        assignmentTable = New DataTable()
                        assignmentTable.Columns.Add(StringTable.GetString(-1927421507), Type.GetType(StringTable.GetString(-1927862185)))
                        assignmentTable.Columns.Add(StringTable.GetString(-1927421631), Type.GetType(StringTable.GetString(-1927862185)))
                        assignmentTable.Columns.Add(StringTable.GetString(-1927291930), Type.GetType(StringTable.GetString(-1927862185)))
                        Try
                            For rowIndex = 0 To itemCount - 1
                                newRow = assignmentTable.NewRow()
                                newRow(StringTable.GetString(-1927421507)) = tokenTerms(rowIndex)
                                newRow(StringTable.GetString(-1927421631)) = tokenDocs(rowIndex)
                                newRow(StringTable.GetString(-1927291930)) = tokenTopics(rowIndex) + 1
                                assignmentTable.Rows.Add(newRow)
                            Next
                            DataTools.ExportTableToFile(assignmentTable, StringTable.GetString(-1927868974))
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try

                        DataTools.CurrentCommand = StringTable.GetString(-1927421610)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927421695)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        FileClose()
                        DataTools.CurrentCommand = StringTable.GetString(-1927420255)
                        DataTools.ScalarResult = 0
                        DataTools.QueryTotal(DataTools.CurrentCommand, DataTools.ScalarResult)
                        resultCount = 0
                        ' When the total from this query is under 10,000, rows reaching a minimum
                        ' of 3 are counted. If any exist, an interactive run asks whether to
                        ' continue. Any answer but Yes drops the working tables and ends the run.
                        If DataTools.ScalarResult < 10000 Then
                            DataTools.DropTable(StringTable.GetString(-1927421466))
                            DataTools.CurrentCommand = StringTable.GetString(-1927420327)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            resultCount = 0
                            minFrequency = 3
                            DataTools.CurrentCommand = StringTable.GetString(-1927419967) & minFrequency & StringTable.GetString(-1927420057)
                            DataTools.ScalarResult = 0
                            DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                            resultCount = CInt(DataTools.ScalarResult)
                            If DataTools.InteractiveMode Then
                                If resultCount >= 1 Then
                                    answer = CShort(MsgBox(StringTable.GetString(-1927906585) & Str(resultCount) & StringTable.GetString(-1928048988) & Str(topicCount) & StringTable.GetString(-1927825932) & DataTools.Messages(1427) & StringTable.GetString(-1927843940) & DataTools.Messages(276) & DataTools.Messages(1429) & StringTable.GetString(-1927420137) & LCase(DataTools.Messages(800)) & StringTable.GetString(-1927843940) & DataTools.Messages(1190), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
                                    If answer <> MsgBoxResult.Yes Then
                                        My.Forms.ProgressForm.Close()
                                        Cursor.Current = Cursors.Default
                                        DataTools.DropTable(StringTable.GetString(-1927421466))
                                        DataTools.DropTable(StringTable.GetString(-1927868974))
                                        DataTools.DropTable(StringTable.GetString(-1927849265))
                                        DataTools.DropTable(StringTable.GetString(-1927869278))
                                        DataTools.IsBusy = False
                                        Exit Sub
                                    End If
                                End If
                            End If
                            DataTools.DropTable(StringTable.GetString(-1927421466))
                        End If

                        DataTools.CurrentCommand = StringTable.GetString(-1927420123)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.DropTable(StringTable.GetString(-1927868974))
                        DataTools.CurrentCommand = StringTable.GetString(-1927420863)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.DropTable(StringTable.GetString(-1927420928))
                        DataTools.DropTable(StringTable.GetString(-1927869025))
                        DataTools.DropTable(StringTable.GetString(-1927869013))
                        DataTools.DropTable(StringTable.GetString(-1927869118))
                        DataTools.CurrentCommand = StringTable.GetString(-1927420900)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        ' Columns for the per-topic word list. Every value is added as an untyped
                        ' column.
                        topicWordsTable = New DataTable()
                        topicWordsTable.Columns.Add(StringTable.GetString(-1927912075))
                        topicWordsTable.Columns.Add(StringTable.GetString(-1927420590))
                        topicWordsTable.Columns.Add(StringTable.GetString(-1927842223))
                        topicWordsTable.Columns.Add(StringTable.GetString(-1927842226))
                        topicWordsTable.Columns.Add(StringTable.GetString(-1927420570))
                        topicWordsTable.Columns.Add(StringTable.GetString(-1927420566))
                        topicWordsTable.Columns.Add(StringTable.GetString(-1927826701))
                        topicWordsTable.Columns.Add(StringTable.GetString(-1928003284))
                        topicWordsTable.Columns.Add(StringTable.GetString(-1927420545))
                        DataTools.CurrentCommand = StringTable.GetString(-1927875136)
                        DataTools.ScalarResult = 0
                        DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
                        totalDocuments = CInt(DataTools.ScalarResult)
                        ' The rows for one topic are built by a command with the topic number
                        ' spliced in. topicTokens is read from the last row of the count query.
                        For i = 1 To topicCount
                            topicNumber = CInt(Val(CStr(i)))
                            DataTools.DropTable(StringTable.GetString(-1927869025))
                            DataTools.CurrentCommand = StringTable.GetString(-1927420660) & topicNumber & StringTable.GetString(-1927419280)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1927419355)
                            countTable = DataTools.QueryTable(DataTools.CurrentCommand)
                            lastRow = countTable.Rows.Count - 1
                            topicTokens = CInt(countTable.Rows(lastRow)(0))
                            DataTools.CurrentCommand = StringTable.GetString(-1927418902)
                            wordsTable = DataTools.QueryTable(DataTools.CurrentCommand)
                            lastWord = wordsTable.Rows.Count - 1
                            For w = 0 To lastWord
                                ' Blank words are skipped, so a topic can contribute fewer rows
                                ' than its word query returned.
                                If Trim(CStr(wordsTable.Rows(w)(0))) <> "" Then
                                    wordRow = topicWordsTable.NewRow()
                                    topicLabel = Nothing
                                    ' Single-digit topic numbers get an extra prefix from the
                                    ' string table. Topics 1 to 9 and 10 and above therefore get
                                    ' labels of different form.
                                    If i < 10 Then
                                        topicLabel = StringTable.GetString(-1927862557) & Format(Trim(Str(i)), "")
                                    Else
                                        topicLabel = Format(Trim(Str(i)), "")
                                    End If
                                    wordRow(StringTable.GetString(-1927912075)) = StringTable.GetString(-1927923032) & topicLabel
                                    ' Integer / Integer yields a Double in Visual Basic. With 400
                                    ' topic tokens and 200 documents this is 2.0. A word seen 40
                                    ' times in a 400-token topic gets 0.1 in the word share
                                    ' column.
                                    wordRow(StringTable.GetString(-1927420590)) = topicTokens / totalDocuments
                                    wordRow(StringTable.GetString(-1927842223)) = StringTable.GetString(-1927917366)
                                    wordRow(StringTable.GetString(-1927842226)) = Trim(CStr(wordsTable.Rows(w)(0)))
                                    wordRow(StringTable.GetString(-1927420570)) = wordsTable.Rows(w)(1) / topicTokens
                                    wordRow(StringTable.GetString(-1927420566)) = Trim(CStr(wordsTable.Rows(w)(2)))
                                    wordRow(StringTable.GetString(-1927826701)) = wordsTable.Rows(w)(1)
                                    ' The last two columns get the same two constants in every
                                    ' row.
                                    wordRow(StringTable.GetString(-1928003284)) = 100
                                    wordRow(StringTable.GetString(-1927420545)) = 0.125124
                                    topicWordsTable.Rows.Add(wordRow)
                                End If
                            Next
                        Next
                        DataTools.ExportTableToFile(topicWordsTable, StringTable.GetString(-1927869118))

                        DataTools.CurrentCommand = StringTable.GetString(-1927418982)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927419700)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927419793)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927419434)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.DropTable(StringTable.GetString(-1927865448))
                        DataTools.CurrentCommand = StringTable.GetString(-1927419470)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927885355)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927885318)
                        totalTokens = 0
                        DataTools.QueryTotal(DataTools.CurrentCommand, totalTokens)
                        DataTools.CurrentCommand = StringTable.GetString(-1927418144)
                        summaryTable = DataTools.QueryTable(DataTools.CurrentCommand)
                        summaryRows = summaryTable.Rows.Count
                        DataTools.DropTable(StringTable.GetString(-1928074346))
                        DataTools.CurrentCommand = StringTable.GetString(-1927418215)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927418291)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        ' One summary row per topic. The last column is the third column's value
                        ' divided by the total read into totalTokens, so 250 of 10,000 gives
                        ' 0.025. Both operands are Object, so the division is late-bound.
                        summaryOut = New DataTable()
                        summaryOut.Columns.Add(StringTable.GetString(-1927912075))
                        summaryOut.Columns.Add(StringTable.GetString(-1927881433))
                        summaryOut.Columns.Add(StringTable.GetString(-1927832923))
                        summaryOut.Columns.Add(StringTable.GetString(-1927418265))
                        For i = 0 To summaryRows - 1
                            summaryRow = summaryOut.NewRow()
                            summaryRow(StringTable.GetString(-1927912075)) = summaryTable.Rows(i)(0)
                            summaryRow(StringTable.GetString(-1927881433)) = summaryTable.Rows(i)(1)
                            summaryRow(StringTable.GetString(-1927832923)) = summaryTable.Rows(i)(2)
                            summaryRow(StringTable.GetString(-1927418265)) = summaryTable.Rows(i)(2) / totalTokens
                            summaryOut.Rows.Add(summaryRow)
                        Next
                        DataTools.ExportTableToFile(summaryOut, StringTable.GetString(-1928074346))
                        DataTools.DropTable(StringTable.GetString(-1927865448))
                        DataTools.CurrentCommand = StringTable.GetString(-1927418261)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.DropTable(StringTable.GetString(-1928074346))
                        DataTools.DropTable(StringTable.GetString(-1927418329))
                        DataTools.CurrentCommand = StringTable.GetString(-1927418313)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        ' A name is picked for each topic key. topicNames is indexed from 1 to
                        ' match the loop counter.
                        DataTools.CurrentCommand = StringTable.GetString(-1927417858)
                        topicList = DataTools.QueryTable(DataTools.CurrentCommand)
                        topicRows = topicList.Rows.Count
                        ReDim topicNames(topicRows)
                        namesTable = New DataTable()
                        namesTable.Columns.Add(StringTable.GetString(-1927291930))
                        namesTable.Columns.Add(StringTable.GetString(-1927995363))
                        resultCount = 0
                        DataTools.CurrentCommand = StringTable.GetString(-1927418024)
                        DataTools.ScalarResult = 0
                        DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                        resultCount = CInt(DataTools.ScalarResult)
                        For i = 1 To topicRows
                            topicKey = topicList.Rows(i - 1)(0)
                            ' The global count picks which query suffix finds label candidates:
                            ' fewer than 25 uses one suffix, 25 or more the other. If the chosen
                            ' query matches nothing, the first suffix is used as a fallback.
                            If resultCount < 25 Then
                                DataTools.CurrentCommand = StringTable.GetString(-1927418738) & ApplyTextFunction(topicKey) & StringTable.GetString(-1927418399)
                            Else
                                DataTools.CurrentCommand = StringTable.GetString(-1927418738) & ApplyTextFunction(topicKey) & StringTable.GetString(-1927418454)
                            End If
                            DataTools.ScalarResult = 0
                            DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                            matchCount = CInt(DataTools.ScalarResult)
                            If matchCount < 1 Then
                                DataTools.CurrentCommand = StringTable.GetString(-1927418738) & ApplyTextFunction(topicKey) & StringTable.GetString(-1927418399)
                            End If
                            labelTable = DataTools.QueryTable(DataTools.CurrentCommand)
                            lastLabel = labelTable.Rows.Count - 1
                            labelIndex = 0
                            ' The top candidate is used unless an earlier topic already has it. In
                            ' that case the second candidate is tried, if the query returned one.
                            ' If that is also taken, the topic number is appended after a
                            ' separator. If topics 2 and 5 both get X as their top and second
                            ' candidate, topic 5 becomes X, the separator and 5.
                            candidate = labelTable.Rows(labelIndex)(0)
                            If i = 0 Then
                                topicNames(i + 1) = CStr(candidate)
                            Else
                                For j = 1 To i
                                    duplicateFound = 0
                                    If candidate = topicNames(j) Then
                                        duplicateFound = 1
                                        Exit For
                                    End If
                                Next
                                If duplicateFound = 0 Then
                                    topicNames(i) = CStr(candidate)
                                Else
                                    duplicateAgain = 0
                                    If labelIndex < lastLabel Then
                                        labelIndex = labelIndex + 1
                                    End If
                                    candidate = labelTable.Rows(labelIndex)(0)
                                    For m = 1 To i
                                        If candidate = topicNames(m) Then
                                            duplicateAgain = 1
                                            Exit For
                                        End If
                                    Next
                                    If duplicateAgain = 0 Then
                                        topicNames(i) = CStr(candidate)
                                    Else
                                        topicNames(i) = ApplyTextFunction(candidate) & Trim(StringTable.GetString(-1927418591)) & Trim(Trim(Str(i)))
                                    End If
                                End If
                            End If
                            ' Each row pairs the topic key with its chosen name in upper case. The
                            ' table is exported and merged by the commands that follow.
                            nameRow = namesTable.NewRow()
                            nameRow(StringTable.GetString(-1927291930)) = ApplyTextFunction(topicKey)
                            nameRow(StringTable.GetString(-1927995363)) = UCase(topicNames(i))
                            namesTable.Rows.Add(nameRow)
                        Next
                        DataTools.ExportTableToFile(namesTable, StringTable.GetString(-1927418329))
                        DataTools.CurrentCommand = StringTable.GetString(-1927418582)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927425348)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927425066)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.DropTable(StringTable.GetString(-1927418329))
                        My.Forms.ProgressForm.Close()
                        Cursor.Current = Cursors.Default
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Calls a Strings method, whose name comes from the string table, through late binding on
    ''' value. Any change the callee makes to its argument is written back to the caller's variable.
    ''' </summary>
    Private Function ApplyTextFunction(ByRef value As Object) As Object
        Dim args As Object() = {value}
        Dim copyBack As Boolean() = {True}
        ' LateGet sets copyBack(0) to True only when the argument bound to a ByRef parameter. Only
        ' then is args(0) copied back into value.
        Dim result As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), args, Nothing, Nothing, copyBack)
        If copyBack(0) Then
            value = args(0)
        End If
        Return result
    End Function

End Module
