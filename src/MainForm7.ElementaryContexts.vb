' Exports the elementary contexts of lexical units to a text file the user picks. ExportData first
' lets ReportBuilder save the word list, then runs DataTools queries and table checks to decide
' whether the export can go on and whether it uses corpus source 1 or 2, showing a message and
' dropping the working tables when counts are too low. Next it calls SelectOptions, asks for a
' file name, writes a header, a corpus line and up to 100 item blocks, mirrors each block into
' ResultTextBox as a preview, and opens the file. DataTools fields (ErrorCode, CorpusSource,
' CurrentCommand, ScalarResult, IsBusy) carry results between these steps and to and from the
' progress and options dialogs.
Imports System.IO
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dialog answers come back through DataTools.ErrorCode: 3 from the progress dialog cancels, 1
    ''' selects the source-1 checks, and 14 from SelectOptions stops before the file dialog.
    ''' </summary>
    Private Sub ExportData()

        ' These two values hold only while SaveWordList runs; both are reset right after,
        ' so later code never sees 877 or source 2.
        DataTools.ErrorCode = 877
        DataTools.CorpusSource = 2

        Dim xNRows As Integer
        Dim xNColumns As Integer
        Dim xChi As Integer

        ReportBuilder.SaveWordList(Me.ResultTextBox.Text)

        DataTools.CorpusSource = 0
        DataTools.ErrorCode = 0
        ' IsBusy is set True here, and this method never clears it, so the header written later
        ' reads whatever value IsBusy holds at that point.
        DataTools.IsBusy = True

        ' With no result text there is nothing to export. The word list has still been saved and
        ' the two DataTools values reset.
        If Me.ResultTextBox.Text = String.Empty Then Exit Sub

        Dim xTwordsSource As Integer = 0
        If DataTools.TableExists(StringTable.GetString(-1927810027)) Then xTwordsSource = 1

        If xTwordsSource = 1 Then

            ' inizializzazioni
            DataTools.CurrentCommand = StringTable.GetString(-1928225995)
            DataTools.ScalarResult = 0
            DataTools.RunScalarQuery(DataTools.CurrentCommand, DataTools.ScalarResult)
            xNRows = CInt(DataTools.ScalarResult)
            DataTools.CurrentCommand = StringTable.GetString(-1928226582)
            DataTools.ScalarResult = 0
            DataTools.RunScalarQuery(DataTools.CurrentCommand, DataTools.ScalarResult)
            xNColumns = CInt(DataTools.ScalarResult)

            ' Clamping xNRows to 1 keeps the division on the next line away from zero. The
            ' division is floating-point: 10 columns over 60 rows gives about 16.7, below 20, so
            ' the message is shown and the flag cleared; 15 over 60 gives 25 and passes.
            If xNRows < 1 Then xNRows = 1
            If xNColumns < 2 Or xNColumns / xNRows * 100 < 20 Then

                MsgBox(StringTable.GetString(-1928226704), MsgBoxStyle.OkOnly)
                xTwordsSource = 0
            End If
        End If

        If xTwordsSource = 1 Then

            ' The item table is dropped and rebuilt. The command depends on whether
            ' LanguageCodes(1) matches a fixed code; when it matches, LanguageCodes(2) and (3) are
            ' spliced into the command text.
            DataTools.DropTable(StringTable.GetString(-1927809595))

            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928219257) Then
                DataTools.CurrentCommand = StringTable.GetString(-1928226356)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928226441) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1928225276)
            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' Fewer than 2 counted rows ends the export. The message follows LanguageIndex 1 to 4;
            ' any other index shows no message, but the tables are still dropped.
            DataTools.CurrentCommand = StringTable.GetString(-1928168075)
            DataTools.ScalarResult = 0
            DataTools.RunCountQuery(DataTools.CurrentCommand, DataTools.ScalarResult)
            If DataTools.ScalarResult < 2 Then
                Select Case DataTools.LanguageIndex
                    Case 1
                        MsgBox(StringTable.GetString(-1928225239), MsgBoxStyle.OkOnly)
                    Case 2
                        MsgBox(StringTable.GetString(-1928224786), MsgBoxStyle.OkOnly)
                    Case 3
                        MsgBox(StringTable.GetString(-1928224844), MsgBoxStyle.OkOnly)
                    Case 4
                        MsgBox(StringTable.GetString(-1928224910), MsgBoxStyle.OkOnly)
                End Select

                ' Both keyword tables are dropped before returning so no partial state is left for
                ' the next command.
                DataTools.DropTable(StringTable.GetString(-1927810027))
                DataTools.DropTable(StringTable.GetString(-1927809595))

                Exit Sub
            End If
        Else
            ' This branch is reached when the source table is missing or failed the ratio check.
            ' It hides the text box, disables DeleteButton, builds the status text from messages
            ' 1501, 1510 and 1502, and returns without dropping any table.
            Me.ResultTextBox.Visible = True
            Me.ResultTextBox.Visible = False
            Me.DeleteButton.Enabled = False
            Me.StatusLabel.Text = UCase(DataTools.Messages(1501)) & StringTable.GetString(-1927855088) & UCase(DataTools.Messages(1510)) & StringTable.GetString(-1928225596) & DataTools.Messages(1502) & StringTable.GetString(-1927843405)
            Exit Sub
        End If

        If Me.ResultTextBox.Text <> String.Empty Then

            DataTools.CurrentCommand = StringTable.GetString(-1928073051)
            Dim xwordChar As DataTable = DataTools.GetSource(DataTools.CurrentCommand)
            ' Reading Rows(0) requires the query to return at least one row. Len_Text is its row
            ' count, not a text length.
            xNRows = CInt(xwordChar.Rows(0)(1))
            Dim Len_Text As Integer = xwordChar.Rows.Count

            ' The choice dialog opens only when all three hold; And evaluates every operand. For
            ' example, 30 columns, 350 in xNRows and 40 rows opens it. With xNRows at 400 it is
            ' skipped and ErrorCode 1 forces the source-1 checks.
            If xNColumns > 20 And xNRows < 400 And Len_Text > 25 Then

                ' The dialog is set up as a three-way choice: only the second text line, the three
                ' choices and the OK button are visible, and the busy bar is hidden.
                My.Forms.ProgressForm.Text = DataTools.Messages(1062)
                My.Forms.ProgressForm.TextLine1.Visible = False
                My.Forms.ProgressForm.TextLine2.Text = DataTools.Messages(841)
                My.Forms.ProgressForm.TextLine2.Visible = True
                My.Forms.ProgressForm.TextLine3.Visible = False

                My.Forms.ProgressForm.Choice1.Text = DataTools.Messages(308)
                My.Forms.ProgressForm.Choice2.Text = DataTools.Messages(1360)
                My.Forms.ProgressForm.Choice3.Text = DataTools.Messages(1255)

                My.Forms.ProgressForm.Choice1.Visible = True
                My.Forms.ProgressForm.Choice2.Visible = True
                My.Forms.ProgressForm.Choice3.Visible = True

                My.Forms.ProgressForm.OkChoice.Visible = True

                My.Forms.ProgressForm.BusyBar.Visible = False

                ' ShowDialog is modal, so the user's choice is already in DataTools.ErrorCode when
                ' the next line runs.
                My.Forms.ProgressForm.ShowDialog()

                If DataTools.ErrorCode = 3 Then
                    My.Forms.ProgressForm.Close()
                    Exit Sub
                End If
                My.Forms.ProgressForm.Close()
            Else
                DataTools.ErrorCode = 1
            End If

            ' Both branches run the same count query but set different floors: source 1 needs at
            ' least 2 and source 2 at least 5. A count of 3 passes source 1, while under source 2
            ' it shows the message and drops both tables.
            If DataTools.ErrorCode = 1 Then

                DataTools.CurrentCommand = StringTable.GetString(-1928225583)
                DataTools.ScalarResult = 0
                DataTools.RunScalarQuery(DataTools.CurrentCommand, DataTools.ScalarResult)
                If DataTools.ScalarResult < 2 Then
                    Select Case DataTools.LanguageIndex
                        Case 1
                            MsgBox(StringTable.GetString(-1928225704), MsgBoxStyle.OkOnly)
                        Case 2
                            MsgBox(StringTable.GetString(-1928225782), MsgBoxStyle.OkOnly)
                        Case 3
                            MsgBox(StringTable.GetString(-1928225338), MsgBoxStyle.OkOnly)
                        Case 4
                            MsgBox(StringTable.GetString(-1928225287), MsgBoxStyle.OkOnly)
                    End Select

                    DataTools.DropTable(StringTable.GetString(-1927810027))
                    DataTools.DropTable(StringTable.GetString(-1927809595))

                    Exit Sub
                End If
                ' ErrorCode is cleared once the source is fixed, so the value left by the dialog
                ' does not reach SelectOptions or later checks.
                DataTools.CorpusSource = 1
                DataTools.ErrorCode = 0
            Else

                DataTools.CurrentCommand = StringTable.GetString(-1928225583)
                DataTools.ScalarResult = 0
                DataTools.RunScalarQuery(DataTools.CurrentCommand, DataTools.ScalarResult)
                If DataTools.ScalarResult < 5 Then
                    Select Case DataTools.LanguageIndex
                        Case 1
                            MsgBox(StringTable.GetString(-1928225348), MsgBoxStyle.OkOnly)
                        Case 2
                            MsgBox(StringTable.GetString(-1928225426), MsgBoxStyle.OkOnly)
                        Case 3
                            MsgBox(StringTable.GetString(-1928225510), MsgBoxStyle.OkOnly)
                        Case 4
                            MsgBox(StringTable.GetString(-1928232227), MsgBoxStyle.OkOnly)
                    End Select

                    DataTools.DropTable(StringTable.GetString(-1927810027))
                    DataTools.DropTable(StringTable.GetString(-1927809595))

                    Exit Sub
                End If
                DataTools.CorpusSource = 2
                DataTools.ErrorCode = 0
            End If
        End If

        Me.ResultTextBox.Visible = True
        Me.ResultTextBox.Visible = False

        ' Saved here because ResultTextBox is cleared and rebuilt as the preview before the loop.
        _currentText = Me.ResultTextBox.Text

        Dim xMinLen As Integer = 0
        If DataTools.TableExists(StringTable.GetString(-1927911672)) Then xMinLen = 1

        Dim xTwords As Integer = 0
        If DataTools.TableExists(StringTable.GetString(-1927809595)) Then xTwords = 1

        ' xChi takes the row count of the item table and decides the three outcomes below: below 1
        ' (or no table) gives one message, exactly 1 gives another, and 2 or more runs the export.
        If xTwords = 1 Then

            DataTools.CurrentCommand = StringTable.GetString(-1928168075)
            DataTools.ScalarResult = 0
            DataTools.RunCountQuery(DataTools.CurrentCommand, DataTools.ScalarResult)
            xChi = CInt(DataTools.ScalarResult)
        End If

        If xChi < 1 Or xTwords = 0 Then

            MsgBox(DataTools.Messages(622) & StringTable.GetString(-1927843940) & DataTools.Messages(684), MsgBoxStyle.OkOnly)
        ElseIf xChi < 2 Then

            MsgBox(DataTools.Messages(812) & StringTable.GetString(-1927843940) & DataTools.Messages(353), MsgBoxStyle.OkOnly)
        Else

            ' ErrorCode 14 means the options dialog was cancelled. ToolsPanel has not been hidden
            ' yet, so returning here leaves it as it was.
            SelectOptions()
            If DataTools.ErrorCode = 14 Then Exit Sub

            Cursor.Current = Cursors.WaitCursor
            ToolsPanel.Visible = False

            ' ---------------------------------------------------------------------------------------------
            ' CREATING a FILE that contains the elementary contexts of the lexical units
            ' ---------------------------------------------------------------------------------------------
            Dim xCorpusName As String
            Dim xPrefix As String

            ' The prefix is LicenseKey without its last 4 characters, in upper case; a
            ' 12-character key keeps its first 8. Strings.Left needs a non-negative length, so the
            ' key must be at least 4 characters long. For the matching language code, a separator
            ' and LanguageCodes(3) are appended.
            If DataTools.LanguageCodes(1) = StringTable.GetString(-1928219257) Then
                xCorpusName = DataTools.LicenseKey
                xPrefix = UCase(Strings.Left(xCorpusName, Len(xCorpusName) - 4))
                xPrefix = xPrefix & StringTable.GetString(-1927842872) & DataTools.LanguageCodes(3)
            Else
                xCorpusName = DataTools.LicenseKey
                xPrefix = UCase(Strings.Left(xCorpusName, Len(xCorpusName) - 4))
            End If

            ' The suggested file name is the prefix, a separator, the upper-cased LanguageCodes(9)
            ' and a fixed suffix.
            Dim xCTX_ElementaryContexts As String = xPrefix & StringTable.GetString(-1927842872) & UCase(DataTools.LanguageCodes(9)) & StringTable.GetString(-1928226939)

            Dim xFileName As String = xCTX_ElementaryContexts

            ' suggerimento nome file
            Dim xSF As New SaveFileDialog()
            xSF.FileName = xFileName
            xSF.Filter = StringTable.GetString(-1927912291)
            xSF.Title = StringTable.GetString(-1927912268)

            ' Cancelling or leaving the name blank shows ToolsPanel again and returns before any
            ' file is touched.
            If xSF.ShowDialog() <> Windows.Forms.DialogResult.OK Or xSF.FileName = String.Empty Then
                ToolsPanel.Visible = True
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim xNewFile As String = xSF.FileName
            ' new_file receives the path before the writer opens it. The StreamWriter appends
            ' (True), so the export follows whatever new_file leaves in the file.
            DataTools.new_file(xNewFile)

            Using xWriter As New StreamWriter(xSF.FileName, True)

                xWriter.WriteLine(StringTable.GetString(-1927913312))
                xWriter.WriteLine(StringTable.GetString(-1928226925))
                xWriter.WriteLine(String.Empty)
                xWriter.WriteLine(String.Empty)
                ' Today and TimeOfDay become text through the current culture's date and time
                ' formats when they are concatenated.
                xWriter.WriteLine(StringTable.GetString(-1927913093) & Today & StringTable.GetString(-1927824847) & TimeOfDay)
                xWriter.WriteLine(StringTable.GetString(-1927913175))

                ' IsBusy picks the header variant: when False, a block naming LanguageCodes(9);
                ' when True, a line followed by the text saved in _currentText.
                If Not DataTools.IsBusy Then
                    xWriter.WriteLine(StringTable.GetString(-1927913175))
                    xWriter.WriteLine(StringTable.GetString(-1928226992) & UCase(DataTools.LanguageCodes(9)) & StringTable.GetString(-1928227057))
                    xWriter.WriteLine(StringTable.GetString(-1927913175))
                End If

                xWriter.WriteLine(StringTable.GetString(-1927913175))
                If DataTools.IsBusy Then
                    xWriter.WriteLine(StringTable.GetString(-1928227045))
                    xWriter.WriteLine(StringTable.GetString(-1927953751) & _currentText & StringTable.GetString(-1928227618))
                End If

                Dim xContext As String = Nothing

                ' CORPUS (column 0)
                xContext = StringTable.GetString(-1928227600)

                ' All corpus rows go on one line: each row's first column is wrapped in delimiters
                ' and appended to xContext, which is written once after the loop.
                DataTools.CurrentCommand = StringTable.GetString(-1928227680)
                Dim xCONtableCorpus As DataTable = DataTools.GetSource(DataTools.CurrentCommand)

                Dim xBound As Integer = xCONtableCorpus.Rows.Count - 1
                For i As Integer = 0 To xBound
                    xContext = xContext + StringTable.GetString(-1927953751) + xCONtableCorpus.Rows(i)(0) + StringTable.GetString(-1927911435) + StringTable.GetString(-1928044358)
                Next

                xWriter.WriteLine(xContext)
                ' _currentText is cleared once the header has used it.
                _currentText = String.Empty

                xWriter.WriteLine(StringTable.GetString(-1927913175))
                xWriter.WriteLine(StringTable.GetString(-1927913175))

                xWriter.WriteLine(StringTable.GetString(-1928227762))
                xWriter.WriteLine(StringTable.GetString(-1927913175))
                xWriter.WriteLine(StringTable.GetString(-1927913175))

                ' -----------
                ' PARAGRAPHS
                ' -----------
                DataTools.DropTable(StringTable.GetString(-1928232304))
                DataTools.CurrentCommand = StringTable.GetString(-1928232287)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                If DataTools.CorpusSource = 1 Then
                    If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928219257) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1928231987)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1928232188) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927997200) & DataTools.LanguageCodes(3) & StringTable.GetString(-1928232896)
                    End If
                Else
                    If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928219257) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1928232836)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1928232532) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1928231191)
                    End If
                End If

                Dim xPAR_table As DataTable = DataTools.GetSource(DataTools.CurrentCommand)
                Dim xMaxRows As Integer = xPAR_table.Rows.Count
                DataTools.DropTable(StringTable.GetString(-1928232304))

                ' At most 100 items are exported: with 250 rows only the first 100 are written and
                ' previewed.
                If xMaxRows > 100 Then xMaxRows = 100

                ' ResultTextBox is rebuilt below as an on-screen copy of what is written for each
                ' item.
                Me.ResultTextBox.Text = String.Empty

                ' Dim per i cicli
                Dim xExpression As Object

                For j As Integer = 0 To xMaxRows - 1

                    xExpression = xPAR_table.Rows(j)(0)
                    ' The item's first column is appended to a fixed command to fetch its context
                    ' rows.
                    DataTools.CurrentCommand = StringTable.GetString(-1927911544) & xExpression & String.Empty

                    Dim xCTX_table As DataTable = DataTools.GetSource(DataTools.CurrentCommand)
                    Dim xMaxRows_2 As Integer = xCTX_table.Rows.Count

                    Dim xWord As String

                    If xMinLen = 1 Then
                        xWord = StringTable.GetString(-1927921024) & Trim(CStr(xExpression))
                    Else
                        xWord = String.Empty
                    End If

                    ' Each context row adds a separator and its named column to xWord, after the
                    ' optional expression prefix from xMinLen.
                    For _columnIndex = 0 To xMaxRows_2 - 1
                        xWord = xWord & StringTable.GetString(-1927886484) + xCTX_table.Rows(_columnIndex)(StringTable.GetString(-1927820605))
                    Next

                    Dim xResponse As String = CStr(xPAR_table.Rows(j)(1))

                    Dim xFrequencyTotResponse As String

                    ' Source-1 rows carry one more column: the response text is in column 3 and
                    ' the number in column 2. Source-2 rows use columns 2 and 1, with column 0 as
                    ' the label.
                    If DataTools.CorpusSource = 1 Then
                        xFrequencyTotResponse = CStr(xPAR_table.Rows(j)(3))
                    Else
                        xFrequencyTotResponse = CStr(xPAR_table.Rows(j)(2))
                    End If

                    xContext = Nothing
                    If DataTools.CorpusSource = 1 Then
                        xContext = StringTable.GetString(-1927921006) & xWord & StringTable.GetString(-1927920964)
                    Else
                        xContext = StringTable.GetString(-1928231258) + xPAR_table.Rows(j)(0) + StringTable.GetString(-1927920964)
                        xWriter.WriteLine(xContext)
                        xWriter.WriteLine(StringTable.GetString(-1927913175))
                        xContext = StringTable.GetString(-1927921006) & xWord & StringTable.GetString(-1927920964)
                    End If

                    ' For CorpusSource 2 the label line and a separator come before the item line.
                    xWriter.WriteLine(xContext)
                    xWriter.WriteLine(StringTable.GetString(-1927913175))

                    If DataTools.CorpusSource = 1 Then
                        xWriter.WriteLine(StringTable.GetString(-1928225900) & Replace(Format(xPAR_table.Rows(j)(2), StringTable.GetString(-1927834686)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)) & StringTable.GetString(-1927822137))
                    Else
                        xWriter.WriteLine(StringTable.GetString(-1928225900) & Replace(Format(xPAR_table.Rows(j)(1), StringTable.GetString(-1927834686)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)) & StringTable.GetString(-1928231345))
                    End If

                    xWriter.WriteLine(StringTable.GetString(-1927913175))

                    If DataTools.CorpusSource = 1 Then

                        ' Every append reassigns the whole Text, so the preview is rebuilt string
                        ' by string. The 100-item cap keeps this bounded.
                        Me.ResultTextBox.Text = Me.ResultTextBox.Text & StringTable.GetString(-1927971120) & xWord & StringTable.GetString(-1927841309)
                        Me.ResultTextBox.Text = Me.ResultTextBox.Text & StringTable.GetString(-1928225900) & Replace(Format(xPAR_table.Rows(j)(2), StringTable.GetString(-1927834686)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)) & StringTable.GetString(-1928225884)
                    Else

                        Me.ResultTextBox.Text = Me.ResultTextBox.Text & StringTable.GetString(-1928231305) + xPAR_table.Rows(j)(0) + StringTable.GetString(-1927841309)
                        Me.ResultTextBox.Text = Me.ResultTextBox.Text & StringTable.GetString(-1927971120) & xWord & StringTable.GetString(-1927841309)
                        Me.ResultTextBox.Text = Me.ResultTextBox.Text & StringTable.GetString(-1928225900) & Replace(Format(xPAR_table.Rows(j)(1), StringTable.GetString(-1927834686)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)) & StringTable.GetString(-1928231422)
                    End If

                    Me.ResultTextBox.Text = Me.ResultTextBox.Text & xFrequencyTotResponse & StringTable.GetString(-1927841309)

                    ' Each group row names a token to search for in the response text; every match
                    ' found gets wrapped in markers before the text is written.
                    DataTools.CurrentCommand = StringTable.GetString(-1928225873)
                    Dim xDivGroupTable As DataTable = DataTools.GetSource(DataTools.CurrentCommand)

                    Dim xMaxJ As Integer = xDivGroupTable.Rows.Count - 1
                    For _rowIndex = 0 To xMaxJ

                        Dim Largo As Integer = 0
                        Dim inc As String

                        Do
                            Dim xRow As DataRow = xDivGroupTable.Rows(_rowIndex)
                            Dim xArgs As Object() = New Object() {xRow(1)}
                            Dim xCopyBack As Boolean() = New Boolean() {True}
                            ' LateGet calls, by name from the string table, a member of Strings
                            ' with the row's column 1 value. The copy-back array lets a ByRef
                            ' change to that argument be written back into the row. The result is
                            ' the token searched for.
                            Dim xVariableName As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), xArgs, Nothing, Nothing, xCopyBack)
                            If xCopyBack(0) Then xRow(1) = xArgs(0)

                            ' Both the upper-cased response and the token are padded with the same
                            ' delimiter on each side, so only delimited whole tokens match. Each
                            ' pass starts one position after the previous hit, and the Do loop
                            ' ends when InStr returns 0.
                            Largo = InStr(Largo + 1, StringTable.GetString(-1927846139) & UCase(xFrequencyTotResponse) & StringTable.GetString(-1927846139), StringTable.GetString(-1927846139) & xVariableName & StringTable.GetString(-1927846139))

                            ' The variable has been found
                            If Largo > 0 Then

                                ' The match is spliced out of the original-case text. With Largo 5
                                ' and a column 1 value of length 3, characters 1 to 4 are kept, 5
                                ' to 7 are wrapped in the markers, and 8 onward follows. The next
                                ' pass searches the lengthened text.
                                xFrequencyTotResponse = Strings.Left(xFrequencyTotResponse, Largo - 1) & StringTable.GetString(-1927953751) & Mid(xFrequencyTotResponse, Largo, Len(xDivGroupTable.Rows(_rowIndex)(1))) & StringTable.GetString(-1927911435) & Mid(xFrequencyTotResponse, Largo + Len(xDivGroupTable.Rows(_rowIndex)(1)))
                            Else

                                Dim xFirstLetteToUpper As String = UCase(Strings.Left(inc, 1)) & LCase(Mid(inc, 2, Len(inc)))
                            End If

                        Loop While Largo <> 0

                    Next

                    ' TextManipulation works on the marked response text before it is written
                    ' between an opening line and a closing line.
                    DataTools.TextManipulation(xFrequencyTotResponse)
                    xWriter.WriteLine(StringTable.GetString(-1927920802))
                    xWriter.WriteLine(xFrequencyTotResponse)
                    xWriter.WriteLine(StringTable.GetString(-1927911435))

                    xWriter.WriteLine(StringTable.GetString(-1927913175))
                    xWriter.WriteLine(StringTable.GetString(-1927913175))

                Next j

                ' One closing line is written after the last item block.
                xWriter.WriteLine(StringTable.GetString(-1927916378))

                FileClose(3)
            End Using

            ' The file is opened in its associated program only after the Using block has closed
            ' and flushed the writer.
            Process.Start(xSF.FileName)
            Cursor.Current = Cursors.Default

            ToolsPanel.Visible = True
            ' The screen is restored to show the preview: ToolsPanel returns, PrintButton is
            ' disabled, the text box is shown and the grid hidden.
            PrintButton.Enabled = False

            Me.ResultTextBox.Visible = True
            ResultsGrid.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Lets the user set the export's options in the options dialog, opened in the mode
    ''' LoadComboItems opens it in (ErrorCode 31). Its cancel answer (35) comes back as ErrorCode
    ''' 14, which makes ExportData stop before the file dialog; any other answer leaves 0.
    ''' </summary>
    Private Sub SelectOptions()
        DataTools.ErrorCode = 31
        Dim optionsDialog As New OptionsDialog
        optionsDialog.ShowDialog()
        If DataTools.ErrorCode = 35 Then
            DataTools.ErrorCode = 14
        Else
            DataTools.ErrorCode = 0
        End If
    End Sub

End Class
