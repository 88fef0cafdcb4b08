' Builds two category charts on this form: a pie chart of each category's share of the total and a
' stacked bar chart of per-category values. The pie method picks a query from
' DataTools.AnalysisType and DataTools.UnitType, reads label and count columns, turns counts into
' percentages and loads them into PieChart. The bar method reads values from a stored table when
' it exists and FrequencySource is 3, otherwise from MyComputeRepert, and loads them into
' PegoControl. Each method hides the other control and resets its own before filling data.
' BuildBarChart sizes its label array from DataTools.CategoryCount, which the pie method sets, so
' that value must be current before the bar chart is built.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

    Private Sub BuildCategoryPieChart()
        Dim y As Integer
        ' These arrays have indices 0 to 50 and are filled from index 1, so at most 50 categories
        ' fit; a 51st row raises an index-out-of-range error.
        Dim lbl1(50) As String ' l'etichetta della categoria
        Dim percentCat(50) As Double
        Dim percTotale As Integer
        Dim i, j, nTR, nCat As Integer

        Dim MyDataTable As DataTable

        ' AnalysisType 5 builds the command by joining table strings with LanguageCodes(2) and
        ' (3); any other type uses a fixed command. Within each branch, UnitType 10 selects a
        ' different variant.
        If DataTools.AnalysisType = 5 Then
            If DataTools.UnitType <> 10 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928166675) + DataTools.LanguageCodes(2) + StringTable.GetString(-1928002387) + DataTools.LanguageCodes(3) + StringTable.GetString(-1928166874)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928165332) + DataTools.LanguageCodes(2) + StringTable.GetString(-1928164978) + DataTools.LanguageCodes(2) + StringTable.GetString(-1928043316) + DataTools.LanguageCodes(2) + StringTable.GetString(-1928002387) + DataTools.LanguageCodes(3) + StringTable.GetString(-1928165084)
            End If
        Else
            If DataTools.UnitType <> 10 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928166597)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928163638)
            End If
        End If
        MyDataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

        percTotale = 0

        ' The row count is stored in shared state, where BuildBarChart later uses it for its array
        ' size and its grid.
        DataTools.CategoryCount = MyDataTable.Rows.Count  'number of categories
        For y = 1 To DataTools.CategoryCount
            ' Column 1 holds the count, read with Val, which yields 0 for non-numeric text; column
            ' 0 holds the label.
            percTotale = percTotale + Val(MyDataTable.Rows(y - 1)(1))
            lbl1(y) = MyDataTable.Rows(y - 1)(0)
        Next
        nCat = 0

        For j = 1 To DataTools.CategoryCount
            nCat = Val(MyDataTable.Rows(j - 1)(1))
            ' Each count becomes a percentage of the summed counts, then passes through a format
            ' string before being stored as Double. Example: counts 3 and 1 give a total of 4, so
            ' 75 and 25.
            percentCat(j) = Format(nCat / percTotale * 100.0, StringTable.GetString(-1927843418))
        Next

        Dim singlePercentsArray(50) As Single

        For i = 1 To DataTools.CategoryCount
            singlePercentsArray(i) = CSng(percentCat(i))
        Next

        ' When the loop finishes, i is one past CategoryCount, so nTR equals the category count;
        ' with no rows i stays 1 and nTR is 0.
        nTR = i - 1

        ' The chart is reset before new data goes in, so no earlier points or settings carry over;
        ' both controls stay hidden while it is configured.
        PieChart.Visible = False
        PegoControl.Visible = True

        PieChart.PeFunction.Reinitialize()
        PieChart.PeFunction.ReinitializeResetImage()
        PieChart.PeFunction.Reset()

        PegoControl.Visible = False
        PieChart.Visible = False

        ' ***** INITIALIZE THE DATA ARRAY *****
        PieChart.PeData.Subsets = 1
        PieChart.PeData.Points = nTR

        Dim z As Integer = 0
        ' The source arrays start at 1 but chart points start at 0, so z runs one behind y.
        For y = 1 To nTR
            PieChart.PeString.PointLabels(z) = lbl1(y)
            PieChart.PeData.X(0, z) = singlePercentsArray(y)
            z = z + 1
        Next

        ' Sixteen fixed colours are assigned to indices 0 through 15.
        PieChart.PeColor.SubsetColors(0) = Color.FromArgb(255, 198, 0, 0)
        PieChart.PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 198, 0)
        PieChart.PeColor.SubsetColors(2) = Color.FromArgb(255, 198, 198, 0)
        PieChart.PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 198)
        PieChart.PeColor.SubsetColors(4) = Color.FromArgb(255, 198, 0, 198)
        PieChart.PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 198, 198)
        PieChart.PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)
        PieChart.PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)
        PieChart.PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)
        PieChart.PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)
        PieChart.PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)
        PieChart.PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)
        PieChart.PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)
        PieChart.PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)
        PieChart.PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)
        PieChart.PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)
        ' ***** SET THE MAIN TITLE INFO *****
        PieChart.PeString.MainTitle = StringTable.GetString(-1928163839)
        PieChart.PeFonts.MainTitle.Font = StringTable.GetString(-1927846798)

        ' The subtitle wraps message 1396 between two table strings; the bar chart builds the same
        ' subtitle.
        PieChart.PeString.SubTitle = StringTable.GetString(-1927861869) + DataTools.Messages(1396) + StringTable.GetString(-1927847559)
        PieChart.PeFonts.SubTitle.Font = StringTable.GetString(-1927846798)

        PieChart.PeUserInterface.Allow.FocalRect = False

        ' ***** SET THE DATA PRECISION *****
        PieChart.PeData.Precision = DataPrecision.OneDecimal
        PieChart.PePlot.DataShadows = DataShadows.ThreeDimensional
        PieChart.PePlot.Show3DShadow = False
        PieChart.PeUserInterface.AutoExplode = AutoExplode.AllSubsets

        ' ***** SET THE FONT SIZE ******
        PieChart.PeConfigure.PrepareImages = True
        PieChart.PeConfigure.CacheBmp = True
        ' FontSize is set to Medium here and again below, then to Large; only the last assignment,
        ' Large, stays in effect.
        PieChart.PeFonts.FontSize = FontSize.Medium

        PieChart.PeFonts.Fixed = True

        ' Gradient mode is turned on for this image rebuild and then turned off again after
        ' ReinitializeResetImage below.
        PieChart.PeColor.BitmapGradientMode = True
        PieChart.PeColor.QuickStyle = QuickStyle.MediumInset

        PieChart.PeString.TextShadows = TextShadows.Shadows
        PieChart.PeFonts.MainTitle.Bold = True
        PieChart.PeFonts.SubTitle.Bold = True
        PieChart.PeFonts.Label.Bold = True
        PieChart.PeFonts.FontSize = FontSize.Medium
        ' Both resolution settings are raised together, keeping the horizontal and vertical scale
        ' equal.
        PieChart.PeSpecial.DpiX = 600
        PieChart.PeSpecial.DpiY = 600

        PieChart.PeConfigure.RenderEngine = Gigasoft.ProEssentials.Enums.RenderEngine.GdiPlus

        PieChart.PeConfigure.AntiAliasText = True
        PieChart.PeConfigure.AntiAliasGraphics = True
        PieChart.PeFunction.ReinitializeResetImage()

        PieChart.PeColor.BitmapGradientMode = False
        PieChart.PeColor.QuickStyle = QuickStyle.MediumInset

        PieChart.PeConfigure.ImageAdjustLeft = 100
        PieChart.PeConfigure.ImageAdjustRight = 100
        PieChart.PeConfigure.ImageAdjustBottom = 100

        PieChart.PeColor.Desk = Color.FromArgb(255, 102, 153, 255)
        PieChart.PeColor.GraphBackground = Color.FromArgb(255, 102, 153, 255)
        PieChart.PeColor.GraphForeground = Color.FromArgb(255, 255, 255, 255)
        PieChart.PeColor.Text = Color.FromArgb(255, 255, 255, 255)
        ' The form background uses the same 102,153,255 blue as the chart desk, so the chart
        ' blends into the form.
        Me.BackColor = ColorTranslator.FromOle(RGB(102, 153, 255))

        PieChart.PeFonts.SizeTitleCntl = 0.8F

        PieChart.PeFonts.FontSize = FontSize.Large

        ' ***** EXPORT DIMENSIONS *****
        PieChart.PeUserInterface.Dialog.ExportTypeDef = ExportTypeDef.Bmp

        Cursor.Current = System.Windows.Forms.Cursors.Default
        PieChart.Visible = True

        PieChart.PeFunction.ReinitializeResetImage()
        Me.Text = Trim(UCase(DataTools.Messages(1528)))

        AggregateButton.Visible = False
        'titolo categorie 
        If DataTools.AnalysisType = 5 Then PieChart.PeString.MainTitle = PieChart.PeString.MainTitle + StringTable.GetString(-1927850543) + UCase(DataTools.LanguageCodes(3)) + StringTable.GetString(-1927850533)

        ' ActiveChart 1 records that the pie chart is the chart now shown.
        DataTools.ActiveChart = 1
    End Sub

    ''' <summary>
    ''' Builds a stacked bar chart in PegoControl from per-category values, switching which
    ''' navigation buttons are visible.
    ''' </summary>
    Private Sub BuildBarChart()
        AggregateButton.Visible = False
        HistogramButton.Visible = True
        PieButton.Visible = True

        Dim i As Integer
        Dim nTR As Integer
        Dim valori(50) As Single ' valore di ciascun record
        ' This array has indices 0 to CategoryCount, while valori has room for 50 entries at
        ' indices 1 to 50.
        Dim EtichettaCategoria(DataTools.CategoryCount) As String ' l'etichetta della categoria

        Dim MyDataTable As DataTable

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Stored data is used only when the table exists and FrequencySource is 3. Column 3
        ' supplies the value and column 1 the label. nTR comes from CategoryCount rather than from
        ' the row count, so the two must agree.
        If DataTools.TableExists(StringTable.GetString(-1927865448)) And DataTools.FrequencySource = 3 Then
            DataTools.CurrentCommand = StringTable.GetString(-1928163815)
            MyDataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            For i = 0 To MyDataTable.Rows.Count - 1
                valori(i + 1) = CSng(MyDataTable.Rows(i)(3))
                EtichettaCategoria(i + 1) = MyDataTable.Rows(i)(1)
            Next
            nTR = DataTools.CategoryCount
        Else
            ' In every other case, MyComputeRepert supplies the values, labels and point count.
            MyComputeRepert(valori, EtichettaCategoria, nTR)
        End If

        PegoControl.Visible = False

        PegoControl.PeFunction.Reinitialize()
        PegoControl.PeFunction.ReinitializeResetImage()
        PegoControl.PeFunction.Reset()

        PieChart.Visible = False
        PegoControl.Visible = False

        ' ***** INITIALIZE THE DATA ARRAY *****
        PegoControl.PeData.Subsets = 1
        PegoControl.PeData.Points = nTR
        Dim ii As Integer = 0

        ' Points are copied from the 1-based arrays into 0-based chart positions, as in the pie
        ' method.
        For i = 1 To nTR
            PegoControl.PeString.PointLabels(ii) = EtichettaCategoria(i)
            PegoControl.PeData.Y(0, ii) = valori(i)
            ii = ii + 1
        Next

        ' PrepareChart and then the default style are applied first, so every property set after
        ' this point overrides them.
        DataTools.PrepareChart(PegoControl)

        ChartConfigurator.ApplyDefaultStyle(PegoControl)
        PegoControl.PeFunction.Reinitialize()
        PegoControl.PePlot.Method = Gigasoft.ProEssentials.Enums.GraphPlottingMethod.BarStacked
        PegoControl.PeLegend.Style = LegendStyle.OneLine
        PegoControl.PeLegend.Location = LegendLocation.Top
        PegoControl.PeConfigure.ImageAdjustBottom = 50
        PegoControl.PeColor.QuickStyle = QuickStyle.MediumInset

        ' The table target is the category count, which is one table column per bar when it
        ' matches nTR.
        PegoControl.PeGrid.Configure.TargetPointsToTable = DataTools.CategoryCount
        PegoControl.PeGrid.LineControl = Gigasoft.ProEssentials.Enums.GridLineControl.None

        PegoControl.PeGrid.InFront = False

        PegoControl.PeFunction.ReinitializeResetImage()

        PegoControl.PeUserInterface.HotSpot.Point = True

        ' ***** SET THE MAIN TITLE INFO *****
        PegoControl.PeString.MainTitle = StringTable.GetString(-1928159771)
        PegoControl.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)

        PegoControl.PeString.SubTitle = StringTable.GetString(-1927861869) + DataTools.Messages(1396) + StringTable.GetString(-1927847559)
        PegoControl.PeFont.SubTitle.Font = StringTable.GetString(-1927846798)

        PegoControl.PePlot.Option.GradientBars = 15

        PegoControl.PePlot.DataShadows = Gigasoft.ProEssentials.Enums.DataShadows.ThreeDimensional

        ' ***** SET THE FONT SIZES *****
        PegoControl.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        PegoControl.PeFont.SubTitle.Font = StringTable.GetString(-1927846798)

        PegoControl.PeFont.SizeTitleCntl = 0.8F
        PegoControl.PeFont.MainTitle.Bold = True

        PegoControl.PeUserInterface.Dialog.PlotCustomization = True
        PegoControl.PeUserInterface.Menu.DataPrecision = MenuControl.Show
        PegoControl.PeUserInterface.Menu.MarkDataPoints = MenuControl.Show
        PegoControl.PeUserInterface.Menu.ShowLegend = MenuControl.Show
        PegoControl.PeUserInterface.Menu.GraphPlusTable = MenuControl.Show
        ' Subset and axis labels are cleared so that only the titles and point labels show text.
        PegoControl.PeString.SubsetLabels(0) = String.Empty
        PegoControl.PeString.XAxisLabel = String.Empty
        PegoControl.PeString.YAxisLabel = String.Empty

        PegoControl.Visible = True
        Cursor.Current = System.Windows.Forms.Cursors.Default
        PegoControl.Visible = True

        PegoControl.PeFunction.ReinitializeResetImage()
        Me.Text = UCase(DataTools.Messages(15))

        ' The form and the chart areas are all set to white so the chart blends into the form.
        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        PegoControl.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        PegoControl.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
    End Sub
End Class

End Namespace
