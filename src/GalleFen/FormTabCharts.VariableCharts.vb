' Builds two charts on the form's graph control from query results. The summary routine reads a
' total count and one row of three counts for the selected variable, turns them into percentage
' shares and draws them as four stacked bars. The comparison routine reads one row per answer
' category and draws each category's value next to its complement to 1. Both write the query text
' into DataTools.CurrentCommand just before running it, pass the control through
' DataTools.GraphSetup, store it back with SetPegoControl, apply ChartConfigurator's default
' style, and only then set the plot-specific options and show the control.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports Microsoft.VisualBasic.CompilerServices

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form


#Region " Draw  VAR pie charts "

    '-----------------------
    Private Sub ShowSummaryChart()
        '-----------------------

        AggregateButton.Visible = False
        ' Only indices 1 to 3 are filled below, from the captions of result columns 1 to 3.
        Dim strvarname(10) As String

        ' Both chart-type buttons are shown so the user can switch away from this summary view.
        GetHistogramButton().Visible = True
        GetPieButton().Visible = True

        'Reset the chart control

        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeFunction.Reset()

        ' The selected variable name is trimmed once here and reused in both queries and in the
        ' main title.
        Dim selvar As String = Trim(DataTools.LanguageCodes(10))

        ' The scalar result is the total count that every share below is divided by.
        DataTools.CurrentCommand = StringTable.GetString(-1928100788) & selvar & StringTable.GetString(-1927843274)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

        ' The total is read back from ScalarResult, which ExecuteScalar fills by reference after
        ' it is reset to 0.
        Dim pie_rc As Integer = CInt(DataTools.ScalarResult)

        '   get the answers for the selected VAR
        DataTools.CurrentCommand = StringTable.GetString(-1927822947) & DataTools.LanguageCodes(5) & StringTable.GetString(-1927823027) _
               & DataTools.LanguageCodes(6) & StringTable.GetString(-1928100376) & selvar & StringTable.GetString(-1927843274)
        ' The result must have at least one row and at least four columns, because row 0 and
        ' columns 1 to 3 are read without checks.
        Dim dt As DataTable = DataTools.GetSqlDataTable(DataTools.CurrentCommand)


        Dim i As Integer
        ' Three counts come from the query, and a fourth slot holds the remainder, so four points
        ' are plotted.
        Dim n As Integer = 3
        GetPegoControl().PeData.Subsets = 0
        GetPegoControl().PeData.Points = n + 1
        Dim sum As Integer = 0
        ' dsum is indexed from 1, and index 4 holds the remainder share computed after the loop.
        Dim dsum(n + 1) As Single
        For i = 1 To n
            strvarname(i) = dt.Columns(i).Caption
            dsum(i) = CSng(dt.Rows(0).Item(i))
        Next i

        'break out first row categories
        dsum(1) = dsum(1) - dsum(3)
        ' Column 3 is taken out of columns 1 and 2, so each of them keeps only the count it does
        ' not share with column 3.
        dsum(2) = dsum(2) - dsum(3)

        For i = 1 To n
            ' The raw count is added to sum before dsum(i) becomes a fraction, so sum totals
            ' counts rather than shares. For example, with counts 60, 50 and 20 and a total of
            ' 200, the loop leaves 40, 30 and 20, sum is 90, and the shares are 0.20, 0.15 and
            ' 0.10.
            sum = sum + dsum(i)
            dsum(i) = dsum(i) / pie_rc
        Next i
        ' convert the rest of the remainder into a fraction
        dsum(n + 1) = (pie_rc - sum) / pie_rc


        ' The control is hidden and reset before it is refilled, and the pie control is hidden so
        ' only this bar chart shows.
        GetPegoControl().Visible = False
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeFunction.Reset()
        PepcoControl.Visible = False

        GetPegoControl().Visible = False
        GetPegoControl().PeData.Subsets = 1
        GetPegoControl().PeData.Points = 4
        ' The points are ordered first-only, shared (dsum(3)), second-only, then remainder, so the
        ' shared part sits between the two answers it links. With the example, the plotted values
        ' are 20, 10, 15 and 55.
        GetPegoControl().PeString.PointLabels(0) = strvarname(1)
        GetPegoControl().PeString.PointLabels(1) = strvarname(1) + strvarname(2)
        GetPegoControl().PeString.PointLabels(2) = strvarname(2)
        GetPegoControl().PeString.PointLabels(3) = UCase(DataTools.Messages(1401))
        GetPegoControl().PeData.Y(0, 0) = dsum(1) * 100
        GetPegoControl().PeData.Y(0, 1) = dsum(3) * 100
        GetPegoControl().PeData.Y(0, 2) = dsum(2) * 100
        GetPegoControl().PeData.Y(0, 3) = dsum(4) * 100
        ' GraphSetup takes an Object, so the control is passed through a variable and cast back to
        ' Pego before SetPegoControl stores it.
        Dim mygraph As Object = GetPegoControl()
        DataTools.GraphSetup(mygraph)
        SetPegoControl(CType(mygraph, Pego))
        ' The default style is applied before the summary-specific settings below, so those
        ' settings override it.
        ChartConfigurator.ApplyDefaultStyle(GetPegoControl())

        '   set attributes for the summary chart
        GetPegoControl().PeFunction.Reinitialize()

        GetPegoControl().PePlot.Method = GraphPlottingMethod.BarStacked
        GetPegoControl().PeLegend.Style = LegendStyle.OneLine
        GetPegoControl().PeLegend.Location = LegendLocation.Top
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeColor.QuickStyle = QuickStyle.MediumInset
        GetPegoControl().PeGrid.Configure.TargetPointsToTable = DataTools.TableTargetPoints
        GetPegoControl().PeGrid.LineControl = GridLineControl.None
        GetPegoControl().PeGrid.InFront = False
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeString.MainTitle = UCase(selvar)
        GetPegoControl().PeFont.MainTitle.Font = "Microsoft Sans Serif"

        GetPegoControl().PeString.SubTitle = vbLf & UCase(DataTools.Messages(1396)) & vbLf

        GetPegoControl().PeFont.SubTitle.Font = "Microsoft Sans Serif"


        ' reduce the transparency of default color palette: opacity from 50% to 70%
        GetPegoControl().PeColor.PointColors(0, 0) = Color.FromArgb(180, 255, 0, 0)
        GetPegoControl().PeColor.PointColors(0, 1) = Color.FromArgb(180, 0, 255, 0)
        GetPegoControl().PeColor.PointColors(0, 2) = Color.FromArgb(180, 0, 0, 255)
        GetPegoControl().PeColor.PointColors(0, 3) = Color.FromArgb(180, 255, 228, 196)
        '   additional formatting
        GetPegoControl().PePlot.Option.GradientBars = 15
        GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPegoControl().PeFont.MainTitle.Font = "Microsoft Sans Serif"
        GetPegoControl().PeFont.SubTitle.Font = "Microsoft Sans Serif"
        GetPegoControl().PeFont.SizeTitleCntl = 0.8F
        GetPegoControl().PeFont.MainTitle.Bold = True
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        ' The single subset gets an empty label, because the point labels already name each bar.
        GetPegoControl().PeString.SubsetLabels(0) = String.Empty

        GetPegoControl().PeString.XAxisLabel = String.Empty
        GetPegoControl().PeString.YAxisLabel = String.Empty

        GetPegoControl().Visible = True
        Cursor.Current = Cursors.Default

        GetPegoControl().Visible = True
        GetPegoControl().PeFunction.ReinitializeResetImage()
        Text = UCase(DataTools.Messages(15))
        BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        ' Text was also set at 135, so the caption left on the form is the trimmed, upper-cased
        ' Messages(34).
        Me.Text = UCase(Trim(DataTools.Messages(34)))

    End Sub

    '------------------------------
    Private Sub ShowComparisonChart()
        '------------------------------

        Dim strsubset(50) As String

        ' Both graph controls are hidden and the wait cursor is shown while the query runs. The
        ' default cursor is restored at the end.
        Cursor.Current = Cursors.Default
        GetPesgoControl().Visible = False
        GetPegoControl().Visible = False
        Cursor.Current = Cursors.WaitCursor

        Dim nrows As Integer, in_rc As Integer
        ' Progress is reported through DataTools before the query starts.
        DataTools.ProgressMode = 2
        DataTools.Progress = 5

        Dim icat As String = DataTools.LanguageCodes(4)

        Const nPoint = 50
        ' Each array has indices 0 to 50. The loops below use only indices 1 to nrows, so index 0
        ' stays unused.
        Dim chi2(nPoint), chi(nPoint), arr(nPoint) As Single
        Dim diff As String

        ' The category code from LanguageCodes(4) is spliced into the query several times.
        DataTools.CurrentCommand = StringTable.GetString(-1927906717) _
                             & icat & StringTable.GetString(-1928159756) & icat _
                             & StringTable.GetString(-1928159875) & icat _
                             & StringTable.GetString(-1928159968) & icat _
                             & StringTable.GetString(-1928166720) & icat _
                             & StringTable.GetString(-1927906397)

        Dim dt As DataTable = DataTools.GetSqlDataTable(DataTools.CurrentCommand)

        '   calculate number of the answers categories
        nrows = dt.Rows.Count

        '   Limit the categories on the chart
        If nrows > 20 Then
            ' Up to 20 rows are plotted as they are. Above 20, the count drops to 20 minus
            ' TableTargetPoints; for example, 35 rows with TableTargetPoints at 5 gives 15 bars.
            ' Rows past that count are not plotted.
            nrows = 20 - DataTools.TableTargetPoints
        End If

        Dim r As DataRow
        Dim i As Integer

        '   reset variables
        For i = 1 To nPoint
            ' The arrays are cleared over their full range so that no value from earlier use of
            ' these slots is read.
            chi2(i) = 0.0F
            chi(i) = 0.0F
            arr(i) = 0.0F
            strsubset(i) = String.Empty
        Next i
        Dim n As Integer = nrows - 1
        For i = 0 To n
            r = dt.Rows(i)
            ' A Strings member, chosen by name at run time, is applied to the first column's
            ' value, and its result is kept as the category label.
            strsubset(i + 1) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {r(0)}, Nothing, Nothing, Nothing))
            ' The second column is read as a Single. The complement taken at 230 assumes it lies
            ' between 0 and 1.
            chi2(i + 1) = CSng(dt.Rows(i).Item(1))
        Next i

        GetPegoControl().Visible = False
        GetPegoControl().PeData.Subsets = 2
        GetPegoControl().PeData.Points = nrows
        Dim s3 As String = UCase(DataTools.Messages(1540))
        Dim s4 As String = UCase(DataTools.Messages(1541))

        ' CategoryMode 1 to 5 picks the subset label text, and the second label gets a fixed
        ' prefix from the string table. Any other mode leaves the subset labels unset.
        Select Case DataTools.CategoryMode
            Case 1
                GetPegoControl().PeString.SubsetLabels(0) = UCase(DataTools.Messages(328))
                GetPegoControl().PeString.SubsetLabels(1) = StringTable.GetString(-1927807227) & UCase(DataTools.Messages(328))

            Case 2
                GetPegoControl().PeString.SubsetLabels(0) = UCase(DataTools.Messages(364))
                GetPegoControl().PeString.SubsetLabels(1) = StringTable.GetString(-1927807227) & UCase(DataTools.Messages(364))

            Case 3
                GetPegoControl().PeString.SubsetLabels(0) = UCase(DataTools.Messages(602))
                GetPegoControl().PeString.SubsetLabels(1) = StringTable.GetString(-1927807227) & UCase(DataTools.Messages(602))

            Case 4
                GetPegoControl().PeString.SubsetLabels(0) = s3
                GetPegoControl().PeString.SubsetLabels(1) = StringTable.GetString(-1927807227) & s3

            Case 5
                GetPegoControl().PeString.SubsetLabels(0) = s4
                GetPegoControl().PeString.SubsetLabels(1) = StringTable.GetString(-1927807227) & s4
        End Select


        For i = 1 To nrows
            GetPegoControl().PeString.PointLabels(i - 1) = strsubset(i)
            GetPegoControl().PeData.Y(0, i - 1) = chi2(i)
            ' The second subset is the complement of the first, so each category's two values add
            ' up to 1. For example, 0.35 is paired with 0.65.
            GetPegoControl().PeData.Y(1, i - 1) = 1.0F - chi2(i)
        Next i

        in_rc = nrows
        diff = StringTable.GetString(-1927807204)
        Dim mygraph As Object = GetPegoControl()
        DataTools.GraphSetup(mygraph)
        SetPegoControl(CType(mygraph, Pego))
        ChartConfigurator.ApplyDefaultStyle(GetPegoControl())

        '   set attributes for the comparison chart
        GetPegoControl().PeFunction.Reinitialize()

        GetPegoControl().PePlot.Method = CType(18, GraphPlottingMethod)
        GetPegoControl().PeLegend.Style = LegendStyle.OneLine
        GetPegoControl().PeLegend.Location = LegendLocation.Top
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeString.XAxisLabel = "."
        GetPegoControl().PeString.YAxisLabel = "."
        GetPegoControl().PeColor.QuickStyle = QuickStyle.MediumInset
        GetPegoControl().PeGrid.LineControl = GridLineControl.None
        GetPegoControl().PeUserInterface.Cursor.PromptTracking = False
        GetPegoControl().PeGrid.InFront = False
        GetPegoControl().PeFunction.ReinitializeResetImage()
        ' The graph rectangle is read after the image is rebuilt at 253, so the annotation table
        ' is placed from the layout just computed.
        Dim rect As Rectangle = GetPegoControl().PeFunction.GetRectGraph()
        Dim bottom As Short = rect.Top
        Dim left As Short = rect.Left
        Dim right As Short = rect.Right
        Dim top As Short = rect.Bottom
        ' The table sits 150 units left of the graph's right edge, and its Y is 25 below the value
        ' held in bottom.
        GetPegoControl().PeAnnotation.Table.X = right - 150
        GetPegoControl().PeAnnotation.Table.Y = bottom + 25
        GetPegoControl().PeUserInterface.HotSpot.Point = True
        GetPegoControl().PeColor.SubsetColors(0) = Color.FromArgb(200, 255, 0, 0)
        GetPegoControl().PeColor.SubsetColors(1) = Color.FromArgb(100, 173, 255, 47)
        GetPegoControl().PeString.MainTitle = UCase(DataTools.LanguageCodes(4))
        ' This replaces the top legend position set at 245.
        GetPegoControl().PeLegend.Location = LegendLocation.Right

        ' ReportMode 1 adds an extra subtitle line. Any other mode uses the shorter two-line form.
        If DataTools.ReportMode = 1 Then
            GetPegoControl().PeString.SubTitle = vbLf & DataTools.Messages(218) & vbLf & DataTools.Messages(1115) & vbLf & UCase(DataTools.Messages(801)) & vbLf
        Else
            GetPegoControl().PeString.SubTitle = vbLf & DataTools.Messages(218) & vbLf & DataTools.Messages(1314) & vbLf
        End If

        ' Only CategoryMode 1 to 3 adds a category line to the subtitle. Modes 4 and 5 add nothing
        ' here, although they still set the subset labels above.
        Select Case DataTools.CategoryMode
            Case 1
                GetPegoControl().PeString.SubTitle += vbLf & UCase(DataTools.Messages(328)) & vbLf

            Case 2
                GetPegoControl().PeString.SubTitle += vbLf & UCase(DataTools.Messages(364)) & vbLf

            Case 3
                GetPegoControl().PeString.SubTitle += vbLf & UCase(DataTools.Messages(602)) & vbLf
        End Select


        GetPegoControl().PeFont.SubTitle.Font = "Microsoft Sans Serif"
        GetPegoControl().PeFont.SubTitle.Bold = False

        GetPegoControl().PePlot.Option.GradientBars = 8
        GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional

        '   + fixed max scale 
        If DataTools.ErrorCode = 1 Then
            ' Only ErrorCode 1 caps the Y axis just under 1, which fits values in the 0 to 1
            ' range. Any other code leaves the Y scale automatic.
            GetPegoControl().PeGrid.Configure.ManualScaleControlY = ManualScaleControl.Max
            GetPegoControl().PeGrid.Configure.ManualMaxY = 0.999
        End If

        GetPegoControl().PeFont.MainTitle.Font = "Microsoft Sans Serif"
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True

        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeFont.SizeTitleCntl = 0.9F
        ' The image is rebuilt after the last property change and before the control is shown, so
        ' all of these settings appear together.
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().Visible = True
        Cursor.Current = Cursors.Default

    End Sub

#End Region ' Draw  VAR pie charts 

End Class
End Namespace
