' Builds a two-variable scatter map on SecondChartControl from the variables the user picks in
' AxisComboBox and SeriesComboBox. LoadAndPlot first checks the selections and returns early with
' a message on bad input. It then queries one row per item and fills 1-based arrays of labels and
' x/y values, plus percentages when the legend equals Messages(1149), and hands them to
' ChartConfigurator.ConfigureGraph. After that it draws each point as a quadrant-coloured,
' labelled annotation. It also sets titles, menus and the plotting method, and shows the extra
' prompt at most once per window.
Imports System.Text
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class AnalysisForm
    Inherits Form

    ''' <summary>
    ''' Entry point for redrawing the map; every validation failure exits before any chart is hidden
    ''' or altered, so the previous chart stays on screen.
    ''' </summary>
    Public Sub LoadAndPlot()
        NotesTextBox.Visible = False

        ' VERIFICA DEI PARAMETRI
        If Not DataTools.UseLanguageTables Then
            ' Without language tables, any legend other than Messages(1149) needs at least one
            ' selected item; otherwise the legend falls back to Messages(1149) and the user must
            ' plot again.
            If LegendComboBox.Text <> DataTools.Messages(1149) And DataTools.SelectionCount = 0 Then
                MsgBox(DataTools.Messages(768), MsgBoxStyle.OkOnly)
                LegendComboBox.Text = DataTools.Messages(1149)
                Exit Sub
            End If
        End If
        ' MaxValue is the upper bound for both variable numbers checked below.
        MaxValue = DataTools.VariableCount
        ReportExporter.LoadSamples()
        ' Val returns 0 for empty or non-numeric text, so a blank box is rejected just like an
        ' out-of-range number; for example, with 5 variables, "6" and "" both fail.
        If Val(Trim(AxisComboBox.Text)) < 1 Or Val(Trim(AxisComboBox.Text)) > MaxValue Then
            MsgBox(DataTools.Messages(835), MsgBoxStyle.OkOnly)
            AxisComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If

        If Val(Trim(SeriesComboBox.Text)) < 1 Or Val(Trim(SeriesComboBox.Text)) > MaxValue Then
            MsgBox(DataTools.Messages(919), MsgBoxStyle.OkOnly)
            SeriesComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If

        ' Hide all three charts only after the checks pass; SecondChartControl is made visible
        ' again at the end.
        SecondChartControl.Visible = False
        ChartControl.Visible = False
        ChartControl3D.Visible = False

        ' Slot 0 of each array is never filled; rows are stored from index 1 so that the loops
        ' below and ConfigureGraph see positions 1 through PointCount.
        Dim xValues(300) As Double
        Dim yValues(300) As Double
        Dim labels(300) As String
        Dim percentages(300) As Double

        ' VERIFICA IL CONTENUTO DELLE LISTE
        If Not DataTools.UseLanguageTables Then
            ' For the Messages(1247) legend, a scalar query must report at least one row before
            ' the map is built, and the legend is reset otherwise.
            If LegendComboBox.Text = DataTools.Messages(1247) Then
                DataTools.CurrentCommand = StringTable.GetString(-1927940608)
                DataTools.ProbeSize = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                _rowIndex = CInt(DataTools.ProbeSize)
                If _rowIndex < 1 Then
                    MsgBox(DataTools.Messages(768), MsgBoxStyle.OkOnly)
                    ' deve esserci almeno un documento
                    LegendComboBox.Text = DataTools.Messages(1149)
                    Exit Sub
                End If
                ' _rowIndex is a form field reused as the counter of every loop below, so it only
                ' holds the probe count briefly.
                _rowIndex = 0
            End If
        End If

        ' tableMode becomes 1 when a particular table already exists, and that switches both the
        ' point query and the frequency query to their table-based forms.
        Dim tableMode As Short = 0
        If DataTools.TableExists(StringTable.GetString(-1927850512)) Then
            tableMode = 1
        End If

        ' Picks one of six point queries: IsBusy times tableMode, and when tableMode is not 1,
        ' also whether the legend is Messages(1149).
        If DataTools.IsBusy Then
            If tableMode <> 1 Then
                If LegendComboBox.Text = DataTools.Messages(1149) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927940104)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927940237)
                End If
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927940879)
            End If
        Else
            If tableMode <> 1 Then
                If LegendComboBox.Text = DataTools.Messages(1149) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927941060)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927940794)
                End If
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927939381)
            End If
        End If

        Dim sourceTable As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
        ' ReDim without Preserve discards the 301-slot arrays and sizes them to fit every row; for
        ' example, 450 rows give bounds 0 to 450, and 12 rows still give 0 to 300.
        ReDim xValues(Math.Max(300, sourceTable.Rows.Count))
        ReDim yValues(Math.Max(300, sourceTable.Rows.Count))
        ReDim labels(Math.Max(300, sourceTable.Rows.Count))
        ReDim percentages(Math.Max(300, sourceTable.Rows.Count))
        Dim xColumn, yColumn As Short
        For _rowIndex = 1 To sourceTable.Rows.Count
            ' Column 0 holds the label, so variable n is read from column n + 1; axis 2 and series
            ' 3 read columns 3 and 4.
            xColumn = CShort(1 + Val(Trim(AxisComboBox.Text)))
            yColumn = CShort(1 + Val(Trim(SeriesComboBox.Text)))
            xValues(_rowIndex) = CDbl(sourceTable.Rows(_rowIndex - 1).Item(xColumn))
            yValues(_rowIndex) = CDbl(sourceTable.Rows(_rowIndex - 1).Item(yColumn))
            labels(_rowIndex) = CStr(sourceTable.Rows(_rowIndex - 1).Item(0))
            ' Exact zeros become 0.001, so no stored coordinate is zero and every point falls into
            ' exactly one of the quadrant colour tests further down.
            If xValues(_rowIndex) = 0 Then xValues(_rowIndex) = 0.001
            If yValues(_rowIndex) = 0 Then yValues(_rowIndex) = 0.001
        Next

        ' After For 1 To n the counter ends at n + 1, so PointCount equals the row count; with no
        ' rows the loop never runs, _rowIndex stays 1 and PointCount is 0.
        PointCount = _rowIndex - 1

        ' The table is dropped before the scalar query and the non-query that follow, and dropped
        ' again once the frequencies are read.
        DataTools.DropTable(StringTable.GetString(-1927939557))
        If DataTools.UseLanguageTables Then
            DataTools.CurrentCommand = StringTable.GetString(-1927939532) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927939121) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927861904)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927939075)
        End If
        Dim queryResult As String = String.Empty
        DataTools.ExecuteScalar(DataTools.CurrentCommand, queryResult)
        Dim languageId As String = Strings.Left(queryResult, 3)
        DataTools.CurrentCommand = StringTable.GetString(-1927939203)
        DataTools.ExecuteNonQuery(DataTools.CurrentCommand)

        ' Percentages are computed only for the Messages(1149) legend; otherwise the array stays
        ' all zero when it reaches ConfigureGraph.
        If LegendComboBox.Text = DataTools.Messages(1149) Then
            If DataTools.UseLanguageTables Then
                If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927999265) Then
                    If tableMode <> 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927939532) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927939855) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927939700) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927939653) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927861904)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927939532) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927939740) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927938433) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927938109) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927861904)
                    End If
                Else
                    If tableMode <> 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927939532) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927938176) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927850995) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927938931) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927938898) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927861904)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927939532) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927938995) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927938687) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927850995) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927945488) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927938898) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927861904)
                    End If
                End If
            Else
                ' Without language tables, the frequency query depends on AnalysisType 13, 14 or
                ' 15.
                Select Case DataTools.AnalysisType
                    Case 13
                        DataTools.CurrentCommand = StringTable.GetString(-1927945584)
                    Case 14
                        DataTools.CurrentCommand = StringTable.GetString(-1927945630)
                    Case 15
                        DataTools.CurrentCommand = StringTable.GetString(-1927982769) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927945267) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927861904)
                End Select
            End If

            Dim frequencyTable As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
            RowTotal = frequencyTable.Rows.Count
            TotalSum = 0
            ' TotalSum is the sum of column 1 over all frequency rows, and it is the denominator
            ' for every percentage.
            For _rowIndex = 0 To RowTotal - 1
                TotalSum = CInt(TotalSum + frequencyTable.Rows(_rowIndex).Item(1))
            Next
            ' The frequency query may return more rows than the point query; percentages grows to
            ' match, while the other arrays keep their size.
            If RowTotal > UBound(percentages) Then ReDim Preserve percentages(RowTotal)
            For _rowIndex = 1 To RowTotal
                ' Each row's share of the total, stored 1-based like the labels; counts 2, 3 and 5
                ' give a total of 10 and percentages 20, 30 and 50.
                percentages(_rowIndex) = CDbl(frequencyTable.Rows(_rowIndex - 1).Item(1) / TotalSum * 100)
            Next
        End If

        DataTools.DropTable(StringTable.GetString(-1927939557))
        ' The chart is fully reset before ConfigureGraph, so no annotations, colours or menus
        ' survive from an earlier map.
        SecondChartControl.PeFunction.Reinitialize()
        SecondChartControl.PeFunction.ReinitializeResetImage()
        SecondChartControl.PeFunction.Reset()
        PlotMode = 1
        PlotTitle = StringTable.GetString(-1927986814)
        SecondChartControl.PeAnnotation.Show = False
        DataTools.PrepareChart(SecondChartControl)
        ChartConfigurator.ConfigureGraph(SecondChartControl, labels, xValues, yValues, percentages, PointCount, PlotMode, PlotTitle)

        ' PointIndex is the 0-based chart position for 1-based row _rowIndex, so it always equals
        ' _rowIndex - 1 inside the loop.
        PointIndex = 0
        SecondChartControl.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        SecondChartControl.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        SecondChartControl.PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax
        For _rowIndex = 1 To PointCount
            ' Quadrant colours, all at alpha 200: both positive blue, both negative purple, x
            ' negative with y positive red, x positive with y negative cyan. For example, (-1.2,
            ' 0.4) is red.
            If xValues(_rowIndex) > 0 And yValues(_rowIndex) > 0 Then
                SecondChartControl.PeColor.PointColors(0, PointIndex) = Color.FromArgb(200, 0, 0, 200)
            End If
            If xValues(_rowIndex) < 0 And yValues(_rowIndex) < 0 Then
                SecondChartControl.PeColor.PointColors(0, PointIndex) = Color.FromArgb(200, 200, 0, 200)
            End If
            If xValues(_rowIndex) < 0 And yValues(_rowIndex) > 0 Then
                SecondChartControl.PeColor.PointColors(0, PointIndex) = Color.FromArgb(200, 200, 0, 0)
            End If
            If xValues(_rowIndex) > 0 And yValues(_rowIndex) < 0 Then
                SecondChartControl.PeColor.PointColors(0, PointIndex) = Color.FromArgb(200, 0, 200, 200)
            End If
            ' Each point is drawn as a graph annotation carrying its label at its own x/y, which
            ' the code makes movable and clickable below.
            SecondChartControl.PeAnnotation.Graph.X(PointIndex) = xValues(_rowIndex)
            SecondChartControl.PeAnnotation.Graph.Y(PointIndex) = yValues(_rowIndex)
            SecondChartControl.PeAnnotation.Graph.Type(PointIndex) = 37
            SecondChartControl.PeAnnotation.Graph.Text(PointIndex) = labels(_rowIndex)
            SecondChartControl.PeAnnotation.Graph.InFront(PointIndex) = CType(2, AnnotationInFront)
            SecondChartControl.PeFont.GraphAnnotationTextSize = 80
            SecondChartControl.PeAnnotation.Graph.Bold(PointIndex) = True
            SecondChartControl.PeAnnotation.Show = True
            PointIndex += 1
        Next

        ' Built-in data labels are turned off because the annotation text already names each
        ' point; hot spots go to annotations rather than data points.
        SecondChartControl.PePlot.Option.GraphDataLabels = False
        SecondChartControl.PeAnnotation.Graph.Moveable = True
        SecondChartControl.PeUserInterface.HotSpot.Data = False
        SecondChartControl.PeUserInterface.HotSpot.GraphAnnotation = True
        SecondChartControl.PeFont.FontSize = FontSize.Medium
        SecondChartControl.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        ' axesText joins the two variable numbers with a separator string.
        Dim axesText As String = Trim(AxisComboBox.Text) & StringTable.GetString(-1927855096) & Trim(SeriesComboBox.Text)
        SecondChartControl.PeString.MainTitle = LegendComboBox.Text
        ' The subtitle indexes AxisInertia by the chosen variable numbers, which the checks
        ' above limit to 1 through VariableCount.
        SecondChartControl.PeString.SubTitle = StringTable.GetString(-1927848409) & Str(Val(Trim(AxisComboBox.Text))) & StringTable.GetString(-1927855088) & String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(Val(Trim(AxisComboBox.Text))))) & StringTable.GetString(-1927855064) & Str(Val(Trim(SeriesComboBox.Text))) & StringTable.GetString(-1927855088) & String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(Val(Trim(SeriesComboBox.Text))))) & StringTable.GetString(-1927854651)
        SecondChartControl.PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        SecondChartControl.PeFont.SubTitle.Bold = False
        SecondChartControl.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        SecondChartControl.PeFont.MainTitle.Bold = False
        SecondChartControl.PeUserInterface.Cursor.PromptTracking = False
        SecondChartControl.PeUserInterface.Menu.DataShadow = MenuControl.Hide
        SecondChartControl.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        SecondChartControl.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
        SecondChartControl.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        SecondChartControl.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        SecondChartControl.PeUserInterface.Menu.PlotMethod = MenuControl.Hide
        SecondChartControl.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        SecondChartControl.PePlot.Allow.Bubble = True

        ' Custom menu entry 0 is always set; entries 1 and 2, and plotting method 7, apply only
        ' when the legend is not Messages(1247).
        MenuTextOne = DataTools.Messages(1445) & StringTable.GetString(-1927854615) & DataTools.Messages(205) & StringTable.GetString(-1927854615) & DataTools.Messages(174)
        SecondChartControl.PeUserInterface.Menu.CustomMenuText(0) = MenuTextOne
        If LegendComboBox.Text <> DataTools.Messages(1247) Then
            MenuTextOne = StringTable.GetString(-1927859945) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)
            SecondChartControl.PeUserInterface.Menu.CustomMenuText(1) = MenuTextOne
            MenuTextTwo = DataTools.Messages(1444) & StringTable.GetString(-1927854615) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)
            SecondChartControl.PeUserInterface.Menu.CustomMenuText(2) = MenuTextTwo
            SecondChartControl.PePlot.Method = CType(7, SGraphPlottingMethod)
        Else
            SecondChartControl.PePlot.Method = CType(1, SGraphPlottingMethod)
        End If

        ' Custom menu (1, 1) and (1, 2) are set to 1 when the axis number is not below the series
        ' number, when the series is the last variable, or when there are 50 or more points; for
        ' example, axis 3 with series 2 sets them.
        If Val(Trim(AxisComboBox.Text)) >= Val(Trim(SeriesComboBox.Text)) Or Val(Trim(SeriesComboBox.Text)) = DataTools.VariableCount Or PointCount >= 50 Then
            SecondChartControl.PeUserInterface.Menu.CustomMenu(1, 1) = CType(1, CustomMenu)
            SecondChartControl.PeUserInterface.Menu.CustomMenu(1, 2) = CType(1, CustomMenu)
        End If

        ' Runs after the legend-based choice, so ImportCode 2 always ends with plotting method 1.
        If DataTools.ImportCode = 2 Then
            SecondChartControl.PePlot.Method = CType(1, SGraphPlottingMethod)
        End If

        ' Demo mode overrides the desk colour set above and removes the border.
        If DataTools.IsDemoMode Then
            SecondChartControl.PeColor.Desk = Color.White
            SecondChartControl.PeColor.GraphBackground = Color.White
            SecondChartControl.PeConfigure.BorderTypes = TABorder.NoBorder
        End If

        SecondChartControl.Visible = True
        ChartControl3D.Visible = False
        ' Leaving ApplyButton disabled after a successful plot means the current selections are
        ' already drawn.
        ChartOptionsButton.Enabled = True
        ApplyButton.Enabled = False

        ' ExtraPromptShown is never cleared here, so the prompt for crowded maps (more than 20
        ' points, with a legend other than Messages(1149)) appears at most once per window.
        If LegendComboBox.Text <> DataTools.Messages(1149) And PointCount > 20 Then
            If Not ExtraPromptShown Then
                ExtraPromptShown = True
                ShowExtraPrompt()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The notice LoadAndPlot shows once per window over a crowded map (more than 20 points). The
    ''' first commit keeps none of its text, so nothing is shown.
    ''' </summary>
    Private Sub ShowExtraPrompt()
    End Sub

End Class
