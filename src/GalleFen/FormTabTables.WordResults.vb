' Builds and shows word-frequency result grids and their captions for this form, working through
' the shared DataTools state (CurrentCommand, ScalarResult, Parameters, Options) and the form
' fields _captionText and _captionText2. When Combo1's selection changes, HandleAction stores the
' chosen number in DataTools.Parameters(16) and then dispatches to one of several loaders, chosen
' by DataTools.LanguageCodes(12). LoadResultGrid2 is one of those loaders, and it reads that same
' parameter, so the value must be set first. LoadResultGrid2 rebuilds a report table from a query,
' saves it, counts texts, runs a follow-up command and calls UpdateSummaryText before it binds
' DataGridView1. LoadDetailGrid fills DataGridView2 on its own from a separate query.
#Region "Imports"

Imports System
Imports System.Data
Imports System.Text

#End Region

Namespace GalleFen
Partial Public Class FormTabTables
    Inherits System.Windows.Forms.Form

#Region "Result Grid"
    ''' <summary>
    ''' Rebuilds the report table for the word count held in Parameters(16), then fills
    ''' DataGridView1 with a corpus table plus an added "P 2" column. It calls UpdateSummaryText for
    ''' the captions and ends with RefreshDisplay.
    ''' </summary>
    Private Sub LoadResultGrid2()
        Dim NumWords As String
        Dim Col_Dist As DataColumn
        Dim TabReport As DataTable
        Dim NumTexts As Integer
        Dim Max As Long
        Dim TextText As Double
        Dim TextFrequency As Double
        Dim TableName As String
        Dim TextP As Double
        Dim TabText As DataTable
        Dim TabCorpus As DataTable
        Dim row As DataRow

        ' The exit comes before any table is dropped, so when CorpsDimension is 3 the stored
        ' tables and the grid stay untouched.
        If DataTools.CorpsDimension = 3 Then Return

        ' NumWords stays a string because it is pasted straight into the SQL fragments below and
        ' compared only through Val.
        NumWords = DataTools.Parameters(16)
        ' The first dropped table has the same name that SaveTableToDatabase writes to further
        ' down, so each run starts from an empty slot.
        DataTools.DropTable(StringTable.GetString(-1928116555))
        DataTools.DropTable(StringTable.GetString(-1927850710))
        DataTools.CurrentCommand = StringTable.GetString(-1928256621)
        DataTools.PExecute(DataTools.CurrentCommand)

        TabReport = New DataTable
        TabReport.Columns.Add("X")
        TabReport.Columns.Add(StringTable.GetString(-1927820605))
        TabReport.Columns.Add(StringTable.GetString(-1927949665))
        TabReport.Columns.Add(StringTable.GetString(-1927949657))
        TabReport.Columns.Add(StringTable.GetString(-1927981483))
        TabReport.Columns.Add(StringTable.GetString(-1927896342))

        ' The same NumWords value is spliced into three places in the query; TabText must come
        ' back with at least four columns, because the loop reads indexes 0 to 3.
        DataTools.CurrentCommand = StringTable.GetString(-1928256746) & NumWords &
            StringTable.GetString(-1928048872) & NumWords &
            StringTable.GetString(-1928257344) & NumWords &
            StringTable.GetString(-1928257416)
        TabText = DataTools.GetTable(DataTools.CurrentCommand)

        ' Each TabText row is copied into TabReport, with a constant marker in column "X". The
        ' last column is the ratio of source column 2 to column 3; for example, 6 and 4 give 1.5.
        For _rowIndex = 0 To TabText.Rows.Count - 1
            row = TabReport.NewRow
            row("X") = StringTable.GetString(-1927983766)
            row(StringTable.GetString(-1927820605)) = TabText.Rows(_rowIndex)(0)
            row(StringTable.GetString(-1927949665)) = TabText.Rows(_rowIndex)(1)
            row(StringTable.GetString(-1927949657)) = TabText.Rows(_rowIndex)(2)
            row(StringTable.GetString(-1927981483)) = TabText.Rows(_rowIndex)(3)
            row(StringTable.GetString(-1927896342)) = TabText.Rows(_rowIndex)(2) / TabText.Rows(_rowIndex)(3)
            TabReport.Rows.Add(row)
        Next

        TableName = StringTable.GetString(-1928116555)
        DataTools.SaveTableToDatabase(TabReport, TableName)

        DataTools.CurrentCommand = StringTable.GetString(-1928257493)
        DataTools.PExecute(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1928257210)
        ' ScalarResult is shared by every scalar query, so it is zeroed before this call, and
        ' NumTexts takes whatever the call leaves in it.
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        NumTexts = CInt(DataTools.ScalarResult)

        ' With no texts, only a message box is shown. UpdateSummaryText, the grid binding and
        ' RefreshDisplay are all skipped, and the grid keeps its previous contents.
        If NumTexts < 1 Then
            MsgBox(DataTools.Messages(737) & StringTable.GetString(-1927846952) & DataTools.Messages(723) & NumWords,
                   MsgBoxStyle.Information, StringTable.GetString(-1927846943))
        Else
            ' The Options(5) comparison picks both the SQL template and whether the third tab page
            ' is present. One branch removes the page at index 2, and the other adds TabPage3
            ' back; the Count checks stop a second removal or a duplicate add.
            If DataTools.Options(5) <> StringTable.GetString(-1928055718) Then
                ' Val decides which middle fragment is used. For example, "7" is below 10 and
                ' takes the first fragment, while "12" takes the second; empty text gives 0 and
                ' takes the first.
                If Val(NumWords) < 10 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928257176) & DataTools.KeyField &
                        StringTable.GetString(-1928255796) & DataTools.KeyField &
                        StringTable.GetString(-1928255985) & DataTools.KeyField &
                        StringTable.GetString(-1928255949) & NumWords &
                        StringTable.GetString(-1928255545)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928257176) & DataTools.KeyField &
                        StringTable.GetString(-1928255796) & DataTools.KeyField &
                        StringTable.GetString(-1928255985) & DataTools.KeyField &
                        StringTable.GetString(-1928255500) & NumWords &
                        StringTable.GetString(-1928255545)
                End If
                DataTools.PExecute(DataTools.CurrentCommand)
                If GetTabControl1().TabPages.Count = 3 Then
                    GetTabControl1().TabPages.Remove(GetTabControl1().TabPages(2))
                End If
            Else
                If GetTabControl1().TabPages.Count = 2 Then
                    GetTabControl1().TabPages.Add(GetTabPage3())
                End If
                If Val(NumWords) < 10 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928255496) & DataTools.KeyField &
                        StringTable.GetString(-1928255653) & DataTools.KeyField &
                        StringTable.GetString(-1928256353) & DataTools.KeyField &
                        StringTable.GetString(-1928256409) & NumWords &
                        StringTable.GetString(-1928255545)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928255496) & DataTools.KeyField &
                        StringTable.GetString(-1928255653) & DataTools.KeyField &
                        StringTable.GetString(-1928256353) & DataTools.KeyField &
                        StringTable.GetString(-1928256396) & NumWords &
                        StringTable.GetString(-1928255545)
                End If
                DataTools.PExecute(DataTools.CurrentCommand)
            End If

            ' This call comes after the branch command has run, so the counts and table lookups in
            ' UpdateSummaryText see the updated data.
            UpdateSummaryText()

            'inserisce la colonna con le probabilita distribuite
            DataTools.CurrentCommand = StringTable.GetString(-1928256391)
            TabCorpus = DataTools.GetTable(DataTools.CurrentCommand)
            Col_Dist = New DataColumn
            Col_Dist.ColumnName = "P 2"
            TabCorpus.Columns.Add(Col_Dist)
            ' SetOrdinal(5) moves the new column to index 5, so TabCorpus needs at least five
            ' columns of its own. The loop reads index 4 and writes index 5, and the header code
            ' below expects exactly six columns.
            Col_Dist.SetOrdinal(5)

            TextText = 0
            TextFrequency = 0
            Max = TabCorpus.Rows.Count

            For _rowIndex = 0 To Max - 1
                TextText = TabCorpus.Rows(_rowIndex)(4)

                ' TextFrequency is fixed at 1 for every row, so each row's result depends only on
                ' its column 4 value.
                TextFrequency = 1

                TextP = StatisticsCalculator.ComputeProbability(TextFrequency, TextText)

                ' The stored value is 1 minus ComputeProbability's result, written as text with
                ' seven decimals; a result of 0.25 is stored as "0.7500000". The new DataColumn
                ' has no DataType set, so it defaults to String and keeps this formatted text.
                TextP = 1 - TextP
                TabCorpus.Rows(_rowIndex)(5) = Format(TextP, "0.0000000")
            Next

            GetDataGridView1().DataSource = TabCorpus
            With GetDataGridView1()
                .RowHeadersVisible = False
                .Columns(0).HeaderCell.Value = "X"
                .Columns(1).HeaderCell.Value = DataTools.Messages(664)
                .Columns(2).HeaderCell.Value = StringTable.GetString(-1928250851)
                .Columns(3).HeaderCell.Value = StringTable.GetString(-1928250846)
                .Columns(4).HeaderCell.Value = StringTable.GetString(-1928250825)
                .Columns(5).HeaderCell.Value = "P 2"
                .RowHeadersVisible = True
            End With

            ' Widths are percentages of the grid's current width: 7, 40, 14, 14, 14 and 11, which
            ' sum to 100. A 1000-pixel grid gives 70, 400, 140, 140, 140 and 110.
            GetDataGridView1().Columns(0).Width = GetDataGridView1().Width * 7 / 100
            GetDataGridView1().Columns(1).Width = GetDataGridView1().Width * 40 / 100
            GetDataGridView1().Columns(2).Width = GetDataGridView1().Width * 14 / 100
            GetDataGridView1().Columns(3).Width = GetDataGridView1().Width * 14 / 100
            GetDataGridView1().Columns(4).Width = GetDataGridView1().Width * 14 / 100
            GetDataGridView1().Columns(5).Width = GetDataGridView1().Width * 11 / 100

            GetDataGridView1().Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GetDataGridView1().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GetDataGridView1().Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GetDataGridView1().Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GetDataGridView1().Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The numeric format takes effect on column 4. Column 5 already holds preformatted
            ' strings, so the format does not change those cells.
            GetDataGridView1().Columns(4).DefaultCellStyle.Format = "0.0000000"
            GetDataGridView1().Columns(5).DefaultCellStyle.Format = "0.0000000"

            GetDataGridView1().Visible = True
            Combo1.Visible = True

            RefreshDisplay()
        End If
    End Sub
#End Region

#Region "Summary Text"
    ''' <summary>
    ''' Sets _captionText to either a word caption or a found/total percentage, and _captionText2 to
    ''' a secondary caption. Both depend on Options(5), whether a word table exists, the value in
    ''' Combo1 and the selected tab. It also moves and recolours the instruction labels.
    ''' </summary>
    Private Sub UpdateSummaryText()
        Dim Word As String
        ' Found starts at 0 and becomes 1 only when the checked table exists; it later decides
        ' whether _captionText2 names the word.
        Dim Found As Short
        Dim CountFound As Integer
        Dim CountTotal As Integer
        Dim TabWords As DataTable
        Dim TabWords2 As DataTable

        If DataTools.Options(5) = StringTable.GetString(-1928055718) Then
            If DataTools.TableExists(StringTable.GetString(-1928055731)) Then
                Found = 1
            End If
            If Found = 1 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928031271)
                TabWords = DataTools.GetTable(DataTools.CurrentCommand)
                ' The loop runs up to the combo's number and keeps only the last assignment, so
                ' Word ends as column 1 of row N-1. For example, "3" gives row index 2. If N is 0,
                ' Word stays Nothing, which concatenates as empty text.
                For _rowIndex = 1 To CInt(Val(Combo1.Text))
                    Word = TabWords.Rows(_rowIndex - 1)(1)
                Next
                ' In this branch the word caption is set only when the tab index is not 2; in the
                ' other branch it is set on every tab.
                If GetTabControl1().SelectedIndex <> 2 Then
                    _captionText = StringTable.GetString(-1928256457) & UCase(Word) & StringTable.GetString(-1927838482)
                End If
            End If
        Else
            If DataTools.TableExists(StringTable.GetString(-1927926511)) Then
                Found = 1
            End If
            If Found = 1 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928021504)
                TabWords2 = DataTools.GetTable(DataTools.CurrentCommand)
                For _rowIndex = 1 To CInt(Val(Combo1.Text))
                    Word = TabWords2.Rows(_rowIndex - 1)(1)
                Next
                _captionText = StringTable.GetString(-1928256457) & UCase(Word) & StringTable.GetString(-1927838482)
            Else
                _captionText = String.Empty
            End If
        End If

        ' Both branches produce CountFound, a count filtered by CurrentId and the combo value, and
        ' CountTotal, an overall count. They differ only in which SQL templates are used and in
        ' the order of the two queries.
        If DataTools.Options(5) = StringTable.GetString(-1928055718) Then
            ' Trim(Str(...)) turns CurrentId and the combo value into text with a "." decimal
            ' separator and without Str's leading space, so the numbers drop cleanly into the SQL.
            DataTools.CurrentCommand = StringTable.GetString(-1928050114) & Trim(Str(DataTools.CurrentId)) &
                StringTable.GetString(-1928031349) & Trim(Str(DataTools.CurrentId)) &
                StringTable.GetString(-1928026489) & Trim(Str(DataTools.CurrentId)) &
                StringTable.GetString(-1928031312) & Trim(Str(DataTools.CurrentId)) &
                StringTable.GetString(-1928256455) & Trim(Str(DataTools.CurrentId)) &
                StringTable.GetString(-1928056242) & Trim(Str(CDbl(Combo1.Text))) &
                StringTable.GetString(-1927816488)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalarQuery(DataTools.CurrentCommand, DataTools.ScalarResult)
            CountFound = CInt(DataTools.ScalarResult)
            DataTools.CurrentCommand = StringTable.GetString(-1928050629)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            CountTotal = CInt(DataTools.ScalarResult)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927937294)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            CountTotal = CInt(DataTools.ScalarResult)
            ' The combo value here goes through CStr, which formats it with the current culture,
            ' unlike the Str and Trim pair used in the other branch.
            DataTools.CurrentCommand = StringTable.GetString(-1928256031) & Trim(Str(DataTools.CurrentId)) &
                StringTable.GetString(-1928256015) & Trim(Str(DataTools.CurrentId)) &
                StringTable.GetString(-1928026489) & Trim(Str(DataTools.CurrentId)) &
                StringTable.GetString(-1928026472) & Trim(Str(DataTools.CurrentId)) &
                StringTable.GetString(-1928256126) & Trim(Str(DataTools.CurrentId)) &
                StringTable.GetString(-1928056242) & CStr(CDbl(Combo1.Text)) & ""
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalarQuery(DataTools.CurrentCommand, DataTools.ScalarResult)
            CountFound = CInt(DataTools.ScalarResult)
        End If

        ' The percentage is CountFound / CountTotal * 100, formatted, then passed back through
        ' CDbl and Str and trimmed. For example, 3 found out of 12 gives 25. Options(5) chooses
        ' the middle text fragments, while Found only decides whether _captionText2 also names the
        ' word.
        If DataTools.Options(5) <> StringTable.GetString(-1928055718) Then
            If Found = 1 Then
                _captionText2 = StringTable.GetString(-1927906585) & UCase(Word) & StringTable.GetString(-1927850533)
                _captionText = StringTable.GetString(-1928256100) &
                    Trim(Str(CDbl(Format(CountFound / CountTotal * 100, StringTable.GetString(-1927843490))))) &
                    StringTable.GetString(-1928256091) & Str(CountFound) &
                    StringTable.GetString(-1928256078) & Str(CountTotal) &
                    StringTable.GetString(-1927847559)
            Else
                _captionText = StringTable.GetString(-1928256100) &
                    Trim(Str(CDbl(Format(CountFound / CountTotal * 100, StringTable.GetString(-1927843490))))) &
                    StringTable.GetString(-1928256091) & Str(CountFound) &
                    StringTable.GetString(-1928256078) & Str(CountTotal) &
                    StringTable.GetString(-1927847559)
            End If
        Else
            If Found = 1 Then
                _captionText2 = StringTable.GetString(-1927906585) & UCase(Word) & StringTable.GetString(-1927850533)
                _captionText = StringTable.GetString(-1928256100) &
                    Trim(Str(CDbl(Format(CountFound / CountTotal * 100, StringTable.GetString(-1927843490))))) &
                    StringTable.GetString(-1928256179) & Str(CountFound) &
                    StringTable.GetString(-1928256165) & Str(CountTotal) &
                    StringTable.GetString(-1927847559)
            Else
                _captionText = StringTable.GetString(-1928256100) &
                    Trim(Str(CDbl(Format(CountFound / CountTotal * 100, StringTable.GetString(-1927843490))))) &
                    StringTable.GetString(-1928256179) & Str(CountFound) &
                    StringTable.GetString(-1928256165) & Str(CountTotal) &
                    StringTable.GetString(-1927847559)
            End If
        End If

        ' Tab index 2 hides the HTML command and shows Combo1; tab index 0 does the reverse for
        ' the command button and sets fixed label positions.
        If GetTabControl1().SelectedIndex = 2 Then
            _captionText2 = DataTools.Messages(1403) & StringTable.GetString(-1928170730) & UCase(DataTools.Messages(795))
            GetCmdHtml().Visible = False
            Combo1.Visible = True
        End If

        If GetTabControl1().SelectedIndex = 0 Then
            GetCmdHtml().Visible = True
            If Found <> 1 Then
                _captionText2 = UCase(DataTools.Messages(246))
            End If
            Information1.Top = 10
            Information1.Left = 1
            Istruisci.Top = 40
            Istruisci.Left = 1
            Istruisci2.Top = 40
            ' Istruisci2 is placed 10 pixels right of Combo1's right edge, so it follows the
            ' combo's current size.
            Istruisci2.Left = Combo1.Left + Combo1.Width + 10
        ElseIf GetTabControl1().SelectedIndex = 2 Then
            _captionText2 = UCase(DataTools.Messages(246))
        End If

        Istruisci2.ForeColor = Color.Blue
        Information1.ForeColor = Color.Blue
    End Sub
#End Region

#Region "Combo Selection"
    ''' <summary>
    ''' On a new combo selection, this stores the chosen number and reloads through the loader
    ''' chosen by LanguageCodes(12). It then refreshes the toolbar hint text.
    ''' </summary>
    Private Sub HandleAction(sender As Object, e As EventArgs) Handles Combo1.SelectedIndexChanged
        Dim HintKey As String
        Dim HintText As String
        Dim Language As String = DataTools.LanguageCodes(12)

        If Language = StringTable.GetString(-1927850072) Then
            ' Val turns non-numeric text into 0, whereas the CInt(Combo1.Text) in the next branch
            ' raises an exception on text that is not a number.
            DataTools.Parameters(16) = CInt(Val(Combo1.Text))
            PopulateTables()
        ElseIf Language = StringTable.GetString(-1927851933) Then
            DataTools.Parameters(16) = CInt(Combo1.Text)
            BindResults()
        ElseIf Language = StringTable.GetString(-1928055699) Then
            DataTools.Parameters(16) = CInt(Val(Combo1.Text))
            LoadResultGrid2()
        ElseIf Language = StringTable.GetString(-1927824879) Then
            ' An unchanged selection returns at once, before the reload and before the hint text
            ' below is refreshed.
            If DataTools.LanguageCodes(4) = Combo1.Text Then Return
            DataTools.LanguageCodes(4) = Combo1.Text
            ' The loader for this branch depends on the selected tab: index 1 uses
            ' LoadGridForTab1, and every other index uses LoadGridForOtherTabs.
            If GetTabControl1().SelectedIndex = 1 Then
                LoadGridForTab1()
            Else
                LoadGridForOtherTabs()
            End If
        End If

        ' The hint box is made multiline and pinned to the top of the strip before TabHint is
        ' called with the hint key; the text box then shows HintText in upper case.
        ToolStripTextBox1.TextBox.Multiline = True
        ToolStripTextBox1.TextBox.Location = New Point(ToolStripTextBox1.TextBox.Location.X, 0)
        HintKey = StringTable.GetString(-1927863256)
        HintText = String.Empty
        TabHint(HintKey, HintText)
        ToolStripTextBox1.TextBox.Text = UCase(HintText)
    End Sub
#End Region

#Region "Detail Grid"
    ''' <summary>
    ''' Fills DataGridView2 with detail rows from a single query, with its first column turned into
    ''' text, and hides DataGridView3 and the combo. It returns early with a message when
    ''' ModeFlags(13) is 3.
    ''' </summary>
    Private Sub LoadDetailGrid()
        Dim TabText As DataTable
        Dim TabText1 As DataTable

        If DataTools.ModeFlags(13) = 3 Then
            GetDataGridView2().Visible = False
            GetDataGridView3().Visible = False
            MsgBox(StringTable.GetString(-1928054923), MsgBoxStyle.OkOnly)
            Return
        End If

        _captionText2 = DataTools.Messages(1446) & StringTable.GetString(-1928170730) & DataTools.Messages(946)
        Istruisci2.ForeColor = Color.Blue
        Information1.ForeColor = Color.Blue

        Combo1.Visible = False
        GetCmdHtml().Visible = False

        DataTools.CurrentCommand = StringTable.GetString(-1928256137)
        TabText = DataTools.GetTable(DataTools.CurrentCommand)

        ' Clone copies only the schema. A DataColumn's DataType can be changed only while the
        ' table holds no rows, so the type is changed on the empty clone, and ImportRow then
        ' converts each value into it.
        TabText1 = TabText.Clone()

        'converto solo la prima colonna 'text' in stringa
        TabText1.Columns(0).DataType = GetType(String)

        For Each row_Conv As DataRow In TabText.Rows
            TabText1.ImportRow(row_Conv)
        Next

        GetDataGridView2().Visible = False
        ' The grid is unbound before Rows.Clear, because a DataGridView with a DataSource set
        ' raises an exception when its rows are cleared directly.
        GetDataGridView2().DataSource = Nothing
        GetDataGridView2().Rows.Clear()
        ' The grid width is 97% of the tab control; a 1000-pixel tab control gives 970.
        GetDataGridView2().Width = GetTabControl1().Width - GetTabControl1().Width * 3 / 100

        GetDataGridView2().DataSource = TabText1

        For _rowIndex = 0 To TabText1.Rows.Count - 1
            ' Writing through the grid updates the bound TabText1. Column 0 is a String column by
            ' now, so + appends a trailing space to each value.
            GetDataGridView2().Rows(_rowIndex).Cells(0).Value = TabText1.Rows(_rowIndex)(0) + " "
        Next

        With GetDataGridView2()
            .RowHeadersVisible = False
            .Columns(0).HeaderCell.Value = "Text"
            .Columns(1).HeaderCell.Value = "N"
            .Columns(2).HeaderCell.Value = DataTools.Messages(483)
            .Columns(3).HeaderCell.Value = DataTools.Messages(921)
            .Columns(4).HeaderCell.Value = "Rounds"
            .Columns(5).HeaderCell.Value = "Codes"
            .RowHeadersVisible = True
        End With

        GetDataGridView2().Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GetDataGridView2().Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GetDataGridView2().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GetDataGridView2().Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        GetDataGridView2().Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GetDataGridView2().Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GetDataGridView2().Columns(1).DefaultCellStyle.Format = "0.0000000"
        GetDataGridView2().Columns(2).DefaultCellStyle.Format = "0.0000000"

        GetDataGridView2().Visible = True
        GetDataGridView3().Visible = False

        ' The count shown is the row count plus one, turned into text by Str; for example, 40 rows
        ' gives " 41", with Str's leading space.
        _captionText = UCase(DataTools.Messages(1480)) & StringTable.GetString(-1928254847) & Str(TabText1.Rows.Count + 1)
        Istruisci2.Left = 1
    End Sub
#End Region

End Class
End Namespace
