' Lets the user pick one of four languages: Confirm stores the checked option as LanguageCode 1-4
' and sets ImportCode to 2, while Exit sets ImportCode to 3. With no option checked, Confirm
' leaves the form open. ImportCode also sets how many extra cells CellGrid adds when OperationMode
' is 515.
Option Strict Off
Option Explicit On
Friend Class LanguageForm2
    Inherits System.Windows.Forms.Form
    Private Sub LanguageForm2_Load(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MessageLabel.Text = UCase(Messages(1658))
    End Sub
    Private Sub ConfirmButton_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ConfirmButton.Click
        If RadioOption1.Checked Then
            LanguageCode = 1 'INGLESE
            ImportCode = 2
            Me.Close()
        ElseIf RadioOption2.Checked Then
            LanguageCode = 2 'spagnolo
            ImportCode = 2
            Me.Close()
        ElseIf RadioOption3.Checked Then
            LanguageCode = 3 'francese
            ImportCode = 2
            Me.Close()
        ElseIf RadioOption4.Checked Then
            LanguageCode = 4 'italiano
            ImportCode = 2
            Me.Close()
        End If
    End Sub
    Private Sub ExitButton_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        ImportCode = 3
        Me.Close()
    End Sub

End Class
