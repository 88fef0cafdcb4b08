' Packs keyed rows or a 1-based k×k count matrix into compressed sparse row arrays, and drives the
' database steps of a similarity report. The three array routines share one output layout: row r
' spans nft(r) to nft(r+1)-1, ig holds 0-based column indexes and vmi the weights.
' ComputeTfIdfWeights and BuildSparseWeights scale each row to unit length, while
' ComputeCosineSimilarity divides each count by the square roots of both items' totals.
' ShowResultsPanel and RunAnalysisWorkflow run fixed chains of table drops and commands whose text
' comes from StringTable, passing command text through DataTools.CurrentCommand and reading
' results back from DataTools fields. RunAnalysisWorkflow treats DataTools.ErrorCode 999 as a stop
' signal and chooses its build path by whether the document count exceeds 100.
Partial Module ReportBuilder

    ''' <summary>
    ''' Reads (key, column, value) rows from pts into n groups, scales each entry by Log(k / entries
    ''' in its group), then divides by the group's Euclidean norm. Group kk holds the rows whose
    ''' first column is kk+1, and the ranges only line up with the data when pts is ordered by that
    ''' column. A key outside 0..n throws in the counting loop, which sits outside the Try.
    ''' </summary>
    Sub ComputeTfIdfWeights(ByVal k As Integer, ByVal n As Integer, ByVal pts As DataTable, ByRef nft() As Integer, ByRef ig() As Integer, ByRef vmi() As Double)
        ' rif is the last row index; nft(n) is later set to rif+1 so the final group ends at the
        ' row count.
        Dim rif As Integer = pts.Rows.Count - 1
        Dim nf() As Integer = New Integer(n) {}
        Dim nt() As Integer = New Integer(n) {}
        ig = New Integer(rif) {}
        vmi = New Double(rif) {}
        nft = New Integer(n) {}
        Dim s2() As Single
        Dim kk As Integer, jj As Integer
        ' With the legacy setting the third column supplies each raw weight; otherwise every entry
        ' starts at 1, so the weights depend only on how many entries share a group.
        If DataTools.UseLegacyConfig = True Then
            For jj = 0 To pts.Rows.Count - 1
                nt(CInt(pts.Rows(jj)(0))) += 1
                ' Column indexes are stored one less than the value in pts.
                ig(jj) = pts.Rows(jj)(1) - 1
                vmi(jj) = pts.Rows(jj)(2)
            Next
        Else
            For jj = 0 To pts.Rows.Count - 1
                nt(CInt(pts.Rows(jj)(0))) += 1
                ig(jj) = pts.Rows(jj)(1) - 1
                vmi(jj) = 1
            Next
        End If

        ' Running totals of nt from index 1 make nft(kk) the number of rows with keys 1..kk, which
        ' is also where group kk starts. nt(0) is never added, and nt(n) is not needed because
        ' nft(n) is set to the full row count below.
        nft(0) = 0
        For kk = 1 To n - 1
            If kk = 1 Then
                nft(kk) = nt(kk)
            Else
                nft(kk) = nt(kk) + nft(kk - 1)
            End If
        Next

        nft(n) = rif + 1
        ' nf(kk) is the entry count of group kk; for example nft = {0, 2, 5} gives nf(0)=2 and
        ' nf(1)=3.
        For kk = 0 To n - 1
            nf(kk) = nft(kk + 1) - nft(kk)
        Next

        s2 = New Single(n) {}

        Try
            For kk = 0 To n - 1
                For jj = nft(kk) To nft(kk + 1) - 1
                    ' Example: k=10, nf=2, both raw weights 1. Each becomes Log(5)≈1.609, s2≈5.18
                    ' (summed in Single precision), and dividing by its root ≈2.276 leaves each
                    ' ≈0.707. A group whose nf equals k gets Log(1)=0 for every entry.
                    vmi(jj) = vmi(jj) * Math.Log(k / nf(kk))
                    s2(kk) = CSng(s2(kk) + (vmi(jj)) ^ 2)
                Next
            Next
            For kk = 0 To n - 1
                For jj = nft(kk) To nft(kk + 1) - 1
                    vmi(jj) = vmi(jj) / Math.Sqrt(s2(kk))
                    ' A zero norm gives 0/0 = NaN; such entries are set to 0.0005 rather than 0,
                    ' so they keep a small positive weight.
                    If Double.IsNaN(vmi(jj)) Then vmi(jj) = 0.0005
                Next
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Converts the 1-based k×k matrix mi into the CSR layout and normalizes each row to unit
    ''' length. n returns the number of nonzero cells and sizes ig and vmi; only cells greater than
    ''' zero are copied. Matrix row r and column c end up as 0-based row r-1 and column c-1.
    ''' </summary>
    Sub BuildSparseWeights(ByVal k As Integer, ByRef n As Integer, ByRef mi As Long(,), ByRef nft() As Integer, ByRef ig() As Integer, ByRef vmi() As Double)

        Dim kk As Integer
        Dim jj As Integer
        Dim m As Integer
        Dim nt2() As Single

        n = 0

        For kk = 1 To k
            For jj = 1 To k
                If Not (mi(kk, jj) = 0) Then n = n + 1
            Next jj
        Next kk


        ig = New Integer(n) {}
        vmi = New Double(n) {}
        nft = New Integer(k + 1) {}

        FileClose(2)
        kk = 0
        jj = 0
        m = 0
        ' The first pass fills 1-based positions: m counts kept cells, and nft(kk) records where
        ' row kk's first cell went, staying 0 for a row with none.
        For kk = 1 To k
            For jj = 1 To k
                If mi(kk, jj) > 0 Then
                    m = m + 1
                    If nft(kk) = 0 Then nft(kk) = m
                    ig(m) = jj
                    vmi(m) = mi(kk, jj)
                End If
            Next jj
        Next kk
        ' The position one past the last cell closes the final row; walking back, each empty row
        ' takes the start of the next row, so its range is empty.
        nft(k + 1) = m + 1
        For kk = k To 1 Step -1
            If nft(kk) = 0 Then nft(kk) = nft(kk + 1)
        Next kk

        ' Shifts both arrays down one slot and makes column indexes 0-based. Example: k=2,
        ' mi(1,1)=3, mi(1,2)=4, row 2 empty gives ig={0,1} and vmi={3,4}, and the next loop gives
        ' nft(0)=0, nft(1)=2, nft(2)=2.
        For kk = 0 To n - 1
            ig(kk) = ig(kk + 1) - 1
            vmi(kk) = vmi(kk + 1)
        Next kk

        ' Each entry takes the next row's 1-based start minus 1, so nft(r) becomes the 0-based
        ' start of matrix row r+1; nft(k+1) stays unshifted and the later loops never read it.
        For kk = 0 To k
            nft(kk) = nft(kk + 1) - 1
        Next kk

        nt2 = New Single(k) {}

        Try

            ' In the example, row 0 sums 3²+4²=25 and its entries become 0.6 and 0.8; row 1 has an
            ' empty range and is skipped.
            For kk = 0 To k - 1
                For jj = nft(kk) To nft(kk + 1) - 1

                    nt2(kk) = CSng(nt2(kk) + (vmi(jj)) ^ 2)

                Next jj
            Next kk

            For kk = 0 To k - 1
                For jj = nft(kk) To nft(kk + 1) - 1
                    vmi(jj) = vmi(jj) / Math.Sqrt(nt2(kk))
                    If Double.IsNaN(vmi(jj)) Then vmi(jj) = 0.0005
                Next jj
            Next kk

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Fetches per-item totals through a stored query, scales each nonzero count mi(a,b) by
    ''' 1/(√total(a)·√total(b)), and packs the results as BuildSparseWeights does, without the
    ''' per-row normalization. Example: mi=6 with totals 4 and 9 gives 6/(2·3)=1.
    ''' </summary>
    Sub ComputeCosineSimilarity(ByVal k As Integer, ByRef n As Integer, ByRef mi As Long(,), ByRef nft() As Integer, ByRef ig() As Integer, ByRef vmi() As Double)

        DataTools.CurrentCommand = StringTable.GetString(-1927372478)

        Dim kk As Integer
        Dim jj As Integer
        Dim m As Integer
        Dim termCounts() As Integer
        Dim simMatrix(,) As Single
        Dim pts As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

        termCounts = New Integer(k) {}
        ' Row kk of the result supplies the total for item kk+1, so totals are matched to items
        ' only by row order; more than k rows would run past termCounts.
        For kk = 0 To pts.Rows.Count - 1
            termCounts(kk + 1) = CInt(pts.Rows(kk)(0))
        Next kk

        n = 0
        simMatrix = New Single(k, k) {}
        For kk = 1 To k
            For jj = 1 To k
                ' n counts the nonzero counts and sizes ig and vmi; the packing loop below keeps
                ' the nonzero similarities.
                If Not (mi(kk, jj) = 0) Then
                    n = n + 1
                    simMatrix(kk, jj) = CSng(mi(kk, jj) / (Math.Sqrt(termCounts(kk)) * Math.Sqrt(termCounts(jj))))
                End If
            Next jj
        Next kk

        ig = New Integer(n) {}
        vmi = New Double(n) {}
        nft = New Integer(k + 1) {}

        FileClose(2)
        kk = 0
        jj = 0
        m = 0
        ' The packing, empty-row backfill and 0-based shift repeat the steps of
        ' BuildSparseWeights, so nft, ig and vmi end in the same layout.
        For kk = 1 To k
            For jj = 1 To k
                If Not (simMatrix(kk, jj) = 0) Then
                    m = m + 1
                    If nft(kk) = 0 Then nft(kk) = m
                    ig(m) = jj
                    vmi(m) = simMatrix(kk, jj)
                End If
            Next jj
        Next kk
        nft(k + 1) = m + 1
        For kk = k To 1 Step -1
            If nft(kk) = 0 Then nft(kk) = nft(kk + 1)
        Next kk

        For kk = 0 To n - 1
            ig(kk) = ig(kk + 1) - 1
            vmi(kk) = vmi(kk + 1)
        Next kk

        For kk = 0 To k
            nft(kk) = nft(kk + 1) - 1
        Next kk

    End Sub


    ''' <summary>
    ''' Reuses the shared ProgressForm as a busy indicator while the item similarity is built, then
    ''' runs a fixed chain of table drops and commands.
    ''' </summary>
    Sub ShowResultsPanel()

        Dim recordCount As Integer
        Dim s As String = UCase(DataTools.Messages(1552))
        Dim t As String = DataTools.Messages(1553) & StringTable.GetString(-1927971759)
        My.Forms.ProgressForm.Text = DataTools.Messages(1068)

        My.Forms.ProgressForm.TextLine2.Text = s
        My.Forms.ProgressForm.TextLine2.Visible = True
        ' Parameter 48 appears both in this status text and in the command built further down.
        My.Forms.ProgressForm.TextLine3.Text = t & Str(DataTools.Parameters(48)) & StringTable.GetString(-1928037586) & UCase(DataTools.Messages(219))
        My.Forms.ProgressForm.TextLine3.Visible = True
        My.Forms.ProgressForm.TextLine1.Visible = False
        My.Forms.ProgressForm.Choice1.Visible = False
        My.Forms.ProgressForm.Choice2.Visible = False
        My.Forms.ProgressForm.Choice3.Visible = False
        My.Forms.ProgressForm.BusyBar.Visible = False
        My.Forms.ProgressForm.BusyBar.Visible = True
        My.Forms.ProgressForm.Show()
        My.Forms.ProgressForm.Refresh()

        DataTools.RunStartupChecks()
        Dim sql As String = StringTable.GetString(-1927810988)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927865075)
        DataTools.DropTable(sql)

        ' Mode values below 3 take the basic builder and higher values the extended one; the reset
        ' to 1 means a later call takes the basic path unless something sets the mode again.
        If DataTools.SimilarityMode < 3 Then
            ReportExporter.BuildItemSimilarity()
        Else
            ReportExporter.BuildItemSimilarityExtended()
        End If
        DataTools.SimilarityMode = 1

        ' The form is shared through My.Forms and is only hidden here, not closed.
        My.Forms.ProgressForm.Hide()

        DataTools.CurrentCommand = StringTable.GetString(-1927866208)
        ' CountResult is cleared first, so recordCount reads 0 if the query does not set it.
        DataTools.CountResult = 0
        DataTools.QueryCount(DataTools.CurrentCommand, DataTools.CountResult)
        recordCount = CInt(DataTools.CountResult)

        ' Parameter 48 is spliced into the command text; the table under this string id is dropped
        ' before the command and again after the commands that follow.
        sql = StringTable.GetString(-1927847745)
        DataTools.DropTable(sql)
        DataTools.CurrentCommand = StringTable.GetString(-1927372539) & DataTools.Parameters(48) & StringTable.GetString(-1927371073)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927371218)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        sql = StringTable.GetString(-1927869289)
        DataTools.DropTable(sql)
        DataTools.CurrentCommand = StringTable.GetString(-1927370784)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        sql = StringTable.GetString(-1927847745)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927810975)
        DataTools.DropTable(sql)
        DataTools.CurrentCommand = StringTable.GetString(-1927370833)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

    End Sub


    ''' <summary>
    ''' Drives one analysis run with its own ProgressForm instance: it clears working tables,
    ''' rebuilds the source table according to option 16 and the language code, counts documents,
    ''' builds either a pair matrix and similarity table or a numbered table, saves the report, and
    ''' merges rows unless aborted.
    ''' </summary>
    Sub RunAnalysisWorkflow()

        Dim pairMatrix(,) As Long
        Dim pairCount As Long
        Dim docCount As Integer
        Dim status As String
        Dim progress As New ProgressForm()
        progress.Text = DataTools.Messages(1065)
        progress.TextLine2.Visible = False
        progress.TextLine3.Text = DataTools.Messages(424)
        progress.TextLine3.Visible = True
        progress.TextLine1.Visible = False
        progress.Choice1.Visible = False
        progress.Choice2.Visible = False
        progress.Choice3.Visible = False
        progress.BusyBar.Visible = False
        progress.BusyBar.Visible = True
        progress.Show()
        progress.Refresh()

        Dim rowCount As Integer
        Dim outputName As String
        Dim hasTable As Short
        Dim tableName As String, secondCode As String, firstCode As String
        ' Clears the working tables before any of them is rebuilt.
        Dim sql As String = StringTable.GetString(-1927843725)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927842126)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927842190)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927810763)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927866218)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927809342)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927842413)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927809320)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927809295)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927809394)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927850665)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927809371)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927809348)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927809451)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927809437)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927809415)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927809511)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927809477)
        DataTools.DropTable(sql)
        sql = StringTable.GetString(-1927850051)
        DataTools.DropTable(sql)

        ' Results are marked not ready and the step index restarts at 1 before the run begins.
        DataTools.ResultsReady = False
        DataTools.LanguageCodes(11) = StringTable.GetString(-1927839922)
        DataTools.StepIndex = 1
        status = CStr(0)

        sql = StringTable.GetString(-1927869278)
        DataTools.DropTable(sql)

        ' Each language-dependent step compares LanguageCodes(1) with one fixed string and picks
        ' one of two command texts.
        If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927871167) Then
            DataTools.CurrentCommand = StringTable.GetString(-1927941384)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927370950)
        End If
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        rowCount = CInt(DataTools.ScalarResult)

        ' With option 16 at 1 and more than 100 rows, the progress form is closed and the work
        ' goes to RunReport, whose ErrorCode 999 ends the run. Otherwise the source table is
        ' rebuilt here, and option 2 skips the extra drop-and-rebuild block.
        If DataTools.Options(16) = 1 And rowCount > 100 Then
            progress.Close()
            RunReport()
            If DataTools.ErrorCode = 999 Then Exit Sub
        Else
            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927871167) Then
                DataTools.CurrentCommand = StringTable.GetString(-1927371531)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927371668)
            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            If Not (DataTools.Options(16) = 2) Then
                sql = StringTable.GetString(-1927809595)
                DataTools.DropTable(sql)
                sql = StringTable.GetString(-1927957825)
                DataTools.DropTable(sql)
                DataTools.CurrentCommand = StringTable.GetString(-1927371281)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                sql = StringTable.GetString(-1927869278)
                DataTools.DropTable(sql)
                If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927871167) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927371489)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927370148)
                End If
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                sql = StringTable.GetString(-1927957825)
                DataTools.DropTable(sql)
                sql = StringTable.GetString(-1927809595)
                DataTools.DropTable(sql)
            End If
        End If

        ' When this table exists, option 16 is not 1 and the language matches the fixed string,
        ' the table is rebuilt again with the same command as the matching branch above.
        hasTable = 0
        sql = StringTable.GetString(-1927810185)
        If DataTools.TableExists(sql) Then hasTable = 1

        If hasTable = 1 And Not (DataTools.Options(16) = 1) And DataTools.LanguageCodes(1) = StringTable.GetString(-1927871167) Then
            sql = StringTable.GetString(-1927869278)
            DataTools.DropTable(sql)
            DataTools.CurrentCommand = StringTable.GetString(-1927371668)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        DataTools.CurrentCommand = StringTable.GetString(-1927369843)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' docCount decides the rest of the run: below 10 with the matching language ends it with
        ' ErrorCode 999, above 100 selects the pair-matrix path, and 100 or fewer selects
        ' BuildNumberedTable.
        docCount = CInt(DataTools.ScalarResult)

        If DataTools.LanguageCodes(1) = StringTable.GetString(-1927871167) Then
            If docCount < 10 Then
                MsgBox(DataTools.Messages(542), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                DataTools.ErrorCode = 999
                progress.Close()
                Exit Sub
            End If
        End If

        If docCount > 100 Then
            firstCode = DataTools.LanguageCodes(2)
            secondCode = DataTools.LanguageCodes(3)
            tableName = StringTable.GetString(-1927869278)
            sql = StringTable.GetString(-1927809053)
            DataTools.DropTable(sql)
            outputName = StringTable.GetString(-1927935771)
            ' pairMatrix is handed on to BuildSimilarityTable without being assigned anywhere else
            ' in this method.
            ReportExporter.BuildPairMatrix(firstCode, secondCode, tableName, pairMatrix, pairCount, outputName)
            ' AbortFlag is cleared only on this path; with 100 or fewer documents it keeps
            ' whatever value it had when the final check reads it.
            DataTools.AbortFlag = 0
            BuildSimilarityTable(pairMatrix)
            If DataTools.ErrorCode = 999 Then
                progress.Dispose()
                Exit Sub
            End If
        End If

        If DataTools.LanguageCodes(1) = StringTable.GetString(-1927871167) Then
            If docCount < 10 Then
                MsgBox(DataTools.Messages(548) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927819477) & DataTools.Messages(320) & Str(docCount) & DataTools.Messages(666) & StringTable.GetString(-1927843940) & DataTools.Messages(640), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                DataTools.ErrorCode = 999
                Exit Sub
            End If
        End If

        If docCount <= 100 Then BuildNumberedTable()

        ' The wait cursor covers only the report save.
        Cursor.Current = Cursors.WaitCursor
        sql = StringTable.GetString(-1927907474)
        SimilarityAnalyzer.SaveReport(sql)
        Cursor.Current = Cursors.Default

        ' An AbortFlag of 1 skips the merge and the final rebuild.
        If Not (DataTools.AbortFlag = 1) Then
            MergeRowsByKey()
            sql = StringTable.GetString(-1927369808)
            DataTools.DropTable(sql)
            DataTools.CurrentCommand = StringTable.GetString(-1927369916)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            sql = StringTable.GetString(-1927809415)
            DataTools.DropTable(sql)
            DataTools.CurrentCommand = StringTable.GetString(-1927369924)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            sql = StringTable.GetString(-1927369808)
            DataTools.DropTable(sql)
        End If

        progress.Close()

    End Sub

End Module
