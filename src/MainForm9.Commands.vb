' Handles the main form's command button and two computations: a two-dimensional map built from
' pairwise link strengths, and a list of strongly connected node pairs. The button handler picks a
' path from DataTools.AnalysisMode and the current ModeBox text. The routines it calls pass their
' inputs and results through shared DataTools fields (LanguageCodes, ItemCount, DialogMode,
' ErrorCode, ScalarResult, CurrentCommand) rather than through parameters. Selection dialogs are
' modal, so the fields they set are read only after ShowDialog returns. Each result table is
' dropped before DataTools.ExportTableToFile writes it again.
Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

#Region "Private variables"

    ''' <summary>
    ''' Shared, so it is set once per process and not once per form instance; it guards the one-time
    ''' multiply of DataTools.ScaleFactor in BuildSammonCoordinates.
    ''' </summary>
    Private Shared _scaleFactorApplied As Boolean

#End Region

#Region "Commands"

    ''' <summary>
    ''' Nothing runs until a project is loaded. In mode 3 the branch depends on which label ModeBox
    ''' shows, mode 2 needs some input text, and every other mode goes through the Select Case on
    ''' ModeBox text.
    ''' </summary>
    Private Sub HandleButtonClick(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) _
                                  Handles OpenButton.Click

        Dim chartsForm As GalleFen.FormTabCharts
        Dim savedLanguage As String
        Dim savedCount As Integer
        Dim chartSelector As SelectionDialog
        Dim chartItems As DataTable
        Dim rebuildAll As Boolean
        Dim treeSelector As SelectionDialog
        Dim treeItems As DataTable
        Dim treeLevel As String
        Dim treeLevelTable As DataTable
        Dim reportSelector As SelectionDialog
        Dim reportItems As DataTable
        Dim exportAll As Boolean
        Dim reportLevel As String
        Dim reportLevelTable As DataTable

        If DataTools.ProjectLoaded Then

            Cursor.Current = Cursors.WaitCursor

            ' The operator is And, not AndAlso, so the ModeBox comparison is evaluated even when
            ' AnalysisMode is not 3.
            If DataTools.AnalysisMode = 3 And ModeBox.Text = UCase(_labels(11)) Then

                If Not DataTools.TableExists(StringTable.GetString(-1927865448)) Then
                    PrepareData()
                End If
                ' LanguageCodes(12) and ItemCount are saved here and overwritten for the modal
                ' charts form, then restored after ShowDialog returns, so later commands see the
                ' old values.
                savedLanguage = DataTools.LanguageCodes(12)
                savedCount = DataTools.ItemCount
                DataTools.LanguageCodes(12) = StringTable.GetString(-1927865431)
                DataTools.CurrentCommand = StringTable.GetString(-1927865532)
                DataTools.ScalarResult = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                ' CShort throws an OverflowException if the scalar count is above 32767.
                DataTools.ItemCount = CShort(DataTools.ScalarResult)
                DataTools.ScalarResult = 0
                chartsForm = New GalleFen.FormTabCharts()
                chartsForm.ShowDialog()
                DataTools.LanguageCodes(12) = savedLanguage
                DataTools.ItemCount = CShort(savedCount)
                ' This sets ModeBox to the exact text the next branch tests for, so the next click
                ' opens the chart selection dialog.
                ModeBox.Text = DataTools.Messages(1309)
                Cursor.Current = Cursors.Default

            ElseIf DataTools.AnalysisMode = 3 And ModeBox.Text = DataTools.Messages(1309) Then

                DataTools.LanguageCodes(20) = String.Empty
                DataTools.CurrentCommand = StringTable.GetString(-1927865502)
                chartItems = DataTools.QueryTable(DataTools.CurrentCommand)
                DataTools.ItemCount = CShort(chartItems.Rows.Count)
                ' The SelectionDialog reads DialogMode and ItemCount when it opens. After it
                ' closes, ErrorCode 3 resets both fields and nothing is drawn. A non-empty
                ' LanguageCodes(19) leads to the map for that selection. Otherwise the default
                ' chart is built.
                DataTools.DialogMode = 335
                chartSelector = New SelectionDialog()
                chartSelector.ShowDialog()
                If DataTools.ErrorCode = 3 Then
                    DataTools.DialogMode = 0
                    DataTools.ItemCount = 0
                ElseIf DataTools.LanguageCodes(19) <> String.Empty Then
                    BuildSammonCoordinates()
                Else
                    DataTools.ItemCount = 0
                    DataTools.DialogMode = 0
                    DataTools.UseDefaultSelection = True
                    DataTools.LanguageCodes(7) = StringTable.GetString(-1927844008)
                    BuildChart3()
                End If

            ElseIf DataTools.AnalysisMode = 3 And ModeBox.Text = UCase(_labels(7)) Then

                DataTools.CurrentCommand = StringTable.GetString(-1927865562)
                DataTools.ScalarResult = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                rebuildAll = False
                ' With a count at or below 550, the tree tables are all rebuilt without asking.
                ' For example, 550 rebuilds at once, while 551 opens the selection dialog first.
                If DataTools.ScalarResult <= 550 Then
                    rebuildAll = True
                    DataTools.ScalarResult = 0
                    ReportExporter.RebuildTreeTables(rebuildAll)
                Else
                    DataTools.LanguageCodes(20) = String.Empty
                    DataTools.CurrentCommand = StringTable.GetString(-1927865502)
                    treeItems = DataTools.QueryTable(DataTools.CurrentCommand)
                    DataTools.ItemCount = CShort(treeItems.Rows.Count)
                    DataTools.DialogMode = 332
                    treeSelector = New SelectionDialog()
                    treeSelector.ShowDialog()
                    If DataTools.ErrorCode = 3 Then
                        DataTools.DialogMode = 0
                        DataTools.ItemCount = 0
                    Else
                        If DataTools.LanguageCodes(19) <> String.Empty Then
                            DataTools.ItemCount = 0
                            rebuildAll = False
                            ' Single quotes in the selection are doubled so it stays one SQL
                            ' string literal, for example O'Hara becomes O''Hara.
                            DataTools.CurrentCommand = StringTable.GetString(-1927866162) & Replace(DataTools.LanguageCodes(19), "'", "''") & StringTable.GetString(-1927866227)
                            treeLevelTable = DataTools.QueryTable(DataTools.CurrentCommand)
                            ' The first two characters of the first cell give a level, and
                            ' DialogMode is set to one less than it. For example, "05x" gives
                            ' "05", then 5, then DialogMode 4. Non-numeric text gives Val 0 and so
                            ' -1, and an empty result table makes Rows(0) throw.
                            treeLevel = Microsoft.VisualBasic.Left(CStr(treeLevelTable.Rows(0)(0)), 2)
                            DataTools.DialogMode = CShort(Val(treeLevel))
                            DataTools.DialogMode = CShort(DataTools.DialogMode - 1)
                            ' The selection is cleared so that a later command does not pick up a
                            ' stale choice.
                            DataTools.LanguageCodes(19) = String.Empty
                        Else
                            DataTools.ItemCount = 0
                            rebuildAll = True
                        End If
                        ReportExporter.RebuildTreeTables(rebuildAll)
                    End If
                End If

            ElseIf DataTools.AnalysisMode = 3 And ModeBox.Text = UCase(_labels(10)) Then

                DataTools.CurrentCommand = StringTable.GetString(-1927865562)
                DataTools.ScalarResult = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                exportAll = False
                DataTools.LanguageCodes(20) = String.Empty
                DataTools.CurrentCommand = StringTable.GetString(-1927865502)
                reportItems = DataTools.QueryTable(DataTools.CurrentCommand)
                DataTools.ItemCount = CShort(reportItems.Rows.Count)
                DataTools.DialogMode = 333
                reportSelector = New SelectionDialog()
                reportSelector.ShowDialog()
                If DataTools.ErrorCode = 3 Then
                    DataTools.DialogMode = 0
                    DataTools.ItemCount = 0
                Else
                    If DataTools.LanguageCodes(19) <> String.Empty Then
                        DataTools.ItemCount = 0
                        exportAll = False
                        ' Same selection-to-level steps as in the tree branch, here feeding
                        ' ReportExporter.ExportReport with exportAll left False.
                        DataTools.CurrentCommand = StringTable.GetString(-1927866162) & Replace(DataTools.LanguageCodes(19), "'", "''") & StringTable.GetString(-1927866227)
                        reportLevelTable = DataTools.QueryTable(DataTools.CurrentCommand)
                        reportLevel = Microsoft.VisualBasic.Left(CStr(reportLevelTable.Rows(0)(0)), 2)
                        DataTools.DialogMode = CShort(Val(reportLevel))
                        DataTools.DialogMode = CShort(DataTools.DialogMode - 1)
                        DataTools.LanguageCodes(19) = String.Empty
                    Else
                        DataTools.ItemCount = 0
                        exportAll = True
                    End If
                    ReportExporter.ExportReport(exportAll)
                End If

            ElseIf DataTools.AnalysisMode = 2 Then

                ' Mode 2 runs only when at least one of the two inputs has text. Messages(595) in
                ' ModeBox picks the chart, and any other text loads the analysis.
                If GetFirstInput().Text <> String.Empty Or GetSecondInput().Text <> String.Empty Then
                    If ModeBox.Text = DataTools.Messages(595) Then
                        BuildChart2()
                    Else
                        LoadAnalysis()
                    End If
                End If

            Else

                ' Case expressions are evaluated at runtime and tried in order, so if two texts
                ' are equal the earlier case wins. Most cases compare against upper-cased text,
                ' but _labels(15) and Messages(363) and (1309) are compared as they are.
                Select Case ModeBox.Text

                    Case DataTools.Messages(363)
                        SelectedView = 1
                        LoadAndPlot()

                    Case UCase(MeasureBox.Text)
                        SelectedView = 2
                        ShowDefaultChart()

                    Case UCase(DataTools.Messages(322))
                        SelectedView = 3
                        ShowDefaultChart()

                    Case UCase(DataTools.Messages(796))
                        ScaleMode = 1
                        BuildGraph()

                    Case UCase(DataTools.Messages(890))
                        ScaleMode = 2
                        BuildGraph()

                    Case UCase(StringTable.GetString(-1927865801))
                        ' The output table is dropped before rendering or exporting so the
                        ' routines rebuild it. DetailedOutput is the only difference between this
                        ' case and the _labels(15) case.
                        DataTools.DropTable(StringTable.GetString(-1927866218))
                        DataTools.DetailedOutput = True
                        RenderChart()

                    Case UCase(StringTable.GetString(-1927865407))
                        DataTools.DropTable(StringTable.GetString(-1927866218))
                        DataTools.DetailedOutput = True
                        ExportToFile2()

                    Case _labels(15)
                        DataTools.DropTable(StringTable.GetString(-1927866218))
                        DataTools.DetailedOutput = False
                        RenderChart()

                    Case DataTools.Messages(1309)
                        ' Only AnalysisMode 1 does anything for this text. In other modes the case
                        ' falls through to just hiding the side panel.
                        If DataTools.AnalysisMode = 1 Then
                            DataTools.DropTable(StringTable.GetString(-1927850051))
                            DataTools.CurrentCommand = StringTable.GetString(-1927866208)
                            DataTools.ScalarResult = 0
                            DataTools.CountRecords(DataTools.CurrentCommand, DataTools.ScalarResult)
                            ' Fewer than 50 records stops with a message. For example, 49 stops
                            ' and 50 continues. Exit Sub also skips hiding the side panel below.
                            If DataTools.ScalarResult < 50 Then
                                MsgBox(StringTable.GetString(-1927866296) & Str(DataTools.ScalarResult) & StringTable.GetString(-1927866355), MsgBoxStyle.OkOnly)
                                Exit Sub
                            End If
                            Cursor.Current = Cursors.WaitCursor
                            ' The analysis runs only when its result table is missing, so an
                            ' existing table is reused as it is.
                            If Not DataTools.TableExists(StringTable.GetString(-1927866340)) Then
                                ReportExporter.RunAnalysis()
                            End If
                            ShowResults()
                            Cursor.Current = Cursors.Default
                        End If

                    Case Else
                        SelectedView = 1
                        LoadAndPlot()

                End Select

                ' Reached after every Select case, including Case Else, unless the record check
                ' above exited.
                GetSidePanel().Visible = False
                Cursor.Current = Cursors.Default

            End If

        End If

    End Sub

#End Region

#Region "Sammon map"

    ''' <summary>
    ''' Besides being called from the button handler, this also runs on the form's Load event
    ''' through Handles MyBase.Load. It reads the selection from LanguageCodes(19), builds an n by n
    ''' distance matrix from link strengths, projects it to two dimensions, and exports the centered
    ''' points as two identical tables.
    ''' </summary>
    Private Sub BuildSammonCoordinates() Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor

        Dim samples()() As Double
        Dim firstTable, secondTable As DataTable
        Dim i, itemCount As Integer
        Dim sampleRows As List(Of Double())
        Dim itemLabels() As String
        Dim distances(,) As Double
        Dim lastIndex As Integer
        Dim coordinates(,) As Double
        Dim sammon As GalleFen.SammonBis
        Dim selectedCluster As String
        Dim firstLinks, secondLinks, labelTable As DataTable
        Dim j As Integer
        Dim distanceRow(), xValues(), yValues() As Double
        Dim centerX, centerY As Single
        Dim firstRow, secondRow As DataRow

        ' The quoted selection is inserted into the first statement. The following drop and
        ' execute steps prepare the work tables that the count and link queries below read.
        DataTools.DropTable(StringTable.GetString(-1927866321))
        selectedCluster = DataTools.LanguageCodes(19)
        DataTools.CurrentCommand = StringTable.GetString(-1927866309) & Replace(selectedCluster, "'", "''") & StringTable.GetString(-1927866104)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.GetString(-1927866061))
        DataTools.CurrentCommand = StringTable.GetString(-1927864626)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.GetString(-1927866321))
        DataTools.CurrentCommand = StringTable.GetString(-1927864668)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927864743)
        DataTools.ScalarResult = 0
        DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        itemCount = CInt(DataTools.ScalarResult)
        i = 0
        ' A count of n gives indices 0 to n-1. A count of 0 gives lastIndex -1, so the matrix is
        ' empty and the loops do not run.
        lastIndex = CInt(DataTools.ScalarResult - 1)
        distances = New Double(lastIndex, lastIndex) {}

        ' Unlinked pairs start at the largest distance, 1000, and each item is at distance 0 from
        ' itself.
        For i = 0 To lastIndex
            For _columnIndex = 0 To lastIndex
                If i = _columnIndex Then
                    distances(i, _columnIndex) = 0
                Else
                    distances(i, _columnIndex) = 1000
                End If
            Next
        Next

        DataTools.ScalarResult = 0
        DataTools.CurrentCommand = StringTable.GetString(-1927864797)
        firstLinks = DataTools.QueryTable(DataTools.CurrentCommand)
        For i = 0 To firstLinks.Rows.Count - 1
            ' Query rows hold 1-based item numbers and a link strength. A strength s becomes
            ' distance (1 - s) * 1000, so 0.75 gives 250. Later rows, including those from the
            ' second query, overwrite earlier values for the same cell, and a number outside 1 to
            ' n throws.
            distances(CInt(firstLinks.Rows(i)(0) - 1), CInt(firstLinks.Rows(i)(1) - 1)) = CDbl((1 - firstLinks.Rows(i)(2)) * 1000)
        Next

        DataTools.CurrentCommand = StringTable.GetString(-1927864573)
        secondLinks = DataTools.QueryTable(DataTools.CurrentCommand)
        For i = 0 To secondLinks.Rows.Count - 1
            distances(CInt(secondLinks.Rows(i)(0) - 1), CInt(secondLinks.Rows(i)(1) - 1)) = CDbl((1 - secondLinks.Rows(i)(2)) * 1000)
        Next

        sampleRows = New List(Of Double())
        i = 0
        ' The two-dimensional array is copied row by row into a jagged array, the form the
        ' SammonBis constructor takes. Each Interlocked.Increment only advances the counter, and
        ' its Math.Max result is discarded.
        While i < distances.GetLength(0)
            distanceRow = New Double(distances.GetLength(0) - 1) {}
            j = 0
            While j < distances.GetLength(0)
                distanceRow(j) = distances(i, j)
                Math.Max(System.Threading.Interlocked.Increment(j), j - 1)
            End While
            sampleRows.Add(distanceRow)
            Math.Max(System.Threading.Interlocked.Increment(i), i - 1)
        End While
        samples = sampleRows.ToArray()

        ' Rnd with a negative argument followed by Randomize with the same seed restarts Visual
        ' Basic's random sequence at a fixed point before the run.
        Rnd(-1)
        Randomize(0)
        sammon = New GalleFen.SammonBis(samples, 2, 1000)
        sammon.Run()
        ' The shared factor is multiplied on the first call only, so 1 becomes 10 after one
        ' map and stays 10 after later maps.
        If Not _scaleFactorApplied Then
            DataTools.ScaleFactor *= 10
            _scaleFactorApplied = True
        End If

        ' Row 1 holds x and row 2 holds y, and row 0 is never written. When AnalysisMode is
        ' neither 3 nor 4, every point stays at 0,0.
        coordinates = New Double(2, lastIndex) {}
        If DataTools.AnalysisMode = 3 Or DataTools.AnalysisMode = 4 Then
            xValues = New Double(lastIndex) {}
            yValues = New Double(lastIndex) {}
            For i = 0 To lastIndex
                xValues(i) = sammon.GetProjection()(i)(0)
                yValues(i) = sammon.GetProjection()(i)(1)
            Next
            ' Each axis is shifted by the value ReportExporter.Median returns for it. For example,
            ' if that value is 5 for x, an x of 9 becomes 4.
            centerX = CSng(ReportExporter.Median(xValues))
            centerY = CSng(ReportExporter.Median(yValues))
            i = 0
            _columnIndex = 0
            For i = 0 To lastIndex
                coordinates(1, i) = xValues(i) - centerX
                coordinates(2, i) = yValues(i) - centerY
            Next
        End If

        DataTools.CurrentCommand = StringTable.GetString(-1927865247)
        labelTable = DataTools.QueryTable(DataTools.CurrentCommand)
        ' The array has Count + 1 slots, and the loop fills slots 0 to Count-1 in query order.
        ' Labels are matched to points by position.
        itemLabels = New String(labelTable.Rows.Count) {}
        For i = 0 To labelTable.Rows.Count - 1
            itemLabels(i) = CStr(labelTable.Rows(i)(0))
        Next

        ' Both output tables are dropped and recreated before the two DataTables are exported into
        ' them under the same names.
        DataTools.DropTable(StringTable.GetString(-1927866218))
        DataTools.DropTable(StringTable.GetString(-1927850665))
        DataTools.CurrentCommand = StringTable.GetString(-1927865314)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927864959)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        firstTable = New DataTable()
        firstTable.Columns.Add(StringTable.GetString(-1927842223))
        firstTable.Columns.Add(StringTable.GetString(-1927853932))
        firstTable.Columns.Add(StringTable.GetString(-1927864981))
        firstTable.Columns.Add(StringTable.GetString(-1927864968))
        secondTable = New DataTable()
        secondTable.Columns.Add(StringTable.GetString(-1927842223))
        secondTable.Columns.Add(StringTable.GetString(-1927853932))
        secondTable.Columns.Add(StringTable.GetString(-1927864981))
        secondTable.Columns.Add(StringTable.GetString(-1927864968))

        i = 0
        Do While i < itemCount
            firstRow = firstTable.NewRow()
            firstRow(StringTable.GetString(-1927842223)) = StringTable.GetString(-1927841052)
            firstRow(StringTable.GetString(-1927853932)) = UCase(itemLabels(i))
            ' Dividing by 1000 undoes the scale used for the distances, so a coordinate of 250 is
            ' stored as 0.25.
            firstRow(StringTable.GetString(-1927864981)) = coordinates(1, i) / 1000
            firstRow(StringTable.GetString(-1927864968)) = coordinates(2, i) / 1000
            firstTable.Rows.Add(firstRow)
            i += 1
        Loop

        i = 0
        Do While i < itemCount
            secondRow = secondTable.NewRow()
            secondRow(StringTable.GetString(-1927842223)) = StringTable.GetString(-1927841052)
            secondRow(StringTable.GetString(-1927853932)) = UCase(itemLabels(i))
            secondRow(StringTable.GetString(-1927864981)) = coordinates(1, i) / 1000
            secondRow(StringTable.GetString(-1927864968)) = coordinates(2, i) / 1000
            secondTable.Rows.Add(secondRow)
            i += 1
        Loop

        DataTools.ExportTableToFile(firstTable, StringTable.GetString(-1927866218))
        DataTools.ExportTableToFile(secondTable, StringTable.GetString(-1927850665))
        ' Both plot modes are set to 1 before InitializeChart, which draws from the tables
        ' exported just above.
        DataTools.PlotModeX = 1
        DataTools.PlotModeY = 1
        InitializeChart()

    End Sub

#End Region

#Region "Significant pairs"

    ''' <summary>
    ''' For node nodeIndex, the link weight to each neighbor is multiplied by every node's weight to
    ''' that same neighbor, and these products are summed. Pairs whose sum passes a threshold are
    ''' exported. Indices run from 1 to lastNode, and index 0 is not used.
    ''' </summary>
    Private Sub ExportSignificantPairs(ByRef nodeIndex As Short, ByRef lastNode As Short)

        Dim pairCount As Short
        Dim pairTable As DataTable
        Dim j As Integer
        Dim products(,) As Double
        Dim linkCount As Short
        Dim neighbors(lastNode) As Short
        Dim pairRow As DataRow

        linkCount = 0
        ' Neighbors are the nodes with a positive weight in row nodeIndex. They are stored from
        ' slot 1, so linkCount is both their count and the last slot used.
        For _rowIndex = 1 To lastNode
            If DataTools.WeightMatrix(nodeIndex, _rowIndex) > 0 Then
                linkCount = CShort(linkCount + 1)
                neighbors(linkCount) = CShort(_rowIndex)
            End If
        Next

        products = New Double(lastNode, lastNode) {}
        For _rowIndex = 1 To linkCount
            For j = 1 To lastNode
                ' Only row nodeIndex of products is filled. For example, one shared neighbor k
                ' with weights 0.5 from nodeIndex and 0.2 from j adds 0.1 to products(nodeIndex,
                ' j).
                products(nodeIndex, j) = products(nodeIndex, j) + DataTools.WeightMatrix(nodeIndex, neighbors(_rowIndex)) * DataTools.WeightMatrix(j, neighbors(_rowIndex))
            Next
        Next

        DataTools.DropTable(StringTable.GetString(-1927865075))
        DataTools.CurrentCommand = StringTable.GetString(-1927865064)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        pairTable = New DataTable()
        pairTable.Columns.Add(StringTable.GetString(-1927866458))
        pairTable.Columns.Add(StringTable.GetString(-1927871760))
        pairTable.Columns.Add(StringTable.GetString(-1927871749))
        pairTable.Columns.Add(StringTable.GetString(-1927871857))

        Try
            For j = 1 To lastNode
                ' A pair is kept only when its sum is above 0.025, so 0.03 is kept and 0.02 is
                ' dropped. Any node whose sum exactly equals the node's own sum is also skipped,
                ' and this rule is what leaves out nodeIndex itself.
                If products(nodeIndex, j) > 0.025 And Not (products(nodeIndex, j) = products(nodeIndex, nodeIndex)) Then
                    pairRow = pairTable.NewRow()
                    pairRow(StringTable.GetString(-1927866458)) = nodeIndex
                    pairRow(StringTable.GetString(-1927871760)) = j
                    pairRow(StringTable.GetString(-1927871749)) = products(nodeIndex, j)
                    pairRow(StringTable.GetString(-1927871857)) = DataTools.PairValues(nodeIndex, j)
                    pairTable.Rows.Add(pairRow)
                End If
            Next
        Catch ex As Exception
            ' An exception is shown to the user and the loop stops there, but the rows already
            ' added are still exported below.
            MessageBox.Show(ex.Message)
        End Try

        pairCount = CShort(pairTable.Rows.Count)
        DataTools.ExportTableToFile(pairTable, StringTable.GetString(-1927865075))

    End Sub

#End Region

End Class
