' Rebuilds a set of report tables through DataTools and handles the form's export and reset
' buttons. ActionButtonClick is the entry point. Depending on the button text it either hands off
' to show_new_X_and_export, or asks for confirmation, shows ProgressForm and runs BuildReportData.
' BuildReportData runs a fixed order of stored statements and exports two in-memory tables. It
' leaves a marker in DataTools.LanguageCodes(11) that selects its closing message.
' ExportButtonClick writes the Tabs rows to a tab-separated UTF-8 text file chosen by the user.
Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each statement is first stored in the shared DataTools.CurrentCommand and then passed to
    ''' ExecuteCommand, GetDataTable or ExecuteScalar. After any step, that field holds the last
    ''' statement run. The method always ends by closing ProgressForm and, when LanguageCodes(11) is
    ''' non-empty, showing a message.
    ''' </summary>
    Private Sub BuildReportData()
        Dim totalCount As Integer
        Dim tableName As String
        Dim hasColumn As Short
        Dim count As Integer
        ' found, hasList and choice are used as 0/1 flags; answer receives the MsgBox result.
        Dim found, hasList, choice, answer As Short
        Dim columnsText As String
        Dim resultTable As DataTable
        Dim scalarValue As Integer
        Dim emptyText As String
        Dim proceed, inRange As Short
        Dim rowCount As Integer
        Dim listTable As DataTable
        Dim listName As String
        Dim tabsTable As DataTable
        Dim numberText As String
        Dim newRow As DataRow
        Dim checkTable As DataTable

        ' These tables are dropped before anything is built, so the later statements start without
        ' them. keyName is reused as the name argument for every drop and existence check in the
        ' method.
        Dim keyName As String = StringTable.bst(-1927926454)
        DataTools.DropTable(keyName)
        keyName = StringTable.bst(-1927926606)
        DataTools.DropTable(keyName)
        ' This literal is the same table name that ActionButtonClick tests before deciding whether
        ' to ask for confirmation.
        keyName = "#WFileList#"
        DataTools.DropTable(keyName)
        keyName = StringTable.bst(-1927926439)
        DataTools.DropTable(keyName)
        keyName = StringTable.bst(-1927926415)
        DataTools.DropTable(keyName)
        keyName = StringTable.bst(-1927926511)
        DataTools.DropTable(keyName)
        ' This name is not dropped here. It is tested just below, passed to ExportTableToFile at
        ' the end of that block, and dropped again after the following statements, so anything
        ' those statements read from it must run before that drop.
        keyName = StringTable.bst(-1927918066)

        ' The numbered list is rebuilt only when TableExists reports that keyName is absent. Otherwise the
        ' existing list is kept.
        If Not DataTools.TableExists(keyName) Then
            DataTools.CurrentCommand = StringTable.bst(-1927924324)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927924424)
            tabsTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' The CStr/CInt round trip leaves the count unchanged. With zero rows the loop below
            ' does not run, and an empty two-column list is still exported.
            rowCount = CInt(CStr(tabsTable.Rows.Count))

            listTable = New DataTable
            listTable.Columns.Add(StringTable.bst(-1927820605))
            listTable.Columns.Add(StringTable.bst(-1927840578))

            ' Numbering is 1-based, while tabsTable rows are 0-based, hence the _rowIndex - 1
            ' index on the second column. Rows 1 to 9 get an extra prefix before the number; from
            ' 10 upward the bare number is used. For example, row 3 gives prefix & "3" and row 12
            ' gives "12". Format with an empty pattern returns the text unchanged.
            For _rowIndex = 1 To rowCount
                newRow = listTable.NewRow
                If _rowIndex < 10 Then
                    numberText = StringTable.bst(-1927862557) & Format(Trim(Str(_rowIndex)), "")
                Else
                    numberText = Format(Trim(Str(_rowIndex)), "")
                End If
                newRow(StringTable.bst(-1927820605)) = StringTable.bst(-1927923032) & numberText
                newRow(StringTable.bst(-1927840578)) = tabsTable.Rows(_rowIndex - 1).Item(0)
                listTable.Rows.Add(newRow)
            Next

            ' This statement runs after the list rows are filled but before the list is exported.
            DataTools.CurrentCommand = StringTable.bst(-1927923011)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            listName = StringTable.bst(-1927918066)
            DataTools.ExportTableToFile(listTable, listName)
        End If

        DataTools.CurrentCommand = StringTable.bst(-1927926484)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        keyName = StringTable.bst(-1927869317)
        DataTools.DropTable(keyName)
        keyName = StringTable.bst(-1927928910)
        DataTools.DropTable(keyName)
        DataTools.CurrentCommand = StringTable.bst(-1927933266)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927933412)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927933067)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        keyName = StringTable.bst(-1927918066)
        DataTools.DropTable(keyName)
        ' Str puts a leading space before a non-negative number and Trim removes it. For example,
        ' dpb = 5 gives " 5", then "5", between the two fragments.
        DataTools.CurrentCommand = StringTable.bst(-1927933809) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1927933881)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927933898)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927933537)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927933616)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' When TableExists finds the list, one statement replaces the whole alternative build in the Else
        ' branch.
        hasList = 0
        keyName = StringTable.bst(-1927869368)
        If DataTools.TableExists(keyName) Then
            hasList = 1
        End If

        If hasList = 1 Then
            DataTools.CurrentCommand = StringTable.bst(-1927933688)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Else
            ' The alternative build drops two tables and picks one of two statements by
            ' LanguageCodes(1). The second of those statements, and the one after it, are the same
            ' pair rerun below when the count is under 3.
            keyName = StringTable.bst(-1927869308)
            DataTools.DropTable(keyName)
            keyName = StringTable.bst(-1927868958)
            DataTools.DropTable(keyName)
            DataTools.CurrentCommand = StringTable.bst(-1927925541)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927925745)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            If DataTools.LanguageCodes(1) = StringTable.bst(-1927872092) Then
                DataTools.CurrentCommand = StringTable.bst(-1927924034)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1927923838)
            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927923939)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927932261)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927931970)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        ' ScalarResult is set to 0 before each ExecuteScalar. If the call leaves it unchanged, the
        ' count then reads 0 rather than the value from an earlier call.
        DataTools.CurrentCommand = StringTable.bst(-1927924507)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        count = CInt(DataTools.ScalarResult)
        ' For a count of 2, for example, the table is dropped and the same two statements used in
        ' the Else branch above run again. A count of 3 or more skips this.
        If count < 3 Then
            keyName = StringTable.bst(-1927868958)
            DataTools.DropTable(keyName)
            DataTools.CurrentCommand = StringTable.bst(-1927923838)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927923939)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        DataTools.CurrentCommand = StringTable.bst(-1927932727)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        ' This table is dropped before the next statement and dropped again right after the filter
        ' query has been read into resultTable.
        keyName = StringTable.bst(-1927810695)
        DataTools.DropTable(keyName)
        DataTools.CurrentCommand = StringTable.bst(-1927932444)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        emptyText = ""
        ' FilterText is read straight after BuildSelectQuery, so the query run is whatever that
        ' call leaves in FilterText.
        DataTools.BuildSelectQuery(DataTools.FilterText, emptyText)
        resultTable = DataTools.GetDataTable(DataTools.FilterText)
        keyName = StringTable.bst(-1927810695)
        DataTools.DropTable(keyName)

        ' DBNull cells become 0 in every column except column 0. For example, a row (name, null,
        ' 7) becomes (name, 0, 7).
        For _rowIndex = 0 To resultTable.Rows.Count - 1
            For _columnIndex = 1 To resultTable.Columns.Count - 1
                If IsDBNull(resultTable.Rows(_rowIndex).Item(_columnIndex)) Then
                    resultTable.Rows(_rowIndex).Item(_columnIndex) = 0
                End If
            Next
        Next

        ' Columns 1 to Count-2 are each wrapped in a leading fragment and followed by a separator
        ' fragment. After the loop, _rowIndex equals Columns.Count - 1, so the last column is
        ' added with a closing fragment instead. With 4 columns, the loop adds columns 1 and 2 and
        ' the next line adds column 3. With 2 columns, the loop does not run and only column 1 is
        ' added.
        columnsText = StringTable.bst(-1927931137)
        For _rowIndex = 1 To resultTable.Columns.Count - 2
            columnsText = columnsText & StringTable.bst(-1927861861) & Trim(resultTable.Columns(_rowIndex).ColumnName.ToString) & StringTable.bst(-1927811756)
        Next
        columnsText = columnsText & StringTable.bst(-1927861861) & Trim(resultTable.Columns(_rowIndex).ColumnName.ToString) & StringTable.bst(-1927840729)

        ' tableName was dropped at the start of this method. The statement built from a fragment,
        ' this name and columnsText runs before resultTable is exported under the same name.
        tableName = StringTable.bst(-1927926415)
        DataTools.CurrentCommand = StringTable.bst(-1927840716) & tableName & columnsText
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.ExportTableToFile(resultTable, tableName)

        ' LanguageCodes(11) gets a marker value here that the confirmation branch and the closing
        ' message compare against. ErrorCode is changed only when the count is 5 or more, for
        ' example 5, but not 4. Otherwise it keeps its earlier value.
        DataTools.LanguageCodes(11) = StringTable.bst(-1927931233)
        DataTools.CurrentCommand = StringTable.bst(-1927931219)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        count = CInt(DataTools.ScalarResult)
        If count >= 5 Then
            DataTools.ErrorCode = 45
        End If

        ' This is the same LanguageCodes(1) comparison that chose the statement in the alternative
        ' build above. Here the whole block below runs only when it differs.
        If DataTools.LanguageCodes(1) <> StringTable.bst(-1927872092) Then
            DataTools.CurrentCommand = StringTable.bst(-1927931307)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            totalCount = CInt(DataTools.ScalarResult)
            inRange = 0
            ' The range is inclusive: 20 and 30000 pass, while 19 or 30001 skip everything down to
            ' the closing message.
            If totalCount >= 20 And totalCount <= 30000 Then
                inRange = 1
            End If

            If inRange = 1 Then
                ' choice is set to 6 right before the test, so the inner block runs whenever
                ' inRange is 1.
                choice = 6
                If choice = 6 Then
                    proceed = 1
                    DataTools.CurrentCommand = StringTable.bst(-1927849390)
                    checkTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                    hasColumn = 0
                    ' The whole column list is scanned without stopping early. hasColumn ends at 1
                    ' if any column name matches.
                    For _rowIndex = 0 To checkTable.Columns.Count - 1
                        If checkTable.Columns(_rowIndex).ColumnName.ToString = StringTable.bst(-1927843272) Then
                            hasColumn = 1
                        End If
                    Next

                    ' The user is asked only when that column is present. Without it, proceed
                    ' stays 1 and the rebuild below runs without a question.
                    If hasColumn = 1 Then
                        My.Forms.ProgressForm.Close()
                        answer = MsgBox(DataTools.Messages(1133) & StringTable.bst(-1927841309) & DataTools.Messages(1209), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                        If answer = MsgBoxResult.Yes Then
                            DataTools.CurrentCommand = StringTable.bst(-1927931278)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.bst(-1927930928)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.bst(-1927930976)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            ' If LanguageCodes(11) still holds the marker set before the count
                            ' check, the Else branch replaces it with a second value. The closing
                            ' message then uses its longer form.
                            If DataTools.LanguageCodes(11) <> StringTable.bst(-1927931233) Then
                                DataTools.LanguageCodes(11) = StringTable.bst(-1927843272)
                            Else
                                DataTools.LanguageCodes(11) = StringTable.bst(-1927931054)
                            End If
                        Else
                            ' Answering No skips the rebuild below, but the progress form is still
                            ' closed and the closing message still shown.
                            proceed = 0
                        End If
                    End If

                    If proceed = 1 Then
                        ' The table named here is dropped before this sequence and again at its
                        ' end, so it exists only while these statements run.
                        keyName = StringTable.bst(-1927931033)
                        DataTools.DropTable(keyName)
                        DataTools.CurrentCommand = StringTable.bst(-1927931024)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1927931096)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1927931688)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1927931767)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1927931713)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        keyName = StringTable.bst(-1927869399)
                        DataTools.DropTable(keyName)
                        DataTools.CurrentCommand = StringTable.bst(-1927931785)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1927931456)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1927931612)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        keyName = StringTable.bst(-1927930228)
                        DataTools.DropTable(keyName)
                        keyName = StringTable.bst(-1927930212)
                        DataTools.DropTable(keyName)
                        DataTools.CurrentCommand = StringTable.bst(-1927930200)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1927930271)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1927929862)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        keyName = StringTable.bst(-1927929923)
                        DataTools.DropTable(keyName)
                        keyName = StringTable.bst(-1927931033)
                        DataTools.DropTable(keyName)

                        ' The scalar is read before the existence check. It is later embedded as
                        ' text into the statement after the found check.
                        DataTools.CurrentCommand = StringTable.bst(-1927930046)
                        DataTools.ScalarResult = 0
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                        scalarValue = CInt(DataTools.ScalarResult)

                        ' When the table named here is absent, the statement under found = 0 runs
                        ' before the statement that carries scalarValue.
                        found = 0
                        keyName = StringTable.bst(-1927872107)
                        If DataTools.TableExists(keyName) Then
                            found = 1
                        End If
                        If found = 0 Then
                            DataTools.CurrentCommand = StringTable.bst(-1927930081)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If
                        If found = 0 Then
                            DataTools.CurrentCommand = StringTable.bst(-1927930081)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If

                        ' CStr adds no leading space, unlike Str, so 42 becomes "42". A carriage
                        ' return is appended after it.
                        DataTools.CurrentCommand = StringTable.bst(-1927930655) & CStr(scalarValue) & Chr(13)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1927930710)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1927930778)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1927930861)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    End If
                End If
            End If
        End If

        ' This Close runs on every path, including after the earlier Close in the question branch.
        My.Forms.ProgressForm.Close()

        ' The short message is shown when LanguageCodes(11) equals the first marker. Any other
        ' non-empty value adds a second part built from messages 1438 and 30. An empty value shows
        ' nothing.
        If DataTools.LanguageCodes(11) <> "" Then
            If DataTools.LanguageCodes(11) = StringTable.bst(-1927931233) Then
                MsgBox(DataTools.Messages(415) & StringTable.bst(-1927930419) & DataTools.Messages(1438) & StringTable.bst(-1927930399) & DataTools.Messages(24), MsgBoxStyle.OkOnly)
            Else
                MsgBox(DataTools.Messages(415) & StringTable.bst(-1927930419) & DataTools.Messages(1438) & StringTable.bst(-1927930399) & DataTools.Messages(24) & StringTable.bst(-1927930380) & DataTools.Messages(1438) & StringTable.bst(-1927930399) & DataTools.Messages(30), MsgBoxStyle.OkOnly)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The default file name is the upper-cased LicenseKey plus ".txt". Each Tabs row, ordered by
    ''' Id, becomes one line of three tab-separated fields. The Finally block shows message 1709
    ''' whether the export succeeded or failed.
    ''' </summary>
    Private Sub ExportButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        Dim outE As String
        Dim prenameWF As String = UCase(DataTools.LicenseKey)
        prenameWF = prenameWF & ".txt"

        Dim SaveFileDialog As New SaveFileDialog
        SaveFileDialog.FileName = prenameWF
        SaveFileDialog.Filter = "T-XAP files (*.txt)|*.txt|All (*.*)|*.*"
        SaveFileDialog.Title = "Save a Text File"
        SaveFileDialog.InitialDirectory = DataTools.InitialDirectory
        Dim outlook As String
        Dim K, prova As Integer

        ' Cancel, or an empty file name, leaves before any file is touched.
        If SaveFileDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Or SaveFileDialog.FileName = String.Empty Then
            Exit Sub
        End If

        outE = SaveFileDialog.FileName
        ' The writer below opens in append mode, so the old file is deleted first to make the
        ' output start from an empty file.
        DataTools.DeleteFileIfExists(outE)
        Try

            ' With Encoding.UTF8, the writer puts a byte-order mark at the start of the new file.
            Using newWriter As New System.IO.StreamWriter(SaveFileDialog.FileName, True, System.Text.Encoding.UTF8)
                Dim dc As DataTable

                DataTools.CurrentCommand = "SELECT * FROM Tabs ORDER BY Tabs.Id"
                dc = DataTools.GetDataTable(DataTools.CurrentCommand)

                prova = dc.Rows.Count
                If prova > 0 Then

                    For K = 0 To prova - 1
                        outlook = Nothing
                        ' InvokeMember calls a public static method of Strings, named by the
                        ' StringTable entry, with the cell as its only argument. The trimmed
                        ' result is followed by a tab.
                        outlook = Trim(GetType(Strings).InvokeMember(StringTable.bst(-1927843999), System.Reflection.BindingFlags.InvokeMethod Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static, Nothing, Nothing, New Object() {dc.Rows(K).Item(0)})) & Chr(9)
                        outlook = outlook & Trim(GetType(Strings).InvokeMember(StringTable.bst(-1927843999), System.Reflection.BindingFlags.InvokeMethod Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static, Nothing, Nothing, New Object() {dc.Rows(K).Item(1)})) & Chr(9)
                        ' The third column is multiplied by 1000 before the named Math method is
                        ' applied. For example, 0.25 becomes 250. Str then adds a leading space
                        ' that Trim removes.
                        outlook = outlook & Trim(Str(GetType(Math).InvokeMember(StringTable.bst(-1927937298), System.Reflection.BindingFlags.InvokeMethod Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static, Nothing, Nothing, New Object() {dc.Rows(K).Item(2) * 1000})))
                        newWriter.WriteLine(outlook)
                    Next

                End If
                FileClose(1)
            End Using
        Catch ex As Exception
            ' After an error this message appears, and then the Finally message too, so the user
            ' sees two boxes.
            MessageBox.Show(ex.Message)
        Finally
            MessageBox.Show(DataTools.Messages(1709))

        End Try
    End Sub

    ''' <summary>
    ''' When the button text equals message 1309, no rebuild happens. With ErrorCode 878, the code
    ''' is cleared and ResetSelection runs under a wait cursor before show_new_X_and_export. Any
    ''' other code calls only show_new_X_and_export. Otherwise BuildReportData runs, after a
    ''' confirmation when #WFileList# exists.
    ''' </summary>
    Private Sub ActionButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        Dim prova As Integer, j As Short
        Dim dc As DataTable
        Dim HoDati As Boolean
        Dim TypRecKeys As String

        If ResetButton.Text = DataTools.Messages(1309) Then
            If DataTools.ErrorCode = 878 Then
                ' ErrorCode is cleared before the work, so the ResetSelection path is taken only
                ' once per setting of 878.
                DataTools.ErrorCode = 0
                Cursor.Current = Cursors.WaitCursor
                ResetSelection()
                show_new_X_and_export()

                Cursor.Current = Cursors.Default
                Exit Sub
            Else
                show_new_X_and_export()
                Exit Sub
            End If
        End If

        j = 0
        TypRecKeys = "#WFileList#"
        HoDati = DataTools.TableExists(TypRecKeys)
        If HoDati = True Then
            j = 1
        End If

        If j = 1 Then
            DataTools.CurrentCommand = "SELECT * FROM Tabs"
            dc = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' prova is the index of the last Tabs row. The first field of that row decides which
            ' prompt is shown.
            prova = dc.Rows.Count - 1
            Dim nome As Object = dc.Rows(prova).Item(0)
            If nome <> "#Exit#" Then
                ' j is reused: first as the 0/1 existence flag, then as the MsgBox result. The
                ' "#Exit#" prompt also gets a title from message 446.
                j = MsgBox(DataTools.Messages(297) & Chr(10) & DataTools.Messages(1086) & Chr(13), MsgBoxStyle.YesNo)
            Else
                j = MsgBox(DataTools.Messages(297) & Chr(10) & DataTools.Messages(1410) & Chr(13), MsgBoxStyle.YesNo, DataTools.Messages(446))
            End If

            ' The jump on No skips all rebuilding.
            If j = MsgBoxResult.No Then 'No
                GoTo fineShowClick
            End If

        End If


        ' ProgressForm is closed and reconfigured with one text line, hidden choices and a busy
        ' bar. Refresh paints it at once, before BuildReportData occupies the UI thread.
        My.Forms.ProgressForm.Close()
        My.Forms.ProgressForm.Text = DataTools.Messages(1410)
        My.Forms.ProgressForm.TextLine2.Visible = False
        My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(422)
        My.Forms.ProgressForm.TextLine1.Visible = True

        My.Forms.ProgressForm.Choice1.Visible = False
        My.Forms.ProgressForm.Choice2.Visible = False
        My.Forms.ProgressForm.Choice3.Visible = False
        My.Forms.ProgressForm.Choice4.Visible = False
        My.Forms.ProgressForm.OkChoice.Visible = False

        My.Forms.ProgressForm.BusyBar.Visible = True
        My.Forms.ProgressForm.Show()
        My.Forms.ProgressForm.Refresh()

        Cursor.Current = Cursors.WaitCursor

        ' BuildReportData closes ProgressForm itself before its closing message.
        BuildReportData()

        DataTools.dpi = 98
        ' Disabling the button after the rebuild prevents a second click from running it again
        ' until other code re-enables it.
        ResetButton.Enabled = False

        Cursor.Current = Cursors.Default

fineShowClick:
    End Sub

    Private Sub ResetSelection()
        Dim strSql As String

        ' This is the same "#Exit#" literal that ActionButtonClick looks for in the last Tabs row.
        strSql = "#Exit#"
        Exit_Dot_Sub(strSql)

    End Sub
End Class
