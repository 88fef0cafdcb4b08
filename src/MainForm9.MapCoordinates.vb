' Builds a four-column coordinate table for a set of items and handles clicks, pop-up menus and
' data-point hot spots on the form's charts. LoadChartData fills a matrix from query rows, packs
' its positive cells into compressed arrays for AnalysisSolver.Solve, and exports the first four
' vectors per item as a table. It then binds a result query to the grid; the build is skipped when
' the table already exists. The handlers share DataTools state: AnalysisType, ModeBox.Text and the
' menu indexes pick the action, and LanguageCodes slots carry labels and flags into the redraw
' routines. RedrawCode is set to 88 only around calls that must redraw, and ApplyScaleLimits fixes
' the map axes from ScaleMode.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials.EventArg

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    '
    ' LOAD MAP COORDINATES
    '-------------------------------------------------------------------------------
    Private Sub LoadChartData()
        ' Shows the wait cursor for the whole method; it is restored only on the normal path at
        ' the end, so an exception leaves it showing.
        Cursor.Current = Cursors.WaitCursor
        Dim resultTable As DataTable
        Dim column As Long, nonZeroCount As Long
        Dim coordinateTable As DataTable
        Dim eigenValues() As Double
        Dim eigenVectors(,) As Double
        Dim startIndex As Integer, itemCount As Integer
        Dim itemNames() As String
        Dim matrix(,) As Double, coordinates(,) As Double
        Dim exportName As String
        Dim order As Integer, dimensions As Integer, axisCount As Integer
        Dim columnStarts() As Integer, rowIndices() As Integer
        Dim nonZeroValues() As Double
        Dim columnPositions() As Single, rowStarts() As Single, cellValues() As Single
        Dim rowPosition As Long
        Dim firstTable As DataTable, secondTable As DataTable, nameTable As DataTable
        Dim counter As Long
        Dim i As Integer, j As Integer
        Dim newRow As DataRow
        Dim tableName As String = StringTable.GetString(-1927808490)

        ' The solve-and-export block runs only while the coordinate table is absent, so later
        ' calls reuse the stored coordinates and only rebind the grid.
        If Not DataTools.TableExists(tableName) Then
            DataTools.CurrentCommand = StringTable.GetString(-1927822136)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            itemCount = CInt(DataTools.ScalarResult)
            ' The matrix is used 1-based: the bounds run to itemCount in both directions and row
            ' and column 0 are never filled.
            matrix = New Double(itemCount, itemCount) {}
            For _rowIndex = 1 To itemCount
                For _columnIndex = 1 To itemCount
                    ' Each diagonal cell starts at 1000, so each row has a positive cell unless a
                    ' query row later overwrites its diagonal.
                    If _rowIndex = _columnIndex Then
                        matrix(_rowIndex, _columnIndex) = 1000
                    End If
                Next
            Next

            DataTools.ScalarResult = 0
            DataTools.CurrentCommand = StringTable.GetString(-1927822179)
            firstTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            For _rowIndex = 0 To firstTable.Rows.Count - 1
                ' Each row gives a target row, a target column and a value in columns 0 to 2, and
                ' the cell gets (1 - value) * 1000. For example, a value of 0.75 stores 250, and a
                ' value of 1 stores 0, which drops the cell from the packed arrays.
                matrix(CInt(firstTable.Rows(_rowIndex)(0)), CInt(firstTable.Rows(_rowIndex)(1))) = CDbl((1 - firstTable.Rows(_rowIndex)(2)) * 1000)
            Next

            DataTools.CurrentCommand = StringTable.GetString(-1927822229)
            secondTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' The second query writes into the same matrix after the first, so where both name the
            ' same cell, the second query's value wins.
            For _rowIndex = 0 To secondTable.Rows.Count - 1
                matrix(CInt(secondTable.Rows(_rowIndex)(0)), CInt(secondTable.Rows(_rowIndex)(1))) = CDbl((1 - secondTable.Rows(_rowIndex)(2)) * 1000)
            Next

            ' Four dimensions and four axes match the four coordinate columns built and filled
            ' further down.
            dimensions = 4
            axisCount = 4
            nonZeroCount = 0
            ' Counts the nonzero cells to size the packed arrays; the packing loop below keeps
            ' only positive cells.
            For i = 1 To itemCount
                For j = 1 To itemCount
                    If matrix(i, j) <> 0 Then
                        nonZeroCount = nonZeroCount + 1
                    End If
                Next
            Next

            ' These three arrays are 1-based, matching counter, which starts at 1. rowStarts has
            ' one extra slot past itemCount for the end sentinel.
            columnPositions = New Single(CInt(nonZeroCount)) {}
            cellValues = New Single(CInt(nonZeroCount)) {}
            rowStarts = New Single(itemCount + 1) {}
            FileClose(2)

            rowPosition = 0
            column = 0
            counter = 0
            ' Walks the matrix row by row and packs each positive cell in order. For each row,
            ' rowStarts records the counter of the row's first stored cell. For the cell itself,
            ' columnPositions holds its column and cellValues its value.
            For rowPosition = 1 To itemCount
                For column = 1 To itemCount
                    If matrix(rowPosition, column) > 0 Then
                        counter = counter + 1
                        If rowStarts(rowPosition) = 0 Then
                            rowStarts(rowPosition) = counter
                        End If
                        If rowStarts(rowPosition) = 0 Then
                            rowStarts(rowPosition) = rowStarts(rowPosition)
                        End If
                        columnPositions(counter) = column
                        cellValues(counter) = CSng(matrix(rowPosition, column))
                    End If
                Next
            Next
            ' The sentinel marks one past the last stored cell, so each row's cells lie between
            ' its own start and the next row's start.
            rowStarts(itemCount + 1) = counter + 1

            ' DataTools.Dimensions must be set here, because the eigenvalue and eigenvector arrays
            ' below are sized from it.
            DataTools.Dimensions = dimensions
            columnStarts = New Integer(itemCount) {}
            rowIndices = New Integer(CInt(nonZeroCount - 1)) {}
            nonZeroValues = New Double(CInt(nonZeroCount - 1)) {}
            startIndex = 0
            ' Converts the packed arrays to 0-based form for the solver by shifting the columns
            ' down by one. Example with itemCount 2, diagonal 1000 and cell (1,2) = 200:
            ' rowIndices becomes [0,1,1] and nonZeroValues becomes [1000,200,1000].
            For _rowIndex = 0 To CInt(nonZeroCount - 1)
                rowIndices(_rowIndex) = CInt(columnPositions(_rowIndex + 1) - 1)
                nonZeroValues(_rowIndex) = cellValues(_rowIndex + 1)
            Next
            ' Turns each 1-based row start into a 0-based offset, including the sentinel. In the
            ' same example, rowStarts [_,1,3,4] gives columnStarts [0,2,3].
            For _rowIndex = 0 To itemCount
                columnStarts(_rowIndex) = CInt(rowStarts(_rowIndex + 1) - 1)
            Next

            order = itemCount
            eigenValues = New Double(DataTools.Dimensions) {}
            ' The eigenvectors are stored one vector per row, indexed first by dimension and then
            ' by item, which is the layout read back when the coordinates are built.
            eigenVectors = New Double(DataTools.Dimensions - 1, order) {}
            ' order is passed for both matrix sizes because the matrix is square, with one row and
            ' one column per item.
            AnalysisSolver.Solve(order, order, nonZeroCount, rowIndices, columnStarts, nonZeroValues, eigenValues, eigenVectors)

            DataTools.CurrentCommand = StringTable.GetString(-1927821881)
            ' Takes the item names from the first column of the query, in row order. The name at
            ' position k is paired with coordinate row k below.
            nameTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            itemNames = New String(itemCount) {}
            For _rowIndex = 0 To nameTable.Rows.Count - 1
                itemNames(_rowIndex) = CStr(nameTable.Rows(_rowIndex)(0))
            Next

            tableName = StringTable.GetString(-1927808490)
            ' Drops any previous copy of the coordinate table and runs the command that follows
            ' before the new rows are exported.
            DataTools.DropTable(tableName)
            DataTools.CurrentCommand = StringTable.GetString(-1927821947)
            DataTools.CurrentCommand = StringTable.GetString(-1927821991)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' Holds a name column followed by four numeric coordinate columns, one row per item.
            coordinateTable = New DataTable()
            coordinateTable.Columns.Add(StringTable.GetString(-1927820605), Type.GetType(StringTable.GetString(-1927862110)))
            coordinateTable.Columns.Add(StringTable.GetString(-1927820585), Type.GetType(StringTable.GetString(-1927815541)))
            coordinateTable.Columns.Add(StringTable.GetString(-1927864981), Type.GetType(StringTable.GetString(-1927815541)))
            coordinateTable.Columns.Add(StringTable.GetString(-1927864968), Type.GetType(StringTable.GetString(-1927815541)))
            coordinateTable.Columns.Add(StringTable.GetString(-1927820581), Type.GetType(StringTable.GetString(-1927815541)))

            coordinates = New Double(order, dimensions - 1) {}
            ' For item k, coordinate d is eigenvector row d at column k, rounded to five decimals.
            ' For example, 0.1234567 becomes 0.12346.
            For _columnIndex = 0 To order - 1
                For _rowIndex = 0 To dimensions - 1
                    coordinates(_columnIndex, _rowIndex) = Math.Round(eigenVectors(_rowIndex, _columnIndex), 5)
                Next
                newRow = coordinateTable.NewRow()
                newRow(StringTable.GetString(-1927820605)) = itemNames(_columnIndex)
                newRow(StringTable.GetString(-1927820585)) = coordinates(_columnIndex, 0)
                newRow(StringTable.GetString(-1927864981)) = coordinates(_columnIndex, 1)
                newRow(StringTable.GetString(-1927864968)) = coordinates(_columnIndex, 2)
                newRow(StringTable.GetString(-1927820581)) = coordinates(_columnIndex, 3)
                coordinateTable.Rows.Add(newRow)
            Next

            exportName = StringTable.GetString(-1927808490)
            ' The export uses the same name that TableExists checks at the top, so the next call
            ' skips the rebuild.
            DataTools.ExportTableToFile(coordinateTable, exportName)
        End If

        DataTools.CurrentCommand = StringTable.GetString(-1927820568)
        ' Runs on every call, whether or not the table was just built.
        resultTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' Clearing DataSource before Rows.Clear removes the old binding, so the grid can be
        ' emptied and rebound to the new table.
        GetResultsGrid().DataSource = Nothing
        GetResultsGrid().Rows.Clear()
        GetResultsGrid().Refresh()
        ' Hides the graph and shows the side panel, so the grid replaces the chart on screen.
        GetGraph().Visible = False
        GetSidePanel().Visible = True
        GetResultsGrid().DataSource = resultTable
        ' Column 0 holds the item name and gets the wider width. The four coordinate columns are
        ' right-aligned.
        GetResultsGrid().Columns(0).Width = 150
        GetResultsGrid().Columns(1).Width = 100
        GetResultsGrid().Columns(2).Width = 100
        GetResultsGrid().Columns(3).Width = 100
        GetResultsGrid().Columns(4).Width = 100
        GetResultsGrid().Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GetResultsGrid().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GetResultsGrid().Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GetResultsGrid().Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Cursor.Current = Cursors.Default
    End Sub

    '
    ' DO TABLE
    '----------------------------------------------------------------------
    Private Sub FormatGridValues()
        Dim resultTable As DataTable
        Dim tableName As String = StringTable.GetString(-1927865460)
        ' Without the table there is nothing to show, so only a message is displayed and the grid
        ' is left unchanged.
        If Not DataTools.TableExists(tableName) Then
            MsgBox(StringTable.GetString(-1927820683))
        Else
            Cursor.Current = Cursors.WaitCursor
            DataTools.CurrentCommand = StringTable.GetString(-1927820742)
            resultTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            For _rowIndex = 0 To resultTable.Rows.Count - 1
                ' Replaces the value in column 2 of each row with its formatted form before the
                ' table is bound to the grid.
                resultTable.Rows(_rowIndex)(2) = Format(resultTable.Rows(_rowIndex)(2), StringTable.GetString(-1927840687))
            Next
            GetResultsGrid().DataSource = Nothing
            GetResultsGrid().Rows.Clear()
            GetResultsGrid().Refresh()
            GetGraph().Visible = False
            GetSidePanel().Visible = True
            GetResultsGrid().DataSource = resultTable
            GetResultsGrid().Columns(0).Width = 150
            GetResultsGrid().Columns(1).Width = 50
            GetResultsGrid().Columns(2).Width = 100
            GetResultsGrid().Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GetResultsGrid().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Cursor.Current = Cursors.Default
        End If
    End Sub

    '
    ' RE-TITLE MAP
    '----------------------------------------------------------------------
    Private Sub ApplyMainTitle(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProEssentials1.Click
        ' Analysis types 2 and 3 have their own chart handling, so a chart click does nothing for
        ' them.
        If DataTools.AnalysisType = 3 Then Exit Sub
        If DataTools.AnalysisType = 2 Then Exit Sub

        ' The first mode forces ScaleMode 1 before applying the limits. The second mode keeps
        ' whatever ScaleMode is already set.
        Select Case ModeBox.Text
            Case UCase(DataTools.Messages(796))
                ScaleMode = 1
                ApplyScaleLimits()
            Case UCase(DataTools.Messages(890))
                ApplyScaleLimits()
        End Select

        ' Only callers that set RedrawCode to 88 around this call, such as the data-point handler,
        ' get past here. A plain click stops after the scale step.
        If DataTools.RedrawCode <> 88 Then Exit Sub
        ' The check ignores case. When the pending label already matches the chart title, nothing
        ' is redrawn.
        If UCase(DataTools.LanguageCodes(4)) = UCase(GetGraph().PeString.MainTitle) Then Exit Sub

        ' An empty slot 4 is seeded with the current title in upper case. Otherwise the results
        ' are refreshed and the chart is redrawn for the label in slot 4.
        If DataTools.LanguageCodes(4) = String.Empty Then
            DataTools.LanguageCodes(4) = UCase(GetGraph().PeString.MainTitle)
        Else
            RefreshResults(DataTools.LanguageCodes(4))
            UpdateChart()
        End If
    End Sub

    '
    ' POP UP MENU
    '-------------------------------------------------------------------------------
    Private Sub OnCustomMenuClick(ByVal sender As Object, ByVal e As CustomMenuEventArgs) Handles ScatterChart.PeCustomMenu, AxPE1.PeCustomMenu, PeFunction1.PeCustomMenu, Pegasus.PeCustomMenu, hl01.PeCustomMenu, PEtable_6_1.PeCustomMenu
        Dim dialog As AnnotationDetailsDialog
        Dim tableName As String

        ' The first three branches serve analysis type 3 in the mode whose text matches message
        ' 1309. Each sets a flag and rebuilds with BuildChart3, with RedrawCode at 88 only for the
        ' rebuild.
        If e.MenuIndex = 0 And DataTools.AnalysisType = 3 And ModeBox.Text = DataTools.Messages(1309) Then
            If e.SubmenuIndex = 1 Then
                DataTools.ShowLabels = True
                DataTools.RedrawCode = 88
                BuildChart3()
                DataTools.RedrawCode = 0
            Else
                DataTools.ShowLabels = False
                DataTools.RedrawCode = 88
                BuildChart3()
                DataTools.RedrawCode = 0
            End If

        ElseIf e.MenuIndex = 1 And DataTools.AnalysisType = 3 And ModeBox.Text = DataTools.Messages(1309) Then
            ' Submenu index 0 does nothing. Any higher index uses SubmenuTitles to pick the
            ' annotation target, copies it into slot 10 and opens the details dialog.
            If e.SubmenuIndex >= 1 Then
                DataTools.LanguageCodes(11) = StringTable.GetString(-1927820488)
                DataTools.LanguageCodes(4) = SubmenuTitles(e.SubmenuIndex)
                DataTools.LanguageCodes(8) = StringTable.GetString(-1927820488)
                DataTools.LanguageCodes(10) = DataTools.LanguageCodes(4)
                If DataTools.LanguageCodes(10) = String.Empty Then Exit Sub
                dialog = New AnnotationDetailsDialog()
                dialog.ShowDialog()
                ' The dialog leaves ErrorCode at 622 when the chart must be rebuilt. ErrorCode is
                ' reset to 0 first, so a later check does not see the old value.
                If DataTools.ErrorCode = 622 Then
                    DataTools.RedrawCode = 88
                    DataTools.ErrorCode = 0
                    BuildChart3()
                Else
                    Exit Sub
                End If
                DataTools.RedrawCode = 0
            End If

        ElseIf e.MenuIndex = 2 And DataTools.AnalysisType = 3 And ModeBox.Text = DataTools.Messages(1309) Then
            If e.SubmenuIndex = 1 Then
                DataTools.LanguageCodes(7) = StringTable.GetString(-1927839922)
                DataTools.ShowLabels = False
                DataTools.RedrawCode = 88
                BuildChart3()
                DataTools.RedrawCode = 0
            Else
                DataTools.LanguageCodes(7) = StringTable.GetString(-1927844008)
                DataTools.RedrawCode = 88
                BuildChart3()
                DataTools.RedrawCode = 0
            End If

        ElseIf e.MenuIndex = 0 And DataTools.AnalysisType = 2 Then
            ' For analysis type 2, submenu 1 applies a search filter. Any other submenu drops the
            ' filter table and reloads the analysis.
            If e.SubmenuIndex = 1 Then
                ApplySearchFilter()
            Else
                tableName = StringTable.GetString(-1927850051)
                DataTools.DropTable(tableName)
                LoadAnalysis()
            End If

        ElseIf e.MenuIndex = 0 And DataTools.AnalysisType = 3 And (ModeBox.Text = StringTable.GetString(-1927865801) Or ModeBox.Text = _labels(15)) Then
            If e.SubmenuIndex = 1 Then
                DataTools.LanguageCodes(11) = StringTable.GetString(-1927839922)
                RenderChart()
            Else
                DataTools.LanguageCodes(11) = StringTable.GetString(-1927844008)
                RenderChart()
            End If

        ElseIf e.MenuIndex = 1 And DataTools.AnalysisType = 3 And (ModeBox.Text = StringTable.GetString(-1927865801) Or ModeBox.Text = _labels(15)) Then
            If e.SubmenuIndex = 1 Then
                ValidateAndOpenDialog()
            Else
                tableName = StringTable.GetString(-1927850051)
                DataTools.DropTable(tableName)
                RenderChart()
            End If

        ElseIf e.MenuIndex = 2 And DataTools.AnalysisType = 3 And (ModeBox.Text = StringTable.GetString(-1927865801) Or ModeBox.Text = _labels(15)) Then
            If e.SubmenuIndex = 1 Then
                DataTools.LanguageCodes(7) = StringTable.GetString(-1927839922)
                RenderChart()
            Else
                DataTools.LanguageCodes(7) = StringTable.GetString(-1927844008)
                RenderChart()
            End If

        Else
            ' Graph mode 1 allows menus 0 to 4, and every other graph mode allows menus 0 to 2;
            ' any higher menu index is ignored.
            If e.MenuIndex > 4 And DataTools.GraphMode = 1 Then Exit Sub
            If e.MenuIndex > 2 And DataTools.GraphMode <> 1 Then Exit Sub

            GetAuxiliaryChart().Visible = False

            ' Every analysis type other than 4 is handled by this branch or the next. The
            ' point-style, label and grid branches further down are therefore reached only for
            ' analysis type 4.
            If DataTools.AnalysisType = 1 And e.MenuIndex = 0 And ModeBox.Text = DataTools.Messages(1309) Then
                ShowFilterDialog()

            ElseIf DataTools.AnalysisType <> 4 Then
                If e.MenuIndex = 0 Then
                    ' Menu 0 takes the label directly by submenu index before the delete
                    ' confirmation.
                    DataTools.LanguageCodes(8) = _pointLabels(e.SubmenuIndex)
                    ConfirmDeleteRecord()
                End If
                If e.MenuIndex = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927807180)
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    ' Menu 1 is paged. A scalar query gives the page offset, and the label index
                    ' is offset + submenu - 1; for example, offset 20 with submenu 3 picks label
                    ' 22.
                    PageOffset = CInt(DataTools.ScalarResult)
                    DataTools.LanguageCodes(8) = _pointLabels(PageOffset + e.SubmenuIndex - 1)
                    ConfirmDeleteRecordLocalized()
                End If
                If e.MenuIndex = 2 Then
                    ' The two submenus run different command sequences and record the choice in
                    ' Settings(1) as 1 or 2. After either one, the data is reloaded and plotted.
                    If e.SubmenuIndex = 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927821108)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927821124)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927821266)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.Settings(1) = 1
                    Else
                        tableName = StringTable.GetString(-1927820897)
                        DataTools.DropTable(tableName)
                        DataTools.CurrentCommand = StringTable.GetString(-1927820883)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927820967)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927819569)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        tableName = StringTable.GetString(-1927863234)
                        DataTools.DropTable(tableName)
                        DataTools.CurrentCommand = StringTable.GetString(-1927819528)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        tableName = StringTable.GetString(-1927820897)
                        DataTools.DropTable(tableName)
                        DataTools.Settings(1) = 2
                    End If
                    LoadAndPlot()
                End If

            ElseIf e.MenuIndex = 4 And DataTools.ColorMode = 1 Then
                ' Submenus 1 to 3 set the matching point style. Any other submenu leaves the style
                ' unchanged but still reinitializes the graph.
                If e.SubmenuIndex = 1 Then
                    DataTools.PointStyle = 1
                ElseIf e.SubmenuIndex = 2 Then
                    DataTools.PointStyle = 2
                ElseIf e.SubmenuIndex = 3 Then
                    DataTools.PointStyle = 3
                End If
                InitializeGraph()

            ElseIf e.MenuIndex = 2 And DataTools.GraphMode = 1 Then
                If e.SubmenuIndex = 1 Then
                    DataTools.LanguageCodes(7) = StringTable.GetString(-1927839922)
                    InitializeGraph()
                Else
                    DataTools.LanguageCodes(7) = StringTable.GetString(-1927844008)
                    InitializeGraph()
                End If

            ElseIf e.MenuIndex = 3 And DataTools.GraphMode = 1 Then
                If e.SubmenuIndex = 1 Then
                    DataTools.ShowGrid = True
                    InitializeGraph()
                    GetGraph().Refresh()
                Else
                    DataTools.ShowGrid = False
                    InitializeGraph()
                    GetGraph().Refresh()
                End If

            Else
                ' Whether the first two characters of the main title match a fixed string decides
                ' the redraw: InitializeGraph when they differ, PlotResultsGraph when they match.
                ' Both paths set slot 11 by submenu and give slot 7 the same value.
                If e.MenuIndex = 0 And Not (Strings.Left(GetGraph().PeString.MainTitle, 2) = StringTable.GetString(-1927819696)) Then
                    If e.SubmenuIndex = 1 Then
                        DataTools.LanguageCodes(11) = StringTable.GetString(-1927839922)
                        DataTools.LanguageCodes(7) = StringTable.GetString(-1927844008)
                        InitializeGraph()
                    Else
                        DataTools.LanguageCodes(11) = StringTable.GetString(-1927844008)
                        DataTools.LanguageCodes(7) = StringTable.GetString(-1927844008)
                        InitializeGraph()
                    End If
                End If
                If e.MenuIndex = 0 And Strings.Left(GetGraph().PeString.MainTitle, 2) = StringTable.GetString(-1927819696) Then
                    If e.SubmenuIndex = 1 Then
                        DataTools.LanguageCodes(11) = StringTable.GetString(-1927839922)
                        DataTools.LanguageCodes(7) = StringTable.GetString(-1927844008)
                        PlotResultsGraph()
                    Else
                        DataTools.LanguageCodes(11) = StringTable.GetString(-1927844008)
                        DataTools.LanguageCodes(7) = StringTable.GetString(-1927844008)
                        PlotResultsGraph()
                    End If
                End If
                If e.MenuIndex = 1 Then
                    If e.SubmenuIndex = 1 Then
                        ShowOptionsDialog()
                    Else
                        Exit Sub
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ShowOptionsDialog()
        ' DialogMode 22 tells the shared MainForm4 dialog which page to show. It is reset to 0
        ' after the modal dialog closes, so later openings are not affected.
        DataTools.DialogMode = 22
        My.Forms.MainForm4.ShowDialog()
        ' Progress 3 is recorded after the options dialog closes, before the graph is rebuilt with
        ' the new options.
        DataTools.Progress = 3
        DataTools.DialogMode = 0
        InitializeGraph()
    End Sub

    Private Sub ShowFilterDialog()
        ' DialogMode 51 selects the filter page, and DialogFlag is cleared before the dialog
        ' opens. The filtered data is reloaded after the dialog closes.
        DataTools.DialogMode = 51
        DataTools.DialogFlag = False
        My.Forms.MainForm4.ShowDialog()
        DataTools.DialogMode = 0
        ReloadFiltered()
    End Sub

    '
    ' CLICK on DATA POINTS
    '-------------------------------------------------------------------------------
    Private Sub OnDataHotSpotClick(ByVal sender As Object, ByVal e As DataHotSpotEventArgs) Handles PeFunction1.PeDataHotSpot, GridG.PeDataHotSpot
        Dim dialog As AnnotationDetailsDialog
        Dim tableName As String

        ' Hot-spot clicks are ignored for analysis type 2.
        If DataTools.AnalysisType = 2 Then Exit Sub

        ' Point indexes start at 0 while _pointLabels is read from 1, hence the + 1.
        DataTools.LanguageCodes(4) = _pointLabels(e.PointIndex + 1)
        Select Case DataTools.AnalysisType
            Case Is < 3
                ' RedrawCode 88 lets ApplyMainTitle pass its redraw check. ApplyMainTitle then
                ' redraws for the clicked point's label and RedrawCode is cleared again.
                DataTools.RedrawCode = 88
                ApplyMainTitle(Me, New System.EventArgs())
                DataTools.RedrawCode = 0
            Case 3
                ' In the map modes, slot 11 is cleared and two tables are dropped before
                ' rendering, so the chart is rebuilt from fresh data.
                If ModeBox.Text = StringTable.GetString(-1927865801) Or ModeBox.Text = _labels(15) Then
                    DataTools.LanguageCodes(11) = String.Empty
                    tableName = StringTable.GetString(-1927866218)
                    DataTools.DropTable(tableName)
                    tableName = StringTable.GetString(-1927850051)
                    DataTools.DropTable(tableName)
                    RenderChart()
                ElseIf ModeBox.Text = UCase(DataTools.Messages(796)) Or ModeBox.Text = UCase(DataTools.Messages(890)) Then
                    BuildGraph()
                    ApplyScaleLimits()
                ElseIf HasPointLabels Then
                    ' With point labels present, the annotation for the clicked point goes through
                    ' the same details dialog as the pop-up menu. The chart is rebuilt only when
                    ' the dialog returns 622.
                    DataTools.LanguageCodes(11) = StringTable.GetString(-1927820488)
                    DataTools.LanguageCodes(4) = AnnotationTexts(e.PointIndex + 1)
                    DataTools.LanguageCodes(8) = StringTable.GetString(-1927820488)
                    DataTools.LanguageCodes(10) = DataTools.LanguageCodes(4)
                    If DataTools.LanguageCodes(10) = String.Empty Then Exit Sub
                    dialog = New AnnotationDetailsDialog()
                    dialog.ShowDialog()
                    If DataTools.ErrorCode = 622 Then
                        DataTools.RedrawCode = 88
                        DataTools.ErrorCode = 0
                        BuildChart3()
                        DataTools.RedrawCode = 0
                    Else
                        Exit Sub
                    End If
                End If
            Case 4
                ' Analysis type 4 always redraws through BuildGraph2, whichever point is clicked.
                BuildGraph2()
        End Select
    End Sub

    '
    ' SCALE MAP
    '-------------------------------------------------------------------------------
    Private Sub ApplyScaleLimits()
        ' Both axes are switched to manual minimum and maximum before the limits are set. For a
        ' ScaleMode other than 1 or 2, the previous limits stay in place.
        GetGraph().PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        GetGraph().PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        Select Case ScaleMode
            Case 1
                ' Mode 1 shows X from -1.2 to 0.5 and Y from -0.2 to 1.2.
                GetGraph().PeGrid.Configure.ManualMaxX = 0.5
                GetGraph().PeGrid.Configure.ManualMinX = -1.2
                GetGraph().PeGrid.Configure.ManualMaxY = 1.2
                GetGraph().PeGrid.Configure.ManualMinY = -0.2
            Case 2
                ' Mode 2 is mode 1 mirrored through the origin on both axes: X from -0.5 to 1.2
                ' and Y from -1.2 to 0.2.
                GetGraph().PeGrid.Configure.ManualMaxX = 1.2
                GetGraph().PeGrid.Configure.ManualMinX = -0.5
                GetGraph().PeGrid.Configure.ManualMaxY = 0.2
                GetGraph().PeGrid.Configure.ManualMinY = -1.2
        End Select
    End Sub
End Class
