' The expert choice of the analysis (MainForm8.FourthOption): the network mode (1 or 2) and the
' classification mode (2 or 3) that the plain mode sets by itself. OK leaves AnalysisResult at 1;
' cancel leaves it at 0, so the analysis is not run.
Partial Friend Class OptionsDialog4

    Private Sub OptionsDialog4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DataTools.NetworkMode = 1 Then NetworkRadio1.Checked = True Else NetworkRadio2.Checked = True
        If DataTools.ClassificationMode = 2 Then ClassRadio2.Checked = True Else ClassRadio3.Checked = True
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If NetworkRadio1.Checked Then DataTools.NetworkMode = 1 Else DataTools.NetworkMode = 2
        If ClassRadio2.Checked Then DataTools.ClassificationMode = 2 Else DataTools.ClassificationMode = 3
        DataTools.AnalysisResult = 1
        Me.Close()
    End Sub

    Private Sub AbortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbortButton.Click
        DataTools.AnalysisResult = 0
        Me.Close()
    End Sub

End Class
