Partial Friend NotInheritable Class MainForm9
    Inherits Form

    Friend WithEvents ToolButton1 As ToolStripButton
    Friend WithEvents ToolButton2 As ToolStripButton
    Friend WithEvents ToolButton3 As ToolStripButton
    Friend WithEvents ToolButton4 As ToolStripButton
    Friend WithEvents FirstWordLabel As Label
    Friend WithEvents SecondWordLabel As Label
    Friend WithEvents FirstWordBox As TextBox
    Friend WithEvents SecondWordBox As TextBox
    Friend WithEvents MainChart As Gigasoft.ProEssentials.Pego
    Friend WithEvents SecondChart As Gigasoft.ProEssentials.Pesgo
    Friend Shadows WithEvents CancelButton As Button
    Friend WithEvents InfoPanel As Panel

    'SubmitEntry(Word)
    '   selezione forma co-presente, anche da elenco di possibili forme cooccorrenti
    Private Sub SubmitEntry(ByRef e As String)
        ToolButton1.Enabled = False
        ToolButton2.Enabled = False
        ResultsGrid.Enabled = False
        HomeToolButton.Enabled = False
        ToolButton3.Enabled = False
        FirstWordLabel.Text = DataTools.Messages(656)
        SecondWordLabel.Text = DataTools.Messages(658)
        Dim filterTable As String
        Dim firstCount, secondCount, i As Integer
        Dim firstWord, secondWord, wordA, wordB As String
        Dim wordId As Short
        Dim tableName, columnList As String
        Dim filterData, firstTable, secondTable As DataTable
        Dim counts As Integer()
        If FirstWordBox.Text = UCase(e) And UCase(SecondWordBox.Text) = "" Then
        Else
            MainChart.Visible = False
            SecondChart.Visible = False
            FirstWordLabel.Visible = True
            SecondWordLabel.Visible = True
            FirstWordBox.Visible = True
            SecondWordBox.Visible = True
            If DataTools.SelectionStep < 1 Then
                DataTools.SelectionStep = 1
                FirstWordBox.Text = UCase(e)
                SecondWordBox.Text = ""
                SecondWordBox.BackColor = ColorTranslator.FromOle(8454143)
                CancelButton.Enabled = False
            Else
                DataTools.SelectionStep = 2
                If UCase(e) = FirstWordBox.Text Then
                    DataTools.SelectionStep = 1
                Else
                    SecondWordBox.Text = UCase(e)
                    SecondWordBox.BackColor = ColorTranslator.FromOle(16777215)
                    SecondWordBox.Refresh()
                    If FirstWordBox.Text = "" And SecondWordBox.Text <> "" Then
                        FirstWordBox.Text = ""
                        SecondWordBox.Text = ""
                        DataTools.SelectionStep = 0
                    ElseIf FirstWordBox.Text = SecondWordBox.Text Then
                        SecondWordBox.Text = ""
                    Else
                        SecondWordBox.BackColor = ColorTranslator.FromOle(16777215)
                        Cursor.Current = Cursors.WaitCursor
                        DataTools.DropTable(StringTable.GetString(-1927810220))
                        DataTools.DropTable(StringTable.GetString(-1927807956))
                        DataTools.DropTable(StringTable.GetString(-1927810437))
                        DataTools.DropTable(StringTable.GetString(-1927807951))
                        DataTools.DropTable(StringTable.GetString(-1927807538))
                        DataTools.DropTable(StringTable.GetString(-1927807516))
                        DataTools.DropTable(StringTable.GetString(-1927810450))
                        DataTools.DropTable(StringTable.GetString(-1927807502))
                        Cursor.Current = Cursors.WaitCursor
                        If FirstWordBox.Text = "" Or SecondWordBox.Text = "" Then
                            Exit Sub
                        End If
                        firstWord = Replace(FirstWordBox.Text, "'", "''")
                        secondWord = Replace(SecondWordBox.Text, "'", "''")
                        DataTools.CurrentCommand = StringTable.GetString(-1927807601) & firstWord & StringTable.GetString(-1927843274)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927807736) & secondWord & StringTable.GetString(-1927843274)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927814519)
                        firstCount = 0
                        DataTools.QueryCount(DataTools.CurrentCommand, firstCount)
                        DataTools.CurrentCommand = StringTable.GetString(-1927814480)
                        secondCount = 0
                        DataTools.QueryCount(DataTools.CurrentCommand, secondCount)
                        DataTools.FormCounts(1) = firstCount
                        DataTools.FormCounts(2) = secondCount
                        DataTools.LastCounts(1) = firstCount
                        DataTools.LastCounts(2) = secondCount
                        FirstWordLabel.Text = DataTools.Messages(655) & Str(firstCount)
                        SecondWordLabel.Text = DataTools.Messages(657) & Str(secondCount)
                        Cursor.Current = Cursors.WaitCursor
                        wordA = firstWord
                        wordB = secondWord
                        DataTools.DropTable(StringTable.GetString(-1927810939))
                        DataTools.DropTable(StringTable.GetString(-1927810847))
                        DataTools.DropTable(StringTable.GetString(-1927810933))
                        DataTools.DropTable(StringTable.GetString(-1927810825))
                        DataTools.DropTable(StringTable.GetString(-1927810499))
                        DataTools.DropTable(StringTable.GetString(-1927810090))
                        DataTools.DropTable(StringTable.GetString(-1927810072))
                        DataTools.CurrentCommand = StringTable.GetString(-1927814561) & wordA & StringTable.GetString(-1927843274)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927814177) & wordB & StringTable.GetString(-1927843274)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927814305)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927814980)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927814775)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927814904)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.DropTable(StringTable.GetString(-1927810090))
                        DataTools.DropTable(StringTable.GetString(-1927813440))
                        DataTools.DropTable(StringTable.GetString(-1927813414))
                        If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927871626) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927813400)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1927813156)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        ElseIf DataTools.LanguageCodes(2) = StringTable.GetString(-1927843111) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927813304)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1927814031)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1927813722)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1927812518)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If
                        DataTools.CurrentCommand = StringTable.GetString(-1927812184)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.DropTable(StringTable.GetString(-1927813414))
                        DataTools.DropTable(StringTable.GetString(-1927810499))
                        DataTools.DropTable(StringTable.GetString(-1927813440))
                        DataTools.CurrentCommand = StringTable.GetString(-1927812310) & wordA & StringTable.GetString(-1927843274)
                        wordId = 0
                        DataTools.QueryId(DataTools.CurrentCommand, wordId)
                        DataTools.CurrentCommand = StringTable.GetString(-1927813053) & wordA & StringTable.GetString(-1927813037) & CStr(wordId) & StringTable.GetString(-1927812740)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927812310) & wordB & StringTable.GetString(-1927843274)
                        wordId = 0
                        DataTools.QueryId(DataTools.CurrentCommand, wordId)
                        DataTools.CurrentCommand = StringTable.GetString(-1927813053) & wordB & StringTable.GetString(-1927811377) & CStr(wordId) & StringTable.GetString(-1927811096)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927811141)
                        DataTools.ScalarResult = 0
                        DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                        If DataTools.ScalarResult < 2 Then
                            MsgBox(DataTools.Messages(732) & StringTable.GetString(-1927841309) & DataTools.Messages(288) & StringTable.GetString(-1927841309) & DataTools.Messages(884) & StringTable.GetString(-1927808203) & UCase(FirstWordBox.Text) & StringTable.GetString(-1927808203), MsgBoxStyle.Information, StringTable.GetString(-1927846943))
                            FirstWordBox.Text = ""
                            SecondWordBox.Text = ""
                            DataTools.SelectionStep = 0
                            Cursor.Current = Cursors.Default
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1927811218)
                            DataTools.ScalarResult = 0
                            DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                            If DataTools.ScalarResult < 2 Then
                                MsgBox(DataTools.Messages(732) & StringTable.GetString(-1927841309) & DataTools.Messages(288) & StringTable.GetString(-1927841309) & DataTools.Messages(884) & StringTable.GetString(-1927808203) & UCase(SecondWordBox.Text) & StringTable.GetString(-1927808203), MsgBoxStyle.Information, StringTable.GetString(-1927846943))
                                FirstWordBox.Text = ""
                                SecondWordBox.Text = ""
                                DataTools.SelectionStep = 0
                                Cursor.Current = Cursors.Default
                            Else
                                DataTools.CurrentCommand = StringTable.GetString(-1927811311)
                                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                DataTools.CurrentCommand = StringTable.GetString(-1927811956)
                                firstTable = DataTools.QueryTable(DataTools.CurrentCommand)
                                tableName = StringTable.GetString(-1927810450)
                                DataTools.StoreTable(firstTable, tableName)
                                DataTools.CurrentCommand = StringTable.GetString(-1927811912)
                                secondTable = DataTools.QueryTable(DataTools.CurrentCommand)
                                DataTools.StoreTable(secondTable, tableName)
                                DataTools.DropTable(StringTable.GetString(-1927807516))
                                DataTools.DropTable(StringTable.GetString(-1927807538))
                                DataTools.DropTable(StringTable.GetString(-1927811052))
                                DataTools.DropTable(StringTable.GetString(-1927810695))
                                DataTools.CurrentCommand = StringTable.GetString(-1927811980)
                                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                DataTools.PrepareFilter(DataTools.FilterText, Nothing)
                                filterData = DataTools.QueryTable(DataTools.FilterText)
                                DataTools.DropTable(StringTable.GetString(-1927810695))
                                columnList = StringTable.GetString(-1927811670)
                                For i = 1 To filterData.Columns.Count - 2
                                    columnList = columnList & StringTable.GetString(-1927861861) & filterData.Columns(i).ColumnName.ToString() & StringTable.GetString(-1927811756)
                                Next
                                columnList = columnList & StringTable.GetString(-1927861861) & filterData.Columns(i).ColumnName.ToString() & StringTable.GetString(-1927840729)
                                filterTable = StringTable.GetString(-1927811052)
                                DataTools.CurrentCommand = StringTable.GetString(-1927840716) & filterTable & columnList
                                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                DataTools.StoreTable(filterData, filterTable)
                                DataTools.DropTable(StringTable.GetString(-1927810173))
                                DataTools.CurrentCommand = StringTable.GetString(-1927811750) & wordA & StringTable.GetString(-1927811838) & wordB & StringTable.GetString(-1927811811) & wordA & StringTable.GetString(-1927811808) & wordB & StringTable.GetString(-1927811798) & wordA & StringTable.GetString(-1927818638) & wordB & StringTable.GetString(-1927818724) & wordA & StringTable.GetString(-1927811808) & wordB & StringTable.GetString(-1927818707) & wordA & StringTable.GetString(-1927818292) & wordB & StringTable.GetString(-1927818252)
                                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                DataTools.DropTable(StringTable.GetString(-1927810147))
                                DataTools.CurrentCommand = StringTable.GetString(-1927811750) & wordA & StringTable.GetString(-1927811838) & wordB & StringTable.GetString(-1927811811) & wordA & StringTable.GetString(-1927811808) & wordB & StringTable.GetString(-1927818365) & wordA & StringTable.GetString(-1927818638) & wordB & StringTable.GetString(-1927818724) & wordA & StringTable.GetString(-1927811808) & wordB & StringTable.GetString(-1927818470)
                                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                DataTools.CurrentCommand = StringTable.GetString(-1927818456)
                                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                DataTools.DropTable(StringTable.GetString(-1927810132))
                                DataTools.DropTable(StringTable.GetString(-1927810113))
                                DataTools.CurrentCommand = StringTable.GetString(-1927811750) & wordA & StringTable.GetString(-1927811838) & wordB & StringTable.GetString(-1927811811) & wordA & StringTable.GetString(-1927811808) & wordB & StringTable.GetString(-1927819129) & wordA & StringTable.GetString(-1927818638) & wordB & StringTable.GetString(-1927819179) & wordB & StringTable.GetString(-1927819155)
                                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                DataTools.CurrentCommand = StringTable.GetString(-1927811750) & wordA & StringTable.GetString(-1927811838) & wordB & StringTable.GetString(-1927811811) & wordA & StringTable.GetString(-1927811808) & wordB & StringTable.GetString(-1927819144) & wordA & StringTable.GetString(-1927818638) & wordB & StringTable.GetString(-1927819179) & wordA & StringTable.GetString(-1927819155)
                                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                counts = New Integer(150) {}
                                counts(1) = firstCount
                                counts(2) = secondCount
                                DataTools.DropTable(StringTable.GetString(-1927810220))
                                DataTools.DropTable(StringTable.GetString(-1927807956))
                                DataTools.DropTable(StringTable.GetString(-1927810437))
                                DataTools.DropTable(StringTable.GetString(-1927807951))
                                DataTools.DropTable(StringTable.GetString(-1927807502))
                                DataTools.CurrentCommand = StringTable.GetString(-1927818808)
                                DataTools.ScalarResult = 0
                                DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                                If DataTools.ScalarResult < 1 Then
                                    MsgBox(DataTools.Messages(512) & StringTable.GetString(-1927841309) & DataTools.Messages(732) & StringTable.GetString(-1927841309) & DataTools.Messages(287), MsgBoxStyle.Information, StringTable.GetString(-1927846943))
                                    SecondWordBox.Text = ""
                                    DataTools.DropTable(StringTable.GetString(-1927810173))
                                    FirstWordBox.Text = ""
                                    SecondWordBox.Text = ""
                                    DataTools.SelectionStep = 0
                                    Cursor.Current = Cursors.Default
                                Else
                                    DataTools.CurrentCommand = StringTable.GetString(-1927818761)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                    LoadCounts(counts)
                                    DataTools.CurrentCommand = StringTable.GetString(-1927818831)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                    DataTools.CurrentCommand = StringTable.GetString(-1927818906)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                    DataTools.DropTable(StringTable.GetString(-1927866437))
                                    DataTools.CurrentCommand = StringTable.GetString(-1927817494)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                    DataTools.CurrentCommand = StringTable.GetString(-1927817576)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                    DataTools.CurrentCommand = StringTable.GetString(-1927817626)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                    DataTools.DropTable(StringTable.GetString(-1927817710))
                                    DataTools.CurrentCommand = StringTable.GetString(-1927817695)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                    DataTools.CurrentCommand = StringTable.GetString(-1927817224)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                    DataTools.DropTable(StringTable.GetString(-1927817710))
                                    DataTools.CurrentCommand = StringTable.GetString(-1927817357)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                    HandleFormResize(Me, New EventArgs())
                                    CancelButton.Enabled = True
                                    DataTools.SelectionStep = 0
                                    Cursor.Current = Cursors.Default
                                    CancelButton.Enabled = True
                                    ToolButton1.Enabled = True
                                    ToolButton2.Enabled = True
                                    ResultsGrid.Enabled = True
                                    ToolButton3.Enabled = True
                                    FirstWordBox.Visible = True
                                    SecondWordBox.Visible = True
                                    MainChart.Visible = False
                                    InfoPanel.Visible = False
                                    ToolButton4.Enabled = True
                                    HomeToolButton.Enabled = True
                                    BuildChart2()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
End Class
