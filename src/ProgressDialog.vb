' Asks whether the step of MainForm8.FirstOptions goes on. Stop answers DataTools.DialogResultCode 4, which
' ends the step; going on answers 1.
Partial Friend Class ProgressDialog

    Private Sub ContinueButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContinueButton.Click
        DataTools.DialogResultCode = 1
        Me.Close()
    End Sub

    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        DataTools.DialogResultCode = 4
        Me.Close()
    End Sub

End Class
