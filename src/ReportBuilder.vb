' Builds a grid of scored pairs from one of six sources chosen by e, stores it as a table, and
' writes it out as an HTML page that the user saves and then opens. Each case of the first Select
' fills the three-column DataTable d. Some cases filter scores against a cut-off and round them to
' whole numbers no higher than 999. Others copy rows as they come, and stop early when a required
' table is missing or a count passes 50. The filled grid goes to DisplayTable, a save dialog picks
' the path, and the shared ExportBuffer is built from one query per name. That buffer is then
' wrapped in a heading, plus header and footer resources chosen by ItalianUI.
Imports System.IO
Imports System.Math

Partial Module ReportBuilder

    ''' <summary>
    ''' e picks which branch fills the grid and, later, which heading fragment the page gets. A
    ''' value outside 1 to 6 matches no Case, so d keeps its columns but gets no rows, and the
    ''' export still runs.
    ''' </summary>
    Sub ExportReport(ByVal e As Integer)

        'preliminari

        DataTools.DropTable(StringTable.GetString(-1927861464))

        ' The working table is dropped first and a fixed command runs before any rows are
        ' gathered. The same table name is dropped before each Exit Sub below and again at the
        ' very end, so an aborted run does not leave it behind.
        DataTools.CurrentCommand = StringTable.GetString(-1927861446) : DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' Every result row goes into d. The first column gets a label, the second an uppercased
        ' key and the third a score. The first two columns share one type name from the string
        ' table, and the third has its own.
        Dim d As New DataTable
        d.Columns.Add(StringTable.GetString(-1927862125), Type.GetType(StringTable.GetString(-1927862110)))
        d.Columns.Add(StringTable.GetString(-1927862082), Type.GetType(StringTable.GetString(-1927862110)))
        d.Columns.Add(StringTable.GetString(-1927862206), Type.GetType(StringTable.GetString(-1927862185)))

        Select Case e

            Case 1

                Dim soglia_fissa As Single

                Dim qwerty As Short = 0
                ' This branch needs that table. When it is absent, the working table is dropped, a
                ' message is shown and nothing is exported.
                If DataTools.TableExists(StringTable.GetString(-1927998909)) Then qwerty = 1
                If qwerty = 0 Then
                    DataTools.DropTable(StringTable.GetString(-1927861464))
                    MsgBox(StringTable.GetString(-1927366161))
                    Exit Sub
                End If


                '*****************************************************************************************************
                'T-test t > 1,96 oppure t > 3,84
                '*****************************************************************************************************
                If My.Forms.AnalysisForm.SelIndiciBox.Text = DataTools.Messages(1298) Then
                    ' Only an exact match between the form's selection text and message 1298
                    ' raises the cut-off. Any other selection uses 1.96.
                    soglia_fissa = 3.84
                Else
                    soglia_fissa = 1.96
                End If

                DataTools.CurrentCommand = StringTable.GetString(-1927942248)
                Dim tbPP As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
                ' Column 0 holds the row keys and the rest hold scores, so Count - 1 is the number
                ' of score columns. More than 50 aborts before any row is added.
                If tbPP.Columns.Count - 1 > 50 Then
                    DataTools.DropTable(StringTable.GetString(-1927861464))
                    MsgBox(StringTable.GetString(-1927366272))
                    Exit Sub
                End If

                ' Every score cell from column 1 on is tested against the cut-off. The test is
                ' inclusive, so a score of exactly 1.96 passes when 1.96 is in force.
                For c As Integer = 1 To tbPP.Columns.Count - 1 Step +1
                    For n As Integer = 0 To tbPP.Rows.Count - 1 Step +1
                        If Val(tbPP.Rows(n).Item(c)) >= soglia_fissa Then
                            Dim contadoc As Integer
                            ' The value is rounded and capped at 999. The midpoint step below skips
                            ' a capped value, so any score of 999.5 or more ends as 999.
                            If Int(Round(Val(tbPP.Rows(n).Item(c)))) > 999 Then
                                contadoc = 999
                            Else
                                contadoc = Int(Round(Val(tbPP.Rows(n).Item(c))))
                            End If
                            ' Round sends halves to the even neighbour, and this step turns that
                            ' into round-half-up. For 2.5, Round gives 2, the difference is 0.5
                            ' and the value becomes 3. For 3.5, Round already gives 4 and 3.5 - 4
                            ' is negative, so it stays 4.
                            If contadoc < 999 And tbPP.Rows(n).Item(c) - contadoc >= 0.5 Then
                                contadoc = contadoc + 1
                            End If


                            Dim ff As DataRow = d.NewRow
                            ' The label is the score column's name without its first three
                            ' characters, trimmed and uppercased. A seven-character name keeps its
                            ' last four.
                            ff(StringTable.GetString(-1927862125)) = Trim(UCase(Mid(tbPP.Columns(c).ColumnName, 4, Len(tbPP.Columns(c).ColumnName))))
                            ' The key comes from column 0 of the same row, so each added row pairs
                            ' one score column with one row key.
                            ff(StringTable.GetString(-1927862082)) = Trim(UCase(tbPP.Rows(n).Item(0)))
                            ff(StringTable.GetString(-1927862206)) = contadoc
                            d.Rows.Add(ff)

                        End If
                    Next
                Next

            Case 2

                DataTools.CurrentCommand = StringTable.GetString(-1928057485) : DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

                Dim tableFound As Short = 0
                ' UseLegacyConfig decides both which table is probed here and which set of SQL
                ' fragments is joined for each item below.
                If Not DataTools.UseLegacyConfig Then
                    If DataTools.TableExists(StringTable.GetString(-1927926511)) Then tableFound = 1
                Else
                    If DataTools.TableExists(StringTable.GetString(-1928055731)) Then tableFound = 1
                End If

                Dim tbPPx As DataTable
                Dim myTd As Integer
                Dim contadoc As Integer

                ' Without that table, labels are built from a fixed prefix and the item number.
                ' With it, labels are read by position from a query of that table.
                If Not (tableFound = 1) Then

                    Try
                        ' An item whose query returns no rows is skipped, and the loop goes on
                        ' with the later items.
                        For x As Integer = 1 To DataTools.ItemCount

                            ' Str puts a leading space before a non-negative number, which is why
                            ' each use is trimmed. Item 7 gives " 7" and is spliced in as "7".
                            Dim itemText As String = Str(x)

                            If Not DataTools.UseLegacyConfig Then
                                ' The item number is spliced into five places of one query. The
                                ' code then reads a key from column 0 and numeric values from
                                ' columns 1 and 2 of each returned row.
                                DataTools.CurrentCommand = StringTable.GetString(-1928008307) & Trim(itemText) & StringTable.GetString(-1928008260) & Trim(itemText) & StringTable.GetString(-1928008360) & Trim(itemText) & StringTable.GetString(-1928008260) & Trim(itemText) & StringTable.GetString(-1928015130) & Trim(itemText) & StringTable.GetString(-1928015212)
                            Else
                                DataTools.CurrentCommand = StringTable.GetString(-1928008307) & Trim(itemText) & StringTable.GetString(-1928015172) & Trim(itemText) & StringTable.GetString(-1928015270) & Trim(itemText) & StringTable.GetString(-1928015172) & Trim(itemText) & StringTable.GetString(-1928014877) & Trim(itemText) & StringTable.GetString(-1928015212)
                            End If

                            tbPPx = DataTools.QueryTable(DataTools.CurrentCommand)
                            myTd = tbPPx.Rows.Count
                            If myTd > 0 Then

                                For n As Integer = 0 To myTd - 1 Step +1

                                    ' A row is kept only if its column 1 value is at least 3.84
                                    ' and its column 2 value is positive. The cut-off here is
                                    ' fixed, not taken from the form as in case 1.
                                    If Val(tbPPx.Rows(n).Item(1)) >= 3.84 And Val(tbPPx.Rows(n).Item(2)) > 0 Then

                                        Dim tsT As String = Nothing

                                        Dim tx As String = Nothing

                                        ' Items 1 to 9 get an extra prefix string before the
                                        ' number, and items from 10 on use the number alone.
                                        ' Format with an empty format string returns the text
                                        ' unchanged.
                                        If x < 10 Then
                                            tx = StringTable.GetString(-1927862557) & Format(Trim(Str(x)), String.Empty)
                                        Else
                                            tx = Format(Trim(Str(x)), String.Empty)
                                        End If

                                        If Int(Round(Val(tbPPx.Rows(n).Item(1)))) > 999 Then
                                            contadoc = 999
                                        Else
                                            contadoc = Int(Round(Val(tbPPx.Rows(n).Item(1))))
                                        End If
                                        ' This is the same half-up correction as in case 1. A
                                        ' value of 1000.2 rounds to 1000, is capped to 999 and
                                        ' stays 999.
                                        If contadoc < 999 And Val(tbPPx.Rows(n).Item(1)) - contadoc >= 0.5 Then
                                            contadoc = contadoc + 1
                                        End If

                                        Dim ff As DataRow = d.NewRow
                                        ' The label joins a fixed prefix to the numbered text
                                        ' built above.
                                        ff(StringTable.GetString(-1927862125)) = StringTable.GetString(-1927923032) & tx
                                        ff(StringTable.GetString(-1927862082)) = Trim(UCase(tbPPx.Rows(n).Item(0)))
                                        ff(StringTable.GetString(-1927862206)) = contadoc
                                        d.Rows.Add(ff)
                                    End If
                                Next

                            Else
                                Continue For
                            End If

                        Next
                    Catch ex As Exception
                        ' Any exception ends the whole item loop. Rows already added to d remain,
                        ' the message is shown, and the export continues with them.
                        MessageBox.Show(ex.Message)
                    End Try

                Else

                    If Not DataTools.UseLegacyConfig Then
                        DataTools.CurrentCommand = StringTable.GetString(-1928014957)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1928015063)
                    End If
                    ' Item x takes its label from row x - 1, column 1 of this result, so the rows
                    ' are matched to items purely by position. If there are fewer rows than
                    ' ItemCount, the first missing row raises an exception that the Catch below
                    ' reports, ending the loop.
                    Dim tbItems As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)

                    Try
                        For x As Integer = 1 To DataTools.ItemCount

                            Dim itemText As String = Str(x)

                            If Not DataTools.UseLegacyConfig Then
                                DataTools.CurrentCommand = StringTable.GetString(-1928008307) & Trim(itemText) & StringTable.GetString(-1928008260) & Trim(itemText) & StringTable.GetString(-1928008360) & Trim(itemText) & StringTable.GetString(-1928008260) & Trim(itemText) & StringTable.GetString(-1928015130) & Trim(itemText) & StringTable.GetString(-1928015212)
                            Else
                                DataTools.CurrentCommand = StringTable.GetString(-1928008307) & Trim(itemText) & StringTable.GetString(-1928015172) & Trim(itemText) & StringTable.GetString(-1928015270) & Trim(itemText) & StringTable.GetString(-1928015172) & Trim(itemText) & StringTable.GetString(-1928014877) & Trim(itemText) & StringTable.GetString(-1928015212)
                            End If

                            tbPPx = DataTools.QueryTable(DataTools.CurrentCommand)
                            myTd = tbPPx.Rows.Count
                            If myTd > 0 Then

                                For n As Integer = 0 To myTd - 1 Step +1

                                    If Val(tbPPx.Rows(n).Item(1)) >= 3.84 And tbPPx.Rows(n).Item(2) > 0 Then

                                        ' This branch has no half-up step, so Round's to-even rule
                                        ' stands: 2.5 stores 2 and 3.5 stores 4. Values above 999
                                        ' are still capped at 999.
                                        If Int(Round(Val(tbPPx.Rows(n).Item(1)))) > 999 Then
                                            contadoc = 999
                                        Else
                                            contadoc = Int(Round(Val(tbPPx.Rows(n).Item(1))))
                                        End If

                                        Dim ff As DataRow = d.NewRow
                                        ' The label comes from the item table rather than from a
                                        ' prefix plus number as in the other branch.
                                        ff(StringTable.GetString(-1927862125)) = Trim(UCase(tbItems.Rows(x - 1).Item(1)))
                                        ff(StringTable.GetString(-1927862082)) = Trim(UCase(tbPPx.Rows(n).Item(0)))
                                        ff(StringTable.GetString(-1927862206)) = contadoc
                                        d.Rows.Add(ff)
                                    End If
                                Next

                            Else
                                Continue For
                            End If

                        Next
                    Catch ex As Exception
                        ' As in the other branch, a failure stops the remaining items but keeps
                        ' the rows gathered so far.
                        MessageBox.Show(ex.Message)
                    End Try

                End If

            Case 3

                Dim tbl_aforismi As DataTable

                Dim qwerty As Short = 0
                If DataTools.TableExists(StringTable.GetString(-1927809994)) Then qwerty = 1
                ' A missing table drops the working table, shows the same message as case 1 and
                ' ends the run.
                If qwerty = 0 Then DataTools.DropTable(StringTable.GetString(-1927861464)) : MsgBox(StringTable.GetString(-1927366161)) : Exit Sub

                DataTools.CurrentCommand = StringTable.GetString(-1928223659)
                tbl_aforismi = DataTools.QueryTable(DataTools.CurrentCommand)
                ' A result with no columns or no rows aborts with the same message used for a
                ' missing table.
                If tbl_aforismi.Columns.Count = 0 Or tbl_aforismi.Rows.Count = 0 Then
                    DataTools.DropTable(StringTable.GetString(-1927861464))
                    MsgBox(StringTable.GetString(-1927366161))
                    Exit Sub
                End If

                Dim rowTotal As Integer = tbl_aforismi.Rows.Count
                Dim columnTotal As Integer = tbl_aforismi.Columns.Count
                ' Here every column counts toward the limit of 50, whereas case 1 leaves the key
                ' column out of its count.
                If columnTotal > 50 Then
                    DataTools.DropTable(StringTable.GetString(-1927861464))
                    MsgBox(StringTable.GetString(-1927366272))
                    Exit Sub
                End If

                Dim columnCount As Short = columnTotal

                Try
                    For n As Short = 0 To rowTotal - 1
                        Dim ff As DataRow = d.NewRow
                        ff(StringTable.GetString(-1927862125)) = Trim(UCase(tbl_aforismi.Rows(n).Item(0)))
                        ff(StringTable.GetString(-1927862082)) = Trim(UCase(tbl_aforismi.Rows(n).Item(1)))
                        ' The third value goes through Str, Trim and UCase, so a number such as 12
                        ' is stored from the text "12" rather than as the original value.
                        ff(StringTable.GetString(-1927862206)) = Trim(UCase(Str(tbl_aforismi.Rows(n).Item(2))))
                        d.Rows.Add(ff)
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            Case 4

                ' AnalysisMode 2 picks one query and any other mode picks a second.
                ' UseAlternateSource then overrides either choice with a third.
                If DataTools.AnalysisMode = 2 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927366221)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927364892)
                End If
                If DataTools.UseAlternateSource Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927365094)
                End If
                Dim tbl_local As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)

                For n As Integer = 0 To tbl_local.Rows.Count - 1 Step +1

                    Dim tx As String = Nothing

                    ' Column 0 is compared as a number. Keys 1 to 9 get the same extra prefix as
                    ' in case 2, and larger keys are used as they are.
                    If tbl_local.Rows(n).Item(0) < 10 Then
                        tx = StringTable.GetString(-1927862557) & Format(Trim(CStr(tbl_local.Rows(n).Item(0))), String.Empty)
                    Else
                        tx = Format(Trim(CStr(tbl_local.Rows(n).Item(0))), String.Empty)
                    End If

                    Dim soglia_fissa As Single
                    If DataTools.AnalysisMode = 2 And Not DataTools.UseAlternateSource Then
                        soglia_fissa = tbl_local.Rows(n).Item(2)
                    Else
                        soglia_fissa = tbl_local.Rows(n).Item(2)
                    End If

                    Dim contadoc As Integer
                    ' Same cap and half-up rule as in case 1: a score of 4.5 rounds to 4 under the
                    ' to-even rule and the next step lifts it to 5.
                    If Int(Round(Val(soglia_fissa))) > 999 Then
                        contadoc = 999
                    Else
                        contadoc = Int(Round(Val(soglia_fissa)))
                    End If
                    If contadoc < 999 And Val(soglia_fissa) - contadoc >= 0.5 Then
                        contadoc = contadoc + 1
                    End If


                    Dim ff As DataRow = d.NewRow
                    ' The label is a fixed prefix followed by the key text built above.
                    ff(StringTable.GetString(-1927862125)) = StringTable.GetString(-1927862215) & Trim(tx)
                    ff(StringTable.GetString(-1927862082)) = UCase(tbl_local.Rows(n).Item(1))
                    ff(StringTable.GetString(-1927862206)) = contadoc
                    d.Rows.Add(ff)

                Next

            Case 5

                DataTools.CurrentCommand = StringTable.GetString(-1927865532) : DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                ' More than 50 aborts with a message of its own, different from the one the other
                ' count checks show.
                If DataTools.ScalarResult > 50 Then
                    DataTools.DropTable(StringTable.GetString(-1927861464))
                    MsgBox(StringTable.GetString(-1927364779))
                    Exit Sub
                End If

                Dim tbl_local As DataTable

                DataTools.CurrentCommand = StringTable.GetString(-1927364857)
                tbl_local = DataTools.QueryTable(DataTools.CurrentCommand)

                ' Rows are taken from index 1 on, so the first returned row is not added to d.
                For n As Integer = 1 To tbl_local.Rows.Count - 1 Step +1

                    Dim soglia_fissa As Single
                    soglia_fissa = tbl_local.Rows(n).Item(2)
                    ' The score is scaled by ten and rounded with no half-up step. A score of 0.37
                    ' becomes 3.7 and then 4, while 0.25 becomes 2.5 and rounds to 2.
                    soglia_fissa = Int(Round(Val(soglia_fissa * 10)))


                    Dim ff As DataRow = d.NewRow
                    ff(StringTable.GetString(-1927862125)) = Trim(UCase(tbl_local.Rows(n).Item(0)))
                    ff(StringTable.GetString(-1927862082)) = Trim(UCase(tbl_local.Rows(n).Item(1)))
                    ff(StringTable.GetString(-1927862206)) = soglia_fissa
                    d.Rows.Add(ff)

                Next

            Case 6

                ' Without this table the run stops, after the usual drop and message.
                If Not DataTools.TableExists(StringTable.GetString(-1927810695)) Then
                    DataTools.DropTable(StringTable.GetString(-1927861464))
                    MsgBox(StringTable.GetString(-1927366161))
                    Exit Sub
                End If

                DataTools.CurrentCommand = StringTable.GetString(-1927365397)
                DataTools.ScalarResult = 0
                ' This branch uses ExecuteScalarQuery rather than ExecuteScalar. A result above 50
                ' aborts with the column-limit message.
                DataTools.ExecuteScalarQuery(DataTools.CurrentCommand, DataTools.ScalarResult)
                If DataTools.ScalarResult > 50 Then
                    DataTools.DropTable(StringTable.GetString(-1927861464))
                    MsgBox(StringTable.GetString(-1927366272))
                    Exit Sub
                End If


                Dim it_top_1 As DataTable
                DataTools.CurrentCommand = StringTable.GetString(-1927365471)
                it_top_1 = DataTools.QueryTable(DataTools.CurrentCommand)

                ' As in case 5, rows start at index 1, and the third value is stored as returned,
                ' with no rounding or cap.
                For n As Integer = 1 To it_top_1.Rows.Count - 1 Step +1
                    Dim ff As DataRow = d.NewRow
                    ff(StringTable.GetString(-1927862125)) = Trim(UCase(it_top_1.Rows(n).Item(0)))
                    ff(StringTable.GetString(-1927862082)) = Trim(UCase(it_top_1.Rows(n).Item(1)))
                    ff(StringTable.GetString(-1927862206)) = it_top_1.Rows(n).Item(2)
                    d.Rows.Add(ff)
                Next


        End Select

        '-------------------------------------SELEZIONE DEI DATI DA ESPORTARE----------------------------------------------

        DataTools.DisplayTable(d, StringTable.GetString(-1927861464))

        '----------------------------------definizioni frequenti---- START
        Dim Titolo As String = StringTable.GetString(-1927913316)
        ' The suggested file name joins a language-dependent prefix to Titolo, and Titolo also
        ' ends the dialog filter.
        Dim pfile As String

        If DataTools.ItalianUI = False Then
            pfile = StringTable.GetString(-1928088574) & Titolo
        Else
            pfile = StringTable.GetString(-1927365612) & Titolo
        End If

        Dim SaveFileDialog1 As New SaveFileDialog()
        SaveFileDialog1.FileName = pfile
        SaveFileDialog1.Filter = StringTable.GetString(-1928063750) & Titolo
        SaveFileDialog1.Title = StringTable.GetString(-1927872988)
        SaveFileDialog1.InitialDirectory = DataTools.InitialDirectory
        ' A cancelled dialog or an empty file name restores the cursor, drops the working table
        ' and ends the run without writing anything.
        If SaveFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Or SaveFileDialog1.FileName = String.Empty Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            DataTools.DropTable(StringTable.GetString(-1927861464))
            Exit Sub
        End If
        '----------------------------------definizioni frequenti----FINE

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' ExportBuffer is a shared DataTools field. It is emptied and restarted with three opening
        ' fragments before the per-name loop appends to it.
        DataTools.ExportBuffer = String.Empty


        DataTools.ExportBuffer = StringTable.GetString(-1927365600)
        DataTools.ExportBuffer &= StringTable.GetString(-1927365590)
        DataTools.ExportBuffer &= StringTable.GetString(-1927365182)


        Dim tb, tbFrequencies1 As DataTable

        DataTools.CurrentCommand = StringTable.GetString(-1927861816)
        ' Each row of tb names one group. Its column 0 serves as the uppercased group heading and
        ' is also spliced into that group's frequency query.
        tb = DataTools.QueryTable(DataTools.CurrentCommand)

        ' With no rows, the array has upper bound -1 and is empty, so the loop is skipped and only
        ' the opening and closing fragments remain.
        Dim I_Name_File(tb.Rows.Count - 1) As String
        For file_seq As Integer = 0 To tb.Rows.Count - 1 Step +1
            I_Name_File(file_seq) = CStr(tb.Rows(file_seq).Item(0))

            DataTools.ExportBuffer &= StringTable.GetString(-1927365600)

            DataTools.ExportBuffer = DataTools.ExportBuffer & StringTable.GetString(-1927365160) & UCase(I_Name_File(file_seq)) & StringTable.GetString(-1927365137)

            DataTools.ExportBuffer &= StringTable.GetString(-1927365182)

            DataTools.CurrentCommand = StringTable.GetString(-1927365134) & I_Name_File(file_seq) & StringTable.GetString(-1927860564)
            tbFrequencies1 = DataTools.QueryTable(DataTools.CurrentCommand)

            Dim contacolonne As Integer = 0

            ' Every row except the last is written with one trailing fragment. The last row is
            ' written after the loop with a different trailing fragment.
            For contariga As Integer = 0 To tbFrequencies1.Rows.Count - 2 Step +1

                ' The count goes through Str, so 12 is written between the quotes as " 12",
                ' keeping Str's leading space.
                DataTools.ExportBuffer = DataTools.ExportBuffer & StringTable.GetString(-1927872829) & StringTable.GetString(-1927808203) & UCase(tbFrequencies1.Rows(contariga).Item(1)) & Chr(34) & StringTable.GetString(-1927303169) & Chr(34) & Str(tbFrequencies1.Rows(contariga).Item(2)) & Chr(34) & StringTable.GetString(-1927872777) & StringTable.GetString(-1927841309)

                contacolonne = contacolonne + 1

            Next

            ' After the loop, contacolonne equals the index of the last row. A file with no
            ' frequency rows has no last row, and its group is closed with no words in it.
            If tbFrequencies1.Rows.Count > 0 Then DataTools.ExportBuffer = DataTools.ExportBuffer & StringTable.GetString(-1927872829) & StringTable.GetString(-1927808203) & UCase(tbFrequencies1.Rows(contacolonne).Item(1)) & Chr(34) & StringTable.GetString(-1927303169) & Chr(34) & Str(tbFrequencies1.Rows(contacolonne).Item(2)) & Chr(34) & StringTable.GetString(-1927846071) & StringTable.GetString(-1927841309)

            DataTools.ExportBuffer &= StringTable.GetString(-1927365297)
            DataTools.ExportBuffer &= StringTable.GetString(-1927913051)

            ' The group separator is added after every group except the last.
            If file_seq < tb.Rows.Count - 1 Then
                DataTools.ExportBuffer &= StringTable.GetString(-1928093977)
            End If

        Next
        ' These two fragments close the outer structure that the three opening fragments started.
        DataTools.ExportBuffer &= StringTable.GetString(-1927365297)
        DataTools.ExportBuffer &= StringTable.GetString(-1927913051)
        '----------------------------------definizioni frequenti-----FINE

        Dim pathDirectory As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetString(-1927874420)

        Dim TestoHtml As String = Nothing
        TestoHtml = StringTable.GetString(-1927874398)
        TestoHtml &= StringTable.GetString(-1927874376)
        TestoHtml = TestoHtml & StringTable.GetString(-1927874465) & pathDirectory & StringTable.GetString(-1927874443)
        TestoHtml &= StringTable.GetString(-1927874553)

        ' The language flag picks both the opening fragment and the one placed before ReportTitle,
        ' while the text after the title is the same for both languages.
        If DataTools.ItalianUI = False Then
            TestoHtml &= StringTable.GetString(-1928092034)
            TestoHtml = TestoHtml & StringTable.GetString(-1927874077) & DataTools.ReportTitle & StringTable.GetString(-1927365284)
        Else
            TestoHtml &= StringTable.GetString(-1927365250)
            TestoHtml = TestoHtml & StringTable.GetString(-1927874077) & DataTools.ReportTitle & StringTable.GetString(-1927365284)
        End If

        If DataTools.ItalianUI = False Then
            TestoHtml &= StringTable.GetString(-1928092144)
            TestoHtml &= StringTable.GetString(-1928091673)
            TestoHtml &= StringTable.GetString(-1927365347)
        Else
            TestoHtml &= StringTable.GetString(-1927372079)
        End If

        ' AnalysisMode 2 forces the case-3 heading whatever e was. Cases 1, 2 and 4 share one
        ' heading fragment, 3 and 6 share another, and 5 has its own.
        If DataTools.AnalysisMode = 2 Then e = 3
        Select Case e
            Case 1
                TestoHtml &= StringTable.GetString(-1927372149)

            Case 2
                TestoHtml &= StringTable.GetString(-1927372149)

            Case 3
                TestoHtml &= StringTable.GetString(-1928091779)

            Case 4
                TestoHtml &= StringTable.GetString(-1927372149)

            Case 5
                TestoHtml &= StringTable.GetString(-1927372224)

            Case 6
                TestoHtml &= StringTable.GetString(-1928091779)

        End Select
        TestoHtml &= StringTable.GetString(-1928092546)

        Dim htmlHeader As String
        If DataTools.ItalianUI = False Then
            htmlHeader = My.Resources.HtmlHeader()
        Else
            htmlHeader = My.Resources.HtmlHeaderItalian()
        End If

        ' The header resource is chosen by ItalianUI, and the same line fragment used between
        ' frequency entries is placed around it.
        TestoHtml = TestoHtml & StringTable.GetString(-1927841309) & htmlHeader & StringTable.GetString(-1927841309)

        TestoHtml &= DataTools.ExportBuffer

        ' The buffer is emptied once it has been copied, so the shared field does not keep the
        ' whole page after this call.
        DataTools.ExportBuffer = String.Empty

        Dim htmlFooter As String
        If DataTools.ItalianUI = False Then
            htmlFooter = My.Resources.HtmlFooter()
        Else
            htmlFooter = My.Resources.HtmlFooterItalian()
        End If

        TestoHtml = TestoHtml & StringTable.GetString(-1927841309) & htmlFooter

        Try

            Dim pFilename As String
            pFilename = SaveFileDialog1.FileName
            ' PrepareOutputFile runs on the chosen path before anything is written.
            DataTools.PrepareOutputFile(pFilename)


            ' The True argument opens the writer in append mode, so text already at the path is
            ' kept and the page is added after it.
            Using outfile As New StreamWriter(SaveFileDialog1.FileName, True)
                outfile.WriteLine(TestoHtml)
                ' The writer is closed before Process.Start, so the page is fully written when it
                ' is opened.
                outfile.Close()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Process.Start(SaveFileDialog1.FileName)
            End Using

        Catch ex As Exception
            ' A write or open failure is only reported. The working table is still dropped below,
            ' because that call sits outside the Try.
            MessageBox.Show(ex.Message)
        End Try

        DataTools.DropTable(StringTable.GetString(-1927861464))

    End Sub


End Module
