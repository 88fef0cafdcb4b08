' Builds a quadrant scatter chart on the form's Pesgo control from a query result and can rebuild
' it on demand. PopulateChart3 counts the FilePar rows and reads one row per item as a label, X, Y
' and count. It turns each count into a fraction of that total and passes the arrays to
' DataTools.PrepareGraph and ChartConfigurator.ConfigureGraph. It then colours and labels each
' point by quadrant. The control is reset before any property is set, and later assignments
' override earlier ones, so the order of the property block matters. ReloadCharts sets a point
' plot style through ReportBuilder and then calls PopulateChart3.
Option Strict Off
Option Explicit On

Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials
Imports System.Data
Imports System.Windows.Forms

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

    Private Sub PopulateChart3()

        ' DW4_D1 and DW4_D2 are never assigned, so they keep their default of 0 and the quadrant
        ' tests below split the points at the origin.
        Dim DW4_D1, DW4_D2 As Single
        ' COLA, COLV and COLB also stay 0, which makes every annotation's text colour opaque
        ' black.
        Dim COLA, COLV, COLB As Short
        Text = StringTable.GetString(-1928167078)
        DataTools.ErrorCode = 0

        Dim i As Integer
        Dim REGU As Short
        Dim VER As Integer
        Dim LABEL(300), s, NS As String
        Dim DFFF As DataTable
        Dim KK As Integer
        Dim NF As Integer
        Dim DW4_X, DW4_Y As Single
        Dim BDOC As Integer
        Dim AXX(300), AYY(300) As Double
        Dim PERC2(300) As Double
        Dim chartObject As Object

        Dim NdetT(50) As String

        ' The arrays are used from index 1 and slot 0 is never filled, while the chart's
        ' annotation indexes start at 0 (i - 1).
        For i = 1 To 50
            NdetT(i) = ""
        Next i

        DataTools.CurrentCommand = "SELECT COUNT( * ) FROM FilePar"
        DataTools.ScalarResult = 0
        DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' NF is the total that later divides each row's count.
        NF = DataTools.ScalarResult

        ' The query depends on the analysis type, and type 5 also triggers an extra command at the
        ' end of the method.
        If DataTools.AnalysisType = 5 Then
            DataTools.CurrentCommand = StringTable.GetString(-1928167060)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1928165744)
        End If

        DFFF = DataTools.ReadTable(DataTools.CurrentCommand)

        KK = DFFF.Rows.Count

        DataTools.DocumentCount = KK

        GetPegoControl().Visible = False

        ' ReDim without Preserve discards the contents, which does no harm here because the loop
        ' below writes every slot from 1 to KK. The arrays only grow when KK exceeds the declared
        ' bounds of 50 or 300.
        If KK > 50 Then ReDim NdetT(KK)
        If KK > 300 Then ReDim LABEL(KK), AXX(KK), AYY(KK), PERC2(KK)

        For i = 1 To KK
            ' Columns are read by position: 1 is the label, 2 is X, 3 is Y and 4 is the count. A
            ' DBNull in any of them makes the implicit conversion throw.
            NdetT(i) = DFFF.Rows(i - 1).Item(1)

            DW4_X = DFFF.Rows(i - 1).Item(2)

            AXX(i) = DW4_X

            DW4_Y = DFFF.Rows(i - 1).Item(3)

            AYY(i) = DW4_Y

            BDOC = DFFF.Rows(i - 1).Item(4)
            ' Example: a count of 3 with NF 12 gives 0.25. With NF 0 the Double division yields
            ' Infinity or NaN rather than an exception.
            PERC2(i) = BDOC / NF

            ' A zero coordinate would fail every strict > and < test below and get no quadrant
            ' colour or text. Nudging it to 0.001 places it on the positive side.
            If AXX(i) = 0 Then AXX(i) = 0.001
            If AYY(i) = 0 Then AYY(i) = 0.001
        Next

        DataTools.UpdateStatus(StringTable.GetString(-1927937369))

        REGU = 1

        VER = KK

        s = StringTable.GetString(-1927937227)

        GetPesgoControl().PeFunction.Reinitialize()
        GetPesgoControl().PeFunction.ReinitializeResetImage()
        GetPesgoControl().PeFunction.Reset()  ' reset all PE properties before setting new ones

        GetPesgoControl().PeUserInterface.Dialog.Modal = False ' make the dialog non modal 

        ' The control travels as Object through both helpers and is stored back with a cast after
        ' each, so a replaced instance is kept. A result that is not a Pesgo would make CType
        ' throw.
        chartObject = GetPesgoControl()
        DataTools.PrepareGraph(chartObject)
        SetPesgoControl(CType(chartObject, Pesgo))
        chartObject = GetPesgoControl()
        ChartConfigurator.ConfigureGraph(chartObject, LABEL, AXX, AYY, PERC2, VER, REGU, s)
        SetPesgoControl(CType(chartObject, Pesgo))

        GetPesgoControl().PeColor.QuickStyle = QuickStyle.LightNoBorder

        ' Example: X 2 and Y -3 take the blue branch and its label prefix. X -1 and Y 4 take the
        ' green branch.
        For i = 1 To KK
            GetPesgoControl().PeAnnotation.Graph.X(i - 1) = AXX(i)
            GetPesgoControl().PeAnnotation.Graph.Y(i - 1) = AYY(i)
            GetPesgoControl().PeAnnotation.Graph.Type(i - 1) = 37
            If AXX(i) > DW4_D1 And AYY(i) > DW4_D2 Then
                GetPesgoControl().PeColor.PointColors(0, i - 1) = Color.FromArgb(200, 255, 0, 0) 'red quadrant
                GetPesgoControl().PeAnnotation.Graph.Text(i - 1) = StringTable.GetString(-1927837820) & NdetT(i)
            End If
            If AXX(i) > DW4_D1 And AYY(i) < DW4_D2 Then
                GetPesgoControl().PeColor.PointColors(0, i - 1) = Color.FromArgb(200, 65, 105, 225) 'blue quadrant
                GetPesgoControl().PeAnnotation.Graph.Text(i - 1) = StringTable.GetString(-1927837709) & NdetT(i)
            End If
            If AXX(i) < DW4_D1 And AYY(i) > DW4_D2 Then
                GetPesgoControl().PeColor.PointColors(0, i - 1) = Color.FromArgb(200, 124, 252, 0) ' green quadrant
                GetPesgoControl().PeAnnotation.Graph.Text(i - 1) = StringTable.GetString(-1927837820) & NdetT(i)
            End If
            If AXX(i) < DW4_D1 And AYY(i) < DW4_D2 Then
                GetPesgoControl().PeColor.PointColors(0, i - 1) = Color.FromArgb(200, 255, 165, 0) 'yellow quadrant
                GetPesgoControl().PeAnnotation.Graph.Text(i - 1) = StringTable.GetString(-1927837709) & NdetT(i)
            End If

            GetPesgoControl().PeAnnotation.Graph.Color(i - 1) = Color.FromArgb(255, COLA, COLV, COLB)

            GetPesgoControl().PeAnnotation.Graph.InFront(i - 1) = AnnotationInFront.Behind
            ' This size is overwritten by the value 90 set after the loop, so only the later value
            ' takes effect.
            GetPesgoControl().PeFont.GraphAnnotationTextSize = 1
            GetPesgoControl().PeAnnotation.Graph.Bold(i - 1) = True
        Next

        GetPesgoControl().PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 255)
        GetPesgoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        GetPesgoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPesgoControl().PePlot.Option.GraphDataLabels = False

        GetPesgoControl().PeAnnotation.Show = True
        GetPesgoControl().PeFont.GraphAnnotationTextSize = 90
        GetPesgoControl().PeAnnotation.InFront = True
        GetPesgoControl().PeUserInterface.Menu.AnnotationControl = True

        GetPesgoControl().PePlot.Option.GraphDataLabels = False
        GetPesgoControl().PeAnnotation.Graph.Moveable = True
        GetPesgoControl().PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)

        ' HotSpot.Data is switched on again further down, and that is its final state.
        GetPesgoControl().PeUserInterface.HotSpot.Data = False

        GetPesgoControl().PeFont.Label.Bold = True
        ' GraphForeground was set to blue above, and this black assignment is the one that
        ' remains.
        GetPesgoControl().PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
        GetPesgoControl().PeUserInterface.HotSpot.GraphAnnotation = True

        ' PlotPercent chooses between bubble and point plotting, and the fractions in PERC2 have
        ' already been passed to ConfigureGraph.
        If DataTools.PlotPercent = True Then
            GetPesgoControl().PePlot.Allow.Bubble = True
            GetPesgoControl().PePlot.Method = SGraphPlottingMethod.Bubble
        Else
            GetPesgoControl().PePlot.Allow.Bubble = False
            GetPesgoControl().PePlot.Method = SGraphPlottingMethod.Point
        End If

        ' The custom menu entry joins three message texts with the same separator string.
        NS = DataTools.Messages(1444) & StringTable.GetString(-1927854615) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)


        GetPesgoControl().PeUserInterface.Menu.CustomMenuText(0) = NS
        GetPesgoControl().PeUserInterface.HotSpot.Data = True
        ' The date is formatted with the current culture's short date pattern, then one separator
        ' string is replaced by "/".
        GetPesgoControl().PeString.MainTitle = DataTools.Messages(701) & Replace(Format(DataTools.ReportDate, "d"), StringTable.GetString(-1927843413), "/")
        GetPesgoControl().PeFont.MainTitle.Bold = False
        GetPesgoControl().PeFont.MainTitle.Font = "Arial Black"
        GetPesgoControl().PeFont.SizeTitleCntl = 0.8
        ' Bold is set to false and then to true, so true is what remains.
        GetPesgoControl().PeFont.MainTitle.Bold = True

        GetPesgoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Default
        GetPesgoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Default
        GetPesgoControl().PeUserInterface.Dialog.PlotCustomization = False
        GetPesgoControl().PeUserInterface.Menu.IncludeDataLabels = MenuControl.Default
        GetPesgoControl().PeUserInterface.Menu.DataShadow = MenuControl.Default
        GetPesgoControl().PeUserInterface.Cursor.PromptTracking = False
        GetPesgoControl().PeUserInterface.Allow.Maximization = True
        GetPesgoControl().Visible = True

        GetPesgoControl().PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax

        ' The Y range is padded after the helper sets it: max grows by a tenth of its size, then min
        ' drops by a tenth of the already enlarged max's size. Example: max 5, min -2 become max 5.5, min -2.55.
        ' The X range below follows the same order.
        GetPesgoControl().PeGrid.Configure.ManualMaxY = GetPesgoControl().PeGrid.Configure.ManualMaxY + (Math.Abs(GetPesgoControl().PeGrid.Configure.ManualMaxY) * 1 / 10)
        GetPesgoControl().PeGrid.Configure.ManualMinY = GetPesgoControl().PeGrid.Configure.ManualMinY - (Math.Abs(GetPesgoControl().PeGrid.Configure.ManualMaxY) * 1 / 10)

        GetPesgoControl().PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax

        GetPesgoControl().PeGrid.Configure.ManualMaxX = GetPesgoControl().PeGrid.Configure.ManualMaxX + (Math.Abs(GetPesgoControl().PeGrid.Configure.ManualMaxX) * 1 / 10)
        GetPesgoControl().PeGrid.Configure.ManualMinX = GetPesgoControl().PeGrid.Configure.ManualMinX - (Math.Abs(GetPesgoControl().PeGrid.Configure.ManualMaxX) * 1 / 10)

        ' The other chart controls and buttons are hidden so that only the scatter control is
        ' visible.
        GetHistogramButton().Visible = False
        GetPieButton().Visible = False
        AggregateButton.Visible = False

        ShortHelp.Left = 1
        GetPegoControl().Visible = False
        PepcoControl.Visible = False
        GetPesgoControl().Visible = True

        ' This runs only after the chart is shown, for the same analysis type that chose the query
        ' above.
        If DataTools.AnalysisType = 5 Then
            DataTools.UpdateStatus(StringTable.GetString(-1927865448))
            DataTools.CurrentCommand = StringTable.GetString(-1928165436)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

    End Sub

    Private Sub ReloadCharts()
        ' The style is set before the rebuild, but PopulateChart3 still picks point or bubble
        ' plotting on its own from PlotPercent.
        ReportBuilder.SetPlotStyle("Point")
        PopulateChart3()
    End Sub


End Class
End Namespace
