' Chooses the kind of run of MainForm7 (DataTools.AnalysisType): 1 detailed report, 2 summary
' report, 10 tables only, 99 export only. Cancel answers ErrorCode 3.
Partial Friend Class OptionsDialog3

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If TypeRadio1.Checked Then DataTools.AnalysisType = 1
        If TypeRadio2.Checked Then DataTools.AnalysisType = 2
        If TypeRadio3.Checked Then DataTools.AnalysisType = 10
        If TypeRadio4.Checked Then DataTools.AnalysisType = 99
        DataTools.ErrorCode = 0
        Me.Close()
    End Sub

    Private Sub AbortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbortButton.Click
        DataTools.ErrorCode = 3
        Me.Close()
    End Sub

End Class
