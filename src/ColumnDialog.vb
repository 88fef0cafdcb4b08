' "Extract keywords" of GalleFen.FormBuilder: lists the columns of the owner's sheet grid (gvExcel);
' Extract lists the words of the chosen column, the most frequent first, with their counts.
Partial Friend Class ColumnDialog

    Private _owner As GalleFen.FormBuilder

    Public Sub New(ByVal owner As GalleFen.FormBuilder)
        Me.InitializeComponent()
        _owner = owner
    End Sub

    ' The owner keeps this dialog and shows it again, so the columns are read each time it opens.
    Private Sub ColumnDialog_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        ColumnList.Items.Clear()
        KeywordList.Items.Clear()
        For Each column As DataGridViewColumn In _owner.gvExcel.Columns
            ColumnList.Items.Add(column.HeaderText)
        Next
    End Sub

    Private Sub ExtractButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtractButton.Click
        KeywordList.Items.Clear()
        If ColumnList.SelectedIndex < 0 Then Exit Sub
        Dim counts As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        For Each row As DataGridViewRow In _owner.gvExcel.Rows
            Dim cell As Object = row.Cells(ColumnList.SelectedIndex).Value
            If cell Is Nothing OrElse IsDBNull(cell) Then Continue For
            For Each word As String In CStr(cell).Split(New Char() {" "c, ","c, ";"c, "."c, ":"c, "!"c, "?"c, "("c, ")"c, """"c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                If counts.ContainsKey(word) Then counts(word) += 1 Else counts(word) = 1
            Next
        Next
        For Each pair As KeyValuePair(Of String, Integer) In counts.OrderByDescending(Function(p) p.Value).ThenBy(Function(p) p.Key)
            KeywordList.Items.Add(pair.Key & " (" & pair.Value & ")")
        Next
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
