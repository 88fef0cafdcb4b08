Imports System.IO


Partial Friend NotInheritable Class MainForm7
    Inherits Form

    Private Sub WriteSummaryReport()


        Cursor.Current = Cursors.WaitCursor

        Dim baseName As String
        Dim totalCount As Int32
        baseName = StringTable.Lookup(-1927928861)
        DataTools.CurrentCommand = StringTable.Lookup(-1927887272)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        Dim groupCount As Int16
        groupCount = CShort(DataTools.ScalarResult)

        DataTools.CurrentCommand = StringTable.Lookup(-1928047794)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        totalCount = CInt(DataTools.ScalarResult)

        DataTools.CurrentCommand = StringTable.Lookup(-1928215111)
        Dim table As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
        Dim rowCount As Int32 = table.Rows.Count
        If rowCount = 0 Then Exit Sub

        Dim fileName As String = baseName & StringTable.Lookup(-1927913316)
        Dim saveDialog As New SaveFileDialog With {.FileName = fileName,
        .Filter = StringTable.Lookup(-1927912291), .Title = StringTable.Lookup(-1927912268), .InitialDirectory = DataTools.InitialDirectory}
        If saveDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Or saveDialog.FileName = String.Empty Then Exit Sub
        Dim filePath As String = saveDialog.FileName
        DataTools.CheckFilePath(filePath)

        Using writer As New StreamWriter(saveDialog.FileName, True)

            writer.WriteLine(StringTable.Lookup(-1927913312))
            writer.WriteLine(StringTable.Lookup(-1928213878))
            writer.WriteLine(StringTable.Lookup(-1927913175))
            writer.WriteLine(StringTable.Lookup(-1927887030) & DataTools.LicenseKey & StringTable.Lookup(-1927886993))
            writer.WriteLine(StringTable.Lookup(-1927913175))
            writer.WriteLine(StringTable.Lookup(-1927914015))
            writer.WriteLine(StringTable.Lookup(-1927913093) & CStr(Today) & StringTable.Lookup(-1927824847) & CStr(TimeOfDay))
            writer.WriteLine(StringTable.Lookup(-1927887058))
            writer.WriteLine(StringTable.Lookup(-1927914015))
            writer.WriteLine(StringTable.Lookup(-1928213920) & Str(totalCount) & StringTable.Lookup(-1928213979) & Str(rowCount) & StringTable.Lookup(-1927887715) & Str(groupCount) & StringTable.Lookup(-1927887683))
            writer.WriteLine(StringTable.Lookup(-1927913175))

            writer.WriteLine(StringTable.Lookup(-1927913175))
            writer.WriteLine(StringTable.Lookup(-1927915890))
            writer.WriteLine(StringTable.Lookup(-1928213566))
            writer.WriteLine(StringTable.Lookup(-1927919487))

            '--------------------------------------------------------------------------------------
            Dim j As Int32
            Dim cut As Int16
            For j = 0 To table.Rows.Count - 1
                'TAB
                writer.WriteLine(StringTable.Lookup(-1928026213) & Str(table.Rows(j).Item(0)) & StringTable.Lookup(-1927915605))

                'TEXTID
                writer.WriteLine(StringTable.Lookup(-1927917892) + table.Rows(j).Item(1) + StringTable.Lookup(-1927915605))

                'DATE
                writer.WriteLine(StringTable.Lookup(-1928026213) & Format(table.Rows(j).Item(2), StringTable.Lookup(-1927840687)) & StringTable.Lookup(-1927915605))

                'TEXT OR ABSTRACT 
                If Len(table.Rows(j).Item(3)) > 80 Then
                    cut = InStr(40, table.Rows(j).Item(3), StringTable.Lookup(-1927846139))
                    If cut = 0 Then cut = 80
                Else
                    cut = Len(table.Rows(j).Item(3))
                End If
                writer.WriteLine(StringTable.Lookup(-1928213738) + Strings.Left(table.Rows(j).Item(3), cut) + StringTable.Lookup(-1928213709))
                writer.WriteLine(StringTable.Lookup(-1927917971))

            Next
            '--------------------------------------------------------------------------------------

            writer.WriteLine(StringTable.Lookup(-1928120127))
            writer.WriteLine(StringTable.Lookup(-1927916393))
            writer.WriteLine(StringTable.Lookup(-1927914015))
            writer.WriteLine(StringTable.Lookup(-1927914015))
            writer.WriteLine(StringTable.Lookup(-1927914015))
            writer.WriteLine(StringTable.Lookup(-1927920770))

        End Using

        Process.Start(saveDialog.FileName)


        Cursor.Current = Cursors.Default
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub WriteDetailedReport()

        Cursor.Current = Cursors.WaitCursor

        My.Forms.ProgressForm.Text = Trim(UCase(DataTools.Messages(1528)))

        My.Forms.ProgressForm.TextLine2.Text = DataTools.Messages(404)
        My.Forms.ProgressForm.TextLine1.Text = UCase(DataTools.Messages(219))
        My.Forms.ProgressForm.TextLine2.Visible = True
        My.Forms.ProgressForm.TextLine1.Visible = True
        My.Forms.ProgressForm.TextLine3.Visible = False
        My.Forms.ProgressForm.Choice1.Visible = False
        My.Forms.ProgressForm.Choice2.Visible = False
        My.Forms.ProgressForm.Choice3.Visible = False
        My.Forms.ProgressForm.OkChoice.Visible = False
        My.Forms.ProgressForm.BusyBar.Visible = True
        My.Forms.ProgressForm.Show()
        My.Forms.ProgressForm.Refresh()

        Dim reportName As String

        DataTools.CurrentCommand = StringTable.Lookup(-1927887118)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        Dim unitCount As Integer = CInt(DataTools.ScalarResult)

        DataTools.CurrentCommand = StringTable.Lookup(-1927887272)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        DataTools.PeriodCount = CInt(DataTools.ScalarResult)

        reportName = DataTools.LicenseKey + StringTable.Lookup(-1927842872) & DataTools.LanguageCodes(10)
        Dim fileName As String = reportName & StringTable.Lookup(-1927887338)

        Dim totalCount, itemCount, lastRow As Int32

        DataTools.CurrentCommand = StringTable.Lookup(-1927887328)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        itemCount = CInt(DataTools.ScalarResult)

        DataTools.CurrentCommand = StringTable.Lookup(-1927866905)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        totalCount = CInt(DataTools.ScalarResult)


        Dim saveDialog As New SaveFileDialog With {.FileName = fileName,
          .Filter = StringTable.Lookup(-1927912291), .Title = StringTable.Lookup(-1927912268), .InitialDirectory = DataTools.InitialDirectory}


        '< -----  CHECK PATH ----- >

        If saveDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Or saveDialog.FileName = String.Empty Then
            My.Forms.ProgressForm.Close()
            Cursor.Current = Cursors.Default
            GoTo goto1
        End If


        reportName = saveDialog.FileName
        DataTools.CheckFilePath(reportName)

        Cursor.Current = Cursors.WaitCursor

        ' ----------------

        Using writer As New StreamWriter(saveDialog.FileName, True)

            writer.WriteLine(StringTable.Lookup(-1927913312))
            writer.WriteLine(StringTable.Lookup(-1927886856))
            writer.WriteLine(StringTable.Lookup(-1927887030) & DataTools.LicenseKey & StringTable.Lookup(-1927886993))
            writer.WriteLine(StringTable.Lookup(-1927913175))
            writer.WriteLine(StringTable.Lookup(-1927914015))
            writer.WriteLine(StringTable.Lookup(-1927913093) & CStr(Today) & StringTable.Lookup(-1927824847) & CStr(TimeOfDay))
            writer.WriteLine(StringTable.Lookup(-1927887058))
            writer.WriteLine(StringTable.Lookup(-1927914015))
            writer.WriteLine(StringTable.Lookup(-1927887043) & Str(totalCount) & StringTable.Lookup(-1927887631) & Str(itemCount) & StringTable.Lookup(-1927887715) & Str(DataTools.PeriodCount) & StringTable.Lookup(-1927887683))
            writer.WriteLine(StringTable.Lookup(-1927913175))
            writer.WriteLine(StringTable.Lookup(-1927913175))

            writer.WriteLine(StringTable.Lookup(-1927887799))
            writer.WriteLine(StringTable.Lookup(-1927913175))
            writer.WriteLine(StringTable.Lookup(-1927887848))
            writer.WriteLine(StringTable.Lookup(-1927913175))

            writer.WriteLine(StringTable.Lookup(-1927887379))
            writer.WriteLine(StringTable.Lookup(-1927913175))
            writer.WriteLine(StringTable.Lookup(-1927913175))

            '--------------------------------------------------------------------------------------

            Dim printFlag As Int16 = 1

            Dim showCondition As Int16 = 0
            If DataTools.TableExists(StringTable.Lookup(-1927911672)) = True Then showCondition = 1

            Dim period As Integer
            Dim periodLabel As String
            Dim queryText As String
            For period = 1 To DataTools.PeriodCount

                DataTools.CurrentCommand = StringTable.Lookup(-1927887524) & CStr(period) & StringTable.Lookup(-1927816488)
                Dim periodTable As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

                '<  CONDITION RULE >
                lastRow = periodTable.Rows.Count - 1
                periodLabel = CStr(periodTable.Rows(lastRow).Item(0))

                ' -----FIRST LINE ------
                writer.WriteLine(StringTable.Lookup(-1927886135) & UCase(periodLabel) & StringTable.Lookup(-1927886178))
                writer.WriteLine(StringTable.Lookup(-1927913175))
                writer.WriteLine(StringTable.Lookup(-1927913175))

                ' ------SECOND SECTION------

                DataTools.DropTable(StringTable.Lookup(-1927809590))

                DataTools.CurrentCommand = StringTable.Lookup(-1927886166) & CStr(period) & StringTable.Lookup(-1927885973) & periodLabel & StringTable.Lookup(-1927886062)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                DataTools.DropTable(StringTable.Lookup(-1927886625))

                '< CONDITION LINE >
                DataTools.CurrentCommand = StringTable.Lookup(-1927886612) & CStr(period) & StringTable.Lookup(-1927886742)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.Lookup(-1927886845)
                Dim conditionTable As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

                DataTools.DropTable(StringTable.Lookup(-1927886625))

                Dim pos, termIndex, valueIndex, conditionIndex As Integer
                Dim condition As Object
                Dim queryValue As Object
                Dim matchCount As Integer, conditionLine As String

                For conditionIndex = 0 To conditionTable.Rows.Count - 1

                    condition = conditionTable.Rows(conditionIndex).Item(1)
                    DataTools.CurrentCommand = StringTable.Lookup(-1927886404) & condition & ""
                    Dim valueTable As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                    '< -----THIRD SECTION CONDITION ----- >
                    pos = valueTable.Rows.Count
                    If showCondition = 1 Then
                        conditionLine = StringTable.Lookup(-1927921024) & Trim(condition)
                    Else
                        conditionLine = ""
                    End If

                    For valueIndex = 0 To valueTable.Rows.Count - 1
                        conditionLine = conditionLine & (StringTable.Lookup(-1927886484) + valueTable.Rows(valueIndex).Item(StringTable.Lookup(-1927820605)))
                    Next

                    queryValue = conditionTable.Rows(conditionIndex).Item(2) : queryText = CStr(conditionTable.Rows(conditionIndex).Item(3))

                    writer.WriteLine(StringTable.Lookup(-1927921006) + conditionLine + StringTable.Lookup(-1927920964))
                    writer.WriteLine(StringTable.Lookup(-1927913175))
                    writer.WriteLine(StringTable.Lookup(-1927921085) & Replace(Format(conditionTable.Rows(conditionIndex).Item(0), StringTable.Lookup(-1927834686)), StringTable.Lookup(-1927843413), StringTable.Lookup(-1927843405)) & StringTable.Lookup(-1927822137))
                    writer.WriteLine(StringTable.Lookup(-1927913175))
                    writer.WriteLine(StringTable.Lookup(-1927913175))

                    Dim queryObject As Object = queryValue
                    DataTools.CurrentCommand = StringTable.Lookup(-1927886474) & queryObject & StringTable.Lookup(-1927885138)
                    Dim termTable As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                    matchCount = termTable.Rows.Count

                    '< -----FOURTH SECTION QUERY ----- >

                    If matchCount > 0 Then

                        For termIndex = 0 To matchCount - 1

                            pos = 0
                            Do
                                Dim startAt As Integer = pos + 1
                                pos = InStr(startAt, StringTable.Lookup(-1927846139) & UCase(queryText) & StringTable.Lookup(-1927846139), StringTable.Lookup(-1927846139) & Trim(termTable.Rows(termIndex).Item(0)) & StringTable.Lookup(-1927846139))
                                If pos > 0 Then
                                    queryText = Strings.Left(queryText, pos - 1) & StringTable.Lookup(-1927911467) & Mid(queryText, pos, Len(termTable.Rows(termIndex).Item(0))) & StringTable.Lookup(-1927911435) _
                                    & Mid(queryText, pos + Len(termTable.Rows(termIndex).Item(0)))
                                End If
                            Loop While Not pos = 0

                        Next

                        DataTools.NormalizeText(queryText)
                        writer.WriteLine(StringTable.Lookup(-1927920802))
                        writer.WriteLine(queryText)
                        writer.WriteLine(StringTable.Lookup(-1927911435))

                        writer.WriteLine(StringTable.Lookup(-1927913175))
                        writer.WriteLine(StringTable.Lookup(-1927913175))

                    End If

                Next

            Next

            writer.WriteLine(StringTable.Lookup(-1927914015))
            writer.WriteLine(StringTable.Lookup(-1927920770))


            Cursor.Current = Cursors.Default

        End Using

        Process.Start(saveDialog.FileName)


        My.Forms.ProgressForm.Close()

        Cursor.Current = Cursors.Default

goto1:

    End Sub


    '<  EVENT OF PIECE OF MENU >

    Private Sub OnReportClick(sender As Object, e As EventArgs) Handles SaveButton.Click

        If DataTools.ReportMode = 1 Then

            WriteDetailedReport()

        Else

            WriteSummaryReport()

        End If


    End Sub

    Private Sub LoadComboItems(sender As Object, e As EventArgs) Handles EditButton.Click

        Cursor.Current = Cursors.WaitCursor

        DataTools.CurrentCommand = StringTable.Lookup(-1928214326)

        DataTools.ScalarResult = 0

        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

        Dim recordCount As Integer
        recordCount = CInt(DataTools.ScalarResult)

        If (recordCount < 4) Then
            DataTools.CurrentCommand = StringTable.Lookup(-1928214288)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        recordCount = 0

        Dim tableName As String
        tableName = StringTable.Lookup(-1927809831)

        DataTools.DropTable(tableName)
        DataTools.CurrentCommand = StringTable.Lookup(-1928103215)

        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        tableName = StringTable.Lookup(-1927809207)

        DataTools.DropTable(tableName)

        DataTools.CurrentCommand = StringTable.Lookup(-1928214356)

        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.ErrorCode = 31
        DataTools.CurrentCommand = StringTable.Lookup(-1928214500)

        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim optionsDialog As New OptionsDialog
        optionsDialog.ShowDialog()

        If DataTools.ErrorCode = 35 Then
            DataTools.ErrorCode = 0
        Else
            DataTools.CurrentCommand = StringTable.Lookup(-1928214095)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.Lookup(-1928214254)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            CategoryCombo.Items.Clear()
            DataTools.CurrentCommand = StringTable.Lookup(-1928212816)
            Dim itemTable As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

            For recordCount = 0 To itemTable.Rows.Count - 1

                CategoryCombo.Items.Add(Trim(itemTable.Rows(recordCount).Item(0)))


            Next
            DataTools.ErrorCode = 0
        End If

    End Sub

    Private Sub OnCellClickShowChart(sender As Object, e As DataGridViewCellEventArgs) Handles ResultsGrid.CellClick

        If ImportButton.Enabled = True Then Exit Sub

        Dim rowIndex As Integer = e.RowIndex

        If rowIndex < 0 Then Exit Sub

        Dim clickedColumn As Integer

        clickedColumn = e.ColumnIndex

        Dim firstCell As String = ResultsGrid.Rows(e.RowIndex).Cells(0).Value

        DataTools.LanguageCodes(7) = firstCell

        DataTools.LanguageCodes(12) = StringTable.Lookup(-1927851875)

        DataTools.ChartItemCount = 0
        ReDim DataTools.ChartValues(ResultsGrid.ColumnCount)

        ReDim DataTools.ResultRows(ResultsGrid.ColumnCount)

        Dim col As Integer
        For col = 1 To ResultsGrid.ColumnCount - 1

            DataTools.ResultRows(col) = ResultsGrid.Columns(col).Name
            DataTools.ChartItemCount = DataTools.ChartItemCount + 1

        Next

        For _columnIndex = 1 To ResultsGrid.ColumnCount - 1

            DataTools.ChartValues(_columnIndex) = ResultsGrid.Rows(e.RowIndex).Cells(_columnIndex).Value


        Next

        Dim chartForm As New GalleFen.FormTabCharts
        chartForm.ShowDialog()

        Dim k As Integer
        For k = 1 To DataTools.ChartItemCount
            DataTools.ResultRows(k) = String.Empty
            DataTools.ChartValues(k) = String.Empty

        Next

        DataTools.ChartItemCount = 0


    End Sub

    Private Sub OnMultiSelectChanged(sender As Object, e As EventArgs) Handles GridModeRadio.CheckedChanged, ListModeRadio.CheckedChanged

        If DataTools.IsFormReady = False Then Exit Sub

        If DataTools.ChartItemCount = 21 Then
            DataTools.ChartItemCount = 0

        ElseIf GridModeRadio.Checked = True Then
            ResultsGrid.MultiSelect = False
            ImportButton.Enabled = False
            DataTools.IsBusy = False

        Else
            ResultsGrid.MultiSelect = True
            ImportButton.Enabled = True
            DataTools.IsBusy = True
            ShowMessageForCode(24S)
            DataTools.ChartItemCount = 21
        End If


    End Sub

    Private Sub OnChartSelectedRows(sender As Object, e As EventArgs) Handles ImportButton.Click

        '******************** MACRO-ANALYSIS  ******************

        If ChartModeCheck.Enabled = False Then Exit Sub

        If ChartModeCheck.Checked = False Then Exit Sub

        Dim lastSelected As Integer
        lastSelected = ResultsGrid.SelectedRows.Count - 1

        If lastSelected < 2 Then Exit Sub

        If lastSelected > 20 Then MsgBox(StringTable.Lookup(-1928212536), MsgBoxStyle.OkOnly, Nothing) : Exit Sub

        Dim r As Integer

        For r = 0 To ResultsGrid.Rows.Count - 1

            If ResultsGrid.Rows(r).Selected = True Then
                Exit For
            End If

        Next

        Dim tableName As String = StringTable.Lookup(-1927977691)
        DataTools.DropTable(tableName)
        DataTools.CurrentCommand = StringTable.Lookup(-1928212483)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        '  FORMAT DATATABLE
        Dim chartTable As New DataTable

        chartTable.Columns.Add(StringTable.Lookup(-1927917366))
        chartTable.Columns.Add(StringTable.Lookup(-1927881433))
        chartTable.Columns.Add(StringTable.Lookup(-1927832923))


        Dim row As DataRow

        Dim rowIndex, colIndex As Integer

        For rowIndex = 0 To ResultsGrid.Rows.Count - 1

            If ResultsGrid.Rows(rowIndex).Selected Then

                For colIndex = 1 To ResultsGrid.Columns.Count - 1


                    row = chartTable.NewRow()

                    row(StringTable.Lookup(-1927917366)) = ResultsGrid.Rows(rowIndex).Cells(0).Value
                    row(StringTable.Lookup(-1927881433)) = ResultsGrid.Columns(colIndex).HeaderCell.Value
                    row(StringTable.Lookup(-1927832923)) = ResultsGrid.Rows(rowIndex).Cells(colIndex).Value

                    chartTable.Rows.Add(row)

                Next

            End If

        Next
        tableName = StringTable.Lookup(-1927977691)


        DataTools.WriteTable(chartTable, tableName)

        If ResultsGrid.Columns(0).Name = Strings.Left(DataTools.Messages(1160), Len(DataTools.Messages(1160)) - 1) + StringTable.Lookup(-1927824847) _
            + UCase(DataTools.Messages(1520)) Then
            DataTools.IsBusy = False
            DataTools.ErrorCode = 577
        Else
            DataTools.IsBusy = True
        End If
        DataTools.LanguageCodes(12) = StringTable.Lookup(-1928160330)
        DataTools.LanguageCodes(4) = StringTable.Lookup(-1927917366)
        Dim chartForm As New GalleFen.FormTabCharts
        chartForm.ShowDialog()
        DataTools.ChartItemCount = 0
        tableName = StringTable.Lookup(-1927977691)
        DataTools.DropTable(tableName)

    End Sub



End Class
