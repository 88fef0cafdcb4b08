' Turns the items checked in ItemsListView into an analysis grid and then drives the charting
' options built from it. The run handler counts checked items and either builds the grid from
' everything or, after a ProgressForm choice, removes the unchecked columns first through
' FilterUncheckedColumns, which then calls BuildResultGrid itself. BuildResultGrid runs a series
' of database commands through DataTools, fills a matrix from (row, column, value) triples, hands
' it to LogState.BuildConnections and fills the dimension and legend combos. It ends by calling
' OnModeChanged, which forwards to OnActionSelected, so the legend selection picks either
' ValidateAndRun or ApplyTextChanges. The DataTools fields ErrorCode, Progress, SkipTest,
' ShowFrequencyMatrix and CrossTabMode carry state between these steps.
Partial Friend NotInheritable Class AnalysisForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the ResetButton click and needs at least three checked items before anything is
    ''' built.
    ''' </summary>
    Private Sub OnRunClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetButton.Click

        DataTools.ShowFrequencyMatrix = True

        Dim i As Integer
        Dim checkedCount As Integer
        ' The count is taken once, so the loop and the all-checked test below both compare against
        ' the same total.
        Dim itemCount As Integer = ItemsListView.Items.Count
        checkedCount = 0
        For i = 0 To itemCount - 1
            If ItemsListView.Items(i).Checked Then checkedCount += 1
        Next i
        ' With fewer than three checked the handler returns before the chi and V-test buttons are
        ' enabled, so they keep their previous state.
        If checkedCount < 3 Then
            MsgBox(StringTable.GetString(-1928002083))
            Exit Sub
        ElseIf checkedCount = itemCount Then
            Dim fullTable As New DataTable
            ItemsListView.Enabled = False
            BuildResultGrid(fullTable)

        Else
            ' ErrorCode is reset here so the value read after the dialog is the one ProgressForm
            ' leaves; 3 ends the handler, 1 builds the full grid and any other value filters.
            DataTools.ErrorCode = 0
            My.Forms.ProgressForm.Text = DataTools.Messages(1049)
            ' Str adds a leading space to the count, and Strings.Left drops the last two
            ' characters of message 980, so that message must be at least two characters long or
            ' Left raises an error.
            My.Forms.ProgressForm.TextLine2.Text = StringTable.GetString(-1927906585) & ThemeComboBox.Text & StringTable.GetString(-1927850533) & UCase(DataTools.Messages(1559)) & StringTable.GetString(-1927906585) & Str(itemCount) & StringTable.GetString(-1928002156) & Strings.Left(DataTools.Messages(980), Len(DataTools.Messages(980)) - 2)
            My.Forms.ProgressForm.TextLine1.Text = UCase(DataTools.Messages(1565))
            My.Forms.ProgressForm.TextLine3.Text = UCase(DataTools.Messages(1566))
            My.Forms.ProgressForm.Choice1.Text = UCase(DataTools.Messages(1567))
            My.Forms.ProgressForm.Choice2.Text = UCase(DataTools.Messages(1568))
            My.Forms.ProgressForm.TextLine2.Visible = True
            My.Forms.ProgressForm.TextLine1.Visible = True
            My.Forms.ProgressForm.TextLine3.Visible = True
            My.Forms.ProgressForm.Choice3.Text = DataTools.Messages(1255) ' cancel
            My.Forms.ProgressForm.Choice1.Visible = True
            My.Forms.ProgressForm.Choice2.Visible = True
            My.Forms.ProgressForm.Choice3.Visible = True
            My.Forms.ProgressForm.OkChoice.Visible = True
            My.Forms.ProgressForm.BusyBar.Visible = False
            ' ShowDialog blocks until the form is dismissed, so ErrorCode is only read once the
            ' user has chosen.
            My.Forms.ProgressForm.ShowDialog()
            DataTools.Progress = 3
            My.Forms.ProgressForm.Close()

            If DataTools.ErrorCode = 3 Then Exit Sub

            Dim filteredTable As New DataTable
            If DataTools.ErrorCode = 1 Then
                BuildResultGrid(filteredTable)
            Else
                ' The excluded count is the number of unchecked items, for example 10 items with 7
                ' checked gives 3.
                DataTools.ExcludedCount = CShort(itemCount - checkedCount)
                FilterUncheckedColumns(filteredTable)
                DataTools.Progress = 3
            End If
        End If
        ' Reached after any of the three build paths, but not after the early exits above.
        GetChiButton.Enabled = True
        GetVtestButton.Enabled = True
    End Sub

    ''' <summary>
    ''' The table is passed ByRef so the caller ends up holding whichever table the grid is bound to
    ''' after the build.
    ''' </summary>
    Private Sub BuildResultGrid(ByRef table As System.Data.DataTable)

        Dim matrix(,) As Single
        Dim names() As String
        Dim weights() As Single

        ItemsListView.Enabled = False
        PreviewPictureBox.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        Dim columnCount As Integer
        Dim textLength As Integer
        Dim wordCount As Integer
        Dim indexTable As DataTable
        Dim tableName As String
        Dim pairTable As DataTable
        Dim valueTable As DataTable
        Dim filterText As String
        ' The scalar from this query is the gate for the whole build; 5 or less skips the database
        ' work and leaves matrix, names and weights unallocated, so they reach BuildConnections as
        ' Nothing.
        DataTools.CurrentCommand = StringTable.GetString(-1927931307)
        DataTools.ScalarResult = 0
        DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        wordCount = DataTools.ScalarResult
        If wordCount > 5 Then
            _inputText = ThemeComboBox.Text
            textLength = Len(_inputText)
            DataTools.DropTable(StringTable.GetString(-1928002145))
            If ThemeComboBox.Text <> StringTable.GetString(-1927843272) Then
                ' Single quotes are doubled so the theme text can sit inside a quoted SQL literal;
                ' for example O'Neil becomes O''Neil.
                filterText = Replace(ThemeComboBox.Text, "'", "''")
                ' The first language code selects between two command variants here and again for
                ' the extra table steps below.
                If DataTools.LanguageCodes(1) = StringTable.GetString(-1927999265) Then

                    DataTools.CurrentCommand = StringTable.GetString(-1928002127) & textLength & StringTable.GetString(-1928000942) & filterText & StringTable.GetString(-1928000922)
                Else

                    DataTools.CurrentCommand = StringTable.GetString(-1928000995) & textLength & StringTable.GetString(-1928000942) & filterText & StringTable.GetString(-1928000922)
                End If
            Else
                If DataTools.LanguageCodes(1) = StringTable.GetString(-1927999265) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928000706)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928001143)
                End If
            End If
            DataTools.Execute(DataTools.CurrentCommand)
            If DataTools.LanguageCodes(1) = StringTable.GetString(-1927999265) Then
                DataTools.DropTable(StringTable.GetString(-1927999915))

                DataTools.DropTable(StringTable.GetString(-1927999891))

                DataTools.CurrentCommand = StringTable.GetString(-1927999996) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927999945) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927999602) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927843274)

                DataTools.Execute(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetString(-1927999570)

                DataTools.Execute(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928000266)
                DataTools.Execute(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928000330)
                DataTools.Execute(DataTools.CurrentCommand)


            End If

            ' Both tables are dropped before being rebuilt, and dropped again after the marginals
            ' are computed, so they only exist during this build.
            DataTools.DropTable(StringTable.GetString(-1928000028))
            DataTools.DropTable(StringTable.GetString(-1928000007))
            DataTools.CurrentCommand = StringTable.GetString(-1928000110)
            DataTools.Execute(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928000157)
            valueTable = DataTools.QueryTable(DataTools.CurrentCommand)
            ' The record count sizes names and weights and is the second bound of the matrix.
            _recordCount = valueTable.Rows.Count
            _eighthIntValue = _recordCount
            ' Arrays are used 1-based: with 4 records names has slots 0 to 4 and only 1 to 4 are
            ' filled, matching the position numbers stored in indexTable.
            ReDim names(_eighthIntValue)
            indexTable = New DataTable
            indexTable.Columns.Add(StringTable.GetString(-1927820605))
            indexTable.Columns.Add(StringTable.GetString(-1927941399))

            ' Each value gets its 1-based position, which is saved as a table so the following
            ' queries can address matrix columns by number.
            For _rowIndex = 1 To _recordCount
                Dim newRow As DataRow = indexTable.NewRow
                newRow.Item(StringTable.GetString(-1927820605)) = valueTable.Rows(_rowIndex - 1).Item(0)
                newRow.Item(StringTable.GetString(-1927941399)) = _rowIndex
                names(_rowIndex) = valueTable.Rows(_rowIndex - 1).Item(0)
                indexTable.Rows.Add(newRow)
            Next _rowIndex
            tableName = StringTable.GetString(-1928000028)
            DataTools.SaveTable(indexTable, tableName)

            ReDim weights(_eighthIntValue)
            ' Both branches read the matrix's first bound into _seventhIntValue and then pick the
            ' query that returns the triples.
            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927999265) Then
                DataTools.CurrentCommand = StringTable.GetString(-1927941384)
                DataTools.ScalarResult = 0
                DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                _seventhIntValue = DataTools.ScalarResult
                DataTools.CurrentCommand = StringTable.GetString(-1927941457)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927941367)
                DataTools.ScalarResult = 0
                DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                _seventhIntValue = DataTools.ScalarResult
                DataTools.CurrentCommand = StringTable.GetString(-1927941939)
            End If
            pairTable = DataTools.QueryTable(DataTools.CurrentCommand)

            ' Each triple row gives first index, second index and value; the indices must lie
            ' within 0.._seventhIntValue and 0.._eighthIntValue or the assignment raises an index
            ' error.
            ReDim matrix(_seventhIntValue, _eighthIntValue)
            For _rowIndex = 0 To pairTable.Rows.Count - 1
                matrix(pairTable.Rows(_rowIndex).Item(0), pairTable.Rows(_rowIndex).Item(1)) = pairTable.Rows(_rowIndex).Item(2)
            Next _rowIndex
            DataTools.CurrentCommand = StringTable.GetString(-1927849390)
            Dim columnsTable As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
            ' Four columns of the query result are not counted as data columns.
            columnCount = columnsTable.Columns.Count - 4

            ' ReDim without Preserve hands ComputeMarginals a zeroed weights array to fill.
            ReDim weights(_eighthIntValue)
            ReportExporter.ComputeMarginals(_eighthIntValue, _seventhIntValue, weights, matrix, columnCount)
            DataTools.DropTable(StringTable.GetString(-1928000028))
            DataTools.DropTable(StringTable.GetString(-1928000007))

        End If
        ' ErrorCode 101 is set only by FilterUncheckedColumns; otherwise the table and 1-based
        ' Labels come from whatever the grid already shows.
        If DataTools.ErrorCode <> 101 Then
            table = TryCast(DataGrid.DataSource, DataTable)

            ReDim DataTools.Labels(table.Rows.Count)
            For _rowIndex = 0 To table.Rows.Count - 1
                DataTools.Labels(_rowIndex + 1) = table.Rows(_rowIndex).Item(0)
            Next

        Else

            ' Clearing DataSource first lets Rows.Clear run on an unbound grid before the filtered
            ' table is bound.
            DataGrid.DataSource = Nothing
            DataGrid.Rows.Clear()
            DataGrid.DataSource = table
        End If

        Dim linkFlag As Boolean = False
        DataGrid.Refresh()
        ' BuildConnections receives the grid table, the matrix, the names and the record count;
        ' linkFlag starts False and is passed as its flag.
        LogState.BuildConnections(table, matrix, names, _eighthIntValue, weights, StringTable.GetString(-1927941756), linkFlag)

        DataTools.Completed = True
        table.Dispose()
        NotesTextBox.Visible = False
        LineStyleComboBox.Enabled = True
        MarkerComboBox.Enabled = True
        MarkerComboBox.Enabled = True
        LegendGroup.Visible = True
        ThemeGroup.Visible = True
        AxisGroup.Visible = True
        ScaleGroup.Visible = True

        AxisComboBox.Enabled = True
        SeriesComboBox.Enabled = True
        LegendComboBox.Enabled = True
        ModeComboBox.Enabled = True
        CloseButton.Enabled = True

        If DataTools.ExtraEnabled Then ExtraOptionsButton.Enabled = True
        ResetButton.Enabled = False
        GetAnalisi1Button.Enabled = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        PaletteComboBox.Enabled = True
        AxisComboBox.Items.Clear()
        SeriesComboBox.Items.Clear()
        PaletteComboBox.Items.Clear()
        ' Str gives each entry a leading space, for example " 3"; ApplyTextChanges trims before
        ' comparing for that reason.
        For _rowIndex = 1 To DataTools.DimensionCount
            AxisComboBox.Items.Add(Str(_rowIndex))
            SeriesComboBox.Items.Add(Str(_rowIndex))
            PaletteComboBox.Items.Add(Str(_rowIndex))
        Next _rowIndex
        AxisComboBox.Text = StringTable.GetString(-1927850582)
        SeriesComboBox.Text = StringTable.GetString(-1927850574)
        PaletteComboBox.Text = StringTable.GetString(-1927850582)
        ' The four legend entries are the four cases OnActionSelected handles, and the first is
        ' preselected.
        LegendComboBox.Items.Clear()
        LegendComboBox.Items.Add(DataTools.Messages(1149))
        LegendComboBox.Items.Add(DataTools.Messages(1247))
        LegendComboBox.Items.Add(DataTools.Messages(672))
        LegendComboBox.Items.Add(DataTools.Messages(667))
        LegendComboBox.Text = DataTools.Messages(1149)
        PaletteComboBox.Enabled = True
        ' Called directly so the initial mode and legend choice are applied without waiting for a
        ' user selection.
        OnModeChanged(ModeComboBox, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' The grid's current table is modified in place and then rebuilt through BuildResultGrid with
    ''' ErrorCode 101.
    ''' </summary>
    Private Sub FilterUncheckedColumns(ByRef table As System.Data.DataTable)
        Dim totalsTable As DataTable
        Dim i As Integer
        ' Unchecked names are stored from slot 1, so at most 250 unchecked items fit before an
        ' index error.
        ReDim DataTools.ExcludedNames(250)
        Dim excludedCount As Integer = 0
        For i = 0 To ItemsListView.Items.Count - 1
            If ItemsListView.Items(i).Checked = False Then
                excludedCount += 1
                DataTools.ExcludedNames(excludedCount) = ItemsListView.Items(i).Text
            End If
        Next i
        ' Every unchecked item's text must match a column name of the grid table, since
        ' Columns.Remove raises an error for an unknown name.
        table = TryCast(DataGrid.DataSource, DataTable)
        For i = 1 To excludedCount
            table.Columns.Remove(DataTools.ExcludedNames(i))
        Next i

        ' Each row keeps the last positive value among its data columns; a row with values (0, 2,
        ' 0) keeps 2, while (0, 0, 0) keeps 0 and is removed below.
        Dim rowValues(table.Rows.Count) As Integer
        For i = 1 To table.Columns.Count - 1
            For _columnIndex = 0 To table.Rows.Count - 1
                If table.Rows(_columnIndex).Item(i) > 0 Then rowValues(_columnIndex) = table.Rows(_columnIndex).Item(i)
            Next _columnIndex
        Next i
        ' Removing from the end keeps the indices of rows not yet checked unchanged.
        For i = table.Rows.Count - 1 To 0 Step -1
            If rowValues(i) < 1 Then
                table.Rows.RemoveAt(i)
            End If
        Next i

        Dim dropCommand As String = StringTable.GetString(-1927810185)

        DataTools.DropTable(dropCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927941746)

        DataTools.Execute(DataTools.CurrentCommand)

        totalsTable = New DataTable
        totalsTable.Columns.Add(StringTable.GetString(-1927820605))
        totalsTable.Columns.Add(StringTable.GetString(-1927834332))
        ReDim DataTools.Labels(table.Rows.Count)
        Dim lastRow As Long = table.Rows.Count - 1
        ' The For bound is fixed when the loop starts, so the guard below is needed to stop once
        ' removals have shortened lastRow.
        For i = 0 To lastRow

            If i > lastRow Then Exit For
            _fourteenthIntValue = 0
            For _columnIndex = 1 To table.Columns.Count - 1
                _fourteenthIntValue += table.Rows(i).Item(_columnIndex)
            Next _columnIndex
            If _fourteenthIntValue > 0 Then
                DataTools.Labels(i + 1) = table.Rows(i).Item(0)
                Dim totalRow As DataRow = totalsTable.NewRow

                totalRow.Item(StringTable.GetString(-1927820605)) = table.Rows(i).Item(0)
                totalRow.Item(StringTable.GetString(-1927834332)) = _fourteenthIntValue
                totalsTable.Rows.Add(totalRow)
            Else
                ' After a removal the table shrinks and lastRow is lowered to match.
                table.Rows.RemoveAt(i)
                table.AcceptChanges()
                lastRow -= 1
            End If
        Next i
        Dim totalsName As String = StringTable.GetString(-1927810185)
        ' The per-row totals are saved under the same name that was dropped just above, then the
        ' three commands that follow run.
        DataTools.SaveTable(totalsTable, totalsName)
        DataTools.CurrentCommand = StringTable.GetString(-1927941794)
        DataTools.Execute(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927941865)
        DataTools.Execute(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927940380)
        DataTools.Execute(DataTools.CurrentCommand)
        ResetButton.Visible = True
        ResetButton.Enabled = True
        GetAnalisi1Button.Enabled = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Marks the table as filtered so BuildResultGrid rebinds the grid to it instead of reading
        ' the grid's source.
        DataTools.ErrorCode = 101
        BuildResultGrid(table)

    End Sub

    ''' <summary>
    ''' Runs on the ChartTypeComboBox change but reads ModeComboBox; only the mode matching message
    ''' 1495 clears IsBusy.
    ''' </summary>
    Private Sub OnModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartTypeComboBox.SelectedIndexChanged

        If ModeComboBox.Text = DataTools.Messages(1495) Then
            DataTools.IsBusy = False
        Else
            DataTools.IsBusy = True
        End If
        ' Always forwards to the legend handler so the current legend choice is redrawn with the
        ' new mode.
        OnActionSelected(LegendComboBox, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Hides the grid and applies the legend choice; text matching none of the four entries leaves
    ''' the grid hidden and does nothing else.
    ''' </summary>
    Private Sub OnActionSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles LegendComboBox.SelectedIndexChanged

        DataTools.ShowFrequencyMatrix = True
        DataGrid.Visible = False
        Dim savedFlag As Int16
        Select Case LegendComboBox.Text

            Case DataTools.Messages(1149)
                DataTools.SkipTest = True
                savedFlag = 0
                ' The restore command runs only when the checked table existed before the drop.
                If DataTools.TableExists(StringTable.GetString(-1927850622)) Then savedFlag = 1
                DataTools.DropTable(StringTable.GetString(-1927850512))
                If savedFlag = 1 And DataTools.SkipTest Then DataTools.CurrentCommand = StringTable.GetString(-1927857291) : DataTools.Execute(DataTools.CurrentCommand)
                ValidateAndRun()
            Case DataTools.Messages(1247)
                DataTools.SkipTest = False
                savedFlag = 0
                If DataTools.TableExists(StringTable.GetString(-1927850594)) Then savedFlag = 1
                DataTools.DropTable(StringTable.GetString(-1927850512))
                If savedFlag = 1 And Not DataTools.SkipTest Then DataTools.CurrentCommand = StringTable.GetString(-1927857354) : DataTools.Execute(DataTools.CurrentCommand)
                ValidateAndRun()
            Case DataTools.Messages(672)
                ApplyTextChanges()
            Case DataTools.Messages(667)
                ' The fourth entry differs from the third only by turning off the frequency matrix
                ' before the chart is built.
                DataTools.ShowFrequencyMatrix = False
                ApplyTextChanges()

        End Select
    End Sub

    Private Sub ValidateAndRun()
        ' The first legend choice skips both checks and goes straight to plotting.
        If LegendComboBox.Text = DataTools.Messages(1149) Then
        ElseIf DataTools.Progress = 1 Then
            MsgBox(DataTools.Messages(768))
            LegendComboBox.Text = DataTools.Messages(1149)
            Exit Sub
        Else
            ' The same count query as BuildResultGrid, with the same threshold: fewer than 6 stops
            ' the plot.
            DataTools.CurrentCommand = StringTable.GetString(-1927931307)
            Dim wordCount As Integer
            DataTools.ScalarResult = 0
            DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            wordCount = DataTools.ScalarResult
            If wordCount < 6 Then
                MsgBox(DataTools.Messages(768))
                Exit Sub

            End If
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' ErrorCode 75 routes through RunGroupedAnalysis, any other value to LoadAndPlot.
        If DataTools.ErrorCode <> 75 Then
            LoadAndPlot()
        Else
            RunGroupedAnalysis()
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Records the plot path as mode 1; ApplyTextChanges records 2.
        DataTools.CrossTabMode = 1

    End Sub

    ''' <summary>
    ''' ErrorCode 75 is the alternate map that the chart menus of the other map windows set; the
    ''' queries of this window's variant are not in the first commit, so the map is drawn as
    ''' LoadAndPlot draws it.
    ''' </summary>
    Private Sub RunGroupedAnalysis()
        LoadAndPlot()
    End Sub

    Private Sub ApplyTextChanges()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Identical axis and series choices, for example " 1" and "1" after trimming, return
        ' without building and leave CrossTabMode unchanged.
        If Trim(AxisComboBox.Text) = Trim(SeriesComboBox.Text) Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        BuildChart()
        MarkerComboBox.Visible = True
        MarkerComboBox.Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        DataTools.CrossTabMode = 2

    End Sub

End Class
