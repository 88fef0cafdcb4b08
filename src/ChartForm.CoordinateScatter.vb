' Loads X/Y point pairs from the database into the ProEssentials chart PesgoViewer and sets up the
' form's result grid and result panels. LoadChartData picks one of two query paths on
' DataTools.UseLegacyConfig and stages values in the 1-based fields _firstColumn and Coordinates.
' It then derives axis bounds from them, configures the chart, and copies the staged values into
' subset 0 only at the end. The loop counter _currentIndex is a form field used by LoadChartData
' and FormatGridColumns, so after either call it holds whatever the last loop left.
' FormatGridColumns hides PictureBox4 and ShowResults may show it again, so the order of the two
' calls decides whether it ends up visible.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class ChartForm
    Inherits Form

    Private Sub LoadChartData()

        ' The wait cursor is set back to the default only on the last line of this method.
        Cursor.Current = Cursors.WaitCursor

        Dim pointsNN As Integer
        Dim max11, max22, min11, min22 As Single
        Dim i As Integer
        Dim showLabels As Short
        Dim TableXY, TableCoord As DataTable

        DataTools.CheckRegistrationValue(StringTable.GetString(-1928017900))

        ' The two branches read different result shapes. The non-legacy table holds the label in
        ' column 0, X in column 2 and Y in column 3. The legacy table holds the label in column 0,
        ' X in column 1 and Y in column 2.
        If Not DataTools.UseLegacyConfig Then
            If DataTools.IsBusy Then
                ' Val reads the leading number of each combo box's text and Trim(Str(...)) drops
                ' the leading space Str adds. For example, "07 North" becomes 7, then " 7", then
                ' "7". IsBusy only changes the fixed text pieces around these numbers.
                DataTools.CurrentCommand = StringTable.GetString(-1928017882) & Trim(Str(Val(TopLevelComboBox.Text))) & StringTable.GetString(-1928017420) & Trim(Str(Val(LowLevelComboBox.Text))) & StringTable.GetString(-1928017517) & Trim(Str(DataTools.TableNumber)) & StringTable.GetString(-1928017478) & Trim(Str(DataTools.TableNumber)) & StringTable.GetString(-1928016280)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928016340) & Trim(Str(Val(TopLevelComboBox.Text))) & StringTable.GetString(-1928015875) & Trim(Str(Val(LowLevelComboBox.Text))) & StringTable.GetString(-1928017517) & Trim(Str(DataTools.TableNumber)) & StringTable.GetString(-1928015961) & Trim(Str(DataTools.TableNumber)) & StringTable.GetString(-1928016280)
            End If
            ' The command runs before the table is read, so the later load sees whatever this
            ' command leaves in place.
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' Only the non-legacy path clears these form flags and disables Button20 and the
            ' timer. The legacy path leaves them as they were.
            Button20.Enabled = False
            _isLoaded = False
            _isBusy = False
            Timer01.Enabled = False

            With PesgoViewer.PeFunction
                .Reset()
            End With

            ' This is a 0/1 flag. Point labels are written only when the checked table exists.
            ' Otherwise the chart keeps whatever labels the reset leaves.
            showLabels = 0
            If DataTools.TableExists(StringTable.GetString(-1927911672)) Then
                showLabels = 1
            End If

            DataTools.CurrentCommand = StringTable.GetString(-1928016821) & Trim(Str(DataTools.TableNumber)) & StringTable.GetString(-1928016839)

            ' Carica la tabella richiesta
            TableXY = DataTools.LoadDataTable(DataTools.CurrentCommand)
            ' ItemCount is the row count and sets how many 1-based slots of _firstColumn and
            ' Coordinates are filled.
            ItemCount = TableXY.Rows.Count

            With PesgoViewer.PeFunction
                .Reset()
            End With

            With PesgoViewer.PeData
                ' The point count is set before the loop because the loop writes PointLabels by
                ' 0-based point index.
                .Points = ItemCount
            End With

            ' Carica i dati dal data base
            For _currentIndex = 1 To ItemCount
                ' Only rows whose third column has text are read. Comparing a string with Nothing
                ' in VB also matches an empty string. Any other row leaves its slot at 0, not at
                ' a value from an earlier load.
                If Not TableXY.Rows.Item(_currentIndex - 1).Item(2).ToString = Nothing Then
                    _firstColumn(_currentIndex) = CSng(TableXY.Rows.Item(_currentIndex - 1).Item(2))
                    Coordinates(_currentIndex) = CSng(TableXY.Rows.Item(_currentIndex - 1).Item(3))
                    If showLabels = 1 Then
                        ' The staging arrays are 1-based but chart labels are 0-based, which is
                        ' why every row and label index is _currentIndex - 1. Str without Trim
                        ' keeps a leading space on labels of non-negative numbers.
                        PesgoViewer.PeString.PointLabels(_currentIndex - 1) = Str(Val(TableXY.Rows.Item(_currentIndex - 1).Item(0)))
                    End If
                    ' An exact zero is stored as 0.001, so no value read from a row is exactly
                    ' zero.
                    If _firstColumn(_currentIndex) = 0 Then
                        _firstColumn(_currentIndex) = 0.001F
                    End If
                    If Coordinates(_currentIndex) = 0 Then
                        Coordinates(_currentIndex) = 0.001F
                    End If
                Else
                    _firstColumn(_currentIndex) = 0
                    Coordinates(_currentIndex) = 0
                End If
            Next
        Else
            If DataTools.IsBusy Then
                DataTools.CurrentCommand = StringTable.GetString(-1928016558) & Trim(Str(Val(TopLevelComboBox.Text))) & StringTable.GetString(-1928017420) & Trim(Str(Val(LowLevelComboBox.Text))) & StringTable.GetString(-1928016619)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928023512) & Trim(Str(Val(TopLevelComboBox.Text))) & StringTable.GetString(-1928015875) & Trim(Str(Val(LowLevelComboBox.Text))) & StringTable.GetString(-1928023058)
            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            With PesgoViewer.PeFunction
                .Reset()
            End With

            DataTools.CurrentCommand = StringTable.GetString(-1928023936)
            TableCoord = DataTools.LoadDataTable(DataTools.CurrentCommand)
            ' Unlike the non-legacy path, every row is read here with no check for empty text, and
            ' a label is always written.
            ItemCount = TableCoord.Rows.Count

            With PesgoViewer.PeData
                .Points = ItemCount
            End With

            ' Carica i dati dal data base
            For _currentIndex = 1 To ItemCount
                _firstColumn(_currentIndex) = CSng(TableCoord.Rows.Item(_currentIndex - 1).Item(1))
                Coordinates(_currentIndex) = CSng(TableCoord.Rows.Item(_currentIndex - 1).Item(2))
                PesgoViewer.PeString.PointLabels(_currentIndex - 1) = Str(Val(TableCoord.Rows.Item(_currentIndex - 1).Item(0)))
                If _firstColumn(_currentIndex) = 0 Then
                    ' The same exact-zero rule as the non-legacy path applies, so loaded zeros
                    ' become 0.001 here too.
                    _firstColumn(_currentIndex) = 0.001F
                End If
                If Coordinates(_currentIndex) = 0 Then
                    Coordinates(_currentIndex) = 0.001F
                End If
            Next
        End If

        ' pointsNN keeps the count because _currentIndex, a shared field, is reused as a loop
        ' counter below.
        pointsNN = ItemCount

        With PesgoViewer.PeData
            ' Subsets and Points are set again here and after the styling, so the chart holds one
            ' series of ItemCount points whatever the earlier resets did.
            .Subsets = 1
            .Points = pointsNN
        End With

        With PesgoViewer.PeGrid.Configure
            .ManualScaleControlY = ManualScaleControl.MinMax
        End With

        PesgoViewer.PeUserInterface.Dialog.RandomPointsToExport = True

        With PesgoViewer.PePlot.Allow
            .Bar = False
        End With

        With PesgoViewer.PeUserInterface.Allow
            .Popup = False
        End With

        With PesgoViewer.PeFont
            .SubTitle.Bold = True
        End With

        With PesgoViewer.PeFunction
            ' This rebuilds the chart image after the reset and the first settings. The final
            ' call, after the data is copied, is the one that shows the points.
            .ReinitializeResetImage()
        End With

        With PesgoViewer.PePlot
            .PointSize = PointSize.Medium
        End With

        PesgoViewer.Visible = True

        With PesgoViewer.PeString
            ' Val, as for the query, reads the leading number of the text.
            .SubTitle = StringTable.GetString(-1927848409) + Str(Val(Trim(TopLevelComboBox.Text))) + StringTable.GetString(-1927848393) + Str(Val(Trim(LowLevelComboBox.Text))) + StringTable.GetString(-1927846139)
        End With

        With PesgoViewer.PeFont
            .SubTitle.Font = StringTable.GetString(-1927846798)
        End With

        ' Demo mode below overrides these two background colours with white.
        PesgoViewer.PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
        PesgoViewer.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)

        With PesgoViewer.PeFont
            .Label.Font = StringTable.GetString(-1927846798)
        End With

        ' Disegna la figura
        _currentIndex = pointsNN

        With PesgoViewer.PeData
            .Subsets = 1
            ' _currentIndex holds the point count here, and the min/max loop below runs from 0 to
            ' that count minus 1.
            .Points = _currentIndex
        End With

        ' The bounds start at ±9999 so that the first value compared replaces both max and min.
        ' For example, X values 1.5, 3.0 and 0.001 give max11 = 3.0 and min11 = 0.001. With zero
        ' points the bounds stay at -9999 and 9999.
        max11 = -9999
        min11 = 9999

        max22 = -9999
        min22 = 9999

        For i = 0 To _currentIndex - 1

            ' The arrays are read at i + 1 because staging is 1-based while i runs 0-based.
            If _firstColumn(i + 1) > max11 Then
                max11 = _firstColumn(i + 1)
            End If
            If Coordinates(i + 1) > max22 Then
                max22 = Coordinates(i + 1)
            End If
            If _firstColumn(i + 1) < min11 Then
                min11 = _firstColumn(i + 1)
            End If
            If Coordinates(i + 1) < min22 Then
                min22 = Coordinates(i + 1)
            End If
        Next i

        With PesgoViewer.PePlot.Option
            ' Data labels are the point labels set during the load, so a chart without them shows
            ' no label text.
            .AllowDataLabels = AllowDataLabels.PointLabels
            .GraphDataLabels = True
        End With

        With PesgoViewer.PePlot
            .DataShadows = DataShadows.Shadows
        End With

        With PesgoViewer.PeUserInterface.Allow
            .FocalRect = False
        End With

        With PesgoViewer.PeConfigure
            .PrepareImages = True
            .CacheBmp = True
        End With

        With PesgoViewer.PeGrid
            .LineControl = GridLineControl.Both
            .Style = GridStyle.Dot
        End With

        With PesgoViewer.PeUserInterface.Allow
            .Zooming = AllowZooming.HorzAndVert
            .ZoomStyle = ZoomStyle.FramedRect
        End With

        With PesgoViewer.PeString
            ' The axis labels are assigned again further down with the same values.
            .YAxisLabel = StringTable.GetString(-1927847998)
            .XAxisLabel = StringTable.GetString(-1927847983)
        End With

        With PesgoViewer.PeColor
            .SubsetColors(0) = Color.FromArgb(128, 0, 0, 255)
        End With

        With PesgoViewer.PeLegend
            .SubsetLineTypes(0) = LineType.DashDot
            .SubsetPointTypes(0) = PointType.DotSolid
        End With

        With PesgoViewer.PeFont
            .Fixed = True
        End With

        With PesgoViewer.PeLegend
            .SimplePoint = True
            .SimpleLine = True
            .Style = LegendStyle.TwoLine
        End With

        With PesgoViewer.PeGrid.Option
            .MultiAxisStyle = MultiAxisStyle.SeparateAxes
        End With

        With PesgoViewer.PeUserInterface.Cursor
            .MouseCursorControl = True
            .PromptTracking = True
            .PromptStyle = CursorPromptStyle.XYValues
            .PromptLocation = CursorPromptLocation.ToolTip
        End With

        With PesgoViewer.PeAnnotation.Graph
            .Moveable = True
        End With

        With PesgoViewer.PePlot.Option
            .GradientBars = 8
        End With

        With PesgoViewer.PeString
            .TextShadows = TextShadows.Shadows
        End With

        With PesgoViewer.PeFont
            .MainTitle.Bold = True
            .SubTitle.Bold = True
            .Label.Bold = True
        End With

        With PesgoViewer.PePlot.Option
            .LineShadows = True
        End With

        With PesgoViewer.PeFont
            .FontSize = FontSize.Medium
        End With

        PesgoViewer.PeUserInterface.Scrollbar.ScrollingHorzZoom = True

        With PesgoViewer.PeData
            .Precision = DataPrecision.ThreeDecimals
        End With

        With PesgoViewer.PeSpecial
            .DpiX = 600
            .DpiY = 600
        End With

        With PesgoViewer.PeConfigure
            .RenderEngine = RenderEngine.GdiPlus
            .AntiAliasGraphics = True
            .AntiAliasText = True
        End With

        ' A plain point plot is used, and the following settings turn off spline, best-fit and
        ' area options so only the points are drawn.
        PesgoViewer.PePlot.Method = SGraphPlottingMethod.Point

        ' tolgo qualsiasi forma di interpolazione
        With PesgoViewer.PePlot.Allow
            .Spline = False
            .PointsPlusSpline = False
        End With

        With PesgoViewer.PePlot.Allow
            .BestFitLine = False
            .BestFitCurve = False
            .Area = False
        End With

        ' spengo funzione di popup che non voglio
        With PesgoViewer.PeUserInterface.Dialog
            .PlotCustomization = False
        End With

        With PesgoViewer.PeColor
            .BitmapGradientMode = True
        End With

        With PesgoViewer.PeColor
            .QuickStyle = QuickStyle.LightShadow
        End With

        PesgoViewer.PeGrid.Option.GridAspect = 0

        PesgoViewer.PeString.TXAxisLabel = String.Empty
        PesgoViewer.PeString.RYAxisLabel = String.Empty

        ' Each bound gets a 0.25 margin so edge points do not sit on the frame. With the example
        ' above, X runs from -0.249 to 3.25. ManualScaleControlY is MinMax, so the Y pair takes
        ' effect. The X pair is set in the same way.
        PesgoViewer.PeGrid.Configure.ManualMaxX = max11 + 0.25
        PesgoViewer.PeGrid.Configure.ManualMinX = min11 - 0.25
        PesgoViewer.PeGrid.Configure.ManualMaxY = max22 + 0.25
        PesgoViewer.PeGrid.Configure.ManualMinY = min22 - 0.25
        PesgoViewer.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax

        With PesgoViewer.PeAnnotation
            .Show = True
        End With

        With PesgoViewer.PeFont
            .LineAnnotationTextSize = 100
        End With

        ' The main title comes from a different DataTools.Messages entry in each mode. Only the
        ' non-legacy mode enables ChartButton and stops the timer here.
        If Not DataTools.UseLegacyConfig Then
            ChartButton.Enabled = True
            PesgoViewer.PeString.MainTitle = DataTools.Messages(313)
            Timer01.Enabled = False
        Else
            PesgoViewer.PeString.MainTitle = DataTools.Messages(1360)
        End If

        With PesgoViewer.PeString
            .YAxisLabel = StringTable.GetString(-1927847998)
            .XAxisLabel = StringTable.GetString(-1927847983)
        End With

        ' ---------------------------------------------------
        'traccia la tacca nella figura
        ' ---------------------------------------------------
        With PesgoViewer.PeGrid.Option
            ' This repeats the separate-axes setting made earlier, just before the manual tick and
            ' axis-line settings.
            .MultiAxisStyle = MultiAxisStyle.SeparateAxes
        End With

        With PesgoViewer.PeGrid.Configure
            .ManualYAxisTicknLine = True
        End With

        PesgoViewer.PeGrid.Configure.ManualXAxisTicknLine = True

        PesgoViewer.PeGrid.Configure.ManualXAxisLine = 100
        PesgoViewer.PeGrid.Configure.ManualYAxisLine = 100

        PesgoViewer.Visible = True

        PesgoViewer.PeGrid.Option.ForceTopXAxis = True
        PesgoViewer.PeGrid.Option.ForceRightYAxis = True

        ' Demo mode overwrites the desk and graph colours set earlier and removes the border.
        If DataTools.IsDemoMode Then
            PesgoViewer.PeColor.Desk = Color.White
            PesgoViewer.PeColor.GraphBackground = Color.White
            PesgoViewer.PeConfigure.BorderTypes = TABorder.NoBorder
        End If

        ' Carica i dati nel controllo
        For _currentIndex = 0 To pointsNN - 1
            ' The data goes into subset 0 only after all settings are made, shifting each 1-based
            ' staging slot to a 0-based chart index.
            PesgoViewer.PeData.X(0, _currentIndex) = _firstColumn(_currentIndex + 1)
            PesgoViewer.PeData.Y(0, _currentIndex) = Coordinates(_currentIndex + 1)
        Next

        With PesgoViewer.PeFunction
            ' The image is rebuilt and refreshed after the data copy so that the points appear on
            ' screen.
            .ReinitializeResetImage()
        End With

        PesgoViewer.Refresh()
        Cursor.Current = Cursors.Default
    End Sub


    ' Dimensiona le colonne della tabella 
    Private Sub FormatGridColumns()

        ' PictureBox4 is hidden here, and ShowResults may make it visible again.
        PictureBox4.Visible = False

        ' Grandezza prima colonna
        DataGridView01.Columns(0).Width = CInt(DataGridView01.Width * 30 / 100)

        For _currentIndex = 1 To DataGridView01.ColumnCount - 1
            ' Column 0 is skipped, so only the value columns are right-aligned.
            DataGridView01.Columns(_currentIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        ' imposto tutte lettere maiuscole colonna tipologia riga
        For _currentIndex = 0 To DataGridView01.Rows.Count - 1
            ' Each cell in column 0 is replaced by the upper-case text of its current value, which
            ' changes the stored value and not just its display.
            DataGridView01.Rows(_currentIndex).Cells(0).Value = DataGridView01.Rows(_currentIndex).Cells(0).Value.ToString.ToUpper
        Next
        ' The grid is refreshed after the edits so that the new widths and text show before the
        ' total controls appear.
        DataGridView01.Refresh()

        ' Each total control is made visible and then refreshed at once, so it is drawn right away
        ' rather than on a later paint.
        Label_Totali.Visible = True
        Label_Totali.Refresh()

        Total_dgrid.Visible = True
        Total_dgrid.Refresh()

        Totals_label.Visible = True
        Totals_label.Refresh()

    End Sub

    Private Sub ShowResults()

        Cursor.Current = Cursors.WaitCursor
        PictureBox3.Refresh()

        ' The status label's colour is changed and redrawn at once.
        StatusLabel.ForeColor = Color.White
        StatusLabel.Refresh()

        Button14.Visible = False

        ' PictureBox4 is shown only when entry 12 of DataTools.LanguageCodes differs from the
        ' given string. Otherwise it keeps the visibility it had before this call.
        If Not DataTools.LanguageCodes(12) = StringTable.GetString(-1927984520) Then
            PictureBox4.Visible = True
            PictureBox4.Refresh()
        End If

        PesgoViewer.Visible = True
        PictureBox2.Visible = True
        PictureBox5.Visible = True

        ' Each control is refreshed after it is made visible so it paints right away, before the
        ' form itself is shown.
        PesgoViewer.Refresh()
        PictureBox2.Refresh()
        PictureBox5.Refresh()

        ' The form is made visible only after its child controls have been shown and refreshed.
        Me.Visible = True

    End Sub

End Class
