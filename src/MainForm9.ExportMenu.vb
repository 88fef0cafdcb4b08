Imports System.IO

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    Private Sub ExportMenuItemClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cms10.ItemClicked
        Dim Selezione As String = eventArgs.ClickedItem.ToString()
        If DataTools.ViewMode = 3 And GetResultsGrid().Visible Then
            Call GetOutputMenu().Hide()
            If Selezione = StringTable.GetString(-1927827367) Then
                Call DataTools.CopiaDati(GetResultsGrid(), StringTable.GetString(-1927863636))
            ElseIf Selezione = StringTable.GetString(-1927827330) Then
                Call DataTools.CopiaDatiConIntestazioni(GetResultsGrid(), "DataGridViewDocsTermsSimilarity.txt")
            End If
        Else
            Dim AppcvsTterms As DataGridView = WordsGrid
            Dim Terms As String = If(AppcvsTterms.CurrentRow Is Nothing, String.Empty, AppcvsTterms.CurrentRow.Cells(1).Value)
            If AppcvsTterms.RowCount < 10 Then
                MsgBox(StringTable.GetString(-1927827437))
                Exit Sub
            End If
            Call GetOutputMenu().Hide()
            Dim Dialog As New SaveFileDialog()
            If Selezione = StringTable.GetString(-1927827330) Then
                If DataTools.ViewMode = 2 Then
                    Dialog.FileName = FirstWordBox.Text +
                    StringTable.GetString(-1927842872) + SecondWordBox.Text + "_Docs.txt"
                Else
                    Dialog.FileName = DataTools.LanguageCodes(4) + "_Docs.txt"
                End If
                Dialog.Filter = "txt files (*.txt)|*.txt|Excel files |*.xls"
                Dialog.Title = StringTable.GetString(-1927826984)
                Dialog.InitialDirectory = DataTools.InitialDirectory
                If Dialog.ShowDialog <> System.Windows.Forms.DialogResult.OK _
                    Or Dialog.FileName = String.Empty Then Exit Sub
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                If DataTools.ViewMode = 2 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927826953)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927827079)
                End If
                Dim Dt As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                Dim RecordCount As Int64 = Dt.Rows.Count
                Try
                    DataTools.Save_Path_Archiviation((Dialog.FileName))
                    Dim out As New StreamWriter(Dialog.FileName, True, System.Text.Encoding.UTF8)
                    Using (out)
                        Terms = String.Empty
                        If DataTools.ViewMode = 2 Then
                            Terms = "Doc" + Chr(9) + "Words"
                        Else
                            Terms = "DocID" + Chr(9) + "Words"
                        End If
                        out.WriteLine(Terms)
                        Terms = String.Empty
                        For _rowIndex = 0 To RecordCount - 1
                            Terms = Dt.Rows(_rowIndex).Item(0) + Chr(9) + Dt.Rows(_rowIndex).Item(1) + Chr(9) + Str(Dt.Rows(_rowIndex).Item(2)) +
                                Chr(9) + Str(Dt.Rows(_rowIndex).Item(3)) + Chr(9) + Str(Dt.Rows(_rowIndex).Item(4))
                            out.WriteLine(Terms)
                        Next
                        Call out.Close()
                    End Using
                    System.Windows.Forms.MessageBox.Show(DataTools.Messages(1709))
                Catch exc As Exception
                    System.Windows.Forms.MessageBox.Show(exc.Message)
                End Try
                System.Windows.Forms.Cursor.Current = Cursors.Default
            ElseIf Selezione = StringTable.GetString(-1927827367) Then
                If DataTools.ViewMode = 2 Then
                    Terms = FirstWordBox.Text + StringTable.GetString(-1927842872) + SecondWordBox.Text + "_Docs"
                    DataTools.CurrentCommand = StringTable.GetString(-1927826953)
                Else
                    Terms = DataTools.LanguageCodes(4) + "_Docs"
                    DataTools.CurrentCommand = StringTable.GetString(-1927827079)
                End If
                Dim Dt As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                GetResultsGrid().DataSource = Nothing
                GetResultsGrid().Rows.Clear()
                GetResultsGrid().DataSource = Dt
                Call DataTools.CopiaDati(GetResultsGrid(), Terms)
                GetResultsGrid().DataSource = Nothing
                GetResultsGrid().Rows.Clear()
            ElseIf Selezione = DataTools.Messages(1733) Then
                Terms = "RowsForExportContext.txt"
                Call DataTools.CopiaDati(AppcvsTterms, Terms)
            ElseIf Selezione = DataTools.Messages(1732) Then
                Terms = "DataGridViewDocsTermsSimilarity.txt"
                Call DataTools.CopiaDatiConIntestazioni(AppcvsTterms, Terms)
            ElseIf Selezione = DataTools.Messages(1728) + " (" + Str(DataTools.Options(48)) Then
                Dialog.FileName = "CoPresenzeTermini-Termini.txt"
                Dialog.Filter = "txt files (*.txt)|*.txt|Excel files |*.xls"
                Dialog.Title = StringTable.GetString(-1927826984)
                Dialog.InitialDirectory = DataTools.InitialDirectory
                If Dialog.ShowDialog <> System.Windows.Forms.DialogResult.OK _
                    Or Dialog.FileName = String.Empty Then Exit Sub
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                DataTools.CurrentCommand = "SELECT Wrd1, Wrd2, COUNT(Wrd1)" +
                " FROM ContextUnitsRows GROUP BY Wrd1, Wrd2" +
                " HAVING Count(*) > " + CStr(DataTools.Options(48)) +
                " ORDER BY Wrd1, Wrd2;"
                Dim Dt As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                Dim RecordCount As Int64 = Dt.Rows.Count
                Try
                    DataTools.Save_Path_Archiviation((Dialog.FileName))
                    Dim out As New StreamWriter(Dialog.FileName, True, System.Text.Encoding.UTF8)
                    Using (out)
                        Terms = String.Empty
                        Terms = "Word_1" + Chr(9) + "Word_2" + Chr(9) + "Co_Presences"
                        out.WriteLine(Terms)
                        Terms = String.Empty
                        For _rowIndex = 0 To RecordCount - 1
                            Terms = Dt.Rows(_rowIndex).Item(0) + Chr(9) + Dt.Rows(_rowIndex).Item(1) + Chr(9) + Str(Dt.Rows(_rowIndex).Item(2))
                            out.WriteLine(Terms)
                        Next
                        Call out.Close()
                    End Using
                    System.Windows.Forms.MessageBox.Show(DataTools.Messages(1709))
                Catch exc As Exception
                    System.Windows.Forms.MessageBox.Show(exc.Message)
                End Try
            ElseIf Selezione = DataTools.Messages(1728) Then
                Dialog.FileName = "CoPresenzeTermini-Termini.txt"
                Dialog.Filter = "txt files (*.txt)|*.txt|Excel files |*.xls"
                Dialog.Title = StringTable.GetString(-1927826984)
                Dialog.InitialDirectory = DataTools.InitialDirectory
                If Dialog.ShowDialog <> System.Windows.Forms.DialogResult.OK _
                    Or Dialog.FileName = String.Empty Then Exit Sub
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                DataTools.CurrentCommand = "SELECT * FROM ContextUnitsRows;"
                Dim Dt As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                Dim RecordCount As Int64 = Dt.Rows.Count
                Try
                    DataTools.Save_Path_Archiviation((Dialog.FileName))
                    Dim out As New StreamWriter(Dialog.FileName, True, System.Text.Encoding.UTF8)
                    Using (out)
                        Terms = String.Empty
                        Terms = "Word_1" + Chr(9) + "Word_2" + Chr(9) + "Co_Presences"
                        out.WriteLine(Terms)
                        Terms = String.Empty
                        For _rowIndex = 0 To RecordCount - 1
                            For _columnIndex = 1 To Dt.Columns.Count - 1
                                If Not IsDBNull(Dt.Rows(_rowIndex).Item(_columnIndex)) Then
                                    If Dt.Rows(_rowIndex).Item(_columnIndex) > 0 Then
                                        Terms = Dt.Rows(_rowIndex).Item(0) + Chr(9) + Dt.Columns(_columnIndex).ColumnName.ToString() + Chr(9) + Str(Dt.Rows(_rowIndex).Item(_columnIndex))
                                        out.WriteLine(Terms)
                                    End If
                                End If
                            Next
                        Next
                        Call out.Close()
                    End Using
                    System.Windows.Forms.MessageBox.Show(DataTools.Messages(1709))
                Catch exc As Exception
                    System.Windows.Forms.MessageBox.Show(exc.Message)
                End Try
            ElseIf Selezione = DataTools.Messages(1729) Then
                If DataTools.ViewMode <> 4 Then
                    Dim Terms1, Terms2, Terms3 As String
                    Dim Reply As Integer
                    Terms1 = DataTools.Messages(1555)
                    Terms2 = DataTools.Messages(1556)
                    Terms3 = DataTools.Messages(1557)
                    Reply = MsgBox(UCase(Terms1) + StringTable.GetString(-1927843940) + UCase(Terms2) +
                                       StringTable.GetString(-1927843940) + UCase(Terms3) + StringTable.GetString(-1927843940) + DataTools.Messages(1190),
                        MsgBoxStyle.YesNo, StringTable.GetString(-1927846943))
                    If Reply = MsgBoxResult.No Then Exit Sub
                    Dim Ar(5000, 5000) As Double
                    Dialog.FileName = "ExportFile_[" +
                                        UCase(FirstWordBox.Text) + "].txt"
                    Dialog.Filter = "txt files (*.txt)|*.txt|Excel files |*.xls"
                    Dialog.Title = StringTable.GetString(-1927826984)
                    Dialog.InitialDirectory = DataTools.InitialDirectory
                    If Dialog.ShowDialog <> System.Windows.Forms.DialogResult.OK _
                            Or Dialog.FileName = String.Empty Then Exit Sub
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    Try
                        DataTools.Save_Path_Archiviation((Dialog.FileName))
                        Dim out As New StreamWriter(Dialog.FileName, True, System.Text.Encoding.UTF8)
                        Using (out)
                            Terms3 = String.Empty
                            Terms3 = "FROM" + Chr(9) + "TO" + Chr(9) + "WEIGHT"
                            out.WriteLine(Terms3)
                            Terms3 = String.Empty
                            Dim AxisX As Single, AxisY As Object
                            ReDim Ar(5000, 5000)
                            If DataTools.Dimension = 1 Then
                                DataTools.CurrentCommand = "SELECT DocID FROM TextPreserved;"
                                Dim Dta As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                                If Dta.Rows.Count > 5000 Then ReDim Ar(Dta.Rows.Count, Dta.Rows.Count)
                                Call ReportExporter.ComputeSimilarityMatrix(UCase(FirstWordBox.Text), AxisX, AxisY, Ar)
                                Dim ArrDocId(Dta.Rows.Count) As String
                                For _rowIndex = 0 To Dta.Rows.Count - 1
                                    ArrDocId(_rowIndex + 1) = Dta.Rows(_rowIndex).Item(0)
                                Next
                                For _rowIndex = 1 To Dta.Rows.Count
                                    Terms3 = String.Empty
                                    For _columnIndex = 1 To Dta.Rows.Count
                                        If Ar(_rowIndex, _columnIndex) > 0 Then
                                            Terms3 = ArrDocId(_rowIndex) + Chr(9) + ArrDocId(_columnIndex) + Chr(9) + Format(Ar(_rowIndex, _columnIndex), "0.000")
                                            out.WriteLine(Terms3)
                                        End If
                                    Next
                                Next
                            Else
                                DataTools.CurrentCommand = "SELECT DocID FROM TextPreserved;"
                                Dim Dta As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                                Dim ArrDocId(Dta.Rows.Count) As String
                                For _rowIndex = 1 To Dta.Rows.Count
                                    ArrDocId(_rowIndex) = Dta.Rows(_rowIndex - 1).Item(0)
                                Next
                                Dim Ar1(Dta.Rows.Count, Dta.Rows.Count) As Double
                                Dim Ar2(Dta.Rows.Count, Dta.Rows.Count) As Double
                                Dim Ar3(,) As Double
                                Call ReportExporter.ComputeSimilarityMatrix(UCase(FirstWordBox.Text), AxisX, AxisY, Ar1)
                                Call ReportExporter.ComputeSecondOrderSimilarity(AxisX, AxisY, Ar1, Ar2, Ar3)
                                For _rowIndex = 1 To Dta.Rows.Count
                                    Terms3 = String.Empty
                                    For _columnIndex = 1 To Dta.Rows.Count
                                        If Ar2(_rowIndex, _columnIndex) > 0 Then
                                            Terms3 = ArrDocId(_rowIndex) + Chr(9) + ArrDocId(_columnIndex) + Chr(9) + Format(Ar2(_rowIndex, _columnIndex), "0.000")
                                            out.WriteLine(Terms3)
                                        End If
                                    Next
                                Next
                            End If
                        End Using
                        MessageBox.Show(DataTools.Messages(1709))
                    Catch exc As Exception
                        MessageBox.Show(exc.Message)
                    End Try
                Else
                    Dialog.FileName = "CoPresenzeTermini-Termini.txt"
                    Dialog.Filter = "txt files (*.txt)|*.txt|Excel files |*.xls"
                    Dialog.Title = StringTable.GetString(-1927826984)
                    Dialog.InitialDirectory = DataTools.InitialDirectory
                    If Dialog.ShowDialog <> System.Windows.Forms.DialogResult.OK _
                            Or Dialog.FileName = String.Empty Then Exit Sub
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    DataTools.CurrentCommand = StringTable.GetString(-1927826404)
                    Dim Dt As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                    Dim RecordCount As Int64 = Dt.Rows.Count
                    Try
                        DataTools.Save_Path_Archiviation((Dialog.FileName))
                        Dim out As New StreamWriter(Dialog.FileName, True, System.Text.Encoding.UTF8)
                        Using (out)
                            Terms = String.Empty
                            Terms = "DocID" + Chr(9) + "Words"
                            out.WriteLine(Terms)
                            Terms = String.Empty
                            For _rowIndex = 0 To RecordCount - 1
                                For _columnIndex = 1 To Dt.Columns.Count - 1
                                    If Not IsDBNull(Dt.Rows(_rowIndex).Item(_columnIndex)) Then
                                        If Dt.Rows(_rowIndex).Item(_columnIndex) > 0 Then
                                            Terms = Dt.Rows(_rowIndex).Item(0) + Chr(9) + Dt.Columns(_columnIndex).ColumnName.ToString() + Chr(9) + Str(Dt.Rows(_rowIndex).Item(_columnIndex))
                                            out.WriteLine(Terms)
                                        End If
                                    End If
                                Next
                            Next
                            Call out.Close()
                        End Using
                        System.Windows.Forms.MessageBox.Show(DataTools.Messages(1709))
                    Catch exc As Exception
                        System.Windows.Forms.MessageBox.Show(exc.Message)
                    End Try
                End If
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

    Private Sub ConfirmDeleteRecord()
        Dim Reply As Integer
        If DataTools.LanguageCodes(8) = String.Empty Then Exit Sub
        My.Forms.ProgressForm.Hide()
        Reply = MsgBox(DataTools.Messages(1356) + StringTable.GetString(-1927850543) + UCase(DataTools.LanguageCodes(8)) +
                       StringTable.GetString(-1927825932) + DataTools.Messages(1357),
                       MsgBoxStyle.YesNo, StringTable.GetString(-1927846943))
        If Reply = MsgBoxResult.No Then Exit Sub
        If DataTools.ViewMode = 1 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927825922) + DataTools.LanguageCodes(8) + StringTable.GetString(-1927866227)
            Call DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
            If CType(GetChart(), Control).Visible Then
                Call BuildChart()
            Else
                Call LoadAndPlot()
            End If
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927826067) + DataTools.LanguageCodes(8) + StringTable.GetString(-1927843274)
            Call DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
            If CType(GetChart(), Control).Visible Then
                DataTools.ChartRefresh = True
                Call BuildChart2()
            End If
        End If
        DataTools.LanguageCodes(8) = String.Empty
    End Sub

    Private Sub ConfirmDeleteRecordLocalized()
        Dim Reply As Integer
        If DataTools.LanguageCodes(8) = String.Empty Then Exit Sub
        My.Forms.ProgressForm.Hide()
        Reply = MsgBox(DataTools.Messages(1456) + StringTable.GetString(-1927850543) + UCase(DataTools.LanguageCodes(8)) +
                       StringTable.GetString(-1927825932),
                       MsgBoxStyle.YesNo, StringTable.GetString(-1927846943))
        If Reply = MsgBoxResult.No Then Exit Sub
        If DataTools.ViewMode = 1 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927824699) + DataTools.LanguageCodes(8) + StringTable.GetString(-1927866227)
            Call DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
            If CType(GetChart(), Control).Visible Then
                Call BuildChart()
            Else
                Call LoadAndPlot()
            End If
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927824725) + DataTools.LanguageCodes(8) + StringTable.GetString(-1927843274)
            Call DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
            If CType(GetChart(), Control).Visible Then
                Call BuildChart2()
            End If
        End If
        DataTools.LanguageCodes(8) = String.Empty
    End Sub

End Class
