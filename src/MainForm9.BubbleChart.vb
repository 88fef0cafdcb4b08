' Switches the form between chart views and rebuilds the data each view needs. HandleModeChanged
' reacts to a ViewBox selection and, depending on the view, calls ToggleDataMode, PlotResultsGraph
' or the graph builders. PlotResultsGraph reads a result table and draws its rows as sized points,
' split into four quadrants by the X and Y averages. ToggleDataMode flips DataTools.DataMode
' between 0 and 1 by running stored commands, and when leaving mode 1 without a required table it
' calls BuildSignificanceTable, which recomputes scores, refills the three combo boxes and stores
' every cell at or beyond ±1.96. The methods share DataTools state (ChartsReady, DataMode,
' ItemCount) and the _rowIndex field, which each loop uses as its counter.
Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the chart for the view chosen in ViewBox. It runs nothing while ChartsReady is False.
    ''' Each branch sets the data mode its view needs before it draws.
    ''' </summary>
    Private Sub HandleModeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewBox.SelectedIndexChanged
        ' Hidden before the ChartsReady guard, so the side panel closes even when the handler
        ' returns at once.
        GetSidePanel().Visible = False
        If Not DataTools.ChartsReady Then Exit Sub
        GetResultsGrid().Visible = False
        ' The same text id is checked with TableExists in PlotResultsGraph to set multiFlag.
        Dim query As String = StringTable.GetText(-1927850051)
        DataTools.ExecuteSql(query)
        ' An empty selection stops here, after the grid is hidden and the statement above has run.
        If ViewBox.Text = String.Empty Then Exit Sub
        ' With AnalysisKind 3 the view of message 1309 is refused, and no branch below runs for
        ' it.
        If DataTools.AnalysisKind = 3 And ViewBox.Text = DataTools.Messages(1309) Then Exit Sub
        ' The term view is matched against the trimmed upper-case form of the message, so ViewBox
        ' must hold that exact form.
        If ViewBox.Text = Trim(UCase(DataTools.Messages(21))) Then
            ' The term view works in DataMode 0, and from mode 1 ToggleDataMode always ends with
            ' DataMode 0.
            If DataTools.DataMode = 1 Then
                ToggleDataMode()
            End If
            ' Kept False while the chart and _factorCombo are rebuilt, so a nested change event returns at
            ' the guard above.
            DataTools.ChartsReady = False
            InitializeGraph()
            hl01.Refresh()
            _primoCombo.Enabled = True
            _secondoCombo.Enabled = True
            _factorCombo.Items.Clear()
            ' Str gives positive numbers a leading space, so with ItemCount 3 the items are " 1",
            ' " 2" and " 3".
            For _rowIndex = 1 To DataTools.ItemCount
                _factorCombo.Items.Add(Str(_rowIndex))
            Next
            _factorCombo.Text = StringTable.GetText(-1927850582)
            _factorCombo.Visible = True
            _factorCombo.Enabled = True
            DataTools.ChartsReady = True
        End If
        ' The view tests are separate If blocks rather than ElseIf, so any branch whose message
        ' text matches ViewBox.Text runs.
        If ViewBox.Text = DataTools.Messages(1309) Then
            DataTools.ChartsReady = False
            _primoCombo.Enabled = False
            _secondoCombo.Enabled = False
            _factorCombo.Items.Clear()
            ' This view offers exactly two factor entries, and the first is selected.
            _factorCombo.Items.Add(StringTable.GetText(-1927850582))
            _factorCombo.Items.Add(StringTable.GetText(-1927850574))
            _factorCombo.Text = StringTable.GetText(-1927850582)
            _factorCombo.Enabled = True
            ' This view needs DataMode 1, and from 0 ToggleDataMode switches it on before the
            ' graph is rebuilt.
            If DataTools.DataMode = 0 Then ToggleDataMode()
            InitializeGraph()
            hl01.Refresh()
            DataTools.ChartsReady = True
        End If
        ' This branch leaves ChartsReady and DataMode as they are and plots whatever the current
        ' tables hold.
        If ViewBox.Text = DataTools.Messages(1310) Then
            _primoCombo.Enabled = False
            _secondoCombo.Enabled = False
            _factorCombo.Enabled = False
            PlotResultsGraph()
            hl01.Refresh()
        End If
        If ViewBox.Text = DataTools.Messages(218) Then
            _primoCombo.Enabled = False
            _secondoCombo.Enabled = False
            _factorCombo.Enabled = False
            BuildGraph2()
        End If
    End Sub

    ''' <summary>
    ''' Draws the result view: it reads label, X, Y and share from columns 0 to 3, averages X and Y,
    ''' colors each point by its quadrant against those averages, and draws two dash-dot lines at
    ''' the averages. It returns without drawing if the required table is missing. Otherwise it
    ''' finishes by setting DataTools.Progress and ProgressStage to 3.
    ''' </summary>
    Private Sub PlotResultsGraph()
        Dim red, green, blue As Short

        Dim multiFlag As String, avgX, avgY As Single
        Dim firstMatch As Integer
        Dim labels() As String
        Dim maxShare As Single
        Dim activeFlag As Byte = 0
        Dim table As System.Data.DataTable, itemCount As Integer
        Dim sumX, sumY As Single, xValues() As Double, yValues() As Double, sizes() As Double
        Dim query As String = StringTable.GetText(-1927809320)
        ' The lines that follow run only when the table check succeeds.
        If DataTools.TableExists(query) Then activeFlag = 1
        If Not activeFlag = 1 Then Exit Sub
        DataTools.ErrorCode = 68
        multiFlag = 0
        query = StringTable.GetText(-1927850051)
        If DataTools.TableExists(query) Then multiFlag = 1

        ' Index 0 is unused and items go in slots 1 to 300. A result with more than 300 rows
        ' widens the arrays once its row count is known.
        ReDim xValues(300), yValues(300), labels(300), sizes(300)
        ' Clears labels left from a previous plot, which needs _pointLabels to have at least 301
        ' elements.
        For _rowIndex = 1 To 300
            _pointLabels(_rowIndex) = String.Empty
        Next
        query = StringTable.GetText(-1927908378)
        DataTools.ExecuteSql(query)
        DataTools.CurrentCommand = StringTable.GetText(-1927909273)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetText(-1927908989)
        table = DataTools.GetTable(DataTools.CurrentCommand)
        itemCount = table.Rows.Count 'item counts
        DataTools.ItemRowCount = itemCount
        ' Arrays stay 1-based, so 450 rows resize them to 451 elements and fill slots 1 to 450.
        ' The ReDim without Preserve loses nothing, because nothing has been written yet.
        If itemCount > 300 Then ReDim xValues(itemCount), yValues(itemCount), labels(itemCount), sizes(itemCount)
        ' Grows _pointLabels while keeping its contents, so index itemCount is valid.
        If _pointLabels.Length <= itemCount Then ReDim Preserve _pointLabels(itemCount)
        sumX = 0
        sumY = 0
        maxShare = -999999
        For _rowIndex = 0 To itemCount - 1
            If table.Rows(_rowIndex)(3) > maxShare Then
                maxShare = table.Rows(_rowIndex)(3)
            End If
            sumX += table.Rows(_rowIndex)(1)
            sumY += table.Rows(_rowIndex)(2)
        Next
        ' Example: X values 0.2, 0.4 and 0.9 give sumX 1.5, and with itemCount 3 avgX is 0.5.
        avgX = sumX / itemCount 'averages for coordinates
        avgY = sumY / itemCount
        firstMatch = 0
        For _rowIndex = 1 To itemCount
            ' Array slot _rowIndex takes data table row _rowIndex - 1.
            Dim sourceRow As System.Data.DataRow = table.Rows(_rowIndex - 1)
            Dim callArgs() As Object = {sourceRow(0)}
            Dim copyBack() As Boolean = {True}
            ' Calls a Strings function, whose name comes from StringTable, late-bound on column 0.
            ' If the call changes the argument, copyBack writes the new value back into the row.
            labels(_rowIndex) = CStr(Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(Nothing, GetType(Microsoft.VisualBasic.Strings), StringTable.GetText(-1927843999), callArgs, Nothing, Nothing, copyBack))
            If copyBack(0) Then sourceRow(0) = callArgs(0)
            _pointLabels(_rowIndex) = labels(_rowIndex)
            xValues(_rowIndex) = table.Rows(_rowIndex - 1)(1)
            yValues(_rowIndex) = table.Rows(_rowIndex - 1)(2)
            ' The firstMatch = 0 test keeps the 1-based position of the first row whose column 0
            ' equals the marker text. Later matches are ignored.
            If firstMatch = 0 And table.Rows(_rowIndex - 1)(0) = StringTable.GetText(-1927842204) Then firstMatch = _rowIndex
            ' Bubble size is column 3 scaled by 100, so a share of 0.25 gives 25.
            sizes(_rowIndex) = table.Rows(_rowIndex - 1)(3) * 100
            red = 0
            green = 0
            blue = 0
        Next

        Dim qty As Short = 1
        ' A marker at position 5 gives PointCount 4, the rows before it. A marker at position 1,
        ' or none at all, uses every row.
        If firstMatch > 1 Then
            PointCount = firstMatch - 1
        Else
            PointCount = itemCount
        End If
        _statusText = StringTable.GetText(-1927837732)
        hl01.PeFunction.Reinitialize()
        hl01.PeFunction.ReinitializeResetImage()
        hl01.PeFunction.Reset()
        hl01.PeUserInterface.Dialog.Modal = False
        DataTools.PrepareChart(hl01)
        ' The arrays passed here hold data in slots 1 to itemCount and leave slot 0 unused.
        ChartConfigurator.ConfigureGraph(hl01, labels, xValues, yValues, sizes, PointCount, qty, _statusText)

        hl01.PeColor.QuickStyle = Gigasoft.ProEssentials.Enums.QuickStyle.LightNoBorder
        hl01.PeGrid.Configure.ManualScaleControlX = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
        hl01.PeGrid.Configure.ManualScaleControlY = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
        Dim xAmax As Single = -9999.0F
        Dim xAmin As Single = 9999.0F
        Dim yAmax As Single = -9999.0F
        Dim yAmin As Single = 9999.0F
        For i2 As Integer = 1 To itemCount
            If (xValues(i2) > xAmax) Then xAmax = xValues(i2)
            If (yValues(i2) > yAmax) Then yAmax = yValues(i2)
            If (xValues(i2) < xAmin) Then xAmin = xValues(i2)
            If (yValues(i2) < yAmin) Then yAmin = yValues(i2)
        Next i2
        ' Example: xAmax 0.9 gives an X maximum of 0.91. The X minimum is fixed at -0.001 whatever
        ' the data holds.
        hl01.PeGrid.Configure.ManualMaxX = xAmax + 0.01
        hl01.PeGrid.Configure.ManualMinX = -0.001
        hl01.PeGrid.Configure.ManualMaxY = yAmax + 0.05
        ' Example: Y values from 0.1 to 0.8 give a Y axis from 0.05 to 0.85.
        hl01.PeGrid.Configure.ManualMinY = yAmin - 0.05

        ' Annotation indices are 0-based, so slot _rowIndex maps to index _rowIndex - 1. The tests
        ' use strict < and >, so a point lying exactly on an average gets no quadrant color or
        ' text here.
        For _rowIndex = 1 To itemCount
            hl01.PeAnnotation.Graph.X(_rowIndex - 1) = xValues(_rowIndex)
            hl01.PeAnnotation.Graph.Y(_rowIndex - 1) = yValues(_rowIndex)
            hl01.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
            If xValues(_rowIndex) > avgX And yValues(_rowIndex) > avgY Then
                hl01.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 105, 180)
                ' Points above avgY get one text prefix and points below get the other. Each of
                ' the four quadrants has its own color with alpha 200.
                hl01.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetText(-1927837820) & labels(_rowIndex)
            End If
            If xValues(_rowIndex) > avgX And yValues(_rowIndex) < avgY Then
                hl01.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 0, 255, 255)
                hl01.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetText(-1927837709) & labels(_rowIndex)
            End If
            If xValues(_rowIndex) < avgX And yValues(_rowIndex) > avgY Then
                hl01.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 124, 252, 0)
                hl01.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetText(-1927837820) & labels(_rowIndex)
            End If
            If xValues(_rowIndex) < avgX And yValues(_rowIndex) < avgY Then
                hl01.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 215, 0)
                hl01.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetText(-1927837709) & labels(_rowIndex)
            End If
            '---------------------
            hl01.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, CInt(red), CInt(green), CInt(blue))
            hl01.PeAnnotation.Graph.InFront(_rowIndex - 1) = Gigasoft.ProEssentials.Enums.AnnotationInFront.Top
            ' This size is overwritten by the later assignment of 90, which is the value left in
            ' place.
            hl01.PeFont.GraphAnnotationTextSize = 1
            hl01.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
        Next
        ' The line at avgX uses XAxis index 0 and the line at avgY uses YAxis index 1. Together
        ' they mark the four quadrants.
        hl01.PeAnnotation.Line.XAxis(0) = avgX
        hl01.PeAnnotation.Line.XAxisType(0) = Gigasoft.ProEssentials.Enums.LineAnnotationType.DashDot
        hl01.PeAnnotation.Line.XAxisColor(0) = Color.FromArgb(255, 198, 0, 0)
        hl01.PeAnnotation.Line.XAxisText(0) = String.Empty
        hl01.PeAnnotation.Line.XAxisInFront(0) = Gigasoft.ProEssentials.Enums.AnnotationInFront.Top
        hl01.PeAnnotation.Line.YAxis(1) = avgY
        hl01.PeAnnotation.Line.YAxisType(1) = Gigasoft.ProEssentials.Enums.LineAnnotationType.DashDot
        hl01.PeAnnotation.Line.YAxisColor(1) = Color.FromArgb(255, 198, 0, 0)
        hl01.PeAnnotation.Line.YAxisText(1) = String.Empty
        hl01.PeAnnotation.Line.YAxisInFront(1) = Gigasoft.ProEssentials.Enums.AnnotationInFront.Top
        '---------------------
        query = StringTable.GetText(-1927908378)
        ' Runs the same statement as before the table read, this time after the points are placed.
        DataTools.ExecuteSql(query)

        hl01.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 255)
        hl01.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        hl01.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        hl01.PePlot.Option.GraphDataLabels = False 'Data labels OFF
        hl01.PeAnnotation.Show = True 'Graph annotation ON
        hl01.PeFont.GraphAnnotationTextSize = 90
        hl01.PeAnnotation.InFront = True
        hl01.PeUserInterface.Menu.AnnotationControl = True
        hl01.PePlot.Option.GraphDataLabels = False
        hl01.PeAnnotation.Graph.Moveable = True
        hl01.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        hl01.PeUserInterface.HotSpot.Data = False
        hl01.PeFont.Label.Bold = True
        hl01.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0) 'Font colors
        hl01.PeUserInterface.HotSpot.GraphAnnotation = True

        ' An empty language code is first set to the default text, so empty and default both
        ' enable bubbles with a best-fit line.
        If DataTools.LanguageCodes(11) = String.Empty Then DataTools.LanguageCodes(11) = StringTable.GetText(-1927839922)
        If DataTools.LanguageCodes(11) = StringTable.GetText(-1927839922) Then
            hl01.PePlot.Allow.Bubble = True
            hl01.PePlot.Method = Gigasoft.ProEssentials.Enums.SGraphPlottingMethod.PointsPlusBestFitLine
        End If
        ' The custom menu entry joins three messages, placing the same separator text between each
        ' pair.
        Dim CustomMText As String = DataTools.Messages(1444) & StringTable.GetText(-1927854615) & DataTools.Messages(953) & StringTable.GetText(-1927854615) & DataTools.Messages(744)
        hl01.PeUserInterface.Menu.CustomMenuText(0) = CustomMText
        ' This overrides the earlier HotSpot.Data = False, so data hot spots end up enabled.
        hl01.PeUserInterface.HotSpot.Data = True
        hl01.PeString.MainTitle = DataTools.Messages(1313)
        hl01.PeFont.MainTitle.Font = StringTable.GetText(-1927846798)
        hl01.PeFont.SizeTitleCntl = 0.8F
        hl01.PeFont.MainTitle.Bold = True
        hl01.PeUserInterface.Menu.ShowLegend = Gigasoft.ProEssentials.Enums.MenuControl.Hide 'Disable Menu [Show legend] 
        hl01.PeUserInterface.Menu.DataPrecision = Gigasoft.ProEssentials.Enums.MenuControl.Hide
        hl01.PeUserInterface.Dialog.PlotCustomization = False
        hl01.PeUserInterface.Menu.IncludeDataLabels = Gigasoft.ProEssentials.Enums.MenuControl.Hide
        hl01.PeUserInterface.Cursor.PromptTracking = False
        hl01.PeUserInterface.Allow.Maximization = True
        hl01.Refresh()
        hl01.Visible = True

        ' Annotations were movable during setup, and they are locked once the chart has been
        ' refreshed and shown.
        hl01.PeAnnotation.Graph.Moveable = False : ig01.Enabled = True
        DataTools.Progress = 3 : DataTools.ProgressStage = 3
    End Sub

    ''' <summary>
    ''' Flips DataMode from 1 to 0 or from 0 to 1. Any other value matches no Case and leaves
    ''' everything unchanged.
    ''' </summary>
    Private Sub ToggleDataMode()
        Dim found As Short, query As String, parts(4) As String
        Select Case (DataTools.DataMode)
            Case 1
                found = 0 : query = StringTable.GetText(-1927809342)
                ' If the checked table is missing, two commands run first, and only then do the
                ' shared statements below run.
                If DataTools.TableExists(query) Then found = 1
                If found = 0 Then
                    DataTools.CurrentCommand = StringTable.GetText(-1927907647)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetText(-1927907710)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                End If
                ' Both modes run these two statements first. BuildSignificanceTable drops tables
                ' under the same two ids at its end.
                query = StringTable.GetText(-1927866218)
                DataTools.ExecuteSql(query)
                query = StringTable.GetText(-1927850665)
                DataTools.ExecuteSql(query)
                found = 0 : query = StringTable.GetText(-1927842126)
                If DataTools.TableExists(query) Then found = 1
                ' The two commands differ only in their last fixed part. Each places the trimmed
                ' combo values, such as "2" from " 2", between fixed texts.
                If found = 1 Then
                    parts(0) = StringTable.GetText(-1927907776)
                    parts(1) = Trim(_primoCombo.Text)
                    parts(2) = StringTable.GetText(-1927855199)
                    parts(3) = Trim(_secondoCombo.Text)
                    parts(4) = StringTable.GetText(-1927907830)
                    DataTools.CurrentCommand = parts(0) & parts(1) & parts(2) & parts(3) & parts(4)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    parts(0) = StringTable.GetText(-1927907776)
                    parts(1) = Trim(_primoCombo.Text)
                    parts(2) = StringTable.GetText(-1927855199)
                    parts(3) = Trim(_secondoCombo.Text)
                    parts(4) = StringTable.GetText(-1927907779)
                    DataTools.CurrentCommand = parts(0) & parts(1) & parts(2) & parts(3) & parts(4)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.DataMode = 0 'OFF
                Else
                    ' DataMode is set to 0 before the call, so BuildSignificanceTable takes its
                    ' ComputeScores branch rather than SaveReport.
                    DataTools.DataMode = 0 'Turn OFF
                    BuildSignificanceTable()
                End If
            Case 0
                query = StringTable.GetText(-1927866218)
                DataTools.ExecuteSql(query)
                query = StringTable.GetText(-1927850665)
                DataTools.ExecuteSql(query)
                DataTools.CurrentCommand = StringTable.GetText(-1927907353)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetText(-1927907412)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.DataMode = 1 'turn ON
        End Select
    End Sub

    ''' <summary>
    ''' Recomputes scores, runs four fixed commands, refills the three combos with 1 to ItemCount,
    ''' and rebuilds a stored table. That table lists each cell whose value is at least 1.96 or at
    ''' most -1.96, together with its item number and row key. The wait cursor shown during the work
    ''' is reset at the end.
    ''' </summary>
    Private Sub BuildSignificanceTable()
        Dim scoreCount As Integer
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        DataTools.ActiveTable = StringTable.GetText(-1927907474)
        DataTools.CurrentCommand = StringTable.GetText(-1927907472)
        Dim source As System.Data.DataTable = DataTools.GetTable(DataTools.CurrentCommand)
        Dim rowCount As Integer = source.Rows.Count 'item counts
        Dim itemTotal As Integer, tableName As String
        ' When this runs from ToggleDataMode, DataMode is already 0 and the Else branch runs.
        If DataTools.DataMode = 1 Then
            tableName = StringTable.GetText(-1927907474)
            SimilarityAnalyzer.SaveReport(tableName)
        Else
            Dim emit2(1, 1) As Single, Value(1) As String, score(1) As Single, outvalues As Boolean = False
            tableName = StringTable.GetText(-1927907474)
            LogState.ComputeScores(source, emit2, Value, scoreCount, score, tableName, outvalues)
            DataTools.Completed = False
        End If
        ' The four commands run in this fixed order after scoring.
        DataTools.CurrentCommand = StringTable.GetText(-1927907540)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetText(-1927908124)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetText(-1927908172)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetText(-1927908231)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        _primoCombo.Items.Clear() : _secondoCombo.Items.Clear() : _factorCombo.Items.Clear()
        ' Entries come from Str and carry a leading space, which ToggleDataMode removes with Trim.
        For _rowIndex = 1 To DataTools.ItemCount
            _primoCombo.Items.Add(Str(_rowIndex)) : _secondoCombo.Items.Add(Str(_rowIndex)) : _factorCombo.Items.Add(Str(_rowIndex))
        Next
        _primoCombo.Text = StringTable.GetText(-1927850582) : _secondoCombo.Text = StringTable.GetText(-1927850574) : _factorCombo.Text = StringTable.GetText(-1927850582) : _factorCombo.Visible = True
        itemTotal = DataTools.ItemCount
        tableName = StringTable.GetText(-1927907894)
        ' The target table is dropped and the command below runs before the filtered rows are
        ' stored under the same id.
        DataTools.DropTable(tableName)
        DataTools.CurrentCommand = StringTable.GetText(-1927907879)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Dim dt As New System.Data.DataTable()
        dt.Columns.Add(StringTable.GetText(-1927836536)) : dt.Columns.Add(StringTable.GetText(-1927853932)) : dt.Columns.Add(StringTable.GetText(-1927907927))
        DataTools.CurrentCommand = StringTable.GetText(-1927907906)
        Dim drs As System.Data.DataTable
        drs = DataTools.GetTable(DataTools.CurrentCommand)
        ' Scanning starts at column 2 of each row. A kept cell records its column index minus 1,
        ' the row's column 0 and the value itself, so a value of -2.3 in column 4 becomes (3, key,
        ' -2.3), while 1.5 is skipped.
        For _rowIndex = 0 To drs.Rows.Count - 1
            For _columnIndex = 2 To drs.Columns.Count - 1
                If (drs.Rows(_rowIndex)(_columnIndex) >= 1.96) Or (drs.Rows(_rowIndex)(_columnIndex) <= -1.96) Then
                    Dim toRow As System.Data.DataRow = dt.NewRow()
                    toRow(StringTable.GetText(-1927836536)) = _columnIndex - 1 : toRow(StringTable.GetText(-1927853932)) = drs.Rows(_rowIndex)(0)
                    toRow(StringTable.GetText(-1927907927)) = drs.Rows(_rowIndex)(_columnIndex)
                    dt.Rows.Add(toRow)
                End If
            Next
        Next
        Dim targetName As String = StringTable.GetText(-1927907894)
        ' The table is handed over through an Object variable and read back into dt after
        ' StoreTable returns.
        Dim args As Object = dt : DataTools.StoreTable(args, targetName) : dt = args
        tableName = StringTable.GetText(-1927850665)
        ' Drops the two tables whose statements ToggleDataMode ran at its start.
        DataTools.DropTable(tableName)
        tableName = StringTable.GetText(-1927866218)
        DataTools.DropTable(tableName)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

End Class
