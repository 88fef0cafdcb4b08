' Handles four jobs for this form: a text report of stored occurrences with their words marked
' inside each context, opening the detail dialog for the chosen entry and restoring the grid
' afterwards, building a row-by-row cosine similarity table from stored sparse values, and
' handling the close button. All database work goes through DataTools: the SQL text is put in
' DataTools.CurrentCommand and then run, and count or scalar queries write into CountResult or
' ScalarResult. DataTools.FormMode, ErrorCode, Progress and LanguageCodes are shared state that
' the dialogs and these methods read and set. FormMode 687 is set just before Close(); seeing it
' on a later close click leads to FileClose.
Imports System.IO

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when a given table exists. It asks for an output file, appends a header, then, for
    ''' each text, appends every occurrence whose second column is not null, followed by its context
    ''' with the text's words marked. When the writer is closed, it opens the file.
    ''' </summary>
    Private Sub ExportReport3()
        Dim maxCount As Integer
        Cursor.Current = Cursors.WaitCursor
        '
        Dim position As Integer
        Dim wordCount As Integer
        Dim textCount, occurrenceCount As Integer
        Dim tableFound As Short = 0
        Dim context, textName As String
        Dim outputPath As String
        Dim chosenFile As String
        Dim o As SaveFileDialog
        Dim textTable, occurrenceTable, wordTable As DataTable
        Dim textId As Object
        '
        If DataTools.TableExists(StringTable.bst(-1927918066)) Then tableFound = 1
        If tableFound = 1 Then
            '
            ' finestra di output
            '
            outputPath = DataTools.LicenseKey & StringTable.bst(-1927929370)
            o = New SaveFileDialog()
            o.FileName = outputPath
            o.Filter = StringTable.bst(-1927912291)
            o.Title = StringTable.bst(-1927912268)
            ' Leaves without writing when the dialog is cancelled or returns an empty file name.
            If Not (o.ShowDialog() = DialogResult.OK) Or o.FileName = String.Empty Then Exit Sub
            chosenFile = o.FileName
            DataTools.SetOutputPath(chosenFile)
            ' The True argument opens the file for appending, so an existing file keeps its old
            ' content and the new report is added after it. Using closes the writer before
            ' Process.Start at the end.
            Using writer As New StreamWriter(o.FileName, True)
                Cursor.Current = Cursors.WaitCursor
                '
                DataTools.DropTable(StringTable.bst(-1927929350))
                DataTools.CurrentCommand = StringTable.bst(-1927929456)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                '
                writer.WriteLine(StringTable.bst(-1927913312))
                writer.WriteLine(StringTable.bst(-1927928252))
                ' Str puts a leading space before a non-negative number.
                writer.WriteLine(StringTable.bst(-1927919821) & Str(maxCount) & StringTable.bst(-1927920410))
                writer.WriteLine(StringTable.bst(-1927920508) & Today & StringTable.bst(-1927824847) & TimeOfDay)
                writer.WriteLine(StringTable.bst(-1927913175))
                writer.WriteLine(StringTable.bst(-1927913175))
                writer.WriteLine(StringTable.bst(-1927914015))
                writer.WriteLine(StringTable.bst(-1927918044))
                writer.WriteLine(StringTable.bst(-1927913175))
                writer.WriteLine(StringTable.bst(-1927917580))
                writer.WriteLine(StringTable.bst(-1927913175))
                writer.WriteLine(StringTable.bst(-1927917646))
                writer.WriteLine(StringTable.bst(-1927913175))
                writer.WriteLine(StringTable.bst(-1927913175))
                '
                ' lavora sui testi uno per uno
                '
                DataTools.CurrentCommand = StringTable.bst(-1927928289)
                DataTools.CountResult = 0
                ' CountResult is passed in and read back after the call. The loop below runs to
                ' this count and indexes textTable with it, so the count query and the table query
                ' must return the same number of rows.
                DataTools.QueryCount(DataTools.CurrentCommand, DataTools.CountResult)
                DataTools.CurrentCommand = StringTable.bst(-1927927870)
                textTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                textCount = CInt(DataTools.CountResult)
                For _rowIndex = 1 To textCount
                    ' The second column of each text row is its id. It is joined directly into the
                    ' SQL text of the next two queries.
                    textId = textTable.Rows(_rowIndex - 1)(1)
                    occurrenceCount = 0
                    DataTools.CurrentCommand = StringTable.bst(-1927927922) & textId & StringTable.bst(-1927928009)
                    occurrenceTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                    occurrenceCount = occurrenceTable.Rows.Count
                    textName = CStr(textId)
                    writer.WriteLine(StringTable.bst(-1927913175))
                    writer.WriteLine(StringTable.bst(-1927928629) & Str(_rowIndex) & StringTable.bst(-1927843113) & Str(textCount) & StringTable.bst(-1927928592) & textName & StringTable.bst(-1927920536))
                    writer.WriteLine(StringTable.bst(-1927913175))
                    writer.WriteLine(StringTable.bst(-1927913175))
                    For _columnIndex = 0 To occurrenceCount - 1
                        ' An occurrence with a null second column is skipped entirely, context
                        ' included.
                        If Not IsDBNull(occurrenceTable.Rows(_columnIndex)(1)) Then
                            ' The value is formatted with a pattern from the string table, and
                            ' then one substring is swapped for another before it is written.
                            writer.WriteLine(StringTable.bst(-1927921085) & Replace(Format(occurrenceTable.Rows(_columnIndex)(1), StringTable.bst(-1927834686)), StringTable.bst(-1927843413), StringTable.bst(-1927843405)) & StringTable.bst(-1927822137))
                            writer.WriteLine(StringTable.bst(-1927846139))
                            writer.WriteLine(StringTable.bst(-1927913175))
                            context = CStr(occurrenceTable.Rows(_columnIndex)(2))
                            ' The word query depends only on textId. It is run again for each
                            ' occurrence of the same text and returns the same rows each time.
                            DataTools.CurrentCommand = StringTable.bst(-1927928667) & textId & StringTable.bst(-1927928436)
                            wordTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                            wordCount = wordTable.Rows.Count
                            '
                            ' evidenzia le parole nel contesto
                            '
                            For DetailRowIndex = 0 To wordCount - 1
                                position = 0
                                Do
                                    ' The search uses an upper-cased copy of the context with the
                                    ' separator string added at both ends, and it looks for the
                                    ' word with a separator on each side. Matching is therefore
                                    ' case-insensitive and ignores the word when it is only part
                                    ' of a longer word. The found position is used directly as an
                                    ' index into the unpadded context.
                                    position = InStr(1, StringTable.bst(-1927846139) & UCase(context) & StringTable.bst(-1927846139), StringTable.bst(-1927846139) & UCase(wordTable.Rows(DetailRowIndex)(0)) & StringTable.bst(-1927846139))
                                    If position > 0 Then
                                        ' Splits context at the match into the text before it, a
                                        ' word-length middle part and the rest. One marker string
                                        ' goes before the middle part and another after it, and
                                        ' the original letter case is kept.
                                        context = Strings.Left(context, position - 1) & StringTable.bst(-1927911467) & Mid(context, position, Len(wordTable.Rows(DetailRowIndex)(0))) & StringTable.bst(-1927911435) & Mid(context, position + Len(wordTable.Rows(DetailRowIndex)(0)))
                                        ' When this search past the current match finds nothing,
                                        ' the Do loop ends. Otherwise the search at the top of the
                                        ' loop starts again from the first character of the marked
                                        ' context.
                                        position = InStr(position + 1, StringTable.bst(-1927846139) & UCase(context) & StringTable.bst(-1927846139), StringTable.bst(-1927846139) & UCase(wordTable.Rows(DetailRowIndex)(0)) & StringTable.bst(-1927846139))
                                    End If
                                Loop While position <> 0
                            Next
                            ' Runs only after every word of the text has been marked in this
                            ' context.
                            DataTools.CleanContextText(context)
                            writer.WriteLine(StringTable.bst(-1927920802))
                            writer.WriteLine(context)
                            writer.WriteLine(StringTable.bst(-1927911435))
                            writer.WriteLine(StringTable.bst(-1927913175))
                            writer.WriteLine(StringTable.bst(-1927913175))
                        End If
                    Next
                Next
                ' Written once, after all texts, while the writer is still open.
                writer.WriteLine(StringTable.bst(-1927916378))
            End Using
            ' Process.Start with a file path opens the file in the program associated with its
            ' extension.
            Process.Start(o.FileName)
        End If
    End Sub
    '
    ' ------------------------------------------------------------------------------------------
    ' sceglie la voce selezionata e apre la finestra di dettaglio
    ' ------------------------------------------------------------------------------------------
    '
    Private Sub ChooseEntry(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Dim dialog As AnnotationDetailsDialog
        Dim selected As String
        '
        If _selectedName = String.Empty Then
            MsgBox(StringTable.bst(-1927928406))
        Else
            selected = _selectedName
            ' Slots 8 and 10 of LanguageCodes pass the mode and the selected name to
            ' AnnotationDetailsDialog. Slot 8 is cleared once the dialog returns. Slot 10 keeps
            ' the name, which SelectMatchingRow compares against the grid.
            DataTools.LanguageCodes(8) = StringTable.bst(-1927928498)
            DataTools.LanguageCodes(10) = selected
            dialog = New AnnotationDetailsDialog()
            dialog.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            dialog.Dispose()
            DataTools.LanguageCodes(8) = String.Empty
            '
            If DataTools.ErrorCode = 623 Then
                DataTools.FormMode = 98
                DataTools.Progress = 9
                DataTools.DropTable(StringTable.bst(-1927918066))
                DataTools.DropTable(StringTable.bst(-1927869323))
                GetResetButton.Enabled = False
                GetSearchButton.Enabled = False
                DataTools.FormMode = 98
                RefreshMainView()
                ' FormMode is set to 98 again because the calls in between may change it.
                ' LoadView, if SelectMatchingRow reaches it, takes its 98 branch and resets the
                ' mode to 0.
                DataTools.FormMode = 98
                SelectMatchingRow()
                DataTools.ErrorCode = 0
                SidePanel.BringToFront()
            End If
        End If
    End Sub

    Private Sub ReservedHookOne()
    End Sub

    Private Sub ReservedHookTwo()
    End Sub

    ''' <summary>
    ''' Looks for the grid row whose first cell equals LanguageCodes(10). On a match, the grid is
    ''' refreshed and the table settings are opened. With no match, the view is reloaded and the
    ''' first row becomes the selection, so the grid must hold at least one row after LoadView.
    ''' </summary>
    Private Sub SelectMatchingRow()
        Dim found As Short = 0
        Dim rowIdx As Integer
        '
        For rowIdx = 0 To WordsGrid.RowCount - 1
            ' The loop does not stop at a match. Since every match sets the same name, a later
            ' duplicate changes nothing.
            If WordsGrid.Rows(rowIdx).Cells(0).Value = DataTools.LanguageCodes(10) Then
                _selectedName = DataTools.LanguageCodes(10)
                found = 1
            End If
        Next
        '
        If found = 0 Then
            LoadView()
            _selectedName = CStr(WordsGrid.Rows(0).Cells(0).Value)
            DataTools.LanguageCodes(10) = _selectedName
            RefreshGrid()
        Else
            RefreshGrid()
            OpenTableSettings()
        End If
    End Sub

    ''' <summary>
    ''' HandleFormResize runs both before and after the grid work so the layout matches the final
    ''' grid. FormMode 98 is consumed here and reset to 0. Otherwise a sort-box text equal to
    ''' message 1009 plus a suffix opens table settings in place of a plain refresh.
    ''' </summary>
    Private Sub LoadView()
        Cursor.Current = Cursors.WaitCursor
        HandleFormResize(Me, New System.EventArgs)
        GetApplyButton.Visible = True
        If DataTools.FormMode = 98 Then
            DataTools.FormMode = 0
            RefreshGrid()
        Else
            If GetSortBox.Text = DataTools.Messages(1009) & StringTable.bst(-1927865382) Then
                OpenTableSettings()
            Else
                RefreshGrid()
            End If
        End If
        Cursor.Current = Cursors.Default
        GetCancelButton.Enabled = True
        HandleFormResize(Me, New System.EventArgs)
    End Sub

    Private Sub RecalculateStatistics(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStat.Click
        Cursor.Current = Cursors.WaitCursor
        BuildCosineSimilarityTable()
        ' The string passed here is the same one RunStartupChecks looks for in the last row of its
        ' history tables.
        ReportExporter.ExportSimilarityReport(StringTable.bst(-1927912075))
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub BuildCosineSimilarityTable()
        Dim entryCount As Integer
        Dim result As DataTable
        Dim i, k As Integer
        Dim tableName As String
        Dim columnCount As Integer
        Dim rowCount As Short
        Dim totals() As Long
        Dim sumSquares() As Single
        Dim matrix(,) As Single
        Dim columnIds() As Single
        Dim rowStart() As Long
        Dim values() As Single
        Dim similarity(,) As Double
        Dim source As DataTable
        Dim newRow As DataRow
        '
        DataTools.DropTable(StringTable.bst(-1927927126))
        DataTools.DropTable(StringTable.bst(-1927927109))
        DataTools.CurrentCommand = StringTable.bst(-1927927210)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927926903)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927927035)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927927611)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927927573)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927927655)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927927745)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '
        DataTools.CurrentCommand = StringTable.bst(-1927927451)
        DataTools.ScalarResult = 0
        DataTools.QueryMaxRow(DataTools.CurrentCommand, DataTools.ScalarResult)
        rowCount = CShort(DataTools.ScalarResult)
        DataTools.CurrentCommand = StringTable.bst(-1927927539)
        DataTools.ScalarResult = 0
        DataTools.QueryMaxColumn(DataTools.CurrentCommand, DataTools.ScalarResult)
        columnCount = CInt(DataTools.ScalarResult)
        ReDim matrix(rowCount, columnCount)
        '
        DataTools.CurrentCommand = StringTable.bst(-1927926050)
        source = DataTools.GetDataTable(DataTools.CurrentCommand)
        entryCount = source.Rows.Count
        ReDim columnIds(entryCount)
        ReDim values(entryCount)
        ReDim totals(entryCount + 1)
        ReDim rowStart(rowCount + 1)
        For i = 0 To entryCount - 1
            columnIds(i + 1) = CSng(source.Rows(i)(1))
            values(i + 1) = CSng(source.Rows(i)(2))
            totals(CInt(source.Rows(i)(0))) = totals(CInt(source.Rows(i)(0))) + source.Rows(i)(2)
            If i = 0 Then
                rowStart(1) = 1
            ElseIf source.Rows(i)(0) <> source.Rows(i - 1)(0) Then
                rowStart(CInt(source.Rows(i)(0))) = i + 1
            End If
        Next
        ' The sentinel lets the last row use the same rowStart(i) To rowStart(i + 1) - 1 range as
        ' the others.
        rowStart(rowCount + 1) = entryCount + 1
        '
        ' normalizza i valori di ogni riga
        '
        ReDim sumSquares(rowCount)
        ' Each row is scaled to unit length by dividing every value by the root of the row's sum
        ' of squares. Values 3 and 4 give 25, so they become 0.6 and 0.8. A row whose values are
        ' all zero gives 0/0, which is NaN for Single.
        For i = 1 To rowCount
            For _columnIndex = rowStart(i) To rowStart(i + 1) - 1
                sumSquares(i) = sumSquares(i) + values(_columnIndex) ^ 2
            Next
        Next
        For i = 1 To rowCount
            For _columnIndex = rowStart(i) To rowStart(i + 1) - 1
                values(_columnIndex) = values(_columnIndex) / Math.Sqrt(sumSquares(i))
            Next
        Next
        ' The normalised values are placed into the dense matrix by row and column id. Cells with
        ' no entry stay 0.
        For i = 0 To entryCount - 1
            matrix(CInt(source.Rows(i)(0)), CInt(source.Rows(i)(1))) = values(i + 1)
        Next
        '
        ' prodotto fra le righe
        '
        ReDim similarity(rowCount, rowCount)
        ' Because rows are unit length, the dot product of rows i and j is their cosine
        ' similarity. For example, (0.6, 0.8) and (1, 0) give 0.6, and every row gives 1 with
        ' itself. Both halves of the symmetric result are computed, at a cost of rowCount² times
        ' columnCount.
        For i = 1 To rowCount
            For _columnIndex = 1 To rowCount
                For k = 1 To columnCount
                    similarity(i, _columnIndex) = similarity(i, _columnIndex) + matrix(i, k) * matrix(_columnIndex, k)
                Next
            Next
        Next
        '
        DataTools.DropTable(StringTable.bst(-1927926175))
        DataTools.CurrentCommand = StringTable.bst(-1927926149)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        ' Columns.Add with only a name creates String columns, so the ids and similarities are
        ' stored as text. Every ordered pair is added, the diagonal included.
        result = New DataTable()
        result.Columns.Add(StringTable.bst(-1927925796))
        result.Columns.Add(StringTable.bst(-1927925789))
        result.Columns.Add(StringTable.bst(-1927925764))
        For i = 1 To rowCount
            For _columnIndex = 1 To rowCount
                newRow = result.NewRow()
                newRow(StringTable.bst(-1927925796)) = i
                newRow(StringTable.bst(-1927925789)) = _columnIndex
                newRow(StringTable.bst(-1927925764)) = similarity(i, _columnIndex)
                result.Rows.Add(newRow)
            Next
        Next
        tableName = StringTable.bst(-1927926175)
        ' The result table is saved under the same name that was dropped just before.
        DataTools.SaveTable(result, tableName)
        '
        DataTools.DropTable(StringTable.bst(-1927925888))
        ' This command runs while the saved similarity table still exists. The table is dropped
        ' with the work tables at the end.
        DataTools.CurrentCommand = StringTable.bst(-1927925864)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.bst(-1927927126))
        DataTools.DropTable(StringTable.bst(-1927927109))
        DataTools.DropTable(StringTable.bst(-1927926175))
    End Sub

    ''' <summary>
    ''' Decides what a close-button click does. An earlier 687 mode closes the file. Startup flag 68
    ''' closes at once with a marker in LanguageCodes(1). A marker already present is only cleared.
    ''' Otherwise the stored data is checked before closing.
    ''' </summary>
    Private Sub RunStartupChecks(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Dim recordCount As Integer
        Dim hasMarker As Short
        Dim lastValue As Object
        Dim tableFound, hasHistory, answer As Short
        Dim lastRow As Integer
        Dim historyTable As DataTable
        Dim lastRowIndex As Integer
        Dim checkTable As DataTable
        '
        If DataTools.FormMode = 687 Then
            FileClose()
            DataTools.FormMode = 0
        ElseIf DataTools.StartupFlags(5) = 68 Then
            DataTools.LanguageCodes(1) = StringTable.bst(-1927926609)
            Cursor.Current = Cursors.Default
            DataTools.FormMode = 687
            Close()
        ElseIf DataTools.LanguageCodes(1) = StringTable.bst(-1927926609) Then
            DataTools.LanguageCodes(1) = String.Empty
        Else
            ' Shared modes and the error code start from zero, because dialogs below report their
            ' outcome through ErrorCode.
            DataTools.Progress = 0
            DataTools.ViewMode = 0
            DataTools.FormMode = 0
            DataTools.ErrorCode = 0
            tableFound = 0
            ' A table that exists but returns a zero count is treated like a missing one.
            If DataTools.TableExists(StringTable.bst(-1927926606)) Then tableFound = 1
            If tableFound = 1 Then
                DataTools.CurrentCommand = StringTable.bst(-1927926708)
                DataTools.ScalarResult = 0
                DataTools.QueryRecordCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                If DataTools.ScalarResult = 0 Then tableFound = 0
            End If
            '
            If tableFound = 0 Then
                ' With no data, the user is asked only when AskBeforeExit is set. A Yes, given or
                ' assumed, closes with the marker.
                If DataTools.AskBeforeExit Then
                    answer = MsgBox(DataTools.Messages(1417), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                Else
                    answer = MsgBoxResult.Yes
                End If
                If answer = MsgBoxResult.Yes Then
                    DataTools.LanguageCodes(1) = StringTable.bst(-1927926609)
                    Cursor.Current = Cursors.Default
                    DataTools.FormMode = 687
                    Close()
                End If
            Else
                If tableFound = 1 Then
                    DataTools.CurrentCommand = StringTable.bst(-1927924507)
                    DataTools.ScalarResult = 0
                    DataTools.QueryRecordCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                    recordCount = CInt(DataTools.ScalarResult)
                End If
                ' Repeats the existence test on the same table name, then reads its last row. The
                ' marker counts only when that last row's first column equals the string the
                ' statistics export uses.
                hasHistory = 0
                If DataTools.TableExists(StringTable.bst(-1927926606)) Then hasHistory = 1
                hasMarker = 0
                If hasHistory = 1 Then
                    DataTools.CurrentCommand = StringTable.bst(-1927926771)
                    historyTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                    lastRow = historyTable.Rows.Count - 1
                    If historyTable.Rows(lastRow)(0) = StringTable.bst(-1927912075) Then hasMarker = 1
                End If
                '
                If tableFound = 1 And recordCount >= 50 And hasMarker = 0 Then
                    My.Forms.ProgressForm.Text = DataTools.Messages(1410)
                    My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(1422)
                    My.Forms.ProgressForm.TextLine2.Text = DataTools.Messages(1414)
                    My.Forms.ProgressForm.TextLine3.Text = DataTools.Messages(1423)
                    My.Forms.ProgressForm.Choice1.Text = DataTools.Messages(907)
                    My.Forms.ProgressForm.Choice2.Text = DataTools.Messages(878)
                    My.Forms.ProgressForm.Choice3.Text = UCase(DataTools.Messages(439))
                    My.Forms.ProgressForm.TextLine3.Visible = True
                    My.Forms.ProgressForm.TextLine1.Visible = True
                    My.Forms.ProgressForm.TextLine2.Visible = True
                    My.Forms.ProgressForm.Choice1.Visible = True
                    My.Forms.ProgressForm.Choice2.Visible = True
                    My.Forms.ProgressForm.Choice3.Visible = True
                    My.Forms.ProgressForm.OkChoice.Visible = False
                    My.Forms.ProgressForm.BusyBar.Visible = False
                    My.Forms.ProgressForm.ShowDialog()
                    My.Forms.ProgressForm.Close()
                    '
                    If DataTools.ErrorCode = 1 Then
                        tableFound = 0
                        If DataTools.TableExists(StringTable.bst(-1927845828)) Then tableFound = 1
                        If tableFound = 1 Then
                            DataTools.CurrentCommand = StringTable.bst(-1927926308)
                            checkTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                            lastRowIndex = checkTable.Rows.Count - 1
                            lastValue = checkTable.Rows(lastRowIndex)(0)
                            If lastValue <> StringTable.bst(-1927912075) Then
                                answer = MsgBox(DataTools.Messages(297) & StringTable.bst(-1927926464) & DataTools.Messages(1086) & StringTable.bst(-1927847559), MsgBoxStyle.YesNo)
                            Else
                                answer = MsgBox(DataTools.Messages(297), MsgBoxStyle.YesNo, DataTools.Messages(446))
                            End If
                            If answer = MsgBoxResult.No Then Exit Sub
                        End If
                        BuildReportData()
                        DataTools.FormMode = 22
                    End If
                    '
                    If DataTools.ErrorCode = 2 Then
                        DataTools.Progress = 9
                        ChooseEntry(GetNextButton, New System.EventArgs)
                        Exit Sub
                    End If
                    '
                    If DataTools.ErrorCode = 3 Then
                        answer = MsgBox(DataTools.Messages(293) & StringTable.bst(-1927846952) & DataTools.Messages(1424) & Str(DataTools.LimitValue) & DataTools.Messages(1415), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                        If answer = MsgBoxResult.No Then
                            DataTools.FormMode = 0
                            Exit Sub
                        End If
                        DataTools.LanguageCodes(1) = StringTable.bst(-1927926609)
                        Cursor.Current = Cursors.Default
                        DataTools.FormMode = 687
                        Close()
                        Exit Sub
                    End If
                End If
                ' Any other outcome, such as fewer than 50 records or a marker already present,
                ' closes without setting the LanguageCodes(1) marker.
                DataTools.FormMode = 687
                Close()
            End If
        End If
    End Sub
    '
End Class
