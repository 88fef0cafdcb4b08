' Fills the graph control returned by GetPegoControl with single-subset bar data and styles it,
' taking the data either from a query result or from category arrays held in DataTools. Both chart
' builders follow one order: hide competing controls and buttons, load labels and values, pass the
' control through DataTools.PrepareChart and SetPegoControl, apply ChartConfigurator defaults,
' then set plot, legend, title, menu and colour options before a final ReinitializeResetImage.
' MyComputeRepert fills arrays supplied by the caller instead of a chart. The save-key click opens
' the popup menu of whichever graph control is visible, and a title hotspot click on PegoControl
' writes a text report and opens it, gated by DataTools state.
Imports System.IO
Imports Gigasoft.ProEssentials.Enums

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Charts one bar per row of a query built around DataTools.LanguageCodes(7). Column 1 of each
    ''' row becomes the point label and column 2 the value, with DBNull read as 0.
    ''' </summary>
    Private Sub MyShowYearlyChart()
        Dim n, ValY As Single
        Dim I, y As Integer
        Dim Etik As String

        AggregateButton.Visible = False
        PepcoControl.Visible = False
        GetPegoControl().Visible = True
        GetHistogramButton().Visible = False
        GetPieButton().Visible = False
        Etik = DataTools.LanguageCodes(7)
        ' GetDataTable receives the command through DataTools.CurrentCommand, so that shared field
        ' still holds this query after the call.
        DataTools.CurrentCommand = StringTable.GetString(-1928236305) + Etik + StringTable.GetString(-1928236543)
        Dim dt As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        Dim np, ii, Pvf As Integer
        np = 0
        ii = 0
        Pvf = 0
        np = dt.Rows.Count

        ' Subsets and Points are set before the loop, which writes indexes 0 to Points - 1 of
        ' subset 0; an empty result gives a chart with no points.
        GetPegoControl().PeData.Subsets = 1

        GetPegoControl().PeData.Points = np
        I = 0
        Dim Etiket As String
        For y = 0 To dt.Rows.Count - 1
            Etiket = dt.Rows(y)(1)
            GetPegoControl().PeString.PointLabels(I) = Etiket

            If IsDBNull(dt.Rows(y)(2)) Then
                ValY = 0
            Else
                ValY = dt.Rows(y)(2)
            End If
            n = ValY
            GetPegoControl().PeData.Y(0, I) = n
            I = I + 1
        Next

        GetPegoControl().Visible = True
        ' The control goes through an Object local: PrepareChart receives it, and SetPegoControl
        ' stores the local back, so the settings below apply to the control held after that
        ' exchange.
        Dim chart As Object = GetPegoControl()
        DataTools.PrepareChart(chart)
        SetPegoControl(chart)

        ' ApplyDefaultStyle runs before the specific settings below, so the later assignments take
        ' precedence for any property that both touch.
        ChartConfigurator.ApplyDefaultStyle(GetPegoControl())
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PePlot.Method = GraphPlottingMethod.BarStacked

        GetPegoControl().PeLegend.Style = LegendStyle.OneLine
        GetPegoControl().PeLegend.Location = LegendLocation.Top
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeColor.QuickStyle = 4

        GetPegoControl().PeGrid.LineControl = GridLineControl.None
        GetPegoControl().PeGrid.InFront = False

        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeUserInterface.HotSpot.Point = True

        GetPegoControl().PeString.MainTitle = UCase(DataTools.LanguageCodes(7))
        GetPegoControl().PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PeString.SubTitle = StringTable.GetString(-1927861869) + UCase(DataTools.Messages(1396)) + StringTable.GetString(-1927847559)
        GetPegoControl().PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PePlot.Option.GradientBars = 15


        GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPegoControl().PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PeFont.SizeTitleCntl = 0.8
        GetPegoControl().PeFont.MainTitle.Bold = True

        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        ' Empty subset and axis labels leave the point labels and the two titles as the only chart
        ' text.
        GetPegoControl().PeString.SubsetLabels(0) = String.Empty
        GetPegoControl().PeString.XAxisLabel = String.Empty
        GetPegoControl().PeString.YAxisLabel = String.Empty
        GetPegoControl().Visible = True


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        GetPegoControl().Visible = True
        ' Called again because the earlier ReinitializeResetImage ran before the titles, fonts and
        ' menu options were set.
        GetPegoControl().PeFunction.ReinitializeResetImage()

        GetPieButton().Visible = False

        GetHistogramButton().Visible = False
        ShortHelp.Visible = False
        ' The form and the chart's desk and background are all set to opaque white, so they share
        ' one colour.
        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
    End Sub

    ''' <summary>
    ''' Charts DataTools.CatsOnGraph categories from the 1-based arrays ResultRows and
    ''' CategoricalDValues, writing element y to point y - 1. Val reads only the leading number of
    ''' each string, so a non-numeric entry plots as 0.
    ''' </summary>
    Private Sub MyShowYearlyChartDials()

        Dim n, ValY As Single
        Dim I, y As Integer
        Dim Etik As String

        AggregateButton.Visible = False
        ShortHelp.Left = 280
        PepcoControl.Visible = False
        GetPegoControl().Visible = True
        Etik = DataTools.LanguageCodes(7)
        Dim nCategoricalData As Integer
        nCategoricalData = DataTools.CatsOnGraph
        GetPegoControl().PeData.Subsets = 1
        GetPegoControl().PeGrid.Configure.TargetPointsToTable = CInt(DataTools.CatsOnGraph)
        GetPegoControl().PeData.Points = nCategoricalData
        I = 0
        For y = 1 To nCategoricalData
            GetPegoControl().PeString.PointLabels(I) = DataTools.ResultRows(y)
            GetPegoControl().PeData.Y(0, I) = Val(DataTools.CategoricalDValues(y))
            ' Points are coloured only when KeyWordComparisons is 2. The cut-off is 3.84 when
            ' CurrentQuestions(2), upper-cased, equals Messages(1298), and 1.96 otherwise. A value
            ' at or above the cut-off is green, at or below its negative red, and in between grey.
            ' For example, 2.5 is green against 1.96 but grey against 3.84, and -4 is red under
            ' either.
            If DataTools.KeyWordComparisons = 2 Then
                ValY = Val(DataTools.CategoricalDValues(y))
                If UCase(DataTools.CurrentQuestions(2)) = DataTools.Messages(1298) Then
                    n = ValY
                    If n >= 3.84F Then
                        GetPegoControl().PeColor.PointColors(0, I) = Color.FromArgb(255, 124, 252, 34)
                    ElseIf n <= -3.84F Then
                        GetPegoControl().PeColor.PointColors(0, I) = Color.FromArgb(255, 255, 0, 0)
                    Else
                        GetPegoControl().PeColor.PointColors(0, I) = Color.FromArgb(255, 192, 192, 192)
                    End If
                Else
                    n = ValY
                    If n >= 1.96F Then
                        GetPegoControl().PeColor.PointColors(0, I) = Color.FromArgb(255, 124, 252, 34)
                    ElseIf n <= -1.96F Then
                        GetPegoControl().PeColor.PointColors(0, I) = Color.FromArgb(255, 255, 0, 0)
                    Else
                        GetPegoControl().PeColor.PointColors(0, I) = Color.FromArgb(255, 192, 192, 192)
                    End If
                End If
            End If
            I = I + 1
        Next
        ' The loaded data and colours are applied here, before the control is handed to
        ' PrepareChart and restyled.
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()

        GetPegoControl().Visible = True
        Dim chart As Object = GetPegoControl()
        DataTools.PrepareChart(chart)
        SetPegoControl(chart)

        ChartConfigurator.ApplyDefaultStyle(GetPegoControl())
        GetPegoControl().PeFunction.Reinitialize()

        GetPegoControl().PePlot.Method = GraphPlottingMethod.BarStacked

        GetPegoControl().PeLegend.Style = LegendStyle.OneLine
        GetPegoControl().PeLegend.Location = LegendLocation.Top
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeColor.QuickStyle = 4

        GetPegoControl().PeGrid.LineControl = GridLineControl.None
        GetPegoControl().PeGrid.InFront = False
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeUserInterface.HotSpot.Point = True

        GetPegoControl().PeString.MainTitle = UCase(DataTools.LanguageCodes(7))
        GetPegoControl().PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PeString.SubTitle = StringTable.GetString(-1928236132)
        GetPegoControl().PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PePlot.Option.GradientBars = 15


        GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPegoControl().PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PeFont.SizeTitleCntl = 0.8
        GetPegoControl().PeFont.MainTitle.Bold = True

        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        GetPegoControl().PeString.SubsetLabels(0) = String.Empty
        GetPegoControl().PeString.XAxisLabel = String.Empty
        GetPegoControl().PeString.YAxisLabel = String.Empty
        GetPegoControl().Visible = True

        GetPegoControl().PeFunction.ReinitializeResetImage()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        GetPegoControl().Visible = True
        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))

        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)

    End Sub

    ''' <summary>
    ''' Opens the popup menu of the first visible control, checked in the order GetPegoControl,
    ''' PepcoControl, GetPesgoControl. Only one branch runs, and if none is visible the click does
    ''' nothing. Popup and customization are enabled just before each menu is shown.
    ''' </summary>
    Private Sub MySelectTest(ByVal e As Object, ByVal r As EventArgs) Handles SaveKeyButton.Click

        If GetPegoControl().Visible = True Then
            GetPegoControl().Focus()
            GetPegoControl().PeUserInterface.Allow.Popup = True
            GetPegoControl().PeUserInterface.Allow.Customization = True
            Dim PopResult As Integer
            PopResult = GetPegoControl().PeFunction.Dialog.PopupMenu(1, 1)
        ElseIf PepcoControl.Visible = True Then
            PepcoControl.Focus()
            PepcoControl.PeUserInterface.Allow.Popup = True
            PepcoControl.PeUserInterface.Allow.Customization = True
            Dim PopResult As Integer
            PopResult = PepcoControl.PeFunction.Dialog.PopupMenu(1, 1)
        ElseIf GetPesgoControl().Visible = True Then
            GetPesgoControl().Focus()
            GetPesgoControl().PeUserInterface.Allow.Popup = True
            GetPesgoControl().PeUserInterface.Allow.Customization = True
            Dim PopResult As Integer
            PopResult = GetPesgoControl().PeFunction.Dialog.PopupMenu(1, 1)
        End If
    End Sub

    ''' <summary>
    ''' For each code DvF from 1 to DataTools.PrecVariableFrequence, computes the percentage of
    ''' query rows whose chosen column equals DvF. It writes that percentage to ValY(DvF), a label
    ''' to Etic(DvF), and the number of codes to Tota. The caller's arrays must accept indexes up to
    ''' PrecVariableFrequence; index 0 is not written.
    ''' </summary>
    Public Sub MyComputeRepert(ByRef ValY() As Single, ByRef Etic() As String, ByRef Tota As Integer)
        Dim pdvf() As String
        Dim ModeFlag As Short
        Dim n As Single
        Dim DvB As Short
        Dim DvF, ii As Integer
        Dim CounF(DataTools.PrecVariableFrequence) As Double
        Dim BO As Integer
        Dim dt3 As DataTable

        Dim Np As Integer
        ' The same CurrentQuestions(5) test picks both the query and, below, the column that is
        ' compared: column 1 on a match, column 2 otherwise.
        If DataTools.CurrentQuestions(5) = StringTable.GetString(-1928055718) Then
            DataTools.CurrentCommand = StringTable.GetString(-1928034117)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927845561)
        End If


        Dim dt As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

        Np = dt.Rows.Count
        ' ModeFlag starts at 0 and is only read afterwards, so the label lookup below runs only
        ' when ResolveStartupMode leaves it at 1.
        DataTools.ResolveStartupMode(ModeFlag)

        Dim RecFound As Integer

        DvB = Nothing
        If DataTools.CurrentQuestions(5) = StringTable.GetString(-1928055718) Then
            DvB = 1
        Else
            DvB = 2
        End If

        For DvF = 1 To DataTools.PrecVariableFrequence
            RecFound = 0
            For ii = 1 To Np
                ' Str(DvF) gives a leading space for positive numbers, Trim drops it and Val turns
                ' it back into a Double, so each cell is compared with the number DvF. For
                ' example, DvF = 3 gives " 3", then 3.
                If dt.Rows(ii - 1)(DvB) = (Val(Trim(Str(DvF)))) Then
                    RecFound = RecFound + 1
                End If
            Next

            ' A share of all rows, so 2 matches among 8 rows gives 25. With no rows the division
            ' is skipped and every CounF entry stays 0.
            If Np > 0 Then CounF(DvF) = RecFound / Np * 100
        Next

        If ModeFlag = 1 Then
            If DataTools.CurrentQuestions(5) = StringTable.GetString(-1928055718) Then
                DataTools.CurrentCommand = StringTable.GetString(-1928031271)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928021504)
            End If

            dt3 = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' ReDim with the row count gives indexes 0 to Count, one more than the rows filled;
            ' pdvf(k) holds column 1 of row k.
            ReDim pdvf(dt3.Rows.Count)
            For BO = 0 To dt3.Rows.Count - 1
                pdvf(BO) = CStr(dt3.Rows(BO)(1))
            Next

        End If

        For DvF = 1 To DataTools.PrecVariableFrequence
            GetPegoControl().Visible = False
            PepcoControl.Visible = False
            Etic(DvF) = StringTable.GetString(-1927975722) + Str(DvF)
            ' When ModeFlag is 1 and the label's first five characters match the fixed string,
            ' code DvF takes the text of dt3 row DvF - 1. A filled label for every code therefore
            ' needs at least PrecVariableFrequence rows in that result.
            If (ModeFlag = 1) And (Microsoft.VisualBasic.Left(Etic(DvF), 5) = StringTable.GetString(-1927949685)) Then Etic(DvF) = pdvf(DvF - 1)
            n = CounF(DvF)
            ValY(DvF) = n
        Next

        ' After the loop DvF is one past PrecVariableFrequence, so Tota equals it. For example, 5
        ' codes leave DvF at 6 and Tota at 5, and 0 codes give Tota 0.
        Tota = DvF - 1
    End Sub

    ''' <summary>
    ''' Runs on every title hotspot click of PegoControl, but exports only when the table named by
    ''' chartKey exists and DataTools.ErrorCode is 888. It asks for a file name, writes a text
    ''' report built from a query, and opens the file.
    ''' </summary>
    Private Sub OitavaCliccataSHDrop(ByVal sender As Object, ByVal e As Gigasoft.ProEssentials.EventArg.TitleHotSpotEventArgs) Handles PegoControl.PeTitleHotSpot
        Dim Jk, nTr As Integer
        Dim id As Short = 0
        Dim Supra As String
        Dim chartKey As String = StringTable.GetString(-1927809784)

        If DataTools.TableExists(chartKey) Then
            id = 1
        End If
        If DataTools.ErrorCode = 888 And id = 1 Then
            Supra = UCase(DataTools.Messages(1474))
            Dim SD As New SaveFileDialog()
            SD.FileName = Supra
            SD.Filter = StringTable.GetString(-1927912291)
            SD.Title = StringTable.GetString(-1927912268)
            ' Or evaluates both tests; a cancelled dialog or an empty name ends the handler before
            ' any file is created.
            If SD.ShowDialog() <> System.Windows.Forms.DialogResult.OK Or SD.FileName = String.Empty Then Return
            ' The file is opened for writing, so choosing an existing file replaces its current
            ' contents with this report.
            Using MyWriter As New StreamWriter(SD.FileName, False)
                MyWriter.WriteLine(StringTable.GetString(-1927913312))
                MyWriter.WriteLine(StringTable.GetString(-1928236120) & UCase(DataTools.Messages(1474)) & StringTable.GetString(-1927990956))
                MyWriter.WriteLine(StringTable.GetString(-1927914015))
                DataTools.CurrentCommand = StringTable.GetString(-1928236219)
                Dim dtr As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                nTr = dtr.Rows.Count

                MyWriter.WriteLine(StringTable.GetString(-1928236251))
                MyWriter.WriteLine(StringTable.GetString(-1927914015))
                MyWriter.WriteLine(StringTable.GetString(-1927915890))
                MyWriter.WriteLine(StringTable.GetString(-1928236822))
                MyWriter.WriteLine(StringTable.GetString(-1927919487))

                ' Each row writes one line with columns 0 and 1 trimmed, column 2 parsed with Val,
                ' and columns 3 and 4 formatted with the same format string. It then writes one of
                ' three verdict lines and a separator.
                For Jk = 0 To nTr - 1
                    MyWriter.WriteLine(StringTable.GetString(-1928119524) & Trim(CStr(dtr.Rows(Jk)(0))) & _
                       StringTable.GetString(-1928236944) & Trim(CStr(dtr.Rows(Jk)(1))) & _
                       StringTable.GetString(-1928237055) & Str(Val(Trim(CStr(dtr.Rows(Jk)(2))))) & _
                       StringTable.GetString(-1928237011) & Format(dtr.Rows(Jk)(3), StringTable.GetString(-1927840687)) & _
                       StringTable.GetString(-1928026303) & Format(dtr.Rows(Jk)(4), StringTable.GetString(-1927840687)) & _
                       StringTable.GetString(-1927915605))

                    ' Column 3 is tested strictly: above 1.96, below -1.96, or neither. Unlike the
                    ' >= tests in MyShowYearlyChartDials, a value of exactly 1.96 takes the Else
                    ' line.
                    Select Case dtr.Rows(Jk)(3)
                        Case Is > 1.96
                            MyWriter.WriteLine(StringTable.GetString(-1928236577))
                        Case Is < -1.96
                            MyWriter.WriteLine(StringTable.GetString(-1928236559))
                        Case Else
                            MyWriter.WriteLine(StringTable.GetString(-1928236651))
                    End Select
                    MyWriter.WriteLine(StringTable.GetString(-1927919487))
                Next
                MyWriter.WriteLine(StringTable.GetString(-1927917955))
                MyWriter.WriteLine(StringTable.GetString(-1927916393))
                MyWriter.WriteLine(StringTable.GetString(-1927915890))
                MyWriter.WriteLine(StringTable.GetString(-1927916393))
                MyWriter.WriteLine(StringTable.GetString(-1927916378))
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            End Using
            ' This runs after the Using block, so the writer is closed and its text flushed before
            ' the file is opened with its associated program.
            Process.Start(SD.FileName)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' Resetting ErrorCode means a later title click skips the export until something sets
            ' ErrorCode to 888 again.
            DataTools.ErrorCode = 0
        End If

    End Sub

End Class
End Namespace
