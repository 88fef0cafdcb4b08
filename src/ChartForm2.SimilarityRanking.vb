' Builds and shows the grid views of ChartForm2 and keeps its layout in step with the tool strip.
' The ranked report reads a numeric table and has ReportExporter fill a row-by-row similarity
' matrix. It ranks each row's neighbours with the four small pair helpers and saves a pair table
' and a list table through DataTools; once the list table exists, later clicks skip that work.
' Each of the three grid views unbinds the grid before rebinding it, styles its columns, hides the
' three charts and enables LoadButton. A cell click on the list view opens a chart dialog for the
' chosen label, and the search panel is shown or hidden by setting PrintToolButton's height, which
' ToggleSearchPanel reads back as its state.
Partial Friend NotInheritable Class ChartForm2
    Inherits Form

#Region "TABLES: RESULTS"

    ''' <summary>
    ''' The wait cursor is set first and restored only on the last line, so it covers both the
    ''' optional rebuild and the grid refresh. The rebuild runs only while the list table is absent;
    ''' once it exists, a click just requeries and restyles the grid.
    ''' </summary>
    Private Sub BuildRankedReport(sender As Object, e As System.EventArgs) Handles ClearButton.Click
        Cursor.Current = Cursors.WaitCursor
        Dim resultTable As DataTable, pairTable As DataTable, listTable As DataTable, topCount As Integer
        Dim topIndex As Integer(,), columnCount As Integer, values As Double(,), similarity As Double(,)
        Dim sourceTable As DataTable, labels() As String, similarLists() As String
        Dim pairTableName As String, listTableName As String, rowCount As Integer
        Dim labelTable As DataTable, rankedKeys As List(Of Double), rankedValues As List(Of Double), rowValues As List(Of Double)
        Dim ranked As List(Of KeyValuePair(Of Double, Double))
        Dim rank As Integer, pairRow As DataRow, listRow As DataRow, ex As Exception
        Dim tableName As String = StringTable.GetString(-1927849343)

        ' The list table is saved last under the name checked here, so any exception before that
        ' leaves it absent and the next click computes everything again; the Catch shows only the
        ' message.
        If Not DataTools.TableExists(tableName) Then
            Try
                DataTools.CurrentCommand = StringTable.GetString(-1927863312)
                sourceTable = DataTools.QueryTable(DataTools.CurrentCommand)
                rowCount = sourceTable.Rows.Count
                ' The first three source columns are skipped and the rest are copied as numbers.
                ' The arrays are 1-based with index 0 unused: with 5 source columns, columnCount
                ' is 2, and source columns 3 and 4 land in values(r, 1) and values(r, 2).
                columnCount = sourceTable.Columns.Count - 3
                ReDim values(rowCount, columnCount) : ReDim similarity(rowCount, rowCount)
                For _rowIndex = 0 To sourceTable.Rows.Count - 1
                    For _columnCursor = 3 To columnCount + 2 : values(_rowIndex + 1, _columnCursor - 2) = sourceTable.Rows(_rowIndex)(_columnCursor) : Next
                Next

                ReportExporter.ComputeCosineSimilarity(rowCount, columnCount, values, similarity)
                ' This runs row-major, so at (1, 2) it copies similarity(1, 2) into (2, 1) before
                ' it reaches (2, 1) itself; the upper triangle wins and the matrix ends symmetric.
                For _rowIndex = 1 To rowCount : For _columnCursor = 1 To rowCount : similarity(_columnCursor, _rowIndex) = similarity(_rowIndex, _columnCursor) : Next _columnCursor : Next _rowIndex
                ' topIndex keeps 20 ranks per row (0 to 19), so rankedValues must hold at least 20
                ' entries; with fewer than 20 rows the indexing throws and the Catch reports it.
                topCount = 19
                ReDim topIndex(rowCount, topCount) 'Find the most similar items
                For _rowIndex = 1 To rowCount
                    rowValues = New List(Of Double)
                    For _columnCursor = 1 To rowCount : rowValues.Add(similarity(_rowIndex, _columnCursor)) : Next
                    ' Each similarity is paired with its 0-based list position, and
                    ' OrderByDescending is a stable sort, so ties keep column order. Position p
                    ' stands for matrix column p + 1.
                    ranked = rowValues.Select(New Func(Of Double, Integer, KeyValuePair(Of Double, Double))(AddressOf CreatePair)).OrderByDescending(New Func(Of KeyValuePair(Of Double, Double), Double)(AddressOf GetKey)).ToList
                    rankedKeys = ranked.Select(New Func(Of KeyValuePair(Of Double, Double), Double)(AddressOf GetKeyCopy)).ToList
                    rankedValues = ranked.Select(New Func(Of KeyValuePair(Of Double, Double), Double)(AddressOf GetValue)).ToList
                    For rank = 0 To topCount
                        ' CInt turns the Double position back into an integer. For example, if row
                        ' 3's highest value sits in similarity(3, 5), rankedValues(0) is 4 and
                        ' topIndex(3, 0) is 4.
                        topIndex(_rowIndex, rank) = CInt(rankedValues(rank))
                    Next
                Next

                tableName = StringTable.GetString(-1927849225)
                ' The pair table is dropped and the fetched command executed before the new rows
                ' are saved under the same name.
                DataTools.DropTable(tableName)
                DataTools.CurrentCommand = StringTable.GetString(-1927863370)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                pairTable = New DataTable : pairTable.Columns.Add(StringTable.GetString(-1927863541)) : pairTable.Columns.Add(StringTable.GetString(-1927863521)) : pairTable.Columns.Add(StringTable.GetString(-1927842597))
                DataTools.CurrentCommand = StringTable.GetString(-1927863508)
                labelTable = DataTools.QueryTable(DataTools.CurrentCommand)
                ' labels is 1-based like the matrix, so labels(k) names matrix row k; the label
                ' rows must come back in the same order as the source rows for the names to line
                ' up.
                labels = New String(rowCount + 1) {}
                For _rowIndex = 0 To labelTable.Rows.Count - 1 : labels(_rowIndex + 1) = labelTable.Rows(_rowIndex)(0) : Next
                similarLists = New String(rowCount + 1) {}
                ' Only ranks 0 to 18 are written here. topIndex holds 0-based positions, hence the
                ' + 1: position 4 reads labels(5) and similarity(row, 5).
                For _rowIndex = 1 To rowCount : For _columnCursor = 0 To topCount - 1
                        pairRow = pairTable.NewRow
                        pairRow(StringTable.GetString(-1927863541)) = UCase(labels(_rowIndex))
                        pairRow(StringTable.GetString(-1927863521)) = labels(topIndex(_rowIndex, _columnCursor) + 1)
                        pairRow(StringTable.GetString(-1927842597)) = similarity(_rowIndex, topIndex(_rowIndex, _columnCursor) + 1)
                        ' similarLists(row) starts as Nothing, which VB concatenation treats as an
                        ' empty string. Each pass appends the uppercased label, a separator, the
                        ' value formatted with the same pattern the grid later applies to column
                        ' 1, and a terminator.
                        similarLists(_rowIndex) &= UCase(labels(topIndex(_rowIndex, _columnCursor) + 1)) & StringTable.GetString(-1927855088) & Format(similarity(_rowIndex, topIndex(_rowIndex, _columnCursor) + 1), StringTable.GetString(-1927840687)) & StringTable.GetString(-1927864097)
                        pairTable.Rows.Add(pairRow)
                    Next : Next
                pairTableName = StringTable.GetString(-1927849225) : DataTools.SaveTable(pairTable, pairTableName)
                tableName = StringTable.GetString(-1927849343)
                DataTools.DropTable(tableName)
                DataTools.CurrentCommand = StringTable.GetString(-1927864095)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                ' One list row is made per matrix row, keyed by the uppercased label; this table
                ' is saved under the name the existence check tests.
                listTable = New DataTable : listTable.Columns.Add(StringTable.GetString(-1927864142)) : listTable.Columns.Add(StringTable.GetString(-1927864250))
                For _rowIndex = 1 To rowCount
                    listRow = listTable.NewRow
                    listRow(StringTable.GetString(-1927864142)) = UCase(labels(_rowIndex))
                    listRow(StringTable.GetString(-1927864250)) = similarLists(_rowIndex)
                    listTable.Rows.Add(listRow)
                Next
                listTableName = StringTable.GetString(-1927849343) : DataTools.SaveTable(listTable, listTableName)
            Catch ex
                MessageBox.Show(ex.Message)
            End Try
        End If

        DataTools.CurrentCommand = StringTable.GetString(-1927864239)
        ' DataSource is set to Nothing before Rows.Clear because a DataGridView refuses to clear
        ' its rows while it is bound.
        resultTable = DataTools.QueryTable(DataTools.CurrentCommand) : DataGrid.DataSource = Nothing : DataGrid.Rows.Clear()
        DataGrid.DataSource = resultTable : DataGrid.Columns(2).HeaderText = StringTable.GetString(-1927863907)
        ' Each of the first three columns is made bold on top of its own font or, when it has
        ' none, the grid's default; New Font(prototype, style) keeps the family and size.
        With DataGrid.Columns(0).DefaultCellStyle
            Dim firstFont As Font = .Font
            If firstFont Is Nothing Then firstFont = DataGrid.DefaultCellStyle.Font
            .Font = New Drawing.Font(firstFont, firstFont.Style Or FontStyle.Bold)
        End With
        With DataGrid.Columns(1).DefaultCellStyle
            Dim secondFont As Font = .Font
            If secondFont Is Nothing Then secondFont = DataGrid.DefaultCellStyle.Font
            .Font = New Drawing.Font(secondFont, secondFont.Style Or FontStyle.Bold)
        End With
        With DataGrid.Columns(2).DefaultCellStyle
            Dim thirdFont As Font = .Font
            If thirdFont Is Nothing Then thirdFont = DataGrid.DefaultCellStyle.Font
            .Font = New Drawing.Font(thirdFont, thirdFont.Style Or FontStyle.Bold)
        End With
        With DataGrid
            .Columns(1).DefaultCellStyle.Format = StringTable.GetString(-1927840687)
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Lavender
        End With
        ' The fixed widths, like the styling above, index columns 0 to 2, so the query result
        ' needs at least three columns.
        DataGrid.Columns(0).Width = 180 : DataGrid.Columns(1).Width = 80 : DataGrid.Columns(2).Width = 1500
        DirectCast(SecondaryChart, Control).Visible = False : DirectCast(Chart, Control).Visible = False : DirectCast(Chart3D, Control).Visible = False : DataGrid.Visible = True
        ' Re-enables LoadButton and restores the cursor set at the start.
        DataGrid.Refresh() : LoadButton.Enabled = True : Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The ranking steps of BuildRankedReport: each similarity is paired with its 0-based column
    ''' position, the pairs are ordered by similarity, and the similarity (key) and position
    ''' (value) are read back out.
    ''' </summary>
    Private Function CreatePair(ByVal similarityValue As Double, ByVal position As Integer) As KeyValuePair(Of Double, Double)
        ' The position is stored as a Double because both halves of the pair are Double; whole
        ' numbers stay exact, so CInt in BuildRankedReport gets them back unchanged.
        Return New KeyValuePair(Of Double, Double)(similarityValue, position)
    End Function

    Private Function GetKey(ByVal pair As KeyValuePair(Of Double, Double)) As Double
        Return pair.Key
    End Function

    ''' <summary>
    ''' Gives the same result as GetKey; BuildRankedReport uses GetKey for ordering and this one for
    ''' reading the keys out.
    ''' </summary>
    Private Function GetKeyCopy(ByVal pair As KeyValuePair(Of Double, Double)) As Double
        Return pair.Key
    End Function

    Private Function GetValue(ByVal pair As KeyValuePair(Of Double, Double)) As Double
        Return pair.Value
    End Function

    Private Sub ShowSummaryGrid(sender As Object, e As System.EventArgs) Handles RemoveButton.Click
        Dim resultTable As DataTable, filter As String = String.Empty
        ' The command is a fetched prefix, then a filter chosen by DataTools.UseLegacyConfig, then
        ' a fetched suffix, joined in that order.
        If Not DataTools.UseLegacyConfig Then filter = StringTable.GetString(-1927862719) Else filter = StringTable.GetString(-1927862699)
        DataTools.CurrentCommand = StringTable.GetString(-1927862694) & filter & StringTable.GetString(-1927862779)
        resultTable = DataTools.QueryTable(DataTools.CurrentCommand) : DataGrid.DataSource = Nothing : DataGrid.Rows.Clear()
        DataGrid.DataSource = resultTable
        With DataGrid.Columns(0).DefaultCellStyle
            Dim firstFont As Font = .Font
            If firstFont Is Nothing Then firstFont = DataGrid.DefaultCellStyle.Font
            .Font = New Drawing.Font(firstFont, firstFont.Style Or FontStyle.Bold)
        End With
        With DataGrid
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            ' Both row styles get the same colour, so this view has no striping, unlike the other
            ' two grids.
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        End With
        DataGrid.Columns(0).Width = 100
        ' Every column, column 0 included, is right-aligned here, whereas the sorted view starts
        ' at column 1.
        For columnIndex As Integer = 0 To DataGrid.Columns.Count - 1 : DataGrid.Columns(columnIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight : Next
        DirectCast(SecondaryChart, Control).Visible = False : DirectCast(Chart, Control).Visible = False : DirectCast(Chart3D, Control).Visible = False : DataGrid.Visible = True
        DataGrid.Refresh() : LoadButton.Enabled = True
    End Sub

    Private Sub ShowSortedGrid(sender As Object, e As System.EventArgs) Handles ShowAllButton.Click
        DataTools.CurrentCommand = StringTable.GetString(-1927862412)
        Dim resultTable As DataTable = DataTools.QueryTable(DataTools.CurrentCommand) : DataGrid.DataSource = Nothing : DataGrid.Rows.Clear()
        DataGrid.DataSource = resultTable
        With DataGrid.Columns(0).DefaultCellStyle
            Dim firstFont As Font = .Font
            If firstFont Is Nothing Then firstFont = DataGrid.DefaultCellStyle.Font
            .Font = New Drawing.Font(firstFont, firstFont.Style Or FontStyle.Bold)
        End With
        With DataGrid
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Lavender
        End With
        DataGrid.Columns(0).Width = 150
        For columnIndex As Integer = 1 To DataGrid.Columns.Count - 1 : DataGrid.Columns(columnIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight : Next
        ' Sorting by column 2 descending needs the result to have at least three columns.
        DataGrid.Sort(DataGrid.Columns(2), System.ComponentModel.ListSortDirection.Descending)
        DirectCast(SecondaryChart, Control).Visible = False : DirectCast(Chart, Control).Visible = False : DirectCast(Chart3D, Control).Visible = False : DataGrid.Visible = True
        DataGrid.Refresh() : LoadButton.Enabled = True
    End Sub
#End Region

#Region "TABLES: BOOKMARKS"
    Private Sub OnToolMenuItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ItemMenu.ItemClicked
        ' The menu is hidden before acting, and the clicked item's text is matched against two
        ' DataTools.Messages entries; any other item does nothing.
        Dim clickedText As String = e.ClickedItem.ToString : ItemMenu.Hide()
        Select Case clickedText
            ' The parentheses pass DataGrid by value, so the callee cannot replace the
            ' field even if its parameter is ByRef.
            Case DataTools.Messages(1737) : Dim exportName As String = StringTable.GetString(-1927863636) : DataTools.ExportGrid((DataGrid), exportName)
            Case DataTools.Messages(1736)
                Dim saveName As String = StringTable.GetString(-1927863256) : DataTools.SaveGrid((DataGrid), saveName)
            Case Else
        End Select
    End Sub

    Private Sub OnGridCellClicked(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid.CellClick
        ' RowIndex -1 is the header row, so header clicks are ignored.
        If e.RowIndex = -1 Then Exit Sub
        ' Acts only when column 0's header equals the first column name of the list table saved by
        ' BuildRankedReport.
        If DataGrid.Columns(0).HeaderCell.Value = StringTable.GetString(-1927864142) Then
            Dim selected As String = DataGrid.Rows(e.RowIndex).Cells(0).Value
            ' The helper table is dropped first so the command below never meets one left from an
            ' earlier click.
            Dim tableName As String = StringTable.GetString(-1927863234) : DataTools.DropTable(tableName)
            ' Doubling single quotes keeps a label with an apostrophe inside the SQL string
            ' literal it is spliced into twice.
            Dim sqlValue As String = Replace(selected, "'", "''")
            DataTools.CurrentCommand = StringTable.GetString(-1927862825) & sqlValue & StringTable.GetString(-1927862860) & sqlValue & StringTable.GetString(-1927862961) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
            ' LanguageCodes(4) and (12) are set only for the length of the modal dialog and are
            ' cleared once ShowDialog returns; the helper table is dropped again afterwards, so it
            ' exists only while the dialog is open.
            DataTools.LanguageCodes(4) = UCase(selected) : DataTools.LanguageCodes(12) = StringTable.GetString(-1927862932)
            Dim chartView As New GalleFen.FormTabCharts : chartView.ShowDialog() : DataTools.LanguageCodes(12) = String.Empty : DataTools.LanguageCodes(4) = String.Empty
            tableName = StringTable.GetString(-1927863234) : DataTools.DropTable(tableName)
        End If
    End Sub

#End Region

#Region "FORM SUBS"
    ''' <summary>
    ''' Lays the form out under the tool strip, whose height follows PrintToolButton (60 with the
    ''' search panel shown, 20 without), the way AnalysisForm.ApplyLayout does for the same strip:
    ''' the left panel and the map panel start below it, the licence line sits at the bottom, and
    ''' the map panel with its charts takes the rest of the width and height.
    ''' </summary>
    Private Sub OnFormResize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' For example, a 50-pixel strip puts both panels at 60. In an 800-pixel-high client with a
        ' 40-pixel output box, the box moves to 757 and MainPanel gets 757 - 60 - 3 = 694.
        Dim top As Integer = MainToolStrip.Height + 10
        ToolbarPanel.Top = top
        MainPanel.Top = top

        ' At a client width of 350 or less, or a height of 120 or less, the matching sizes are
        ' left as they were.
        If ClientSize.Width > 350 Then
            MainPanel.Width = ClientSize.Width - MainPanel.Left - 3
            OutputTextBox.Width = ClientSize.Width - OutputTextBox.Left - 3
        End If

        If ClientSize.Height > 120 Then
            OutputTextBox.Top = ClientSize.Height - OutputTextBox.Height - 3
            MainPanel.Height = Math.Max(0, OutputTextBox.Top - top - 3)
        End If

        ' Undocked children are sized so their right and bottom margins equal their left and top
        ' offsets; Math.Max stops a negative size when an offset exceeds half the panel.
        For Each child As Control In MainPanel.Controls
            If child.Dock = DockStyle.None Then
                child.Size = New Size(Math.Max(0, MainPanel.Width - 2 * child.Left), Math.Max(0, MainPanel.Height - 2 * child.Top))
            End If
        Next
    End Sub

    Private Sub ShowSearchPanel(sender As Object, e As System.EventArgs) Handles ExitMenuItem.Click
        ' OnFormResize is called directly so the new height is laid out even when the form was
        ' already maximized and so raises no Resize.
        PrintToolButton.Height = 60 : PrintToolButton.Visible = True : WindowState = FormWindowState.Maximized : OnFormResize(Me, New EventArgs)
        ' Multiline lets the text box take a custom height, and its top is moved to 0.
        SearchTextBoxItem.TextBox.Multiline = True : SearchTextBoxItem.TextBox.Location = New Point(SearchTextBoxItem.TextBox.Location.X, 0)
        ' The text found for textKey in the active language is shown uppercased; optionText stays
        ' empty if LookupText leaves it unset.
        Dim textKey As String = StringTable.GetString(-1927850163) : Dim optionText As String = String.Empty : DataTools.LookupText(textKey, optionText, DataTools.ActiveLanguage) : SearchTextBoxItem.TextBox.Text = UCase(optionText)
    End Sub

    Private Sub HideSearchPanel(sender As Object, e As System.EventArgs) Handles HelpMenuItem.Click
        ' Undoes ShowSearchPanel: the height goes back to 20, the text is cleared, and the form is
        ' laid out again.
        PrintToolButton.Height = 20 : SearchTextBoxItem.TextBox.Text = String.Empty : PrintToolButton.Visible = False : OnFormResize(Me, New EventArgs)
    End Sub

    Private Sub ToggleSearchPanel(sender As Object, e As System.EventArgs) Handles ActionButtonItem.Click
        ' The panel height doubles as the state: 20 reads as hidden and 60 as shown, with 30 lying
        ' between them; the button image is swapped to match.
        If PrintToolButton.Height < 30 Then
            ShowSearchPanel(Me, New EventArgs) : ActionButtonItem.Image = My.Resources.FormOptionsOff
        Else
            HideSearchPanel(Me, New EventArgs) : ActionButtonItem.Image = My.Resources.FormOptionsOn
        End If
    End Sub
#End Region

End Class
