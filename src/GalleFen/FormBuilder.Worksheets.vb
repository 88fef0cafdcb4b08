Imports System.IO
Imports Microsoft.Win32
Imports DocumentFormat.OpenXml.Packaging
Imports Xl = DocumentFormat.OpenXml.Spreadsheet

Namespace GalleFen
Partial Public Class FormBuilder

    ' The column types gvSelCols offers for a loaded sheet or text: the ones BuildExportOutput reads.
    Private Shared ReadOnly LoadedColumnTypes() As Object = New Object() {"Text", "Id_Doc", "Numeric", "Doc_Label", "Discard"}

#Region "Start state and reset"

    Private Sub OnBuilderLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Initialize()
    End Sub

    ''' <summary>
    ''' The start state: no data, the file options and the corpus options hidden, the buttons that
    ''' need data disabled and the output pane collapsed.
    ''' </summary>
    Private Sub Initialize()
        resetdatagridview()
        GetFileTypeCombo().Items.Clear()
        GetLabelHint().Text = String.Empty
        GetToolbarPanel().Visible = False
        GetSidePanel().Visible = False
        GetPanelFooter().Height = GetNavigationPanel().Height
        pnSelectField.Visible = False
        PanelCorpus.Visible = False
        PanelFilter.Visible = False
        gvSelNameCol.Visible = False
        pbOutput.Visible = False
        PrintButton.Visible = False
        CloseButton.Visible = False
        GetButtonDetail().Visible = False
        GetButtonStop().Enabled = False
        GetClearButton().Enabled = False
        GetRefreshButton().Enabled = False
        GetSearchButton().Enabled = False
        btnScreening.Enabled = False
        btnExportExcel.Enabled = False
        txtOutput.Text = String.Empty
        GetSplitMain().Panel2Collapsed = True
    End Sub

    ''' <summary>
    ''' Empties the grids, the lists and the tables behind them. m_MyTextStrings is left as a new,
    ''' empty list, so the export's check for imported texts finds none.
    ''' </summary>
    Private Sub resetdatagridview()
        m_iTextColIndex = -1
        m_iTextColIndexArray = -1
        gvExcel.DataSource = Nothing
        gvExcel.Columns.Clear()
        gvSelCols.Columns.Clear()
        gvSelNameCol.Columns.Clear()
        lbModes.DataSource = Nothing
        lbModes.Items.Clear()
        lbVars.Items.Clear()
        txtCorpusDetail.Text = String.Empty
        m_ExcelTable = Nothing
        m_ExcelTableVariables = Nothing
        m_MyModesTable = Nothing
        m_MyTextStrings = New List(Of String)
    End Sub

#End Region

#Region "Load the chosen sheet or text"

    ''' <summary>
    ''' Reads the sheet chosen in FileTypeCombo, or for a .txt or .rdf file its non-empty lines (one
    ''' document a line), into m_ExcelTable and the grids. The first row of a sheet names the columns
    ''' while CheckOptionAlt is checked.
    ''' </summary>
    Private Sub LoadChosenSource(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileTypeCombo.SelectedIndexChanged, ButtonStop.Click
        If String.IsNullOrEmpty(_filePath) Then Exit Sub
        If sender Is GetFileTypeCombo() AndAlso GetFileTypeCombo().SelectedIndex < 0 Then Exit Sub
        Dim ext As String = Path.GetExtension(_filePath).ToUpper
        Dim table As New DataTable
        Try
            Cursor.Current = Cursors.WaitCursor
            If ext = ".TXT" OrElse ext = ".RDF" Then
                table.Columns.Add("Text", GetType(String))
                For Each line As String In File.ReadAllLines(_filePath, GetFileEncoding(_filePath))
                    If line.Trim.Length > 0 Then table.Rows.Add(line)
                Next
            Else
                If GetFileTypeCombo().SelectedIndex < 0 Then Exit Sub
                Dim version As String = If(ext = ".XLS", "Excel 8.0", "Excel 12.0")
                Dim header As String = If(GetCheckOptionAlt().Checked, "YES", "NO")
                Dim con As New OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & _filePath & ";Extended Properties=""" & version & ";HDR=" & header & ";IMEX=1""")
                Dim adapter As New OleDb.OleDbDataAdapter("SELECT * FROM [" & GetFileTypeCombo().SelectedItem.ToString & "]", con)
                adapter.Fill(table)
            End If
            LoadTableIntoGrids(table)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Binds table to gvExcel after the check box column, as InitializeGrids does for a new corpus,
    ''' with every row checked. The column with the most characters is the text column: its full
    ''' texts go to m_MyTextStrings and its type is "Text"; the other columns are typed "Discard" and
    ''' listed as variables, their distinct values as the variables' modes.
    ''' </summary>
    Private Sub LoadTableIntoGrids(ByVal table As DataTable)
        resetdatagridview()
        m_ExcelTable = table
        m_ExcelTableVariables = New DataTable("m_ExcelTableVariables")

        Dim textCol As Integer = 0
        Dim most As Long = -1
        For c As Integer = 0 To table.Columns.Count - 1
            Dim total As Long = 0
            For Each row As DataRow In table.Rows
                total += row(c).ToString.Length
            Next
            If total > most Then
                most = total
                textCol = c
            End If
        Next
        For Each row As DataRow In table.Rows
            m_MyTextStrings.Add(row(textCol).ToString)
        Next
        m_iTextColIndexArray = textCol
        m_iTextColIndex = textCol + 1

        gvExcel.TopLeftHeaderCell.Value = "CHK"
        gvExcel.Columns.Insert(0, New DataGridViewCheckBoxColumn(True))
        gvExcel.Columns(0).HeaderText = "CHK"
        Dim checkColumn As New DataGridViewCheckBoxColumn
        checkColumn.Name = "CHK"
        gvSelCols.Columns.Add(checkColumn)
        gvSelNameCol.Columns.Add("CHK", "CHK")
        For c As Integer = 0 To table.Columns.Count - 1
            Dim typeColumn As New DataGridViewComboBoxColumn
            typeColumn.Items.AddRange(LoadedColumnTypes)
            gvSelCols.Columns.Add(typeColumn)
            Dim nameColumn As New DataGridViewTextBoxColumn
            nameColumn.MaxInputLength = Integer.MaxValue
            gvSelNameCol.Columns.Add(nameColumn)
        Next
        gvSelNameCol.Rows.Add()
        gvSelCols.Rows.Add()
        For c As Integer = 0 To table.Columns.Count - 1
            gvSelCols.Rows(0).Cells(c + 1).Value = If(c = textCol, "Text", "Discard")
        Next

        gvExcel.DataSource = m_ExcelTable
        gvExcel.Columns(0).Width = 25
        For Each column As DataGridViewColumn In gvExcel.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For Each row As DataGridViewRow In gvExcel.Rows
            row.Cells(0).Value = True
        Next
        For c As Integer = 0 To gvExcel.Columns.Count - 1
            gvSelCols.Columns(c).Width = gvExcel.Columns(c).Width
            gvSelNameCol.Columns(c).Width = gvExcel.Columns(c).Width
        Next

        For c As Integer = 0 To table.Columns.Count - 1
            If c <> textCol Then
                Dim variable As String = table.Columns(c).ColumnName
                m_ExcelTableVariables.Columns.Add(variable, GetType(String))
                lbVars.Items.Add(variable)
                For Each value As DataRow In New DataView(table).ToTable(True, variable).Rows
                    If value(0).ToString.Trim <> String.Empty Then
                        Dim mode As DataRow = m_ExcelTableVariables.NewRow
                        mode(variable) = value(0).ToString
                        m_ExcelTableVariables.Rows.Add(mode)
                    End If
                Next
            End If
        Next

        GetPanelFooter().Height = GetStatusPanel().Height
        GetToolbarPanel().Visible = False
        GetSidePanel().Visible = True
        pnSelectField.Visible = True
        PrintButton.Visible = True
        CloseButton.Visible = True
        GetSplitMain().Panel2Collapsed = False
        GetSearchButton().Enabled = True
        btnExportExcel.Enabled = True
    End Sub

#End Region

#Region "Grid and list events"

    ' The header grids keep gvExcel's column widths and horizontal position.
    Private Sub SyncHeaderWidths(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles gvExcel.ColumnWidthChanged
        If e.Column.Index < gvSelNameCol.Columns.Count Then gvSelNameCol.Columns(e.Column.Index).Width = e.Column.Width
        If e.Column.Index < gvSelCols.Columns.Count Then gvSelCols.Columns(e.Column.Index).Width = e.Column.Width
    End Sub

    Private Sub SyncHeaderScroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles gvExcel.Scroll
        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
            gvSelNameCol.HorizontalScrollingOffset = gvExcel.HorizontalScrollingOffset
            gvSelCols.HorizontalScrollingOffset = gvExcel.HorizontalScrollingOffset
        End If
    End Sub

    ''' <summary>
    ''' Lists the modes of the chosen variable (its values in m_ExcelTableVariables) in lbModes and
    ''' shows the panel that adds a mode.
    ''' </summary>
    Private Sub ShowVariableModes(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbVars.SelectedIndexChanged
        lbModes.DataSource = Nothing
        If lbVars.SelectedIndex < 0 OrElse m_ExcelTableVariables Is Nothing OrElse
            Not m_ExcelTableVariables.Columns.Contains(lbVars.SelectedItem.ToString) Then
            PanelCorpus.Visible = False
            PanelFilter.Visible = False
            Exit Sub
        End If
        Dim variable As String = lbVars.SelectedItem.ToString
        Dim modes As New DataView(m_ExcelTableVariables)
        modes.RowFilter = "[" & variable.Replace("\", "\\").Replace("]", "\]") & "] IS NOT NULL"
        m_MyModesTable = modes.ToTable(True, variable)
        lbModes.DataSource = m_MyModesTable
        lbModes.DisplayMember = variable
        pnSelectField.Visible = True
        PanelCorpus.Visible = True
    End Sub

    Private Sub ShowApplyModePanel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbModes.SelectedIndexChanged
        PanelFilter.Visible = lbModes.SelectedIndex > -1
    End Sub

    ''' <summary>
    ''' Writes the chosen mode into the chosen variable's column on every row with a selected cell.
    ''' </summary>
    Private Sub ApplyModeToRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        If lbVars.SelectedIndex < 0 OrElse lbModes.SelectedIndex < 0 Then Exit Sub
        Dim variable As String = lbVars.SelectedItem.ToString
        If Not gvExcel.Columns.Contains(variable) Then Exit Sub
        Dim mode As String = lbModes.GetItemText(lbModes.SelectedItem)
        For Each cell As DataGridViewCell In gvExcel.SelectedCells
            gvExcel.Rows(cell.RowIndex).Cells(variable).Value = mode
        Next
    End Sub

#End Region

#Region "Closing"

    ' Closing while the export runs stops it: BuildExportOutput reads b_CancelWork on each selected row.
    Private Sub OnBuilderClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If _workingForm IsNot Nothing Then b_CancelWork = True
    End Sub

    Private Sub OnBuilderClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If _selectionDialog IsNot Nothing Then _selectionDialog.Dispose()
        If _columnDialog IsNot Nothing Then _columnDialog.Dispose()
        _selectionDialog = Nothing
        _columnDialog = Nothing
    End Sub

    ''' <summary>
    ''' The builder's last step: the corpus file the export wrote (DataTools.LanguageCodes(19))
    ''' becomes a project. LanguageForm asks for its name and language, copies the file into the
    ''' project folder and sets ImportCode 999, on which OnExitRequested closes the builder.
    ''' </summary>
    Private Sub CloseBuilder()
        _workState = New LanguageForm(Me)
        _workState.ShowDialog(Me)
    End Sub

    ' Answering Yes after a successful export goes on to the builder's last step at once.
    Private Sub GoOutOfTutorialMode()
        OnExitRequested(Me, System.EventArgs.Empty)
    End Sub

    ' True when a column is typed Doc_Label: the document label the corpus file writes for each row.
    Private Function ThereIsADocNameVar() As Boolean
        If gvSelCols.Rows.Count = 0 Then Return False
        For Each cell As DataGridViewCell In gvSelCols.Rows(0).Cells
            If cell.Value IsNot Nothing AndAlso cell.Value.ToString = "Doc_Label" Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Saves the builder's table as it stands (every row, the columns after the check box column,
    ''' the text column with its full texts) as an Excel workbook beside the source file:
    ''' &lt;source name&gt;_builder.xlsx. False when there is no source file or the file cannot be written.
    ''' </summary>
    Private Function GenerateExcelFileCorpusAfterBuilder() As Boolean
        Dim source As String = GetTemplateDialog().FileName
        If String.IsNullOrEmpty(source) OrElse gvExcel.Columns.Count < 2 Then Return False
        Dim target As String = Path.Combine(Path.GetDirectoryName(source), Path.GetFileNameWithoutExtension(source) & "_builder.xlsx")
        Try
            Using document As SpreadsheetDocument = SpreadsheetDocument.Create(target, DocumentFormat.OpenXml.SpreadsheetDocumentType.Workbook)
                Dim book As WorkbookPart = document.AddWorkbookPart()
                book.Workbook = New Xl.Workbook()
                Dim sheet As WorksheetPart = book.AddNewPart(Of WorksheetPart)()
                Dim data As New Xl.SheetData()
                sheet.Worksheet = New Xl.Worksheet(data)
                Dim sheets As Xl.Sheets = book.Workbook.AppendChild(New Xl.Sheets())
                sheets.AppendChild(New Xl.Sheet() With {.Id = book.GetIdOfPart(sheet), .SheetId = 1UI, .Name = "Corpus"})

                Dim values As New List(Of String)
                For c As Integer = 1 To gvExcel.Columns.Count - 1
                    values.Add(gvExcel.Columns(c).HeaderText)
                Next
                data.AppendChild(WorkbookRow(values))
                For Each row As DataGridViewRow In gvExcel.Rows
                    values.Clear()
                    For c As Integer = 1 To gvExcel.Columns.Count - 1
                        If c = m_iTextColIndex AndAlso row.Index < m_MyTextStrings.Count Then
                            values.Add(m_MyTextStrings(row.Index))
                        ElseIf row.Cells(c).Value Is Nothing Then
                            values.Add(String.Empty)
                        Else
                            values.Add(row.Cells(c).Value.ToString)
                        End If
                    Next
                    data.AppendChild(WorkbookRow(values))
                Next
                book.Workbook.Save()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Function WorkbookRow(ByVal values As List(Of String)) As Xl.Row
        Dim row As New Xl.Row()
        For Each value As String In values
            Dim cell As New Xl.Cell() With {.DataType = Xl.CellValues.InlineString}
            cell.AppendChild(New Xl.InlineString(New Xl.Text(value)))
            row.AppendChild(cell)
        Next
        Return row
    End Function

#End Region

#Region "Helpers"

    ''' <summary>
    ''' True when every character of s is printable ASCII (space to "~"), the only characters the
    ''' corpus file takes in variable names and modes.
    ''' </summary>
    Public Function checkAsciiString(ByVal s As String) As Boolean
        If s Is Nothing Then Return True
        For Each c As Char In s
            If AscW(c) < 32 OrElse AscW(c) > 126 Then Return False
        Next
        Return True
    End Function

    ' True when another program holds the file open (it cannot be opened for exclusive reading).
    Private Function IsFileLocked(ByVal file As FileInfo) As Boolean
        Try
            Using stream As FileStream = file.Open(FileMode.Open, FileAccess.Read, FileShare.None)
            End Using
        Catch ex As IOException
            Return True
        End Try
        Return False
    End Function

    ' The folder of the help files under the program's folder: none, the .CHM files stand beside it.
    Private NotInheritable Class Cfg
        Public Shared ReadOnly HDeskBoard As String = String.Empty

        ' The folder name between path separators; an empty name gives one separator.
        Public Shared Function Slash(ByVal folder As String) As String
            If folder = String.Empty Then Return Path.DirectorySeparatorChar
            Return Path.DirectorySeparatorChar & folder & Path.DirectorySeparatorChar
        End Function
    End Class

    ''' <summary>
    ''' Reads the registry: OpenKey(hive) starts at a hive, OpenKey(name) goes down to a subkey of the
    ''' key reached, ReadValue(name) returns a value of that key (Nothing where key or value is missing).
    ''' </summary>
    Private NotInheritable Class RegistryReader
        Private _key As RegistryKey

        Public Sub OpenKey(ByVal hive As RegistryKey)
            _key = hive
        End Sub

        Public Sub OpenKey(ByVal name As String)
            If _key IsNot Nothing Then _key = _key.OpenSubKey(name)
        End Sub

        Public Function ReadValue(ByVal name As String) As Object
            If _key Is Nothing Then Return Nothing
            Return _key.GetValue(name)
        End Function
    End Class

#End Region

End Class
End Namespace
