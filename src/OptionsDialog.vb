' The options dialog of the word maps and tables. OK leaves the marker in DataTools.LanguageCodes(9)
' that makes the caller refresh its results view (ChartForm.Scatter3D); cancel answers ErrorCode 35, which
' the category list (GalleFen MainForm7) reads as "nothing changed".
Partial Friend Class OptionsDialog

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        DataTools.LanguageCodes(9) = DataTools.Messages(319)
        Me.Close()
    End Sub

    Private Sub AbortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbortButton.Click
        DataTools.ErrorCode = 35
        Me.Close()
    End Sub

End Class
