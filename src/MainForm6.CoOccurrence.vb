' Builds a symmetric co-occurrence count matrix and a report table from database tables through
' DataTools commands, and handles the results grid's context menus and a two-file text export.
' BuildCoOccurrenceMatrix runs a fixed series of drop and execute steps picked by DataTools.Phase
' and p_ColonnaB. It then numbers the rows of a source query, saves that numbering back through
' DataTools, and counts pairs among adjacent rows that share a key. LoadReportTable prepares
' tables according to p_Tipo, reads them through the query that BuildSelectQuery leaves in
' FilterText, and turns DBNull cells into 0. All steps share DataTools.CurrentCommand, so each
' command is assigned just before the ExecuteCommand, ExecuteScalar or GetDataTable call that uses
' it.
Option Strict Off
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm6
    Inherits Form

    '''<summary>
    ''' costruisce la matrice delle co-occorrenze
    '''</summary>
    Private Sub BuildCoOccurrenceMatrix(ByRef p_File As String, ByRef p_ColonnaA As String, ByRef p_ColonnaB As String, ByRef p_Dato As Long(,), ByRef p_Ingressi As Long)
        Dim v_ultimo As Long
        Dim v_trovato As Boolean
        Dim v_TabellaDestino As DataTable
        Dim v_DistinctN As Integer
        Dim v_passo As Integer
        Dim v_TabellaCoppie, v_TabellaOrigine As DataTable
        Dim v_riga_Da As DataRow

        ' The first drop runs on every call, whatever the language; the next block runs only when
        ' the first entry of DataTools.LanguageCodes matches. That block builds a command by
        ' joining fixed parts with p_File (used twice) and p_ColonnaA.
        DataTools.DropTable(StringTable.bst(-1927809415))
        If DataTools.LanguageCodes(1) = StringTable.bst(-1928238252) Then
            DataTools.DropTable(StringTable.bst(-1927869218))
            DataTools.CurrentCommand = StringTable.bst(-1927997798) & p_File & StringTable.bst(-1928237086) & p_File & StringTable.bst(-1928002387) & p_ColonnaA & StringTable.bst(-1927843274)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        ' Phase picks one of two sets of four commands. Both branches test the same four
        ' p_ColonnaB keys, so a key gets the same position in either set.
        If DataTools.Phase = 1 Then
            ' If p_ColonnaB matches no case, CurrentCommand keeps its earlier value and ExecuteCommand runs
            ' it again.
            Select Case p_ColonnaB
                Case StringTable.bst(-1928238236)
                    DataTools.CurrentCommand = StringTable.bst(-1928237146)
                Case StringTable.bst(-1928238228)
                    DataTools.CurrentCommand = StringTable.bst(-1928237951)
                Case StringTable.bst(-1928238220)
                    DataTools.CurrentCommand = StringTable.bst(-1928237579)
                Case StringTable.bst(-1928238212)
                    DataTools.CurrentCommand = StringTable.bst(-1928244582)
            End Select
        Else
            Select Case p_ColonnaB
                Case StringTable.bst(-1928238236)
                    DataTools.CurrentCommand = StringTable.bst(-1928244311)
                Case StringTable.bst(-1928238228)
                    DataTools.CurrentCommand = StringTable.bst(-1928245109)
                Case StringTable.bst(-1928238220)
                    DataTools.CurrentCommand = StringTable.bst(-1928244738)
                Case StringTable.bst(-1928238212)
                    DataTools.CurrentCommand = StringTable.bst(-1928243549)
            End Select
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' Two drop-then-execute pairs run in this fixed order after the Phase-dependent command.
        DataTools.DropTable(StringTable.bst(-1928243278))
        DataTools.CurrentCommand = StringTable.bst(-1928243391)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.bst(-1927809053))
        DataTools.CurrentCommand = StringTable.bst(-1928243422)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' The first column copies column 0 of each source row. The second holds a running number
        ' that changes only when column 1 differs from the row before. For example, column 1
        ' values a, a, b, c, c get 1, 1, 2, 3, 3. Only adjacent equal values share a number, so
        ' the order of the query result decides the numbering.
        v_TabellaDestino = New DataTable
        v_TabellaDestino.Columns.Add(StringTable.bst(-1928243993))
        v_TabellaDestino.Columns.Add(StringTable.bst(-1927841710))

        ' The same two p_ColonnaB keys choose the source query here and the scalar query below;
        ' every other key takes the other query in both places.
        If p_ColonnaB = StringTable.bst(-1928238228) Or p_ColonnaB = StringTable.bst(-1928238212) Then
            DataTools.CurrentCommand = StringTable.bst(-1928243980)
        Else
            DataTools.CurrentCommand = StringTable.bst(-1928243768)
        End If
        v_TabellaOrigine = DataTools.GetDataTable(DataTools.CurrentCommand)

        v_DistinctN = 0
        v_trovato = False
        ' An empty source gives an empty numbered table, and v_DistinctN stays 0.
        For _rowIndex = 0 To v_TabellaOrigine.Rows.Count - 1

            v_riga_Da = v_TabellaDestino.NewRow
            v_riga_Da(StringTable.bst(-1928243993)) = v_TabellaOrigine.Rows(_rowIndex).Item(0)

            ' The first row always gets number 1, because there is no previous row to compare it
            ' with.
            If _rowIndex = 0 Then  'nella prima riga metto un ingresso
                v_riga_Da(StringTable.bst(-1927841710)) = v_DistinctN + 1
                v_DistinctN = v_DistinctN + 1
                v_TabellaDestino.Rows.Add(v_riga_Da)
            Else
                'ma se l'elemento corrente è uguale al precedente l'ho già considerato
                If NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {v_TabellaOrigine.Rows(_rowIndex).Item(1)}, Nothing, Nothing, Nothing) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {v_TabellaOrigine.Rows(_rowIndex - 1).Item(1)}, Nothing, Nothing, Nothing) Then
                    ' Column 1 of this row and of the previous row each go through a Strings
                    ' member called by late binding. With Option Strict Off, the two results are
                    ' compared with =.
                    v_trovato = True
                Else
                    v_trovato = False
                End If

                ' A new value bumps the counter before it is stored; a repeated value reuses the
                ' current counter.
                If v_trovato = False Then
                    v_DistinctN = v_DistinctN + 1
                    v_riga_Da(StringTable.bst(-1927841710)) = v_DistinctN
                Else 'se il precedente è uguale al successivo
                    v_riga_Da(StringTable.bst(-1927841710)) = v_DistinctN
                End If
                v_TabellaDestino.Rows.Add(v_riga_Da)
            End If
        Next

        ' The numbered table is passed to SaveTable under the same name given to DropTable before it was
        ' built.
        DataTools.SaveTable(v_TabellaDestino, StringTable.bst(-1927809053))
        ' The first name dropped before the numbering is dropped again once the numbered table has
        ' been saved.
        DataTools.DropTable(StringTable.bst(-1928243278))

        If p_ColonnaB = StringTable.bst(-1928238228) Or p_ColonnaB = StringTable.bst(-1928238212) Then
            DataTools.CurrentCommand = StringTable.bst(-1928243937)
        Else
            DataTools.CurrentCommand = StringTable.bst(-1928242513)
        End If
        ' Reset before ExecuteScalar, so that if no value is set the matrix size is 0 instead of a stale
        ' result.
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        p_Ingressi = DataTools.ScalarResult
        ' ReDim without Preserve clears every count to 0. Both dimensions run from 0 to
        ' p_Ingressi, so p_Ingressi = 3 gives a 4 by 4 array. The symmetry loop below never
        ' touches row or column 0.
        ReDim p_Dato(CInt(p_Ingressi), CInt(p_Ingressi))

        ' In v_TabellaCoppie, column 0 is the grouping key and column 1 is converted with CInt
        ' into a p_Dato index, so it must lie within 0 to p_Ingressi.
        DataTools.CurrentCommand = StringTable.bst(-1928242198)
        v_TabellaCoppie = DataTools.GetDataTable(DataTools.CurrentCommand)
        v_passo = 2000
        v_ultimo = v_TabellaCoppie.Rows.Count - 1

        ' Each row is paired with up to v_passo following rows while their key stays the same, and
        ' each pair adds 1 to p_Dato(this row's index, later row's index). Exit For leaves only
        ' the inner loop, at the first differing key. So only unbroken runs of one key form pairs,
        ' and rows more than 2000 apart are never paired. Example: rows (k,2), (k,5), (k,2), (m,1)
        ' add 1 to (2,5), (2,2) and (5,2).
        For _rowIndex = 0 To CInt(v_ultimo)
            For _columnIndex = 1 To v_passo
                ' Near the end of the table the inner loop keeps counting up to v_passo but does
                ' nothing once it passes the last row.
                If _rowIndex + _columnIndex <= v_ultimo Then
                    If v_TabellaCoppie.Rows(_rowIndex + _columnIndex).Item(0) = v_TabellaCoppie.Rows(_rowIndex).Item(0) Then
                        p_Dato(CInt(v_TabellaCoppie.Rows(_rowIndex).Item(1)), CInt(v_TabellaCoppie.Rows(_rowIndex + _columnIndex).Item(1))) = p_Dato(CInt(v_TabellaCoppie.Rows(_rowIndex).Item(1)), CInt(v_TabellaCoppie.Rows(_rowIndex + _columnIndex).Item(1))) + 1
                    Else
                        Exit For
                    End If
                End If
            Next
        Next

        'matrice simmetrica
        For _rowIndex = 1 To CInt(p_Ingressi)
            ' The copy runs in place with the row loop outside, so each cell below the diagonal is
            ' overwritten by its mirror above before that mirror is read back. The upper triangle
            ' therefore decides both halves. For example, a count only in (5,2), with (2,5) at 0,
            ' ends as 0 in both cells.
            For _columnIndex = 1 To CInt(p_Ingressi)
                p_Dato(_columnIndex, _rowIndex) = p_Dato(_rowIndex, _columnIndex)
            Next
        Next

    End Sub

    '''<summary>
    ''' legge la tabella dei risultati, le celle vuote diventano 0
    '''</summary>
    Private Function LoadReportTable(ByRef p_File As String, ByRef p_ColonnaA As String, ByRef p_ColonnaB As String, ByRef p_Tipo As String) As DataTable
        Dim v_TabellaOrigine As DataTable
        Dim v_campo As String
        Dim v_vuoto As String

        ' The same two names are dropped again just before the function returns. The wait cursor
        ' stays on between these points.
        DataTools.DropTable(StringTable.bst(-1927810695))
        DataTools.DropTable(StringTable.bst(-1927998265))
        Cursor.Current = Cursors.WaitCursor

        ' This is the same language-dependent step, built the same way, as at the start of
        ' BuildCoOccurrenceMatrix.
        If DataTools.LanguageCodes(1) = StringTable.bst(-1928238252) Then
            DataTools.DropTable(StringTable.bst(-1927869218))
            DataTools.CurrentCommand = StringTable.bst(-1927997798) & p_File & StringTable.bst(-1928237086) & p_File & StringTable.bst(-1928002387) & p_ColonnaA & StringTable.bst(-1927843274)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        v_campo = String.Empty
        ' v_campo depends only on Phase and is joined into the command for every p_Tipo case.
        If DataTools.Phase = 1 Then
            v_campo = StringTable.bst(-1927998254)
        Else
            v_campo = StringTable.bst(-1927998239)
        End If

        ' An unmatched p_Tipo leaves CurrentCommand as it was, and ExecuteCommand runs it again.
        Select Case p_Tipo
            ' The first two cases build a single command around p_File. The last two first execute
            ' a command on p_File and p_ColonnaA, then build a second command around p_ColonnaB,
            ' which the ExecuteCommand after the Select runs.
            Case StringTable.bst(-1927949665)
                DataTools.CurrentCommand = StringTable.bst(-1927998224) & p_File & StringTable.bst(-1927998283) & v_campo & StringTable.bst(-1927998073) & p_File & StringTable.bst(-1927998047)
            Case StringTable.bst(-1927949657)
                DataTools.CurrentCommand = StringTable.bst(-1928242375) & p_File & StringTable.bst(-1927998283) & v_campo & StringTable.bst(-1927998073) & p_File & StringTable.bst(-1928242946)
            Case StringTable.bst(-1927896342)
                DataTools.CurrentCommand = StringTable.bst(-1927997798) & p_File & StringTable.bst(-1927998112) & p_File & StringTable.bst(-1927998170) & p_ColonnaA & StringTable.bst(-1927843274)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.bst(-1927998224) & p_ColonnaB & StringTable.bst(-1927998167) & v_campo & StringTable.bst(-1927998073) & p_ColonnaB & StringTable.bst(-1927996881)
            Case StringTable.bst(-1928238260)
                DataTools.CurrentCommand = StringTable.bst(-1927997798) & p_File & StringTable.bst(-1927998112) & p_File & StringTable.bst(-1927998170) & p_ColonnaA & StringTable.bst(-1927843274)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.bst(-1928242375) & p_ColonnaB & StringTable.bst(-1927998167) & v_campo & StringTable.bst(-1927998073) & p_ColonnaB & StringTable.bst(-1928243011)
        End Select
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        v_vuoto = String.Empty
        ' GetDataTable runs whatever FilterText holds after BuildSelectQuery has been given
        ' FilterText and an empty string.
        DataTools.BuildSelectQuery(DataTools.FilterText, v_vuoto)
        v_TabellaOrigine = DataTools.GetDataTable(DataTools.FilterText)

        ' Column 0 is skipped, so a null there stays null. A row (x, DBNull, 4) becomes (x, 0, 4).
        ' The table is changed in memory only and returned as it stands.
        For _rowIndex = 0 To v_TabellaOrigine.Rows.Count - 1
            For _columnIndex = 1 To v_TabellaOrigine.Columns.Count - 1
                If IsDBNull(v_TabellaOrigine.Rows(_rowIndex).Item(_columnIndex)) Then
                    v_TabellaOrigine.Rows(_rowIndex).Item(_columnIndex) = 0
                End If
            Next
        Next

        DataTools.DropTable(StringTable.bst(-1927810695))
        DataTools.DropTable(StringTable.bst(-1927998265))
        Cursor.Current = Cursors.Default

        Return v_TabellaOrigine
    End Function

    ''' <summary>
    ''' click right, voci di visualizzazione e salvataggio
    ''' </summary>
    Private Sub HandleViewMenuItemClick(ByVal sp_sender As System.Object, ByVal sp_e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip2.ItemClicked
        ' The menu is hidden before any work, so it does not stay open over a redraw or a save.
        GetContextMenuStrip2().Hide()
        Dim v_datagrid As DataGridView
        Dim v_formato As String
        Dim v_dialogo As SaveFileDialog
        Dim v_voce As String = sp_e.ClickedItem.ToString
        v_datagrid = GetDataGridView1()
        v_dialogo = New SaveFileDialog
        ' This default format string is passed to SaveGrid for one menu item; the other save item
        ' passes a different string.
        v_formato = StringTable.bst(-1927943858)
        Dim v_col As Integer

        ' Items are matched by their displayed text, which is built from DataTools.Messages, so
        ' the cases follow the current language's messages. Item 0's text is read at click time.
        Select Case v_voce
            Case StringTable.bst(-1927998578) & DataTools.Messages(744) & StringTable.bst(-1927847559)
                ' The label of Items(1) and dth flip together, so the label always names the other
                ' state before RedrawHeatMap redraws.
                GetContextMenuStrip2().Items(1).Text = StringTable.bst(-1927998578) & DataTools.Messages(953) & StringTable.bst(-1927847559)
                DataTools.dth = False
                RedrawHeatMap(Me, New EventArgs())
            Case StringTable.bst(-1927998578) & DataTools.Messages(953) & StringTable.bst(-1927847559)
                GetContextMenuStrip2().Items(1).Text = StringTable.bst(-1927998578) & DataTools.Messages(744) & StringTable.bst(-1927847559)
                DataTools.dth = True
                RedrawHeatMap(Me, New EventArgs())
            Case GetContextMenuStrip2().Items(0).Text
                ' The format is set on every column except column 0. Column 0 instead gets 40% of
                ' the grid width, for example 200 pixels on a 500 pixel grid.
                For _rowIndex = 1 To GetDataGridView1().Columns.Count - 1
                    GetDataGridView1().Columns(_rowIndex).DefaultCellStyle.Format = StringTable.bst(-1927942946)
                Next
                GetDataGridView1().Columns(0).Width = CInt(GetDataGridView1().Width * 40 / 100)
                For v_col = 1 To GetDataGridView1().Columns.Count - 1
                    GetDataGridView1().Columns(v_col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Next
                GetDataGridView1().Refresh()
                GetDataGridView1().Show()
            ' Both save items hand the grid to SaveGrid and differ only in the string passed with
            ' it.
            Case DataTools.Messages(1735)
                DataTools.SaveGrid(v_datagrid, v_formato)
            Case DataTools.Messages(1734)
                DataTools.SaveGrid(v_datagrid, StringTable.bst(-1927943838))
        End Select

    End Sub

    ''' <summary>
    ''' click right, salvataggio
    ''' </summary>
    Private Sub HandleSaveMenuItemClick(ByVal sp_sender As System.Object, ByVal sp_e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        Dim v_datagrid As DataGridView
        Dim v_formato As String
        Dim v_dialogo As SaveFileDialog
        Dim v_voce As String

        ' With no grid rows, only the message appears; the menu is not hidden here and nothing is
        ' saved.
        If GetDataGridView1().Rows.Count < 1 Then
            MsgBox(StringTable.bst(-1928243083), MsgBoxStyle.OkOnly)
        Else
            v_voce = sp_e.ClickedItem.ToString
            v_datagrid = GetDataGridView1()
            GetContextMenuStrip1().Hide()
            v_dialogo = New SaveFileDialog
            v_formato = StringTable.bst(-1927943858)
            ' These are the same two save cases as in the view menu handler, matched on the same
            ' Messages texts.
            Select Case v_voce
                Case DataTools.Messages(1735)
                    DataTools.SaveGrid(v_datagrid, v_formato)
                Case DataTools.Messages(1734)
                    DataTools.SaveGrid(v_datagrid, StringTable.bst(-1927943838))
            End Select
        End If

    End Sub

    '''<summary>
    ''' click right, visualizza il menu contestuale
    '''</summary>
    Private Sub ShowContextMenu(ByVal sp_sender As System.Object, ByVal sp_e As System.Windows.Forms.MouseEventArgs) Handles Button3.MouseClick
        ' The menu opens at the click point, which is relative to the clicked control.
        GetContextMenuStrip1().Show(CType(sp_sender, Control), sp_e.Location)
    End Sub

    '''<summary>
    ''' esporta le righe in due file di testo
    '''</summary>
    Private Sub ExportRowsToFile(ByVal sp_sender As System.Object, ByVal sp_e As System.EventArgs) Handles exportToolStripButton.Click
        ' The two exports are independent: cancelling the first dialog still shows the second, and
        ' each file gets its own query.
        Dim v_dialogoA As New SaveFileDialog
        v_dialogoA.FileName = StringTable.bst(-1927915497)
        v_dialogoA.Filter = StringTable.bst(-1927827005)
        v_dialogoA.Title = StringTable.bst(-1927826984)
        v_dialogoA.InitialDirectory = DataTools.InitialDirectory

        Dim v_dialogoB As SaveFileDialog
        Dim v_tabellaA As DataTable
        Dim v_fileA As String
        Dim v_tabellaB As DataTable
        Dim v_fileB As String

        ' And, unlike AndAlso, evaluates both tests. The file is written only when the dialog
        ' returns OK with a non-empty name.
        If v_dialogoA.ShowDialog() = DialogResult.OK And v_dialogoA.FileName <> String.Empty Then
            DataTools.CurrentCommand = StringTable.bst(-1928243190)
            v_tabellaA = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' Only the writing is inside Try. An exception from GetDataTable above is not caught here.
            Try
                v_fileA = v_dialogoA.FileName
                DataTools.DeleteFileIfExists(v_fileA)
                ' Append mode keeps whatever the file holds after DeleteFileIfExists, and the header follows it.
                Using v_scrivi As New StreamWriter(v_dialogoA.FileName, True, Encoding.UTF8)
                    v_scrivi.WriteLine(StringTable.bst(-1928057103))
                    For _rowIndex = 0 To v_tabellaA.Rows.Count - 1
                        Dim v_riga As String = Nothing
                        ' Each of the three columns goes through Str, which puts a leading space
                        ' before non-negative numbers. Every value, including the last, is
                        ' followed by the separator.
                        v_riga = Str(v_tabellaA.Rows(_rowIndex).Item(0)) & StringTable.bst(-1927825843) & Str(v_tabellaA.Rows(_rowIndex).Item(1)) & StringTable.bst(-1927825843) & Str(v_tabellaA.Rows(_rowIndex).Item(2)) & StringTable.bst(-1927825843)
                        v_scrivi.WriteLine(v_riga)
                    Next
                    v_scrivi.Close()
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        v_dialogoB = New SaveFileDialog
        v_dialogoB.FileName = StringTable.bst(-1928057319)
        v_dialogoB.Filter = StringTable.bst(-1927827005)
        v_dialogoB.Title = StringTable.bst(-1927826984)
        v_dialogoB.InitialDirectory = DataTools.InitialDirectory
        If v_dialogoB.ShowDialog() = DialogResult.OK And v_dialogoB.FileName <> String.Empty Then
            DataTools.CurrentCommand = StringTable.bst(-1928242942)
            v_tabellaB = DataTools.GetDataTable(DataTools.CurrentCommand)
            Try
                v_fileB = v_dialogoB.FileName
                DataTools.DeleteFileIfExists(v_fileB)
                Using v_scrivi As New StreamWriter(v_dialogoB.FileName, True, Encoding.UTF8)
                    v_scrivi.WriteLine(StringTable.bst(-1928057053))
                    For _rowIndex = 0 To v_tabellaB.Rows.Count - 1
                        Dim v_riga As String = Nothing
                        ' Only column 0 goes through Str. Column 1 is appended as returned, with
                        ' one separator between the two columns and none after.
                        v_riga = Str(v_tabellaB.Rows(_rowIndex).Item(0)) + StringTable.bst(-1927825843) + v_tabellaB.Rows(_rowIndex).Item(1)
                        v_scrivi.WriteLine(v_riga)
                    Next
                    v_scrivi.Close()
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

End Class
