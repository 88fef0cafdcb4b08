' Runs the form's search panel and two dialog-driven actions, which coordinate through shared
' DataTools fields rather than return values. Show and hide are paired by panel height: the toggle
' treats a height under 30 as hidden, show sets 60 and hide sets 20, and each then calls the
' resize handler. The tables action is gated by DataTools.CommandsEnabled, which it clears while a
' modal dialog runs. The row-loading action reads the SelectionDialog outcome from
' DataTools.ErrorCode, rebuilds a stored two-column table from a sorted query and opens a chart
' dialog.
Partial Friend Class MainForm9
    Inherits Form

    ''' <summary>
    ''' Writes value into the caller's variable through ByRef and returns the same value, so an
    ''' assignment can sit inside an expression.
    ''' </summary>
    Private Shared Function AssignAndReturn(Of T)(ByRef target As T, value As T) As T
        target = value
        Return value
    End Function

    Private Sub HandlePreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles dg4.PreviewKeyDown
    End Sub

    Private Sub OnNoOpEvent(sender As Object, e As EventArgs) Handles ModeBox.SelectedIndexChanged
    End Sub

    Private Sub OnOpenTablesClicked(sender As Object, e As EventArgs) Handles AnalysisButton.Click, PageBox.SelectionChangeCommitted

        ' Does nothing while the flag is off; the flag is itself turned off below for as long as
        ' the dialog is open.
        If DataTools.CommandsEnabled = False Then Exit Sub
        '
        Me.SelectedView = 4
        DataTools.LanguageCodes(12) = StringTable.GetString(-1927824893)
        ' When this condition holds, only the view and slot 12 set above change.
        If DataTools.LanguageCodes(1) = StringTable.GetString(-1927866583) And DataTools.LanguageCodes(2) = String.Empty Then
        Else
            ' UCase on both sides makes the match case-insensitive.
            If UCase(Me.GetPageBox().Text) = UCase(DataTools.Messages(499)) Then
                Dim element As String = StringTable.GetString(-1927810220)
                If DataTools.TableExists(element) = False Then Exit Sub
                ' Clearing the flag before ShowDialog makes this handler exit at once if it fires
                ' again while the dialog is open.
                DataTools.CommandsEnabled = False
                '
                Dim fdtt As New GalleFen.FormTabTables
                fdtt.ShowDialog()
                '
                DataTools.CommandsEnabled = True
                ' Progress, slot 12 and the error code are reset for later readers, and the
                ' handler exits before LoadSummaryPage.
                DataTools.Progress = 9
                DataTools.LanguageCodes(12) = String.Empty
                DataTools.ErrorCode = 1111
                Exit Sub
            End If
            ' Reached only when the page box text does not match message 499.
            LoadSummaryPage()
        End If

    End Sub


    Private Sub OnShowSearchPanel(sender As Object, e As EventArgs) Handles SearchTextBox.DoubleClick

        ' 60 is above the toggle's threshold of 30, so the next toggle hides the panel.
        Me.GetSearchPanel().Height = 60
        Me.GetSearchPanel().Visible = True
        Me.WindowState = FormWindowState.Maximized
        ' The resize handler is called directly so the layout picks up the new height and the
        ' maximized window.
        HandleFormResize(Me, New System.EventArgs)
        '
        Me.GetSearchTextBox().TextBox.Multiline = True
        Me.GetSearchTextBox().TextBox.Location = New Point(Me.GetSearchTextBox().TextBox.Location.X, 0)
        Dim key As String = StringTable.GetString(-1927863256)
        Dim value As String = String.Empty
        ' value starts empty and is filled through its argument, then shown upper-cased.
        DataTools.GetSettingValue(key, value, DataTools.SettingsTable)
        Me.GetSearchTextBox().TextBox.Text = UCase(value)

    End Sub


    Private Sub OnHideSearchPanel(sender As Object, e As EventArgs) Handles Ta_Panel21.Click

        ' 20 is under the threshold, so the next toggle shows the panel again.
        Me.GetSearchPanel().Height = 20
        Me.GetSearchTextBox().TextBox.Text = String.Empty
        Me.GetSearchPanel().Visible = False
        HandleFormResize(Me, New System.EventArgs)

    End Sub


    Private Sub OnToggleSearchPanel(sender As Object, e As EventArgs) Handles HomeToolButton.Click

        ' For example, at height 20 the panel is shown at 60 with the expand icon, and at 60 it is
        ' hidden.
        If Me.GetSearchPanel().Height < 30 Then
            OnShowSearchPanel(Me, New System.EventArgs)
            Me.GetHomeToolButton().Image = My.Resources.ExpandIcon()
        Else
            OnHideSearchPanel(Me, New System.EventArgs)
            Me.GetHomeToolButton().Image = My.Resources.CollapseIcon()
        End If

    End Sub


    Private Sub OnLoadTableRows(sender As Object, e As EventArgs) Handles Button4.Click

        Dim dbl As New SelectionDialog
        dbl.ShowDialog()
        ' SelectionDialog reports its outcome in DataTools.ErrorCode: 3 leaves the handler, and
        ' only 2 runs the load.
        If DataTools.ErrorCode = 3 Then Exit Sub
        DataTools.LanguageCodes(1) = DataTools.LanguageCodes(1)
        If DataTools.ErrorCode = 2 Then
            DataTools.LanguageCodes(1) = DataTools.LanguageCodes(1)
            DataTools.ChartTitle = StringTable.GetString(-1927831951) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927890443) & Trim(DataTools.LanguageCodes(19))

            Dim ps0 As String
            ps0 = StringTable.GetString(-1927808295)
            ' Dropping this key before StoreTable writes to it means the stored table holds only
            ' this run's rows.
            DataTools.DropTable(ps0)

            DataTools.CurrentCommand = StringTable.GetString(-1927890517)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Dim dt_Numbers As New DataTable
            dt_Numbers.Columns.Add(StringTable.GetString(-1927820605))
            dt_Numbers.Columns.Add(StringTable.GetString(-1927834332))
            '
            '
            Dim selected_IdType As String = Trim(DataTools.LanguageCodes(19))
            DataTools.CurrentCommand = StringTable.GetString(-1927890666) & selected_IdType & StringTable.GetString(-1927889156)
            '
            Dim dt_Texts As System.Data.DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            Dim dv As New DataView(dt_Texts)
            dv.Sort = StringTable.GetString(-1927889257)
            Dim dt_Look As DataTable = dv.ToTable
            ' Copies the first two columns of each row in sort order, so an empty query result
            ' stores an empty table.
            For _rowIndex = 0 To dt_Look.Rows.Count - 1
                Dim CoTerms As DataRow = dt_Numbers.NewRow
                CoTerms(StringTable.GetString(-1927820605)) = dt_Look.Rows(_rowIndex).Item(0)
                CoTerms(StringTable.GetString(-1927834332)) = dt_Look.Rows(_rowIndex).Item(1)
                dt_Numbers.Rows.Add(CoTerms)
            Next
            Dim key As String = StringTable.GetString(-1927808295)
            DataTools.StoreTable(dt_Numbers, key)

            ' ChartMode 8 applies only while the chart dialog is open, and the chart fields are
            ' zeroed afterwards.
            DataTools.ChartMode = 8
            My.Forms.FormTabCharts.ShowDialog()
            DataTools.ChartMode = 0
            '
            DataTools.ChartSubMode = 0
            DataTools.ChartKind = 0
        End If

    End Sub


End Class


''' <summary>
''' Holds counts and parallel arrays of row indexes, column indexes and weights; nothing here ties
''' the array lengths to the counts.
''' </summary>
Class TableDataBuffer
    Public RowCount As Int32
    Public ColumnCount As Int32
    Public LayerCount As Int32
    Public RowIndexes() As Int32
    Public ColumnIndexes() As Int32
    Public Weights() As Double
End Class
