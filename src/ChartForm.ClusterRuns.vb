' Runs the step started by Button04 and stores or reports its result. HandleActionClick shows
' ProgressForm as a choice dialog and reads the answer back from DataTools.ImportCode. The answer
' either stops, builds a report once enough rows exist, or starts RunAnalysis2 or RunAnalysis
' depending on DataTools.UseLegacyConfig. RunAnalysis scores each row against every column, labels
' it, writes an output table and, after the user confirms, sets DataTools.StepStatus(13) to 3 and
' rebuilds the classification list. BuildSummaryTable assembles a per-execution summary through a
' chain of queries, and ResetSession reruns OnFormLoad2 and drops the summary tables. All methods
' pass query text and results through shared DataTools fields such as CurrentCommand, ProbeSize
' and CountResult.
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    Private Sub HandleActionClick(ByVal sender As System.Object,
        ByVal e As System.EventArgs) Handles Button04.Click

        ' This check comes before any dialog is shown or Timer01 is touched, so a stored result
        ' leaves the form state unchanged apart from the two disabled buttons.
        If DataTools.StepStatus(13) = 3 Then

            MsgBox(StringTable.GetString(-1928054923))
            Button04.Enabled = False
            Button10.Enabled = False
            Exit Sub
        End If

        ' Str puts a leading space before non-negative numbers, so the execution count appears
        ' with a space in the dialog title.
        My.Forms.ProgressForm.Text = UCase(DataTools.Messages(1368)) & StringTable.GetString(-1928055025) &
            Str(DataTools.pnExecutionsCorpus) & StringTable.GetString(-1927846139) & DataTools.Messages(266) &
            StringTable.GetString(-1927847559)

        ' LABELS 
        My.Forms.ProgressForm.TextLine2.Visible = True
        My.Forms.ProgressForm.TextLine2.Text = DataTools.Messages(1588)
        My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(1589) & StringTable.GetString(-1927846139) & DataTools.Messages(800)

        My.Forms.ProgressForm.TextLine3.Visible = True
        My.Forms.ProgressForm.TextLine1.Visible = True

        My.Forms.ProgressForm.TextLine3.Text = StringTable.GetString(-1928055021)
        My.Forms.ProgressForm.Choice1.Text = StringTable.GetString(-1927955145)

        My.Forms.ProgressForm.Choice2.Text = DataTools.Messages(1590)
        My.Forms.ProgressForm.Choice3.Text = DataTools.Messages(1255)

        My.Forms.ProgressForm.Choice1.Visible = True
        My.Forms.ProgressForm.Choice2.Visible = True
        My.Forms.ProgressForm.Choice3.Visible = True
        My.Forms.ProgressForm.OkChoice.Visible = True

        My.Forms.ProgressForm.BusyBar.Visible = False

        ' pnActiveCriterion is set before ShowDialog, so the value is already in place while the
        ' modal dialog runs.
        DataTools.pnActiveCriterion = StringTable.GetString(-1928054980)

        ' ShowDialog blocks until the dialog closes, and the user's choice comes back through
        ' DataTools.ImportCode rather than the dialog result. A value of 3 stops, 2 takes the
        ' report path, and any other value falls through to the analysis. The form is closed on
        ' both branches.
        My.Forms.ProgressForm.ShowDialog()
        If DataTools.ImportCode = 3 Then
            My.Forms.ProgressForm.Close()
            Exit Sub
        Else
            My.Forms.ProgressForm.Close()
        End If
        ' Timer01 is stopped only when the dialog was not cancelled with code 3.
        Timer01.Enabled = False

        If DataTools.ImportCode = 2 Then

            DataTools.CurrentCommand = StringTable.GetString(-1928055602)
            DataTools.CountResult = 0
            ' CountResult is reset to 0 first, so if the read leaves it untouched, the check below
            ' takes the under-50 branch.
            DataTools.ReadValue(DataTools.CurrentCommand, DataTools.CountResult)

            ' Fewer than 50 rows stops the step with a critical message that shows the count, so
            ' 37 shows the message and 50 builds the report. DataTools.Progress is set to 222 just
            ' before BuildReport is called.
            If DataTools.CountResult < 50 Then

                My.Forms.ProgressForm.Close()
                MsgBox(DataTools.Messages(1591) & StringTable.GetString(-1927846139) & Str(DataTools.CountResult) &
                       StringTable.GetString(-1927843332) & DataTools.Messages(1592) & StringTable.GetString(-1928055567) &
                       DataTools.Messages(1593) & StringTable.GetString(-1927843405),
                       MsgBoxStyle.Critical)
                Exit Sub
            Else
                Cursor.Current = Cursors.WaitCursor
                DataTools.Progress = 222 : BuildReport()
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

        End If


        Cursor.Current = Cursors.WaitCursor

        ' Only the legacy path closes ProgressForm here. RunAnalysis2 is left to manage the form
        ' itself.
        If DataTools.UseLegacyConfig = False Then
            RunAnalysis2()
        Else
            RunAnalysis()
            My.Forms.ProgressForm.Close()
        End If
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Reads the document-by-column table, scales it, builds one score row per index from Tab2
    ''' pairs and picks the top two columns for each row. It then labels each row, exports the
    ''' shares and, after the checks and the user's confirmation, marks the step as stored and
    ''' switches the chart to dynamic mode.
    ''' </summary>
    Private Sub RunAnalysis()

        Cursor.Current = Cursors.WaitCursor

        Dim LastID As Integer, LastKRecords As Object
        Dim pnDocsInCorpus, pnColCorpus, pnTotWordsCorpus, lastK As Integer
        Dim idv, col, cy As Integer
        Dim vPaneFoot, sSQL, vTable As String
        Dim vvK, vvD As Double
        Dim Tab1, TabFreq, Tab2, TabExec, TabCheck, TabOut As DataTable

        DataTools.CurrentCommand = StringTable.GetString(-1928050834)
        Tab1 = DataTools.SelectData(DataTools.CurrentCommand)

        pnDocsInCorpus = Tab1.Rows.Count
        ' The first two columns of Tab1 are not data columns, so the data sits at ordinals 2 to
        ' pnColCorpus+1. A table with 7 columns gives pnColCorpus = 5.
        pnColCorpus = Tab1.Columns.Count - 2
        ' This suffix carries the column count and is appended to each of the five pieces of the
        ' frequency query below.
        vPaneFoot = StringTable.GetString(-1927840311) & Trim(pnColCorpus)

        DataTools.CurrentCommand = StringTable.GetString(-1928051545)
        DataTools.ProbeSize = 0
        DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
        ' ProbeSize is reset to 0 before the read, and its integer value becomes the upper bound
        ' of the per-row arrays.
        pnTotWordsCorpus = CInt(DataTools.ProbeSize)

        ' VB array bounds are upper indices, so vFPage runs from 0 to pnColCorpus. Only indices 1
        ' and up are filled.
        Dim vFPage(pnColCorpus) As Double

        DataTools.CurrentCommand = StringTable.GetString(-1928051649) & vPaneFoot &
            StringTable.GetString(-1928051239) & vPaneFoot &
            StringTable.GetString(-1928051324) & vPaneFoot &
            StringTable.GetString(-1928051309) & vPaneFoot &
            StringTable.GetString(-1928051375) & vPaneFoot
        TabFreq = DataTools.SelectData(DataTools.CurrentCommand)

        For _currentIndex = 1 To pnColCorpus
            ' Row c-1 of TabFreq is taken to belong to column c. A value of 200 with
            ' pnTotWordsCorpus of 1000 gives 0.2.
            vFPage(_currentIndex) = TabFreq.Rows(_currentIndex - 1)(1) / pnTotWordsCorpus
        Next
        ' PRELIMINARY TYPES PER DOCS 

        Dim Tab4x(pnDocsInCorpus, pnColCorpus + 1) As Double

        ' Tab4x keeps the ordinal offset idv+1 of Tab1, so column indices line up with Tab1. Its
        ' row index is the 0-based document position.
        For _currentIndex = 0 To pnDocsInCorpus - 1
            For idv = 1 To pnColCorpus
                Tab4x(_currentIndex, idv + 1) = Tab1.Rows(_currentIndex)(idv + 1)
            Next
        Next

        For _currentIndex = 0 To pnDocsInCorpus - 1
            For idv = 1 To pnColCorpus
                ' Each cell is divided by its column's TabFreq value, so 4 over 200 becomes 0.02.
                Tab4x(_currentIndex, idv + 1) = Tab4x(_currentIndex, idv + 1) / TabFreq.Rows(idv - 1)(1)
            Next
        Next

        DataTools.CurrentCommand = StringTable.GetString(-1928051330)
        Tab2 = DataTools.SelectData(DataTools.CurrentCommand)
        ' Each Tab2 row pairs a Tab3 row index (column 0) with a 1-based document number (column
        ' 1). That number is shifted by -1 to index Tab4x.
        lastK = Tab2.Rows.Count

        ' CALCULATES THE TYPES IN EACH DOC

        Dim Tab3(pnTotWordsCorpus, pnColCorpus) As Double

        ' Every score row starts from the vFPage baseline. Each Tab2 pair then multiplies in one
        ' document's scaled value, so a row with two pairs and values 0.02 and 0.5 over a 0.2
        ' baseline ends at 0.002. A row with no pairs keeps the baseline.
        For _currentIndex = 1 To pnTotWordsCorpus
            For col = 1 To pnColCorpus
                Tab3(_currentIndex, col) = vFPage(col)
            Next
        Next

        For _currentIndex = 0 To lastK - 1
            For col = 1 To pnColCorpus
                Tab3(Tab2.Rows(_currentIndex)(0), col) = Tab3(Tab2.Rows(_currentIndex)(0), col) * Tab4x(Tab2.Rows(_currentIndex)(1) - 1, col + 1)
            Next
        Next

        Dim vvDom(pnTotWordsCorpus) As Integer
        Dim vvalence(pnTotWordsCorpus) As Double
        Dim vvCod(pnTotWordsCorpus) As Integer
        Dim stt(pnTotWordsCorpus) As String

        ' vvalence sums each row, vvDom takes the first column holding the maximum because the
        ' comparison is strictly greater, and vvCod takes the largest of the remaining columns.
        ' For 0.3, 0.5, 0.2 this gives a sum of 1.0, dom 2 and cod 1. If no value is above 0, the
        ' index stays 0.
        For _currentIndex = 1 To pnTotWordsCorpus
            vvK = 0
            vvD = 0

            For idv = 1 To pnColCorpus

                vvalence(_currentIndex) = vvalence(_currentIndex) + Tab3(_currentIndex, idv)

                If Tab3(_currentIndex, idv) > vvK Then
                    vvK = Tab3(_currentIndex, idv)
                    vvDom(_currentIndex) = idv
                End If

            Next idv

            For idv = 1 To pnColCorpus
                If idv <> vvDom(_currentIndex) Then
                    If Tab3(_currentIndex, idv) > vvD Then
                        vvD = Tab3(_currentIndex, idv)
                        vvCod(_currentIndex) = idv
                    End If
                End If
            Next

        Next

        ' TabExec is read by position: its row i-1 belongs to score row i, and its first column is
        ' compared with vvDom.
        DataTools.CurrentCommand = StringTable.GetString(-1928050114) & Trim(Str(DataTools.pnExecutionsCorpus)) &
            StringTable.GetString(-1928049702)
        TabExec = DataTools.SelectData(DataTools.CurrentCommand)
        ' This is the minimum gap between the dominant share and the second share that a row needs
        ' for the second label.
        Dim diff As Single = 0.5

        For _currentIndex = 1 To pnTotWordsCorpus
            ' A sum that is not positive becomes 0.0001, so neither the gap below nor the exported
            ' shares divide by zero.
            If vvalence(_currentIndex) > 0 Then
                vvalence(_currentIndex) = vvalence(_currentIndex)
            Else
                vvalence(_currentIndex) = 0.0001
            End If

            ' VB's Or evaluates both sides. A row gets the first label when its dominant column
            ' differs from TabExec or when the share gap is under 0.5, so shares of 0.5 and 0.3
            ' give a gap of 0.2 and the first label. When vvCod is 0, Tab3 column 0 is never
            ' filled and reads 0.
            If vvDom(_currentIndex) <> TabExec.Rows(_currentIndex - 1)(0) Or
               Tab3(_currentIndex, vvDom(_currentIndex)) / vvalence(_currentIndex) -
               Tab3(_currentIndex, vvCod(_currentIndex)) / vvalence(_currentIndex) < diff Then

                stt(_currentIndex) = StringTable.GetString(-1927844008)
            Else
                stt(_currentIndex) = StringTable.GetString(-1927839922)
            End If
        Next

        ' The table is dropped and then recreated from sSQL. Columns 1 to ky-1 get one trailing
        ' fragment and column ky a different one, so the statement has exactly ky column parts.
        DataTools.DropTable(StringTable.GetString(-1927869323))

        Dim ky As Integer = DataTools.pnExecutionsCorpus

        sSQL = StringTable.GetString(-1928049844)

        For cy = 1 To ky - 1
            sSQL &= StringTable.GetString(-1927840754) & Trim(Str(cy)) & StringTable.GetString(-1927923519)
        Next
        sSQL &= StringTable.GetString(-1927840754) & Trim(Str(ky)) & StringTable.GetString(-1927923503)

        DataTools.UtilQuery(sSQL)
        ' Column names repeat the strings used in the CREATE statement: four fixed columns, then
        ' one per execution.
        TabOut = New DataTable
        TabOut.Columns.Add(StringTable.GetString(-1927923488))
        TabOut.Columns.Add(StringTable.GetString(-1928049894))
        TabOut.Columns.Add(StringTable.GetString(-1927923466))
        TabOut.Columns.Add(StringTable.GetString(-1928049876))

        For cy = 1 To ky - 1
            TabOut.Columns.Add(StringTable.GetString(-1927840754) & Trim(Str(cy)) & StringTable.GetString(-1927861904))
        Next
        TabOut.Columns.Add(StringTable.GetString(-1927840754) & Trim(Str(ky)) & StringTable.GetString(-1927861904))

        ' BUILDS THE ROWS
        Dim ro As DataRow
        ' Each row holds its index, the constant 3, the dominant column, the label and the shares
        ' for columns 1 to ky. ky is used as a Tab3 column index, so it must not exceed
        ' pnColCorpus. When the sum is positive and ky equals pnColCorpus, the shares add up to 1.
        For _currentIndex = 1 To pnTotWordsCorpus
            ro = TabOut.NewRow
            ro(StringTable.GetString(-1927923488)) = Val(CStr(_currentIndex))
            ro(StringTable.GetString(-1928049894)) = 3
            ro(StringTable.GetString(-1927923466)) = vvDom(_currentIndex)
            ro(StringTable.GetString(-1928049876)) = stt(_currentIndex)

            For cy = 1 To ky - 1
                ro(StringTable.GetString(-1927840754) & Trim(Str(cy)) & StringTable.GetString(-1927861904)) = Tab3(_currentIndex, cy) / vvalence(_currentIndex)
            Next
            ro(StringTable.GetString(-1927840754) & Trim(Str(ky)) & StringTable.GetString(-1927861904)) = Tab3(_currentIndex, ky) / vvalence(_currentIndex)
            TabOut.Rows.Add(ro)
        Next

        ' SAVES 
        vTable = StringTable.GetString(-1927869323)
        ' TabOut is written under the same table name that was dropped and recreated above.
        DataTools.ExportTableToFile(TabOut, vTable)

        DataTools.CurrentCommand = StringTable.GetString(-1928049872) & Trim(Str(DataTools.pnExecutionsCorpus)) &
            StringTable.GetString(-1928050455)
        DataTools.UtilQuery(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1928050613)
        TabCheck = DataTools.SelectData(DataTools.CurrentCommand)

        LastID = TabCheck.Rows(0)(0)
        LastKRecords = TabCheck.Rows(0)(1)

        ' The count read here is the value LastID holds for the comparison and the message below.
        DataTools.CurrentCommand = StringTable.GetString(-1928050629)
        DataTools.ProbeSize = 0
        DataTools.ReadCount(DataTools.CurrentCommand, DataTools.ProbeSize)
        LastID = CInt(DataTools.ProbeSize)

        ' The progress form is closed and the layout restored before any message box appears.
        My.Forms.ProgressForm.Close()

        RestoreLayout()

        Cursor.Current = Cursors.Default

        DataTools.CurrentCommand = StringTable.GetString(-1928050198)
        DataTools.ProbeSize = 0
        DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ProbeSize)

        ' LastKRecords is an Object, so this comparison is late-bound. When the two values are
        ' equal, nothing is stored and the step status returns to 0.
        If LastID = LastKRecords Then

            MsgBox(DataTools.Messages(1372))
            DataTools.StepStatus(13) = 0

        Else

            DataTools.CurrentCommand = StringTable.GetString(-1928050397)
            DataTools.ProbeSize = 0
            DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ProbeSize)

            ' The stored result must report exactly pnExecutionsCorpus. Any other value shows a
            ' message, resets the status and stops.
            If DataTools.ProbeSize <> DataTools.pnExecutionsCorpus Then
                MsgBox(StringTable.GetString(-1928048938) & CDbl(Str(DataTools.pnExecutionsCorpus)) & StringTable.GetString(-1928048906))
                DataTools.StepStatus(13) = 0
                Exit Sub
            End If
            Dim vMsg As String = DataTools.Messages(1587)

            ' The message shows the difference, the total and their ratio. For 200 and 150 these
            ' are 50 and 0.25. Replace with count 1 changes only the first match in the formatted
            ' ratio. The answer is kept as an Int16.
            Dim vWM As Int16 = MsgBox(Str(LastID - LastKRecords) & StringTable.GetString(-1928048988) &
                                         Str(LastID) & StringTable.GetString(-1927855088) &
                                         Replace(Format((LastID - LastKRecords) / LastID, StringTable.GetString(-1928048979)),
                                                 StringTable.GetString(-1927843413), StringTable.GetString(-1927843405), 1) &
                                         StringTable.GetString(-1928048975) & LCase(DataTools.Messages(1360)) &
                                         StringTable.GetString(-1927846139) & DataTools.Messages(1373) &
                                         StringTable.GetString(-1927843940) & vMsg & StringTable.GetString(-1927871041) &
                                         Str(LastKRecords) & StringTable.GetString(-1927843940) & DataTools.Messages(920) &
                                         StringTable.GetString(-1927843940) & DataTools.Messages(1371),
                                         MsgBoxStyle.Question Or MsgBoxStyle.YesNo)

            ' Declining leaves the result unmarked, so Button04 can run the step again.
            If vWM = MsgBoxResult.No Then
                DataTools.StepStatus(13) = 0
                Exit Sub
            End If

            ' Status 3 is set together with storing. From then on, HandleActionClick (Button04) only warns
            ' and disables Button04 and Button10 instead of rerunning.
            DataTools.StepStatus(13) = 3 : GenerateReport()

            ' INITIALISE THE DYNAMIC MODE TO DRAW VARIABLE REPRESENTATION
            DrawButton.Enabled = False

            ' The viewers are hidden and pbDynamicMap stays False while the list is rebuilt. It
            ' becomes True only just before RefreshDisplay.
            CType(PegoViewer, Control).Visible = False
            CType(PepsoViewer, Control).Visible = False
            CType(PesgoViewer, Control).Visible = False
            CType(Pe3doViewer, Control).Visible = False
            DataTools.pbDynamicMap = False
            ClassificationComboBox.Items.Clear()

            ' These four items are always present, and at most one more item is added below.
            ClassificationComboBox.Items.Add(DataTools.Messages(266))
            ClassificationComboBox.Items.Add(DataTools.Messages(1223))
            ClassificationComboBox.Items.Add(DataTools.Messages(672))
            ClassificationComboBox.Items.Add(DataTools.Messages(1248))

            DataTools.DropTable(StringTable.GetString(-1928048966))

            If DataTools.UseLegacyConfig = False Then
                Dim pnTotWordsDocs As Integer
                DataTools.CurrentCommand = StringTable.GetString(-1928037924)
                DataTools.ProbeSize = 0
                DataTools.ReadCount(DataTools.CurrentCommand, DataTools.ProbeSize)
                pnTotWordsDocs = CInt(DataTools.ProbeSize)

                ' Both conditions are evaluated, since VB's And does not short-circuit. At 3000
                ' the extra item is added, at 3001 it is not, and it is also left out when the
                ' first language code matches the given string.
                If pnTotWordsDocs <= 3000 And DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                    ClassificationComboBox.Items.Add(DataTools.Messages(308))
                End If
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928049054)
                DataTools.CountResult = 0
                DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.CountResult)

                ' The legacy path uses the same 3000 limit but a different query and a different
                ' list item.
                If DataTools.CountResult <= 3000 Then
                    ClassificationComboBox.Items.Add(DataTools.Messages(1360))
                End If
            End If

            ' The first fixed item is selected as the default.
            ClassificationComboBox.Text = DataTools.Messages(266)
            ClusterRadio.ForeColor = Drawing.Color.White
            TopValuesRadio.ForeColor = Drawing.Color.Yellow
            TopValuesRadio.Checked = True
            DataTools.pbDynamicMap = True


            RefreshDisplay()

        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Rebuilds a seven-column summary table with one block of rows per execution index, then runs
    ''' the per-execution and final queries that derive further tables from it.
    ''' </summary>
    Private Sub BuildSummaryTable()

        Dim vIndex As String
        Dim TabSummary As DataTable
        Dim k As Integer
        Dim vTable As String
        Dim TabRows As DataTable
        Dim ro As DataRow

        DataTools.DropTable(StringTable.GetString(-1927998975))
        DataTools.CurrentCommand = StringTable.GetString(-1928048702)
        DataTools.UtilQuery(DataTools.CurrentCommand)

        TabSummary = New DataTable
        TabSummary.Columns.Add(StringTable.GetString(-1927949685))
        TabSummary.Columns.Add(StringTable.GetString(-1928048803))
        TabSummary.Columns.Add(StringTable.GetString(-1927820605))
        TabSummary.Columns.Add(StringTable.GetString(-1927949665))
        TabSummary.Columns.Add(StringTable.GetString(-1927949657))
        TabSummary.Columns.Add(StringTable.GetString(-1927981483))
        TabSummary.Columns.Add(StringTable.GetString(-1927896342))

        For k = 1 To DataTools.pnExecutionsCorpus
            vIndex = Trim(Str(k))
            ' The index is inserted four times into the query, so each pass reads the rows of one
            ' execution.
            DataTools.CurrentCommand = StringTable.GetString(-1928048793) & vIndex &
                StringTable.GetString(-1928048872) & vIndex &
                StringTable.GetString(-1928049469) & vIndex &
                StringTable.GetString(-1928049659) & vIndex &
                StringTable.GetString(-1927906397)
            TabRows = DataTools.SelectData(DataTools.CurrentCommand)

            ' BUILDS THE ROWS
            For _currentIndex = 0 To TabRows.Rows.Count - 1
                ro = TabSummary.NewRow
                ' Indexes 1 to 9 get one prefix and 10 and up get another. Both are followed by
                ' the formatted index.
                If CDbl(vIndex) < 10 Then
                    ro(StringTable.GetString(-1927949685)) = StringTable.GetString(-1928049623) & String.Format(StringTable.GetString(-1927950128), vIndex)
                Else
                    ro(StringTable.GetString(-1927949685)) = StringTable.GetString(-1927975722) & String.Format(StringTable.GetString(-1927950128), vIndex)
                End If
                ro(StringTable.GetString(-1928048803)) = StringTable.GetString(-1927983766)
                ro(StringTable.GetString(-1927820605)) = TabRows.Rows(_currentIndex)(0)
                ro(StringTable.GetString(-1927949665)) = TabRows.Rows(_currentIndex)(1)
                ro(StringTable.GetString(-1927949657)) = TabRows.Rows(_currentIndex)(2)
                ro(StringTable.GetString(-1927981483)) = TabRows.Rows(_currentIndex)(3)
                ' The last column is the ratio of the third to the fourth returned value, so 12
                ' and 4 give 3. The columns have no declared type.
                ro(StringTable.GetString(-1927896342)) = TabRows.Rows(_currentIndex)(2) / TabRows.Rows(_currentIndex)(3)
                TabSummary.Rows.Add(ro)
            Next
        Next

        ' SAVES 
        vTable = StringTable.GetString(-1927998975)
        ' The exported summary goes under the table name dropped at the start of this method.
        DataTools.ExportTableToFile(TabSummary, vTable)

        DataTools.DropTable(StringTable.GetString(-1927850710))

        For _currentIndex = 1 To DataTools.pnExecutionsCorpus
            ' This working table is dropped at the start of each pass, so every pass begins
            ' without it.
            DataTools.DropTable(StringTable.GetString(-1928049601))

            ' Only the first pass uses a different second fragment. Every later pass also runs an
            ' extra query after the main one.
            If _currentIndex = 1 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928049187) & Trim(Str(DataTools.pnExecutionsCorpus)) &
                    StringTable.GetString(-1928049225) & Trim(Str(DataTools.pnExecutionsCorpus)) &
                    StringTable.GetString(-1928056184) & Trim(Str(DataTools.pnExecutionsCorpus)) &
                    StringTable.GetString(-1928056242) & Trim(Str(_currentIndex)) &
                    StringTable.GetString(-1928056233) & Trim(Str(DataTools.pnExecutionsCorpus)) &
                    StringTable.GetString(-1928056273)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928049187) & Trim(Str(DataTools.pnExecutionsCorpus)) &
                    StringTable.GetString(-1928055841) & Trim(Str(DataTools.pnExecutionsCorpus)) &
                    StringTable.GetString(-1928056184) & Trim(Str(DataTools.pnExecutionsCorpus)) &
                    StringTable.GetString(-1928056242) & Trim(Str(_currentIndex)) &
                    StringTable.GetString(-1928056233) & Trim(Str(DataTools.pnExecutionsCorpus)) &
                    StringTable.GetString(-1928056273)
            End If
            DataTools.UtilQuery(DataTools.CurrentCommand)

            If _currentIndex <> 1 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928056015)
                DataTools.UtilQuery(DataTools.CurrentCommand)
            End If
        Next

        ' The same three tables are dropped before and after these four queries.
        DataTools.DropTable(StringTable.GetString(-1928056680))
        DataTools.DropTable(StringTable.GetString(-1928056650))
        DataTools.DropTable(StringTable.GetString(-1928056756))

        ' These four queries run in a fixed order, since each may read tables made by the one
        ' before.
        DataTools.CurrentCommand = StringTable.GetString(-1928056742)
        DataTools.UtilQuery(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1928056438)
        DataTools.UtilQuery(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1928055149)
        DataTools.UtilQuery(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1928055263)
        DataTools.UtilQuery(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1928056680))
        DataTools.DropTable(StringTable.GetString(-1928056650))
        DataTools.DropTable(StringTable.GetString(-1928056756))
        ' The final drops also remove the per-pass working table and one further table, leaving
        ' only the exported summary.
        DataTools.DropTable(StringTable.GetString(-1928049601))
        DataTools.DropTable(StringTable.GetString(-1927942787))

    End Sub

    ''' <summary>
    ''' Reruns the form's load handler with fixed codes and then removes the tables
    ''' BuildSummaryTable works with.
    ''' </summary>
    Private Sub ResetSession()

        Cursor.Current = Cursors.WaitCursor
        ' ImportCode and Progress are set before the import wizard (OnFormLoad2) runs. ImportCode is cleared afterwards,
        ' so HandleActionClick (Button04) does not see a stale 2 or 3.
        DataTools.ImportCode = 45
        DataTools.Progress = 1414
        OnFormLoad2(Me, New System.EventArgs)
        DataTools.ImportCode = 0
        ' Progress is set to 1414 again after the call, so it holds that value whatever
        ' OnFormLoad2 left in it.
        DataTools.Progress = 1414
        ' These are the table BuildSummaryTable exports and the last table it drops.
        DataTools.DropTable(StringTable.GetString(-1927998975))
        DataTools.DropTable(StringTable.GetString(-1927942787))
        Cursor.Current = Cursors.Default

    End Sub

End Class
