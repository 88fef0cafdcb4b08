' Works out, as the import form loads, whether a new document is added to the first workspace,
' loaded as a second file or replaces what is there, then runs the matching table steps and clears
' the work tables. One of two near-parallel branches runs, picked by DataTools.UseLegacyConfig:
' the first probes the table named by Paths(1), the second its own table. Each branch runs the
' same steps in order: probe the table, ask the user in save mode, set DataTools.ImportCode, run a
' Select Case on it, then drop a long list of work tables. State passes through shared DataTools
' fields such as CurrentCommand, ProbeSize, ImportCode, dpb and dpo, and each command text is
' written into CurrentCommand just before it is executed or queried. The ProgressForm default
' instance serves both as a three-choice prompt and as a busy indicator.
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the form loads. It checks what is already in workspace 1, sets
    ''' DataTools.ImportCode to add (1), second file (2) or replace (3), runs the matching steps,
    ''' clears the work tables, sets ImportCode to 2222 and closes the form. Each Exit Sub below
    ''' skips the final cursor reset, the 2222 and Me.Close, so the form stays open and ImportCode
    ''' keeps whatever value it had at that point.
    ''' OnFormLoad calls it after the session set-up (RefreshScreen), which fills Paths.
    ''' </summary>
    Private Sub OnFormLoad2(ByVal sender As Object, _
                            ByVal e As System.EventArgs)
        '
        '  Wizard001 :  WORKSPACE 1, documents
        '
        DataTools.dpy = 0

        ' xu holds one table name at a time. It is set again right before each TableExists or
        ' DropTable call that uses it, so no value carries over from one step to the next.
        Dim xu As String
        ' a holds the MsgBox answer as a Short and is compared with MsgBoxResult values, where Yes
        ' is 6, No is 7 and Cancel is 2.
        Dim a As Short


        ' This branch works on the table named by Paths(1). The Else branch further down repeats
        ' the same probe, prompt, Select Case and cleanup on a different table whose name comes
        ' from StringTable.
        If DataTools.UseLegacyConfig = False Then ' non sono in Corpus Select
            '
            '    Verifica cosa c'è in WORKSPACE 1
            '
            Dim c As Short = 0
            ' c starts as 1 only when the table exists. The row count below can still turn it back
            ' to 0.
            If DataTools.TableExists(Paths(1)) Then c = 1

            '  c=1 : D.B. aperto
            If c = 1 Then
                ' The caption of the first column of this result decides which of the two counting
                ' commands runs. The table can therefore come in two layouts, and each layout
                ' needs its own count.
                DataTools.CurrentCommand = StringTable.bst(-1928021504)
                Dim sp101t As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                Dim ColName1 As String = sp101t.Columns(0).Caption

                '  distinguo tra peep e chunk
                If ColName1 = StringTable.bst(-1927842226) Then
                    DataTools.CurrentCommand = StringTable.bst(-1928117618)
                Else                                ' tutto il resto, compreso (chunk)
                    DataTools.CurrentCommand = StringTable.bst(-1928117649)
                End If
                '
                DataTools.ProbeSize = 0
                '
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                Dim r1 As Integer = DataTools.ProbeSize

                ' Worked cases: a missing table gives c = 0, a count of 0 or 1 keeps c = 1, and a
                ' count of 5 gives c = 0. So c = 1 only for an existing table holding at most one
                ' item.
                If r1 > 1 Then c = 0  '  D.B. aperto, ma contiene + di 1 documento/file/capitolo/..

            End If

            ' In save mode, c = 0 leads to the three-choice dialog and c = 1 leads to a message
            ' box about the loaded document. With save mode off, the Else at the end of this block
            ' fixes the choice to add.
            If DataTools.dsv Then   '  Save Mode ON
                ' c = 0 : D.B. con un documento: se già aperto lo chiudo e richiamo
                If c = 0 Then

                    ' The upper-cased message is placed between two StringTable pieces inside
                    ' TextLine1 of the prompt.
                    Dim name As String = UCase(DataTools.Messages(1625))
                    ' The form is closed first, so a busy view still shown from an earlier step is
                    ' taken down before the prompt texts are set.
                    My.Forms.ProgressForm.Close()
                    My.Forms.ProgressForm.Text = DataTools.Messages(1053)
                    My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(119) & StringTable.bst(-1927855088) & name & StringTable.bst(-1927847559)
                    My.Forms.ProgressForm.TextLine2.Text = DataTools.Messages(117)
                    My.Forms.ProgressForm.TextLine3.Text = DataTools.Messages(112)
                    My.Forms.ProgressForm.Choice1.Text = DataTools.Messages(907)
                    My.Forms.ProgressForm.Choice2.Text = DataTools.Messages(878)

                    ' Together with the Visible settings below, this makes the form a prompt with
                    ' three text lines and three choices. The OK button and busy bar are hidden.
                    My.Forms.ProgressForm.Choice3.Text = UCase(DataTools.Messages(439))
                    My.Forms.ProgressForm.TextLine3.Visible = True
                    My.Forms.ProgressForm.TextLine1.Visible = True
                    My.Forms.ProgressForm.TextLine2.Visible = True
                    My.Forms.ProgressForm.Choice1.Visible = True
                    My.Forms.ProgressForm.Choice2.Visible = True
                    My.Forms.ProgressForm.Choice3.Visible = True
                    My.Forms.ProgressForm.OkChoice.Visible = False
                    My.Forms.ProgressForm.BusyBar.Visible = False

                    ' ShowDialog blocks until the prompt closes. ImportCode and Progress are read
                    ' only after it returns, so their values at that moment pick the path below.
                    My.Forms.ProgressForm.ShowDialog()


                    My.Forms.ProgressForm.Close()
                    '
                    If DataTools.ImportCode = 3 And DataTools.Progress = 1414 Then 'gallefen-plus
                        '
                        '  Crea il contenuto della colonna --> sp101.c_indice
                        Call BuildChapterIndex()
                        '
                        Exit Sub   '  ESCI
                    End If
                    '
                    If DataTools.ImportCode = 3 Then  ' ==>  cancella e carica di nuovo
                        ' DefaultButton2 makes No the preselected answer. Str puts a leading space
                        ' before a non-negative number, so dpb = 4 appears in the text as " 4".
                        a = MsgBox(DataTools.Messages(293) & StringTable.bst(-1927846952) & DataTools.Messages(626) & _
                                   Str(DataTools.dpb) & DataTools.Messages(127), _
                                   MsgBoxStyle.YesNo + _
                                   MsgBoxStyle.Question + _
                                   MsgBoxStyle.DefaultButton2)
                        ' On No the workspace is left as it was and the form stays open.
                        If a = MsgBoxResult.No Then Exit Sub   ' voleva solo vedere se era aperto un database
                        '
                        '  Cancella contenuti di tutte le precedenti elaborazioni
                        '
                        xu = StringTable.bst(-1928010830)
                        ' The drop happens before OnCloseClick, and ImportCode is set to 3 again
                        ' just before the call, so OnCloseClick runs with 3 in ImportCode.
                        DataTools.DropTable(xu)       '  Clear del Workspace Previous Data
                        '
                        DataTools.ImportCode = 3
                        ' The sub leaves right after this call. The Select Case, the work-table
                        ' cleanup and the final close are all skipped on this path.
                        Call OnCloseClick()      '   Full Tables
                        '
                        Exit Sub
                    End If
                    '
                    '   conferma
                    Cursor.Current = Cursors.WaitCursor
                    My.Forms.ProgressForm.Text = DataTools.Messages(1053)
                    My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(422)
                    My.Forms.ProgressForm.TextLine2.Text = UCase(DataTools.Messages(219))
                    My.Forms.ProgressForm.TextLine1.Visible = True
                    My.Forms.ProgressForm.TextLine2.Visible = True
                    My.Forms.ProgressForm.TextLine3.Visible = False
                    My.Forms.ProgressForm.Choice1.Visible = False
                    My.Forms.ProgressForm.Choice2.Visible = False
                    My.Forms.ProgressForm.Choice3.Visible = False
                    My.Forms.ProgressForm.OkChoice.Visible = False
                    My.Forms.ProgressForm.BusyBar.Visible = True
                    ' The form is now a busy view: two text lines, no choices and a visible
                    ' BusyBar. Show is non-modal, so the code goes on at once. Refresh paints the
                    ' form now, because the table steps that follow keep the UI thread busy. A
                    ' dialog result other than 3 arrives here and goes on to the Select Case.
                    My.Forms.ProgressForm.Show()
                    My.Forms.ProgressForm.Refresh()
                    '

                Else  '    c=1 :   c'è già un documento caricato nel WORKSPACE

                    ' With Progress 1414 the box offers only Yes and No. There is no early exit,
                    ' so the drop below always runs on this path.
                    If DataTools.Progress = 1414 Then '  gallefen-plus

                        a = MsgBox(DataTools.Messages(1211) & Str(DataTools.dpb) & StringTable.bst(-1928117302) & _
                                   DataTools.Messages(207) & StringTable.bst(-1927843940) & _
                                   DataTools.Messages(572), _
                                   MsgBoxStyle.YesNo + _
                                   MsgBoxStyle.Question, _
                                   Nothing)

                    Else

                        ' OkCancel (1) plus AbortRetryIgnore (2) adds up to 3, the value of
                        ' YesNoCancel, so this box shows Yes, No and Cancel. Only Cancel returns
                        ' before anything is changed.
                        a = MsgBox(DataTools.Messages(1211) & Str(DataTools.dpb) & StringTable.bst(-1928117302) & _
                                   DataTools.Messages(207) & StringTable.bst(-1927843940) & _
                                   DataTools.Messages(572), _
                                   MsgBoxStyle.OkCancel + _
                                   MsgBoxStyle.AbortRetryIgnore + _
                                   MsgBoxStyle.Question, _
                                   Nothing)
                        ' Nothing has been cleared yet when this exits.
                        If a = MsgBoxResult.Cancel Then Exit Sub
                        ' e=6 :  si', ' e=7 :   no, cancel  fine
                    End If
                    'NB:  dqk=.F.

                    '  rimuove tutti i dati dalle tabelle di  WORKSPACE 1
                    xu = StringTable.bst(-1928010830)
                    ' This runs for both Yes and No. Yes then sets ImportCode to 1, and No sets it
                    ' to 3.
                    DataTools.DropTable(xu)       '  Clear del Workspace Previous Data
                    '
                    If a = MsgBoxResult.Yes Then
                        ' Any other result than Yes falls through to 3.
                        DataTools.ImportCode = 1  '  dovevi solo aggiungere

                    Else

                        DataTools.ImportCode = 3  '  dovevi cancellare e aggiungere

                    End If
                End If
            Else

                ' With save mode off there is no prompt and nothing is dropped. Every load takes
                ' the add path.
                DataTools.ImportCode = 1  '  devi caricare un documento
            End If
            ' fine controllo se sp101 è vuota
            '*******************************************************************

            ' ****************************************************************
            '               WORKSPACE 1,  aggiunta nuovo file
            ' ****************************************************************
            Dim d As Short = 0
            ' The table is checked again here rather than reusing c, because tables may have been
            ' dropped since the first probe and c was also reset by the count rule. d = 0 means
            ' the catalogue is built from scratch.
            If DataTools.TableExists(Paths(1)) Then d = 1

            '  d=0 : non esiste il catalogo
            If d = 0 Then   '  creo il catalogo
                '
                Dim name01 As Short = DataTools.dpb   '  file number for double input
                '
                DataTools.CurrentCommand = StringTable.bst(-1928117273)
                ' This command runs only when the catalogue is absent, and always before the
                ' generated rows are saved.
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                '  Riempio DataTable csv  per la costruzione di uno standard catalogo
                '  sono : CaseName , ItemName

                Dim csv As New DataTable
                ' Both columns receive the same generated text in every row.
                csv.Columns.Add(StringTable.bst(-1927820605)) ' nomi dei file (Case Name)
                csv.Columns.Add(StringTable.bst(-1927840578)) ' nomi dei file (name item)

                Dim S As String
                ' The loop makes one row per file, from 1 to dpb. If dpb is 0, the loop is skipped
                ' and an empty catalogue is saved. _currentIndex is a class-level field, not a
                ' local.
                For _currentIndex = 1 To DataTools.dpb
                    S = Nothing
                    ' Index 7 gives S = prefix & "7", while index 12 gives "12" with no prefix.
                    ' Only numbers below 10 get the extra StringTable piece in front. Str(7) is "
                    ' 7", and Trim removes the space.
                    If _currentIndex < 10 Then
                        S = StringTable.bst(-1927862557) & Format(Trim(Str(_currentIndex)))
                    Else
                        S = Format(Trim(Str(_currentIndex)))
                    End If
                    Dim addrow = csv.NewRow

                    ' Each cell is a common StringTable prefix followed by S. So row n carries the
                    ' same text in both columns, and the value grows with n.
                    addrow(StringTable.bst(-1927820605)) = StringTable.bst(-1927923032) & S
                    addrow(StringTable.bst(-1927840578)) = StringTable.bst(-1927923032) & S
                    csv.Rows.Add(addrow)
                Next
                '
                '  creo sp100: standard catalogo
                '
                DataTools.doi = StringTable.bst(-1927926511)

                ' doi is set just above because SaveTable takes it as the target table name for
                ' csv.
                DataTools.SaveTable(csv, DataTools.doi)

            End If    '  esiste già il file  sp100 per i titoli dei documenti

            '   ************************************************************
            '   Costruisce -> table sp101   ( capitolo:documento )
            '                  table sp102
            '   ************************************************************
            '
            Cursor.Current = Cursors.WaitCursor
            ' Only 1, 2 and 3 have cases. Any other value in ImportCode goes straight to the
            ' cleanup after End Select.
            Select Case DataTools.ImportCode

                Case 1
                    '
                    My.Forms.ProgressForm.Close()
                    '
                    If DataTools.dsv = True Then
                        ' The message joins three Messages entries with two StringTable
                        ' separators, and it is shown only in save mode.
                        Dim msg As String = DataTools.Messages(415) & StringTable.bst(-1928117324) & _
                                            DataTools.Messages(1438) & StringTable.bst(-1927807222) & _
                                            DataTools.Messages(166)
                        MsgBox(msg)
                    End If
                    '
                    DataTools.ImportCode = 45        '  Insertion crea sp101 e i titoli d'uso di utente
                    DataTools.ImportCode = 0
                    '
                    '  TITOLI DEI CAPITOLI
                    '
                    DataTools.CurrentCommand = StringTable.bst(-1928117426)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    '
                    If DataTools.OptionValues(13) = 3 Then

                        Dim d5 As Short = 0
                        '
                        xu = StringTable.bst(-1927926454)
                        If DataTools.TableExists(xu) Then d5 = 1
                        '
                        If d5 <> 1 Then
                            '
                            DataTools.CurrentCommand = StringTable.bst(-1928021241)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            '
                            DataTools.CurrentCommand = StringTable.bst(-1928021792)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If


                    Else
                        '
                        '  correla nomefile a c_titolo e c_indice (n_num)
                        '
                        DataTools.CurrentCommand = StringTable.bst(-1928021851) & Trim(Str(DataTools.dpb)) & StringTable.bst(-1928021933)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        '
                        xu = StringTable.bst(-1927840667)
                        DataTools.DropTable(xu)
                        '
                        DataTools.CurrentCommand = StringTable.bst(-1928021972)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        '
                        xu = StringTable.bst(-1928021617)
                        DataTools.DropTable(xu)
                        '
                        Dim d1 As Short = 0
                        '
                        xu = StringTable.bst(-1927926454)
                        If DataTools.TableExists(xu) Then d1 = 1
                        '
                        If d1 = 0 Then
                            '
                            DataTools.CurrentCommand = StringTable.bst(-1928021241)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            '
                            DataTools.CurrentCommand = StringTable.bst(-1928021792)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If
                    End If   '  If OptionValues(13) = 3 Then , No GalleFen-Plus

                    ' The cursor returns to the default here. The rest of Case 1 runs without the
                    ' wait cursor.
                    Cursor.Current = Cursors.Default
                    '
                    xu = StringTable.bst(-1928022924)
                    ' This name is dropped here and again after the rename steps below, so each
                    ' group of commands starts without that table.
                    DataTools.DropTable(xu)
                    '
                    ' ***************************************************************
                    ' costruisce la tabella sp102
                    ' ***************************************************************
                    '
                    DataTools.CurrentCommand = StringTable.bst(-1928117460) & Trim(Str(DataTools.dpb)) & _
                             StringTable.bst(-1928118123) & Trim(Str(DataTools.dpb)) & _
                             StringTable.bst(-1928118168)
                    '
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    '
                    DataTools.CurrentCommand = StringTable.bst(-1928021504)
                    ' Column names are compared here, not captions. When the first name is not the
                    ' catalogue's standard name, both columns are renamed to the two names used
                    ' when the catalogue was built above. Later commands can then rely on those
                    ' names.
                    Dim sp100 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                    '
                    Dim ColName1, ColName2 As String
                    ColName1 = sp100.Columns(0).ColumnName
                    ColName2 = sp100.Columns(1).ColumnName
                    '
                    If ColName1 <> StringTable.bst(-1927820605) Then
                        '
                        Dim name100a As String = StringTable.bst(-1927820605)
                        Dim name100b As String = StringTable.bst(-1927840578)
                        '
                        DataTools.CurrentCommand = StringTable.bst(-1928117788) & ColName1 & StringTable.bst(-1928117884) & name100a & StringTable.bst(-1928117880)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.bst(-1928117788) & ColName2 & StringTable.bst(-1928117884) & name100b & StringTable.bst(-1928117880)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    End If
                    '
                    DataTools.CurrentCommand = StringTable.bst(-1928117862)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    '
                    xu = StringTable.bst(-1927926439)
                    DataTools.DropTable(xu)
                    '
                    DataTools.CurrentCommand = StringTable.bst(-1928021323)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    '
                    xu = StringTable.bst(-1928022924)
                    DataTools.DropTable(xu)
                    '
                    DataTools.CurrentCommand = StringTable.bst(-1928021504)
                    ' xt01 is read with the same command as the probe at the top. Column 1 of its
                    ' rows supplies document names, and its row count r1 drives both the column
                    ' renaming and the command built below. The rows stay in memory after any
                    ' later drop.
                    Dim xt01 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                    '
                    '  Da size xt01 (pre-sp102) riga(i, 1), name document
                    '
                    Dim r1 As Integer = xt01.Rows.Count
                    '
                    DataTools.CurrentCommand = StringTable.bst(-1928116534)
                    Dim sp102t As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                    '
                    '  Rinomina colonne di sp102
                    '
                    Dim col As Integer
                    ' Column 0 keeps its name, and column col takes the text in row col - 1,
                    ' column 1, of xt01. For 4 columns, columns 1, 2 and 3 get the names from rows
                    ' 0, 1 and 2. xt01 therefore needs at least Columns.Count - 1 rows.
                    For col = 1 To sp102t.Columns.Count - 1
                        sp102t.Columns(col).ColumnName = xt01.Rows(col - 1)(1)
                    Next
                    '
                    xu = StringTable.bst(-1927926415) ' cancella tabella xt01 ( di appoggio )
                    ' The name dropped here is the same one that SaveTable writes sp102t to below.
                    ' That table is replaced by the in-memory copy with renamed columns.
                    DataTools.DropTable(xu)
                    '
                    DataTools.CurrentCommand = StringTable.bst(-1928021081)
                    '
                    For _currentIndex = 0 To r1 - 2
                        DataTools.CurrentCommand &= StringTable.bst(-1927861861) & xt01.Rows(_currentIndex)(1) & StringTable.bst(-1928021140)
                    Next _currentIndex
                    '
                    _currentIndex = r1 - 1           '  ultima volta NO COMMA
                    ' After this line the shared field _currentIndex stays at r1 - 1.
                    DataTools.CurrentCommand &= StringTable.bst(-1927861861) & xt01.Rows(_currentIndex)(1) & StringTable.bst(-1928021134)
                    '
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    '
                    DataTools.SaveTable(sp102t, StringTable.bst(-1927926415))  ' S T A M P A    T A B E L L A  sp102
                    '
                    Exit Select


                Case 2
                    Cursor.Current = Cursors.Default
                    '
                    DataTools.ImportCode = 27
                    DataTools.dpo = 1  ' caricato il secondo
                    '
                    My.Forms.ProgressForm.Close()
                    DataTools.LanguageCodes(9) = StringTable.bst(-1928116590)
                    Call GenerateReport()  ' Workspace 2  per il caricamento tabella LEMMATIZZATA
                    '
                    DataTools.ImportCode = 0
                    '
                    Exit Select

                Case 3
                    '
                    xu = StringTable.bst(-1927926454)
                    ' Case 3 drops seven tables, Paths(1) among them, so the next probe of
                    ' Paths(1) finds it missing.
                    DataTools.DropTable(xu)

                    xu = StringTable.bst(-1927926439)
                    DataTools.DropTable(xu)

                    xu = StringTable.bst(-1927845828)
                    DataTools.DropTable(xu)

                    xu = StringTable.bst(-1927926415)
                    DataTools.DropTable(xu)

                    DataTools.DropTable(Paths(1))

                    xu = StringTable.bst(-1927926606)
                    DataTools.DropTable(xu)

                    xu = StringTable.bst(-1927869218)
                    DataTools.DropTable(xu)
                    Exit Select

            End Select

            '  cancella le tabelle di lavoro
            '   ATT., al momento non cancello le tabelle 'add' , sp100, sp101, sp102
            '   servono per un eventuale aggiunta di documenti al primo documento caricato
            My.Forms.ProgressForm.Close()

            xu = StringTable.bst(-1927850051)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928116571)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928011000)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927840667)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850723)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928067545)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928068063)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928067993)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928068096)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928011218)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850710)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928116555)
            DataTools.DropTable(xu)

            DataTools.CurrentCommand = StringTable.bst(-1928116670)
            Dim dt1 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' The two commands run only when the result has exactly 7 columns. Any other count
            ' skips them.
            If dt1.Columns.Count = 7 Then  '  eliminare campo
                '
                DataTools.CurrentCommand = StringTable.bst(-1928116730)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                '
                DataTools.CurrentCommand = StringTable.bst(-1928116680)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If

            ' The second part of the cleanup continues after the column check, with more
            ' single-table drops.
            xu = StringTable.bst(-1927842126)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850665)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850656)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927942787)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927998975)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927840474)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850512)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850622)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850594)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928116237)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928116343)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927840302)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927869201)
            DataTools.DropTable(xu)

            ' This is the last drop in this branch. The cursor is then reset before the shared
            ' closing steps after End If.
            xu = StringTable.bst(-1927869256)
            DataTools.DropTable(xu)
            '

            Cursor.Current = Cursors.Default
            '
        Else    '  DOPPIO INPUT
            '
            '    Due impostazioni possibili:
            '     Primo inserimento .. poi addizioni
            '     Primo e secondi documenti insieme
            '
            ' **************************************************************************
            '
            '   Verifica contenuto workspace 1  tabella sp200
            '
            ' **************************************************************************
            Dim c As Short = 0
            ' This is the same probe as in the first branch, but on the table whose name is set
            ' here. c = 1 only when this table exists and its count below is at most 1.
            xu = StringTable.bst(-1928055731)
            If DataTools.TableExists(xu) Then c = 1

            '  c=1 : D.B. già aperto
            If c = 1 Then

                DataTools.CurrentCommand = StringTable.bst(-1928031271)
                Dim sp200t As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                ' As in the first branch, the caption of the first column picks which of the two
                ' counting commands runs.
                Dim ColName1 As String = sp200t.Columns(0).Caption


                '   verifico se tab è di solo titolo oppure titolo:file
                If ColName1 = StringTable.bst(-1927842226) Then
                    '
                    DataTools.CurrentCommand = StringTable.bst(-1928116325)

                Else  '  tutto il resto, compreso (chunk)

                    DataTools.CurrentCommand = StringTable.bst(-1928116478)
                    '
                End If
                '
                DataTools.ProbeSize = 0

                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ProbeSize)

                Dim r1 As Integer = DataTools.ProbeSize


                ' A count above 1 resets c to 0, so more than one document leads to the
                ' three-choice dialog in save mode.
                If r1 > 1 Then c = 0  '  D.B. aperto, ma contiene + di 1 documento

            End If   ' --------->  esiste sp200 e contiene un solo titolo
            '
            If DataTools.dsv = True Then   '  save mode ON
                '
                '   esiste sp200 e contiene un solo titolo
                '   chiudo e richiamo , ripulendo le tabelle
                If c = 0 Then

                    ' The prompt gets a different title from the first branch. It is filled
                    ' without closing the form first.
                    My.Forms.ProgressForm.Text = DataTools.Messages(1059)
                    My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(119)
                    My.Forms.ProgressForm.TextLine2.Text = DataTools.Messages(117)
                    My.Forms.ProgressForm.TextLine3.Text = DataTools.Messages(112)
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

                    ' ShowDialog blocks, and ImportCode and Progress are tested only after it
                    ' returns.
                    My.Forms.ProgressForm.ShowDialog()


                    My.Forms.ProgressForm.Close()
                    '

                    If DataTools.ImportCode = 3 And DataTools.Progress = 1444 Then ' gallefen-w2v
                        xu = StringTable.bst(-1927850656)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927842126)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927850665)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1928011218)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1928011000)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927850723)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927850512)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927850622)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927850594)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927850051)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1928055731)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927840474)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1928064529)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927840667)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1928054442)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927850710)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1928116555)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927942787)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927998975)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1928054418)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1928067993)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1928068096)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1928054528)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1928067545)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1928116571)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1928068063)
                        DataTools.DropTable(xu)

                        DataTools.CurrentCommand = StringTable.bst(-1928116670)
                        Dim dt0 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                        ' The same rule as in the cleanups applies here: the two commands run only
                        ' for exactly 7 columns.
                        If dt0.Columns.Count = 7 Then
                            '
                            DataTools.CurrentCommand = StringTable.bst(-1928116730)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            '
                            DataTools.CurrentCommand = StringTable.bst(-1928116680)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            '
                        End If
                        '
                        Exit Sub  'Workspace 1 - esci da Corpus Preprocessing
                        '
                    End If
                    '
                    If DataTools.ImportCode = 3 Then  ' ==>  cancella e carica di nuovo
                        ' DefaultButton2 preselects No. Str adds a leading space before dpb in the
                        ' message text.
                        a = MsgBox(DataTools.Messages(293) & StringTable.bst(-1927846952) & DataTools.Messages(626) & _
                                   Str(DataTools.dpb) & DataTools.Messages(127), _
                                   MsgBoxStyle.YesNo + _
                                   MsgBoxStyle.Question + _
                                   MsgBoxStyle.DefaultButton2)
                        If a = MsgBoxResult.No Then Exit Sub   ' voleva solo vedere se era aperto un database
                        '
                        DataTools.ImportCode = 3
                        ' Unlike the first branch, no Exit Sub follows. Control goes on to the
                        ' busy view and to the Select Case with whatever ImportCode holds after
                        ' OnCloseClick returns.
                        Call OnCloseClick()      '   full Workspace 1 ( sp200, sp201, sp202 )
                        '
                    End If
                    '
                    '   conferma
                    Cursor.Current = Cursors.WaitCursor
                    My.Forms.ProgressForm.Text = DataTools.Messages(1059)
                    My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(422)
                    My.Forms.ProgressForm.TextLine2.Text = UCase(DataTools.Messages(219))
                    My.Forms.ProgressForm.TextLine1.Visible = True
                    My.Forms.ProgressForm.TextLine2.Visible = True
                    My.Forms.ProgressForm.TextLine3.Visible = False
                    My.Forms.ProgressForm.Choice1.Visible = False
                    My.Forms.ProgressForm.Choice2.Visible = False
                    My.Forms.ProgressForm.Choice3.Visible = False
                    My.Forms.ProgressForm.OkChoice.Visible = False
                    My.Forms.ProgressForm.BusyBar.Visible = True
                    ' The busy view is shown non-modally and painted at once with Refresh, before
                    ' the long table steps run on the UI thread.
                    My.Forms.ProgressForm.Show()
                    My.Forms.ProgressForm.Refresh()
                    '
                Else  '  c=1 :   cè già un documento caricato nel WORKSPACE

                    ' With Progress 1414 only Yes and No are offered, so this path has no early
                    ' exit.
                    If DataTools.Progress = 1414 Then ' gallefen-plus

                        a = MsgBox(DataTools.Messages(1184) & Str(DataTools.dpb) & StringTable.bst(-1928117302) & DataTools.Messages(273) & StringTable.bst(-1927843940) & _
                                   DataTools.Messages(11), _
                                   MsgBoxStyle.YesNo + _
                                   MsgBoxStyle.Question, _
                                   Nothing)

                    Else

                        ' The added styles give 3, the YesNoCancel value, so Cancel returns with
                        ' nothing changed.
                        a = MsgBox(DataTools.Messages(1184) & Str(DataTools.dpb) & StringTable.bst(-1928117302) & DataTools.Messages(273) & StringTable.bst(-1927843940) & _
                                   DataTools.Messages(11), _
                                   MsgBoxStyle.OkCancel + _
                                   MsgBoxStyle.AbortRetryIgnore + _
                                   MsgBoxStyle.Question, _
                                   Nothing)
                        If a = MsgBoxResult.Cancel Then Exit Sub
                        ' e=6 :  si', ' e=7 :   no, cancel  fine
                    End If
                    'NB:  dqk=.F.

                    If a = MsgBoxResult.Yes Then
                        ' Any other result than Yes gives 3.
                        DataTools.ImportCode = 1  '  dovevi solo aggiungere

                    Else

                        DataTools.ImportCode = 3  '  dovevi cancellare e aggiungere

                    End If
                End If
            Else
                '  inizio primo caricamento di un nuovo corpus
                DataTools.ImportCode = 1

            End If

            '  ************************************************
            '   caricamento nuovo documento in workspace 1
            '  *************************************************

            Select Case DataTools.ImportCode
                ' Case 1 checks a column through ColumnExists. It may ask the user, then inserts
                ' the new file through a fixed series of commands.
                Case 1


                    Dim j, b, v As Short

                    '1)  verifica del Document Title
                    '
                    Dim tableName, columnName As String
                    ' d becomes 1 when the pair checked by ColumnExists is found. g stays 1 unless the user
                    ' declines the prompt, and g = 0 skips the whole insertion.
                    Dim d As Short = 0
                    Dim g As Short = 1
                    '
                    tableName = StringTable.bst(-1927930228)
                    ' tableName and columnName form the pair given to ColumnExists. Only a found
                    ' pair leads to the prompt.
                    columnName = StringTable.bst(-1927843272)
                    '
                    If DataTools.ColumnExists(tableName, columnName) Then d = 1
                    '
                    If d = 1 Then
                        ' verifica del nome capitolo
                        j = MsgBox(DataTools.Messages(1133) & StringTable.bst(-1927841309) & DataTools.Messages(1209), _
                                   MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                        ' On Yes the three commands below run before the insertion.
                        If j = MsgBoxResult.Yes Then ' si, sono sicuro :

                            DataTools.CurrentCommand = StringTable.bst(-1928117013)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)


                            DataTools.CurrentCommand = StringTable.bst(-1928117180)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            '
                            DataTools.CurrentCommand = StringTable.bst(-1927930976)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        Else  ' non è questa la tabella o il file
                            g = 0  '   non aggiunge la tabella
                        End If

                    End If

                    ' The insertion first drops one table, then runs five commands, then reads the
                    ' chapter-name column and numbers the new rows using a count read from the
                    ' database.
                    If g = 1 Then

                        '   insert nuovo file in tabella esistente
                        '
                        xu = StringTable.bst(-1927931033)
                        DataTools.DropTable(xu)


                        DataTools.CurrentCommand = StringTable.bst(-1927931024)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.bst(-1927931096)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.bst(-1927931688)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.bst(-1927931767)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        '
                        DataTools.CurrentCommand = StringTable.bst(-1928117246)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        '
                        '   ricerca titolo capitolo, digitato con progressivo
                        '
                        DataTools.CurrentCommand = StringTable.bst(-1928034117)
                        ' The name used in the next command is the second column of this result,
                        ' at index 1.
                        Dim sp101t As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                        ' nome del capitolo
                        Dim name101 As Object = sp101t.Columns(1).ColumnName
                        '
                        '
                        v = 0
                        xu = StringTable.bst(-1928055731)
                        ' v picks the command. When the table exists, a second command follows the
                        ' one built with name101.
                        If DataTools.TableExists(xu) Then v = 1
                        '
                        If v = 0 Then
                            ' ColumnName is a String, so + joins the texts here. name101 sits
                            ' between two fixed StringTable pieces.
                            DataTools.CurrentCommand = StringTable.bst(-1928117189) + name101 + StringTable.bst(-1928116843)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        Else
                            DataTools.CurrentCommand = StringTable.bst(-1928116868) + name101 + StringTable.bst(-1928106415)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.bst(-1928115648)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If
                        '
                        DataTools.CurrentCommand = StringTable.bst(-1928115218)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)


                        '   conta il numero di righe sp200

                        xu = StringTable.bst(-1927930228)
                        ' These two tables are dropped and then rebuilt by the three commands
                        ' below. The drops that follow clear the intermediate tables again.
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927930212)
                        DataTools.DropTable(xu)
                        '
                        DataTools.CurrentCommand = StringTable.bst(-1927930200)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.bst(-1927930271)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        '
                        DataTools.CurrentCommand = StringTable.bst(-1927929862)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        '
                        xu = StringTable.bst(-1927929923)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927931033)
                        DataTools.DropTable(xu)

                        DataTools.CurrentCommand = StringTable.bst(-1927930046)
                        DataTools.ProbeSize = 0
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                        ' r1 is the count read back through ProbeSize. ProbeSize is zeroed first,
                        ' so a missing result leaves r1 at 0.
                        Dim r1 As Integer = DataTools.ProbeSize
                        '
                        b = 0
                        xu = StringTable.bst(-1927872107)
                        ' b = 1 when the table already exists. The creating command runs only when
                        ' it is missing.
                        If DataTools.TableExists(xu) Then b = 1
                        '
                        If b = 0 Then
                            DataTools.CurrentCommand = StringTable.bst(-1927930081)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If
                        '
                        '   attribuzione del progressivo al testo RAD

                        DataTools.CurrentCommand = StringTable.bst(-1927930655) & CStr(r1) & StringTable.bst(-1927847559)
                        ' CStr adds no leading space, unlike Str, so r1 = 42 goes into the command
                        ' as "42".
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        '

                        DataTools.CurrentCommand = StringTable.bst(-1927930710)
                        ' The three commands after the numbering run in a fixed order and end the
                        ' insertion for Case 1.
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        '

                        DataTools.CurrentCommand = StringTable.bst(-1927930778)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        '
                        DataTools.CurrentCommand = StringTable.bst(-1927930861)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    End If

                ' Case 2 first runs GenerateReport with ImportCode set to 25, then resets
                ' ImportCode to 0 before the column check.
                Case 2
                    'NB;  append file 2 , all over
                    '
                    DataTools.ImportCode = 25
                    DataTools.dpo = 1  ' caricato il secondo
                    '
                    My.Forms.ProgressForm.Close()
                    DataTools.LanguageCodes(9) = StringTable.bst(-1928116590)
                    Call GenerateReport()  ' Workspace 2
                    '
                    DataTools.ImportCode = 0


                    '*********************************************************
                    '
                    '  Verifica e caricamento del testo lemmatizzato
                    '
                    ' *********************************************************
                    Dim g As Integer = 1
                    Dim tableName, columnName As String

                    tableName = StringTable.bst(-1927930228)
                    columnName = StringTable.bst(-1927843272)
                    Dim columnFound As Integer = 0
                    ' columnFound plays the same role as d in Case 1: only a found pair leads to
                    ' the Yes/No prompt.
                    If DataTools.ColumnExists(tableName, columnName) Then columnFound = 1

                    If columnFound = 1 Then
                        '
                        Dim answ As Short = MsgBox(DataTools.Messages(1133) & StringTable.bst(-1927841309) & DataTools.Messages(1209),
                                                   MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                        ' answ is compared with DialogResult.Yes, which has the same value 6 as
                        ' MsgBoxResult.Yes, so a Yes from MsgBox matches.
                        If answ = Windows.Forms.DialogResult.Yes Then
                            '
                            DataTools.CurrentCommand = StringTable.bst(-1928115371)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)

                            DataTools.CurrentCommand = StringTable.bst(-1928117180)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)


                            DataTools.CurrentCommand = StringTable.bst(-1927930976)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        Else
                            g = 0

                        End If
                    End If
                    '
                    If g = 1 And DataTools.dpo <> 0 Then
                        '
                        xu = StringTable.bst(-1927931033)
                        ' The insertion runs only when g is 1 and dpo is non-zero. dpo was set to
                        ' 1 before GenerateReport, and it is read here after that call returns.
                        DataTools.DropTable(xu)


                        DataTools.CurrentCommand = StringTable.bst(-1927931024)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.bst(-1927931096)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.bst(-1927931688)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.bst(-1927931767)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.bst(-1927931713)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)


                        '
                        '   ricerca titolo capitolo, digitato con progressivo

                        DataTools.CurrentCommand = StringTable.bst(-1928034117)
                        ' Unlike Case 1, the name comes from the third column, at index 2. There
                        ' is also no existence check choosing between two commands.
                        Dim sp201 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                        ' nome del capitolo
                        Dim name201 As Object = sp201.Columns(2).ColumnName
                        '
                        DataTools.CurrentCommand = StringTable.bst(-1928115419) + name201 + StringTable.bst(-1928106415)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.bst(-1928116120)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.bst(-1928115218)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)


                        '   conta il numero di righe sp200

                        xu = StringTable.bst(-1927930228)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927930212)
                        DataTools.DropTable(xu)
                        '
                        DataTools.CurrentCommand = StringTable.bst(-1927930200)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        '
                        DataTools.CurrentCommand = StringTable.bst(-1927930271)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.bst(-1927929862)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        '
                        xu = StringTable.bst(-1927929923)
                        DataTools.DropTable(xu)
                        xu = StringTable.bst(-1927931033)
                        DataTools.DropTable(xu)

                        DataTools.CurrentCommand = StringTable.bst(-1927930046)
                        DataTools.ProbeSize = 0
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                        ' r1 is the count read through ProbeSize, which is zeroed just before.
                        Dim r1 As Integer = DataTools.ProbeSize

                        '   attribuzione del progressivo
                        DataTools.CurrentCommand = StringTable.bst(-1927930655) & CStr(r1) & StringTable.bst(-1927847559)
                        ' The count goes into the command through CStr. Unlike Case 1, the
                        ' table-creating step guarded by b is not run here.
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        '
                        DataTools.CurrentCommand = StringTable.bst(-1927930710)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.bst(-1927930778)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.bst(-1927930861)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    End If

                Case 3

                    ' Case 3 drops four tables, including the one probed at the start of this
                    ' branch. The next load then starts with c = 0.
                    xu = StringTable.bst(-1928054418)
                    DataTools.DropTable(xu)

                    xu = StringTable.bst(-1928054442)
                    DataTools.DropTable(xu)

                    xu = StringTable.bst(-1928054528)
                    DataTools.DropTable(xu)

                    xu = StringTable.bst(-1928055731)
                    DataTools.DropTable(xu)

            End Select  ' fine 3 possibili input : 1, 2, 3

            '  cancella le tabelle di lavoro
            '  ATT., al momento non cancello le tabelle 'add' , sp200, sp201, sp202
            '  servono per un eventuale aggiunta di documenti al primo documento caricato
            My.Forms.ProgressForm.Close()

            xu = StringTable.bst(-1927850051)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928116571)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928011000)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927840667)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850723)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928067545)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928068063)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928067993)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928068096)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928011218)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850710)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928116555)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928116237)
            DataTools.DropTable(xu)

            DataTools.CurrentCommand = StringTable.bst(-1928116670)
            Dim dt1 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

            ' The two commands run only when the result has exactly 7 columns.
            If dt1.Columns.Count = 7 Then  '  eliminare campo
                '
                DataTools.CurrentCommand = StringTable.bst(-1928116730)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                '
                DataTools.CurrentCommand = StringTable.bst(-1928116680)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If

            ' The remaining drops finish this branch's cleanup before the shared cursor reset, the
            ' ImportCode update and the close.
            xu = StringTable.bst(-1927842126)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850665)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850656)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927942787)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927998975)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927840474)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928064529)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850512)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850622)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1927850594)
            DataTools.DropTable(xu)
            xu = StringTable.bst(-1928116343)
            DataTools.DropTable(xu)
            '
        End If
        '
        Cursor.Current = Cursors.Default
        '
        DataTools.ImportCode = 2222
        '
        Me.Close()
        '
    End Sub

End Class
