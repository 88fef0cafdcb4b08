' RunMainAction fills shared DataTools fields according to DataTools.AnalysisMode and then opens
' either a three-choice ProgressForm dialog or the FormTabTables window, both modally; after the
' dialog it branches on DataTools.ImportCode. All state passes through DataTools, so each step
' must finish before the next reads those fields. OnCancelClick just closes the form.
Partial Friend NotInheritable Class MainForm9
    Inherits Form

    Private Sub RunMainAction(ByVal e As Object, ByVal as2 As System.EventArgs)

        Select Case DataTools.AnalysisMode
            Case 1      'work on a selection of words
                SelectedView = 4
                DataTools.LanguageCodes(12) = StringTable.bst(-1927824893)

            Case 2
                DataTools.LanguageCodes(12) = StringTable.bst(-1927821383)
                ' The single-line If covers both colon-separated statements, so dpd(1) and dpd(2)
                ' are copied from doz together or not at all.
                If DataTools.dpd(1) < 1 Then DataTools.dpd(1) = DataTools.doz(1) : DataTools.dpd(2) = DataTools.doz(2)
                ' Combo box text is copied unchanged, typed or picked.
                DataTools.dqg(1) = cbxTabMin.Text
                DataTools.dqg(2) = cbxTabMax.Text
                DataTools.LanguageCodes(12) = StringTable.bst(-1927821383)
            Case 3
                DataTools.LanguageCodes(12) = StringTable.bst(-1927824879)
                ' Takes the first cell of WordsGrid's focused row; this word is what the mode 1
                ' dialog later shows.
                DataTools.LanguageCodes(4) = WordsGrid.CurrentRow.Cells(0).Value.ToString
        End Select

        ' When both tests hold, the method ends before any dialog or table form opens.
        If DataTools.LanguageCodes(1) = StringTable.bst(-1927866583) And DataTools.LanguageCodes(2) = String.Empty Then Exit Sub

        ' Mode 1 opens the dialog; every other AnalysisMode value, including ones outside 1 to 3, shows the
        ' tables.
        If DataTools.AnalysisMode = 1 Then
            Dim frm As New ProgressForm

            frm.Text = DataTools.Messages(1056)
            frm.TextLine1.Text = DataTools.Messages(1010) & StringTable.bst(-1927824864)
            frm.TextLine1.Visible = True
            frm.TextLine2.Text = StringTable.bst(-1927824856) & UCase(DataTools.Messages(499)) & StringTable.bst(-1927850543) & DataTools.LanguageCodes(4) & StringTable.bst(-1927821506) & UCase(DataTools.Messages(1013))
            frm.TextLine2.Visible = True

            frm.TextLine3.Text = StringTable.bst(-1927824856) & DataTools.Messages(1489) & StringTable.bst(-1927824847) & UCase(DataTools.Messages(322))
            frm.TextLine3.Visible = True
            ' Left keeps at most 15 characters: a 20-character word shows its first 15, a shorter
            ' one is unchanged.
            frm.Choice1.Text = Microsoft.VisualBasic.Left(DataTools.LanguageCodes(4), 15)
            frm.Choice2.Text = DataTools.Messages(1489)
            frm.Choice3.Text = DataTools.Messages(1255)

            frm.Choice1.Visible = True
            frm.Choice2.Visible = True
            frm.Choice3.Visible = True
            frm.OkChoice.Visible = False
            frm.BusyBar.Visible = False
            ' ShowDialog blocks until the dialog closes, so ImportCode is read only afterwards.
            frm.ShowDialog(Me)
            frm.Dispose()

            DataTools.dpq = StringTable.bst(-1927824837)
            If DataTools.ImportCode = 3 Then
                ' This closes the default ProgressForm instance, not frm, which is already
                ' disposed.
                My.Forms.ProgressForm.Close()

                'show work.tables
            ElseIf DataTools.ImportCode = 1 Then
                ' dor is False only while the table window is open, then restored; ImportCode
                ' becomes 1111.
                DataTools.dor = False
                Dim tables As New GalleFen.FormTabTables
                tables.ShowDialog()
                DataTools.dor = True
                DataTools.Progress = 9
                DataTools.LanguageCodes(12) = String.Empty
                DataTools.ImportCode = 1111

            Else
                LoadSummaryPage()

            End If

        Else
            DataTools.dor = False
            Dim tables As New GalleFen.FormTabTables
            tables.ShowDialog()
            DataTools.dor = True
            DataTools.Progress = 9
            DataTools.LanguageCodes(12) = String.Empty
            DataTools.ImportCode = 1111
        End If

    End Sub

    Private Sub OnCancelClick(ByVal e As Object, ByVal as2 As System.EventArgs) Handles CancelButton.Click

        Me.Close()


    End Sub

End Class
