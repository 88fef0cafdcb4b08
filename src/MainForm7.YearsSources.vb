' Prepares the count table shown in the results grid for an analysis dialog, then restores it once
' the dialog closes. It builds numbered lookup tables of file names and source names in the
' database. In non-zero analysis modes, when the needed tables exist, it also fills a
' contributions matrix and its column sums. All of this goes to LogState.PrepareData before
' AnalysisForm is shown modally. Shared state passes through DataTools fields such as CancelCode,
' AnalysisMode, CurrentCommand and the lock and result flags, which are set before the dialog and
' cleared after it.
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm7
    Inherits Form

#Region " YEARS, SOURCES"

#Region " YEARS"

    Private Sub ProcessButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadButton.Click

        Dim array_contributi(,) As Single
        Dim array As String()
        Dim num_AK As Integer
        Dim array_colSomme() As Single
        Dim num_C As Integer
        Dim cumulative, ntl As Integer

        ReportBuilder.ShowRowCountWarning()

        ' CancelCode is reset to 0 on both branches, so a stale value cannot carry into the next
        ' click. The value 99999 ends the handler before any table or grid cell is touched.
        If DataTools.CancelCode = 99999 Then
            DataTools.CancelCode = 0
            Exit Sub
        Else
            DataTools.CancelCode = 0
        End If

        DataTools.ActiveFormCode = 13 ' disabilita parzialmemte Form e parte grafica

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' AnnoConsiderato becomes 1 only when the first lookup table exists. It drops back to 0
        ' when the first column name matches the label built from messages 1160 and 1520.
        Dim AnnoConsiderato As Short = 0
        Dim qwe As String

        qwe = StringTable.GetString(-1927872107)
        If DataTools.TableExists(qwe) = True Then
            AnnoConsiderato = 1
        End If
        Dim dt_num As New DataTable
        ' The code below assumes the grid's data source is a DataTable; TryCast gives Nothing for
        ' any other source.
        dt_num = TryCast(ResultsGrid.DataSource, DataTable)

        If dt_num.Columns(0).ColumnName = Strings.Left(DataTools.Messages(1160), Len(DataTools.Messages(1160)) - 1) & StringTable.GetString(-1927824847) & UCase(DataTools.Messages(1520)) Then
            AnnoConsiderato = 0
        End If

        ' In mode 0, every cell after column 0 is raised by one. The matching decrement after the
        ' dialog restores it, so a cell holding 0 is 1 during the analysis and 0 again afterwards.
        If DataTools.AnalysisMode = 0 Then
            For i As Integer = 0 To dt_num.Rows.Count - 1
                For _columnIndex = 1 To dt_num.Columns.Count - 1
                    dt_num.Rows(i)(_columnIndex) += 1
                Next
            Next
        End If

        If DataTools.AnalysisMode > 0 Then
            If AnnoConsiderato = 1 And DataTools.AnalysisMode <> 10 Then
                AnnoConsiderato = 0
                qwe = StringTable.GetString(-1927809614)
                If DataTools.TableExists(qwe) = True Then
                    AnnoConsiderato = 1
                End If
                If AnnoConsiderato = 1 Then
                    ' ---------------------------------------------
                    qwe = StringTable.GetString(-1928002145)
                    DataTools.DropTable(qwe)
                    ' ---------------------------------------------
                    DataTools.CurrentCommand = StringTable.GetString(-1928212395)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    ' ---------------------------------------------
                    qwe = StringTable.GetString(-1928000028)
                    DataTools.DropTable(qwe)
                    qwe = StringTable.GetString(-1928000007)
                    DataTools.DropTable(qwe)
                    qwe = StringTable.GetString(-1928000007)
                    DataTools.DropTable(qwe)
                    ' ---------------------------------------------
                    DataTools.CurrentCommand = StringTable.GetString(-1928000110)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    ' ---------------------------------------------
                    DataTools.CurrentCommand = StringTable.GetString(-1928000157)
                    Dim dtFiles As DataTable
                    dtFiles = DataTools.QueryTable(DataTools.CurrentCommand)
                    ntl = dtFiles.Rows.Count
                    ' num_AK holds the file count and sizes the later contribution and sum arrays.
                    ' It stays 0 when this branch is skipped.
                    num_AK = ntl
                    Dim dtFileNames As New DataTable
                    dtFileNames.Columns.Add(StringTable.GetString(-1927820605))
                    dtFileNames.Columns.Add(StringTable.GetString(-1927941399))
                    ' array is filled from index 1, so element 0 stays Nothing; with three files,
                    ' entries 1 to 3 hold the names and each file's number is k + 1.
                    ReDim array(num_AK)
                    For k As Integer = 0 To ntl - 1
                        Dim rigaFile As DataRow = dtFileNames.NewRow()
                        rigaFile(StringTable.GetString(-1927820605)) = dtFiles.Rows(k)(0)
                        rigaFile(StringTable.GetString(-1927941399)) = k + 1
                        array(k + 1) = CStr(dtFiles.Rows(k)(0))
                        dtFileNames.Rows.Add(rigaFile)
                    Next
                    Dim tabella As String = StringTable.GetString(-1928000028)
                    DataTools.ExportTableToFile(dtFileNames, tabella)
                End If
            End If
        End If

        ' When the mode branch was skipped, num_AK is 0 and this gives a one-element array.
        ReDim array_colSomme(num_AK)

        qwe = StringTable.GetString(-1927936440)
        DataTools.DropTable(qwe)
        DataTools.CurrentCommand = StringTable.GetString(-1928212126)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim dtSourceNames As New DataTable
        dtSourceNames.Columns.Add(StringTable.GetString(-1927820605))
        dtSourceNames.Columns.Add(StringTable.GetString(-1927866458))
        DataTools.CurrentCommand = StringTable.GetString(-1928212184)
        Dim dtSources As DataTable
        dtSources = DataTools.QueryTable(DataTools.CurrentCommand)
        For k As Integer = 0 To dtSources.Rows.Count - 1
            Dim rigaSource As DataRow = dtSourceNames.NewRow()
            Dim chiave As String = StringTable.GetString(-1927820605)
            ' The member is called by name through late binding, with the row's first value as its
            ' only argument. The copy-back flag lets a ByRef change to that argument flow back
            ' into the source row.
            Dim argomenti As Object() = New Object() {dtSources.Rows(k)(0)}
            Dim copiaIndietro As Boolean() = New Boolean() {True}
            Dim valore As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), argomenti, Nothing, Nothing, copiaIndietro)
            If copiaIndietro(0) Then
                dtSources.Rows(k)(0) = argomenti(0)
            End If
            ' The late-bound result is stored as the source name and k + 1 as its number, so
            ' numbering starts at 1 as it does for files.
            rigaSource(chiave) = valore
            rigaSource(StringTable.GetString(-1927866458)) = k + 1
            dtSourceNames.Rows.Add(rigaSource)
        Next
        Dim nomeTab As String = StringTable.GetString(-1927936440)
        DataTools.ExportTableToFile(dtSourceNames, nomeTab)

        num_C = dt_num.Rows.Count
        DataTools.CurrentTableName = StringTable.GetString(-1927936077)
        ' Labels has one slot per column, but slot 0 is never assigned because the loop starts at
        ' column 1.
        DataTools.Labels = New String(dt_num.Columns.Count - 1) {}
        For g As Integer = 1 To dt_num.Columns.Count - 1
            DataTools.Labels(g) = dt_num.Columns(g).ColumnName
        Next

        If DataTools.AnalysisMode > 0 Then
            If AnnoConsiderato = 1 And DataTools.AnalysisMode <> 10 Then
                If DataTools.AnalysisMode = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928210708)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928210613)
                End If
                Dim dtb As DataTable
                dtb = DataTools.QueryTable(DataTools.CurrentCommand)
                ntl = dtb.Rows.Count
                ' The matrix is sized (num_C + 1) by (num_AK + 1). Each query row supplies a row
                ' index, a column index and a value, and any index beyond those bounds throws.
                array_contributi = New Single(num_C, num_AK) {}
                For ll As Integer = 0 To ntl - 1
                    array_contributi(CInt(dtb.Rows(ll)(0)), CInt(dtb.Rows(ll)(1))) = CSng(dtb.Rows(ll)(2))
                Next
                DataTools.CurrentCommand = StringTable.GetString(-1928211397)
                DataTools.ScalarResult = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                ' The scalar query's result, converted to Integer, is passed as the cumulative
                ' total for BuildGroupSums.
                cumulative = CInt(DataTools.ScalarResult)

                ReDim array_colSomme(num_AK)
                ReportExporter.BuildGroupSums(num_AK, num_C, array_colSomme, array_contributi, cumulative)

                qwe = StringTable.GetString(-1928000028)
                DataTools.DropTable(qwe)
                qwe = StringTable.GetString(-1928000007)
                DataTools.DropTable(qwe)
                qwe = StringTable.GetString(-1928000007)
                DataTools.DropTable(qwe)
            End If
        End If

        qwe = StringTable.GetString(-1927936449)
        DataTools.DropTable(qwe)
        DataTools.CurrentCommand = StringTable.GetString(-1927936037)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim flagOK As Boolean = False

        ' The zero check runs only for a square table, meaning the row count equals the number of
        ' columns after column 0. If more than half the cells are 0, every cell is shifted up by
        ' one and flagOK records the shift. For example, a 3×3 table with 5 zeros passes because 5
        ' > 4.5.
        If dt_num.Rows.Count = dt_num.Columns.Count - 1 Then
            Dim w1 As Integer
            For i As Integer = 0 To dt_num.Rows.Count - 1
                For _columnIndex = 1 To dt_num.Columns.Count - 1
                    If dt_num.Rows(i)(_columnIndex) = 0 Then
                        w1 = w1 + 1
                    End If
                Next
            Next
            If w1 > dt_num.Rows.Count * (dt_num.Columns.Count - 1) / 2 Then
                For i As Integer = 0 To dt_num.Rows.Count - 1
                    For _columnIndex = 1 To dt_num.Columns.Count - 1
                        dt_num.Rows(i)(_columnIndex) += 1
                    Next
                Next
                flagOK = True
            End If
        End If

        ' num_AK is forced to 1 before PrepareData, while array and array_colSomme keep the sizes
        ' computed above.
        num_AK = 1

        ' --------------------------

        Dim IsNormalized As Boolean = False
        qwe = StringTable.GetString(-1927936077)
        ' array_contributi is still Nothing here unless the contributions branch ran.
        LogState.PrepareData(dt_num, array_contributi, array, num_AK, array_colSomme, qwe, IsNormalized)

        DataTools.ResultsReady = False

        If DataTools.AnalysisMode <> 0 Then DataTools.FormsLocked = True ' disabilita parzialmemte Form e parte grafica

        Dim ff As New AnalysisForm
        ' ShowDialog blocks until the analysis form closes, so the restore steps below run only
        ' after the analysis has finished.
        ff.ShowDialog()
        ff.Dispose()

        DataTools.FormsLocked = False ' riabilita parzialmemte Form e parte grafica

        ' If MainForm8 is open, it is minimized and removed from the taskbar, and this form is
        ' shown and laid out again.
        If My.Forms.MainForm8.Visible = True Then
            My.Forms.MainForm8.WindowState = System.Windows.Forms.FormWindowState.Minimized
            My.Forms.MainForm8.ShowInTaskbar = False
            Me.Visible = True
            LayoutControls(Me, New System.EventArgs)
        End If

        ' Either earlier shift (mode 0 or flagOK) is undone here, so the grid shows its original
        ' counts again.
        If DataTools.AnalysisMode = 0 Or flagOK = True Then
            For i As Integer = 0 To dt_num.Rows.Count - 1
                For _columnIndex = 1 To dt_num.Columns.Count - 1
                    dt_num.Rows(i)(_columnIndex) -= 1
                Next
            Next
        End If

        ' The source-name table is dropped only in mode 0; in other modes it stays for later use,
        ' while the second temporary table is always dropped.
        If DataTools.AnalysisMode = 0 Then
            qwe = StringTable.GetString(-1927936440)
            DataTools.DropTable(qwe)
        End If
        qwe = StringTable.GetString(-1927936449)
        DataTools.DropTable(qwe)

        ' AnalysisDone is set only after the cleanup is complete.
        DataTools.AnalysisDone = True

    End Sub
#End Region

#End Region
End Class
