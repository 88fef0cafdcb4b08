' The mode dialog reached as New AssetForm and as My.Forms.AssetForm.
' It chooses the kind of analysis (DataTools.CommandType 1 text miner,
' 2 text classifier, 3 profiling, 4 network analysis), full mode (DataTools.UseFullMode) and an
' optional subset (DataTools.LanguageCodes(1), empty for none). Cancel leaves DataTools.Progress at
' 15, which every caller reads as "stop".
Partial Friend Class AssetForm

    Private Sub AssetForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case DataTools.CommandType
            Case 2 : ModeRadio2.Checked = True
            Case 3 : ModeRadio3.Checked = True
            Case 4 : ModeRadio4.Checked = True
            Case Else : ModeRadio1.Checked = True
        End Select
        FullModeCheck.Checked = DataTools.UseFullMode
        SubsetCheck.Checked = False
        SubsetTextBox.Text = String.Empty
    End Sub

    Private Sub SubsetCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubsetCheck.CheckedChanged
        SubsetTextBox.Enabled = SubsetCheck.Checked
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If ModeRadio1.Checked Then DataTools.CommandType = 1
        If ModeRadio2.Checked Then DataTools.CommandType = 2
        If ModeRadio3.Checked Then DataTools.CommandType = 3
        If ModeRadio4.Checked Then DataTools.CommandType = 4
        DataTools.UseFullMode = FullModeCheck.Checked
        If SubsetCheck.Checked Then
            DataTools.LanguageCodes(1) = Trim(SubsetTextBox.Text)
        Else
            DataTools.LanguageCodes(1) = String.Empty
        End If
        ' 2 is the code the callers set themselves when they skip this dialog.
        DataTools.ErrorCode = 2
        Me.Close()
    End Sub

    Private Sub AbortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbortButton.Click
        DataTools.Progress = 15
        Me.Close()
    End Sub

End Class
