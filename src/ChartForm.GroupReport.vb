' Builds a plain-text report of per-group statistics from database queries, saves it to a file the
' user picks, and opens that file when done. ExportGroupReport takes one of two routes depending
' on DataTools.UseLegacyConfig. Both routes first rebuild a statistics table and a label table in
' the database, then read segment and group counts and write a header, a group-size listing and a
' section for each group from 1 to DataTools.dpb. The non-legacy route writes a group's detail
' tables only when that group's queried value reaches 3.84, and when DataTools.dpx is 5 it appends
' the passages of qualifying groups with matched words wrapped in markers. The legacy route writes
' the detail tables for every group and no passages. Every query goes through the shared
' DataTools.CurrentCommand and DataTools.ScalarResult, so each command is assigned just before its
' Execute call and each scalar slot is reset before being filled.
Imports System.IO

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no parameters and returns nothing. Its inputs are DataTools settings and database
    ''' contents. Its effects are the rebuilt database tables, the report file and the ProgressForm.
    ''' When DataTools.ErrorCode is 1431, it also sets DataTools.dpx to 5, and that change outlives
    ''' this call.
    ''' </summary>
    Private Sub ExportGroupReport()
        ' Declared outside every loop, so a value read from one group's partition table stays in
        ' place until a later group reads a new one. It supplies the upper-cased word in each
        ' group heading.
        Dim lastValue As Object = Nothing
        Dim matchPos, hasPartition As Integer
        Dim groupText As Object
        Dim licenseText, baseName As String
        ' rowNo and colNo walk detail-table cells, groupNo drives the statistics rebuild, and
        ' occurrenceNo walks the words to highlight in one passage.
        Dim rowNo, groupNo, colNo, occurrenceNo, occurrenceTotal, totalUnits As Integer
        Dim indexSuffix, segmentId As Object
        Dim licenseCopy, firstCaption As String
        Dim currentNo, termCount, segmentCount, partitionCount, partitionRows As Integer
        Dim chiValue As Object
        ' Short flags holding 0 or 1. hasScores decides whether the score line is written;
        ' hasTable records whether a table checked for existence is present.
        Dim hasTable, hasScores As Short
        Dim rowCount As Integer
        Dim segmentText, termList, defaultFileName As String
        Dim termRowCount, groupRowCount As Integer
        ' Set to 1 only when the first-named table is found. It is read solely in the passage
        ' section, where it makes each term list start with the term id.
        Dim hasLemmas As Short = 0
        Dim termId, segmentRef As Object
        Dim groupCount As Integer
        Dim statsTable As DataTable
        Dim fileNameCopy, statsTableName As String
        Dim saveDialog As SaveFileDialog
        Dim groupTable, sourceTable As DataTable
        Dim statsRow As DataRow
        Dim labelTable As DataTable
        Dim labelTableName, labelValue As String
        Dim labelRow As DataRow
        Dim extraLabelTable As DataTable
        Dim extraLabelTableName, extraLabelValue As String
        Dim extraLabelRow As DataRow
        Dim lastRow As Long
        Dim headerTable, partitionTable, specificTable, termTable, segmentTable As DataTable
        Dim segmentNo As Integer
        Dim groupCode As String
        Dim lemmaTable, occurrenceTable As DataTable
        Dim legacyFileNameCopy As String
        Dim legacyDialog As SaveFileDialog
        Dim legacyStatsTable As DataTable
        Dim legacyStatsTableName As String
        Dim legacyGroupTable, legacySourceTable As DataTable
        Dim legacyStatsRow As DataRow
        Dim legacyLabelTable As DataTable
        Dim legacyLabelTableName, legacyLabelValue As String
        Dim legacyLabelRow As DataRow
        Dim legacyExtraTable As DataTable
        Dim legacyExtraTableName, legacyExtraValue As String
        Dim legacyExtraRow As DataRow
        Dim legacySpecificTable, legacyTermTable As DataTable
        Dim legacyLastRow As Long
        Dim legacyHeaderTable, legacyPartitionTable As DataTable
        ' tableName is reused for every drop and existence check below, so each use reassigns it
        ' first. Its first value names the table whose presence sets hasLemmas.
        Dim tableName As String = StringTable.bst(-1927911672)

        ' Checked once, before either route runs, so a table created or dropped later in this
        ' method does not change hasLemmas.
        If DataTools.TableExists(tableName) Then
            hasLemmas = 1
        End If

        ' The legacy route in the Else branch asks for the file before touching the database. This
        ' route rebuilds its tables first and shows the dialog afterwards, so a cancel here still
        ' leaves the rebuilt tables behind.
        If Not DataTools.UseLegacyConfig Then
            ' The form shows two text lines and the busy bar with its choice buttons hidden, since
            ' it only reports progress and takes no input.
            Cursor.Current = Cursors.WaitCursor
            My.Forms.ProgressForm.Text = DataTools.Messages(1055)
            My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(422)
            My.Forms.ProgressForm.TextLine2.Text = UCase(DataTools.Messages(219))
            My.Forms.ProgressForm.TextLine1.Visible = True
            My.Forms.ProgressForm.TextLine2.Visible = True
            My.Forms.ProgressForm.TextLine3.Visible = False
            My.Forms.ProgressForm.Choice1.Visible = False
            My.Forms.ProgressForm.Choice2.Visible = False
            My.Forms.ProgressForm.Choice3.Visible = False
            My.Forms.ProgressForm.Choice4.Visible = False
            My.Forms.ProgressForm.OkChoice.Visible = False
            My.Forms.ProgressForm.BusyBar.Visible = True
            My.Forms.ProgressForm.Show()
            ' Refresh paints the form at once. The queries that follow run on this thread without
            ' pumping messages, so without it the window could stay blank until the work ends.
            My.Forms.ProgressForm.Refresh()

            ' Both variables hold the same key: licenseCopy goes into the default file name and
            ' licenseText into the report header.
            licenseCopy = DataTools.LicenseKey
            licenseText = DataTools.LicenseKey

            ' The statistics table is dropped and a fixed command is run before the table is
            ' rebuilt in memory and saved again under the same name.
            tableName = StringTable.bst(-1927998975)
            DataTools.DropTable(tableName)
            DataTools.CurrentCommand = StringTable.bst(-1928048702)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' Seven columns. The last is filled with a ratio of two source columns; the others are
            ' copied from the query or set to constants.
            statsTable = New DataTable
            statsTable.Columns.Add(StringTable.bst(-1927949685))
            statsTable.Columns.Add(StringTable.bst(-1928048803))
            statsTable.Columns.Add(StringTable.bst(-1927820605))
            statsTable.Columns.Add(StringTable.bst(-1927949665))
            statsTable.Columns.Add(StringTable.bst(-1927949657))
            statsTable.Columns.Add(StringTable.bst(-1927981483))
            statsTable.Columns.Add(StringTable.bst(-1927896342))

            ' One query per group, from 1 to dpb. With dpb at 0 no query runs and an empty table
            ' is saved.
            For groupNo = 1 To DataTools.dpb
                ' Str puts a leading space before a non-negative number, so Trim is needed: Str(3)
                ' gives " 3", and groupText becomes "3" before being spliced into the query in
                ' four places.
                groupText = Trim(Str(groupNo))
                DataTools.CurrentCommand = StringTable.bst(-1928048793) + groupText + StringTable.bst(-1928048872) + groupText + StringTable.bst(-1928049469) + groupText + StringTable.bst(-1928049659) + groupText + StringTable.bst(-1927906397)
                sourceTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                ' _currentIndex is the counter of many loops in this method, zero-based here and
                ' one-based elsewhere. Each For resets it, so no loop may rely on the value an
                ' earlier loop left behind.
                For _currentIndex = 0 To sourceTable.Rows.Count - 1
                    statsRow = statsTable.NewRow()
                    ' groupText is an Object holding digits, so the late-bound comparison with 10
                    ' is numeric. "9" takes the first prefix and "12" the second, and both then
                    ' pass through the same String.Format template.
                    If groupText < 10 Then
                        statsRow(StringTable.bst(-1927949685)) = StringTable.bst(-1928049623) & String.Format(StringTable.bst(-1927950128), groupText)
                    Else
                        statsRow(StringTable.bst(-1927949685)) = StringTable.bst(-1927975722) & String.Format(StringTable.bst(-1927950128), groupText)
                    End If
                    ' The second column gets the same constant in every row.
                    statsRow(StringTable.bst(-1928048803)) = StringTable.bst(-1927983766)
                    ' Source columns 0 to 3 are copied as they come. The ratio column is column 2
                    ' divided by column 3 of the same row; for example, 6 and 4 give 1.5.
                    statsRow(StringTable.bst(-1927820605)) = sourceTable.Rows(_currentIndex)(0)
                    statsRow(StringTable.bst(-1927949665)) = sourceTable.Rows(_currentIndex)(1)
                    statsRow(StringTable.bst(-1927949657)) = sourceTable.Rows(_currentIndex)(2)
                    statsRow(StringTable.bst(-1927981483)) = sourceTable.Rows(_currentIndex)(3)
                    statsRow(StringTable.bst(-1927896342)) = sourceTable.Rows(_currentIndex)(2) / sourceTable.Rows(_currentIndex)(3)
                    statsTable.Rows.Add(statsRow)
                Next
            Next

            statsTableName = StringTable.bst(-1927998975)
            ' SaveTable stores the filled in-memory table in the database under the name dropped
            ' above.
            DataTools.SaveTable(statsTable, statsTableName)

            ' ErrorCode is read after the save. Any value other than 45 drops the table named by
            ' Paths(1), the same table whose existence later decides whether group headings get a
            ' new partition value.
            If DataTools.ErrorCode <> 45 Then
                DataTools.DropTable(Paths(1))
            End If

            DataTools.CurrentCommand = StringTable.bst(-1928020724)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1928027449)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' Label rebuilding, the count checks and the partition query run only when ErrorCode
            ' is neither 45 nor 1431. The value 1431 also suppresses the header statistics and the
            ' per-group sections further down.
            If DataTools.ErrorCode <> 45 Then
                If DataTools.ErrorCode <> 1431 Then
                    ' The table is dropped and a fixed command is run before the label table is
                    ' rebuilt, one row per group, and saved under this same name.
                    tableName = StringTable.bst(-1927926511)
                    DataTools.DropTable(tableName)
                    DataTools.CurrentCommand = StringTable.bst(-1928027647)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    labelTable = New DataTable
                    labelTable.Columns.Add(StringTable.bst(-1927842226))
                    labelTable.Columns.Add(StringTable.bst(-1928027181))

                    For _currentIndex = 1 To DataTools.dpb
                        labelRow = labelTable.NewRow()
                        ' Groups below 10 get a fixed prefix before their digits, and the rest use
                        ' the digits alone: 4 gives the prefix & "4", and 11 gives "11". The same
                        ' rule builds indexSuffix wherever it appears below.
                        If _currentIndex < 10 Then
                            indexSuffix = StringTable.bst(-1927862557) & Format(Trim(Str(_currentIndex)), "")
                        Else
                            indexSuffix = Format(Trim(Str(_currentIndex)), "")
                        End If
                        ' Column one joins a fixed piece to the suffix. Column two takes the
                        ' scalar returned by a query that embeds the same suffix.
                        labelRow(StringTable.bst(-1927842226)) = StringTable.bst(-1927923032) & indexSuffix
                        DataTools.CurrentCommand = StringTable.bst(-1928027154) + indexSuffix + StringTable.bst(-1927843274)
                        ' Reset before each call so that, if ExecuteScalar leaves it untouched,
                        ' the row gets an empty string and not the previous group's label.
                        labelValue = ""
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, labelValue)
                        labelRow(StringTable.bst(-1928027181)) = labelValue
                        labelTable.Rows.Add(labelRow)
                    Next

                    labelTableName = StringTable.bst(-1927926511)
                    DataTools.SaveTable(labelTable, labelTableName)

                    ' The count read here is compared with dpb. A result below dpb causes the
                    ' whole label table to be rebuilt from a second query.
                    DataTools.CurrentCommand = StringTable.bst(-1927931219)
                    ' Zeroed so that, if the call leaves it unchanged, groupCount is 0, which is
                    ' below any positive dpb and so triggers the rebuild.
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    groupCount = CInt(DataTools.ScalarResult)

                    If groupCount < DataTools.dpb Then
                        ' This drop uses Paths(1), then reruns the same fixed command that
                        ' preceded the first label build.
                        DataTools.DropTable(Paths(1))
                        DataTools.CurrentCommand = StringTable.bst(-1928027647)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        extraLabelTable = New DataTable
                        extraLabelTable.Columns.Add(StringTable.bst(-1927842226))
                        extraLabelTable.Columns.Add(StringTable.bst(-1928027181))

                        ' Same shape as the first label loop; only the query's leading and
                        ' trailing pieces differ.
                        For _currentIndex = 1 To DataTools.dpb
                            extraLabelRow = extraLabelTable.NewRow()
                            If _currentIndex < 10 Then
                                indexSuffix = StringTable.bst(-1927862557) & Format(Trim(Str(_currentIndex)), "")
                            Else
                                indexSuffix = Format(Trim(Str(_currentIndex)), "")
                            End If
                            extraLabelRow(StringTable.bst(-1927842226)) = StringTable.bst(-1927923032) & indexSuffix
                            DataTools.CurrentCommand = StringTable.bst(-1928027961) + indexSuffix + StringTable.bst(-1927866227)
                            extraLabelValue = ""
                            DataTools.ExecuteScalar(DataTools.CurrentCommand, extraLabelValue)
                            extraLabelRow(StringTable.bst(-1928027181)) = extraLabelValue
                            extraLabelTable.Rows.Add(extraLabelRow)
                        Next

                        ' Saved under the same name as the first label table built above.
                        extraLabelTableName = StringTable.bst(-1927926511)
                        DataTools.SaveTable(extraLabelTable, extraLabelTableName)
                    End If

                    ' A positive partition count leads to a second scalar query, whose result goes
                    ' into partitionRows.
                    DataTools.CurrentCommand = StringTable.bst(-1928028044)
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    partitionCount = CInt(DataTools.ScalarResult)

                    If partitionCount > 0 Then
                        DataTools.CurrentCommand = StringTable.bst(-1928021504)
                        DataTools.ScalarResult = 0
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                        partitionRows = CInt(DataTools.ScalarResult)
                        hasPartition = 1
                    End If
                End If
            End If

            ' segmentCount is read after a fixed command and is the denominator for every group
            ' percentage in the group listing.
            DataTools.CurrentCommand = StringTable.bst(-1928027759)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927937294)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            segmentCount = CInt(DataTools.ScalarResult)

            ' dpb is inserted five times, trimmed of Str's leading space each time. Column 1 of
            ' each result row is the count printed for one group.
            DataTools.CurrentCommand = StringTable.bst(-1928027846) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928026396) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928026489) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928026472) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928026532) & Trim(Str(DataTools.dpb)) & ""
            groupTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            groupRowCount = groupTable.Rows.Count

            ' totalUnits is the denominator of the header percentage and is reset to 0 before the
            ' scalar is read into it.
            DataTools.CurrentCommand = StringTable.bst(-1928037924)
            totalUnits = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, totalUnits)

            ' The default file name is the license key, a fixed piece, the group count and further
            ' fixed pieces.
            baseName = licenseCopy & StringTable.bst(-1928026503) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1927914352)
            defaultFileName = baseName
            defaultFileName = baseName & StringTable.bst(-1927913316)

            ' Filter, title and initial folder come from shared settings, so both routes offer the
            ' same dialog apart from the suggested name.
            saveDialog = New SaveFileDialog()
            saveDialog.FileName = defaultFileName
            saveDialog.Filter = StringTable.bst(-1927912291)
            saveDialog.Title = StringTable.bst(-1927912268)
            saveDialog.InitialDirectory = DataTools.InitialDirectory

            ' Or evaluates both operands, but ShowDialog sits on the left and so always runs
            ' first. A cancel or an empty name just closes the progress form, and no file is
            ' written.
            If saveDialog.ShowDialog() <> DialogResult.OK Or saveDialog.FileName = "" Then
                My.Forms.ProgressForm.Close()
            Else
                ' The writer opens in append mode, so an existing file at the chosen path is
                ' deleted first. Otherwise the new report would be added after the old one.
                fileNameCopy = saveDialog.FileName
                DataTools.DeleteFileIfExists(fileNameCopy)

                ' Using disposes the writer even if a query throws midway, which releases the
                ' file.
                Using writer As New StreamWriter(saveDialog.FileName, True)
                    writer.WriteLine(StringTable.bst(-1927913312))
                    writer.WriteLine(StringTable.bst(-1927914330))
                    writer.WriteLine(StringTable.bst(-1927887030) & licenseText & StringTable.bst(-1928026612))
                    writer.WriteLine(StringTable.bst(-1927914015))

                    ' ErrorCode 1431 skips the date line, the header statistics and the group
                    ' listing, leaving only the title block above.
                    If DataTools.ErrorCode <> 1431 Then
                        writer.WriteLine(StringTable.bst(-1927913093) & Today & StringTable.bst(-1927824847) & TimeOfDay)
                        writer.WriteLine(StringTable.bst(-1927913175))
                        writer.WriteLine(StringTable.bst(-1927913175))
                        ' Percentage of units is segmentCount / totalUnits * 100, rounded by the
                        ' format string, parsed back with CDbl and printed with Str, which always
                        ' uses a period and leads with a space. For example, 45 of 300 prints "
                        ' 15".
                        writer.WriteLine(StringTable.bst(-1928026578) & Str(segmentCount) & StringTable.bst(-1928026115) & Str(CDbl(Format(segmentCount / totalUnits * 100, StringTable.bst(-1928057557)))) & StringTable.bst(-1928026233) & Str(totalUnits) & StringTable.bst(-1927847559))
                        writer.WriteLine(StringTable.bst(-1927914015))
                        writer.WriteLine(StringTable.bst(-1928010350))
                        writer.WriteLine(StringTable.bst(-1927914015))
                        writer.WriteLine(StringTable.bst(-1927915890))
                        writer.WriteLine(StringTable.bst(-1927887058))

                        ' One line per groupTable row, numbered from 1 while rows are read from
                        ' index 0. A row holding 30 with segmentCount 120 prints 30 and a share of
                        ' 25.
                        For _currentIndex = 1 To groupRowCount
                            writer.WriteLine(DataTools.Messages(266) & Str(_currentIndex) & StringTable.bst(-1928026213) & Str(groupTable.Rows(_currentIndex - 1)(1)) & StringTable.bst(-1928026303) & Str(CDbl(Format(groupTable.Rows(_currentIndex - 1)(1) / segmentCount * 100, StringTable.bst(-1928057557)))) & StringTable.bst(-1928026254))
                        Next

                        writer.WriteLine(StringTable.bst(-1927917955))
                        writer.WriteLine(StringTable.bst(-1927916393))
                        writer.WriteLine(StringTable.bst(-1927914015))

                        ' The score block is written only when its table exists. The scalar query
                        ' embeds dpb directly through &, which adds no leading space, unlike Str.
                        hasScores = 0
                        tableName = StringTable.bst(-1927840474)
                        If DataTools.TableExists(tableName) Then
                            hasScores = 1
                        End If

                        If hasScores = 1 Then
                            writer.WriteLine(StringTable.bst(-1928026350))
                            DataTools.CurrentCommand = StringTable.bst(-1928026904) & DataTools.dpb & StringTable.bst(-1927816488)
                            DataTools.dog = 0
                            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.dog)
                            ' The scalar lands in the shared DataTools.dog, is formatted, and has
                            ' one fixed substring replaced by another before it is written.
                            writer.WriteLine(Replace(Format(DataTools.dog, StringTable.bst(-1927840687)), StringTable.bst(-1927843413), StringTable.bst(-1927843405)))
                            writer.WriteLine(StringTable.bst(-1927914015))
                        End If

                        ' When dpx is 5, four more fixed lines are written here. The same setting
                        ' enables the passage section after the group loop.
                        If DataTools.dpx = 5 Then
                            writer.WriteLine(StringTable.bst(-1928027064))
                            writer.WriteLine(StringTable.bst(-1927914015))
                            writer.WriteLine(StringTable.bst(-1928027104))
                            writer.WriteLine(StringTable.bst(-1927914015))
                        End If
                    End If

                    ' The per-group loop. currentNo is joined with &, giving "3" with no leading
                    ' space, whereas Str(3) would give " 3".
                    For _currentIndex = 1 To DataTools.dpb
                        currentNo = _currentIndex
                        DataTools.CurrentCommand = StringTable.bst(-1928026737) & currentNo & StringTable.bst(-1927816488)
                        DataTools.ScalarResult = 0
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                        ' chiValue keeps the scalar as an Object, so the later comparison with
                        ' 3.84 is late-bound.
                        chiValue = DataTools.ScalarResult

                        hasTable = 0
                        ' Paths(1) may have been dropped earlier in this method. When it is
                        ' absent, no partition query runs and the heading reuses lastValue as it
                        ' stands.
                        If DataTools.TableExists(Paths(1)) Then
                            hasTable = 1
                        End If

                        If hasTable = 1 Then
                            DataTools.CurrentCommand = StringTable.bst(-1928021504)
                            headerTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                            ' The caption of the header query's first column picks one of two
                            ' query shapes for the group's partition table.
                            firstCaption = headerTable.Columns(0).Caption
                            If _currentIndex < 10 Then
                                indexSuffix = StringTable.bst(-1927862557) & Format(Trim(Str(_currentIndex)), "")
                            Else
                                indexSuffix = Format(Trim(Str(_currentIndex)), "")
                            End If
                            If firstCaption = StringTable.bst(-1927842226) Then
                                DataTools.CurrentCommand = StringTable.bst(-1928026781) + indexSuffix + StringTable.bst(-1928025404)
                            Else
                                DataTools.CurrentCommand = StringTable.bst(-1928025375) + indexSuffix + StringTable.bst(-1927842978)
                            End If
                            partitionTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                            lastRow = partitionTable.Rows.Count - 1
                            ' Only column 1 of the last row is kept, as the value shown in this
                            ' group's heading.
                            lastValue = partitionTable.Rows(CInt(lastRow))(1)
                        End If

                        ' With ErrorCode 1431, the group loop still runs its scalar and partition
                        ' queries but writes nothing.
                        If DataTools.ErrorCode <> 1431 Then
                            writer.WriteLine(StringTable.bst(-1927913175))
                            ' Str gives the group number its leading space, e.g. " 3", and the
                            ' partition value is upper-cased.
                            writer.WriteLine(StringTable.bst(-1928025413) & Str(_currentIndex) & StringTable.bst(-1928025492) & UCase(lastValue) & StringTable.bst(-1928025585))
                            writer.WriteLine(StringTable.bst(-1927914015))

                            ' Threshold on the group's scalar: a value of 3.84 or more writes both
                            ' detail tables. For example, 3.84 itself qualifies, while 3.83 writes
                            ' only the two fixed lines of the Else branch.
                            If chiValue >= 3.84 Then
                                writer.WriteLine(StringTable.bst(-1927915890))
                                writer.WriteLine(StringTable.bst(-1928025568))
                                writer.WriteLine(StringTable.bst(-1927919487))
                                If _currentIndex < 10 Then
                                    indexSuffix = StringTable.bst(-1927862557) & Format(Trim(Str(_currentIndex)), "")
                                Else
                                    indexSuffix = Format(Trim(Str(_currentIndex)), "")
                                End If
                                ' Columns 2 to 5 of the specific table are written one cell per
                                ' line, with columns 0 and 1 left out. Each row is closed by a
                                ' fixed line.
                                DataTools.CurrentCommand = StringTable.bst(-1928025185) + indexSuffix + StringTable.bst(-1928025297)
                                specificTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                                rowCount = specificTable.Rows.Count

                                For rowNo = 1 To rowCount
                                    For colNo = 2 To 5
                                        ' A cell containing the marker substring is parsed with
                                        ' CDbl and rewritten by Str, so its number comes out with
                                        ' a period and a leading space whatever the current
                                        ' culture. Other cells are written trimmed and otherwise
                                        ' unchanged.
                                        If InStr(1, CStr(specificTable.Rows(rowNo - 1)(colNo)), StringTable.bst(-1927843413)) > 0 Then
                                            writer.WriteLine(StringTable.bst(-1927917892) & Str(CDbl(Trim(CStr(specificTable.Rows(rowNo - 1)(colNo))))) & StringTable.bst(-1927915605))
                                        Else
                                            writer.WriteLine(StringTable.bst(-1927917892) & Trim(CStr(specificTable.Rows(rowNo - 1)(colNo))) & StringTable.bst(-1927915605))
                                        End If
                                    Next
                                    writer.WriteLine(StringTable.bst(-1927917971))
                                Next

                                ' Fixed closing lines end the specific table before the term table
                                ' starts.
                                writer.WriteLine(StringTable.bst(-1927917955))
                                writer.WriteLine(StringTable.bst(-1927916393))
                                writer.WriteLine(StringTable.bst(-1927914015))
                                writer.WriteLine(StringTable.bst(-1927914015))

                                If _currentIndex < 10 Then
                                    indexSuffix = StringTable.bst(-1927862557) & Format(Trim(Str(_currentIndex)), "")
                                Else
                                    indexSuffix = Format(Trim(Str(_currentIndex)), "")
                                End If
                                ' The term query embeds the padded suffix once, dpb twice and the
                                ' unpadded group number once. All four of its columns, 0 to 3, are
                                ' written.
                                DataTools.CurrentCommand = StringTable.bst(-1928025902) + indexSuffix + StringTable.bst(-1928025611) + Trim(Str(DataTools.dpb)) + StringTable.bst(-1928025763) + Trim(Str(DataTools.dpb)) + StringTable.bst(-1928056242) + Trim(Str(_currentIndex)) + StringTable.bst(-1928025733)
                                termTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                                termRowCount = termTable.Rows.Count

                                writer.WriteLine(StringTable.bst(-1927915890))
                                writer.WriteLine(StringTable.bst(-1928025811))
                                writer.WriteLine(StringTable.bst(-1927919487))

                                ' Same cell rule as the specific table: marker cells go through
                                ' CDbl and Str, and others are only trimmed.
                                For rowNo = 1 To termRowCount
                                    For colNo = 0 To 3
                                        If InStr(1, CStr(termTable.Rows(rowNo - 1)(colNo)), StringTable.bst(-1927843413)) > 0 Then
                                            writer.WriteLine(StringTable.bst(-1927917892) & Str(CDbl(Trim(CStr(termTable.Rows(rowNo - 1)(colNo))))) & StringTable.bst(-1927915605))
                                        Else
                                            writer.WriteLine(StringTable.bst(-1927917892) & Trim(CStr(termTable.Rows(rowNo - 1)(colNo))) & StringTable.bst(-1927915605))
                                        End If
                                    Next
                                    writer.WriteLine(StringTable.bst(-1927917971))
                                Next

                                writer.WriteLine(StringTable.bst(-1927917955))
                                writer.WriteLine(StringTable.bst(-1927916393))
                                writer.WriteLine(StringTable.bst(-1927914015))
                            Else
                                ' Below the threshold, the group gets fixed lines instead of
                                ' tables.
                                writer.WriteLine(StringTable.bst(-1928024512))
                                writer.WriteLine(StringTable.bst(-1927914015))
                            End If
                        End If
                    Next

                    ' ErrorCode 1431 forces dpx to 5, so the passage section below always runs in
                    ' that case. The change stays in DataTools after this method returns.
                    If DataTools.ErrorCode = 1431 Then
                        DataTools.dpx = 5
                    End If

                    If DataTools.dpx = 5 Then
                        writer.WriteLine(StringTable.bst(-1927913175))
                        ' Under 1431 the two lines inside this check are left out, but the other
                        ' fixed lines of the section header are still written.
                        If DataTools.ErrorCode <> 1431 Then
                            writer.WriteLine(StringTable.bst(-1928024524))
                            writer.WriteLine(StringTable.bst(-1927914015))
                        End If
                        writer.WriteLine(StringTable.bst(-1928024084))
                        writer.WriteLine(StringTable.bst(-1927913175))
                        writer.WriteLine(StringTable.bst(-1927914164))
                        writer.WriteLine(StringTable.bst(-1927913175))
                        writer.WriteLine(StringTable.bst(-1927914223))
                        writer.WriteLine(StringTable.bst(-1927913175))

                        ' BuildSummaryTable is called once, inside this branch only, after the
                        ' group sections and before any passage query.
                        BuildSummaryTable()

                        For _currentIndex = 1 To DataTools.dpb
                            writer.WriteLine(StringTable.bst(-1927913175))
                            writer.WriteLine(StringTable.bst(-1928025413) & Str(_currentIndex) & StringTable.bst(-1927914029))
                            writer.WriteLine(StringTable.bst(-1927914015))

                            currentNo = _currentIndex
                            ' A different scalar query from the one in the first group loop. It is
                            ' read through DataTools.dog, and the group number is again joined
                            ' with &, so it carries no space.
                            DataTools.CurrentCommand = StringTable.bst(-1928024248) & currentNo & StringTable.bst(-1927847559)
                            DataTools.dog = 0
                            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.dog)
                            chiValue = DataTools.dog

                            ' This tests a value read through ExecuteScalar into dog, not the ScalarResult value
                            ' tested in the earlier loop. The same 3.84 cut-off decides whether
                            ' passages are written for the group.
                            If chiValue >= 3.84 Then
                                ' By column, segmentTable rows supply a score formatted for
                                ' printing, a term id, a segment reference and the passage text.
                                DataTools.CurrentCommand = StringTable.bst(-1928024198) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928024846) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928056242) & Trim(Str(_currentIndex)) & StringTable.bst(-1928024964)
                                segmentTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                                For segmentNo = 0 To segmentTable.Rows.Count - 1
                                    termId = segmentTable.Rows(segmentNo)(1)
                                    ' termId is concatenated straight into the command. The rows
                                    ' returned give the names appended to termList.
                                    DataTools.CurrentCommand = StringTable.bst(-1927911544) & termId & ""
                                    lemmaTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                                    termCount = lemmaTable.Rows.Count

                                    ' With hasLemmas 1, term id 7 and two lemma rows, termList is
                                    ' the fixed start, then "7", then separator and name twice.
                                    ' With hasLemmas 0, the list starts empty.
                                    If hasLemmas = 1 Then
                                        termList = StringTable.bst(-1927921024) & Trim(CStr(termId))
                                    Else
                                        termList = ""
                                    End If

                                    For colNo = 1 To termCount
                                        termList = termList & StringTable.bst(-1927831721) & lemmaTable.Rows(colNo - 1)(StringTable.bst(-1927820605)).ToString()
                                    Next

                                    segmentRef = segmentTable.Rows(segmentNo)(2)
                                    segmentText = CStr(segmentTable.Rows(segmentNo)(3))

                                    writer.WriteLine(StringTable.bst(-1927921006) & termList & StringTable.bst(-1927920964))
                                    writer.WriteLine(StringTable.bst(-1927913175))
                                    ' Score line: column 0 formatted, with one fixed substring
                                    ' replaced by another, between fixed pieces.
                                    writer.WriteLine(StringTable.bst(-1927921085) & Replace(Format(segmentTable.Rows(segmentNo)(0), StringTable.bst(-1927834686)), StringTable.bst(-1927843413), StringTable.bst(-1927843405)) & StringTable.bst(-1927822137))
                                    writer.WriteLine(StringTable.bst(-1927913175))
                                    writer.WriteLine(StringTable.bst(-1927913175))

                                    ' groupCode follows the same below-10 prefix rule as
                                    ' indexSuffix, but without Format.
                                    segmentId = segmentRef
                                    If _currentIndex < 10 Then
                                        groupCode = StringTable.bst(-1927862557) & Trim(Str(_currentIndex))
                                    Else
                                        groupCode = Trim(Str(_currentIndex))
                                    End If
                                    ' The occurrence query returns the words to highlight for this
                                    ' group and segment. Column 0 is the word and column 1 the
                                    ' value compared with 3.84.
                                    DataTools.CurrentCommand = StringTable.bst(-1928025041) & groupCode & StringTable.bst(-1928024827) & segmentId & StringTable.bst(-1927885138)
                                    occurrenceTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                                    occurrenceTotal = occurrenceTable.Rows.Count

                                    ' For each word, every match is wrapped in an opening marker,
                                    ' chosen by whether column 1 is at least 3.84, and in a
                                    ' closing marker shared by both cases.
                                    For occurrenceNo = 1 To occurrenceTotal
                                        matchPos = 0
                                        ' Each search restarts one past the last match, in the
                                        ' text as changed by the splice, and the loop stops when
                                        ' InStr returns 0.
                                        Do
                                            ' Passage and word are both upper-cased and wrapped in
                                            ' the same delimiter, so matching ignores case and
                                            ' needs the delimiter on both sides. Mid then copies
                                            ' the word from segmentText in its original case. When
                                            ' the delimiter is one character long, position p in
                                            ' the padded passage is the word's own position p in
                                            ' segmentText.
                                            matchPos = InStr(matchPos + 1, StringTable.bst(-1927846139) & UCase(segmentText) & StringTable.bst(-1927846139), StringTable.bst(-1927846139) & UCase(occurrenceTable.Rows(occurrenceNo - 1)(0)) & StringTable.bst(-1927846139))
                                            If matchPos > 0 Then
                                                If occurrenceTable.Rows(occurrenceNo - 1)(1) >= 3.84 Then
                                                    ' Splice example: a 3-letter word at position 5
                                                    ' becomes Left(text, 4) & marker & Mid(text, 5, 3) &
                                                    ' closing marker & Mid(text, 8).
                                                    segmentText = Strings.Left(segmentText, matchPos - 1) & StringTable.bst(-1927911467) & Mid(segmentText, matchPos, Len(occurrenceTable.Rows(occurrenceNo - 1)(0))) & StringTable.bst(-1927911435) & Mid(segmentText, matchPos + Len(occurrenceTable.Rows(occurrenceNo - 1)(0)))
                                                Else
                                                    segmentText = Strings.Left(segmentText, matchPos - 1) & StringTable.bst(-1927953751) & Mid(segmentText, matchPos, Len(occurrenceTable.Rows(occurrenceNo - 1)(0))) & StringTable.bst(-1927911435) & Mid(segmentText, matchPos + Len(occurrenceTable.Rows(occurrenceNo - 1)(0)))
                                                End If
                                            End If
                                        Loop While matchPos <> 0
                                    Next

                                    ' Both query tables are disposed for each segment. segmentText
                                    ' then goes through DataTools.CleanText before being written.
                                    lemmaTable.Dispose()
                                    occurrenceTable.Dispose()
                                    DataTools.CleanText(segmentText)

                                    ' The passage sits between an opening fixed line and the same
                                    ' closing marker string used for each highlight.
                                    writer.WriteLine(StringTable.bst(-1927920802))
                                    writer.WriteLine(segmentText)
                                    writer.WriteLine(StringTable.bst(-1927911435))
                                    writer.WriteLine(StringTable.bst(-1927913175))
                                    writer.WriteLine(StringTable.bst(-1927913175))
                                Next

                                ' segmentTable is disposed only after all its rows have been
                                ' written.
                                segmentTable.Dispose()
                            End If
                        Next

                        ' The statistics table built at the start is dropped only here, so it
                        ' stays in the database when dpx is not 5.
                        tableName = StringTable.bst(-1927998975)
                        DataTools.DropTable(tableName)
                    End If

                    writer.WriteLine(StringTable.bst(-1927914015))
                    ' The writer is closed explicitly before Process.Start, so the file is
                    ' complete on disk when it is opened; the Using block then disposes it.
                    writer.WriteLine(StringTable.bst(-1927920770))
                    writer.Close()
                    FileClose(3)
                    My.Forms.ProgressForm.Close()
                    ' Process.Start hands the saved path to the system so the report opens in its
                    ' associated program.
                    Process.Start(saveDialog.FileName)
                End Using
            End If
        Else
            ' Legacy route: the same progress-form setup with its own title message.
            Cursor.Current = Cursors.WaitCursor
            My.Forms.ProgressForm.Text = DataTools.Messages(1059)
            My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(422)
            My.Forms.ProgressForm.TextLine2.Text = UCase(DataTools.Messages(219))
            My.Forms.ProgressForm.TextLine1.Visible = True
            My.Forms.ProgressForm.TextLine2.Visible = True
            My.Forms.ProgressForm.TextLine3.Visible = False
            My.Forms.ProgressForm.Choice1.Visible = False
            My.Forms.ProgressForm.Choice2.Visible = False
            My.Forms.ProgressForm.Choice3.Visible = False
            My.Forms.ProgressForm.OkChoice.Visible = False
            My.Forms.ProgressForm.BusyBar.Visible = True
            My.Forms.ProgressForm.Show()

            licenseText = DataTools.LicenseKey
            licenseCopy = DataTools.LicenseKey
            ' The default name differs from the other route only in its fixed middle piece.
            baseName = licenseCopy & StringTable.bst(-1928024797) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1927914352)
            defaultFileName = baseName & StringTable.bst(-1927913316)

            legacyDialog = New SaveFileDialog()
            legacyDialog.FileName = defaultFileName
            legacyDialog.Filter = StringTable.bst(-1927912291)
            legacyDialog.Title = StringTable.bst(-1927912268)
            legacyDialog.InitialDirectory = DataTools.InitialDirectory

            ' Cancelling here returns before any database change, because this route rebuilds its
            ' tables only after a file name is chosen.
            If legacyDialog.ShowDialog() <> DialogResult.OK Or legacyDialog.FileName = "" Then
                My.Forms.ProgressForm.Close()
            Else
                legacyFileNameCopy = legacyDialog.FileName
                DataTools.DeleteFileIfExists(legacyFileNameCopy)

                ' All database rebuilding on this route happens inside the Using block, so the
                ' report file stays open while the queries run.
                Using legacyWriter As New StreamWriter(legacyDialog.FileName, True)
                    ' The statistics rebuild matches the other route: drop, fixed command, seven
                    ' columns, one query per group, then save.
                    tableName = StringTable.bst(-1927998975)
                    DataTools.DropTable(tableName)
                    DataTools.CurrentCommand = StringTable.bst(-1928048702)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    legacyStatsTable = New DataTable
                    legacyStatsTable.Columns.Add(StringTable.bst(-1927949685))
                    legacyStatsTable.Columns.Add(StringTable.bst(-1928048803))
                    legacyStatsTable.Columns.Add(StringTable.bst(-1927820605))
                    legacyStatsTable.Columns.Add(StringTable.bst(-1927949665))
                    legacyStatsTable.Columns.Add(StringTable.bst(-1927949657))
                    legacyStatsTable.Columns.Add(StringTable.bst(-1927981483))
                    legacyStatsTable.Columns.Add(StringTable.bst(-1927896342))

                    For groupNo = 1 To DataTools.dpb
                        groupText = Trim(Str(groupNo))
                        DataTools.CurrentCommand = StringTable.bst(-1928048793) + groupText + StringTable.bst(-1928048872) + groupText + StringTable.bst(-1928049469) + groupText + StringTable.bst(-1928049659) + groupText + StringTable.bst(-1927906397)
                        legacySourceTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                        For _currentIndex = 0 To legacySourceTable.Rows.Count - 1
                            legacyStatsRow = legacyStatsTable.NewRow()
                            ' Late-bound numeric comparison of the digit string, as on the other
                            ' route.
                            If groupText < 10 Then
                                legacyStatsRow(StringTable.bst(-1927949685)) = StringTable.bst(-1928049623) & String.Format(StringTable.bst(-1927950128), groupText)
                            Else
                                legacyStatsRow(StringTable.bst(-1927949685)) = StringTable.bst(-1927975722) & String.Format(StringTable.bst(-1927950128), groupText)
                            End If
                            legacyStatsRow(StringTable.bst(-1928048803)) = StringTable.bst(-1927983766)
                            legacyStatsRow(StringTable.bst(-1927820605)) = legacySourceTable.Rows(_currentIndex)(0)
                            legacyStatsRow(StringTable.bst(-1927949665)) = legacySourceTable.Rows(_currentIndex)(1)
                            legacyStatsRow(StringTable.bst(-1927949657)) = legacySourceTable.Rows(_currentIndex)(2)
                            legacyStatsRow(StringTable.bst(-1927981483)) = legacySourceTable.Rows(_currentIndex)(3)
                            legacyStatsRow(StringTable.bst(-1927896342)) = legacySourceTable.Rows(_currentIndex)(2) / legacySourceTable.Rows(_currentIndex)(3)
                            legacyStatsTable.Rows.Add(legacyStatsRow)
                        Next
                    Next

                    legacyStatsTableName = StringTable.bst(-1927998975)
                    DataTools.SaveTable(legacyStatsTable, legacyStatsTableName)

                    ' Here the drop uses a named table instead of Paths(1), and the same name is
                    ' dropped again just below when ErrorCode is not 45.
                    If DataTools.ErrorCode <> 45 Then
                        tableName = StringTable.bst(-1928055731)
                        DataTools.DropTable(tableName)
                    End If

                    DataTools.CurrentCommand = StringTable.bst(-1928020724)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.bst(-1928027449)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    ' Only ErrorCode 45 is checked on this route; 1431 stops neither the label
                    ' rebuild nor the per-group sections.
                    If DataTools.ErrorCode <> 45 Then
                        tableName = StringTable.bst(-1928055731)
                        DataTools.DropTable(tableName)
                        DataTools.CurrentCommand = StringTable.bst(-1928024782)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        legacyLabelTable = New DataTable
                        legacyLabelTable.Columns.Add(StringTable.bst(-1927842226))
                        legacyLabelTable.Columns.Add(StringTable.bst(-1928027181))

                        For _currentIndex = 1 To DataTools.dpb
                            legacyLabelRow = legacyLabelTable.NewRow()
                            If _currentIndex < 10 Then
                                indexSuffix = StringTable.bst(-1927862557) & Format(Trim(Str(_currentIndex)), "")
                            Else
                                indexSuffix = Format(Trim(Str(_currentIndex)), "")
                            End If
                            legacyLabelRow(StringTable.bst(-1927842226)) = StringTable.bst(-1927923032) & indexSuffix
                            DataTools.CurrentCommand = StringTable.bst(-1928027154) + indexSuffix + StringTable.bst(-1927843274)
                            legacyLabelValue = ""
                            DataTools.ExecuteScalar(DataTools.CurrentCommand, legacyLabelValue)
                            legacyLabelRow(StringTable.bst(-1928027181)) = legacyLabelValue
                            legacyLabelTable.Rows.Add(legacyLabelRow)
                        Next

                        ' Saved under the same name that is checked for existence in the group
                        ' loop, so once it exists every group reads a partition value.
                        legacyLabelTableName = StringTable.bst(-1928055731)
                        DataTools.SaveTable(legacyLabelTable, legacyLabelTableName)

                        ' Count and partition queries use this route's own command keys but the
                        ' same rules: fewer than dpb rebuilds the labels, and a positive count
                        ' reads a second scalar.
                        DataTools.CurrentCommand = StringTable.bst(-1928031602)
                        DataTools.ScalarResult = 0
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                        groupCount = CInt(DataTools.ScalarResult)

                        If groupCount < DataTools.dpb Then
                            tableName = StringTable.bst(-1928055731)
                            DataTools.DropTable(tableName)
                            DataTools.CurrentCommand = StringTable.bst(-1928024782)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)

                            legacyExtraTable = New DataTable
                            legacyExtraTable.Columns.Add(StringTable.bst(-1927842226))
                            legacyExtraTable.Columns.Add(StringTable.bst(-1928027181))

                            For _currentIndex = 1 To DataTools.dpb
                                legacyExtraRow = legacyExtraTable.NewRow()
                                If _currentIndex < 10 Then
                                    indexSuffix = StringTable.bst(-1927862557) & Format(Trim(Str(_currentIndex)), "")
                                Else
                                    indexSuffix = Format(Trim(Str(_currentIndex)), "")
                                End If
                                legacyExtraRow(StringTable.bst(-1927842226)) = StringTable.bst(-1927923032) & indexSuffix
                                DataTools.CurrentCommand = StringTable.bst(-1928027961) + indexSuffix + StringTable.bst(-1927843274)
                                legacyExtraValue = ""
                                DataTools.ExecuteScalar(DataTools.CurrentCommand, legacyExtraValue)
                                legacyExtraRow(StringTable.bst(-1928027181)) = legacyExtraValue
                                legacyExtraTable.Rows.Add(legacyExtraRow)
                            Next

                            legacyExtraTableName = StringTable.bst(-1928055731)
                            DataTools.SaveTable(legacyExtraTable, legacyLabelTableName)
                        End If

                        DataTools.CurrentCommand = StringTable.bst(-1928031568)
                        DataTools.ScalarResult = 0
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                        partitionCount = CInt(DataTools.ScalarResult)

                        If partitionCount > 0 Then
                            DataTools.CurrentCommand = StringTable.bst(-1928031271)
                            DataTools.ScalarResult = 0
                            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                            partitionRows = CInt(DataTools.ScalarResult)
                            hasPartition = 1
                        End If
                    End If

                    ' segmentCount comes from a different query than on the other route and is the
                    ' only total printed in this header.
                    DataTools.CurrentCommand = StringTable.bst(-1928027759)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.bst(-1928050629)
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    segmentCount = CInt(DataTools.ScalarResult)

                    ' Here dpb is inserted four times. Column 1 of each row is printed with its
                    ' share of segmentCount.
                    DataTools.CurrentCommand = StringTable.bst(-1928050114) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928031349) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928026489) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928031312) & Trim(Str(DataTools.dpb)) & ""
                    legacyGroupTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                    groupRowCount = legacyGroupTable.Rows.Count

                    ' Header: title lines, date and time, license line and segment count. Unlike
                    ' the other route, no units total or percentage is written, and ErrorCode is
                    ' not consulted.
                    legacyWriter.WriteLine(StringTable.bst(-1927913312))
                    legacyWriter.WriteLine(StringTable.bst(-1928031376))
                    legacyWriter.WriteLine(StringTable.bst(-1927913175))
                    legacyWriter.WriteLine(StringTable.bst(-1927913093) & Today & StringTable.bst(-1927824847) & TimeOfDay)
                    legacyWriter.WriteLine(StringTable.bst(-1927914015))
                    legacyWriter.WriteLine(StringTable.bst(-1927887030) & licenseText & StringTable.bst(-1928026612))
                    legacyWriter.WriteLine(StringTable.bst(-1927914015))
                    legacyWriter.WriteLine(StringTable.bst(-1928031440) & Str(segmentCount) & StringTable.bst(-1927914029))
                    legacyWriter.WriteLine(StringTable.bst(-1927914015))
                    legacyWriter.WriteLine(StringTable.bst(-1927915890))
                    legacyWriter.WriteLine(StringTable.bst(-1927887058))

                    For _currentIndex = 1 To groupRowCount
                        ' Percentages are computed as on the other route: count / segmentCount *
                        ' 100, rounded via the format string and printed by Str.
                        legacyWriter.WriteLine(DataTools.Messages(266) & Str(_currentIndex) & StringTable.bst(-1928026213) & Str(legacyGroupTable.Rows(_currentIndex - 1)(1)) & StringTable.bst(-1928026303) & Str(CDbl(Format(legacyGroupTable.Rows(_currentIndex - 1)(1) / segmentCount * 100, StringTable.bst(-1928057557)))) & StringTable.bst(-1928026254))
                    Next

                    legacyWriter.WriteLine(StringTable.bst(-1927917955))
                    legacyWriter.WriteLine(StringTable.bst(-1927916393))

                    ' hasTable is reused here for the score table's existence, before it is reused
                    ' again for each group.
                    hasTable = 0
                    tableName = StringTable.bst(-1927840474)
                    If DataTools.TableExists(tableName) Then
                        hasTable = 1
                    End If

                    If hasTable = 1 Then
                        legacyWriter.WriteLine(StringTable.bst(-1927914015))
                        legacyWriter.WriteLine(StringTable.bst(-1928032020))
                        ' Same score query and formatting as the other route, without the fixed
                        ' line that route writes after the score.
                        DataTools.CurrentCommand = StringTable.bst(-1928026904) & DataTools.dpb & StringTable.bst(-1927816488)
                        DataTools.dog = 0
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.dog)
                        legacyWriter.WriteLine(Replace(Format(DataTools.dog, StringTable.bst(-1927840687)), StringTable.bst(-1927843413), StringTable.bst(-1927843405)))
                    End If

                    legacyWriter.WriteLine(StringTable.bst(-1927914015))
                    legacyWriter.WriteLine(StringTable.bst(-1928032069))
                    legacyWriter.WriteLine(StringTable.bst(-1927914015))

                    ' Every group gets a heading and both detail tables; this route has no 3.84
                    ' threshold and no passage section.
                    For _currentIndex = 1 To DataTools.dpb
                        legacyWriter.WriteLine(StringTable.bst(-1927913175))

                        hasTable = 0
                        ' Existence of the label table saved above decides whether a partition
                        ' value is read. Without it, headings reuse lastValue as it stands.
                        tableName = StringTable.bst(-1928055731)
                        If DataTools.TableExists(tableName) Then
                            hasTable = 1
                        End If

                        If hasTable = 1 Then
                            DataTools.CurrentCommand = StringTable.bst(-1928031271)
                            legacyHeaderTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                            ' The first-column caption picks between two query shapes, as on the
                            ' other route but with different command keys.
                            firstCaption = legacyHeaderTable.Columns(0).Caption
                            If _currentIndex < 10 Then
                                indexSuffix = StringTable.bst(-1927862557) & Format(Trim(Str(_currentIndex)), "")
                            Else
                                indexSuffix = Format(Trim(Str(_currentIndex)), "")
                            End If
                            If firstCaption = StringTable.bst(-1927842226) Then
                                DataTools.CurrentCommand = StringTable.bst(-1928032247) + indexSuffix + StringTable.bst(-1928031768)
                            Else
                                DataTools.CurrentCommand = StringTable.bst(-1928031849) + indexSuffix + StringTable.bst(-1928031881)
                            End If
                            legacyPartitionTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                            legacyLastRow = legacyPartitionTable.Rows.Count - 1
                            lastValue = legacyPartitionTable.Rows(CInt(legacyLastRow))(1)
                        End If

                        legacyWriter.WriteLine(StringTable.bst(-1928025413) & Str(_currentIndex) & StringTable.bst(-1928025492) & UCase(lastValue) & StringTable.bst(-1928025585))
                        legacyWriter.WriteLine(StringTable.bst(-1927914015))
                        legacyWriter.WriteLine(StringTable.bst(-1927915890))
                        legacyWriter.WriteLine(StringTable.bst(-1928025568))
                        legacyWriter.WriteLine(StringTable.bst(-1927919487))

                        If _currentIndex < 10 Then
                            indexSuffix = StringTable.bst(-1927862557) & Format(Trim(Str(_currentIndex)), "")
                        Else
                            indexSuffix = Format(Trim(Str(_currentIndex)), "")
                        End If
                        ' Same specific-table query and cell rule as the other route: columns 2 to
                        ' 5, with marker cells passed through CDbl and Str.
                        DataTools.CurrentCommand = StringTable.bst(-1928025185) + indexSuffix + StringTable.bst(-1928025297)
                        legacySpecificTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                        rowCount = legacySpecificTable.Rows.Count

                        For rowNo = 1 To rowCount
                            For colNo = 2 To 5
                                If InStr(1, CStr(legacySpecificTable.Rows(rowNo - 1)(colNo)), StringTable.bst(-1927843413)) > 0 Then
                                    legacyWriter.WriteLine(StringTable.bst(-1927917892) & Str(CDbl(Trim(CStr(legacySpecificTable.Rows(rowNo - 1)(colNo))))) & StringTable.bst(-1927915605))
                                Else
                                    legacyWriter.WriteLine(StringTable.bst(-1927917892) & Trim(CStr(legacySpecificTable.Rows(rowNo - 1)(colNo))) & StringTable.bst(-1927915605))
                                End If
                            Next
                            legacyWriter.WriteLine(StringTable.bst(-1927917971))
                        Next

                        legacyWriter.WriteLine(StringTable.bst(-1927917955))
                        legacyWriter.WriteLine(StringTable.bst(-1927916393))
                        legacyWriter.WriteLine(StringTable.bst(-1927914015))

                        If _currentIndex < 10 Then
                            indexSuffix = StringTable.bst(-1927862557) & Format(Trim(Str(_currentIndex)), "")
                        Else
                            indexSuffix = Format(Trim(Str(_currentIndex)), "")
                        End If
                        ' The term query differs from the other route only in its fixed pieces;
                        ' dpb and the group number are spliced in at the same places.
                        DataTools.CurrentCommand = StringTable.bst(-1928031969) + indexSuffix + StringTable.bst(-1928030657) + Trim(Str(DataTools.dpb)) + StringTable.bst(-1928030303) + Trim(Str(DataTools.dpb)) + StringTable.bst(-1928056242) + Trim(Str(_currentIndex)) + StringTable.bst(-1928025733)
                        legacyTermTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                        termRowCount = legacyTermTable.Rows.Count

                        legacyWriter.WriteLine(StringTable.bst(-1927915890))
                        legacyWriter.WriteLine(StringTable.bst(-1928025811))
                        legacyWriter.WriteLine(StringTable.bst(-1927919487))

                        For rowNo = 1 To termRowCount
                            For colNo = 0 To 3
                                If InStr(1, CStr(legacyTermTable.Rows(rowNo - 1)(colNo)), StringTable.bst(-1927843413)) > 0 Then
                                    legacyWriter.WriteLine(StringTable.bst(-1927917892) & Str(CDbl(Trim(CStr(legacyTermTable.Rows(rowNo - 1)(colNo))))) & StringTable.bst(-1927915605))
                                Else
                                    legacyWriter.WriteLine(StringTable.bst(-1927917892) & Trim(CStr(legacyTermTable.Rows(rowNo - 1)(colNo))) & StringTable.bst(-1927915605))
                                End If
                            Next
                            legacyWriter.WriteLine(StringTable.bst(-1927917971))
                        Next

                        legacyWriter.WriteLine(StringTable.bst(-1927917955))
                        legacyWriter.WriteLine(StringTable.bst(-1927916393))
                        legacyWriter.WriteLine(StringTable.bst(-1927914015))
                    Next

                    ' The closing line is written inside the Using block, and the writer is
                    ' flushed and the file closed when the block ends.
                    legacyWriter.WriteLine(StringTable.bst(-1927920770))
                End Using

                ' The form closes after the Using block, so Process.Start opens a file the writer
                ' has already closed.
                My.Forms.ProgressForm.Close()
                Process.Start(legacyDialog.FileName)
            End If
        End If
    End Sub

End Class
