' Export loads a numeric matrix into mit, either by parsing a fixed-width text file when pRelaz is
' 1 or by copying a table's rows, and writes it to a text file under vbPrjDir with a header of row
' and column counts. pOutputToExe then picks what follows: 1 runs an external executable on that
' file and parses its result file, 2 computes clusters in memory through ArrayHelper, and 3 trains
' a map and writes a grid report to a file the user chooses, then returns. The non-3 paths then
' set pClassCount and pVarCount, drop old tables, run one more command and hand the matrix to
' WriteStatisticsReport. All steps share state through DataTools fields, so those fields must be
' set before Export runs.
Imports System.Text
Imports Microsoft.VisualBasic.CompilerServices

Partial Module ReportBuilder

    Public Sub Export()
        Dim sClusters As String = Nothing
        Dim sOutputName As String
        Dim iCol, iRowCount As Integer
        ' Rows and columns are filled from index 1, so row 0 and column 0 stay zero; more than
        ' 10000 data rows or 50 columns raises an exception.
        Dim mit(10000, 50) As Double
        Dim fileLength As Single
        Dim dirResult As Object
        Dim iPos As Short
        Dim sReportName As String
        Dim mResults(,) As Double
        Dim gap As Single
        Dim prevCol, prevRow, iRow As Integer
        Dim tableExists As Short
        Dim Cnt01 As Integer
        Dim iCountCases As Long
        Dim tmp01, tmp02 As Integer
        Dim aaa, bbb As String
        Dim Cnt1 As Integer
        Dim tabFchd As DataTable
        Dim aaa99 As Integer
        Dim aaa88 As String
        Dim tabMap As DataTable
        Dim tabNodes, tabFit As DataTable
        Dim nodeId As Integer
        Dim reader As System.IO.StreamReader
        Dim sLine As String
        Dim sMarker As String
        Dim newRow, fitRow As DataRow
        Dim fitValue As Single

        ' FileClose on channel 2 first frees the channel if an earlier run left it open, so
        ' FileOpen does not fail on a channel already in use.
        If DataTools.pRelaz = 1 Then
            FileClose(2)
            FileOpen(2, DataTools.pFreqFile, OpenMode.Input)
            bbb = StringTable.GetString(-1927975697)
            ' Lines are skipped until one starts with the marker text; if the marker never
            ' appears, LineInput throws at end of file.
            Do
                aaa = LineInput(2)
            Loop Until Left(aaa, Len(bbb)) = bbb

            ' Three lines after the marker are skipped, and the third is the one scanned below.
            aaa = LineInput(2)
            aaa = LineInput(2)
            aaa = LineInput(2)
            tmp01 = InStr(1, aaa, StringTable.GetString(-1927975807))
            Do
                tmp02 = InStr(tmp01 + 1, aaa, StringTable.GetString(-1927975807))
                tmp01 = tmp02
            Loop Until tmp02 = 0
            ' One more line is skipped, so the next read is the first data row.
            aaa = LineInput(2)
            Cnt01 = 0
            iCountCases = 1
            ' Each data row fills mit(iCountCases, 1..pTot_doc) from 9-character fields, e.g.
            ' field 1 starts at character 16 and field 2 at character 25; Val turns a blank field
            ' into 0. Cnt01 ends as the row count and iCountCases as one more.
            Do
                aaa = LineInput(2)          'riga dati, quindi passiamo a leggerla 
                ' A line shorter than two characters ends the data block.
                If Len(aaa) < 2 Then Exit Do
                For Cnt1 = 1 To DataTools.pTot_doc
                    mit(iCountCases, Cnt1) = Val(Mid(aaa, 7 + Cnt1 * 9, 9))
                Next Cnt1
                Cnt01 = Cnt01 + 1
                iCountCases = iCountCases + 1
            Loop
            FileClose(2)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927975788)
            tabFchd = DataTools.Apri_Tabella(DataTools.CurrentCommand)
            ' Cnt01 carries the row count into the writer below, which uses it as the number of
            ' matrix rows.
            Cnt01 = tabFchd.Rows.Count
            If DataTools.FsWin = False Then
                ' Table row i goes to mit row i+1, and table column 2 goes to mit column 1, so
                ' columns 0 and 1 are skipped.
                For i As Integer = 0 To tabFchd.Rows.Count() - 1
                    For j As Integer = 2 To tabFchd.Columns.Count() - 1
                        mit(i + 1, j - 1) = tabFchd.Rows(i)(j)
                    Next
                Next
            Else
                ' Under FsWin the first three and last two columns are skipped: table column 3
                ' lands in mit column 1. A DBNull cell fails the conversion to Double.
                For i As Integer = 0 To tabFchd.Rows.Count() - 1
                    For j As Integer = 3 To tabFchd.Columns.Count() - 3
                        mit(i + 1, j - 2) = tabFchd.Rows(i)(j)
                    Next
                Next
            End If

        End If

        DataTools.Kill_file(DataTools.vbPrjDir & StringTable.GetString(-1927861738))
        Try
            ' This path is also the input handed to the external executable when pOutputToExe is
            ' 1.
            Dim sMatrixPath As String = DataTools.vbPrjDir & StringTable.GetString(-1927861738)
            DataTools.Kill_file(sMatrixPath)
            Using MioStreamWriter7 As New System.IO.StreamWriter(sMatrixPath, True)
                ' The written column count is pTot_doc, or pTot_doc minus 2 under FsWin, which
                ' matches the two extra columns skipped in the table copy.
                aaa99 = DataTools.pTot_doc
                If DataTools.FsWin Then
                    aaa99 = DataTools.pTot_doc - 2
                End If
                ' The header line holds the row count and the column count joined by the same
                ' separator used between values.
                MioStreamWriter7.WriteLine(CStr(Cnt01) & StringTable.GetString(-1927846139) & CStr(aaa99))
                For iDoc As Integer = 1 To Cnt01
                    aaa88 = String.Empty
                    For iCnt15 As Integer = 1 To aaa99
                        ' Each value is formatted, has one substring replaced by another, and is
                        ' followed by the separator, including after the last value in the row.
                        aaa88 = aaa88 & Replace(Format(mit(iDoc, iCnt15), StringTable.GetString(-1927843418)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)) & StringTable.GetString(-1927846139)
                    Next iCnt15
                    MioStreamWriter7.WriteLine(aaa88)
                Next iDoc
                MioStreamWriter7.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Values other than 1, 2 or 3 run none of these branches and continue straight to the code
        ' after the Select.
        Select Case DataTools.pOutputToExe
            Case 1
                ' The old result file is deleted first so the polling loop further down waits for
                ' output from this run.
                DataTools.Kill_file(DataTools.vbPrjDir & StringTable.GetString(-1927466862))
                Dim sAppPath As String = Application.StartupPath
                Dim sExePath As String = sAppPath & StringTable.GetString(-1928311154)
                Dim sInputPath As String = DataTools.vbPrjDir & StringTable.GetString(-1927861738)
                Dim sWorkDir As String = DataTools.vbPrjDir
                ' The executable sits under the application's startup folder and runs with the
                ' project directory as its working directory.
                Dim sResult As String = DataTools.RunProcess(sExePath, sInputPath, sWorkDir)
            Case 2
                ' VB array bounds are upper bounds, so this holds (pClusterCount+1) by
                ' (pTot_doc+1) values.
                mResults = New Double(DataTools.pClusterCount, DataTools.pTot_doc) {}
                ArrayHelper.ComputeClusters(DataTools.pClusterCount, mResults)
            Case 3
                SomTrainer.TrainSelfOrganizingMap(DataTools.pClusterCount)
                DataTools.Elimina_Tabella(StringTable.GetString(-1927976382))
                ' Modes 2, 3 and 4 select the same command; any other value leaves CurrentCommand
                ' as it was previously set.
                Select Case DataTools.pModalita
                    Case 1
                        DataTools.CurrentCommand = StringTable.GetString(-1927466845)
                    Case 3
                        DataTools.CurrentCommand = StringTable.GetString(-1927466508)
                    Case 2
                        DataTools.CurrentCommand = StringTable.GetString(-1927466508)
                    Case 4
                        DataTools.CurrentCommand = StringTable.GetString(-1927466508)
                End Select
                DataTools.Esegui_Comando(DataTools.CurrentCommand)
                Cursor.Current = Cursors.WaitCursor
                Dim sDefaultName As String = StringTable.GetString(-1927465276)
                Dim sKey As String = DataTools.LicenseKey
                Dim sSuggestedName As String = sDefaultName
                Dim dlgSave As New SaveFileDialog()
                dlgSave.FileName = sSuggestedName
                dlgSave.Filter = StringTable.GetString(-1927912291)
                dlgSave.Title = StringTable.GetString(-1927912268)
                dlgSave.InitialDirectory = DataTools.InitialDirectory
                ' Cancelling or an empty file name closes the progress form, clears IsBusy and
                ' returns without writing a report.
                If dlgSave.ShowDialog() <> DialogResult.OK Or dlgSave.FileName = String.Empty Then
                    My.Forms.ProgressForm.Close()
                    Cursor.Current = Cursors.Default
                    DataTools.IsBusy = False
                    Exit Sub
                End If
                ' The writer opens in append mode, so an existing file is deleted first to keep
                ' old content out.
                DataTools.Kill_file(dlgSave.FileName)
                Using htmlWriter As New System.IO.StreamWriter(dlgSave.FileName, True)
                    htmlWriter.WriteLine(StringTable.GetString(-1927913312))
                    ' The LicenseKey value is embedded in two of the header lines.
                    htmlWriter.WriteLine(StringTable.GetString(-1927465252) & sKey & StringTable.GetString(-1927912372))
                    htmlWriter.WriteLine(StringTable.GetString(-1927911467) & sKey & StringTable.GetString(-1927465224))
                    htmlWriter.WriteLine(StringTable.GetString(-1927914015))
                    htmlWriter.WriteLine(StringTable.GetString(-1927465318))
                    DataTools.CurrentCommand = StringTable.GetString(-1927465393)
                    tabMap = DataTools.Apri_Tabella(DataTools.CurrentCommand)
                    iRowCount = tabMap.Rows.Count
                    iRow = 0
                    iCol = 0
                    ' Starting at row 1, column 0 makes a first cell at row 1, column 1 give a gap
                    ' of exactly 1.
                    prevRow = 1
                    prevCol = 0
                    htmlWriter.WriteLine(StringTable.GetString(-1927919487))
                    For i As Integer = 0 To iRowCount - 1
                        ' The row comes from the first character of the label and the column from
                        ' its last, so only single-digit positions are read; a label starting with
                        ' 2 and ending with 3 gives row 2, column 3.
                        iRow = CInt(Val(Left(Trim(CStr(tabMap.Rows(i)(0))), 1)))
                        iCol = CInt(Val(Right(Trim(CStr(tabMap.Rows(i)(0))), 1)))
                        ' The gap counts grid cells between the previous and current position with
                        ' pClusterCount cells per row: with 4 per row, moving from (1,2) to (2,1)
                        ' gives 1*4 + (1-2) = 3.
                        gap = (iRow - prevRow) * DataTools.pClusterCount + (iCol - prevCol)
                        ' This covers wrapping straight to the next row, e.g. from (1,4) to (2,1)
                        ' with 4 per row gives gap 1, and one row break is written for each row
                        ' advanced.
                        If gap <= 1 And iRow > prevRow Then
                            For k As Integer = 1 To iRow - prevRow
                                htmlWriter.WriteLine(StringTable.GetString(-1927917971))
                            Next k
                        End If
                        If gap > 1 Then
                            htmlWriter.WriteLine(StringTable.GetString(-1928119544))
                            ' Each skipped cell writes a filler, and a row break follows when the
                            ' column reaches a multiple of pClusterCount: from (1,2) with gap 3
                            ' and 4 per row, fillers go to columns 3 and 4, then a break, then the
                            ' cell at (2,1).
                            For step1 As Single = 1 To gap - 1
                                ' When the previous cell ended a row, the break is written before
                                ' the filler instead of after it.
                                If prevCol <> DataTools.pClusterCount Then
                                    htmlWriter.WriteLine(StringTable.GetString(-1927465458))
                                    If (prevCol + step1) Mod DataTools.pClusterCount = 0 Then
                                        htmlWriter.WriteLine(StringTable.GetString(-1927917971))
                                    End If
                                Else
                                    htmlWriter.WriteLine(StringTable.GetString(-1927917971))
                                    htmlWriter.WriteLine(StringTable.GetString(-1927465458))
                                End If
                            Next step1
                            htmlWriter.WriteLine(StringTable.GetString(-1928119524))
                            ' The cell text is column 1 passed through a Strings function called
                            ' by late binding, followed by column 2 formatted with Str, which adds
                            ' a leading space for non-negative numbers.
                            htmlWriter.WriteLine(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927465442), New Object() {tabMap.Rows(i)(1)}, Nothing, Nothing, Nothing) & StringTable.GetString(-1927855088) & Str(tabMap.Rows(i)(2)) & StringTable.GetString(-1927847559) & StringTable.GetString(-1927913175))
                        ElseIf gap = 1 Then
                            htmlWriter.WriteLine(StringTable.GetString(-1928119544))
                            htmlWriter.WriteLine(StringTable.GetString(-1928119524))
                            htmlWriter.WriteLine(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927465442), New Object() {tabMap.Rows(i)(1)}, Nothing, Nothing, Nothing) & StringTable.GetString(-1927855088) & Str(tabMap.Rows(i)(2)) & StringTable.GetString(-1927847559) & StringTable.GetString(-1927913175))
                        Else
                            htmlWriter.WriteLine(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927465442), New Object() {tabMap.Rows(i)(1)}, Nothing, Nothing, Nothing) & StringTable.GetString(-1927855088) & Str(tabMap.Rows(i)(2)) & StringTable.GetString(-1927847559) & StringTable.GetString(-1927913175))
                        End If
                        prevRow = iRow
                        prevCol = iCol
                    Next i
                    htmlWriter.WriteLine(StringTable.GetString(-1927916393))
                    htmlWriter.WriteLine(StringTable.GetString(-1927916378))
                    htmlWriter.Close()
                    FileClose(3)
                    My.Forms.ProgressForm.Close()
                    MsgBox(DataTools.Messages(1709), MsgBoxStyle.OkOnly)
                    ' The saved file is opened with the program the system associates with its
                    ' type.
                    Process.Start(dlgSave.FileName)
                    Cursor.Current = Cursors.Default
                End Using
                Cursor.Current = Cursors.Default
                DataTools.IsBusy = False
                ' Mode 3 ends here, so the code below runs only for the other modes.
                Exit Sub
        End Select

        ' The first loop waits until the result file exists and the second until it has content;
        ' neither has a timeout, so both return only once the executable has written output.
        If DataTools.pOutputToExe = 1 Then
            fileLength = 0
            dirResult = String.Empty
            Do
                dirResult = Dir(DataTools.vbPrjDir & StringTable.GetString(-1927466862), FileAttribute.Normal)
            Loop While dirResult = String.Empty
            Do
                dirResult = Dir(DataTools.vbPrjDir & StringTable.GetString(-1927466862), FileAttribute.Normal)
                fileLength = FileLen(DataTools.vbPrjDir & StringTable.GetString(-1927466862))
            Loop Until fileLength > 0
        End If

        DataTools.Elimina_Tabella(StringTable.GetString(-1927977603))

        If DataTools.pOutputToExe = 1 Then
            ' The node table gets an id column plus 19 columns whose names carry the numbers 2 to
            ' 20, and the command built alongside uses the same names with a different suffix,
            ' with a closing suffix for the last one.
            tabNodes = New DataTable()
            DataTools.CurrentCommand = StringTable.GetString(-1927465438)
            tabNodes.Columns.Add(StringTable.GetString(-1927840320))
            For iField As Integer = 2 To 19
                DataTools.CurrentCommand = DataTools.CurrentCommand & StringTable.GetString(-1927840754) & Trim(Str(iField)) & StringTable.GetString(-1927465001)
                tabNodes.Columns.Add(StringTable.GetString(-1927840754) & Trim(Str(iField)) & StringTable.GetString(-1927861904))
            Next iField
            DataTools.CurrentCommand = DataTools.CurrentCommand & StringTable.GetString(-1927840754) & Trim(Str(20)) & StringTable.GetString(-1927464979)
            DataTools.Esegui_Comando(DataTools.CurrentCommand)
            tabNodes.Columns.Add(StringTable.GetString(-1927840754) & Trim(Str(20)) & StringTable.GetString(-1927861904))
            Dim sResultPath As String = DataTools.vbPrjDir & StringTable.GetString(-1927466862)
            reader = New System.IO.StreamReader(sResultPath, Encoding.GetEncoding(1252))
            Try
                Do
                    sLine = reader.ReadLine()
                    ' Each line holds an 11-character id followed by 19 fields of 4 characters
                    ' from character 12, so field 19 covers characters 84 to 87. A line whose id
                    ' reads as 0, including a blank line or end of file, ends the block.
                    nodeId = CInt(Val(Left(sLine, 11)))
                    If nodeId = 0 Then Exit Do
                    newRow = tabNodes.NewRow()
                    newRow(StringTable.GetString(-1927840320)) = nodeId
                    iPos = 12
                    For iField As Integer = 1 To 19
                        ' Field iField goes into the column numbered iField+1, which lines the
                        ' names up from 2 to 20.
                        newRow(StringTable.GetString(-1927840754) & Trim(Str(iField + 1)) & StringTable.GetString(-1927861904)) = LTrim(Mid(sLine, iPos, 4))
                        iPos = iPos + 4
                    Next iField
                    tabNodes.Rows.Add(newRow)
                Loop While nodeId <> 0
            Catch ex As Exception
                MessageBox.Show(ex.ToString())
            End Try
            ' The node table is exported under the table name dropped earlier, and the reader
            ' stays open for the sections that follow.
            DataTools.ExportTableToFile(tabNodes, StringTable.GetString(-1927977603))
            sMarker = StringTable.GetString(-1927464966)
            ' The reader continues past the node block to the marker line; the cluster count is
            ' the three characters after the marker, trimmed.
            Do
                sLine = reader.ReadLine()
            Loop Until Left(sLine, Len(sMarker)) = sMarker
            sClusters = Trim(Mid(sLine, Len(sMarker) + 1, 3))
            DataTools.Elimina_Tabella(StringTable.GetString(-1927840474))
            DataTools.CurrentCommand = StringTable.GetString(-1927465062)
            DataTools.Esegui_Comando(DataTools.CurrentCommand)
            tabFit = New DataTable()
            ' The value column's type comes from a type name resolved at run time; the other two
            ' columns default to String.
            tabFit.Columns.Add(StringTable.GetString(-1927847244), Type.GetType(StringTable.GetString(-1927815541)))
            tabFit.Columns.Add(StringTable.GetString(-1927847240))
            tabFit.Columns.Add(StringTable.GetString(-1927847346))
            ' Lines are skipped until one whose id reads as 1, and the 19 lines after it hold
            ' values for cluster counts 2 through 20, read from characters 12 to 19.
            Do
                sLine = reader.ReadLine()
                nodeId = CInt(Val(Left(sLine, 11)))
            Loop Until nodeId = 1
            For iFit As Integer = 1 To 19
                sLine = reader.ReadLine()
                fitValue = CSng(Val(Mid(sLine, 12, 8)))
                fitRow = tabFit.NewRow()
                fitRow(StringTable.GetString(-1927847244)) = fitValue
                fitRow(StringTable.GetString(-1927847240)) = iFit + 1
                ' Only the row matching the chosen count is flagged: with sClusters "5", the row
                ' for iFit 4 gets the flag text.
                If iFit + 1 = Val(sClusters) Then
                    fitRow(StringTable.GetString(-1927847346)) = StringTable.GetString(-1928160659)
                Else
                    fitRow(StringTable.GetString(-1927847346)) = String.Empty
                End If
                tabFit.Rows.Add(fitRow)
            Next iFit
            DataTools.ExportTableToFile(tabFit, StringTable.GetString(-1927840474))
            reader.Close()
            ' Deleting the result file after parsing keeps the next run's polling loop from
            ' finding it.
            DataTools.Kill_file(DataTools.vbPrjDir & StringTable.GetString(-1927466862))
        End If

        If DataTools.pOutputToExe = 2 Then
            DataTools.pClassCount = DataTools.pClusterCount
        Else
            ' Outside mode 2, the class count is the cluster count parsed from the result file.
            DataTools.pClassCount = CShort(Val(sClusters))
        End If
        DataTools.pVarCount = DataTools.pTot_doc
        ' mResults is reallocated at (pClassCount+1) by (pVarCount+1) for the counts just set.
        mResults = New Double(DataTools.pClassCount, DataTools.pVarCount) {}
        If DataTools.pOutputToExe = 1 Then
            ' In mode 1 the output name is a fixed prefix followed by the cluster count text.
            sOutputName = StringTable.GetString(-1927840311) & sClusters
        Else
            sOutputName = StringTable.GetString(-1927851933)
        End If

        ' When the output name equals this fixed text, only the progress form, cursor and IsBusy
        ' are reset and no report is written.
        If sOutputName = StringTable.GetString(-1927975471) Then
            My.Forms.ProgressForm.Close()
            Cursor.Current = Cursors.Default
            DataTools.IsBusy = False
        Else
            DataTools.Elimina_Tabella(StringTable.GetString(-1927977719))
            DataTools.Elimina_Tabella(StringTable.GetString(-1927977691))
            DataTools.Elimina_Tabella(StringTable.GetString(-1927977667))
            If DataTools.pOutputToExe = 1 Then
                tableExists = 0
                If DataTools.Esiste_Tabella(StringTable.GetString(-1927977603)) Then
                    tableExists = 1
                End If
            End If
            DataTools.Elimina_Tabella(StringTable.GetString(-1927977719))
            ' With pRelaz 1 the command embeds sOutputName in mode 1; otherwise a fixed command
            ' runs.
            If DataTools.pRelaz = 1 Then
                If DataTools.pOutputToExe = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927975452) & sOutputName & StringTable.GetString(-1927975503)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927975629)
                End If
                DataTools.Esegui_Comando(DataTools.CurrentCommand)
            Else
                ' Every listed pModalita value selects the same command within each branch; a
                ' value outside 1 to 4 leaves CurrentCommand as previously set.
                If DataTools.pOutputToExe = 1 Then
                    If DataTools.pModalita = 1 Or DataTools.pModalita = 3 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927982474) & sOutputName & StringTable.GetString(-1927982139)
                    End If
                    If DataTools.pModalita = 2 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927982474) & sOutputName & StringTable.GetString(-1927982139)
                    End If
                    If DataTools.pModalita = 4 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927982474) & sOutputName & StringTable.GetString(-1927982139)
                    End If
                Else
                    If DataTools.pModalita = 1 Or DataTools.pModalita = 3 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927465111)
                    End If
                    If DataTools.pModalita = 2 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927465111)
                    End If
                    If DataTools.pModalita = 4 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927465111)
                    End If
                End If
                DataTools.Esegui_Comando(DataTools.CurrentCommand)
            End If
            sReportName = StringTable.GetString(-1927465827)
            ' The report receives the matrix as loaded at the start, together with the output name
            ' and the cluster count text.
            WriteStatisticsReport(sReportName, sOutputName, sClusters, mit)
        End If
    End Sub
End Module
