Imports Microsoft.VisualBasic.ControlChars
Imports System.Data.OleDb
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials
Imports Microsoft.VisualBasic.FileIO.FileSystem

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

#Region " TYPE B FORMS "
    Private Sub OnTabSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieButton.Click
        If DataTools.LanguageCodes(12) = StringTable.GetString(-1927909850) Then
            PlotChartData()
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1927819687) Then
            PopulateChart()
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1927992223) Then
            PopulateChart4()
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1927851875) Or DataTools.LanguageCodes(12) = StringTable.GetString(-1928162236) Then
            Chart_ParSim_Torta()
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1927984623) Then
            Chart_ParFreq_Torta()
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1927865431) Then
            InitializeChart()
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1928055699) Then
            DataTools.ImportCode = 333
            LoadChartData2()
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1928162231) Then
            BuildCategoryPieChart()
        ElseIf Me.PepcoControl.Visible = True Then
        End If
    End Sub
#End Region
#Region " TYPE C FORMS "

    Private Sub PopulateCharts()
        Dim nDef As Integer
        Me.GetHistogramButton.Visible = False
        Me.GetPieButton.Visible = False
        Me.AggregateButton.Visible = False
        Dim icorX As Single
        Dim nR, nC, lC, lN As Integer
        Dim nG As Long()
        Dim aM As String = DataTools.ResultRows(0)
        Dim sOut As String
        Dim iY As Integer
        Dim aL As String
        Dim lS, nL As Integer
        Dim dt1, dt2, dtx As DataTable
        Dim y, x As Integer, dVc As Short
        Dim marginLeftDpi, marginRightDpi, marginBottomDpi As Short
        Dim gREc As New Rectangle
        Dim nI, aK, j, k, sI As Integer

        DataTools.CurrentCommand = StringTable.GetString(-1927982769) & aM & StringTable.GetString(-1928001805) & aM & StringTable.GetString(-1927861904)
        dt1 = DataTools.LoadTable(DataTools.CurrentCommand) : nR = dt1.Rows.Count
        Dim aMx As String = DataTools.ResultRows(1)
        DataTools.CurrentCommand = StringTable.GetString(-1927982769) & aMx & StringTable.GetString(-1928001805) & aMx & StringTable.GetString(-1927861904)
        dt2 = DataTools.LoadTable(DataTools.CurrentCommand) : nC = dt2.Rows.Count

        If nC <= nR Then
            DataTools.CurrentCommand = StringTable.GetString(-1928162209) & aM & StringTable.GetString(-1928162191) & aMx & StringTable.GetString(-1928162281) & aMx & StringTable.GetString(-1928162253) & aM & StringTable.GetString(-1928161915) & aMx & StringTable.GetString(-1928161901) & aM & StringTable.GetString(-1928161915) & aMx & StringTable.GetString(-1928161871)
            lC = Len(aMx)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1928162209) & aMx & StringTable.GetString(-1928162191) & aM & StringTable.GetString(-1928162281) & aM & StringTable.GetString(-1928162253) & aMx & StringTable.GetString(-1928161915) & aM & StringTable.GetString(-1928161901) & aMx & StringTable.GetString(-1928161915) & aM & StringTable.GetString(-1928161871)
            lC = Len(aM)
        End If
        DataTools.RunCommand(DataTools.CurrentCommand) : Dim iM As String = Nothing : DataTools.RunQuery(DataTools.FilterText, iM) : dtx = DataTools.LoadTable(DataTools.FilterText)
        For y = 0 To dtx.Rows.Count - 1
            For x = 1 To dtx.Columns.Count - 1
                If Convert.ToString(dtx.Rows(y).Item(x)) = String.Empty Then dtx.Rows(y).Item(x) = 0
            Next
        Next
        DataTools.DropTable(StringTable.GetString(-1927810695))


        lS = dtx.Rows.Count : nL = dtx.Columns.Count
        If lS < 31 And nL <= 20 Then
            nG = New Long(lS) {}
            For j = 1 To lS
                For k = 1 To nL - 1
                    If Not IsDBNull(dtx.Rows(j - 1).Item(k)) Then If dtx.Rows(j - 1).Item(k) > 0 Then nG(j) = nG(j) + dtx.Rows(j - 1).Item(k)
                Next k
            Next j

            Me.GetPegoControl.Visible = False : Me.PepcoControl.Visible = False : Me.GetPesgoControl.Visible = False
            Me.GetPegoControl.PeFunction.Reinitialize()
            Me.GetPegoControl.PeFunction.ReinitializeResetImage()                                 ' reset everything except graph positions
            Me.GetPegoControl.PeFunction.Reset()


            Me.GetPegoControl.PeData.Subsets = nL - 1 : Me.GetPegoControl.PeData.Points = lS
            For nI = 1 To nL - 1
                For aK = 1 To lS
                    lN = Len(dtx.Rows(aK - 1).Item(0))
                    Me.GetPegoControl.PeString.PointLabels(aK - 1) = dtx.Rows(aK - 1).Item(0)
                    If Not IsDBNull(dtx.Rows(aK - 1).Item(nI)) Then
                        icorX = dtx.Rows(aK - 1).Item(nI) / nG(aK)
                        Me.GetPegoControl.PeData.Y(nI - 1, aK - 1) = icorX
                    End If
                Next
            Next

            For sI = 1 To nL - 1
                Me.GetPegoControl.PeString.SubsetLabels(sI - 1) = dtx.Columns(sI).ColumnName
            Next

            iY = nDef : aL = StringTable.GetString(-1927807204)
            ChartConfigurator.ApplyDefaultStyle(Me.GetPegoControl)
            '------------------------------------------------------ show chart --------------------------------------------------------
            Me.GetPegoControl.PeFunction.Reinitialize()

            Me.GetPegoControl.PePlot.Method = GraphPlottingMethod.BarStackedPercent 'barchart

            Me.GetPegoControl.PeColor.SubsetColors(0) = Color.FromArgb(255, 255, 0, 0)
            Me.GetPegoControl.PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 255, 0)
            Me.GetPegoControl.PeColor.SubsetColors(2) = Color.FromArgb(255, 255, 255, 0)
            Me.GetPegoControl.PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 255)
            Me.GetPegoControl.PeColor.SubsetColors(4) = Color.FromArgb(255, 255, 0, 255)
            Me.GetPegoControl.PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 255, 255)
            Me.GetPegoControl.PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)
            Me.GetPegoControl.PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)
            Me.GetPegoControl.PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)
            Me.GetPegoControl.PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)
            Me.GetPegoControl.PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)
            Me.GetPegoControl.PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)
            Me.GetPegoControl.PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)
            Me.GetPegoControl.PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)
            Me.GetPegoControl.PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)
            Me.GetPegoControl.PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)


            Me.GetPegoControl.PeLegend.Style = LegendStyle.OneLine
            Me.GetPegoControl.PeLegend.Location = LegendLocation.Top
            Me.GetPegoControl.PeConfigure.ImageAdjustBottom = 50

            Me.GetPegoControl.PeString.XAxisLabel = StringTable.GetString(-1927846139)
            Me.GetPegoControl.PeString.YAxisLabel = StringTable.GetString(-1927846139)

            Me.GetPegoControl.PeColor.QuickStyle = QuickStyle.MediumInset
            Me.GetPegoControl.PeGrid.LineControl = GridLineControl.None
            Me.GetPegoControl.PeUserInterface.Cursor.PromptTracking = False

            Me.GetPegoControl.PeGrid.InFront = False

            Me.GetPegoControl.PeFunction.ReinitializeResetImage() 'reset everything except graph positions
            gREc = Me.GetPegoControl.PeFunction.GetRectGraph()
            dVc = CShort(gREc.Top) : marginLeftDpi = CShort(gREc.Left)
            marginRightDpi = CShort(gREc.Right) : marginBottomDpi = CShort(gREc.Bottom)
            Me.GetPegoControl.PeAnnotation.Table.X = marginRightDpi - 150 'table position top left corner
            Me.GetPegoControl.PeAnnotation.Table.Y = dVc + 25
            Me.GetPegoControl.PeString.MainTitle = aM & StringTable.GetString(-1927865350) & aMx

            Me.GetPegoControl.PePlot.Option.GradientBars = 8
            Me.GetPegoControl.PePlot.DataShadows = DataShadows.ThreeDimensional

            Me.GetPegoControl.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
            Me.GetPegoControl.PeFont.SizeTitleCntl = 0.8F
            Me.GetPegoControl.PeFont.MainTitle.Bold = True

            Me.GetPegoControl.PeUserInterface.Dialog.PlotCustomization = True
            Me.GetPegoControl.PeUserInterface.Menu.DataPrecision = MenuControl.Hide 'ENABLE DISABLE DATA ROUND DECIMALS
            Me.GetPegoControl.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide 'ENABLE DISABLE DATA TYPE
            Me.GetPegoControl.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
            Me.GetPegoControl.PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide

            Me.PepcoControl.Visible = False : Me.GetPesgoControl.Visible = False
            Me.GetPegoControl.Visible = True
        Else
            sOut = DataTools.Messages(647) & UCase(aMx) & DataTools.Messages(146) & Str(lS) & StringTable.GetString(-1927981502) & DataTools.Messages(527)
            MsgBox(sOut) : [Close]()
        End If
    End Sub

#End Region

End Class
End Namespace
