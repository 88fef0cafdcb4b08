' The shared wait, progress and choice window. Callers set the caption, the texts and which slots
' are visible, then either Show it with Refresh before long work (wait layout) or ShowDialog it
' and read the answer from DataTools.ErrorCode / DataTools.ImportCode (choice layout).
'
' Slots: three text lines, four options, an OK control and a busy indicator. A click on an option
' answers with its rank among the options shown: the first shown gives 1, the second 2, the third
' 3 and the fourth 4. Callers put their cancel option third, so cancel answers 3. The OK control
' accepts the first choice (1). Escape on the dialog cancels (3). The same window also carries the
' four corpus counters the database setup fills (TokensLabel, FormsLabel, TotalLabel,
' ThresholdLabel).
Partial Friend Class ProgressForm

    ' True once an answer has been given while the window is shown as a dialog.
    Private _answered As Boolean

    Private Sub OnChoiceClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Choice1.Click, Choice2.Click, Choice3.Click, Choice4.Click
        ' In the wait layout the window is modeless and a click answers nothing.
        If Not Me.Modal Then Exit Sub
        Dim rank As Integer = 0
        For Each choice As Button In New Button() {Choice1, Choice2, Choice3, Choice4}
            If choice.Visible Then rank = rank + 1
            If choice Is sender Then Exit For
        Next
        Answer(rank)
    End Sub

    Private Sub OnOkClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkChoice.Click
        If Not Me.Modal Then Exit Sub
        Answer(1)
    End Sub

    Private Sub OnFormKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape And Me.Modal Then Answer(3)
    End Sub

    ' Both codes are set: some callers read ErrorCode, others ImportCode.
    Private Sub Answer(ByVal code As Integer)
        DataTools.ErrorCode = code
        DataTools.ImportCode = CShort(code)
        _answered = True
        Me.Close()
    End Sub

    Private Sub OnFormVisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then _answered = False
    End Sub

    ' The shared instance is only hidden when a dialog closes, so the options and the OK control
    ' are hidden again for the next caller, which shows the ones it needs.
    Private Sub OnFormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If _answered Then
            Choice1.Visible = False
            Choice2.Visible = False
            Choice3.Visible = False
            Choice4.Visible = False
            OkChoice.Visible = False
        End If
    End Sub

End Class
