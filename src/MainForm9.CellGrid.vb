Imports Microsoft.VisualBasic.CompilerServices
Imports Gigasoft.ProEssentials.EventArg

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form


    Private Sub BuildChartData(ByRef selectedUnit As String)

        DataTools.CommandText = StringTable.GetText(-1927832913) & selectedUnit & StringTable.GetText(-1927866227)

        Dim unitsTable As DataTable
        Dim firstRank As Int16
        Dim unitNames() As String
        Dim totalRows, unitCount As Int32
        Dim reportText As String
        Dim exampleCount As Int32
        Dim tableName As String
        Dim rankCount As Int32
        Dim sources(), targets() As Int32
        Dim maxValue As Int32
        Dim unitRanks() As Int32
        Dim filePath As String

        Dim firstTable As DataTable = DataTools.GetTable(DataTools.CommandText)
        firstRank = CShort(firstTable.Rows(0).Item(0))

        Dim rankTable, linkTable, unitsSource As DataTable
        Dim unitTotal As Int32
        Dim grid As CellGrid
        Dim newRow As Data.DataRow

        DataTools.DropTable(StringTable.GetText(-1927833084))

        DataTools.CommandText = StringTable.GetText(-1927833078) & firstRank & StringTable.GetText(-1927832586)
        DataTools.Execute(DataTools.CommandText)

        DataTools.CommandText = StringTable.GetText(-1927832676)
        DataTools.Execute(DataTools.CommandText)

        DataTools.CommandText = StringTable.GetText(-1927832751)
        DataTools.ProbeSize = 0
        DataTools.ReadScalar(DataTools.CommandText, DataTools.ProbeSize)

        DataTools.DropTable(StringTable.GetText(-1927832829))

        DataTools.CommandText = StringTable.GetText(-1927832814)
        unitsSource = DataTools.GetTable(DataTools.CommandText)

        DataTools.CommandText = StringTable.GetText(-1927833372)
        DataTools.Execute(DataTools.CommandText)

        unitsTable = New DataTable
        unitsTable.Columns.Add(StringTable.GetText(-1927833443))
        unitsTable.Columns.Add(StringTable.GetText(-1927833438))

        For _rowIndex = 0 To unitsSource.Rows.Count - 1

            newRow = unitsTable.NewRow

            newRow.Item(StringTable.GetText(-1927833443)) = unitsSource.Rows(_rowIndex)(0)
            newRow.Item(StringTable.GetText(-1927833438)) = _rowIndex + 1 + DataTools.ProbeSize

            unitsTable.Rows.Add(newRow)

        Next

        tableName = StringTable.GetText(-1927832829)
        DataTools.SaveTable(unitsTable, tableName)

        DataTools.CommandText = StringTable.GetText(-1927833417)
        DataTools.Execute(DataTools.CommandText)

        DataTools.CommandText = StringTable.GetText(-1927833548)
        DataTools.ProbeSize = 0
        DataTools.ReadScalar(DataTools.CommandText, DataTools.ProbeSize)
        DataTools.ProbeSize += 1

        DataTools.CommandText = StringTable.GetText(-1927833114) & DataTools.ProbeSize & ""
        DataTools.Execute(DataTools.CommandText)

        DataTools.CommandText = StringTable.GetText(-1927833204)
        exampleCount = 0
        DataTools.ReadScalar(DataTools.CommandText, exampleCount)

        DataTools.CommandText = StringTable.GetText(-1927833166)
        maxValue = 0
        DataTools.ReadMaxValue(DataTools.CommandText, maxValue)

        DataTools.DropTable(StringTable.GetText(-1927832829))

        DataTools.CommandText = StringTable.GetText(-1927833239)
        totalRows = 0
        DataTools.ReadScalar(DataTools.CommandText, totalRows)

        DataTools.CommandText = StringTable.GetText(-1927833299)
        DataTools.ProbeSize = 0
        DataTools.ReadCount(DataTools.CommandText, DataTools.ProbeSize)
        unitTotal = CInt(DataTools.ProbeSize)
        unitCount = unitTotal

        ReDim unitNames(unitCount)
        ReDim unitRanks(unitCount)

        DataTools.CommandText = StringTable.GetText(-1927831864)
        rankTable = DataTools.GetTable(DataTools.CommandText)

        For _rowIndex = 0 To rankTable.Rows.Count - 1

            unitNames(_rowIndex + 1) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetText(-1927843999), New Object() {rankTable.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing))
            unitRanks(_rowIndex + 1) = CInt(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetText(-1927843999), New Object() {rankTable.Rows(_rowIndex)(1)}, Nothing, Nothing, Nothing))

        Next

        rankCount = totalRows - unitCount

        ReDim sources(totalRows)
        ReDim targets(totalRows)

        DataTools.SelectionIndex = 250
        DataTools.ImportCode = CShort(rankCount + 1)

        grid = New CellGrid(unitCount, unitNames, unitRanks)

        DataTools.SelectionIndex = 0
        DataTools.ImportCode = 0

        reportText = String.Empty

        DataTools.CommandText = StringTable.GetText(-1927831916)
        linkTable = DataTools.GetTable(DataTools.CommandText)

        For _rowIndex = 0 To linkTable.Rows.Count - 1

            For _columnIndex = 0 To linkTable.Columns.Count - 1

                sources(CInt(linkTable.Rows(_rowIndex)(_columnIndex) - 1)) = CInt(linkTable.Rows(_rowIndex)(_columnIndex))

                If _columnIndex <= linkTable.Columns.Count - 2 Then
                    targets(CInt(linkTable.Rows(_rowIndex)(_columnIndex) - 1)) = CInt(linkTable.Rows(_rowIndex)(_columnIndex + 1))
                End If

            Next

        Next

        sources(totalRows) = totalRows + 1

        For _rowIndex = 1 To targets.Length - 1

            If targets(_rowIndex) = 0 Then
                targets(_rowIndex) = totalRows + 1
            End If

        Next

        targets(totalRows) = 0

        Try

            For _rowIndex = 0 To totalRows
                grid.SetValue(sources(_rowIndex), targets(_rowIndex))
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        DataTools.ExportBuffer = String.Empty

        filePath = DataTools.DataFolder & StringTable.GetText(-1927831969)
        DataTools.ReleaseFile(filePath)
        grid.Save(filePath)
        DataTools.ReleaseFile(filePath)

        DataTools.ReportTitle = StringTable.GetText(-1927831951) & UCase(DataTools.LicenseKey) & _
                                StringTable.GetText(-1927832063) & Str(firstRank + 1) & _
                                StringTable.GetText(-1927831607) & Str(exampleCount) & _
                                StringTable.GetText(-1927831578) & Str(maxValue) & _
                                StringTable.GetText(-1927831558) & Str(maxValue) & _
                                StringTable.GetText(-1927831629) & UCase(selectedUnit) & _
                                StringTable.GetText(-1927831721)

        DataTools.ShowReport(selectedUnit)

        DataTools.DropTable(StringTable.GetText(-1927833084))

    End Sub

    Private Sub OnCellContextMenuStripNeeded(ByVal sender As System.Object, _
                 ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles ResultsGrid.CellContextMenuStripNeeded

    End Sub

    Private Sub PaintGradientCell(ByVal sender As System.Object, _
                 ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles ResultsGrid.CellPainting

        Dim gradientBrush As Drawing2D.LinearGradientBrush
        Dim maxValue As Int32
        Dim barBounds As Rectangle
        Dim cellValue As Int32

        If _labels(16) <> StringTable.GetText(-1927831720) AndAlso _
            (DataTools.AnalysisType <> 3 OrElse _
               MeasureBox.Text <> _labels(4)) Then

        ElseIf e.RowIndex < 0 Then

        ElseIf e.ColumnIndex < 0 Then

        ElseIf GetResultsGrid().Rows(e.RowIndex).IsNewRow Then

        ElseIf GetResultsGrid().Columns(e.ColumnIndex).Name = StringTable.GetText(-1927834351) Then

            e.Handled = True

            maxValue = CInt(Aggregate row In GetResultsGrid().Rows.Cast(Of DataGridViewRow)() Into Max(CInt(row.Cells(e.ColumnIndex - 1).Value)))
            cellValue = CInt(GetResultsGrid().Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value)

            barBounds = e.CellBounds
            barBounds.Width = CInt(barBounds.Width * cellValue / maxValue)

            If barBounds.Width > 0 Then
                gradientBrush = New Drawing2D.LinearGradientBrush(barBounds, Color.WhiteSmoke, Color.Blue, 90.0F)
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                e.Graphics.FillRectangle(gradientBrush, barBounds)
            End If

        End If

    End Sub

    Private Sub ShowContextMenu(ByVal sender As System.Object, ByVal e As MouseEventArgs) Handles dg4.MouseClick

        GetWordMenu().Show(CType(sender, Control), e.Location)

    End Sub

    Private Sub ExecuteAction(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) Handles ChartButton.Click

        Dim rowTotal As Long
        Dim dialog As SelectionDialog
        Dim resultTable As DataTable
        Dim tableName As String

        If DataTools.AnalysisType = 3 Then

            DataTools.Values(1) = DataTools.Values(1)

            If DataTools.Values(1) = String.Empty Then
                DataTools.ReportTitle = StringTable.GetText(-1927831951) & UCase(DataTools.LicenseKey) & StringTable.GetText(-1927831699) & DataTools.Values(4)
            Else
                DataTools.ReportTitle = StringTable.GetText(-1927831951) & UCase(DataTools.LicenseKey) & StringTable.GetText(-1927843113) & DataTools.Values(3) & StringTable.GetText(-1927831699) & DataTools.Values(3)
            End If

            DataTools.Values(20) = String.Empty

            tableName = StringTable.GetText(-1927868738)

            If DataTools.TableExists(tableName) Then

                DataTools.CommandText = StringTable.GetText(-1927831805)

                DataTools.ItemCount = 0
                DataTools.ReadMaxValue(DataTools.CommandText, DataTools.ItemCount)

                DataTools.Values(20) = String.Empty

                dialog = New SelectionDialog
                dialog.ShowDialog()

                If DataTools.ImportCode = 3 Then
                    Exit Sub
                End If

                DataTools.SelectionIndex = CShort(Val(Strings.Left(DataTools.Values(19), 2)))
                DataTools.Values(19) = String.Empty
                DataTools.SelectionIndex -= 1

                If DataTools.SelectionIndex >= 0 Then
                    DataTools.CommandText = StringTable.GetText(-1927832384) & DataTools.SelectionIndex & StringTable.GetText(-1927832326)
                    resultTable = DataTools.GetTable(DataTools.CommandText)
                    DataTools.Values(20) = CStr(resultTable.Rows(0).Item(0))
                End If

                DataTools.SelectionIndex = 0

            End If

            My.Forms.ExportForm.ShowDialog()

            DataTools.CurrentStep = 3
            DataTools.Values(20) = String.Empty

        Else

            DataTools.CommandText = StringTable.GetText(-1927832429)
            DataTools.ProbeSize = 0
            DataTools.ReadCount(DataTools.CommandText, DataTools.ProbeSize)
            rowTotal = DataTools.ProbeSize

            If rowTotal < 1 Or DataTools.Values(5) = String.Empty Or DataTools.Values(6) = String.Empty Then

                MsgBox(StringTable.GetText(-1927832509), MsgBoxStyle.OkOnly, Nothing)

            Else

                Cursor.Current = Cursors.WaitCursor

                DataTools.Values(11) = DataTools.Values(8)
                DataTools.Values(8) = StringTable.GetText(-1927832476)

                My.Forms.AnnotationDetailsDialog.Height = 250
                My.Forms.AnnotationDetailsDialog.GetContentPanel().Height = 200

                My.Forms.AnnotationDetailsDialog.ShowDialog()
                My.Forms.AnnotationDetailsDialog.Close()

                DataTools.Values(8) = DataTools.Values(11)
                DataTools.Values(11) = String.Empty

                Cursor.Current = Cursors.Default

            End If

        End If

    End Sub

    Private Sub OnRefreshRequested(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshGraph.Click

        BuildChart2()

    End Sub

    Private Sub HandleAnnotationHotSpot(ByVal sender As System.Object, ByVal e As GraphAnnotHotSpotEventArgs) Handles ScatterChart.PeGraphAnnotHotSpot, AxPE1.PeGraphAnnotHotSpot, PeFunction1.PeGraphAnnotHotSpot, Pegasus.PeGraphAnnotHotSpot, PeX.PeGraphAnnotHotSpot, hl01.PeGraphAnnotHotSpot, GridG.PeGraphAnnotHotSpot

        Dim details As AnnotationDetailsDialog
        Dim detailsTable As DataTable

        If DataTools.AnalysisType = 2 Then

        ElseIf DataTools.AnalysisType = 3 And _
                    (GetModeSelector().Text = StringTable.GetText(-1927865801) Or _
                     GetModeSelector().Text = _labels(15)) Then

        ElseIf DataTools.AnalysisType = 3 And _
                    GetModeSelector().Text = DataTools.MessageTexts(1309) Then

        ElseIf DataTools.AnalysisType = 5 Then

        ElseIf DataTools.AnalysisType = 4 And _
                    Not IsLoaded Then

            Cursor.Current = Cursors.WaitCursor

            If DataTools.AnalysisType = 4 And Not (DataTools.DisplayMode = 1) Then

                DataTools.Values(4) = AnnotationTexts(e.AnnotationIndex + 1)

                DataTools.Values(8) = StringTable.GetText(-1927834057)

                DataTools.Values(10) = DataTools.Values(4)

                If DataTools.Values(10) = String.Empty Then
                    Exit Sub
                End If

                details = New AnnotationDetailsDialog
                details.ShowDialog()

                If DataTools.ImportCode = 622 Then

                    DataTools.CommandText = StringTable.GetText(-1927834053)
                    detailsTable = DataTools.GetTable(DataTools.CommandText)

                    WordsGrid.DataSource = Nothing
                    WordsGrid.Rows.Clear()

                    WordsGrid.DataSource = detailsTable

                    WordsGrid.Columns(0).Width = CInt(WordsGrid.Width * 75 / 100)
                    WordsGrid.Columns(1).Width = CInt(WordsGrid.Width * 20 / 100)

                    WordsGrid.Columns(0).ReadOnly = True
                    WordsGrid.Columns(1).ReadOnly = True

                    WordsGrid.Columns(0).DefaultCellStyle.Alignment = _
                                 DataGridViewContentAlignment.MiddleLeft

                    WordsGrid.Columns(1).DefaultCellStyle.Alignment = _
                                DataGridViewContentAlignment.MiddleRight

                    WordsGrid.Cursor = Cursors.Hand

                    If DataTools.SelectionIndex = 98 Then

                        DataTools.Values(6) = DataTools.Values(12)

                        BuildGraph2()
                    Else
                        HandleModeChanged(GetModeSelector(), New EventArgs)
                    End If

                End If

                DataTools.Values(10) = String.Empty
                DataTools.Values(6) = DataTools.Values(12)
                DataTools.Values(12) = String.Empty
                DataTools.Values(11) = String.Empty

                DataTools.Values(8) = String.Empty

                GetAnnotationGraph().PeAnnotation.Graph.Moveable = False

            End If

            Cursor.Current = Cursors.Default

        Else

            DataTools.Values(4) = AnnotationTexts(e.AnnotationIndex)

            If e.DoubleClick Then

                Select Case DataTools.AnalysisType

                    Case Is < 3

                        DataTools.SelectionIndex = 88
                        ApplyMainTitle(Me, New EventArgs())
                        DataTools.SelectionIndex = 0

                    Case 3

                        If GetModeSelector().Text = StringTable.GetText(-1927865801) Or _
                           GetModeSelector().Text = _labels(15) Then

                            RenderChart()

                        ElseIf GetModeSelector().Text = UCase(DataTools.MessageTexts(796)) Or _
                               GetModeSelector().Text = UCase(DataTools.MessageTexts(890)) Then

                            BuildGraph()
                            ApplyScaleLimits()

                        End If

                    Case 4
                        BuildGraph2()

                End Select

            End If

        End If

    End Sub

End Class
