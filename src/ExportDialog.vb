' The choice between the help document and the text report (ChartForm.ClusterData, as My.Forms.ExportDialog).
' The caller writes the explanation into the five lines OptionButton1-5 and the cancel caption into
' InfoLabel. The document answers ErrorCode 1, the report 2, cancel 3.
Partial Friend Class ExportDialog

    Private Sub DocumentButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DocumentButton.Click
        Answer(1)
    End Sub

    Private Sub ReportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportButton.Click
        Answer(2)
    End Sub

    Private Sub InfoLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoLabel.Click
        Answer(3)
    End Sub

    Private Sub Answer(ByVal code As Integer)
        DataTools.ErrorCode = code
        Me.Close()
    End Sub

End Class
