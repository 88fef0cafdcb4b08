' Queries the rows whose ID_NR lies between the numbers typed in two combo boxes, and draws them
' as a one-subset point scatter on the secondary ProEssentials chart. The row's second column goes
' on X, the third on Y, and a number taken from the first column becomes the point label. Data
' flows from the SQL text to a DataTable, then into two one-based Single arrays, where zeros are
' replaced. A min/max scan of those arrays sets manual axis ranges before the values are copied
' into the chart. The chart is reset first, reinitialized after the data is in, then refreshed,
' and the load and export buttons are toggled.
Imports System.Globalization
Imports Gigasoft.ProEssentials

Partial Friend NotInheritable Class ChartForm2
    Inherits Form

    ''' <summary>
    ''' Rebuilds the whole scatter from scratch on each call, so any earlier points, labels and
    ''' settings on SecondaryChart are discarded by the Reset below.
    ''' </summary>
    Private Sub LoadChartData()
        ' Wait cursor covers the query and chart build, and is set back to the default on the last
        ' line.
        Cursor.Current = Cursors.WaitCursor
        Me.SecondaryChart.PeFunction.Reset()

        ' Val reads only the leading numeric part of each combo text, so "20abc" gives 20 and
        ' non-numeric text gives 0. Invariant formatting keeps a dot as decimal separator in the
        ' SQL whatever the UI culture. For example, texts " 5 " and "20" produce "WHERE ID_NR >= 5
        ' AND ID_NR <= 20".
        DataTools.CurrentCommand = "SELECT WORD_COLUMN, VERB, ADJECTIVE FROM [ContextUnitsTable] " _
                            & "WHERE ID_NR >= " & Val(Trim(AxisCombo.Text)).ToString(CultureInfo.InvariantCulture) _
                            & " AND ID_NR <= " & Val(Trim(SeriesCombo.Text)).ToString(CultureInfo.InvariantCulture) _
                            & ""
        Dim dtb As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        Dim contextsNr As Integer = dtb.Rows.Count
        ' VB array bounds are upper indexes, so each array has contextsNr+1 slots. Slot 0 stays
        ' unused, and the data lives in 1..contextsNr. With zero rows the arrays have one slot and
        ' the loops below do not run.
        Dim Var_A_values(contextsNr) As Single
        Dim Var_B_values(contextsNr) As Single

        ' Point count is set before the loop so the zero-based PointLabels indexes 0..contextsNr-1
        ' exist when written.
        Me.SecondaryChart.PeData.Points = contextsNr
        For _rowIndex = 1 To contextsNr
            ' Row r-1 of the table fills array slot r. CSng throws if a VERB or ADJECTIVE cell is
            ' DBNull or not numeric, which aborts the load.
            Var_A_values(_rowIndex) = CSng(dtb.Rows(_rowIndex - 1).Item(1))
            Var_B_values(_rowIndex) = CSng(dtb.Rows(_rowIndex - 1).Item(2))
            ' The label is the numeric value of the first six characters of WORD_COLUMN, so text
            ' without leading digits becomes 0.
            Me.SecondaryChart.PeString.PointLabels(_rowIndex - 1) = Val(Microsoft.VisualBasic.Left(dtb.Rows(_rowIndex - 1).Item(0), 6))

            'Values should be>0 (do not appear in plots with log scales)
            If Var_A_values(_rowIndex) = 0 Then Var_A_values(_rowIndex) = 0.001
            If Var_B_values(_rowIndex) = 0 Then Var_B_values(_rowIndex) = 0.001
        Next

        ' GET SUBSETS FOR PLOTS
        '
        Dim n_punct As Integer = contextsNr
        ' PLOT 
        Me.SecondaryChart.PeData.Subsets = 1
        Me.SecondaryChart.PeData.Points = n_punct
        Me.SecondaryChart.PeGrid.Configure.ManualScaleControlY = Enums.ManualScaleControl.MinMax
        Me.SecondaryChart.PeUserInterface.Dialog.RandomPointsToExport = True
        Me.SecondaryChart.PePlot.Allow.Bar = False
        Me.SecondaryChart.PeUserInterface.Allow.Popup = False

        Me.SecondaryChart.PeFont.SubTitle.Bold = True
        Me.SecondaryChart.PeFunction.ReinitializeResetImage()

        Me.SecondaryChart.PePlot.PointSize = Enums.PointSize.Medium
        Me.SecondaryChart.Visible = True

        ' PLOT SUBSETS

        Me.SecondaryChart.PeString.SubTitle = "Frequency of words Vs. N.Of Characters (" & Str(Val(Trim(AxisCombo.Text))) & ", " & Str(Val(Trim(SeriesCombo.Text))) & ")"
        Me.SecondaryChart.PeFont.SubTitle.Font = "Times New Roman"
        Me.SecondaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 204) ' color of border BEYOND the graph bitmap, if any  
        Me.SecondaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        Me.SecondaryChart.PeFont.Label.Font = "Times New Roman" ' asse y

        ' Reuses _rowIndex to hold the point count, which bounds the min/max scan below.
        _rowIndex = n_punct
        Me.SecondaryChart.PeData.Subsets = 1
        Me.SecondaryChart.PeData.Points = _rowIndex

        ' Sentinels are chosen so the first real value replaces them. With zero rows they stay as
        ' they are and feed the axis limits unchanged.
        Dim Var_A_values_VAL_MAX As Single = -9999
        Dim Var_A_values_VAL_MIN As Single = 9999
        Dim Var_B_values_VAL_MAX As Single = -9999
        Dim Var_B_values_VAL_MIN As Single = 9999

        ' Cerca valori per graduatoria asse y
        For i = 0 To _rowIndex - 1
            ' Loop index i is zero-based while the arrays are one-based, hence i + 1 throughout.
            If Var_A_values(i + 1) > Var_A_values_VAL_MAX Then
                Var_A_values_VAL_MAX = Var_A_values(i + 1)
            End If
            If Var_B_values(i + 1) > Var_B_values_VAL_MAX Then
                Var_B_values_VAL_MAX = Var_B_values(i + 1)
            End If
            If Var_A_values(i + 1) < Var_A_values_VAL_MIN Then
                Var_A_values_VAL_MIN = Var_A_values(i + 1)
            End If
            If Var_B_values(i + 1) < Var_B_values_VAL_MIN Then
                Var_B_values_VAL_MIN = Var_B_values(i + 1)
            End If
        Next

        ' Data labels are enabled here so the PointLabels filled earlier are drawn beside each
        ' point.
        Me.SecondaryChart.PePlot.Option.AllowDataLabels = 2
        Me.SecondaryChart.PePlot.Option.GraphDataLabels = True
        Me.SecondaryChart.PePlot.DataShadows = Enums.DataShadows.Shadows
        Me.SecondaryChart.PeUserInterface.Allow.FocalRect = False
        Me.SecondaryChart.PeConfigure.PrepareImages = True
        Me.SecondaryChart.PeConfigure.CacheBmp = True

        Me.SecondaryChart.PeGrid.LineControl = Enums.GridLineControl.Both
        Me.SecondaryChart.PeGrid.Style = Enums.GridStyle.Dot
        Me.SecondaryChart.PeUserInterface.Allow.Zooming = Enums.AllowZooming.HorzAndVert
        Me.SecondaryChart.PeUserInterface.Allow.ZoomStyle = 1
        Me.SecondaryChart.PeString.YAxisLabel = "Words"
        Me.SecondaryChart.PeString.XAxisLabel = "N.Characters"
        Me.SecondaryChart.PeColor.SubsetColors(0) = Color.FromArgb(128, 0, 0, 255)
        Me.SecondaryChart.PeLegend.SubsetLineTypes(0) = Enums.LineType.DashDot
        Me.SecondaryChart.PeLegend.SubsetPointTypes(0) = Enums.PointType.DotSolid
        Me.SecondaryChart.PeFont.Fixed = True
        Me.SecondaryChart.PeLegend.SimplePoint = True ' no rettangolo attorno al punto
        Me.SecondaryChart.PeLegend.SimpleLine = True
        Me.SecondaryChart.PeLegend.Style = Enums.LegendStyle.OneLine
        Me.SecondaryChart.PeGrid.Option.MultiAxisStyle = Enums.MultiAxisStyle.GroupAllAxes

        Me.SecondaryChart.PeUserInterface.Cursor.MouseCursorControl = True
        Me.SecondaryChart.PeUserInterface.Cursor.PromptTracking = True
        Me.SecondaryChart.PeUserInterface.Cursor.PromptStyle = Enums.CursorPromptStyle.XYValues
        Me.SecondaryChart.PeUserInterface.Cursor.PromptLocation = 1
        Me.SecondaryChart.PeAnnotation.Graph.Moveable = True
        Me.SecondaryChart.PePlot.Option.GradientBars = 8

        Me.SecondaryChart.PeString.TextShadows = 1

        Me.SecondaryChart.PeFont.MainTitle.Bold = True
        Me.SecondaryChart.PeFont.SubTitle.Bold = True
        Me.SecondaryChart.PeFont.Label.Bold = True
        Me.SecondaryChart.PePlot.Option.LineShadows = True
        Me.SecondaryChart.PeFont.FontSize = Enums.FontSize.Medium

        Me.SecondaryChart.PeUserInterface.Scrollbar.ScrollingHorzZoom = True
        Me.SecondaryChart.PeData.Precision = 3
        Me.SecondaryChart.PeSpecial.DpiX = 600
        Me.SecondaryChart.PeSpecial.DpiY = 600
        Me.SecondaryChart.PeConfigure.RenderEngine = Enums.RenderEngine.GdiPlus
        Me.SecondaryChart.PeConfigure.AntiAliasGraphics = True
        Me.SecondaryChart.PeConfigure.AntiAliasText = True
        Me.SecondaryChart.PePlot.Method = Enums.SGraphPlottingMethod.Point
        Me.SecondaryChart.PePlot.Allow.Spline = False
        Me.SecondaryChart.PePlot.Allow.PointsPlusSpline = False
        Me.SecondaryChart.PePlot.Allow.BestFitLine = False
        Me.SecondaryChart.PePlot.Allow.BestFitCurve = False
        Me.SecondaryChart.PePlot.Allow.Area = False
        Me.SecondaryChart.PeUserInterface.Dialog.PlotCustomization = False
        Me.SecondaryChart.PeColor.BitmapGradientMode = True
        Me.SecondaryChart.PeColor.QuickStyle = 1
        Me.SecondaryChart.PeGrid.Option.GridAspect = 0

        Me.SecondaryChart.PeString.TXAxisLabel = String.Empty
        Me.SecondaryChart.PeString.RYAxisLabel = String.Empty

        ' Adds a 0.25 margin on each side so extreme points are not drawn on the frame. For
        ' example, X values from 0.001 to 12 give an X range of -0.249 to 12.25.
        Me.SecondaryChart.PeGrid.Configure.ManualMaxX = Var_A_values_VAL_MAX + 0.25
        Me.SecondaryChart.PeGrid.Configure.ManualMinX = Var_A_values_VAL_MIN - 0.25

        ' Y limits come from the third column's values, with the same 0.25 margin as X.
        Me.SecondaryChart.PeGrid.Configure.ManualMaxY = Var_B_values_VAL_MAX + 0.25
        Me.SecondaryChart.PeGrid.Configure.ManualMinY = Var_B_values_VAL_MIN - 0.25
        Me.SecondaryChart.PeGrid.Configure.ManualScaleControlY = Enums.ManualScaleControl.MinMax

        Me.SecondaryChart.PeAnnotation.Show = True
        Me.SecondaryChart.PeFont.LineAnnotationTextSize = 100

        ' After a completed load the export button is enabled and the load button disabled.
        Me.ExportButton.Enabled = True

        Me.LoadButton.Enabled = False

        ' Axis labels and grouping repeat the values set above; the tick and line settings follow
        ' them.
        Me.SecondaryChart.PeString.YAxisLabel = "Words"
        Me.SecondaryChart.PeString.XAxisLabel = "N.Characters"
        Me.SecondaryChart.PeGrid.Option.MultiAxisStyle = Enums.MultiAxisStyle.GroupAllAxes
        Me.SecondaryChart.PeGrid.Configure.ManualYAxisTicknLine = True
        Me.SecondaryChart.PeGrid.Configure.ManualXAxisTicknLine = True
        Me.SecondaryChart.PeGrid.Configure.ManualXAxisLine = 100
        Me.SecondaryChart.PeGrid.Configure.ManualYAxisLine = 100
        Me.SecondaryChart.Visible = True
        Me.SecondaryChart.PeGrid.Option.ForceTopXAxis = True
        Me.SecondaryChart.PeGrid.Option.ForceRightYAxis = True

        ' Main title is entry 1360 of the DataTools.Messages table.
        Me.SecondaryChart.PeString.MainTitle = DataTools.Messages(1360)

        For _rowIndex = 0 To n_punct - 1
            ' Chart point i takes array slot i + 1, undoing the one-based offset. Both X and Y
            ' already have zeros replaced by 0.001.
            Me.SecondaryChart.PeData.X(0, _rowIndex) = Var_A_values(_rowIndex + 1)
            Me.SecondaryChart.PeData.Y(0, _rowIndex) = Var_B_values(_rowIndex + 1)

        Next

        ' Called after the data is loaded so the chart rebuilds its image with the new points and
        ' settings before Refresh draws it.
        Me.SecondaryChart.PeFunction.ReinitializeResetImage()

        ' Demo mode replaces the cream desk colour set earlier with plain white and removes the
        ' border. It runs after reinitialization but before Refresh, so the change shows in this
        ' draw.
        If DataTools.IsDemoMode = True Then
            Me.SecondaryChart.PeColor.Desk = Color.White
            Me.SecondaryChart.PeColor.GraphBackground = Color.White
            Me.SecondaryChart.PeConfigure.BorderTypes = Enums.TABorder.NoBorder
        End If

        ' Forces the control to repaint now with everything set above.
        Me.SecondaryChart.Refresh()
        Cursor.Current = Cursors.Default

    End Sub

End Class
