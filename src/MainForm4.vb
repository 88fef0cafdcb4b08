Partial Class MainForm4

    ''' <summary>
    ''' XPos is the outer loop index in CoordinateButton_Click and MainForm4_Load, and Xpos1 is the
    ''' inner column index. Both are form fields, so they are shared between those loops.
    ''' </summary>
    Dim XPos As Integer
    ''' <summary>
    ''' ContrComp holds the button the user pressed in the most recent MsgBox. It is compared with
    ''' MsgBoxResult values right after each prompt.
    ''' </summary>
    Dim ContrComp As Short
    ''' <summary>
    ''' OkPreparazione is read only by RestoreButton_Click, where it picks which table is checked
    ''' and which command is run when DialogFlag is True.
    ''' </summary>
    Dim OkPreparazione As Boolean
    ''' <summary>
    ''' When DatiSuDb is True, MainForm4_Load discards whatever query DialogFlag and DialogMode
    ''' chose, and it numbers the loaded rows 1, 2, 3 and so on.
    ''' </summary>
    Dim DatiSuDb As Boolean
    ''' <summary>
    ''' CaricaGriglia sets ProssimoPasso to 53 when AnalysisMode 3 finds fewer than two rows to
    ''' show.
    ''' </summary>
    Dim ProssimoPasso As Integer
    ''' <summary>
    ''' rispo holds the default file name that CoordinateButton_Click offers in its save dialogs
    ''' (modes other than 77).
    ''' </summary>
    Dim rispo As String
    Dim contalisted As Integer
    Dim Xpos1 As Integer
    ''' <summary>
    ''' stato_oldsc is the name of the working table. MainForm4_Load chooses it from DialogFlag, and
    ''' the analyze, restore and checkbox handlers all build commands around it, so Load must run
    ''' before any of them.
    ''' </summary>
    Dim stato_oldsc As String

    ''' <summary>
    ''' AnalyzeButton_Click checks a count, optionally rebuilds tables, then counts the prepared
    ''' rows. It closes the form with Progress 3 when there is data, or asks the user what to do
    ''' when there is none.
    ''' </summary>
    Private Sub AnalyzeButton_Click(ByVal e As Object, ByVal elv As System.EventArgs) Handles AnalyzeButton.Click
        Dim conta_righe_dtm As Integer
        Dim lancia As Short
        Dim bannina As String

        ' A count of 298 or more shows a message and stops before any table is changed.
        ' ScalarResult is not reset before the DialogMode 51 test below, so that test still reads
        ' this first count.
        CurrentCommand = StringTable.bst(-1928178657)
        ScalarResult = 0
        ExecuteScalar(CurrentCommand, ScalarResult)
        If ScalarResult >= 298 Then
            MsgBox(StringTable.bst(-1928178219))
            Exit Sub
        End If

        ' lancia becomes 1 only when the working table exists. It gates the rebuild steps and
        ' decides whether the final confirmation is shown.
        lancia = 0
        If TableExists(stato_oldsc) Then
            lancia = 1
        End If

        ' For example, if the working table exists, DialogMode is 51 and the first count was 5,
        ' one table is dropped and recreated by the command. If the count was 3 or less, this step
        ' is skipped.
        If lancia = 1 And DialogMode = 51 And ScalarResult > 3 Then
            bannina = StringTable.bst(-1927850051)
            DropTable(bannina)
            CurrentCommand = StringTable.bst(-1928178186)
            ExecuteCommand(CurrentCommand)
        End If

        ' This name is the one MainForm4_Load picks when DialogFlag is False. A match forces the
        ' plain counting path below, even if DialogFlag has since become True.
        If stato_oldsc = StringTable.bst(-1927850051) Then
            DialogFlag = False
        End If

        ' The rows are counted directly, with no rebuild, whatever lancia is.
        If DialogFlag = False Then
            conta_righe_dtm = 0
            CurrentCommand = StringTable.bst(-1928082126)
            ScalarResult = 0
            ExecuteScalar(CurrentCommand, ScalarResult)
            conta_righe_dtm = ScalarResult
        Else
            ' When DialogFlag is True, the rebuild happens only if the working table exists. The
            ' same table is dropped twice: once before its command recreates it, and again after
            ' the second table is rebuilt. The count is then taken. If lancia is 0,
            ' conta_righe_dtm stays 0.
            If lancia = 1 Then
                bannina = StringTable.bst(-1928178349)
                DropTable(bannina)
                CurrentCommand = StringTable.bst(-1928178321)
                ExecuteCommand(CurrentCommand)
                bannina = StringTable.bst(-1927850512)
                DropTable(bannina)
                CurrentCommand = StringTable.bst(-1928176947)
                ExecuteCommand(CurrentCommand)
                bannina = StringTable.bst(-1928178349)
                DropTable(bannina)
                conta_righe_dtm = 0
                CurrentCommand = StringTable.bst(-1928176977)
                ScalarResult = 0
                ExecuteScalar(CurrentCommand, ScalarResult)
                conta_righe_dtm = ScalarResult
            End If
        End If

        ' The prompt appears when there are no rows or no working table. Answering No drops the
        ' working table and closes with Progress 3. Answering Yes leaves the form open so the user
        ' can keep selecting.
        If conta_righe_dtm < 1 Or lancia = 0 Then
            ContrComp = MsgBox(Messages(629) & StringTable.bst(-1927843940) & Messages(1201), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If ContrComp = MsgBoxResult.No Then
                DropTable(stato_oldsc)
                DataTools.Progress = 3
                Me.Close()
            End If
        Else
            DataTools.Progress = 3
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' ColorTranslator.FromOle reads the value in OLE blue-green-red byte order. The form's own
    ''' MouseMove handler sets the button back to white, so the tint shows only while the pointer is
    ''' over the button.
    ''' </summary>
    Private Sub AnalyzeButton_MouseMove(ByVal mittente As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AnalyzeButton.MouseMove
        Dim pulsante As Short = e.Button \ &H100000
        Dim tastocontrol As Short = Control.ModifierKeys \ &H10000
        AnalyzeButton.BackColor = ColorTranslator.FromOle(&HE6E0B0)
    End Sub

    ''' <summary>
    ''' CoordinateButton_Click exports a query result through WriteDataTableToFile. DialogMode 77,
    ''' DialogMode 51, DialogFlag and the remaining case each pick a different query. The 51 and
    ''' DialogFlag branches reshape the columns before writing.
    ''' </summary>
    Private Sub CoordinateButton_Click(ByVal mittente As System.Object, ByVal e As System.EventArgs) Handles CoordinateButton.Click
        Dim eh1 As Short
        Dim eh2 As Short
        Dim liLinstring As String
        Dim nomeTab As String
        Dim dtEspor As DataTable
        Dim tbTab1 As DataTable
        Dim nRiga As DataRow

        ' In mode 77 the default file name is built from LanguageCodes(4). There is no
        ' confirmation prompt, and the export query runs before the save dialog opens.
        If DialogMode = 77 Then
            liLinstring = LanguageCodes(4) + StringTable.bst(-1927825832)
            CurrentCommand = StringTable.bst(-1928177066)
            dtEspor = QueryTable(CurrentCommand)
            rispo = StringTable.bst(-1928176647)
            Dim salvaFile As New SaveFileDialog()
            salvaFile.FileName = liLinstring
            salvaFile.Filter = StringTable.bst(-1927869090)
            salvaFile.Title = StringTable.bst(-1927869077)
            salvaFile.InitialDirectory = InitialDirectory
            ' Cancelling the dialog or clearing the file name leaves without writing anything.
            If (salvaFile.ShowDialog = Windows.Forms.DialogResult.OK) = False _
            Or salvaFile.FileName = String.Empty Then
                Exit Sub
            End If

            Dim idcop As String = StringTable.bst(-1927810480)
            Dim idope As String = Messages(1744) + StringTable.bst(-1927810458)
            ' WriteDataTableToFile returns True on success. The failure message uses the same text
            ' that is passed in as idope.
            If WriteDataTableToFile(salvaFile.FileName, dtEspor, idcop, idope) Then
                MsgBox(Messages(1709))
            Else
                MsgBox(Messages(1744) + StringTable.bst(-1927810458))
            End If

        ElseIf DialogMode = 51 Then
            ' Anything other than Yes ends the export before the save dialog opens.
            ContrComp = MsgBox(Messages(1366), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.bst(-1927846943))
            If ContrComp <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            rispo = StringTable.bst(-1928176647)
            Dim salvaFile As New SaveFileDialog()
            salvaFile.FileName = rispo
            salvaFile.Filter = StringTable.bst(-1927869090)
            salvaFile.Title = StringTable.bst(-1927869077)
            salvaFile.InitialDirectory = InitialDirectory
            If (salvaFile.ShowDialog = Windows.Forms.DialogResult.OK) = False _
            Or salvaFile.FileName = String.Empty Then
                Exit Sub
            End If

            CurrentCommand = StringTable.bst(-1928176750)
            tbTab1 = QueryTable(CurrentCommand)
            Dim dtEsport1 As New DataTable
            dtEsport1.Columns.Add(StringTable.bst(-1927853932))
            ' Source columns 2 through Count-2 are copied, so column 1 and the last column are
            ' dropped. For example, with 5 source columns (0 to 4), the output gets the new first
            ' column plus columns 2 and 3. With fewer than 4 source columns, only the new first
            ' column is kept.
            For XPos = 2 To tbTab1.Columns.Count - 2
                dtEsport1.Columns.Add(tbTab1.Columns(XPos).ColumnName)
            Next
            For XPos = 0 To tbTab1.Rows.Count - 1
                nRiga = dtEsport1.NewRow()
                ' Source column 0 fills the added first column. The inner loop then copies each
                ' kept column by name, so the output column order matches the source.
                nRiga(StringTable.bst(-1927853932)) = tbTab1.Rows(XPos).Item(0)
                For Xpos1 = 2 To tbTab1.Columns.Count - 2
                    nRiga(tbTab1.Columns(Xpos1).ColumnName) = tbTab1.Rows(XPos).Item(Xpos1)
                Next
                dtEsport1.Rows.Add(nRiga)
            Next

            Dim idcop As String = StringTable.bst(-1927810480)
            Dim idope As String = Messages(1744) + StringTable.bst(-1927810458)
            If WriteDataTableToFile(salvaFile.FileName, dtEsport1, idcop, idope) Then
                MsgBox(Messages(1709))
            Else
                MsgBox(Messages(1744) + StringTable.bst(-1927810458))
            End If

        ElseIf DialogFlag Then
            ' This branch exports only if the named table exists. Otherwise eh1 stays 0 and the
            ' handler exits without a message.
            nomeTab = StringTable.bst(-1927842126)
            If TableExists(nomeTab) Then
                eh1 = 1
            End If
            If eh1 = 0 Then
                Exit Sub
            End If
            ContrComp = MsgBox(Messages(1366), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.bst(-1927846943))
            If ContrComp <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            rispo = StringTable.bst(-1928176647)
            Dim salvaFile As New SaveFileDialog()
            salvaFile.FileName = rispo
            salvaFile.Filter = StringTable.bst(-1927869090)
            salvaFile.Title = StringTable.bst(-1927869077)
            salvaFile.InitialDirectory = InitialDirectory
            If (salvaFile.ShowDialog = Windows.Forms.DialogResult.OK) = False _
            Or salvaFile.FileName = String.Empty Then
                Exit Sub
            End If

            CurrentCommand = StringTable.bst(-1928176809)
            tbTab1 = QueryTable(CurrentCommand)
            Dim dtEsport1 As New DataTable
            dtEsport1.Columns.Add(StringTable.bst(-1927853932))
            ' This is the same reshaping as in the mode 51 branch: column 0 goes to the new first
            ' column, and columns 2 through Count-2 are copied by name.
            For XPos = 2 To tbTab1.Columns.Count - 2
                dtEsport1.Columns.Add(tbTab1.Columns(XPos).ColumnName)
            Next
            For XPos = 0 To tbTab1.Rows.Count - 1
                nRiga = dtEsport1.NewRow()
                nRiga(StringTable.bst(-1927853932)) = tbTab1.Rows(XPos).Item(0)
                For Xpos1 = 2 To tbTab1.Columns.Count - 2
                    nRiga(tbTab1.Columns(Xpos1).ColumnName) = tbTab1.Rows(XPos).Item(Xpos1)
                Next
                dtEsport1.Rows.Add(nRiga)
            Next

            Dim idcop As String = StringTable.bst(-1927810480)
            Dim idope As String = Messages(1744) + StringTable.bst(-1927810458)
            If WriteDataTableToFile(salvaFile.FileName, dtEsport1, idcop, idope) Then
                MsgBox(Messages(1709))
            Else
                MsgBox(Messages(1744) + StringTable.bst(-1927810458))
            End If

        Else
            ' The last branch also needs its table to exist and also exits silently if it does
            ' not. It then writes the query result as returned, with no column reshaping.
            nomeTab = StringTable.bst(-1927850665)
            If TableExists(nomeTab) Then
                eh2 = 1
            End If
            If eh2 = 0 Then
                Exit Sub
            End If
            ContrComp = MsgBox(Messages(1366), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.bst(-1927846943))
            If ContrComp <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            rispo = StringTable.bst(-1928176647)
            Dim salvaFile As New SaveFileDialog()
            salvaFile.FileName = rispo
            salvaFile.Filter = StringTable.bst(-1927869090)
            salvaFile.Title = StringTable.bst(-1927869077)
            salvaFile.InitialDirectory = InitialDirectory
            If (salvaFile.ShowDialog = Windows.Forms.DialogResult.OK) = False _
            Or salvaFile.FileName = String.Empty Then
                Exit Sub
            End If

            CurrentCommand = StringTable.bst(-1927854380)
            dtEspor = QueryTable(CurrentCommand)

            Dim idcop As String = StringTable.bst(-1927810480)
            Dim idope As String = Messages(1744) + StringTable.bst(-1927810458)
            If WriteDataTableToFile(salvaFile.FileName, dtEspor, idcop, idope) Then
                MsgBox(Messages(1709))
            Else
                MsgBox(Messages(1744) + StringTable.bst(-1927810458))
            End If
        End If

    End Sub

    Private Sub CoordinateButton_MouseMove(ByVal mittente As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CoordinateButton.MouseMove
        Dim pulsante As Short = e.Button \ &H100000
        Dim tastocontrol As Short = Control.ModifierKeys \ &H10000
        CoordinateButton.BackColor = ColorTranslator.FromOle(&HE6E0B0)
    End Sub

    ''' <summary>
    ''' ClearButton_Click runs one command and then reloads the grid with row 0 selected, so the
    ''' checkboxes show the updated state.
    ''' </summary>
    Private Sub ClearButton_Click(ByVal mittente As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        CurrentCommand = StringTable.bst(-1928176842)
        ExecuteCommand(CurrentCommand)
        Dim dicx As Short = 0
        CaricaGriglia(dicx)
    End Sub

    ''' <summary>
    ''' The highlight works as on the other buttons; the form's MouseMove restores white.
    ''' </summary>
    Private Sub ClearButton_MouseMove(ByVal mittente As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClearButton.MouseMove
        Dim pulsante As Short = e.Button \ &H100000
        Dim tastocontrol As Short = Control.ModifierKeys \ &H10000
        ClearButton.BackColor = ColorTranslator.FromOle(&HE6E0B0)
    End Sub

    ''' <summary>
    ''' RestoreButton_Click always drops the working table first. Further restore commands run only
    ''' when DialogFlag is True and the table that OkPreparazione points to exists. The form then
    ''' closes with Progress 3.
    ''' </summary>
    Private Sub RestoreButton_Click(ByVal mittente As System.Object, ByVal e As System.EventArgs) Handles RestoreButton.Click
        DropTable(stato_oldsc)
        Dim running As Short
        Dim OldSc As String
        If DialogFlag Then
            If OkPreparazione Then
                ' When OkPreparazione is True, one table is dropped and recreated by a command,
                ' but only if the checked table exists.
                OldSc = StringTable.bst(-1927850622)
                If TableExists(OldSc) Then
                    running = 1
                End If
                If running = 1 Then
                    OldSc = StringTable.bst(-1927850512)
                    DropTable(OldSc)
                    CurrentCommand = StringTable.bst(-1927857291)
                    ExecuteCommand(CurrentCommand)
                End If
            Else
                ' When OkPreparazione is False, a different table is checked and a single command
                ' is run if it exists.
                OldSc = StringTable.bst(-1927850594)
                If TableExists(OldSc) Then
                    running = 1
                End If
                If running = 1 Then
                    CurrentCommand = StringTable.bst(-1927857354)
                    ExecuteCommand(CurrentCommand)
                End If
            End If
        End If
        DataTools.Progress = 3
        Me.Close()
    End Sub

    Private Sub RestoreButton_MouseMove(ByVal mittente As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RestoreButton.MouseMove
        Dim pulsante As Short = e.Button \ &H100000
        Dim tastocontrol As Short = Control.ModifierKeys \ &H10000
        RestoreButton.BackColor = ColorTranslator.FromOle(&HE6E0B0)
    End Sub

    ''' <summary>
    ''' Exit reuses the restore path, so leaving the form does the same cleanup and sets Progress to
    ''' 3.
    ''' </summary>
    Private Sub ExitButton_Click(ByVal mittente As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        RestoreButton_Click(RestoreButton, New System.EventArgs())
    End Sub

    Private Sub MainForm4_FormClosed(ByVal mittente As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()    'CANCELLA LA FORM E LE RIMUOVE LE RISORSE DI SISTEMA
    End Sub

    Private Sub MainForm4_FormClosing(ByVal mittente As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    ''' <summary>
    ''' MainForm4_Load picks the working table name, fills the captions from Messages, and builds a
    ''' reference table from a mode-specific query. It then prepares the working tables and fills
    ''' the grid.
    ''' </summary>
    Private Sub MainForm4_Load(ByVal mittente As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim apriLista As Short
        Dim tbNref As DataTable
        Dim tabella As String
        Dim tbTNIR As DataTable
        Dim dif As DataRow
        Dim posi As Integer
        Dim nomeTabella As String

        ' stato_oldsc has to be set here first, because the later command and CaricaGriglia's
        ' callers depend on it.
        If DialogFlag = False Then
            stato_oldsc = StringTable.bst(-1927850051)
        Else
            stato_oldsc = StringTable.bst(-1927850512)
        End If

        Text = Messages(1101) : ToolTips.SetToolTip(RestoreButton, Messages(171)) : ToolTips.SetToolTip(AnalyzeButton, Messages(180))

        AnalyzeButton.Text = Messages(181) : ClearButton.Text = Messages(227)

        InstructionsLabel.Text = Messages(1470)

        ToolTips.SetToolTip(ClearButton, Messages(428))
        RestoreButton.Text = Messages(438)
        ToolTips.SetToolTip(ExitButton, Messages(439))
        CoordinateButton.Text = UCase(Messages(1375))

        ToolTips.SetToolTip(CoordinateButton, Messages(906))

        Cursor.Current = Cursors.WaitCursor
        ' DialogFlag takes priority over DialogMode. Modes 1, 3, 8 and 10 share one query, and
        ' modes 77 and 78 put language codes into theirs. A mode not listed here leaves
        ' CurrentCommand holding its previous text.
        If DialogFlag = True Then
            CurrentCommand = StringTable.bst(-1928177439)
        Else
            Select Case DialogMode
                Case 1
                    CurrentCommand = StringTable.bst(-1928177655)
                Case 3
                    CurrentCommand = StringTable.bst(-1928177655)
                Case 2
                    CurrentCommand = StringTable.bst(-1928177191)
                Case 4
                    CurrentCommand = StringTable.bst(-1928177218)
                Case 8
                    CurrentCommand = StringTable.bst(-1928177655)
                Case 21
                    CurrentCommand = StringTable.bst(-1928177398)
                Case 22
                    CurrentCommand = StringTable.bst(-1928175968)
                Case 10
                    CurrentCommand = StringTable.bst(-1928177655)
                Case 13
                    CurrentCommand = StringTable.bst(-1928175666)
                Case 14
                    CurrentCommand = StringTable.bst(-1928175765)
                Case 15
                    CurrentCommand = StringTable.bst(-1928176394)
                Case 51
                    CurrentCommand = StringTable.bst(-1928176525)
                Case 77
                    CurrentCommand = StringTable.bst(-1928176593) & LanguageCodes(4) & StringTable.bst(-1928176159)
                Case 78
                    CurrentCommand = StringTable.bst(-1928176135) & LanguageCodes(4) & StringTable.bst(-1928176201) & LanguageCodes(5) & StringTable.bst(-1928176159)
            End Select
        End If

        ' DatiSuDb overrides every query chosen above.
        If DatiSuDb Then
            CurrentCommand = StringTable.bst(-1928176311)
        End If
        tbTNIR = QueryTable(CurrentCommand)
        ' The reference table is dropped and recreated before the new rows are saved into it.
        nomeTabella = StringTable.bst(-1927998816)
        DropTable(nomeTabella)
        CurrentCommand = StringTable.bst(-1928176377)
        ExecuteCommand(CurrentCommand)
        ' tbNref has three columns. The first comes from column 0 of the query, the second is a
        ' number chosen by mode, and the third always starts at 0.
        tbNref = New DataTable
        tbNref.Columns.Add(StringTable.bst(-1927923582))
        tbNref.Columns.Add(StringTable.bst(-1927832923))
        tbNref.Columns.Add(StringTable.bst(-1928183093))
        For XPos = 0 To tbTNIR.Rows.Count - 1
            dif = tbNref.NewRow
            dif(StringTable.bst(-1927923582)) = tbTNIR.Rows(XPos).Item(0)
            ' Numbering depends on the mode. With DialogFlag, mode 51 or DatiSuDb, three rows get
            ' 1, 2 and 3. Modes 77 and 78 get 0. Any other mode takes the query's column 1.
            If DialogFlag Or DialogMode = 51 Or DatiSuDb Then
                dif(StringTable.bst(-1927832923)) = XPos + 1
            Else
                If DialogMode = 77 Or DialogMode = 78 Then
                    dif(StringTable.bst(-1927832923)) = 0
                Else
                    dif(StringTable.bst(-1927832923)) = tbTNIR.Rows(XPos).Item(1)
                End If
            End If
            dif(StringTable.bst(-1928183093)) = 0
            tbNref.Rows.Add(dif)
        Next

        tabella = StringTable.bst(-1927998816)
        ' SaveTable writes tbNref under the same name that was dropped and recreated above.
        SaveTable(tbNref, tabella)

        ' When DialogFlag is False, mode 51 creates its table only if it is missing, which keeps
        ' earlier selections. Every other mode drops and recreates it. When DialogFlag is True,
        ' nothing is done here.
        If DialogFlag = False Then
            If DialogMode = 51 Then
                posi = 0
                nomeTabella = StringTable.bst(-1927850051)
                If Not TableExists(nomeTabella) Then
                    CurrentCommand = StringTable.bst(-1928183073)
                    ExecuteCommand(CurrentCommand)
                End If
            Else
                nomeTabella = StringTable.bst(-1927850051)
                DropTable(nomeTabella)
                CurrentCommand = StringTable.bst(-1928183207)
                ExecuteCommand(CurrentCommand)
            End If
        End If

        ' This command names the working table twice, so it acts on whichever table stato_oldsc
        ' selected.
        CurrentCommand = StringTable.bst(-1928182906) & stato_oldsc & StringTable.bst(-1928182856) & stato_oldsc & StringTable.bst(-1928182923)
        ExecuteCommand(CurrentCommand)

        ' apriLista keeps its default of 0, so the first grid row is selected.
        CaricaGriglia(apriLista)

        If IsDemoMode Then
            ApplyTheme(Me, ThemeBackColor, ThemeForeColor)
        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' CaricaGriglia rebuilds the grid from a query that depends on DialogFlag. It adds a checkbox
    ''' column, ticks rows whose flag is 1, and selects row riga, which must be a valid row index.
    ''' </summary>
    Private Sub CaricaGriglia(ByRef riga As Short)
        Dim colonnaScelta As DataGridViewCheckBoxColumn
        Dim tbDati As DataTable
        Dim i As Integer

        If DialogFlag Then
            CurrentCommand = StringTable.bst(-1928182917)
        Else
            CurrentCommand = StringTable.bst(-1928182977)
        End If
        tbDati = QueryTable(CurrentCommand)
        ' In AnalysisMode 3 with fewer than two rows, only a message is shown and ProssimoPasso is
        ' set to 53. The grid keeps its previous contents.
        If AnalysisMode = 3 And tbDati.Rows.Count < 2 Then
            MsgBox(StringTable.bst(-1927882090))
            ProssimoPasso = 53
        Else
            ' The old binding, rows and columns are cleared first. The unbound checkbox column is
            ' then added before the data is bound, so it stays at index 0 and the bound columns
            ' start at index 1.
            DataGrid.DataSource = Nothing
            DataGrid.Rows.Clear()
            DataGrid.Columns.Clear()
            colonnaScelta = New DataGridViewCheckBoxColumn()
            DataGrid.Columns.Add(colonnaScelta)
            colonnaScelta.HeaderText = String.Empty
            colonnaScelta.Name = StringTable.bst(-1928183556)
            DataGrid.Columns(0).Resizable = DataGridViewTriState.False
            DataGrid.DataSource = tbDati
            ' Grid cell 3 is the query's third column. A value of 1 marks the row as already
            ' selected, so its checkbox is ticked.
            For i = 0 To DataGrid.Rows.Count - 1
                If DataGrid.Rows(i).Cells(3).Value = 1 Then
                    DataGrid.Rows(i).Cells(0).Value = True
                End If
            Next
            ' Only the checkbox and the first data column stay visible. The second and third data
            ' columns are hidden.
            DataGrid.Columns(0).Visible = True
            DataGrid.Columns(1).Visible = True
            DataGrid.Columns(2).Visible = False
            DataGrid.Columns(3).Visible = False
            ' The widths are percentages of the grid width. For example, a 600-pixel grid gives 30
            ' pixels for the checkbox column and 480 for the data column.
            DataGrid.Columns(0).Width = CInt(DataGrid.Width * 5 / 100)
            DataGrid.Columns(1).Width = CInt(DataGrid.Width * 80 / 100)
            DataGrid.Refresh()
            DataGrid.Rows(riga).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Moving over the form itself resets all four buttons to white, which ends any highlight set
    ''' by a button's MouseMove.
    ''' </summary>
    Private Sub MainForm4_MouseMove(ByVal mitten As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Dim pulsante As Short = e.Button \ &H100000
        Dim tastocontrol As Short = Control.ModifierKeys \ &H10000
        AnalyzeButton.BackColor = ColorTranslator.FromOle(&HFFFFFF)
        CoordinateButton.BackColor = ColorTranslator.FromOle(&HFFFFFF)
        ClearButton.BackColor = ColorTranslator.FromOle(&HFFFFFF)
        RestoreButton.BackColor = ColorTranslator.FromOle(&HFFFFFF)
    End Sub

    ''' <summary>
    ''' After a sort, the grid is rebuilt from the query and row 0 is selected, so the ticks are
    ''' re-read from the data.
    ''' </summary>
    Private Sub DoSorting(ByVal mitten As Object, ByVal elf As EventArgs) Handles DataGrid.Sorted
        Dim eh1 As Short
        eh1 = 0
        CaricaGriglia(eh1)
    End Sub

    ''' <summary>
    ''' Schedazione runs when a grid cell's content is clicked. Only checkbox clicks matter: they
    ''' store the row's new state through two commands, one on the row's key and one on the working
    ''' table.
    ''' </summary>
    Private Sub Schedazione(ByVal mittente As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid.CellContentClick
        Dim eh As Short
        Dim weq As String

        ' Header clicks report a negative row index and are ignored.
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        If e.ColumnIndex = 0 Then
            ' weq is the text of the first visible data column, and it is joined directly into the
            ' command strings below.
            weq = DataGrid.Rows(e.RowIndex).Cells(1).Value

            ' EditedFormattedValue gives the checkbox state that this click produced. Value still
            ' holds the state from before the click, because the edit has not been committed yet.
            If DataGrid.Rows(e.RowIndex).Cells(0).EditedFormattedValue = True Then

                ' When the box is ticked, one command updates the row by weq and a second writes
                ' it into the working table.
                CurrentCommand = StringTable.bst(-1928183674) + weq + StringTable.bst(-1927837004)
                ExecuteCommand(CurrentCommand)

                CurrentCommand = StringTable.bst(-1928179444) & stato_oldsc & StringTable.bst(-1928183722) & weq & StringTable.bst(-1927866227)
                ExecuteCommand(CurrentCommand)

            Else

                ' When the box is cleared, a matching pair of commands is run on the same row and
                ' the same working table.
                CurrentCommand = StringTable.bst(-1928183704) + weq + StringTable.bst(-1927837004)
                ExecuteCommand(CurrentCommand)

                CurrentCommand = StringTable.bst(-1928174128) & stato_oldsc & StringTable.bst(-1928183752) & weq & StringTable.bst(-1927866227)
                ExecuteCommand(CurrentCommand)

            End If
            eh = e.RowIndex
        End If

    End Sub
End Class
