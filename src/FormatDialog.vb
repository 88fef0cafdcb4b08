' The choice dialog reached as My.Forms.FormatDialog. The export of the word matrix (ChartForm.BigramExport) shows
' its title, its cancel caption and the panel of the four export formats; the choice comes back in
' DataTools.dot (1 CSV, 2 XLS, 3 Wordstat text, 4 SPSS text). The empty-words table of MainForm9
' (MainForm9.FrequencyList) shows the value box and the confirm button instead; the value comes back in
' DataTools.SelectedValue. Cancel answers 3 in DataTools.ImportCode and DataTools.ErrorCode.
Partial Friend Class FormatDialog

    Private Sub OnFormatClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatButton1.Click, FormatButton2.Click, FormatButton3.Click, FormatButton4.Click
        If sender Is FormatButton1 Then DataTools.dot = 1
        If sender Is FormatButton2 Then DataTools.dot = 2
        If sender Is FormatButton3 Then DataTools.dot = 3
        If sender Is FormatButton4 Then DataTools.dot = 4
        Answer(1)
    End Sub

    Private Sub OnStatClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatButton.Click
        DataTools.SelectedValue = CInt(Val(ExcludedTextBox.Text))
        Answer(1)
    End Sub

    Private Sub OnCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CaptionLabel.Click, CloseButton.Click
        Answer(3)
    End Sub

    Private Sub OnFormKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Answer(3)
    End Sub

    Private Sub Answer(ByVal code As Integer)
        DataTools.ErrorCode = code
        DataTools.ImportCode = CShort(code)
        Me.Close()
    End Sub

    ' The names the two callers use.
    Public ReadOnly Property disz As System.Windows.Forms.Panel
        Get
            Return OptionsPanel
        End Get
    End Property

    Public ReadOnly Property qp1 As System.Windows.Forms.Label
        Get
            Return CaptionLabel
        End Get
    End Property

    Public ReadOnly Property nc As System.Windows.Forms.Label
        Get
            Return TitleLabel
        End Get
    End Property

    Public Function GetOptionsPanel() As System.Windows.Forms.Panel
        Return OptionsPanel
    End Function

    Public Function GetExcludedTextBox() As System.Windows.Forms.TextBox
        Return ExcludedTextBox
    End Function

    Public Function GetMinTextBox() As System.Windows.Forms.TextBox
        Return MinTextBox
    End Function

    Public Function GetMaxTextBox() As System.Windows.Forms.TextBox
        Return MaxTextBox
    End Function

    Public Function GetTitleLabel() As System.Windows.Forms.Label
        Return TitleLabel
    End Function

    Public Function GetCaptionLabel() As System.Windows.Forms.Label
        Return CaptionLabel
    End Function

    Public Function GetCloseButton() As System.Windows.Forms.Button
        Return CloseButton
    End Function

    Public Function GetEmptyCheckBox() As System.Windows.Forms.CheckBox
        Return EmptyCheckBox
    End Function

    Public Function GetStatButton() As System.Windows.Forms.Button
        Return StatButton
    End Function

End Class
