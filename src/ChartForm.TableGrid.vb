' Event handlers for a form that shows either a database table in DataGridView01 or a plain-text
' report in K3_rtb_SazCases, depending on what is selected in ComboBox04, and that react to clicks
' on the grid. Changes to RadioButton02 and ComboBox03 go to RefreshDataSelection, while
' ComboBox04 goes to LoadSelectedTable. State is shared through DataTools. FormReady gates the
' three selection handlers. IsTransposed, set by LoadSelectedTable, turns off the grid click and
' mouse handlers. ResultRows, ResultValues and SelectedCount carry a clicked row into a modal
' chart dialog. Button13 either saves the report text or opens a menu that copies or saves the
' grid.
Imports System.IO

Partial Friend NotInheritable Class ChartForm
    Inherits Form

    ''' <summary>
    ''' Nothing happens until DataTools.FormReady is true, so checked-state changes raised while the
    ''' form is still being set up do not trigger a refresh.
    ''' </summary>
    Private Sub OnDataRefreshRequested(sender As Object, e As System.EventArgs) Handles RadioButton02.CheckedChanged
        If DataTools.FormReady = False Then Exit Sub

        Call RefreshDataSelection()

    End Sub
    ''' <summary>
    ''' Uses the same FormReady gate as the radio button handler, and both end in
    ''' RefreshDataSelection.
    ''' </summary>
    Private Sub OnDataReloadRequested(sender As Object, e As System.EventArgs) Handles ComboBox03.SelectedIndexChanged
        If DataTools.FormReady = False Then Exit Sub

        Call RefreshDataSelection()

    End Sub

    ''' <summary>
    ''' If ComboBox04's text equals uppercased message 1477, the grid is filled from one of three
    ''' query paths; any other text loads DataTools.OutputFilePath into the report box instead.
    ''' </summary>
    Private Sub LoadSelectedTable(sender As Object, e As System.EventArgs) Handles ComboBox04.SelectedIndexChanged
        ' This flag is cleared on every call, even when the early exit below is taken, so the cell
        ' click and mouse handlers are active again after a non-transposed table load.
        DataTools.IsTransposed = False

        If DataTools.FormReady = False Then Exit Sub

        ' These buttons are disabled on every load that passes the gate, and this handler does not
        ' enable them again.
        Button20.Enabled = False
        Button17.Enabled = False
        Button16.Enabled = False
        Button20.Enabled = False
        Button21.Enabled = False
        Button22.Enabled = False
        Button23.Enabled = False

        If ComboBox04.Text = UCase(DataTools.Messages(1477)) Then

            TableButton.Enabled = True
            DataGridView01.Visible = True
            PesgoViewer.Visible = False
            PegoViewer.Visible = False
            Pe3doViewer.Visible = False
            K3_rtb_SazCases.Visible = False
            Button13.Enabled = True
            Button13.Focus()

            ' With the transpose box ticked and the transposed table present, the grid is bound to
            ' that table and the handler returns early. If the table is missing, execution falls
            ' through to the normal load below.
            If K3_CheckBox_TRANSP.Checked = True Then

                Dim tableName As String = StringTable.bst(-1928048966)
                If DataTools.TableExists(tableName) = True Then

                    DataTools.CurrentCommand = StringTable.bst(-1928121353)
                    Dim e_Dt As DataTable = DataTools.csql_DataTable(DataTools.CurrentCommand)
                    Me.DataGridView01.DataSource = e_Dt
                    Me.DataGridView01.Columns(0).HeaderCell.Value = StringTable.bst(-1927997951)
                    Me.DataGridView01.Columns(0).Frozen = True

                    Call DataTools.ColorGridByZScore(Me.DataGridView01)

                    Me.DataGridView01.Refresh()
                    Me.DataGridView01.Visible = True

                    Call FormatGridColumns()

                    ' This is set only after binding and formatting. While it is true, the grid
                    ' click and mouse handlers return at once and the context menu uses the
                    ' alternate label.
                    DataTools.IsTransposed = True

                    Exit Sub

                End If

            End If

            ' isType becomes 1 only when the table named by Paths(1) exists. It decides whether
            ' data columns take names from a second query or get generic numbered names.
            Dim isType As Short = 0
            If (DataTools.TableExists(Paths(1)) = True) Then isType = 1
            If isType = 1 Then

                ' UseLegacyConfig picks which query supplies the column names.
                If DataTools.UseLegacyConfig = False Then
                    DataTools.CurrentCommand = StringTable.bst(-1928009873)
                Else
                    DataTools.CurrentCommand = StringTable.bst(-1928010549)
                End If
                Dim ta2 As DataTable = DataTools.csql_DataTable(DataTools.CurrentCommand)
                Dim cNr As Integer = ta2.Rows.Count

                ' Option 15 equal to 2 picks one of two data queries; the Else branch repeats the
                ' same choice.
                If DataTools.OptionValues(15) = 2 Then
                    DataTools.CurrentCommand = StringTable.bst(-1928121532)
                Else
                    DataTools.CurrentCommand = StringTable.bst(-1928116534)
                End If
                Dim ta1 As DataTable = DataTools.csql_DataTable(DataTools.CurrentCommand)
                ' Column 0 keeps its query name. Data column k takes its name from item 1 of ta2
                ' row k-1, so column 3 is named from row 2. ta2 therefore needs at least as many
                ' rows as ta1 has data columns.
                For _currentIndex = 1 To ta1.Columns.Count - 1
                    ta1.Columns(_currentIndex).ColumnName = CStr(ta2.Rows(_currentIndex - 1).Item(1))
                Next

                ' Rows.Clear throws on a data-bound grid, so the DataSource is unbound first.
                Me.DataGridView01.DataSource = Nothing   ' ripulisce
                Me.DataGridView01.Rows.Clear()           ' pulisce
                Me.DataGridView01.DataSource = ta1

                ' Column 0 gets a fixed header and is frozen so the row key stays visible while
                ' scrolling; cells are colored before the columns are formatted.
                DataGridView01.Columns(0).HeaderCell.Value = StringTable.bst(-1927863618)
                DataGridView01.Columns(0).Frozen = True
                Call DataTools.ColorGridByZScore(Me.DataGridView01)

                Me.DataGridView01.Refresh()
                Me.DataGridView01.Visible = True

                Call FormatGridColumns()
            Else
                If DataTools.OptionValues(15) = 2 Then
                    DataTools.CurrentCommand = StringTable.bst(-1928121532)
                Else
                    DataTools.CurrentCommand = StringTable.bst(-1928116534)
                End If
                Dim ta1 As DataTable = DataTools.csql_DataTable(DataTools.CurrentCommand)
                ' Without the names table, each data column gets a fixed prefix plus Str(index).
                ' Str puts a leading space before non-negative numbers, so column 2 becomes the
                ' prefix followed by " 2".
                For _currentIndex = 1 To ta1.Columns.Count - 1
                    ta1.Columns(_currentIndex).ColumnName = StringTable.bst(-1927841584) & Str(_currentIndex)
                Next

                Me.DataGridView01.DataSource = Nothing   ' ripulisce
                Me.DataGridView01.Rows.Clear()           ' pulisce
                Me.DataGridView01.DataSource = ta1

                DataGridView01.Columns(0).HeaderCell.Value = StringTable.bst(-1927863618)
                DataGridView01.Columns(0).Frozen = True
                Call DataTools.ColorGridByZScore(Me.DataGridView01)

                Me.DataGridView01.Refresh()
                Me.DataGridView01.Visible = True

                Call FormatGridColumns()
            End If

        Else
            ' In report view, the grid and all three chart viewers are hidden before the output
            ' file is loaded as plain text.
            Me.DataGridView01.Visible = False
            PesgoViewer.Visible = False
            PegoViewer.Visible = False
            Pe3doViewer.Visible = False

            TableButton.Enabled = False
            ' TableButton stays disabled while the report file is loading.
            K3_rtb_SazCases.LoadFile(DataTools.OutputFilePath, RichTextBoxStreamType.PlainText)
            K3_rtb_SazCases.Visible = True
            TableButton.Enabled = True
            TableButton.Focus()
        End If

    End Sub

    ''' <summary>
    ''' On the non-transposed grid, a click in column 0 opens the chart dialog for that row, and a
    ''' click on a nonzero cell in another column offers to export matching records.
    ''' </summary>
    Private Sub OnGridCellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView01.CellClick
        If DataTools.IsTransposed = True Then Exit Sub

        Dim c As Integer, r As Integer
        c = e.RowIndex
        ' Clicks on the header row arrive with RowIndex -1 and are ignored.
        If c < 0 Then Exit Sub

        Dim r1 As Integer, r2 As Integer, colName As String
        r2 = e.ColumnIndex
        ' Both column 0 and the row header (ColumnIndex -1) take this branch.
        If r2 < 1 Then

            Dim xCase As String = CStr(DataGridView01.Rows(e.RowIndex).Cells(0).Value)
            DataTools.LanguageCodes(7) = xCase : DataTools.LanguageCodes(12) = StringTable.bst(-1927851875)
            DataTools.SelectedCount = 0

            ' The arrays are sized to ColumnCount and filled from index 1, so slot 0 is left
            ' empty. With 5 columns, slots 1 to 4 get the column names and the row's cell text,
            ' and SelectedCount ends at 4.
            ReDim DataTools.ResultValues(DataGridView01.ColumnCount)
            ReDim DataTools.ResultRows(DataGridView01.ColumnCount)
            For _currentIndex = 1 To DataGridView01.ColumnCount - 1
                DataTools.ResultRows(_currentIndex) = DataGridView01.Columns(_currentIndex).Name
                DataTools.SelectedCount += 1
            Next

            For r = 1 To DataGridView01.ColumnCount - 1
                DataTools.ResultValues(r) = CStr(DataGridView01.Rows(e.RowIndex).Cells(r).Value)
            Next

            ' ShowDialog is modal, so the shared arrays stay filled while the chart form is open
            ' and are cleared only after it closes.
            Dim ob1 As New GalleFen.FormTabCharts
            ob1.ShowDialog()

            ' Reset 
            For _currentIndex = 1 To DataTools.SelectedCount
                DataTools.ResultRows(_currentIndex) = String.Empty
                DataTools.ResultValues(_currentIndex) = String.Empty
            Next
            DataTools.SelectedCount = 0

            Exit Sub

        End If
        ' Export is not offered under the legacy configuration, or for the column whose name
        ' matches the excluded string.
        If DataTools.UseLegacyConfig = True Then Exit Sub
        If DataGridView01.Columns(e.ColumnIndex).Name = StringTable.bst(-1927820605) Then Exit Sub

        Dim i As Integer
        ' The cell value is converted with CInt, and a zero value ends the handler without a
        ' prompt.
        i = CInt(DataGridView01.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        If i = 0 Then Exit Sub

        Dim xcase2 As String = CStr(DataGridView01.Rows(e.RowIndex).Cells(0).Value)
        DataTools.LanguageCodes(4) = Trim(CStr(DataGridView01.Rows(e.RowIndex).Cells(0).Value))
        r1 = e.ColumnIndex
        colName = DataGridView01.Columns(e.ColumnIndex).Name

        ' The question is built from localized messages, the uppercased row key, the column name
        ' and the cell value; only a Yes answer starts the export.
        Dim rispostaBox = MsgBox(DataTools.Messages(499) & StringTable.bst(-1927912022) & UCase(DataTools.LanguageCodes(4)) & StringTable.bst(-1927912003) &
                               LCase(DataTools.Messages(979)) & StringTable.bst(-1927912022) & colName & StringTable.bst(-1927912127) &
                               LCase(DataTools.Messages(785)) & StringTable.bst(-1927871041) & Str(i) & StringTable.bst(-1927843940) &
                               DataTools.Messages(1207) & StringTable.bst(-1927841309) & DataTools.Messages(1466) & StringTable.bst(-1927846139) &
                               LCase(DataTools.Messages(313)) & StringTable.bst(-1927912105), vbYesNo + vbQuestion)
        If rispostaBox = vbYes Then
            ReportBuilder.ExportRecordsToFile(StringTable.bst(-1928055699), colName, r1)
        End If

    End Sub
    ''' <summary>
    ''' While the mouse is pressed on a cell, a tooltip shows the row key and the column name; this
    ''' is skipped in transposed or legacy mode.
    ''' </summary>
    Private Sub OnGridCellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView01.CellMouseDown
        If DataTools.IsTransposed = True Then Exit Sub
        If DataTools.UseLegacyConfig = True Then Exit Sub

        Dim r1 As Integer, r2 As Integer
        r2 = e.RowIndex
        If r2 < 0 Then Exit Sub
        r1 = e.ColumnIndex
        If r1 < 0 Then Exit Sub
        ' Only columns from index 2 onward get the tooltip, so columns 0 and 1 are skipped.
        If r1 > 1 Then
            Dim i, t As String
            i = CStr(DataGridView01.Rows(e.RowIndex).Cells(0).Value)
            t = DataGridView01.Columns(e.ColumnIndex).Name
            ToolTip01.Show(UCase(i) & StringTable.bst(-1927843113) & UCase(t) & StringTable.bst(-1927942204), DataGridView01)
        End If

    End Sub

    ''' <summary>
    ''' Picks one of two message strings based on UseLegacyConfig and shows it through
    ''' DataTools.ShowWaitMessage, with this form as owner.
    ''' </summary>
    Private Sub ComputeStatistics(sender As Object, e As System.EventArgs)

        Dim ac$

        If DataTools.UseLegacyConfig = True Then ac = StringTable.bst(-1928121592) Else ac = StringTable.bst(-1928054980)

        Call DataTools.ShowWaitMessage(ac, Me)

    End Sub

    ''' <summary>
    ''' The action depends on which view is visible. With the report box shown, it asks for
    ''' confirmation and saves the box text; otherwise, if the grid is visible, it opens
    ''' ContextMenuStrip3 at the mouse.
    ''' </summary>
    Private Sub OnSaveResultsRequested(sender As Object, e As System.EventArgs) Handles Button13.Click

        If K3_rtb_SazCases.Visible = True Then

            Dim rispostaBox As Short = CShort(MsgBox(DataTools.Messages(1206), vbYesNo + vbQuestion))
            If rispostaBox = vbYes Then
                Dim sfd As New SaveFileDialog()
                sfd.FileName = StringTable.bst(-1927863753)
                sfd.Filter = StringTable.bst(-1927863348)
                sfd.Title = StringTable.bst(-1927863335)
                sfd.InitialDirectory = DataTools.InitialDirectory
                If sfd.ShowDialog() = DialogResult.OK And sfd.FileName <> String.Empty Then
                    ' The chosen path is stored through SaveLastPath before File.WriteAllText
                    ' writes the text, replacing any existing file.
                    Dim ns$ = (sfd.FileName) : DataTools.SaveLastPath(ns)
                    File.WriteAllText(sfd.FileName, K3_rtb_SazCases.Text)

                End If

            End If

            ' DATAGRID
        Else
            If Me.DataGridView01.Visible = False Then Exit Sub
            ' PointToClient turns the screen mouse position into form coordinates for Show.
            ContextMenuStrip3.Show(Me, Me.PointToClient(Control.MousePosition))
        End If

    End Sub

    ''' <summary>
    ''' Dispatches on the clicked item's text, matched against localized messages 1735 and 1734; any
    ''' other item does nothing.
    ''' </summary>
    Private Sub OnToolStripItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip3.ItemClicked

        Dim op As String = e.ClickedItem.ToString
        ContextMenuStrip3.Hide() ' obbliga voce - esce altrimenti il programma si pianta

        Dim tab As DataGridView = Me.DataGridView01

        Dim s As New SaveFileDialog
        Dim hel As String = (StringTable.bst(-1927943858))
        ' When the grid holds the transposed table, the clipboard copy gets a different label
        ' string.
        If DataTools.IsTransposed = True Then hel = StringTable.bst(-1927863636)

        ' Esegue selezione
        Select Case op
            Case DataTools.Messages(1735)
                DataTools.CopyGridToClipboard(tab, hel)
            Case DataTools.Messages(1734)

                DataTools.SaveGridToFile(tab, StringTable.bst(-1927943838))

        End Select

    End Sub

End Class
