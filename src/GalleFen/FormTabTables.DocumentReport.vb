' Builds a report for the single document chosen in Combo1, streams it line by line into a file
' the user picks, and opens that file. DataTools.UseLegacyConfig selects one of two largely
' parallel branches. Each branch first fills a per-term DataTable and passes it to
' DataTools.ExportTableToFile, optionally rebuilds a per-document name/value table, reads several
' counts, and then writes header, term and detail sections. Only the non-legacy branch gates those
' sections on a 3.84 threshold and, when DataTools.dpx is 5, adds marked-up text excerpts for
' every document. Every query goes through the shared DataTools.CurrentCommand field, so it must
' be assigned immediately before each Execute or GetDataTable call.
Imports Microsoft.VisualBasic.CompilerServices

Namespace GalleFen
Partial Public Class FormTabTables
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the report for the document chosen in Combo1 into a file the user picks, then opens
    ''' that file with its associated program. The shared ProgressForm stays shown until the export
    ''' ends.
    ''' </summary>
    Private Sub ExportTables(sender As Object, e As EventArgs) Handles CmdHtml.Click

        ' Several locals are Object (docNumber, docCode, chiValue, lastLabel, chunkId, chunkRef,
        ' chunkKey). The comparisons, divisions and concatenations that use them are therefore
        ' late-bound and resolved at run time, e.g. docNumber < 10 compares the text "7" with a
        ' number.
        Dim lastLabel As Object, foundPos, hasExtraInfo As Integer, docNumber As Object, baseName, fileStem As String
        Dim j, docIndex, k, wordIdx, wordCount, lookupValue As Integer, docCode, chunkKey As Object, selectedDoc As Short
        Dim keyName, firstCaption As String, docNo, chunkRows, totalCount, infoRows, infoCount As Integer, chiValue As Object, tableExists As Short
        Dim termRows As Integer, contextText, chunkText, defaultName As String, detailRows, rowTotal As Integer, saveChunks As Short
        Dim chunkId, chunkRef As Object, filledCount As Integer, chosenFile As String
        Dim docTable As DataTable, tableName As String, totalsTable, termsTable As DataTable, newRow As DataRow
        Dim infoTable As DataTable, infoName, infoValue As String, infoRow As DataRow
        Dim varTable As DataTable, varName, varValue As String, varRow As DataRow, lastIndex As Long
        Dim headerTable, labelTable, termTable, detailTable, chunkTable As DataTable, chunkIdx As Integer, docPrefix As String
        Dim wordsTable, keyTable As DataTable

        ' Entry 12 of DataTools.LanguageCodes must equal a fixed string table value. Otherwise the
        ' click returns before the cursor, the progress form or any table is touched.
        If DataTools.LanguageCodes(12) <> StringTable.bst(-1928055699) Then Exit Sub

        ' Val reads the leading number of the combo text and returns 0 when there is none, so such
        ' text exports document 0. CShort throws an OverflowException for values above 32767.
        selectedDoc = CShort(Val(Combo1.Text))

        ' saveChunks is read only in the excerpt section. There it decides whether each excerpt
        ' heading starts with a prefix plus the chunk id or with an empty string.
        saveChunks = 0
        If DataTools.TableExists(StringTable.bst(-1927911672)) = True Then saveChunks = 1


        ' The non-legacy branch applies the 3.84 test and can add the excerpt section. The legacy
        ' branch uses its own table names and queries, writes a date/time and baseName header, and
        ' writes the term and detail tables unconditionally.
        If DataTools.UseLegacyConfig = False Then

            ' The wait cursor is put back only after the Using block completes.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The progress form is reused as a passive busy indicator. Its title and two text
            ' lines come from DataTools.Messages, the third line and all choice buttons are
            ' hidden, and it asks for no input.
            My.Forms.ProgressForm.[Text] = DataTools.Messages(1055)

            My.Forms.ProgressForm.TextLine1.[Text] = DataTools.Messages(422)
            My.Forms.ProgressForm.TextLine2.[Text] = UCase(DataTools.Messages(219))
            My.Forms.ProgressForm.TextLine1.Visible = True
            My.Forms.ProgressForm.TextLine2.Visible = True
            My.Forms.ProgressForm.TextLine3.Visible = False
            My.Forms.ProgressForm.Choice1.Visible = False
            My.Forms.ProgressForm.Choice2.Visible = False
            My.Forms.ProgressForm.Choice3.Visible = False
            My.Forms.ProgressForm.OkChoice.Visible = False
            My.Forms.ProgressForm.BusyBar.Visible = True
            ' Refresh paints the form at once, because the UI thread stays busy in this handler
            ' until the export ends. The legacy branch calls Show without Refresh.
            My.Forms.ProgressForm.Show() : My.Forms.ProgressForm.Refresh()


            ' The default name is LicenseKey, a separator, the document number, a suffix and an
            ' extension. For selectedDoc 7, Str gives " 7" with a leading space and Trim reduces
            ' it to "7". defaultName is assigned twice on this line and the second assignment
            ' wins.
            keyName = DataTools.LicenseKey : baseName = DataTools.LicenseKey : fileStem = keyName & StringTable.bst(-1928026503) & Trim(Str(selectedDoc)) & StringTable.bst(-1927914352) : defaultName = fileStem : defaultName = fileStem & StringTable.bst(-1927913316)
            Dim su As New System.Windows.Forms.SaveFileDialog()
            ' The filter and title come from the string table, and the start folder comes from
            ' DataTools.InitialDirectory.
            su.FileName = defaultName : su.Filter = StringTable.bst(-1927912291) : su.Title = StringTable.bst(-1927912268) : su.InitialDirectory = DataTools.InitialDirectory
            ' Or evaluates both operands. A cancelled dialog or an empty file name closes the
            ' progress form and leaves before any file or table changes.
            If su.ShowDialog <> Windows.Forms.DialogResult.OK Or su.FileName = String.Empty Then My.Forms.ProgressForm.Close() : Exit Sub

            ' chosenFile is used only for the delete. The writer and the final Process.Start both
            ' read su.FileName, which holds the same path.
            chosenFile = su.FileName : DataTools.DeleteFileIfExists(chosenFile)

            ' The chosen file was deleted just above, so the appending writer starts a new file.
            Using writer As New System.IO.StreamWriter(su.FileName, True)
                ' This drops the table whose name is later passed to ExportTableToFile for
                ' docTable, then runs a fixed command before docTable is filled. The same name is
                ' dropped again at the end of the excerpt section.
                DataTools.DropTable(StringTable.bst(-1927998975))
                DataTools.CurrentCommand = StringTable.bst(-1928048702) : DataTools.ExecuteCommand(DataTools.CurrentCommand)

                ' docTable has seven columns added without a type, so each holds String values.
                ' The seventh receives the per-row ratio computed below.
                docTable = New DataTable
                docTable.Columns.Add(StringTable.bst(-1927949685))
                docTable.Columns.Add(StringTable.bst(-1928048803))
                docTable.Columns.Add(StringTable.bst(-1927820605))
                docTable.Columns.Add(StringTable.bst(-1927949665))
                docTable.Columns.Add(StringTable.bst(-1927949657))
                docTable.Columns.Add(StringTable.bst(-1927981483))
                docTable.Columns.Add(StringTable.bst(-1927896342))

                ' selectedDoc is both start and end, so this loop body runs exactly once.
                For docIndex = selectedDoc To selectedDoc

                    ' docNumber holds trimmed digits (with a minus sign for negative input) as an
                    ' Object. It is spliced four times into the query text that follows.
                    docNumber = Trim(Str(docIndex))
                    DataTools.CurrentCommand = StringTable.bst(-1928048793) & docNumber & StringTable.bst(-1928048872) & docNumber & StringTable.bst(-1928049469) & docNumber & StringTable.bst(-1928049659) & docNumber & StringTable.bst(-1927906397)
                    termsTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                    ' One docTable row is added per returned row. With no rows the empty table is
                    ' still exported.
                    For _rowIndex = 0 To termsTable.Rows.Count - 1

                        ' aggiunge riga
                        newRow = docTable.NewRow
                        ' docNumber is converted to a number for the late-bound test. Values below
                        ' 10 get one prefix and values of 10 or more get another, and both are
                        ' followed by the same String.Format output. For example, "7" takes the
                        ' first prefix and "12" the second.
                        If docNumber < 10 Then newRow(StringTable.bst(-1927949685)) = StringTable.bst(-1928049623) & String.Format(StringTable.bst(-1927950128), docNumber) Else newRow(StringTable.bst(-1927949685)) = StringTable.bst(-1927975722) & _
                        String.Format(StringTable.bst(-1927950128), docNumber)
                        ' Item(0) to Item(3) are copied into columns three to six. Item(2) is used
                        ' twice, as its own column and as the numerator of the ratio in the last
                        ' column: Item(2) 6 and Item(3) 4 give 1.5.
                        newRow(StringTable.bst(-1928048803)) = StringTable.bst(-1927983766) : newRow(StringTable.bst(-1927820605)) = termsTable.Rows(_rowIndex).Item(0) : newRow(StringTable.bst(-1927949665)) = _
                            termsTable.Rows(_rowIndex).Item(1) : newRow(StringTable.bst(-1927949657)) = termsTable.Rows(_rowIndex).Item(2) : newRow(StringTable.bst(-1927981483)) = termsTable.Rows(_rowIndex).Item(3) : newRow(StringTable.bst(-1927896342)) = termsTable.Rows(_rowIndex).Item(2) / _
                            termsTable.Rows(_rowIndex).Item(3)

                        docTable.Rows.Add(newRow)

                    Next

                Next

                ' docTable is exported after all its rows are added, under the name dropped before
                ' the loop.
                tableName = StringTable.bst(-1927998975) : DataTools.ExportTableToFile(docTable, tableName)


                DataTools.CurrentCommand = StringTable.bst(-1928020724)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                ' DataTools.ErrorCode is read right after this command. Only a value other than 45
                ' runs the name/value rebuild and the count queries below it.
                DataTools.CurrentCommand = StringTable.bst(-1928027449) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
                If DataTools.ErrorCode <> 45 Then

                    ' The name/value table is dropped and a fixed command runs before infoTable is
                    ' filled. The table is dropped again below if too few values are found.
                    DataTools.DropTable(StringTable.bst(-1927926511))
                    DataTools.CurrentCommand = StringTable.bst(-1928027647)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    ' infoTable has a name column and a value column, one row per document from 1
                    ' to dpb. A dpb of 0 or less gives an empty table.
                    infoTable = New DataTable : infoTable.Columns.Add(StringTable.bst(-1927842226)) : infoTable.Columns.Add(StringTable.bst(-1928027181))

                    For _rowIndex = 1 To DataTools.dpb

                        infoRow = infoTable.NewRow
                        ' Documents below 10 get a fixed prefix before the number (3 becomes
                        ' prefix & "3"); 10 and above use the number alone. The same code is
                        ' stored in the name column behind another fixed prefix.
                        If _rowIndex < 10 Then docCode = StringTable.bst(-1927862557) & Format(Trim(Str(_rowIndex)), "") Else docCode = Format(Trim(Str(_rowIndex)), "")
                        infoRow(StringTable.bst(-1927842226)) = StringTable.bst(-1927923032) & docCode
                        ' infoValue is reset to an empty string before each ExecuteScalar. A
                        ' document whose query leaves it unchanged therefore stores "" instead of
                        ' the previous document's value.
                        DataTools.CurrentCommand = StringTable.bst(-1928027154) & docCode & StringTable.bst(-1927843274) : infoValue = "" : DataTools.ExecuteScalar(DataTools.CurrentCommand, infoValue)
                        infoRow(StringTable.bst(-1928027181)) = infoValue
                        infoTable.Rows.Add(infoRow)

                    Next

                    infoName = StringTable.bst(-1927926511) : DataTools.ExportTableToFile(infoTable, infoName)


                    ' ScalarResult is zeroed before the query, so filledCount is 0 if nothing is
                    ' written back. A count below dpb triggers a second pass that fills the table
                    ' from a different per-document query.
                    DataTools.CurrentCommand = StringTable.bst(-1927931219) : DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : filledCount = CInt(DataTools.ScalarResult)
                    If filledCount < DataTools.dpb Then
                        DataTools.DropTable(StringTable.bst(-1927926511))

                        DataTools.CurrentCommand = StringTable.bst(-1928027647)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        ' The rebuilt table has the same two columns and the same name format as
                        ' infoTable; only the value query differs.
                        varTable = New DataTable : varTable.Columns.Add(StringTable.bst(-1927842226)) : varTable.Columns.Add(StringTable.bst(-1928027181))

                        For _rowIndex = 1 To DataTools.dpb

                            varRow = varTable.NewRow
                            If _rowIndex < 10 Then docCode = StringTable.bst(-1927862557) & Format(Trim(Str(_rowIndex)), "") Else docCode = Format(Trim(Str(_rowIndex)), "")
                            varRow(StringTable.bst(-1927842226)) = StringTable.bst(-1927923032) & docCode
                            DataTools.CurrentCommand = StringTable.bst(-1928027961) & docCode & StringTable.bst(-1927843274) : varValue = "" : DataTools.ExecuteScalar(DataTools.CurrentCommand, varValue)
                            varRow(StringTable.bst(-1928027181)) = varValue
                            varTable.Rows.Add(varRow)

                        Next
                        ' infoName and varName hold the same table name here, so varTable is
                        ' exported under the name dropped at the start of this block.
                        varName = StringTable.bst(-1927926511) : DataTools.ExportTableToFile(varTable, infoName)

                    End If

                    ' A second count runs only when the first is above zero. That second count
                    ' sets infoCount and hasExtraInfo to 1.
                    DataTools.CurrentCommand = StringTable.bst(-1928028044)
                    DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : infoRows = CInt(DataTools.ScalarResult)
                    If infoRows > 0 Then
                        DataTools.CurrentCommand = StringTable.bst(-1928021504)
                        DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : infoCount = CInt(DataTools.ScalarResult) : hasExtraInfo = 1
                    End If

                End If

                ' This fixed command and the scalar after it run whatever ErrorCode was, so
                ' totalCount is read on every export.
                DataTools.CurrentCommand = StringTable.bst(-1928027759)

                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.bst(-1927937294) : DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                totalCount = CInt(DataTools.ScalarResult)


                ' dpb is spliced four times into this query. rowTotal records how many rows it
                ' returned.
                DataTools.CurrentCommand = StringTable.bst(-1928027846) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928026396) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928026489) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928026472) & Trim(Str(DataTools.dpb)) & ""
                totalsTable = DataTools.GetDataTable(DataTools.CurrentCommand) : rowTotal = totalsTable.Rows.Count

                ' lookupValue starts at 0 and keeps that value if ExecuteScalar writes nothing
                ' back.
                DataTools.CurrentCommand = StringTable.bst(-1928037924) : lookupValue = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, lookupValue)


                ' Again a single pass for selectedDoc. _rowIndex carries the document number into
                ' the label, term and detail queries.
                For _rowIndex = selectedDoc To selectedDoc


                    docNo = _rowIndex
                    ' ScalarResult is zeroed first, so a query that writes nothing leaves chiValue
                    ' at 0, which is below the 3.84 test further down. tableExists is reset for
                    ' this pass before the table check.
                    DataTools.CurrentCommand = StringTable.bst(-1928026737) & docNo & StringTable.bst(-1927816488) : DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : chiValue = DataTools.ScalarResult : tableExists = 0


                    ' The check is on the stored name/value table, so the label lookup can also
                    ' run when the ErrorCode test skipped the rebuild and an earlier table is
                    ' still present.
                    If DataTools.TableExists(StringTable.bst(-1927926511)) = True Then tableExists = 1


                    If tableExists = 1 Then

                        DataTools.CurrentCommand = StringTable.bst(-1928021504)
                        headerTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                        ' The caption of the first returned column selects the label query. It is
                        ' compared with the name column added to infoTable, and the two query
                        ' forms differ.
                        firstCaption = headerTable.Columns(0).Caption

                        If _rowIndex < 10 Then docCode = StringTable.bst(-1927862557) & Format(Trim(Str(_rowIndex)), "") Else docCode = Format(Trim(Str(_rowIndex)), "")
                        If firstCaption = StringTable.bst(-1927842226) Then DataTools.CurrentCommand = StringTable.bst(-1928026781) & docCode & StringTable.bst(-1928025404) Else DataTools.CurrentCommand = StringTable.bst(-1928025375) & docCode & StringTable.bst(-1927842978)
                        labelTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                        ' The label comes from column 1 of the last row. When the query returns
                        ' no rows, or tableExists is 0, lastLabel keeps whatever it held before,
                        ' which is Nothing on the first pass.
                        lastIndex = labelTable.Rows.Count - 1 : If lastIndex >= 0 Then lastLabel = labelTable.Rows(lastIndex).Item(1)

                    End If

                    ' The first lines of the report come from the string table. The heading then
                    ' combines Str(_rowIndex), e.g. " 7" with its leading space, and lastLabel
                    ' passed through a Strings member called by name through LateGet.
                    writer.WriteLine(StringTable.bst(-1927913312))
                    writer.WriteLine(StringTable.bst(-1928259003))
                    writer.WriteLine(StringTable.bst(-1927913175))
                    writer.WriteLine(StringTable.bst(-1928025413) & Str(_rowIndex) & StringTable.bst(-1928025492) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {lastLabel}, Nothing, Nothing, Nothing) & StringTable.bst(-1928025585))
                    writer.WriteLine(StringTable.bst(-1927914015))

                    ' chiValue is compared late-bound with 3.84. At or above it the term table and
                    ' detail table are written; below it a single fixed line is written instead.
                    If chiValue >= 3.84 Then

                        writer.WriteLine(StringTable.bst(-1927915890))

                        writer.WriteLine(StringTable.bst(-1928025568))

                        writer.WriteLine(StringTable.bst(-1927919487))


                        ' docCode is rebuilt with the same below-10 prefix rule, because the label
                        ' block that also sets it may have been skipped.
                        If _rowIndex < 10 Then docCode = StringTable.bst(-1927862557) & Format(Trim(Str(_rowIndex)), "") Else docCode = Format(Trim(Str(_rowIndex)), "")
                        DataTools.CurrentCommand = StringTable.bst(-1928025185) & docCode & StringTable.bst(-1928025297)

                        ' termRows is the number of table rows written. Each row contributes
                        ' exactly four cells, from columns 2 to 5 of the query.
                        termTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                        termRows = termTable.Rows.Count

                        For j = 1 To termRows

                            For k = 2 To 5
                                ' A cell containing a given marker string is parsed with CDbl and
                                ' rewritten with Str, which uses a period as decimal separator and
                                ' a leading space for non-negative values. Other cells are written
                                ' as trimmed text.
                                If InStr(1, termTable.Rows(j - 1).Item(k), StringTable.bst(-1927843413), CompareMethod.Binary) > 0 Then writer.WriteLine(StringTable.bst(-1927917892) & Str(CDbl(Trim(CType(termTable.Rows(j - 1).Item(k), String)))) & StringTable.bst(-1927915605)) Else writer.WriteLine(StringTable.bst(-1927917892) & Trim(CType(termTable.Rows(j - 1).Item(k), String)) & StringTable.bst(-1927915605))
                            Next

                            ' This closes one table row after its four cells. The strings after
                            ' the loop close the table and add spacing.
                            writer.WriteLine(StringTable.bst(-1927917971))

                        Next

                        writer.WriteLine(StringTable.bst(-1927917955))
                        writer.WriteLine(StringTable.bst(-1927916393))
                        writer.WriteLine(StringTable.bst(-1927914015))
                        writer.WriteLine(StringTable.bst(-1927914015))

                        If _rowIndex < 10 Then docCode = StringTable.bst(-1927862557) & Format(Trim(Str(_rowIndex)), "") Else docCode = Format(Trim(Str(_rowIndex)), "")
                        ' The detail query combines docCode, dpb twice and the raw document number
                        ' without the prefix rule.
                        DataTools.CurrentCommand = StringTable.bst(-1928025902) & docCode & StringTable.bst(-1928025611) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928025763) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928056242) & Trim(Str(_rowIndex)) & StringTable.bst(-1928025733)

                        detailTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                        detailRows = detailTable.Rows.Count

                        writer.WriteLine(StringTable.bst(-1927915890))

                        writer.WriteLine(StringTable.bst(-1928025811))
                        writer.WriteLine(StringTable.bst(-1927919487))

                        ' Detail rows are written like term rows, but from columns 0 to 3, and the
                        ' same marker test decides between numeric and text output for each cell.
                        For j = 1 To detailRows
                            For k = 0 To 3
                                If InStr(1, detailTable.Rows(j - 1).Item(k), StringTable.bst(-1927843413), CompareMethod.Binary) > 0 Then writer.WriteLine(StringTable.bst(-1927917892) & Str(CDbl(Trim(CType(detailTable.Rows(j - 1).Item(k), String)))) & StringTable.bst(-1927915605)) Else writer.WriteLine(StringTable.bst(-1927917892) & Trim(CType(detailTable.Rows(j - 1).Item(k), String)) & StringTable.bst(-1927915605))
                            Next
                            writer.WriteLine(StringTable.bst(-1927917971))
                        Next

                        writer.WriteLine(StringTable.bst(-1927917955))
                        writer.WriteLine(StringTable.bst(-1927916393))
                        writer.WriteLine(StringTable.bst(-1927914015))

                    Else

                        ' Below the threshold the report for this document is just this fixed line
                        ' and a spacer.
                        writer.WriteLine(StringTable.bst(-1928024512))
                        writer.WriteLine(StringTable.bst(-1927914015))

                    End If

                Next

                ' The excerpt section runs only when DataTools.dpx is 5. Unlike the rest of the
                ' report it covers every document from 1 to dpb, not just selectedDoc.
                If DataTools.dpx = 5 Then

                    writer.WriteLine(StringTable.bst(-1927913175))
                    writer.WriteLine(StringTable.bst(-1928024524))
                    writer.WriteLine(StringTable.bst(-1927914015))
                    writer.WriteLine(StringTable.bst(-1928024084))

                    writer.WriteLine(StringTable.bst(-1927913175))
                    writer.WriteLine(StringTable.bst(-1927914164))

                    writer.WriteLine(StringTable.bst(-1927913175))
                    writer.WriteLine(StringTable.bst(-1927914223))

                    writer.WriteLine(StringTable.bst(-1927913175))
                    For _rowIndex = 1 To DataTools.dpb

                        writer.WriteLine(StringTable.bst(-1927913175))
                        ' Each document gets its own heading line, even when its score is below
                        ' the threshold and no excerpts follow.
                        writer.WriteLine(StringTable.bst(-1928025413) & Str(_rowIndex) & StringTable.bst(-1927914029))
                        writer.WriteLine(StringTable.bst(-1927914015))

                        docNo = _rowIndex
                        ' The score is read into DataTools.dog, zeroed first, and copied into
                        ' chiValue. It is compared with 3.84 in the same late-bound way as above.
                        DataTools.CurrentCommand = StringTable.bst(-1928024248) & docNo & StringTable.bst(-1927847559) : DataTools.dog = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.dog) : chiValue = DataTools.dog

                        If chiValue >= 3.84 Then

                            ' Each returned chunk row is used by column position. Item(0) is
                            ' formatted for display, Item(1) selects the chunk's word rows,
                            ' Item(2) keys the word lookup, and Item(3) is the text that gets
                            ' marked.
                            DataTools.CurrentCommand = StringTable.bst(-1928024198) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928024846) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928056242) & Trim(Str(_rowIndex)) & StringTable.bst(-1928024964)

                            chunkTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                            For chunkIdx = 0 To chunkTable.Rows.Count - 1

                                chunkId = chunkTable.Rows(chunkIdx).Item(1)

                                ' chunkId is concatenated directly into the query text.
                                DataTools.CurrentCommand = StringTable.bst(-1927911544) & chunkId & ""

                                wordsTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                                chunkRows = wordsTable.Rows.Count
                                ' chunkText starts with a prefix plus the trimmed chunk id when
                                ' saveChunks is 1, otherwise empty. Each word row then appends a
                                ' separator and its value, so rows "a" and "b" with saveChunks 0
                                ' give separator & "a" & separator & "b".
                                If saveChunks = 1 Then chunkText = StringTable.bst(-1927921024) & Trim(chunkId) Else chunkText = ""
                                For k = 1 To chunkRows

                                    chunkText = chunkText & StringTable.bst(-1927831721) & wordsTable.Rows(k - 1).Item(StringTable.bst(-1927820605)).ToString

                                Next
                                chunkRef = chunkTable.Rows(chunkIdx).Item(2)

                                contextText = chunkTable.Rows(chunkIdx).Item(3)


                                ' The excerpt heading is the assembled chunkText wrapped in an
                                ' opening and a closing string.
                                writer.WriteLine(StringTable.bst(-1927921006) & chunkText & StringTable.bst(-1927920964))

                                writer.WriteLine(StringTable.bst(-1927913175))
                                ' Item(0) is formatted with a pattern from the string table, and
                                ' one substring of the result is replaced by another before it is
                                ' written.
                                writer.WriteLine(StringTable.bst(-1927921085) & Replace(Format(chunkTable.Rows(chunkIdx).Item(0), StringTable.bst(-1927834686)), StringTable.bst(-1927843413), StringTable.bst(-1927843405)) & StringTable.bst(-1927822137))
                                writer.WriteLine(StringTable.bst(-1927913175))

                                writer.WriteLine(StringTable.bst(-1927913175))

                                chunkKey = chunkRef
                                ' docPrefix follows the same below-10 prefix rule as docCode,
                                ' without the Format call. It is combined with chunkKey to select
                                ' the words to mark in this chunk.
                                If _rowIndex < 10 Then docPrefix = StringTable.bst(-1927862557) & Trim(Str(_rowIndex)) Else docPrefix = Trim(Str(_rowIndex))
                                DataTools.CurrentCommand = StringTable.bst(-1928025041) & docPrefix & StringTable.bst(-1928024827) & chunkKey & StringTable.bst(-1927885138)

                                keyTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                                wordCount = keyTable.Rows.Count
                                ' Every word returned for the chunk is searched in contextText in
                                ' turn, so markers inserted for earlier words are part of the text
                                ' when later words are searched.
                                For wordIdx = 1 To wordCount

                                    foundPos = 0
                                    Do
                                        ' The upper-cased context and the key word (passed through
                                        ' the same late-bound Strings member as the heading label)
                                        ' are both wrapped in the same string on both sides. A hit
                                        ' therefore has to include that string at both ends of the
                                        ' word. Each pass re-wraps the modified contextText and
                                        ' searches from one past the previous hit, and the loop
                                        ' ends when InStr returns 0.
                                        foundPos = InStr(foundPos + 1, StringTable.bst(-1927846139) & UCase(contextText) & StringTable.bst(-1927846139), StringTable.bst(-1927846139) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {keyTable.Rows(wordIdx - 1).Item(0)}, Nothing, Nothing, Nothing) & StringTable.bst(-1927846139), CompareMethod.Binary)

                                        If foundPos > 0 Then

                                            ' The word's own value in Item(1), compared with 3.84,
                                            ' picks one of two opening markers. Both cases use the
                                            ' same closing marker.
                                            If keyTable.Rows(wordIdx - 1).Item(1) >= 3.84 Then
                                                ' The text is rebuilt as everything before the hit,
                                                ' the opening marker, Len(word) characters from the
                                                ' hit, the closing marker, and the rest. The
                                                ' original casing of contextText is kept because
                                                ' only the search copy was upper-cased.
                                                contextText = Strings.Left(contextText, foundPos - 1) & StringTable.bst(-1927911467) & Mid(contextText, foundPos, Len(keyTable.Rows(wordIdx - 1).Item(0))) & StringTable.bst(-1927911435) & Mid(contextText, foundPos + Len(keyTable.Rows(wordIdx - 1).Item(0)))
                                            Else
                                                contextText = Strings.Left(contextText, foundPos - 1) & StringTable.bst(-1927953751) & Mid(contextText, foundPos, Len(keyTable.Rows(wordIdx - 1).Item(0))) & StringTable.bst(-1927911435) & Mid(contextText, foundPos + Len(keyTable.Rows(wordIdx - 1).Item(0)))
                                            End If

                                        End If

                                    Loop Until foundPos = 0

                                Next

                                ' Both word tables are disposed for this chunk, and contextText is
                                ' passed to DataTools.CleanText before it is written.
                                wordsTable.Dispose() : keyTable.Dispose() : DataTools.CleanText(contextText)

                                ' The marked text is written between an opening string and the
                                ' same closing string used after each marked word.
                                writer.WriteLine(StringTable.bst(-1927920802))
                                writer.WriteLine(contextText)
                                writer.WriteLine(StringTable.bst(-1927911435))


                                writer.WriteLine(StringTable.bst(-1927913175))

                                writer.WriteLine(StringTable.bst(-1927913175))

                            Next : chunkTable.Dispose()

                        End If

                    Next

                    ' The per-term table exported at the start is dropped here only when the
                    ' excerpt section ran; with dpx other than 5 it stays in place.
                    DataTools.DropTable(StringTable.bst(-1927998975))

                End If


                ' These lines close the report after the per-document and excerpt sections.
                writer.WriteLine(StringTable.bst(-1927914015))
                writer.WriteLine(StringTable.bst(-1927920770))

                FileClose(3)

                ' The progress form closes and the file is opened with its associated program from
                ' inside the Using block, before the writer is disposed.
                My.Forms.ProgressForm.Close()

                System.Diagnostics.Process.Start(su.FileName)

            End Using

            ' The cursor is restored after the writer has been disposed.
            System.Windows.Forms.Cursor.Current = Cursors.Default


        Else

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The legacy branch shows the same busy form under a different title message.
            My.Forms.ProgressForm.[Text] = DataTools.Messages(1059)

            My.Forms.ProgressForm.TextLine1.[Text] = DataTools.Messages(422)
            My.Forms.ProgressForm.TextLine2.[Text] = UCase(DataTools.Messages(219))
            My.Forms.ProgressForm.TextLine1.Visible = True
            My.Forms.ProgressForm.TextLine2.Visible = True
            My.Forms.ProgressForm.TextLine3.Visible = False
            My.Forms.ProgressForm.Choice1.Visible = False
            My.Forms.ProgressForm.Choice2.Visible = False
            My.Forms.ProgressForm.Choice3.Visible = False
            My.Forms.ProgressForm.OkChoice.Visible = False
            My.Forms.ProgressForm.BusyBar.Visible = True
            ' Here the default name uses dpb instead of the selected document: with dpb 12 it is
            ' LicenseKey, a separator, "12", a suffix and the extension.
            My.Forms.ProgressForm.Show() : baseName = DataTools.LicenseKey : keyName = DataTools.LicenseKey : fileStem = keyName & StringTable.bst(-1928258952) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1927914352) : defaultName = fileStem & StringTable.bst(-1927913316)
            Dim su As New System.Windows.Forms.SaveFileDialog()
            su.FileName = defaultName : su.Filter = StringTable.bst(-1927912291) : su.Title = StringTable.bst(-1927912268) : su.InitialDirectory = DataTools.InitialDirectory
            ' As in the other branch, cancelling or clearing the name closes the progress form and
            ' exits before any table is changed.
            If su.ShowDialog <> Windows.Forms.DialogResult.OK Or su.FileName = String.Empty Then My.Forms.ProgressForm.Close() : Exit Sub

            chosenFile = su.FileName : DataTools.DeleteFileIfExists(chosenFile)

            Using writer As New System.IO.StreamWriter(su.FileName, True)
                ' The per-term table is dropped, rebuilt from the selected document's terms and
                ' exported exactly as in the non-legacy branch.
                DataTools.DropTable(StringTable.bst(-1927998975))
                DataTools.CurrentCommand = StringTable.bst(-1928048702) : DataTools.ExecuteCommand(DataTools.CurrentCommand)

                docTable = New DataTable
                docTable.Columns.Add(StringTable.bst(-1927949685))
                docTable.Columns.Add(StringTable.bst(-1928048803))
                docTable.Columns.Add(StringTable.bst(-1927820605))
                docTable.Columns.Add(StringTable.bst(-1927949665))
                docTable.Columns.Add(StringTable.bst(-1927949657))
                docTable.Columns.Add(StringTable.bst(-1927981483))
                docTable.Columns.Add(StringTable.bst(-1927896342))

                ' This is again a single pass for selectedDoc, with the same row layout and ratio
                ' column as above.
                For docIndex = selectedDoc To selectedDoc

                    docNumber = Trim(Str(docIndex))
                    DataTools.CurrentCommand = StringTable.bst(-1928048793) & docNumber & StringTable.bst(-1928048872) & docNumber & StringTable.bst(-1928049469) & docNumber & StringTable.bst(-1928049659) & docNumber & StringTable.bst(-1927906397)
                    termsTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                    For _rowIndex = 0 To termsTable.Rows.Count - 1

                        ' aggiunge riga
                        newRow = docTable.NewRow
                        If docNumber < 10 Then newRow(StringTable.bst(-1927949685)) = StringTable.bst(-1928049623) & String.Format(StringTable.bst(-1927950128), docNumber) Else newRow(StringTable.bst(-1927949685)) = StringTable.bst(-1927975722) & _
                        String.Format(StringTable.bst(-1927950128), docNumber)
                        newRow(StringTable.bst(-1928048803)) = StringTable.bst(-1927983766) : newRow(StringTable.bst(-1927820605)) = termsTable.Rows(_rowIndex).Item(0) : newRow(StringTable.bst(-1927949665)) = _
                            termsTable.Rows(_rowIndex).Item(1) : newRow(StringTable.bst(-1927949657)) = termsTable.Rows(_rowIndex).Item(2) : newRow(StringTable.bst(-1927981483)) = termsTable.Rows(_rowIndex).Item(3) : newRow(StringTable.bst(-1927896342)) = termsTable.Rows(_rowIndex).Item(2) / _
                            termsTable.Rows(_rowIndex).Item(3)

                        docTable.Rows.Add(newRow)

                    Next

                Next

                tableName = StringTable.bst(-1927998975) : DataTools.ExportTableToFile(docTable, tableName)


                ' In this branch a further DropTable call follows the export whenever ErrorCode is not
                ' 45.
                If DataTools.ErrorCode <> 45 Then

                    DataTools.DropTable(StringTable.bst(-1928055731))

                End If

                ' This command is followed by a second ErrorCode check, and only a value other
                ' than 45 rebuilds this branch's name/value table.
                DataTools.CurrentCommand = StringTable.bst(-1928020724)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.bst(-1928027449) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
                If DataTools.ErrorCode <> 45 Then

                    ' The legacy name/value table has a different name and creation command from
                    ' the non-legacy one, but the same two columns and per-document rows.
                    DataTools.DropTable(StringTable.bst(-1928055731))

                    DataTools.CurrentCommand = StringTable.bst(-1928024782)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    infoTable = New DataTable : infoTable.Columns.Add(StringTable.bst(-1927842226)) : infoTable.Columns.Add(StringTable.bst(-1928027181))

                    For _rowIndex = 1 To DataTools.dpb

                        infoRow = infoTable.NewRow
                        If _rowIndex < 10 Then docCode = StringTable.bst(-1927862557) & Format(Trim(Str(_rowIndex)), "") Else docCode = Format(Trim(Str(_rowIndex)), "")
                        infoRow(StringTable.bst(-1927842226)) = StringTable.bst(-1927923032) & docCode
                        DataTools.CurrentCommand = StringTable.bst(-1928027154) & docCode & StringTable.bst(-1927843274) : infoValue = "" : DataTools.ExecuteScalar(DataTools.CurrentCommand, infoValue)
                        infoRow(StringTable.bst(-1928027181)) = infoValue
                        infoTable.Rows.Add(infoRow)

                    Next

                    infoName = StringTable.bst(-1928055731) : DataTools.ExportTableToFile(infoTable, infoName)


                    ' The filled-entries count uses a legacy-specific query. A count below dpb
                    ' triggers the same drop and second-pass rebuild as above.
                    DataTools.CurrentCommand = StringTable.bst(-1928031602) : DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : filledCount = CInt(DataTools.ScalarResult)
                    If filledCount < DataTools.dpb Then
                        DataTools.DropTable(StringTable.bst(-1928055731))

                        DataTools.CurrentCommand = StringTable.bst(-1928024782)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        varTable = New DataTable : varTable.Columns.Add(StringTable.bst(-1927842226)) : varTable.Columns.Add(StringTable.bst(-1928027181))

                        For _rowIndex = 1 To DataTools.dpb

                            varRow = varTable.NewRow
                            If _rowIndex < 10 Then docCode = StringTable.bst(-1927862557) & Format(Trim(Str(_rowIndex)), "") Else docCode = Format(Trim(Str(_rowIndex)), "")
                            varRow(StringTable.bst(-1927842226)) = StringTable.bst(-1927923032) & docCode
                            DataTools.CurrentCommand = StringTable.bst(-1928027961) & docCode & StringTable.bst(-1927843274) : varValue = "" : DataTools.ExecuteScalar(DataTools.CurrentCommand, varValue)
                            varRow(StringTable.bst(-1928027181)) = varValue
                            varTable.Rows.Add(varRow)

                        Next
                        ' infoName and varName again hold the same table name, so the second-pass
                        ' table replaces the dropped one.
                        varName = StringTable.bst(-1928055731) : DataTools.ExportTableToFile(varTable, infoName)

                    End If

                    ' As above, the second count and hasExtraInfo are set only when the first
                    ' count is above zero.
                    DataTools.CurrentCommand = StringTable.bst(-1928031568)
                    DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : infoRows = CInt(DataTools.ScalarResult)
                    If infoRows > 0 Then
                        DataTools.CurrentCommand = StringTable.bst(-1928031271)
                        DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : infoCount = CInt(DataTools.ScalarResult) : hasExtraInfo = 1
                    End If

                End If

                DataTools.CurrentCommand = StringTable.bst(-1928027759)

                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                ' The total count and the dpb-based totals query use legacy-specific strings but
                ' follow the same pattern as the other branch.
                DataTools.CurrentCommand = StringTable.bst(-1928050629) : DataTools.ScalarResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                totalCount = CInt(DataTools.ScalarResult)

                DataTools.CurrentCommand = StringTable.bst(-1928050114) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928031349) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928026489) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928031312) & Trim(Str(DataTools.dpb)) & ""
                totalsTable = DataTools.GetDataTable(DataTools.CurrentCommand) : rowTotal = totalsTable.Rows.Count

                ' The legacy header is written before the document loop, so it appears once at the
                ' top of the file.
                writer.WriteLine(StringTable.bst(-1927913312))
                writer.WriteLine(StringTable.bst(-1928031376))
                writer.WriteLine(StringTable.bst(-1927913175))
                ' CType of a Date drops a 1/1/0001 date part and a midnight time part. Today
                ' therefore produces only a date and TimeOfDay only a time, both formatted by the
                ' current culture.
                writer.WriteLine(StringTable.bst(-1927913093) & CType(Today, String) & StringTable.bst(-1927824847) & CType(TimeOfDay, String)) ' data ora
                writer.WriteLine(StringTable.bst(-1927914015))

                ' baseName, which holds DataTools.LicenseKey, is written between two fixed
                ' strings.
                writer.WriteLine(StringTable.bst(-1927887030) & baseName & StringTable.bst(-1928026612))
                writer.WriteLine(StringTable.bst(-1927914015))


                tableExists = 0
                If DataTools.TableExists(StringTable.bst(-1927840474)) = True Then tableExists = 1

                ' This is a single pass for selectedDoc. tableExists is reset inside it, so the
                ' label lookup depends only on the legacy name/value table.
                For _rowIndex = selectedDoc To selectedDoc

                    writer.WriteLine(StringTable.bst(-1927913175))

                    tableExists = 0

                    If DataTools.TableExists(StringTable.bst(-1928055731)) = True Then tableExists = 1


                    If tableExists = 1 Then

                        DataTools.CurrentCommand = StringTable.bst(-1928031271)
                        headerTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                        firstCaption = headerTable.Columns(0).Caption

                        If _rowIndex < 10 Then docCode = StringTable.bst(-1927862557) & Format(Trim(Str(_rowIndex)), "") Else docCode = Format(Trim(Str(_rowIndex)), "")
                        ' The first column caption again selects one of two label queries, here
                        ' with legacy-specific text around docCode.
                        If firstCaption = StringTable.bst(-1927842226) Then DataTools.CurrentCommand = StringTable.bst(-1928032247) & docCode & StringTable.bst(-1928031768) Else DataTools.CurrentCommand = StringTable.bst(-1928031849) & docCode & StringTable.bst(-1928031881)
                        labelTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                        lastIndex = labelTable.Rows.Count - 1 : If lastIndex >= 0 Then lastLabel = labelTable.Rows(lastIndex).Item(1)

                    End If

                    ' lastLabel comes from the lookup above; with no stored table, or no label
                    ' row for the document, it is still Nothing.
                    writer.WriteLine(StringTable.bst(-1928025413) & Str(_rowIndex) & StringTable.bst(-1928025492) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {lastLabel}, Nothing, Nothing, Nothing) & StringTable.bst(-1928025585))
                    writer.WriteLine(StringTable.bst(-1927914015))

                    ' No threshold applies in this branch: the term table is written for the
                    ' selected document even when its score would be below 3.84.
                    writer.WriteLine(StringTable.bst(-1927915890))

                    writer.WriteLine(StringTable.bst(-1928025568))

                    writer.WriteLine(StringTable.bst(-1927919487))


                    If _rowIndex < 10 Then docCode = StringTable.bst(-1927862557) & Format(Trim(Str(_rowIndex)), "") Else docCode = Format(Trim(Str(_rowIndex)), "")
                    DataTools.CurrentCommand = StringTable.bst(-1928025185) & docCode & StringTable.bst(-1928025297)

                    ' The term rows are written with the same four-cell layout and marker-based
                    ' number handling as in the other branch.
                    termTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                    termRows = termTable.Rows.Count

                    For j = 1 To termRows

                        For k = 2 To 5
                            If InStr(1, termTable.Rows(j - 1).Item(k), StringTable.bst(-1927843413), CompareMethod.Binary) > 0 Then writer.WriteLine(StringTable.bst(-1927917892) & Str(CDbl(Trim(CType(termTable.Rows(j - 1).Item(k), String)))) & StringTable.bst(-1927915605)) Else writer.WriteLine(StringTable.bst(-1927917892) & Trim(CType(termTable.Rows(j - 1).Item(k), String)) & StringTable.bst(-1927915605))
                        Next

                        writer.WriteLine(StringTable.bst(-1927917971))

                    Next

                    writer.WriteLine(StringTable.bst(-1927917955))
                    writer.WriteLine(StringTable.bst(-1927916393))
                    writer.WriteLine(StringTable.bst(-1927914015))


                    If _rowIndex < 10 Then docCode = StringTable.bst(-1927862557) & Format(Trim(Str(_rowIndex)), "") Else docCode = Format(Trim(Str(_rowIndex)), "")
                    ' The legacy detail query keeps the same parameter order: docCode, dpb twice,
                    ' then the raw document number.
                    DataTools.CurrentCommand = StringTable.bst(-1928031969) & docCode & StringTable.bst(-1928030657) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928030303) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928056242) & Trim(Str(_rowIndex)) & StringTable.bst(-1928025733)

                    detailTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                    detailRows = detailTable.Rows.Count

                    writer.WriteLine(StringTable.bst(-1927915890))

                    writer.WriteLine(StringTable.bst(-1928025811))
                    writer.WriteLine(StringTable.bst(-1927919487))

                    ' Detail cells from columns 0 to 3 go through the same marker test as the term
                    ' cells before they are written.
                    For j = 1 To detailRows
                        For k = 0 To 3
                            If InStr(1, detailTable.Rows(j - 1).Item(k), StringTable.bst(-1927843413), CompareMethod.Binary) > 0 Then writer.WriteLine(StringTable.bst(-1927917892) & Str(CDbl(Trim(CType(detailTable.Rows(j - 1).Item(k), String)))) & StringTable.bst(-1927915605)) Else writer.WriteLine(StringTable.bst(-1927917892) & Trim(CType(detailTable.Rows(j - 1).Item(k), String)) & StringTable.bst(-1927915605))
                        Next
                        writer.WriteLine(StringTable.bst(-1927917971))
                    Next

                    writer.WriteLine(StringTable.bst(-1927917955))
                    writer.WriteLine(StringTable.bst(-1927916393))
                    writer.WriteLine(StringTable.bst(-1927914015))

                Next

                ' A single closing line ends the legacy report; no excerpt section exists in this
                ' branch.
                writer.WriteLine(StringTable.bst(-1927920770))

                ' The cursor is restored here while the writer is still open.
                System.Windows.Forms.Cursor.Current = Cursors.Default

            End Using

            ' In this branch the progress form closes and the file opens after the Using block has
            ' disposed the writer, so all written lines have been flushed to the file first.
            My.Forms.ProgressForm.Close()
            System.Diagnostics.Process.Start(su.FileName)

        End If

    End Sub

End Class
End Namespace
