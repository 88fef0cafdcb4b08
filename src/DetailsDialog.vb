' Asks for the code the callers work on. It comes back in DataTools.LanguageCodes(2); cancel
' leaves it empty, which every caller reads as "nothing chosen".
Partial Friend Class DetailsDialog

    Private Sub DetailsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CodeTextBox.Text = DataTools.LanguageCodes(2)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        DataTools.LanguageCodes(2) = Trim(CodeTextBox.Text)
        Me.Close()
    End Sub

    Private Sub AbortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbortButton.Click
        DataTools.LanguageCodes(2) = String.Empty
        Me.Close()
    End Sub

End Class
