Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    Private Sub OnCollapseToggle(sender As Object, e As System.EventArgs) Handles BtnCollapse.Click
        ' A grid shorter than 30 pixels counts as folded, so the click unfolds it and shows the
        ' down arrow; any other height folds it.
        If Me.ResultsGrid.Height < 30 Then ' minimize
            MaximizeDataGridView(Me, New System.EventArgs)
            Me.BtnCollapse.Image = My.Resources.arrow_down
        Else                                 ' maximize
            MinimizeDataGridView(Me, New System.EventArgs)
            Me.BtnCollapse.Image = My.Resources.arrow_up
        End If
    End Sub

    ''' <summary>
    ''' Folds the grid to a 20-pixel strip, the height LayoutControls also folds it to, so the next
    ''' toggle unfolds it.
    ''' </summary>
    Private Sub MinimizeDataGridView(sender As Object, e As System.EventArgs)
        Me.ResultsGrid.Height = 20
    End Sub

    ''' <summary>
    ''' Unfolds the grid down to the bottom of the window and shows it again, since LayoutControls
    ''' hides it when it folds it.
    ''' </summary>
    Private Sub MaximizeDataGridView(sender As Object, e As System.EventArgs)
        Me.ResultsGrid.Height = Me.ClientSize.Height - Me.ResultsGrid.Top - 10
        Me.ResultsGrid.Visible = True
    End Sub

    '***************************************************************
    ' Export corpus and results to text or xls file 
    ' -------------------------------------------------------------
    '***************************************************************
    Private Sub OnExportClicked(sender As Object, e As System.EventArgs) Handles ExportButton.Click
        Dim gDescription As String
        If DataTools.myAnalysisType = 1 Then
            gDescription = "Corpus"
        Else
            gDescription = "Database"
        End If
        Cursor.Current = Cursors.WaitCursor

        If DataTools.myAnalysisType = 1 Then
            DataTools.CurrentCommand = "GALLEFEN Corpus *.IRaMuTeQ"
        Else
            DataTools.CurrentCommand = "GALLEFEN Database"
        End If

        Dim dt As DataTable = New DataTable
        ' The command chosen above decides the table's content: corpus segments when
        ' myAnalysisType is 1, database records for any other value.
        dt = DataTools.Get_Translated_Segment_Of_Corpus(DataTools.CurrentCommand)
        Dim T As Integer = dt.Rows.Count
        ' ExportTableData takes a grid, so the table is bound to a new grid that is never
        ' displayed.
        Dim DGV As DataGridView = New DataGridView
        DGV.DataSource = dt
        Dim fileName As String = String.Empty
        If DataTools.myAnalysisType = 1 Then
            fileName = "Corpus_segments"
        Else
            fileName = "Database_records"
        End If
        Dim SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        DataTools.ExportTableData(DGV, fileName)
        DGV.Dispose()

        Cursor.Current = Cursors.Default
    End Sub

End Class
