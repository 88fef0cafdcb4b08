' Fills two ProEssentials charts on this form with per-category data: a pie chart of category
' values and a bar chart of per-category statistics. InitializeChart gets its values and labels
' from a stored table when one exists and AnalysisMode is 3, and computes them otherwise. It then
' copies the 1-based slots into the pie chart's zero-based points and styles the chart.
' BuildSignificanceChart hides the pie and queries a one-row table whose columns after the first
' hold one statistic per category. It plots these as bars and, in one branch, colors each bar
' against a significance cutoff. Each method writes DataTools.CurrentCommand before running its
' query.
Imports Gigasoft.ProEssentials.Enums

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

#Region "Pie chart"
    ''' <summary>
    ''' Switches the form to the pie view and loads category values into GetPieChart(), ending with
    ''' the chart visible and the form colored to match it.
    ''' </summary>
    Private Sub InitializeChart()
        Dim count As Integer
        AggregateButton.Visible = False
        GetHistogramButton().Visible = True
        GetPieButton().Visible = True
        Dim pointIndex As Integer
        Dim i As Integer
        ' Slots are 1-based (slot 0 is never read), and values has at least as many slots as labels.
        Dim values(Math.Max(50, DataTools.CategoryCount)) As Single
        ' Labels holds slots 0 to CategoryCount, so slots 1 to CategoryCount line up with the same
        ' slots in values.
        Dim labels(DataTools.CategoryCount) As String
        Cursor.Current = Cursors.WaitCursor
        Dim myDataTable As DataTable
        Dim tableName As String = StringTable.GetString(-1927865448)

        '------------- read from stored table or compute
        If DataTools.TableExists(tableName) And DataTools.AnalysisMode = 3 Then
            DataTools.CurrentCommand = StringTable.GetString(-1928163815)
            myDataTable = DataTools.QueryTable(DataTools.CurrentCommand)
            ' Stored row i goes to slot i + 1: column 3 gives the slice value and column 1 gives
            ' its label.
            For i = 0 To myDataTable.Rows.Count - 1
                values(i + 1) = CSng(myDataTable.Rows(i)(3))
                labels(i + 1) = CStr(myDataTable.Rows(i)(1))
            Next
            ' The point count comes from CategoryCount, not the row count, so any slot the rows
            ' did not fill is plotted as a zero value with an empty label.
            count = DataTools.CategoryCount
        Else
            ' The loop below reads slots 1 to count from these same arrays, so both sources must
            ' use the 1-based layout.
            MyComputeRepert(values, labels, count)
        End If

        GetPieChart().Visible = False
        ' Clearing the chart before loading new points stops an earlier load's data and image from
        ' carrying over.
        GetPieChart().PeFunction.Reinitialize()
        GetPieChart().PeFunction.ReinitializeResetImage()
        GetPieChart().PeFunction.Reset()
        GetPegoControl().Visible = False
        GetPieChart().Visible = False
        GetPieChart().PeData.Subsets = 0
        ' One pie slice per category, so Points must be set before the PointLabels and X entries
        ' below are written.
        GetPieChart().PeData.Points = count

        ' Array slot i maps to chart point i - 1; for example, with count = 3, slots 1, 2 and 3
        ' fill points 0, 1 and 2.
        pointIndex = 0
        For i = 1 To count
            GetPieChart().PeString.PointLabels(pointIndex) = labels(i)
            GetPieChart().PeData.X(0, pointIndex) = values(i)
            pointIndex = pointIndex + 1
        Next

        ' Sixteen fixed slice colors are set, for indices 0 to 15.
        GetPieChart().PeColor.SubsetColors(0) = Color.FromArgb(255, 198, 0, 0)
        GetPieChart().PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 198, 0)
        GetPieChart().PeColor.SubsetColors(2) = Color.FromArgb(255, 198, 198, 0)
        GetPieChart().PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 198)
        GetPieChart().PeColor.SubsetColors(4) = Color.FromArgb(255, 198, 0, 198)
        GetPieChart().PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 198, 198)
        GetPieChart().PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)
        GetPieChart().PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)
        GetPieChart().PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)
        GetPieChart().PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)
        GetPieChart().PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)
        GetPieChart().PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)
        GetPieChart().PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)
        GetPieChart().PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)
        GetPieChart().PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)
        GetPieChart().PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)

        ' The subtitle wraps message 1396 between two string-table pieces, which are also used
        ' around the selected option in the bar chart.
        GetPieChart().PeString.MainTitle = StringTable.GetString(-1928159771)
        GetPieChart().PeFonts.MainTitle.Font = StringTable.GetString(-1927846798)
        GetPieChart().PeString.SubTitle = StringTable.GetString(-1927861869) & DataTools.Messages(1396) & StringTable.GetString(-1927847559)
        GetPieChart().PeFonts.SubTitle.Font = StringTable.GetString(-1927846798)
        GetPieChart().PeUserInterface.Allow.FocalRect = False
        GetPieChart().PeData.Precision = DataPrecision.OneDecimal
        GetPieChart().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPieChart().PePlot.Show3DShadow = False
        GetPieChart().PeUserInterface.AutoExplode = AutoExplode.AllSubsets
        GetPieChart().PeConfigure.PrepareImages = True
        GetPieChart().PeConfigure.CacheBmp = True
        GetPieChart().PeFonts.FontSize = FontSize.Small
        GetPieChart().PeFonts.Fixed = True
        GetPieChart().PeColor.BitmapGradientMode = True
        GetPieChart().PeColor.QuickStyle = QuickStyle.MediumInset
        GetPieChart().PeString.TextShadows = TextShadows.Shadows
        GetPieChart().PeFonts.MainTitle.Bold = True
        GetPieChart().PeFonts.SubTitle.Bold = True
        GetPieChart().PeFonts.Label.Bold = True
        GetPieChart().PeFonts.FontSize = FontSize.Small
        GetPieChart().PeSpecial.DpiX = 600
        GetPieChart().PeSpecial.DpiY = 600
        GetPieChart().PeConfigure.RenderEngine = RenderEngine.GdiPlus
        GetPieChart().PeConfigure.AntiAliasText = True
        GetPieChart().PeConfigure.AntiAliasGraphics = True
        GetPieChart().PeFunction.ReinitializeResetImage()
        ' Gradient mode was switched on above and is switched off here, so False is the value in
        ' effect from now on.
        GetPieChart().PeColor.BitmapGradientMode = False
        GetPieChart().PeColor.QuickStyle = QuickStyle.MediumInset
        GetPieChart().PeConfigure.ImageAdjustLeft = 100
        GetPieChart().PeConfigure.ImageAdjustRight = 100
        GetPieChart().PeConfigure.ImageAdjustBottom = 100
        GetPieChart().PeFonts.SizeTitleCntl = 0.8F
        GetPieChart().PeFonts.FontSize = FontSize.Large
        GetPieChart().PeUserInterface.Dialog.ExportTypeDef = ExportTypeDef.Bmp

        GetPegoControl().Visible = False
        GetPieChart().Visible = True
        Cursor.Current = Cursors.Default
        GetPegoControl().Visible = False
        GetPieChart().Visible = True
        Cursor.Current = Cursors.Default
        GetPieChart().PeFunction.ReinitializeResetImage()
        Cursor.Current = Cursors.Default

        ' Records the pie as the current chart type in shared DataTools state.
        DataTools.CurrentChartType = 1
        ' The blue used for the desk and graph background is the same RGB later given to the form,
        ' so chart and form blend.
        GetPieChart().PeColor.Desk = Color.FromArgb(255, 102, 153, 255)
        GetPieChart().PeColor.GraphBackground = Color.FromArgb(255, 102, 153, 255)
        GetPieChart().PeColor.GraphForeground = Color.FromArgb(255, 255, 255, 255)
        GetPieChart().PeColor.Text = Color.FromArgb(255, 255, 255, 255)
        GetPieChart().PeFonts.SizeTitleCntl = 0.8F
        GetPieChart().PeFonts.FontSize = FontSize.Large
        GetPieChart().PeUserInterface.Dialog.ExportTypeDef = ExportTypeDef.Bmp
        Cursor.Current = Cursors.Default
        GetPieChart().Visible = True
        GetPieChart().PeFunction.ReinitializeResetImage()
        Me.BackColor = ColorTranslator.FromOle(RGB(102, 153, 255))
        Me.Text = UCase(DataTools.Messages(15))
    End Sub
#End Region

#Region "Significance chart"
    ''' <summary>
    ''' Shows the bar chart of per-category statistics from a one-row query. Each bar is labeled
    ''' from its column name, and outside the option-785 branch it is colored by whether it passes a
    ''' significance cutoff.
    ''' </summary>
    Private Sub BuildSignificanceChart()
        AggregateButton.Visible = False
        ShortHelp.Left = 280
        GetPieChart().Visible = False
        GetPegoControl().Visible = True
        Dim pointIndex As Integer
        Dim myValue, cellValue As Single
        Dim col As Integer
        Dim pointLabel As String
        ' This language code is used both to build the query and, uppercased, as the main title.
        Dim language As String = DataTools.LanguageCodes(7)
        Dim total As Integer
        Dim myDataTable As DataTable
        Dim columnCount, positiveCount As Integer
        Dim chart As Object

        ' Both sides are uppercased, so the choice of query ignores case.
        If UCase(DataTools.SelectedOptions(2)) = UCase(DataTools.Messages(785)) Then
            DataTools.CurrentCommand = StringTable.GetString(-1928163363) & language & StringTable.GetString(-1927843274)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1928163424) & language & StringTable.GetString(-1927843274)
        End If
        myDataTable = DataTools.QueryTable(DataTools.CurrentCommand)
        columnCount = 0
        total = 0
        positiveCount = 0
        columnCount = myDataTable.Columns.Count

        ' Column 0 is skipped and only row 0 is read; each later column is one category. The loop
        ' counts positive cells and sums them into an Integer.
        For col = 1 To columnCount - 1
            If myDataTable.Rows(0)(col) > 0 Then
                positiveCount = positiveCount + 1
            End If
            total = total + myDataTable.Rows(0)(col)
        Next

        GetPegoControl().PeData.Subsets = 0
        ' One bar per category column, which is every column except the first.
        GetPegoControl().PeData.Points = columnCount - 1

        ' In this branch the values are plotted without per-point colors.
        If UCase(DataTools.SelectedOptions(2)) = UCase(DataTools.Messages(785)) Then
            col = 0
            pointIndex = 0
            Do
                col = col + 1
                ' Mid from position 4 drops the first three characters of the column name; for
                ' example, a five-character name keeps only its last two characters.
                pointLabel = Mid(myDataTable.Columns(col).ColumnName, 4, Len(myDataTable.Columns(col).ColumnName))
                GetPegoControl().PeString.PointLabels(pointIndex) = pointLabel
                cellValue = CSng(myDataTable.Rows(0)(col))
                myValue = cellValue
                GetPegoControl().PeData.Y(0, pointIndex) = myValue
                pointIndex = pointIndex + 1
            Loop Until col = columnCount - 1
        Else
            ' Same label and value loop as above, with a color for each bar added.
            col = 0
            pointIndex = 0
            Do
                col = col + 1
                pointLabel = Mid(myDataTable.Columns(col).ColumnName, 4, Len(myDataTable.Columns(col).ColumnName))
                GetPegoControl().PeString.PointLabels(pointIndex) = pointLabel
                cellValue = CSng(myDataTable.Rows(0)(col))
                myValue = cellValue
                GetPegoControl().PeData.Y(0, pointIndex) = myValue
                ' When the selected option matches message 1298 the cutoff is ±3.84, otherwise
                ' ±1.96. These are the well-known 5% critical values for chi-square with one
                ' degree of freedom and for a two-sided z test.
                If UCase(DataTools.SelectedOptions(2)) = DataTools.Messages(1298) Then
                    ' chi-square threshold
                    Select Case myValue
                        ' Example: 4.1 is green and 2.0 is grey here, while in the z branch 2.0 is
                        ' green and -2.0 is red.
                        Case Is >= 3.84F
                            GetPegoControl().PeColor.PointColors(0, pointIndex) = Color.FromArgb(255, 124, 252, 34)
                        Case Is <= -3.84F
                            GetPegoControl().PeColor.PointColors(0, pointIndex) = Color.FromArgb(255, 255, 0, 0)
                        Case Else
                            GetPegoControl().PeColor.PointColors(0, pointIndex) = Color.FromArgb(255, 192, 192, 192)
                    End Select
                Else
                    ' z threshold
                    Select Case myValue
                        Case Is >= 1.96F
                            GetPegoControl().PeColor.PointColors(0, pointIndex) = Color.FromArgb(255, 124, 252, 34)
                        Case Is <= -1.96F
                            GetPegoControl().PeColor.PointColors(0, pointIndex) = Color.FromArgb(255, 255, 0, 0)
                        Case Else
                            GetPegoControl().PeColor.PointColors(0, pointIndex) = Color.FromArgb(255, 192, 192, 192)
                    End Select
                End If
                pointIndex = pointIndex + 1
            Loop Until col = columnCount - 1
        End If

        GetPegoControl().Visible = True
        ' The control is passed to PrepareChart as an Object, then the variable is cast back to
        ' Pego and stored, so later GetPegoControl calls see it. If it no longer holds a Pego, the
        ' cast throws InvalidCastException.
        chart = GetPegoControl()
        DataTools.PrepareChart(chart)
        SetPegoControl(CType(chart, Gigasoft.ProEssentials.Pego))
        ' Default styling is applied first so the explicit settings that follow override it.
        ChartConfigurator.ApplyDefaultStyle(GetPegoControl())
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PePlot.Method = GraphPlottingMethod.BarStacked
        GetPegoControl().PeLegend.Style = LegendStyle.TwoLine
        GetPegoControl().PeLegend.Location = LegendLocation.Top
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeColor.QuickStyle = QuickStyle.MediumInset
        GetPegoControl().PeGrid.LineControl = GridLineControl.None
        GetPegoControl().PeGrid.InFront = False
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeUserInterface.HotSpot.Point = True
        GetPegoControl().PeString.MainTitle = UCase(DataTools.LanguageCodes(7))
        GetPegoControl().PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        ' The subtitle shows the selected option in upper case, between the same string-table
        ' pieces the pie subtitle uses.
        GetPegoControl().PeString.SubTitle = StringTable.GetString(-1927861869) & UCase(DataTools.SelectedOptions(2)) & StringTable.GetString(-1927847559)
        GetPegoControl().PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PePlot.Option.GradientBars = 15
        GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPegoControl().PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PeFont.SizeTitleCntl = 0.8F
        GetPegoControl().PeFont.MainTitle.Bold = True
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        ' The subset and axis labels are blanked, so only the point labels and titles carry text.
        GetPegoControl().PeString.SubsetLabels(0) = String.Empty
        GetPegoControl().PeString.XAxisLabel = String.Empty
        GetPegoControl().PeString.YAxisLabel = String.Empty
        GetPegoControl().Visible = True
        Cursor.Current = Cursors.Default
        GetPegoControl().Visible = True
        GetPegoControl().PeFunction.ReinitializeResetImage()
        ' The form and chart background are set to white, replacing the blue left by the pie view.
        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
    End Sub
#End Region

End Class
End Namespace
