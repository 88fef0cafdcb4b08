' Runs the confirm step of an analysis: it loads records, reads a count from the database, asks a
' yes/no question whose wording depends on that count and on a stored option, then runs the
' analysis workflow and rebuilds the data matrix and chart. It also fills the results grid from a
' query, reshaping rows into a new table whose columns depend on DataTools.Mat. A third routine
' exports query rows to a text file grouped by a key computed from their first column. All three
' pass commands and results through shared DataTools state (CurrentCommand, SelRow1, ErrorCode,
' Options, Somme, Mat), and take query and label text from StringTable.GetString.
Option Strict Off
Imports System.IO
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    Private Sub OnConfirmClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton.Click

        ' IsBusy is raised before LoadRecordsFromDatabase and tested after it, so the rest of the
        ' handler runs only if that call leaves it True; clearing it there stops the workflow.
        DataTools.IsBusy = True
        ReportBuilder.LoadRecordsFromDatabase()

        Dim R, I As Integer

        If DataTools.IsBusy = False Then
            'NULLA
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927909834)
            DataTools.SelRow1 = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.SelRow1)
            I = CInt(DataTools.SelRow1)

            ' The count picks the prompt and the score. For counts up to 100 the raw count is
            ' stored in Somme(1) and Options(16) becomes 1; above 100 the score comes from
            ' ReportExporter.GetBinScore. For example, I = 100 stores 100, while I = 101 stores
            ' GetBinScore(101).
            If I <= 100 Then
                R = MsgBox(DataTools.Messages(1558) & StringTable.GetString(-1927850543) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927825932) &
                DataTools.Messages(1559) & StringTable.GetString(-1927909407) & Str(I) & StringTable.GetString(-1927825932) &
                DataTools.Messages(1584) & StringTable.GetString(-1927808221) &
                DataTools.Messages(1583) & StringTable.GetString(-1927808221) &
                DataTools.Messages(1582), MsgBoxStyle.Question Or MsgBoxStyle.YesNo)

                DataTools.Somme(1) = I
                DataTools.Options(16) = 1
            Else
                ' Above 100, an Options(16) value of 2 is kept and selects message 1585; any other
                ' value, including 0, selects message 1586 and resets the option to 1.
                If DataTools.Options(16) = 2 Then
                    R = MsgBox(DataTools.Messages(1558) & StringTable.GetString(-1927850543) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927825932) &
                    DataTools.Messages(1559) & StringTable.GetString(-1927909407) & Str(I) & StringTable.GetString(-1927825932) &
                    DataTools.Messages(1584) & StringTable.GetString(-1927808221) &
                    DataTools.Messages(1585) & StringTable.GetString(-1927808221) &
                    DataTools.Messages(1582), MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
                    DataTools.Options(16) = 2
                Else
                    R = MsgBox(DataTools.Messages(1558) & StringTable.GetString(-1927850543) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927825932) &
                        DataTools.Messages(1559) & StringTable.GetString(-1927909407) & Str(I) & StringTable.GetString(-1927825932) &
                        DataTools.Messages(1584) & StringTable.GetString(-1927909398) &
                        DataTools.Messages(1586) & StringTable.GetString(-1927808221) &
                        DataTools.Messages(1582), MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
                    DataTools.Options(16) = 1
                End If
                DataTools.Somme(1) = ReportExporter.GetBinScore(I)
            End If
            ' Any other answer than No starts the analysis.
            If R <> MsgBoxResult.No Then
                ' NumLoop and Writing are set before RunAnalysisWorkflow runs, so that call sees
                ' these values.
                DataTools.NumLoop = 7
                DataTools.Writing = 4
                ReportBuilder.RunAnalysisWorkflow()
                ' ErrorCode 999 after the workflow skips the matrix and chart rebuild, and is
                ' reset to 0 so the next run does not inherit it.
                If DataTools.ErrorCode = 999 Then
                    DataTools.ErrorCode = 0
                Else
                    ' The data matrix is rebuilt before the graph is initialized.
                    Call MakeDataMatrix()
                    Call InitializeGraph()
                    ' When the first four characters of the chart's main title, uppercased, match
                    ' a fixed string, InitializeGraph runs a second time.
                    If UCase(Microsoft.VisualBasic.Left(GetChart().PeString.MainTitle, 4)) = StringTable.GetString(-1927909378) Then
                        Call InitializeGraph()
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Fills the results grid. Each source row is copied into a new table whose layout depends on
    ''' Mat: five columns when Mat is not 1, three when it is. Numeric columns are converted to
    ''' formatted text before binding.
    ''' </summary>
    Private Sub LoadGridData()
        Dim CC As Integer
        Dim Dtb As New DataTable
        Dim dtb2 As New DataTable

        DataTools.ErrorCode = 0
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        DataTools.CurrentCommand = StringTable.GetString(-1927909503)
        Dim dtbW1 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' The column count of this first query decides whether the preparatory statements below
        ' run.
        CC = dtbW1.Columns.Count
        Dim Row, Row2 As DataRow
        Dim tt As String
        ' With at most four columns and Mat not 1, four SQL statements run, and the same table is
        ' cleared both before and after them.
        If (CC <= 4) And (DataTools.Mat <> 1) Then
            tt = StringTable.GetString(-1927909445)
            DataTools.ClearTable(tt)
            DataTools.CurrentCommand = StringTable.GetString(-1927909545)
            DataTools.WriteSQL(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927910256)
            DataTools.WriteSQL(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927910334)
            DataTools.WriteSQL(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927909905)
            DataTools.WriteSQL(DataTools.CurrentCommand)
            tt = StringTable.GetString(-1927909445)
            DataTools.ClearTable(tt)
        End If

        ' This table is cleared and then refilled by a statement chosen by Mat, before the grid
        ' query reads its rows.
        tt = StringTable.GetString(-1927910061)
        DataTools.ClearTable(tt)

        If DataTools.Mat <> 1 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927910034)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927916862)
        End If
        DataTools.WriteSQL(DataTools.CurrentCommand)

        If DataTools.Mat <> 1 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927916902)
            Dtb = DataTools.GetDataTable(DataTools.CurrentCommand)
            dtb2.Columns.Add(StringTable.GetString(-1927851933))
            ' The second column is given a type looked up by name with Type.GetType; the other
            ' columns are added with only a name, so they take DataTable's default String type.
            dtb2.Columns.Add(StringTable.GetString(-1927916600), System.Type.GetType(StringTable.GetString(-1927862185)))
            dtb2.Columns.Add(StringTable.GetString(-1927916590))
            dtb2.Columns.Add(StringTable.GetString(-1927916573))
            dtb2.Columns.Add(StringTable.GetString(-1927916559))
            For _rowIndex = 0 To Dtb.Rows.Count - 1
                Row = dtb2.NewRow()
                Row(StringTable.GetString(-1927851933)) = Dtb.Rows(_rowIndex).Item(0)
                Row(StringTable.GetString(-1927916600)) = Dtb.Rows(_rowIndex).Item(1)
                ' Each value is formatted with a fixed format string, and one substring of the
                ' result is then replaced with another, so the cell holds text rather than a
                ' number.
                Row(StringTable.GetString(-1927916590)) = Replace(Format(Dtb.Rows(_rowIndex).Item(2), StringTable.GetString(-1927840687)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405))
                Row(StringTable.GetString(-1927916573)) = Replace(Format(Dtb.Rows(_rowIndex).Item(3), StringTable.GetString(-1927840687)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405))
                Row(StringTable.GetString(-1927916559)) = Dtb.Rows(_rowIndex).Item(4)
                dtb2.Rows.Add(Row)
            Next
        Else
            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927871167) Then
                DataTools.CurrentCommand = StringTable.GetString(-1927916665)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927916665)
            End If
            Dtb = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' When Mat is 1 the grid table has only three columns, so the column indexes used
            ' below must stay within 0 to 2 in this mode.
            dtb2.Columns.Add(StringTable.GetString(-1927917366))
            dtb2.Columns.Add(StringTable.GetString(-1927917347), System.Type.GetType(StringTable.GetString(-1927862185)))
            dtb2.Columns.Add(StringTable.GetString(-1927916590))
            For _rowIndex = 0 To Dtb.Rows.Count - 1
                Row2 = dtb2.NewRow()
                Row2(StringTable.GetString(-1927917366)) = Dtb.Rows(_rowIndex).Item(0)
                Row2(StringTable.GetString(-1927917347)) = Dtb.Rows(_rowIndex).Item(1)
                Row2(StringTable.GetString(-1927916590)) = Replace(Format(Dtb.Rows(_rowIndex).Item(2), StringTable.GetString(-1927840687)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405))
                dtb2.Rows.Add(Row2)
            Next
        End If

        ' The grid is unbound, cleared and hidden before the new table is bound, and stays hidden
        ' while its columns are styled.
        GetResultsGrid().DataSource = Nothing
        GetResultsGrid().Rows.Clear()
        GetResultsGrid().Visible = False

        GetResultsGrid().DataSource = dtb2

        ' Column indexes here follow the dtb2 layout built above; Columns(3) and Columns(4) exist
        ' only in the five-column mode, which is why they are styled only inside the Mat <> 1
        ' branch.
        GetResultsGrid().Columns(0).Width = 250

        If DataTools.Mat <> 1 Then
            GetResultsGrid().Columns(2).DefaultCellStyle.Format = StringTable.GetString(-1927840687)
            GetResultsGrid().Columns(3).DefaultCellStyle.Format = StringTable.GetString(-1927840687)
            GetResultsGrid().Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GetResultsGrid().Columns(4).Width = 800
        Else
            GetResultsGrid().Columns(2).DefaultCellStyle.Format = StringTable.GetString(-1927840687)
        End If

        GetResultsGrid().Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GetResultsGrid().Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GetResultsGrid().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Freezing column 0 keeps the first column in view when the grid scrolls horizontally.
        GetResultsGrid().Columns(0).Frozen = True

        GetResultsGrid().Visible = True
        GetResultsGrid().Refresh()

        ' The side panel is shown and the chart and tree view are hidden, so after loading the
        ' grid the form shows the table view.
        GetSidePanel().Visible = True
        GetChart().Visible = False
        GetTreeView().Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub
    ''' <summary>
    ''' Writes query rows to a user-chosen text file and opens it. It does nothing when Mat is 1.
    ''' </summary>
    Private Sub ExportToFile()
        Dim NextCanonic As String = Nothing
        Dim Caption As String
        Dim Word As String
        Dim NomeF$
        Dim _word As String
        Dim rowCount As Integer
        Dim dtbW1 As DataTable

        If DataTools.Mat = 1 Then
        Else
            DataTools.ErrorCode = 0
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Caption = StringTable.GetString(-1927917342)

            ' The base file name is the license key; when the first language code matches a fixed
            ' value, a separator and the third language code are appended.
            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927871167) Then
                NomeF = DataTools.LicenseKey
            Else
                NomeF = DataTools.LicenseKey
                NomeF = NomeF + StringTable.GetString(-1927842872) + DataTools.LanguageCodes(3)
            End If

            Word = NomeF + StringTable.GetString(-1927917317)

            Dim SSD As New SaveFileDialog
            SSD.FileName = Word

            SSD.Filter = StringTable.GetString(-1927912291)
            SSD.Title = StringTable.GetString(-1927912268)
            SSD.InitialDirectory = DataTools.InitialDirectory

            ' The export stops when the dialog is not confirmed with OK or returns an empty file
            ' name.
            If SSD.ShowDialog() <> System.Windows.Forms.DialogResult.OK Or SSD.FileName = String.Empty Then
                Exit Sub
            End If
            Dim fileName = SSD.FileName
            ' RemoveDsnFile is called with the chosen path before the StreamWriter opens it in
            ' append mode, so any content still at that path when the writer opens is kept ahead
            ' of the new lines.
            DataTools.RemoveDsnFile(fileName)

            Using TxtWR As New StreamWriter(SSD.FileName, True)

                ' These header lines come first; NomeF is embedded in two of them.
                TxtWR.WriteLine(StringTable.GetString(-1927913312))
                TxtWR.WriteLine(StringTable.GetString(-1927917414) & NomeF & StringTable.GetString(-1927912372))
                TxtWR.WriteLine(StringTable.GetString(-1927917492) & NomeF & StringTable.GetString(-1927917464))
                TxtWR.WriteLine(StringTable.GetString(-1927913175))
                TxtWR.WriteLine(StringTable.GetString(-1927913175))
                TxtWR.WriteLine(StringTable.GetString(-1927917534))
                TxtWR.WriteLine(StringTable.GetString(-1927913175))
                TxtWR.WriteLine(StringTable.GetString(-1927917067))
                TxtWR.WriteLine(StringTable.GetString(-1927913175))

                DataTools.CurrentCommand = StringTable.GetString(-1927917157)
                dtbW1 = DataTools.GetDataTable(DataTools.CurrentCommand)

                ' rowCount holds the last row index, so an empty result gives -1, the loop body
                ' never runs, and the file gets only the header and the closing line.
                rowCount = dtbW1.Rows.Count - 1
                _word = Nothing

                For _rowIndex = 0 To rowCount

                    ' The group key is the result of a Strings function, named by a table string
                    ' and called late-bound on the row's first column. A group header block is
                    ' written whenever this key differs from the previous row's key.
                    If NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {dtbW1.Rows(_rowIndex).Item(0)}, Nothing, Nothing, Nothing) <> _word Then
                        TxtWR.WriteLine(StringTable.GetString(-1927913175))
                        TxtWR.WriteLine(StringTable.GetString(-1927915811) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {dtbW1.Rows(_rowIndex).Item(0)}, Nothing, Nothing, Nothing) & StringTable.GetString(-1927915779))
                        TxtWR.WriteLine(StringTable.GetString(-1927913175))
                        TxtWR.WriteLine(StringTable.GetString(-1927915890))
                        TxtWR.WriteLine(StringTable.GetString(-1927915867))
                        TxtWR.WriteLine(StringTable.GetString(-1927913175))
                    End If

                    _word = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {dtbW1.Rows(_rowIndex).Item(0)}, Nothing, Nothing, Nothing))

                    ' NextCanonic is the next row's key. On the last row it is the row's own key
                    ' instead, and _word is moved back to the previous row's key, so both
                    ' templates below can still be chosen.
                    Select Case _rowIndex
                        Case Is < rowCount
                            NextCanonic = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {dtbW1.Rows(_rowIndex + 1).Item(0)}, Nothing, Nothing, Nothing))
                        Case rowCount
                            NextCanonic = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {dtbW1.Rows(_rowIndex).Item(0)}, Nothing, Nothing, Nothing))
                            If _rowIndex > 0 Then
                                _word = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {dtbW1.Rows(_rowIndex - 1).Item(0)}, Nothing, Nothing, Nothing))
                            End If
                    End Select

                    ' A row gets the first template only when the next row shares its key; the
                    ' last row of each group and the final row get the second. With keys A, A, B:
                    ' row 0 uses the first template, row 1 the second, and row 2 the second.
                    If _word = NextCanonic Then
                        If _rowIndex <> rowCount Then
                            TxtWR.WriteLine(StringTable.GetString(-1927915580) & Format(dtbW1.Rows(_rowIndex).Item(1), StringTable.GetString(-1927840687)) &
                                            StringTable.GetString(-1927915547) & Str(dtbW1.Rows(_rowIndex).Item(2)) &
                                            StringTable.GetString(-1927915635) & dtbW1.Rows(_rowIndex).Item(3) & StringTable.GetString(-1927915605))
                        Else
                            TxtWR.WriteLine(StringTable.GetString(-1927915707) & Format(dtbW1.Rows(_rowIndex).Item(1), StringTable.GetString(-1927840687)) &
                                            StringTable.GetString(-1927915662) & Str(dtbW1.Rows(_rowIndex).Item(2)) &
                                            StringTable.GetString(-1927915715) & dtbW1.Rows(_rowIndex).Item(3) & StringTable.GetString(-1927916290))
                        End If
                    Else
                        TxtWR.WriteLine(StringTable.GetString(-1927915707) & Format(dtbW1.Rows(_rowIndex).Item(1), StringTable.GetString(-1927840687)) &
                                        StringTable.GetString(-1927915662) & Str(dtbW1.Rows(_rowIndex).Item(2)) &
                                        StringTable.GetString(-1927915715) & dtbW1.Rows(_rowIndex).Item(3) & StringTable.GetString(-1927916290))
                    End If

                    ' The final row writes the group-closing line and leaves the loop, so the
                    ' look-ahead below never reads past the last row.
                    If _rowIndex = rowCount Then
                        TxtWR.WriteLine(StringTable.GetString(-1927916393))
                        Exit For
                    End If

                    ' A closing line ends the current group when the next row's key differs, so
                    ' each group is bracketed by its header block and this line.
                    If NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {dtbW1.Rows(_rowIndex + 1).Item(0)}, Nothing, Nothing, Nothing) <> _word Then
                        TxtWR.WriteLine(StringTable.GetString(-1927916393))
                    End If
                Next

                TxtWR.WriteLine(StringTable.GetString(-1927916378))

            End Using

            ' The finished file is opened with Process.Start after the Using block has flushed and
            ' closed the writer, and the cursor is restored afterwards.
            Process.Start(SSD.FileName)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

End Class
