' Runs the start-up sequence that prepares database tables and option state before an analysis,
' taking one of two paths chosen by DataTools.UseLegacyConfig. On the legacy path it drops work
' tables, may ask the user to confirm cleanup commands, and applies options. When FormatCode is 99
' it imports a data file, exports results behind a busy ProgressForm and rebuilds level-related
' tables. On the other path it asks the user what to do with existing tables, may show ChartForm,
' stores or reads language codes, and can import and export as well. That path ends by checking
' two row counts against fixed ranges before it clears UseLegacyConfig. All state passes through
' DataTools fields such as CurrentCommand, ScalarResult, ErrorCode, FormatCode and LanguageCodes;
' ErrorCode is read after each dialog to pick the branch, and every early exit jumps to the f2
' label at the end.
Partial Module ReportBuilder

    Sub RunStartup()

        Dim ff, f0 As Integer
        Dim C0, C1, C2 As String
        Dim g1 As Long
        Dim L1 As Long
        Dim L2 As Long
        Dim L3 As Long
        Dim T0 As Long
        Dim S4 As String
        Dim W0 As Object
        Dim N1, N2 As Long
        Dim C5, C6 As String
        Dim f, fa, fb As Integer
        Dim f1 As OptionsDialog2
        Dim JJ, S2 As String
        Dim T1, T3 As DataTable
        Dim k1 As Integer
        Dim objForm3 As New ProgressForm
        Dim objForm4 As ProgressForm
        Dim R1, R2 As DataRow
        Dim f3 As OptionsDialog2
        Dim objForm As ProgressForm
        Dim TA, TB As DataTable
        Dim i As Integer
        Dim ST1, ST2 As String
        Dim ob As Object


        ' The legacy path sets UseLegacyConfig back to True on its completing branches. The other
        ' path sets it to False only after both count checks pass, so the flag decides which
        ' branch a later call takes.
        If DataTools.UseLegacyConfig = True Then
            ' Four work tables are dropped before anything else, so later steps never see their
            ' contents from an earlier run. The table named first is dropped again and refilled
            ' further down.
            C1 = StringTable.GetString(-1928055731)
            Call DataTools.DropTable(C1)

            C1 = StringTable.GetString(-1928054442)
            Call DataTools.DropTable(C1)

            C1 = StringTable.GetString(-1928054418)
            Call DataTools.DropTable(C1)

            C1 = StringTable.GetString(-1928054528)
            Call DataTools.DropTable(C1)

            ' Query pattern used throughout: the SQL text goes into CurrentCommand, ScalarResult
            ' is zeroed, and QueryCount writes its answer back into ScalarResult, which is then
            ' copied to a local.
            DataTools.CurrentCommand = StringTable.GetString(-1927931307)
            DataTools.ScalarResult = 0
            Call DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
            L1 = DataTools.ScalarResult

            ' T0 becomes 1 only when column ST2 exists in ST1. That is the only case in which the
            ' user is asked to confirm the cleanup below.
            T0 = 0
            ST1 = StringTable.GetString(-1927930228)
            ST2 = StringTable.GetString(-1927843272)
            If DataTools.ColumnExists(ST1, ST2) Then T0 = 1
            ' CurrentLevel starts at 0 on this path. It is overwritten later only on the
            ' import-success branch or when the options step returns ErrorCode 2.
            DataTools.CurrentLevel = 0
            If T0 = 1 Then
                ' A Yes/No question built from two message entries around a fixed string. Yes runs
                ' three commands and a conditional drop. No clears IsBusy and jumps straight to
                ' the end, skipping options, import and export.
                f0 = MsgBox(DataTools.Messages(1133) + StringTable.GetString(-1927843940) + DataTools.Messages(1187), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If f0 = vbYes Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927458406)
                    Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927458471)
                    Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927930976)
                    Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.TableName = StringTable.GetString(-1927845743)
                    ' f is a local Integer and starts at 0, so it is 1 here only if the table
                    ' exists. It is read just once, by the next If.
                    If DataTools.TableExists(DataTools.TableName) Then f = 1
                    If f = 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1928036391)
                        DataTools.ScalarResult = 0
                        Call DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                        L2 = DataTools.ScalarResult
                        ' The two tables are dropped only when the count is exactly 1. For
                        ' example, a count of 0 or 2 leaves both in place.
                        If L2 = 1 Then
                            C1 = StringTable.GetString(-1927845743)
                            Call DataTools.DropTable(C1)
                            C1 = StringTable.GetString(-1927872107)
                            Call DataTools.DropTable(C1)
                        End If
                    End If
                Else
                    DataTools.IsBusy = False
                    GoTo f2
                End If
            End If

            ' OptionValues(15) is set to 2 before the options step. The cancel branch further down
            ' resets it to 0.
            DataTools.OptionValues(15) = 2
            DataTools.OptionsChanged = False
            ' When the options dialog is turned off, fixed defaults stand in for the user's
            ' answer. SelectedNumber becomes 10 and ErrorCode becomes 2, so if no import follows,
            ' the ErrorCode 2 branch copies 10 into CurrentLevel and then zeroes SelectedNumber.
            If DataTools.ShowOptionsDialog = False Then
                DataTools.OptionValues(7) = 0
                DataTools.LanguageCodes(13) = String.Empty
                DataTools.OptionFlag = False
                DataTools.SelectedNumber = 10
                DataTools.ErrorCode = 2
                ' The same default block appears on the non-legacy path, where UseLegacyConfig
                ' differs. OptionValues(16) therefore records which path applied the defaults: 1
                ' or 2.
                If DataTools.UseLegacyConfig = True Then
                    DataTools.OptionValues(16) = 1
                Else
                    DataTools.OptionValues(16) = 2
                End If
            Else
                ' OptionsChanged is cleared again after the dialog closes, whatever the dialog did
                ' to it.
                f1 = New OptionsDialog2
                f1.ShowDialog()
                DataTools.OptionsChanged = False
            End If

            ' FormatCode 99 requests an import. It is set to 2 before ImportDataFile, so a value
            ' of 99 afterwards can only mean the import put it back, and that is treated as
            ' failure (ErrorCode 3).
            If DataTools.FormatCode = 99 Then
                DataTools.FormatCode = 2
                Call ImportDataFile()

                If DataTools.FormatCode = 99 Then
                    DataTools.ErrorCode = 3
                Else
                    ' ExportStatus 2 is set before the legacy export; the non-legacy export uses
                    ' 1. ExportResults signals failure by leaving ExportStatus at 99, which is
                    ' checked after the form closes.
                    DataTools.ExportStatus = 2
                    ' The form is set up as a non-interactive notice: all choice buttons are
                    ' hidden and BusyBar is shown. Show is modeless and Refresh paints it before
                    ' the synchronous ExportResults call holds the UI thread.
                    objForm3.BackColor = ColorTranslator.FromOle(12648447)
                    objForm3.TextLine1.BackColor = ColorTranslator.FromOle(12648447)
                    objForm3.TextLine2.BackColor = ColorTranslator.FromOle(12648447)
                    objForm3.Text = DataTools.Messages(1410)
                    objForm3.TextLine1.Text = DataTools.Messages(407)
                    objForm3.TextLine2.Text = UCase(DataTools.Messages(219))
                    objForm3.TextLine1.Visible = True
                    objForm3.TextLine2.Visible = True
                    objForm3.TextLine3.Visible = False
                    objForm3.Choice1.Visible = False
                    objForm3.Choice2.Visible = False
                    objForm3.Choice3.Visible = False
                    objForm3.OkChoice.Visible = False
                    objForm3.BusyBar.Visible = True
                    objForm3.Show()
                    objForm3.Refresh()
                    Call ReportExporter.ExportResults()
                    objForm3.Close()
                    ' On export failure the same fourteen work tables dropped on the success
                    ' branch are removed, the cursor is set back to default and ExportStatus is
                    ' reset to 0. UseLegacyConfig is left unchanged.
                    If DataTools.ExportStatus = 99 Then
                        C1 = StringTable.GetString(-1927809957)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809923)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927810027)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927810021)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809994)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809595)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809590)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927849265)
                        Call DataTools.DropTable(C1)

                        C1 = StringTable.GetString(-1927809562)
                        Call DataTools.DropTable(C1)

                        C1 = StringTable.GetString(-1927809549)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809653)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809637)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809614)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809707)
                        Call DataTools.DropTable(C1)
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        DataTools.ExportStatus = 0
                    Else
                        ' On success two of the work tables are dropped first, before the two
                        ' commands and the level rebuild that follow.
                        C1 = StringTable.GetString(-1927809562)
                        Call DataTools.DropTable(C1)

                        C1 = StringTable.GetString(-1927809549)
                        Call DataTools.DropTable(C1)
                        DataTools.CurrentCommand = StringTable.GetString(-1927458528)
                        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1928013182)
                        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        ' StepCode 8 and FormatCode 99 are written before the rebuild.
                        ' CurrentLevel is restored from StoredLevel so the recount below can be
                        ' compared with the value kept before the export.
                        DataTools.StepCode = 8
                        DataTools.FormatCode = 99
                        DataTools.CurrentLevel = DataTools.StoredLevel
                        DataTools.OptionValues(13) = 3
                        ' This table was also dropped at the very start; it is dropped again here
                        ' and, when the level changes, refilled from T1 below.
                        C1 = StringTable.GetString(-1928055731)
                        Call DataTools.DropTable(C1)
                        DataTools.CurrentCommand = StringTable.GetString(-1927456783)
                        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        ' The level is recounted from the database. The rows are renumbered and
                        ' stored back only when the new count differs from StoredLevel, and
                        ' StoredLevel takes the new value first.
                        DataTools.CurrentCommand = StringTable.GetString(-1928031602)
                        DataTools.ScalarResult = 0
                        Call DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                        DataTools.CurrentLevel = CShort(DataTools.ScalarResult)
                        If DataTools.CurrentLevel <> DataTools.StoredLevel Then
                            DataTools.StoredLevel = DataTools.CurrentLevel
                            DataTools.CurrentCommand = StringTable.GetString(-1928010549)
                            T1 = DataTools.LoadTable(DataTools.CurrentCommand)

                            ' Each row gets a label built from its 1-based position. Str adds a
                            ' leading space for positive numbers and Trim removes it. Positions 1
                            ' to 9 (k1 < 9) get an extra fixed prefix and later positions do not.
                            ' For example, k1 = 0 gives prefix + "1", while k1 = 9 gives plain
                            ' "10".
                            For k1 = 0 To (T1.Rows.Count - 1)
                                C0 = Nothing
                                If k1 < 9 Then
                                    C0 = StringTable.GetString(-1927862557) + Format(Trim(Str(k1 + 1)), String.Empty)
                                Else
                                    C0 = Format(Trim(Str(k1 + 1)), String.Empty)
                                End If
                                ' The stored value is a second fixed string followed by C0, so
                                ' every row carries the same leading text before its number.
                                T1.Rows(k1).Item(StringTable.GetString(-1927820605)) = StringTable.GetString(-1927923032) + C0
                            Next

                            DataTools.CurrentCommand = StringTable.GetString(-1927456966)
                            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            JJ = StringTable.GetString(-1928055731)
                            ' AppendRows takes an Object, so the table goes through ob and is cast
                            ' back. If AppendRows replaces the object, T1 refers to the
                            ' replacement afterwards.
                            ob = T1
                            Call DataTools.AppendRows(ob, JJ)
                            T1 = CType(ob, DataTable)
                            C1 = StringTable.GetString(-1927809637)
                            Call DataTools.DropTable(C1)
                            DataTools.CurrentCommand = StringTable.GetString(-1927457564)
                            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1927457690)
                            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1927887272)
                            S2 = StringTable.GetString(-1927888247)
                            Call DataTools.ExecuteScalar(DataTools.CurrentCommand, S2)
                        End If
                        ' The table is created only when it is missing. StoredLevel is placed into
                        ' the command text via Trim(Str(...)), so a level of 4 appears as "4" with
                        ' no space.
                        DataTools.TableName = StringTable.GetString(-1928054418)
                        If DataTools.TableExists(DataTools.TableName) = False Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927457776) + Trim(Str(DataTools.StoredLevel)) + StringTable.GetString(-1927457377)
                            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If
                        ' The level is counted once more after the possible creation step, and
                        ' StoredLevel is synchronised with it. The second creation check below
                        ' therefore uses the current figure.
                        DataTools.CurrentCommand = StringTable.GetString(-1928031602)
                        DataTools.ScalarResult = 0
                        Call DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                        DataTools.CurrentLevel = CShort(DataTools.ScalarResult)
                        DataTools.StoredLevel = DataTools.CurrentLevel
                        DataTools.TableName = StringTable.GetString(-1927840667)
                        If DataTools.TableExists(DataTools.TableName) = False Then
                            DataTools.CurrentCommand = StringTable.GetString(-1928012875) + Trim(Str(DataTools.StoredLevel)) + StringTable.GetString(-1928012931)
                            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If
                        ' The same fourteen work tables as on the failure branch are dropped, so
                        ' both outcomes leave them absent. Only success then sets OptionValues(13)
                        ' to 3 and keeps UseLegacyConfig True.
                        C1 = StringTable.GetString(-1927809957)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809923)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927810027)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927810021)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809994)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809595)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809590)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927849265)
                        Call DataTools.DropTable(C1)

                        C1 = StringTable.GetString(-1927809562)
                        Call DataTools.DropTable(C1)

                        C1 = StringTable.GetString(-1927809549)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809653)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809637)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809614)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927809707)
                        Call DataTools.DropTable(C1)

                        DataTools.OptionValues(13) = 3
                        DataTools.UseLegacyConfig = True
                    End If
                End If
            Else
                ' Without an import, ErrorCode 3 or 1532 is handled as a cancel that zeroes
                ' SelectedNumber and OptionValues(15). Any other code moves on to StepCode 8.
                ' ErrorCode 2 first turns SelectedNumber into CurrentLevel.
                If DataTools.ErrorCode = 3 Or DataTools.ErrorCode = 1532 Then
                    DataTools.SelectedNumber = 0
                    DataTools.OptionValues(15) = 0
                Else
                    If DataTools.ErrorCode = 2 Then
                        DataTools.CurrentLevel = CShort(DataTools.SelectedNumber)
                        DataTools.SelectedNumber = 0
                    End If
                    DataTools.StepCode = 8
                    DataTools.UseLegacyConfig = True
                End If
            End If
        Else
            ' LanguageCodes(1) starts empty on this path. It can be filled by ChartForm or from a
            ' stored table, and its value picks which count query and range check run near the
            ' end.
            DataTools.LanguageCodes(1) = String.Empty
            DataTools.TableName = StringTable.GetString(-1927926454)
            ' If the first table is missing, two related tables are dropped and the user is not
            ' asked anything. fa then keeps its default of 0.
            If DataTools.TableExists(DataTools.TableName) = False Then
                C1 = StringTable.GetString(-1927926511)
                Call DataTools.DropTable(C1)

                C1 = StringTable.GetString(-1927926606)
                Call DataTools.DropTable(C1)
            Else
                ' A single text value is read from the database. Comparing it with a fixed string
                ' decides whether the dialog shows a generic three-line prompt or a detailed line
                ' with a count.
                W0 = String.Empty
                DataTools.CurrentCommand = StringTable.GetString(-1927926308)
                C5 = String.Empty
                Call DataTools.ExecuteScalar(DataTools.CurrentCommand, C5)
                W0 = C5
                objForm3.Text = DataTools.Messages(1053)

                objForm3.TextLine1.Visible = True
                objForm3.TextLine2.Visible = True
                objForm3.TextLine3.Visible = True
                If W0 <> StringTable.GetString(-1927912075) Then
                    objForm3.TextLine1.Text = DataTools.Messages(446)
                    objForm3.TextLine2.Text = DataTools.Messages(118)
                    objForm3.TextLine3.Text = DataTools.Messages(115)
                    objForm3.Choice1.Text = DataTools.Messages(879)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927931219)
                    DataTools.ScalarResult = 0
                    Call DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                    N1 = DataTools.ScalarResult
                    ' N1 is embedded with Str, which puts a space before it. Left(..., Len - 1)
                    ' drops the last character of message 1415, so that entry must not be empty,
                    ' because a negative length makes Left raise an ArgumentException.
                    objForm3.TextLine2.Text = StringTable.GetString(-1927906585) & DataTools.Messages(184) & StringTable.GetString(-1927942742) & UCase(DataTools.Messages(1522)) & StringTable.GetString(-1927846139) & DataTools.Messages(1523) & StringTable.GetString(-1927846139) & UCase(DataTools.Messages(276)) & StringTable.GetString(-1927909407) & Str(N1) & Left(DataTools.Messages(1415), Len(DataTools.Messages(1415)) - 1)
                    objForm3.TextLine3.Text = DataTools.Messages(115)
                    objForm3.Choice1.Text = DataTools.Messages(184)
                    objForm3.TextLine1.Visible = False
                    objForm3.TextLine2.Visible = True
                    objForm3.TextLine3.Visible = True
                End If

                objForm3.Choice2.Text = DataTools.Messages(776)
                objForm3.Choice3.Text = DataTools.Messages(1255)

                objForm3.Choice1.Visible = True
                objForm3.Choice2.Visible = True
                objForm3.Choice3.Visible = True
                objForm3.OkChoice.Visible = True
                objForm3.BusyBar.Visible = False

                ' DialogMode tells the shared ProgressForm which set of choices is being offered.
                ' Afterwards ErrorCode is read: 3 leaves, 2 asks for a confirmed wipe, and 1 sets
                ' fa.
                DataTools.DialogMode = StringTable.GetString(-1928054980)
                objForm3.ShowDialog()

                ' The form is closed on both routes, before the early exit and before the normal
                ' continuation.
                If DataTools.ErrorCode = 3 Then
                    objForm3.Close()
                    GoTo f2
                End If
                objForm3.Close()

                If DataTools.ErrorCode = 2 Then
                    ' On Yes, six tables are dropped, plus a command if a seventh table exists. On
                    ' No, ErrorCode is forced to 3 so the run ends as a cancel.
                    ff = MsgBox(DataTools.Messages(297), MsgBoxStyle.YesNo)
                    If ff = vbYes Then
                        C1 = StringTable.GetString(-1927926511)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927926454)
                        Call DataTools.DropTable(C1)

                        C1 = StringTable.GetString(-1927926606)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927926439)
                        Call DataTools.DropTable(C1)

                        C1 = StringTable.GetString(-1927845828)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927926415)
                        Call DataTools.DropTable(C1)
                        C1 = StringTable.GetString(-1927845743)
                        If DataTools.TableExists(C1) = True Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927456116)
                            Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If
                    Else
                        DataTools.ErrorCode = 3
                        GoTo f2
                    End If
                End If

                ' fa becomes 1 only for ErrorCode 1. fa = 1 later skips the options dialog,
                ' recreates a table from a queried number and runs the extra steps before the
                ' final checks.
                fa = 0
                If DataTools.ErrorCode = 1 Then fa = 1
            End If

            DataTools.TableName = StringTable.GetString(-1927872107)
            ' f stays 0 unless this table exists. Together with g1 and fa it decides whether the
            ' second prompt appears.
            If DataTools.TableExists(DataTools.TableName) = True Then f = 1
            DataTools.CurrentCommand = StringTable.GetString(-1927456163)
            DataTools.ScalarResult = 0
            Call DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ScalarResult)
            g1 = DataTools.ScalarResult

            If DataTools.ShowOptionsDialog = False Then
                DataTools.LanguageCodes(1) = String.Empty
            Else
                ' The second prompt needs all three conditions. For example, the table existing
                ' with g1 = 1 is not enough, and neither is g1 = 5 when fa = 1.
                If f = 1 And g1 > 1 And fa <> 1 Then
                    objForm4 = New ProgressForm
                    objForm4.Text = DataTools.Messages(1053)
                    objForm4.TextLine1.Visible = False
                    objForm4.TextLine2.Text = DataTools.Messages(841)
                    objForm4.TextLine2.Visible = True
                    objForm4.TextLine3.Visible = False
                    objForm4.Choice1.Text = StringTable.GetString(-1927844832)
                    objForm4.Choice2.Text = DataTools.Messages(982)
                    objForm4.Choice3.Text = DataTools.Messages(1255)
                    objForm4.Choice1.Visible = True
                    objForm4.Choice2.Visible = True
                    objForm4.Choice3.Visible = True
                    objForm4.OkChoice.Visible = True
                    objForm4.BusyBar.Visible = False
                    ' A separate ProgressForm instance is used here and disposed on both exits.
                    ' ErrorCode 3 stops the run; ErrorCode 2 opens ChartForm with LanguageCodes(1)
                    ' preset to a marker string.
                    DataTools.DialogMode = StringTable.GetString(-1928041682)
                    objForm4.ShowDialog()
                    If DataTools.ErrorCode = 3 Then
                        objForm4.Close()
                        objForm4.Dispose()
                        GoTo f2
                    End If

                    objForm4.Close()
                    objForm4.Dispose()
                    If DataTools.ErrorCode = 2 Then
                        DataTools.LanguageCodes(1) = StringTable.GetString(-1928049069)
                        My.Forms.ChartForm.ShowDialog()

                        ' After ChartForm the run stops in two cases: LanguageCodes(1) was
                        ' cleared, or it still holds the marker while LanguageCodes(3) is empty.
                        ' Any other outcome continues.
                        If DataTools.LanguageCodes(1) = String.Empty Then GoTo f2
                        If DataTools.LanguageCodes(1) = StringTable.GetString(-1928049069) And DataTools.LanguageCodes(3) = String.Empty Then GoTo f2
                    End If
                End If
            End If

            ' CurrentLevel is reset before the language table is read or written. A level is only
            ' set again later, by the options step or the fa = 1 recount.
            DataTools.CurrentLevel = 0
            DataTools.TableName = StringTable.GetString(-1927926606)
            If DataTools.TableExists(DataTools.TableName) = True Then fb = 1

            ' If the language table exists, its column names are read. When the first one equals
            ' the marker, LanguageCodes(1) to (3) are restored from the names, overriding what
            ' ChartForm set.
            If fb = 1 Then
                DataTools.CurrentCommand = StringTable.GetString(-1927455823)
                TA = DataTools.LoadTable(DataTools.CurrentCommand)
                If TA.Columns(0).ColumnName.ToString = StringTable.GetString(-1927845454) Then
                    DataTools.LanguageCodes(1) = StringTable.GetString(-1928049069)
                    DataTools.LanguageCodes(2) = TA.Columns(1).ColumnName.ToString
                    DataTools.LanguageCodes(3) = TA.Columns(2).ColumnName.ToString
                End If
            Else
                ' Otherwise a command runs and a one-row, three-column table is built. The row
                ' holds the marker and both codes when LanguageCodes(1) is the marker, or a
                ' different fixed string with two empty values when it is not.
                DataTools.CurrentCommand = StringTable.GetString(-1927933898)
                Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                TB = New DataTable
                TB.Columns.Add(StringTable.GetString(-1927285419))
                TB.Columns.Add(StringTable.GetString(-1927997897))
                TB.Columns.Add(StringTable.GetString(-1927285413))

                If DataTools.LanguageCodes(1) = StringTable.GetString(-1928049069) Then
                    R1 = TB.NewRow()
                    R1.Item(StringTable.GetString(-1927285419)) = StringTable.GetString(-1927845454)
                    R1.Item(StringTable.GetString(-1927843979)) = DataTools.LanguageCodes(2)
                    R1.Item(StringTable.GetString(-1927285413)) = DataTools.LanguageCodes(3)
                    TB.Rows.Add(R1)
                Else
                    R2 = TB.NewRow()
                    R2.Item(StringTable.GetString(-1927285419)) = StringTable.GetString(-1927844832)
                    R2.Item(StringTable.GetString(-1927843979)) = String.Empty
                    R2.Item(StringTable.GetString(-1927285413)) = String.Empty
                    TB.Rows.Add(R2)
                End If

                S4 = StringTable.GetString(-1927926606)
                ' As with T1, the table passes through an Object for AppendRows and is cast back.
                ' Its rows go into the table whose existence was just tested.
                ob = TB
                Call DataTools.AppendRows(ob, S4)
                TB = CType(ob, DataTable)
            End If
            ' The options step is skipped when fa = 1. When the dialog is off, the same defaults
            ' as on the legacy path apply, but OptionValues(16) comes out as 2 because
            ' UseLegacyConfig is False here.
            If fa <> 1 Then
                DataTools.OptionsChanged = False
                If DataTools.ShowOptionsDialog = False Then
                    DataTools.OptionValues(7) = 0
                    DataTools.LanguageCodes(13) = String.Empty
                    DataTools.OptionFlag = False
                    DataTools.SelectedNumber = 10
                    DataTools.ErrorCode = 2
                    If DataTools.UseLegacyConfig = True Then
                        DataTools.OptionValues(16) = 1
                    Else
                        DataTools.OptionValues(16) = 2
                    End If
                Else
                    f3 = New OptionsDialog2
                    f3.ShowDialog()
                    f3.Dispose()
                    DataTools.OptionsChanged = False
                    ' After the dialog, ErrorCode 3 or 1532 cancels and zeroes SelectedNumber and
                    ' OptionValues(15). ErrorCode 2 moves SelectedNumber into CurrentLevel, then
                    ' SelectedNumber returns to 0.
                    If DataTools.ErrorCode = 3 Or DataTools.ErrorCode = 1532 Then
                        DataTools.SelectedNumber = 0
                        DataTools.OptionValues(15) = 0
                        GoTo f2
                    End If
                    If DataTools.ErrorCode = 2 Then
                        DataTools.CurrentLevel = CShort(DataTools.SelectedNumber)
                        DataTools.SelectedNumber = 0
                    End If
                End If
            End If
            ' With fa = 1 and the first table missing, a number is read and placed into a command
            ' using Trim(Str(...)), e.g. 12 becomes "12". A second command follows and
            ' SelectedNumber is reset to 0.
            If fa = 1 Then
                DataTools.TableName = StringTable.GetString(-1927926454)
                If DataTools.TableExists(DataTools.TableName) = False Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927455899)
                    DataTools.ScalarResult = 0
                    Call DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ScalarResult)

                    DataTools.SelectedNumber = CInt(DataTools.ScalarResult)

                    DataTools.CurrentCommand = StringTable.GetString(-1927456562) + Trim(Str(DataTools.SelectedNumber)) + StringTable.GetString(-1927456586)
                    Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.GetString(-1927456678)
                    Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.GetString(-1928021792)
                    DataTools.SelectedNumber = 0
                End If
            End If

            ' FormatCode works as on the legacy path: it is set to 2 before the import, and 99
            ' afterwards means failure, which ends the run with ErrorCode 3.
            If DataTools.FormatCode = 99 Then
                DataTools.FormatCode = 2
                Call ImportDataFile()
                If DataTools.FormatCode = 99 Then
                    DataTools.ErrorCode = 3
                    GoTo f2
                End If

                DataTools.CurrentCommand = StringTable.GetString(-1928205033)
                DataTools.ScalarResult = 0
                ' A row count is compared with a value read by QueryNumber. The rows are
                ' renumbered and rewritten only when the two disagree.
                Call DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                DataTools.SelectedNumber = CInt(DataTools.ScalarResult)
                DataTools.CurrentCommand = StringTable.GetString(-1927456755)
                DataTools.ScalarResult = 0
                Call DataTools.QueryNumber(DataTools.CurrentCommand, DataTools.ScalarResult)
                If DataTools.ScalarResult <> DataTools.SelectedNumber Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927456292)
                    T3 = DataTools.LoadTable(DataTools.CurrentCommand)
                    ' The label rule is the same as for T1: an extra prefix for positions 1 to 9,
                    ' none from 10 on. A second column also gets the plain number, e.g. i = 11
                    ' gives label text ending in "12" and the value 12.
                    For i = 0 To (T3.Rows.Count - 1)
                        C2 = Nothing
                        If i < 9 Then
                            C2 = StringTable.GetString(-1927862557) + Format(Trim(Str(i + 1)), String.Empty)
                        Else
                            C2 = Format(Trim(Str(i + 1)), String.Empty)
                        End If
                        T3.Rows(i).Item(StringTable.GetString(-1927820605)) = StringTable.GetString(-1927923032) + C2
                        T3.Rows(i).Item(StringTable.GetString(-1927888247)) = i + 1
                    Next
                    DataTools.CurrentCommand = StringTable.GetString(-1927456341)
                    Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    C6 = StringTable.GetString(-1927809637)
                    ob = T3
                    Call DataTools.AppendRows(ob, C6)
                    T3 = CType(ob, DataTable)
                End If

                ' SelectedNumber is refreshed from the same query used in the comparison, so it
                ' reflects the table after any renumbering and is in place for the export.
                DataTools.CurrentCommand = StringTable.GetString(-1927456755)
                DataTools.ScalarResult = 0
                Call DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                DataTools.SelectedNumber = CInt(DataTools.ScalarResult)

                ' ExportStatus 1 marks the non-legacy export. The default ProgressForm instance is
                ' closed before a new one is shown as the busy notice.
                DataTools.ExportStatus = 1
                My.Forms.ProgressForm.Close()
                objForm = New ProgressForm
                objForm.BackColor = ColorTranslator.FromOle(12648447)
                objForm.TextLine1.BackColor = ColorTranslator.FromOle(12648447)
                objForm.TextLine2.BackColor = ColorTranslator.FromOle(12648447)

                objForm.Text = DataTools.Messages(1410)
                objForm.TextLine1.Text = DataTools.Messages(407)
                objForm.TextLine2.Text = UCase(DataTools.Messages(219))
                objForm.TextLine1.Visible = True
                objForm.TextLine2.Visible = True
                objForm.TextLine3.Visible = False
                objForm.Choice1.Visible = False
                objForm.Choice2.Visible = False
                objForm.Choice3.Visible = False
                objForm.OkChoice.Visible = False
                objForm.BusyBar.Visible = True
                objForm.Show()
                objForm.Refresh()
                Call ReportExporter.ExportResults()
                objForm.Close()

                ' A failed export exits right away. Unlike the legacy path, the work tables are
                ' not dropped on this failure.
                If DataTools.ExportStatus = 99 Then
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    GoTo f2
                End If
                ' Post-export cleanup: two work tables are dropped, then a command runs.
                C1 = StringTable.GetString(-1927809562)
                Call DataTools.DropTable(C1)

                C1 = StringTable.GetString(-1927809549)
                Call DataTools.DropTable(C1)

                DataTools.CurrentCommand = StringTable.GetString(-1927456425)
                Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

                ' The same table is dropped on both sides of the two commands, so none of it is
                ' left from before them or after them.
                C1 = StringTable.GetString(-1927455213)
                Call DataTools.DropTable(C1)

                DataTools.CurrentCommand = StringTable.GetString(-1927455179)
                Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927454922)
                Call DataTools.ExecuteCommand(DataTools.CurrentCommand)

                C1 = StringTable.GetString(-1927455213)
                Call DataTools.DropTable(C1)

                ' The fourteen work tables are dropped after RunStartupChecks. ExportStatus is
                ' tested again afterwards, so a 99 set after the first test still stops the run.
                Call ReportExporter.RunStartupChecks()

                C1 = StringTable.GetString(-1927809957)
                Call DataTools.DropTable(C1)
                C1 = StringTable.GetString(-1927809923)
                Call DataTools.DropTable(C1)
                C1 = StringTable.GetString(-1927810027)
                Call DataTools.DropTable(C1)
                C1 = StringTable.GetString(-1927810021)
                Call DataTools.DropTable(C1)
                C1 = StringTable.GetString(-1927809994)
                Call DataTools.DropTable(C1)
                C1 = StringTable.GetString(-1927809595)
                Call DataTools.DropTable(C1)
                C1 = StringTable.GetString(-1927809590)
                Call DataTools.DropTable(C1)
                C1 = StringTable.GetString(-1927849265)
                Call DataTools.DropTable(C1)
                C1 = StringTable.GetString(-1927809562)
                Call DataTools.DropTable(C1)

                C1 = StringTable.GetString(-1927809549)
                Call DataTools.DropTable(C1)
                C1 = StringTable.GetString(-1927809653)
                Call DataTools.DropTable(C1)
                C1 = StringTable.GetString(-1927809637)
                Call DataTools.DropTable(C1)
                C1 = StringTable.GetString(-1927809614)
                Call DataTools.DropTable(C1)
                C1 = StringTable.GetString(-1927809707)
                Call DataTools.DropTable(C1)

                If DataTools.ExportStatus = 99 Then
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    GoTo f2
                End If

                ' A completed import and export forces fa to 1, so the steps below take the fa = 1
                ' route even if the user never chose it. FormatCode is set back to 99.
                DataTools.OptionValues(13) = 3
                DataTools.StepCode = 8
                fa = 1
                DataTools.FormatCode = 99
            End If

            ' With fa = 1, CurrentLevel is taken from a count query instead of the options step.
            If fa = 1 Then
                DataTools.CurrentCommand = StringTable.GetString(-1927931219)
                DataTools.ScalarResult = 0
                Call DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                DataTools.CurrentLevel = CShort(DataTools.ScalarResult)
            End If

            ' Without the marker, the rows are counted directly. With the marker, a table may
            ' first be rebuilt from the two codes and then a value is read. Either way N2 must lie
            ' between 50 and 300000 inclusive: 49 is rejected and 50 passes.
            DataTools.StepCode = 8
            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then

                DataTools.CurrentCommand = StringTable.GetString(-1928037924)
                DataTools.ScalarResult = 0
                Call DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                N2 = DataTools.ScalarResult

                If N2 < 50 Or N2 > 300000 Then
                    ' Str(N2) puts a leading space before the number in the message. After the
                    ' warning, the default ProgressForm is closed and ErrorCode 3 ends the run.
                    MsgBox(DataTools.Messages(541) & StringTable.GetString(-1928042869) & Str(N2) & StringTable.GetString(-1928060033) & DataTools.Messages(750), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                    My.Forms.ProgressForm.Close()
                    DataTools.ErrorCode = 3
                    GoTo f2
                End If
                C1 = StringTable.GetString(-1927869218)
                Call DataTools.DropTable(C1)
            Else
                If fa = 1 Then
                    C1 = StringTable.GetString(-1927869218)
                    Call DataTools.DropTable(C1)
                    ' LanguageCodes(2) is placed into the command text three times and
                    ' LanguageCodes(3) once, exactly as stored. Both must therefore be valid text
                    ' at those points of the SQL.
                    DataTools.CurrentCommand = StringTable.GetString(-1927997798) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927455736) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928043316) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927843274)
                    Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                End If

                DataTools.CurrentCommand = StringTable.GetString(-1927455322)
                DataTools.ScalarResult = 0
                Call DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ScalarResult)
                N2 = DataTools.ScalarResult
                If N2 < 50 Or N2 > 300000 Then
                    MsgBox(DataTools.Messages(541) & StringTable.GetString(-1928042869) & Str(N2) & StringTable.GetString(-1928060033) & DataTools.Messages(750), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                    My.Forms.ProgressForm.Close()
                    DataTools.ErrorCode = 3
                    GoTo f2
                End If
            End If

            ' L3 must lie between 30 and 5000 inclusive. For example, 5001 shows the over-limit
            ' message and 29 the under-limit one, both set ErrorCode 3, and only an in-range count
            ' continues.
            DataTools.CurrentCommand = StringTable.GetString(-1927941384)
            DataTools.ScalarResult = 0
            Call DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
            L3 = DataTools.ScalarResult
            If L3 > 5000 Then
                MsgBox(DataTools.Messages(699) + Str(5000) + DataTools.Messages(76), MsgBoxStyle.Exclamation)
                DataTools.ErrorCode = 3
            Else
                If L3 < 30 Then
                    MsgBox(DataTools.Messages(706) & 30 & DataTools.Messages(76), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                    DataTools.ErrorCode = 3
                Else
                    C1 = StringTable.GetString(-1927850723)
                    Call DataTools.DropTable(C1)
                    C1 = StringTable.GetString(-1927849265)
                    Call DataTools.DropTable(C1)

                    ' Extra commands run only when fa = 1. The table dropped just before them is
                    ' dropped again between them, so the last command starts without it.
                    If fa = 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1928011777)
                        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1928012024)
                        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        C1 = StringTable.GetString(-1927849265)
                        Call DataTools.DropTable(C1)
                        DataTools.CurrentCommand = StringTable.GetString(-1928012588)
                        Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    End If
                    C1 = StringTable.GetString(-1927845828)
                    Call DataTools.DropTable(C1)

                    C1 = StringTable.GetString(-1927926415)
                    Call DataTools.DropTable(C1)
                    C1 = StringTable.GetString(-1927926439)
                    Call DataTools.DropTable(C1)

                    ' UseLegacyConfig is cleared only on this fully successful route. Every early
                    ' exit leaves it as it was on entry.
                    DataTools.UseLegacyConfig = False
                End If
            End If
        End If
' Every early exit on both paths jumps here and nothing runs after the label. The DataTools fields
' at the moment of the jump are what the caller sees.
f2:

    End Sub

End Module
