Option Explicit On

Partial Friend NotInheritable Class MainForm5
    Inherits Form

    Private Sub UpdateControlStates()
        If primaryTab.SelectedIndex = 0 Then
            optionsGroup.Enabled = True
            applyButton.Enabled = True
            OptionsActionButton.Enabled = True
            noRadio.Enabled = True

            If secondModeRadio.Checked Then
                browseButton.Enabled = False
                nameTextBox.Enabled = False
                nameLabel.Enabled = False
                saveButton.Enabled = False
                closeButton.Enabled = False
                countryTextBox.Enabled = False
                statusLabel.Enabled = False
                codeLabel.Enabled = False
                topPanel.Enabled = False
                emailTextBox.Enabled = False
                phoneTextBox.Enabled = False
                notesTextBox.Enabled = False
                streetTextBox.Enabled = False
                noRadio.Enabled = False
                yesRadio.Enabled = False
                topPanel.Enabled = False
                detailsGroup.Enabled = True
                bottomPanel.Enabled = True
                zipTextBox.Enabled = False
                cityTextBox.Enabled = False
                printButton.Enabled = False
                middlePanel.Enabled = False
            Else
                browseButton.Enabled = True
                nameTextBox.Enabled = True
                nameLabel.Enabled = True
                saveButton.Enabled = True
                closeButton.Enabled = True
                countryTextBox.Enabled = True
                statusLabel.Enabled = True
                codeLabel.Enabled = True
                topPanel.Enabled = True
                emailTextBox.Enabled = True
                phoneTextBox.Enabled = True
                notesTextBox.Enabled = True
                streetTextBox.Enabled = True
                noRadio.Enabled = True
                yesRadio.Enabled = True
                yesRadio.Checked = True
                topPanel.Enabled = True
                detailsGroup.Enabled = False
                bottomPanel.Enabled = False
                zipTextBox.Enabled = True
                cityTextBox.Enabled = True
                printButton.Enabled = True
                middlePanel.Enabled = True
            End If

            If DataTools.Phase = 3 Then
                secondModeRadio.Enabled = False
                phoneGroup.Enabled = False
                codeTextBox.Enabled = False
                resetButton.Enabled = False
                resetButton.BackColor = Color.White
            End If
        Else
            optionsGroup.Enabled = False
            applyButton.Enabled = False
            OptionsActionButton.Enabled = False
            noRadio.Checked = False
            noRadio.Enabled = False
            yesRadio.Checked = False
            yesRadio.Enabled = False
            choiceCombo.Enabled = True
            notesTextBox.Enabled = True
            streetTextBox.Enabled = True
        End If
    End Sub

    Private Sub HandleSaveClick(sender As Object, e As EventArgs) Handles saveButton.Click
        Dim countValue As Integer
        Dim startRow As Integer
        Dim codedtextfile As Short
        Dim i As Short
        Dim lastValue As Object
        Dim propnoun As String
        Dim rsta As Integer
        Dim result As Object
        Dim answer As Integer
        Dim dts As DataTable
        Dim ss As String
        Dim pastedword As String
        Dim edictionary As String
        Dim x_S As String
        Dim selectedword As String
        Dim dtrow As DataRow
        Dim notFound As String
        Dim upperword As String

        If primaryTab.SelectedIndex = 1 Then
            If notesTextBox.Text = String.Empty Then Exit Sub
            If InStr(1, notesTextBox.Text, StringTable.GetString(-1927846139)) <> 0 Then
                MsgBox(DataTools.Messages(1231), vbExclamation)
                Exit Sub
            End If
            If Len(notesTextBox.Text) > 50 Then
                MsgBox(DataTools.Messages(698), vbOKOnly) : Exit Sub
            End If
            DataTools.EdgeFound = False : DataTools.EdgeMessage = StringTable.GetString(-1927971363)
            DataTools.FindInvalidChar(notesTextBox.Text, DataTools.EdgeMessage, DataTools.EdgeFound)
            If DataTools.EdgeFound Then
                MsgBox(DataTools.Messages(1338) & StringTable.GetString(-1927850543) & UCase(DataTools.EdgeMessage) & StringTable.GetString(-1927850533))
                Exit Sub
            End If
            selectedword = UCase(notesTextBox.Text)
            DataTools.CurrentCommand = StringTable.GetString(-1928191231) & Replace(selectedword, "'", "''") & StringTable.GetString(-1927866227)
            DataTools.ScalarResult = 0
            DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
            x_S = Strings.Left(DataTools.Messages(54), Len(DataTools.Messages(54)) - 1) & StringTable.GetString(-1928191778)

            If DataTools.ScalarResult > 0 Then
                MsgBox(DataTools.Messages(531) & StringTable.GetString(-1927846139) & UCase(notesTextBox.Text) & x_S &
                    StringTable.GetString(-1927841309) & DataTools.Messages(1438) & StringTable.GetString(-1927846139) &
                    UCase(DataTools.Messages(52)), vbInformation, StringTable.GetString(-1927846943))
                DataTools.ScalarResult = 0
                Exit Sub
            Else
                answer = MsgBox(DataTools.Messages(298) & StringTable.GetString(-1927841309) & DataTools.Messages(1466) &
                    Str(choiceCombo.Items.Count) & StringTable.GetString(-1927846139) & LCase(DataTools.Messages(601)) &
                    StringTable.GetString(-1927846139) & LCase(DataTools.Messages(1426)) & StringTable.GetString(-1927846139) &
                    DataTools.Messages(276) & StringTable.GetString(-1927843940) & UCase(notesTextBox.Text) &
                    StringTable.GetString(-1927912105), vbQuestion + vbYesNo)
                If answer = vbNo Then Exit Sub
                If DataTools.Phase <> 3 Then
                    If DataTools.IsBusy Then Exit Sub
                End If
                RestoreWords()
                DataTools.ClearTable(StringTable.GetString(-1928191761))
                DataTools.CurrentCommand = StringTable.GetString(-1928191866)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                dts = New DataTable()
                dts.Columns.Add(StringTable.GetString(-1927989635))
                dts.Columns.Add(StringTable.GetString(-1928191969))
                dts.Columns.Add(StringTable.GetString(-1928191954))
                dts.Columns.Add(StringTable.GetString(-1928191939))
                dts.Columns.Add(StringTable.GetString(-1928191551))
                For i = 0 To choiceCombo.Items.Count - 1
                    dtrow = dts.NewRow()
                    ss = Strings.Left(choiceCombo.Items(i).ToString(),
                        InStr(1, choiceCombo.Items(i).ToString(), StringTable.GetString(-1928191531)) - 2)
                    dtrow(StringTable.GetString(-1927989635)) = ss
                    dtrow(StringTable.GetString(-1928191969)) = Strings.Right(choiceCombo.Items(i).ToString(), Len(choiceCombo.Items(i).ToString()) - (Len(ss) + 4))
                    dtrow(StringTable.GetString(-1928191954)) = UCase(notesTextBox.Text)
                    dtrow(StringTable.GetString(-1928191939)) = StringTable.GetString(-1927841052)
                    dtrow(StringTable.GetString(-1928191551)) = StringTable.GetString(-1928191522)
                    dts.Rows.Add(dtrow)
                Next
                edictionary = StringTable.GetString(-1928191761)
                DataTools.ExportTableToFile(dts, edictionary)
                pastedword = notesTextBox.Text

                DataTools.CurrentCommand = StringTable.GetString(-1928191514)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928191684) & Replace(pastedword, "'", "''") & StringTable.GetString(-1927866227)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928190214)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928189989) & Replace(pastedword, "'", "''") & StringTable.GetString(-1927866227)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                secondModeRadio.Checked = False
                firstModeRadio.Checked = True
                choiceCombo.Items.Clear()
                ShowDistribution(pastedword)
                DataTools.DataChanged = True
            End If
        Else
            If notesTextBox.Text = String.Empty Then Exit Sub
            notesTextBox.Text = Trim(notesTextBox.Text)
            If InStr(1, notesTextBox.Text, StringTable.GetString(-1927846139)) <> 0 Then
                MsgBox(DataTools.Messages(1231), vbExclamation)
                Exit Sub
            End If
            If Len(notesTextBox.Text) > 50 Then
                MsgBox(DataTools.Messages(698), vbOKOnly) : Exit Sub
            End If
            startRow = mainGrid.SelectedRows.Item(0).Index : _elapsedTicks = startRow
            DataTools.EdgeFound = False : DataTools.EdgeMessage = StringTable.GetString(-1927971363)
            DataTools.FindInvalidChar(notesTextBox.Text, DataTools.EdgeMessage, DataTools.EdgeFound)
            If DataTools.EdgeFound Then
                MsgBox(DataTools.Messages(1338) & StringTable.GetString(-1927850543) & UCase(DataTools.EdgeMessage) & StringTable.GetString(-1927850533))
                Exit Sub
            End If

            If yesRadio.Checked Then
                If choiceCombo.Items.Count < 1 Then Exit Sub
                _lastSearch = notesTextBox.Text
                upperword = UCase(notesTextBox.Text)
                DataTools.CurrentCommand = StringTable.GetString(-1928191231) & Replace(upperword, "'", "''") & StringTable.GetString(-1927866227)
                DataTools.ScalarResult = 0
                DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                notFound = Strings.Left(DataTools.Messages(54), Len(DataTools.Messages(54)) - 1) & StringTable.GetString(-1928191778)
                If DataTools.ScalarResult > 0 Then
                    MsgBox(DataTools.Messages(531) & StringTable.GetString(-1927846139) & UCase(_lastSearch) & notFound &
                        StringTable.GetString(-1927841309) & DataTools.Messages(1438) & StringTable.GetString(-1927846139) &
                        UCase(DataTools.Messages(52)), vbInformation, StringTable.GetString(-1927846943))
                    DataTools.ScalarResult = 0 : Exit Sub
                End If
                If UCase(_lastSearch) = UCase(DataTools.LanguageCodes(11)) Then
                    MsgBox(DataTools.Messages(531) & StringTable.GetString(-1927846139) & UCase(_lastSearch) & DataTools.Messages(54), vbInformation, StringTable.GetString(-1927846943))
                    Exit Sub
                End If
                DataTools.CurrentCommand = StringTable.GetString(-1928190132) & Replace(_lastSearch, "'", "''") & StringTable.GetString(-1927843274)
                DataTools.ScalarResult = 0
                DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                rsta = CInt(DataTools.ScalarResult)
                DataTools.ScalarResult = 0
                DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                result = DataTools.ScalarResult
                If rsta > 0 Then
                    MsgBox(DataTools.Messages(531) & StringTable.GetString(-1927846139) & UCase(_lastSearch) & DataTools.Messages(54) &
                        StringTable.GetString(-1927843940) & DataTools.Messages(785) & StringTable.GetString(-1927871041) & Str(result),
                        vbInformation, StringTable.GetString(-1927846943))
                    Exit Sub
                End If
                If DataTools.Phase <> 3 Then
                    If DataTools.IsBusy Then Exit Sub
                End If
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                answer = MsgBox(DataTools.Messages(298) & StringTable.GetString(-1927841309) & DataTools.Messages(1466) &
                    Str(choiceCombo.Items.Count) & StringTable.GetString(-1927846139) & LCase(DataTools.Messages(601)) &
                    StringTable.GetString(-1927846139) & LCase(DataTools.Messages(1426)) & StringTable.GetString(-1927846139) &
                    DataTools.Messages(276) & StringTable.GetString(-1927843940) & UCase(notesTextBox.Text) &
                    StringTable.GetString(-1927912105), vbQuestion + vbYesNo)
                If answer = vbNo Then Exit Sub
                RestoreWords()

                DataTools.CurrentCommand = StringTable.GetString(-1928190779) & Replace(_lastSearch, "'", "''") & StringTable.GetString(-1928190843) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927843274)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928190795) & Replace(_lastSearch, "'", "''") & StringTable.GetString(-1928190877) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927843274)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928190954) & Replace(_lastSearch, "'", "''") & StringTable.GetString(-1928190510) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927843274)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928190580) & Replace(_lastSearch, "'", "''") & StringTable.GetString(-1928190644) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927843274)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928190596) & Replace(_lastSearch, "'", "''") & StringTable.GetString(-1928190658) & DataTools.LanguageCodes(11) & StringTable.GetString(-1927843274)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Else
                _lastSearch = notesTextBox.Text
                If choiceCombo.Items.Count < 2 Then Exit Sub
                answer = MsgBox(DataTools.Messages(298) & StringTable.GetString(-1927841309) & DataTools.Messages(1466) &
                    Str(choiceCombo.Items.Count) & StringTable.GetString(-1927846139) & LCase(DataTools.Messages(601)) &
                    StringTable.GetString(-1927846139) & LCase(DataTools.Messages(1426)) & StringTable.GetString(-1927846139) &
                    DataTools.Messages(276) & StringTable.GetString(-1927843940) & UCase(notesTextBox.Text) &
                    StringTable.GetString(-1927912105), vbQuestion + vbYesNo)
                If answer = vbNo Then Exit Sub
                CodeSelectedArea()
                If _cancelRequested Then Exit Sub
            End If

            If DataTools.LanguageCodes(2) = StringTable.GetString(-1927844008) Then
                DataTools.LanguageCodes(2) = String.Empty
            Else
                propnoun = Trim(_lastSearch)
                codedtextfile = 0
                DataTools.ScalarResult = 0
                DataTools.CurrentCommand = StringTable.GetString(-1928189201) & Replace(_lastSearch, "'", "''") & StringTable.GetString(-1927843274)
                DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                If DataTools.ScalarResult > 0 Then
                    codedtextfile = 0
                Else
                    codedtextfile = 1
                    MsgBox(DataTools.Messages(728))
                    Exit Sub
                End If

                DataTools.CurrentCommand = StringTable.GetString(-1928189353)
                DataTools.ScalarResult = 0
                DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ScalarResult)
                codeLabel.Text = CStr(DataTools.ScalarResult)

                System.Windows.Forms.Cursor.Current = Cursors.Default
                DataTools.LanguageCodes(7) = StringTable.GetString(-1927844008)
                DataTools.LanguageCodes(7) = String.Empty
                notesTextBox.Text = String.Empty

                If noRadio.Checked Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927941384)
                    DataTools.ScalarResult = 0
                    DataTools.QueryTotal(DataTools.CurrentCommand, DataTools.ScalarResult)
                    countryTextBox.Text = CStr(DataTools.ScalarResult)
                    DataTools.CurrentCommand = StringTable.GetString(-1928189396)
                    DataTools.ScalarResult = 0
                    DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                    countValue = CInt(CStr(DataTools.ScalarResult))
                    statusLabel.Text = CStr(countValue)
                    statusLabel.Refresh()
                    DataTools.ScalarResult = 0
                    DataTools.CurrentCommand = StringTable.GetString(-1928189353)
                    DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ScalarResult)
                    lastValue = DataTools.ScalarResult
                End If
                ShowDistribution()
            End If
        End If
    End Sub

End Class
