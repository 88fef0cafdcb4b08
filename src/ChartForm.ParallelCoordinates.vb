' Switches the form's chart between a top-values view and a cluster view, then draws the chosen
' data as parallel coordinates. It also drives a collapsible info panel and a click handler on
' chart annotations. RefreshData is the entry point: it calls LoadChart for the top-values view or
' LoadTable for the cluster view. Both fill arrays and a DataTable from database queries run
' through DataTools and pass them to LogState.ShowParallelCoordinates. Every query text comes from
' StringTable and goes through the shared DataTools.CurrentCommand, so each step overwrites the
' previous command. DataTools.EventsEnabled and IgnoreNextChange guard the radio handler against
' re-entry while a view loads.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.EventArg

Partial Friend NotInheritable Class ChartForm
    Inherits Form

    ''' <summary>
    ''' Groups a Size2 bound with row, column and level integers.
    ''' </summary>
    Private Structure PageRange
        Dim Bounds As Size2
        Dim Row As Integer
        Dim Column As Integer
        Dim Level As Integer
    End Structure
    ''' <summary>
    ''' Integer width and height pair, used as the Bounds field of PageRange.
    ''' </summary>
    Private Structure Size2
        Dim Width As Integer
        Dim Height As Integer
    End Structure

    ''' <summary>
    ''' Rebuilds the chart whenever TopValuesRadio changes. Checked leads to LoadChart and
    ''' BuildGraph. Unchecked means the cluster option was picked, so LoadTable builds the cluster
    ''' view.
    ''' </summary>
    Private Sub RefreshData(sender As Object, e As EventArgs) Handles TopValuesRadio.CheckedChanged

        ' While a load is running, EventsEnabled is False, so radio changes made by the load code
        ' itself return here without starting a second load.
        If DataTools.EventsEnabled = False Then Exit Sub
        ' IgnoreNextChange swallows exactly one CheckedChanged and clears itself. The code arms it
        ' after each load because loading can flip the radio again.
        If DataTools.IgnoreNextChange Then DataTools.IgnoreNextChange = False : Exit Sub
        ' Events stay off until the branch below finishes, so setting radios or combo items inside
        ' it cannot re-enter this handler.
        DataTools.EventsEnabled = False
        If TopValuesRadio.Checked = True Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            LoadChart()
            Call ReportExporter.ClearResults()
            ClassificationComboBox.Items.Clear()
            ' The combo box always gets these four base entries, in this order.
            ClassificationComboBox.Items.Add(DataTools.Messages(266)) : ClassificationComboBox.Items.Add(DataTools.Messages(1223)) : ClassificationComboBox.Items.Add(DataTools.Messages(672)) : ClassificationComboBox.Items.Add(DataTools.Messages(1248))
            DataTools.CurrentCommand = StringTable.GetText(-1928049054)
            DataTools.CountResult = 0
            Call DataTools.QueryCount(DataTools.CurrentCommand, DataTools.CountResult)
            ' Example: a count of 3000 adds the fifth entry, while 3001 leaves the list at four
            ' items.
            If DataTools.CountResult <= 3000 Then  ' questo se è maggiore di 3000 non consente di inserire parole
                ClassificationComboBox.Items.Add(DataTools.Messages(1360))
            End If
            ClassificationComboBox.Text = DataTools.Messages(266)
            ' This key is the same table name that LoadTable creates and fills, so returning to
            ' the top-values view discards the cluster result table.
            Dim tableName As String = StringTable.GetText(-1928048966)
            Call DataTools.DropTable(tableName)
            TopValuesRadio.ForeColor = Color.Yellow
            ClusterRadio.ForeColor = Color.White
            DataTools.ClusterView = False
            Button14.Enabled = True
            ' Events are turned back on before BuildGraph, with one change pre-armed to be
            ' ignored.
            DataTools.EventsEnabled = True : DataTools.IgnoreNextChange = True
            Call BuildGraph()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Else
            ' LoadTable may put TopValuesRadio back to Checked if the user cancels. That happens
            ' while EventsEnabled is still False, so it does not re-run this handler.
            Call LoadTable()
            DataTools.ClusterView = True
            DataTools.EventsEnabled = True : DataTools.IgnoreNextChange = True
        End If


    End Sub

    ''' <summary>
    ''' Builds the cluster view. It shows a dialog, queries a matrix of values, shows it in
    ''' DataGridView01 and copies it into a result table. After the user confirms, it draws the
    ''' parallel-coordinates chart and rebuilds the combo box.
    ''' </summary>
    Private Sub LoadTable()

        Dim dispersion() As Single : Dim rowIds As String() : Dim matrix(,) As Single
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim columnCount As Integer

        ' The dialog fills DataTools.LanguageCodes. An empty third entry after it closes is
        ' treated as a cancel.
        Dim dialog As New DetailsDialog
        dialog.ShowDialog()
        dialog.Dispose()

        ' On cancel the radios go back to the top-values look and the method ends without touching
        ' the database.
        If DataTools.LanguageCodes(2) = String.Empty Then
            TopValuesRadio.Checked = True
            TopValuesRadio.ForeColor = Color.Yellow
            ClusterRadio.ForeColor = Color.White
            DataTools.ErrorCode = 0 : DataTools.IgnoreNextChange = True : Exit Sub
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ClusterRadio.ForeColor = Color.Yellow : TopValuesRadio.ForeColor = Color.White
        Button14.Enabled = False
        Dim queryLength As Short = 0
        Dim codeText, codeSuffix, firstChars As String
        codeText = String.Empty : codeSuffix = String.Empty : firstChars = String.Empty
        DataTools.IgnoreNextChange = True
        codeText = StringTable.GetText(-1927842872) + DataTools.LanguageCodes(2)
        queryLength = CShort(Len(codeText))
        ' Drops the first character: Mid starting at 2 with the full length returns the rest. For
        ' a 5-character string, it returns its last 4 characters.
        codeSuffix = Mid(codeText, 2, CInt(queryLength))
        DataTools.CurrentCommand = StringTable.GetText(-1927982769) + codeSuffix + StringTable.GetText(-1927982752)
        Dim dtt3 As DataTable
        dtt3 = DataTools.GetTable(DataTools.CurrentCommand)
        Dim lastRow As Integer = dtt3.Rows.Count - 1
        DataTools.CurrentCommand = StringTable.GetText(-1928067182)
        DataTools.ScalarResult = 0
        Call DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        Dim fileType As Integer = CInt(DataTools.ScalarResult)
        If DataTools.LanguageCodes(1) <> StringTable.GetText(-1928049069) Then
            ' Only the first three characters of the first column in the last row are compared
            ' below.
            firstChars = Strings.Left(CStr(dtt3.Rows(lastRow)(0)), 3)
        Else
            If fileType = 1 Then codeText = StringTable.GetText(-1928009764)
            queryLength = CShort(Len(codeText))
        End If
        If firstChars = StringTable.GetText(-1927982721) Then queryLength = 3 : codeText = StringTable.GetText(-1927982847)
        If codeText = StringTable.GetText(-1927982837) Then codeText = StringTable.GetText(-1927982812) : queryLength = CShort(Len(codeText))
        ' Str on a positive Short adds a leading space, so the number is joined into the command
        ' as " n".
        DataTools.CurrentCommand = StringTable.GetText(-1928009759) + Str(queryLength) + StringTable.GetText(-1927981429) + codeText + StringTable.GetText(-1927843274)
        Dim dtt4 As DataTable
        dtt4 = DataTools.GetTable(DataTools.CurrentCommand)
        Dim rowCount As Integer
        Dim colCount As Integer
        rowCount = dtt4.Rows.Count
        colCount = dtt4.Columns.Count
        ' Null cells in value columns 1 and above become 0 so the grid and later numeric use see
        ' numbers. Column 0 holds row labels and is left as is.
        For _currentIndex = 0 To dtt4.Rows.Count - 1
            For col As Integer = 1 To dtt4.Columns.Count - 1
                If IsDBNull(dtt4.Rows(_currentIndex)(col)) Then dtt4.Rows(_currentIndex)(col) = 0
            Next
        Next
        Dim dta As New DataTable
        ' The grid binds to a copy, so later column renames on dta do not touch dtt4.
        dta = dtt4.Copy
        DataGridView01.DataSource = Nothing : DataGridView01.Rows.Clear()
        ' The grid stays hidden while it is rebound and its columns are styled, then is shown
        ' again.
        DataGridView01.Visible = False
        DataGridView01.DataSource = dta
        DataGridView01.Columns(0).Width = 250
        For col As Integer = 1 To DataGridView01.Columns.Count - 1
            DataGridView01.Columns(col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next
        DataGridView01.Columns(0).HeaderCell.Value = StringTable.GetText(-1927997951)
        ' Freezing the label column keeps it visible when the value columns scroll horizontally.
        DataGridView01.Columns(0).Frozen = True
        DataGridView01.Visible = True
        GridPanel.Visible = True
        ClearHighlight(Me, New EventArgs)
        DataGridView01.Refresh()
        ReDim dispersion(0) : DataTools.ChartCaption = StringTable.GetText(-1927936077)
        ' Labels are 1-based: with 3 rows the array gets slots 0 to 3, rows 0 to 2 go to slots 1
        ' to 3, and slot 0 stays unused.
        ReDim DataTools.Labels(dta.Rows.Count)
        For _currentIndex = 0 To dta.Rows.Count - 1
            DataTools.Labels(_currentIndex + 1) = dta.Rows(_currentIndex)(0)
        Next
        Dim hasVariables As Boolean = False
        Dim tableName As String
        tableName = StringTable.GetText(-1928118789)
        Call DataTools.DropTable(tableName)
        tableName = StringTable.GetText(-1927850512)
        Call DataTools.DropTable(tableName)
        tableName = StringTable.GetText(-1927850594)
        Call DataTools.DropTable(tableName)
        tableName = StringTable.GetText(-1927850622)
        Call DataTools.DropTable(tableName)
        DataTools.CurrentCommand = StringTable.GetText(-1928118891)
        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        ' Legacy and current configurations check different tables for variable names. When the
        ' table exists, CurrentCommand is set to the query that reads them.
        If DataTools.UseLegacyConfig = False Then
            Dim checkTable As String = StringTable.GetText(-1927926511)
            If DataTools.TableExists(checkTable) Then hasVariables = True : DataTools.CurrentCommand = StringTable.GetText(-1928009873)

        ElseIf DataTools.UseLegacyConfig Then
            Dim checkTable As String = StringTable.GetText(-1928055731)
            If DataTools.TableExists(checkTable) Then hasVariables = True : DataTools.CurrentCommand = StringTable.GetText(-1928010549)
        End If

        If hasVariables = False Then


            ' With no variable table, value columns get one of two StringTable prefixes, chosen by
            ' whether the trimmed name is a single character.
            For _currentIndex = 1 To dta.Columns.Count - 1
                If Len(Trim(dta.Columns(_currentIndex).ColumnName)) = 1 Then
                    dta.Columns(_currentIndex).ColumnName = StringTable.GetText(-1928004794) + Trim(dta.Columns(_currentIndex).ColumnName)
                Else
                    dta.Columns(_currentIndex).ColumnName = StringTable.GetText(-1927841584) + Trim(dta.Columns(_currentIndex).ColumnName)

                End If

            Next
        Else


            dtt3 = DataTools.GetTable(DataTools.CurrentCommand)


            ' Value column i takes its name from row i, column 1, of the variables query. Row 0 of
            ' that result is never used.
            For _currentIndex = 1 To dta.Columns.Count - 1
                dta.Columns(_currentIndex).ColumnName = dtt3.Rows(_currentIndex)(1)
            Next
        End If


        Dim tempTable As String
        tempTable = StringTable.GetText(-1928048966)

        Call DataTools.DropTable(tempTable)
        Dim columnsSql As String
        columnsSql = StringTable.GetText(-1928118924)
        ' Joins every value column except the last with the separator suffix, then adds the last
        ' column with a different closing suffix.
        For _currentIndex = 1 To dta.Columns.Count - 2
            columnsSql = columnsSql & StringTable.GetText(-1927861861) & Trim(dta.Columns(_currentIndex).ColumnName.ToString) & StringTable.GetText(-1927811756)

        Next
        ' After the loop, _currentIndex is one past its last value, which is the last column.
        ' Example: 4 columns loop over 1 to 2 and leave it at 3. With only 2 columns the loop body
        ' never runs and it stays at 1.
        columnsSql = columnsSql & StringTable.GetText(-1927861861) & Trim(dta.Columns(_currentIndex).ColumnName.ToString) & StringTable.GetText(-1927840729)
        Dim resultTable As String
        resultTable = StringTable.GetText(-1928048966)
        DataTools.CurrentCommand = StringTable.GetText(-1927840716) & resultTable & columnsSql
        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        ' The table is created with the generated column list before SaveTable writes dta into it,
        ' so the dta column names must match that list.
        Call DataTools.SaveTable(dta, resultTable)
        Dim answer As Short
        answer = CType(MsgBox(StringTable.GetText(-1928119017) & DataTools.LanguageCodes(2) & StringTable.GetText(-1928125706), MsgBoxStyle.YesNo, StringTable.GetText(-1927846943)), Short)
        ' MsgBox returns 7 for No. Declining restores the top-values radio state and leaves
        ' without charting. The result table saved above stays in place.
        If answer = 7 Then
            Call ClearHighlight(Me, New EventArgs)
            DataGridView01.Refresh()
            TopValuesRadio.Checked = True
            TopValuesRadio.ForeColor = Color.Yellow
            ClusterRadio.ForeColor = Color.White
            DataTools.ErrorCode = 0 : DataTools.IgnoreNextChange = True
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default : DataTools.ClusterView = True
            Exit Sub
        End If
        Dim showClusters As Boolean = True
        Dim chartKey As String
        chartKey = StringTable.GetText(-1927941756)
        ' Unlike LoadChart, this passes matrix and rowIds as declared, a one-element dispersion
        ' array and a column count of 0, with the cluster flag set.
        Call LogState.ShowParallelCoordinates(dta, matrix, rowIds, columnCount, dispersion, chartKey, showClusters)
        DataTools.Completed = False
        dta.Dispose()
        Call ReportExporter.ClearResults()
        DataTools.CurrentCommand = StringTable.GetText(-1928125821) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetText(-1928125940) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetText(-1928125546) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetText(-1928125615) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        tableName = StringTable.GetText(-1928118789)
        Call DataTools.DropTable(tableName)
        DataTools.CurrentCommand = StringTable.GetText(-1928125665) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetText(-1928126245) : Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
        ' The cluster view offers only two classification entries and starts on the second.
        ClassificationComboBox.Items.Clear()
        ClassificationComboBox.Items.Add(DataTools.Messages(266))
        ClassificationComboBox.Items.Add(DataTools.Messages(1223))
        ClassificationComboBox.Text = DataTools.Messages(1223)
        Call BuildGraph()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Builds the top-values chart. It counts methods, and when there is more than one it builds
    ''' the category list, a row-by-category matrix and a dispersion array from temporary tables. It
    ''' then loads the chart table and passes it all to ShowParallelCoordinates.
    ''' </summary>
    Private Sub LoadChart()
        DataTools.CurrentCommand = StringTable.GetText(-1928006713)
        DataTools.CountResult = 0
        Call DataTools.QueryLong(DataTools.CurrentCommand, DataTools.CountResult)
        Dim methodCount As Integer = CInt(DataTools.CountResult)

        Dim matrix(,) As Single = Nothing
        Dim rowIds() As String = Nothing
        Dim categoryCount As Integer
        categoryCount = 0
        Dim disp() As Single
        Dim showAll As Boolean = False : Dim dimensions, rowCount As Integer : Dim tableName As String
        Dim columnCount As Integer
        If methodCount > 1 Then
            tableName = StringTable.GetText(-1928002145)
            Call DataTools.DropTable(tableName)
            If Not DataTools.UseLegacyConfig Then
                If DataTools.LanguageCodes(1) <> StringTable.GetText(-1928049069) Then
                    DataTools.CurrentCommand = StringTable.GetText(-1928006676)
                Else
                    DataTools.CurrentCommand = StringTable.GetText(-1928007426)
                End If
            Else
                DataTools.CurrentCommand = StringTable.GetText(-1928007269)
            End If
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
            tableName = StringTable.GetText(-1928000028)
            Call DataTools.DropTable(tableName)
            tableName = StringTable.GetText(-1928000007)
            Call DataTools.DropTable(tableName)
            DataTools.CurrentCommand = StringTable.GetText(-1928006079)
            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetText(-1928000157)
            DataTools.ScalarResult = 0
            Call DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
            columnCount = CInt(DataTools.ScalarResult)
            categoryCount = columnCount
            Dim dtt As DataTable
            dtt = DataTools.GetTable(DataTools.CurrentCommand)
            tableName = StringTable.GetText(-1928000028)
            Call DataTools.SaveTable(dtt, tableName)
            ReDim rowIds(categoryCount)
            ' Row k-1 of the query goes to rowIds(k). Slot 0 stays empty.
            For _currentIndex = 1 To dtt.Rows.Count
                rowIds(_currentIndex) = dtt.Rows(_currentIndex - 1)(0)
            Next
            ReDim disp(categoryCount)
            rowCount = 0
            ' The current configuration builds an intermediate table in two commands before
            ' counting rows. The legacy path counts directly. Either way, CurrentCommand ends as
            ' the query for the value triplets.
            If Not DataTools.UseLegacyConfig Then
                tableName = StringTable.GetText(-1928006112)
                Call DataTools.DropTable(tableName)
                DataTools.CurrentCommand = StringTable.GetText(-1928006083)
                Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetText(-1928005821)
                Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetText(-1928005885)
                DataTools.CountResult = 0
                Call DataTools.QueryLong(DataTools.CurrentCommand, DataTools.CountResult)
                rowCount = CType(DataTools.CountResult, Integer)
                DataTools.CurrentCommand = StringTable.GetText(-1928005835)
            Else
                DataTools.CurrentCommand = StringTable.GetText(-1928047713)
                DataTools.CountResult = 0
                Call DataTools.QueryLong(DataTools.CurrentCommand, DataTools.CountResult)
                rowCount = CType(DataTools.CountResult, Integer)
                DataTools.CurrentCommand = StringTable.GetText(-1928006261)
            End If
            Dim valuesTable As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            ' The matrix is sized with upper bounds rowCount and categoryCount, so every row and
            ' column index coming from the query must fall within those bounds.
            ReDim matrix(rowCount, categoryCount)
            For _currentIndex = 0 To valuesTable.Rows.Count - 1
                ' Each result row is a triplet: column 0 is the matrix row, column 1 the category
                ' and column 2 the value. Cells not listed keep 0.
                matrix(valuesTable.Rows(_currentIndex)(0), valuesTable.Rows(_currentIndex)(1)) = CSng(valuesTable.Rows(_currentIndex)(2))
            Next
            tableName = StringTable.GetText(-1928006112)
            Call DataTools.DropTable(tableName)
            DataTools.CurrentCommand = StringTable.GetText(-1928005022)
            Dim markerTable As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            ' The dimension count is the marker query's column count minus four, with a floor of
            ' 2. Example: 5 columns give 1, which is raised to 2.
            dimensions = markerTable.Columns.Count - 4
            ' ReDim without Preserve resets disp to zeros before ComputeColumnSums fills it.
            ReDim disp(categoryCount)
            If dimensions < 2 Then dimensions = 2


            ' Receives the freshly zeroed disp together with the filled matrix and both counts.
            Call ReportExporter.ComputeColumnSums(categoryCount, rowCount, disp, matrix, dimensions)

            tableName = StringTable.GetText(-1928000028)
            Call DataTools.DropTable(tableName)

            tableName = StringTable.GetText(-1928000007)
            Call DataTools.DropTable(tableName)

        Else

            ReDim matrix(1, 1) : ReDim rowIds(1) : ReDim disp(1)
            DataTools.VariableCount = 1
        End If
        ' When a progress form is showing, it is closed here. Either way, the combo text ends
        ' empty because of the next line.
        If DataTools.ProgressVisible Then
            My.Forms.ProgressForm.Close()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Else
            ClassificationComboBox.Text = DataTools.Messages(266)
        End If
        ClassificationComboBox.Text = String.Empty
        If Not DataTools.UseLegacyConfig Then
            DataTools.CurrentCommand = StringTable.GetText(-1928005100)
        Else : DataTools.CurrentCommand = StringTable.GetText(-1928004637)
        End If
        Dim chartTable As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
        ' Value columns are renamed with the same two-prefix rule LoadTable uses, so both views
        ' label their axes alike.
        For _currentIndex = 1 To chartTable.Columns.Count - 1
            If Len(Trim(chartTable.Columns(_currentIndex).ColumnName)) = 1 Then
                chartTable.Columns(_currentIndex).ColumnName = StringTable.GetText(-1928004794) + Trim(chartTable.Columns(_currentIndex).ColumnName)
            Else
                chartTable.Columns(_currentIndex).ColumnName = StringTable.GetText(-1927841584) + Trim(chartTable.Columns(_currentIndex).ColumnName)

            End If

        Next
        showAll = True
        tableName = StringTable.GetText(-1927941756)
        ' Passes the real category count and the showAll flag. The matrix and disp are the ones
        ' built above, or 1-by-1 arrays if there was only one method.
        Call LogState.ShowParallelCoordinates(chartTable, matrix, rowIds, categoryCount, disp, tableName, showAll)
        DataTools.Completed = False
        chartTable.Dispose()
    End Sub

    ''' <summary>
    ''' Enables ClusterRadio only when the checked table exists and its count query returns more
    ''' than zero. If the table is missing, Enabled is left unchanged.
    ''' </summary>
    Private Sub UpdateButtonState()
        Dim tableName As String
        tableName = StringTable.GetText(-1927872107)
        If DataTools.TableExists(tableName) Then
            DataTools.CurrentCommand = StringTable.GetText(-1928126300)
            DataTools.ScalarResult = 0
            Call DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
            If DataTools.ScalarResult > 0 Then
                ClusterRadio.Enabled = True
            Else
                ClusterRadio.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the info panel at 60 pixels and maximizes the form. It then re-runs ResizeLayout so
    ''' the layout accounts for the taller panel, and fills the text box with the stored setting in
    ''' upper case.
    ''' </summary>
    Private Sub ExpandInfoPanel(ByVal sender As Object, ByVal e As EventArgs) Handles EnlargeMenuItem.Click
        InfoPanel.Height = 60
        InfoPanel.Visible = True
        Me.WindowState = FormWindowState.Maximized
        ResizeLayout((Me), New EventArgs)
        InfoTextBox.TextBox.Multiline = True
        ' Moves the text box to the top of the panel and keeps its X position.
        InfoTextBox.TextBox.Location = New Point(InfoTextBox.TextBox.Location.X, 0)
        Dim settingKey, settingValue As String : settingValue = String.Empty
        settingKey = StringTable.GetText(-1928064272)
        Call DataTools.ReadSetting(settingKey, settingValue, DataTools.SettingWidth)
        InfoTextBox.TextBox.Text = UCase(settingValue)
    End Sub

    ''' <summary>
    ''' Hides the panel at 20 pixels and clears its text, then lays the form out again.
    ''' </summary>
    Private Sub CollapseInfoPanel(ByVal sender As Object, ByVal e As EventArgs) Handles ReduceMenuItem.Click
        InfoPanel.Height = 20
        InfoTextBox.TextBox.Text = String.Empty
        InfoPanel.Visible = False
        ResizeLayout((Me), New EventArgs)
    End Sub

    Private Sub ToggleInfoPanel(ByVal sender As Object,
                   ByVal e As EventArgs) Handles ToggleInfoButton.Click
        ' The 30-pixel threshold sits between the collapsed height of 20 and the expanded height
        ' of 60, so the current height decides the state. The button image then shows the opposite
        ' action.
        If InfoPanel.Height < 30 Then
            Call ExpandInfoPanel(Me, New EventArgs)
            ToggleInfoButton.Image = My.Resources.CollapseImage()
        Else
            Call CollapseInfoPanel(Me, New EventArgs)
            ToggleInfoButton.Image = My.Resources.ExpandImage()
        End If

    End Sub

    ''' <summary>
    ''' Reacts to a click on a chart annotation only when the main title starts with a given
    ''' two-character prefix. It also does nothing while Timer01 is running.
    ''' </summary>
    Private Sub OnGraphHotSpot(ByVal sender As Object, ByVal e As GraphAnnotHotSpotEventArgs) Handles PesgoViewer.PeGraphAnnotHotSpot
        If Strings.Left(PesgoViewer.PeString.MainTitle, 2) = StringTable.GetText(-1927840311) Then
            ' Annotations are locked in place before LoadDataGrid runs, so the clicked annotation
            ' cannot be dragged while the grid loads.
            If Not Timer01.Enabled Then PesgoViewer.PeAnnotation.Graph.Moveable = False : LoadDataGrid()
        End If
    End Sub
End Class
