' Reads the tokenized corpus file line by line and cuts its running text into units of bounded
' length, breaking at punctuation or a space inside a character window, with each unit stored as a
' row with a text number and a unit number. Lines whose first four characters equal Messages(2101)
' separate texts: pending text is flushed and the text number advances. The units and a per-unit
' word count table are saved through DataTools, and the units are also appended to a delimited
' file. The units are then read back from the database in batches of 40000 unit numbers, split
' into tokens through a temporary file, and loaded into the table named by Messages(169) in chunks
' of 100000 rows. Last, a report may be offered and the temporary files are deleted.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Partial Module DatabaseSetup

    ''' <summary>
    ''' Takes no parameters: every input comes from DataTools shared state (OptionValues, dpx, dpp,
    ''' Messages, LicenseKey). Each failure shows a MsgBox, sets ErrorCode to 991, calls dur and
    ''' leaves with Exit Sub.
    ''' </summary>
    Public Sub ImportAndExportText()

        ' duo is called here and again as the last step of the method; the early exits call dur
        ' instead.
        DataTools.duo(DataTools.LicenseKey)


        ' One row per unit. id_doc holds the text number (start_text), name_doc the running unit
        ' number (doc), and text the trimmed unit. Later code reads these by index (1 for
        ' name_doc, 2 for text), so the order in which the columns are added matters.
        Dim id As New DataTable("Doc2")
        id.Columns.Add("id_doc")
        id.Columns.Add("name_doc")
        id.Columns.Add("text")

        ' Read as UTF-8. This file is deleted near the end of the method, after all processing.
        Dim fls As String = DataTools.dpp & "Corpus_Tokenized.txt"

        Dim fql As New StreamReader(fls, System.Text.Encoding.UTF8)

        Dim str_write As String = String.Empty
        Dim rd As String
        Dim String_DA_SCRIVERE As String
        Dim found_punct As Integer
        Dim doc As Integer
        Dim write As Integer
        Dim lim As Integer
        Dim last_chunk As Object
        Dim id_doc As Object
        Dim name_doc As Object
        Dim k As Long
        Dim i3 As Short
        Dim i4 As Short
        Dim thr As Short
        Dim l1 As Long
        Dim l2 As Long
        Dim str1 As String
        Dim str2 As String
        Dim obj_temp As Object
        Dim step_name As String

        Dim l_word_level As Single       'AT LEAST
        Dim u_word_level As Single      'DIVIDED IN TEXTS LONGER THAN...
        Dim start_text As Object

        ' When dpx is 1, text numbering starts at 1, otherwise at 0. doc is incremented before
        ' each unit is stored, so the first unit is numbered 1.
        If DataTools.dpx = 1 Then  'MULTI FILE
            start_text = 1
            doc = 0
        Else
            start_text = 0   'SINGLE TEXT
            doc = 0
        End If

        write = 1
        DataTools.dpo = 1


        'DETERMINA IL LIVELLO DELLE UNITA'!
        Select Case DataTools.OptionValues(6)
            ' OptionValues(6) picks the unit size level, which sets the two character positions
            ' that bound the search for a break.
            Case 1
                i3 = 1
            Case 2
                i3 = 2
            Case 3
                i3 = 3
        End Select

        ' For levels 1 and 3, l_word_level is the position where a backward search starts and
        ' u_word_level the position where it stops, so level 1 searches from position 400 down to
        ' 200.
        If i3 = 1 Then
            l_word_level = 400
            u_word_level = 200
        End If

        If i3 = 3 Then
            l_word_level = 2000
            u_word_level = 1600
        End If

        ' Level 2 uses the other branch, which searches forward from u_word_level up to
        ' l_word_level, here from position 50 up to 1000.
        If i3 = 2 Then
            l_word_level = 1000
            u_word_level = 50
        End If

        ' With i4 set, the bounds become 2300 and 2300 * 80 / 100 = 1840. This applies only when
        ' OptionValues(6) is 3, so level 3 rules are used with a wider window.
        If DataTools.OptionValues(2) <> 2 And DataTools.OptionValues(6) = 3 Then
            ' Setting i4 to 1 also turns off the early flush of a short buffer that ends in
            ' punctuation, and makes a text boundary abort when the pending text is longer than
            ' l_word_level characters.
            i4 = 1
            l_word_level = 2300
            u_word_level = l_word_level * 80 / 100

        End If


        Try
            ' Branch for every level except 2: text builds up in str_write until it exceeds
            ' l_word_level characters, and units are then cut from its front.
            If i3 <> 2 Then      'TUTTI I LIVELLI A PARTE DISCorsi
                Do While fql.EndOfStream = False
                    rd = fql.ReadLine()
                    ' Each line that is not a separator is trimmed and appended to the trimmed
                    ' buffer with a single space between them.
                    If Left(rd, 4) <> DataTools.Messages(2101) Then
                        str_write = Trim(str_write) & " " & Trim(rd)
                        ' At level 1, once the buffer passes 400 characters, units keep being cut
                        ' until fewer than 400 characters remain.
                        If Len(str_write) > l_word_level Then
                            found_punct = 0
                            Do
                                found_punct = 0
                                ' Break priority: the '.' nearest to l_word_level inside the
                                ' window wins. Only when no '.' is found is '?' tried, then '!',
                                ' '…', ':', ';' and finally a space. For example, at level 1 with
                                ' a '.' at 350 and a '?' at 390, the cut is at 350: the unit is
                                ' characters 1 to 350 including the period, and the buffer
                                ' continues from 351.
                                For k = l_word_level To u_word_level Step -1
                                    If Mid(str_write, k, 1) = "." Then
                                        String_DA_SCRIVERE = Left(str_write, k)
                                        str_write = Mid(str_write, k + 1)
                                        found_punct = 1
                                        Exit For
                                    End If
                                Next k

                                If found_punct = 0 Then
                                    For k = l_word_level To u_word_level Step -1
                                        If Mid(str_write, k, 1) = "?" Then
                                            String_DA_SCRIVERE = Left(str_write, k)
                                            str_write = Mid(str_write, k + 1)
                                            found_punct = 1
                                            Exit For
                                        End If
                                    Next k
                                End If

                                If found_punct = 0 Then
                                    For k = l_word_level To u_word_level Step -1
                                        If Mid(str_write, k, 1) = "!" Then
                                            String_DA_SCRIVERE = Left(str_write, k)
                                            str_write = Mid(str_write, k + 1)
                                            found_punct = 1
                                            Exit For
                                        End If
                                    Next k
                                End If


                                If found_punct = 0 Then
                                    For k = l_word_level To u_word_level Step -1
                                        If Mid(str_write, k, 1) = "…" Then
                                            String_DA_SCRIVERE = Left(str_write, k)
                                            str_write = Mid(str_write, k + 1)
                                            found_punct = 1
                                            Exit For
                                        End If
                                    Next k
                                End If

                                If found_punct = 0 Then
                                    For k = l_word_level To u_word_level Step -1
                                        If Mid(str_write, k, 1) = ":" Then
                                            String_DA_SCRIVERE = Left(str_write, k)
                                            str_write = Mid(str_write, k + 1)
                                            found_punct = 1
                                            Exit For
                                        End If
                                    Next k
                                End If

                                If found_punct = 0 Then
                                    For k = l_word_level To u_word_level Step -1
                                        If Mid(str_write, k, 1) = ";" Then
                                            String_DA_SCRIVERE = Left(str_write, k)
                                            str_write = Mid(str_write, k + 1)
                                            found_punct = 1
                                            Exit For
                                        End If
                                    Next k
                                End If

                                If found_punct = 0 Then
                                    For k = l_word_level To u_word_level Step -1
                                        If Mid(str_write, k, 1) = " " Then
                                            ' On a space cut the space itself is dropped: Left
                                            ' keeps k-1 characters and the rest of the buffer
                                            ' starts after k.
                                            String_DA_SCRIVERE = Left(str_write, k - 1)
                                            str_write = Mid(str_write, k + 1)
                                            found_punct = 1
                                            Exit For
                                        End If
                                    Next k

                                End If

                                ' If no break character exists anywhere in the window, the method
                                ' aborts and shows a 300-character excerpt of the buffer starting
                                ' at position 150.
                                If found_punct = 1 Then
                                    doc = doc + 1
                                Else
                                    MsgBox(DataTools.Messages(2574) & Mid(str_write, 150, 300) & DataTools.Messages(2573), MsgBoxStyle.OkOnly)
                                    DataTools.ErrorCode = 991
                                    Call DataTools.dur(DataTools.LicenseKey)
                                    Exit Sub
                                End If

                                ' A unit that is empty after trimming is not stored, but doc has
                                ' already been incremented for it.
                                id_doc = start_text
                                name_doc = doc
                                If Len(Trim(String_DA_SCRIVERE)) > 0 Then
                                    Dim newRow11 As DataRow
                                    newRow11 = id.NewRow()
                                    newRow11("id_doc") = id_doc
                                    newRow11("name_doc") = name_doc
                                    newRow11("text") = Trim(String_DA_SCRIVERE)
                                    id.Rows.Add(newRow11)
                                End If

                            Loop Until Len(str_write) < l_word_level
                        Else
                            'ALL'ULTIMO VERRà CONSIDERATO PARTE DEL CORPO CON IL PRECEDENTE E REINIZIALIZZATO
                            If i4 <> 1 And Len(Trim(str_write)) > 1 Then
                                ' A buffer still under the threshold is flushed as its own unit at
                                ' once when it ends in '.', '?' or '!', rather than waiting for
                                ' more lines. This happens only when i4 is not 1 and the trimmed
                                ' buffer has more than one character.
                                If Right(str_write, 1) = "." Or Right(str_write, 1) = "?" Or Right(str_write, 1) = "!" Then
                                    found_punct = 1
                                    String_DA_SCRIVERE = str_write
                                    str_write = String.Empty
                                    doc = doc + 1
                                    id_doc = start_text
                                    name_doc = doc
                                    If Len(Trim(String_DA_SCRIVERE)) > 0 Then
                                        Dim newRow11 As DataRow
                                        newRow11 = id.NewRow()
                                        newRow11("id_doc") = id_doc
                                        newRow11("name_doc") = name_doc
                                        newRow11("text") = Trim(String_DA_SCRIVERE)
                                        id.Rows.Add(newRow11)
                                    End If
                                    write = 1
                                    last_chunk = String_DA_SCRIVERE
                                    lim = 0
                                End If
                            End If
                        End If

                    Else
                        ' At a separator line, whatever remains in the buffer becomes the last
                        ' unit of the current text whatever its length, so a text's last unit can
                        ' be shorter than the window.
                        If Len(Trim(str_write)) > 0 Then
                            String_DA_SCRIVERE = str_write
                            str_write = String.Empty
                            doc = doc + 1
                            id_doc = start_text
                            name_doc = doc
                            ' With i4 set, the leftover must fit within l_word_level (2300)
                            ' characters; otherwise the method aborts and names the text number.
                            If i4 = 1 And Len(Trim(String_DA_SCRIVERE)) > l_word_level Then    'PER INTERVENI FATTI CON IL METODO VECCHIO
                                MsgBox(DataTools.Messages(690) & Str(id_doc) & " " & DataTools.Messages(496) & Str(l_word_level) & DataTools.Messages(237) & " " & DataTools.Messages(675), MsgBoxStyle.Critical)
                                DataTools.ErrorCode = 991
                                Call DataTools.dur(DataTools.LicenseKey)
                                Exit Sub
                            End If


                            If Len(Trim(String_DA_SCRIVERE)) > 0 Then
                                Dim newRow11 As DataRow
                                newRow11 = id.NewRow()
                                newRow11("id_doc") = id_doc
                                newRow11("name_doc") = name_doc
                                newRow11("text") = Trim(String_DA_SCRIVERE)
                                id.Rows.Add(newRow11)
                            End If

                            write = 1
                        End If
                        ' The text number advances on every separator line, even when nothing was
                        ' pending, so back-to-back separators produce text numbers with no units.
                        start_text = start_text + 1
                        name_doc = doc
                        ' The unit count is capped at 300000, which stays inside the 320000
                        ' covered by the batch ranges further down. Exceeding it aborts after
                        ' disposing id.
                        If doc > 300000 Then
                            MsgBox(DataTools.Messages(2575) & Str(doc) & DataTools.Messages(2576), MsgBoxStyle.Critical)
                            DataTools.ErrorCode = 991
                            id.Dispose()
                            Call DataTools.dur(DataTools.LicenseKey)
                            Exit Sub
                        End If

                        write = 0

                    End If
                Loop

            Else
                ' Level 2 branch: once the buffer passes 50 characters, the earliest '.', '!' or
                ' '?' at or after position 50, up to position 1000, ends the unit.
                Do While fql.EndOfStream = False
                    rd = fql.ReadLine()
                    If Left(rd, 4) <> DataTools.Messages(2101) Then
                        str_write = Trim(str_write) & " " & Trim(rd)
                        If Len(str_write) > u_word_level Then
                            ' Cutting repeats until fewer than 100 characters (twice u_word_level)
                            ' remain. For example, a 300-character buffer with a '.' at 80 and a
                            ' '!' at 120 first yields characters 1 to 80.
                            Do
                                found_punct = 0
                                For k = u_word_level To l_word_level
                                    If Mid(str_write, k, 1) = "." Or Mid(str_write, k, 1) = "!" Or Mid(str_write, k, 1) = "?" Then
                                        String_DA_SCRIVERE = Left(str_write, k)
                                        str_write = Mid(str_write, k + 1)
                                        found_punct = 1
                                        Exit For
                                    End If
                                Next k

                                ' When no mark is found and the trimmed buffer is shorter than
                                ' 1000 characters, cutting stops and more lines are read. Only a
                                ' buffer of 1000 or more characters with no mark in the range
                                ' aborts.
                                If found_punct = 0 And Len(Trim(str_write)) < 1000 Then
                                    Exit Do
                                End If

                                If found_punct = 1 Then
                                    doc = doc + 1
                                Else
                                    MsgBox(DataTools.Messages(480) & Str(l_word_level) & DataTools.Messages(238) & " " & DataTools.Messages(949) & "" & str_write & DataTools.Messages(2573), MsgBoxStyle.Critical)
                                    DataTools.ErrorCode = 991
                                    Call DataTools.dur(DataTools.LicenseKey)
                                    Exit Sub
                                End If

                                id_doc = start_text
                                name_doc = doc
                                If Len(Trim(String_DA_SCRIVERE)) > 0 Then
                                    Dim newRow11 As DataRow
                                    newRow11 = id.NewRow()
                                    newRow11("id_doc") = id_doc
                                    newRow11("name_doc") = name_doc
                                    newRow11("text") = Trim(String_DA_SCRIVERE)
                                    id.Rows.Add(newRow11)
                                End If

                            Loop Until Len(str_write) < u_word_level * 2
                        Else
                            'ALL'ULTIMO VERRà CONSIDERATO PARTE DEL CORPO CON IL PRECEDENTE E REINIZIALIZZATO
                            If i4 <> 1 And Len(Trim(str_write)) > 1 Then
                                ' In this branch a closing ':' also allows the early flush.
                                If Right(str_write, 1) = "." Or Right(str_write, 1) = "?" Or Right(str_write, 1) = "!" Or Right(str_write, 1) = ":" Then
                                    found_punct = 1
                                    String_DA_SCRIVERE = str_write
                                    str_write = String.Empty
                                    doc = doc + 1
                                    id_doc = start_text
                                    name_doc = doc
                                    If Len(Trim(String_DA_SCRIVERE)) > 0 Then
                                        Dim newRow11 As DataRow
                                        newRow11 = id.NewRow()
                                        newRow11("id_doc") = id_doc
                                        newRow11("name_doc") = name_doc
                                        newRow11("text") = Trim(String_DA_SCRIVERE)
                                        id.Rows.Add(newRow11)
                                    End If
                                    write = 1
                                    last_chunk = String_DA_SCRIVERE
                                    lim = 0
                                End If
                            End If
                        End If


                    Else
                        If Len(Trim(str_write)) > 0 Then
                            String_DA_SCRIVERE = str_write
                            str_write = String.Empty
                            doc = doc + 1
                            id_doc = start_text
                            name_doc = doc
                            If i4 = 1 And Len(Trim(String_DA_SCRIVERE)) > l_word_level Then    'PER INTERVENI FATTI CON IL METODO VECCHIO
                                MsgBox(DataTools.Messages(690) + id_doc + "" + "" + DataTools.Messages(496) + Str(l_word_level) + DataTools.Messages(237) + "" + "" + DataTools.Messages(675), MsgBoxStyle.Critical)
                                DataTools.ErrorCode = 991
                                Call DataTools.dur(DataTools.LicenseKey)
                                Exit Sub
                            End If

                            If Len(Trim(String_DA_SCRIVERE)) > 0 Then
                                Dim newRow11 As DataRow
                                newRow11 = id.NewRow()
                                newRow11("id_doc") = id_doc
                                newRow11("name_doc") = name_doc
                                newRow11("text") = Trim(String_DA_SCRIVERE)
                                id.Rows.Add(newRow11)
                            End If

                            write = 1
                        End If

                        start_text = start_text + 1
                        name_doc = doc

                        If doc > 300000 Then
                            MsgBox(DataTools.Messages(2575) & Str(doc) & DataTools.Messages(2576), MsgBoxStyle.Critical)
                            DataTools.ErrorCode = 991
                            id.Dispose()
                            Call DataTools.dur(DataTools.LicenseKey)
                            Exit Sub
                        End If

                        write = 0

                    End If
                Loop
            End If


        Catch ex As Exception
            ' An exception ends the reading loop and is reported, and processing continues with
            ' the rows collected so far.
            MsgBox(ex.ToString)
        End Try

        ' doc is incremented here whether or not text is left over. This value is shown in the
        ' summary and sets how many batches run.
        doc = doc + 1

        If doc > 300000 Then
            MsgBox(DataTools.Messages(2575) & Str(doc) & DataTools.Messages(2576), MsgBoxStyle.Critical)
            DataTools.ErrorCode = 991
            id.Dispose()
            Call DataTools.dur(DataTools.LicenseKey)

            Exit Sub
        End If

        fql.Dispose()

        id_doc = start_text
        name_doc = doc

        If Len(Trim(str_write)) > 0 Then
            Dim newRow11 As DataRow
            newRow11 = id.NewRow()
            newRow11("id_doc") = id_doc
            newRow11("name_doc") = name_doc
            newRow11("text") = Trim(str_write)
            id.Rows.Add(newRow11)
        End If

        ' Messages(2167) serves as the name passed to DropTable, as the command text executed
        ' next, and as the target of SaveTable below.
        step_name = DataTools.Messages(2167)
        Call DataTools.DropTable(step_name)
        DataTools.CurrentCommand = DataTools.Messages(2167)
        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' bv pairs each unit number with the count of \w+ matches in its text, both stored as
        ' strings. For example, "Ciao, mondo bello." gives 3.
        Dim bv As New DataTable("word_doc")
        bv.Columns.Add("name_doc")
        bv.Columns.Add("n_parole")

        'CONTA QUANTE PAROLE HO IN OGNI DOCUMENTO
        For k = 0 To id.Rows.Count - 1
            Dim mat As String = id.Rows(CInt(k))(2)
            Dim result As MatchCollection = Regex.Matches(mat, "\w+")

            Dim newRow12 As DataRow = bv.NewRow()
            newRow12("name_doc") = id.Rows(CInt(k))(1)
            newRow12("n_parole") = result.Count.ToString()
            bv.Rows.Add(newRow12)
        Next k

        str2 = DataTools.Messages(2167)
        ' SaveTable receives the table as an Object and the result is assigned back, so the
        ' variable may end up referring to whatever SaveTable leaves in obj_temp.
        obj_temp = bv
        DataTools.SaveTable(obj_temp, str2)
        bv = obj_temp

        bv.Dispose()
        bv.Clear()

        step_name = DataTools.Messages(1917)
        Call DataTools.DropTable(step_name)
        DataTools.CurrentCommand = DataTools.Messages(1917)
        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        str1 = DataTools.Messages(1917)
        obj_temp = id
        DataTools.SaveTable(obj_temp, str1)
        id = obj_temp

        ' The path joins dpp, LicenseKey and Messages(2108). The writer appends, so existing
        ' content in the file is kept.
        Dim outFile_1 As String = DataTools.dpp & DataTools.LicenseKey & DataTools.Messages(2108)

        Using writer As StreamWriter = New StreamWriter(outFile_1, True)
            Dim sb As New StringBuilder()

            Dim y As Integer = 0
            Dim x As Integer = 0


            For y = 0 To id.Rows.Count - 1 Step 1
                sb = New StringBuilder()
                For x = 0 To id.Columns.Count - 1
                    ' Every value, including the last, is followed by the Messages(2107)
                    ' separator, so each line ends with a separator.
                    sb.Append(id.Rows(y)(x).ToString + DataTools.Messages(2107))
                Next x
                writer.WriteLine(sb.ToString)
            Next y

        End Using

        id.Dispose()
        id.Clear()

        ' The Messages(169) table is dropped and the Messages(2109) command is run before the
        ' batches below save rows into it.
        step_name = DataTools.Messages(169)
        Call DataTools.DropTable(step_name)
        DataTools.CurrentCommand = DataTools.Messages(2109)
        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

        My.Forms.MainForm8.riepUnita.Text = Str(doc)
        My.Forms.MainForm8.riepUnita.Refresh()

        'LIMITO I THREAD
        Select Case doc
            ' thr is the number of 40000-wide batches needed. For example, doc = 95000 gives 3
            ' batches: 1–40000, 40001–80000 and 80001–120000.
            Case Is <= 40000
                thr = 1
            Case 40001 To 80000
                thr = 2
            Case 80001 To 120000
                thr = 3
            Case 120001 To 160000
                thr = 4
            Case 160001 To 200000
                thr = 5
            Case 200001 To 240000
                thr = 6
            Case 240001 To 280000
                thr = 7
            Case 280001 To 320000
                thr = 8
        End Select

        ' Each batch queries the units numbered l1 to l2, writes their tokens to the temporary
        ' file, then loads that file into the Messages(169) table.
        For p1 As Short = 1 To thr
            Select Case p1
                Case 1
                    l1 = 1
                    l2 = 40000
                Case 2
                    l1 = 40001
                    l2 = 80000
                Case 3
                    l1 = 80001
                    l2 = 120000
                Case 4
                    l1 = 120001
                    l2 = 160000
                Case 5
                    l1 = 160001
                    l2 = 200000
                Case 6
                    l1 = 200001
                    l2 = 240000
                Case 7
                    l1 = 240001
                    l2 = 280000
                Case 8
                    l1 = 280001
                    l2 = 320000
            End Select

            Dim dp As String = String.Empty

            ' dp holds the separator characters for the general split; String.Split with a char
            ' array breaks on each of its characters.
            If Not DataTools.dti Then
                dp = DataTools.Messages(2168)
            Else : dp = DataTools.Messages(2576)
            End If

            ' The writer below appends, so anything left at this path after DeleteFileIfExists would precede this
            ' batch's lines.
            Call DataTools.DeleteFileIfExists(DataTools.dpp & DataTools.Messages(2577))

            Using writer As StreamWriter = New StreamWriter(DataTools.dpp & DataTools.Messages(2577), True, System.Text.Encoding.UTF8)

                'BACKWARD
                'READ FROM WCT
                Try

                    ' The query is built by placing l1 and l2 between Messages(2580), (2581) and
                    ' (2582). Column 1 of the result is the text to split and column 0 is written
                    ' beside each token.
                    DataTools.CurrentCommand = DataTools.Messages(2580) & l1 & DataTools.Messages(2581) & l2 & DataTools.Messages(2582)
                    Dim tab_text_1 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)


                    Dim f1 As Long = 0
                    Dim paragraph_1 As String = String.Empty
                    Dim section_1() As String
                    Dim section_2() As String
                    Dim tot_element_1 As String = String.Empty
                    For f1 = 0 To tab_text_1.Rows.Count - 1
                        paragraph_1 = tab_text_1.Rows(CInt(f1))(1)
                        'CASI PARTICOLARI:

                        If DataTools.OptionValues(1) <= 30000 And DataTools.OptionValues(5) = 1 Then
                            ' When OptionValues(1) is at most 30000 and OptionValues(5) is 1,
                            ' units are split on spaces only. A first line pairing the row index
                            ' f1 with column 0 is written before the tokens.
                            section_1 = paragraph_1.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)

                            tot_element_1 = Nothing
                            tot_element_1 = Trim(Str(f1)) & DataTools.Messages(2107) & tab_text_1.Rows(CInt(f1))(0)
                            writer.WriteLine(tot_element_1)

                            Try
                                For k = 0 To section_1.Length - 1
                                    ' Tokens longer than 50 characters are skipped, as is a token
                                    ' equal to a line break.
                                    If section_1(k) <> Environment.NewLine And Len(section_1(k)) <= 50 Then
                                        Dim tot_row_unit As String = Nothing

                                        ' A token that begins with the Messages(2107) separator is
                                        ' replaced by a single period before it is written.
                                        If (Left(Trim(section_1(k)), 1)) = DataTools.Messages(2107) Then
                                            section_1(k) = "."
                                        End If

                                        tot_row_unit = Trim(section_1(k)) & DataTools.Messages(2107) & tab_text_1.Rows(CInt(f1))(0)
                                        writer.WriteLine(tot_row_unit)
                                    End If
                                Next k
                            Catch ex As Exception
                                MsgBox(ex.ToString)
                            End Try

                        Else
                            ' Otherwise the unit is split on every character of dp and no header
                            ' line is written.
                            section_2 = paragraph_1.Split(dp.ToCharArray, StringSplitOptions.RemoveEmptyEntries)

                            For k = 0 To section_2.Length - 1
                                If section_2(k) <> Environment.NewLine And Len(section_2(k)) <= 50 Then
                                    Dim tot_row_unit As String = Nothing
                                    tot_row_unit = Trim(section_2(k)) & DataTools.Messages(2107) & tab_text_1.Rows(CInt(f1))(0)
                                    writer.WriteLine(tot_row_unit)
                                End If
                            Next k

                        End If

                    Next f1

                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try

            End Using

            ' The file is read back and each line is split on tab characters.
            Dim fr_ As StreamReader = New StreamReader(DataTools.dpp & DataTools.Messages(2577))
            Try
                Dim rd_ As String = fr_.ReadLine()

                ' The first line fixes how many columns tvt has. DataRowCollection.Add raises an
                ' error for a later line with more fields, and an empty file makes ReadLine return
                ' Nothing, so Split fails; both cases are caught below.
                Dim first_divider() As String = rd_.Split(vbTab)
                Dim tvt As New DataTable
                Dim z As String

                For Each z In first_divider

                    tvt.Columns.Add(New DataColumn())

                Next

                tvt.Rows.Add(first_divider)

                Dim col_loop As Integer = 0
                Do While fr_.EndOfStream = False
                    rd_ = fr_.ReadLine
                    Dim seconda_divisione() As String = rd_.Split(vbTab)
                    tvt.Rows.Add(seconda_divisione)

                    col_loop = col_loop + 1

                    ' Rows are saved and cleared every 100000 lines to bound memory, and the rest
                    ' is saved after the loop. With 250000 lines after the first, the saves hold
                    ' 100001, 100000 and 50000 rows.
                    If col_loop = 100000 Then

                        str1 = DataTools.Messages(169)
                        obj_temp = tvt
                        DataTools.SaveTable(obj_temp, str1)
                        tvt = obj_temp

                        tvt.Rows.Clear()

                        col_loop = 0

                    End If

                Loop

                str1 = DataTools.Messages(169)
                obj_temp = tvt
                DataTools.SaveTable(obj_temp, str1)
                tvt = obj_temp

                tvt.Dispose()
                tvt.Clear()

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            fr_.Dispose()

        Next p1

        ' The temporary token file is removed once after all batches.
        Call DataTools.DeleteFileIfExists(DataTools.dpp & DataTools.Messages(2577))

        ' The report is offered only when OptionValues(1) is at most 30000 and OptionValues(7) is 1.
        If DataTools.OptionValues(1) <= 30000 And DataTools.OptionValues(7) = 1 Then

            Dim dlg_1 As Integer
            ' On Yes, BuildReport runs, and then the scalar query Messages(2584) stores its result
            ' in doe. The browse dialog is shown only when doe is greater than 1.
            dlg_1 = MsgBox(DataTools.Messages(1214) & " " & DataTools.Messages(717) & " " & DataTools.Messages(409), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If dlg_1 = vbYes Then
                Call BuildReport()
                DataTools.CurrentCommand = DataTools.Messages(2584)
                DataTools.doe = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.doe)
                If DataTools.doe > 1 Then
                    Dim xy As String
                    xy = DataTools.LanguageCodes(20)
                    ' LanguageCodes(20) is swapped to Messages(2585) just for the dialog.
                    ' ShowDialog is modal, so the old value is restored only after the dialog
                    ' closes.
                    DataTools.LanguageCodes(20) = DataTools.Messages(2585)
                    Dim lii As BrowseDialog = New BrowseDialog()
                    lii.ShowDialog()
                    DataTools.LanguageCodes(20) = xy
                End If

            End If

        End If

        ' The Messages(2586) command is skipped when ErrorCode is 564, and ErrorCode is then reset
        ' to 0 in either case.
        If Not DataTools.ErrorCode = 564 Then
            DataTools.CurrentCommand = DataTools.Messages(2586)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        DataTools.ErrorCode = 0

        ' Deletes the input corpus file and the file named by dwf.
        Call DataTools.DeleteFileIfExists(DataTools.dpp & "Corpus_Tokenized.txt")

        Call DataTools.DeleteFileIfExists(DataTools.dpp & DataTools.dwf)

        DataTools.duo(DataTools.LicenseKey)

    End Sub

End Module
