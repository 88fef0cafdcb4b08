' Responds to a new selection in ComboBox01 either by handing off to BuildChart or by drawing a
' stacked-percentage bar chart of the selected table, then offers to export a
' counts-and-percentages report to a file and open it. Every query is assembled in
' DataTools.CurrentCommand from StringTable fragments, the selected text and a prefix with its
' length. A probe query and a scalar query settle that prefix. A values query then feeds the chart
' and is run again for the report, and per-column sum queries fill the report's footer rows. The
' PegoViewer control is reset before its subset and point counts are set, and
' DataTools.AnalysisState is updated only when an export completes.
Imports Gigasoft.ProEssentials.Enums

Partial Class ChartForm
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------
    ' Percentage bar chart of the selected table and export of its report
    '-----------------------------------------------------------------------------------
    Private Sub GenerateReport(sender As Object, e As EventArgs) Handles ComboBox01.SelectedIndexChanged
        ' prefixCode stays Nothing unless the language test below reads it from the probe table,
        ' and warningText is filled only when the chart is skipped for size.
        Dim prefixCode As String = Nothing, warningText As String = Nothing
        Dim scalarValue As Integer
        Dim ratio As Single
        Dim fileName As String
        Dim j As Integer, labelIndex As Integer, prefixLength As Integer, labelLength As Integer
        Dim rowTotals As Long()
        Dim prefix As String, tableSuffix As String
        Dim lastRow As Integer
        Dim rowName As String
        Dim hasLabels As Short
        Dim labelRows As Integer
        Dim colCount As Integer, rowCount As Integer
        Dim saveDialog As SaveFileDialog
        Dim answer As Short
        Dim grandTotal As Integer
        Dim probeTable As DataTable, valuesTable As DataTable
        Dim defaultName As String
        Dim labelTable As DataTable
        Dim totals As Integer()
        Dim reportTable As DataTable, headerTable As DataTable
        Dim lastSumRow As Short
        Dim sumTable As DataTable, percentHeaderTable As DataTable
        Dim lastPercentRow As Short
        Dim percentSumTable As DataTable

        ' The handler does nothing until the data is ready, and it stops Timer01 before any query
        ' or dialog runs.
        If DataTools.IsDataReady Then
            Timer01.Enabled = False

            ' The selection is compared with Messages(720) minus its first three characters,
            ' because Mid starts at position 4. A match hands off to BuildChart and skips the
            ' chart and the export below.
            If ComboBox01.Text = Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))) Then
                BuildChart()
            Else
                ' tableSuffix is prefix without its first character; it names the probed table and
                ' appears in the over-size warning.
                prefix = StringTable.GetString(-1927842872) + ComboBox01.Text
                prefixLength = Len(prefix)
                tableSuffix = Mid(prefix, 2, prefixLength)
                DataTools.CurrentCommand = StringTable.GetString(-1927982769) + tableSuffix + StringTable.GetString(-1927982752)
                probeTable = DataTools.OpenTable(DataTools.CurrentCommand)
                ' lastRow is the probe table's last index, so the language branch below needs the
                ' probe to return at least one row.
                lastRow = probeTable.Rows.Count - 1

                DataTools.CurrentCommand = StringTable.GetString(-1928067182)
                ' ScalarResult is zeroed before the call, and its result is converted with CInt,
                ' so the query must yield a number.
                DataTools.ScalarResult = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                scalarValue = CInt(DataTools.ScalarResult)

                ' In one language branch the prefix code is the first three characters of column 0
                ' of the probe's last row. In the other, the whole prefix is replaced when the
                ' scalar equals 1, and its length is recomputed.
                If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                    prefixCode = Strings.Left(CStr(probeTable.Rows(lastRow)(0)), 3)
                Else
                    If scalarValue = 1 Then
                        prefix = StringTable.GetString(-1928009764)
                    End If
                    prefixLength = Len(prefix)
                End If

                ' When the prefix code matches, the prefix is swapped for a fixed fragment and its
                ' length is forced to 3 without measuring it.
                If prefixCode = StringTable.GetString(-1927982721) Then
                    prefixLength = 3
                    prefix = StringTable.GetString(-1927982847)
                End If

                ' After this substitution, a prefix equal to this fragment is what makes the point
                ' labels below cut one character fewer.
                If prefix = StringTable.GetString(-1927982837) Then
                    prefix = StringTable.GetString(-1927982812)
                    prefixLength = Len(prefix)
                End If

                ' Str puts a leading space before a non-negative number, e.g. Str(3) is " 3". The
                ' result has the row name in column 0 and numeric values in columns 1 onward.
                DataTools.CurrentCommand = StringTable.GetString(-1928009759) & Str(prefixLength) & StringTable.GetString(-1927981429) & prefix & StringTable.GetString(-1927843274)
                valuesTable = DataTools.OpenTable(DataTools.CurrentCommand)
                rowCount = valuesTable.Rows.Count
                colCount = valuesTable.Columns.Count

                ' Empty cells count as zero
                For _currentIndex = 0 To valuesTable.Rows.Count - 1
                    ' Nulls are overwritten with 0 in place, so the later IsDBNull guards on this
                    ' table always pass.
                    For j = 1 To valuesTable.Columns.Count - 1
                        If IsDBNull(valuesTable.Rows(_currentIndex)(j)) Then
                            valuesTable.Rows(_currentIndex)(j) = 0
                        End If
                    Next
                Next

                ' The chart is built only for at most 30 rows and at most 20 subsets. Otherwise a
                ' warning naming the table and its row count is built instead, and the viewer is
                ' left as it was.
                If rowCount < 31 And DataTools.SubsetCount <= 20 Then
                    ' ReDim gives indices 0 to rowCount. Index 0 is unused, so table row i-1 is
                    ' totalled at index i.
                    ReDim rowTotals(rowCount)

                    ' Row totals
                    For _currentIndex = 1 To rowCount
                        For j = 1 To colCount - 1
                            If Not IsDBNull(valuesTable.Rows(_currentIndex - 1)(j)) Then
                                If valuesTable.Rows(_currentIndex - 1)(j) > 0 Then
                                    ' Only positive cells add to the total. For example, a row of
                                    ' 2, 0 and 3 gives 5, while a row of 2 and -1 gives 2.
                                    rowTotals(_currentIndex) = rowTotals(_currentIndex) + valuesTable.Rows(_currentIndex - 1)(j)
                                End If
                            End If
                        Next
                    Next

                    ' These buttons are disabled only when the legacy configuration is off.
                    If Not DataTools.UseLegacyConfig Then
                        Button20.Enabled = False
                        Button17.Enabled = False
                        Button16.Enabled = False
                        Button20.Enabled = False
                        Button21.Enabled = False
                        Button22.Enabled = False
                        Button23.Enabled = False
                    End If

                    ' Every viewer is hidden first so that only PegoViewer is made visible at the
                    ' end of the chart branch.
                    K3_rtb_SazCases.Visible = False
                    PegoViewer.Visible = False
                    PepsoViewer.Visible = False
                    PesgoViewer.Visible = False
                    Pe3doViewer.Visible = False

                    ' The viewer is reinitialised and reset before its size is set: one subset per
                    ' value column (colCount - 1) and one point per row.
                    PegoViewer.PeFunction.Reinitialize()
                    PegoViewer.PeFunction.ReinitializeResetImage()
                    PegoViewer.PeFunction.Reset()
                    PegoViewer.PeData.Subsets = colCount - 1
                    PegoViewer.PeData.Points = rowCount

                    For _currentIndex = 1 To colCount - 1
                        For j = 1 To rowCount
                            ' Point labels are reassigned once for every subset with the same
                            ' values. Mid from prefixLength + 2 removes the prefix plus one more
                            ' character, e.g. length 3 turns "ABC_X1" into "X1". With the special
                            ' prefix, only the prefix itself is removed.
                            labelLength = Len(valuesTable.Rows(j - 1)(0))
                            If prefix <> StringTable.GetString(-1927982812) Then
                                PegoViewer.PeString.PointLabels(j - 1) = Mid(CStr(valuesTable.Rows(j - 1)(0)), prefixLength + 2, labelLength)
                            Else
                                PegoViewer.PeString.PointLabels(j - 1) = Mid(CStr(valuesTable.Rows(j - 1)(0)), prefixLength + 1, labelLength)
                            End If
                            If Not IsDBNull(valuesTable.Rows(j - 1)(_currentIndex)) Then
                                ' Each cell becomes its share of the row total, e.g. 2 of 5 gives
                                ' 0.4, and a zero total gives 0 instead of a division error.
                                ratio = If(rowTotals(j) = 0, 0, CSng(valuesTable.Rows(j - 1)(_currentIndex) / rowTotals(j)))
                                PegoViewer.PeData.Y(_currentIndex - 1, j - 1) = ratio
                            End If
                        Next
                    Next

                    hasLabels = 0
                    ' When the label table exists, column 1 of each of its rows becomes a subset
                    ' label. Otherwise the labels are a fixed fragment followed by Str(n), with n
                    ' counting from 1.
                    If DataTools.HasLabelTable(Paths(1)) Then
                        hasLabels = 1
                    End If

                    If hasLabels = 1 Then
                        If Not DataTools.UseLegacyConfig Then
                            DataTools.CurrentCommand = StringTable.GetString(-1928009873)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1928010549)
                        End If
                        labelTable = DataTools.OpenTable(DataTools.CurrentCommand)
                        For labelIndex = 0 To labelTable.Rows.Count - 1
                            PegoViewer.PeString.SubsetLabels(labelIndex) = CStr(labelTable.Rows(labelIndex)(1))
                        Next
                    Else
                        For labelIndex = 0 To colCount - 2
                            PegoViewer.PeString.SubsetLabels(labelIndex) = StringTable.GetString(-1927975722) + Str(labelIndex + 1)
                        Next
                    End If

                    ' The default style is applied and the chart is reinitialised before the plot
                    ' method and ConfigureChart, so the title, font and menu settings that follow
                    ' are applied last.
                    ChartConfigurator.ApplyDefaultStyle(PegoViewer)
                    PegoViewer.PeFunction.Reinitialize()
                    PegoViewer.PePlot.Method = GraphPlottingMethod.BarStackedPercent
                    ConfigureChart(PegoViewer)

                    PegoViewer.PeString.MainTitle = DataTools.Messages(1154) + UCase(ComboBox01.Text) + StringTable.GetString(-1927850533)
                    PegoViewer.PePlot.Option.GradientBars = 8
                    PegoViewer.PePlot.DataShadows = DataShadows.ThreeDimensional
                    PegoViewer.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
                    PegoViewer.PeFont.SizeTitleCntl = 0.8F
                    PegoViewer.PeFont.MainTitle.Bold = True
                    PegoViewer.PeUserInterface.Dialog.PlotCustomization = True
                    PegoViewer.PeUserInterface.Menu.DataPrecision = MenuControl.Show
                    PegoViewer.PeUserInterface.Menu.MarkDataPoints = MenuControl.Show
                    PegoViewer.PeUserInterface.Menu.ShowLegend = MenuControl.Show
                    PegoViewer.PeUserInterface.Menu.GraphPlusTable = MenuControl.Show

                    PepsoViewer.Visible = False
                    PesgoViewer.Visible = False
                    Pe3doViewer.Visible = False

                    ' Demo mode paints the desk and the graph background white.
                    If DataTools.IsDemoMode Then
                        PegoViewer.PeColor.Desk = Color.White
                        PegoViewer.PeColor.GraphBackground = Color.White
                    End If

                    PegoViewer.Visible = True
                Else
                    ' The warning shows the table name in upper case and the row count that
                    ' exceeded the limit.
                    warningText = DataTools.Messages(647) & UCase(tableSuffix) & DataTools.Messages(146) & Str(rowCount) & StringTable.GetString(-1927981502) & DataTools.Messages(527)
                End If

                ' The export prompt follows whether or not the chart was drawn, and with more than
                ' 30 rows the size warning is placed before the question.
                InfoPanel.Visible = False

                If rowCount < 31 Then
                    answer = CShort(MsgBox(DataTools.Messages(1406), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
                Else
                    answer = CShort(MsgBox(warningText + StringTable.GetString(-1927843940) + DataTools.Messages(1406), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
                End If
                ' Answering No ends the handler before any file is touched, so AnalysisState stays
                ' unchanged.
                If answer = MsgBoxResult.No Then Exit Sub

                defaultName = UCase(ComboBox01.Text) + StringTable.GetString(-1928010561)
                saveDialog = New SaveFileDialog
                saveDialog.FileName = defaultName
                saveDialog.Filter = StringTable.GetString(-1927912291)
                saveDialog.Title = StringTable.GetString(-1927912268)
                saveDialog.InitialDirectory = DataTools.InitialDirectory
                ' A cancelled dialog or an empty file name ends the handler without writing
                ' anything.
                If Not saveDialog.ShowDialog() = DialogResult.OK Or saveDialog.FileName = String.Empty Then Exit Sub

                fileName = saveDialog.FileName
                ' PrepareOutputFile runs on the chosen path before the writer opens it in append
                ' mode, because of the True argument.
                DataTools.PrepareOutputFile(fileName)

                ' The two configuration branches write the same layout and differ only in two
                ' lines of fixed text.
                Using writer As New IO.StreamWriter(saveDialog.FileName, True)
                    writer.WriteLine(StringTable.GetString(-1927913312))
                    writer.WriteLine(StringTable.GetString(-1927990850) + UCase(ComboBox01.Text) + StringTable.GetString(-1928010677))
                    writer.WriteLine(StringTable.GetString(-1927913175))

                    If Not DataTools.UseLegacyConfig Then
                        writer.WriteLine(StringTable.GetString(-1928010633))
                        writer.WriteLine(StringTable.GetString(-1927913175))
                        writer.WriteLine(StringTable.GetString(-1927913175))
                        writer.WriteLine(StringTable.GetString(-1928010693) + UCase(ComboBox01.Text) + StringTable.GetString(-1928010366))
                        writer.WriteLine(StringTable.GetString(-1927913175))
                        writer.WriteLine(StringTable.GetString(-1927913175))
                        writer.WriteLine(StringTable.GetString(-1928010350))
                    Else
                        writer.WriteLine(StringTable.GetString(-1928010405))
                        writer.WriteLine(StringTable.GetString(-1927913175))
                        writer.WriteLine(StringTable.GetString(-1927913175))
                        writer.WriteLine(StringTable.GetString(-1928010693) + UCase(ComboBox01.Text) + StringTable.GetString(-1928010366))
                        writer.WriteLine(StringTable.GetString(-1927913175))
                        writer.WriteLine(StringTable.GetString(-1927913175))
                        writer.WriteLine(StringTable.GetString(-1928010457))
                    End If

                    writer.WriteLine(StringTable.GetString(-1927913175))
                    writer.WriteLine(StringTable.GetString(-1927913175))
                    writer.WriteLine(StringTable.GetString(-1927915890))

                    ' The values query is rebuilt from the current prefix and run again, and its
                    ' nulls are zeroed again, so the report does not depend on the chart branch
                    ' having run.
                    DataTools.CurrentCommand = StringTable.GetString(-1928009759) & Str(prefixLength) & StringTable.GetString(-1927981429) & prefix & StringTable.GetString(-1927843274)
                    reportTable = DataTools.OpenTable(DataTools.CurrentCommand)
                    rowCount = reportTable.Rows.Count
                    colCount = reportTable.Columns.Count

                    For _currentIndex = 0 To reportTable.Rows.Count - 1
                        For j = 1 To reportTable.Columns.Count - 1
                            If IsDBNull(reportTable.Rows(_currentIndex)(j)) Then
                                reportTable.Rows(_currentIndex)(j) = 0
                            End If
                        Next
                    Next

                    ' Table of counts
                    '----------------
                    hasLabels = 0
                    If DataTools.HasLabelTable(Paths(1)) Then
                        hasLabels = 1
                    End If

                    ' The header row holds one cell per label-table row, or one numbered cell per
                    ' value column when no label table exists.
                    writer.WriteLine(StringTable.GetString(-1928008986))
                    If hasLabels = 1 Then
                        If Not DataTools.UseLegacyConfig Then
                            DataTools.CurrentCommand = StringTable.GetString(-1928009071)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1928009197)
                        End If
                        headerTable = DataTools.OpenTable(DataTools.CurrentCommand)
                        labelRows = headerTable.Rows.Count
                        For j = 0 To labelRows - 1
                            writer.WriteLine(StringTable.GetString(-1928008793) + headerTable.Rows(j)(0) + StringTable.GetString(-1927915605))
                        Next
                    Else
                        For j = 1 To colCount - 1
                            writer.WriteLine(StringTable.GetString(-1928008773) + Str(j) + StringTable.GetString(-1927915605))
                        Next
                    End If
                    writer.WriteLine(StringTable.GetString(-1928008859))

                    ' totals is indexed from 1 to rowCount like rowTotals, but it adds every cell,
                    ' negatives included. grandTotal is the sum of all row totals.
                    ReDim totals(rowCount)
                    grandTotal = 0

                    For _currentIndex = 1 To rowCount
                        ' The report's row name drops only the first character of column 0, unlike
                        ' the chart labels, which drop the whole prefix.
                        rowName = Mid(CStr(reportTable.Rows(_currentIndex - 1)(0)), 2)
                        writer.WriteLine(StringTable.GetString(-1927915000) + rowName + StringTable.GetString(-1927915605))
                        For j = 1 To colCount - 1
                            writer.WriteLine(StringTable.GetString(-1928008793) + Str(reportTable.Rows(_currentIndex - 1)(j)) + StringTable.GetString(-1927915605))
                            If Not IsDBNull(reportTable.Rows(_currentIndex - 1)(j)) Then
                                totals(_currentIndex) = totals(_currentIndex) + reportTable.Rows(_currentIndex - 1)(j)
                            Else
                                totals(_currentIndex) = totals(_currentIndex) + 0
                            End If
                        Next
                        ' After the row's cells, its total is written with a closing fragment of
                        ' its own and added to grandTotal.
                        writer.WriteLine(StringTable.GetString(-1928008793) + Str(totals(_currentIndex)) + StringTable.GetString(-1928008941))
                        grandTotal = grandTotal + totals(_currentIndex)
                    Next

                    writer.WriteLine(StringTable.GetString(-1928008919))
                    ' One query per value column supplies that column's footer sum. Trim removes
                    ' the leading space Str adds to the column number, and the value is read from
                    ' column 0 of the result's last row.
                    For j = 1 To colCount - 1
                        DataTools.CurrentCommand = StringTable.GetString(-1928009511) & Trim(Str(j)) & StringTable.GetString(-1928009590) & Str(prefixLength) & StringTable.GetString(-1928009607) & Str(prefixLength) & StringTable.GetString(-1928009671) & prefix & StringTable.GetString(-1927843274)
                        sumTable = DataTools.OpenTable(DataTools.CurrentCommand)
                        lastSumRow = CShort(sumTable.Rows.Count - 1)
                        writer.WriteLine(StringTable.GetString(-1928008793) + Str(sumTable.Rows(lastSumRow)(0)) + StringTable.GetString(-1927915605))
                    Next
                    ' The grand total closes the footer row of the counts table.
                    writer.WriteLine(StringTable.GetString(-1928008793) + Str(grandTotal) + StringTable.GetString(-1927915331))
                    writer.WriteLine(StringTable.GetString(-1927916393))
                    writer.WriteLine(StringTable.GetString(-1927913175))
                    writer.WriteLine(StringTable.GetString(-1927915890))

                    ' Table of percentages
                    '---------------------
                    hasLabels = 0
                    If DataTools.HasLabelTable(Paths(1)) Then
                        hasLabels = 1
                    End If

                    ' The percentage table repeats the same header row as the counts table.
                    writer.WriteLine(StringTable.GetString(-1928008986))
                    If hasLabels = 1 Then
                        If Not DataTools.UseLegacyConfig Then
                            DataTools.CurrentCommand = StringTable.GetString(-1928009071)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1928009197)
                        End If
                        percentHeaderTable = DataTools.OpenTable(DataTools.CurrentCommand)
                        labelRows = percentHeaderTable.Rows.Count
                        For j = 1 To labelRows
                            writer.WriteLine(StringTable.GetString(-1928008793) + percentHeaderTable.Rows(j - 1)(0) + StringTable.GetString(-1927915605))
                        Next
                    Else
                        For j = 1 To colCount - 1
                            writer.WriteLine(StringTable.GetString(-1928008773) + Str(j) + StringTable.GetString(-1927915605))
                        Next
                    End If
                    writer.WriteLine(StringTable.GetString(-1928008859))

                    For _currentIndex = 1 To rowCount
                        rowName = Mid(CStr(reportTable.Rows(_currentIndex - 1)(0)), 2)
                        writer.WriteLine(StringTable.GetString(-1927915000) + rowName + StringTable.GetString(-1927915605))
                        For j = 1 To colCount - 1
                            ' A zero row total is replaced with 1 so the divisions below give 0
                            ' rather than an error. grandTotal was already summed, so this does
                            ' not change it.
                            If totals(_currentIndex) = 0 Then totals(_currentIndex) = 1
                            If Not IsDBNull(reportTable.Rows(_currentIndex - 1)(j)) Then
                                ' Each cell is its value over the row total times 100, rounded by
                                ' Format with a fixed pattern and turned back into a number. For
                                ' example, 2 of 5 is written as 40.
                                writer.WriteLine(StringTable.GetString(-1928008793) + Str(CDbl(Format(reportTable.Rows(_currentIndex - 1)(j) / totals(_currentIndex) * 100, StringTable.GetString(-1928057557)))) + StringTable.GetString(-1928009267))
                            Else
                                writer.WriteLine(StringTable.GetString(-1928008793) + Str(CDbl(Format(0 / totals(_currentIndex) * 100, StringTable.GetString(-1928057557)))) + StringTable.GetString(-1928009267))
                            End If
                        Next
                        ' The row-total cell is always written as 100, even for a row whose cells
                        ' were all 0.
                        writer.WriteLine(StringTable.GetString(-1928008793) + Str(100) + StringTable.GetString(-1928009256))
                    Next

                    writer.WriteLine(StringTable.GetString(-1928008919))
                    For j = 1 To colCount - 1
                        DataTools.CurrentCommand = StringTable.GetString(-1928009511) & Trim(Str(j)) & StringTable.GetString(-1928009590) & Str(prefixLength) & StringTable.GetString(-1928009607) & Str(prefixLength) & StringTable.GetString(-1928009671) & prefix & StringTable.GetString(-1927843274)
                        percentSumTable = DataTools.OpenTable(DataTools.CurrentCommand)
                        lastPercentRow = CShort(percentSumTable.Rows.Count - 1)
                        ' Each footer cell is the column's sum as a percentage of grandTotal, e.g.
                        ' a column sum of 15 out of 60 gives 25.
                        writer.WriteLine(StringTable.GetString(-1928008793) + Str(CDbl(Format(percentSumTable.Rows(lastPercentRow)(0) / grandTotal * 100, StringTable.GetString(-1928057557)))) + StringTable.GetString(-1928009232))
                    Next
                    writer.WriteLine(StringTable.GetString(-1928008793) + Str(100) + StringTable.GetString(-1928009256))
                    writer.WriteLine(StringTable.GetString(-1927916393))
                    writer.WriteLine(StringTable.GetString(-1927913175))
                End Using

                ' The file is opened with its default program only after the Using block has
                ' closed the writer, so everything has been written to it.
                Process.Start(saveDialog.FileName)

                ' AnalysisState becomes 3 only when the whole export has run.
                DataTools.AnalysisState = 3
            End If
        End If
    End Sub

End Class
