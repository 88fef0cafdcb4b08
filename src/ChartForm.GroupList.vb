' Fills the ComboBox03 selector with the groups for the value in DataTools.LanguageCodes(11), and
' stores each group's first and last row in the shared SelectionIds and SelectionCounts arrays. A
' scalar query first counts the groups. If there are more than 20, the load is rejected with a
' message in the current language and that code is cleared. Otherwise one query supplies the group
' names for the selector, and a second supplies rows whose column 2 is scanned in order to find
' where each group starts and ends.
Option Explicit On

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    Private Sub LoadGroups()
        ' SUBROUTINE
        ' PURPOSE:  fills the selector with the groups (at most 20) and stores
        '         for each group the first row ("SelectionIds") and the last row ("SelectionCounts")
        '-----------------------------------------------------------

        Dim rg As String
        Dim r As Short
        Dim b As String
        Dim onc, onw As Integer
        Dim Q As DataTable, Q2 As DataTable

        DataTools.CurrentCommand = StringTable.bst(-1928021596) & DataTools.LanguageCodes(11) & StringTable.bst(-1928007985) & DataTools.LanguageCodes(11) & ""
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        onc = CInt(DataTools.ScalarResult)
        ' The limit of 20 matches the slots 1 to 20 that are reset in SelectionIds and
        ' SelectionCounts further down.
        If onc > 20 Then
            Select Case DataTools.LanguageIndex
                Case 1
                    MsgBox(StringTable.bst(-1928021572) & Str(onc) & StringTable.bst(-1928021662) & DataTools.LanguageCodes(11) & StringTable.bst(-1928021746))
                Case 2
                    MsgBox(StringTable.bst(-1928021728) & Str(onc) & StringTable.bst(-1928020266) & DataTools.LanguageCodes(11) & StringTable.bst(-1928020342))
                Case 3
                    MsgBox(StringTable.bst(-1928020317) & Str(onc) & StringTable.bst(-1928020400) & DataTools.LanguageCodes(11) & StringTable.bst(-1928020469))
                Case 4
                    MsgBox(StringTable.bst(-1928020447) & Str(onc) & StringTable.bst(-1928020003) & DataTools.LanguageCodes(11) & StringTable.bst(-1927838482))
            End Select
            ' Clearing the code leaves the selector unfilled and the arrays untouched for this
            ' call.
            DataTools.LanguageCodes(11) = String.Empty
        Else
            DataTools.CurrentCommand = StringTable.bst(-1928009457) & DataTools.LanguageCodes(11) & StringTable.bst(-1928007985) & DataTools.LanguageCodes(11) & StringTable.bst(-1928007951)
            Q = DataTools.GetDataTable(DataTools.CurrentCommand)

            For _currentIndex = 1 To onc
                ' Column 1 of the first onc rows becomes the selector items, in the order the
                ' query returns them.
                Me.ComboBox03.Items.Add((Q.Rows(_currentIndex - 1).Item(1)))
            Next _currentIndex
            Me.ComboBox03.Text = StringTable.bst(-1927844832)

            DataTools.CurrentCommand = StringTable.bst(-1928020057) & DataTools.LanguageCodes(11) & StringTable.bst(-1928020143) & DataTools.LanguageCodes(11) & StringTable.bst(-1928020789)
            Q2 = DataTools.GetDataTable(DataTools.CurrentCommand)
            onw = Q2.Rows.Count
            ' All 20 slots are reset, so ranges from an earlier load cannot remain for groups that
            ' are now absent.
            For _currentIndex = 1 To 20
                SelectionIds(_currentIndex) = 0
                SelectionCounts(_currentIndex) = 0
            Next _currentIndex

            SelectionIds(1) = 1
            ' With no rows in Q2 there is no group to mark.
            If onw = 0 Then Exit Sub
            b = Q2.Rows(0).Item(2)
            rg = Q2.Rows(0).Item(2)
            r = 1
            ' Row numbers here start at 1, and each change in column 2 closes the current group
            ' and opens the next. Example: with onc = 2 and column 2 reading A, A, B, B, B, the
            ' change at row 3 sets SelectionCounts(1) = 2, r = 2 and SelectionIds(2) = 3, and
            ' after the loop SelectionCounts(2) = 5.
            For _currentIndex = 1 To onw
                If (Q2.Rows(_currentIndex - 1).Item(2) <> rg) Then

                    SelectionCounts(r) = _currentIndex - 1

                    rg = (Q2.Rows(_currentIndex - 1).Item(2))
                    r = r + 1
                    If (r <= onc) Then
                        SelectionIds(r) = _currentIndex
                    End If

                    ' More runs than counted groups aborts the load, for example when a column 2
                    ' value appears again after a different one.
                    If r > onc Then
                        Select Case DataTools.LanguageIndex
                            Case 1
                                MsgBox(StringTable.bst(-1928020740) & DataTools.LanguageCodes(11) & StringTable.bst(-1928021746))
                            Case 2
                                MsgBox(StringTable.bst(-1928020922) & DataTools.LanguageCodes(11) & StringTable.bst(-1928020342))
                            Case 3
                                MsgBox(StringTable.bst(-1928020948) & DataTools.LanguageCodes(11) & StringTable.bst(-1928020469))
                            Case 4
                                MsgBox(StringTable.bst(-1928020587) & DataTools.LanguageCodes(11) & StringTable.bst(-1927838482))
                        End Select
                        ' DataTools.dor is held False while the selector is emptied and given its
                        ' single default entry, then set back to True.
                        Me.ComboBox03.Items.Clear()
                        DataTools.dor = False
                        Me.ComboBox03.Items.Add(StringTable.bst(-1927844832))
                        Me.ComboBox03.Text = StringTable.bst(-1927844832)
                        DataTools.LanguageCodes(11) = String.Empty
                        DataTools.dor = True
                        Exit Sub
                    End If
                End If
            Next _currentIndex
            ' The last group ends at the final row, since no change in column 2 follows it.
            SelectionCounts(r) = onw
        End If
    End Sub
End Class
