Partial Friend NotInheritable Class ExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The exit button; the exports also close the form this way when there is too little to
    ''' export.
    ''' </summary>
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActionButton4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the items of the item table that ReloadItems has just rebuilt (the table the analyses
    ''' count before they run): one row of the list view and one line of the item list each.
    ''' </summary>
    Private Sub ShowItemTable()
        Dim items As DataTable = DataTools.GetDataTable("SELECT * FROM [" & StringTable.bst(-1927850051) & "]")
        ResultsListView.Items.Clear()
        If ResultsListView.Columns.Count = 0 Then ResultsListView.Columns.Add(String.Empty, ResultsListView.ClientSize.Width - 4)
        For Each row As DataRow In items.Rows
            Dim item As String = Convert.ToString(row(0))
            ResultsListView.Items.Add(item)
            ItemListBox.Items.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' Reads the co-occurrences of the items 1 to itemCount (built first when their table is
    ''' missing) and their frequencies, with the queries ReportExporter.ComputeNormalizedMatrix
    ''' uses, and gives: counts (the co-occurrence counts, both ways round), frequencies (from index
    ''' 1), similarity (count / (sqrt(f_i) * sqrt(f_j)) off the diagonal) and distances (1 -
    ''' similarity, packed from index 1 column by column: pairs (2,1), (3,1) ... (n,n-1), the order
    ''' Analysis.ClusterDistances reads). labels, when the caller has none, gets the item names from
    ''' index 0; labelCount the number of items read.
    ''' </summary>
    Private Sub BuildDistanceData(ByVal itemCount As Integer, ByRef labelCount As Integer, ByRef similarity(,) As Double, ByRef distances() As Double, ByRef counts(,) As Long, ByRef labels() As String, ByRef frequencies() As Integer)
        If Not DataTools.TableExists(StringTable.GetString(-1927936914)) Then
            ReportExporter.BuildCooccurrenceTable()
        End If
        Dim pairTable As DataTable = DataTools.QueryTable(StringTable.GetString(-1927303046))
        Dim frequencyTable As DataTable = DataTools.QueryTable(StringTable.GetString(-1927822136))

        counts = New Long(itemCount, itemCount) {}
        frequencies = New Integer(itemCount) {}
        If similarity Is Nothing Then similarity = New Double(itemCount, itemCount) {}
        labelCount = Math.Min(itemCount, frequencyTable.Rows.Count)
        Dim fillLabels As Boolean = labels Is Nothing
        If fillLabels Then labels = New String(itemCount) {}
        For k As Integer = 0 To labelCount - 1
            frequencies(k + 1) = CInt(frequencyTable.Rows(k)(1))
            If fillLabels Then labels(k) = UCase(Convert.ToString(frequencyTable.Rows(k)(0)))
        Next

        For Each row As DataRow In pairTable.Rows
            Dim i As Integer = CInt(row(0))
            Dim j As Integer = CInt(row(1))
            If i >= 1 AndAlso i <= itemCount AndAlso j >= 1 AndAlso j <= itemCount Then
                counts(i, j) = CLng(row(2))
                counts(j, i) = CLng(row(2))
            End If
        Next

        For i As Integer = 1 To itemCount
            For j As Integer = 1 To itemCount
                If i <> j AndAlso counts(i, j) > 0 AndAlso frequencies(i) > 0 AndAlso frequencies(j) > 0 Then
                    similarity(i, j) = counts(i, j) / (Math.Sqrt(frequencies(i)) * Math.Sqrt(frequencies(j)))
                Else
                    similarity(i, j) = 0
                End If
            Next
        Next

        distances = New Double(itemCount * (itemCount - 1) \ 2) {}
        Dim position As Integer = 1
        For c As Integer = 1 To itemCount - 1
            For r As Integer = c + 1 To itemCount
                distances(position) = 1 - similarity(r, c)
                position += 1
            Next
        Next
    End Sub

End Class
