' The options of the report run (ReportBuilder.AnalysisSetup). Without this dialog the caller stands in
' SelectedNumber 10, OptionFlag False, OptionValues(7) 0, an empty LanguageCodes(13) and
' ErrorCode 2; the dialog lets the user set the same values. OK answers ErrorCode 2, cancel 3.
Partial Friend Class OptionsDialog2

    Private Sub OptionsDialog2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DataTools.SelectedNumber >= NumberBox.Minimum And DataTools.SelectedNumber <= NumberBox.Maximum Then
            NumberBox.Value = DataTools.SelectedNumber
        Else
            NumberBox.Value = 10
        End If
        FlagCheck.Checked = DataTools.OptionFlag
        ValueCheck.Checked = (DataTools.OptionValues(7) <> 0)
        CodeTextBox.Text = DataTools.LanguageCodes(13)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        DataTools.SelectedNumber = CInt(NumberBox.Value)
        DataTools.OptionFlag = FlagCheck.Checked
        If ValueCheck.Checked Then DataTools.OptionValues(7) = 1 Else DataTools.OptionValues(7) = 0
        DataTools.LanguageCodes(13) = Trim(CodeTextBox.Text)
        DataTools.OptionsChanged = True
        DataTools.ErrorCode = 2
        Me.Close()
    End Sub

    Private Sub AbortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbortButton.Click
        DataTools.ErrorCode = 3
        Me.Close()
    End Sub

End Class
