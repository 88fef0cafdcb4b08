' Lets the user pick an interface language by clicking a label or picture, which stores a numeric
' code in the shared DataTools.LanguageIndex and then closes the form. Each label and its matching
' picture set the same code, from 1 to 4. On close, any code below 1 ends the whole program.
Partial Friend Class LanguageForm3


    Private Sub ChooseLanguage_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        ' Takes the icon from the MainForm8 default instance so both windows show the same icon.
        Me.Icon = My.Forms.MainForm8.Icon
        Me.Text = "GALLEFEN Plus  2019"
    End Sub

    Private Sub ChooseLanguage_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing through the window's close box leaves LanguageIndex unchanged, so the program
        ' ends unless a choice has already set it to 1 or more.
        If DataTools.LanguageIndex < 1 Then
            End
        End If
    End Sub

    Private Sub LabEn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabEn.Click
        DataTools.LanguageIndex = 1
        Me.Close()
    End Sub
    Private Sub LabIt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabIt.Click
        DataTools.LanguageIndex = 2
        Me.Close()
    End Sub
    Private Sub LabExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabExit.Click
        ' Zero makes the FormClosed handler, which runs during Close, end the program.
        DataTools.LanguageIndex = 0
        Me.Close()
        End
    End Sub
    Private Sub LabEs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabEs.Click
        ' LabEs and PictEs set 4, while LabFr and PictFr set 3.
        DataTools.LanguageIndex = 4
        Me.Close()
    End Sub
    Private Sub LabFr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabFr.Click
        DataTools.LanguageIndex = 3
        Me.Close()
    End Sub
    Private Sub PictEn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PictEn.Click
        DataTools.LanguageIndex = 1
        Me.Close()
    End Sub
    Private Sub PictIt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PictIt.Click
        DataTools.LanguageIndex = 2
        Me.Close()
    End Sub
    Private Sub PictEs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PictEs.Click
        DataTools.LanguageIndex = 4
        Me.Close()
    End Sub
    Private Sub PictFr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PictFr.Click
        DataTools.LanguageIndex = 3
        Me.Close()
    End Sub

End Class
