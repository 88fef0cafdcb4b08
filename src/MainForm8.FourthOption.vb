' Handles the mnuItem4 click by running one of six actions, chosen by DataTools.SectionIndex: open
' and register a project file, prepare and run a processing job, open further modal forms, or
' check and run an analysis. Nearly all state passes through shared DataTools fields. A query is
' set in CurrentCommand, and a reader then fills ScalarResult or a ByRef variable; dialogs report
' back through fields such as StatusCode, Progress and AnalysisResult. With Option Strict Off,
' those results are narrowed to Integer or Long without casts. Most branches end with
' DataTools.ResetState.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.DataTable
Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

    Private Sub HandleActionClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItem4.Click

        ' VB's And evaluates both sides, so CheckAccess runs even when ConfigLoaded is False. The
        ' handler stops only when a config is loaded and access is refused.
        If DataTools.ConfigLoaded = True And CheckAccess() = False Then
            MsgBox(StringTable.GetString(-1928037577))
            Exit Sub
        End If


        '_ chiudi scheda file se selezionata
        If DataTools.SectionIndex = 1 = False And DataTools.ResultPath <> vbNullString Then ReportBuilder.CloseCurrentFile()

        ' The wait cursor stays set on every branch except the profiling exit. Each branch
        ' restores it or leaves it to the next cursor change.
        Cursor.Current = Cursors.WaitCursor
        ' SectionIndex selects the action. A value outside 1 to 6 matches no case, so nothing runs
        ' after the optional file close above.
        Select Case DataTools.SectionIndex
            Case 1
                '_____________________________ Nuovo file di progetto
                Dim cdf0 As String = StringTable.GetString(-1928044477)
                Dim cdf0a As String = StringTable.GetString(-1928044453)
                ' An empty result means the file chooser produced no path. The branch then stops
                ' before ResultPath is changed.
                Dim cdf1 As String = DataTools.ChooseFile(cdf0, cdf0a)
                If cdf1 = String.Empty Then
                    MsgBox(StringTable.GetString(-1927957346)) ''___________________Nessun file di progetto selezionato
                    Exit Select
                End If
                DataTools.ResultPath = cdf1
                Dim dss1 As String = System.IO.Path.GetFileNameWithoutExtension(cdf1) & StringTable.GetString(-1928044539)

                If System.IO.File.Exists(DataTools.ResultPath) = True Then
                    ' Only files whose last four characters match that suffix are opened. Any
                    ' other existing file ends the branch silently, and so does a missing one.
                    If VB.Right(DataTools.ResultPath, 4) = StringTable.GetString(-1928044539) Then
                        ReportBuilder.PrepareProject()
                        '_creazione connessione con database attraverso ADO.net 
                        DataTools.ProviderString = StringTable.GetString(-1927968203)
                        DataTools.ExtendedProperties = StringTable.GetString(-1927967797)
                        DataTools.DataSourceString = StringTable.GetString(-1928044536) + DataTools.ResultPath
                        ' The connection string is the provider, extended properties and data
                        ' source parts joined with no separator added, so any separators must
                        ' already be in those strings.
                        DataTools.Connection = New SqlClient.SqlConnection(DataTools.ProviderString + DataTools.ExtendedProperties + DataTools.DataSourceString)

                        ' The fatal-error path continues only if the status table exists. Without
                        ' it, state and ResultPath are cleared so no half-opened project remains.
                        If DataTools.HasFatalError = True Then
                            Dim cDBstato As String = StringTable.GetString(-1928044512)
                            If DataTools.TableExists(cDBstato) = False Then
                                '_______ esce
                                DataTools.ResetState()
                                DataTools.ResultPath = String.Empty
                                MsgBox(DataTools.Messages(516))
                                Exit Select
                            End If
                        End If

                        DataTools.LanguageCodes(20) = StringTable.GetString(-1928044492)

                        DataTools.LoadProjectFile(DataTools.ResultPath, DataTools.ProjectTable, dss1)

                        ' StatusCode 999 after loading marks a project that was not read. The
                        ' branch resets and stops before any label is changed.
                        If DataTools.StatusCode = 999 Then DataTools.ResetState() : Exit Select '' progetto non letto correttamente

                        ' A Phase above 1 enables HelpLabel and disables VersionLabel; Phase 0 or
                        ' 1 does the reverse. Exactly one of the two is ever enabled.
                        If DataTools.Phase > 1 Then

                            VersionLabel.Enabled = False
                            HelpLabel.Enabled = True

                        Else

                            VersionLabel.Enabled = True
                            HelpLabel.Enabled = False

                        End If
                        Dim cst1, cst2 As Integer
                        cst1 = 0 : cst2 = 0
                        ' Both counters start at 0 and are filled ByRef. If nothing is found they
                        ' stay 0, and the label then shows zeros rather than stale numbers.
                        DataTools.GetProjectCounts(cst1, cst2)

                        ' Str puts a leading space before non-negative numbers, so the counts
                        ' appear with one space of padding.
                        SizeLabel.Text = VB.UCase(DataTools.Messages(1462)) + StringTable.GetString(-1928044363) _
                                    & Str(cst1) + StringTable.GetString(-1928044358) + TitleText + StringTable.GetString(-1927871654) + Str(cst2) + StringTable.GetString(-1927847559)
                        SizeLabel.Refresh()

                        LinkLabel.Enabled = True

                        DataTools.LanguageCodes(20) = String.Empty

                        ' StatusCode is checked again after counting, since GetProjectCounts may
                        ' also set 999.
                        If DataTools.StatusCode = 999 Then DataTools.ResetState() : Exit Select '' progetto non letto correttamente

                        ' The checks below are run in order. When both tables exist, the second
                        ' ReadScalar overwrites the first, so the last existing table decides the
                        ' value.
                        Dim dou1 As Integer = 0 '' memorizza l'indice del progetto

                        '_______________________ primo controllo
                        If DataTools.TableExists(StringTable.GetString(-1928044481)) = True Then
                            dou1 = 1
                            DataTools.CurrentCommand = StringTable.GetString(-1928037924)
                            dou1 = 0 : DataTools.ReadScalar(DataTools.CurrentCommand, dou1)
                        End If
                        '_______________________ secondo controllo
                        If DataTools.TableExists(StringTable.GetString(-1928044082)) = True Then
                            dou1 = 2
                            DataTools.CurrentCommand = StringTable.GetString(-1928044058)
                            dou1 = 0 : DataTools.ReadScalar(DataTools.CurrentCommand, dou1)
                        End If
                        ' A dou1 below 1 means neither table exists, or the last query returned
                        ' zero or less. Either way the project data are treated as invalid.
                        If dou1 < 1 Then
                            MsgBox(StringTable.GetString(-1928044149)) '' errore nei dati di progetto 
                            DataTools.ResetState() : Exit Select
                        End If

                        ' StoreProjectInfo runs only after ProjectFolder and LicenseKey are set,
                        ' so it sees the values of the file just opened.
                        DataTools.ProjectFolder = DataTools.ResultPath : DataTools.LicenseKey = dss1 : DataTools.StoreProjectInfo()

                        TimeLabel.Text = StringTable.GetString(-1927983850) + VB.UCase(DataTools.LicenseKey) + DataTools.StatusSuffix
                        '_______________________ verifica della directory
                        Dim di As New IO.DirectoryInfo(DataTools.ProjectFolder)
                        ' ResultPath names a file, so in the usual case no directory exists at
                        ' that path. ProjectFolder then becomes the file's parent folder plus a
                        ' fixed suffix.
                        If Not di.Exists = True Then DataTools.ProjectFolder = di.Parent.FullName + StringTable.GetString(-1928044099)
                        Dim ds3 As String = dss1
                        ' The log lives in the user's Documents folder. Creating it empty first
                        ' lets the StreamReader below open it without a missing-file error.
                        Dim logPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + StringTable.GetString(-1928044219)
                        If IO.File.Exists(logPath) = False Then
                            '' il file di LOG non esiste
                            IO.File.Create(logPath).Close()
                        End If
                        '________________ verifica se l'etichetta è già presente
                        Dim ds0 As String = String.Empty ''________________________________________riga letta
                        Dim re As New IO.StreamReader(logPath) ''__________________apertura stream
                        Dim dui0 As Integer = 0 ''______________________________contatore delle righe
                        Dim dui1 As Integer = 0 ''____________________memorizza l'indice del progetto
                        ' The loop stops at the first line that starts with dss1. dui1 is that
                        ' line's 1-based number; for example, a match on the third line leaves
                        ' dui0 at 2 and sets dui1 to 3. With no match dui1 stays 0.
                        Do While (re.Peek <> -1)
                            ds0 = re.ReadLine ''______________________________________________lettura
                            If VB.Left(ds0, Len(ds3)) = ds3 Then
                                dui1 = dui0 + 1 '' = riga del file dov'è il progetto
                                Exit Do
                            End If
                            dui0 = dui0 + 1
                        Loop
                        ' The reader is closed before AppendAllText writes to the same file, so
                        ' the file is no longer held open during the write.
                        re.Close()
                        re.Dispose()
                        ' A line is appended only when dui1 is still 0 after the scan. The project
                        ' name and path are part of the format string, so their braces are doubled.
                        If dui1 = 0 Then IO.File.AppendAllText(logPath, String.Format(dss1.Replace("{", "{{").Replace("}", "}}") & StringTable.GetString(-1927825843) _
                                + DataTools.ResultPath.Replace("{", "{{").Replace("}", "}}") + StringTable.GetString(-1928044185), Environment.NewLine))
                        ' State is reset even on success, so the next action starts clean after
                        ' the project is registered.
                        DataTools.ResetState()
                        MsgBox(StringTable.GetString(-1928044183))

                    End If
                End If
            ' Progress 0, RunState 3 and DialogOpen False are set before the optional expert
            ' dialog, which may change them.
            Case 2
                '____________________ creazione nuova command line
                DataTools.ResetAnalysis() : DataTools.Progress = 0 : DataTools.RunState = 3 : DataTools.DialogOpen = False
                If DataTools.ExpertMode = False Then
                    DataTools.CommandType = 1
                Else '' modalità esperta
                    Dim dsa As AssetForm = New AssetForm()
                    ' The default AssetForm instance is shown modally. Its choices come back only
                    ' through DataTools fields such as Progress and CommandType.
                    My.Forms.AssetForm.ShowDialog(Me)
                End If

                DataTools.DialogOpen = False

                ' Progress equal to 15 after the dialog means the job is dropped. Progress,
                ' RunState and CommandType return to 0, and no progress form is shown.
                If DataTools.Progress = 15 Then DataTools.Progress = 0 : DataTools.RunState = 0 : DataTools.CommandType = 0 : Exit Select

                DataTools.ImportStatus = 0 : DataTools.ImportMode = 0 : DataTools.ErrorCode = 0

                Dim dss As String = String.Empty
                Select Case DataTools.CommandType
                    Case 1
                        '_______________________ text miner
                        DataTools.CurrentCommand = StringTable.GetString(-1927941384)
                        ' ScalarResult is narrowed to Long. The unit count must lie between
                        ' MinUnits and 5000, for example 5001 units gives the message and leaves
                        ' the handler.
                        DataTools.ScalarResult = 0 : DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult) : Dim dul2 As Long = DataTools.ScalarResult
                        Dim dul0 As Integer = 5000
                        If dul2 > dul0 Then
                            MsgBox(DataTools.Messages(699) & dul0 & DataTools.Messages(76), MsgBoxStyle.Exclamation, DataTools.Messages(772) + Str(dul2) + StringTable.GetString(-1927822137)) '' numero di unità troppo grande
                            ' Exit Sub leaves the whole handler, not only the Select.
                            ' ProcessAndExport and UpdateMenuState therefore do not run on any
                            ' limit failure.
                            Exit Sub
                        End If
                        If dul2 < DataTools.MinUnits Then
                            MsgBox(DataTools.Messages(706) & DataTools.MinUnits & DataTools.Messages(76), _
                                   MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943)) '' numero di unità troppo basso
                            Exit Sub
                        End If
                        DataTools.CurrentCommand = StringTable.GetString(-1928044226)
                        ' The word count from ReadWordCount is checked next, against a limit of
                        ' 3,000,000 words.
                        DataTools.ScalarResult = 0 : DataTools.ReadWordCount(DataTools.CurrentCommand, DataTools.ScalarResult) : Dim dul1 As Long = DataTools.ScalarResult
                        Dim dul0a As Integer = 3000000
                        If dul1 > dul0a Then
                            MsgBox(DataTools.Messages(644) + StringTable.GetString(-1928042869) + Str(dul1) + DataTools.Messages(137) + StringTable.GetString(-1927921989) + DataTools.Messages(751) + StringTable.GetString(-1928042851) & Str(3000000) & StringTable.GetString(-1927846139) & DataTools.Messages(785), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                            Exit Sub
                        End If
                        ' When both limits pass, CommandType becomes 3, which ProcessAndExport
                        ' runs below.
                        DataTools.CommandType = 3
                    Case 2
                        '_______________________ text classifier
                        DataTools.CommandType = 0 : ReportBuilder.BuildPairedTable()
                    Case 3
                        '_______________________ profiling
                        DataTools.CommandType = 5 : DataTools.ImportMode = 1 : DataTools.ImportStatus = 0
                        DataTools.DropTable(StringTable.GetString(-1927809831))
                        DataTools.CurrentCommand = StringTable.GetString(-1928042845) : DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
                        DataTools.DropTable(StringTable.GetString(-1927809207))
                        ReportBuilder.ImportLinesFromFile()
                        ' ImportStatus 1 after the import makes the code run a cleanup command and
                        ' drop two tables. It then closes the progress form and leaves the
                        ' handler, skipping ProcessAndExport.
                        If DataTools.ImportStatus = 1 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1928042975) : DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
                            DataTools.DropTable(StringTable.GetString(-1927809831))
                            DataTools.DropTable(StringTable.GetString(-1927810684))
                            My.Forms.ProgressForm.Close()
                            Cursor.Current = Cursors.Default : Exit Sub
                        End If
                    Case 4
                        '_______________________ analisi di rete
                        DataTools.StatusCode = 0 : DataTools.LanguageCodes(1) = StringTable.GetString(-1927868844)
                        My.Forms.AnalysisForm.ShowDialog(Me)
                        TitleLabel.Visible = True : TitleLabel.Refresh()

                        ' StatusCode 3 from AnalysisForm ends the action with StatusCode, RunState
                        ' and CommandType back at 0.
                        If DataTools.StatusCode = 3 Then DataTools.StatusCode = 0 : DataTools.RunState = 0 : DataTools.CommandType = 0 : Exit Sub

                        ' The word and unit limits apply only when LanguageCodes(2) differs from a
                        ' fixed value. Otherwise CommandType stays 4 and processing goes ahead
                        ' with no checks.
                        If DataTools.LanguageCodes(2) <> StringTable.GetString(-1927843111) Then

                            If DataTools.LanguageCodes(1) = StringTable.GetString(-1927868844) Then

                                DataTools.CurrentCommand = StringTable.GetString(-1928042622) + DataTools.LanguageCodes(2) + StringTable.GetString(-1928042678) _
                                       + DataTools.LanguageCodes(2) + StringTable.GetString(-1928043316) + DataTools.LanguageCodes(2) + StringTable.GetString(-1928002387) _
                                       + DataTools.LanguageCodes(3) + StringTable.GetString(-1927843274)

                            Else
                                DataTools.CurrentCommand = StringTable.GetString(-1928044226)
                            End If

                            DataTools.ScalarResult = 0 : DataTools.ReadWordCount(DataTools.CurrentCommand, DataTools.ScalarResult) : Dim dul2 As Long = DataTools.ScalarResult
                            Dim dul0 As Integer = 3000000
                            ' The same 3,000,000-word limit as the first job type applies here. It
                            ' is checked before the unit limits, which is the reverse of the order
                            ' there.
                            If dul2 > dul0 Then
                                MsgBox(DataTools.Messages(644) + StringTable.GetString(-1928042869) _
                                    + Str(dul2) + DataTools.Messages(137) + StringTable.GetString(-1927921989) + DataTools.Messages(751), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                                Exit Sub
                            End If

                            DataTools.CurrentCommand = StringTable.GetString(-1928043294) + DataTools.LanguageCodes(2) + StringTable.GetString(-1928002387) _
                                   + DataTools.LanguageCodes(3) + StringTable.GetString(-1927942779)

                            ' Here the unit count comes from ReadRowCount, with a query built from
                            ' the chosen LanguageCodes values, and is held to the same range of
                            ' MinUnits to 5000.
                            DataTools.ScalarResult = 0 : DataTools.ReadRowCount(DataTools.CurrentCommand, DataTools.ScalarResult) : Dim dul1 As Long = DataTools.ScalarResult

                            Dim dul0a As Integer = 5000
                            If dul1 > dul0a Then
                                MsgBox(DataTools.Messages(699) & dul0a & DataTools.Messages(76), MsgBoxStyle.Exclamation, DataTools.Messages(772) + Str(dul1) + StringTable.GetString(-1927822137)) '' numero di unità troppo grande
                                Exit Sub
                            End If

                            If dul1 < DataTools.MinUnits Then
                                MsgBox(DataTools.Messages(706) & DataTools.MinUnits & DataTools.Messages(76), MsgBoxStyle.Exclamation _
                                    , StringTable.GetString(-1927846943)) '' numero di unità troppo basso
                                Exit Sub
                            End If
                        End If
                End Select

                If DataTools.CommandType < 1 Then DataTools.CommandType = 3

                TitleLabel.Visible = True : TitleLabel.Refresh()
                Cursor.Current = Cursors.WaitCursor
                My.Forms.ProgressForm.Text = DataTools.Messages(1030)
                My.Forms.ProgressForm.TextLine1.Visible = False

                My.Forms.ProgressForm.TextLine3.Text = VB.UCase(DataTools.Messages(219))
                My.Forms.ProgressForm.TextLine3.Visible = True

                My.Forms.ProgressForm.TextLine2.Visible = False
                My.Forms.ProgressForm.Choice1.Visible = False
                My.Forms.ProgressForm.Choice2.Visible = False
                My.Forms.ProgressForm.Choice3.Visible = False
                My.Forms.ProgressForm.OkChoice.Visible = False : My.Forms.ProgressForm.BusyBar.Visible = True
                ' AnalysisStage is set to 3 before ProcessAndExport, which runs while the progress
                ' form shows only the busy bar and one text line.
                My.Forms.ProgressForm.Show() : My.Forms.ProgressForm.Refresh() : DataTools.AnalysisStage = 3 : ReportBuilder.ProcessAndExport()

                ' ErrorCode 881 from ProcessAndExport skips UpdateMenuState, so the menus keep
                ' their earlier state.
                If DataTools.ErrorCode = 881 Then Cursor.Current = Cursors.Default : DataTools.ErrorCode = 0 : Exit Select
                UpdateMenuState()

            Case 3
                ' DialogOpen and ReloadRequested are cleared before the modal MainForm7 opens, so
                ' the values set inside it can be read after it closes.
                DataTools.DialogOpen = False : DataTools.ReloadRequested = False : Dim pa As MainForm7 = New MainForm7()
                pa.WindowState = FormWindowState.Minimized : pa.ShowDialog(Me)
                ' The main form is reloaded once MainForm7 closes, and is then maximized.
                ReloadMainForm(Me, New EventArgs)
                Me.WindowState = FormWindowState.Maximized
                DataTools.AnalysisStage = 0 : DataTools.ResetState()
            Case 4
                Dim dss As String = Nothing
                ' The message prefix depends on LanguageIndex 1 to 4. For any other value dss
                ' stays Nothing, which VB concatenation treats as an empty string.
                Select Case DataTools.LanguageIndex
                    Case 1 : dss = StringTable.GetString(-1928043035) & VB.UCase(StringTable.GetString(-1928043073))
                    Case 2 : dss = StringTable.GetString(-1928043169) & VB.UCase(StringTable.GetString(-1928041791))
                    Case 3 : dss = StringTable.GetString(-1928041757) & VB.UCase(StringTable.GetString(-1928041907))
                    Case 4 : dss = StringTable.GetString(-1928041879) & VB.UCase(StringTable.GetString(-1928041508))
                End Select
                dss = dss + StringTable.GetString(-1928041480) + Trim(DataTools.Messages(166)) + StringTable.GetString(-1927841309) & DataTools.Messages(36) & StringTable.GetString(-1928041588) & DataTools.Messages(1579)
                dss = dss + StringTable.GetString(-1928041480) + Trim(DataTools.Messages(3)) + StringTable.GetString(-1927841309) & DataTools.Messages(24)
                dss = dss + StringTable.GetString(-1927841309) & DataTools.Messages(30)
                ' The same message is shown, and nothing runs, when no analysis type is set (below
                ' 1) or when the run has not completed.
                If DataTools.AnalysisType < 1 Then MsgBox(dss) : Exit Select
                '__1)________controllo su analisi di rete
                If DataTools.Completed = False Then MsgBox(dss) : Exit Select
                ' Only analysis types 1 to 4 are checked for enough results. Types 1 and 2 share
                ' one count query, and type 3 picks its query from LanguageCodes(11).
                If DataTools.AnalysisType < 5 Then
                    Select Case DataTools.AnalysisType
                        Case 1 : DataTools.CurrentCommand = StringTable.GetString(-1927857853)
                        Case 2 : DataTools.CurrentCommand = StringTable.GetString(-1927857853)
                        Case 3
                            If DataTools.LanguageCodes(11) <> StringTable.GetString(-1927841460) Then
                                DataTools.CurrentCommand = StringTable.GetString(-1927857864)
                            Else
                                DataTools.CurrentCommand = StringTable.GetString(-1927849390)
                            End If
                        Case 4 : DataTools.CurrentCommand = StringTable.GetString(-1927856410)
                    End Select

                    DataTools.ScalarResult = 0 : DataTools.ReadRowCount(DataTools.CurrentCommand, DataTools.ScalarResult) : Dim dis2 As Integer = DataTools.ScalarResult ''contatore risultati
                    ' Fewer than 20 counted rows stops the analysis. For example, a count of 12
                    ' shows the message with 12 in it.
                    If dis2 < 20 Then
                        MsgBox(StringTable.GetString(-1927856482) + Str(dis2) + StringTable.GetString(-1927856464))
                        Exit Select
                    End If
                End If

                '___________________________________ inizio esecuzione analisi

                If DataTools.ExpertMode = False Then
                    ' Without expert mode, types below 10 use NetworkMode 2. ClassificationMode is
                    ' 3 when a scalar query returns 3 or more and 2 otherwise; type 10 and above
                    ' use fixed modes 1 and 3.
                    If DataTools.AnalysisType < 10 Then

                        DataTools.AnalysisResult = 1 '' 0 = error: 1 = success
                        DataTools.NetworkMode = 2
                        DataTools.CurrentCommand = StringTable.GetString(-1927954246)
                        DataTools.ScalarResult = 0 : DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                        If DataTools.ScalarResult >= 3 Then DataTools.ClassificationMode = 3 Else DataTools.ClassificationMode = 2
                    Else
                        DataTools.AnalysisResult = 1 : DataTools.NetworkMode = 1 : DataTools.ClassificationMode = 3

                    End If
                Else
                    DataTools.DialogOpen = False
                    Dim dav As OptionsDialog4 = New OptionsDialog4()
                    ' In expert mode OptionsDialog4 sets AnalysisResult. A value below 1 means
                    ' nothing was chosen, and the branch ends.
                    dav.ShowDialog(Me) : DataTools.DialogOpen = False : If DataTools.AnalysisResult < 1 Then Exit Select '' mancata selezione 
                End If
                DataTools.StatusCode = 0

                ' With expert mode off, AnalysisResult was set to 1 above, so this block always
                ' runs in that mode.
                If DataTools.AnalysisResult <> 0 Then '' se esegui l'analisi

                    DataTools.DataValid = False '' dati invariati
                    My.Forms.ProgressForm.Text = DataTools.Messages(1082)
                    My.Forms.ProgressForm.TextLine1.Visible = False

                    My.Forms.ProgressForm.TextLine3.Text = DataTools.Messages(424)
                    My.Forms.ProgressForm.TextLine3.Visible = True

                    My.Forms.ProgressForm.TextLine2.Visible = False
                    My.Forms.ProgressForm.Choice1.Visible = False
                    My.Forms.ProgressForm.Choice2.Visible = False
                    My.Forms.ProgressForm.Choice3.Visible = False
                    My.Forms.ProgressForm.OkChoice.Visible = False : My.Forms.ProgressForm.BusyBar.Visible = True
                    My.Forms.ProgressForm.Show() : My.Forms.ProgressForm.Refresh() : Cursor.Current = Cursors.WaitCursor

                    ' A table is dropped before the type-specific command runs, so that command
                    ' starts without the previous table.
                    DataTools.DropTable(StringTable.GetString(-1927856573))


                    ' Only types 1, 2, 3, 4 and 10 set a command here. Every other type keeps
                    ' whatever CurrentCommand already holds.
                    If DataTools.AnalysisType = 1 Then DataTools.CurrentCommand = StringTable.GetString(-1927856550)
                    If DataTools.AnalysisType = 2 Then DataTools.CurrentCommand = StringTable.GetString(-1927856136)
                    If DataTools.AnalysisType = 3 Then DataTools.CurrentCommand = StringTable.GetString(-1927954044)
                    If DataTools.AnalysisType = 4 Then DataTools.CurrentCommand = StringTable.GetString(-1927857058)
                    If DataTools.AnalysisType = 10 Then DataTools.CurrentCommand = StringTable.GetString(-1927952702)

                    DataTools.ExecuteNonQuery(DataTools.CurrentCommand)

                    ' ReDim without Preserve gives 51 zeroed entries (0 to 50), so no inertia
                    ' values remain from an earlier run.
                    ReDim DataTools.AxisInertia(50)
                    ' IsBusy is set True before Export. Export clearing it to False means the run
                    ' stopped, and then only the progress form is closed.
                    DataTools.IsBusy = True
                    ReportBuilder.Export()

                    If DataTools.IsBusy = False Then My.Forms.ProgressForm.Close() : Exit Select

                    My.Forms.ProgressForm.Close() : DataTools.DialogOpen = False
                    ' MainForm is shown modally and then disposed, so each run opens a new
                    ' instance.
                    Dim dah As MainForm = New MainForm() : dah.ShowDialog(Me) : dah.Dispose()

                    Me.Show() : Me.WindowState = FormWindowState.Maximized : DataTools.DialogOpen = False
                    DataTools.ResetState()

                End If


            Case 5
                ' LanguageCodes(20) and ParagraphMode 3 hold only while BrowseDialog is open. Both
                ' are cleared as soon as it closes.
                DataTools.ParagraphMode = 3 : DataTools.LanguageCodes(20) = StringTable.GetString(-1928041577)
                Dim dne As BrowseDialog = New BrowseDialog() : dne.ShowDialog(Me) : DataTools.LanguageCodes(20) = String.Empty : DataTools.ParagraphMode = 0

            Case 6
                ' ExportBuffer is emptied and ExportActive set before MainForm2 opens.
                ' ExportActive is cleared after it closes, so the flag is True only while that
                ' dialog is open.
                DataTools.ResetAnalysis() : DataTools.DialogOpen = False : DataTools.ExportBuffer = String.Empty : DataTools.ExportActive = True
                Dim dni As MainForm2 = New MainForm2() : dni.ShowDialog(Me)
                Me.WindowState = FormWindowState.Maximized : DataTools.ExportActive = False : DataTools.ResetState()
        End Select

    End Sub

End Class
