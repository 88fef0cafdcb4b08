Partial Friend NotInheritable Class AnalysisForm
    Inherits System.Windows.Forms.Form

    Private Sub LoadReportData()

        Dim esc As String

        DataTools.DropTable(StringTable.GetString(-1927850656))
        DataTools.DropTable(StringTable.GetString(-1927850665))
        DataTools.DropTable(StringTable.GetString(-1927850051))
        DataTools.DropTable(StringTable.GetString(-1927841864))
        ResetButton.Enabled = False
        GetAnalisi1Button.Enabled = False
        DataTools.DropTable(StringTable.GetString(-1927810695))
        DataTools.DropTable(StringTable.GetString(-1927998265))

        esc = String.Empty
        If DataTools.Phase = 1 Then
            esc = "PARAGRAPH"
        Else
            esc = "SENTENCE"
        End If

        Cursor.Current = Cursors.WaitCursor

        If DataTools.AnalysisMode = 1 Then
            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927999265) Then
                DataTools.CurrentCommand = StringTable.GetString(-1927998224) & ThemeComboBox.Text & StringTable.GetString(-1927998283) & esc & StringTable.GetString(-1927998073) & ThemeComboBox.Text & StringTable.GetString(-1927998047)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927997798) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927998112) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927998170) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927843274)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927998224) & ThemeComboBox.Text & StringTable.GetString(-1927998167) & esc & StringTable.GetString(-1927998073) & ThemeComboBox.Text & StringTable.GetString(-1927996881)
            End If

        Else
            DataTools.SelectionLabels(2) = GetSelIndiciBox.Text
            If DataTools.ContextType = 3 Then
                If DataTools.UseLemmas = True Then
                    If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927997814) Then
                        DataTools.DropTable(StringTable.GetString(-1927996441))
                        DataTools.CurrentCommand = StringTable.GetString(-1927998224) & GridComboBox.Text & StringTable.GetString(-1927996430) & GridComboBox.Text & StringTable.GetString(-1927997220) & GridComboBox.Text & StringTable.GetString(-1927997200) & DataTools.FileExtensions(1) & StringTable.GetString(-1927997307) & GridComboBox.Text & StringTable.GetString(-1927997200) & DataTools.FileExtensions(2) & StringTable.GetString(-1927997282)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927997253)
                    Else
                        DataTools.DropTable(StringTable.GetString(-1927996441))
                        DataTools.CurrentCommand = StringTable.GetString(-1927998224) & GridComboBox.Text & StringTable.GetString(-1927997035) & GridComboBox.Text & StringTable.GetString(-1927997220) & GridComboBox.Text & StringTable.GetString(-1927997200) & DataTools.FileExtensions(1) & StringTable.GetString(-1927997307) & GridComboBox.Text & StringTable.GetString(-1927997200) & DataTools.FileExtensions(2) & StringTable.GetString(-1927997282)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927997253)
                    End If
                Else
                    If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927997814) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927998224) & GridComboBox.Text & StringTable.GetString(-1927998283) & esc & StringTable.GetString(-1927998073) & GridComboBox.Text & StringTable.GetString(-1927995767) & GridComboBox.Text & StringTable.GetString(-1927997200) & DataTools.FileExtensions(1) & StringTable.GetString(-1927995719) & GridComboBox.Text & StringTable.GetString(-1927997200) & DataTools.FileExtensions(2) & StringTable.GetString(-1927995824)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927997798) & GridComboBox.Text & StringTable.GetString(-1927995900) & GridComboBox.Text & StringTable.GetString(-1927997200) & DataTools.FileExtensions(1) & StringTable.GetString(-1927997307) & GridComboBox.Text & StringTable.GetString(-1927997200) & DataTools.FileExtensions(2) & StringTable.GetString(-1927866227)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927998224) & GridComboBox.Text & StringTable.GetString(-1927998167) & esc & StringTable.GetString(-1927998073) & GridComboBox.Text & StringTable.GetString(-1927996881)
                    End If
                End If
            Else
                If DataTools.UseLemmas = True Then
                    If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927997814) Then
                        DataTools.DropTable(StringTable.GetString(-1927996441))
                        DataTools.CurrentCommand = StringTable.GetString(-1927998224) & GridComboBox.Text & StringTable.GetString(-1927995394) & GridComboBox.Text & StringTable.GetString(-1927996193)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927997253)
                    Else
                        DataTools.DropTable(StringTable.GetString(-1927996441))
                        DataTools.CurrentCommand = StringTable.GetString(-1927998224) & GridComboBox.Text & StringTable.GetString(-1927996165) & GridComboBox.Text & StringTable.GetString(-1927995906)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927995980)
                    End If
                Else
                    If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927997814) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927998224) & GridComboBox.Text & StringTable.GetString(-1927998283) & esc & StringTable.GetString(-1927998073) & GridComboBox.Text & StringTable.GetString(-1927998047)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927997798) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927998112) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927998170) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927843274)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927998224) & GridComboBox.Text & StringTable.GetString(-1927998167) & esc & StringTable.GetString(-1927998073) & GridComboBox.Text & StringTable.GetString(-1927996881)
                    End If
                End If
            End If
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1927996441))
        DataTools.DropTable(StringTable.GetString(-1927998265))

        Dim dt_par As System.Data.DataTable

        Dim asc As String = String.Empty
        DataTools.BuildFilterQuery(DataTools.FilterText, asc)
        dt_par = DataTools.GetDataTable(DataTools.FilterText)
        Dim c As Integer
        For _rowIndex = 0 To dt_par.Rows.Count - 1
            For _columnIndex = 1 To dt_par.Columns.Count - 1
                If IsDBNull(dt_par.Rows(_rowIndex).Item(_columnIndex)) Then
                    dt_par.Rows(_rowIndex).Item(_columnIndex) = 0
                End If
            Next
        Next

        If DataTools.AnalysisMode = 2 Then
            DataTools.DropTable(StringTable.GetString(-1927998952))
            DataTools.DropTable(StringTable.GetString(-1927998799))
            DataTools.CurrentCommand = StringTable.GetString(-1928002923)
            Dim dt_copy As System.Data.DataTable = New System.Data.DataTable()
            dt_copy.Columns.Add(StringTable.GetString(-1927820605))
            For _rowIndex = 1 To dt_par.Columns.Count - 2
                DataTools.CurrentCommand = DataTools.CurrentCommand & StringTable.GetString(-1927861861) & Trim(dt_par.Columns(_rowIndex).ColumnName.ToString()) & StringTable.GetString(-1927811756)
                dt_copy.Columns.Add(dt_par.Columns(_rowIndex).ColumnName.ToString())
            Next
            DataTools.CurrentCommand = DataTools.CurrentCommand & StringTable.GetString(-1927861861) & Trim(dt_par.Columns(_rowIndex).ColumnName.ToString()) & StringTable.GetString(-1927840729)
            dt_copy.Columns.Add(dt_par.Columns(_rowIndex).ColumnName.ToString())
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            Dim copyRow As System.Data.DataRow
            For _rowIndex = 0 To dt_par.Rows.Count - 1
                copyRow = dt_copy.NewRow()
                copyRow(StringTable.GetString(-1927820605)) = dt_par.Rows(_rowIndex).Item(0)
                For _columnIndex = 1 To dt_par.Columns.Count - 1
                    copyRow(dt_par.Columns(_columnIndex).ColumnName.ToString()) = dt_par.Rows(_rowIndex).Item(_columnIndex)
                Next
                dt_copy.Rows.Add(copyRow)
            Next
            Dim copyTableName As String = StringTable.GetString(-1927998799)
            DataTools.SaveTable(dt_copy, copyTableName)

            DataTools.CurrentCommand = StringTable.GetString(-1928002996)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            If DataTools.UseLemmas = True Then
                DataTools.CurrentCommand = StringTable.GetString(-1928003023)
                dt_par = DataTools.GetDataTable(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928002738)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928003351)
                dt_par = DataTools.GetDataTable(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928003584)
            End If
            Dim dt_sum As System.Data.DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            If dt_par.Columns.Count < 3 Then
                MsgBox(StringTable.GetString(-1928003165) & DataTools.LanguageCodes(3) & StringTable.GetString(-1928003257), MsgBoxStyle.OkOnly)
                ConfirmAbort()
                If _abortRequested Then
                    DataTools.ErrorCode = 589
                    ResetButton.Enabled = True
                    GetAnalisi1Button.Enabled = True
                    Exit Sub
                End If
            End If

            Dim dt_tot As System.Data.DataTable = New System.Data.DataTable()
            dt_tot.Columns.Add(StringTable.GetString(-1927820605))
            dt_tot.Columns.Add(StringTable.GetString(-1928003314))
            dt_tot.Columns.Add(StringTable.GetString(-1928003300))
            dt_tot.Columns.Add(StringTable.GetString(-1928003284))
            dt_tot.Columns.Add(StringTable.GetString(-1928003274))
            Dim totRow As System.Data.DataRow
            For _rowIndex = 0 To dt_par.Rows.Count - 1
                totRow = dt_tot.NewRow()
                totRow(StringTable.GetString(-1927820605)) = dt_par.Rows(_rowIndex).Item(0)
                totRow(StringTable.GetString(-1928003314)) = dt_par.Rows(_rowIndex).Item(1)
                totRow(StringTable.GetString(-1928003300)) = dt_par.Rows(_rowIndex).Item(2)
                If DataTools.ContextType = 3 Then
                    totRow(StringTable.GetString(-1928003284)) = dt_par.Rows(_rowIndex).Item(1) + dt_par.Rows(_rowIndex).Item(2)
                Else
                    totRow(StringTable.GetString(-1928003284)) = dt_sum.Rows(_rowIndex).Item(1)
                End If
                totRow(StringTable.GetString(-1928003274)) = 0
                dt_tot.Rows.Add(totRow)
            Next
            Dim totTableName As String = StringTable.GetString(-1927998952)
            DataTools.SaveTable(dt_tot, totTableName)

            DataTools.CurrentCommand = StringTable.GetString(-1928003272)
            Dim dt_data As System.Data.DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            Dim nRows As Long = dt_data.Rows.Count
            Dim nCols As Long = dt_data.Columns.Count - 1
            If nRows > 10000 Then
                MsgBox(DataTools.Messages(253), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                Cursor.Current = Cursors.Default
                ConfirmAbort()
                If _abortRequested Then
                    ResetButton.Enabled = True
                    GetAnalisi1Button.Enabled = True
                    Exit Sub
                End If
            End If

            Dim colTotals(250) As Integer
            Dim matrix(CInt(nCols), CInt(nRows)) As Single
            For _rowIndex = 0 To dt_data.Rows.Count - 1
                For _columnIndex = 1 To dt_data.Columns.Count - 1
                    colTotals(_columnIndex) = CInt(colTotals(_columnIndex) + dt_data.Rows(_rowIndex).Item(_columnIndex))
                    matrix(_columnIndex, _rowIndex + 1) = CSng(dt_data.Rows(_rowIndex).Item(_columnIndex))
                Next
            Next

            Dim isSelected As Boolean
            If GetSelIndiciBox.Text = DataTools.Messages(1298) Then
                isSelected = True
            Else
                isSelected = False
            End If
            DataTools.ErrorCode = 1911
            ReportExporter.AnalyzeFrequencies(colTotals, matrix, nRows, CInt(nCols), isSelected)

            DataTools.DropTable(StringTable.GetString(-1927998909))
            Dim dt_res As System.Data.DataTable = New System.Data.DataTable()
            If DataTools.Options(1) <> 2 Then
                If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927997814) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927982769) & GridComboBox.Text & StringTable.GetString(-1928001805) & GridComboBox.Text & StringTable.GetString(-1927997512) & GridComboBox.Text & StringTable.GetString(-1927861904)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927982769) & GridComboBox.Text & StringTable.GetString(-1927997603) & GridComboBox.Text & StringTable.GetString(-1927997512) & GridComboBox.Text & StringTable.GetString(-1927861904)
                End If
                Dim dt_labels As System.Data.DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928001881)
                dt_res.Columns.Add(StringTable.GetString(-1927923582))
                For _fifteenthIntValue = 0 To dt_labels.Rows.Count - 2
                    DataTools.CurrentCommand = CStr(DataTools.CurrentCommand & StringTable.GetString(-1927861861) & dt_labels.Rows(_fifteenthIntValue).Item(0) & StringTable.GetString(-1927923519))
                    dt_res.Columns.Add(CStr(dt_labels.Rows(_fifteenthIntValue).Item(0)), Type.GetType(StringTable.GetString(-1927815541)))
                Next
                _fifteenthIntValue = dt_labels.Rows.Count - 1
                DataTools.CurrentCommand = CStr(DataTools.CurrentCommand & StringTable.GetString(-1927861861) & dt_labels.Rows(_fifteenthIntValue).Item(0) & StringTable.GetString(-1927923503))
                dt_res.Columns.Add(CStr(dt_labels.Rows(_fifteenthIntValue).Item(0)), Type.GetType(StringTable.GetString(-1927815541)))
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928001881)
                dt_res.Columns.Add(StringTable.GetString(-1927923582))
                DataTools.CurrentCommand = DataTools.CurrentCommand & StringTable.GetString(-1927861861) & DataTools.FileExtensions(1) & StringTable.GetString(-1927923519)
                dt_res.Columns.Add("" & DataTools.FileExtensions(1) & "", Type.GetType(StringTable.GetString(-1927815541)))
                DataTools.CurrentCommand = DataTools.CurrentCommand & StringTable.GetString(-1927861861) & DataTools.FileExtensions(2) & StringTable.GetString(-1927923503)
                dt_res.Columns.Add("" & DataTools.FileExtensions(2) & "", Type.GetType(StringTable.GetString(-1927815541)))
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If
            GetExportDizioButton.Enabled = True
            GetOverTreeButton.Enabled = True

            Dim resRow As System.Data.DataRow
            For _rowIndex = 0 To dt_data.Rows.Count - 1
                resRow = dt_res.NewRow()
                resRow(StringTable.GetString(-1927923582)) = dt_data.Rows(_rowIndex).Item(0)
                For _columnIndex = 1 To dt_data.Columns.Count - 1
                    resRow(dt_data.Columns(_columnIndex).ColumnName.ToString()) = matrix(_columnIndex, _rowIndex + 1)
                Next
                dt_res.Rows.Add(resRow)
            Next
            Dim resTableName As String = StringTable.GetString(-1927998909)
            Select Case DataTools.LanguageIndex
                Case 1
                    GetContextMenu1.Items(0).Text = StringTable.GetString(-1928001956) & GetSelIndiciBox.Text & StringTable.GetString(-1928001952)
                Case 2
                    GetContextMenu1.Items(0).Text = StringTable.GetString(-1928001930) & GetSelIndiciBox.Text
                Case 3
                    GetContextMenu1.Items(0).Text = StringTable.GetString(-1928002045) & GetSelIndiciBox.Text
                Case 4
                    GetContextMenu1.Items(0).Text = StringTable.GetString(-1928002010) & GetSelIndiciBox.Text
            End Select
            DataTools.SaveTable(dt_res, resTableName)
            DataTools.ResultsReady = True
            DataGrid.DataSource = Nothing
            DataGrid.Rows.Clear()
            DataGrid.Visible = False
            DataGrid.DataSource = dt_data
            DataGrid.Columns(0).HeaderCell.Value = StringTable.GetString(-1927863618)
            DataGrid.Columns(0).Frozen = True
            Me.Refresh()
            RefreshGridColumns()
            If DataTools.Progress = 57 Then
                HandleDetailRequest()
            End If
            Me.Refresh()
        End If

        If DataTools.AnalysisMode = 1 Then
            DataGrid.DataSource = Nothing
            DataGrid.Rows.Clear()
            DataGrid.Visible = False
            DataGrid.DataSource = dt_par
            DataGrid.Columns(0).HeaderCell.Value = StringTable.GetString(-1927863618)
            DataGrid.Columns(0).Frozen = True
            UpdateDisplay(Me, New EventArgs())
        End If

        DataGrid.Columns(0).Width = CInt(DataGrid.Width * 1.5 / 5)
        For _rowIndex = 1 To DataGrid.ColumnCount - 1
            DataGrid.Columns(_rowIndex).Width = CInt(DataGrid.Columns(0).Width / 3)
        Next
        For c = 1 To DataGrid.Columns.Count - 1
            DataGrid.Columns(c).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next
        DataGrid.Refresh()
        DataGrid.Visible = True
        UpdateDisplay(Me, New EventArgs())

        If DataTools.LanguageCodes(1) = StringTable.GetString(-1927999265) Then
            DataTools.DropTable(StringTable.GetString(-1928001596))
            DataTools.CurrentCommand = StringTable.GetString(-1928001565) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1928002383)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928002559)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        NotesTextBox.Visible = False
        ResetButton.Visible = True
        ResetButton.Enabled = True
        GetAnalisi1Button.Enabled = True
        ReportButton.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stops the load after the warning its caller has just shown (too few columns, too many
    ''' rows): _abortRequested tells LoadReportData and the handlers that called it to go no further.
    ''' </summary>
    Private Sub ConfirmAbort()
        _abortRequested = True
    End Sub

End Class
