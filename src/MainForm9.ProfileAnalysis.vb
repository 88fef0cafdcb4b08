' Responds to the submit button in three ways. If the view box matches one fixed text, it only
' reapplies the filter and hides the results grid and side panel. Otherwise it rebuilds working
' tables through DataTools commands, loads the filtered data with empty cells set to zero, and
' either runs LogState.RunAnalysis and shows AnalysisForm or, for the selection view, shows a
' selection dialog that leads to dendrogram or chart forms. Shared DataTools fields (ErrorCode,
' LanguageCodes, modes, IsReady) are set before each modal dialog and reset after it closes.
' BindSummaryGrid fills the results grid with one summary row per document and shows the side
' panel.
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm9
    Inherits Form

    Private Sub HandleAnalyzeClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitButton.Click

        ' Nothing happens unless DataTools.IsReady is True, and several paths set it back to True
        ' once their dialogs close.
        If DataTools.IsReady = False Then Return

        ' The first branch only reapplies the filter and hides the grid and panel, so no tables
        ' are cleared and no analysis runs.
        If GetViewBox().Text = DataTools.Messages(595) + StringTable.GetText(-1927865382) Then

            ApplyFilter()
            GetResultsGrid().Visible = False
            GetSidePanel().Visible = False

        Else

            'Elabora i Dati
            Dim ColBackup(0) As Single
            ' AnalysisName gets the same text that is later passed to RunAnalysis as its sixth
            ' argument.
            DataTools.AnalysisName = StringTable.GetText(-1927936077)
            Dim VarSel As Boolean = False

            ' ForceStem is set when the user answers No to the prompt, and the jump to Fine that
            ' follows it leaves the handler without running either branch.
            Dim ForceStem As Boolean = False
            Dim CapoSel As Short
            Dim Capo2Sel As String = String.Empty
            ' Reading Columns(0) requires the results grid to have at least one column, even when
            ' it is hidden.
            Capo2Sel = GetResultsGrid().Columns(0).HeaderText.ToString

            If GetResultsGrid().Visible = True And Capo2Sel = StringTable.GetText(-1927915518) Then

                If GetSortBox().Text = ExtraLabel And GetViewBox().Text <> DataTools.Messages(1309) Then
                    ' MsgBox returns a MsgBoxResult, which is narrowed to Short here and compared
                    ' with MsgBoxResult.No on the next line.
                    CapoSel = CShort(MsgBox(StringTable.GetText(-1927936187) + DataTools.LanguageCodes(2) + StringTable.GetText(-1927936210), MsgBoxStyle.YesNo, StringTable.GetText(-1927846943)))
                    If CapoSel = MsgBoxResult.No Then ForceStem = True : GoTo Fine
                End If

            End If

            ' This branch runs when the sort box shows ExtraLabel and the view box is not
            ' Messages(1309); otherwise the Else branch further down runs.
            If GetSortBox().Text = ExtraLabel And GetViewBox().Text <> DataTools.Messages(1309) And ForceStem = False Then
                ' LanguageCodes(2) is saved here and written back after the analysis dialog
                ' closes, so the dialogs opened below cannot leave it changed.
                Dim Selez As String = DataTools.LanguageCodes(2)

                ' When the named table does not exist, a DetailsDialog may be shown. If
                ' LanguageCodes(2) is still empty afterwards, ErrorCode is zeroed and the handler
                ' exits before any table work.
                If DataTools.TableExists(StringTable.GetText(-1927810695)) = False Then
                    If DataTools.LanguageCodes(2) = String.Empty And GetResultsGrid().Visible = False Then
                        Dim A As New DetailsDialog()
                        A.ShowDialog()
                        A.Dispose()
                    End If
                    If DataTools.LanguageCodes(2) = String.Empty Then DataTools.ErrorCode = 0 : GoTo Fine
                    ' ShowCrossTabGrid runs only when the table was missing and LanguageCodes(2)
                    ' is now non-empty.
                    ShowCrossTabGrid()
                End If

                Dim Stringa As String = Nothing
                DataTools.PrepareFilter(DataTools.FilterText, Stringa)
                Dim DataTableSyn As DataTable = DataTools.GetTable(DataTools.FilterText)

                'Controlla Colonne
                If DataTableSyn.Columns.Count < 4 Then MsgBox(StringTable.GetText(-1927936207), MsgBoxStyle.OkOnly)
                ' With fewer than four columns the handler exits right after the message, before
                ' any working table is cleared.
                If DataTableSyn.Columns.Count < 4 Then Exit Sub

                ' Column 0 is skipped, so it keeps its value, while every other DBNull cell
                ' becomes 0. For example, a row (name, DBNull, 3, DBNull) becomes (name, 0, 3, 0).
                For _rowIndex = 0 To (DataTableSyn.Rows.Count - 1)
                    For _columnIndex = 1 To (DataTableSyn.Columns.Count - 1)
                        If IsDBNull(DataTableSyn.Rows(_rowIndex).Item(_columnIndex)) = True Then DataTableSyn.Rows(_rowIndex).Item(_columnIndex) = 0
                    Next
                Next

                Dim DataTable00 As New DataTable
                ' The copy is taken after the nulls are replaced, so RunAnalysis gets zero-filled
                ' data in its own table; the empty table created on the line above is discarded.
                DataTable00 = DataTableSyn.Copy

                DataTools.CurrentCommand = StringTable.GetText(-1927936863)
                Dim DataTable01 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                ' Labels gets one slot per column, but the loop starts at 1, so slot 0 stays
                ' Nothing. With 5 columns, Labels(0..4) is allocated and 1..4 are filled. The loop
                ' variable is named _rowIndex but walks columns.
                ReDim DataTools.Labels(DataTable01.Columns.Count - 1)

                For _rowIndex = 1 To DataTable01.Columns.Count - 1
                    DataTools.Labels(_rowIndex) = DataTable01.Columns(_rowIndex).ColumnName
                Next

                ' The table is cleared, refilled by a command and then given the rows of
                ' DataTable02, so it holds only this run's rows.
                DataTools.ClearTable(StringTable.GetText(-1927809637))
                DataTools.CurrentCommand = StringTable.GetText(-1927937929)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetText(-1927937568)
                Dim DataTable02 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                DataTools.SaveTable(DataTable02, StringTable.GetText(-1927809637))

                DataTools.CurrentCommand = StringTable.GetText(-1927937611)
                Dim DataTable03 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

                DataTools.ClearTable(StringTable.GetText(-1927809994))
                DataTools.CurrentCommand = StringTable.GetText(-1927936265)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.ClearTable(StringTable.GetText(-1927936440))

                DataTools.CurrentCommand = StringTable.GetText(-1927936410)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                DataTools.ClearTable(StringTable.GetText(-1927936449))

                DataTools.CurrentCommand = StringTable.GetText(-1927936037)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                'Tot Row
                Dim TotRow As Integer = DataTable03.Rows.Count

                ' AnalysisMode and KeywordMode must be set before RunAnalysis. KeywordMode is
                ' turned off again only after AnalysisForm closes.
                DataTools.AnalysisMode = 13
                DataTools.KeywordMode = True

                'Chiama Word Analysis
                LogState.RunAnalysis(DataTable00, Nothing, Nothing, Nothing, ColBackup, StringTable.GetText(-1927936077), VarSel)
                DataTools.ResultsPending = False

                ' ShowDialog blocks, so the flag resets and table clears below run only after the
                ' user closes the analysis form.
                Dim Correl As New AnalysisForm()
                Correl.ShowDialog()

                DataTools.IsReady = True
                DataTools.KeywordMode = False

                ' The same four working tables built before the analysis are emptied once the
                ' dialog is closed.
                DataTools.ClearTable(StringTable.GetText(-1927809637))
                DataTools.ClearTable(StringTable.GetText(-1927809994))
                DataTools.ClearTable(StringTable.GetText(-1927936440))
                DataTools.ClearTable(StringTable.GetText(-1927936449))
                DataTools.LanguageCodes(2) = Selez

            Else

                ' The Else path covers a sort box other than ExtraLabel, or the Messages(1309)
                ' view.
                Cursor.Current = Cursors.WaitCursor

                DataTools.ClearTable(StringTable.GetText(-1927809637))
                DataTools.CurrentCommand = StringTable.GetText(-1927937929)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetText(-1927937568)
                Dim DataTable02 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                DataTools.SaveTable(DataTable02, StringTable.GetText(-1927809637))

                DataTools.CurrentCommand = StringTable.GetText(-1927937611)
                Dim DataTable03 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                Dim TotRow As Integer = DataTable03.Rows.Count

                ' Unlike the first branch, this table is cleared and rebuilt every time, whether
                ' or not it already existed.
                DataTools.ClearTable(StringTable.GetText(-1927810695))
                DataTools.CurrentCommand = StringTable.GetText(-1927937684)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                Dim Stringa As String = Nothing
                DataTools.PrepareFilter(DataTools.FilterText, Stringa)
                Dim DataTable0 As DataTable = DataTools.GetTable(DataTools.FilterText)

                For _rowIndex = 0 To DataTable0.Rows.Count - 1
                    For _columnIndex = 1 To DataTable0.Columns.Count - 1
                        ' Convert.ToString turns DBNull into an empty string, so both DBNull cells
                        ' and empty-string cells in columns 1 and up become 0.
                        If Convert.ToString(DataTable0.Rows(_rowIndex).Item(_columnIndex)) = String.Empty Then DataTable0.Rows(_rowIndex).Item(_columnIndex) = 0
                    Next
                Next

                If GetViewBox().Text = DataTools.Messages(1309) Then

                    ' A non-empty _selectedName replaces LanguageCodes(4), and an empty
                    ' LanguageCodes(4) skips the selection dialog and goes straight to charts.
                    If _selectedName <> String.Empty Then DataTools.LanguageCodes(4) = _selectedName
                    If DataTools.LanguageCodes(4) <> String.Empty Then

                        ' ErrorCode is set to 544 before the dialog, and its value afterwards
                        ' selects the path: 3 closes, 1 opens the dendrogram, 2 opens charts, and
                        ' any other value does nothing more.
                        DataTools.ErrorCode = 544
                        Dim x As New SelectionDialog()
                        x.ShowDialog()

                        If DataTools.ErrorCode = 3 Then

                            DataTools.ErrorCode = 0
                            My.Forms.SelectionDialog.Close()

                        Else

                            If DataTools.ErrorCode = 1 Then

                                DataTools.ErrorCode = 0
                                ' These mode fields are set before FormTabDendro opens and are all
                                ' reset once it closes, so the dendrogram form sees them only
                                ' while it is shown.
                                DataTools.ProfileMode = True
                                DataTools.LanguageCodes(7) = StringTable.GetText(-1927839922)
                                DataTools.ErrorCode = 341
                                DataTools.DendroMode = 4
                                DataTools.ClearTable(StringTable.GetText(-1927850051))
                                Dim TabDendro As New GalleFen.FormTabDendro()
                                TabDendro.ShowDialog()
                                TabDendro.Dispose()
                                DataTools.DendroMode = 0
                                DataTools.LanguageCodes(7) = String.Empty
                                DataTools.ProfileMode = False
                                DataTools.ErrorCode = 0

                                ' After the dendrogram, three tables and LanguageCodes(19) are
                                ' cleared and ReportExporter.ResetCorpus is called.
                                DataTools.ClearTable(StringTable.GetText(-1927850051))
                                DataTools.ClearTable(StringTable.GetText(-1927936914))
                                DataTools.ClearTable(StringTable.GetText(-1927869289))
                                DataTools.LanguageCodes(19) = String.Empty
                                ReportExporter.ResetCorpus()

                            Else

                                If DataTools.ErrorCode = 2 Then
                                    DataTools.ErrorCode = 0
                                    ' This is the same chart sequence as the path taken when no
                                    ' name is selected: it sets LanguageCodes(12), shows the
                                    ' charts modally, then resets ChartIndex and clears two
                                    ' tables.
                                    DataTools.LanguageCodes(12) = StringTable.GetText(-1927936281)
                                    Dim TabCharts As New GalleFen.FormTabCharts()
                                    TabCharts.ShowDialog()
                                    DataTools.ChartIndex = 0
                                    DataTools.ClearTable(StringTable.GetText(-1927810695))
                                    DataTools.ClearTable(StringTable.GetText(-1927850665))
                                    DataTools.IsReady = True
                                End If
                            End If
                        End If
                    Else

                        DataTools.LanguageCodes(12) = StringTable.GetText(-1927936281)
                        Dim TabCharts As New GalleFen.FormTabCharts()
                        TabCharts.ShowDialog()
                        DataTools.ChartIndex = 0
                        DataTools.ClearTable(StringTable.GetText(-1927810695))
                        DataTools.ClearTable(StringTable.GetText(-1927850665))
                        DataTools.IsReady = True
                    End If

                Else

                    ' In the non-selection view, the three working tables are rebuilt in the same
                    ' clear-then-execute order as in the first branch before the analysis runs.
                    DataTools.ClearTable(StringTable.GetText(-1927809994))
                    DataTools.CurrentCommand = StringTable.GetText(-1927936265)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.ClearTable(StringTable.GetText(-1927936440))
                    DataTools.CurrentCommand = StringTable.GetText(-1927936410)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.ClearTable(StringTable.GetText(-1927936449))
                    DataTools.CurrentCommand = StringTable.GetText(-1927936037)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.ClearTable(StringTable.GetText(-1927810695))

                    'Chiama Word Analysis
                    ReDim DataTools.Labels(DataTable0.Columns.Count - 1)

                    ' The label array is filled from column 1 onward, as in the first branch, and
                    ' slot 0 stays Nothing.
                    For _rowIndex = 1 To DataTable0.Columns.Count - 1
                        DataTools.Labels(_rowIndex) = DataTable0.Columns(_rowIndex).ColumnName
                    Next

                    DataTools.AnalysisMode = 13
                    Dim DataTabla As New DataTable
                    DataTabla = DataTable0.Copy
                    ' Parameters(16) is 1 only for the duration of this RunAnalysis call and is
                    ' set back to 0 right after it.
                    DataTools.Parameters(16) = 1
                    LogState.RunAnalysis(DataTabla, Nothing, Nothing, Nothing, ColBackup, StringTable.GetText(-1927936077), VarSel)
                    DataTools.Parameters(16) = 0
                    DataTools.ResultsPending = False

                    Dim Correl As New AnalysisForm()
                    Correl.ShowDialog()

                    DataTools.ClearTable(StringTable.GetText(-1927809637))
                    DataTools.ClearTable(StringTable.GetText(-1927809994))
                    DataTools.ClearTable(StringTable.GetText(-1927936440))
                    DataTools.ClearTable(StringTable.GetText(-1927936449))

                    DataTools.IsReady = True

                End If
            End If
        End If
' Fine is the target of both early exits, which skip every remaining step.
Fine:

    End Sub

    '------------------------------------------------------------------------------------------------------

    Private Sub BindSummaryGrid()

        ' The output table has two columns: the first holds the document value and the second
        ' collects text appended for each matching row.
        Dim save_input_1 As New DataTable
        save_input_1.Columns.Add(StringTable.GetText(-1927851933))
        save_input_1.Columns.Add(StringTable.GetText(-1927851633))
        DataTools.CurrentCommand = StringTable.GetText(-1927937019)
        Dim DataTable0 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
        ' One output row is built per row of DataTable0. CStr on column 0 throws if that cell is
        ' DBNull.
        For _rowIndex = 0 To DataTable0.Rows.Count - 1
            Dim Document As String = CStr(DataTable0.Rows(_rowIndex).Item(0))
            ' The per-document query is built by placing the document value between two fixed
            ' command fragments.
            DataTools.CurrentCommand = StringTable.GetText(-1927936571) & Document & StringTable.GetText(-1927936634)
            Dim DataTable1 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            Dim Row As DataRow = save_input_1.NewRow
            Row(StringTable.GetText(-1927851933)) = Document
            For _columnIndex = 0 To DataTable1.Rows.Count - 1
                Dim CallArgs() As Object = {DataTable1.Rows(_columnIndex).Item(1)}
                Dim CopyBack() As Boolean = {True}
                ' A Strings method is called by name through late binding. The CopyBack flag
                ' writes any ByRef change to the argument back into column 1 of DataTable1.
                Dim Converted As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetText(-1927843999), CallArgs, Nothing, Nothing, CopyBack)
                If CopyBack(0) Then DataTable1.Rows(_columnIndex).Item(1) = CallArgs(0)
                ' Each row of DataTable1 appends the converted value, a separator, the formatted
                ' column-2 value and a closing text. Replace's fourth argument is the start
                ' position, so every occurrence of the search text is replaced, not just the
                ' first.
                Row(StringTable.GetText(-1927851633)) += Converted & StringTable.GetText(-1927855088) & Replace(Format(DataTable1.Rows(_columnIndex).Item(2), StringTable.GetText(-1927840687)), StringTable.GetText(-1927843413), StringTable.GetText(-1927843405), 1) & StringTable.GetText(-1927864097)
            Next
            save_input_1.Rows.Add(Row)
        Next

        ' DataSource is cleared before Rows.Clear because a DataGridView throws when rows are
        ' cleared while it is bound, and the new table is then bound in its place.
        GetResultsGrid().DataSource = Nothing
        GetResultsGrid().Rows.Clear()
        GetResultsGrid().DataSource = save_input_1
        ' PBClip is hidden through a Control cast while the side panel is shown alongside the
        ' grid.
        CType(PBClip, Control).Visible = False
        GetSidePanel().Visible = True
    End Sub
End Class
