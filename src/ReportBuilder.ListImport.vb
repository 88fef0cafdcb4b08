' Imports a user-chosen delimited text file into working tables, and rejects the file unless it
' passes a series of layout, size and content checks. ImportDataFile first either asks about an
' existing result table or drops it. It then gets a file from a dialog, validates each line, loads
' the rows into a three-column DataTable and saves it through DataTools.SaveTable. Next it runs
' stored commands between table drops, builds a numbered label table from a query, and checks
' further query results against thresholds. Shared state lives on DataTools: LanguageIndex picks
' one of four message texts, and CurrentCommand and ScalarResult carry each query. Every early
' exit sets FormatCode to 99 before leaving.
Partial Module ReportBuilder

    Public Sub ImportDataFile()
        ' The table tested here is the one the import later saves its parsed rows into, and the
        ' one dropped when a later check fails.
        Dim tableName As String = StringTable.GetString(-1927809653)
        Dim tableFound As Short = 0
        If DataTools.TableExists(tableName) = True Then
            tableFound = 1
        End If

        ' A Yes/No question is asked only when the table exists and FormatCode is 1, and answering
        ' No ends the import; otherwise the table is dropped without asking.
        If tableFound = 1 And DataTools.FormatCode = 1 Then
            Dim answer As Object = Nothing
            ' When LanguageIndex is outside 1 to 4, no prompt appears and answer stays Nothing.
            ' Nothing is not equal to vbNo, so the import carries on.
            Select Case DataTools.LanguageIndex
                Case 1
                    answer = MsgBox(StringTable.GetString(-1928200479) + DataTools.Messages(1210), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                Case 2
                    answer = MsgBox(StringTable.GetString(-1928200532) + DataTools.Messages(1210), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                Case 3
                    answer = MsgBox(StringTable.GetString(-1928200596) + DataTools.Messages(1210), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                Case 4
                    answer = MsgBox(StringTable.GetString(-1928200661) + DataTools.Messages(1210), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            End Select

            If answer = vbNo Then
                DataTools.FormatCode = 99 : Exit Sub
            End If
        Else
            tableName = StringTable.GetString(-1927809653) : DataTools.DropTable(tableName)
        End If

        Dim dialogTitle As String = UCase(DataTools.Messages(1516))
        Dim dialogFilter As String = DataTools.Messages(1515)
        Dim openDialog As New Windows.Forms.OpenFileDialog()
        openDialog.Filter = dialogFilter
        openDialog.Title = dialogTitle
        ' Cancelling the dialog, or closing it with no file name, ends the import.
        If openDialog.ShowDialog() <> DialogResult.OK Or openDialog.FileName = String.Empty Then
            DataTools.FormatCode = 99 : Exit Sub
        End If

        Dim selectedFile As Object = openDialog.FileName
        Dim fileOk As Short
        ' A file that IsUnicodeFile reports False for is passed to RewriteFileAsUtf8 before any
        ' reading, since every reader below opens the path as UTF-8. A False result from that call
        ' ends the import.
        If DataTools.IsUnicodeFile(selectedFile) = False Then
            If DataTools.RewriteFileAsUtf8(selectedFile) = False Then
                fileOk = 0
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                DataTools.FormatCode = 99 : Exit Sub
            End If
        End If

        Dim filePath As String = openDialog.FileName
        Dim dotPosition As Short = 0
        Dim position As Integer = Len(selectedFile)

        ' Scans backward from the last character, so only the final occurrence of the marker
        ' counts. Example: for a 10-character path with the marker at position 7, baseName is the
        ' first 6 characters and the extension is the last 3. With no marker, dotPosition stays 0,
        ' baseName is the whole path and the extension length is Max(10 - 10 - 1, 0) = 0.
        Do While position >= 1
            If Mid(selectedFile, position, 1) = StringTable.GetString(-1928044099) Then
                dotPosition = position
                Exit Do
            End If
            position = position - 1
        Loop

        Dim baseName As String = Left(selectedFile, If(dotPosition > 0, dotPosition - 1, Len(selectedFile)))
        Dim upperExtension As String = UCase(Right(CType(selectedFile, String), Math.Max(Len(selectedFile) - Len(baseName) - 1, 0)))

        Dim extensionText As String
        extensionText = upperExtension

        ' The uppercased extension is shown in a Yes/No question; only No ends the import.
        Select Case MsgBox(DataTools.Messages(296) + StringTable.GetString(-1927909407) + extensionText + StringTable.GetString(-1928253041), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            Case vbNo : DataTools.FormatCode = 99 : Exit Sub
        End Select

        ' The whole file is read only to test for zero length. An empty file gets a
        ' language-specific message built around the extension, and the import ends.
        If System.IO.File.ReadAllText(selectedFile).Length = 0 Then
            Select Case DataTools.LanguageIndex
                Case 1
                    MsgBox(StringTable.GetString(-1928047473) + extensionText + StringTable.GetString(-1928047444))
                Case 2
                    MsgBox(StringTable.GetString(-1927455477) + extensionText + StringTable.GetString(-1927455449))
                Case 3
                    MsgBox(StringTable.GetString(-1927455440) + extensionText + StringTable.GetString(-1927462194))
                Case 4
                    MsgBox(StringTable.GetString(-1927462183) + extensionText + StringTable.GetString(-1927462156))
            End Select
            DataTools.FormatCode = 99 : Exit Sub
        End If

        Dim reader As System.IO.StreamReader
        ' The wait cursor stays on while the file is processed; each abort after this point resets
        ' it to Default.
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        reader = New System.IO.StreamReader(filePath, System.Text.Encoding.UTF8)
        Dim textLine As String
        Dim write8 As Integer
        Dim fu1, fu2, fu3, fu4, fv As Short
        Dim separatorMode As Short
        Dim dv_x1, dv_x2 As DataTable, dvtx2 As DataTable
        Dim tx10 As String
        Dim dv_row1, dv_row2 As DataRow
        Dim dv As System.IO.StreamReader
        Dim cmg, centro, errorText As String
        Dim lowValueLabel As String = Nothing
        ' The loading step below splits every line on this one-character array.
        Dim separators As Char() = New Char(0) {} : separators(0) = ";"

        separatorMode = 1
        fileOk = 1
        write8 = 0
        ' Reads trimmed lines until the first empty one. At end of file ReadLine gives Nothing and
        ' Trim turns that into an empty string, so end of file and a blank line both end the pass.
        ' Lines after a blank one are never checked. Counting starts at the first line and stops
        ' at the first blank, so write8 is the physical line number that error messages report.
        Do
            textLine = reader.ReadLine()
            textLine = Trim(textLine)
            ' A trimmed line longer than 150 characters aborts at once, and the message shows up
            ' to its first 200 characters.
            If Len(textLine) > 150 Then
                fileOk = 0
                reader.Close()
                MsgBox(StringTable.GetString(-1927462272) + Left(textLine, 200), MsgBoxStyle.Critical, StringTable.GetString(-1927846943))
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                DataTools.FormatCode = 99 : Exit Sub
            End If
            If textLine <> String.Empty Then
                write8 = write8 + 1
                ' fu2 and fu3 are the first and second positions of the field marker. fu1, fv and
                ' fu4 are positions of strings a line must not contain. InStr gives 0 when a
                ' string is absent and its 1-based position otherwise.
                fu1 = InStr(1, textLine, StringTable.GetString(-1927846139), CompareMethod.Binary)
                fv = InStr(1, textLine, StringTable.GetString(-1927808203), CompareMethod.Binary)
                fu2 = InStr(1, textLine, StringTable.GetString(-1927825843), CompareMethod.Binary)
                fu3 = InStr(fu2 + 1, textLine, StringTable.GetString(-1927825843), CompareMethod.Binary)
                fu4 = InStr(1, textLine, StringTable.GetString(-1927837004), CompareMethod.Binary)
                ' Each later matching check overwrites errorText, so when several apply the last
                ' one wins. A missing marker beats an over-long side, which beats the fu4, fv and
                ' fu1 strings, then a trailing marker, then a leading one.
                If fu2 = 1 Then errorText = DataTools.Messages(1271)
                If fu3 <> 0 Then separatorMode = 2
                If Right(textLine, 1) = StringTable.GetString(-1927825843) Then errorText = DataTools.Messages(1273)
                If fu1 <> 0 Then errorText = DataTools.Messages(1274)
                ' For fv the offending string itself becomes the message, not a Messages entry.
                If fv <> 0 Then errorText = StringTable.GetString(-1927808203)
                If fu4 <> 0 Then errorText = DataTools.Messages(1275)
                ' With the marker at fu2, there are fu2 - 1 characters before it and Len - fu2
                ' after it, so each side is limited to 50. Example: a 60-character line with the
                ' marker at 55 has 54 characters before it, so fu2 > 51 holds and the line is
                ' rejected.
                If fu2 > 51 Or Len(textLine) - fu2 > 50 Then errorText = DataTools.Messages(1276)
                If fu2 = 0 Then errorText = DataTools.Messages(1277)
                ' Repeats the conditions of the assignments above to decide whether the line
                ' fails, so a change to one list must be matched in the other. The first failing
                ' line stops the pass.
                If fu2 = 1 Or Right(textLine, 1) = StringTable.GetString(-1927825843) Or fu1 <> 0 Or fv <> 0 Or fu4 <> 0 Or fu2 > 51 Or Len(textLine) - fu2 > 50 Or fu2 = 0 Then
                    MsgBox(DataTools.Messages(618) + Trim(Str(write8)) + DataTools.Messages(45) + errorText + StringTable.GetString(-1927847559), MsgBoxStyle.Critical, StringTable.GetString(-1927846943))
                    fileOk = 0
                    Exit Do
                End If
            End If
        Loop While textLine <> String.Empty
        reader.Close()

        If fileOk = 0 Then
            FileClose(1)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            DataTools.FormatCode = 99 : Exit Sub
        End If

        ' At least 30 non-empty lines are required. A 29-line file gets a language-specific
        ' message and the import ends.
        If write8 < 30 Then
            fileOk = 0
            Select Case DataTools.LanguageIndex

                Case 1 : MsgBox(StringTable.GetString(-1928200205), MsgBoxStyle.OkOnly)

                Case 2 : MsgBox(StringTable.GetString(-1928200293), MsgBoxStyle.OkOnly)

                Case 3 : MsgBox(StringTable.GetString(-1928200381), MsgBoxStyle.OkOnly)

                Case 4 : MsgBox(StringTable.GetString(-1928200342), MsgBoxStyle.OkOnly)

            End Select
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            DataTools.FormatCode = 99 : Exit Sub
        End If

        ' Drops the working tables before anything is rebuilt, including the result table tested
        ' at the start.
        tableName = StringTable.GetString(-1927809957) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927809923) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927810027) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927810021) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927809994) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927809595) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927809590) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927849265) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927809562) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927809549) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927809653) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927809637) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927809614) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927809707) : DataTools.DropTable(tableName)

        DataTools.CurrentCommand = StringTable.GetString(-1927462232) : DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim ws4 As String()
        dv_x1 = New DataTable()
        ' The result table gets three columns, filled from the first, second and third field of
        ' each line.
        dv_x1.Columns.Add(StringTable.GetString(-1927881433)) : dv_x1.Columns.Add(StringTable.GetString(-1927917366)) : dv_x1.Columns.Add(StringTable.GetString(-1927832923))
        ' Any exception here is shown to the user and cancels the import before the commands and
        ' table drops that follow.
        Try
            dv = New System.IO.StreamReader(filePath, System.Text.Encoding.UTF8)
            Dim dv_fz1 As String = dv.ReadLine()
            ' The first line fixes the column count: dvtx2 gets one unnamed column per field it
            ' holds, and all later lines are loaded into those columns.
            ws4 = dv_fz1.Split(separators)
            dvtx2 = New DataTable()

            For Each wu4 As String In ws4
                dvtx2.Columns.Add(New DataColumn())
            Next

            dv_row1 = dvtx2.NewRow()
            dv_row1 = dvtx2.NewRow()
            ' Setting ItemArray with more values than there are columns throws, which the Catch
            ' reports. Fewer values leave the remaining columns unset.
            dv_row1.ItemArray() = dv_fz1.Split(separators)
            dvtx2.Rows.Add(dv_row1)
            ' Stops at the first blank line or end of file, the same point where validation
            ' stopped, so only validated lines are loaded.
            Do
                dv_row2 = dvtx2.NewRow()
                dv_fz1 = Trim(dv.ReadLine())
                If dv_fz1 <> String.Empty Then
                    dv_row1 = dvtx2.NewRow()
                    dv_row1.ItemArray() = dv_fz1.Split(separators)
                    dvtx2.Rows.Add(dv_row1)
                End If
            Loop Until dv_fz1 = String.Empty
            dv.Close()
            ' write8 is reused here as a 0-based row index.
            For write8 = 0 To dvtx2.Rows.Count - 1
                dv_row2 = dv_x1.NewRow()
                dv_row2.Item(StringTable.GetString(-1927881433)) = dvtx2.Rows(write8).Item(0)
                dv_row2.Item(StringTable.GetString(-1927917366)) = dvtx2.Rows(write8).Item(1)
                ' With exactly two columns, every row gets 1 as its third value. Otherwise the
                ' third field is used, and a zero is replaced by 0.01 before copying. Example: a
                ' line split into a, b and 0 is stored as a, b, 0.01. A third field that cannot be
                ' compared with 0 as a number raises a conversion error, which is caught below.
                If dvtx2.Columns.Count = 2 Then
                    dv_row2.Item(StringTable.GetString(-1927832923)) = 1
                Else
                    If dvtx2.Rows(write8).Item(2) = 0 Then dvtx2.Rows(write8).Item(2) = 0.01
                    dv_row2.Item(StringTable.GetString(-1927832923)) = dvtx2.Rows(write8).Item(2)
                End If
                dv_x1.Rows.Add(dv_row2)
            Next
            ' Saved under the same name tested at the start of the sub, so a later call finds it
            ' there.
            cmg = StringTable.GetString(-1927809653) : DataTools.SaveTable(dv_x1, cmg)
        Catch ex As Exception : MsgBox(ex.ToString)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            DataTools.FormatCode = 99 : Exit Sub
        Finally
            If dv IsNot Nothing Then dv.Close()
        End Try
        ' The three tables dropped on both sides of these five commands are cleared before the
        ' commands run and again afterwards.
        tableName = StringTable.GetString(-1928204751) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1928204345) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1928204329) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927809994) : DataTools.DropTable(tableName)

        DataTools.CurrentCommand = StringTable.GetString(-1927462394) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927462075) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1928205230) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1928205290) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927462777) : DataTools.ExecuteCommand(DataTools.CurrentCommand)

        tableName = StringTable.GetString(-1928204751) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1928204345) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1928204329) : DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927809637) : DataTools.DropTable(tableName)

        ' ShowRowCountWarning reports back through AbortCode, and 99999 cancels the import. The
        ' flag is reset to 0 first so a later call does not see it, then the tables built so far
        ' are dropped.
        ShowRowCountWarning()

        If DataTools.AbortCode = 99999 Then
            DataTools.AbortCode = 0
            tableName = StringTable.GetString(-1927809994) : DataTools.DropTable(tableName)
            tableName = StringTable.GetString(-1927809653) : DataTools.DropTable(tableName)
            tableName = StringTable.GetString(-1927926606) : DataTools.DropTable(tableName)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            DataTools.FormatCode = 99 : Exit Sub
        End If

        DataTools.CurrentCommand = StringTable.GetString(-1927462456) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927999312)

        dvtx2 = DataTools.GetTable(DataTools.CurrentCommand)
        dv_x2 = New DataTable()
        dv_x2.Columns.Add(StringTable.GetString(-1927820605)) : dv_x2.Columns.Add(StringTable.GetString(-1927840578)) : dv_x2.Columns.Add(StringTable.GetString(-1927888247))
        ' Each row of this query becomes one label row: a fixed prefix plus the 1-based row
        ' number, the query's first column, and that number again in the third column.
        For write8 = 0 To dvtx2.Rows.Count - 1
            tx10 = Nothing
            ' Str puts a leading space before a positive number, which Trim removes. Indices 0 to
            ' 8 (numbers 1 to 9) get an extra string in front and later ones do not. Example:
            ' index 0 gives 1 with the extra string, and index 9 gives 10 without it.
            If write8 < 9 Then tx10 = StringTable.GetString(-1927862557) + Format(Trim(Str(write8 + 1)), "") Else tx10 = Format(Trim(Str(write8 + 1)), "")
            dv_row2 = dv_x2.NewRow()
            dv_row2.Item(StringTable.GetString(-1927820605)) = StringTable.GetString(-1927923032) + tx10
            dv_row2.Item(StringTable.GetString(-1927840578)) = dvtx2.Rows(write8).Item(0)
            dv_row2.Item(StringTable.GetString(-1927888247)) = write8 + 1
            dv_x2.Rows.Add(dv_row2)
        Next
        ' The label table is saved under a name that was dropped just above, so the table is built
        ' fresh in each run.
        centro = StringTable.GetString(-1927809637) : DataTools.SaveTable(dv_x2, centro)
        tableFound = 0
        DataTools.CurrentCommand = StringTable.GetString(-1927462485)
        dvtx2 = DataTools.GetTable(DataTools.CurrentCommand)
        ' Stops at the first row whose second column is below 5 and keeps its first column for the
        ' message. The import then drops the result and label tables and ends.
        For write8 = 0 To dvtx2.Rows.Count - 1
            If dvtx2.Rows(write8).Item(1) < 5 Then
                tableFound = 1
                lowValueLabel = dvtx2.Rows(write8).Item(0)
                Exit For
            End If
        Next
        If tableFound = 1 Then
            Select Case DataTools.LanguageIndex
                Case 1
                    MsgBox(StringTable.GetString(-1927461140) + UCase(lowValueLabel) + StringTable.GetString(-1927461247) + DataTools.Messages(686))
                Case 2
                    MsgBox(StringTable.GetString(-1927461206) + UCase(lowValueLabel) + StringTable.GetString(-1927461299) + DataTools.Messages(686))
                Case 3
                    MsgBox(StringTable.GetString(-1927461258) + UCase(lowValueLabel) + StringTable.GetString(-1927461354) + DataTools.Messages(686))
                Case 4
                    MsgBox(StringTable.GetString(-1927461313) + UCase(lowValueLabel) + StringTable.GetString(-1927460910) + DataTools.Messages(686))
            End Select
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            tableName = StringTable.GetString(-1927809994) : DataTools.DropTable(tableName)
            tableName = StringTable.GetString(-1927809637) : DataTools.DropTable(tableName)
            tableName = StringTable.GetString(-1927809653) : DataTools.DropTable(tableName)
            DataTools.FormatCode = 99 : Exit Sub
        End If

        DataTools.CurrentCommand = StringTable.GetString(-1928205508)
        DataTools.ScalarResult = 0
        DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' A value above 50 from this query ends the import, after the message and the same three
        ' table drops.
        If DataTools.ScalarResult > 50 Then
            Select Case DataTools.LanguageIndex
                Case 1
                    MsgBox(StringTable.GetString(-1928200424) + DataTools.Messages(686))
                Case 2
                    MsgBox(StringTable.GetString(-1928200998) + DataTools.Messages(686))
                Case 3
                    MsgBox(StringTable.GetString(-1928201057) + DataTools.Messages(686))
                Case 4
                    MsgBox(StringTable.GetString(-1928201115) + DataTools.Messages(686))
            End Select
            tableName = StringTable.GetString(-1927809994) : DataTools.DropTable(tableName)
            tableName = StringTable.GetString(-1927809637) : DataTools.DropTable(tableName)
            tableName = StringTable.GetString(-1927809653) : DataTools.DropTable(tableName)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            DataTools.FormatCode = 99 : Exit Sub
        End If
        DataTools.CurrentCommand = StringTable.GetString(-1927460992)
        DataTools.ScalarResult = 0
        DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' The minimum for this count depends on FormatCode: 2 when it is 1, and 3 otherwise. Below
        ' the minimum the import ends. Example: a count of 2 passes with FormatCode 1 but fails
        ' with any other FormatCode.
        If DataTools.FormatCode = 1 Then
            If DataTools.ScalarResult < 2 Then
                Select Case DataTools.LanguageIndex
                    Case 1
                        MsgBox(StringTable.GetString(-1928200834) + DataTools.Messages(686))
                    Case 2
                        MsgBox(StringTable.GetString(-1928207680) + DataTools.Messages(686))
                    Case 3
                        MsgBox(StringTable.GetString(-1928207736) + DataTools.Messages(686))
                    Case 4
                        MsgBox(StringTable.GetString(-1928207778) + DataTools.Messages(686))
                End Select
                tableName = StringTable.GetString(-1927809994) : DataTools.DropTable(tableName)
                tableName = StringTable.GetString(-1927809637) : DataTools.DropTable(tableName)
                tableName = StringTable.GetString(-1927809653) : DataTools.DropTable(tableName)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                DataTools.FormatCode = 99 : Exit Sub
            End If
        Else
            If DataTools.ScalarResult < 3 Then
                Select Case DataTools.LanguageIndex
                    Case 1
                        MsgBox(StringTable.GetString(-1927460944) + DataTools.Messages(686))
                    Case 2
                        MsgBox(StringTable.GetString(-1927461116) + DataTools.Messages(686))
                    Case 3
                        MsgBox(StringTable.GetString(-1927461684) + DataTools.Messages(686))
                    Case 4
                        MsgBox(StringTable.GetString(-1927461741) + DataTools.Messages(686))
                End Select
                tableName = StringTable.GetString(-1927809994) : DataTools.DropTable(tableName)
                tableName = StringTable.GetString(-1927809637) : DataTools.DropTable(tableName)
                tableName = StringTable.GetString(-1927809653) : DataTools.DropTable(tableName)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                DataTools.FormatCode = 99 : Exit Sub
            End If
        End If
        ' Only when FormatCode is 1 does a run that passed every check end with a final message;
        ' otherwise it ends with no message.
        If DataTools.FormatCode = 1 Then
            Select Case DataTools.LanguageIndex

                Case 1 : MsgBox(StringTable.GetString(-1928201177), MsgBoxStyle.OkOnly)

                Case 2 : MsgBox(StringTable.GetString(-1928200750), MsgBoxStyle.OkOnly)

                Case 3 : MsgBox(StringTable.GetString(-1928200821), MsgBoxStyle.OkOnly)

                Case 4 : MsgBox(StringTable.GetString(-1928200896), MsgBoxStyle.OkOnly)

            End Select
        End If

    End Sub

End Module
