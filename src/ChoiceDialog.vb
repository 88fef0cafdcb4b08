''' <summary>
''' A modal language picker whose result goes back through shared fields in DataTools: on load
''' ImportCode is reset to 0; clicking any flag or its label stores a language number 1–7 in
''' CorpusLanguage, sets ImportCode to 2 and closes; Cancel, or closing without a choice, leaves
''' ImportCode at 3. Each label handler forwards to its flag handler, so both react the same way.
''' Whether the seventh flag was hidden before load decides the layout. In the tall layout that flag
''' shows a notice instead of choosing, and a text box lists texts that ShowLanguageInfo orders by
''' LanguageIndex.
''' </summary>
Friend NotInheritable Class ChoiceDialog

    Private Sub ChoiceDialog_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The reset to 0 lets FormClosing tell a chosen language (2) apart from no choice, even
        ' when the dialog is shown more than once.
        DataTools.ImportCode = 0
        ' A hidden seventh flag selects the tall layout: the form becomes 400 high and reveals the
        ' flag, its label and the info controls. FlagPicture7_Click later tests the height above
        ' 300 to tell the two layouts apart.
        If Not FlagPicture7.Visible Then
            Me.Height = 400
            MessageTextBox.Visible = True
            InfoLabel.Visible = True
            FlagPicture7.Visible = True
            LanguageLabel7.Visible = True
            ' The label shows message 1657 from DataTools.Messages in upper case.
            InfoLabel.Text = UCase(DataTools.Messages(1657))
            ShowLanguageInfo()
        Else
            ' In the compact 145-high layout the seventh flag stays visible and acts like the
            ' other flags.
            Me.Height = 145
            MessageTextBox.Visible = False
            InfoLabel.Visible = False
        End If
    End Sub

    Private Sub ChoiceDialog_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' The event runs on every close, including after a flag or Cancel click. Only a value
        ' below 1, meaning nothing was chosen, becomes 3, so a 2 set by a flag survives.
        If DataTools.ImportCode < 1 Then
            DataTools.ImportCode = 3
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub FlagPicture1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlagPicture1.Click
        ' The flag handlers differ only in the language number stored. Each sets ImportCode to 2
        ' before Close, so FormClosing keeps that value.
        DataTools.CorpusLanguage = 1
        DataTools.ImportCode = 2
        Close()
    End Sub

    Private Sub FlagPicture2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlagPicture2.Click
        DataTools.CorpusLanguage = 2
        DataTools.ImportCode = 2
        Close()
    End Sub

    Private Sub FlagPicture3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlagPicture3.Click
        DataTools.CorpusLanguage = 3
        DataTools.ImportCode = 2
        Close()
    End Sub

    Private Sub FlagPicture4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlagPicture4.Click
        DataTools.CorpusLanguage = 4
        DataTools.ImportCode = 2
        Close()
    End Sub

    Private Sub FlagPicture5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlagPicture5.Click
        DataTools.CorpusLanguage = 5
        DataTools.ImportCode = 2
        Close()
    End Sub

    Private Sub FlagPicture6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlagPicture6.Click
        DataTools.CorpusLanguage = 6
        DataTools.ImportCode = 2
        Close()
    End Sub

    Private Sub FlagPicture7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlagPicture7.Click
        ' A height above 300 means the tall layout from Load. There the click shows a notice
        ' chosen by LanguageIndex 1–4 and leaves the dialog open without a selection; any other
        ' LanguageIndex shows nothing.
        If Me.Height > 300 Then
            Select Case DataTools.LanguageIndex
                Case 1
                    MsgBox(StringTable.GetString(-1927962447), MsgBoxStyle.OkOnly)
                Case 2
                    MsgBox(StringTable.GetString(-1927962617), MsgBoxStyle.OkOnly)
                Case 3
                    MsgBox(StringTable.GetString(-1927962151), MsgBoxStyle.OkOnly)
                Case 4
                    MsgBox(StringTable.GetString(-1927962297), MsgBoxStyle.OkOnly)
            End Select
        Else
            DataTools.CorpusLanguage = 7
            DataTools.ImportCode = 2
            Close()
        End If
    End Sub

    Private Sub LanguageLabel1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LanguageLabel1.Click
        ' Forwarding to the flag handler keeps label and flag in step, including the seventh
        ' flag's height check.
        FlagPicture1_Click(FlagPicture1, New System.EventArgs())
    End Sub

    Private Sub LanguageLabel2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LanguageLabel2.Click
        FlagPicture2_Click(FlagPicture2, New System.EventArgs())
    End Sub

    Private Sub LanguageLabel3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LanguageLabel3.Click
        FlagPicture3_Click(FlagPicture3, New System.EventArgs())
    End Sub

    Private Sub LanguageLabel4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LanguageLabel4.Click
        FlagPicture4_Click(FlagPicture4, New System.EventArgs())
    End Sub

    Private Sub LanguageLabel5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LanguageLabel5.Click
        FlagPicture5_Click(FlagPicture5, New System.EventArgs())
    End Sub

    Private Sub LanguageLabel6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LanguageLabel6.Click
        FlagPicture6_Click(FlagPicture6, New System.EventArgs())
    End Sub

    Private Sub LanguageLabel7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LanguageLabel7.Click
        FlagPicture7_Click(FlagPicture7, New System.EventArgs())
    End Sub

    Private Sub ShowLanguageInfo()
        Dim infoText As String = Nothing
        Dim commonText As String
        Dim text1 As String = StringTable.GetString(-1927962328)
        Dim text4 As String, text3 As String
        Dim text2 As String = StringTable.GetString(-1927960784)
        text3 = StringTable.GetString(-1927959984)
        text4 = StringTable.GetString(-1927959750)
        Dim closingText As String = StringTable.GetString(-1927960224)
        commonText = StringTable.GetString(-1927958560)
        ' The text matching LanguageIndex comes first, then commonText, then the other three
        ' texts, then closingText, all joined by the same separator. For example, LanguageIndex 2
        ' gives text2, commonText, text1, text4, text3, closingText. Any value outside 1–4 leaves
        ' infoText as Nothing.
        Select Case DataTools.LanguageIndex
            Case 1
                infoText = text1 & StringTable.GetString(-1927843940) & commonText & StringTable.GetString(-1927843940) & text4 & StringTable.GetString(-1927843940) & text3 & StringTable.GetString(-1927843940) & text2 & StringTable.GetString(-1927843940) & closingText
            Case 2
                infoText = text2 & StringTable.GetString(-1927843940) & commonText & StringTable.GetString(-1927843940) & text1 & StringTable.GetString(-1927843940) & text4 & StringTable.GetString(-1927843940) & text3 & StringTable.GetString(-1927843940) & closingText
            Case 3
                infoText = text3 & StringTable.GetString(-1927843940) & commonText & StringTable.GetString(-1927843940) & text1 & StringTable.GetString(-1927843940) & text4 & StringTable.GetString(-1927843940) & text2 & StringTable.GetString(-1927843940) & closingText
            Case 4
                infoText = text4 & StringTable.GetString(-1927843940) & commonText & StringTable.GetString(-1927843940) & text1 & StringTable.GetString(-1927843940) & text3 & StringTable.GetString(-1927843940) & text2 & StringTable.GetString(-1927843940) & closingText
        End Select
        MessageTextBox.Text = infoText
    End Sub

    Private Sub CancelButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton.Click
        ' Setting 3 before Close means FormClosing sees a value not below 1 and leaves it
        ' unchanged.
        DataTools.ImportCode = 3
        Close()
    End Sub

End Class
