' Builds frequency tables from text left in DataTools.ExportBuffer, shows them in ExportGrid, and
' writes reports from the grids to files the user picks. The load handler splits the text into the
' shared Words array once. OnModeChanged then fills the grid through BuildNGramTable or
' BuildWordCounts, depending on AscendingRadio. Both builders stop early unless DataTools.IsReady
' is True and the analysis box has text. ExportMatches reads the selected row back from ExportGrid
' and writes regex matches around that word. ExportGridToFile writes the rows of CrossTabGrid.
' ShowPanel, HidePanel and TogglePanel use ToolStrip1's height as the only record of whether the
' panel is open.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class MainForm2
    Inherits Form

    ''' <summary>
    ''' FORM LOAD: the text the caller left in DataTools.ExportBuffer goes into the analysis box and
    ''' is split into Words (runs of letters and digits); then the table of the mode checked, word
    ''' sequences or single words, is built.
    ''' </summary>
    Private Sub OnFormLoad(ByVal e As System.Object, ByVal bk As System.EventArgs) Handles MyBase.Load
        AnalysisTextBox.Text = DataTools.ExportBuffer
        ' Regex.Split yields empty strings when the text starts or ends with a separator, so these
        ' are dropped along with anything IsNotPrefixed rejects. For example, " a, b " splits into
        ' "", "a", "b", "" and keeps "a" and "b".
        Words = Array.FindAll(Regex.Split(AnalysisTextBox.Text, "\W+"), Function(w As String) w <> String.Empty AndAlso IsNotPrefixed(w))
        ' Set before the first build because both table builders exit at once while IsReady is
        ' False.
        DataTools.IsReady = True
        ' Called directly because CheckedChanged fires only when the radio's state changes, so
        ' nothing would build the first table at load.
        Me.OnModeChanged(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Keeps the panel toggle (pctMax) at the top right corner, in front of the panel it opens and
    ''' closes, whatever the size and state of the window.
    ''' </summary>
    Private Sub ResizeLayout(ByVal e As System.Object, ByVal bk As System.EventArgs) Handles Me.Resize
        ' For example, a client width of 800 and a toggle 24 wide give x = 772, which leaves 4
        ' pixels to the right edge and 2 to the top.
        Me.pctMax.Location = New Point(Me.ClientSize.Width - Me.pctMax.Width - 4, 2)
        Me.pctMax.BringToFront()
    End Sub

    Private Sub BuildNGramTable(ByVal e As System.Object, ByVal bk As System.EventArgs)
        If DataTools.IsReady = False Then Exit Sub
        If AnalysisTextBox.Text = String.Empty Then Exit Sub
        ' The up-down's Decimal value becomes the window length: the number of consecutive words
        ' in each sequence.
        Dim tk As Short = Convert.ToInt16(Me.TokenCountUpDown.Value)

        'Utilizza un dictionary generico con coppie di stringhe 
        'e conteggi come chiave/valore per contare tutte le frequenze 
        Cursor.Current = Cursors.WaitCursor
        ' The comparer decides when two word arrays count as the same key. Without it, the
        ' Dictionary would compare arrays by reference, and every window would be a new key.
        Dim KiK As New Dictionary(Of String(), Integer)(New DataTools.ArrayComparer(Of String)())
        Dim pos As Integer
        ' Slides a window of tk words over Words, one start position per step. With 10 words and
        ' tk = 3, pos runs from 0 to 7, giving 8 windows whose last one ends at Words(9).
        For pos = 0 To Words.Length - (tk)
            Dim kk As String()
            If tk = 2 Then
                kk = New String(1) {Words(pos), Words(pos + 1)}
            ElseIf tk = 3 Then
                kk = New String(2) {Words(pos), Words(pos + 1), Words(pos + 2)}
            ElseIf tk = 4 Then
                kk = New String(3) {Words(pos), Words(pos + 1), Words(pos + 2), Words(pos + 3)}
            ElseIf tk = 5 Then
                kk = New String(4) {Words(pos), Words(pos + 1), Words(pos + 2), Words(pos + 3), Words(pos + 4)}
            End If
            Dim qt As Integer = 0
            ' TryGetValue leaves qt at 0 for an unseen sequence, so its first occurrence stores 1
            ' and each repeat adds one.
            KiK.TryGetValue(kk, qt)
            KiK(kk) = qt + 1
        Next pos

        'ORA ALLOCA IL RISULTATO IN UNA DATATABLE
        Dim dt As New System.Data.DataTable(StringTable.GetString(-1927983459))
        dt.Columns.Add(StringTable.GetString(-1927995015), GetType(System.String))
        dt.Columns.Add(StringTable.GetString(-1927860622), GetType(System.Int32))
        'Ora ALLOCA IN OUTPUT LE AGGLOMERAZIONI DI PAROLE
        For Each k As KeyValuePair(Of String(), Integer) In KiK
            ' Only sequences seen three or more times get a row, so rare word sequences stay out
            ' of the grid.
            If k.Value >= 3 Then
                Dim rw As DataRow = dt.NewRow()
                If tk = 2 Then
                    ' The words of the sequence are joined with the same StringTable separator
                    ' between each pair, in their order in the text.
                    rw(StringTable.GetString(-1927995015)) = k.Key(0) & StringTable.GetString(-1927846139) & k.Key(1)
                ElseIf tk = 3 Then
                    rw(StringTable.GetString(-1927995015)) = k.Key(0) & StringTable.GetString(-1927846139) & k.Key(1) & StringTable.GetString(-1927846139) & k.Key(2)
                ElseIf tk = 4 Then
                    rw(StringTable.GetString(-1927995015)) = k.Key(0) & StringTable.GetString(-1927846139) & k.Key(1) & StringTable.GetString(-1927846139) & k.Key(2) & StringTable.GetString(-1927846139) & k.Key(3)
                ElseIf tk = 5 Then
                    rw(StringTable.GetString(-1927995015)) = k.Key(0) & StringTable.GetString(-1927846139) & k.Key(1) & StringTable.GetString(-1927846139) & k.Key(2) & StringTable.GetString(-1927846139) & k.Key(3) & StringTable.GetString(-1927846139) & k.Key(4)
                End If
                rw(StringTable.GetString(-1927860622)) = k.Value
                dt.Rows.Add(rw)
            End If
        Next

        ' The grid is unbound before Rows.Clear, so the clear runs on an unbound grid and the new
        ' table then binds from scratch.
        ExportGrid.DataSource = Nothing : ExportGrid.Rows.Clear()
        ExportGrid.DataSource = dt : ExportGrid.Refresh() : dt.Dispose()
        ' VB's / gives a Double that is rounded into the Integer width. A 333-pixel grid gives
        ' 266.4 → 266 for the text column and 49.95 → 50 for the count column.
        ExportGrid.Columns(0).Width = ExportGrid.Width * 80 / 100
        ExportGrid.Columns(1).Width = ExportGrid.Width * 15 / 100

        ExportGrid.Columns(0).Width = ExportGrid.Width * 80 / 100
        ExportGrid.Columns(1).Width = ExportGrid.Width * 15 / 100
        ExportGrid.Columns(0).ReadOnly = True
        ExportGrid.Columns(1).ReadOnly = True

        ExportGrid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ExportGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' The sequence column's header is the uppercased caption of the mode's radio button.
        ExportGrid.Columns(0).HeaderCell.Value = UCase(AscendingRadio.Text)
        ExportGrid.Columns(1).HeaderCell.Value = StringTable.GetString(-1927832923)

        ExportGrid.Cursor = Cursors.Hand
        ' Leaves IsReady True, so later mode switches and double-clicks are not blocked.
        DataTools.IsReady = True : Cursor.Current = Cursors.Default

    End Sub

    '----------------------------------------------------------------------------------



    Private Sub OnModeChanged(ByVal e As System.Object, ByVal bk As System.EventArgs) Handles AscendingRadio.CheckedChanged

        ' Runs when AscendingRadio is checked or unchecked. Checked builds the word-sequence
        ' table, and unchecked builds single-word counts.
        If AscendingRadio.Checked = True Then
            Cursor.Current = Cursors.WaitCursor

            Me.BuildNGramTable(Me, New EventArgs())

            Cursor.Current = Cursors.Default
        Else
            Cursor.Current = Cursors.WaitCursor

            Me.BuildWordCounts(Me, New EventArgs())

            Cursor.Current = Cursors.Default
        End If
    End Sub


    '-----------------------------------------------
    Private Sub BuildWordCounts(ByVal e As System.Object, ByVal bk As System.EventArgs)
        If DataTools.IsReady = False Then Exit Sub
        If AnalysisTextBox.Text = String.Empty Then Exit Sub
        ' OrdinalIgnoreCase merges spellings that differ only in case. The key keeps the first
        ' spelling met, because setting an existing key replaces only its value, so "The the THE"
        ' becomes one row "The" with count 3.
        Dim D As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

        Try
            ' Every word is counted from index 0, with no minimum frequency. BuildNGramTable, by
            ' contrast, drops counts below 3.
            For k As Long = 0 To Words.Length - 1
                Dim key As String = Words(k)
                Dim value As Integer = 0
                D.TryGetValue(key, value)
                D(key) = value + 1
            Next
        Catch ex As Exception
            ' After the message, the method goes on and shows whatever was counted before the
            ' exception.
            MessageBox.Show(ex.Message)
        End Try

        'ORA ALLOCA IL RISULTATO IN UNA DATATABLE
        Dim dt As New System.Data.DataTable(StringTable.GetString(-1927995380))
        dt.Columns.Add(StringTable.GetString(-1927995363), GetType(System.String))
        dt.Columns.Add(StringTable.GetString(-1927995360), GetType(System.Int32))
        For Each k As KeyValuePair(Of String, Integer) In D
            Dim word As String = k.Key.ToString
            Dim freq As Integer = k.Value
            Dim rw As DataRow = dt.NewRow()
            rw(StringTable.GetString(-1927995363)) = word
            rw(StringTable.GetString(-1927995360)) = freq
            dt.Rows.Add(rw)
        Next

        ExportGrid.DataSource = Nothing : ExportGrid.Rows.Clear()
        ExportGrid.DataSource = dt : ExportGrid.Refresh() : dt.Dispose()

        ExportGrid.Columns(0).Width = ExportGrid.Width * 80 / 100
        ExportGrid.Columns(1).Width = ExportGrid.Width * 15 / 100

        ExportGrid.Columns(0).Width = ExportGrid.Width * 80 / 100
        ExportGrid.Columns(1).Width = ExportGrid.Width * 15 / 100

        ExportGrid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ExportGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ExportGrid.Columns(0).ReadOnly = True
        ExportGrid.Columns(1).ReadOnly = True

        ' The word column's header comes from the other radio's caption, so each mode labels the
        ' grid with its own button text.
        ExportGrid.Columns(0).HeaderCell.Value = UCase(DescendingRadio.Text)
        ExportGrid.Columns(1).HeaderCell.Value = StringTable.GetString(-1927832923)

        ExportGrid.Cursor = Cursors.Hand
        DataTools.IsReady = True : Cursor.Current = Cursors.Default

    End Sub



    Private Shared Function IsNotPrefixed(ByVal e As String) As Boolean
        ' Returns False for a word that starts with this StringTable string, which keeps such
        ' words out of Words at load.
        Return Not e.StartsWith(StringTable.GetString(-1927991726))
    End Function


    Private Sub ExportMatches(ByVal e As System.Object, ByVal bk As System.EventArgs) Handles ExportGrid.DoubleClick


        If DataTools.IsReady And AnalysisTextBox.Text <> String.Empty Then

            ' Exporting matches works only in single-word mode. In sequence mode, the message
            ' below is shown instead.
            If Me.AscendingRadio.Checked = False Then

                ' The word to search for is the text in the first cell of the grid's current row,
                ' as shown by BuildWordCounts.
                Dim key As String = Me.ExportGrid.CurrentRow.Cells(0).Value.ToString
                If key = String.Empty Then MsgBox(StringTable.GetString(-1927995122)) : Exit Sub


                Dim ast As String = Me.AnalysisTextBox.Text '----------------------------- TESTO DELLA ANALISI
                ' The two up-down values choose the regex fragments placed before and after the
                ' word in the pattern.
                Dim tk As Integer = CInt(Me.SourceUpDown.Value)
                Dim xg As Integer = CInt(Me.MeasureUpDown.Value)

                Cursor.Current = Cursors.WaitCursor

                ReportFileName = key + StringTable.GetString(-1927995103)

                'Set Dialog Box 
                Dim my_save_dialog As New SaveFileDialog
                my_save_dialog.FileName = ReportFileName
                my_save_dialog.Filter = StringTable.GetString(-1927912291)
                my_save_dialog.Title = StringTable.GetString(-1927912268)

                my_save_dialog.InitialDirectory = DataTools.InitialDirectory

                ' Parsed as (ShowDialog = OK) = False Or an empty file name, so the method leaves
                ' when the dialog is cancelled or returns no name.
                If my_save_dialog.ShowDialog = DialogResult.OK = False Or my_save_dialog.FileName = String.Empty Then Exit Sub


                '------------------PARTE 1: determina sorgente e x
                Dim tx1 As String = Nothing, tx2 As String = Nothing
                Select Case tk
                    ' Values 0 and 1 give the same leading fragment.
                    Case 0
                        tx1 = StringTable.GetString(-1927993657)
                    Case 1
                        tx1 = StringTable.GetString(-1927993657)
                    Case 2
                        tx1 = StringTable.GetString(-1927993622)
                    Case 3
                        tx1 = StringTable.GetString(-1927993699)
                    Case 4
                        tx1 = StringTable.GetString(-1927993792)
                    Case 5
                        tx1 = StringTable.GetString(-1927993749)
                    Case 6
                        tx1 = StringTable.GetString(-1927993826)
                    Case 7
                        tx1 = StringTable.GetString(-1927993407)
                    Case 8
                        tx1 = StringTable.GetString(-1927993356)
                    Case 9
                        tx1 = StringTable.GetString(-1927993441)
                    Case 10
                        tx1 = StringTable.GetString(-1927993534)
                End Select
                Select Case xg
                    Case 0
                        tx2 = StringTable.GetString(-1927993482)
                    Case 1
                        tx2 = StringTable.GetString(-1927993575)
                    Case 2
                        tx2 = StringTable.GetString(-1927994164)
                    Case 3
                        tx2 = StringTable.GetString(-1927994121)
                    Case 4
                        tx2 = StringTable.GetString(-1927994214)
                    Case 5
                        tx2 = StringTable.GetString(-1927994291)
                    Case 6
                        tx2 = StringTable.GetString(-1927994256)
                    Case 7
                        tx2 = StringTable.GetString(-1927994341)
                    Case 8
                        tx2 = StringTable.GetString(-1927993906)
                    Case 9
                        tx2 = StringTable.GetString(-1927993871)
                    Case 10
                        tx2 = StringTable.GetString(-1927993948)
                End Select
                tx1 += StringTable.GetString(-1927994040)
                ' The pattern reads: leading fragment with its suffix, a fixed piece, the key as
                ' typed, a second fixed piece, then the trailing fragment.
                Dim pattern As String = tx1 + StringTable.GetString(-1927861869) + key + StringTable.GetString(-1927847559) & tx2
                Dim MyR As MatchCollection = Regex.Matches(ast, pattern)


                '----------------------PARTE 2: CREA IL FILE RICHIESTO

                'CICLO DETERMINATO dal NUMERO DI MATCH dell'espressione
                Dim count As Integer = ExportGrid.CurrentRow.Cells(1).Value
                ' The buffer size is the word's grid frequency plus a third of it, truncated: 9
                ' gives 9 + 3 = 12, so found has indices 0 to 12.
                count = count + Int(count / 3)
                Dim found(count) As String
                Cursor.Current = Cursors.WaitCursor
                Try
                    DataTools.PrepareFile((my_save_dialog.FileName))
                    ' The file is opened in append mode, so anything DataTools.PrepareFile leaves
                    ' in it stays ahead of these lines.
                    Using ScriveFile As New System.IO.StreamWriter(my_save_dialog.FileName, True)

                        ScriveFile.WriteLine(StringTable.GetString(-1927913312))
                        ScriveFile.WriteLine(StringTable.GetString(-1927994029) + ReportFileName + StringTable.GetString(-1927912372))
                        ScriveFile.WriteLine(String.Empty)
                        ScriveFile.WriteLine(String.Empty)
                        ' Stamps the report with the current date and time of day.
                        ScriveFile.WriteLine(StringTable.GetString(-1927913093) + Today + StringTable.GetString(-1927824847) + TimeOfDay)
                        ScriveFile.WriteLine(StringTable.GetString(-1927913175))
                        ScriveFile.WriteLine(StringTable.GetString(-1927993989) + UCase(key) + StringTable.GetString(-1927911755))
                        ScriveFile.WriteLine(StringTable.GetString(-1927913175))

                        RowIndex = 0
                        Dim cf As String
                        For Each mcTmp As Match In Regex.Matches(ast, pattern)
                            found(RowIndex) = mcTmp.Value
                            cf = Trim(found(RowIndex))

                            ' InStr returns 0 for a substring that is absent. The sum stays below
                            ' 1 only when neither StringTable string occurs in the uppercased
                            ' match, and only such matches are written.
                            Dim a As Integer = InStr(1, UCase(cf), StringTable.GetString(-1927992605))
                            a = a + InStr(1, UCase(cf), StringTable.GetString(-1927989569))
                            If a < 1 Then
                                ScriveFile.WriteLine(StringTable.GetString(-1927913175))
                                ' The position of the word is found without regard to case, but
                                ' Mid slices the original cf, so the written line keeps the text's
                                ' own casing.
                                Dim b As Integer = InStr(1, UCase(cf), UCase(key)) '-------- DETERMINA LA POSIZIONE DI A SE E NEL TESTO
                                If b > 1 Then
                                    ' Wraps the word in marker strings. For cf "the cat sat" and
                                    ' key "cat", b = 5, so "the " + marker + "cat" + marker + "
                                    ' sat". A match where the word starts at position 1 is not
                                    ' written, because b must exceed 1.
                                    cf = Strings.Left(cf, b - 1) + StringTable.GetString(-1927911467) + Mid(cf, b, Len(key)) + StringTable.GetString(-1927911435) + Mid(cf, b + Len(key))
                                    ScriveFile.WriteLine(cf)
                                End If
                            End If
                            ' RowIndex advances for every match, written or skipped, so found
                            ' keeps one slot per match in order.
                            RowIndex = RowIndex + 1
                        Next

                        Cursor.Current = Cursors.Default


                        ScriveFile.Close()
                    End Using
                Catch Ex As Exception
                    MessageBox.Show(Ex.Message)
                Finally
                    ' The Finally block runs after a failed write too, so the completion message
                    ' and the file opening happen either way.
                    MessageBox.Show(DataTools.Messages(1709))
                    System.Diagnostics.Process.Start(my_save_dialog.FileName) 'apre con l'editor
                End Try
            Else

                MsgBox(StringTable.GetString(-1927992587))
            End If

        End If
        Cursor.Current = Cursors.Default

    End Sub


    Private Sub ExportGridToFile(ByVal e As System.Object, ByVal bk As System.EventArgs) Handles SearchButton.Click
        ' This export runs only while HighRadio is checked and CrossTabGrid has at most 500 rows.
        ' Otherwise a message is shown and nothing is written.
        If Me.HighRadio.Checked = False Then MsgBox(StringTable.GetString(-1927992666)) : Exit Sub
        Dim nRows As Integer = Me.CrossTabGrid.RowCount
        If nRows > 500 Then MsgBox(StringTable.GetString(-1927992719)) : Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' The report name comes from entry 10 of DataTools.LanguageCodes and is placed between two
        ' StringTable pieces to form the suggested file name.
        ReportName = DataTools.LanguageCodes(10)
        FileClose(3)

        ReportFileName = StringTable.GetString(-1927992814) + ReportName + StringTable.GetString(-1927913316)
        Dim my_save_dialog As New SaveFileDialog
        my_save_dialog.FileName = ReportFileName
        my_save_dialog.Filter = StringTable.GetString(-1927912291)
        my_save_dialog.Title = StringTable.GetString(-1927912268)
        my_save_dialog.InitialDirectory = DataTools.InitialDirectory
        If my_save_dialog.ShowDialog = DialogResult.OK = False Or my_save_dialog.FileName = String.Empty Then Exit Sub

        ' Dropping TopMost keeps the form from covering the message boxes and the opened file.
        Me.TopMost = False

        Try
            DataTools.PrepareFile((my_save_dialog.FileName))
            Using ScriveFile As New System.IO.StreamWriter(my_save_dialog.FileName, True)
                ' The fixed header lines are written before any rows, and the fixed footer lines
                ' after them. The report is framed by these StringTable lines, and the header also
                ' carries the file name.
                ScriveFile.WriteLine(StringTable.GetString(-1927992797))
                ScriveFile.WriteLine(StringTable.GetString(-1927992784))
                ScriveFile.WriteLine(StringTable.GetString(-1927992379))
                ScriveFile.WriteLine(StringTable.GetString(-1927990850) + ReportFileName + StringTable.GetString(-1927992358))
                ScriveFile.WriteLine(StringTable.GetString(-1927992342))
                ScriveFile.WriteLine(StringTable.GetString(-1927992504))
                ScriveFile.WriteLine(StringTable.GetString(-1927992543))
                ScriveFile.WriteLine(StringTable.GetString(-1927993137))
                ScriveFile.WriteLine(StringTable.GetString(-1927993203))
                ScriveFile.WriteLine(StringTable.GetString(-1927993279))
                ScriveFile.WriteLine(StringTable.GetString(-1927993240))
                ScriveFile.WriteLine(StringTable.GetString(-1927993312))

                For RowIndex = 0 To Me.CrossTabGrid.RowCount - 1
                    'Write a record
                    RowText = Me.CrossTabGrid.Rows(RowIndex).Cells(0).Value.ToString
                    RowText += Me.CrossTabGrid.Rows(RowIndex).Cells(1).Value.ToString
                    RowText += Me.CrossTabGrid.Rows(RowIndex).Cells(2).Value.ToString
                    DataTools.CleanLabel(RowText)
                    RowText = Replace(RowText, StringTable.GetString(-1927837004), StringTable.GetString(-1927846139))
                    RowText = StringTable.GetString(-1927993283) + RowText + StringTable.GetString(-1927992890)
                    ScriveFile.WriteLine(RowText)
                Next

                ScriveFile.WriteLine(StringTable.GetString(-1927861904))
                ScriveFile.WriteLine(StringTable.GetString(-1927992887))
                ScriveFile.WriteLine(StringTable.GetString(-1927992878))
                ScriveFile.WriteLine(StringTable.GetString(-1927992856))
                ScriveFile.WriteLine(StringTable.GetString(-1927992838))
                ScriveFile.WriteLine(StringTable.GetString(-1927992932))
                ScriveFile.WriteLine(StringTable.GetString(-1927992918) + ReportName + StringTable.GetString(-1927992904))
                ScriveFile.WriteLine(StringTable.GetString(-1927846071))
                ScriveFile.WriteLine(StringTable.GetString(-1927993023))
                ScriveFile.WriteLine(StringTable.GetString(-1927993014))
                ScriveFile.WriteLine(StringTable.GetString(-1927993045))
                ScriveFile.WriteLine(StringTable.GetString(-1927846071))
                ScriveFile.WriteLine(StringTable.GetString(-1927991596))
                ScriveFile.WriteLine(StringTable.GetString(-1927991580))
                ScriveFile.WriteLine(StringTable.GetString(-1927991574))
                ScriveFile.WriteLine(StringTable.GetString(-1927991553))
                ScriveFile.WriteLine(StringTable.GetString(-1927916378))
                ScriveFile.WriteLine(StringTable.GetString(-1927991732))

                FileClose(3)
                ScriveFile.Close()
            End Using
        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        Finally
            MessageBox.Show(DataTools.Messages(1709))
            System.Diagnostics.Process.Start(my_save_dialog.FileName) 'apre con l'editor
        End Try
    End Sub


    Private Sub ShowPanel(ByVal e As System.Object, ByVal bk As System.EventArgs)

        ' The height of 60 is what TogglePanel later reads as open. Maximizing changes the client
        ' size, so the toggle is placed again straight after.
        Me.ToolStrip1.Height = 60 : Me.ToolStrip1.Visible = True : WindowState = FormWindowState.Maximized
        Me.ResizeLayout(Me, New EventArgs())
        Me.ToolStripTextBoxSelectionSegm.TextBox.Multiline = True
        ' Making the text box multiline and moving it to y = 0 lets it use the taller strip from
        ' its top edge.
        Me.ToolStripTextBoxSelectionSegm.TextBox.Location = New Point(Me.ToolStripTextBoxSelectionSegm.TextBox.Location.X, 0)

        Dim str1 As String = StringTable.GetString(-1927983796)
        Dim match As String = String.Empty
        ' FindPattern fills match from the StringTable string and DataTools.PatternTable, and the
        ' panel shows the result in upper case.
        DataTools.FindPattern(str1, match, DataTools.PatternTable)
        Me.ToolStripTextBoxSelectionSegm.TextBox.Text = UCase(match)

    End Sub


    Private Sub HidePanel(ByVal e As System.Object, ByVal bk As System.EventArgs)

        ' The height goes back to 20, below TogglePanel's threshold, and the text box is cleared
        ' so the next ShowPanel fills it again.
        Me.ToolStrip1.Height = 20 : Me.ToolStripTextBoxSelectionSegm.TextBox.Text = String.Empty : Me.ToolStrip1.Visible = False
        Me.ResizeLayout(Me, New EventArgs())

    End Sub

    Private Sub TogglePanel(ByVal e As System.Object, ByVal bk As System.EventArgs) Handles pctMax.Click

        ' Heights under 30 mean the panel is closed: HidePanel sets 20 and ShowPanel sets 60. The
        ' toggle's image is swapped to match the new state.
        If Me.ToolStrip1.Height < 30 Then
            Me.ShowPanel(Me, New EventArgs())
            Me.pctMax.Image = My.Resources.RestoreIcon()
        Else
            Me.HidePanel(Me, New EventArgs())
            Me.pctMax.Image = My.Resources.MaximizeIcon()
        End If
    End Sub

End Class
