' Fills the form's results DataGridView from SQL built through DataTools and writes a text report
' of the same tables. The methods share state only through DataTools. A command goes into
' DataTools.CurrentCommand or DataTools.FilterText and is then run with ReplaceStop, ExecuteScalar
' or GetDataTable. Scratch database tables are dropped before a command recreates them and dropped
' again once their rows are in memory. Each grid method that runs to its end clears the old
' DataSource, binds a fresh DataTable, sets widths, alignment and formats, hides the tree-chart
' and PCA panels and shows the side panel.
Imports System.ComponentModel

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes a report of header lines, then one block per row of the table matrix: a heading of
    ''' the row key's related words, a formatted value from column 2, and the column 3 text with
    ''' matching words wrapped in markers. The finished file is then opened with the shell.
    ''' </summary>
    Private Sub ExportToText()

        ' CREA IL FILE TXT DALLA MATRICE DELLE TABELLE
        If _selectedName = String.Empty Then
            MsgBox(StringTable.GetString(-1927915222))
            Exit Sub
        End If

        ' Slot 4 of LanguageCodes carries the selected name into the commands, the file name and
        ' the heading lines below.
        DataTools.LanguageCodes(4) = _selectedName
        ' The scratch table is dropped before the command recreates it; it is dropped again on
        ' cancel and after all rows are written.
        DataTools.DropTable(StringTable.GetString(-1927913741))
        DataTools.CurrentCommand = StringTable.GetString(-1927913842) + DataTools.LanguageCodes(4) + StringTable.GetString(-1927913479)
        DataTools.ReplaceStop(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927913570)
        Dim matrice_data_table_tabelle_freq As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' An empty matrix shows a message and returns before the wait cursor is set or the dialog
        ' is shown.
        If matrice_data_table_tabelle_freq.Rows.Count < 1 Then
            MsgBox(StringTable.GetString(-1927914260))
            Exit Sub
        End If

        ' Both values come from DataTools.LicenseKey: one starts the suggested file name, the
        ' other is written upper-cased into the third header line.
        Dim CL As String = DataTools.LicenseKey
        Dim NameEditTitle As String = DataTools.LicenseKey
        Dim print_filetabelle_txt As String

        ' clessidra
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' costruisce il nome del file di output
        Dim q As String

        ' The suggested name is LicenseKey, a fixed string, the trimmed selected name and another
        ' fixed string, with one more fixed string appended just below.
        q = CL + StringTable.GetString(-1927914366) +
        Trim(DataTools.LanguageCodes(4)) +
        StringTable.GetString(-1927914352)
        print_filetabelle_txt = q
        print_filetabelle_txt = q + StringTable.GetString(-1927913316)

        Dim Save_File_Dialog As New SaveFileDialog

        ' proprietà del dialogo
        With Save_File_Dialog
            ' The dialog opens in DataTools.InitialDirectory with the built name already filled
            ' in.
            .FileName = print_filetabelle_txt
            .Filter = StringTable.GetString(-1927912291)
            .Title = StringTable.GetString(-1927912268)
            .InitialDirectory = DataTools.InitialDirectory
        End With

        ' se non ha cliccato su OK ed il nome di file è vuoto esce
        If Save_File_Dialog.ShowDialog() <> DialogResult.OK Or Save_File_Dialog.FileName = String.Empty Then
            DataTools.DropTable(StringTable.GetString(-1927913741))
            My.Forms.ProgressForm.Close()
            Exit Sub
        End If

        ' legge il Namefile di output 
        Dim path_P_00_c As String
        path_P_00_c = Save_File_Dialog.FileName
        ' ReplacePathTXT receives the chosen path, while the writer below opens
        ' Save_File_Dialog.FileName.
        DataTools.ReplacePathTXT(path_P_00_c)

        ' crea il file di output
        Using O01_FileOutPut As New System.IO.StreamWriter(Save_File_Dialog.FileName, True)

            'intestazioni ed altre stringhe
            With O01_FileOutPut
                ' The writer was opened with append set to True, so choosing an existing file adds
                ' these lines after its current content.
                .WriteLine(StringTable.GetString(-1927913312))
                .WriteLine(StringTable.GetString(-1927914330))
                .WriteLine(StringTable.GetString(-1927914384) + UCase(NameEditTitle) + StringTable.GetString(-1927914468))
                .WriteLine(StringTable.GetString(-1927914451) + DataTools.LanguageCodes(4) + StringTable.GetString(-1927914029))
                .WriteLine(StringTable.GetString(-1927914015))
                .WriteLine(StringTable.GetString(-1927913175))
                .WriteLine(StringTable.GetString(-1927914000))
                .WriteLine(StringTable.GetString(-1927913175))
                .WriteLine(StringTable.GetString(-1927914164))
                .WriteLine(StringTable.GetString(-1927913175))
                .WriteLine(StringTable.GetString(-1927914223))
                .WriteLine(StringTable.GetString(-1927913175))
                .WriteLine(StringTable.GetString(-1927913175))
                .WriteLine(StringTable.GetString(-1927913175))
            End With

            ' elenco delle parole oggetto della tabella (= numero di tabelle)
            ' x = numero parole oggetto delle tabelle
            For x = 0 To matrice_data_table_tabelle_freq.Rows.Count - 1

                Dim tableKeyword As Integer
                Dim Q_text As String

                ' Column 0 of each matrix row is the table key; it is converted to Integer and
                ' appended to a fixed query that fetches that table's related words.
                tableKeyword = matrice_data_table_tabelle_freq.Rows(x)(0)
                DataTools.CurrentCommand = StringTable.GetString(-1927911544) + CStr(tableKeyword) + String.Empty

                ' Table's data search query 
                Dim search_freq_tabella As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                Dim nrows_FreqData_table_search_freq As Integer = search_freq_tabella.Rows.Count

                ' flag di replica
                Dim replica As Short = 0
                replica = 0
                ' replica is 1 only when the named table exists; then the heading starts with a
                ' fixed prefix and the key, otherwise with the word list alone.
                If DataTools.TableExists(StringTable.GetString(-1927911672)) = True Then replica = 1

                If replica = 1 Then
                    Q_text = StringTable.GetString(-1927921024) + Trim(CStr(tableKeyword))
                Else
                    Q_text = String.Empty
                End If

                ' elenco delle parole colloc
                For _columnIndex = 1 To nrows_FreqData_table_search_freq
                    ' Each related word from the named column is appended after a separator. With
                    ' two result rows, Q_text becomes the optional prefix and key, then separator
                    ' + word1 + separator + word2.
                    Q_text = Q_text + StringTable.GetString(-1927831721) + search_freq_tabella.Rows(_columnIndex - 1).Item(StringTable.GetString(-1927820605)).ToString
                Next

                ' Columns 1 and 3 give the item key and the text to mark; column 2 is only
                ' formatted into the value line below.
                Dim tableKeywordItem As Integer = matrice_data_table_tabelle_freq.Rows(x)(1)
                Dim textItem As String = matrice_data_table_tabelle_freq.Rows(x)(3)

                'intestazioni ed altre stringhe
                With O01_FileOutPut
                    ' Each table block opens with the word heading wrapped in a fixed prefix and
                    ' suffix.
                    .WriteLine(StringTable.GetString(-1927921006) + Q_text + StringTable.GetString(-1927920964))
                    .WriteLine(StringTable.GetString(-1927913175))

                    ' The column 2 value is formatted with a fixed pattern, and one substring of
                    ' the result is replaced by another before the line's prefix and suffix are
                    ' added.
                    .WriteLine(StringTable.GetString(-1927921085) +
                               Replace(Format(matrice_data_table_tabelle_freq.Rows(x)(2), StringTable.GetString(-1927834686)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405)) +
                               StringTable.GetString(-1927822137))

                    .WriteLine(StringTable.GetString(-1927913175))
                    .WriteLine(StringTable.GetString(-1927913175))
                End With

                Dim xf As Integer = tableKeywordItem
                Dim race_pole_txt As String

                If _rowIndex < 10 Then
                    race_pole_txt = StringTable.GetString(-1927862557) + Trim(Str(_rowIndex))
                Else
                    race_pole_txt = Trim(Str(_rowIndex))
                End If

                ' The second query adds the selected name; column 1 of its rows holds the words to
                ' mark inside textItem.
                DataTools.CurrentCommand = StringTable.GetString(-1927921070) +
                                   DataTools.LanguageCodes(4) +
                                   StringTable.GetString(-1927920749)

                ' Table's data search query 
                Dim file_freq_analyzed_data_tabella_search_freq As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                Dim nrows_file_freq_analyzed_data_tabella_search As Integer = file_freq_analyzed_data_tabella_search_freq.Rows.Count
                Dim found As Integer = 0

                ' For each word row, found is reset, so the whole text is scanned again from the
                ' start.
                For DetailRowIndex = 1 To nrows_file_freq_analyzed_data_tabella_search

                    found = 0

                    Do
                        ' The text and the word are both upper-cased and padded with the same
                        ' delimiter, so case is ignored and a match needs the delimiter on both
                        ' sides. Because the padding sits on both sides, a match at position p of
                        ' the padded text means the word starts at position p of textItem itself.
                        found = InStr(found + 1,
                            StringTable.GetString(-1927846139) + UCase(textItem) + StringTable.GetString(-1927846139),
                            StringTable.GetString(-1927846139) & UCase(file_freq_analyzed_data_tabella_search_freq.Rows(DetailRowIndex - 1).Item(1)) & StringTable.GetString(-1927846139),
                            vbBinaryCompare)

                        If found > 0 Then
                            ' The original casing is kept. For example, a 3-letter word found at
                            ' position 5 turns textItem into its first 4 characters, the opening
                            ' marker, characters 5 to 7, the closing marker and the rest from 8
                            ' on. The next search starts at found + 1 in the lengthened text.
                            textItem = Strings.Left(textItem, found - 1) +
                                                StringTable.GetString(-1927911467) +
                                                Mid(textItem, found, Len(file_freq_analyzed_data_tabella_search_freq.Rows(DetailRowIndex - 1).Item(1))) +
                                                StringTable.GetString(-1927911435) +
                                                Mid(textItem, found + Len(file_freq_analyzed_data_tabella_search_freq.Rows(DetailRowIndex - 1).Item(1)))
                        End If
                    Loop Until found = 0
                Next

                ' Both per-row tables are disposed before the next matrix row is read.
                search_freq_tabella.Dispose()
                file_freq_analyzed_data_tabella_search_freq.Dispose()

                ' CleanText receives the marked text before it is written to the file.
                DataTools.CleanText(textItem)
                ' scrive nella stringa di output

                With O01_FileOutPut
                    .WriteLine(StringTable.GetString(-1927920802))
                    .WriteLine(textItem)

                    ' The line after the text is the same string used as the closing marker.
                    .WriteLine(StringTable.GetString(-1927911435))
                    .WriteLine(StringTable.GetString(-1927913175))
                    .WriteLine(StringTable.GetString(-1927913175))
                End With

            Next

            ' dispose data table
            matrice_data_table_tabelle_freq.Dispose()

            ' salva il testo sul file di testo
            With O01_FileOutPut
                ' After all rows, two closing lines are written and the buffer is flushed before
                ' the file is opened.
                .WriteLine(StringTable.GetString(-1927914015))
                .WriteLine(StringTable.GetString(-1927920770))
                .Flush()
                FileClose(3)
            End With

            ' The scratch table is removed only after every row has been written.
            DataTools.DropTable(StringTable.GetString(-1927913741))

            ' apre il file di output
            Process.Start(Save_File_Dialog.FileName)

            ' mouse normale = freccia
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End Using

    End Sub

    ''' <summary>
    ''' Recreates the scratch table and loads the filtered selection, replacing nulls with 0 in
    ''' every column after the first. It binds the result with column 0 frozen and labelled, colors
    ''' it through ColorGridByZScore, then sizes the columns and sorts by column 1.
    ''' </summary>
    Private Sub BindResultsGrid()

        DataTools.DropTable(StringTable.GetString(-1927810695))
        DataTools.CurrentCommand = StringTable.GetString(-1927920885)
        DataTools.ReplaceStop(DataTools.CurrentCommand)

        '  ' inizializza 
        DataTools.BuildSelectQuery(DataTools.FilterText, String.Empty)

        ' The query text is DataTools.FilterText, which BuildSelectQuery receives with an empty
        ' second argument just before.
        Dim matrice_data_table_tabelle_freq As DataTable = DataTools.GetDataTable(DataTools.FilterText)

        ' ------------------------------------------------------------------
        ' sostituisce i valori nulli con zero
        For _rowIndex = 0 To matrice_data_table_tabelle_freq.Rows.Count - 1
            ' Column 0 is skipped, so the label column keeps its nulls and only value columns
            ' become 0.
            For _columnIndex = 1 To matrice_data_table_tabelle_freq.Columns.Count - 1
                If IsDBNull(matrice_data_table_tabelle_freq.Rows(_rowIndex).Item(_columnIndex)) Then matrice_data_table_tabelle_freq.Rows(_rowIndex).Item(_columnIndex) = 0
            Next
        Next

        ' ----------------------------------------------
        ' carica nel data grid view l'analisi delle FO

        GetResultsGrid().DataSource = Nothing
        ' DataSource is cleared first, because DataGridView does not allow Rows.Clear on a bound
        ' grid. The grid stays hidden until styling is done.
        GetResultsGrid().Rows.Clear()
        GetResultsGrid().Visible = False
        GetResultsGrid().DataSource = matrice_data_table_tabelle_freq

        GetResultsGrid().Columns(0).HeaderCell.Value = StringTable.GetString(-1927863618)
        GetResultsGrid().Columns(0).Frozen = True

        Dim dgv_ As DataGridView = GetResultsGrid()
        ' The grid goes through ColorGridByZScore and is then handed back through SetResultsGrid.
        DataTools.ColorGridByZScore(dgv_)
        SetResultsGrid(dgv_)

        ' in coda perchè deve arrivare qui dopo il data grid view completo con l'header
        Sel_Header_Top(Me, New EventArgs)

        ' Column 0 takes 1.5/8 of the grid width and every other column takes a third of that: an
        ' 800-pixel grid gives 150 and 50 pixels.
        GetResultsGrid().Columns(0).Width = GetResultsGrid().Width * 1.5 / 8

        For _rowIndex = 1 To GetResultsGrid().ColumnCount - 1
            GetResultsGrid().Columns(_rowIndex).Width = GetResultsGrid().Columns(0).Width / 3
        Next

        For y = 1 To GetResultsGrid().Columns.Count - 1
            GetResultsGrid().Columns(y).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        ' After the refresh the grid is shown and then sorted on column 1 with the largest values
        ' first, using ListSortDirection from the ComponentModel import.
        GetResultsGrid().Refresh()
        GetResultsGrid().Visible = True

        ' default sort
        GetResultsGrid().Sort(GetResultsGrid().Columns(1), ListSortDirection.Descending)


        GetTreeChartPanel().Visible = False
        GetPcaPanel().Visible = False

        GetSidePanel().Visible = True

    End Sub

    ''' <summary>
    ''' Calls ReportBuilder.BuildReport with 5 while DataTools.IsBusy is True, then loads the
    ''' resulting table and renumbers some of its columns. It binds the table, styles numeric and
    ''' text columns differently and turns sorting off on every column.
    ''' </summary>
    Private Sub StyleGridColumns()

        ' ------------------------------------------------------------------
        DataTools.IsBusy = True
        Dim co_ As Integer = 5
        ReportBuilder.BuildReport(co_)

        ' inizializza 
        DataTools.CurrentCommand = StringTable.GetString(-1927860670)

        ' ******************************************************************
        ' prima riga di intestazione
        ' ******************************************************************

        Dim matrice_data_table_tabelle_freq As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

        Dim progr As Integer = 1

        ' crea la riga con l'elenco dei code
        For _rowIndex = 0 To matrice_data_table_tabelle_freq.Columns.Count - 1

            ' Columns whose first five characters equal a fixed prefix are renamed in order of
            ' appearance. Str puts a leading space before positive numbers, so the third match
            ' becomes the new prefix followed by " 3".
            If Strings.Left(matrice_data_table_tabelle_freq.Columns(_rowIndex).ColumnName, 5) = StringTable.GetString(-1927860622) Then
                matrice_data_table_tabelle_freq.Columns(_rowIndex).ColumnName = StringTable.GetString(-1927921507) + Str(progr)
                progr += 1
            End If
        Next


        ' ----------------------------------------------
        ' carica nel data grid view l'analisi delle FO

        GetResultsGrid().DataSource = Nothing
        GetResultsGrid().Rows.Clear()

        GetResultsGrid().DataSource = matrice_data_table_tabelle_freq

        Dim dgv_ As DataGridView = GetResultsGrid()

        For _rowIndex = 0 To GetResultsGrid().Columns.Count - 1

            ' formats all numeric columns
            If IsNumericColumn(_rowIndex) = True Then
                ' Numeric columns get the numeric format also used in ShowSummaryGrid, a gray
                ' background, left alignment and a 70-pixel width; text columns get 180 pixels.
                GetResultsGrid().Columns(_rowIndex).DefaultCellStyle.Format = StringTable.GetString(-1927840687)
                GetResultsGrid().Columns(_rowIndex).DefaultCellStyle.BackColor = Color.LightGray
                GetResultsGrid().Columns(_rowIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                GetResultsGrid().Columns(_rowIndex).Width = 70
            Else  ' text columns
                ' The background of text columns depends on DataTools.IsDemoMode: white in demo
                ' mode, light yellow otherwise.
                If DataTools.IsDemoMode Then
                    GetResultsGrid().Columns(_rowIndex).DefaultCellStyle.BackColor = Color.White
                Else
                    GetResultsGrid().Columns(_rowIndex).DefaultCellStyle.BackColor = Color.LightYellow
                End If

                GetResultsGrid().Columns(_rowIndex).Width = 180
            End If

        Next

        ' evidenzia in grigio le celle numeriche con valore zero
        For _rowIndex = 0 To GetResultsGrid().RowCount - 1
            For _columnIndex = 0 To GetResultsGrid().Columns.Count - 1
                If IsNumericColumn(_columnIndex) = True Then
                    ' A numeric cell whose value equals 0.0 gets light gray text on a light gray
                    ' background, so the zero blends into the cell. This check runs for every
                    ' cell, so its cost grows with rows times columns.
                    If GetResultsGrid().Rows(_rowIndex).Cells(_columnIndex).Value = Convert.ToDouble(0) Then
                        GetResultsGrid().Rows(_rowIndex).Cells(_columnIndex).Style = New DataGridViewCellStyle With {.ForeColor = Color.LightGray,
                                                                                                                   .BackColor = Color.LightGray}
                    End If
                End If
            Next
        Next

        ' disabilita l'ordinamento delle colonne
        For Each column As DataGridViewColumn In GetResultsGrid().Columns
            ' With sorting disabled on every column, the rows stay in the order the query
            ' returned.
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        GetTreeChartPanel().Visible = False
        GetPcaPanel().Visible = False
        GetResultsGrid().Visible = True

        GetResultsGrid().Refresh()

        ' Show and Visible are both set before the side panel is redrawn.
        GetSidePanel().Show()
        GetSidePanel().Visible = True
        GetSidePanel().Refresh()

    End Sub


    ''' <summary>
    ''' Runs the summary command and checks its scalar result. If the result is not zero, it binds
    ''' the filtered selection with nulls set to 0, a 250-pixel frozen label column and
    ''' right-aligned, formatted value columns.
    ''' </summary>
    Private Sub ShowSummaryGrid()

        GetTreeChartPanel().Visible = False
        GetPcaPanel().Visible = False

        ' ------------------------------------------------------------------
        ' prima riga di intestazione

        ' inizializza 
        DataTools.DropTable(StringTable.GetString(-1927810695))

        '  ' inizializza 
        DataTools.CurrentCommand = StringTable.GetString(-1927921503)
        DataTools.ReplaceStop(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927921268)
        ' ScalarResult is cleared first, so a value left from an earlier call cannot pass the zero
        ' check.
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' A zero result shows a message and returns, with the tree-chart and PCA panels already
        ' hidden and the grid unchanged.
        If DataTools.ScalarResult = 0 Then
            MsgBox(StringTable.GetString(-1927921226))
            Exit Sub
        End If

        Dim matrice_data_table_tabelle_freq As DataTable
        ' inizializza 
        DataTools.BuildSelectQuery(DataTools.FilterText, Nothing)

        ' The selection is read into memory before the scratch table is dropped; from here on the
        ' grid uses only this DataTable.
        matrice_data_table_tabelle_freq = DataTools.GetDataTable(DataTools.FilterText)

        ' inizializza 
        DataTools.DropTable(StringTable.GetString(-1927810695))

        For _rowIndex = 0 To matrice_data_table_tabelle_freq.Rows.Count - 1
            For _columnIndex = 1 To matrice_data_table_tabelle_freq.Columns.Count - 1
                If IsDBNull(matrice_data_table_tabelle_freq.Rows(_rowIndex).Item(_columnIndex)) Then matrice_data_table_tabelle_freq.Rows(_rowIndex).Item(_columnIndex) = 0
            Next
        Next

        ' Column 0 is renamed on the DataTable before binding, so the header shows the same label
        ' that BindResultsGrid sets on its header cell.
        matrice_data_table_tabelle_freq.Columns(0).ColumnName = StringTable.GetString(-1927863618)

        ' ----------------------------------------------
        ' carica nel data grid view l'analisi delle FO

        GetResultsGrid().DataSource = Nothing
        GetResultsGrid().Rows.Clear()
        GetResultsGrid().Visible = False
        GetResultsGrid().DataSource = matrice_data_table_tabelle_freq

        GetResultsGrid().Columns(0).Width = 250


        ' Every column after the first is right-aligned and gets the fixed numeric format.
        For y = 1 To GetResultsGrid().Columns.Count - 1
            GetResultsGrid().Columns(y).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            GetResultsGrid().Columns(y).DefaultCellStyle.Format = StringTable.GetString(-1927840687)
        Next

        GetResultsGrid().Columns(0).Frozen = True

        GetResultsGrid().Visible = True
        GetResultsGrid().Refresh()

        GetSidePanel().Visible = True

    End Sub

    ''' <summary>
    ''' Numbers the rows of the outer table from 1, passes that list to SaveTable, then binds the
    ''' cross-tabulation with zeros in place of nulls.
    ''' </summary>
    Private Sub ShowCrossTabGrid()

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        GetTreeChartPanel().Visible = False
        GetPcaPanel().Visible = False

        ' inizializza 
        DataTools.DropTable(StringTable.GetString(-1927810695))
        ' Both scratch tables are dropped up front. The second one is recreated by SaveTable below
        ' and dropped again once the cross-tab has been read.
        DataTools.DropTable(StringTable.GetString(-1927921332))


        ' matrice esterna tabTable
        DataTools.CurrentCommand = StringTable.GetString(-1927921319)
        ' Only column 0 of the outer table is used, to build the numbered list below.
        Dim matrice_tabTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)


        ' inizializza 
        DataTools.CurrentCommand = StringTable.GetString(-1927921380)
        DataTools.ReplaceStop(DataTools.CurrentCommand)
        Dim matrice_tab_analysis_Table As New DataTable

        With matrice_tab_analysis_Table.Columns
            ' Both columns get the type that Type.GetType returns for the same fixed type name.
            .Add(StringTable.GetString(-1927919910), Type.GetType(StringTable.GetString(-1927862185)))
            .Add(StringTable.GetString(-1927919894), Type.GetType(StringTable.GetString(-1927862185)))
        End With

        For _rowIndex = 0 To matrice_tabTable.Rows.Count - 1

            Dim Row_tab_analysis As DataRow = matrice_tab_analysis_Table.NewRow

            With Row_tab_analysis
                .Item(StringTable.GetString(-1927919910)) = matrice_tabTable.Rows(_rowIndex).Item(0)
                ' Numbers follow the row order of the outer table: rows A, B and C become (A,1),
                ' (B,2) and (C,3).
                .Item(StringTable.GetString(-1927919894)) = _rowIndex + 1
            End With

            matrice_tab_analysis_Table.Rows.Add(Row_tab_analysis)
        Next

        Dim nameColumns As String = StringTable.GetString(-1927921332)

        DataTools.SaveTable(matrice_tab_analysis_Table, nameColumns)

        ' LanguageCodes(2) is inserted twice into the command that fills the cross-tab.
        Dim nWordCount As String = DataTools.LanguageCodes(2)

        ' carica la TEXTMATRICE dai dati MATRICE_tabelle_live
        DataTools.CurrentCommand = StringTable.GetString(-1927919877) + nWordCount + StringTable.GetString(-1927919946) + nWordCount + StringTable.GetString(-1927919712)
        DataTools.ReplaceStop(DataTools.CurrentCommand)

        ' Table's data search query 
        DataTools.BuildSelectQuery(DataTools.FilterText, Nothing)
        ' BuildSelectQuery prepares DataTools.FilterText with Nothing as its second argument, and
        ' that text is the query read here.
        Dim matrice_freq_tabella As DataTable = DataTools.GetDataTable(DataTools.FilterText)

        ' inizializza 
        DataTools.DropTable(StringTable.GetString(-1927921332))

        ' sostituisce i valori nulli con zero
        For _rowIndex = 0 To matrice_freq_tabella.Rows.Count - 1
            ' Null cells in value columns become 0; column 0 keeps its values and is renamed
            ' below.
            For _columnIndex = 1 To matrice_freq_tabella.Columns.Count - 1

                If IsDBNull(matrice_freq_tabella.Rows(_rowIndex).Item(_columnIndex)) Then
                    matrice_freq_tabella.Rows(_rowIndex).Item(_columnIndex) = 0
                End If

            Next
        Next

        matrice_freq_tabella.Columns(0).ColumnName = StringTable.GetString(-1927915518)

        ' ----------------------------------------------
        ' carica nel data grid view l'analisi delle FO

        GetResultsGrid().DataSource = Nothing
        GetResultsGrid().Rows.Clear()
        GetResultsGrid().Visible = False
        GetResultsGrid().DataSource = matrice_freq_tabella

        GetResultsGrid().Columns(0).Width = 250

        For y = 1 To GetResultsGrid().Columns.Count - 1
            GetResultsGrid().Columns(y).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        GetResultsGrid().Columns(0).Frozen = True
        GetResultsGrid().Visible = True

        GetSidePanel().Visible = True

        ' Sel_Header_Top runs only after the grid is bound and shown, as in BindResultsGrid.
        Sel_Header_Top(Me, New EventArgs)
        GetResultsGrid().Refresh()
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens the tables form as a minimized modal dialog, with TableNames(5) set to the selected
    ''' name and LanguageCodes(12) set to a fixed string. LanguageCodes(12) is emptied and
    ''' AllowRefresh set back to True only after the dialog closes.
    ''' </summary>
    Private Sub OpenTableSettings()

        DataTools.TableNames(5) = _selectedName
        DataTools.LanguageCodes(12) = StringTable.GetString(-1927912075)
        DataTools.AllowRefresh = False

        ' apre la finestra delle tabelle ridotta a icona
        Dim settingsForm As New GalleFen.FormTabTables()
        settingsForm.WindowState = FormWindowState.Minimized
        ' ShowDialog blocks until the form closes even while it is minimized, so the state changes
        ' below run after it.
        settingsForm.ShowDialog()

        DataTools.AllowRefresh = True
        ' ActiveViewCode is set to 98 after every run of the dialog.
        DataTools.ActiveViewCode = 98
        DataTools.LanguageCodes(12) = String.Empty

        ' When the named table is missing after the dialog, the reset and search buttons are
        ' disabled; nothing here enables them again when it exists.
        If Not DataTools.TableExists(StringTable.GetString(-1927869323)) Then
            GetResetButton().Enabled = False
            GetSearchButton().Enabled = False
        End If

        ' LoadDefaultTable runs only when the results grid is hidden.
        If Not GetResultsGrid().Visible Then
            LoadDefaultTable()
        End If

    End Sub

End Class
