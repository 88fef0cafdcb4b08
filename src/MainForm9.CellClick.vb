#Region "Imports"
Imports System.IO
Imports Microsoft.VisualBasic.CompilerServices

#End Region ' Imports

Partial Class MainForm9
    Inherits Form

#Region "PROCEDURE_EVENTI"

    ' DATAGRID  CLIC
    Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles ResultsGrid.CellClick
        If DataTools.AnalysisType = 4 Then
            If Strings.Left(GetResultsGrid().Columns(2).Name, 5) = StringTable.GetText(-1927912351) Then Exit Sub
        End If
        If DataTools.AnalysisType = 4 And GetResultsGrid().Columns.Count > 5 Then
            If Strings.Left(GetResultsGrid().Columns(4).Name, 4) = StringTable.GetText(-1927834351) Then Exit Sub
        End If
        If e.RowIndex < 0 Then Exit Sub

        GetResultsGrid().SelectionMode = DataGridViewSelectionMode.CellSelect
        If DataTools.AnalysisType = 3 Then
            Dim parsedValue As Integer
            If Integer.TryParse(CStr(GetResultsGrid().Rows(e.RowIndex).Cells(1).Value), parsedValue) Then
                Dim valueText As String = Str(GetResultsGrid().Rows(e.RowIndex).Cells(1).Value)
                If valueText.Contains(StringTable.GetText(-1927843405)) Then Exit Sub
            End If
        End If

        If DataTools.AnalysisType = 1 Then
            If Strings.Left(GetResultsGrid().Columns(2).Name, 3) = StringTable.GetText(-1927912331) Then
                GetResultsGrid().SelectionMode = DataGridViewSelectionMode.FullRowSelect
                Dim firstWord As String = CStr(GetResultsGrid().Rows(e.RowIndex).Cells(0).Value)
                Dim secondWord As String = CStr(GetResultsGrid().Rows(e.RowIndex).Cells(1).Value)
                Dim countText As String = Str(GetResultsGrid().Rows(e.RowIndex).Cells(2).Value)
                Dim pairCount As Integer = CInt(GetResultsGrid().Rows(e.RowIndex).Cells(2).Value)
                If pairCount > 1000 Then
                    MsgBox(StringTable.GetText(-1927912321) & countText & StringTable.GetText(-1927912408), MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                BuildReport(firstWord, secondWord)
                Exit Sub
            End If
        End If

        If DataTools.AnalysisType = 3 Then
            If Strings.Left(GetResultsGrid().Columns(0).Name, 3) = StringTable.GetText(-1927911968) Then
                If DataTools.SelectionLevel = 0 Then
                    GetResultsGrid().SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    Dim wordA As String = CStr(GetResultsGrid().Rows(e.RowIndex).Cells(0).Value)
                    Dim wordB As String = CStr(GetResultsGrid().Rows(e.RowIndex).Cells(1).Value)
                    Dim wordValue As String = Str(GetResultsGrid().Rows(e.RowIndex).Cells(2).Value)
                    BuildReport(wordA, wordB)
                End If
                Exit Sub
            End If
            If Strings.Left(GetResultsGrid().Columns(2).Name, 3) = StringTable.GetText(-1927911958) Then Exit Sub
            If e.ColumnIndex < 0 Then
                GetResultsGrid().Rows(e.RowIndex).Selected = True
                Exit Sub
            End If
            If Strings.Left(GetResultsGrid().Columns(e.ColumnIndex).Name, 3) = StringTable.GetText(-1927911940) Then Exit Sub
            If Strings.Left(GetResultsGrid().Columns(3).Name, 5) = StringTable.GetText(-1927912058) Then Exit Sub
            Dim columnCount As Integer = GetResultsGrid().Columns.Count
            If Strings.Left(GetResultsGrid().Columns(columnCount - 1).Name, 4) = StringTable.GetText(-1927834351) Then
                If Strings.Left(GetResultsGrid().Columns(columnCount - 3).Name, 3) = StringTable.GetText(-1927912054) Then
                    Dim chartKey As String = GetResultsGrid().Rows(e.RowIndex).Cells(columnCount - 3).Value.ToString()
                    BuildChartData(chartKey)
                    Exit Sub
                End If
                Exit Sub
            End If
            If Strings.Left(GetResultsGrid().Columns(0).Name, 4) = StringTable.GetText(-1927912036) Or Strings.Left(GetResultsGrid().Columns(0).Name, 4) = StringTable.GetText(-1927912025) Then Exit Sub
            If e.RowIndex < 0 Then Exit Sub
            Dim markerText As String = CStr(GetResultsGrid().Rows(e.RowIndex).Cells(1).Value)
            If IsDBNull(GetResultsGrid().Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Exit Sub
            If markerText.Contains(StringTable.GetText(-1927843413)) Then
                Dim cellText As String = CStr(GetResultsGrid().Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                _labels(8) = cellText
                Dim answerCode As Short = CShort(MsgBox(DataTools.Messages(499) & StringTable.GetText(-1927912022) & UCase(cellText) & StringTable.GetText(-1927912003) & DataTools.Messages(1582), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
                If answerCode = MsgBoxResult.Yes Then
                    FormatResultGrid(_labels(8))
                    Exit Sub
                End If
                Exit Sub
            End If
        End If

        If DataTools.AnalysisType = 5 And GetSortBox().Text = DataTools.Messages(672) & StringTable.GetText(-1927865350) & DataTools.Messages(1427) Then
            DataTools.ChartRequested = True
            Dim clickedRow As Integer = e.RowIndex
            If clickedRow < 0 Then Exit Sub
            Dim clickedColumn As Integer = e.ColumnIndex
            If clickedColumn < 1 Then
                Dim rowLabel As String = CStr(GetResultsGrid().Rows(e.RowIndex).Cells(0).Value)
                DataTools.LanguageCodes(7) = rowLabel
                DataTools.LanguageCodes(12) = StringTable.GetText(-1927851875)
                DataTools.ResultCount = 0
                DataTools.ResultValues = New String(GetResultsGrid().ColumnCount) {}
                DataTools.ResultRows = New String(GetResultsGrid().ColumnCount) {}
                For _rowIndex = 1 To GetResultsGrid().ColumnCount - 1
                    DataTools.ResultRows(_rowIndex) = GetResultsGrid().Columns(_rowIndex).Name
                    DataTools.ResultCount += 1
                Next
                For _columnIndex = 1 To GetResultsGrid().ColumnCount - 1
                    DataTools.ResultValues(_columnIndex) = CStr(GetResultsGrid().Rows(e.RowIndex).Cells(_columnIndex).Value)
                Next
                Dim chartForm As GalleFen.FormTabCharts = New GalleFen.FormTabCharts()
                chartForm.ShowDialog()
                For _rowIndex = 1 To DataTools.ResultCount
                    DataTools.ResultRows(_rowIndex) = String.Empty
                    DataTools.ResultValues(_rowIndex) = String.Empty
                Next
                DataTools.ResultCount = 0
            End If
        Else
            If DataTools.IsBusy Then Exit Sub
            If e.RowIndex < 0 Then Exit Sub
            If DataTools.AnalysisType = 5 And GetSortBox().Text <> DataTools.Messages(1013) Then
                DataTools.LanguageCodes(7) = Trim(CStr(GetResultsGrid().Rows(e.RowIndex).Cells(0).Value))
                If DataTools.LanguageCodes(7) = String.Empty Then Exit Sub
                Dim selectedLabel As String = CStr(GetResultsGrid().Rows(e.RowIndex).Cells(0).Value)
                DataTools.LanguageCodes(7) = selectedLabel
                If GetSortBox().Text = StringTable.GetText(-1927865361) Then
                    DataTools.LanguageCodes(12) = StringTable.GetText(-1927912075)
                Else
                    DataTools.LanguageCodes(12) = StringTable.GetText(-1927851875)
                End If
                DataTools.Parameters(2) = String.Empty
                DataTools.ResultCount = 0
                DataTools.ResultValues = New String(GetResultsGrid().ColumnCount) {}
                DataTools.ResultRows = New String(GetResultsGrid().ColumnCount) {}
                For _rowIndex = 1 To GetResultsGrid().ColumnCount - 1
                    DataTools.ResultRows(_rowIndex) = GetResultsGrid().Columns(_rowIndex).Name
                    DataTools.ResultCount += 1
                Next
                For _columnIndex = 1 To GetResultsGrid().ColumnCount - 1
                    DataTools.ResultValues(_columnIndex) = CStr(GetResultsGrid().Rows(e.RowIndex).Cells(_columnIndex).Value)
                Next
                Dim tableChartForm As GalleFen.FormTabCharts = New GalleFen.FormTabCharts()
                tableChartForm.ShowDialog()
                For _rowIndex = 1 To DataTools.ResultCount
                    DataTools.ResultRows(_rowIndex) = String.Empty
                    DataTools.ResultValues(_rowIndex) = String.Empty
                Next
                DataTools.ResultCount = 0
            Else
                If Not (DataTools.AnalysisType = 4) Then Exit Sub
                If Not (GetTitleLabel().Text = UCase(DataTools.Messages(578))) Then
                    If e.ColumnIndex < 1 Then
                        MsgBox(StringTable.GetText(-1927912071), MsgBoxStyle.OkOnly)
                    Else
                        Dim cellCount As Integer = CInt(GetResultsGrid().Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                        If cellCount = 0 Then Exit Sub
                        Dim hasContextIds As Short = 0
                        Dim tableName As String = StringTable.GetText(-1927911672)
                        If DataTools.TableExists(tableName) Then
                            hasContextIds = 1
                        End If
                        DataTools.LanguageCodes(4) = Trim(CStr(GetResultsGrid().Rows(e.RowIndex).Cells(0).Value))
                        DataTools.LanguageCodes(3) = GetResultsGrid().Columns(e.ColumnIndex).Name
                        Dim secondTerm As String = UCase(DataTools.LanguageCodes(3))
                        Dim answer As Object = MsgBox(DataTools.Messages(1207) & StringTable.GetText(-1927841309) & DataTools.Messages(507) & StringTable.GetText(-1927912163) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetText(-1927912159) & DataTools.Messages(1254) & StringTable.GetText(-1927912163) & secondTerm & StringTable.GetText(-1927912159) & DataTools.Messages(969), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                        If answer = MsgBoxResult.Yes Then
                            Dim reportName As String = UCase(DataTools.LanguageCodes(4)) & StringTable.GetText(-1927842872) & secondTerm & StringTable.GetText(-1927913316)
                            Dim saveDialog As SaveFileDialog = New SaveFileDialog()
                            saveDialog.FileName = reportName
                            saveDialog.Filter = StringTable.GetText(-1927912291)
                            saveDialog.Title = StringTable.GetText(-1927912268)
                            saveDialog.InitialDirectory = DataTools.InitialDirectory
                            If Not (saveDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Or saveDialog.FileName = String.Empty Then Exit Sub
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            Dim upperTerm As String = UCase(Trim(secondTerm))
                            tableName = StringTable.GetText(-1927912140)
                            DataTools.DropTable(tableName)
                            tableName = StringTable.GetText(-1927810544)
                            DataTools.DropTable(tableName)
                            If DataTools.LanguageCodes(1) = String.Empty Then
                                DataTools.CurrentCommand = StringTable.GetText(-1927912136) & DataTools.LanguageCodes(4) & StringTable.GetText(-1927910813)
                            Else
                                DataTools.CurrentCommand = StringTable.GetText(-1927910460) & DataTools.LanguageCodes(4) & StringTable.GetText(-1927910813)
                            End If
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            tableName = StringTable.GetText(-1927910618)
                            DataTools.DropTable(tableName)
                            DataTools.CurrentCommand = StringTable.GetText(-1927910603) & upperTerm & StringTable.GetText(-1927911395)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetText(-1927910971)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            tableName = StringTable.GetText(-1927910618)
                            DataTools.DropTable(tableName)
                            Dim firstTable As DataTable
                            Dim secondTable As DataTable
                            DataTools.CurrentCommand = StringTable.GetText(-1927912520) & DataTools.LanguageCodes(4) & StringTable.GetText(-1927913253)
                            firstTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetText(-1927912520) & secondTerm & StringTable.GetText(-1927913253)
                            secondTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                            Dim firstCount As Long = firstTable.Rows.Count
                            Dim secondCount As Long = secondTable.Rows.Count
                            Dim reportTitle As String = reportName
                            Dim targetPath As String = saveDialog.FileName
                            DataTools.PrepareOutputFile(targetPath)
                            Using writer As StreamWriter = New StreamWriter(saveDialog.FileName, True)
                                writer.WriteLine(StringTable.GetText(-1927913312))
                                writer.WriteLine(StringTable.GetText(-1927913032) & reportTitle & StringTable.GetText(-1927912372))
                                writer.WriteLine(String.Empty)
                                writer.WriteLine(String.Empty)
                                writer.WriteLine(StringTable.GetText(-1927913093) & CStr(Today) & StringTable.GetText(-1927824847) & CStr(TimeOfDay))
                                writer.WriteLine(StringTable.GetText(-1927913175))
                                writer.WriteLine(StringTable.GetText(-1927913156) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetText(-1927911771) & UCase(secondTerm) & StringTable.GetText(-1927911755))
                                writer.WriteLine(StringTable.GetText(-1927913175))
                                writer.WriteLine(StringTable.GetText(-1927913175))
                                writer.WriteLine(New String("-"c, 80))
                                writer.WriteLine(StringTable.GetText(-1927913175))
                                DataTools.CurrentCommand = StringTable.GetText(-1927911059)
                                Dim contextTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                                Dim rowCount As Long = contextTable.Rows.Count
                                For _columnIndex = 0 To CInt(rowCount - 1)
                                    Dim contextText As String = CStr(contextTable.Rows(_columnIndex)(StringTable.GetText(-1927911482)))
                                    writer.WriteLine(StringTable.GetText(-1927913175))
                                    For DetailRowIndex = 0 To CInt(firstCount - 1)
                                        Dim firstPosition As Short = CShort(InStr(1, StringTable.GetText(-1927846139) & UCase(contextText) & StringTable.GetText(-1927846139), StringTable.GetText(-1927846139) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetText(-1927843999), New Object() {firstTable.Rows(DetailRowIndex)(0)}, Nothing, Nothing, Nothing) & StringTable.GetText(-1927846139), CompareMethod.Binary))
                                        If firstPosition > 0 Then
                                            contextText = Strings.Left(contextText, firstPosition - 1) & StringTable.GetText(-1927911467) & Mid(contextText, firstPosition, Len(firstTable.Rows(DetailRowIndex)(0))) & StringTable.GetText(-1927911435) & Mid(contextText, firstPosition + Len(firstTable.Rows(DetailRowIndex)(0)))
                                        End If
                                    Next
                                    For termIndex As Long = 0 To secondCount - 1
                                        Dim secondPosition As Short = CShort(InStr(1, StringTable.GetText(-1927846139) & UCase(contextText) & StringTable.GetText(-1927846139), StringTable.GetText(-1927846139) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetText(-1927843999), New Object() {secondTable.Rows(CInt(termIndex))(0)}, Nothing, Nothing, Nothing) & StringTable.GetText(-1927846139), CompareMethod.Binary))
                                        If secondPosition > 0 Then
                                            contextText = Strings.Left(contextText, secondPosition - 1) & StringTable.GetText(-1927911467) & Mid(contextText, secondPosition, Len(secondTable.Rows(CInt(termIndex))(0))) & StringTable.GetText(-1927911435) & Mid(contextText, secondPosition + Len(secondTable.Rows(CInt(termIndex))(0)))
                                        End If
                                    Next
                                    DataTools.ProcessText(contextText)
                                    Dim contextId As Long = CLng(contextTable.Rows(_columnIndex)(StringTable.GetText(-1927911545)))
                                    DataTools.CurrentCommand = StringTable.GetText(-1927911544) & CStr(contextId) & String.Empty
                                    Dim detailTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                                    rowCount = detailTable.Rows.Count
                                    DataTools.CurrentCommand = StringTable.GetText(-1927909745)
                                    DataTools.ScalarResult = 0
                                    DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                                    Dim scalarValue As Long = DataTools.ScalarResult
                                    If scalarValue > 1 Then
                                        Dim headerLine As String = StringTable.GetText(-1927911577)
                                        If hasContextIds = 1 Then
                                            headerLine = headerLine & StringTable.GetText(-1927911652) & Trim(CStr(contextId)) & StringTable.GetText(-1927912248)
                                        End If
                                        For detailIndex As Long = 0 To rowCount - 1
                                            headerLine = headerLine & StringTable.GetText(-1927912225) & Trim(CStr(detailTable.Rows(CInt(detailIndex))(StringTable.GetText(-1927820605)))) & StringTable.GetText(-1927912248)
                                        Next
                                        writer.WriteLine(headerLine)
                                    End If
                                    writer.WriteLine(StringTable.GetText(-1927913175))
                                    writer.WriteLine(contextText)
                                    writer.WriteLine(StringTable.GetText(-1927913175))
                                Next
                                writer.WriteLine(StringTable.GetText(-1927913175))
                                tableName = StringTable.GetText(-1927912140)
                                DataTools.DropTable(tableName)
                                tableName = StringTable.GetText(-1927810544)
                                DataTools.DropTable(tableName)
                            End Using
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                        End If
                    End If
                Else
                    Dim firstHeader As String = GetResultsGrid().Columns(0).HeaderText.ToString()
                    If firstHeader = StringTable.GetText(-1927909705) Then
                        MsgBox(StringTable.GetText(-1927912071), MsgBoxStyle.OkOnly)
                    Else
                        DataTools.LanguageCodes(4) = Trim(CStr(GetResultsGrid().Rows(e.RowIndex).Cells(0).Value))
                        If DataTools.LanguageCodes(4) = String.Empty Then Exit Sub
                        DataTools.CurrentCommand = StringTable.GetText(-1927909820) & DataTools.LanguageCodes(4) & StringTable.GetText(-1927909813) & DataTools.LanguageCodes(4) & StringTable.GetText(-1927909769)
                        DataTools.ScalarResult = 0
                        DataTools.ReadCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                        If DataTools.ScalarResult < 1 Then
                            MsgBox(StringTable.GetText(-1927909884) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetText(-1927838482), MsgBoxStyle.OkOnly)
                        Else
                            DataTools.Settings(28) = 3
                            DataTools.LanguageCodes(12) = StringTable.GetText(-1927909850)
                            Dim termChartForm As GalleFen.FormTabCharts = New GalleFen.FormTabCharts()
                            termChartForm.ShowDialog()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

#End Region '

End Class
