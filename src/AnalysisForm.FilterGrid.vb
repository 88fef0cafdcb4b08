' Drives the filter grid of the analysis form, with data and control passing through shared form
' state (WorkMode, FilterFlag, LanguageCodes, SelectedOptions, FileExtensions, AnalysisStage and
' CurrentCommand), so the order in which these handlers run changes what each one sees. Choosing a
' context in GridComboBox resets that state, reloads the filter list through RefreshGridColumns
' and LoadReportData, and may simulate a click on the first grid cell. A click in column 0 fills
' shared arrays and opens a modal chart dialog, and a click in any other column offers to remove a
' category through ExportRecordsToFile. The grid's context menu switches between two queries and
' number formats, redraws colours through UpdateDisplay and exports through SaveGrid.
' ExportSummaryFile appends to a text file each cell value that reaches a threshold.
Imports System.IO
Imports StringTable
Imports ReportBuilder
Imports DataTools

Partial Friend NotInheritable Class AnalysisForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on real clicks and also on the synthetic (0,0) event sent by ClearAndResetView. A
    ''' column-0 click fills the shared name/value arrays for a modal dialog and clears them
    ''' afterwards. A click in any later column asks before removing that category.
    ''' </summary>
    Private Sub OnDataGridCellClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid.CellClick
        If _isBusy = True Then Exit Sub

        ' In WorkMode 1 the flag is forced True before any other check, so in that mode the
        ' removal branch below is never blocked by FilterFlag.
        If WorkMode = 1 Then FilterFlag = True

        Dim clickedRow As Integer = e.RowIndex
        ' A header-row click gives RowIndex -1 and ends the handler here, but only after the
        ' WorkMode 1 step above has already changed FilterFlag.
        If clickedRow < 0 Then Exit Sub


        Dim clickedColumn As Integer = e.ColumnIndex

        ' This test also catches ColumnIndex -1 (the row header), which then takes the dialog
        ' branch and reads Cells(0) of the clicked row.
        If clickedColumn < 1 Then
            ' cursore su icona colonna 0 di GridFiltri

            Dim category As String = DataGrid.Rows(e.RowIndex).Cells(0).Value
            ' Both slots are set before the dialog opens. In WorkMode 2, slot 12 is overwritten
            ' just below.
            LanguageCodes(7) = category      ' passa nome categoria da filtrare a ca18
            LanguageCodes(12) = GetString(-1927851875)


            If WorkMode = 2 Then
                LanguageCodes(12) = GetString(-1927992223)
                ' Str turns the cell value into text so that the two marker tests can search it.
                Dim filterText As String = Str(DataGrid.Rows(e.RowIndex).Cells(1).Value)
                ' FilterFlag is True unless the cell text contains either marker, and it decides
                ' what goes into SelectedOptions(2).
                FilterFlag = True
                If filterText.Contains(GetString(-1927843413)) Then FilterFlag = False
                If filterText.Contains(GetString(-1927843405)) Then FilterFlag = False
                If FilterFlag = True Then
                    SelectedOptions(2) = UCase(Messages(785))
                Else
                    SelectedOptions(2) = UCase(GetSelIndiciBox.Text)     ' filtra l'item del comboText che è selezionato
                End If
            End If

            ' ReDim throws away the arrays' previous contents. For a grid with 5 columns, both
            ' arrays get indices 0 to 5, indices 1 to 4 are filled and SelectedCount ends at 4.
            SelectedCount = 0       ' inizializza indice colonne GridFiltri
            ReDim ResultValues(DataGrid.ColumnCount)   ' e array che contiene filtri colonne ObserView
            ReDim ResultRows(DataGrid.ColumnCount)     ' e array che contiene nomi colonne ObserView
            ' Both arrays run from 0 to ColumnCount, but only 1 to ColumnCount-1 are filled.
            ' SelectedCount ends at ColumnCount-1.
            For _rowIndex = 1 To DataGrid.ColumnCount - 1
                ResultRows(_rowIndex) = DataGrid.Columns(_rowIndex).Name   ' nomi colonne ObserView
                SelectedCount += 1                                     ' + 1 in numero colonne GridFiltri
            Next
            For _columnIndex = 1 To DataGrid.ColumnCount - 1
                ' Values come from the clicked row, so ResultRows(i) and ResultValues(i) pair a
                ' column name with that row's value in the same column.
                ResultValues(_columnIndex) = DataGrid.Rows(e.RowIndex).Cells(_columnIndex).Value      ' filtri su colonne ObserView
            Next

            ' ----  visualizza form di controllo / modifica filtri
            Dim chartsForm As New GalleFen.FormTabCharts()
            ' ShowDialog blocks here until the chart form is closed.
            chartsForm.ShowDialog()

            ' This runs after the modal dialog closes, so the dialog sees the filled arrays. It
            ' clears 1 to SelectedCount, the same range filled above.
            For _rowIndex = 1 To SelectedCount    ' elimina filtri su colonne
                ResultRows(_rowIndex) = String.Empty
                ResultValues(_rowIndex) = String.Empty
            Next
            SelectedCount = 0
        Else

            ' cursore su cella di colonna 1 in poi di GridFiltri
            '-------------------------------------------------------------------
            '          ELIMINA categoria dai filtri 
            '-------------------------------------------------------------------

            If FilterFlag = False Then Exit Sub
            ' A column with this fixed name is never offered for removal.
            If DataGrid.Columns(e.ColumnIndex).Name = GetString(-1927820605) Then Exit Sub

            ' The cell value is read as an Integer, and a cell holding 0 ends the handler without
            ' a prompt.
            Dim cellValue As Integer = DataGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If cellValue = 0 Then Exit Sub

            Dim rowLabel As String = DataGrid.Rows(e.RowIndex).Cells(0).Value
            ' Slot 4 gets the trimmed category from column 0, and it also goes in upper case into
            ' the prompt below.
            LanguageCodes(4) = Trim(DataGrid.Rows(e.RowIndex).Cells(0).Value)
            ' Slot 2 is set from ThemeComboBox here for the prompt, then set again after a Yes
            ' depending on WorkMode.
            LanguageCodes(2) = ThemeComboBox.Text

            Dim columnIndex As Integer = e.ColumnIndex
            Dim columnName As String = DataGrid.Columns(e.ColumnIndex).Name

            ' Builds the Yes/No prompt from Messages entries, the category, the column name and
            ' the cell value. Str gives the value a leading space when it is positive.
            Dim answer As Object = MsgBox(Messages(499) & GetString(-1927912022) & UCase(LanguageCodes(4)) & GetString(-1927912003) & LCase(Messages(979)) & GetString(-1927912022) & columnName & GetString(-1927912127) &
                             LCase(Messages(785)) & GetString(-1927871041) & Str(cellValue) & GetString(-1927843940) & Messages(1207) & GetString(-1927841309) & Messages(1466) & GetString(-1927846139) & LCase(Messages(313)) & GetString(-1927912105),
                             vbQuestion + vbYesNo)
            Dim command As String = GetString(-1927912104)
            ' Only Yes goes on. On No, slots 4 and 2 keep the values set above.
            If answer = vbYes Then
                ' In WorkMode 2 the grid combo's text replaces the theme text before
                ' ExportRecordsToFile receives the command string, the column name and the column
                ' index.
                If WorkMode = 2 Then
                    LanguageCodes(2) = GridComboBox.Text
                Else
                    LanguageCodes(2) = ThemeComboBox.Text
                End If
                ' elimina categoria dai filtri
                ExportRecordsToFile(command, columnName, columnIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Apply button has two roles. While NotesTextBox is shown it offers to save the notes
    ''' text. Otherwise it opens the export menu at the mouse position.
    ''' </summary>
    Private Sub SaveGridToFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        If NotesTextBox.Visible = True Then
            _dialogResult = MsgBox(Messages(1206), MsgBoxStyle.Question + MsgBoxStyle.YesNo)      ' salva traduzione ?
            If _dialogResult = vbYes Then
                Dim saveDialog As New SaveFileDialog()
                saveDialog.FileName = GetString(-1927863753)
                saveDialog.Filter = GetString(-1927863348)    ' estensione file
                saveDialog.Title = GetString(-1927863335)     ' message for saving 
                saveDialog.InitialDirectory = InitialDirectory
                ' The dialog is shown once, and the empty-name test is simply combined with its OK
                ' result.
                If saveDialog.ShowDialog() = DialogResult.OK And saveDialog.FileName <> String.Empty Then
                    Dim fileName As String = saveDialog.FileName
                    ' PrepareOutputFile gets the chosen path before WriteAllText replaces any
                    ' existing content of that file with the notes text.
                    Call PrepareOutputFile(fileName)
                    System.IO.File.WriteAllText(saveDialog.FileName, NotesTextBox.Text)
                End If
            End If
        Else
            ' PointToClient turns the screen position of the mouse into form coordinates. The item
            ' chosen in the menu is handled by OnExportMenuItemClicked.
            ItemContextMenu.Show(Me, Me.PointToClient(MousePosition))            ' salva da clic destro
        End If
    End Sub

    ''' <summary>
    ''' Matches the clicked item's text against Messages(1735) for CSV and Messages(1734) for text.
    ''' Any other item does nothing.
    ''' </summary>
    Private Sub OnExportMenuItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ItemContextMenu.ItemClicked
        Dim clickedText As String = e.ClickedItem.ToString()
        ' The menu is hidden first, so it is already closed when SaveGrid runs.
        ItemContextMenu.Hide()

        Dim grid As DataGridView = DataGrid
        Dim saveDialog As New SaveFileDialog()
        Dim csvType As String = GetString(-1927943858)
        Dim textType As String
        Select Case clickedText
            Case Messages(1735)            ' (csv) esporta in Excel
                SaveGrid(grid, csvType)
            Case Messages(1734)            ' (txt) esporta in txt
                textType = GetString(-1927943838)
                SaveGrid(grid, textType)
        End Select
    End Sub

    ''' <summary>
    ''' Attach this only to MouseWheel, where WinForms passes HandledMouseEventArgs. Setting Handled
    ''' stops the combo from changing its selection.
    ''' </summary>
    Private Sub MarkMouseEventHandled(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridComboBox.MouseWheel, SelIndiciBox.MouseWheel, SelCompareBox.MouseWheel
        ' questo serve per inattivare mouse-wheel su ComboBox
        ' Mono passes a plain MouseEventArgs, which has nothing to mark.
        If TypeOf e Is System.Windows.Forms.HandledMouseEventArgs Then DirectCast(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub

    '/*-------------------------------------- GRIGLIA FILTRI ------------------------------------------------------*/

    Private Sub ClearAndResetView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridComboBox.SelectedIndexChanged
        ' When HandlersEnabled is False, the selection change came from code that is updating the
        ' form, and nothing is reset.
        If HandlersEnabled = False Then Exit Sub

        '       relativo comboNet
        '--------------------------------
        ComboboxStates(1) = 0               ' indice comboNet
        ' Clearing AnalysisStage and both FileExtensions entries means RefreshGridColumns below
        ' leaves GetSListView1 enabled, and HandleDetailRequest at stage 1 returns early until
        ' FileExtensions(1) is set again.
        AnalysisStage = 0
        FileExtensions(1) = String.Empty
        FileExtensions(2) = String.Empty
        '----------------------------------------


        For Each item As Object In GetSListView1.Items            ' serve a rimuovere il segno di spunta da Attributi DL
            ' The flag is cleared inside the loop, so setting each item's property by name does
            ' not run handlers that check HandlersEnabled. It is set back once the loop ends.
            HandlersEnabled = False
            CallByName(item, GetString(-1927896382), CallType.Let, False)

        Next
        GetSListView1.Enabled = True
        HandlersEnabled = True
        '***************************************
        GetSListView1.Items.Clear()
        '***************************************
        '-------------------------------------------------------
        '        cancella elenco da griglia filtri
        '-------------------------------------------------------
        GetSListView1.Columns.Clear()
        GetSListView1.Columns.Clear()

        '-------------------------------------------------------
        '        filtri
        '-------------------------------------------------------
        GetFrame4Box.Visible = True
        GetFrame5Box.Visible = True
        GetSelIndiciBox.Visible = True
        DeleteFilterButton.Enabled = False

        ' seleziona (se esiste ) filtro presente in Case Selector e lo copia in Panel Cases
        RefreshGridColumns()

        ' After the reload these controls are disabled and the notes box is hidden, so the Apply
        ' button will open the export menu rather than save notes.
        ItemsListView.Enabled = False
        DeleteFilterButton.Enabled = False
        ' &H404040 has all three channels at 64, so the OLE byte order has no effect and the
        ' result is a dark grey.
        ItemsListView.ForeColor = System.Drawing.ColorTranslator.FromOle(&H404040)
        ExitButton.Enabled = False
        GetExportDizioButton.Enabled = False
        GetOverTreeButton.Enabled = False
        NotesTextBox.Visible = False

        '--------------------
        LoadReportData()
        '---------------------
        If DataGrid.Columns.Count < 25 Then
            ' With fewer than 25 columns, a click on cell (0,0) is simulated. This runs the
            ' column-0 branch of OnDataGridCellClicked for the first row and opens its dialog,
            ' unless _isBusy stops it.
            Dim firstCell As New DataGridViewCellEventArgs(0, 0)
            Call OnDataGridCellClicked(Me, firstCell)
        End If
        '--------------------------------

    End Sub


    '************************************************************************************************
    '                       dal campo cmbNegativi a griglia filtri
    '************************************************************************************************
    Private Sub RefreshGridColumns()

        ' The label text becomes the context name, which is spliced three times into the query
        ' below and also passed to the list loader.
        StatusLabel.Text = GridComboBox.Text        ' trasferisce informazione "contesto" ottenuta su ca01      
        '--------------------------------------------------------
        '     carica i filtri dalla tabella dei filtri
        '---------------------------------------------------------
        If LanguageCodes(1) <> GetString(-1927997814) Then
            ' The two command variants differ only in their second fragment, which is chosen by
            ' LanguageCodes(1).
            CurrentCommand = GetString(-1927982769) & StatusLabel.Text & GetString(-1927943809) & StatusLabel.Text & GetString(-1927997512) & StatusLabel.Text & GetString(-1927861904)
        Else
            CurrentCommand = GetString(-1927982769) & StatusLabel.Text & GetString(-1927997603) & StatusLabel.Text & GetString(-1927997512) & StatusLabel.Text & GetString(-1927861904)
        End If

        Dim elenco As DataTable

        '-----------------------------------------------------
        '      elenco filtro del caso attivo
        '-----------------------------------------------------
        elenco = QueryTable(CurrentCommand)
        ' num holds the index of the last row, converted to a String. For a single row it is "0",
        ' and it is only used when at least one row exists.
        Dim num As String = elenco.Rows.Count - 1


        ' elenco filtro del caso attivo vuoto --> avvisa e elimina filtro da comboNet
        If elenco.Rows.Count < 2 Then
            ' Fewer than two rows counts as an empty filter list. With one row, that row's first
            ' value is added to the message; with none, an empty string is added. The selected
            ' context is then removed from GridComboBox.
            MsgBox(GetString(-1927942415) + LanguageCodes(3) & GetString(-1927838482) & GetString(-1927841309) & GetString(-1927942499) & StatusLabel.Text & GetString(-1927942486) & GetString(-1927841309) & GetString(-1927942585) & GetString(-1927841309) & GetString(-1927942539) + If(elenco.Rows.Count > 0, elenco.Rows(num)(0), String.Empty), MsgBoxStyle.OkOnly)
            '-----------------------------------
            '   elimina il filtro da comboNet
            '-----------------------------------
            If GridComboBox.SelectedIndex >= 0 Then GridComboBox.Items.RemoveAt(GridComboBox.SelectedIndex)

        Else   ' nella tabella esiste almeno un filtro 

            ' original filters table not empty
            GetSListView1.Items.Clear()
            ' The list is emptied before loading so that no columns or items from the previous
            ' context remain.
            GetSListView1.Columns.Clear()

            GetSListView1.Enabled = True
            ' The list is disabled only when both extensions are set. ClearAndResetView and
            ' DisableGridItems clear them, so after those handlers it stays enabled here.
            If FileExtensions(1) <> String.Empty And FileExtensions(2) <> String.Empty Then      ' sia su tavola word che Excel senza autocampionamento 
                GetSListView1.Enabled = False
            End If

            Dim contextName As String = StatusLabel.Text


            '-----------------------------------------------------
            '     carica il filtro attivo nella griglia-
            '-----------------------------------------------------

            Dim listHelper As New ListViewHelper
            ' The loader gets the same command that was just counted, together with the context
            ' name.
            listHelper.LoadTableIntoListView(GetSListView1, CurrentCommand, contextName)

            ' Every loaded column gets a fixed width of 120 pixels.
            For colIndex As Integer = 0 To GetSListView1.Columns.Count - 1
                GetSListView1.Columns(colIndex).Width = 120
            Next colIndex

            '----------------------------------------------------------------------

            ' legge l'intestazione della tabella del filtri caso attivo
            Dim intestazione As New ColumnHeader
            ' The header text is picked by LanguageIndex 1 to 4. For any other value the new
            ' ColumnHeader keeps its empty text, and column 0 gets an empty header. Columns(0)
            ' must exist after the load.
            Select Case LanguageIndex
                Case 1
                    intestazione.Text = UCase(GetString(-1927942536))
                Case 2
                    intestazione.Text = UCase(GetString(-1927942643))
                Case 3
                    intestazione.Text = UCase(GetString(-1927942625))
                Case 4
                    intestazione.Text = UCase(GetString(-1927942614))
            End Select
            GetSListView1.Columns(0).Text = intestazione.Text


        End If

    End Sub

    Private Sub OnCellMouseDownNoop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGrid.CellMouseDown
    End Sub

    ''' <summary>
    ''' At AnalysisStage 1, with FileExtensions(1) set, moves to stage 3, hides the preview, sets
    ''' Progress to 57 and reloads the data. At stage 1 with no extension it does nothing. At any
    ''' other stage it opens FormTabTables modally with the context in SelectedOptions(1).
    ''' </summary>
    Private Sub HandleDetailRequest()   ' gestisce AUTOCAMP. PER DL ( ha priorità sull'autocampionamento per paragrafo di ca18)

        If AnalysisStage = 1 Then                          ' scelta fra PAROLE e DL
            If FileExtensions(1) = String.Empty Then Exit Sub
            AnalysisStage = 3
            PreviewPictureBox.Visible = False
            Progress = 57
            LoadReportData()
            Exit Sub

        Else
            LanguageCodes(12) = GetString(-1927992223)
            SelectedOptions(1) = StatusLabel.Text
            My.Forms.FormTabTables.ShowDialog()
            ' Slot 12 is cleared once the modal form closes, so its value holds only while that
            ' form is open.
            LanguageCodes(12) = String.Empty
        End If


    End Sub

    ''' <summary>
    ''' Items 0 and 1 are toggles whose labels are rewritten on each use. The clicked text is
    ''' compared with their current labels, and because Select Case takes the first matching case,
    ''' the order of the cases decides the action.
    ''' </summary>
    Private Sub OnViewMenuItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenu1.ItemClicked
        GetContextMenu1.Hide()
        Dim menuText As String = GetContextMenu1.Items.Item(0).Text   ' testo associato al menù contestuale in griglia topWords

        ' Item 0's label contains the selected index text after the toggle below has set
        ' FilterFlag to False, so the flag is read back from the label each time the menu is used.
        If menuText.Contains(GetSelIndiciBox.Text) Then
            FilterFlag = False
        Else
            FilterFlag = True
        End If


        Dim clickedText As String = e.ClickedItem.ToString
        Dim grid As DataGridView = DataGrid
        Dim saveDialog As New SaveFileDialog()

        Dim csvType As String = GetString(-1927943858)
        Dim textType As String
        Select Case clickedText
            ' Item 1 switches to its other wording and dth is cleared, so UpdateDisplay resets the
            ' cell colours to empty.
            Case GetString(-1927998578) & Messages(744) & GetString(-1927847559)
                GetContextMenu1.Items(1).Text = GetString(-1927998578) & Messages(953) & GetString(-1927847559)
                dth = False
                Call UpdateDisplay(Me, New EventArgs)

            Case GetString(-1927998578) & Messages(953) & GetString(-1927847559)
                ' The other wording takes effect only while FilterFlag is False. Otherwise a
                ' message is shown and nothing changes.
                If FilterFlag = True Then
                    MsgBox(GetString(-1927942188) & Messages(1743) & GetString(-1927942172))
                Else
                    GetContextMenu1.Items(1).Text = GetString(-1927998578) & Messages(744) & GetString(-1927847559)
                    dth = True
                    Call UpdateDisplay(Me, New EventArgs)
                End If

            ' This compares against item 0's current label, which the branch rewrites, so
            ' successive clicks alternate between two queries. In WorkMode 1 the branch does
            ' nothing.
            Case GetContextMenu1.Items(0).Text

                If WorkMode = 1 Then Exit Select

                ' With FilterFlag True, one query is loaded and the label gets the selected index
                ' text. With False, the other query is loaded and the label gets a fixed wording.
                ' The number format below follows the new flag value.
                If FilterFlag = True Then
                    CurrentCommand = GetString(-1927942156)
                    FilterFlag = False
                    Select Case LanguageIndex
                        Case 1
                            GetContextMenu1.Items(0).Text = GetString(-1928001956) & GetSelIndiciBox.Text & GetString(-1928001952)
                        Case 2
                            GetContextMenu1.Items(0).Text = GetString(-1928001930) & GetSelIndiciBox.Text
                        Case 3
                            GetContextMenu1.Items(0).Text = GetString(-1928002045) & GetSelIndiciBox.Text
                        Case 4
                            GetContextMenu1.Items(0).Text = GetString(-1928002010) & GetSelIndiciBox.Text
                    End Select

                Else
                    CurrentCommand = GetString(-1927942248)
                    FilterFlag = True
                    Select Case LanguageIndex
                        Case 1
                            GetContextMenu1.Items(0).Text = GetString(-1927942334)
                        Case 2
                            GetContextMenu1.Items(0).Text = GetString(-1927942297)
                        Case 3
                            GetContextMenu1.Items(0).Text = GetString(-1927942388)
                        Case 4
                            GetContextMenu1.Items(0).Text = GetString(-1927942346)
                    End Select
                End If

                Dim resultTable As DataTable = QueryTable(CurrentCommand)

                '-------------------------------------------------------------------------------
                DataGrid.DataSource = Nothing
                ' The grid is unbound first because Rows.Clear is not allowed on a data-bound
                ' DataGridView. It is then bound to the new table.
                DataGrid.Rows.Clear()
                DataGrid.DataSource = resultTable

                ' Column 0 holds the row labels, so only columns from 1 onward get the percent or
                ' absolute number format.
                For _rowIndex = 1 To DataGrid.Columns.Count - 1            ' alterna formato numeri % / valore assoluto
                    If FilterFlag = True Then
                        DataGrid.Columns(_rowIndex).DefaultCellStyle.Format = GetString(-1927843418)
                    Else
                        DataGrid.Columns(_rowIndex).DefaultCellStyle.Format = GetString(-1927942946)
                    End If
                Next

                ' Column 0 takes 1.5/5 of the grid width, that is 30%; a grid 800 pixels wide
                ' gives 240.
                DataGrid.Columns(0).Width = DataGrid.Width * 1.5 / 5
                For colIndex As Integer = 1 To DataGrid.Columns.Count - 1
                    DataGrid.Columns(colIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Next
                ' A frozen first column stays in view during horizontal scrolling.
                DataGrid.Columns(0).Frozen = True            ' freeze prima colonna

                '--------------------------------
                Call ColorGridByZScore(DataGrid)
                ' UpdateDisplay runs right after the colouring. When dth is False it clears the
                ' colours again, so they remain only when dth is True.
                Call UpdateDisplay(Me, New EventArgs)
                DataGrid.Refresh()
                DataGrid.Show()

            Case Messages(1735)                      ' "Esporta in Excel"
                ' While _isBusy is True, the CSV export uses a different type string.
                If _isBusy = True Then
                    csvType = GetString(-1927942937)
                End If
                Call SaveGrid(grid, csvType)
            Case Messages(1734)                      ' "Esporta in txt"
                textType = GetString(-1927943838)
                Call SaveGrid(grid, textType)
        End Select

    End Sub

    ''' <summary>
    ''' Draws the grid again in the view the grid menu chose: with DataTools.dth (the alternate view)
    ''' the cells are coloured by z-score, without it they take the grid's own colour again.
    ''' </summary>
    Private Sub UpdateDisplay(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Both counts are always checked; a grid with fewer than two rows or two columns is left
        ' untouched.
        If DataGrid.Rows.Count < 2 Or DataGrid.Columns.Count < 2 Then Exit Sub
        If dth Then
            ColorGridByZScore(DataGrid)
        Else
            ' Column 0 keeps its colour. Color.Empty lets the other cells take the grid's default
            ' style again.
            For Each row As DataGridViewRow In DataGrid.Rows
                For _columnIndex = 1 To DataGrid.Columns.Count - 1
                    row.Cells(_columnIndex).Style.BackColor = Color.Empty
                Next
            Next
        End If
        DataGrid.Refresh()
    End Sub

    ''' <summary>
    ''' Clears the same state as the start of ClearAndResetView, but leaves GetSListView1 disabled
    ''' and reloads nothing.
    ''' </summary>
    Private Sub DisableGridItems(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelIndiciBox.SelectedIndexChanged
        If HandlersEnabled = False Then Exit Sub

        FileExtensions(1) = String.Empty
        FileExtensions(2) = String.Empty
        AnalysisStage = 0

        '------------------------------
        For Each item As Object In GetSListView1.Items
            HandlersEnabled = False
            CallByName(item, GetString(-1927896382), CallType.Let, False)
        Next
        GetSListView1.Enabled = False
        HandlersEnabled = True
        ExitButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Exits when the table is missing or the save dialog is not confirmed with a name. Otherwise
    ''' it appends one line for each cell at or above the threshold, holding the column code, the
    ''' row key and the rounded count.
    ''' </summary>
    Private Sub ExportSummaryFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportDizioButton.Click
        Dim tableName As String = GetString(-1927998909)
        Dim found As Short = 0
        If TableExists(tableName) Then found = 1
        If found = 0 Then Exit Sub

        Dim defaultName As String = UCase(LicenseKey) & GetString(-1927942917)
        Dim saveDialog As New SaveFileDialog()
        saveDialog.FileName = defaultName
        saveDialog.Filter = GetString(-1927930467)            ' estensione file
        saveDialog.Title = GetString(-1927930448)             ' message for saving
        saveDialog.InitialDirectory = InitialDirectory
        If saveDialog.ShowDialog <> Windows.Forms.DialogResult.OK Or saveDialog.FileName = String.Empty Then Exit Sub

        Dim fileName As String = saveDialog.FileName
        PrepareOutputFile(fileName)

        Dim count As Short
        ' The writer opens in append mode with UTF-8, so existing content in the chosen file is
        ' kept and new lines are added after it.
        Using writer As New System.IO.StreamWriter(saveDialog.FileName, True, System.Text.Encoding.UTF8)
            FileClose(1)
            FileOpen(1, defaultName, OpenMode.Output)

            Dim threshold As Single
            ' 3.84 is 1.96 squared, rounded to two decimals. Which of the two values is used
            ' depends on the selected index text.
            If GetSelIndiciBox.Text = Messages(1298) Then
                threshold = 3.84
            Else
                threshold = 1.96
            End If
            ' This is the same command the grid menu loads when it sets FilterFlag to True, and it
            ' overwrites the shared CurrentCommand.
            CurrentCommand = GetString(-1927942248)
            Dim summaryTable As DataTable = QueryTable(CurrentCommand)

            ' Column 0 holds the row key, so values are read from column 1 onward. Null cells are
            ' skipped, and Val reads the leading number of the rest.
            For _rowIndex = 1 To summaryTable.Columns.Count - 1
                For row As Integer = 0 To summaryTable.Rows.Count - 1
                    If IsDBNull(summaryTable.Rows(row)(_rowIndex)) = False Then
                        If Val(summaryTable.Rows(row)(_rowIndex)) >= threshold Then

                            Dim outputLine As String = Nothing
                            ' Mid from position 4 drops the first three characters of the column
                            ' name, and the rest is put in upper case. A name such as "abcXyz"
                            ' gives "XYZ".
                            outputLine = Trim(UCase(Mid(summaryTable.Columns(_rowIndex).ColumnName, 4, Len(summaryTable.Columns(_rowIndex).ColumnName)))) & GetString(-1927825843)     'codice categoria
                            ' A method of the VB Strings module, named by a string lookup, is
                            ' called through reflection with the row's first cell. Its trimmed
                            ' result becomes the row key.
                            Dim rowKey As Object = GetType(Strings).InvokeMember(GetString(-1927843999), System.Reflection.BindingFlags.InvokeMethod Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static, Nothing, Nothing, New Object() {summaryTable.Rows(row)(0)})
                            outputLine = outputLine & Trim(rowKey) & GetString(-1927825843)

                            ' Counts are capped at 999; a value of 1234.6 writes 999.
                            If Int(Math.Round(Val(summaryTable.Rows(row)(_rowIndex)))) > 999 Then
                                count = 999
                            Else
                                count = Int(Math.Round(Val(summaryTable.Rows(row)(_rowIndex))))
                            End If

                            ' Math.Round uses banker's rounding, so 2.5 gives 2; this check lifts
                            ' it to 3, so halves round up. A value of 3.7 rounds to 4 and is left
                            ' alone. From 999.5 upward the cap gives 999 and this step leaves it
                            ' there, so those values print as 999.
                            If count < 999 AndAlso summaryTable.Rows(row)(_rowIndex) - count >= 0.5 Then count += 1
                            ' Str puts a leading space before a positive number, and Trim removes
                            ' it, so 42 is written as "42".
                            outputLine &= Trim(Str(count))
                            writer.WriteLine(outputLine)
                        End If
                    End If
                Next
            Next
        End Using
    End Sub


End Class
