' Writes a co-word network report for the current corpus to a file the user picks, then offers two
' further tabular exports. ExportReport2 counts the topics with a scalar query and reads one DTM
' name per topic. For each topic it writes a header and up to 30 lexicon rows as fixed-width
' fields built from StringTable fragments. If a network table exists, it then writes each group's
' context passages with the group's vocabulary words wrapped in marker strings. Once that file is
' closed and opened, two more save dialogs each dump one query result as delimited lines.
Option Strict Off
Option Explicit On

Imports System.IO

Friend NotInheritable Partial Class MainForm9
    Inherits System.Windows.Forms.Form

#Region " Label Co-word networks: export as publication elements "

    ''' <summary>
    ''' Every query here goes through the shared DataTools.QueryText, and scalar results are read
    ''' back from DataTools.ProbeSize. Each query therefore has to be issued and consumed before the
    ''' next one overwrites that state.
    ''' </summary>
    Private Sub ExportReport2()

        DataTools.ProgressStage = 9

        DataTools.QueryText = StringTable.GetString(-1927919800)
        ' ProbeSize is cleared before the call, so if the call leaves it untouched, nTopics
        ' becomes 0 instead of reusing a count from an earlier query.
        DataTools.ProbeSize = 0
        DataTools.ExecuteScalar(DataTools.QueryText, DataTools.ProbeSize)

        Dim ii As Int32

        Dim nTopics As Int32 = CInt(DataTools.ProbeSize)
        Dim ID As Object


        '******************************************************************************************
        '*** 1D Profiling of columns or rows of DTMs ******************************************TOPICS
        '******************************************************************************************
        Dim SaveFileDialog1 As New SaveFileDialog()

        '### Sheet=general settings  #############################################################
        Dim current_corpus As String = DataTools.LicenseKey
        ' Drops the last four characters and uppercases the rest, so a ten-character key gives a
        ' six-character corpus name. The key needs at least four characters, because Strings.Left
        ' raises ArgumentException for a negative length.
        Dim corpus As String = UCase(Strings.Left(current_corpus, Len(current_corpus) - 4))

        ' Str puts a leading space before a non-negative number, so Trim is needed to keep the
        ' suggested file name free of a space before the topic count.
        Dim filename As String = corpus & StringTable.GetString(-1927919847) & Trim(Str(nTopics))
        Dim exportName As String

        SaveFileDialog1.FileName = filename
        SaveFileDialog1.Filter = StringTable.GetString(-1927912291)
        SaveFileDialog1.Title = StringTable.GetString(-1927912268)
        ' Or evaluates both operands, which is harmless here. The method stops before creating any
        ' file if the dialog is cancelled or returns an empty name.
        If SaveFileDialog1.ShowDialog <> System.Windows.Forms.DialogResult.OK Or SaveFileDialog1.FileName = String.Empty Then Exit Sub

        Dim pp As String = SaveFileDialog1.FileName
        DataTools.Normalize_Path(pp)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim DATA_X_LABEL As String
        Dim DT2 As DataTable
        Dim NC As Int32
        Dim DTM As String


        ' The file is opened in append mode, so exporting again to an existing file adds a second
        ' report after the first one instead of replacing it.
        Using objWriter_cg As New System.IO.StreamWriter(SaveFileDialog1.FileName, True)
            '### intestazione della scheda di export 
            objWriter_cg.WriteLine(StringTable.GetString(-1927913312))
            ' Unlike the file name, the topic count is left untrimmed here, so the line carries
            ' the leading space that Str produces.
            objWriter_cg.WriteLine(StringTable.GetString(-1927919821) & Str(nTopics) & StringTable.GetString(-1927920410))
            ' Today and TimeOfDay are turned into text with the current culture's date and time
            ' formats.
            objWriter_cg.WriteLine(StringTable.GetString(-1927920508) & Today & StringTable.GetString(-1927824847) & CStr(TimeOfDay))
            objWriter_cg.WriteLine(StringTable.GetString(-1927913175))
            objWriter_cg.WriteLine(StringTable.GetString(-1927913175))
            objWriter_cg.WriteLine(StringTable.GetString(-1927920466) & UCase(corpus) & StringTable.GetString(-1927920536))
            objWriter_cg.WriteLine(StringTable.GetString(-1927913175))
            objWriter_cg.WriteLine(StringTable.GetString(-1927920636))
            objWriter_cg.WriteLine(StringTable.GetString(-1927913175))
            objWriter_cg.WriteLine(StringTable.GetString(-1927920588))
            objWriter_cg.WriteLine(StringTable.GetString(-1927913175))
            objWriter_cg.WriteLine(StringTable.GetString(-1927920245))
            objWriter_cg.WriteLine(StringTable.GetString(-1927913175))
            objWriter_cg.WriteLine(StringTable.GetString(-1927920382))
            objWriter_cg.WriteLine(StringTable.GetString(-1927913175))

            DataTools.QueryText = StringTable.GetString(-1927918861)
            ' DT2 must hold at least nTopics rows with the DTM name in column 0. The loop below
            ' indexes DT2.Rows(0) through DT2.Rows(nTopics - 1) without checking the count.
            DT2 = DataTools.GetDataTable(DataTools.QueryText) '1D profiling for each columns in main DTM

            NC = DT2.Rows.Count

            For _rowIndex = 1 To nTopics

                DTM = CStr(DT2.Rows(_rowIndex - 1)(0))
                ' ID holds the 1-based topic number as a Double, so Str(ID) in the header prints
                ' it with a leading space, for example " 3".
                ID = Val(CStr(_rowIndex))

                ' The DTM name read from DT2 is placed between two fixed fragments to build the
                ' lexicon query for that topic.
                DataTools.QueryText = StringTable.GetString(-1927919007) & DTM & StringTable.GetString(-1927918603)

                Dim DT As DataTable = DataTools.GetDataTable(DataTools.QueryText) 'complete specific lexicon
                Dim LenDT As Int32 = DT.Rows.Count

                DataTools.QueryText = StringTable.GetString(-1927918813) & DTM & StringTable.GetString(-1927843274)

                Dim DT_General_Label_Word As DataTable = DataTools.GetDataTable(DataTools.QueryText)
                ' rTOPICS is the index of the last row. The topic header reads column 0 of that
                ' row, so this result must contain at least one row, or the index becomes -1 and
                ' the row lookup fails.
                Dim rTOPICS As Int32 = DT_General_Label_Word.Rows.Count - 1

                'Header for each row 
                objWriter_cg.WriteLine(StringTable.GetString(-1927914015))
                objWriter_cg.WriteLine(StringTable.GetString(-1927915890))
                objWriter_cg.WriteLine(StringTable.GetString(-1927919487))

                '### intestazione della riga da esportare ########################################
                objWriter_cg.WriteLine(StringTable.GetString(-1927919468) & Str(ID) & StringTable.GetString(-1927843113) & Trim(Str(nTopics)) & StringTable.GetString(-1927919536) & UCase(DTM) & StringTable.GetString(-1927919597) & Str(CDbl(Format(DT_General_Label_Word.Rows(rTOPICS)(0), StringTable.GetString(-1927843418)))) & StringTable.GetString(-1927919136))
                objWriter_cg.WriteLine(StringTable.GetString(-1927916393))

                objWriter_cg.WriteLine(StringTable.GetString(-1927913175))

                'PARAMETRI DEL CLUSTER

                'TITLE
                objWriter_cg.WriteLine(StringTable.GetString(-1927915890))

                objWriter_cg.WriteLine(StringTable.GetString(-1927919219))
                objWriter_cg.WriteLine(StringTable.GetString(-1927919487))


                ' Both branches write the same block for each row. The only difference is that
                ' more than 30 lexicon rows are cut to the first 30: 45 rows write 30 blocks, 12
                ' rows write 12. Any change to the row layout has to be made in both branches.
                If LenDT > 30 Then

                    For _columnIndex = 1 To 30
                        ' Column 4 selects one of two opening fragments for the word cell. The
                        ' comparison is late-bound, because Option Strict is off.
                        If DT.Rows(_columnIndex - 1).Item(4) = StringTable.GetString(-1927919305) Then
                            ' Padding the word with 30 spaces and taking the left 30 characters
                            ' gives a fixed-width cell. For example, "cat" becomes "cat" followed
                            ' by 27 spaces, and a 40-character word is cut to its first 30.
                            objWriter_cg.WriteLine(StringTable.GetString(-1927917884) & Strings.Left(DT.Rows(_columnIndex - 1).Item(0) + Space(30), 30) & StringTable.GetString(-1927916290))
                        Else
                            objWriter_cg.WriteLine(StringTable.GetString(-1927917832) & Strings.Left(DT.Rows(_columnIndex - 1).Item(0) + Space(30), 30) & StringTable.GetString(-1927916290))
                        End If

                        ' Columns 1 and 2 are written through Str, so each value gets a leading
                        ' space when it is non-negative.
                        DATA_X_LABEL = Str(DT.Rows(_columnIndex - 1).Item(1))
                        objWriter_cg.WriteLine(StringTable.GetString(-1927917892) & DATA_X_LABEL & StringTable.GetString(-1927915605))

                        DATA_X_LABEL = Str(DT.Rows(_columnIndex - 1).Item(2))
                        objWriter_cg.WriteLine(StringTable.GetString(-1927917892) & DATA_X_LABEL & StringTable.GetString(-1927915605))

                        ' The formatted value has one fixed substring replaced with another. It is
                        ' then prefixed and only the rightmost 5 characters are kept. A shorter
                        ' value is therefore filled on the left from the end of the prefix, and a
                        ' longer value loses its leading characters.
                        DATA_X_LABEL = Strings.Right(StringTable.GetString(-1927917990) & Replace(Format(DT.Rows(_columnIndex - 1).Item(3), StringTable.GetString(-1927843418)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)), 5)
                        objWriter_cg.WriteLine(StringTable.GetString(-1927917892) & DATA_X_LABEL & StringTable.GetString(-1927915605))

                        ' A column 6 value equal to exactly 1 uses a different prefix and a width
                        ' of 6. Every other value keeps the 5-character width used for column 3.
                        If Val(DT.Rows(_columnIndex - 1).Item(6)) = 1 Then
                            DATA_X_LABEL = Strings.Right(StringTable.GetString(-1927843438) & Replace(Format(DT.Rows(_columnIndex - 1).Item(6), StringTable.GetString(-1927843418)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)), 6)
                        Else
                            DATA_X_LABEL = Strings.Right(StringTable.GetString(-1927917990) & Replace(Format(DT.Rows(_columnIndex - 1).Item(6), StringTable.GetString(-1927843418)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)), 5)
                        End If

                        objWriter_cg.WriteLine(StringTable.GetString(-1927917892) & DATA_X_LABEL & StringTable.GetString(-1927915605))

                        ' Closes the block for one lexicon row. Every row writes the same five
                        ' value lines followed by this terminator.
                        objWriter_cg.WriteLine(StringTable.GetString(-1927917971))
                    Next _columnIndex

                Else

                    'VOCABULARY
                    For _columnIndex = 1 To LenDT

                        If DT.Rows(_columnIndex - 1).Item(4) = StringTable.GetString(-1927919305) Then
                            objWriter_cg.WriteLine(StringTable.GetString(-1927917884) & Strings.Left(DT.Rows(_columnIndex - 1).Item(0) + Space(30), 30) & StringTable.GetString(-1927916290))
                        Else
                            objWriter_cg.WriteLine(StringTable.GetString(-1927917832) & Strings.Left(DT.Rows(_columnIndex - 1).Item(0) + Space(30), 30) & StringTable.GetString(-1927916290))
                        End If

                        DATA_X_LABEL = Str(DT.Rows(_columnIndex - 1).Item(1))
                        objWriter_cg.WriteLine(StringTable.GetString(-1927917892) & DATA_X_LABEL & StringTable.GetString(-1927915605))

                        DATA_X_LABEL = Str(DT.Rows(_columnIndex - 1).Item(2))
                        objWriter_cg.WriteLine(StringTable.GetString(-1927917892) & DATA_X_LABEL & StringTable.GetString(-1927915605))

                        DATA_X_LABEL = Strings.Right(StringTable.GetString(-1927917990) & Replace(Format(DT.Rows(_columnIndex - 1).Item(3), StringTable.GetString(-1927843418)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)), 5)
                        objWriter_cg.WriteLine(StringTable.GetString(-1927917892) & DATA_X_LABEL & StringTable.GetString(-1927915605))

                        If Val(DT.Rows(_columnIndex - 1).Item(6)) = 1 Then
                            DATA_X_LABEL = Strings.Right(StringTable.GetString(-1927843438) & Replace(Format(DT.Rows(_columnIndex - 1).Item(6), StringTable.GetString(-1927843418)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)), 6)
                        Else
                            DATA_X_LABEL = Strings.Right(StringTable.GetString(-1927917990) & Replace(Format(DT.Rows(_columnIndex - 1).Item(6), StringTable.GetString(-1927843418)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)), 5)
                        End If

                        objWriter_cg.WriteLine(StringTable.GetString(-1927917892) & DATA_X_LABEL & StringTable.GetString(-1927915605))

                        objWriter_cg.WriteLine(StringTable.GetString(-1927917971))
                    Next _columnIndex

                End If

                ' Closes the lexicon part for the current topic, after either 30 rows or all of
                ' them.
                objWriter_cg.WriteLine(StringTable.GetString(-1927917955))

                'Footer for each row with names 
                objWriter_cg.WriteLine(StringTable.GetString(-1927916393))

                'EXPORT THE DATA COMPONENTS WITH EACH TOPIC RETURNEND BY THE PROFILING
                Dim addrec As Int16 = 0, ownid As String = StringTable.GetString(-1927845743)
                If DataTools.TableExists(ownid) Then
                    addrec = 1
                End If

                addrec = 0

            Next _rowIndex

            ' Two blank-style separator lines split the per-topic profiles from the optional
            ' network section below.
            objWriter_cg.WriteLine(StringTable.GetString(-1927913175))
            objWriter_cg.WriteLine(StringTable.GetString(-1927913175))

            '### DATA FOR TOPICS NETWORK - OR MODULARITY GROUPS -
            Dim exppajek As Int16 = 0, ownid_x As String = StringTable.GetString(-1927918066)
            ' The network section is written only when this table exists. Otherwise the report
            ' goes straight to the closing footer.
            If DataTools.TableExists(ownid_x) Then
                exppajek = 1
            End If

            If exppajek = 1 Then

                objWriter_cg.WriteLine(StringTable.GetString(-1927914015))
                objWriter_cg.WriteLine(StringTable.GetString(-1927918044))
                objWriter_cg.WriteLine(StringTable.GetString(-1927913175))
                objWriter_cg.WriteLine(StringTable.GetString(-1927917580))
                objWriter_cg.WriteLine(StringTable.GetString(-1927913175))
                objWriter_cg.WriteLine(StringTable.GetString(-1927917646))
                objWriter_cg.WriteLine(StringTable.GetString(-1927913175))
                objWriter_cg.WriteLine(StringTable.GetString(-1927913175))

                '-------------------------------------------------------
                DataTools.QueryText = StringTable.GetString(-1927917703)
                DataTools.ProbeSize = 0
                ' Uses the same ProbeSize pattern as the topic count. NumeLeg is the number of
                ' groups that the loop below walks from 1 upward.
                DataTools.ExecuteScalar(DataTools.QueryText, DataTools.ProbeSize)
                Dim NumeLeg As Int32 = CInt(DataTools.ProbeSize)
                '-------------------------------------------------------

                Dim n1 As Int32, n2 As Int32
                Dim tx As String

                ' The Try sits inside the Using block. An error in any group shows its message and
                ' skips all remaining groups, but the footer is still written and the file is
                ' still closed.
                Try

                    For _rowIndex = 1 To NumeLeg

                        n1 = _rowIndex : n2 = 0

                        ' The group number n1 is placed into the query that returns that group's
                        ' context rows. Column 1 of the first row is used as the group name, and
                        ' columns 2 and 3 give each context's score and text.
                        DataTools.QueryText = StringTable.GetString(-1927917775) & CStr(n1) & StringTable.GetString(-1927918555)
                        Dim DT4 As DataTable = DataTools.GetDataTable(DataTools.QueryText)

                        ' n2 is the number of contexts written for this group. An empty result
                        ' makes the name lookup on row 0 throw, which ends the whole network
                        ' section through the Catch.
                        n2 = DT4.Rows.Count

                        'NAME OF EACH PROFILING
                        tx = DT4.Rows(0)(1)

                        objWriter_cg.WriteLine(StringTable.GetString(-1927913175))

                        objWriter_cg.WriteLine(StringTable.GetString(-1927918115) & Str(_rowIndex) & StringTable.GetString(-1927843113) & Str(NumeLeg) & StringTable.GetString(-1927918086) & tx & StringTable.GetString(-1927920536))
                        objWriter_cg.WriteLine(StringTable.GetString(-1927913175))
                        objWriter_cg.WriteLine(StringTable.GetString(-1927913175))

                        ' Iterez sul DataTable
                        For _columnIndex = 1 To n2

                            ' The column 2 value uses a different format pattern than the lexicon
                            ' values, with the same substring replacement applied.
                            objWriter_cg.WriteLine(StringTable.GetString(-1927921085) & Replace(Format(DT4.Rows(_columnIndex - 1)(2), StringTable.GetString(-1927834686)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)) & StringTable.GetString(-1927822137))
                            objWriter_cg.WriteLine(StringTable.GetString(-1927846139))
                            objWriter_cg.WriteLine(StringTable.GetString(-1927913175))

                            Dim contesto As String = DT4.Rows(_columnIndex - 1)(3)

                            'VOCABULARY MATCHING
                            DataTools.QueryText = StringTable.GetString(-1927918161) & CStr(n1) & StringTable.GetString(-1927925110)
                            ' The vocabulary depends only on the group number n1, so each context
                            ' of a group is matched against the same word list.
                            Dim DT12 As DataTable = DataTools.GetDataTable(DataTools.QueryText)
                            Dim nk1 As Int32 = DT12.Rows.Count


                            Dim myvar As String

                            ' Each vocabulary word is searched as a whole token. Both the text and
                            ' the word are wrapped in the same delimiter and uppercased, so a
                            ' Binary comparison still matches regardless of case.
                            For DetailRowIndex = 1 To nk1

                                ii = 0

                                Do
                                    ' The text is padded with one delimiter and the token also
                                    ' starts with one. The position InStr returns in the padded
                                    ' text is therefore exactly the word's 1-based start in
                                    ' contesto. For example, a hit at 5 means the word fills
                                    ' positions 5 to 7 when it has three letters.
                                    ii = InStr(1, StringTable.GetString(-1927846139) & UCase(contesto) & StringTable.GetString(-1927846139), StringTable.GetString(-1927846139) & UCase(DT12.Rows(DetailRowIndex - 1)(0)) & StringTable.GetString(-1927846139), CompareMethod.Binary)

                                    If ii > 0 Then

                                        ' The original-case text of the match is cut out with Left
                                        ' and Mid and placed between an opening and a closing
                                        ' marker. The rest of the text continues from position ii
                                        ' + word length.
                                        contesto = Strings.Left(contesto, ii - 1) & StringTable.GetString(-1927911467) & Mid(contesto, ii, Len(DT12.Rows(DetailRowIndex - 1)(0))) & StringTable.GetString(-1927911435) & Mid(contesto, ii + Len(DT12.Rows(DetailRowIndex - 1)(0)))

                                        ii = ii + 1
                                        myvar = StringTable.GetString(-1927846139) & UCase(contesto) & StringTable.GetString(-1927846139)

                                        ' The search resumes on the updated text, one position
                                        ' after the previous start. The Do loop keeps wrapping
                                        ' occurrences until InStr returns 0.
                                        ii = InStr(ii, myvar, StringTable.GetString(-1927846139) & UCase(DT12.Rows(DetailRowIndex - 1)(0)) & StringTable.GetString(-1927846139), CompareMethod.Binary)

                                    End If

                                Loop Until ii = 0

                                '####################################################################################
                            Next DetailRowIndex

                            DataTools.ReadDemoFlag(contesto)

                            ' The highlighted context is framed by a fixed opening line and a
                            ' closing line. The closing line is the same table entry used as the
                            ' closing highlight marker.
                            objWriter_cg.WriteLine(StringTable.GetString(-1927920802))
                            objWriter_cg.WriteLine(contesto)
                            objWriter_cg.WriteLine(StringTable.GetString(-1927911435))
                            '####################################################################################

                            objWriter_cg.WriteLine(StringTable.GetString(-1927913175))
                            objWriter_cg.WriteLine(StringTable.GetString(-1927913175))

                        Next _columnIndex

                    Next _rowIndex

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally

                End Try

            End If

            ' The closing footer is written whether or not the network section ran or failed.
            objWriter_cg.WriteLine(StringTable.GetString(-1927916378))

        End Using

        '**************************************************************************************************************
        Process.Start(SaveFileDialog1.FileName)

        ' FileClose acts on Visual Basic file numbers opened with FileOpen. It has nothing to do
        ' with the StreamWriter used above.
        FileClose(2)

        'chiude tutte le reti
        My.Forms.ProgressForm.Close()
        ' The wait cursor is cleared before the next dialogs. Cancelling them does not exit the
        ' method: each remaining export is simply skipped.
        System.Windows.Forms.Cursor.Current = Cursors.Default

#Region " EXCEL WORKBOOK: DOCUMENT LABELS CORRISPONDENZE IN DOCUMENTI "

        filename = StringTable.GetString(-1927925065)
        ' The suggested name is a fixed base name plus a fixed suffix, unlike the report name,
        ' which is built from the corpus and the topic count.
        exportName = filename & StringTable.GetString(-1927827423)

        Dim SaveFileDialog1B As New SaveFileDialog()
        SaveFileDialog1B.FileName = exportName : SaveFileDialog1B.Filter = StringTable.GetString(-1927827005) : SaveFileDialog1B.Title = StringTable.GetString(-1927826984)

        ' The export runs only on OK with a non-empty name. Otherwise control moves on to the
        ' thesaurus export below.
        If SaveFileDialog1B.ShowDialog() = System.Windows.Forms.DialogResult.OK And SaveFileDialog1B.FileName <> String.Empty Then

            Dim pk As String = SaveFileDialog1B.FileName
            DataTools.Normalize_Path(pk)
            ' The writer appends with Encoding.UTF8, so the byte order mark is written only when
            ' the file starts out empty.
            Using objWriter_exp_tx As New System.IO.StreamWriter(SaveFileDialog1B.FileName, True, System.Text.Encoding.UTF8)

                DataTools.QueryText = StringTable.GetString(-1927925182)
                Dim DT As DataTable = DataTools.GetDataTable(DataTools.QueryText)
                ii = DT.Rows.Count

                ' At least two result rows are required. A result with one row leaves the file
                ' created or unchanged but writes no header and no data.
                If ii > 1 Then

                    Dim testo As String = Nothing

                    For _rowIndex = 0 To DT.Columns.Count - 1 'intestazione: nome campi
                        ' testo starts as Nothing, which & treats as an empty string. Each column
                        ' name is followed by the separator, including the last one, so every line
                        ' ends with a separator.
                        testo = testo & DT.Columns.Item(_rowIndex).ColumnName.ToString & StringTable.GetString(-1927825843)
                    Next _rowIndex

                    objWriter_exp_tx.WriteLine(testo)

                    For _rowIndex = 0 To DT.Rows.Count - 1
                        testo = Nothing
                        For _columnIndex = 0 To DT.Columns.Count - 1
                            If _columnIndex <> 2 Then
                                ' Only column 2 goes through the fixed format pattern. The other
                                ' columns are appended as stored, each followed by the separator.
                                testo = testo + DT.Rows(_rowIndex).Item(_columnIndex) & StringTable.GetString(-1927825843)
                            Else
                                testo = testo & Format(DT.Rows(_rowIndex).Item(_columnIndex), StringTable.GetString(-1927843418)) & StringTable.GetString(-1927825843)
                            End If
                        Next _columnIndex
                        objWriter_exp_tx.WriteLine(testo)
                    Next _rowIndex
                End If
            End Using
        End If

        ' Like FileClose(2) above, this closes a legacy file number and does not affect the UTF-8
        ' writer.
        FileClose(1)

#End Region


#Region " EXCEL WORKBOOK: THESAUROS LABELS CORRISPONDENZE IN DOCUMENTI "

        filename = StringTable.GetString(-1927924835)
        exportName = filename & StringTable.GetString(-1927827423)

        Dim SaveFileDialog1C As New SaveFileDialog()
        SaveFileDialog1C.FileName = exportName : SaveFileDialog1C.Filter = StringTable.GetString(-1927827005) : SaveFileDialog1C.Title = StringTable.GetString(-1927826984)

        If SaveFileDialog1C.ShowDialog() = System.Windows.Forms.DialogResult.OK And SaveFileDialog1C.FileName <> String.Empty Then

            Dim pu As String = SaveFileDialog1C.FileName
            DataTools.Normalize_Path(pu)


            ' This export follows the same pattern as the previous one: it appends with a byte
            ' order mark on an empty file and writes a header row only when the query returns at
            ' least two rows.
            Using objWriter_exp_tx As New System.IO.StreamWriter(SaveFileDialog1C.FileName, True, System.Text.Encoding.UTF8)

                DataTools.QueryText = StringTable.GetString(-1927924822)
                Dim DT As DataTable = DataTools.GetDataTable(DataTools.QueryText)
                ii = DT.Rows.Count

                If ii > 1 Then

                    Dim testo As String = Nothing

                    For _rowIndex = 0 To DT.Columns.Count - 1 'intestazione: nome campi
                        testo = testo & DT.Columns.Item(_rowIndex).ColumnName.ToString & StringTable.GetString(-1927825843)
                    Next _rowIndex

                    objWriter_exp_tx.WriteLine(testo)

                    For _rowIndex = 0 To DT.Rows.Count - 1
                        testo = Nothing
                        For _columnIndex = 0 To DT.Columns.Count - 1
                            ' Here no column is formatted. Every value is appended as stored,
                            ' followed by the separator.
                            testo = testo + DT.Rows(_rowIndex).Item(_columnIndex) & StringTable.GetString(-1927825843)
                        Next _columnIndex
                        objWriter_exp_tx.WriteLine(testo)
                    Next _rowIndex
                End If
            End Using
        End If

#End Region


    End Sub

#End Region


End Class
