Partial Module ReportBuilder

    Public Sub ShowRowCountWarning()
        DataTools.CurrentCommand = StringTable.GetString(-1927461797)
        DataTools.ScalarResult = 0
        DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        DataTools.TotalRows = CInt(DataTools.ScalarResult)
        If DataTools.TotalRows > 30000 Then
            Select Case DataTools.LanguageIndex
                Case 1
                    MsgBox(StringTable.GetString(-1927461881) & LCase(DataTools.Messages(630)) & Str(DataTools.TotalRows) & StringTable.GetString(-1927461830) & LCase(DataTools.Messages(1380)) & StringTable.GetString(-1927461427), MsgBoxStyle.OkOnly)
                Case 2
                    MsgBox(StringTable.GetString(-1927461399) & LCase(DataTools.Messages(630)) & Str(DataTools.TotalRows) & StringTable.GetString(-1927461830) & LCase(DataTools.Messages(1380)) & StringTable.GetString(-1927461471), MsgBoxStyle.OkOnly)
                Case 3
                    MsgBox(StringTable.GetString(-1927461559) & LCase(DataTools.Messages(630)) & Str(DataTools.TotalRows) & StringTable.GetString(-1927461830) & LCase(DataTools.Messages(1380)) & StringTable.GetString(-1927461619), MsgBoxStyle.OkOnly)
                Case 4
                    MsgBox(StringTable.GetString(-1927461586) & LCase(DataTools.Messages(630)) & Str(DataTools.TotalRows) & StringTable.GetString(-1927461830) & LCase(DataTools.Messages(1380)) & StringTable.GetString(-1927460125), MsgBoxStyle.OkOnly)
            End Select
            DataTools.TotalRows = 99999
        ElseIf DataTools.TotalRows < 30 Then
            Select Case DataTools.LanguageIndex
                Case 1
                    MsgBox(StringTable.GetString(-1927460222) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927912003) & LCase(DataTools.Messages(630)) & Str(DataTools.TotalRows) & StringTable.GetString(-1927461830) & LCase(DataTools.Messages(1380)) & StringTable.GetString(-1927461427), MsgBoxStyle.OkOnly)
                Case 2
                    MsgBox(StringTable.GetString(-1927460265) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927912003) & LCase(DataTools.Messages(630)) & Str(DataTools.TotalRows) & StringTable.GetString(-1927461830) & LCase(DataTools.Messages(1380)) & StringTable.GetString(-1927461471), MsgBoxStyle.OkOnly)
                Case 3
                    MsgBox(StringTable.GetString(-1927460318) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927912003) & LCase(DataTools.Messages(630)) & Str(DataTools.TotalRows) & StringTable.GetString(-1927461830) & LCase(DataTools.Messages(1380)) & StringTable.GetString(-1927461619), MsgBoxStyle.OkOnly)
                Case 4
                    MsgBox(StringTable.GetString(-1927459851) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927912003) & LCase(DataTools.Messages(630)) & Str(DataTools.TotalRows) & StringTable.GetString(-1927461830) & LCase(DataTools.Messages(1380)) & StringTable.GetString(-1927460125), MsgBoxStyle.OkOnly)
            End Select
            DataTools.TotalRows = 99999
        End If
    End Sub

    Public Sub ExportReportToFile(ByRef inputstr As String, ByRef inputstr1 As String, ByRef inputstr2 As Integer)
        Dim pathsave As String = UCase(DataTools.LanguageCodes(4))
        Dim fileName As String
        DataTools.CurrentCommand = StringTable.GetString(-1927460028) & DataTools.LanguageCodes(4) & StringTable.GetString(-1927913253)
        Dim lln As Integer
        Dim tableName As String
        Dim columnName As String
        Dim saveDialog As SaveFileDialog
        Dim line As String
        Dim words As DataTable = DataTools.ReadTable(DataTools.CurrentCommand)
        lln = words.Rows.Count
        pathsave = inputstr1 & StringTable.GetString(-1927842872) & pathsave & StringTable.GetString(-1927460634)
        Dim pathsave_ As String = pathsave & StringTable.GetString(-1927913316)
        saveDialog = New SaveFileDialog()
        saveDialog.FileName = pathsave_
        saveDialog.Filter = StringTable.GetString(-1927912291)
        saveDialog.Title = StringTable.GetString(-1927912268)
        saveDialog.InitialDirectory = DataTools.InitialDirectory
        Dim position As Integer
        Dim rowCount As Integer
        Dim segments As DataTable
        Dim header As String
        Dim categoryCount As Integer
        Dim categories As DataTable
        Dim hasTable As Integer
        Dim recordId As Integer
        If saveDialog.ShowDialog() <> DialogResult.OK Or saveDialog.FileName = String.Empty Then Exit Sub

        tableName = StringTable.GetString(-1927849265)
        columnName = StringTable.GetString(-1928094518)
        If Not DataTools.ColumnExists(tableName, columnName) Then
            DataTools.CurrentCommand = StringTable.GetString(-1927460632)
            DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
        End If
        DataTools.DropTable(StringTable.GetString(-1927460693))
        DataTools.CurrentCommand = StringTable.GetString(-1927460673) & inputstr1 & StringTable.GetString(-1927460377) & DataTools.LanguageCodes(4) & StringTable.GetString(-1927460480)
        DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
        fileName = saveDialog.FileName
        DataTools.PrepareOutputFile(fileName)
        Using outfile As New System.IO.StreamWriter(saveDialog.FileName, True)
            Cursor.Current = Cursors.Default
            outfile.WriteLine(StringTable.GetString(-1927913312))
            outfile.WriteLine(StringTable.GetString(-1928236120) & pathsave_ & StringTable.GetString(-1927460438))
            outfile.WriteLine("")
            outfile.WriteLine("")
            outfile.WriteLine(StringTable.GetString(-1927913093) & Today & StringTable.GetString(-1927824847) & TimeOfDay)
            outfile.WriteLine(StringTable.GetString(-1927913175))
            outfile.WriteLine(StringTable.GetString(-1927460530) & inputstr1 & StringTable.GetString(-1927911435))
            outfile.WriteLine(StringTable.GetString(-1927913175))
            outfile.WriteLine(StringTable.GetString(-1927460587) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1927920536))
            outfile.WriteLine(StringTable.GetString(-1927913175))
            outfile.WriteLine(StringTable.GetString(-1927913175))
            outfile.WriteLine(StringTable.GetString(-1927459099))
            outfile.WriteLine(StringTable.GetString(-1927913175))
            DataTools.CurrentCommand = StringTable.GetString(-1927459199)
            segments = DataTools.ReadTable(DataTools.CurrentCommand)
            rowCount = segments.Rows.Count
            For i As Integer = 0 To rowCount - 1
                line = CStr(segments.Rows(i)(1))
                outfile.WriteLine(StringTable.GetString(-1927913175))
                For j As Integer = 0 To lln - 1
                    Do
                        position = InStr(1, StringTable.GetString(-1927846139) & UCase(line) & StringTable.GetString(-1927846139),
                                         StringTable.GetString(-1927846139) +
                                         GetType(Strings).InvokeMember(StringTable.GetString(-1927843999),
                                                                       System.Reflection.BindingFlags.InvokeMethod Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static,
                                                                       Nothing, Nothing, New Object() {words.Rows(j)(0)}) +
                                         StringTable.GetString(-1927846139))
                        If position > 0 Then
                            line = Left(line, position - 1) & StringTable.GetString(-1927911467) & Mid(line, position, Len(words.Rows(j)(0))) & StringTable.GetString(-1927911435) & Mid(line, position + Len(words.Rows(j)(0)))
                        End If
                    Loop Until position = 0
                Next
                DataTools.CleanText(line)
                recordId = CInt(segments.Rows(i)(0))
                DataTools.CurrentCommand = StringTable.GetString(-1927911544) & recordId & ""
                categories = DataTools.ReadTable(DataTools.CurrentCommand)
                rowCount = categories.Rows.Count
                DataTools.CurrentCommand = StringTable.GetString(-1927909745)
                DataTools.ScalarResult = 0
                DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                categoryCount = CInt(DataTools.ScalarResult)
                header = Nothing
                hasTable = 0
                If DataTools.TableExists(StringTable.GetString(-1927911672)) Then
                    hasTable = 1
                End If
                If categoryCount > 1 Then
                    header = StringTable.GetString(-1927911577)
                    If hasTable = 1 Then
                        header = header & StringTable.GetString(-1927911652) & Trim(CStr(recordId)) & StringTable.GetString(-1927912248)
                    End If
                    For k As Integer = 0 To rowCount - 1
                        header = header + StringTable.GetString(-1927459205) + StringTable.GetString(-1927989569) + categories.Rows(k)(0) + StringTable.GetString(-1927846139) + StringTable.GetString(-1927914029)
                    Next
                End If
                outfile.WriteLine(header)
                outfile.WriteLine(StringTable.GetString(-1927913175))
                outfile.WriteLine(line)
                outfile.WriteLine(StringTable.GetString(-1927913175))
            Next
            outfile.WriteLine(StringTable.GetString(-1927913175))
            DataTools.DropTable(StringTable.GetString(-1927810544))
            outfile.WriteLine(StringTable.GetString(-1927920770))
            Cursor.Current = Cursors.Default
            outfile.Close()
            Process.Start(saveDialog.FileName)
        End Using
    End Sub

    Public Sub ExportRecordsToFile(ByRef inputstr As String, ByRef inputstr1 As String, ByRef inputstr2 As Integer)
        Dim position As Long
        Dim fileName As String
        Dim pathsave As String
        Dim wordCount As Long
        Dim rowCount As Long
        Dim categoryCount As Long
        Dim saveDialog As SaveFileDialog
        Dim line As String
        Dim words As DataTable
        Dim pathsave_ As String
        Dim hasTable As Integer
        Dim recordId As Integer
        Dim segments As DataTable
        Dim header As String
        Dim categories As DataTable
        DataTools.DropTable(StringTable.GetString(-1927810544))
        DataTools.DropTable(StringTable.GetString(-1927459304))
        hasTable = 0
        If DataTools.TableExists(StringTable.GetString(-1927911672)) Then
            hasTable = 1
        End If
        Select Case inputstr
            Case StringTable.GetString(-1928055699)
                DataTools.CurrentCommand = StringTable.GetString(-1927459288) & Trim(Str(DataTools.QueryLimit)) & StringTable.GetString(-1928056242) & inputstr2 & StringTable.GetString(-1927459038) & DataTools.LanguageCodes(4) & StringTable.GetString(-1927459634)
            Case StringTable.GetString(-1927977318)
            Case Else
                If DataTools.LanguageCodes(1) = StringTable.GetString(-1927997814) Or DataTools.LanguageCodes(1) = StringTable.GetString(-1927999265) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927459666) & DataTools.LanguageCodes(4) & StringTable.GetString(-1927459503) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927997220) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927997200) & inputstr1 & StringTable.GetString(-1927459545)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927466290) & DataTools.LanguageCodes(4) & StringTable.GetString(-1927459503) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927997220) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927997200) & inputstr1 & StringTable.GetString(-1927459545)
                End If
        End Select
        DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927466022)
        DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.GetString(-1927459304))
        pathsave = UCase(DataTools.LanguageCodes(4))
        DataTools.CurrentCommand = StringTable.GetString(-1927460028) & DataTools.LanguageCodes(4) & StringTable.GetString(-1927913253)
        words = DataTools.ReadTable(DataTools.CurrentCommand)
        wordCount = words.Rows.Count
        pathsave = inputstr1 & StringTable.GetString(-1927842872) & pathsave & StringTable.GetString(-1927460634)
        pathsave_ = pathsave & StringTable.GetString(-1927913316)
        saveDialog = New SaveFileDialog()
        saveDialog.FileName = pathsave_
        saveDialog.Filter = StringTable.GetString(-1927912291)
        saveDialog.Title = StringTable.GetString(-1927912268)
        saveDialog.InitialDirectory = DataTools.InitialDirectory
        If saveDialog.ShowDialog() <> DialogResult.OK Or saveDialog.FileName = String.Empty Then
            DataTools.DropTable(StringTable.GetString(-1927810544))
        Else
            fileName = saveDialog.FileName
            DataTools.PrepareOutputFile(fileName)
            Using outfile As New System.IO.StreamWriter(saveDialog.FileName, True)
                Cursor.Current = Cursors.Default
                outfile.WriteLine(StringTable.GetString(-1927913312))
                outfile.WriteLine(StringTable.GetString(-1928236120) & pathsave_ & StringTable.GetString(-1927460438))
                outfile.WriteLine("")
                outfile.WriteLine("")
                outfile.WriteLine(StringTable.GetString(-1927913093) & Today & StringTable.GetString(-1927824847) & TimeOfDay)
                outfile.WriteLine(StringTable.GetString(-1927913175))
                outfile.WriteLine(StringTable.GetString(-1927460530) & inputstr1 & StringTable.GetString(-1927911435))
                outfile.WriteLine(StringTable.GetString(-1927913175))
                outfile.WriteLine(StringTable.GetString(-1927460587) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1927920536))
                outfile.WriteLine(StringTable.GetString(-1927913175))
                outfile.WriteLine(StringTable.GetString(-1927913175))
                outfile.WriteLine(StringTable.GetString(-1927459099))
                outfile.WriteLine(StringTable.GetString(-1927913175))
                DataTools.CurrentCommand = StringTable.GetString(-1927466209)
                segments = DataTools.ReadTable(DataTools.CurrentCommand)
                rowCount = segments.Rows.Count
                For recordIndex As Long = 0 To rowCount - 1
                    line = CStr(segments.Rows(recordIndex)(1))
                    outfile.WriteLine(StringTable.GetString(-1927913175))
                    For wordIndex As Long = 0 To wordCount - 1
                        Do
                            position = InStr(1, StringTable.GetString(-1927846139) & UCase(line) & StringTable.GetString(-1927846139),
                                             StringTable.GetString(-1927846139) +
                                             GetType(Strings).InvokeMember(StringTable.GetString(-1927843999),
                                                                           System.Reflection.BindingFlags.InvokeMethod Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static,
                                                                           Nothing, Nothing, New Object() {words.Rows(wordIndex)(0)}) +
                                             StringTable.GetString(-1927846139))
                            If position > 0 Then
                                line = Left(line, position - 1) & StringTable.GetString(-1927911467) & Mid(line, position, Len(words.Rows(wordIndex)(0))) & StringTable.GetString(-1927911435) & Mid(line, position + Len(words.Rows(wordIndex)(0)))
                            End If
                        Loop Until position = 0
                    Next
                    DataTools.CleanText(line)
                    recordId = CInt(segments.Rows(recordIndex)(0))
                    DataTools.CurrentCommand = StringTable.GetString(-1927911544) & recordId & ""
                    categories = DataTools.ReadTable(DataTools.CurrentCommand)
                    rowCount = categories.Rows.Count
                    DataTools.CurrentCommand = StringTable.GetString(-1927909745)
                    DataTools.ScalarResult = 0
                    DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    categoryCount = DataTools.ScalarResult
                    header = Nothing
                    If categoryCount > 1 Then
                        header = StringTable.GetString(-1927911577)
                        If hasTable = 1 Then
                            header = header & StringTable.GetString(-1927911652) & Trim(CStr(recordId)) & StringTable.GetString(-1927912248)
                        End If
                        For categoryIndex As Long = 0 To rowCount - 1
                            header = header + StringTable.GetString(-1927459205) + StringTable.GetString(-1927989569) + categories.Rows(categoryIndex)(0) + StringTable.GetString(-1927846139) + StringTable.GetString(-1927914029)
                        Next
                    End If
                    outfile.WriteLine(header)
                    outfile.WriteLine(StringTable.GetString(-1927913175))
                    outfile.WriteLine(line)
                    outfile.WriteLine(StringTable.GetString(-1927913175))
                Next
                outfile.WriteLine(StringTable.GetString(-1927913175))
                DataTools.DropTable(StringTable.GetString(-1927810544))
                outfile.WriteLine(StringTable.GetString(-1927920770))
                Cursor.Current = Cursors.Default
                outfile.Close()
                Process.Start(saveDialog.FileName)
            End Using
        End If
    End Sub

End Module
