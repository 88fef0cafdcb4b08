' Helpers that export a WinForms ListView's contents to CSV, to text files or through a DataTable
' to a spreadsheet writer, fill a ListView from a SQL query, and sort it when a column header is
' clicked. The export methods read items and sub-items by position. The text exports build their
' whole output before asking for a file through a SaveFileDialog. They rely on DataTools for the
' initial folder, messages, path handling and the spreadsheet writer. Sorting has two parts:
' SortListViewByColumn picks the direction from a marker prefixed to the header text and installs
' a ListViewItemComparer, which compares the clicked column as numbers, dates or text.
Imports System.Data.SqlClient

Public NotInheritable Class ListViewHelper

    Public Sub ScanSubItemCounts(e As String, ByRef Lv As System.Windows.Forms.ListView, HL As String)

        Dim col As Integer = 1
        For Each IT As ListViewItem In Lv.Items
            For i As Integer = 0 To IT.SubItems.Count - 1
            Next
        Next
    End Sub

    ''' <summary>
    ''' riceve una Listview e stampa il contenuto in un file CSV leggibile da Excel,
    ''' senza images
    ''' </summary> 
    ''' <param name="pathFileXLS"></param>
    ''' <param name="Lv"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExportListViewToCsv(pathFileXLS As String, Lv As ListView) As Boolean
        ' Any exception, including one from a row with fewer sub-items than columns, becomes a
        ' False result; True means every row was written.
        Try
            Dim pathOK As String = pathFileXLS
            Call DataTools.pathUserGALLEFEN(pathOK)

            ' The writer replaces any existing file, and Using closes it even when a write throws,
            ' so rows written before a failure stay in the file.
            Using fs As New System.IO.StreamWriter(pathFileXLS)

            'intestazione
            For c As Integer = 0 To Lv.Columns.Count - 1
                ' Each header is wrapped in double quotes with embedded quotes removed rather than
                ' escaped, and every field, the last included, is followed by cfgGalleFen.TsepCSV,
                ' so headers Name and Qty come out as "Name"<sep>"Qty"<sep>.
                fs.Write(Chr(34) & Lv.Columns.Item(c).Text.Replace(Chr(34), "") & Chr(34) & cfgGalleFen.TsepCSV)
            Next
            fs.WriteLine()

            'data
            For i As Integer = 0 To Lv.Items.Count - 1
                For c As Integer = 0 To Lv.Columns.Count - 1
                    ' Rows use the same quoting; SubItems(c) is read by column index, so an item
                    ' with fewer sub-items than the ListView has columns throws and ends the
                    ' export through the Catch.
                    fs.Write(Chr(34) & Lv.Items.Item(i).SubItems(c).Text.Replace(Chr(34), "") & Chr(34) & cfgGalleFen.TsepCSV)
                Next
                fs.WriteLine()
            Next

            'chiusura
            End Using

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' riceve una Listview, ne copia il contenuto in una DataTable e lo salva nel file scelto
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <param name="Lv"></param>
    ''' <remarks></remarks>
    Public Sub SaveViaDataTable(FileName As String, Lv As ListView)

        Dim sfdExportFile As New SaveFileDialog With {.Title = "",
                                                      .Filter = "",
                                                      .FileName = FileName,
                                                      .InitialDirectory = DataTools.InitialDirectory}

        ' Cancelling the dialog or confirming an empty name leaves without exporting anything.
        If Not (sfdExportFile.ShowDialog() = DialogResult.OK) Or sfdExportFile.FileName = String.Empty Then
            Exit Sub
        End If

        Dim headers As New List(Of String)
        Dim idx As Integer = 0
        For Each col As ColumnHeader In Lv.Columns
            headers.Add(Lv.Columns(idx).Text)
            idx += 1
        Next

        ' Every column is typed String, so numbers and dates reach the spreadsheet writer as text.
        Dim myDataTable As New DataTable
        For Each colName As String In headers
            myDataTable.Columns.Add(colName, GetType(String))
        Next

        idx = 0
        For Each item As ListViewItem In Lv.Items
            Dim myRow As DataRow = myDataTable.NewRow()
            ' Copies every sub-item that has a matching column.
            For c As Integer = 0 To Math.Min(item.SubItems.Count, myDataTable.Columns.Count) - 1
                ' Because of Math.Min in the loop bound, an item with 2 sub-items in a 4-column
                ' table fills cells 0 and 1 and leaves cells 2 and 3 as DBNull, while sub-items
                ' beyond the last column are dropped.
                myRow(c) = item.SubItems(c).Text
            Next
            myDataTable.Rows.Add(myRow)
        Next

        Dim sheetName As String = ""
        Dim errMsg As String = DataTools.Messages(1744) & ""
        ' ExportDataTableToExcel receives the chosen path, the table, an empty sheet name and a
        ' preloaded error text; only its Boolean result decides which message is shown.
        If DataTools.ExportDataTableToExcel(sfdExportFile.FileName, myDataTable, sheetName, errMsg) Then
            MsgBox(DataTools.Messages(1709))
        Else
            MsgBox(DataTools.Messages(1744) & "")
        End If
    End Sub

    ''' <summary>
    ''' Releases a COM reference through Marshal.ReleaseComObject and swallows any failure, such as
    ''' a non-COM argument; the Finally forces a garbage collection whether or not the release
    ''' succeeded.
    ''' </summary>
    Private Sub ReleaseObject(o As Object)
        Try
            Runtime.InteropServices.Marshal.ReleaseComObject(o)
            o = Nothing
        Catch ex As Exception
            o = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' riceve una Listview e stampa il contenuto in un file TXT
    ''' </summary>
    ''' <param name="Lv"></param>
    ''' <remarks></remarks>
    Public Sub SaveItemTextToFile(ByRef Lv As ListView)

        Dim strEXP As String = String.Empty
        ' The text is built before the dialog opens, so when an item fails, the user is never
        ' asked for a file.
        Try
            For Each item As ListViewItem In Lv.Items
                ' Each item needs a second sub-item. The first item without one throws, and the
                ' Catch reports the error and nothing is saved.
                strEXP &= item.Text & vbTab & item.SubItems(1).Text & vbCrLf
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        Dim sfdExportFile As New SaveFileDialog With {.Filter = My.Resources.CommonText.FILE_FILTER_TXT,
                                                      .FileName = "Pairwise.log.txt",
                                                      .InitialDirectory = DataTools.InitialDirectory}

        If sfdExportFile.ShowDialog() = DialogResult.OK Then
            Dim fichier As String = sfdExportFile.FileName
            Call DataTools.pathUserGALLEFEN(fichier)
            ' The writer opens without append, so an existing file at the chosen path is replaced.
            Dim fs As New System.IO.StreamWriter(sfdExportFile.FileName)
            fs.Write(strEXP)
            fs.Close()
        End If
    End Sub

    ''' <summary>
    ''' riceve una Listview e stampa il contenuto in un file TXT
    ''' </summary>
    ''' <param name="Lv"></param>
    ''' <remarks></remarks>
    Sub SaveItemTextLines(ByRef Lv As ListView)

        Dim strEXP As String = String.Empty
        ' The Catch is empty, so if reading items fails, whatever text was gathered so far is
        ' still offered for saving.
        Try
            For Each item As ListViewItem In Lv.Items
                ' Each line holds only the item's first-column text; an empty ListView produces an
                ' empty file.
                strEXP &= item.Text & vbCrLf
            Next
        Catch ex As Exception
        End Try

        Dim sfdExportFile As New SaveFileDialog With {.Filter = My.Resources.CommonText.FILE_FILTER_TXT,
                                                      .FileName = String.Empty,
                                                      .InitialDirectory = DataTools.InitialDirectory}

        If sfdExportFile.ShowDialog() = DialogResult.OK Then
            Dim fichier As String = sfdExportFile.FileName
            Call DataTools.pathUserGALLEFEN(fichier)
            Dim fs As New System.IO.StreamWriter(sfdExportFile.FileName)
            fs.Write(strEXP)
            fs.Close()

        End If
    End Sub

    ''' <summary>
    ''' riceve una Listview e un filename e aggiunge le voci selezionate in un file TXT
    ''' </summary>
    ''' <param name="Lv"></param>
    ''' <param name="FileNameDOC"></param>
    ''' <remarks></remarks>
    Sub AppendCheckedItemsToFile(ByRef Lv As ListView, ByRef FileNameDOC As String)

        Dim strEXP As String = String.Empty
        Try
            ' Only checked items are collected; with none checked, the dialog still opens and an
            ' empty string is appended.
            For Each item As ListViewItem In Lv.Items
                If item.Checked = True Then
                    strEXP &= item.Text & vbCrLf
                End If
            Next
        Catch ex As Exception
        End Try

        Dim sfdExportFile As New SaveFileDialog With {.Filter = My.Resources.CommonText.FILE_FILTER_TXT,
                                                      .FileName = FileNameDOC,
                                                      .InitialDirectory = DataTools.InitialDirectory}

        If sfdExportFile.ShowDialog() = DialogResult.OK Then
            Dim fichier As String = sfdExportFile.FileName
            Call DataTools.pathUserGALLEFEN(fichier)
            ' The file opens in append mode with UTF-16 (Encoding.Unicode), so repeated calls on
            ' the same file add to its end instead of replacing it.
            Dim fs As New System.IO.StreamWriter(sfdExportFile.FileName, True, System.Text.Encoding.Unicode)
            fs.Write(strEXP)
            fs.Close()
        Else
            ' Cancelling returns before the success message, which is shown only after a write.
            Exit Sub
        End If
        MsgBox(DataTools.Messages(1709))
    End Sub

    ''' <summary>
    ''' esegue la query ricevuta e carica il risultato nella Listview
    ''' </summary>
    ''' <param name="Lv"></param>
    ''' <param name="FileNameDOC">query</param>
    ''' <param name="KeyWord"></param>
    ''' <remarks></remarks>
    Sub LoadTableIntoListView(ByRef Lv As ListView,
                              ByRef FileNameDOC As String,
                              ByRef KeyWord As String)

        Lv.Font = New Font("Courier New", 8, FontStyle.Bold)

        ' FileNameDOC holds the SQL text. Fill opens and closes the connection itself, and nothing
        ' here catches a SQL or connection error, so such errors reach the caller.
        Dim myCommandSQL As New SqlDataAdapter(FileNameDOC, DataTools.ConnectionString)
        Dim myDataTable As New DataTable

        myCommandSQL.Fill(myDataTable)

        Dim tcol As Integer = 0
        Dim X As Integer = 0
        Dim colNum As Long = myDataTable.Columns.Count
        ' VB array bounds make myRiga hold colNum + 1 entries; the same array is reused for every
        ' row, and each new ListViewItem takes its texts when it is constructed.
        Dim myRiga(colNum) As String

        For tcol = 0 To myDataTable.Columns.Count - 1
            ' One header is added per result column, after any columns the ListView already has.
            Lv.Columns.Add(myDataTable.Columns(tcol).ColumnName.ToString)
        Next
        For tRow = 0 To myDataTable.Rows.Count - 1
            For tcol = 0 To myDataTable.Columns.Count - 1

                If tcol = 0 Then 'parolaChiave
                    ' The first column is upper-cased, for example "abc" shows as "ABC".
                    myRiga(tcol) = UCase(myDataTable.Rows(tRow)(tcol).ToString)
                Else
                    myRiga(tcol) = myDataTable.Rows(tRow)(tcol).ToString
                    ' Every other column is forced to a number: "n/a" becomes 0, stored as "0",
                    ' while "12.5" is kept, and these columns are right-aligned again on every
                    ' row.
                    If Not IsNumeric(myRiga(tcol)) Then myRiga(tcol) = 0
                    Lv.Columns.Item(tcol).TextAlign = HorizontalAlignment.Right
                End If
            Next

            Dim lvItem As New ListViewItem(myRiga)
            Lv.Items.Add(lvItem)
        Next
    End Sub

    ''' <summary>
    ''' colAnt is the header sorted last, or Nothing on the first click; it is passed ByVal, so the
    ''' caller must keep ListView.Columns(e.Column) itself and pass it in on the next click.
    ''' </summary>
    Public Sub SortListViewByColumn(ByRef ListView As ListView, sender As Object, e As System.Windows.Forms.ColumnClickEventArgs, ByVal colAnt As ColumnHeader)
        ' The target column.
        Dim ColumnHead As ColumnHeader = ListView.Columns(e.Column)

        Dim sort_order As SortOrder
        If (colAnt Is Nothing) Then
            sort_order = SortOrder.Ascending
        Else
            ' The ListView is sorted.

            ' If new column, sort ascending.
            If (ColumnHead.Equals(colAnt)) Then
                ' An existing column was selected. Reverse the sort direction.
                If colAnt.Text.StartsWith(tUp) Then
                    ' Example: a first click on "Name" sorts ascending and shows tUp & "Name"; a
                    ' second click sees the tUp prefix and switches to descending.
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                sort_order = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            If Left(colAnt.Text.Substring(0), 1) = tUp Or Left(colAnt.Text.Substring(0), 1) = tDown Then
                ' Exactly one leading marker character is stripped from the old header, whether or
                ' not it is the clicked one, so the new marker below never lands on top of an old
                ' one.
                colAnt.Text = colAnt.Text.Substring(1)
            End If
        End If

        ' Display the new sort order.
        colAnt = ColumnHead
        If (sort_order = SortOrder.Ascending) Then
            colAnt.Text = tUp & colAnt.Text
        Else
            colAnt.Text = tDown & colAnt.Text
        End If

        ' Create a comparer.
        ListView.ListViewItemSorter = New ListViewItemComparer(e.Column, sort_order)

        ' Sort.
        ListView.Sort()
    End Sub

    ''' <summary>
    ''' Questa classe implementa un oggetto  IComparer
    ''' </summary>
    ''' <remarks></remarks>
    Public NotInheritable Class ListViewItemComparer
        Implements IComparer

        ''' <summary>
        ''' Index of the sub-item that is compared; 0 is the item's own text.
        ''' </summary>
        Private col_number As Integer
        ''' <summary>
        ''' Direction fixed at construction; Descending makes Compare swap its operands.
        ''' </summary>
        Private sort_order As SortOrder

        Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
            col_number = column_number
            Me.sort_order = sort_order
        End Sub

        Public Function Compare(ByVal x As [Object], ByVal y As [Object]) As Integer Implements IComparer.Compare
            Dim item_x As ListViewItem = DirectCast(x, ListViewItem)
            Dim item_y As ListViewItem = DirectCast(y, ListViewItem)

            ' Get the sub-item values.
            Dim string_x As String

            ' An item without this column compares as an empty string instead of throwing.
            If item_x.SubItems.Count <= col_number Then
                string_x = String.Empty
            Else
                string_x = item_x.SubItems(col_number).Text
            End If

            Dim string_y As String

            If item_y.SubItems.Count <= col_number Then
                string_y = String.Empty
            Else
                string_y = item_y.SubItems(col_number).Text
            End If

            ' Compare them.
            If (sort_order = SortOrder.Ascending) Then
                ' When both values are numeric they sort by value, so "9" comes before "10", which
                ' a text comparison would reverse; if only one side is numeric, the date rule and
                ' then the text rule apply.
                If (IsNumeric(string_x) And IsNumeric(string_y)) Then
                    Return CDbl(string_x).CompareTo(CDbl(string_y))
                ElseIf (IsDate(string_x) And IsDate(string_y)) Then
                    ' When both values are dates they compare as DateTime, with IsDate and
                    ' DateTime.Parse both reading the current culture's formats.
                    Return DateTime.Parse(string_x).CompareTo(DateTime.Parse(string_y))
                Else
                    ' Otherwise String.Compare orders the values as culture-sensitive text.
                    Return [String].Compare(string_x, string_y)
                End If
            Else
                If (IsNumeric(string_x) And IsNumeric(string_y)) Then
                    ' The descending branch repeats the same three rules with x and y swapped.
                    Return CDbl(string_y).CompareTo(CDbl(string_x))
                ElseIf (IsDate(string_x) And IsDate(string_y)) Then
                    Return DateTime.Parse(string_y).CompareTo(DateTime.Parse(string_x))
                Else
                    Return [String].Compare(string_y, string_x)
                End If
            End If
        End Function
    End Class

End Class
