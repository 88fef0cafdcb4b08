' Backs the corpus editing part of the form: it probes a text file's byte order mark to choose an
' encoding, and keeps three grids in step column by column. Those grids are gvExcel for data,
' gvSelNameCol for new column names and gvSelCols for each column's role. The handlers rename
' validated columns, edit one row's full text through txtCorpusDetail, add variables and mode
' values, and move text through the clipboard. Row text lives twice: a flattened, length-capped
' copy in the grid cell and the full string in m_MyTextStrings at the same row index. The dialog
' buttons call InitializeGrids first whenever gvExcel has no columns.
Namespace GalleFen
Partial Public Class FormBuilder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Main data grid; after InitializeGrids column 0 is the "CHK" check column, and its column
    ''' indexes match those of gvSelNameCol and gvSelCols, so handlers use one column index across
    ''' all three grids.
    ''' </summary>
    Public WithEvents gvExcel As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Single-row grid whose cell at each column index holds a proposed new name for the gvExcel
    ''' column at that index; it stays hidden until ToggleNameColumnVisibility shows it.
    ''' </summary>
    Public WithEvents gvSelNameCol As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Single-row grid of combo cells giving each column a role of "Ignore", "Text", "Id_Doc" or
    ''' "FileName"; the text column is found by searching row 0 for "Text".
    ''' </summary>
    Public WithEvents gvSelCols As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Variable names, matched by exact text against gvExcel headers and used as column names in
    ''' m_ExcelTableVariables and m_MyModesTable.
    ''' </summary>
    Public WithEvents lbVars As System.Windows.Forms.ListBox
    ''' <summary>
    ''' Shows the values stored for the selected variable, bound to m_MyModesTable with that
    ''' variable's column as DisplayMember.
    ''' </summary>
    Public WithEvents lbModes As System.Windows.Forms.ListBox
    Public WithEvents lblFileNameField As System.Windows.Forms.Label

#Region "Variables and properties"
    ' ==============================================================================
    ' ============================================================================== 
    ' Is the column of the texts in the table (grid view)
    ' Is the column of the texts in the array (inside the process)
#End Region

#Region "check ascii string"
    ' ==============================================================================
    ' ==============================================================================
    Public Shared Function GetFileEncoding(ByVal srcFile As String) As System.Text.Encoding

        ' *** Use Default of Encoding.Default (Ansi CodePage)
        Dim enc As System.Text.Encoding = System.Text.Encoding.Default

        ' *** Detect byte order mark if any - otherwise assume default
        Dim buffer(4) As Byte
        ' FileShare.ReadWrite lets the probe open a file that another handle still has open for
        ' writing; for a file shorter than five bytes the unread buffer slots stay zero, so only
        ' signatures that fit can match.
        Dim file As New IO.FileStream(srcFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
        Try
            file.Read(buffer, 0, 5)
        Finally
            ' Closing in Finally releases the handle even when Read throws; only the first bytes
            ' are needed.
            file.Close()
        End Try

        ' *** Write the detected encoding
        If buffer(0) = &HEF AndAlso _
            buffer(1) = &HBB AndAlso _
            buffer(2) = &HBF Then
            ' EF BB BF is the UTF-8 byte order mark.
            enc = System.Text.Encoding.UTF8
        ElseIf buffer(0) = &HFE AndAlso _
             buffer(1) = &HFF Then
            ' FE FF marks big-endian UTF-16.
            enc = System.Text.Encoding.BigEndianUnicode

        ElseIf buffer(0) = 0 AndAlso _
             buffer(1) = 0 AndAlso _
             buffer(2) = &HFE AndAlso _
             buffer(3) = &HFF Then
            ' 00 00 FE FF marks big-endian UTF-32; the two True arguments select big-endian byte
            ' order and emitting a byte order mark.
            enc = New System.Text.UTF32Encoding(True, True)
        ElseIf buffer(0) = &H2B AndAlso _
             buffer(1) = &H2F AndAlso _
             buffer(2) = &H76 Then
            ' 2B 2F 76 is the UTF-7 signature.
            enc = System.Text.Encoding.UTF7

        ElseIf buffer(0) = &HFE AndAlso buffer(1) = &HFF Then
            ' Big Endian Unicode
            enc = System.Text.Encoding.GetEncoding(1201)

        ElseIf buffer(0) = &HFF AndAlso buffer(1) = &HFE Then
            ' Little Endian Unicode
            enc = System.Text.Encoding.GetEncoding(1200)

        End If

        ' With no matching signature, such as a plain ASCII file, the ANSI default chosen at the
        ' start is returned.
        Return enc
    End Function

#End Region

#Region "gvExcel Events "
    ' ==============================================================================
    ' column width change
    Private Sub SyncColumnWidths(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles gvSelNameCol.ColumnWidthChanged
        ' ==============================================================================
        gvExcel.Columns.Item(e.Column.Index).Width = e.Column.Width
        ' Resizing a name column copies its width to the same index in the other two grids so the
        ' stacked grids stay lined up; all three must have at least that many columns.
        gvSelCols.Columns.Item(e.Column.Index).Width = e.Column.Width
    End Sub
    ' ==============================================================================
    ' Cell value changed
    Private Sub ValidateAndRenameColumn(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvSelNameCol.CellValueChanged
        ' ==============================================================================
        ' get and modify the string with the name of the column
        Dim colname As String
        ' oldName ends up holding the name just typed into gvSelNameCol, the proposed new name,
        ' while colname below holds the current header it replaces.
        Dim oldName As String = String.Empty
        'disable buttons
        GetRefreshButton().Enabled = False
        ' The buttons are disabled before the _isDirty check, so they end up disabled even when
        ' the handler exits early.
        GetClearButton().Enabled = False
        If _isDirty Then Exit Sub
        If IsNothing(gvSelNameCol.Item(e.ColumnIndex, e.RowIndex).Value) = False Then
            ' The typed name is trimmed, so "  Age " is checked and applied as "Age".
            oldName = gvSelNameCol.Item(e.ColumnIndex, e.RowIndex).Value.ToString.Trim
        End If
        colname = gvExcel.Columns.Item(e.ColumnIndex).HeaderText
        ' For a column in "Ignore" role the name must pass checkAsciiString and be at most 15
        ' characters; on failure the cell is reset to the column's Name, and that assignment
        ' raises CellValueChanged again with the restored name.
        If (checkAsciiString(oldName) = False OrElse oldName.Length > 15) AndAlso _
            gvSelCols.Item(e.ColumnIndex, 0).Value.ToString = "Ignore" Then
            MessageBox.Show(GetLocalizedText(StringTable.bst(-1927971495), "msg1_colName"))
            gvSelNameCol.Item(e.ColumnIndex, e.RowIndex).Value = gvExcel.Columns.Item(e.ColumnIndex).Name

        ElseIf (oldName.IndexOfAny(New Char() {"*"c}) > -1 OrElse oldName = String.Empty) AndAlso _
            gvSelCols.Item(e.ColumnIndex, 0).Value.ToString = "Text" Then
            MessageBox.Show(GetLocalizedText(StringTable.bst(-1927971538), "msgNewColName2"))
            gvSelNameCol.Item(e.ColumnIndex, e.RowIndex).Value = gvExcel.Columns.Item(e.ColumnIndex).Name

        Else

            'Check that there isnt other column with the same name
            For icol As Integer = 0 To gvExcel.Columns.Count - 1
                ' Duplicates are compared trimmed and upper-cased against every other header, so
                ' "AGE " clashes with "age"; the column itself is skipped, so changing only the
                ' case of its own name is accepted.
                If icol <> e.ColumnIndex AndAlso _
                    gvExcel.Columns.Item(icol).HeaderText.ToUpper.Trim = oldName.ToUpper.Trim Then
                    MessageBox.Show(GetLocalizedText(StringTable.bst(-1927978255), "msgColNameExist"))
                    gvSelNameCol.Item(e.ColumnIndex, e.RowIndex).Value = gvExcel.Columns.Item(e.ColumnIndex).Name
                    Exit Sub
                End If
            Next

            'CHANGE THE TITLE INTO GVEXCEL AND GVSELCOLS
            gvExcel.Columns.Item(e.ColumnIndex).Name = oldName
            gvSelCols.Columns.Item(e.ColumnIndex).Name = oldName
            ' HeaderText changes last, and colname was read beforehand, so the old header is still
            ' available for the matching below.
            gvExcel.Columns.Item(e.ColumnIndex).HeaderText = oldName

            ' A column of m_ExcelTableVariables is renamed only when both tables exist, and only
            ' on an exact, case-sensitive match with the old header, unlike the case-insensitive
            ' duplicate test above.
            If IsNothing(m_ExcelTable) = False AndAlso IsNothing(m_ExcelTableVariables) = False Then
                'if this column was variable modify the m_ExcelTableVariables's column's name too

                For c As Integer = 0 To m_ExcelTableVariables.Columns.Count - 1
                    If m_ExcelTableVariables.Columns(c).ColumnName = colname Then
                        m_ExcelTableVariables.Columns(c).ColumnName = oldName
                    End If
                Next
            End If
            'CHANGE THE VARIABLES'
            For c As Integer = 0 To lbVars.Items.Count - 1
                ' lbVars entries equal to the old header are replaced so the list keeps naming the
                ' renamed variable column.
                If lbVars.Items(c).ToString = colname Then
                    lbVars.Items(c) = oldName
                End If
            Next

            ' Green marks an accepted rename; rejected names are restored without changing the
            ' cell colors.
            gvSelNameCol.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.LightGreen
            gvSelNameCol.Item(e.ColumnIndex, e.RowIndex).Style.SelectionBackColor = Color.Green
        End If
    End Sub
    ' ==============================================================================
    'reset text base   
    Private Sub ConfirmClearData(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchButton.Click
        ' ==============================================================================
        If MessageBox.Show(GetLocalizedText(StringTable.bst(-1927978310), "msg_Reset3"), GetLocalizedText(StringTable.bst(-1927978380), "msgCap_Reset3"), MessageBoxButtons.YesNo) = DialogResult.Yes Then
            ' Only a Yes answer clears the grids and disables the search button; No leaves all
            ' data in place.
            resetdatagridview()
            GetSearchButton().Enabled = False
        End If
    End Sub
    ' ==============================================================================
    'active/disable new column name
    Private Sub ToggleNameColumnVisibility(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
        ' ==============================================================================
        If gvSelNameCol.Visible = False Then
            ' When shown, the name row takes gvExcel's scroll offset so its cells sit under the
            ' columns currently visible.
            gvSelNameCol.Visible = True
            gvSelNameCol.HorizontalScrollingOffset = gvExcel.HorizontalScrollingOffset
            ' The button text and tooltip switch between the disable and edit captions to match
            ' the new visibility.
            GetButtonHelp().Text = GetLocalizedText(StringTable.bst(-1927978481), "msgDisableTitle")
            GetToolTip().SetToolTip(GetButtonHelp(), GetLocalizedText(StringTable.bst(-1927978028), "msgDisableTitle"))
        Else
            gvSelNameCol.Visible = False
            GetButtonHelp().Text = GetLocalizedText(StringTable.bst(-1927897633), "msgEditDataTitle")
            GetToolTip().SetToolTip(GetButtonHelp(), GetLocalizedText(StringTable.bst(-1927897698), "msgEditDataTitle"))
        End If
    End Sub


    ' ==============================================================================
    'check/uncheck the row
    Private Sub ToggleRowCheckBox(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvExcel.CellContentClick
        ' ==============================================================================

        ' check/uncheck by clicking on cell
        If e.ColumnIndex = 0 Then
            Dim chkDGV As New DataGridViewCheckBoxCell
            ' The cell toggled is column 0 of the current row, which a click on that row has made
            ' current.
            chkDGV = gvExcel.Rows(gvExcel.CurrentRow.Index).Cells(0)
            ' A null value counts as unchecked, so the first click checks the row.
            If chkDGV.Value Is Nothing Then
                chkDGV.Value = False
            End If
            ' The toggle compares the value's string form; any value other than "True" or "False"
            ' is left unchanged.
            Select Case chkDGV.Value.ToString
                Case "True"
                    chkDGV.Value = False
                Case "False"
                    chkDGV.Value = True
            End Select

        End If

    End Sub

#End Region

#Region "txtCorpusDetail_textchanged"

    ' ==============================================================================
    'Show the edit button when the text differs from the stored one
    Private Sub UpdateTextChangeIndicator(ByVal sender As Object, ByVal e As EventArgs) Handles txtCorpusDetail.TextChanged
        ' ==============================================================================
        If m_iTextColIndex > -1 AndAlso _
            gvExcel.RowCount > 0 Then

            ' ButtonDetail is shown when the row's text cell is empty or its stored full text
            ' differs from the textbox.
            If IsNothing(gvExcel.SelectedCells) = False Then
                'Check if the text was different of the original one
                Dim mydifferenceText As Boolean
                ' The comparison reads m_MyTextStrings rather than the cell because the cell holds
                ' a flattened, capped copy; m_MyTextStrings needs an entry for every grid row.
                If IsNothing(gvExcel.Rows(gvExcel.CurrentCell.RowIndex).Cells(m_iTextColIndex).Value) OrElse _
                    m_MyTextStrings(gvExcel.CurrentCell.RowIndex) <> txtCorpusDetail.Text Then
                    mydifferenceText = True
                Else
                    mydifferenceText = False
                End If
                If mydifferenceText Then
                    GetButtonDetail().Visible = True
                Else
                    GetButtonDetail().Visible = False
                End If
            End If
        End If

    End Sub
    ' ==============================================================================
    'Modify basetext and variable
    Private Sub SaveCorpusText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDetail.Click
        ' ==============================================================================

        If m_iTextColIndex > -1 Then
            If IsNothing(gvExcel.SelectedCells) = False Then
                ' The text cell of the current row is taken by grid index m_iTextColIndex.
                Dim mycell As DataGridViewTextBoxCell = gvExcel.Rows(gvExcel.CurrentCell.RowIndex).Cells(m_iTextColIndex)

                ' The cell receives a display copy with each line feed and carriage return turned
                ' into a space; text over 2500 characters is cut. A 3000-character text becomes
                ' 2500 characters plus " ...", 2504 in all, and a CRLF pair becomes two spaces.
                If txtCorpusDetail.Text.Length <= 2500 Then
                    mycell.Value = txtCorpusDetail.Text.Replace(ChrW(10), " "c).Replace(ChrW(13), " "c)
                Else
                    mycell.Value = txtCorpusDetail.Text.Substring(0, 2500).Replace(ChrW(10), " "c).Replace(ChrW(13), " "c) & " ..."
                End If
                ' The untruncated text goes into m_MyTextStrings at the row index, where
                ' UpdateTextChangeIndicator and SelectPreviousRow read it.
                m_MyTextStrings(gvExcel.CurrentCell.RowIndex) = txtCorpusDetail.Text

                'Disable the buttons
                GetRefreshButton().Enabled = False
                GetClearButton().Enabled = False
            End If
        End If
    End Sub

#End Region

#Region "add mode value"
    ' ==============================================================================
    'Add mode value
    Private Sub AddModeEntry(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRun.Click
        ' ==============================================================================

        Dim check As Boolean = False
        ' The trimmed value is written back, so the box and the stored mode hold the same text.
        GetTextFilter().Text = GetTextFilter().Text.Trim
        If GetTextFilter().Text <> String.Empty Then
            If lbVars.SelectedIndex > -1 Then
                Dim itm As Object
                For Each itm In lbModes.Items
                    ' The duplicate check ignores case, so "MALE" is rejected when "Male" is
                    ' listed.
                    If lbModes.GetItemText(itm).ToUpper = GetTextFilter().Text.ToUpper Then
                        check = True
                        Exit For
                    End If
                Next
                If check = False Then
                    ' Each new value becomes a row in both m_MyModesTable and
                    ' m_ExcelTableVariables with only the selected variable's column set; both
                    ' tables need a column named after that variable.
                    Dim newrow1 As DataRow = m_MyModesTable.NewRow
                    Dim newrow2 As DataRow = m_ExcelTableVariables.NewRow
                    newrow1(lbVars.SelectedItem.ToString) = GetTextFilter().Text
                    newrow2(lbVars.SelectedItem.ToString) = GetTextFilter().Text
                    m_MyModesTable.Rows.Add(newrow1)
                    m_ExcelTableVariables.Rows.Add(newrow2)
                    ' Rebinding with the selected variable as DisplayMember makes lbModes show
                    ' that column's values, including the new one.
                    lbModes.DataSource = m_MyModesTable
                    lbModes.DisplayMember = lbVars.SelectedItem.ToString
                    lbModes.Refresh()
                    GetTextFilter().Text = String.Empty
                Else
                    MessageBox.Show(GetLocalizedText(StringTable.bst(-1927977990), "msgModeExists1") & _
                                    vbCrLf & GetTextFilter().Text & _
                                    vbCrLf & GetLocalizedText(StringTable.bst(-1927978073), "msgModeExists2"))
                End If
            Else
                ' Shown when text was given but no variable is selected in lbVars.
                MessageBox.Show(GetLocalizedText(StringTable.bst(-1927978148), "msg_NoVariableSelected1"))
            End If
        Else
            ' Shown when the mode text is empty after trimming.
            MessageBox.Show(GetLocalizedText(StringTable.bst(-1927978212), "msg_NoVariableSelected2"))
        End If
    End Sub
#End Region

#Region "reset all button andproject Methods"
    Private Sub InitializeGrids()
        ' ==============================================================================
        'Empty the grids and create a new empty m_ExcelTable
        ' ==============================================================================
        resetdatagridview()

        ' Fresh tables and a fresh text list replace the old ones, so earlier rows and variables
        ' are dropped.
        m_ExcelTable = New DataTable
        m_MyTextStrings = New List(Of String)
        m_ExcelTableVariables = New DataTable("m_ExcelTableVariables")

        GetSearchButton().Enabled = True
        'Return the check column to gvExcel
        'FIRST COLUMN Status = new object, variable and text

        gvExcel.TopLeftHeaderCell.Value = "CHK"
        ' The check column goes to index 0 of gvExcel, and a "CHK" column is added to each
        ' selector grid to keep column indexes aligned; the True argument makes it a three-state
        ' column.
        gvExcel.Columns.Insert(0, New DataGridViewCheckBoxColumn(True))
        gvExcel.Columns(0).HeaderText = "CHK"
        Dim myCheckboxColumnVariables As New DataGridViewCheckBoxColumn
        myCheckboxColumnVariables.Name = "CHK"
        gvSelCols.Columns.Add(myCheckboxColumnVariables)
        gvSelNameCol.Columns.Add("CHK", "CHK")
        gvExcel.Columns(0).Width = 25

        'special occupation
        Dim mynewmode As New DataGridViewComboBoxColumn
        ' Column 1 of gvSelCols gets the role combo for the first data column.
        Dim myitems() As Object = New Object() {"Ignore", "Text", "Id_Doc", "FileName"}
        mynewmode.Items.AddRange(myitems)
        gvSelCols.Columns.Add(mynewmode)
        'special name column
        Dim newtextcolumn As New DataGridViewTextBoxColumn
        newtextcolumn.MaxInputLength = Integer.MaxValue
        gvSelNameCol.Columns.Add(newtextcolumn)
        ' Each selector grid gets its single row, which later handlers always address as row 0.
        gvSelNameCol.Rows.Add()
        gvSelCols.Rows.Add()
        ' SET THE COMBO TO "Text" Mode
        gvSelCols.Rows(0).Cells(1).Value = "Text"
        ' Column 1 is marked "Text" and recorded as the text column because the bound "Text" table
        ' column appears after the check column; the code treats a grid index as the table index
        ' plus one.
        m_iTextColIndex = 1
        m_ExcelTable.Columns.Add("Text", GetType(String))
        gvExcel.DataSource = m_ExcelTable

        ' Index of the text column in the table, one less than its grid index.
        m_iTextColIndexArray = 0

        GetPanelFooter().Height = GetStatusPanel().Height

        GetToolbarPanel().Visible = False
        GetSidePanel().Visible = True
        ' Both lines set the same panel visible.
        GetSidePanel().Visible = True

        lblFileNameField.Visible = False
        GetLabelProgress().Visible = False

        GetResetButton().Enabled = True
        GetOkButton().Enabled = True

        ' Sorting is turned off for every column so row order stays fixed, which the row-indexed
        ' m_MyTextStrings depends on.
        For Each myc As DataGridViewColumn In gvExcel.Columns
            myc.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub
#End Region

#Region "btn define analysis sample & metatext "
    ' ==============================================================================
    Private Sub ShowSelectionDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        ' ==============================================================================
        'INSERT variables
        If gvExcel.Columns.Count = 0 Then
            ' The grids are set up on demand when gvExcel has no columns, so the dialog always
            ' opens on a prepared form.
            InitializeGrids()
        End If
        ' The dialog is created once and reused, keeping its state between openings.
        If _selectionDialog Is Nothing Then
            _selectionDialog = New VariableManagerForm(Me)
        End If
        _selectionDialog.ShowDialog(Me)
    End Sub
    ' ==============================================================================
    Private Sub OpenSelectionDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' ==============================================================================
        If gvExcel.Columns.Count = 0 Then
            ' Same lazy set-up as ShowSelectionDialog, run from the OK button.
            InitializeGrids()
        End If
        If _selectionDialog Is Nothing Then
            ' The VariableManagerForm instance is shared with ShowSelectionDialog through
            ' _selectionDialog.
            _selectionDialog = New VariableManagerForm(Me)
        End If
        _selectionDialog.ShowDialog(Me)
    End Sub
#End Region

#Region "add files from textbox"
    ' ==============================================================================
    'add files from textbox"
    ' ==============================================================================
    Private Sub AddValueToTable(ByVal RowText As String)
        ' ==============================================================================
        Dim textcol As Integer = -1
        ' The scan has no early exit, so when several columns are in "Text" role the last one
        ' wins.
        For icol As Integer = 0 To gvSelCols.Columns.Count - 1
            If IsNothing(gvSelCols.Rows(0).Cells(icol).Value) = False Then
                If gvSelCols.Rows(0).Cells(icol).Value.ToString = "Text" Then
                    textcol = icol
                End If
            End If
        Next
        If textcol > -1 Then
            'Then add a new line at the end of the excel workbook
            Dim myRow As DataRow
            myRow = m_ExcelTable.NewRow
            ' textcol - 1 turns the grid index into the table column index by skipping the check
            ' column.
            myRow(textcol - 1) = RowText
            m_ExcelTable.Rows.Add(myRow)
            ' The new grid row is checked at once.
            gvExcel.Item(0, gvExcel.RowCount - 1).Value = True
        Else 'THERE IS NO TEXT COLUMN

            ' Add to Visual Interfaces'
            ' 1. Returns a variable with special occupation 
            Dim mynewmode As New DataGridViewComboBoxColumn
            Dim myitems() As Object = New Object() {"Ignore", "Text", "Id_Doc", "FileName"}
            mynewmode.Items.AddRange(myitems)
            gvSelCols.Columns.Add(mynewmode)
            ' 2. Set the combo to "Text" Mode for this column
            gvSelCols.Rows(0).Cells(gvSelCols.Columns.Count - 1).Value = "Text"

            'Find a column name that doesn't exist yet
            Dim mycolumn = "Add_Txt"
            ' The loop takes the suffix of the last column, in column order, named Add_Txt0 to
            ' Add_Txt19 and adds one. With no such column the name is "Add_Txt1"; with Add_Txt1
            ' then Add_Txt2 it is "Add_Txt3".
            Dim ilog As Integer = 0
            For c As Integer = 0 To m_ExcelTable.Columns.Count - 1
                For ais As Integer = 0 To 19
                    If m_ExcelTable.Columns(c).ColumnName = ("Add_Txt" + ais.ToString) Then
                        ilog = ais
                    End If
                Next
            Next
            ilog += 1
            mycolumn += ilog.ToString
            Dim newtextcolumn As New DataGridViewTextBoxColumn
            gvSelNameCol.Columns.Add(newtextcolumn)
            m_ExcelTable.Columns.Add(mycolumn, GetType(String))
            Dim myRow As DataRow
            myRow = m_ExcelTable.NewRow
            ' The text goes into the last table column, the one just added.
            myRow((m_ExcelTable.Columns.Count - 1)) = RowText
            m_ExcelTable.Rows.Add(myRow)
            gvExcel.Item(0, gvExcel.RowCount - 1).Value = True
        End If
    End Sub
#End Region

#Region "add column/variable "
    ' ==============================================================================
    'add column/variable 
    Private Sub AddVariable(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbSelCol_01.Click
        ' ==============================================================================

        If gvExcel.ColumnCount > 0 Then
            ' Variables can only be added once gvExcel has columns, that is after InitializeGrids
            ' or a loaded file.
            Dim check As Boolean = False
            GetTextPath().Text = GetTextPath().Text.Trim

            If GetTextPath().Text <> String.Empty Then
                Dim itm As Object
                For Each itm In lbVars.Items
                    ' Names are compared case-insensitively against lbVars, so "age" is refused
                    ' when "Age" exists.
                    If lbVars.GetItemText(itm).ToUpper = GetTextPath().Text.ToUpper Then
                        check = True
                        Exit For
                    End If
                Next


                If check = False Then
                    ' ADD A NEW TEXTCOLUMN INTO M_EXCELTABLEVARIABLES
                    m_ExcelTableVariables.Columns.Add(GetTextPath().Text, GetType(String))

                    ' Add to Visual Interfaces'
                    ' 1. Returns a variable with special occupation 
                    Dim mynewmode As New DataGridViewComboBoxColumn
                    Dim myitems() As Object = New Object() {"Ignore", "Text", "Id_Doc", "FileName"}
                    mynewmode.Items.AddRange(myitems)
                    gvSelCols.Columns.Add(mynewmode)
                    ' 2. Set the combo to "Ignore" Mode for this column
                    gvSelCols.Rows(0).Cells(gvSelCols.Columns.Count - 1).Value = "Ignore"
                    'ADD A NEW TEXTCOLUMN into gvSelNameCol
                    Dim newtextcolumn As New DataGridViewTextBoxColumn
                    gvSelNameCol.Columns.Add(newtextcolumn)

                    ' ADD NEW COLUMN GVEXCEL
                    gvExcel.Columns.Add(GetTextPath().Text, GetTextPath().Text)
                    ' The new column is made non-sortable like those set up in InitializeGrids.
                    gvExcel.Columns.Item(gvExcel.Columns.Count - 1).SortMode = DataGridViewColumnSortMode.NotSortable

                    ' ADD NEW COLUMN in listbox variables
                    lbVars.Items.Add(GetTextPath().Text)

                    ' The box is cleared only after a successful add; a duplicate keeps the typed
                    ' text.
                    GetTextPath().Text = String.Empty
                Else
                    MessageBox.Show(GetLocalizedText(StringTable.bst(-1927978778), "msgVarsExists1") & _
                                    vbCrLf & GetTextPath().Text & _
                                    vbCrLf & GetLocalizedText(StringTable.bst(-1927978073), "msgModeExists2"))
                End If
            Else
                ' Shown when the variable name is empty after trimming.
                MessageBox.Show(GetLocalizedText(StringTable.bst(-1927978870), "msgVarsExists3"))
            End If
        End If
    End Sub
#End Region

#Region "  btn extract keywords "
    ' ==============================================================================
    '  btn extract keywords  ============================== 
    Private Sub ShowColumnDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        ' ==============================================================================
        If gvExcel.Columns.Count = 0 Then
            ' Same lazy grid set-up as the other dialog buttons.
            InitializeGrids()
        End If
        If _columnDialog Is Nothing Then
            ' The ColumnDialog is created once and reused on later clicks.
            _columnDialog = New ColumnDialog(Me)
        End If
        _columnDialog.ShowDialog(Me)
    End Sub
#End Region

#Region "btn Paste from CLIPBOARD "
    ' ==============================================================================
    ' btn Paste from CLIPBOARD 
    ' ==============================================================================
    Private Sub PasteCorpusText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExport.Click
        ' ==============================================================================
        Dim iData As IDataObject
        ' Only text content is taken; other clipboard formats leave the textbox untouched.
        iData = Clipboard.GetDataObject()
        ' Paste from CLIPBOARD 
        If iData.GetDataPresent(DataFormats.Text) Then
            ' Setting Text raises TextChanged, so UpdateTextChangeIndicator then shows
            ' ButtonDetail when the pasted text differs from the stored one.
            txtCorpusDetail.Text = DirectCast(iData.GetData(DataFormats.Text), String)
        End If
    End Sub
#End Region

#Region "btn Copy to CLIPBOARD"
    ' ==============================================================================
    ' btn Copy to CLIPBOARD
    ' ==============================================================================
    Private Sub CopyCorpusText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xDrawerHelpBtn.Click
        ' ==============================================================================
        'Copy from txtCorpusDetail to CLIPBOARD 
        If txtCorpusDetail.Text <> String.Empty Then
            ' Clipboard.SetText rejects an empty string, so that case is skipped.
            Clipboard.SetText(txtCorpusDetail.Text)
        End If
    End Sub
#End Region

#Region "btn OPEN TXT FILE"
    ' ==============================================================================
    ' btn OPEN  TXT FILE
    ' ==============================================================================
    Private Sub OpenCorpusFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpen.Click
        ' ==============================================================================
        GetTemplateDialog().Filter = GetLocalizedText(StringTable.bst(-1927978923), "msgArchiveText1") & "|" & "*.txt"
        ' The filter pairs a localized label with "*.txt", and clearing FileName starts the dialog
        ' without a preselected file.
        GetTemplateDialog().FileName = String.Empty

        If GetTemplateDialog().ShowDialog() = DialogResult.OK Then
            ' The size check runs before the reset, so a rejected file leaves the current grid
            ' intact.
            If Not DataTools.EnsureFileWithinLimit(GetTemplateDialog().FileName) Then Exit Sub
            resetdatagridview()
            'Open the text file
            LoadFile(GetTemplateDialog().FileName)
            ' The search button is enabled again after the load, undoing ConfirmClearData's
            ' disabling.
            GetSearchButton().Enabled = True
        End If
    End Sub
#End Region

#Region "Clear data and make comment for the analysis"
    ' Clear data and make comment for the analysis 
    Private Sub ClearCorpusText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        ' Only the textbox is cleared; the grid cell and m_MyTextStrings keep their text until
        ' ButtonDetail saves the change.
        txtCorpusDetail.Text = String.Empty
    End Sub


#End Region

#Region "Choose the previous line of the text "
    ' ==============================================================================
    Private Sub SelectPreviousRow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        ' ==============================================================================

        If m_iTextColIndex > 0 AndAlso gvExcel.CurrentCell.RowIndex > 0 Then
            ' The move requires m_iTextColIndex above 0 and a current row after the first, and it
            ' keeps the current column.
            Dim myIndex As Integer = gvExcel.CurrentCell.RowIndex, iColm As Integer = gvExcel.CurrentCell.ColumnIndex
            gvExcel.ClearSelection()
            ' Setting CurrentCell moves the focus row up one, and the explicit Selected changes
            ' leave only that cell highlighted.
            gvExcel.CurrentCell = gvExcel.Rows(myIndex - 1).Cells(iColm)
            gvExcel.Rows(myIndex).Cells(iColm).Selected = False
            gvExcel.Rows(myIndex - 1).Cells(iColm).Selected = True

            ' The text column is found again from gvSelCols, taking the first "Text" role cell.
            Dim bselcoltext As Boolean = False
            Dim iselcoltext As Integer = -1
            If gvSelCols.Rows.Count > 0 Then
                For Each mycell As DataGridViewCell In gvSelCols.Rows(0).Cells
                    If IsNothing(mycell.Value) = False Then
                        If mycell.Value.ToString = "Text" Then
                            bselcoltext = True
                            iselcoltext = mycell.ColumnIndex
                            Exit For
                        End If
                    End If
                Next
            End If
            ' The textbox is emptied when no column is in "Text" role or the new row's text cell
            ' is null.
            If bselcoltext AndAlso IsNothing(gvExcel.Rows(gvExcel.CurrentCell.RowIndex).Cells(iselcoltext).Value) = False Then
                ' This reads the full text in m_MyTextStrings, not the grid cell, which holds at
                ' most 2500 characters with line breaks flattened.
                txtCorpusDetail.Text = m_MyTextStrings(gvExcel.CurrentCell.RowIndex)
            Else
                txtCorpusDetail.Text = String.Empty
            End If

        End If
    End Sub
#End Region

End Class
End Namespace
