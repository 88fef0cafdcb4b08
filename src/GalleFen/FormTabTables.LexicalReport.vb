' Builds a text report of table rows for two language codes, with matching words marked, after the
' user confirms and picks a file. The pending request in DataTools.PendingRequests is consumed
' first. Two word lists are then loaded, one for each code, and every row of a main query is
' written with whole-word matches from either list wrapped in marker strings. Each query goes
' through DataTools the same way: CurrentCommand holds it, ExecuteScalar puts a count in
' ScalarResult, and GetDataTable loads the rows, so each count bounds a loop over the table from
' the same command.
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO

Namespace GalleFen
Partial Public Class FormTabTables
    Inherits Form

#Region "PRINT A LEXICAL TABLE"
    ''' <summary>
    ''' strType is ByRef and is always overwritten from the pending request, so the caller's
    ''' variable ends up holding the chosen code whatever it passed in.
    ''' </summary>
    Private Sub ExportReport(ByRef strType As String)

        ' An empty third slot means no request is pending, and the method returns without doing
        ' anything.
        If DataTools.PendingRequests(3) = String.Empty Then Exit Sub

        Dim nPos As Integer
        Dim oAnswer As Object
        Dim nn As Integer
        Dim strL1 As String
        Dim nTable As Integer
        Dim strL2 As String
        Dim nTable2 As Integer
        Dim nRows As Integer
        Dim nT2 As Integer
        Dim aLastReport, aBigramField As String
        Dim bt As Short = 0
        Dim strTitle As String
        Dim strMsg As String
        Dim dft0, dft1 As DataTable

        ' The third slot decides whether the code in slot 1 or slot 2 becomes strType, and through
        ' it strL2.
        If DataTools.PendingRequests(3) = StringTable.GetString(-1928246587) Then
            strType = DataTools.PendingRequests(1)
        Else
            strType = DataTools.PendingRequests(2)
        End If

        ' Clearing the slot consumes the request, so a repeated call returns at the first check
        ' until a new request is queued.
        DataTools.PendingRequests(3) = String.Empty  'No more requests...
        DataTools.ErrorCode = 0

        '----------------------------------------------------
        Cursor.Current = Cursors.WaitCursor
        strL1 = DataTools.LanguageCodes(4)
        strL2 = strType
        ' The confirmation text joins message entries with both language codes; only the
        ' LanguageCodes(4) code is upper-cased here.
        strMsg = DataTools.Messages(1207) & StringTable.GetString(-1927841309) _
            & DataTools.Messages(507) & StringTable.GetString(-1927912163) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1927912159) _
            & DataTools.Messages(1254) & StringTable.GetString(-1927912163) _
            & strType & StringTable.GetString(-1927912159) & DataTools.Messages(969)
        '----------------------------------------------------
        oAnswer = MsgBox(strMsg, vbQuestion + vbYesNo)
        ' Answering No skips every query and all file output.
        If oAnswer = vbYes Then '  --------------> YES, PRINT
            '----------------------------------------------------
            _fileStem = UCase(strL1) & StringTable.GetString(-1927842872) & UCase(strL2)
            '---------------------------------------------------
            DataTools.CurrentCommand = StringTable.GetString(-1927912520) & DataTools.LanguageCodes(4) & StringTable.GetString(-1927913253)
            ' ExecuteScalar returns the row count in ScalarResult, and the same command is then loaded as
            ' a table. That count bounds the highlight loop over dft0 below.
            DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            nTable = DataTools.ScalarResult
            dft0 = DataTools.GetDataTable(DataTools.CurrentCommand)
            '--------------------------
            DataTools.CurrentCommand = StringTable.GetString(-1927912520) & strL2 & StringTable.GetString(-1927913253)
            DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            ' nTable2 bounds the second highlight loop over dft1, just as nTable bounds the one
            ' over dft0.
            nTable2 = DataTools.ScalarResult
            dft1 = DataTools.GetDataTable(DataTools.CurrentCommand)
            '---------------------------------------------------
            _defaultFileName = _fileStem & StringTable.GetString(-1927913316)
            '---------------------------------------------------
            Dim dlgSave As SaveFileDialog
            dlgSave = New SaveFileDialog
            With dlgSave
                .FileName = _defaultFileName
                .Filter = StringTable.GetString(-1927912291)
                .Title = StringTable.GetString(-1927912268)
                .InitialDirectory = DataTools.InitialDirectory
                ' Cancelling the dialog or leaving an empty name exits before any file is touched.
                If .ShowDialog <> DialogResult.OK Or .FileName = String.Empty Then Exit Sub
                '------------------------------------------------------------
                Try
                    Dim MyFile As String = .FileName
                    ' The old file is removed first, so the append-mode writer below starts from
                    ' an empty file instead of adding to an earlier report.
                    DataTools.DeleteFileIfExists(MyFile)
                    '-------------------------------------------------------------
                    Using sw As StreamWriter = New StreamWriter(.FileName, True)
                        '---------------------------------------------------
                        sw.WriteLine(StringTable.GetString(-1927913312))
                        sw.WriteLine(StringTable.GetString(-1928246583) & _defaultFileName & StringTable.GetString(-1927912372))
                        sw.WriteLine(String.Empty)
                        sw.WriteLine(String.Empty)
                        ' The header carries the current date and time as produced by CStr on
                        ' Today and TimeOfDay.
                        sw.WriteLine(StringTable.GetString(-1927913093) & CStr(Today) & StringTable.GetString(-1927824847) & CStr(TimeOfDay))
                        sw.WriteLine(StringTable.GetString(-1927913175))
                        sw.WriteLine(StringTable.GetString(-1928246539) & UCase(strL1) & StringTable.GetString(-1927911771) & UCase(strL2) & StringTable.GetString(-1927920536))
                        sw.WriteLine(StringTable.GetString(-1927913175))
                        sw.WriteLine(StringTable.GetString(-1927913175))
                        sw.WriteLine(New String("-"c, 80))
                        sw.WriteLine(StringTable.GetString(-1927913175))
                        '---------------------------------------------------
                        If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927871626) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1928246691) & strL1 & StringTable.GetString(-1928246503) _
                                & strL2 & StringTable.GetString(-1927866227)
                        ElseIf DataTools.LanguageCodes(2) <> StringTable.GetString(-1927843111) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1928246470) & strL1 & StringTable.GetString(-1928246911) _
                                & strL2 & StringTable.GetString(-1927843274)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1928246878) & strL1 & StringTable.GetString(-1928246911) _
                                & strL2 & StringTable.GetString(-1927843274)
                        End If
                        DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                        nRows = DataTools.ScalarResult
                        Dim dfx As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                        '---------------------------------------------------
                        aBigramField = String.Empty
                        ' VB evaluates a For bound once, so reassigning nRows inside the loop at
                        ' 133 does not change how many rows are written. _binIndex and
                        ' _intervalValue are class fields, so their last values remain after the
                        ' method.
                        For _binIndex = 0 To nRows - 1
                            _footerText = dfx.Rows(_binIndex).Item(StringTable.GetString(-1927911482))
                            sw.WriteLine(StringTable.GetString(-1927913175))
                            ' The text and each dft0 entry are both upper-cased and padded with
                            ' the same delimiter string, so only whole-token matches count and
                            ' case is ignored. InStr's 1-based position in the padded text then
                            ' equals the word's position in the unpadded text. For example, a
                            ' match found at padded position 7 means the word starts at character
                            ' 7 of _footerText.
                            For _intervalValue = 0 To nTable - 1
                                '----------------------------------------------
                                nPos = InStr(1, StringTable.GetString(-1927846139) & UCase(_footerText) & StringTable.GetString(-1927846139), _
                                    StringTable.GetString(-1927846139) & UCase(dft0.Rows(_intervalValue).Item(0)) & StringTable.GetString(-1927846139), CompareMethod.Binary)
                                ' Only the first match of each entry is wrapped. The new text is
                                ' the part before nPos, the opening marker, the word in its
                                ' original case cut with Mid to the entry's length, the closing
                                ' marker, and then the rest. Later entries search this
                                ' already-marked text.
                                If nPos > 0 Then _footerText = Strings.Left(_footerText, nPos - 1) & StringTable.GetString(-1927911467) _
                                    & Mid(_footerText, nPos, Len(dft0.Rows(_intervalValue)(0))) & StringTable.GetString(-1927911435) _
                                    & Mid(_footerText, nPos + Len(dft0.Rows(_intervalValue)(0)))
                            Next
                            '-----------------------------------------------
                            For nn = 0 To nTable2 - 1
                                '----------------------------------------------
                                nPos = InStr(1, StringTable.GetString(-1927846139) & UCase(_footerText) & StringTable.GetString(-1927846139), _
                                    StringTable.GetString(-1927846139) & UCase(dft1.Rows(nn).Item(0)) & StringTable.GetString(-1927846139), CompareMethod.Binary)
                                If nPos > 0 Then _footerText = Strings.Left(_footerText, nPos - 1) & StringTable.GetString(-1927911467) _
                                    & Mid(_footerText, nPos, Len(dft1.Rows(nn)(0))) & StringTable.GetString(-1927911435) _
                                    & Mid(_footerText, nPos + Len(dft1.Rows(nn)(0)))
                            Next
                            '------------------------------------------------
                            strTitle = dfx.Rows(_binIndex).Item(StringTable.GetString(-1927911545))
                            ' strTitle, read from another column of the current row, drives a
                            ' per-row query. Its count replaces nRows and bounds the listing loop
                            ' below.
                            DataTools.CurrentCommand = StringTable.GetString(-1928245664) & strTitle & StringTable.GetString(-1927837004)
                            DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                            nRows = DataTools.ScalarResult
                            Dim dfx_1 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                            ' A second, fixed query gives nT2, which decides whether the listing
                            ' for this row is written; ScalarResult is not reset before it.
                            DataTools.CurrentCommand = StringTable.GetString(-1928245744)
                            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                            nT2 = DataTools.ScalarResult

                            '------------------------------------------------
                            If nT2 > 1 Then
                                sw.WriteLine(StringTable.GetString(-1927911577))
                                If bt = 1 Then sw.WriteLine(StringTable.GetString(-1927911652) & Trim(strTitle) & StringTable.GetString(-1927912248))
                                '---------------------------------------------
                                For nn = 0 To nRows - 1
                                    sw.WriteLine(StringTable.GetString(-1927912225) & Trim(dfx_1.Rows(nn).Item(StringTable.GetString(-1927820605))) & StringTable.GetString(-1927912248))
                                Next
                            End If
                            '------------------------------------------------
                            DataTools.FnTrim(_footerText)
                            aLastReport = _footerText
                            sw.WriteLine(StringTable.GetString(-1927913175))
                            ' The marked text is written between separator lines, after any
                            ' listing for the row.
                            sw.WriteLine(_footerText)
                            sw.WriteLine(StringTable.GetString(-1927913175))
                            '-----------------------------------------------
                        Next
                        '------------------------------------------------------------
                        sw.WriteLine(StringTable.GetString(-1927913175))
                        '------------------------------------------------------------
                    End Using
                    '----------------------------------------------------------
                    MessageBox.Show(DataTools.Messages(1709))
                    ' The Using block has already closed the writer, so the finished file is
                    ' passed to Process.Start. Any exception from the queries, the writes or this
                    ' call is caught below and shown as a message.
                    System.Diagnostics.Process.Start(.FileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End With
            '------------------------------------------------------------
            Cursor.Current = Cursors.Default
            '------------------------------------------------------------
        End If
    End Sub
#End Region

End Class
End Namespace
