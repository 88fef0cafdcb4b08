' Produces the form's report and data grid. One click handler either opens a ready PDF or writes a
' text report of the Values matrix and then opens the saved file; the report holds raw values with
' row totals, row proportions and class codes from ReportExporter.ClassifyMatrixIntervals.
' ComputeClassBins standardizes a vector against a given mean and sorts each entry into seven
' equal-width z-score bands, returning everything through its ByRef arrays. LoadDataGrid binds
' DataTools.GetTable's result to DataGridView01, styles it and sets DataTools.ShowingTable, which
' ShowSettings and the context menu read later. Dialog outcomes come back through
' DataTools.ErrorCode, read right after each ShowDialog returns.
Imports System.IO

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ' *********************************************************************
    ' SCRIVE I FILE .TXT I DATI UTILIZZATI NEL CLUSTER
    ' *********************************************************************
    Private Sub SaveReportClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim itemCount As Integer
        Dim defaultFileName As String
        Dim saveDialog As SaveFileDialog
        Dim pdfPath As String
        Dim classResult As Object
        Dim columnIndex As Integer
        ' classMatrix receives one class code per cell, expected 1 to 7; a cell left at its
        ' initial 0 produces no output line in the class table.
        Dim classMatrix(,) As Short
        Dim classCount As Short
        Dim upperLimits As Double()
        Dim lowerLimits As Double()
        Dim mean As Double
        ' rowTotals keeps each row's raw sum so the proportion table can divide by it; index 0
        ' stays unused because the item loops start at 1.
        Dim rowTotals() As Integer
        Dim rowTotal As Integer
        Dim standardized(,) As Double
        Dim textPath As String

        ' The choice dialog appears only when half the sample count, truncated, reaches 20:
        ' SampleCount 39 gives 19 and goes straight to the PDF, while 40 gives 20 and shows the
        ' dialog.
        If Int(SampleCount / 2) >= 20 Then
            My.Forms.ExportDialog.Text = DataTools.Messages(1053)

            ' Option captions come from the string table for interface languages 1 to 4; for any
            ' other LanguageIndex the buttons keep whatever text they already had.
            Select Case DataTools.LanguageIndex
                Case Is = 1
                    My.Forms.ExportDialog.OptionButton1.Text = StringTable.GetString(-1928120426)
                    My.Forms.ExportDialog.OptionButton2.Text = StringTable.GetString(-1928120401)
                    My.Forms.ExportDialog.OptionButton3.Text = StringTable.GetString(-1928120489)
                    My.Forms.ExportDialog.OptionButton4.Text = StringTable.GetString(-1928120575)
                    My.Forms.ExportDialog.OptionButton5.Text = StringTable.GetString(-1928120557)
                Case Is = 2
                    My.Forms.ExportDialog.OptionButton1.Text = StringTable.GetString(-1928120541)
                    My.Forms.ExportDialog.OptionButton2.Text = StringTable.GetString(-1928121145)
                    My.Forms.ExportDialog.OptionButton3.Text = StringTable.GetString(-1928121106)
                    My.Forms.ExportDialog.OptionButton4.Text = StringTable.GetString(-1928121190)
                    My.Forms.ExportDialog.OptionButton5.Text = StringTable.GetString(-1928121163)
                Case Is = 3
                    My.Forms.ExportDialog.OptionButton1.Text = StringTable.GetString(-1928121274)
                    My.Forms.ExportDialog.OptionButton2.Text = UCase(StringTable.GetString(-1928121248))
                    My.Forms.ExportDialog.OptionButton3.Text = UCase(StringTable.GetString(-1928121316))
                    My.Forms.ExportDialog.OptionButton4.Text = StringTable.GetString(-1928120885)
                    My.Forms.ExportDialog.OptionButton5.Text = StringTable.GetString(-1928120864)
                Case Is = 4
                    My.Forms.ExportDialog.OptionButton1.Text = StringTable.GetString(-1928120841)
                    My.Forms.ExportDialog.OptionButton2.Text = StringTable.GetString(-1928120944)
                    My.Forms.ExportDialog.OptionButton3.Text = UCase(StringTable.GetString(-1928120901))
                    My.Forms.ExportDialog.OptionButton4.Text = StringTable.GetString(-1928120975)
                    My.Forms.ExportDialog.OptionButton5.Text = StringTable.GetString(-1928121075)
            End Select

            My.Forms.ExportDialog.InfoLabel.Text = DataTools.Messages(1255)

            My.Forms.ExportDialog.OptionButton1.Visible = True
            My.Forms.ExportDialog.OptionButton3.Visible = True
            My.Forms.ExportDialog.OptionButton2.Visible = True
            My.Forms.ExportDialog.OptionButton5.Visible = True
            My.Forms.ExportDialog.OptionButton4.Visible = True
            My.Forms.ExportDialog.InfoLabel.Visible = True

            ' ShowDialog blocks until the dialog closes, and its choice is then read from
            ' DataTools.ErrorCode: 3 cancels, 1 selects the PDF and any other value selects the
            ' text report.
            My.Forms.ExportDialog.ShowDialog()

            If DataTools.ErrorCode = 3 Then
                My.Forms.ExportDialog.Close()

                Exit Sub
            End If
        Else
            ' Forcing 1 sends small samples down the PDF branch without asking.
            DataTools.ErrorCode = 1
        End If

        If DataTools.ErrorCode = 1 Then          ' * Apre file pdf *
            Cursor.Current = Cursors.WaitCursor

            Try
                pdfPath = DataTools.WorkingFolder & StringTable.GetString(-1928115786)

                ' Process.Start hands the path to the shell, so the PDF opens in the program
                ' associated with it; any failure, such as a missing file, shows a message box
                ' instead of propagating.
                System.Diagnostics.Process.Start(pdfPath)
            Catch ex As Exception
                MsgBox(StringTable.GetString(-1927984542))
            End Try

            Cursor.Current = Cursors.Default
        Else        ' * Apre file testo *
            Cursor.Current = Cursors.WaitCursor

            defaultFileName = DataTools.WorkingFolder & StringTable.GetString(-1928121059)
            saveDialog = New SaveFileDialog()
            saveDialog.FileName = defaultFileName
            saveDialog.Filter = StringTable.GetString(-1927912291)
            saveDialog.Title = StringTable.GetString(-1927912268)
            saveDialog.InitialDirectory = DataTools.InitialDirectory

            ' Cancelling the dialog or clearing the file name leaves without writing anything.
            If (saveDialog.ShowDialog() <> DialogResult.OK) Or saveDialog.FileName = String.Empty Then
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            ' The writer overwrites, so saving to an existing file replaces its previous content.
            Using writer As New StreamWriter(saveDialog.FileName, False)
                With writer
                    .WriteLine(StringTable.GetString(-1927913312))
                    .WriteLine(StringTable.GetString(-1928119614))
                    .WriteLine(StringTable.GetString(-1928119555) & ComboBox03.Text & StringTable.GetString(-1927914029))
                    .WriteLine(StringTable.GetString(-1927913175))
                    .WriteLine(StringTable.GetString(-1928119636) & Str(1) & StringTable.GetString(-1928119715) & Str(GroupCount) & StringTable.GetString(-1927914029))
                    .WriteLine(StringTable.GetString(-1927913175))
                    .WriteLine(StringTable.GetString(-1928119712))
                    .WriteLine(StringTable.GetString(-1927914015))
                    .WriteLine(StringTable.GetString(-1928119331))
                    .WriteLine(StringTable.GetString(-1927913175))
                    .WriteLine(StringTable.GetString(-1928119404))
                    .WriteLine(StringTable.GetString(-1927913175))
                    .WriteLine(StringTable.GetString(-1928119476))
                    .WriteLine(StringTable.GetString(-1927914015))
                    .WriteLine(StringTable.GetString(-1927915890))
                    .WriteLine(StringTable.GetString(-1927887058))
                    .WriteLine(StringTable.GetString(-1928119544))

                    ' One header line per item; rows and columns share RowLabels from 1 to
                    ' DataTools.ItemCount, so the matrix is treated as square.
                    For _currentIndex = 1 To DataTools.ItemCount
                        .WriteLine(StringTable.GetString(-1928119524) & RowLabels(_currentIndex) & StringTable.GetString(-1928119513))
                    Next

                    .WriteLine(StringTable.GetString(-1928119500))
                    .WriteLine(StringTable.GetString(-1928120127))

                    ReDim rowTotals(DataTools.ItemCount)
                    ' _maxValue is a form field; seeding it with -9999 lets the first cell replace
                    ' it, so after the loop it holds the largest raw value and keeps it on the
                    ' form.
                    _maxValue = -9999

                    For _currentIndex = 1 To DataTools.ItemCount
                        .WriteLine(StringTable.GetString(-1928119524) & RowLabels(_currentIndex) & StringTable.GetString(-1928119513))
                        rowTotal = 0

                        For columnIndex = 1 To DataTools.ItemCount
                            ' Str writes a period as decimal separator regardless of culture and
                            ' puts a leading space before non-negative numbers.
                            .WriteLine(StringTable.GetString(-1928008793) & Str(Values(_currentIndex, columnIndex)) & StringTable.GetString(-1927915605))
                            Values(_currentIndex, columnIndex) = Values(_currentIndex, columnIndex)
                            rowTotal = rowTotal + Values(_currentIndex, columnIndex)

                            If Values(_currentIndex, columnIndex) > _maxValue Then
                                _maxValue = Values(_currentIndex, columnIndex)
                            End If
                        Next
                        ' Each row ends with its own sum as an extra cell: a row 2, 3, 5 writes
                        ' 10.
                        .WriteLine(StringTable.GetString(-1928008793) & Str(rowTotal) & StringTable.GetString(-1927915605))
                        .WriteLine(StringTable.GetString(-1928120127))

                        rowTotals(_currentIndex) = rowTotal
                    Next

                    .WriteLine(StringTable.GetString(-1927916393))
                    .WriteLine(StringTable.GetString(-1927913175))
                    .WriteLine(StringTable.GetString(-1928120107))
                    .WriteLine(StringTable.GetString(-1927913175))
                    .WriteLine(StringTable.GetString(-1927915890))
                    .WriteLine(StringTable.GetString(-1927887058))
                    .WriteLine(StringTable.GetString(-1928119544))

                    For _currentIndex = 1 To DataTools.ItemCount
                        .WriteLine(StringTable.GetString(-1928119524) & RowLabels(_currentIndex) & StringTable.GetString(-1928119513))
                    Next

                    .WriteLine(StringTable.GetString(-1928119500))
                    .WriteLine(StringTable.GetString(-1928120127))

                    ' The second table divides each cell by its row total, so the row 2, 3, 5
                    ' becomes 0.2, 0.3, 0.5.
                    For _currentIndex = 1 To DataTools.ItemCount
                        .WriteLine(StringTable.GetString(-1927919487))
                        .WriteLine(StringTable.GetString(-1928119524) & RowLabels(_currentIndex) & StringTable.GetString(-1928119513))

                        For columnIndex = 1 To DataTools.ItemCount
                            ' Dividing by a zero total would give NaN or Infinity, so such rows
                            ' print their raw values instead.
                            If rowTotals(_currentIndex) > 0 Then
                                ' Format rounds with the string-table pattern, CDbl parses that
                                ' text back under the current culture, and Str then writes it with
                                ' a period.
                                .WriteLine(StringTable.GetString(-1928008793) & Str(CDbl(Format(Values(_currentIndex, columnIndex) / rowTotals(_currentIndex), StringTable.GetString(-1927843490)))) & StringTable.GetString(-1927915605))
                            Else
                                .WriteLine(StringTable.GetString(-1928008793) & Str(CDbl(Format(Values(_currentIndex, columnIndex), StringTable.GetString(-1927843490)))) & StringTable.GetString(-1927915605))
                            End If
                        Next

                        ' The total cell is a fixed 1, the sum of a row of proportions; it is
                        ' written for zero-total rows as well.
                        .WriteLine(StringTable.GetString(-1928008793) & Str(1) & StringTable.GetString(-1927915605))
                        .WriteLine(StringTable.GetString(-1928120127))
                    Next

                    .WriteLine(StringTable.GetString(-1927916393))

                    mean = 0
                    ReDim standardized(DataTools.ItemCount, DataTools.ItemCount)
                    ' Seven classes; the limit arrays get indices 0 to 7 so the 1-based bands 1 to
                    ' 7 fit.
                    classCount = 7
                    ReDim upperLimits(classCount)
                    ReDim lowerLimits(classCount)

                    ReDim classMatrix(DataTools.ItemCount, DataTools.ItemCount)

                    .WriteLine(StringTable.GetString(-1927913175))
                    .WriteLine(StringTable.GetString(-1928120192))

                    ' Of everything passed to or returned by ClassifyMatrixIntervals, only
                    ' classMatrix is read afterwards, to choose each cell's line below.
                    classResult = ReportExporter.ClassifyMatrixIntervals(Values, itemCount, standardized, classCount, upperLimits, lowerLimits, classMatrix, mean)

                    .WriteLine(StringTable.GetString(-1927915890))
                    .WriteLine(StringTable.GetString(-1927887058))
                    .WriteLine(StringTable.GetString(-1928119544))

                    For _currentIndex = 1 To DataTools.ItemCount
                        .WriteLine(StringTable.GetString(-1928119524) & RowLabels(_currentIndex) & StringTable.GetString(-1928119513))
                    Next

                    .WriteLine(StringTable.GetString(-1928120127))

                    For _currentIndex = 1 To DataTools.ItemCount
                        .WriteLine(StringTable.GetString(-1928119524) & RowLabels(_currentIndex) & StringTable.GetString(-1928119513))
                        rowTotal = 0

                        ' Each cell's class code picks one of seven fixed lines; a code outside 1
                        ' to 7, including an untouched 0, writes nothing, which leaves that row
                        ' shorter.
                        For columnIndex = 1 To DataTools.ItemCount
                            If classMatrix(_currentIndex, columnIndex) = 1 Then
                                .WriteLine(StringTable.GetString(-1928120170))
                            End If
                            If classMatrix(_currentIndex, columnIndex) = 2 Then
                                .WriteLine(StringTable.GetString(-1928120237))
                            End If
                            If classMatrix(_currentIndex, columnIndex) = 3 Then
                                .WriteLine(StringTable.GetString(-1928120296))
                            End If
                            If classMatrix(_currentIndex, columnIndex) = 4 Then
                                .WriteLine(StringTable.GetString(-1928119835))
                            End If
                            If classMatrix(_currentIndex, columnIndex) = 5 Then
                                .WriteLine(StringTable.GetString(-1928119902))
                            End If
                            If classMatrix(_currentIndex, columnIndex) = 6 Then
                                .WriteLine(StringTable.GetString(-1928119953))
                            End If
                            If classMatrix(_currentIndex, columnIndex) = 7 Then
                                .WriteLine(StringTable.GetString(-1928120012))
                            End If
                        Next

                        .WriteLine(StringTable.GetString(-1928120127))
                    Next

                    .WriteLine(StringTable.GetString(-1927916393))
                    .WriteLine(StringTable.GetString(-1927913175))

                    ' The fixed block below is added only when there are at least three items.
                    If DataTools.ItemCount >= 3 Then
                        .WriteLine(StringTable.GetString(-1927913175))
                        .WriteLine(StringTable.GetString(-1928118542))
                        .WriteLine(StringTable.GetString(-1928118632))
                        .WriteLine(StringTable.GetString(-1928118632))
                        .WriteLine(StringTable.GetString(-1928118605))
                        .WriteLine(StringTable.GetString(-1928118605))
                        .WriteLine(StringTable.GetString(-1928118605))
                        .WriteLine(StringTable.GetString(-1928118605))
                        .WriteLine(StringTable.GetString(-1928118605))
                        .WriteLine(StringTable.GetString(-1928118605))
                        .WriteLine(StringTable.GetString(-1928118605))
                        .WriteLine(StringTable.GetString(-1928118697))
                        .WriteLine(StringTable.GetString(-1928118665))
                        .WriteLine(StringTable.GetString(-1928118723))
                        .WriteLine(StringTable.GetString(-1928118277))
                        .WriteLine(StringTable.GetString(-1928118463))
                        .WriteLine(StringTable.GetString(-1928118513))
                        .WriteLine(StringTable.GetString(-1928119083))
                        .WriteLine(StringTable.GetString(-1928119149))
                        .WriteLine(StringTable.GetString(-1928119206))
                        .WriteLine(StringTable.GetString(-1928120127))
                        .WriteLine(StringTable.GetString(-1927913175))
                        .WriteLine(StringTable.GetString(-1927916393))
                    End If

                    .WriteLine(StringTable.GetString(-1927913175))
                    .WriteLine(StringTable.GetString(-1927913175))
                    .WriteLine(StringTable.GetString(-1927916378))
                End With
            End Using

            ' The Using block has already closed the file here, so the program opening it sees the
            ' complete content.
            Cursor.Current = Cursors.WaitCursor

            Try
                textPath = saveDialog.FileName

                ' The saved report opens in the program associated with its extension; failures
                ' show the same message as the PDF branch.
                System.Diagnostics.Process.Start(textPath)
            Catch ex As Exception
                MsgBox(StringTable.GetString(-1927984542))
            End Try

            Cursor.Current = Cursors.Default
        End If
    End Sub

    ' *********************************************
    ' ASSEGNA LE CATEGORIE PER I NUMERI DATI
    ' *********************************************
    Public Function ComputeClassBins(ByRef data() As Double, ByRef count As Double, _
ByRef zScores() As Double, ByRef classCount As Short, ByRef upperLimits() As Double, _
ByRef lowerLimits() As Double, ByRef classes() As Integer, ByRef mean As Double) As Object

        ' The function result is never assigned, so it returns Nothing; the caller reads zScores,
        ' the two limit arrays and classes instead.
        Dim index As Integer
        Dim deviation, maxValue, minValue, range, stepSize As Double

        ' The spread sums squared differences from the caller's mean over indices 2 to count and
        ' divides by count; e.g. data(2..4) = 2, 4, 6 with mean 4 and count 4 gives 8 / 4 = 2,
        ' spread about 1.414, z-scores -1.414, 0, 1.414.
        deviation = 0

        For index = 2 To count
            deviation = deviation + ((data(index) - mean) ^ 2)
        Next

        deviation = deviation / count
        deviation = Math.Sqrt(deviation)

        For index = 2 To count
            ' If every value equals mean, the spread is 0 and each z-score is NaN, so every
            ' comparison below fails and no class is assigned.
            zScores(index) = (data(index) - mean) / deviation
        Next

        ' The sentinels assume z-scores lie well inside plus or minus 999999, so the first z-score
        ' replaces both.
        maxValue = -999999
        minValue = 999999

        For index = 2 To count
            If zScores(index) > maxValue Then
                maxValue = zScores(index)
            End If

            If zScores(index) < minValue Then
                minValue = zScores(index)
            End If
        Next

        ' The range is maxValue minus minValue. Example: min -1.4, max 2.1 gives range 3.5 and
        ' step 0.5, so the bands start at -1.4, -0.9, -0.4 and so on.
        range = maxValue - minValue
        ' Only stepSize uses classCount; the limits below are written out for exactly seven bands,
        ' so classCount must be 7 and the arrays must reach index 7.
        stepSize = range / classCount
        lowerLimits(1) = minValue
        upperLimits(1) = (minValue + stepSize)
        lowerLimits(2) = (lowerLimits(1) + stepSize)
        upperLimits(2) = (upperLimits(1) + stepSize)
        lowerLimits(3) = (lowerLimits(2) + stepSize)
        upperLimits(3) = (upperLimits(2) + stepSize)
        lowerLimits(4) = (lowerLimits(3) + stepSize)
        upperLimits(4) = (upperLimits(3) + stepSize)
        lowerLimits(5) = (lowerLimits(4) + stepSize)
        upperLimits(5) = (upperLimits(4) + stepSize)
        lowerLimits(6) = (lowerLimits(5) + stepSize)
        upperLimits(6) = (upperLimits(5) + stepSize)
        lowerLimits(7) = (lowerLimits(6) + stepSize)
        ' The top limit is maxValue itself rather than a seventh added step, so rounding in the
        ' repeated additions cannot leave the largest z-score outside band 7.
        upperLimits(7) = maxValue

        ' Bands are tested from 7 down to 1 and later matches overwrite earlier ones, so a value
        ' on a shared edge goes to the lower band: with steps of 0.5 from -1.4, -0.9 is both
        ' upperLimits(1) and lowerLimits(2) and ends in class 1. Entries that match no band keep
        ' what classes already held.
        For index = 2 To count
            If zScores(index) <= maxValue And zScores(index) >= lowerLimits(7) Then
                classes(index) = 7
            End If

            If zScores(index) <= upperLimits(6) And zScores(index) >= lowerLimits(6) Then
                classes(index) = 6
            End If

            If zScores(index) <= upperLimits(5) And zScores(index) >= lowerLimits(5) Then
                classes(index) = 5
            End If

            If zScores(index) <= upperLimits(4) And zScores(index) >= lowerLimits(4) Then
                classes(index) = 4
            End If

            If zScores(index) <= upperLimits(3) And zScores(index) >= lowerLimits(3) Then
                classes(index) = 3
            End If

            If zScores(index) <= upperLimits(2) And zScores(index) >= lowerLimits(2) Then
                classes(index) = 2
            End If

            If zScores(index) <= upperLimits(1) And zScores(index) >= lowerLimits(1) Then
                classes(index) = 1
            End If
        Next
    End Function

    ' *********************************************************************
    ' VISUALIZZA LA TABELLA THOR ASSEGNANDO IL COLORE AI LIVELLI PIU BASSI
    ' *********************************************************************
    Private Sub LoadDataGrid()
        Dim table As DataTable
        Dim termIndex As Integer
        Dim rowIndex As Integer
        Dim column As DataGridViewColumn

        ' Setting ShowingTable tells ShowSettings and the context menu that the grid is on screen.
        DataTools.ShowingTable = True

        Dim reportMode = 2

        ReportBuilder.BuildReport(reportMode)

        DataTools.CurrentCommand = StringTable.GetString(-1927860670)

        table = DataTools.GetTable(DataTools.CurrentCommand)

        termIndex = 1

        ' Columns whose first five characters equal a string-table value are renamed to a label
        ' plus a running number; Str adds a leading space, so the first becomes the label followed
        ' by " 1".
        For _currentIndex = 0 To table.Columns.Count - 1
            If Strings.Left(table.Columns(_currentIndex).ColumnName, 5) = StringTable.GetString(-1927860622) Then
                table.Columns(_currentIndex).ColumnName = StringTable.GetString(-1928119174) & Str(termIndex)
                termIndex = termIndex + 1
            End If
        Next

        ' Unbinding before Rows.Clear avoids the exception DataGridView raises when clearing rows
        ' of a bound grid; rebinding then regenerates the columns from table.
        DataGridView01.DataSource = Nothing
        DataGridView01.Rows.Clear()
        DataGridView01.DataSource = table

        ' Odd columns hold numbers and are narrow, right-aligned, gray and formatted; even
        ' columns, starting with column 0, are wide, and their color marks demo mode.
        For _currentIndex = 0 To DataGridView01.Columns.Count - 1
            If IsOdd(_currentIndex) Then
                DataGridView01.Columns(_currentIndex).DefaultCellStyle.Format = StringTable.GetString(-1927840687)
                DataGridView01.Columns(_currentIndex).DefaultCellStyle.BackColor = Color.LightGray
                DataGridView01.Columns(_currentIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridView01.Columns(_currentIndex).Width = 70
            Else
                If DataTools.IsDemoMode = True Then
                    DataGridView01.Columns(_currentIndex).DefaultCellStyle.BackColor = Color.White
                Else
                    DataGridView01.Columns(_currentIndex).DefaultCellStyle.BackColor = Color.LightYellow
                End If

                DataGridView01.Columns(_currentIndex).Width = 180
            End If
        Next

        ' -------------------------------------------
        ' COLORA IL BACKGROUND A LIVELLI MINORI
        ' -------------------------------------------
        For _currentIndex = 0 To DataGridView01.RowCount - 1
            ' rowIndex here walks columns; only odd columns, the numeric ones, are checked.
            For rowIndex = 0 To DataGridView01.Columns.Count - 1

                If IsOdd(rowIndex) Then

                    ' A zero cell gets matching fore and back colors, so its value is hidden
                    ' against the gray.
                    If DataGridView01.Rows(_currentIndex).Cells(rowIndex).Value = Convert.ToDouble(0) Then
                        DataGridView01.Rows(_currentIndex).Cells(rowIndex).Style = New DataGridViewCellStyle With {.ForeColor = Color.LightGray, .BackColor = Color.LightGray}
                    End If

                End If

            Next
        Next

        ' ------------------------------------------
        ' DISABILITA ORDINAMENTO PER COLONNE
        ' ------------------------------------------
        For Each column In DataGridView01.Columns
            ' Disabling sorting keeps the rows in the order the table returned them.
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        DataGridView01.Refresh()

        ' With the grid shown, several buttons are disabled and the viewers and rich text box are
        ' hidden, so only the grid is visible and Button13 takes focus.
        Button20.Enabled = False
        Button17.Enabled = False
        Button16.Enabled = False

        Button20.Enabled = False
        Button21.Enabled = False
        Button22.Enabled = False
        Button23.Enabled = False
        TableButton.Enabled = True
        DataGridView01.Visible = True

        PesgoViewer.Visible = False
        PegoViewer.Visible = False
        Pe3doViewer.Visible = False
        K3_rtb_SazCases.Visible = False

        Button13.Enabled = True

        Button13.Focus()
    End Sub

    Private Sub ShowSettings(ByVal sender As System.Object, ByVal e As System.EventArgs)
        My.Forms.SettingsDialog.Text = StringTable.GetString(-1927875573)
        My.Forms.SettingsDialog.ShowDialog()

        ' ErrorCode 3 from the settings dialog is consumed by resetting it to 0; the registry
        ' value is written as the string " 1", because Str adds a leading space.
        If DataTools.ErrorCode = 3 Then
            DataTools.ErrorCode = 0

            My.Computer.Registry.SetValue(StringTable.GetString(-1927896812), StringTable.GetString(-1928064275), Str(1), Microsoft.Win32.RegistryValueKind.String)
        Else
            DataTools.LanguageCodes(1) = DataTools.LanguageCodes(1)

            ' The caption always starts with the same text and the upper-cased license key; when
            ' LanguageCodes(1) is not empty, LanguageCodes(3) is inserted before the closing text.
            If DataTools.LanguageCodes(1) = String.Empty Then
                DataTools.LicenseCaption = StringTable.GetString(-1927831951) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1928119282)
            Else
                DataTools.LicenseCaption = StringTable.GetString(-1927831951) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927843113) & DataTools.LanguageCodes(3) & StringTable.GetString(-1928119282)
            End If

            Dim reportMode = 2

            ' ShowingTable decides what to refresh: the report when the grid has not been loaded,
            ' otherwise the grid, which builds the report itself before reloading.
            If DataTools.ShowingTable = False Then
                ReportBuilder.BuildReport(reportMode)
            Else
                LoadDataGrid()
            End If
        End If
    End Sub

    ' *************************************
    ' VERIFICA SE VALORE DISPARI
    ' *************************************
    Public Shared Function IsOdd(ByVal value As Integer) As Boolean
        ' Testing <> 0 instead of = 1 also counts negative odd numbers, since -3 Mod 2 is -1.
        Return value Mod 2 <> 0
    End Function

    ' ********************************************************
    ' ESCE CLICCANDO SU USCITA MENU CONTESTUALE TASTO DESTRO
    ' ********************************************************
    Private Sub OnMenuItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles GridContextMenu.ItemClicked

        GridContextMenu.Hide()

        DataTools.MenuUsed = True

        Dim gridView As DataGridView = DataGridView01
        Dim fileName As String
        Dim clickedText As String = e.ClickedItem.ToString()

        ' Default export name, replaced by another when the grid table is showing.
        fileName = StringTable.GetString(-1927943858)

        ' Select Case takes the first matching case, so clicking the first menu item does nothing
        ' even if its text equals one of the messages below; items matching no case are ignored as
        ' well.
        Select Case clickedText
            Case Is = GridContextMenu.Items(0).Text
            Case Is = DataTools.Messages(1735)
                If DataTools.ShowingTable Then
                    fileName = StringTable.GetString(-1927863636)
                End If

                DataTools.ExportGrid(gridView, fileName)
            Case Is = DataTools.Messages(1734)
                Dim textFileName = StringTable.GetString(-1927943838)

                ' Saving as text always uses its own fixed name, whatever ShowingTable holds.
                DataTools.SaveGrid(gridView, textFileName)
        End Select
    End Sub

    Private Sub ClearHighlight(ByVal sender As Object, ByVal e As EventArgs)
        ' In z-score mode the colors are recomputed by DataTools.ColorGridByZScore instead of
        ' being cleared.
        If DataTools.ZScoreMode Then
            DataTools.ColorGridByZScore(DataGridView01)
        Else
            Dim lastColumn As Integer
            Dim rowCount As Integer
            Dim columnIndex As Integer

            rowCount = DataGridView01.RowCount
            lastColumn = DataGridView01.ColumnCount - 1

            For _currentIndex = 0 To rowCount - 1
                ' Columns start at 1, so column 0 keeps its style; an empty grid skips both loops.
                For columnIndex = 1 To lastColumn
                    DataGridView01.Rows(_currentIndex).Cells(columnIndex).Style.BackColor = Color.White
                Next
            Next
        End If
    End Sub
End Class
