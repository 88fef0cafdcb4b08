' Builds a two-subset bar chart on PEtable_6_1 from SQL rows. BuildChart first stores the measure
' and mode selections and confirms a table exists. It then sets the query, or first runs a
' sequence of commands, and counts and reads rows into one-based label and value arrays. Each
' point is drawn with its value in one subset and 1 minus that value in the other. Menu texts are
' filled from the point labels, with extra labels from a second query when a total exceeds a
' count, and styling and scale are then applied. The control is shown and the table dropped at the
' start of the command sequence is dropped again.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class MainForm9
    Inherits Form

    Private Sub BuildChart()

        ' An empty measure box is filled with upper-cased message 328, so LanguageCodes(5) and the
        ' subset labels below never get an empty measure.
        If MeasureBox.Text = String.Empty Then MeasureBox.Text = [UCase](DataTools.Messages(328))
        DataTools.LanguageCodes(5) = MeasureBox.Text
        DataTools.LanguageCodes(7) = ModeBox.Text

        Cursor.Current = Cursors.Default

        ' Both chart controls stay hidden while rebuilding; only the end of the full path shows
        ' PEtable_6_1 again, so every early exit leaves it hidden.
        New_PEimage_6_1.Visible = False
        PEtable_6_1.Visible = False

        Cursor.Current = Cursors.WaitCursor
        DataTools.OutputMode = 2
        DataTools.Progress = 5

        ' Each array has slots 0 to 50, but the loops use only slots 1 to 50, with slot N holding
        ' row N-1 of the result.
        Dim fr(50) As Single
        Dim em(50) As Single
        Dim som(50) As Single

        Dim id As Integer = 0
        If DataTools.TableExists(StringTable.GetString(-1927863234)) Then id = 1

        ' When the table check fails, id stays 0, so the cursor is restored and the method returns
        ' before any chart data is touched.
        If id < 1 Then Cursor.Current = Cursors.Default : Exit Sub
        PEtable_6_1.PeFunction.Reinitialize()
        PEtable_6_1.PeFunction.ReinitializeResetImage()
        PEtable_6_1.PeFunction.Reset()

        Try

            ' View 2 uses one prepared query as is; other views drop the table, run four commands
            ' in order, then set the query that the count and adapter below read.
            If SelectedView = 2 Then
                DataTools.CurrentCommand = StringTable.GetString(-1927808551)
            Else
                DataTools.DropTable(StringTable.GetString(-1927808762))
                DataTools.CurrentCommand = StringTable.GetString(-1927808748)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927807233)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927807411)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927807472)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927807014)
            End If

        Catch ex As Exception
            ' Any failure in the command sequence is shown, the cursor is restored and the build
            ' stops with the chart hidden.
            MessageBox.Show(ex.Message)
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try


        ' CurrentCommand here is the query chosen in the Try block, and its row count is read back
        ' from DataTools.ScalarResult.
        DataTools.ScalarResult = 0L
        DataTools.SelectCount(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' Counts above 20 become 20 minus DataTools.ReservedCount; for example, 35 rows with
        ' ReservedCount 3 plot 17 points, while 12 rows plot 12.
        _pointCount = CInt(DataTools.ScalarResult) : If _pointCount > 20 Then _pointCount = 20 - DataTools.ReservedCount
        ' Slots 1 to 50 are cleared so labels and values from a previous build do not survive into
        ' a chart with fewer points.
        For _rowIndex = 1 To 50
            fr(_rowIndex) = 0.0# : em(_rowIndex) = 0.0# : som(_rowIndex) = 0.0#
            _pointLabels(_rowIndex) = String.Empty
        Next

        Dim da_00 As New SqlClient.SqlDataAdapter(DataTools.CurrentCommand, DataTools.ConnectionString)
        Dim Dt_00 As New DataTable
        da_00.Fill(Dt_00)

        ' The filled table must hold at least _pointCount rows, because row _rowIndex-1 is read
        ' directly: column 0 gives the upper-cased label and column 1 the value.
        For _rowIndex = 1 To _pointCount

            _pointLabels(_rowIndex) = UCase(Dt_00.Rows(_rowIndex - 1).Item(0))

            fr(_rowIndex) = Dt_00.Rows(_rowIndex - 1).Item(1)
            em(_rowIndex) = fr(_rowIndex)
            som(_rowIndex) = fr(_rowIndex)
        Next

        PEtable_6_1.PeData.Subsets = 2
        PEtable_6_1.PeData.Points = _pointCount

        If SelectedView = 3 Then
            ' View 3 builds both subset labels from messages and LanguageCodes(4); other views use
            ' the measure text, replaced by message-based labels when DisplayMode is 2.
            PEtable_6_1.PeString.SubsetLabels(0) = StringTable.GetString(-1927807136) & [UCase](DataTools.Messages(322)) & StringTable.GetString(-1927846139) & [UCase](DataTools.Messages(276)) & StringTable.GetString(-1927850543) & [UCase](DataTools.LanguageCodes(4)) & StringTable.GetString(-1927850533)
            PEtable_6_1.PeString.SubsetLabels(1) = StringTable.GetString(-1927807114) & [UCase](DataTools.Messages(276)) & [UCase](DataTools.Messages(1401))
        Else
            PEtable_6_1.PeString.SubsetLabels(0) = MeasureBox.Text
            PEtable_6_1.PeString.SubsetLabels(1) = StringTable.GetString(-1927807227) & MeasureBox.Text
            If DataTools.DisplayMode = 2 Then
                PEtable_6_1.PeString.SubsetLabels(0) = [UCase](DataTools.Messages(328))
                PEtable_6_1.PeString.SubsetLabels(1) = StringTable.GetString(-1927807227) & [UCase](DataTools.Messages(328)) & StringTable.GetString(-1927855088) & [UCase](DataTools.Messages(1538)) & StringTable.GetString(-1927807222) & MeasureBox.Text & StringTable.GetString(-1927847559)
            End If
        End If

        ' Chart points are zero-based while the arrays are one-based; subset 1 gets the
        ' complement, so a value of 0.3 is paired with 0.7.
        For _rowIndex = 1 To _pointCount
            PEtable_6_1.PeString.PointLabels(_rowIndex - 1) = _pointLabels(_rowIndex)
            If SelectedView = 3 Then
                PEtable_6_1.PeData.Y(0, _rowIndex - 1) = fr(_rowIndex) : PEtable_6_1.PeData.Y(1, _rowIndex - 1) = em(_rowIndex) : PEtable_6_1.PeData.Y(1, _rowIndex - 1) = 1 - som(_rowIndex)
            Else
                PEtable_6_1.PeData.Y(0, _rowIndex - 1) = som(_rowIndex) : PEtable_6_1.PeData.Y(1, _rowIndex - 1) = 1 - som(_rowIndex)
            End If
        Next

        ' The capped count is published through PointCount before styling begins.
        PointCount = _pointCount : _statusText = StringTable.GetString(-1927807204)

        ' Shared preparation and the default style are applied first, so the specific settings
        ' that follow override them.
        DataTools.PrepareChart(PEtable_6_1)
        ChartConfigurator.ApplyDefaultStyle(PEtable_6_1)

        PEtable_6_1.PeFunction.Reinitialize()
        PEtable_6_1.PeFunction.ReinitializeResetImage()

        'fr // Plot Bars
        PEtable_6_1.PePlot.Method = 18
        'fr // Styles
        PEtable_6_1.PeLegend.Style = 1
        PEtable_6_1.PeLegend.Location = 0
        PEtable_6_1.PeConfigure.ImageAdjustBottom = 50
        PEtable_6_1.PeString.YAxisLabel = StringTable.GetString(-1927846139)

        PEtable_6_1.PeString.YAxisLabel = StringTable.GetString(-1927846139)

        PEtable_6_1.PeColor.QuickStyle = 4 'fr // QuickStyle
        PEtable_6_1.PeGrid.LineControl = Gigasoft.ProEssentials.Enums.GridLineControl.None

        'fr // TagList

        FirstMenuText = DataTools.Messages(429) & StringTable.GetString(-1927846139) & LCase(DataTools.Messages(601))
        ' The menu text is a header followed by one separator and label per plotted point, in row
        ' order.
        For _rowIndex = 1 To _pointCount : FirstMenuText = FirstMenuText & StringTable.GetString(-1927854615) & _pointLabels(_rowIndex) : Next

        PEtable_6_1.PeUserInterface.Menu.CustomMenuText(0) = FirstMenuText

        ' A total and a count from two queries are compared; the count also becomes RecordCount,
        ' the slot offset for any extra labels.
        DataTools.CurrentCommand = StringTable.GetString(-1927808195)
        DataTools.TotalResult = 0L
        DataTools.SelectTotal(DataTools.CurrentCommand, DataTools.TotalResult)
        FirstRecordCount = CInt(DataTools.TotalResult)
        DataTools.CurrentCommand = StringTable.GetString(-1927807180)
        DataTools.ScalarResult = 0L
        DataTools.SelectCount(DataTools.CurrentCommand, DataTools.ScalarResult)
        SecondRecordCount = CInt(DataTools.ScalarResult)
        RecordCount = CInt(DataTools.ScalarResult)

        Try
            ' Extra labels are written only when the total exceeds the count; with RecordCount 10
            ' the first extra row lands in slot 11, and the loop stops once RecordCount plus the
            ' row index passes 50.
            If FirstRecordCount > SecondRecordCount Then
                SecondMenuText = DataTools.Messages(1456) & StringTable.GetString(-1927846139) & LCase(DataTools.Messages(601))

                DataTools.CurrentCommand = StringTable.GetString(-1927807855)
                Dim da_02 As New System.Data.SqlClient.SqlDataAdapter(DataTools.CurrentCommand, DataTools.ConnectionString)
                Dim dt_02 As New DataTable
                da_02.Fill(dt_02)

                For _rowIndex = 0 To dt_02.Rows.Count - 1
                    If RecordCount + _rowIndex > 50 Then Exit For
                    _pointLabels(RecordCount + _rowIndex + 1) = UCase(dt_02.Rows(_rowIndex).Item(0))

                    SecondMenuText = SecondMenuText & StringTable.GetString(-1927854615) & _pointLabels(RecordCount + _rowIndex + 1)
                Next

            End If
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try

        ' The second menu entry is set only when the extra labels were loaded, so it otherwise
        ' keeps its previous text.
        New_PEimage_6_1.PeUserInterface.Menu.CustomMenuText(0) = FirstMenuText
        If FirstRecordCount > SecondRecordCount Then
            PEtable_6_1.PeUserInterface.Menu.CustomMenuText(1) = SecondMenuText
        End If

        'frplay// NO Cursor
        PEtable_6_1.PeUserInterface.Cursor.PromptTracking = False

        PEtable_6_1.PeGrid.InFront = False
        'frgrid
        Dim rgi As Rectangle = PEtable_6_1.PeFunction.GetRectGraph
        ' The graph rectangle is read after re-initialising, and the annotation table is placed
        ' 150 units left of its right edge and 25 below its top.
        Dim iy1 As Short = rgi.Top
        Dim ix1 As Short = rgi.Left
        Dim ix2 As Short = rgi.Right
        Dim iy2 As Short = rgi.Bottom

        PEtable_6_1.PeAnnotation.Table.X = ix2 - 150
        PEtable_6_1.PeAnnotation.Table.Y = iy1 + 25

        PEtable_6_1.PeUserInterface.HotSpot.Point = True

        If SelectedView = 2 Then

            ' Colors and main title depend on the view, and in view 2 also on DisplayMode choosing
            ' message 218 or 1539.
            PEtable_6_1.PeColor.SubsetColors(0) = Color.FromArgb(200, 255, 0, 0)
            PEtable_6_1.PeColor.SubsetColors(1) = Color.FromArgb(100, 173, 255, 47)
            If DataTools.DisplayMode = 1 Then
                PEtable_6_1.PeString.MainTitle = [UCase](DataTools.LanguageCodes(4)) & StringTable.GetString(-1927855088) & [UCase](DataTools.Messages(218)) & StringTable.GetString(-1927847559)
            Else
                PEtable_6_1.PeString.MainTitle = [UCase](DataTools.LanguageCodes(4)) & StringTable.GetString(-1927855088) & [UCase](DataTools.Messages(1539)) & StringTable.GetString(-1927847559)
            End If

        Else
            PEtable_6_1.PeColor.SubsetColors(0) = Color.FromArgb(255, 255, 0, 100)
            PEtable_6_1.PeColor.SubsetColors(1) = Color.FromArgb(100, 0, 100, 255)
            PEtable_6_1.PeString.MainTitle = [UCase](DataTools.LanguageCodes(4))
        End If

        PEtable_6_1.PePlot.Option.GradientBars = 8
        PEtable_6_1.PePlot.DataShadows = 2

        ' A fixed Y range of 0 to 0.999 is set only when the measure is not list item 5 and the
        ' mode is not message 322; otherwise the chart keeps its own scaling.
        If MeasureBox.Text <> MeasureBox.Items(5).ToString And ModeBox.Text <> [UCase](DataTools.Messages(322)) Then
            PEtable_6_1.PeGrid.Configure.ManualScaleControlY = 2
            PEtable_6_1.PeGrid.Configure.ManualScaleControlY = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
            PEtable_6_1.PeGrid.Configure.ManualMinY = 0.0#
            PEtable_6_1.PeGrid.Configure.ManualMaxY = 0.999
        End If

        PEtable_6_1.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        PEtable_6_1.PeFont.MainTitle.Bold = True

        PEtable_6_1.PeUserInterface.Allow.Customization = True

        ' Menu options for precision, point marks, legend and graph-plus-table are all set to 0.
        PEtable_6_1.PeUserInterface.Menu.DataPrecision = 0
        PEtable_6_1.PeUserInterface.Menu.MarkDataPoints = 0 : PEtable_6_1.PeUserInterface.Menu.ShowLegend = 0
        PEtable_6_1.PeUserInterface.Menu.GraphPlusTable = 0

        PEtable_6_1.PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
        PEtable_6_1.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 204)
        PEtable_6_1.PeFont.SizeTitleCntl = 0.9F

        ' Re-initialising applies the settings above before Refresh redraws the control.
        PEtable_6_1.PeFunction.Reinitialize()
        PEtable_6_1.Refresh()

        ' In demo mode, white backgrounds replace the cream colors after the refresh.
        If DataTools.IsDemoMode Then
            PEtable_6_1.PeColor.Desk = Color.White : PEtable_6_1.PeColor.GraphBackground = Color.White
        End If

        PEtable_6_1.Visible = True

        Cursor.Current = Cursors.Default

        ' The same table dropped before the command sequence is dropped on every path that reaches
        ' this point, including view 2.
        DataTools.DropTable(StringTable.GetString(-1927808762))

    End Sub

    ''' <summary>
    ''' Sets LanguageCodes(6) from the string table, then runs the full chart build.
    ''' </summary>
    Private Sub ShowDefaultChart()

        'fr::run
        DataTools.LanguageCodes(6) = StringTable.GetString(-1927844009)
        BuildChart()

    End Sub

End Class
