' Builds the working tables for a report, runs the shared export step, then asks the user whether
' to go on and either sends control back to ExportButton_Click or finishes with GenerateReport and
' resets the form's controls. Each numbered group from 1 to DataTools.ListSize is queried, and its
' rows that pass a score test go into inputTable. Depending on whether a lookup table already
' exists, the first column of those rows is a generated group code or a label read from a query.
' The code table and a count table are then exported. Before ReportExporter.ExportResults runs,
' several shared DataTools fields are set. Afterwards two scalar counts feed a Yes/No prompt whose
' outcome depends on DataTools.UseLegacyConfig.
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend Class ChartForm
    Inherits Form

    ''' <summary>
    ''' Almost every step picks its SQL text or table name by DataTools.UseLegacyConfig, and all
    ''' queries pass through the shared DataTools.CurrentCommand field. FormatCode, ErrorCode,
    ''' AnalysisMode and FileExtensions(1) are set to 0 or "" again only where a Yes answer runs to
    ''' its end; the No answers leave them as they were set before ExportResults.
    ''' </summary>
    Private Sub BuildReport()

        Dim x As String
        Dim inputTable As DataTable : Dim countTable As DataTable
        Dim i As Integer : Dim j As Integer
        Dim labelText As String
        ' CRIF holds a row's rounded score, capped at 999, before it is written to inputTable.
        Dim CRIF As Integer : Dim firstCount As Integer : Dim secondCount As Integer
        ' savedOption keeps DataTools.Options(16) across the ExportResults call.
        Dim savedOption As Short
        Dim tableName As String : Dim tableName2 As String
        Dim rowCount As Integer
        ' existsFlag = 1 means the lookup table was found at the start. In that case inputTable
        ' takes its labels from labelTable and the code table is not rebuilt.
        Dim existsFlag As Short
        Dim answer As Object
        Dim sourceTable As DataTable
        Dim groupCode As String
        Dim groupTable As DataTable
        Dim newRow As DataRow
        Dim errorText As String
        Dim labelTable As DataTable
        Dim groupTable2 As DataTable
        Dim newRow2 As DataRow
        Dim codeTable As DataTable
        Dim code3 As String
        Dim codeRow As DataRow
        Dim codeTableName As String : Dim codeTableName2 As String
        Dim countRow As DataRow
        Dim total1 As Integer : Dim total2 As Integer
        Dim statement As String

        ' Each branch drops a fixed list of tables by name and then runs fixed statements in a set
        ' order; the two configurations differ in which tables and statements they use.
        If Not DataTools.UseLegacyConfig Then
            statement = StringTable.GetString(-1928008033)
            DataTools.DropTable(statement)
            statement = StringTable.GetString(-1928008013)
            DataTools.DropTable(statement)
            statement = StringTable.GetString(-1928008106)
            DataTools.DropTable(statement)
            statement = StringTable.GetString(-1928008087)
            DataTools.DropTable(statement)
            DataTools.CurrentCommand = StringTable.GetString(-1928008178)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928007713)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928007763)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928007821)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            statement = StringTable.GetString(-1927845828)
            DataTools.DropTable(statement)
            statement = StringTable.GetString(-1927809994)
            DataTools.DropTable(statement)
            DataTools.CurrentCommand = StringTable.GetString(-1928008497)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            existsFlag = 0
            ' Here existence is tested on Paths(1). The legacy branch tests a named table instead,
            ' and that is the same name the code table is exported under later in that
            ' configuration.
            If DataTools.TableExists(Paths(1)) Then existsFlag = 1
        Else
            statement = StringTable.GetString(-1928008033)
            DataTools.DropTable(statement)
            statement = StringTable.GetString(-1928008549)
            DataTools.DropTable(statement)
            statement = StringTable.GetString(-1928008520)
            DataTools.DropTable(statement)
            DataTools.CurrentCommand = StringTable.GetString(-1928008178)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928008609)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928008661)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            statement = StringTable.GetString(-1928054442)
            DataTools.DropTable(statement)
            statement = StringTable.GetString(-1927809994)
            DataTools.DropTable(statement)
            DataTools.CurrentCommand = StringTable.GetString(-1928008497)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            existsFlag = 0
            statement = StringTable.GetString(-1928055731)
            If DataTools.TableExists(statement) Then existsFlag = 1
        End If

        ' crea la tabella in input
        inputTable = New DataTable : inputTable.Columns.Add(StringTable.GetString(-1927881433))
        inputTable.Columns.Add(StringTable.GetString(-1927917366)) : inputTable.Columns.Add(StringTable.GetString(-1927832923))
        ' On this path the first column of each kept row is a generated code, and the code table
        ' built further down uses the same codes.
        If Not (existsFlag = 1) Then
            For i = 1 To DataTools.ListSize
                ' Str puts a leading space before a nonnegative number, and Trim removes it:
                ' Str(3) gives " 3" and x becomes "3".
                x = Trim(Str(i))
                If Not DataTools.UseLegacyConfig Then
                    ' The group number is spliced into five places of the query text. The legacy
                    ' text uses other fragments at some of the joins, so the two SQL dialects stay
                    ' separate.
                    DataTools.CurrentCommand = StringTable.GetString(-1928008307) & Trim(x) & StringTable.GetString(-1928008260) _
                        & Trim(x) & StringTable.GetString(-1928008360) & Trim(x) & StringTable.GetString(-1928008260) _
                        & Trim(x) & StringTable.GetString(-1928015130) & Trim(x) & StringTable.GetString(-1928015212)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928008307) & Trim(x) & StringTable.GetString(-1928015172) _
                        & Trim(x) & StringTable.GetString(-1928015270) & Trim(x) & StringTable.GetString(-1928015172) _
                        & Trim(x) & StringTable.GetString(-1928014877) & Trim(x) & StringTable.GetString(-1928015212)
                End If
                ' Each returned row is read by position: column 0 becomes the value, column 1 is
                ' the score parsed with Val, and column 2 must be above zero for the row to be
                ' kept.
                groupTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                rowCount = groupTable.Rows.Count
                ' Groups below 10 get an extra prefix string before their digits. For i = 7 the
                ' code is that prefix followed by "7", while for i = 12 it is just "12".
                If i < 10 Then
                    groupCode = StringTable.GetString(-1927862557) & Format(Trim(Str(i)), "")
                Else
                    groupCode = Format(Trim(Str(i)), "")
                End If
                ' A group with no rows is skipped, and the loop goes on with the groups after
                ' it.
                If rowCount > 0 Then
                    For j = 0 To rowCount - 1

                        ' A row is kept only if its score is at least 3.84 and column 2 is greater
                        ' than 0; for example 3.84 passes and 3.83 does not. VB's And evaluates
                        ' both sides, and the column 2 test is a late-bound comparison on the raw
                        ' cell value.
                        If Val(groupTable.Rows(j)(1)) >= 3.84 _
                        And groupTable.Rows(j)(2) > 0 Then
                            newRow = inputTable.NewRow
                            newRow(StringTable.GetString(-1927881433)) = StringTable.GetString(-1927923032) & groupCode
                            ' LateGet calls a Strings member whose name comes from the string
                            ' table, with the column 0 cell as its only argument. The member is
                            ' resolved at run time, so a name that matches no member fails only
                            ' when this line runs.
                            newRow(StringTable.GetString(-1927917366)) = NewLateBinding.LateGet(Nothing, GetType(Strings),
                                StringTable.GetString(-1927843999), New Object() {groupTable.Rows(j)(0)}, Nothing, Nothing, Nothing)
                            ' Math.Round rounds halves to even, and Int then drops any fraction. A
                            ' score of 12.5 gives 12, 13.5 gives 14, and 1500.2 gives 1500, which
                            ' is capped to 999.
                            If Int(Math.Round(Val(groupTable.Rows(j)(1)))) > 999 Then
                                CRIF = 999
                            Else
                                CRIF = Int(Math.Round(Val(groupTable.Rows(j)(1))))
                            End If
                            ' The columns were added without a type, so they are string columns
                            ' and the number is stored as text, for example "12".
                            newRow(StringTable.GetString(-1927832923)) = CRIF
                            inputTable.Rows.Add(newRow)
                        End If

                    Next j
                Else : Continue For
                End If
            Next i
jumpnext5:
        Else
            ' On this path the label query chosen by configuration supplies the first column, in
            ' place of a generated code.
            If Not DataTools.UseLegacyConfig Then
                DataTools.CurrentCommand = StringTable.GetString(-1928014957)
            Else : DataTools.CurrentCommand = StringTable.GetString(-1928015063)
            End If
            ' The same command runs once through ExecuteSqlWithError and then again through
            ' GetDataTable, which supplies labelTable.
            errorText = "" : DataTools.ExecuteSqlWithError(DataTools.CurrentCommand, errorText)
            labelTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' The label for group i is read from labelTable row i - 1. labelTable therefore needs
            ' at least ListSize rows, ordered by group.
            For i = 1 To DataTools.ListSize
                x = Trim(Str(i))
                If Not DataTools.UseLegacyConfig Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928008307) & Trim(x) & StringTable.GetString(-1928008260) _
                        & Trim(x) & StringTable.GetString(-1928008360) & Trim(x) & StringTable.GetString(-1928008260) _
                        & Trim(x) & StringTable.GetString(-1928015130) & Trim(x) & StringTable.GetString(-1928015212)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928008307) & Trim(x) & StringTable.GetString(-1928015172) _
                        & Trim(x) & StringTable.GetString(-1928015270) & Trim(x) & StringTable.GetString(-1928015172) _
                        & Trim(x) & StringTable.GetString(-1928014877) & Trim(x) & StringTable.GetString(-1928015212)
                End If
                groupTable2 = DataTools.GetDataTable(DataTools.CurrentCommand)
                rowCount = groupTable2.Rows.Count
                If rowCount > 0 Then
                    ' j runs from 1 and indexes j - 1, so this visits the same rows as the 0-based
                    ' loop in the other branch.
                    For j = 1 To rowCount

                        If Val(groupTable2.Rows(j - 1)(1)) >= 3.84 _
                        And groupTable2.Rows(j - 1)(2) > 0 Then
                            newRow2 = inputTable.NewRow
                            ' The label text from labelTable goes through the same late-bound
                            ' Strings call as the value column.
                            newRow2(StringTable.GetString(-1927881433)) = NewLateBinding.LateGet(Nothing, GetType(Strings),
                                StringTable.GetString(-1927843999), New Object() {labelTable.Rows(i - 1)(1)}, Nothing, Nothing, Nothing)
                            newRow2(StringTable.GetString(-1927917366)) = NewLateBinding.LateGet(Nothing, GetType(Strings),
                                StringTable.GetString(-1927843999), New Object() {groupTable2.Rows(j - 1)(0)}, Nothing, Nothing, Nothing)
                            ' Same rounding and 999 cap as above.
                            If Int(Math.Round(Val(groupTable2.Rows(j - 1)(1)))) > 999 Then
                                CRIF = 999
                            Else
                                CRIF = Int(Math.Round(Val(groupTable2.Rows(j - 1)(1))))
                            End If
                            newRow2(StringTable.GetString(-1927832923)) = CRIF
                            inputTable.Rows.Add(newRow2)
                        End If

                    Next j
                Else : Continue For
                End If
            Next i
jumpnext6:
        End If

        ' inputTable is exported under the same name that both branches dropped near the start.
        tableName = StringTable.GetString(-1927809994)
        DataTools.ExportTableToFile(inputTable, tableName)
        If Not (existsFlag = 1) Then

            ' This statement runs before the code table is built and exported.
            If Not DataTools.UseLegacyConfig Then
                DataTools.CurrentCommand = StringTable.GetString(-1928015683)
            Else : DataTools.CurrentCommand = StringTable.GetString(-1928015860)
            End If
            DataTools.ExecuteSql(DataTools.CurrentCommand)

            codeTable = New DataTable
            codeTable.Columns.Add(StringTable.GetString(-1927820605))
            codeTable.Columns.Add(StringTable.GetString(-1927840578))
            ' Each group from 1 to ListSize gets one row whose two columns hold the same code. The
            ' code follows the same prefix rule as groupCode, so it matches the first column
            ' written to inputTable when existsFlag was 0.
            For i = 1 To DataTools.ListSize
                If i < 10 Then
                    code3 = StringTable.GetString(-1927862557) & Format(Trim(Str(i)), "")
                Else
                    code3 = Format(Trim(Str(i)), "")
                End If
                codeRow = codeTable.NewRow
                codeRow(StringTable.GetString(-1927820605)) = StringTable.GetString(-1927923032) & code3
                codeRow(StringTable.GetString(-1927840578)) = StringTable.GetString(-1927923032) & code3
                codeTable.Rows.Add(codeRow)
            Next i
            ' In legacy configuration the export name is the one whose existence set existsFlag at
            ' the start.
            If Not DataTools.UseLegacyConfig Then
                codeTableName = StringTable.GetString(-1927926511)
                DataTools.ExportTableToFile(codeTable, codeTableName)
            Else
                codeTableName2 = StringTable.GetString(-1928055731)
                DataTools.ExportTableToFile(codeTable, codeTableName2)
            End If
        End If

        ' The count table's name is dropped here before the count table is exported under it
        ' further down.
        statement = StringTable.GetString(-1927809637)
        DataTools.DropTable(statement)
        DataTools.CurrentCommand = StringTable.GetString(-1927881429)
        DataTools.ExecuteSql(DataTools.CurrentCommand)

        If Not DataTools.UseLegacyConfig Then
            DataTools.CurrentCommand = StringTable.GetString(-1928015395)
        Else : DataTools.CurrentCommand = StringTable.GetString(-1928015486)
        End If
        ' sourceTable must have at least ListSize rows, because row i - 1 is read for group i
        ' without a bounds check.
        sourceTable = DataTools.GetDataTable(DataTools.CurrentCommand)

        ' input tabella "conta"
        countTable = New DataTable : countTable.Columns.Add(StringTable.GetString(-1927820605))
        countTable.Columns.Add(StringTable.GetString(-1927840578)) : countTable.Columns.Add(StringTable.GetString(-1927888247))
        For i = 1 To DataTools.ListSize
            ' Columns 0 and 1 are copied from sourceTable, and the third column records the
            ' group's position: the row for group 4 gets 4, stored as text.
            countRow = countTable.NewRow : countRow(StringTable.GetString(-1927820605)) = sourceTable.Rows(i - 1)(0)
            countRow(StringTable.GetString(-1927840578)) = sourceTable.Rows(i - 1)(1)
            countRow(StringTable.GetString(-1927888247)) = i
            countTable.Rows.Add(countRow)
        Next i
        tableName2 = StringTable.GetString(-1927809637)
        DataTools.ExportTableToFile(countTable, tableName2)
        '
        DataTools.FormatCode = 2 : DataTools.FileExtensions(1) = ""
        DataTools.ErrorCode = 2
        If Not DataTools.UseLegacyConfig Then
            DataTools.AnalysisMode = 1
        Else : DataTools.AnalysisMode = 2
        End If
        ' Options(16) is saved before ExportResults and written back right after it, so whatever
        ' value the call leaves there is undone.
        savedOption = DataTools.Options(16)
        ReportExporter.ExportResults()
        DataTools.Options(16) = savedOption
        savedOption = 0
        '
        statement = StringTable.GetString(-1927809562)
        DataTools.DropTable(statement)
        statement = StringTable.GetString(-1927809549)
        DataTools.DropTable(statement)
        '
        If Not DataTools.UseLegacyConfig Then
            DataTools.CurrentCommand = StringTable.GetString(-1928015437)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928014334)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            statement = StringTable.GetString(-1927840667)
            DataTools.DropTable(statement)
            DataTools.CurrentCommand = StringTable.GetString(-1928014028) & Trim(Str(DataTools.ListSize)) & StringTable.GetString(-1928014595)
            DataTools.ExecuteSql(DataTools.CurrentCommand)

        Else
            DataTools.CurrentCommand = StringTable.GetString(-1928014799)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928013182)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            statement = StringTable.GetString(-1927840667)
            DataTools.DropTable(statement)
            DataTools.CurrentCommand = StringTable.GetString(-1928012875) & Trim(Str(DataTools.ListSize)) & StringTable.GetString(-1928012931)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
        End If

        ' The shared ScalarResult field is zeroed before each GetScalar call and copied out right
        ' after, because the second count reuses the same field.
        DataTools.CurrentCommand = StringTable.GetString(-1928057485)
        DataTools.ScalarResult = 0
        DataTools.GetScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        firstCount = DataTools.ScalarResult
        '
        DataTools.CurrentCommand = StringTable.GetString(-1928013647)
        DataTools.ScalarResult = 0
        DataTools.GetScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        secondCount = DataTools.ScalarResult
        '
        If Not DataTools.UseLegacyConfig Then
            ' The prompt shows the gap |second - first|, the second count, and the gap divided by
            ' the second count, formatted and then passed through a Replace that swaps one
            ' substring for another. With firstCount 80 and secondCount 100 the gap is 20 and the
            ' ratio is 0.2.
            answer = MsgBox(Str(Math.Abs(secondCount - firstCount)) & StringTable.GetString(-1928048988) _
                & Str(secondCount) & StringTable.GetString(-1927855088) _
                & Replace(Format(Math.Abs(secondCount - firstCount) / secondCount, StringTable.GetString(-1928048979)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)) _
                & StringTable.GetString(-1928048975) & LCase(DataTools.Messages(313)) & StringTable.GetString(-1927846139) _
                & DataTools.Messages(1373) & StringTable.GetString(-1927843940) & DataTools.Messages(1519) _
                & StringTable.GetString(-1927871041) & Str(firstCount) & StringTable.GetString(-1927843940) _
                & DataTools.Messages(920) & StringTable.GetString(-1927843940) & DataTools.Messages(1371),
                MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            ' No calls the export button's handler directly, with this form and empty event args.
            ' Yes runs the follow-up statements below.
            If answer = MsgBoxResult.No Then
                ExportButton_Click(Me, New System.EventArgs)
            Else
                statement = StringTable.GetString(-1928013726)
                DataTools.DropTable(statement)
                statement = StringTable.GetString(-1928013819)
                DataTools.DropTable(statement)
                ' ListSize is spliced into two places of this statement.
                DataTools.CurrentCommand = StringTable.GetString(-1928013805) & Trim(Str(DataTools.ListSize)) _
                    & StringTable.GetString(-1928013326) & Trim(Str(DataTools.ListSize)) & StringTable.GetString(-1928013549)
                DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928013520)
                DataTools.ExecuteSql(DataTools.CurrentCommand)
                statement = StringTable.GetString(-1927926439)
                DataTools.DropTable(statement)
                statement = StringTable.GetString(-1927810021)
                DataTools.DropTable(statement)
                DataTools.CurrentCommand = StringTable.GetString(-1928012188)
                DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928012239)
                DataTools.ExecuteSql(DataTools.CurrentCommand)
                ' The same two tables dropped before the statements above are dropped again after
                ' them.
                statement = StringTable.GetString(-1928013726)
                DataTools.DropTable(statement)
                statement = StringTable.GetString(-1928013819)
                DataTools.DropTable(statement)
                ReportExporter.RunStartupChecks()
                ' AnalysisMode was set to 1 in this configuration, so reading 99 here means a call
                ' made since then changed it. In that case control goes back to the export
                ' button's handler, and otherwise the report is finished.
                If DataTools.AnalysisMode = 99 Then
                    ExportButton_Click(Me, New System.EventArgs)
                Else
                    GenerateReport()
                    DataTools.CurrentCommand = StringTable.GetString(-1928011777)
                    DataTools.ExecuteSql(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1928012024)
                    DataTools.ExecuteSql(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1928012588)
                    DataTools.ExecuteSql(DataTools.CurrentCommand)
                    statement = StringTable.GetString(-1927845828)
                    DataTools.DropTable(statement)
                    statement = StringTable.GetString(-1927926415)
                    DataTools.DropTable(statement)
                    statement = StringTable.GetString(-1927926439)
                    DataTools.DropTable(statement)
                    ' The shared flags are put back to 0 and Options(13) is set to 3. The display
                    ' is then refreshed before the controls are rebuilt.
                    DataTools.FormatCode = 0 : DataTools.FileExtensions(1) = "" : DataTools.ErrorCode = 0 : DataTools.AnalysisMode = 0
                    DataTools.Options(13) = 3
                    RefreshDisplay()
                    Button04.Enabled = False
                    Button10.Enabled = False
                    ' HandlersEnabled stays off while the combo box is rebuilt and its text and
                    ' the radio button are set, and is turned back on only after them. Handlers
                    ' gated on it therefore do not react to these changes made in code.
                    DataTools.HandlersEnabled = False

                    ' The combo box always gets these four fixed items, plus a fifth that depends
                    ' on a count.
                    ClassificationComboBox.Items.Clear()
                    ClassificationComboBox.Items.Add(DataTools.Messages(266))
                    ClassificationComboBox.Items.Add(DataTools.Messages(1223))
                    ClassificationComboBox.Items.Add(DataTools.Messages(672))
                    ClassificationComboBox.Items.Add(DataTools.Messages(1248))
                    statement = StringTable.GetString(-1928048966)
                    DataTools.DropTable(statement)
                    If Not DataTools.UseLegacyConfig Then
                        DataTools.CurrentCommand = StringTable.GetString(-1928037924)
                        DataTools.ScalarResult = 0
                        DataTools.GetScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                        total1 = DataTools.ScalarResult
                        ' The extra item is added only when the count is at most 3000 and
                        ' LanguageCodes(1) differs from a fixed string. A count of 3000 adds it
                        ' and 3001 does not. The legacy branch tests a long count against the same
                        ' limit and adds a different item.
                        If total1 <= 3000 And DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                            ClassificationComboBox.Items.Add(DataTools.Messages(308))
                        End If
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1928049054)
                        DataTools.LongResult = 0
                        DataTools.GetLongScalar(DataTools.CurrentCommand, DataTools.LongResult)
                        If DataTools.LongResult <= 3000 Then
                            ClassificationComboBox.Items.Add(DataTools.Messages(1360))
                        End If
                    End If
                    '
                    ClassificationComboBox.Text = DataTools.Messages(266)
                    StatusLabel.ForeColor = Color.White
                    TopValuesRadio.ForeColor = Color.Yellow
                    TopValuesRadio.Checked = True
                    DataTools.HandlersEnabled = True
                End If
            End If
        Else
            ' The legacy prompt has the same layout as the one above, but uses other message
            ' entries in two places.
            labelText = DataTools.Messages(1587)
            answer = MsgBox(Str(Math.Abs(secondCount - firstCount)) & StringTable.GetString(-1928048988) _
                & Str(secondCount) & StringTable.GetString(-1927855088) _
                & Replace(Format(Math.Abs(secondCount - firstCount) / secondCount, StringTable.GetString(-1928048979)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)) _
                & StringTable.GetString(-1928048975) & LCase(DataTools.Messages(1360)) & StringTable.GetString(-1927846139) _
                & DataTools.Messages(1373) & StringTable.GetString(-1927843940) & labelText _
                & StringTable.GetString(-1927871041) & Str(firstCount) & StringTable.GetString(-1927843940) _
                & DataTools.Messages(920) & StringTable.GetString(-1927843940) & DataTools.Messages(1371),
                MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            ' On No in legacy configuration, a set of tables is dropped and statements are run
            ' before GenerateReport is still called. This differs from the other configuration,
            ' where No goes back to the export button's handler.
            If answer = MsgBoxResult.No Then
                statement = StringTable.GetString(-1927840667)
                DataTools.DropTable(statement)
                statement = StringTable.GetString(-1928054442)
                DataTools.DropTable(statement)
                statement = StringTable.GetString(-1928054418)
                DataTools.DropTable(statement)
                DataTools.CurrentCommand = StringTable.GetString(-1928012684)
                DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928012350)
                DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928012389)
                DataTools.ExecuteSql(DataTools.CurrentCommand)
                statement = StringTable.GetString(-1927850710)
                DataTools.DropTable(statement)
                statement = StringTable.GetString(-1928008033)
                DataTools.DropTable(statement)
                statement = StringTable.GetString(-1928008549)
                DataTools.DropTable(statement)
                statement = StringTable.GetString(-1928008520)
                DataTools.DropTable(statement)
                GenerateReport()
            Else
                ' On Yes, GenerateReport runs first and the table cleanup follows it. FormatCode
                ' holds 99 only between here and the reset to 0 below, and the table dropped
                ' before the FormatCode change is dropped once more after it.
                GenerateReport()
                statement = StringTable.GetString(-1927849265)
                DataTools.DropTable(statement)
                DataTools.ViewCode = 8
                DataTools.FormatCode = 99
                statement = StringTable.GetString(-1927850723)
                DataTools.DropTable(statement)
                statement = StringTable.GetString(-1927849265)
                DataTools.DropTable(statement)
                DataTools.CurrentCommand = StringTable.GetString(-1928012422)
                DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928012024)
                DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928019305)
                DataTools.ExecuteSql(DataTools.CurrentCommand)
                statement = StringTable.GetString(-1928054442)
                DataTools.DropTable(statement)
                statement = StringTable.GetString(-1928054528)
                DataTools.DropTable(statement)
                statement = StringTable.GetString(-1928054418)
                DataTools.DropTable(statement)
                ' These resets match those on the other configuration's Yes path, except that
                ' Progress is also set here.
                DataTools.FormatCode = 0 : DataTools.FileExtensions(1) = "" : DataTools.ErrorCode = 0 : DataTools.AnalysisMode = 0
                DataTools.Options(13) = 3
                DataTools.Progress = 987
                DataTools.HandlersEnabled = False

                ClassificationComboBox.Items.Clear()
                ClassificationComboBox.Items.Add(DataTools.Messages(266))
                ClassificationComboBox.Items.Add(DataTools.Messages(1223))
                ClassificationComboBox.Items.Add(DataTools.Messages(672))
                ClassificationComboBox.Items.Add(DataTools.Messages(1248))
                statement = StringTable.GetString(-1928048966)
                DataTools.DropTable(statement)
                ' Same rule as above for the fifth combo box item, with total2 used as the holder.
                If Not DataTools.UseLegacyConfig Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928037924)
                    DataTools.ScalarResult = 0
                    DataTools.GetScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    total2 = DataTools.ScalarResult
                    If total2 <= 3000 And DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                        ClassificationComboBox.Items.Add(DataTools.Messages(308))
                    End If
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928049054)
                    DataTools.LongResult = 0
                    DataTools.GetLongScalar(DataTools.CurrentCommand, DataTools.LongResult)
                    If DataTools.LongResult <= 3000 Then
                        ClassificationComboBox.Items.Add(DataTools.Messages(1360))
                    End If
                End If
                '
                ClassificationComboBox.Text = DataTools.Messages(266)
                ' Unlike the other configuration's Yes path, RefreshDisplay and the button
                ' disabling run after HandlersEnabled is turned back on.
                StatusLabel.ForeColor = Color.White
                TopValuesRadio.ForeColor = Color.Yellow
                TopValuesRadio.Checked = True
                DataTools.HandlersEnabled = True
                RefreshDisplay()
                Button04.Enabled = False
                Button10.Enabled = False
            End If
        End If

    End Sub

End Class
