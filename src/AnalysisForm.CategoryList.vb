Partial Class AnalysisForm
    Inherits System.Windows.Forms.Form

#Region "Event handlers"

    Private Sub ResetItemChecks(ByVal sender As Object, ByVal e As EventArgs) Handles SelCompareBox.SelectedIndexChanged
        If Not ExitButton().Enabled And DataTools.FileExtensions(1) = String.Empty And DataTools.FileExtensions(2) = String.Empty Then
            DataTools.FileExtensions(1) = String.Empty
            DataTools.FileExtensions(2) = String.Empty
            DataTools.AnalysisStage = 0
        End If
        If GetSelCompareBox().Text = DataTools.Messages(803) Then
            DataTools.FileExtensions(1) = String.Empty
            DataTools.FileExtensions(2) = String.Empty
            DataTools.AnalysisStage = 0
            DataTools.ComboboxStates(1) = 0
            LoadReportData()
            If _abortRequested Then Exit Sub
        End If
        For Each lvc As Object In GetSListView1().Items
            DataTools.CheckHandlingEnabled = False
            lvc.Checked = False
        Next
        GetSListView1().Enabled = True
        DataTools.CheckHandlingEnabled = True
    End Sub

    Private Sub HandleItemChecked(ByVal sender As Object, ByVal e As ItemCheckedEventArgs) Handles SListView1.ItemChecked
        If DataTools.CheckHandlingEnabled = False Then
            DataTools.CheckHandlingEnabled = True
        Else
            Dim TheCategory As String
            Dim NumChecked As Integer = 0
            For _rowIndex = 0 To GetSListView1().Items.Count - 1
                If GetSListView1().Items(_rowIndex).Checked = True Then
                    TheCategory = GetSListView1().Items(_rowIndex).Text
                    NumChecked += 1
                End If
            Next

            If TheCategory = String.Empty Then Exit Sub ' this happens when at least one item was just checked and the click menu gets an erroneous, spurious signal
            If GetSelCompareBox().Text = DataTools.Messages(1114) Then
                If NumChecked = 1 Then
                    DataTools.FileExtensions(1) = String.Empty
                    DataTools.FileExtensions(2) = String.Empty
                End If
            End If
            DataTools.ReportTitles(2) = GetSelIndiciBox().Text
            PreviewPictureBox().Visible = False
            DataTools.LanguageCodes(10) = TheCategory
            DataTools.LanguageCodes(2) = Trim(GridComboBox().Text)
            DataTools.LanguageCodes(3) = DataTools.LanguageCodes(10) ' in this case VAR2 = VAR1
            If GetSelCompareBox().Text = DataTools.Messages(803) Then
                Cursor.Current = Cursors.WaitCursor

                DataTools.CurrentCommand = "SELECT count(COd) FROM words WHERE " + DataTools.LanguageCodes(2) + " AND COV2 = '" + Replace(DataTools.LanguageCodes(3), "'", "''") + "';"
                DataTools.ScalarResult = 0
                DataTools.RunScalarQuery(DataTools.CurrentCommand, DataTools.ScalarResult) ' ("SELECT count(COd) FROM words WHERE FreqNum > 20 AND COV2 = 'POLITICS';  "
                If DataTools.ScalarResult < 3 Then
                    MsgBox(StringTable.GetString(-1927906585) + UCase(DataTools.LanguageCodes(3)) + StringTable.GetString(-1927942742) + DataTools.Messages(672) + StringTable.GetString(-1927942722) + Str(DataTools.ScalarResult) + StringTable.GetString(-1927942848) + DataTools.Messages(542), MsgBoxStyle.Exclamation, "")
                    DataTools.LanguageCodes(2) = String.Empty
                    DataTools.LanguageCodes(3) = String.Empty
                    Exit Sub ' nothing more to do
                End If
                DataTools.OptionFlags(15) = 2
                DataTools.ReportTitles(49) = StringTable.GetString(-1927942825)
                DataTools.FileExtensions(1) = TheCategory
                ExitButton().Enabled = True
                ExitButton().Text = DataTools.Messages(316) + " " + Strings.Left(DataTools.LanguageCodes(10), 10) + ")"

                DataTools.ComboboxStates(1) = 2
            Else
                Cursor.Current = Cursors.WaitCursor

                ' Assign VAR1 on the basis of the first item checked. Assign VAR2 on the basis of the second item checked.
                If DataTools.FileExtensions(1) = String.Empty Then DataTools.FileExtensions(1) = TheCategory Else DataTools.FileExtensions(2) = TheCategory
                _rowIndex = 0
                For Each lvc As Object In GetSListView1().Items
                    If lvc.Checked = True Then _rowIndex += 1
                Next
                If _rowIndex = 2 Then
                    If DataTools.FileExtensions(1) = DataTools.FileExtensions(2) Then
                        DataTools.FileExtensions(1) = String.Empty : DataTools.FileExtensions(1) = String.Empty ' reset
                        For Each lvc As ListViewItem In GetSListView1().Items
                            If lvc.Checked = True Then
                                If DataTools.FileExtensions(1) = String.Empty Then DataTools.FileExtensions(1) = lvc.Text Else DataTools.FileExtensions(2) = lvc.Text : Exit For
                            End If
                        Next
                    End If
                End If
                If _rowIndex >= 2 Then
                    GetSListView1().Enabled = False
                    ExitButton().Enabled = True
                    ExitButton().Text = UCase(DataTools.Messages(1530))
                    GetCalculateButton().Enabled = True

                    DataTools.AnalysisStage = 3 ' parroting finished, now create a CrossTable from existing "Pivot..." data
                    DataTools.ComboboxStates(1) = 2
                    LoadReportData()
                    If DataTools.ErrorCode = 589 Then
                        DataTools.ErrorCode = 0
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
                DataTools.ReportTitles(49) = StringTable.GetString(-1927942808)
            End If

            If GetSelIndiciBox().Text = DataTools.Messages(1298) Then
                DataTools.ReportTitles(50) = StringTable.GetString(-1928003274)
            Else
                DataTools.ReportTitles(50) = StringTable.GetString(-1927850951)
            End If

            GetSListView1().Refresh()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            GetSListView1().Refresh()
            DataTools.LanguageCodes(12) = StringTable.GetString(-1927992223)
            DataTools.LanguageCodes(20) = GetSelCompareBox().Text

            DataTools.ReportTitles(1) = TheCategory
            DataTools.OptionFlags(15) = 2
            Dim tablesForm As New GalleFen.FormTabTables
            tablesForm.ShowDialog()
            DataTools.ReportTitles(49) = String.Empty
            DataTools.ReportTitles(50) = String.Empty

            Cursor.Current = Cursors.Default
            For Each LV As ListViewItem In GetSListView1().CheckedItems
                DataTools.CheckHandlingEnabled = False
                LV.Checked = False
            Next
            GetSListView1().Enabled = True
            DataTools.CheckHandlingEnabled = False

            ResetItemChecks(Me, New EventArgs)

        End If
    End Sub
    Private Sub HandleColumnHeaderDraw(ByVal sender As Object, ByVal e As DrawListViewColumnHeaderEventArgs) Handles SListView1.DrawColumnHeader

        ' PURPOSE: : draw column header and add colors and styles.

        Dim sf As New System.Drawing.StringFormat
        If (e.Header.TextAlign = HorizontalAlignment.Center) Then
            sf.Alignment = StringAlignment.Center
        ElseIf (e.Header.TextAlign = HorizontalAlignment.Right) Then
            sf.Alignment = StringAlignment.Far
        End If
        sf.Alignment = StringAlignment.Center
        e.DrawBackground()
        e.Graphics.FillRectangle(Brushes.White, e.Bounds)
        Dim MyFont As New Font("Verdana", 8, FontStyle.Underline Or FontStyle.Bold)
        If DataTools.IsDemoMode = False Then
            e.Graphics.DrawString(e.Header.Text, MyFont, Brushes.Green, e.Bounds, sf)
        Else
            e.Graphics.DrawString(e.Header.Text, MyFont, Brushes.Orange, e.Bounds, sf)

        End If
        MyFont.Dispose()
        sf.Dispose()

    End Sub
    Private Sub HandleItemDraw(ByVal sender As Object, ByVal e As DrawListViewItemEventArgs) Handles SListView1.DrawItem
        e.DrawDefault = True
    End Sub

#End Region

End Class
