Imports System.Windows.Forms
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm9
    Inherits Form

    Private Sub BuildChart2()

        Dim pointCount, usedPoints, labelOffset As Integer
        Dim chartObject As Object

        Cursor.Current = Cursors.WaitCursor

        DataTools.CurrentCommand = StringTable.GetString(-1927822947) & Replace(GetFirstWordBox().Text, "'", "''") & StringTable.GetString(-1927823027) & Replace(GetSecondWordBox().Text, "'", "''") & StringTable.GetString(-1927823004)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

        pointCount = 20
        If DataTools.ScalarResult <= 20 Then pointCount = DataTools.ScalarResult

        If pointCount < 1 Then
            MsgBox(DataTools.Messages(344), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
            GetFirstWordBox().Text = String.Empty
            GetSecondWordBox().Text = String.Empty
            DataTools.PairState = 0
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        GetFirstWordBox().Visible = False : GetSecondWordBox().Visible = False : GetChart().Visible = False
        GetChart().PeFunction.Reinitialize() : GetChart().PeFunction.ReinitializeResetImage() : GetChart().PeFunction.Reset()
        Cursor.Current = Cursors.WaitCursor

        Dim firstValues, secondValues, commonValues As Single()
        firstValues = New Single(50) {} : secondValues = New Single(50) {} : commonValues = New Single(50) {}

        For _rowIndex = 1 To 50
            firstValues(_rowIndex) = 0
            secondValues(_rowIndex) = 0
            commonValues(_rowIndex) = 0
            _pointLabels(_rowIndex) = String.Empty
        Next

        Dim adapter As New System.Data.SqlClient.SqlDataAdapter(DataTools.CurrentCommand, DataTools.ConnectionString)
        Dim resultTable As New DataTable : adapter.Fill(resultTable)

        DataTools.LanguageCodes(10) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {resultTable.Rows(0).Item(0)}, Nothing, Nothing, Nothing))

        For _rowIndex = 0 To resultTable.Rows.Count - 1
            _pointLabels(_rowIndex + 1) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {resultTable.Rows(_rowIndex).Item(0)}, Nothing, Nothing, Nothing))
            firstValues(_rowIndex + 1) = resultTable.Rows(_rowIndex).Item(1) - resultTable.Rows(_rowIndex).Item(3)
            secondValues(_rowIndex + 1) = resultTable.Rows(_rowIndex).Item(2) - resultTable.Rows(_rowIndex).Item(3)
            commonValues(_rowIndex + 1) = resultTable.Rows(_rowIndex).Item(3)
        Next

        GetChart().Visible = False
        GetChart().PeFunction.Reinitialize() : GetChart().PeFunction.ReinitializeResetImage() : GetChart().PeFunction.Reset()

        GetChart().PeData.Subsets = 3
        GetChart().PeData.Points = pointCount
        GetChart().PeString.SubsetLabels(0) = StringTable.GetString(-1927821580) & UCase(GetFirstWordBox().Text)
        GetChart().PeString.SubsetLabels(1) = StringTable.GetString(-1927821575)
        GetChart().PeString.SubsetLabels(2) = StringTable.GetString(-1927821684) & UCase(GetSecondWordBox().Text)
        GetChart().Visible = False

        For _rowIndex = 1 To pointCount
            GetChart().PeString.PointLabels(_rowIndex - 1) = _pointLabels(_rowIndex)
            GetChart().PeData.Y(0, _rowIndex - 1) = firstValues(_rowIndex)
            GetChart().PeData.Y(1, _rowIndex - 1) = commonValues(_rowIndex)
            GetChart().PeData.Y(2, _rowIndex - 1) = secondValues(_rowIndex)
        Next

        usedPoints = pointCount
        _statusText = StringTable.GetString(-1927807204)
        chartObject = GetChart() : DataTools.ApplyChartSettings(chartObject) : SetChart(chartObject)

        ChartConfigurator.ApplyDefaultStyle(GetChart())

        GetChart().PeFunction.Reinitialize() : GetChart().PeFunction.ReinitializeResetImage()

        GetChart().PePlot.Method = CType(18, GraphPlottingMethod)
        GetChart().PeLegend.Style = LegendStyle.OneLine
        GetChart().PeLegend.Location = LegendLocation.Top
        GetChart().PeConfigure.ImageAdjustBottom = 50
        GetChart().PeString.XAxisLabel = StringTable.GetString(-1927846139)
        GetChart().PeString.YAxisLabel = StringTable.GetString(-1927846139)
        GetChart().PeColor.QuickStyle = QuickStyle.MediumInset
        GetChart().PeColor.Desk = Color.FromArgb(255, 255, 248, 220)
        GetChart().PeColor.GraphBackground = Color.FromArgb(255, 255, 248, 220)
        GetChart().PeColor.GraphForeground = Color.FromArgb(255, 76, 61, 139)

        Dim menuText As String : menuText = DataTools.Messages(429) & StringTable.GetString(-1927846139) & LCase(DataTools.Messages(601))
        For _rowIndex = 1 To pointCount : menuText = menuText & StringTable.GetString(-1927854615) & _pointLabels(_rowIndex) : Next

        DataTools.CurrentCommand = StringTable.GetString(-1927821679) : DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        Dim firstCount As Integer = DataTools.ScalarResult

        DataTools.CurrentCommand = StringTable.GetString(-1927821697) : DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        Dim secondCount As Integer = DataTools.ScalarResult

        Dim extraMenuText As String = String.Empty

        If firstCount > secondCount Then

            extraMenuText = DataTools.Messages(1456) & StringTable.GetString(-1927846139) & LCase(DataTools.Messages(601))

            Dim extraTable As DataTable : DataTools.CurrentCommand = StringTable.GetString(-1927821363) : extraTable = DataTools.GetTable(DataTools.CurrentCommand)

            For _rowIndex = 1 To extraTable.Rows.Count
                If labelOffset + _rowIndex > 50 Then Exit For
                _pointLabels(labelOffset + _rowIndex) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {extraTable.Rows(_rowIndex - 1).Item(0)}, Nothing, Nothing, Nothing))
                extraMenuText = extraMenuText & StringTable.GetString(-1927854615) & _pointLabels(labelOffset + _rowIndex)
            Next

        End If

        GetChart().PeUserInterface.Menu.CustomMenuText(0) = menuText
        If firstCount > secondCount Then GetChart().PeUserInterface.Menu.CustomMenuText(1) = extraMenuText
        GetChart().PeGrid.LineControl = GridLineControl.YAxis
        GetChart().PeGrid.InFront = False
        GetChart().PeFunction.ReinitializeResetImage()

        Dim graphRect As Rectangle = GetChart().PeFunction.GetRectGraph()
        Dim rectTop As Int16 = graphRect.Top : Dim rectLeft As Int16 = graphRect.Left : Dim rectRight As Int16 = graphRect.Right : Dim rectBottom As Int16 = graphRect.Bottom

        GetChart().PeAnnotation.Table.X = rectRight - 150 : GetChart().PeAnnotation.Table.Y = rectTop + 25
        GetChart().PeUserInterface.HotSpot.Point = True
        GetChart().PeColor.SubsetColors(0) = Color.FromArgb(180, 255, 0, 0)
        GetChart().PeColor.SubsetColors(1) = Color.FromArgb(180, 0, 255, 0)
        GetChart().PeColor.SubsetColors(2) = Color.FromArgb(180, 0, 0, 255)
        GetChart().PeString.MainTitle = UCase(DataTools.Messages(322))
        GetChart().PeFont.SizeTitleCntl = 0.8F
        GetChart().PePlot.Option.GradientBars = 8 : GetChart().PePlot.DataShadows = DataShadows.ThreeDimensional

        If DataTools.ErrorCode = 1 Then
            GetChart().PeGrid.Configure.ManualScaleControlY = ManualScaleControl.Max
            GetChart().PeGrid.Configure.ManualMaxY = 0.999
        End If

        GetChart().PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        GetChart().PeUserInterface.Dialog.PlotCustomization = True
        GetChart().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetChart().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetChart().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetChart().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        GetChart().PeFunction.Reinitialize() : GetChart().Refresh()
        If DataTools.IsDemoMode Then
            GetChart().PeColor.Desk = Color.White : GetChart().PeColor.GraphBackground = Color.White
        End If
        GetWordListView().Visible = False : SidePanel.Visible = False : GetChart().Visible = True
        Cursor.Current = Cursors.Default
        GetExportButton().Enabled = True : GetCancelButton().Enabled = True

        DataTools.LanguageCodes(5) = GetFirstWordBox().Text : DataTools.LanguageCodes(6) = GetSecondWordBox().Text

        If GetChart().Visible = True And Not DataTools.SkipDialog Then
            DataTools.LanguageCodes(8) = StringTable.GetString(-1927821383)
            DataTools.LanguageCodes(5) = GetFirstWordBox().Text : DataTools.LanguageCodes(6) = GetSecondWordBox().Text
            My.Forms.AnnotationDetailsDialog.Height = 250 : My.Forms.AnnotationDetailsDialog.GetNotesBox().Height = 200
            Dim notesDialog As New AnnotationDetailsDialog : notesDialog.ShowDialog() : notesDialog.Close() : notesDialog.Dispose()
            If DataTools.LanguageCodes(8) = StringTable.GetString(-1927821490) Then ShowAnnotatedResults() : DataTools.LanguageCodes(8) = StringTable.GetString(-1927821475)
            DataTools.LanguageCodes(10) = String.Empty : DataTools.LanguageCodes(8) = String.Empty
        Else
            DataTools.SkipDialog = False
        End If

    End Sub

    Private Sub HandleCommandClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasureBox.SelectedIndexChanged

        If DataTools.ErrorCode = 1111 Then DataTools.ErrorCode = 0 : Exit Sub

        If DataTools.EventsEnabled = False Or MeasureBox.Text = DataTools.LanguageCodes(5) Then Exit Sub

        If DataTools.AnalysisMode = 3 Then

            If MeasureBox.Text <> _labels(1) Then GetResultsGrid().Dock = DockStyle.Fill : GetPreviewBrowser().Visible = False
            If MeasureBox.Text = _labels(1) Then
                RunMainAction(Me, New System.EventArgs())
            ElseIf MeasureBox.Text = _labels(12) Then
                LoadReportTable() : Exit Sub
            ElseIf MeasureBox.Text = _labels(4) Then
                FormatResultGrid(_labels(8)) : Exit Sub
            ElseIf MeasureBox.Text = _labels(5) Then
                BuildReportData2()
            ElseIf MeasureBox.Text = _labels(2) Then
                LoadHighlightedGrid()
            ElseIf MeasureBox.Text = _labels(3) Then
                RunAnalysis(Me, New System.EventArgs())
            ElseIf MeasureBox.Text = _labels(6) Then
                ExportToFile3()
            ElseIf MeasureBox.Text = _labels(9) Then
                If DataTools.PendingJobs <> 0 Then MsgBox(StringTable.GetString(-1927821469)) : Exit Sub
                FormatGridValues() : Exit Sub
            ElseIf MeasureBox.Text = _labels(13) Then
                LoadDetailPage()
            ElseIf MeasureBox.Text = _labels(16) Then
                LoadChartData()
            End If

            If DataTools.ErrorCode = 1111 Then
                DataTools.ErrorCode = 0 : Exit Sub
            Else
                GetSecondChart().Visible = False : GetSidePanel().Visible = True : Exit Sub
            End If

        End If

        If DataTools.LanguageCodes(5) = MeasureBox.Text And DataTools.LanguageCodes(7) = GetDisplayBox().Text Then DataTools.StateFlags(25) = 0 Else DataTools.StateFlags(25) = 5

        If Strings.Left(MeasureBox.Text, 2) = StringTable.GetString(-1927821544) Then

            DataTools.CurrentCommand = StringTable.GetString(-1927866208) : DataTools.CountResult = 0 : DataTools.ExecuteCount(DataTools.CurrentCommand, DataTools.CountResult)
            Dim wordCount As Integer = DataTools.CountResult

            If wordCount < 50 Then MsgBox(Strings.Left(DataTools.Messages(1306), Len(DataTools.Messages(1306)) - 8) & StringTable.GetString(-1927821535) & DataTools.Messages(630) & Str(wordCount) & StringTable.GetString(-1927821506) & DataTools.Messages(672), MsgBoxStyle.Information, StringTable.GetString(-1927846943)) : Exit Sub

            If wordCount > 3000 Then MsgBox(DataTools.Messages(699) & Str(3000) & DataTools.Messages(76), MsgBoxStyle.Exclamation, DataTools.Messages(772) & Str(wordCount) & StringTable.GetString(-1927822137)) : Exit Sub

            DataTools.ClusterState = 2 : Dim queryKey As String : queryKey = StringTable.GetString(-1927865075)
            Dim existsFlag As Int16
            existsFlag = IIf(DataTools.TableExists(queryKey), 1, 0)
            If Not existsFlag = 1 Then

                Cursor.Current = Cursors.WaitCursor

                DataTools.CurrentCommand = StringTable.GetString(-1927866208) : DataTools.CountResult = 0 : DataTools.ExecuteCount(DataTools.CurrentCommand, DataTools.CountResult)
                Dim matrixSize As Integer = DataTools.CountResult : Dim gridRows As Integer = GetWordsGrid().RowCount
                Cursor.Current = Cursors.WaitCursor

                Dim distanceScale As Single
                Dim coordinates(,) As Double
                ReDim DataTools.DistanceMatrix(matrixSize, matrixSize) : Dim workMatrix(matrixSize, matrixSize) As Double
                queryKey = UCase(MeasureBox.Text)
                ReportExporter.BuildDistanceMatrix(queryKey, distanceScale, coordinates, DataTools.DistanceMatrix)
                DataTools.StateFlags(38) = 38
                ReportExporter.RunClustering(distanceScale, coordinates, DataTools.DistanceMatrix, workMatrix, DataTools.ClusterMethod)
                DataTools.StateFlags(38) = 0
                My.Forms.ProgressForm.Close()
                MsgBox(DataTools.Messages(1551) & StringTable.GetString(-1927871041) & UCase(DataTools.LanguageCodes(4)), MsgBoxStyle.Information, StringTable.GetString(-1927846943))
            End If
        Else
            DataTools.ClusterState = 1
        End If

        DataTools.EventsEnabled = False
        GetDisplayBox().Items.Clear()
        GetDisplayBox().Items.Add(DataTools.Messages(363)) : GetDisplayBox().Items.Add(MeasureBox.Text) : GetDisplayBox().Items.Add(UCase(DataTools.Messages(322))) : GetDisplayBox().Items.Add(DataTools.Messages(1309))
        DataTools.StateFlags(47) = 33
        If Not GetSecondChart().Visible Then
            Dim subsetColor As Color : subsetColor = GetChart().PeColor.SubsetColors(1)
            If subsetColor.Equals(Color.FromArgb(100, 173, 255, 47)) Then GetDisplayBox().Text = MeasureBox.Text Else GetDisplayBox().Text = UCase(DataTools.Messages(322))
        Else
            GetDisplayBox().Text = DataTools.Messages(363)
        End If

        DataTools.EventsEnabled = True

        If DataTools.ClusterState = 3 Then DataTools.ClusterState = 1 : Exit Sub
        RefreshResults(DataTools.LanguageCodes(4))

    End Sub

End Class
