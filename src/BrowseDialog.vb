Imports System.IO

' The browse window. While it is open the caller lends it DataTools.LanguageCodes(20): a folder
' (its files are listed), a file (its text is shown, a relative name is looked for in the working
' folder) or a message (shown as it is).
Partial Friend Class BrowseDialog

    Private Sub BrowseDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim item As String = DataTools.LanguageCodes(20)
        If item Is Nothing Then item = String.Empty
        Dim path As String = item
        If DataTools.WorkingFolder <> String.Empty And Not (Directory.Exists(path) Or File.Exists(path)) Then
            If Directory.Exists(System.IO.Path.Combine(DataTools.WorkingFolder, item)) Or File.Exists(System.IO.Path.Combine(DataTools.WorkingFolder, item)) Then
                path = System.IO.Path.Combine(DataTools.WorkingFolder, item)
            End If
        End If
        TitleLabel.Text = item
        If item <> String.Empty And Directory.Exists(path) Then
            ContentBox.Lines = Directory.GetFiles(path)
        ElseIf item <> String.Empty And File.Exists(path) Then
            ContentBox.Text = File.ReadAllText(path)
        Else
            ContentBox.Text = item
        End If
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
