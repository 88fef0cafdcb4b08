Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ' Prepares the window when it is loaded
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If DataTools.IsDemoMode Then
            DataTools.ApplyTheme(Me, DataTools.ThemeBackColor, DataTools.ThemeForeColor)
            Button18.BackColor = DataTools.ThemeBackColor
            Button20.BackColor = DataTools.ThemeBackColor
            Button22.BackColor = DataTools.ThemeBackColor
            Button21.BackColor = DataTools.ThemeBackColor
            Button19.BackColor = DataTools.ThemeBackColor
        End If

        ' Multiline lets the hosted text box take a height other than the single-line font height.
        InfoTextBox.TextBox.Multiline = True
        InfoTextBox.TextBox.Location = New Point(InfoTextBox.TextBox.Location.X, 0)
        Dim settingKey As String = StringTable.GetString(-1928064272)
        Dim settingText As String = String.Empty
        DataTools.ReadIniString(settingKey, settingText, DataTools.SettingsFile)
        InfoTextBox.TextBox.Text = UCase(settingText)
        Me.Icon = MainForm.Icon
        ' FormInitialized is set before any control text is localised.
        DataTools.FormInitialized = True

        GridContextMenu.Items(0).Text = DataTools.Messages(1743)
        GridContextMenu.Items(1).Text = DataTools.Messages(1735)
        GridContextMenu.Items(2).Text = DataTools.Messages(1734)
        GridContextMenu.Items(3).Text = DataTools.Messages(1713)

        Select Case DataTools.LanguageIndex
            Case 1
                SessionLabel.Text = UCase(StringTable.GetString(-1927871919))
            Case 2
                SessionLabel.Text = UCase(StringTable.GetString(-1927871966))
            Case 3
                SessionLabel.Text = UCase(StringTable.GetString(-1927871495))
            Case 4
                SessionLabel.Text = UCase(StringTable.GetString(-1927871665))
            Case Else
                SessionLabel.Text = StringTable.GetString(-1927871919)
        End Select

        ' The session set-up is the one of RefreshScreen (ChartForm.3.vb); this part repeated it.
        RefreshScreen()
        OnFormLoad2(sender, e)
    End Sub

End Class
