' Draws charts of chosen factors from a loaded table. BuildPlot makes a rotating 3D chart on
' Chart3D, and BuildAnnotatedPlot (run by SaveButton) makes a labelled 2D map on SecondaryChart.
' Both read factor numbers from AxisCombo and SeriesCombo and check them against _maxValue. Each
' then picks a query in DataTools.CurrentCommand from DataTools flags and the LegendCombo choice,
' loads the table, and copies columns into 1-based arrays before handing them to
' ChartConfigurator. They share the form fields _rowIndex, _pointCount, _runLabel and _isLoaded,
' and both turn ExportButton on and LoadButton off.
Imports System.Math
Imports System.Text
Imports System.Resources.ResourceManager
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials
Imports System.Globalization.CultureInfo

Partial Friend NotInheritable Class ChartForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The X, Y and Z coordinates are the axis factor, the series factor and the factor after the
    ''' series. Column 0 of each row is the point label, and factor n sits in column n+1.
    ''' </summary>
    Public Sub BuildPlot()
        Dim seriesKind As Short
        Dim labels() As String
        Dim tableFlag As Short
        Dim table As DataTable
        Dim xValues(), yValues(), zValues() As Double
        Dim colX, colY, colZ As Short

        ' The axis factor must be lower than the series factor. A series choice of 10 also ends
        ' here, and neither case shows a message.
        If Val(Trim(AxisCombo.Text)) >= Val(Trim(SeriesCombo.Text)) Then Exit Sub
        If Val(Trim(SeriesCombo.Text)) = 10 Then Exit Sub

        ' This method bounds the choices by _defaultMax, while BuildAnnotatedPlot uses
        ' DataTools.FactorCount.
        _maxValue = _defaultMax
        If Val(Trim(AxisCombo.Text)) < 1 Or Val(Trim(AxisCombo.Text)) > _maxValue Then
            MsgBox(DataTools.Messages(835), MsgBoxStyle.OkOnly)
            AxisCombo.Focus()
            FileClose(2)
        ElseIf Val(Trim(SeriesCombo.Text)) < 1 Or Val(Trim(SeriesCombo.Text)) > _maxValue Then
            MsgBox(DataTools.Messages(919), MsgBoxStyle.OkOnly)
            SeriesCombo.Focus()
            FileClose(2)
        Else
            tableFlag = 0
            ' tableFlag is 1 only when the named table exists, and then it overrides the legend
            ' choice when the query is picked.
            If DataTools.TableExists(StringTable.GetString(-1927850512)) Then
                tableFlag = 1
            End If

            ' In template mode the query depends only on IsBusy and tableFlag. Outside it, a
            ' legend equal to message 1149 gives the same query as template mode, and any other
            ' legend gives a different one.
            If DataTools.IsTemplateMode Then
                If DataTools.IsBusy Then
                    If tableFlag <> 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927859943)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927858531)
                    End If
                Else
                    If tableFlag <> 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927858635)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927858248)
                    End If
                End If
            Else
                If DataTools.IsBusy Then
                    If tableFlag <> 1 Then
                        If LegendCombo.Text = DataTools.Messages(1149) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927859943)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1927858969)
                        End If
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927858531)
                    End If
                Else
                    If tableFlag <> 1 Then
                        If LegendCombo.Text = DataTools.Messages(1149) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927858635)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1927859098)
                        End If
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927858248)
                    End If
                End If
            End If

            ' The loaded table's column layout must match the column arithmetic below. A missing
            ' column, or a value CDbl cannot convert, throws inside the loop.
            table = DataTools.LoadTable(DataTools.CurrentCommand)
            ' ReDim(300) gives slots 0 to 300. Slot 0 stays unused, and rows beyond 300 are not
            ' read.
            ReDim xValues(300)
            ReDim yValues(300)
            ReDim labels(300)
            ReDim zValues(300)

            For _rowIndex = 1 To Min(table.Rows.Count, 300)
                ' For example, axis 1 and series 2 read X from column 2, Y from column 3 and Z
                ' from column 4.
                colX = CShort(1 + Val(Trim(AxisCombo.Text)))
                colY = CShort(1 + Val(Trim(SeriesCombo.Text)))
                colZ = CShort(2 + Val(Trim(SeriesCombo.Text)))
                xValues(_rowIndex) = CDbl(table.Rows(_rowIndex - 1)(colX))
                yValues(_rowIndex) = CDbl(table.Rows(_rowIndex - 1)(colY))
                zValues(_rowIndex) = CDbl(table.Rows(_rowIndex - 1)(colZ))
                labels(_rowIndex) = CStr(table.Rows(_rowIndex - 1)(0))
                ' Each exact zero becomes 0.001, so no coordinate is passed to the chart as 0.
                If xValues(_rowIndex) = 0 Then
                    xValues(_rowIndex) = 0.001
                End If
                If yValues(_rowIndex) = 0 Then
                    yValues(_rowIndex) = 0.001
                End If
                If zValues(_rowIndex) = 0 Then
                    zValues(_rowIndex) = 0.001
                End If
            Next

            ' _rowIndex is not a local, and after the loop it holds rows read plus one, or 1 when
            ' the table is empty. Outside template mode _pointCount is therefore stored even when
            ' the size check below rejects the plot.
            If Not DataTools.IsTemplateMode Then
                _pointCount = _rowIndex - 1
            End If

            ' _rowIndex above 50 means 50 or more rows. For example, 49 rows give 50 and are
            ' drawn, while 50 rows show the message and leave the chart and _isLoaded unchanged.
            If _rowIndex > 50 Then
                MsgBox(DataTools.Messages(1745), MsgBoxStyle.OkOnly)
                FileClose(2)
            Else
                ' The chart is reinitialized and reset before PrepareChart and ConfigureChart, so
                ' that settings from an earlier plot are cleared before the new data is applied.
                SecondaryChart.Visible = False
                Chart3D.Visible = False
                Chart3D.PeFunction.Reinitialize()
                Chart3D.PeFunction.ReinitializeResetImage()
                Chart3D.PeFunction.Reset()
                seriesKind = 1
                _pointCount = _rowIndex - 1
                _runLabel = StringTable.GetString(-1927858700)
                DataTools.PrepareChart(Chart3D)
                ChartConfigurator.ConfigureChart(Chart3D, labels, xValues, yValues, zValues, _pointCount, seriesKind)
                Chart3D.PeString.MainTitle = StringTable.GetString(-1927858694)
                Chart3D.PeUserInterface.AutoRotation = True
                ' Str keeps a leading space for positive numbers. With axis 1 and series 2 the
                ' subtitle carries " 1", " 2" and " 3", the last being the Z factor.
                Chart3D.PeString.SubTitle = StringTable.GetString(-1927848409) & _
                    Str(Val(Trim(AxisCombo.Text))) & _
                    StringTable.GetString(-1927848393) & _
                    Str(Val(Trim(SeriesCombo.Text))) & _
                    StringTable.GetString(-1927858805) & _
                    Str(Val(SeriesCombo.Text) + 1)
                Chart3D.Refresh()
                Chart3D.Visible = True
                Chart3D.PeFunction.Dialog.Maximize()
                ExportButton.Enabled = True
                LoadButton.Enabled = False
                StatusLabel.Visible = False
                ' _isLoaded is set only on this successful path.
                _isLoaded = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws the labelled 2D scatter map of the two chosen factors, with padded fixed axis ranges
    ''' and custom menu entries.
    ''' </summary>
    ' SaveButton, the first commit's _eigenvalueGraphButton: this map's subtitle gives each axis's eigenvalue; a choice.
    Public Sub BuildAnnotatedPlot() Handles SaveButton.Click
        Dim menuText As String
        ' Here the bound is the number of factors DataTools reports. Unlike BuildPlot, equal or
        ' reversed axis and series choices are accepted.
        _maxValue = DataTools.FactorCount
        NotesBox.Visible = False
        ' LoadSamples runs before validation, so it also runs when the factor choice is then
        ' rejected.
        ReportExporter.LoadSamples()

        Dim seriesKind As Short
        Dim labels() As String
        Dim maxX, maxY, minX, minY As Single
        Dim i As Integer
        Dim tableFlag As Short
        Dim table As DataTable
        Dim xValues(), yValues(), zValues() As Double
        Dim colX, colY As Short

        If Val(Trim(AxisCombo.Text)) < 1 Or Val(Trim(AxisCombo.Text)) > _maxValue Then
            MsgBox(DataTools.Messages(835), MsgBoxStyle.OkOnly)
            AxisCombo.Focus()
            FileClose(2)
        ElseIf Val(Trim(SeriesCombo.Text)) < 1 Or Val(Trim(SeriesCombo.Text)) > _maxValue Then
            MsgBox(DataTools.Messages(919), MsgBoxStyle.OkOnly)
            SeriesCombo.Focus()
            FileClose(2)
        Else
            _isLoaded = False
            tableFlag = 0
            If DataTools.TableExists(StringTable.GetString(-1927850512)) Then
                tableFlag = 1
            End If

            ' The query here ignores template mode. Existing table queries are shared with
            ' BuildPlot, but the no-table queries differ from BuildPlot's.
            If DataTools.IsBusy Then
                If tableFlag <> 1 Then
                    If LegendCombo.Text = DataTools.Messages(1149) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927858778)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927858917)
                    End If
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927858531)
                End If
            Else
                If tableFlag <> 1 Then
                    If LegendCombo.Text = DataTools.Messages(1149) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927857509)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927857617)
                    End If
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927858248)
                End If
            End If

            table = DataTools.LoadTable(DataTools.CurrentCommand)
            ' The arrays grow with the table, with at least 301 slots, so every row fits in slots
            ' 1 to count.
            ReDim xValues(Max(300, table.Rows.Count))
            ReDim yValues(Max(300, table.Rows.Count))
            ReDim labels(Max(300, table.Rows.Count))
            ReDim zValues(Max(300, table.Rows.Count))

            ' Only X and Y columns are read. zValues stays all zeros and is still handed to
            ' ConfigureGraph.
            For _rowIndex = 1 To table.Rows.Count
                colX = CShort(1 + Val(Trim(AxisCombo.Text)))
                colY = CShort(1 + Val(Trim(SeriesCombo.Text)))
                xValues(_rowIndex) = CDbl(table.Rows(_rowIndex - 1)(colX))
                yValues(_rowIndex) = CDbl(table.Rows(_rowIndex - 1)(colY))
                labels(_rowIndex) = CStr(table.Rows(_rowIndex - 1)(0))
                If xValues(_rowIndex) = 0 Then
                    xValues(_rowIndex) = 0.001
                End If
                If yValues(_rowIndex) = 0 Then
                    yValues(_rowIndex) = 0.001
                End If
            Next

            ' With an empty table the loop leaves _rowIndex at 1, so _pointCount is 0.
            _pointCount = _rowIndex - 1
            _pointCount = _rowIndex - 1
            seriesKind = 1
            _runLabel = StringTable.GetString(-1927857218)

            ' Setting Modal to False lets the chart's own dialog open without blocking the form.
            SecondaryChart.PeUserInterface.Dialog.Modal = False
            SecondaryChart.PeFunction.Reinitialize()
            SecondaryChart.PeFunction.ReinitializeResetImage()
            SecondaryChart.PeFunction.Reset()
            DataTools.PrepareChart(SecondaryChart)
            ChartConfigurator.ConfigureGraph(SecondaryChart, labels, xValues, yValues, zValues, _pointCount, seriesKind, _runLabel)

            SecondaryChart.PeAnnotation.Show = True
            SecondaryChart.PeFont.GraphAnnotationTextSize = 90
            SecondaryChart.PeAnnotation.InFront = True
            SecondaryChart.PeUserInterface.Menu.AnnotationControl = True

            ' Annotation slots are 0-based, while the data arrays start at 1, so annotation k
            ' takes the values and label of array slot k+1.
            For _rowIndex = 0 To _pointCount - 1
                SecondaryChart.PeAnnotation.Graph.X(_rowIndex) = xValues(_rowIndex + 1)
                SecondaryChart.PeAnnotation.Graph.Y(_rowIndex) = yValues(_rowIndex + 1)
                SecondaryChart.PeAnnotation.Graph.Type(_rowIndex) = 37
                SecondaryChart.PeAnnotation.Graph.Color(_rowIndex) = Color.FromArgb(255, 0, 0, 255)
                SecondaryChart.PeAnnotation.Graph.Text(_rowIndex) = labels(_rowIndex + 1)
                SecondaryChart.PeAnnotation.Graph.InFront(_rowIndex) = AnnotationInFront.Top
            Next

            ' MinMax scaling makes the chart use the ManualMin and ManualMax values set below
            ' instead of its automatic range.
            SecondaryChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
            SecondaryChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
            SecondaryChart.PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax

            ' The ±9999 starting values are overwritten by the first point, as long as data stay
            ' inside that range.
            maxX = -9999
            minX = 9999
            maxY = -9999
            minY = 9999
            ' The loop reads the filled slots 1 to count.
            For i = 0 To _pointCount - 1
                If xValues(i + 1) > maxX Then
                    maxX = CSng(xValues(i + 1))
                End If
                If yValues(i + 1) > maxY Then
                    maxY = CSng(yValues(i + 1))
                End If
                If xValues(i + 1) < minX Then
                    minX = CSng(xValues(i + 1))
                End If
                If yValues(i + 1) < minY Then
                    minY = CSng(yValues(i + 1))
                End If
            Next

            ' Each axis is padded by 0.25 on both sides. For example, X values from -0.8 to 0.9
            ' give an axis from -1.05 to 1.15. With zero points the start values remain, giving a
            ' maximum of -9998.75 and a minimum of 9998.75.
            SecondaryChart.PeGrid.Configure.ManualMaxX = maxX + 0.25
            SecondaryChart.PeGrid.Configure.ManualMinX = minX - 0.25
            SecondaryChart.PeGrid.Configure.ManualMaxY = maxY + 0.25
            SecondaryChart.PeGrid.Configure.ManualMinY = minY - 0.25
            ' Hot spots are enabled for both data points and annotations, and Moveable lets the
            ' user drag the label boxes.
            SecondaryChart.PeUserInterface.HotSpot.Data = True
            SecondaryChart.PeUserInterface.HotSpot.GraphAnnotation = True
            SecondaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
            SecondaryChart.PeAnnotation.Graph.Moveable = True

            SecondaryChart.PeString.MainTitle = LegendCombo.Text
            ' The subtitle pairs each factor number with its entry in DataTools.FactorValues,
            ' which is indexed by that number and formatted through the shared format string.
            SecondaryChart.PeString.SubTitle = StringTable.GetString(-1927848409) & _
                Str(Val(Trim(AxisCombo.Text))) & _
                StringTable.GetString(-1927855088) & _
                String.Format(StringTable.GetString(-1927855079), DataTools.FactorValues(CInt(Val(Trim(AxisCombo.Text))))) & _
                StringTable.GetString(-1927855064) & _
                Str(Val(Trim(SeriesCombo.Text))) & _
                StringTable.GetString(-1927855088) & _
                String.Format(StringTable.GetString(-1927855079), DataTools.FactorValues(CInt(Val(Trim(SeriesCombo.Text))))) & _
                StringTable.GetString(-1927854651)

            SecondaryChart.PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
            SecondaryChart.PeFont.SubTitle.Bold = False
            SecondaryChart.PeFont.FontSize = FontSize.Medium
            SecondaryChart.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
            SecondaryChart.PeFont.MainTitle.Bold = False
            SecondaryChart.PeUserInterface.Cursor.PromptTracking = False
            SecondaryChart.PeUserInterface.Menu.DataShadow = MenuControl.Hide
            SecondaryChart.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
            SecondaryChart.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
            SecondaryChart.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
            SecondaryChart.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
            SecondaryChart.PeUserInterface.Menu.PlotMethod = MenuControl.Hide
            SecondaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
            SecondaryChart.Visible = True

            ' Menu entry 0 joins three messages with a separator only when there are more than two
            ' points. Otherwise menuText is still Nothing when it is assigned.
            If _pointCount > 2 Then
                menuText = DataTools.Messages(1445) & _
                    StringTable.GetString(-1927854615) & _
                    DataTools.Messages(205) & _
                    StringTable.GetString(-1927854615) & _
                    DataTools.Messages(174)
            End If
            SecondaryChart.PeUserInterface.Menu.CustomMenuText(0) = menuText

            ' The second custom menu entry is set only for the legend choice matching message
            ' 1149, and DataTools.ErrorCode is reset to 0 at the same time.
            If LegendCombo.Text = DataTools.Messages(1149) Then
                _exportFileName = StringTable.GetString(-1927859945) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)
                SecondaryChart.PeUserInterface.Menu.CustomMenuText(1) = _exportFileName
                DataTools.ErrorCode = 0
            End If

            ' These are exactly the conditions under which BuildPlot declines to draw: the axis is
            ' not below the series, or there are 50 or more points. In those cases two sub-entries
            ' of custom menu 1 are hidden.
            If Val(Trim(AxisCombo.Text)) >= Val(Trim(SeriesCombo.Text)) Or _pointCount >= 50 Then
                SecondaryChart.PeUserInterface.Menu.CustomMenu(1, 1) = CustomMenu.Hide
                SecondaryChart.PeUserInterface.Menu.CustomMenu(1, 2) = CustomMenu.Hide
            End If

            SecondaryChart.PePlot.Option.AllowDataLabels = AllowDataLabels.PointLabels
            SecondaryChart.Refresh()
            ' Only one chart is left visible.
            Chart.Visible = False
            Chart3D.Visible = False
            SecondaryChart.Visible = True
            ExportButton.Enabled = True
            LoadButton.Enabled = False
            StatusLabel.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Wired to the six selector combo boxes, so that turning the mouse wheel over them does not
    ''' change their selection.
    ''' </summary>
    Private Sub MarkMouseHandled(ByVal sender As Object, ByVal e As MouseEventArgs) Handles FactorComboBox.MouseWheel, LabVTestComboBox.MouseWheel, AxisCombo.MouseWheel, SeriesCombo.MouseWheel, LegendCombo.MouseWheel, ChartTypeCombo.MouseWheel
        ' Marking the event handled stops the default handling. Mono raises MouseWheel with a
        ' plain MouseEventArgs, which has no Handled to set.
        If TypeOf e Is HandledMouseEventArgs Then CType(CObj(e), HandledMouseEventArgs).Handled = True
    End Sub

End Class
