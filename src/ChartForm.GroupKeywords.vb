' Rebuilds per-group working tables in the database and resets form controls around them.
' ConfirmAndReset drops the table at Paths(1) after confirmation and moves PendingGroupCount into
' GroupCount, the bound that GenerateReport's per-group loops use. GenerateReport either reloads
' through LoadSelectedTable or builds group tables and a group mapping table from queries, with
' UseLegacyConfig choosing between two mapping tables and command sets; it then ends in
' PopulateReport or a modal OptionsDialog. LoadOptions drops working tables and refills the combo
' boxes, offering some choices and enabling Button14 according to record counts. Command text is
' staged in the shared CurrentCommand field before each ExecuteCommand or QueryTable call, and
' most loops count with the shared _currentIndex field rather than a local.
Partial Friend NotInheritable Class ChartForm
    Inherits Form

    ''' <summary>
    ''' Answering Yes reloads through LoadSelectedTable, while answering No rebuilds the per-group
    ''' tables. Both answers then run the shared tail that starts at the wait cursor, which
    ''' recreates the legacy mapping table if it is absent, runs mode-specific commands and toggles
    ''' the results panel.
    ''' </summary>
    Private Sub GenerateReport()
        Dim er As String
        Dim k As Object
        Dim drn As Short
        Dim itt As Integer, ztt As Integer, el As Integer, yi As Integer, cnt As Integer
        Dim tab2 As DataTable, tab4 As DataTable, ris4 As DataRow
        Dim tab5 As DataTable, ris5 As DataRow, txt5 As String
        Dim tab6 As DataTable, ris6 As DataRow, txt6 As String
        Dim tab7 As DataTable, ris7 As DataRow, txt7 As String
        Dim tab8 As DataTable, tab9 As DataTable
        Dim tab10 As DataTable, ris10 As DataRow
        Dim Evento As String, Cod As String

        ' DefaultButton2 preselects No, so pressing Enter takes the rebuild branch rather than the
        ' reload.
        drn = MsgBox(Messages(809) & StringTable.GetString(-1927843940) & Messages(341) & StringTable.GetString(-1927843940) & Messages(283), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
        If drn = MsgBoxResult.Yes Then
            If UseLegacyConfig = False Then DisplayMode = 0
            LoadSelectedTable(Me, New System.EventArgs)
        Else

            ' The table dropped here is recreated by the next command, written once per group by
            ' SaveTable inside the loop, and dropped again at the end of this branch.
            DropTable(StringTable.GetString(-1927998975))
            CurrentCommand = StringTable.GetString(-1928103804)
            ExecuteCommand(CurrentCommand)

            ' Runs for groups 1 to GroupCount; with GroupCount 0 the body never runs and nothing
            ' is saved. er is the group number without the leading blank that Str adds, e.g. 7
            ' gives "7".
            For i As Integer = 1 To GroupCount
                er = Trim(Str(i))
                tab4 = New DataTable
                tab4.Columns.Add(StringTable.GetString(-1927949685))
                tab4.Columns.Add(StringTable.GetString(-1928048803))
                tab4.Columns.Add(StringTable.GetString(-1927820605))
                tab4.Columns.Add(StringTable.GetString(-1927949665))
                tab4.Columns.Add(StringTable.GetString(-1927949657))
                tab4.Columns.Add(StringTable.GetString(-1927981483))
                tab4.Columns.Add(StringTable.GetString(-1927896342))
                ' The group number is spliced into the command text four times, so each query is
                ' built for that one group.
                CurrentCommand = StringTable.GetString(-1928103933) & er & StringTable.GetString(-1928048872) _
                & er & StringTable.GetString(-1928049469) & er & StringTable.GetString(-1928049659) & er & StringTable.GetString(-1927906397)

                tab2 = QueryTable(CurrentCommand)
                For _currentIndex = 0 To tab2.Rows.Count - 1

                    ' Single-digit groups get a fixed prefix before the number and two-digit
                    ' groups do not, e.g. 3 becomes that prefix followed by 3 while 12 stays 12.
                    ' Every loop below repeats this rule, so keys built in different tables match.
                    If i < 10 Then
                        k = StringTable.GetString(-1927862557) & Format$(Trim(Str(i)), "##")
                    Else : k = Format$(Trim(Str(i)), "##")
                    End If

                    ris4 = tab4.NewRow
                    ris4(StringTable.GetString(-1927949685)) = StringTable.GetString(-1928103483) & k
                    ris4(StringTable.GetString(-1928048803)) = StringTable.GetString(-1927983766)
                    ' Columns are copied by position: the first four query columns fill the third
                    ' to sixth columns of tab4.
                    ris4(StringTable.GetString(-1927820605)) = tab2.Rows(_currentIndex)(0)
                    ris4(StringTable.GetString(-1927949665)) = tab2.Rows(_currentIndex)(1)
                    ris4(StringTable.GetString(-1927949657)) = tab2.Rows(_currentIndex)(2)
                    ris4(StringTable.GetString(-1927981483)) = tab2.Rows(_currentIndex)(3)
                    ' VB's / operator never truncates, so 7 and 2 in the third and fourth query
                    ' columns store 3.5 rather than 3.
                    ris4(StringTable.GetString(-1927896342)) = tab2.Rows(_currentIndex)(2) / tab2.Rows(_currentIndex)(3)
                    tab4.Rows.Add(ris4)
                Next
                SaveTable(tab4, StringTable.GetString(-1927998975))
            Next

            ' When ErrorCode is 45, both this drop and the whole mapping-table block below are
            ' skipped, while the two commands in between still run.
            If ErrorCode <> 45 Then DropTable(Paths(1))

            CurrentCommand = StringTable.GetString(-1928020724)
            ExecuteCommand(CurrentCommand)
            CurrentCommand = StringTable.GetString(-1928103480)
            ExecuteCommand(CurrentCommand)

            If ErrorCode <> 45 Then
                If UseLegacyConfig = False Then

                    ' Non-legacy mode builds one mapping row per group: the key column holds a
                    ' fixed prefix plus k, and the value column holds the scalar that a k-specific
                    ' query returns.
                    DropTable(StringTable.GetString(-1927926511))
                    CurrentCommand = StringTable.GetString(-1928027647)
                    ExecuteCommand(CurrentCommand)
                    tab5 = New DataTable

                    tab5.Columns.Add(StringTable.GetString(-1927842226))
                    tab5.Columns.Add(StringTable.GetString(-1928027181))
                    For _currentIndex = 1 To GroupCount
                        ris5 = tab5.NewRow
                        If _currentIndex < 10 Then
                            k = StringTable.GetString(-1927862557) & Format$(Trim(Str(_currentIndex)), "##")
                        Else : k = Format$(Trim(Str(_currentIndex)), "##")
                        End If
                        ris5(StringTable.GetString(-1927842226)) = StringTable.GetString(-1927923032) & k
                        CurrentCommand = StringTable.GetString(-1928103568) + k + StringTable.GetString(-1927843274)
                        ' txt5 is reset before each call, so text from the previous group is never
                        ' carried into this row.
                        txt5 = String.Empty
                        ExecuteScalar(CurrentCommand, txt5)
                        ris5(StringTable.GetString(-1928027181)) = txt5
                        tab5.Rows.Add(ris5)
                    Next

                    SaveTable(tab5, StringTable.GetString(-1927926511))

                Else

                    ' Legacy mode fills a different table with the same two-column shape and key
                    ' pattern; only the per-group query differs.
                    DropTable(StringTable.GetString(-1928055731))
                    CurrentCommand = StringTable.GetString(-1928024782)
                    ExecuteCommand(CurrentCommand)
                    tab6 = New DataTable

                    tab6.Columns.Add(StringTable.GetString(-1927842226))
                    tab6.Columns.Add(StringTable.GetString(-1928027181))
                    For _currentIndex = 1 To GroupCount
                        ris6 = tab6.NewRow
                        If _currentIndex < 10 Then
                            k = StringTable.GetString(-1927862557) & Format$(Trim(Str(_currentIndex)), "##")
                        Else : k = Format$(Trim(Str(_currentIndex)), "##")
                        End If
                        ris6(StringTable.GetString(-1927842226)) = StringTable.GetString(-1927923032) & k
                        CurrentCommand = StringTable.GetString(-1928027154) + k + StringTable.GetString(-1927843274)
                        txt6 = String.Empty
                        ExecuteScalar(CurrentCommand, txt6)
                        ris6(StringTable.GetString(-1928027181)) = txt6
                        tab6.Rows.Add(ris6)
                    Next

                    SaveTable(tab6, StringTable.GetString(-1928055731))

                End If

                If UseLegacyConfig = True Then
                    CurrentCommand = StringTable.GetString(-1928031602)
                    ScalarResult = 0
                    QueryScalar(CurrentCommand, ScalarResult)
                    cnt = CInt(ScalarResult)
                Else
                    CurrentCommand = StringTable.GetString(-1927931219)
                    ScalarResult = 0
                    QueryScalar(CurrentCommand, ScalarResult)
                    cnt = CInt(ScalarResult)
                End If

                ' When the mode-specific count falls short of GroupCount, the current mode's
                ' mapping table is dropped, recreated and refilled for every group with a third
                ' per-group query, replacing the values saved above. For example, GroupCount 5 and
                ' cnt 4 rebuild all five rows, not only the missing one.
                If cnt < GroupCount Then
                    If UseLegacyConfig = False Then
                        DropTable(StringTable.GetString(-1927926511))
                    Else : DropTable(StringTable.GetString(-1928055731))
                    End If
                    If UseLegacyConfig = False Then
                        CurrentCommand = StringTable.GetString(-1928027647)
                    Else : CurrentCommand = StringTable.GetString(-1928024782)
                    End If
                    ExecuteCommand(CurrentCommand)
                    tab7 = New DataTable

                    tab7.Columns.Add(StringTable.GetString(-1927842226))
                    tab7.Columns.Add(StringTable.GetString(-1928027181))
                    For _currentIndex = 1 To GroupCount
                        ris7 = tab7.NewRow
                        If _currentIndex < 10 Then
                            k = StringTable.GetString(-1927862557) & Format$(Trim(Str(_currentIndex)), "##")
                        Else : k = Format$(Trim(Str(_currentIndex)), "##")
                        End If
                        ris7(StringTable.GetString(-1927842226)) = StringTable.GetString(-1927923032) & k
                        CurrentCommand = StringTable.GetString(-1928027961) + k + StringTable.GetString(-1927866227)
                        txt7 = String.Empty
                        ExecuteScalar(CurrentCommand, txt7)
                        ris7(StringTable.GetString(-1928027181)) = txt7
                        tab7.Rows.Add(ris7)
                    Next

                    If UseLegacyConfig = False Then
                        SaveTable(tab7, StringTable.GetString(-1927926511))
                    Else
                        SaveTable(tab7, StringTable.GetString(-1928055731))
                    End If
                End If

                If UseLegacyConfig = True Then
                    CurrentCommand = StringTable.GetString(-1928031568)
                Else : CurrentCommand = StringTable.GetString(-1928028044)
                End If
                tab8 = QueryTable(CurrentCommand)

                itt = tab8.Rows.Count
                ' The numbering pass runs only when the tab8 query returned rows.
                If itt > 0 Then
                    If UseLegacyConfig = False Then
                        CurrentCommand = StringTable.GetString(-1928021504)
                    Else : CurrentCommand = StringTable.GetString(-1928031271)
                    End If
                    tab9 = QueryTable(CurrentCommand)
                    ztt = tab9.Rows.Count
                    el = 1
                    ' Each tab9 row whose second column equals a tab8 row's first column gets a
                    ' separator and a running number appended. el is not reset between tab8 rows,
                    ' so two matches for the first value and one for the second receive 1, 2 and
                    ' 3.
                    For _currentIndex = 1 To itt
                        For yi = 1 To ztt
                            If tab9.Rows(yi - 1)(1) = tab8.Rows(_currentIndex - 1)(0) Then

                                tab9.Rows(yi - 1)(1) = tab9.Rows(yi - 1)(1) + StringTable.GetString(-1927842872) + Trim(Str(el))
                                el = el + 1
                            End If
                        Next yi
                    Next
                End If
            End If

            DropTable(StringTable.GetString(-1927998975))
            DropTable(StringTable.GetString(-1927942787))
        End If

        ' Both answers to the opening prompt reach this point.
        Cursor.Current = Cursors.WaitCursor
        DropTable(StringTable.GetString(-1927809831))
        CurrentCommand = StringTable.GetString(-1928103215)
        ExecuteCommand(CurrentCommand)
        DropTable(StringTable.GetString(-1927809207))
        If UseLegacyConfig = True Then
            ' In legacy mode an absent mapping table is recreated as an identity mapping: each
            ' group's key and value columns both hold the prefix plus k, so group 3 maps to
            ' itself.
            If TableExists(StringTable.GetString(-1928055731)) = False Then

                DropTable(StringTable.GetString(-1928055731))
                CurrentCommand = StringTable.GetString(-1928024782)
                ExecuteCommand(CurrentCommand)

                tab10 = New DataTable

                tab10.Columns.Add(StringTable.GetString(-1927842226))
                tab10.Columns.Add(StringTable.GetString(-1928027181))
                For _currentIndex = 1 To GroupCount
                    If _currentIndex < 10 Then
                        k = StringTable.GetString(-1927862557) & Format$(Trim(Str(_currentIndex)), "##")
                    Else : k = Format$(Trim(Str(_currentIndex)), "##")
                    End If
                    ris10 = tab10.NewRow
                    ris10(StringTable.GetString(-1927842226)) = StringTable.GetString(-1927923032) & k
                    ris10(StringTable.GetString(-1928027181)) = StringTable.GetString(-1927923032) & k
                    tab10.Rows.Add(ris10)
                Next
                SaveTable(tab10, StringTable.GetString(-1928055731))
            End If
        End If
        If UseLegacyConfig = False Then
            CurrentCommand = StringTable.GetString(-1928102326)
        Else : CurrentCommand = StringTable.GetString(-1928101949)
        End If
        ExecuteCommand(CurrentCommand)
        CurrentCommand = StringTable.GetString(-1928103403)
        ExecuteCommand(CurrentCommand)

        ' Non-legacy mode finishes by filling Pe3doViewer through PopulateReport. Legacy mode
        ' instead drops the mapping table, runs another command and waits on a modal OptionsDialog
        ' before restoring the cursor.
        If UseLegacyConfig = False Then
            CurrentCommand = StringTable.GetString(-1928102078)
            ExecuteCommand(CurrentCommand)
            PopulateReport(Pe3doViewer, Timer01)
        Else
            CurrentCommand = StringTable.GetString(-1928102760)
            ExecuteCommand(CurrentCommand)
            DropTable(StringTable.GetString(-1928055731))
            CurrentCommand = StringTable.GetString(-1928103093)
            ExecuteCommand(CurrentCommand)
            Dim myFm As New OptionsDialog
            myFm.ShowDialog()
            Dim Fine As Short = 0
            If TableExists(StringTable.GetString(-1928055731)) = True Then Fine = 1
            Cursor.Current = Cursors.Default
        End If
        If UseLegacyConfig = False Then
            Evento = StringTable.GetString(-1927926439)
            Cod = StringTable.GetString(-1927843111)
            ' When ColumnExists reports true, the method returns here, before the cursor reset and
            ' the panel updates below.
            If DataTools.ColumnExists(Evento, Cod) = True Then Exit Sub
        End If
        Cursor.Current = Cursors.Default
        ' If GroupBox03 was showing, it is hidden, Button14 is shown and enabled, and the results
        ' are shown. Otherwise the results are shown only when LanguageCodes(9) holds one
        ' particular value. LanguageCodes(9) is cleared after each ShowResults call, so one
        ' setting triggers one display at most.
        If GroupBox03.Visible = True Then
            GroupBox03.Visible = False
            Button14.Visible = True
            Button14.Enabled = True
            ShowResults()
            LanguageCodes(9) = String.Empty
        Else
            If LanguageCodes(9) = StringTable.GetString(-1928102946) Then
                ShowResults()
                LanguageCodes(9) = String.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Declining the prompt leaves the table, GroupCount, the viewer and the display untouched.
    ''' Otherwise the table is dropped before the new count is applied, and the viewer is hidden
    ''' before RefreshDisplay runs.
    ''' </summary>
    Private Sub ConfirmAndReset()
        Dim Scelta As Short
        Dim kf As Short

        ' GroupCount takes the pending value only when the user confirms below or no table exists.
        ' Only a confirmed or absent table clears PendingGroupCount.
        kf = 0
        If TableExists(Paths(1)) = True Then kf = 1
        If kf = 1 Then
            Scelta = MsgBox(Messages(823) & StringTable.GetString(-1927843940) & Messages(1176) & StringTable.GetString(-1927843940) & Messages(1190), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If Scelta = MsgBoxResult.No Then Exit Sub
            DropTable(Paths(1))
        End If

        GroupCount = PendingGroupCount
        PendingGroupCount = 0

        CType(Pe3doViewer, Control).Visible = False

        RefreshDisplay()
    End Sub

    ''' <summary>
    ''' Drops two tables, recreating the first through a command, sets OptionValues(13) and Progress
    ''' to 3, and rebuilds the three combo boxes. Some ComboBox02 choices and the Button14 state
    ''' depend on record counts taken from queries.
    ''' </summary>
    Private Sub LoadOptions()
        Dim Cel As Object
        Dim im As Integer, Nce As Integer
        Dim k As String, m As Integer, s As Integer

        LanguageCodes(11) = String.Empty

        k = StringTable.GetString(-1927840667)
        DropTable(k)
        CurrentCommand = StringTable.GetString(-1928102403)
        ExecuteCommand(CurrentCommand)
        k = StringTable.GetString(-1927926454)
        DropTable(k)

        DataTools.OptionValues(13) = 3
        Progress = 3

        ComboBox02.Text = Messages(266)
        ComboBox03.Items.Clear()
        ComboBox03.Items.Add(StringTable.GetString(-1927844832))
        ComboBox03.Text = StringTable.GetString(-1927844832)
        ComboBox02.Items.Clear()
        ComboBox02.Items.Add(Messages(266))

        CurrentCommand = StringTable.GetString(-1928006713)
        CountResult = 0
        CountRecords(CurrentCommand, CountResult)
        Nce = CInt(CountResult)
        ' The Messages(1223) choice is added only when the count exceeds one and the follow-up
        ' scalar, held in _currentIndex, is below 251; for example, 250 adds it and 251 does not.
        If Nce > 1 Then
            CurrentCommand = StringTable.GetString(-1928102581)
            ScalarResult = 0
            DataTools.ExecuteScalar(CurrentCommand, ScalarResult)
            _currentIndex = CInt(ScalarResult)
            If _currentIndex < 251 Then
                ComboBox02.Items.Add(Messages(1223))
            End If
        End If

        ComboBox02.Items.Add(Messages(672))
        ComboBox02.Items.Add(Messages(1248))
        ComboBox01.Visible = True

        ' Items.Count is read once when the loop starts, so removing item 0 that many times
        ' empties the list.
        For _currentIndex = 1 To ComboBox01.Items.Count
            ComboBox01.Items.RemoveAt(0)
        Next

        s = 0
        k = StringTable.GetString(-1927872107)
        ' s records whether the table named by k exists, and UpdateButtonState runs between this
        ' check and its use.
        If TableExists(k) = True Then
            s = 1
        End If
        UpdateButtonState()
        If s = 1 Then
            Dim Tb2 As DataTable
            CurrentCommand = StringTable.GetString(-1927977658)
            Tb2 = QueryTable(CurrentCommand)
            m = Tb2.Rows.Count
            ComboBox01.Items.Clear()
            _currentIndex = 0
            ' Fills ComboBox01 with the first column of each queried row, then appends the same
            ' final entry that the other branch uses alone.
            For _currentIndex = 0 To m - 1
                ComboBox01.Items.Add(Tb2.Rows(_currentIndex)(0))
            Next
            ' Mid$ from position 4 drops the first three characters of Messages(720), so a
            ' ten-character message yields its last seven; a message of three characters or fewer
            ' yields an empty string.
            ComboBox01.Items.Add(Mid$(Messages(720), 4, Len(Messages(720))))
            ComboBox01.Text = Cel
        Else
            ComboBox01.Items.Clear()
            ComboBox01.Items.Add(Mid$(Messages(720), 4, Len(Messages(720))))
            ComboBox01.Text = Mid$(Messages(720), 4, Len(Messages(720)))
        End If

        CurrentCommand = StringTable.GetString(-1928010194)
        CountResult = 0
        CountRecords(CurrentCommand, CountResult)
        im = CInt(CountResult)
        ' Two thresholds apply to the same count: Messages(308) is offered only up to 3000
        ' records, while Button14 stays enabled up to 100000, and both also require
        ' LanguageCodes(1) to differ from the fixed string. For example, 5000 records enable
        ' Button14 without adding the choice.
        If im <= 3000 And LanguageCodes(1) <> StringTable.GetString(-1928049069) Then ComboBox02.Items.Add(Messages(308))

        If im <= 100000 And LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
            Button14.Enabled = True
        Else
            Button14.Enabled = False
        End If
    End Sub

End Class
