Imports System.Data.SqlClient

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    Private Sub RefreshResults(ByRef e As String)
        Dim categoryCount As Short
        Dim variableCount As Short
        DataTools.LanguageCodes(4) = e
        DataTools.ProgressStep = 0
        GetHomeToolButton().Enabled = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim targetName, changeVariable, signVariable, scaleVariable As String
        Dim total As Integer
        Dim rowTotal As Integer
        Dim table As DataTable
        Dim adapter As SqlDataAdapter
        Dim entropyTable As DataTable
        Dim exportName As String
        Dim sourceTable As DataTable
        Dim newRow As DataRow
        Dim readError As Exception
        Dim fieldName, tableName As String
        Dim segmentError As Exception

        If DataTools.Parameters(35) = 15 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927866616)
            DataTools.ScalarResult = 0
            DataTools.GetScalarTotal(DataTools.CurrentCommand, DataTools.ScalarResult)
            total = CInt(DataTools.ScalarResult)
        Else
            If DataTools.LanguageCodes(1) = StringTable.GetString(-1927866583) Then
                If DataTools.LanguageCodes(2) <> StringTable.GetString(-1927843111) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927866567)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927867320)
                End If
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927866905)
            End If
            DataTools.ScalarResult = 0
            DataTools.GetScalarCount(DataTools.CurrentCommand, DataTools.ScalarResult)
            total = CInt(DataTools.ScalarResult)
        End If
        DataTools.DropTable(StringTable.GetString(-1927810220))
        DataTools.DropTable(StringTable.GetString(-1927810437))
        DataTools.DropTable(StringTable.GetString(-1927810450))
        DataTools.DropTable(StringTable.GetString(-1927863234))
        If DataTools.LanguageCodes(4) <> String.Empty Then
            targetName = DataTools.LanguageCodes(4)
        Else
            targetName = e
            DataTools.LanguageCodes(4) = targetName
        End If
        DataTools.DropTable(StringTable.GetString(-1927810220))
        DataTools.DropTable(StringTable.GetString(-1927810437))
        targetName = Replace(targetName, "'", "''")
        DataTools.CurrentCommand = StringTable.GetString(-1927818026) & targetName & StringTable.GetString(-1927843274)
        DataTools.ExecuteQuery(DataTools.CurrentCommand)

        signVariable = UCase(DataTools.Messages(1540))
        changeVariable = UCase(DataTools.Messages(1541))
        scaleVariable = UCase(DataTools.Messages(1542))

        If total > 500000 And GetMeasureBox().Text = scaleVariable Then
            MsgBox(StringTable.GetString(-1927818124) & Str(total) & StringTable.GetString(-1927843940) & UCase(DataTools.Messages(1538)) & StringTable.GetString(-1927807222) & GetMeasureBox().Text _
            & StringTable.GetString(-1927843940) & DataTools.Messages(482), MsgBoxStyle.Information, StringTable.GetString(-1927846943))
            GetHomeToolButton().Enabled = False
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Else

            If GetMeasureBox().Text = String.Empty Then
                DataTools.AnalysisMode = 1
                GetMeasureBox().Text = UCase(DataTools.Messages(328))
            End If
            If DataTools.AnalysisMode = 1 Then
                DataTools.DropTable(StringTable.GetString(-1927808762))
                DataTools.CurrentCommand = StringTable.GetString(-1927818233) & targetName & StringTable.GetString(-1927817931) & DataTools.Parameters(48) & StringTable.GetString(-1927816488)
                DataTools.ExecuteQuery(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927816479)
                DataTools.ExecuteQuery(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927816555)
                table = DataTools.GetTable(DataTools.CurrentCommand)
                rowTotal = table.Rows.Count
                Select Case GetMeasureBox().Text
                    Case UCase(DataTools.Messages(328))
                        DataTools.CurrentCommand = StringTable.GetString(-1927816527)
                    Case UCase(DataTools.Messages(364))
                        DataTools.CurrentCommand = StringTable.GetString(-1927816649)
                    Case UCase(DataTools.Messages(602))
                        DataTools.CurrentCommand = StringTable.GetString(-1927816355)
                    Case signVariable
                        DataTools.CurrentCommand = StringTable.GetString(-1927816989)
                    Case changeVariable
                        DataTools.CurrentCommand = StringTable.GetString(-1927817103)
                    Case Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927816821)
                        DataTools.ExecuteQuery(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927816952)
                        Try
                            adapter = New SqlDataAdapter(DataTools.CurrentCommand, DataTools.ConnectionString)
                            sourceTable = New DataTable
                            adapter.Fill(sourceTable)
                            entropyTable = New DataTable
                            entropyTable.Columns.Add(StringTable.GetString(-1927815467), Type.GetType(StringTable.GetString(-1927862110)))
                            entropyTable.Columns.Add(StringTable.GetString(-1927815461), Type.GetType(StringTable.GetString(-1927862185)))
                            entropyTable.Columns.Add(StringTable.GetString(-1927815441), Type.GetType(StringTable.GetString(-1927862110)))
                            entropyTable.Columns.Add(StringTable.GetString(-1927815427), Type.GetType(StringTable.GetString(-1927862185)))
                            entropyTable.Columns.Add(StringTable.GetString(-1927815552), Type.GetType(StringTable.GetString(-1927862185)))
                            entropyTable.Columns.Add(StringTable.GetString(-1927847244), Type.GetType(StringTable.GetString(-1927815541)))
                            For _rowIndex = 0 To sourceTable.Rows.Count - 1
                                newRow = entropyTable.NewRow()
                                newRow(StringTable.GetString(-1927815467)) = sourceTable.Rows(_rowIndex)(StringTable.GetString(-1927815467))
                                newRow(StringTable.GetString(-1927815461)) = sourceTable.Rows(_rowIndex)(StringTable.GetString(-1927815461))
                                newRow(StringTable.GetString(-1927815441)) = sourceTable.Rows(_rowIndex)(StringTable.GetString(-1927815441))
                                newRow(StringTable.GetString(-1927815427)) = sourceTable.Rows(_rowIndex)(StringTable.GetString(-1927815427))
                                newRow(StringTable.GetString(-1927815552)) = sourceTable.Rows(_rowIndex)(StringTable.GetString(-1927815552))
                                newRow(StringTable.GetString(-1927847244)) = (Math.Log(newRow(StringTable.GetString(-1927815461)) / total / (((newRow(StringTable.GetString(-1927815552)) / total) * newRow(StringTable.GetString(-1927815427))) / total))) / Math.Log(2) / -(Math.Log(newRow(StringTable.GetString(-1927815461)) / total) / Math.Log(2))
                                entropyTable.Rows.Add(newRow)
                            Next
                            exportName = StringTable.GetString(-1927810437)
                            DataTools.ExportTableToFile(entropyTable, exportName)
                        Catch readError
                            MessageBox.Show(readError.Message)
                        End Try
                        categoryCount = 15
                End Select
                If categoryCount <> 15 Then
                    DataTools.ExecuteQuery(DataTools.CurrentCommand)
                End If
                DataTools.DropTable(StringTable.GetString(-1927808762))
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927815513) & targetName & StringTable.GetString(-1927866227)
                Try
                    DataTools.ScalarResult = 0
                    DataTools.GetScalarValue(DataTools.CurrentCommand, DataTools.ScalarResult)
                    variableCount = CShort(DataTools.ScalarResult)
                    DataTools.CurrentCommand = StringTable.GetString(-1927815584)
                    DataTools.ScalarResult = 0
                    DataTools.GetScalarCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                    categoryCount = CShort(DataTools.ScalarResult)
                    ExportSignificantPairs(variableCount, categoryCount)
                    tableName = StringTable.GetString(-1927810975)
                    fieldName = StringTable.GetString(-1927815461)
                    If Not DataTools.ColumnExists(tableName, fieldName) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927815620)
                        DataTools.ExecuteQuery(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927815187)
                        DataTools.ExecuteQuery(DataTools.CurrentCommand)
                    End If
                    DataTools.CurrentCommand = StringTable.GetString(-1927815251) & targetName & StringTable.GetString(-1927866227)
                    DataTools.ExecuteQuery(DataTools.CurrentCommand)
                    DataTools.DropTable(StringTable.GetString(-1927816106))
                    DataTools.CurrentCommand = StringTable.GetString(-1927816092)
                    DataTools.ExecuteQuery(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927815845)
                    DataTools.ExecuteQuery(DataTools.CurrentCommand)
                    DataTools.DropTable(StringTable.GetString(-1927816106))
                Catch segmentError
                    MessageBox.Show(segmentError.Message)
                End Try
            End If

            DataTools.CurrentCommand = StringTable.GetString(-1927822702)
            DataTools.RowCountResult = 0
            DataTools.GetRecordCount(DataTools.CurrentCommand, DataTools.RowCountResult)
            If DataTools.RowCountResult < 1 Then
                MsgBox(UCase(DataTools.Messages(1538)) & StringTable.GetString(-1927807222) & GetMeasureBox().Text & StringTable.GetString(-1927843940) & DataTools.Messages(959) & StringTable.GetString(-1927855088) & UCase(DataTools.Messages(322)) &
                StringTable.GetString(-1927822780) & Str(DataTools.Parameters(48)) & StringTable.GetString(-1927843940) & DataTools.Messages(733) & StringTable.GetString(-1927846139) & DataTools.Messages(884) & StringTable.GetString(-1927808203) &
                UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1927808230), MsgBoxStyle.Information, StringTable.GetString(-1927846943))
                GetHomeToolButton().Enabled = False
                GetChart().Visible = False
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Else

                GetHomeToolButton().Enabled = True
                GetCancelButton().Enabled = True
                GetExportButton().Enabled = True

                If DataTools.AnalysisMode = 2 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927822776)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927822447)
                End If
                DataTools.ExecuteQuery(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetString(-1927808195)
                DataTools.RowCountResult = 0
                DataTools.GetRecordCount(DataTools.CurrentCommand, DataTools.RowCountResult)
                If DataTools.RowCountResult < 1 Then
                    MsgBox(UCase(DataTools.Messages(1538)) & StringTable.GetString(-1927807222) & GetMeasureBox().Text & StringTable.GetString(-1927843940) & DataTools.Messages(959) & StringTable.GetString(-1927855088) & UCase(DataTools.Messages(322)) &
                    StringTable.GetString(-1927822780) & Str(DataTools.Parameters(48)) & StringTable.GetString(-1927843940) & DataTools.Messages(733) & StringTable.GetString(-1927846139) & DataTools.Messages(884) & StringTable.GetString(-1927808203) &
                    UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1927808230), MsgBoxStyle.Information, StringTable.GetString(-1927846943))
                    GetHomeToolButton().Enabled = False
                    GetChart().Visible = False
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Else
                    GetHomeToolButton().Enabled = True
                    GetCancelButton().Enabled = True
                    If DataTools.RowCountResult >= 10 Then
                        GetExportButton().Enabled = True
                    Else
                        GetExportButton().Enabled = False
                    End If
                    Dim values(1000) As Double
                    If DataTools.AnalysisMode <> 2 Then ComputeChiSquare(values)
                    DataTools.CurrentCommand = StringTable.GetString(-1927823140)
                    DataTools.ExecuteQuery(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927823216)
                    DataTools.ScalarResult = 0
                    DataTools.GetScalarCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                    RecordCount = CInt(DataTools.ScalarResult)
                    If RecordCount > 20 Then RecordCount = 20
                    DataTools.CurrentCommand = StringTable.GetString(-1927823247) & RecordCount & StringTable.GetString(-1927823357)
                    DataTools.ExecuteQuery(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927823312)
                    DataTools.ExecuteQuery(DataTools.CurrentCommand)
                    Select Case SelectedView
                        Case 1
                            LoadAndPlot()
                        Case 2
                            BuildChart()
                    End Select
                    If SelectedView <> 1 Then
                        BuildChart()
                    End If
                    GetCancelButton().Enabled = True
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                End If
            End If

        End If
    End Sub

    Private Sub HandlePointHotSpot(ByVal e As Object, ByVal args As Gigasoft.ProEssentials.EventArg.PointHotSpotEventArgs) Handles PEtable_6_1.PePointHotSpot
        DataTools.LanguageCodes(4) = _pointLabels(args.PointIndex + 1)
        RefreshResults(DataTools.LanguageCodes(4))
    End Sub

    Private Sub HandleCellClick(ByVal e As Object, ByVal args As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg4.CellClick
        Dim selectedWord As String
        Dim command As String

        If args.RowIndex = -1 Then Exit Sub
        GetSidePanel().Visible = False
        selectedWord = GetWordsGrid().CurrentRow.Cells(0).Value.ToString()
        _selectedName = selectedWord
        GetWordMenu().Items.Item(0).Text = DataTools.Messages(1718) & StringTable.GetString(-1927871654) & UCase(selectedWord)
        DataTools.LanguageCodes(4) = selectedWord
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Select Case DataTools.ViewMode
            Case 1
                If GetModeBox().Text = DataTools.Messages(1309) Then GetModeBox().Text = DataTools.Messages(363)
                RefreshResults(DataTools.LanguageCodes(4))
            Case 2
                GetDetailPanel().Visible = True
                GetDetailLabel().Visible = True
                command = StringTable.GetString(-1927822855)
                DataTools.DropTable(command)
                SubmitEntry(DataTools.LanguageCodes(4))
            Case 3
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If GetModeBox().Text = StringTable.GetString(-1927865801) Then
                    DataTools.FilterFlag = True
                Else
                    DataTools.FilterFlag = False
                End If
                command = StringTable.GetString(-1927850051)
                DataTools.DropTable(command)
                command = StringTable.GetString(-1927866218)
                DataTools.DropTable(command)
                If Strings.Left(GetModeBox().Text, 3) = StringTable.GetString(-1927822965) Then
                    RenderChart()
                Else
                    BuildGraph()
                    ApplyScaleLimits()
                End If
            Case 4
                BuildGraph2()
            Case 5
                UpdateDisplay()
        End Select

    End Sub

End Class
