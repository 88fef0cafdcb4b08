''' <summary>
''' Shows a two-option dialog with a combo box, set up entirely from shared DataTools values that
''' the caller must fill in beforehand (SchedaF9, FiguraN, ErrorCode, LanguageIndex). The user's
''' choice is handed back through DataTools as well. On load the combo is filled from the Analyses
''' table, the Books titles or the numbers 1 to Top_Numbers, and the captions are set by language.
''' Specific figure or error-code cases then override that layout. The OK handler branches on the
''' same shared values and writes its result to ErrorCode, LanguageCodes(19) or Combo. Cancel
''' reports ErrorCode 3.
''' </summary>
Friend NotInheritable Class SelectionDialog

#Region "  FORM LOAD  "

    ''' <summary>
    ''' Steps run in a fixed order: fill the combo, set language captions, then apply the per-figure
    ''' overrides. Because the overrides come last, their captions and positions replace the earlier
    ''' ones.
    ''' </summary>
    Private Sub SelectionDialog_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim K As Integer
        Dim max As Integer
        ' Only the figure 333 block assigns this, and every language case sets it to an empty
        ' string.
        Dim StopShowText As String = Nothing

        ComboInput.Visible = True

        ' Column 0 is Analysis_ID, so the combo lists IDs in description order. The first ID is
        ' preselected, and an empty table leaves the text blank.
        If DataTools.SchedaF9 = 3 Then
            ComboInput.Width = 100

            DataTools.CurrentCommand = "Select Analysis_ID, Analysis_description from Analyses order by Analysis_description"
            Dim SQLDataset As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            For K = 0 To SQLDataset.Rows.Count - 1
                ComboInput.Items.Add(SQLDataset.Rows(K).Item(0))
            Next
            If SQLDataset.Rows.Count > 0 Then ComboInput.Text = SQLDataset.Rows(0).Item(0)

        ElseIf DataTools.SchedaF9 = 5 Then
            ' The first option is enabled only when the caller passed ErrorCode 544, the same
            ' value the 544 caption and OK branches test.
            If DataTools.ErrorCode = 544 Then Me.FirstOption.Enabled = True Else Me.FirstOption.Enabled = False
            ComboInput.Width = 110

            DataTools.CurrentCommand = "Select shorttitle from Books order by shorttitle"
            Dim SQLDataset As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' Keeps the number of book titles for the 544 caption further down.
            max = SQLDataset.Rows.Count

            For K = 0 To SQLDataset.Rows.Count - 1
                ComboInput.Items.Add(SQLDataset.Rows(K).Item(0))
            Next
            If SQLDataset.Rows.Count > 0 Then ComboInput.Text = SQLDataset.Rows(0).Item(0)

        Else
            ' Str gives positive numbers a leading space, for example Str(3) is " 3". The OK
            ' handler parses this back with Val. If Top_Numbers is below 1 the list is empty, but
            ' the text still reads " 1".
            For K = 1 To DataTools.Top_Numbers
                ComboInput.Items.Add(Str(K))
            Next
            ComboInput.Text = Str(1)

        End If

        ' ----------------------------------------------------------------- Radios  -------------------------------------------------------------------------------- 
        Me.Text = DataTools.global_Radio

        ' A LanguageIndex outside 1 to 4 matches no case and leaves the captions as they were.
        Select Case DataTools.LanguageIndex

            Case 1  ' -------------------------------------------------------- Radios 1 -------------------------------------------------------------------------------

                If DataTools.SchedaF9 = 3 Then
                    Me.FirstOption.Text = DataTools.Radio_1
                Else
                    Me.FirstOption.Text = DataTools.Radio_1
                End If
                Me.SecondOption.Text = DataTools.V1

            Case 2  ' -------------------------------------------------------- Radios 2 -------------------------------------------------------------------------------

                If DataTools.SchedaF9 = 3 Then
                    Me.FirstOption.Text = DataTools.V21
                Else
                    Me.FirstOption.Text = DataTools.Radio2_1
                End If

                Me.SecondOption.Text = DataTools.V22

            Case 3  ' -------------------------------------------------------- Radios 3 -------------------------------------------------------------------------------

                If DataTools.SchedaF9 = 3 Then
                    Me.FirstOption.Text = DataTools.V31
                Else
                    Me.FirstOption.Text = DataTools.V31
                End If
                Me.SecondOption.Text = DataTools.V32

            Case 4  ' -------------------------------------------------------- Radios 4 -------------------------------------------------------------------------------

                If DataTools.SchedaF9 = 3 Then
                    Me.FirstOption.Text = DataTools.V41
                Else
                    Me.FirstOption.Text = DataTools.Radio4_1
                End If
                Me.SecondOption.Text = DataTools.V42

        End Select

        '  --------------------------------------------------------------------  [ Scheda 3 - Figura 335 ] -------------------------------------------------- 
        If DataTools.SchedaF9 = 3 And DataTools.FiguraN = 335 Then
            ' Figure 335 preselects the second option with a blank caption, so the combo placed 10
            ' pixels to its right serves as that option's label and value.
            Me.Text = DataTools.V5
            Select Case DataTools.LanguageIndex
                Case 1
                    Me.FirstOption.Text = "VARIABLES"
                    Me.SecondOption.Text = ""
                Case 2
                    Me.FirstOption.Text = DataTools.Radio2_1
                    Me.SecondOption.Text = ""
                Case 3
                    Me.FirstOption.Text = "VARIABLES"
                    Me.SecondOption.Text = ""
                Case 4
                    Me.FirstOption.Text = "VARIABLES"
                    Me.SecondOption.Text = ""
            End Select
            Me.SecondOption.Visible = True
            ComboInput.Visible = True
            Me.SecondOption.Checked = True
            ComboInput.Left = Me.SecondOption.Left + Me.SecondOption.Width + 10

            '  --------------------------------------------------------------------  [ Scheda 3 - Figura 331 ] -------------------------------------------------- 
        ElseIf DataTools.SchedaF9 = 3 And DataTools.FiguraN = 331 Then
            ' Figure 331 keeps only the first option, moved down 20 pixels, with the combo hidden.
            ' The OK handler then stores an empty LanguageCodes(19), because the second option is
            ' never checked.
            Me.Text = DataTools.V5
            Me.FirstOption.Checked = True
            Select Case DataTools.LanguageIndex
                Case 1
                    Me.FirstOption.Text = "VARIABLES"
                    Me.SecondOption.Text = ""
                Case 2
                    Me.FirstOption.Text = DataTools.Radio2_1
                    Me.SecondOption.Text = ""
                Case 3
                    Me.FirstOption.Text = "VARIABLES"
                    Me.SecondOption.Text = ""
                Case 4
                    Me.FirstOption.Text = "VARIABLES"
                    Me.SecondOption.Text = ""
            End Select
            Me.FirstOption.Top = Me.FirstOption.Top + 20
            Me.SecondOption.Visible = False
            ComboInput.Visible = False
            ComboInput.Left = Me.SecondOption.Left + Me.SecondOption.Width + 10

        Else

            '  --------------------------------------------------------------------  [ Scheda 3 - Figura 332 ] -------------------------------------------------- 
            If DataTools.SchedaF9 = 3 And DataTools.FiguraN = 332 Then
                Me.Text = "Radio"
                Me.FirstOption.Enabled = True
                Me.SecondOption.Checked = True

                Select Case DataTools.LanguageIndex
                    Case 1
                        Me.SecondOption.Text = DataTools.V412

                    Case 2
                        Me.SecondOption.Text = DataTools.V411

                    Case 3
                        Me.SecondOption.Text = DataTools.V413

                    Case 4
                        Me.SecondOption.Text = DataTools.V414

                End Select

                ' Counts 'Serial' rows into ScalarResult before the message preparation.
                ' ScalarResult is set back to 0 once the block ends.
                DataTools.CurrentCommand = "SELECT count() AS NumeroRecord From " & DataTools.ETA_Hyperlinks & " Where Col2 = 'Serial' "
                DataTools.ScalarResult = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                DataTools.PrepareMessage(DataTools.Messages(1489))
                DataTools.PrepareMessage(DataTools.Messages(855))

                Dim V3 As String = Strings.Left(DataTools.Messages(600), Len(DataTools.Messages(600)) - 1)

                ' This caption replaces whatever the language Select set for the first option.
                Me.FirstOption.Text = DataTools.S_Search_num_records

                DataTools.ScalarResult = 0
            End If

            '  --------------------------------------------------------------------  [ Scheda 3 - Figura 333 ] -------------------------------------------------- 
            If DataTools.SchedaF9 = 3 And DataTools.FiguraN = 333 Then
                Me.Text = DataTools.C_delete
                Me.SecondOption.Checked = True
                Me.FirstOption.Enabled = True
                Dim IsNumD As Integer = 0

                ' IsNumD starts at 0, so the show-all caption further down is chosen unless the
                ' count call leaves a value above 500.
                DataTools.CurrentCommand = "SELECT count() AS NumeroRecord From " & DataTools.ETA_Hyperlinks & " Where Col2 = 'StopWord' "
                DataTools.ExecuteScalar(DataTools.CurrentCommand, IsNumD)

                Select Case DataTools.LanguageIndex
                    Case 1
                        Me.SecondOption.Text = DataTools.V311
                        StopShowText = ""
                    Case 2
                        Me.SecondOption.Text = DataTools.V312
                        StopShowText = ""
                    Case 3
                        Me.SecondOption.Text = DataTools.V313
                        StopShowText = ""
                    Case 4
                        Me.SecondOption.Text = DataTools.V314
                        StopShowText = ""
                End Select

                DataTools.CurrentCommand = "SELECT count() AS NumeroRecord From " & DataTools.ETA_Hyperlinks & " Where Col2 = 'Serial' "
                DataTools.ScalarResult = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                DataTools.PrepareMessage(DataTools.Messages(1489))
                DataTools.PrepareMessage(DataTools.Messages(855))

                ' Above 500 stop words, the option offers a search instead of listing them all.
                ' Otherwise, with 42 the caption becomes S_Show_All1 & "42" & S_Show_All2, since
                ' Trim drops Str's leading space.
                If IsNumD > 500 Then
                    Me.FirstOption.Text = DataTools.S_Search_num_records
                Else
                    Me.FirstOption.Text = StopShowText & DataTools.S_Show_All1 & Trim(Str(IsNumD)) & DataTools.S_Show_All2
                End If

                DataTools.ScalarResult = 0
            End If

            '  --------------------------------------------------------------------  [ Scheda 5 - Figura 544 ] -------------------------------------------------- 
            If DataTools.SchedaF9 = 5 And DataTools.ErrorCode = 544 Then
                ' max is the Books count from earlier. With 12 titles the caption reads "1 choice
                ' for each of the   12 Serial numbers". Both options then shift 10 pixels left.
                Me.Text = DataTools.Messages(1410)
                Me.SecondOption.Text = "Values Mean=0 and SD=1"
                Me.FirstOption.Text = "1 choice for each of the   " & max & " Serial numbers"

                Me.SecondOption.Left = Me.SecondOption.Left - 10
                Me.FirstOption.Left = Me.FirstOption.Left - 10
            End If

            '  ------------------------------------------------------------- POSIZIONA LA COMBO A DESTRA --------------------------------------------------------------------- 
            If DataTools.IsDemoMode Then DataTools.ApplyTheme(CType(Me, System.Windows.Forms.Control), DataTools.mHelp, DataTools.ToolTip1)
            ' In the 544 case the 10-pixel gap is dropped. Combined with the earlier shift, the
            ' combo ends up 20 pixels left of the default placement.
            If DataTools.SchedaF9 = 5 And DataTools.ErrorCode = 544 Then
                ComboInput.Left = Me.SecondOption.Left + Me.SecondOption.Width
            Else
                ComboInput.Left = Me.SecondOption.Left + Me.SecondOption.Width + 10
            End If

        End If

    End Sub

#End Region

#Region "   FORM CLICK   "
    Private Sub Annulla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton.Click
        ' ErrorCode 3 is how the caller tells a cancel apart from the OK results 1 and 2.
        DataTools.ErrorCode = 3
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The 544 test must come before the next branch, because SchedaF9 = 5 would otherwise match
    ''' that branch and always return 2.
    ''' </summary>
    Private Sub TastoAbilita_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AbilityButton.Click
        If DataTools.SchedaF9 = 5 And DataTools.ErrorCode = 544 Then
            ' The second option returns ErrorCode 1 with the trimmed combo text in
            ' LanguageCodes(19). The first returns 2 and leaves LanguageCodes(19) unchanged.
            If Me.SecondOption.Checked Then
                DataTools.LanguageCodes(19) = Trim(Me.ComboInput.Text)
                DataTools.ErrorCode = 1
            Else
                DataTools.ErrorCode = 2
            End If
            Me.Close()
            Me.Dispose()


        ElseIf DataTools.SchedaF9 = 3 Or DataTools.SchedaF9 = 5 Then
            ' Clearing FiguraN keeps the next load from reapplying a figure-specific layout.
            DataTools.FiguraN = 0

            ' Both choices return ErrorCode 2, so the caller tells them apart by whether
            ' LanguageCodes(19) is empty.
            If Me.SecondOption.Checked Then
                DataTools.LanguageCodes(19) = Trim(Me.ComboInput.Text)
            Else
                DataTools.LanguageCodes(19) = String.Empty
            End If

            DataTools.ErrorCode = 2
            Me.Close()
            Me.Dispose()

        Else

            ' In numeric mode the first option returns ErrorCode 1, unless UtenteN(13) is 3. In
            ' that case the message is shown and the dialog stays open.
            If Me.FirstOption.Checked Then
                If DataTools.UtenteN(13) = 3 Then
                    MsgBox(DataTools.AdminMSG)
                    Exit Sub
                End If
                DataTools.ErrorCode = 1

            Else
                ' Val turns non-numeric text into 0, so anything below 1 keeps the dialog open
                ' without a message. For example, " 7" stores 7 in Combo and returns ErrorCode 2.
                If Val(Me.ComboInput.Text) < 1 Then Exit Sub
                DataTools.Combo = CInt(Val(Me.ComboInput.Text))
                DataTools.ErrorCode = 2
            End If

            Me.Close()
            Me.Dispose()
        End If

    End Sub
#End Region

#Region "   FORM MOUSE   "
    ''' <summary>
    ''' Warns as soon as the first option becomes checked outside SchedaF9 3, the same check OK
    ''' repeats later. Unchecking also raises this event, but the Checked test ignores it.
    ''' </summary>
    Private Sub Mobile_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FirstOption.CheckedChanged
        If DataTools.SchedaF9 = 3 Then Exit Sub
        If Me.FirstOption.Checked Then
            If DataTools.UtenteN(13) = 3 Then
                MsgBox(DataTools.AdminMSG)
            End If
        End If

    End Sub

#End Region

End Class
