' Builds a text report by running a fixed series of database commands through the shared DataTools
' helpers, then appending results for each group to a file the user picks. Control runs through a
' staging pass: it fills a position table in memory, exports it, runs commands, checks row counts
' and derives ropt and relcont. A save dialog follows, then a loop that writes each group's header
' and a marked-up sequence. Unless the comparison box holds Messages(803), the whole pass repeats
' after LanguageCodes(10) switches to the other file extension. Every command goes through the
' shared DataTools.CurrentCommand field, and scalar results come back through ScalarResult and
' SingleResult, so each result must be read before the next query overwrites it.
Imports System.IO

Partial Class AnalysisForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on ExitButton.Click and works synchronously on the UI thread. It can stop early in six
    ''' places: too few staged rows, relcont below 1 in either pass, a cancelled save dialog, or no
    ''' groups on the first pass. All but the cancelled dialog drop staging tables first.
    ''' </summary>
    Private Sub ExportReportClick(sender As Object, e As EventArgs) Handles ExitButton.Click
        Dim nome As String
        ' The wait cursor is set back to the default at 154, 303, 432 and 557.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim alpha As Single
        ' The same Messages(1298) test is repeated at 35, 66, 329 and 356, so the threshold and
        ' the command variants always follow one selection. The two thresholds are related by 1.96
        ' × 1.96 ≈ 3.84. An item whose value is 2.5 reaches the first marker at 280 under 1.96,
        ' but gets the second marker under 3.84.
        If GetSelIndiciBox.Text = DataTools.Messages(1298) Then
            alpha = 3.84
        Else : alpha = 1.96
        End If

        Dim BodyOfMacro As String

        ' This key is the same one passed to ExportTableToFile at 60, so the export always starts
        ' without a previous run's table.
        DataTools.DropTable(StringTable.GetString(-1927998975))

        Dim provenienza As String

        ' BodyOfMacro is fixed text. It is embedded in the first column of every exported row and
        ' formatted again at 61 for the command that follows the export.
        BodyOfMacro = StringTable.GetString(-1927862557)
        ' The staging table is dropped and then recreated by the next command. This order lets a
        ' rerun after a failed or aborted click start clean.
        DataTools.DropTable(StringTable.GetString(-1927942787))
        DataTools.CurrentCommand = StringTable.GetString(-1927942901)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' The six column keys must match the keys written in the loop at 48-53. A typo in either
        ' place would make the row assignment fail at run time.
        Dim dt_Ideogram_Position As New DataTable
        dt_Ideogram_Position.Columns.Add(StringTable.GetString(-1927949685))
        dt_Ideogram_Position.Columns.Add(StringTable.GetString(-1927820605))
        dt_Ideogram_Position.Columns.Add(StringTable.GetString(-1927949665))
        dt_Ideogram_Position.Columns.Add(StringTable.GetString(-1927949657))
        dt_Ideogram_Position.Columns.Add(StringTable.GetString(-1927981483))
        dt_Ideogram_Position.Columns.Add(StringTable.GetString(-1927896342))
        If GetSelIndiciBox.Text = DataTools.Messages(1298) Then
            ' LanguageCodes(10) is spliced in four times. The two branches share their first
            ' fragments and differ only in the last two.
            DataTools.CurrentCommand = StringTable.GetString(-1927949649) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949727) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949818) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949496) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949462)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927949649) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949727) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949818) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949548) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949514)
        End If

        ' The loop reads items 0 to 3 of each row, so this query must return at least four
        ' columns. An empty result adds no rows but still goes on to the export.
        Dim dtm_Ideogram_Position As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
        Dim dtr_Temp As DataRow

        For _rowIndex = 0 To dtm_Ideogram_Position.Rows.Count - 1

            dtr_Temp = dt_Ideogram_Position.NewRow

            ' Each row gets the same first value, because it depends only on BodyOfMacro and not
            ' on the row.
            dtr_Temp(StringTable.GetString(-1927949685)) = StringTable.GetString(-1927975722) & String.Format(StringTable.GetString(-1927950128), BodyOfMacro)
            dtr_Temp(StringTable.GetString(-1927820605)) = dtm_Ideogram_Position.Rows(_rowIndex)(0)
            ' Items 1 and 2 are stored as absolute values, but the ratio at 53 divides the raw
            ' item 2. The ratio therefore keeps its sign: item2 = -6 and item3 = 3 store 6 and -2.
            dtr_Temp(StringTable.GetString(-1927949665)) = Math.Abs(dtm_Ideogram_Position.Rows(_rowIndex).Item(1))
            dtr_Temp(StringTable.GetString(-1927949657)) = Math.Abs(dtm_Ideogram_Position.Rows(_rowIndex).Item(2))
            dtr_Temp(StringTable.GetString(-1927981483)) = dtm_Ideogram_Position.Rows(_rowIndex).Item(3)
            ' Item 2 and item 3 are Object values, so the division is late-bound and depends on
            ' their run-time types.
            dtr_Temp(StringTable.GetString(-1927896342)) = dtm_Ideogram_Position.Rows(_rowIndex).Item(2) / dtm_Ideogram_Position.Rows(_rowIndex).Item(3)

            dt_Ideogram_Position.Rows.Add(dtr_Temp)

        Next

        Dim tableName As String = StringTable.GetString(-1927998975)
        ' The in-memory table reaches the database only through this export. Later commands that
        ' read the position data rely on it having run first.
        DataTools.ExportTableToFile(dt_Ideogram_Position, tableName)
        Dim formattedMacro As Object = Format(BodyOfMacro, StringTable.GetString(-1927934913))
        DataTools.CurrentCommand = StringTable.GetString(-1927950117) + formattedMacro + StringTable.GetString(-1927837004)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.GetString(-1927869308))

        ' Two more commands finish building the counted set. They are chosen by the same index
        ' selection as alpha.
        If GetSelIndiciBox.Text = DataTools.Messages(1298) Then
            DataTools.CurrentCommand = StringTable.GetString(-1927950170) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927950332)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927950170) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949881)
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927925745)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' ScalarResult is reset to 0 before the call. If QueryCount does not write to the shared
        ' field, the test at 79 sees 0 instead of an older count.
        DataTools.CurrentCommand = StringTable.GetString(-1927949950)
        DataTools.ScalarResult = 0
        DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)

        ' At least three rows are required here, while the second pass at 369 needs only one. On
        ' failure three staging tables are dropped, ExitButton is disabled, and no file dialog is
        ' shown.
        If DataTools.ScalarResult < 3 Then
            MsgBox(StringTable.GetString(-1927949910))
            DataTools.DropTable(StringTable.GetString(-1927998975))
            DataTools.DropTable(StringTable.GetString(-1927942787))
            DataTools.DropTable(StringTable.GetString(-1927869308))

            ExitButton.Enabled = False
            Exit Sub
        End If

        DataTools.DropTable(StringTable.GetString(-1927809590))

        ' When LanguageCodes(1) matches the compared string, the grid selection is stored in
        ' LanguageCodes(2) and the current extension in LanguageCodes(3). These are reused at 118,
        ' 376 and 398. LanguageCodes(3) keeps its value when LanguageCodes(10) is toggled at 308.
        If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927997814) Then
            DataTools.CurrentCommand = StringTable.GetString(-1927949987)
        Else
            DataTools.LanguageCodes(2) = GridComboBox.Text
            DataTools.LanguageCodes(3) = DataTools.LanguageCodes(10)
            DataTools.CurrentCommand = StringTable.GetString(-1927948752) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927949160)

        End If

        ' Whichever command was chosen runs here. The commands that follow, up to 113, build on
        ' its result in sequence, so their order must be kept.
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.GetString(-1927998884))

        DataTools.CurrentCommand = StringTable.GetString(-1927949299)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927948908)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927948987)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927948940)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' Uses the same LanguageCodes(1) test as 91, so the scalar query matches the table built
        ' there.
        If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927997814) Then
            DataTools.CurrentCommand = StringTable.GetString(-1927866905)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927947620) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927947746)
        End If

        Dim ropt As Integer
        DataTools.ScalarResult = 0
        ' ropt is an Integer, so a fractional ScalarResult is rounded on assignment.
        DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        ropt = DataTools.ScalarResult

        ' ropt is joined straight into the command text. Appending String.Empty adds nothing.
        DataTools.CurrentCommand = StringTable.GetString(-1927947326) & ropt & String.Empty
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927947271)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927947351)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927947472)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927948063)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927948125)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim relcont As Double
        DataTools.CurrentCommand = StringTable.GetString(-1927948196)
        DataTools.SingleResult = 0
        ' SingleResult is reset to 0 first, so a call that leaves it untouched produces 0 and
        ' takes the abort path at 148.
        DataTools.QuerySingle(DataTools.CurrentCommand, DataTools.SingleResult)

        relcont = DataTools.SingleResult

        ' The test is made on the value before the square root, so any value that continues gives
        ' a root of at least 1. For example, 4 becomes 2, while 0.5 aborts after five tables are
        ' dropped and a message is shown.
        If relcont < 1 Then
            DataTools.DropTable(StringTable.GetString(-1927998975))
            DataTools.DropTable(StringTable.GetString(-1927948249))
            DataTools.DropTable(StringTable.GetString(-1927948228))
            DataTools.DropTable(StringTable.GetString(-1927809590))
            DataTools.DropTable(StringTable.GetString(-1927998884))
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox(StringTable.GetString(-1927947832))
            Exit Sub
        Else
            relcont = Math.Sqrt(relcont)
        End If

        ' relcont goes through CStr and then Val before being joined into the command. With a
        ' period decimal separator, sqrt(2.25) = 1.5 is passed as 1.5.
        DataTools.CurrentCommand = StringTable.GetString(-1927947808) & Val(CStr(relcont)) & String.Empty
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927947873)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927947960)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1927998872))

        DataTools.CurrentCommand = StringTable.GetString(-1927947977)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' This count refreshes ScalarResult, but nothing after this point in the first pass reads
        ' it.
        DataTools.CurrentCommand = StringTable.GetString(-1927949950)
        DataTools.ScalarResult = 0
        DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)

        ' The suggested file name is built from LicenseKey, a fixed fragment, the current
        ' extension code and a suffix. The user can change it in the dialog.
        provenienza = DataTools.LicenseKey & StringTable.GetString(-1927842872) & DataTools.LanguageCodes(10)
        Dim FileBatch As String = provenienza & StringTable.GetString(-1927946658)
        Dim sfd As New SaveFileDialog()
        sfd.FileName = FileBatch
        sfd.Filter = StringTable.GetString(-1927912291)
        sfd.Title = StringTable.GetString(-1927912268)
        sfd.InitialDirectory = DataTools.InitialDirectory

        ' Cancelling the dialog or clearing the name leaves without writing. Staging tables
        ' created so far are not dropped on this path.
        If sfd.ShowDialog <> DialogResult.OK Or sfd.FileName = String.Empty Then
            Exit Sub
        End If

        Dim style As String = sfd.FileName
        ' The chosen path is checked before the writer opens it.
        DataTools.CheckOutputFile(style)
        ' The True argument opens the file in append mode, so an existing file keeps its content
        ' and this report is added after it. The Using block disposes the writer on every Exit Sub
        ' inside it, so lines written before an abort stay in the file.
        Using ideog As New StreamWriter(sfd.FileName, True)
            ideog.WriteLine(StringTable.GetString(-1927913312))
            ideog.WriteLine(StringTable.GetString(-1927946635))

            ideog.WriteLine(StringTable.GetString(-1927887030) & nome & StringTable.GetString(-1927850543) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927946303))
            ideog.WriteLine(StringTable.GetString(-1927913175))
            ideog.WriteLine(StringTable.GetString(-1927914015))
            ' Stamps the report with the local date and time when this line runs.
            ideog.WriteLine(StringTable.GetString(-1927913093) & Today & StringTable.GetString(-1927824847) & TimeOfDay)
            ideog.WriteLine(StringTable.GetString(-1927887058))
            ideog.WriteLine(StringTable.GetString(-1927914015))
            ideog.WriteLine(StringTable.GetString(-1927946258))

            ideog.WriteLine(StringTable.GetString(-1927913175))

            ideog.WriteLine(StringTable.GetString(-1927914164))
            ideog.WriteLine(StringTable.GetString(-1927913175))

            ideog.WriteLine(StringTable.GetString(-1927914223))
            ideog.WriteLine(StringTable.GetString(-1927913175))

            ideog.WriteLine(StringTable.GetString(-1927913175))

            ' bkt records once whether the table exists. Both group loops (249 and 499) use it to
            ' decide whether each label starts with the prefix and the trimmed Total.
            Dim bkt As Short
            bkt = 0
            If DataTools.TableExists(StringTable.GetString(-1927911672)) Then
                bkt = 1
            End If
            ' The same table is dropped before and after the group query at 227.
            DataTools.DropTable(StringTable.GetString(-1927946307))
            ' The grouping table is built from the trimmed grid selection and the current
            ' extension code.
            DataTools.CurrentCommand = StringTable.GetString(-1927946420) & Trim(GridComboBox.Text) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927947098)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1927947253)
            ' Each group row provides a value to format in column 0, a key for the label query in
            ' column 1, a group key in column 2 and the sequence text to mark in column 3.
            Dim dtm_Temp_2 As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)

            DataTools.DropTable(StringTable.GetString(-1927946307))

            ' With no groups, the header already written stays in the file. The same cleanup as at
            ' 79 then runs.
            If dtm_Temp_2.Rows.Count < 1 Then
                MsgBox(StringTable.GetString(-1927949910))
                DataTools.DropTable(StringTable.GetString(-1927998975))
                DataTools.DropTable(StringTable.GetString(-1927942787))
                DataTools.DropTable(StringTable.GetString(-1927869308))
                ExitButton.Enabled = False
                Exit Sub
            End If

            Dim Total, groupKey, ProchiAnn As Object
            Dim dtm_Temp, dtm_Temp_3 As DataTable
            Dim rkc, ni, ni2 As Integer
            Dim labels, provInseq As String

            For _rowIndex = 0 To dtm_Temp_2.Rows.Count - 1
                Total = dtm_Temp_2.Rows(_rowIndex)(1)
                ' Total is joined directly into the query text, so its text form decides which
                ' label rows come back.
                DataTools.CurrentCommand = StringTable.GetString(-1927911544) & Total & String.Empty
                dtm_Temp = DataTools.QueryTable(DataTools.CurrentCommand)
                rkc = dtm_Temp.Rows.Count
                If bkt = 1 Then
                    labels = StringTable.GetString(-1927921024) & Trim(Total)
                Else : labels = String.Empty
                End If

                ' Labels are appended one per returned row, in query order.
                For k As Integer = 0 To rkc - 1
                    labels = labels & StringTable.GetString(-1927886484) + dtm_Temp.Rows(k).Item(StringTable.GetString(-1927820605))

                Next
                groupKey = dtm_Temp_2.Rows(_rowIndex)(2)
                provInseq = dtm_Temp_2.Rows(_rowIndex)(3)

                ideog.WriteLine(StringTable.GetString(-1927921006) & labels & StringTable.GetString(-1927920964))
                ideog.WriteLine(StringTable.GetString(-1927913175))
                ' Replace with start 1 and count -1 replaces every occurrence of the fragment,
                ' comparing case-sensitively.
                ideog.WriteLine(StringTable.GetString(-1927921085) & Replace(Format(dtm_Temp_2.Rows(_rowIndex)(0), StringTable.GetString(-1927834686)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405), 1, -1, CompareMethod.Binary) & StringTable.GetString(-1927822137))
                ideog.WriteLine(StringTable.GetString(-1927913175))
                ideog.WriteLine(StringTable.GetString(-1927913175))
                ProchiAnn = groupKey

                ' Each returned row gives an item to find in column 0 and a value to compare with
                ' alpha in column 1.
                DataTools.CurrentCommand = StringTable.GetString(-1927946825) & ProchiAnn & StringTable.GetString(-1927885138)
                dtm_Temp_3 = DataTools.QueryTable(DataTools.CurrentCommand)

                ni = dtm_Temp_3.Rows.Count

                If ni > 0 Then
                    For i As Integer = 0 To ni - 1
                        ni2 = 0
                        Do
                            ni2 = ni2 + 1
                            ' Both strings are wrapped in the same delimiter, so only whole
                            ' delimited tokens match. The delimiter prepended to the sequence
                            ' shifts positions by exactly its own length, so ni2 is where the
                            ' token starts in provInseq. With a one-character delimiter D, the
                            ' sequence abDcd is searched as DabDcdD, and DcdD is found at 4, where
                            ' cd starts. UCase on both sides makes the match case-insensitive.
                            ni2 = InStr(ni2, StringTable.GetString(-1927846139) & UCase(provInseq) & StringTable.GetString(-1927846139), StringTable.GetString(-1927846139) & UCase(dtm_Temp_3.Rows(i)(0)) & StringTable.GetString(-1927846139))
                            If ni2 > 0 Then
                                If dtm_Temp_3.Rows(i).Item(1) >= alpha Then
                                    ' Items at or above alpha get one opening fragment and the
                                    ' rest get another. Both are closed with the same fragment.
                                    ' Mid copies the token from provInseq, so its original casing
                                    ' is kept.
                                    provInseq = Strings.Left(provInseq, ni2 - 1) & StringTable.GetString(-1927911467) & Mid(provInseq, ni2, Len(dtm_Temp_3.Rows(i)(0))) & StringTable.GetString(-1927911435) & Mid(provInseq, ni2 + Len(dtm_Temp_3.Rows(i)(0)))
                                Else
                                    provInseq = Strings.Left(provInseq, ni2 - 1) & StringTable.GetString(-1927953751) & Mid(provInseq, ni2, Len(dtm_Temp_3.Rows(i)(0))) & StringTable.GetString(-1927911435) & Mid(provInseq, ni2 + Len(dtm_Temp_3.Rows(i)(0)))
                                End If
                            End If
                        Loop While ni2 <> 0
                    Next

                    ' Normalization runs after every item has been marked, just before the
                    ' sequence is written.
                    DataTools.NormalizeText(provInseq)
                    ' Only groups with at least one item get a sequence block. Other groups get
                    ' just their label and value lines.
                    ideog.WriteLine(StringTable.GetString(-1927920802))
                    ideog.WriteLine(provInseq)
                    ideog.WriteLine(StringTable.GetString(-1927911435))
                    ideog.WriteLine(StringTable.GetString(-1927913175))
                    ideog.WriteLine(StringTable.GetString(-1927913175))
                End If

            Next _rowIndex

            ' Drops the staging tables from this pass before the optional second pass recreates
            ' them.
            DataTools.DropTable(StringTable.GetString(-1927998975))
            DataTools.DropTable(StringTable.GetString(-1927948249))
            DataTools.DropTable(StringTable.GetString(-1927948228))
            DataTools.DropTable(StringTable.GetString(-1927809590))

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default


            ' The second pass runs for any comparison selection other than Messages(803).
            If Not GetSelCompareBox.Text = DataTools.Messages(803) Then

                ' Toggles the extension code: FileExtensions(1) becomes (2), and anything else,
                ' including (2), becomes (1). The change stays in the shared DataTools state after
                ' the method returns.
                If DataTools.LanguageCodes(10) = DataTools.FileExtensions(1) Then
                    DataTools.LanguageCodes(10) = DataTools.FileExtensions(2)
                Else : DataTools.LanguageCodes(10) = DataTools.FileExtensions(1)
                End If

                ' Repeats the staging steps of 19-73 unchanged, now under the toggled
                ' LanguageCodes(10).
                DataTools.DropTable(StringTable.GetString(-1927998975))

                BodyOfMacro = StringTable.GetString(-1927862557)

                DataTools.DropTable(StringTable.GetString(-1927942787))
                DataTools.CurrentCommand = StringTable.GetString(-1927942901)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                ' A new table with the same six column keys. The export at 350 writes it under the
                ' same name as the first pass.
                Dim dt_Ideogram_Positio As New DataTable
                dt_Ideogram_Positio.Columns.Add(StringTable.GetString(-1927949685))
                dt_Ideogram_Positio.Columns.Add(StringTable.GetString(-1927820605))
                dt_Ideogram_Positio.Columns.Add(StringTable.GetString(-1927949665))
                dt_Ideogram_Positio.Columns.Add(StringTable.GetString(-1927949657))
                dt_Ideogram_Positio.Columns.Add(StringTable.GetString(-1927981483))
                dt_Ideogram_Positio.Columns.Add(StringTable.GetString(-1927896342))

                If GetSelIndiciBox.Text = DataTools.Messages(1298) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927949649) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949727) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949818) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949496) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949462)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927949649) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949727) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949818) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949548) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949514)
                End If

                Dim dtm_Ideogram_Positio As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)

                For _rowIndex = 0 To dtm_Ideogram_Positio.Rows.Count - 1
                    dtr_Temp = dt_Ideogram_Positio.NewRow

                    dtr_Temp(StringTable.GetString(-1927949685)) = StringTable.GetString(-1927975722) & String.Format(StringTable.GetString(-1927950128), BodyOfMacro)
                    dtr_Temp(StringTable.GetString(-1927820605)) = dtm_Ideogram_Positio.Rows(_rowIndex)(0)
                    dtr_Temp(StringTable.GetString(-1927949665)) = Math.Abs(dtm_Ideogram_Positio.Rows(_rowIndex).Item(1))
                    dtr_Temp(StringTable.GetString(-1927949657)) = Math.Abs(dtm_Ideogram_Positio.Rows(_rowIndex).Item(2))
                    dtr_Temp(StringTable.GetString(-1927981483)) = dtm_Ideogram_Positio.Rows(_rowIndex).Item(3)
                    dtr_Temp(StringTable.GetString(-1927896342)) = dtm_Ideogram_Positio.Rows(_rowIndex).Item(2) / dtm_Ideogram_Positio.Rows(_rowIndex).Item(3)
                    dt_Ideogram_Positio.Rows.Add(dtr_Temp)
                Next

                Dim tableName2 As String = StringTable.GetString(-1927998975)
                DataTools.ExportTableToFile(dt_Ideogram_Positio, tableName2)
                formattedMacro = Format(BodyOfMacro, StringTable.GetString(-1927934913))
                DataTools.CurrentCommand = StringTable.GetString(-1927950117) + formattedMacro + StringTable.GetString(-1927837004)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.DropTable(StringTable.GetString(-1927869308))

                If GetSelIndiciBox.Text = DataTools.Messages(1298) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927950170) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927950332)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927950170) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927949881)
                End If
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927925745)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetString(-1927949950)
                DataTools.ScalarResult = 0
                DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)

                ' With no rows here, the second section is skipped without a message, and only the
                ' footer at 560 is added.
                If DataTools.ScalarResult >= 1 Then

                    DataTools.DropTable(StringTable.GetString(-1927809590))

                    If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927997814) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927949987)
                    Else
                        ' The fragments differ from 96. LanguageCodes(2) and (3) are not
                        ' reassigned in this pass, so they still hold what was set at 94-95.
                        DataTools.CurrentCommand = StringTable.GetString(-1927953847) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927953628)

                    End If

                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.DropTable(StringTable.GetString(-1927998884))

                    DataTools.CurrentCommand = StringTable.GetString(-1927949299)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.GetString(-1927948908)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.GetString(-1927948987)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.GetString(-1927948940)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927997814) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927866905)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927947620) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927947746)
                    End If

                    DataTools.ScalarResult = 0
                    DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    ropt = DataTools.ScalarResult

                    DataTools.CurrentCommand = StringTable.GetString(-1927947326) & ropt & String.Empty
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.GetString(-1927947271)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927947351)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927947472)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927948063)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.GetString(-1927948125)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.GetString(-1927948196)
                    DataTools.SingleResult = 0
                    DataTools.QuerySingle(DataTools.CurrentCommand, DataTools.SingleResult)

                    relcont = DataTools.SingleResult

                    ' An abort here leaves the first section and nothing of the second in the
                    ' file. The footer and Process.Start are not reached.
                    If relcont < 1 Then
                        DataTools.DropTable(StringTable.GetString(-1927998975))
                        DataTools.DropTable(StringTable.GetString(-1927948249))
                        DataTools.DropTable(StringTable.GetString(-1927948228))
                        DataTools.DropTable(StringTable.GetString(-1927809590))
                        DataTools.DropTable(StringTable.GetString(-1927998884))
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        MsgBox(StringTable.GetString(-1927947832))
                        Exit Sub
                    Else
                        relcont = Math.Sqrt(relcont)
                    End If

                    DataTools.CurrentCommand = StringTable.GetString(-1927947808) & Val(CStr(relcont)) & String.Empty
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.GetString(-1927947873)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927947960)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.DropTable(StringTable.GetString(-1927998872))

                    DataTools.CurrentCommand = StringTable.GetString(-1927947977)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.GetString(-1927949950)
                    DataTools.ScalarResult = 0
                    DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)

                    ' nome is set here, so this second header carries the license key and the
                    ' toggled extension code.
                    nome = DataTools.LicenseKey
                    ideog.WriteLine(StringTable.GetString(-1927887030) & nome & StringTable.GetString(-1927850543) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927946303))

                    ideog.WriteLine(StringTable.GetString(-1927913175))
                    ideog.WriteLine(StringTable.GetString(-1927914015))
                    ideog.WriteLine(StringTable.GetString(-1927913093) & Today & StringTable.GetString(-1927824847) & TimeOfDay)
                    ideog.WriteLine(StringTable.GetString(-1927887058))
                    ideog.WriteLine(StringTable.GetString(-1927914015))

                    ideog.WriteLine(StringTable.GetString(-1927946258))

                    ideog.WriteLine(StringTable.GetString(-1927913175))

                    ideog.WriteLine(StringTable.GetString(-1927914164))

                    ideog.WriteLine(StringTable.GetString(-1927913175))

                    ideog.WriteLine(StringTable.GetString(-1927914223))

                    ideog.WriteLine(StringTable.GetString(-1927913175))

                    ideog.WriteLine(StringTable.GetString(-1927913175))

                    ' Rebuilds the grouping table under the toggled extension, with the same drop
                    ' before and after the query as in the first pass.
                    DataTools.DropTable(StringTable.GetString(-1927946307))
                    DataTools.CurrentCommand = StringTable.GetString(-1927946420) & Trim(GridComboBox.Text) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927947098)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.GetString(-1927947253)
                    dtm_Temp_2 = DataTools.QueryTable(DataTools.CurrentCommand)

                    DataTools.DropTable(StringTable.GetString(-1927946307))

                    ' Unlike the first pass, no groups here is not an abort. The two footer lines
                    ' are written, and the loop below runs zero times.
                    If dtm_Temp_2.Rows.Count < 1 Then
                        ideog.WriteLine(StringTable.GetString(-1927914015))
                        ideog.WriteLine(StringTable.GetString(-1927920770))
                    End If

                    ' Same group loop as 243-296. bkt still comes from the existence check at 216.
                    For _rowIndex = 0 To dtm_Temp_2.Rows.Count - 1
                        Total = dtm_Temp_2.Rows(_rowIndex)(1)
                        DataTools.CurrentCommand = StringTable.GetString(-1927911544) & Total & String.Empty
                        dtm_Temp = DataTools.QueryTable(DataTools.CurrentCommand)
                        rkc = dtm_Temp.Rows.Count

                        If bkt = 1 Then
                            labels = StringTable.GetString(-1927921024) & Trim(Total)
                        Else : labels = String.Empty
                        End If

                        For k As Integer = 0 To rkc - 1
                            labels = labels & StringTable.GetString(-1927886484) + dtm_Temp.Rows(k).Item(StringTable.GetString(-1927820605))
                        Next

                        groupKey = dtm_Temp_2.Rows(_rowIndex)(2)
                        provInseq = dtm_Temp_2.Rows(_rowIndex)(3)

                        ideog.WriteLine(StringTable.GetString(-1927921006) & labels & StringTable.GetString(-1927920964))

                        ideog.WriteLine(StringTable.GetString(-1927913175))

                        ideog.WriteLine(StringTable.GetString(-1927921085) & Replace(Format(dtm_Temp_2.Rows(_rowIndex)(0), StringTable.GetString(-1927834686)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405), 1, -1, CompareMethod.Binary) & StringTable.GetString(-1927822137))
                        ideog.WriteLine(StringTable.GetString(-1927913175))
                        ideog.WriteLine(StringTable.GetString(-1927913175))
                        ProchiAnn = groupKey

                        DataTools.CurrentCommand = StringTable.GetString(-1927946825) & ProchiAnn & StringTable.GetString(-1927885138)
                        ' The colon puts two statements on one line: the query and the row count
                        ' used at 523.
                        dtm_Temp_3 = DataTools.QueryTable(DataTools.CurrentCommand) : ni = dtm_Temp_3.Rows.Count

                        If ni > 0 Then
                            For i As Integer = 0 To ni - 1
                                ni2 = 0
                                Do
                                    ni2 = ni2 + 1
                                    ' Uses the same whole-token, case-insensitive search as 277,
                                    ' with the same position mapping back into provInseq.
                                    ni2 = InStr(ni2, StringTable.GetString(-1927846139) & UCase(provInseq) & StringTable.GetString(-1927846139), StringTable.GetString(-1927846139) & UCase(dtm_Temp_3.Rows(i)(0)) & StringTable.GetString(-1927846139))
                                    If ni2 > 0 Then
                                        If dtm_Temp_3.Rows(i).Item(1) >= alpha Then
                                            provInseq = Strings.Left(provInseq, ni2 - 1) & StringTable.GetString(-1927911467) & Mid(provInseq, ni2, Len(dtm_Temp_3.Rows(i)(0))) & StringTable.GetString(-1927911435) & Mid(provInseq, ni2 + Len(dtm_Temp_3.Rows(i)(0)))
                                        Else
                                            provInseq = Strings.Left(provInseq, ni2 - 1) & StringTable.GetString(-1927953751) & Mid(provInseq, ni2, Len(dtm_Temp_3.Rows(i)(0))) & StringTable.GetString(-1927911435) & Mid(provInseq, ni2 + Len(dtm_Temp_3.Rows(i)(0)))
                                        End If
                                    End If
                                Loop While ni2 <> 0

                            Next

                            DataTools.NormalizeText(provInseq)
                            ideog.WriteLine(StringTable.GetString(-1927920802))
                            ideog.WriteLine(provInseq)
                            ideog.WriteLine(StringTable.GetString(-1927911435))
                            ideog.WriteLine(StringTable.GetString(-1927913175))
                            ideog.WriteLine(StringTable.GetString(-1927913175))
                        End If

                    Next _rowIndex

                    ' Drops this pass's staging tables before the footer is written.
                    DataTools.DropTable(StringTable.GetString(-1927998975))
                    DataTools.DropTable(StringTable.GetString(-1927948249))
                    DataTools.DropTable(StringTable.GetString(-1927948228))
                    DataTools.DropTable(StringTable.GetString(-1927809590))

                End If

                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If

            ' Every path that reaches this point ends the file with these two lines, after one or
            ' two report sections.
            ideog.WriteLine(StringTable.GetString(-1927914015))
            ideog.WriteLine(StringTable.GetString(-1927920770))

            Process.Start(sfd.FileName)
        End Using
    End Sub
End Class
