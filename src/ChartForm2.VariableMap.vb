' Builds a two-dimensional scatter map on SecondaryChart from the two factor numbers typed into
' AxisCombo and SeriesCombo. RenderChart2 first validates both numbers. It then prepares database
' tables by running a chain of DataTools commands whose text is built from those numbers; the
' variant is picked by DataTools.IsFromConceptMap, DataTools.IsBusy and whether certain tables
' exist. Next it reads the resulting case table into 1-based label and coordinate arrays, plots
' the rows before a marker row as points and turns the rows from the marker onward into
' annotations. Steps pass commands, scalar results and mode codes to each other through shared
' DataTools properties, so each one must be set just before the call that reads it.
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class ChartForm2
    Inherits Form

    ''' <summary>
    ''' Validates the two numbers, rebuilds the working tables and redraws SecondaryChart. On
    ''' invalid input it shows a message and returns before touching any table or chart. The limit
    ''' _maxValue is recomputed only outside the concept-map path; from a concept map the value
    ''' already held in _maxValue is used.
    ''' </summary>
    Private Sub RenderChart2()
        '< potremo passare alla griglia, tranne che per le mappe mentali 
        If Not DataTools.IsFromConceptMap Then
            ' Outside the concept-map path the notes box is hidden and the logo shown before
            ' validation, so these changes remain even if validation then fails.
            NotesBox.Visible = False
            LogoPicture.Visible = True
            ' The limit is the variable count capped at 50: 72 variables give 50, while 12 give
            ' 12.
            _maxValue = DataTools.VariableCount
            If _maxValue > 50 Then _maxValue = 50
        End If
        'controllo coerenza variabili per calcoli statistici (modoc 0)
        If Trim(AxisCombo.Text) Like "*[!0-9]*" Or Val(Trim(AxisCombo.Text)) < 1 Or Val(Trim(AxisCombo.Text)) > _maxValue Then
            ' Reached when the trimmed axis text contains any non-digit, so "2.5", "-1" or "3a"
            ' fail the Like pattern, or when Val gives less than 1 or more than _maxValue. An
            ' empty box passes the pattern, but Val gives 0, so it fails too.
            MsgBox(DataTools.Messages(835))
            AxisCombo.Focus()
            ' File number 2 is closed before returning, the same way on both validation exits.
            FileClose(2)
            Exit Sub
        End If

        ' The same rule applies to the series number, checked only after the axis number has
        ' passed. Both numbers are later spliced into command text and used to index
        ' DataTools.AxisInertia, so only whole numbers from 1 to _maxValue get past these checks.
        If Trim(SeriesCombo.Text) Like "*[!0-9]*" Or Val(Trim(SeriesCombo.Text)) < 1 Or Val(Trim(SeriesCombo.Text)) > _maxValue Then
            MsgBox(DataTools.Messages(919))
            SeriesCombo.Focus()
            FileClose(2)
            Exit Sub
        End If


        ' _isLoaded is cleared before the tables are rebuilt; nothing in this method sets it back.
        _isLoaded = False
        Dim fls As String
        ' The concept-map branch also compares row and group counts and may rebuild one table from
        ' a query before running the coordinate commands; the other branch skips that step.
        If DataTools.IsFromConceptMap Then

            ' modifica per chiamata dalla mappa temi (dunque da mappa concettuale informatizzata)
            fls = StringTable.GetString(-1927850665)
            ' Two different tables are dropped in turn here. Each option is read right after one
            ' of these calls, so moving the reads may change which setting is picked up.
            DataTools.DropTable(fls)
            ' _firstShortValue becomes 1 only if the table checked next exists. A value of 1
            ' selects the command variants marked ascii below, and 0 selects the others.
            _firstShortValue = 0 ' ascii
            fls = StringTable.GetString(-1927850051)
            If DataTools.TableExists(fls) Then _firstShortValue = 1
            fls = StringTable.GetString(-1927850656)
            DataTools.DropTable(fls)
            ' modoc is 1 when the table named next exists, and it picks the counting query and the
            ' ending of the final command. The same table name is tested again later into jw.
            Dim modoc As Short = 0
            fls = StringTable.GetString(-1927850622)
            If DataTools.TableExists(fls) Then
                modoc = 1
            End If
            ' The trimmed axis and series numbers are spliced between fixed text pieces. Because
            ' both passed the digit-only check, only digits are inserted.
            DataTools.CurrentCommand = StringTable.GetString(-1927847968) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848132) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927848739) 'conta righe tab Temi
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Dim trg, trs As Integer

            ' IsBusy picks one of two sets of command texts here, for the transposition query
            ' below and for the coordinate commands, so all three steps of one call use the same
            ' set.
            If DataTools.IsBusy Then
                ' corrispondenza effettiva
                If modoc = 1 Then
                    ' Only the row-counting query depends on modoc; the group-counting query
                    ' depends on IsBusy alone.
                    DataTools.CurrentCommand = StringTable.GetString(-1927854607)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927854726)
                End If
                ' ScalarResult is zeroed before each counting call and read right after it, so a
                ' call that leaves it unchanged yields 0 rather than an earlier count.
                DataTools.ScalarResult = 0
                DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
                ' trs holds the count from CountRows and trg the count from CountGroups; the two
                ' are compared below.
                trs = CInt(DataTools.ScalarResult)
                DataTools.CurrentCommand = StringTable.GetString(-1927853349)
                DataTools.ScalarResult = 0
                DataTools.CountGroups(DataTools.CurrentCommand, DataTools.ScalarResult)
                trg = CInt(DataTools.ScalarResult)
            Else
                ' corrispondenza non effettiva
                If modoc = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927853439)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927853538)
                End If
                DataTools.ScalarResult = 0
                DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
                trs = CInt(DataTools.ScalarResult)
                DataTools.CurrentCommand = StringTable.GetString(-1927853181)
                DataTools.ScalarResult = 0
                DataTools.CountGroups(DataTools.CurrentCommand, DataTools.ScalarResult)
                trg = CInt(DataTools.ScalarResult)

            End If

            ' When the counts differ, for example 12 rows in 9 groups, the query result is copied
            ' into a fresh two-column table and saved under the name dropped earlier. When they
            ' match, for example 9 and 9, that table is not rebuilt and stays dropped.
            If Not (trs = trg) Then
                'traspone selezione condizionale su tabella tabtemi, créa tabtemi_v
                If DataTools.IsBusy Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927853132)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927853282)

                End If
                ' The query again follows IsBusy, matching the set used for the counts.
                Dim dts As DataTable = DataTools.QueryTable(DataTools.CurrentCommand) ' tabtemi_v
                ' _sampleSize keeps the number of result rows; an empty result copies nothing and
                ' an empty table is saved.
                _sampleSize = dts.Rows.Count
                ' Only the first two columns of each result row are copied, by position, into two
                ' named columns; any further columns are left out.
                Dim dtk As DataTable = New DataTable
                dtk.Columns.Add(StringTable.GetString(-1927842621))
                dtk.Columns.Add(StringTable.GetString(-1927853932))
                Dim drn As DataRow
                ' _rowIndex is a class field used as the loop counter, and later loops in this
                ' method reuse it from their own start values.
                For _rowIndex = 1 To _sampleSize
                    drn = dtk.NewRow()
                    drn.Item(StringTable.GetString(-1927842621)) = dts.Rows(_rowIndex - 1).Item(0)
                    drn.Item(StringTable.GetString(-1927853932)) = dts.Rows(_rowIndex - 1).Item(1)
                    dtk.Rows.Add(drn)
                Next
                'assegna tabella con vars, vars_c
                Dim mapName As String = StringTable.GetString(-1927850656)
                ' The saved table takes the name dropped before the counts, so it replaces that
                ' table for the steps that follow.
                DataTools.SaveTable(dtk, mapName)
            End If
            ' For the coordinate commands, the outer test picks the IsBusy set of texts, then
            ' _firstShortValue picks between the ascii variant and the other one.
            If DataTools.IsBusy Then
                If Not (_firstShortValue = 1) Then  ' ascii
                    ' jw re-tests the same table name as modoc. When that table is missing, one
                    ' command runs. When it exists, a LegendCombo text equal to message 1247 picks
                    ' a one-command form; any other text runs two commands in turn.
                    Dim jw As Short = 0
                    fls = StringTable.GetString(-1927850622)
                    If DataTools.TableExists(fls) Then jw = 1
                    If Not (jw = 1) Then
                        ' Each number appears twice here in axis-then-series order; the trailing
                        ' empty string adds nothing to the text.
                        DataTools.CurrentCommand = StringTable.GetString(-1927848711) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927848867) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & ""
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    Else
                        ' This is the same legend test that later sets ErrorCode 35 and so picks
                        ' the alternative case query.
                        If LegendCombo.Text = DataTools.Messages(1247) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927848711) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927853928) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & ""
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1927848566) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927853577)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            ' The second command splices each number three times and runs only
                            ' after the first one has been executed.
                            DataTools.CurrentCommand = StringTable.GetString(-1927855394) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855479) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927855457) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927853697) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927846139)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If
                    End If
                Else ' ascii


                    ' In the ascii variant the first command always runs. modoc then picks the
                    ' ending of the second command, which runs at the shared call after End If.
                    DataTools.CurrentCommand = StringTable.GetString(-1927848566) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927848621)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    If modoc = 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927855394) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855479) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927855457) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927853697) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927846139)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927855394) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855479) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927855457) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927855525) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927852395)
                    End If
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                End If
            Else
                ' This mirrors the IsBusy branch above with the other set of text pieces, making
                ' the same choices by _firstShortValue, jw, the legend text and modoc.
                If Not (_firstShortValue = 1) Then ' ascii
                    Dim jw As Short = 0
                    fls = StringTable.GetString(-1927850622)
                    If DataTools.TableExists(fls) Then jw = 1
                    If Not (jw = 1) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927855141) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927855291) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & ""
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    Else
                        If LegendCombo.Text = DataTools.Messages(1247) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927855141) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927852358) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & ""
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        Else
                            ' Two-command form: the first command is executed before the second is
                            ' built.
                            DataTools.CurrentCommand = StringTable.GetString(-1927855879) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927852136)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1927855394) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855479) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927852247) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927852802) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927846139)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If
                    End If
                Else ' ascii

                    ' Ascii variant of this set: the first command runs here, and the second runs
                    ' at the shared call after End If.
                    DataTools.CurrentCommand = StringTable.GetString(-1927855879) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927856053)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    If modoc = 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927855394) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855479) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927852247) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927852802) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927846139)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927855394) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855479) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927852247) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927853029) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927852549)
                    End If
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                End If
            End If
        Else
            'aggiorna tabtexts per presenza legenda var. gruppo e var. soggetti e ricostruisce tabcognitivemap
            RefreshLegendFlags()
            ' In this branch the table checks below come after RefreshLegendFlags and this fixed
            ' command, so they see the tables as those calls leave them.
            DataTools.CurrentCommand = StringTable.GetString(-1927852629) 'se trova riferimento toglie legenda
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            ' Only one table is dropped here, against two in the concept-map branch, and no counts
            ' or transposition are done.
            fls = StringTable.GetString(-1927850665)
            DataTools.DropTable(fls)
            _firstShortValue = 0 ' ascii
            fls = StringTable.GetString(-1927850051)
            If DataTools.TableExists(fls) Then _firstShortValue = 1
            ' jw is tested once here for all sub-branches, whereas the concept-map path tests it
            ' inside each one.
            Dim jw As Short = 0
            fls = StringTable.GetString(-1927850622)
            If DataTools.TableExists(fls) Then jw = 1

            ' Here jw, not the legend text, chooses between the one-command and two-command forms.
            If DataTools.IsBusy Then
                If Not (_firstShortValue = 1) Then
                    If Not (jw = 1) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927848711) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927848867) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & ""
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    Else
                        ' When the table exists, a longer first command runs and a second command
                        ' that splices each number three times follows.
                        DataTools.CurrentCommand = StringTable.GetString(-1927848711) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927852768) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927859636)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927859600) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855479) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927859678) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927859219) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & ""
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    End If
                Else ' ascii
                    If Not (jw = 1) Then
                        ' Both jw cases run the same first command here; only the second command
                        ' differs, and it runs at the shared call after End If.
                        DataTools.CurrentCommand = StringTable.GetString(-1927848566) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927848621)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927855394) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855479) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927855457) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927855525) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927855561)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927848566) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927848621)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927859600) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855479) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927859678) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927859219) & Trim(AxisCombo.Text) & StringTable.GetString(-1927848892) & Trim(SeriesCombo.Text) & ""
                    End If
                    ' Runs the second command of whichever jw form was built; the first has
                    ' already run inside the branch.
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                End If
            Else
                ' This mirrors the IsBusy branch with the other set of text pieces and the same
                ' choices by _firstShortValue and jw.
                If Not (_firstShortValue = 1) Then
                    If Not (jw = 1) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927855141) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927855291) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & ""
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927855141) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927859334) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927859636)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927859600) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855479) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927860049) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927860109) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & ""

                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    End If
                Else  ' ascii

                    If Not (jw = 1) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927855879) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927856053)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927855394) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855479) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927852247) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927853029) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927852549)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927855879) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927856053)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927859600) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855479) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927860049) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & StringTable.GetString(-1927860109) & Trim(AxisCombo.Text) & StringTable.GetString(-1927855199) & Trim(SeriesCombo.Text) & ""
                    End If
                    ' This shared call runs the second command, as in the IsBusy branch.
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                End If
            End If
        End If


        ' m is used only by the coordinate range loop further down.
        Dim m As Integer
        ' Rows are stored from index 1, so index 0 is never filled. These arrays start with room
        ' for 300 rows and are enlarged below when the query returns more.
        Dim labx(300) As Double, laby(300) As Double
        Dim labz As String() = New String(300) {}
        ' labza is passed to ConfigureGraph with the other arrays but is not filled in this
        ' method, so its entries stay 0.
        Dim labza(300) As Double
        ' Outside the concept-map path all three charts are hidden while the data is read;
        ' SecondaryChart is made visible again further down.
        If Not (DataTools.IsFromConceptMap) Then
            SecondaryChart.Visible = False
            Chart.Visible = False
            Chart3D.Visible = False
        End If

        ' ErrorCode acts as a mode code here. The value 35, set when the legend text matches
        ' message 1247, is swapped below for 75, which later picks menu texts and colors. A 35
        ' already held from before takes the same path.
        If LegendCombo.Text = DataTools.Messages(1247) Then DataTools.ErrorCode = 35

        If Not (DataTools.ErrorCode = 35) Then
            ' Otherwise ErrorCode is reset to 0 and the default case query is used.
            DataTools.CurrentCommand = StringTable.GetString(-1927854380)
            DataTools.ErrorCode = 0
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927859809)
            DataTools.ErrorCode = 75
        End If
        ' Each result row needs at least four columns: 0 is compared with a marker text, 1 is the
        ' label, 2 is x and 3 is y. CStr and CDbl throw on values they cannot convert, such as
        ' DBNull.
        Dim dtCases As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
        _rowCount = dtCases.Rows.Count
        ' ReDim without Preserve makes new arrays with room for indexes 1 to _rowCount; for
        ' example, 420 rows give indexes 0 to 420.
        If _rowCount > 300 Then ReDim labx(_rowCount), laby(_rowCount), labz(_rowCount), labza(_rowCount)

        ' _iterationCount ends as the index of the first marker row, or 0 when no row matches.
        _iterationCount = 0 ' necessario per mandare a zero contenuto precedente
        For _rowIndex = 1 To _rowCount
            labz(_rowIndex) = CStr(dtCases.Rows(_rowIndex - 1).Item(1))  'casi
            labx(_rowIndex) = CDbl(dtCases.Rows(_rowIndex - 1).Item(2)) 'ordinate x
            laby(_rowIndex) = CDbl(dtCases.Rows(_rowIndex - 1).Item(3)) 'ordinate y
            ' A coordinate of exactly 0 is stored as 0.001; every other value, negative ones
            ' included, is kept as read.
            If labx(_rowIndex) = 0 Then labx(_rowIndex) = 0.001
            If laby(_rowIndex) = 0 Then laby(_rowIndex) = 0.001
            If DataTools.IsFromConceptMap Then
                ' From a concept map the whole first column must equal the marker text. On the
                ' other path only its first three characters are compared with it.
                If _iterationCount = 0 And dtCases.Rows(_rowIndex - 1).Item(0) = StringTable.GetString(-1927842204) Then
                    _iterationCount = _rowIndex ' inizio tabella contenuti
                End If
            Else
                If _iterationCount = 0 And Strings.Left(CStr(dtCases.Rows(_rowIndex - 1).Item(0)), 3) = StringTable.GetString(-1927842204) Then
                    _iterationCount = _rowIndex ' inizio tabella contenuti
                End If

            End If

        Next
        Dim abt As Short = 1
        ' Rows before the first marker are plotted as points: a marker at row 8 of 12 gives
        ' _pointCount 7, and rows 8 to 12 become annotations. With no marker, or a marker in row
        ' 1, _pointCount equals _rowCount and no annotations are made.
        If _iterationCount > 1 Then _pointCount = _iterationCount - 1 Else _pointCount = _rowCount
        _runLabel = StringTable.GetString(-1927854492)
        ' The chart is reinitialized and reset before SetupChart and ConfigureGraph, and the
        ' settings below come after ConfigureGraph, so they are applied on top of whatever it
        ' sets.
        SecondaryChart.PeUserInterface.Dialog.Modal = False
        SecondaryChart.PeFunction.Reinitialize()
        SecondaryChart.PeFunction.ReinitializeResetImage()
        SecondaryChart.PeFunction.Reset()
        DataTools.SetupChart(SecondaryChart)
        ' ConfigureGraph receives the full 1-based arrays together with _pointCount, abt set to 1
        ' and a fixed run label.
        ChartConfigurator.ConfigureGraph(SecondaryChart, labz, labx, laby, labza, _pointCount, abt, _runLabel)

        ' MinMax makes each axis use the ManualMin and ManualMax values. These are computed below
        ' only outside the concept-map path.
        SecondaryChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        SecondaryChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        SecondaryChart.PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax
        Dim maxx, maxy, minx, miny As Single
        If Not DataTools.IsFromConceptMap Then
            ' The scan covers all _rowCount rows, annotation rows included, and then adds a 0.25
            ' margin on each side: x values from -1.2 to 0.8 give limits -1.45 and 1.05.
            maxx = -9999
            minx = 9999
            maxy = -9999
            miny = 9999
            For m = 0 To _rowCount - 1 ' calcola range di coordinate limitandola a abx se spuria
                If labx(m + 1) > maxx Then maxx = labx(m + 1)
                If laby(m + 1) > maxy Then maxy = laby(m + 1)
                If labx(m + 1) < minx Then minx = labx(m + 1)
                If laby(m + 1) < miny Then miny = laby(m + 1)
            Next
            SecondaryChart.PeGrid.Configure.ManualMaxX = maxx + 0.25
            SecondaryChart.PeGrid.Configure.ManualMinX = minx - 0.25
            SecondaryChart.PeGrid.Configure.ManualMaxY = maxy + 0.25
            SecondaryChart.PeGrid.Configure.ManualMinY = miny - 0.25
        End If
        Dim labd As String
        ' Annotations are built only when a marker split the rows; otherwise only the annotation
        ' menu control is switched on.
        If Not (_pointCount = _rowCount) Then
            'note per testi spuri
            SecondaryChart.PeAnnotation.Show = True
            ' Text size 90 and in-front drawing apply to all annotations added in the loop.
            SecondaryChart.PeFont.GraphAnnotationTextSize = 90
            SecondaryChart.PeAnnotation.InFront = True
            SecondaryChart.PeUserInterface.Menu.AnnotationControl = True
            ' Annotation i takes row _pointCount + 1 + i. With 12 rows and _pointCount 7, the loop
            ' runs i = 0 to 4 for rows 8 to 12, the marker row included. Type 37 and InFront 2 are
            ' passed as raw enum values, and the text is drawn in blue.
            For _rowIndex = 0 To _rowCount - _pointCount - 1
                SecondaryChart.PeAnnotation.Graph.X(_rowIndex) = labx(_pointCount + 1 + _rowIndex)
                SecondaryChart.PeAnnotation.Graph.Y(_rowIndex) = laby(_pointCount + 1 + _rowIndex)
                SecondaryChart.PeAnnotation.Graph.Type(_rowIndex) = 37
                SecondaryChart.PeAnnotation.Graph.Color(_rowIndex) = System.Drawing.Color.FromArgb(255, 0, 0, 255)
                SecondaryChart.PeAnnotation.Graph.Text(_rowIndex) = labz(_pointCount + 1 + _rowIndex)
                SecondaryChart.PeAnnotation.Graph.InFront(_rowIndex) = CType(2, AnnotationInFront)
            Next
        Else
            SecondaryChart.PeUserInterface.Menu.AnnotationControl = True
        End If


        SecondaryChart.PeUserInterface.HotSpot.Data = True
        SecondaryChart.PeUserInterface.HotSpot.GraphAnnotation = True
        ' Alpha 200 gives annotations a partly transparent white background, and Moveable lets the
        ' user drag them.
        SecondaryChart.PeAnnotation.Graph.BackColor = System.Drawing.Color.FromArgb(200, 255, 255, 255)
        SecondaryChart.PeAnnotation.Graph.Moveable = True
        SecondaryChart.PePlot.Option.AllowDataLabels = CType(2, AllowDataLabels)
        ' Both branches set the same titles, fonts and menu switches. They differ in colors, in
        ' the custom menu slot that gets the ErrorCode 75 text, and in the rule for adding the x-y
        ' title items.
        If Not (DataTools.IsFromConceptMap) Then
            labd = Trim(AxisCombo.Text) & StringTable.GetString(-1927855096) & Trim(SeriesCombo.Text)
            ' The main title is the legend combo text. The subtitle quotes each number next to its
            ' DataTools.AxisInertia value, formatted by a fixed format text.
            SecondaryChart.PeString.MainTitle = LegendCombo.Text
            ' Axis and series numbers are converted again with CDbl and CInt here. The same
            ' numbers then index DataTools.AxisInertia.
            SecondaryChart.PeString.SubTitle = StringTable.GetString(-1927848409) & Str(CDbl(AxisCombo.Text)) & StringTable.GetString(-1927855088) & String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(CDbl(AxisCombo.Text)))) & StringTable.GetString(-1927855064) & Str(CDbl(SeriesCombo.Text)) & StringTable.GetString(-1927855088) & String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(CDbl(SeriesCombo.Text)))) & StringTable.GetString(-1927854651)
            SecondaryChart.PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
            SecondaryChart.PeFont.SubTitle.Bold = False
            SecondaryChart.PeFont.FontSize = CType(1, Gigasoft.ProEssentials.Enums.FontSize)
            SecondaryChart.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
            SecondaryChart.PeFont.MainTitle.Bold = False
            SecondaryChart.PeUserInterface.Cursor.PromptTracking = False
            SecondaryChart.PeUserInterface.Menu.DataShadow = CType(0, MenuControl)
            SecondaryChart.PeUserInterface.Menu.DataPrecision = CType(0, MenuControl)
            SecondaryChart.PeUserInterface.Menu.IncludeDataLabels = CType(0, MenuControl)
            SecondaryChart.PeUserInterface.Menu.MarkDataPoints = CType(0, MenuControl)
            SecondaryChart.PeUserInterface.Menu.ShowLegend = CType(0, MenuControl)
            SecondaryChart.PeUserInterface.Menu.PlotMethod = CType(0, MenuControl)
            SecondaryChart.Visible = True
            ' ErrorCode 75 here means the legend matched message 1247 at the query step. It swaps
            ' the text placed in custom menu slot 0.
            If Not (DataTools.ErrorCode = 75) Then
                _subtitleText = DataTools.Messages(1445) & StringTable.GetString(-1927854615) & DataTools.Messages(205) & StringTable.GetString(-1927854615) & DataTools.Messages(174)
                SecondaryChart.PeUserInterface.Menu.CustomMenuText(0) = _subtitleText
            Else
                _exportFileName = StringTable.GetString(-1927859945) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)
                SecondaryChart.PeUserInterface.Menu.CustomMenuText(0) = _exportFileName
            End If
            ' Both x-y title items are added only when the axis number is at least the series
            ' number: yes for axis 3 with series 2, no for axis 1 with series 2.
            If Val(Trim(AxisCombo.Text)) >= Val(Trim(SeriesCombo.Text)) Then
                'dialogo x-y title
                SecondaryChart.PeUserInterface.Menu.CustomMenu(0, 1) = CType(1, CustomMenu)
                SecondaryChart.PeUserInterface.Menu.CustomMenu(0, 2) = CType(1, CustomMenu)
                'end di titoli
            End If

            ' Outside the concept-map path these colors apply whatever ErrorCode holds; the
            ' concept-map branch applies them only when ErrorCode is not 75.
            SecondaryChart.PeColor.QuickStyle = CType(4, QuickStyle)
            SecondaryChart.PeColor.Desk = System.Drawing.Color.FromArgb(255, 255, 255, 204)
            SecondaryChart.PeColor.GraphBackground = System.Drawing.Color.FromArgb(255, 255, 255, 204)
            SecondaryChart.PeColor.GraphForeground = System.Drawing.Color.FromArgb(255, 0, 0, 0)
            SecondaryChart.PeFont.Label.Font = StringTable.GetString(-1927844875)
            Chart.Visible = False
            SecondaryChart.Visible = True
            ' After drawing, export is enabled and load disabled, the same in both branches.
            ExportButton.Enabled = True
            LoadButton.Enabled = False
        Else ' dalla mappa temi mentali
            labd = Trim(AxisCombo.Text) & StringTable.GetString(-1927855096) & Trim(SeriesCombo.Text)
            SecondaryChart.PeString.MainTitle = LegendCombo.Text
            SecondaryChart.PeString.SubTitle = StringTable.GetString(-1927848409) & Str(CDbl(AxisCombo.Text)) & StringTable.GetString(-1927855088) & String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(CDbl(AxisCombo.Text)))) & StringTable.GetString(-1927855064) & Str(CDbl(SeriesCombo.Text)) & StringTable.GetString(-1927855088) & String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(CDbl(SeriesCombo.Text)))) & StringTable.GetString(-1927854651)
            SecondaryChart.PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
            SecondaryChart.PeFont.SubTitle.Bold = False
            SecondaryChart.PeFont.FontSize = CType(1, Gigasoft.ProEssentials.Enums.FontSize)
            SecondaryChart.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
            SecondaryChart.PeFont.MainTitle.Bold = False
            SecondaryChart.PeUserInterface.Cursor.PromptTracking = False
            SecondaryChart.PeUserInterface.Menu.DataShadow = CType(0, MenuControl)
            SecondaryChart.PeUserInterface.Menu.DataPrecision = CType(0, MenuControl)
            SecondaryChart.PeUserInterface.Menu.IncludeDataLabels = CType(0, MenuControl)
            SecondaryChart.PeUserInterface.Menu.MarkDataPoints = CType(0, MenuControl)
            SecondaryChart.PeUserInterface.Menu.ShowLegend = CType(0, MenuControl)
            SecondaryChart.PeUserInterface.Menu.PlotMethod = CType(0, MenuControl)
            ' Desk starts white here and is overwritten with the pale yellow below unless
            ' ErrorCode is 75.
            SecondaryChart.PeColor.Desk = System.Drawing.Color.FromArgb(255, 255, 255, 255)
            SecondaryChart.Visible = True
            ' Slot 0 gets the three-message text. With ErrorCode 75, _exportFileName is then
            ' overwritten and placed in slot 1, so both slots carry text.
            _exportFileName = DataTools.Messages(1445) & StringTable.GetString(-1927854615) & DataTools.Messages(205) & StringTable.GetString(-1927854615) & DataTools.Messages(174)
            SecondaryChart.PeUserInterface.Menu.CustomMenuText(0) = _exportFileName
            If Not (DataTools.ErrorCode = 75) Then
                SecondaryChart.PeColor.QuickStyle = CType(4, QuickStyle)
                SecondaryChart.PeColor.Desk = System.Drawing.Color.FromArgb(255, 255, 255, 204)
                SecondaryChart.PeColor.GraphBackground = System.Drawing.Color.FromArgb(255, 255, 255, 204)
                SecondaryChart.PeColor.GraphForeground = System.Drawing.Color.FromArgb(255, 0, 0, 0)
                SecondaryChart.PeFont.Label.Font = StringTable.GetString(-1927844875)
                ' The same three-message text also goes into _subtitleText unless the legend
                ' matches message 1247; slot 0 shows that text either way.
                If Not (LegendCombo.Text = DataTools.Messages(1247)) Then
                    _subtitleText = DataTools.Messages(1445) & StringTable.GetString(-1927854615) & DataTools.Messages(205) & StringTable.GetString(-1927854615) & DataTools.Messages(174)
                    SecondaryChart.PeUserInterface.Menu.CustomMenuText(0) = _subtitleText
                End If
            Else
                _exportFileName = StringTable.GetString(-1927859945) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)
                SecondaryChart.PeUserInterface.Menu.CustomMenuText(1) = _exportFileName
            End If

            ' Here the x-y title items go in menu slot 1, and they are also added when 50 or more
            ' points are plotted, for example axis 1 and series 2 with 60 points.
            If Val(Trim(AxisCombo.Text)) >= Val(Trim(SeriesCombo.Text)) Or _pointCount >= 50 Then
                'dialogo x-y title
                SecondaryChart.PeUserInterface.Menu.CustomMenu(1, 1) = CType(1, CustomMenu)
                SecondaryChart.PeUserInterface.Menu.CustomMenu(1, 2) = CType(1, CustomMenu)
                'end di titoli
            End If

            ' Chart3D is hidden here as well; outside the concept-map path it was hidden earlier
            ' with the other charts.
            Chart.Visible = False
            Chart3D.Visible = False
            SecondaryChart.Visible = True
            ExportButton.Enabled = True
            LoadButton.Enabled = False
        End If
        ' Demo mode is applied last, so its white colors and border override those set by
        ' whichever branch ran.
        Saventidea.Visible = False
        If DataTools.IsDemoMode Then
            SecondaryChart.PeColor.Desk = System.Drawing.Color.White
            SecondaryChart.PeColor.GraphBackground = System.Drawing.Color.White
            SecondaryChart.PeConfigure.BorderTypes = CType(2, TABorder)
        End If
        ' Refresh applies all the settings made above before the guide check runs.
        SecondaryChart.Refresh()
        SecondaryChart.Visible = True
        ' The guide opens only when the legend matches message 1247 and more than 20 points are
        ' plotted. _isClosing makes it open once, since nothing in this method clears it.
        If LegendCombo.Text = DataTools.Messages(1247) And _pointCount > 20 Then
            If Not _isClosing Then
                _isClosing = True
                ShowConceptMapGuide() ' mappa concettuale gide
            End If
        End If
    End Sub

    ''' <summary>
    ''' Updates the legend flags of the texts table and rebuilds the concept-map table before the
    ''' map is redrawn (the note at its call). The first commit keeps none of its commands.
    ''' </summary>
    Private Sub RefreshLegendFlags()
    End Sub

    ''' <summary>
    ''' The concept-map guide, shown at most once. The first commit keeps none of its texts.
    ''' </summary>
    Private Sub ShowConceptMapGuide()
    End Sub

End Class
