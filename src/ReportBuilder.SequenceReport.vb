' Runs a fixed series of database commands that prepare intermediate tables, then builds
' DataTables in memory and writes them out through DataTools.ExportTableToFile. RunReport reads a
' document count, may call BuildWeightTable to turn item frequencies into log-ratio weights, and
' shows SettingsDialog before its closing commands. ProcessAndExport prepares tables, calls
' BuildGroupTable, numbers items, passes code and label arrays to
' ReportExporter.BuildPairwiseReport and exports windows of three consecutive values. All three
' methods share state through DataTools: each query is placed in CurrentCommand before it runs,
' scalars come back through ScalarResult or doe, and BuildGroupTable reports failure by setting
' ErrorCode to 881, which ProcessAndExport checks right after the call.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.IO.Directory
Imports System.Data
Imports System.Math
Imports VB = Microsoft.VisualBasic

Module ReportBuilder

    ' *****************************************************************************************
    Public Sub RunReport()

        ' Runs the preparation commands, optionally builds the weight table, then shows
        ' SettingsDialog modally. Every statement after ShowDialog waits until the dialog closes.
        Dim FrmTemp As SettingsDialog
        Dim Perc As Object
        Dim Found As Short
        Dim TotDoc As Integer

        ' The same two tables are dropped again in the closing block, so a normal run begins and
        ' ends without them.
        DataTools.DropTable(StringTable.bst(-1927869278))
        DataTools.DropTable(StringTable.bst(-1927957825))
        ' Found is 1 only when TableExists returns True. In that case BuildWeightTable is skipped.
        If DataTools.TableExists(StringTable.bst(-1927911672)) Then
            Found = 1
        End If

        ' ScalarResult is reset to 0 before each ExecuteScalar, so a value left by an earlier
        ' query is not read back as this count. BuildWeightTable runs the same query text again
        ' for its own TotDoc.
        DataTools.CurrentCommand = StringTable.bst(-1927931307)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        TotDoc = CInt(DataTools.ScalarResult)

        ' Picks Perc. It is 100 when LanguageCodes(1) differs from the compared string. Otherwise
        ' it is 100 when doz(1) is positive and 80 when it is not.
        If DataTools.LanguageCodes(1) <> StringTable.bst(-1927871167) Then
            ' Perc is an Object that is later joined into command text, so the value 80 appears as
            ' the characters "80" between two fixed parts.
            Perc = 100
            DataTools.CurrentCommand = StringTable.bst(-1927378746)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Else
            If DataTools.doz(1) > 0 Then
                Perc = 100
            Else
                Perc = 80
            End If
            DataTools.CurrentCommand = StringTable.bst(-1927378760)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        ' The weight table is built only when Found is 0 and the count from ExecuteScalar exceeds 10.
        ' Otherwise the command built from Perc runs instead.
        If Found = 0 And TotDoc > 10 Then
            ' BuildWeightTable must finish first, because it exports the file that the following
            ' command works with. The table of that name is then dropped, so it does not carry
            ' over to the next run.
            BuildWeightTable()
            DataTools.CurrentCommand = StringTable.bst(-1927832554) & Perc & StringTable.bst(-1927378490)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.bst(-1927362931))
        Else
            ' Uses the same LanguageCodes(1) test as the Perc choice to pick which of two fixed
            ' suffixes follows Perc.
            If DataTools.LanguageCodes(1) <> StringTable.bst(-1927871167) Then
                DataTools.CurrentCommand = StringTable.bst(-1927377161) & Perc & StringTable.bst(-1927377278)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1927377161) & Perc & StringTable.bst(-1927377005)
            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        DataTools.CurrentCommand = StringTable.bst(-1927377739)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927377814) & Perc & StringTable.bst(-1927816488)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' The dialog is disposed as soon as ShowDialog returns. The wait cursor then covers the
        ' closing commands.
        FrmTemp = New SettingsDialog
        FrmTemp.ShowDialog()
        FrmTemp.Dispose()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' An ErrorCode of 999 skips the whole closing block: no table drop and no
        ' language-specific command runs.
        If DataTools.ErrorCode <> 999 Then
            DataTools.DropTable(StringTable.bst(-1927869278))
            If DataTools.LanguageCodes(1) <> StringTable.bst(-1927871167) Then
                DataTools.CurrentCommand = StringTable.bst(-1927377866)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1927377567)
            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.bst(-1927957825))
        End If

    End Sub
    '
    Public Sub BuildWeightTable()
        ' ==========================================================================================================
        ' PURPOSE: weight of each item from the log ratio of the total count to its frequency.

        Dim OutTable As DataTable
        ' Counts how many rows carry each item id. Over those rows it sums column 2 times
        ' Math.Log(TotDoc / freq) and exports the non-zero sums. For example, with TotDoc 100 and
        ' id 5 in four rows with values 1, 2, 1, 1, freq is 4 and each term is value × ln 25 ≈
        ' 3.219, so the weight is about 16.09.
        Dim freq() As Integer
        Dim FileName As String
        Dim Weight() As Double
        Dim TotDoc, MaxId, NumRows As Integer
        Dim DocTable As DataTable
        Dim K, i, n As Integer
        Dim Row As DataRow
        ' ==========================================================================================================

        If DataTools.LanguageCodes(1) <> StringTable.bst(-1927871167) Then
            ' Both inner branches assign the same command, so LanguageCodes(2) does not change the
            ' query here.
            DataTools.CurrentCommand = StringTable.bst(-1927449967)
        Else
            If DataTools.LanguageCodes(2) <> StringTable.bst(-1927843111) Then
                DataTools.CurrentCommand = StringTable.bst(-1927449702)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1927449702)
            End If
        End If
        ' Column 1 of each row is an item id used directly as an array index. Column 2 is the
        ' value multiplied into that id's weight.
        DocTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        NumRows = DocTable.Rows.Count

        DataTools.CurrentCommand = StringTable.bst(-1927450556)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        MaxId = CInt(DataTools.ScalarResult)
        ' New Integer(MaxId) creates indexes 0 through MaxId. A row whose id is above MaxId raises
        ' IndexOutOfRangeException in the counting loop.
        freq = New Integer(MaxId) {}

        ' The first pass only counts. The weights need every id's full frequency before any log
        ' ratio can be taken, which is why there are two loops.
        For K = 0 To NumRows - 1
            freq(CInt(DocTable.Rows(K)(1))) = freq(CInt(DocTable.Rows(K)(1))) + 1
        Next K

        DataTools.CurrentCommand = StringTable.bst(-1927931307)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        TotDoc = CInt(DataTools.ScalarResult)
        Weight = New Double(MaxId) {}

        For i = 0 To NumRows - 1
            ' Every id reached here was counted at least once in the first pass, so freq is never
            ' 0 in the division. Option Strict Off lets the Object in column 2 be multiplied by
            ' the Double through late binding.
            Weight(CInt(DocTable.Rows(i)(1))) = Weight(CInt(DocTable.Rows(i)(1))) + DocTable.Rows(i)(2) * Math.Log(TotDoc / freq(CInt(DocTable.Rows(i)(1))))
        Next i

        ' Drops any table left under this name before the following command runs.
        DataTools.DropTable(StringTable.bst(-1927362931))
        DataTools.CurrentCommand = StringTable.bst(-1927362880)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        OutTable = New DataTable
        OutTable.Columns.Add(StringTable.bst(-1928194861))
        OutTable.Columns.Add(StringTable.bst(-1927362823))
        ' Starts at 1, so id 0 is never exported. A weight of exactly 0 is also skipped. This
        ' happens when an id's count equals TotDoc, because Log(1) is 0.
        For n = 1 To MaxId
            If Weight(n) <> 0 Then
                Row = OutTable.NewRow()
                Row(StringTable.bst(-1928194861)) = n
                Row(StringTable.bst(-1927362823)) = Weight(n)
                OutTable.Rows.Add(Row)
            End If
        Next n

        ' The file name matches the table name that RunReport drops after its Perc command.
        FileName = StringTable.bst(-1927362931)
        DataTools.ExportTableToFile(OutTable, FileName)

    End Sub

    ' *****************************************************************************************
    Public Sub ProcessAndExport()

        DataTools.dor = False
        Dim Counter As Integer
        Dim HasColumn As Short
        ' Only TextLine2 and the busy bar are shown. The form stays open until Close at the end,
        ' or until Dispose on the error exit.
        Dim Progress As New ProgressForm
        Progress.Text = DataTools.Messages(1051)
        Progress.TextLine1.Visible = False
        Progress.TextLine2.Text = DataTools.Messages(424)
        Progress.TextLine2.Visible = True
        Progress.TextLine3.Visible = False
        Progress.Choice1.Visible = False
        Progress.Choice2.Visible = False
        Progress.Choice3.Visible = False
        Progress.OkChoice.Visible = False
        Progress.BusyBar.Visible = True
        Progress.Show()
        Progress.Refresh()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim Span As Short
        Dim Labels(1) As String
        Dim ColumnName, TableName As String
        Dim TotRows, NumLabels, NumItems As Integer
        Dim Found As Short
        Dim TripleTable, LabelTable, SeqTable, CodeTable As DataTable
        Dim Codes() As Integer
        Dim FirstValue As Integer
        Dim InfoTable, GroupTable As DataTable
        Dim GroupFile As String
        Dim SourceTable As DataTable
        Dim k As Integer
        Dim GroupRow As DataRow
        Dim m, n, i As Integer
        Dim TripleRow As DataRow

        ' This table is also dropped on the error exit, so neither path leaves it behind.
        DataTools.DropTable(StringTable.bst(-1927810744))

        ' The preparation up to the numbering check runs only when SelectedCriterion is not 1.
        If DataTools.SelectedCriterion <> 1 Then
            DataTools.CurrentCommand = StringTable.bst(-1927450621)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.bst(-1927809831))
            DataTools.CurrentCommand = StringTable.bst(-1928103215)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.bst(-1927809207))
            DataTools.CurrentCommand = StringTable.bst(-1927826451)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.bst(-1927810684))

            TableName = StringTable.bst(-1927809207)
            ColumnName = StringTable.bst(-1928194861)
            ' HasColumn records whether the column already exists before the two commands that
            ' follow run.
            If DataTools.ColumnExists(TableName, ColumnName) Then
                HasColumn = 1
            Else
                HasColumn = 0
            End If
            ' These two commands run only when ColumnExists finds no such column, so later runs do not
            ' repeat them.
            If HasColumn = 0 Then
                DataTools.CurrentCommand = StringTable.bst(-1928046195)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.bst(-1928046150)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If

            ' When LanguageCodes(1) differs from the compared string, BuildGroupTable runs
            ' straight away. Otherwise a longer preparation first builds commands from
            ' LanguageCodes(2) and LanguageCodes(3), repeats the column check, and then calls
            ' BuildGroupTable.
            If DataTools.LanguageCodes(1) <> StringTable.bst(-1927868844) Then
                BuildGroupTable()
            Else
                If DataTools.LanguageCodes(2) <> StringTable.bst(-1927843111) Then
                    DataTools.DropTable(StringTable.bst(-1927869218))
                    DataTools.CurrentCommand = StringTable.bst(-1927997798) & DataTools.LanguageCodes(2) & StringTable.bst(-1927997875) & DataTools.LanguageCodes(2) & StringTable.bst(-1927450125) & DataTools.LanguageCodes(3) & StringTable.bst(-1927843274)
                Else
                    DataTools.DropTable(StringTable.bst(-1927869218))
                    ' Only this branch trims LanguageCodes(3) before joining it into the command.
                    ' The other branches use it as stored.
                    DataTools.CurrentCommand = StringTable.bst(-1927337189) & Trim(DataTools.LanguageCodes(3)) & StringTable.bst(-1927843274)
                End If
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.DropTable(StringTable.bst(-1927809207))

                If DataTools.LanguageCodes(2) <> StringTable.bst(-1927843111) Then
                    DataTools.CurrentCommand = StringTable.bst(-1927450240)
                Else
                    DataTools.CurrentCommand = StringTable.bst(-1927448991) & DataTools.LanguageCodes(2) & StringTable.bst(-1927448652) & DataTools.LanguageCodes(2) & StringTable.bst(-1928002387) & DataTools.LanguageCodes(3) & StringTable.bst(-1927843274)
                End If
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.bst(-1927448740)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                TableName = StringTable.bst(-1927809207)
                ColumnName = StringTable.bst(-1928194861)
                ' The table may have been replaced by the commands just run, so the column check
                ' is repeated here rather than reusing the earlier result.
                If DataTools.ColumnExists(TableName, ColumnName) Then
                    HasColumn = 1
                Else
                    HasColumn = 0
                End If
                If HasColumn = 0 Then
                    DataTools.CurrentCommand = StringTable.bst(-1928046195)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.bst(-1928046150)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                End If
                DataTools.DropTable(StringTable.bst(-1927809207))
                BuildGroupTable()
            End If
            ' BuildGroupTable sets 881 in its exception handler. This exit drops the intermediate
            ' tables, disposes the progress form, and returns before any export.
            If DataTools.ErrorCode = 881 Then
                DataTools.DropTable(StringTable.bst(-1927869218))
                DataTools.DropTable(StringTable.bst(-1927810946))
                DataTools.DropTable(StringTable.bst(-1927869289))
                DataTools.DropTable(StringTable.bst(-1927809207))
                DataTools.CurrentCommand = StringTable.bst(-1927826451)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.DropTable(StringTable.bst(-1927810744))
                Progress.Dispose()
                Exit Sub
            End If

            ' The same count query runs again after the table is rebuilt. Its later result becomes
            ' NumItems.
            DataTools.CurrentCommand = StringTable.bst(-1927941384)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            TotRows = CInt(DataTools.ScalarResult)
            DataTools.CurrentCommand = StringTable.bst(-1927448805)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927449460)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.DropTable(StringTable.bst(-1927449213))
            DataTools.CurrentCommand = StringTable.bst(-1927449200)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.bst(-1927809207))
            DataTools.CurrentCommand = StringTable.bst(-1927449338)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.bst(-1927449213))
            DataTools.DropTable(StringTable.bst(-1928074346))

            DataTools.CurrentCommand = StringTable.bst(-1927941384)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            NumItems = CInt(DataTools.ScalarResult)
            ' NumItems is joined into the command as text, between two fixed parts.
            DataTools.CurrentCommand = StringTable.bst(-1927448061) & CStr(NumItems) & StringTable.bst(-1927447616)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' This test is the reverse of the earlier branch choice. So only the path that did the
            ' longer preparation embeds a fresh count here.
            If DataTools.LanguageCodes(1) = StringTable.bst(-1927868844) Then
                DataTools.CurrentCommand = StringTable.bst(-1927941384)
                DataTools.ScalarResult = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                ' CStr turns the count in ScalarResult into command text. ScalarResult is then
                ' reset to 0 afterwards.
                DataTools.CurrentCommand = StringTable.bst(-1927447562) & CStr(DataTools.ScalarResult) & StringTable.bst(-1927447641)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.ScalarResult = 0
            End If

            DataTools.CurrentCommand = StringTable.bst(-1927447737)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        Found = 0
        If DataTools.TableExists(StringTable.bst(-1927911672)) Then
            Found = 1
        End If

        If Found = 1 Then
            DataTools.CurrentCommand = StringTable.bst(-1927448446)
            InfoTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' Reads column 1 of the first row as an integer, so InfoTable must return at least one
            ' row or Rows(0) throws.
            FirstValue = CInt(InfoTable.Rows(0)(1))
            If FirstValue < 30 Then
                DataTools.DropTable(StringTable.bst(-1927865460))
                DataTools.CurrentCommand = StringTable.bst(-1927448473)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                Counter = 0
                DataTools.CurrentCommand = StringTable.bst(-1927448538)
                SourceTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                GroupTable = New DataTable
                GroupTable.Columns.Add(StringTable.bst(-1927866458))
                GroupTable.Columns.Add(StringTable.bst(-1927448080))
                ' Numbers rows within runs. A row whose column 0 equals the marker string resets
                ' Counter to 0 and adds no row. Other rows get Counter + 1. For example, rows A,
                ' B, marker, C get positions 1, 2 and then 1.
                For k = 0 To SourceTable.Rows.Count - 1
                    If SourceTable.Rows(k)(0) <> StringTable.bst(-1927297801) Then
                        GroupRow = GroupTable.NewRow()
                        Counter = Counter + 1
                        GroupRow(StringTable.bst(-1927866458)) = SourceTable.Rows(k)(1)
                        GroupRow(StringTable.bst(-1927448080)) = Counter
                        GroupTable.Rows.Add(GroupRow)
                    Else
                        Counter = 0
                    End If
                Next k
                GroupFile = StringTable.bst(-1927865460)
                DataTools.ExportTableToFile(GroupTable, GroupFile)
            End If
        End If

        DataTools.CurrentCommand = StringTable.bst(-1927297169)
        DataTools.doe = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.doe)
        ' NumItems is reassigned here from ExecuteScalar. The value read earlier is not used after this
        ' point.
        NumItems = CInt(DataTools.doe)
        DataTools.CurrentCommand = StringTable.bst(-1927448188)
        CodeTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' Codes has indexes 0 through NumItems and is filled from index 1, so Codes(0) stays 0.
        ' Each CodeTable row fills the next slot in query order.
        Codes = New Integer(NumItems) {}
        For m = 0 To CodeTable.Rows.Count - 1
            Codes(m + 1) = CInt(CodeTable.Rows(m)(0))
        Next m

        DataTools.CurrentCommand = StringTable.bst(-1927448145)
        LabelTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        NumLabels = LabelTable.Rows.Count
        ' ReDim gives Labels indexes 0 through NumLabels. Labels are stored from index 1, so
        ' Labels(0) stays Nothing, matching the 1-based layout of Codes.
        ReDim Labels(NumLabels)
        For n = 0 To LabelTable.Rows.Count - 1
            Labels(n + 1) = CStr(LabelTable.Rows(n)(1))
        Next n

        ' Receives both 1-based arrays built above.
        ReportExporter.BuildPairwiseReport(Codes, Labels)

        DataTools.CurrentCommand = StringTable.bst(-1927448201)
        DataTools.DropTable(StringTable.bst(-1927811031))
        ' The triple table is dropped before this command runs, and its name is reused for the
        ' exported file below.
        DataTools.CurrentCommand = StringTable.bst(-1927446803)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        TripleTable = New DataTable
        ' All three columns take their type from Type.GetType on the same type-name string.
        TripleTable.Columns.Add(StringTable.bst(-1927446968), System.Type.GetType(StringTable.bst(-1927862110)))
        TripleTable.Columns.Add(StringTable.bst(-1927446947), System.Type.GetType(StringTable.bst(-1927862110)))
        TripleTable.Columns.Add(StringTable.bst(-1927446942), System.Type.GetType(StringTable.bst(-1927862110)))
        ' Span sets the upper bound of the sliding window. The window starts at i, so i + 2 stays
        ' within the last row.
        Span = 3
        DataTools.CurrentCommand = StringTable.bst(-1927446921)
        SeqTable = DataTools.GetDataTable(DataTools.CurrentCommand)

        Try
            ' With 5 sequence rows, i runs from 0 to 2 and the windows are rows 0–2, 1–3 and 2–4.
            ' A window that includes the marker row is skipped. With fewer than 3 rows the loop
            ' does not run.
            For i = 0 To SeqTable.Rows.Count - Span
                If SeqTable.Rows(i)(0) <> StringTable.bst(-1927297801) And SeqTable.Rows(i + 1)(0) <> StringTable.bst(-1927297801) And SeqTable.Rows(i + 2)(0) <> StringTable.bst(-1927297801) Then
                    TripleRow = TripleTable.NewRow()
                    TripleRow(StringTable.bst(-1927446968)) = SeqTable.Rows(i)(0)
                    TripleRow(StringTable.bst(-1927446947)) = SeqTable.Rows(i + 1)(0)
                    TripleRow(StringTable.bst(-1927446942)) = SeqTable.Rows(i + 2)(0)
                    TripleTable.Rows.Add(TripleRow)
                End If
            Next i
        Catch ex As Exception
            ' An exception only shows its message. The triples collected so far are still exported
            ' below.
            MessageBox.Show(ex.Message)
        End Try

        ' doi carries the export name into ExportTableToFile.
        DataTools.doi = StringTable.bst(-1927811031)
        DataTools.ExportTableToFile(TripleTable, DataTools.doi)
        Progress.Close()

    End Sub

    ' *****************************************************************************************
    Public Sub BuildGroupTable()

        ' Builds a position list from a query whose column 0 is an item and column 1 a group key.
        ' Each row gets the next position. When the key changes from the previous row, a separator
        ' row with item 0 takes a position first. For example, (7,a), (8,a), (9,b) become (7,1),
        ' (8,2), (0,3), (9,4).
        Dim Flag As Short
        Dim NumRows As Integer
        Dim GroupTable As DataTable
        Dim j As Integer
        Dim Pos As Long
        Dim NumItems As Integer
        Dim Level As Short
        Dim SourceTable As DataTable
        Dim ItemRow, BreakRow As DataRow

        DataTools.DropTable(StringTable.bst(-1927869289))
        DataTools.CurrentCommand = StringTable.bst(-1927447005)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.bst(-1927342948))
        DataTools.CurrentCommand = StringTable.bst(-1927342932)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        ' Closes the default instance of ProgressForm through My.Forms.
        My.Forms.ProgressForm.Close()

        Flag = 0
        DataTools.CurrentCommand = StringTable.bst(-1927866208)
        DataTools.doe = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.doe)
        ' The count is read into doe, not ScalarResult, the same field ProcessAndExport later uses
        ' for its item count.
        NumItems = CInt(DataTools.doe)
        Level = 2
        Flag = 0
        If DataTools.TableExists(StringTable.bst(-1927911672)) Then
            Flag = 1
        End If

        GroupTable = New DataTable
        Try
            ' The result of TableExists picks one of two query paths. Within each path, an empty
            ' LanguageCodes(1) selects a separate query.
            If DataTools.TableExists(StringTable.bst(-1927446625)) Then
                If DataTools.LanguageCodes(1) = String.Empty Then
                    DataTools.CurrentCommand = StringTable.bst(-1927340380)
                ElseIf DataTools.LanguageCodes(2) <> StringTable.bst(-1927843111) Then
                    DataTools.CurrentCommand = StringTable.bst(-1927340034)
                Else
                    ' This path alone creates a helper table right before its query. The helper is
                    ' dropped again as soon as the source table has been read.
                    DataTools.DropTable(StringTable.bst(-1927337627))
                    DataTools.CurrentCommand = StringTable.bst(-1927446621)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.bst(-1927447339)
                End If
            Else
                ' When the first check finds no table, three helper tables are rebuilt here. All
                ' three are dropped after the export.
                DataTools.DropTable(StringTable.bst(-1927352434))
                DataTools.CurrentCommand = StringTable.bst(-1927447495)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.DropTable(StringTable.bst(-1927447225))
                DataTools.CurrentCommand = StringTable.bst(-1927447216)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.DropTable(StringTable.bst(-1927454127))
                DataTools.CurrentCommand = StringTable.bst(-1927454091)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.bst(-1927454154)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                If DataTools.LanguageCodes(1) = String.Empty Then
                    DataTools.CurrentCommand = StringTable.bst(-1927453871)
                ElseIf DataTools.LanguageCodes(2) <> StringTable.bst(-1927843111) Then
                    DataTools.CurrentCommand = StringTable.bst(-1927454561)
                Else
                    DataTools.CurrentCommand = StringTable.bst(-1927454309)
                End If
            End If

            ' Runs whichever command the branches above left in CurrentCommand.
            SourceTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.bst(-1927337627))
            NumRows = SourceTable.Rows.Count
            GroupTable.Columns.Add(StringTable.bst(-1927866458))
            GroupTable.Columns.Add(StringTable.bst(-1927453009))

            Pos = 0
            For j = 0 To NumRows - 1
                ' The first row has no predecessor to compare with, so no separator can come
                ' before it.
                If j <> 0 Then
                    If SourceTable.Rows(j)(1) <> SourceTable.Rows(j - 1)(1) Then
                        BreakRow = GroupTable.NewRow()
                        BreakRow(StringTable.bst(-1927866458)) = 0
                        ' The separator uses Pos + 1 and advances Pos, so separators and items
                        ' share one unbroken position sequence.
                        BreakRow(StringTable.bst(-1927453009)) = Pos + 1
                        GroupTable.Rows.Add(BreakRow)
                        Pos = Pos + 1
                    End If
                End If
                ItemRow = GroupTable.NewRow()
                ItemRow(StringTable.bst(-1927866458)) = SourceTable.Rows(j)(0)
                ItemRow(StringTable.bst(-1927453009)) = Pos + 1
                GroupTable.Rows.Add(ItemRow)
                Pos = Pos + 1
            Next j
        Catch ex As Exception
            ' Any failure while querying or building rows shows the message, sets ErrorCode to 881
            ' and returns before the export and drops. ProcessAndExport checks that code and does
            ' its own cleanup.
            MessageBox.Show(ex.Message)
            DataTools.ErrorCode = 881
            Exit Sub
        End Try

        ' Drops the old table, runs the command, exports the position list under the same name,
        ' then removes the helper tables.
        DataTools.DropTable(StringTable.bst(-1927810946))
        DataTools.CurrentCommand = StringTable.bst(-1927452995)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.doi = StringTable.bst(-1927810946)
        DataTools.ExportTableToFile(GroupTable, DataTools.doi)
        DataTools.DropTable(StringTable.bst(-1927342948))
        DataTools.DropTable(StringTable.bst(-1927454127))
        DataTools.DropTable(StringTable.bst(-1927352434))
        DataTools.DropTable(StringTable.bst(-1927447225))

    End Sub

End Module
