' Draws a two-axis scatter map of labelled points on SecondaryChart, for the axis and series
' numbers picked in AxisCombo and SeriesCombo. RenderChart first checks both numbers against an
' upper limit. It then rebuilds working tables through DataTools commands, calling BuildAxisTable
' on the non-sample data path. Next it reads a points table whose rows hold a marker, a label and
' x and y coordinates. When a marker row comes after the first row, the rows before it are plotted
' and the rest become blue annotations; otherwise every label is drawn as an annotation, sized by
' weight when DataTools.ShowWeights is set.
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class ChartForm2
    Inherits Form

    ''' <summary>
    ''' Works only from the form's combo boxes and the DataTools flags, and shares _maxValue,
    ''' _firstShortValue, _rowCount, _pointCount, _iterationCount and _rowIndex with the rest of the
    ''' class. On invalid input it shows a message and returns without touching the chart.
    ''' </summary>
    Private Sub RenderChart()
        Dim maxX As Single, maxY As Single, minX As Single, minY As Single
        Dim results() As Object
        Dim pairText As String
        Dim chartMode As Short
        Dim labels() As String
        Dim pointsTable As DataTable, rangeTable As DataTable
        Dim xValues() As Double, yValues() As Double, weights() As Double
        Dim annotationIndex As Integer
        Dim maxWeight As Double, minWeight As Double
        Dim weightTable As DataTable
        Dim weight As Double, fontSize As Double
        Dim labelIndex As Integer
        Dim menuText As String

        ' Sets the upper limit for both combo numbers. Standalone mode forces 20, sample data uses
        ' 10, and otherwise DataTools.AxisLimit is used with a cap of 50, so an AxisLimit of 60
        ' gives 50.
        If Not DataTools.IsStandaloneMode Then
            If DataTools.UseSampleData Then
                _maxValue = 10
                ReportExporter.LoadSamples()
            Else
                _maxValue = DataTools.AxisLimit
                If _maxValue > 50 Then
                    _maxValue = 50
                End If
            End If
        Else
            DataTools.AxisLimit = 20
            _maxValue = DataTools.AxisLimit
            ReportExporter.LoadSamples()
        End If

        ' Val returns 0 for non-numeric text, so text such as "abc" fails the lower bound. Or does
        ' not short-circuit, so both comparisons run. With a limit of 10, "10.4" is rejected.
        If Val(Trim(AxisCombo.Text)) < 1 Or Val(Trim(AxisCombo.Text)) > _maxValue Then
            MsgBox(DataTools.Messages(835), MsgBoxStyle.OkOnly)
            AxisCombo.Focus()
            FileClose(2)
        ElseIf Val(Trim(SeriesCombo.Text)) < 1 Or Val(Trim(SeriesCombo.Text)) > _maxValue Then
            MsgBox(DataTools.Messages(919), MsgBoxStyle.OkOnly)
            SeriesCombo.Focus()
            FileClose(2)
        Else
            ' CInt rounds the validated value, so "2.6" becomes "3". This text is concatenated
            ' directly into the commands below.
            Dim axisNumber As String = CStr(CInt(Val(Trim(AxisCombo.Text))))
            Dim seriesNumber As String = CStr(CInt(Val(Trim(SeriesCombo.Text))))

            _isLoaded = False
            ReDim results(1000)
            DataTools.DropTable(StringTable.GetString(-1927850665))
            ' Set to 1 when the checked table already exists. Each branch below then picks a
            ' different command variant on that flag.
            _firstShortValue = 0
            If DataTools.TableExists(StringTable.GetString(-1927850051)) Then
                _firstShortValue = 1
            End If

            ' The command sequence depends on standalone mode, sample data, DataTools.IsBusy and
            ' the flag above, in that order. On the non-standalone path the axis table is always
            ' rebuilt first.
            If Not DataTools.IsStandaloneMode Then
                If DataTools.UseSampleData Then
                    DataTools.DropTable(StringTable.GetString(-1927850656))
                    DataTools.CurrentCommand = StringTable.GetString(-1927847968) & axisNumber & StringTable.GetString(-1927848132) & seriesNumber & StringTable.GetString(-1927848739)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                Else
                    BuildAxisTable()
                End If

                If DataTools.IsBusy Then
                    If _firstShortValue <> 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927848711) & axisNumber & StringTable.GetString(-1927848892) & seriesNumber &
                            StringTable.GetString(-1927848867) & axisNumber & StringTable.GetString(-1927848892) & seriesNumber
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927848566) & axisNumber & StringTable.GetString(-1927848892) & seriesNumber & StringTable.GetString(-1927848621)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        ' This extra command runs only for analysis data and only when the checked
                        ' table exists.
                        If Not DataTools.UseSampleData Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927855394) & axisNumber & StringTable.GetString(-1927855479) & seriesNumber &
                                StringTable.GetString(-1927855457) & axisNumber & StringTable.GetString(-1927848892) & seriesNumber &
                                StringTable.GetString(-1927855525) & axisNumber & StringTable.GetString(-1927848892) & seriesNumber &
                                StringTable.GetString(-1927855561)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If
                    End If
                Else
                    If _firstShortValue <> 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927855141) & axisNumber & StringTable.GetString(-1927855199) & seriesNumber &
                            StringTable.GetString(-1927855291) & axisNumber & StringTable.GetString(-1927855199) & seriesNumber
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927855879) & axisNumber & StringTable.GetString(-1927855199) & seriesNumber & StringTable.GetString(-1927856053)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    End If
                End If
            Else
                If _firstShortValue <> 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927855649) & axisNumber & StringTable.GetString(-1927855199) & seriesNumber & StringTable.GetString(-1927855693)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927855879) & axisNumber & StringTable.GetString(-1927855199) & seriesNumber & StringTable.GetString(-1927856053)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                End If
            End If

            ' Entries are stored from index 1, so index 0 stays empty. Each array holds rows 1 to
            ' 300, and grows below when the query returns more rows.
            ReDim xValues(300)
            ReDim yValues(300)
            ReDim labels(300)
            ReDim weights(300)

            ' The points query is fixed for sample data. Otherwise a LegendCombo choice equal to
            ' message 672 selects the alternative query.
            If DataTools.UseSampleData Then
                DataTools.CurrentCommand = StringTable.GetString(-1927854380)
            Else
                If LegendCombo.Text = DataTools.Messages(672) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927854338)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927854380)
                End If
            End If

            pointsTable = DataTools.GetTable(DataTools.CurrentCommand)
            ' Rows are copied into the arrays at offset 1, so row 0 of the table lands at index 1.
            ' Arrays grow only when there are more than 300 rows.
            _rowCount = pointsTable.Rows.Count
            If _rowCount > 300 Then
                ReDim Preserve xValues(_rowCount)
                ReDim Preserve yValues(_rowCount)
                ReDim Preserve labels(_rowCount)
                ReDim Preserve weights(_rowCount)
            End If
            _iterationCount = 0
            ' Columns are read by position: 0 is the marker, 1 the label, 2 the x value and 3 the
            ' y value.
            For _rowIndex = 1 To _rowCount
                labels(_rowIndex) = CStr(pointsTable.Rows(_rowIndex - 1)(1))
                xValues(_rowIndex) = CDbl(pointsTable.Rows(_rowIndex - 1)(2))
                yValues(_rowIndex) = CDbl(pointsTable.Rows(_rowIndex - 1)(3))
                ' Zero coordinates are moved to 0.001, so no stored point sits exactly on zero.
                If xValues(_rowIndex) = 0 Then
                    xValues(_rowIndex) = 0.001
                End If
                If yValues(_rowIndex) = 0 Then
                    yValues(_rowIndex) = 0.001
                End If
                ' Records only the first row whose marker column matches the string; later matches
                ' are ignored because _iterationCount is no longer 0.
                If _iterationCount = 0 And pointsTable.Rows(_rowIndex - 1)(0) = StringTable.GetString(-1927842204) Then
                    _iterationCount = _rowIndex
                End If
            Next

            chartMode = 1
            ' A marker at row 41 of 50 gives _pointCount 40, leaving rows 41 to 50 for
            ' annotations. A marker at row 1, or no marker, makes _pointCount equal to _rowCount.
            If _iterationCount > 1 Then
                _pointCount = _iterationCount - 1
            Else
                _pointCount = _rowCount
            End If
            _runLabel = StringTable.GetString(-1927854492)

            SecondaryChart.PeUserInterface.Dialog.Modal = False
            SecondaryChart.PeFunction.Reinitialize()
            SecondaryChart.PeFunction.ReinitializeResetImage()
            SecondaryChart.PeFunction.Reset()
            DataTools.ResetChart(SecondaryChart)
            ' ConfigureGraph receives the count _pointCount together with the arrays, which hold
            ' all _rowCount rows. Its result is kept as a Short.
            _secondShortValue = CShort(ChartConfigurator.ConfigureGraph(SecondaryChart, labels, xValues, yValues, weights, _pointCount, chartMode, _runLabel))
            ' MinMax makes the chart use the manual minimum and maximum set below for both axes.
            SecondaryChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
            SecondaryChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax

            ' Always uses the same query as the sample path, whatever LegendCombo holds, so the
            ' axis range comes from that table. minX and the other bounds start at 0 and only
            ' widen, so the range always includes the origin.
            DataTools.CurrentCommand = StringTable.GetString(-1927854380)
            rangeTable = DataTools.GetTable(DataTools.CurrentCommand)
            For _rowIndex = 0 To rangeTable.Rows.Count - 1
                If rangeTable.Rows(_rowIndex)(2) > maxX Then
                    maxX = CSng(rangeTable.Rows(_rowIndex)(2))
                End If
                If rangeTable.Rows(_rowIndex)(2) < minX Then
                    minX = CSng(rangeTable.Rows(_rowIndex)(2))
                End If
                If rangeTable.Rows(_rowIndex)(3) > maxY Then
                    maxY = CSng(rangeTable.Rows(_rowIndex)(3))
                End If
                If rangeTable.Rows(_rowIndex)(3) < minY Then
                    minY = CSng(rangeTable.Rows(_rowIndex)(3))
                End If
            Next
            rangeTable.Dispose()

            ' Pads each bound by 0.25, or by 0.025 in standalone mode. A maximum x of 1.8 gives a
            ' manual maximum of 2.05.
            If Not DataTools.IsStandaloneMode Then
                SecondaryChart.PeGrid.Configure.ManualMaxX = maxX + 0.25
                SecondaryChart.PeGrid.Configure.ManualMinX = minX - 0.25
                SecondaryChart.PeGrid.Configure.ManualMaxY = maxY + 0.25
                SecondaryChart.PeGrid.Configure.ManualMinY = minY - 0.25
            Else
                SecondaryChart.PeGrid.Configure.ManualMaxX = maxX + 0.025
                SecondaryChart.PeGrid.Configure.ManualMinX = minX - 0.025
                SecondaryChart.PeGrid.Configure.ManualMaxY = maxY + 0.025
                SecondaryChart.PeGrid.Configure.ManualMinY = minY - 0.025
            End If

            ' Reached when a marker row split the table. Annotation slot 0 takes row _pointCount +
            ' 1, so 50 rows split at 40 fill slots 0 to 9 from rows 41 to 50.
            If _pointCount <> _rowCount Then
                SecondaryChart.PeAnnotation.Show = True
                SecondaryChart.PeFont.GraphAnnotationTextSize = 90
                SecondaryChart.PeAnnotation.InFront = True
                SecondaryChart.PeUserInterface.Menu.AnnotationControl = True
                For _rowIndex = 0 To _rowCount - _pointCount - 1
                    SecondaryChart.PeAnnotation.Graph.X(_rowIndex) = xValues(_pointCount + 1 + _rowIndex)
                    SecondaryChart.PeAnnotation.Graph.Y(_rowIndex) = yValues(_pointCount + 1 + _rowIndex)
                    SecondaryChart.PeAnnotation.Graph.Type(_rowIndex) = 37
                    SecondaryChart.PeAnnotation.Graph.Color(_rowIndex) = Color.FromArgb(255, 0, 0, 255)
                    SecondaryChart.PeAnnotation.Graph.Text(_rowIndex) = labels(_pointCount + 1 + _rowIndex)
                    SecondaryChart.PeAnnotation.Graph.InFront(_rowIndex) = AnnotationInFront.Top
                Next
            Else
                ' Without a split, every point's label becomes an annotation. With weights shown,
                ' a temporary table is built, read and then dropped; its command depends on
                ' DataTools.AnalysisType being 4.
                If DataTools.ShowWeights Then
                    DataTools.DropTable(StringTable.GetString(-1927854475))
                    If DataTools.AnalysisType = 4 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927854585)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927854160)
                    End If
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.GetString(-1927854962)
                    weightTable = DataTools.GetTable(DataTools.CurrentCommand)
                    ' The sentinels start inverted. With no weight rows maxWeight stays below
                    ' minWeight, so every label falls back to size 1.2.
                    maxWeight = -99999
                    minWeight = 99999
                    For _rowIndex = 0 To weightTable.Rows.Count - 1
                        ' Weights are matched to points by row order: weight row 0 goes to point
                        ' 1.
                        weights(_rowIndex + 1) = CDbl(weightTable.Rows(_rowIndex)(1))
                        weight = weights(_rowIndex + 1)
                        minWeight = Math.Min(minWeight, weight)
                        maxWeight = Math.Max(maxWeight, weight)
                    Next
                    DataTools.DropTable(StringTable.GetString(-1927854475))

                    annotationIndex = 0
                    For _rowIndex = 1 To _pointCount
                        SecondaryChart.PeAnnotation.Graph.X(annotationIndex) = xValues(_rowIndex)
                        SecondaryChart.PeAnnotation.Graph.Y(annotationIndex) = yValues(_rowIndex)
                        SecondaryChart.PeAnnotation.Graph.Type(annotationIndex) = 37
                        SecondaryChart.PeAnnotation.Graph.Text(annotationIndex) = labels(_rowIndex).ToUpper()
                        If maxWeight > minWeight Then
                            ' Maps weights linearly onto 1.2 to 5.0. With a minimum of 2 and a
                            ' maximum of 10, a weight of 6 gives 4/8 × 3.8 + 1.2 = 3.1. Equal
                            ' weights use 1.2 to avoid dividing by zero.
                            fontSize = (weights(_rowIndex) - minWeight) / (maxWeight - minWeight) * 3.8 + 1.2
                        Else
                            fontSize = 1.2
                        End If
                        SecondaryChart.PeAnnotation.Graph.InFront(annotationIndex) = AnnotationInFront.Top
                        SecondaryChart.PeAnnotation.Graph.FontSize(annotationIndex) = CSng(fontSize)
                        SecondaryChart.PeAnnotation.Graph.Bold(annotationIndex) = True
                        SecondaryChart.PeAnnotation.Show = True
                        annotationIndex = annotationIndex + 1
                    Next
                    SecondaryChart.PePlot.Option.GraphDataLabels = False
                    SecondaryChart.PeUserInterface.Menu.AnnotationControl = True
                Else
                    ' Unweighted labels are drawn in upper case at one shared annotation text
                    ' size.
                    labelIndex = 0
                    For _rowIndex = 1 To _pointCount
                        SecondaryChart.PeAnnotation.Graph.X(labelIndex) = xValues(_rowIndex)
                        SecondaryChart.PeAnnotation.Graph.Y(labelIndex) = yValues(_rowIndex)
                        SecondaryChart.PeAnnotation.Graph.Type(labelIndex) = 37
                        SecondaryChart.PeAnnotation.Graph.Text(labelIndex) = labels(_rowIndex).ToUpper()
                        SecondaryChart.PeAnnotation.Graph.InFront(labelIndex) = AnnotationInFront.Top
                        SecondaryChart.PeFont.GraphAnnotationTextSize = 80
                        SecondaryChart.PeAnnotation.Graph.Bold(labelIndex) = True
                        SecondaryChart.PeAnnotation.Show = True
                        labelIndex = labelIndex + 1
                    Next
                    SecondaryChart.PePlot.Option.GraphDataLabels = False
                    SecondaryChart.PeUserInterface.Menu.AnnotationControl = True
                End If
            End If

            ' Hot spots are enabled on data and annotations. Annotations get a partly transparent
            ' white backing and can be dragged.
            SecondaryChart.PeUserInterface.HotSpot.Data = True
            SecondaryChart.PeUserInterface.HotSpot.GraphAnnotation = True
            SecondaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
            SecondaryChart.PeAnnotation.Graph.Moveable = True

            pairText = Trim(AxisCombo.Text) & StringTable.GetString(-1927855096) & Trim(SeriesCombo.Text)
            SecondaryChart.PeString.MainTitle = LegendCombo.Text

            If Not DataTools.IsStandaloneMode Then
                ' Str puts a leading space before positive numbers, so axis 3 appears as " 3".
                ' Each axis number is followed by its DataTools.AxisInertia value, formatted with
                ' the shared format string.
                SecondaryChart.PeString.SubTitle = StringTable.GetString(-1927848409) & Str(Val(Trim(AxisCombo.Text))) & StringTable.GetString(-1927855088) &
                    String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(Val(Trim(AxisCombo.Text))))) &
                    StringTable.GetString(-1927855064) & Str(Val(Trim(SeriesCombo.Text))) & StringTable.GetString(-1927855088) &
                    String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(Val(Trim(SeriesCombo.Text))))) &
                    StringTable.GetString(-1927854651)
            Else
                SecondaryChart.PeString.SubTitle = StringTable.GetString(-1927854642) & Str(Val(Trim(AxisCombo.Text))) & StringTable.GetString(-1927855088) &
                    String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(Val(Trim(AxisCombo.Text))))) &
                    StringTable.GetString(-1927854627) & Str(Val(Trim(SeriesCombo.Text))) & StringTable.GetString(-1927855088) &
                    String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(Val(Trim(SeriesCombo.Text))))) &
                    StringTable.GetString(-1927854651)
            End If

            SecondaryChart.PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
            SecondaryChart.PeFont.SubTitle.Bold = False
            SecondaryChart.PeFont.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Medium
            SecondaryChart.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
            SecondaryChart.PeFont.MainTitle.Bold = False
            SecondaryChart.PeUserInterface.Cursor.PromptTracking = False
            SecondaryChart.PeUserInterface.Menu.DataShadow = MenuControl.Hide
            SecondaryChart.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
            SecondaryChart.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
            SecondaryChart.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
            SecondaryChart.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
            SecondaryChart.PeUserInterface.Menu.PlotMethod = MenuControl.Hide
            SecondaryChart.PeColor.QuickStyle = QuickStyle.MediumInset
            SecondaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
            SecondaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 204)
            SecondaryChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
            SecondaryChart.PeFont.Label.Font = StringTable.GetString(-1927844875)

            If DataTools.ShowWeights Then
                SecondaryChart.PePlot.Option.GraphDataLabels = False
                SecondaryChart.PeUserInterface.Menu.AnnotationControl = True
                SecondaryChart.PeColor.QuickStyle = QuickStyle.DarkLine
                SecondaryChart.PeColor.QuickStyle = QuickStyle.LightShadow
            End If

            _subtitleText = DataTools.Messages(1445) & StringTable.GetString(-1927854615) & DataTools.Messages(205) & StringTable.GetString(-1927854615) & DataTools.Messages(174)
            ' Custom menu entry 0 is always set. Entry 1 is added only for the LegendCombo choice
            ' that also selected the alternative points query.
            SecondaryChart.PeUserInterface.Menu.CustomMenuText(0) = _subtitleText

            If LegendCombo.Text = DataTools.Messages(672) Then
                menuText = DataTools.Messages(1455) & StringTable.GetString(-1927854615) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)
                SecondaryChart.PeUserInterface.Menu.CustomMenuText(1) = menuText
            End If

            ' Hides the other two charts so that only SecondaryChart is visible after rendering.
            Chart.Visible = False
            Chart3D.Visible = False

            ' Demo mode replaces the cream desk and background with white and removes the border.
            If DataTools.IsDemoMode Then
                SecondaryChart.PeColor.Desk = Color.White
                SecondaryChart.PeColor.GraphBackground = Color.White
                SecondaryChart.PeConfigure.BorderTypes = TABorder.NoBorder
            End If

            SecondaryChart.Visible = True
            SecondaryChart.Refresh()
            ' Export is enabled and Load disabled after a successful render, and the status label
            ' is hidden.
            ExportButton.Enabled = True
            LoadButton.Enabled = False
            StatusLabel.Visible = False

            ' The options button is hidden only in standalone mode; otherwise its visibility is
            ' left unchanged.
            If DataTools.IsStandaloneMode Then
                OptionsButton.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the table of the two chosen axes from the analysis data: the same drop and command
    ''' that RenderChart runs for sample data and RenderChart2 runs on the concept-map path.
    ''' </summary>
    Private Sub BuildAxisTable()
        ' Reads the numbers from the combos again rather than taking parameters, so it relies on
        ' RenderChart having validated them first.
        Dim axisNumber As String = CStr(CInt(Val(Trim(AxisCombo.Text))))
        Dim seriesNumber As String = CStr(CInt(Val(Trim(SeriesCombo.Text))))
        DataTools.DropTable(StringTable.GetString(-1927850656))
        DataTools.CurrentCommand = StringTable.GetString(-1927847968) & axisNumber & StringTable.GetString(-1927848132) & seriesNumber & StringTable.GetString(-1927848739)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
    End Sub

End Class
