' The settings of the report run (table_variables.vb, ReportBuilder.SequenceReport, ChartForm.ClusterData): how many of
' the DataTools.MatrixRows keys to take. The count comes back in DataTools.SelectedCount; cancel
' answers ErrorCode 3.
Partial Friend Class SettingsDialog

    Private Sub SettingsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CountBox.Maximum = Math.Max(DataTools.MatrixRows, 1)
        If DataTools.SelectedCount >= 1 And DataTools.SelectedCount <= CountBox.Maximum Then
            CountBox.Value = DataTools.SelectedCount
        Else
            CountBox.Value = CountBox.Maximum
        End If
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        DataTools.SelectedCount = CInt(CountBox.Value)
        DataTools.ErrorCode = 0
        Me.Close()
    End Sub

    Private Sub AbortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbortButton.Click
        DataTools.ErrorCode = 3
        Me.Close()
    End Sub

End Class
