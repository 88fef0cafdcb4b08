' Builds a text report of the records returned by a stored query, marking within each record's
' text the words listed in TEXTS under either of two keywords, and appends it to a file the user
' picks. Scratch tables are dropped both before and after, and a language-dependent notice is sent
' to the output log. For each record, an ID line is written and the record's tags are looked up in
' VOLUMES by its CODICE. After writing, the file is opened and also loaded into the preview
' browser.
Imports System.IO

Partial Class MainForm9
    Inherits Form


    Private Sub ExportHighlightedReport(ByRef keyword1 As String, ByRef keyword2 As String)
        Cursor.Current = Cursors.WaitCursor           ' Clessidra
        Dim upperWord2, searchName, term1, term2 As String
        Dim count1, count2 As Integer
        Dim code2 As String
        code2 = UCase(Trim(keyword2))
        Dim upperWord1 As String
        ' The same four tables are dropped again once the report has been written and shown.
        DataTools.DropTable(StringTable.GetString(-1927810215))
        DataTools.DropTable(StringTable.GetString(-1927810544))
        DataTools.DropTable(StringTable.GetString(-1927906533))
        DataTools.DropTable(StringTable.GetString(-1927906507))
        ' This command is only passed to WriteOutput, never to GetTable. Doubling single quotes
        ' keeps a keyword containing an apostrophe inside the SQL literal.
        DataTools.CurrentCommand = "SELECT  CODETEXT FROM TEXTS WHERE CODETEXT='" & Replace(code2, "'", "''") & "'"
        DataTools.WriteOutput(DataTools.CurrentCommand)
        upperWord1 = UCase(Trim(keyword1))
        upperWord2 = UCase(Trim(keyword2))
        ' The notice's wording is chosen from the language codes: French-style text for "NO COR"
        ' with "FRA", Italian for "NO COR" with anything else, and string-table text otherwise.
        If DataTools.LanguageCodes(1) = "NO COR" Then
            If DataTools.LanguageCodes(2) = "FRA" Then
                DataTools.CurrentCommand = "CONTEXTS DONT ALLOWED FOR PARTITIONS " : DataTools.WriteOutput(DataTools.CurrentCommand) : DataTools.CurrentCommand = "Word " & upperWord1 & StringTable.GetString(-1927905705) : DataTools.WriteOutput(DataTools.CurrentCommand)
            Else
                DataTools.CurrentCommand = "I contesti non sono consentiti per le parziture " : DataTools.WriteOutput(DataTools.CurrentCommand) : DataTools.CurrentCommand = "La parola " & upperWord1 & StringTable.GetString(-1927905705) : DataTools.WriteOutput(DataTools.CurrentCommand)
            End If
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927906263) : DataTools.WriteOutput(DataTools.CurrentCommand) : DataTools.CurrentCommand = StringTable.GetString(-1927905951) & upperWord1 & StringTable.GetString(-1927912777) : DataTools.WriteOutput(DataTools.CurrentCommand)
        End If


        DataTools.CurrentCommand = "               " : DataTools.WriteOutput(DataTools.CurrentCommand)
        ' Only the last two of the four tables are dropped again here.
        DataTools.DropTable(StringTable.GetString(-1927906533))
        DataTools.DropTable(StringTable.GetString(-1927906507))

        ' Trimmed, upper-cased keywords joined by "$" name the default file; for example " cat "
        ' and "dog" give "CAT$DOG", so the file is CAT$DOG.STW.
        searchName = UCase(Trim(keyword1)) + "$" + UCase(Trim(keyword2))
        term1 = UCase(Trim(keyword1))
        term2 = UCase(Trim(keyword2))
        ' Each row's first column is a word to mark for that keyword. The rows come in SERIALTEXT
        ' order, which sets the order in which marks are applied.
        DataTools.CurrentCommand = "SELECT  * FROM TEXTS WHERE CODETEXT='" & Replace(term1, "'", "''") & "' ORDER BY SERIALTEXT ASC" : Dim RS1 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
        DataTools.CurrentCommand = "SELECT  * FROM TEXTS WHERE CODETEXT='" & Replace(term2, "'", "''") & "' ORDER BY SERIALTEXT ASC" : Dim RS2 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

        count1 = RS1.Rows.Count : count2 = RS2.Rows.Count

        Dim fileSave As String = searchName + ".STW"

        Dim name As New SaveFileDialog()
        ' Set Dialog properties
        name.FileName = fileSave
        name.Filter = StringTable.GetString(-1927912291)
        name.Title = StringTable.GetString(-1927912268)
        name.InitialDirectory = DataTools.InitialDirectory

        ' Cancelling or an empty name leaves without the final table drops.
        If name.ShowDialog <> DialogResult.OK Or name.FileName = String.Empty Then
            Exit Sub
        End If
        Try

            Dim pathToPrepare As String = name.FileName
            DataTools.PreparePath(pathToPrepare) ' Prepara il percorso
            ' The True argument opens in append mode, so an existing file keeps its content and
            ' the new report is added after it.
            Using textFile As New StreamWriter(name.FileName, True)
                textFile.WriteLine(StringTable.GetString(-1927913312))
                textFile.WriteLine("SEARCH FORMULA" + " " + fileSave + StringTable.GetString(-1927912372))
                textFile.WriteLine("")
                textFile.WriteLine("")
                textFile.WriteLine("Date: " & Today & " Time: " & TimeOfDay)


                textFile.WriteLine("--------------------------------------------------------------------------------")

                textFile.WriteLine("Search " & Chr(34) & UCase(term1) & Chr(34) & " AND  " & Chr(34) & UCase(term2) & Chr(34))
                textFile.WriteLine("--------------------------------------------------------------------------------")
                textFile.WriteLine("--------------------------------------------------------------------------------")
                textFile.WriteLine(New String("-"c, 80))
                textFile.WriteLine("--------------------------------------------------------------------------------")
                ' Each row of this query must carry TESTO (the text to mark) and CODICE (the key
                ' into VOLUMES).
                DataTools.CurrentCommand = StringTable.GetString(-1927911870) : Dim RS As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

                Dim rowCount As Integer
                rowCount = RS.Rows.Count
                Dim rs11 As String = String.Empty
                Dim w, w1 As String
                Dim pos1, n1, p, q As Integer

                For _columnIndex = 0 To rowCount - 1

                    rs11 = RS.Rows(_columnIndex)("TESTO")

                    textFile.WriteLine("--------------------------------------------------------------------------------")
                    ' The text and the word are both upper-cased and wrapped in the same padding
                    ' string, so only whole delimited occurrences match, case-insensitively. InStr
                    ' from position 1 finds only the first occurrence, so each word is marked at
                    ' most once per record. The hit position from the padded text is used directly
                    ' as the word's start in rs11.
                    For DetailRowIndex = 0 To count1 - 1

                        Dim pos2 As Integer
                        ' Cerca la posizione del termine
                        pos2 = InStr(1, StringTable.GetString(-1927846139) & UCase(rs11) & StringTable.GetString(-1927846139), StringTable.GetString(-1927846139) & UCase(RS1.Rows(DetailRowIndex)(0)) & StringTable.GetString(-1927846139))
                        If pos2 > 0 Then
                            ' The matched span keeps its original casing and is wrapped in the "¬"
                            ' marker and a closing marker character. Later words are then searched
                            ' in this already-marked text.
                            rs11 = Strings.Left(rs11, pos2 - 1) & "¬" & Mid(rs11, pos2, Len(RS1.Rows(DetailRowIndex)(0))) & "­" & Mid(rs11, pos2 + Len(RS1.Rows(DetailRowIndex)(0)))
                        End If
                    Next
                    ' The second keyword's words are marked the same way, after all of the first
                    ' keyword's.
                    For n1 = 0 To count2 - 1
                        Dim pos2 As Integer
                        ' Cerca la posizione del termine
                        pos2 = InStr(1, StringTable.GetString(-1927846139) & UCase(rs11) & StringTable.GetString(-1927846139), StringTable.GetString(-1927846139) & UCase(RS2.Rows(n1)(0)) & StringTable.GetString(-1927846139))
                        If pos2 > 0 Then
                            rs11 = Strings.Left(rs11, pos2 - 1) & "¬" & Mid(rs11, pos2, Len(RS2.Rows(n1)(0))) & "­" & Mid(rs11, pos2 + Len(RS2.Rows(n1)(0)))
                        End If

                    Next
                    ' Marking is done before CleanText, so the cleaned text is the one written
                    ' out.
                    DataTools.CleanText(rs11)

                    w1 = rs11

                    pos1 = RS.Rows(_columnIndex)("CODICE")
                    ' CODICE is placed in the SQL unquoted, as a number.
                    DataTools.CurrentCommand = "SELECT * FROM VOLUMES WHERE CODICE=" & CStr(pos1) & ""
                    Dim RS3 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

                    ' Reassigning rowCount does not change the outer loop, because a VB For
                    ' evaluates its upper bound once at the start.
                    rowCount = RS3.Rows.Count

                    ' The whole VOLUMES_TAGS table is counted. With one row or none, the ID line
                    ' is written empty.
                    DataTools.CurrentCommand = "SELECT * FROM VOLUMES_TAGS" : DataTools.RecordCount = 0 : DataTools.CountRecords(DataTools.CurrentCommand, DataTools.RecordCount)
                    q = DataTools.RecordCount

                    w = String.Empty

                    If q > 1 Then
                        w = "ID "
                        If DataTools.IsEnabled("PARAGRAPH_TAG") Then
                            ' When PARAGRAPH_TAG is enabled, CODICE is padded to eight digits; for
                            ' example 42 becomes "00000042".
                            w = w & StringTable.GetString(-1927911652) & Trim(Format(pos1, "00000000")) & "]"
                        End If

                        For p = 0 To rowCount - 1
                            ' Every VOLUMES row for this CODICE adds one bracketed TAG, in the
                            ' order the table returns them.
                            w = w & StringTable.GetString(-1927912225) & Trim(RS3.Rows(p)("TAG")) & "]"
                        Next
                    End If
                    ' Each record produces an ID line, a rule, the marked text and a closing rule.
                    textFile.WriteLine(w)
                    textFile.WriteLine("--------------------------------------------------------------------------------")
                    textFile.WriteLine(rs11)
                    textFile.WriteLine("--------------------------------------------------------------------------------")
                Next

                textFile.WriteLine("--------------------------------------------------------------------------------")
                Cursor.Current = Cursors.Default
            End Using
            ' The completion message and the file are shown only when the report was written.
            MessageBox.Show(DataTools.Messages(1709))
            ' The saved path is passed to Process.Start, so the report opens in whatever program
            ' handles that file type.
            System.Diagnostics.Process.Start(name.FileName)


        Catch ex As Exception

            ' After an error, the message is shown and the sub exits, so neither the preview nor
            ' the final drops happen.
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        ' The preview and the final drops run only after a successful write.
        GetPreviewBrowser().Navigate(name.FileName)
        DataTools.DropTable(StringTable.GetString(-1927810215))
        DataTools.DropTable(StringTable.GetString(-1927810544))
        DataTools.DropTable(StringTable.GetString(-1927906533))
        DataTools.DropTable(StringTable.GetString(-1927906507))

    End Sub
End Class
