' Builds a text report from database queries and writes it to a file the user picks, then opens
' that file. The single method takes one of three paths, chosen by DataTools.AnalysisMode and
' DataTools.OutputMode. The first path writes a table of DataTools.FrequencyMatrix values for two
' group levels. The second writes query rows with matching terms wrapped in marker strings. The
' third does the same, driven by the choice returned from a ProgressForm dialog. All paths share
' state through DataTools: CurrentCommand holds each query before it runs, ScalarResult and
' RecordCount receive counts, and ErrorCode carries the dialog choice.
Imports System.IO

Namespace GalleFen
    Partial Public Class FormTabTables
        Inherits Form

        ''' <summary>
        ''' conOVERRIDE is read and also copied into DataTools.LanguageCodes(4); from NWR only
        ''' element 3 is read. When AnalysisMode is 1 and OutputMode is 2, the frequency table is
        ''' written. When AnalysisMode is 1 with any other OutputMode, the marked-text listing for
        ''' one variable is written. Any other AnalysisMode leads to the dialog-driven listing.
        ''' Every exit, whether a cancel, missing data or the dialog's skip choice, jumps to the
        ''' labels at the end of the method.
        ''' </summary>
        Private Sub ExportReport(ByRef conOVERRIDE As String, ByRef NWR As Long())
            ' Both levels stay 0 unless set from the first or last row of tT2 in the
            ' frequency-table path.
            Dim Prima_G_Level, Ultima_G_Level As Short
            ' Flag, 0 or 1, that decides whether the formatted tvar value is added to each
            ' multi-row header.
            Dim showValues As Short = 0
            Dim ris1 As Short
            ' NrT is used first as a row count, then as a loop counter in several loops; recCount
            ' and multiCount are also reassigned for each row.
            Dim NrT, tCPB, recCount, multiCount As Integer
            Dim nrRows1, nrRows2, nrRows3 As Integer
            Dim tvar As Object
            Dim tassdo, ttva, header As String
            ' tmpName is reused as a scratch holder, first for the option name and later for each
            ' table name passed to DropTable.
            Dim tmpName As String = StringTable.GetString(-1927911672)

            ' showValues stays 0 unless this option is enabled.
            If DataTools.IsOptionEnabled(tmpName) Then showValues = 1
            ' conOVE is the uppercase form used in query text, messages and file names;
            ' conOVERRIDE itself is used only to fill LanguageCodes(4).
            Dim conOVE As String : conOVE = UCase(conOVERRIDE)

            If DataTools.AnalysisMode = 1 Then
                'analisi senza trattamento multiple (una variabile x volta)
                DataTools.CurrentCommand = StringTable.GetString(-1928245306) & conOVE & StringTable.GetString(-1927843274)
                ' Resetting ScalarResult before CountRows keeps a count from an earlier call from
                ' being read as this one's.
                DataTools.ScalarResult = 0
                DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
                NrT = CInt(DataTools.ScalarResult)
                ' And does not short-circuit, but the result is the same: the "no rows" message
                ' appears only when the count is below 1 and OutputMode is not 2. With OutputMode
                ' 2, the export continues even with a zero count.
                If NrT < 1 And DataTools.OutputMode <> 2 Then
                    MsgBox(StringTable.GetString(-1928245440) & conOVE & StringTable.GetString(-1928245401), MsgBoxStyle.OkOnly, Nothing)
                Else
                    ' The count has done its job as a gate, so NrT is reset for its later use as a
                    ' loop counter.
                    NrT = 0
                    ' LanguageCodes(4) is filled from conOVERRIDE only when it is empty, so a name
                    ' already set there is kept and appears in the prompt and the file name.
                    If DataTools.LanguageCodes(4) = String.Empty Then DataTools.LanguageCodes(4) = conOVERRIDE
                    If DataTools.OutputMode = 2 Then
                        ' Only a Yes answer continues; No skips the whole export and writes
                        ' nothing.
                        ris1 = MsgBox(StringTable.GetString(-1928245400) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1928245453) & conOVE & StringTable.GetString(-1928193830), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing)
                        If ris1 = MsgBoxResult.Yes Then

                            ' The file stem is the uppercase LanguageCodes(4), a separator, conOVE
                            ' and a suffix; the default file name below adds an extension string
                            ' to it.
                            _fileStem = UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1927842872) & conOVE & StringTable.GetString(-1928246078)
                            Dim nTA11 As String = UCase(DataTools.LanguageCodes(4))
                            Dim nTA12 As String = UCase(conOVE)

                            DataTools.CurrentCommand = StringTable.GetString(-1928246055) & nTA11 & StringTable.GetString(-1928245821) & nTA12 & StringTable.GetString(-1928245778)
                            ' tT1 supplies one report row per record: column 0 is the matrix row
                            ' index and column 1 is the label written into tfas.
                            Dim tT1 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

                            DataTools.CurrentCommand = StringTable.GetString(-1928245934) & nTA11 & StringTable.GetString(-1928245957) & nTA12 & StringTable.GetString(-1928252697)
                            Dim tT2 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

                            ' tnr bounds the fill loop over tT1; tnc is used only to reach the
                            ' last row of tT2.
                            Dim tnr As Integer = tT1.Rows.Count : Dim tnc As Integer = tT2.Rows.Count

                            ' These two lines assign the group levels from the first and last rows
                            ' of tT2, so tT2 must have at least one row. Column 0 holds a level
                            ' and column 1 a name. For example, with rows (5, nTA11) and (9,
                            ' nTA12), Prima_G_Level becomes 5 and Ultima_G_Level becomes 9. If row
                            ' 0 names something other than nTA11, its level goes to Ultima_G_Level
                            ' instead.
                            If UCase(tT2.Rows(0)(1)) = nTA11 Then Prima_G_Level = tT2.Rows(0)(0) Else Ultima_G_Level = tT2.Rows(0)(0)

                            If UCase(tT2.Rows(tnc - 1)(1)) = UCase(nTA12) Then Ultima_G_Level = tT2.Rows(tnc - 1)(0) Else Prima_G_Level = tT2.Rows(tnc - 1)(0)

                            _defaultFileName = _fileStem & StringTable.GetString(-1927913316)
                            Dim filestosave = New SaveFileDialog With {
                                .FileName = _defaultFileName,
                                .Filter = StringTable.GetString(-1927912291),
                                .Title = StringTable.GetString(-1927912268),
                                .InitialDirectory = DataTools.InitialDirectory
                            }
                            ' Or evaluates both conditions. A cancelled dialog or an empty name
                            ' jumps straight to the exit with nothing written.
                            If filestosave.ShowDialog <> DialogResult.OK Or filestosave.FileName = String.Empty Then GoTo uscita
                            Try
                                Dim fileName As String = filestosave.FileName
                                ' The writer below opens in append mode, so deleting any existing
                                ' file first is what makes the output start empty instead of being
                                ' added to an older report.
                                DataTools.DeleteIfExists(fileName)
                                Using Sr As New StreamWriter(filestosave.FileName, True)
                                    Sr.WriteLine(StringTable.GetString(-1927913312))
                                    Sr.WriteLine(StringTable.GetString(-1928252763))
                                    ' Stamps the report with the current date and time, using the
                                    ' default string forms of Today and TimeOfDay.
                                    Sr.WriteLine(StringTable.GetString(-1927913093) & Today & StringTable.GetString(-1927824847) & TimeOfDay)
                                    Sr.WriteLine(StringTable.GetString(-1927913175))
                                    Sr.WriteLine(StringTable.GetString(-1927914015))
                                    Sr.WriteLine(StringTable.GetString(-1928252830) & nTA11 & StringTable.GetString(-1928252873) & nTA12 & StringTable.GetString(-1927914029))
                                    Sr.WriteLine(StringTable.GetString(-1927914015))
                                    Sr.WriteLine(StringTable.GetString(-1928252450))
                                    Sr.WriteLine(StringTable.GetString(-1927914015))
                                    Sr.WriteLine(StringTable.GetString(-1927915890))
                                    Sr.WriteLine(StringTable.GetString(-1927887058))
                                    Sr.WriteLine(StringTable.GetString(-1928252504) & nTA11 & StringTable.GetString(-1928252601) & nTA12 & StringTable.GetString(-1928119513))
                                    Sr.WriteLine(StringTable.GetString(-1928120127))

                                    tmpName = StringTable.GetString(-1928252585)
                                    ' The work table is dropped before the command that follows,
                                    ' so a copy left by an earlier run does not get in the way.
                                    DataTools.DropTable(tmpName)
                                    DataTools.CurrentCommand = StringTable.GetString(-1928252573)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                    ' tfas is built in memory with three columns: the label, the
                                    ' value at Prima_G_Level and the value at Ultima_G_Level. It
                                    ' is then handed to ExportTableToFile under the work table's
                                    ' name.
                                    Dim tfas As New DataTable
                                    tfas.Columns.Add(StringTable.GetString(-1927820605))
                                    tfas.Columns.Add(StringTable.GetString(-1928003314))
                                    tfas.Columns.Add(StringTable.GetString(-1928003300))
                                    ' Each tT1 row adds one tfas row. For example, if tT1 row 0 is
                                    ' (3, "x"), the new row is "x", FrequencyMatrix(3,
                                    ' Prima_G_Level) and FrequencyMatrix(3, Ultima_G_Level).
                                    For _rowIndex = 0 To tnr - 1
                                        Dim tRow = tfas.NewRow
                                        tRow(StringTable.GetString(-1927820605)) = tT1.Rows(_rowIndex)(1)
                                        tRow(StringTable.GetString(-1928003314)) = DataTools.FrequencyMatrix(tT1.Rows(_rowIndex)(0), Prima_G_Level)
                                        tRow(StringTable.GetString(-1928003300)) = DataTools.FrequencyMatrix(tT1.Rows(_rowIndex)(0), Ultima_G_Level)
                                        tfas.Rows.Add(tRow)
                                    Next
                                    Dim tableName As String = StringTable.GetString(-1928252585)
                                    DataTools.ExportTableToFile(tfas, tableName)

                                    ' tT3 is read back through a fixed command after the export,
                                    ' and its rows drive the lines written below.
                                    DataTools.CurrentCommand = StringTable.GetString(-1928253248)
                                    Dim tT3 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

                                    Dim tT3Count As Integer = tT3.Rows.Count
                                    ' Each tT3 row produces four lines: column 0 wrapped in fixed
                                    ' strings, then columns 1 and 2 formatted with the same format
                                    ' string, then a separator line.
                                    For _rowIndex = 0 To tT3Count - 1
                                        Sr.WriteLine(StringTable.GetString(-1928119524) + tT3.Rows(_rowIndex)(0) + StringTable.GetString(-1928119513))
                                        Sr.WriteLine(StringTable.GetString(-1928119524) & Format(tT3.Rows(_rowIndex)(1), StringTable.GetString(-1927840687)) & StringTable.GetString(-1928119513))
                                        Sr.WriteLine(StringTable.GetString(-1928119524) & Format(tT3.Rows(_rowIndex)(2), StringTable.GetString(-1927840687)) & StringTable.GetString(-1928119513))
                                        Sr.WriteLine(StringTable.GetString(-1928120127))
                                    Next
                                    tmpName = StringTable.GetString(-1928252585)
                                    ' The work table is dropped again once its rows are written,
                                    ' so it exists only during this export.
                                    DataTools.DropTable(tmpName)

                                    Sr.WriteLine(StringTable.GetString(-1927916393))
                                    Sr.WriteLine(StringTable.GetString(-1927914015))
                                    FileClose(3)
                                End Using
                                ' This runs after the Using block has disposed the writer, so the
                                ' file is flushed and closed before the message and before
                                ' Process.Start opens it with the system's associated program.
                                MessageBox.Show(DataTools.Messages(1709))
                                System.Diagnostics.Process.Start(filestosave.FileName)
                            Catch ex As Exception
                                ' Any exception from the queries or the writing is shown as its
                                ' message; control then continues to the cursor reset.
                                MessageBox.Show(ex.Message)
                            End Try
                            Cursor.Current = Cursors.Default
                        End If
                    Else
                        ' The confirmation text is built from the Messages entries, the uppercase
                        ' LanguageCodes(4) and conOVE; only Yes starts the export.
                        ris1 = MsgBox(DataTools.Messages(1207) & StringTable.GetString(-1927841309) & DataTools.Messages(507) & StringTable.GetString(-1927912163) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1927912159) & DataTools.Messages(1254) & StringTable.GetString(-1927912163) & conOVE & StringTable.GetString(-1927912159) & DataTools.Messages(969), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing)
                        If ris1 = MsgBoxResult.Yes Then
                            Cursor.Current = Cursors.WaitCursor
                            'SCRITTURA ANALISI SENZA TM
                            Dim nRVD61 As String = UCase(Trim(conOVE))

                            ' Four tables are dropped before rebuilding. The last two are dropped
                            ' again after the build commands, so they last only through those
                            ' commands.
                            tmpName = StringTable.GetString(-1927810215) : DataTools.DropTable(tmpName)
                            tmpName = StringTable.GetString(-1927810544) : DataTools.DropTable(tmpName)
                            tmpName = StringTable.GetString(-1927906533) : DataTools.DropTable(tmpName)
                            tmpName = StringTable.GetString(-1927906507) : DataTools.DropTable(tmpName)

                            DataTools.CurrentCommand = StringTable.GetString(-1927907136) & nRVD61 & StringTable.GetString(-1927907160)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)

                            Dim sourceName As String = DataTools.LanguageCodes(4)
                            ' LanguageCodes(1), and then LanguageCodes(2), pick one of three
                            ' command pairs. In each pair a fixed command runs first, then one
                            ' with sourceName spliced into its text; the third pair uses a
                            ' different closing string.
                            If DataTools.LanguageCodes(1) = StringTable.GetString(-1927866583) Then
                                If DataTools.LanguageCodes(2) = StringTable.GetString(-1927843111) Then
                                    DataTools.CurrentCommand = StringTable.GetString(-1927907241)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                    DataTools.CurrentCommand = StringTable.GetString(-1927906895) & sourceName & StringTable.GetString(-1927905705)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                Else
                                    DataTools.CurrentCommand = StringTable.GetString(-1927905732)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                    DataTools.CurrentCommand = StringTable.GetString(-1927905507) & sourceName & StringTable.GetString(-1927905705)
                                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                End If
                            Else
                                DataTools.CurrentCommand = StringTable.GetString(-1927906263)
                                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                                DataTools.CurrentCommand = StringTable.GetString(-1927905951) & sourceName & StringTable.GetString(-1927912777)
                                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            End If
                            ' This fixed command runs after whichever pair was chosen.
                            DataTools.CurrentCommand = StringTable.GetString(-1927912848)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            tmpName = StringTable.GetString(-1927906533) : DataTools.DropTable(tmpName)
                            tmpName = StringTable.GetString(-1927906507) : DataTools.DropTable(tmpName)

                            _fileStem = UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1927842872) & conOVE
                            Dim nTA11 As String = DataTools.LanguageCodes(4)
                            Dim nTA12 As String = conOVE
                            ' The same command template is filled with LanguageCodes(4) and with
                            ' conOVE. Column 0 of each resulting row is a term searched for in
                            ' every text row below: first tNRVD1, then nTOW1.
                            DataTools.CurrentCommand = StringTable.GetString(-1927912520) & DataTools.LanguageCodes(4) & StringTable.GetString(-1927913253)
                            Dim tNRVD1 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1927912520) & conOVE & StringTable.GetString(-1927913253)
                            Dim nTOW1 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                            nrRows1 = tNRVD1.Rows.Count
                            nrRows2 = nTOW1.Rows.Count

                            ' Same dialog setup and existing-file deletion as the frequency-table
                            ' path, so the file again starts empty although the writer appends.
                            _defaultFileName = _fileStem & StringTable.GetString(-1927913316)
                            Dim filestosave = New SaveFileDialog With {
                                .FileName = _defaultFileName,
                                .Filter = StringTable.GetString(-1927912291),
                                .Title = StringTable.GetString(-1927912268),
                                .InitialDirectory = DataTools.InitialDirectory
                            }
                            If filestosave.ShowDialog <> DialogResult.OK Or filestosave.FileName = String.Empty Then GoTo uscita
                            Try
                                Dim fileName As String = filestosave.FileName
                                DataTools.DeleteIfExists(fileName)
                                Using Sr As New System.IO.StreamWriter(filestosave.FileName, True)
                                    Sr.WriteLine(StringTable.GetString(-1927913312))
                                    Sr.WriteLine(StringTable.GetString(-1927913032) & _defaultFileName & StringTable.GetString(-1927912372))
                                    Sr.WriteLine("")
                                    Sr.WriteLine("")
                                    Sr.WriteLine(StringTable.GetString(-1927913093) & Today & StringTable.GetString(-1927824847) & TimeOfDay)
                                    Sr.WriteLine(StringTable.GetString(-1927913175))
                                    Sr.WriteLine(StringTable.GetString(-1927913156) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1927911771) & UCase(conOVE) & StringTable.GetString(-1927911755))
                                    Sr.WriteLine(StringTable.GetString(-1927913175))
                                    Sr.WriteLine(StringTable.GetString(-1927913175))
                                    Sr.WriteLine(New String("-"c, 80))
                                    Sr.WriteLine(StringTable.GetString(-1927913175))
                                    ' Each tT1 row gives the text column read into _footerText and
                                    ' the value column read into tvar.
                                    DataTools.CurrentCommand = StringTable.GetString(-1927911870)
                                    Dim tT1 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                                    recCount = tT1.Rows.Count
                                    ttva = String.Empty
                                    For _binIndex = 0 To recCount - 1
                                        _footerText = CStr(tT1.Rows(_binIndex)(StringTable.GetString(-1927911482)))
                                        Sr.WriteLine(StringTable.GetString(-1927913175))
                                        For _intervalValue = 0 To nrRows1 - 1
                                            ' The search wraps both the uppercased text and the
                                            ' uppercased term in the same delimiter string, so
                                            ' only a term bounded by delimiters or by the text's
                                            ' edges matches, regardless of case. The leading
                                            ' delimiter offsets both sides equally, so tCPB is the
                                            ' term's 1-based position in the unwrapped text.
                                            tCPB = InStr(1, StringTable.GetString(-1927846139) & UCase(_footerText) & StringTable.GetString(-1927846139), StringTable.GetString(-1927846139) & UCase(tNRVD1.Rows(_intervalValue)(0)) & StringTable.GetString(-1927846139), CompareMethod.Binary)
                                            If tCPB > 0 Then
                                                ' The original-case term is wrapped in two marker
                                                ' strings, and the text before and after it is kept.
                                                ' For example, a 5-character term found at position
                                                ' 7 in a 20-character text keeps characters 1–6,
                                                ' marks 7–11 and appends 12–20. InStr finds only the
                                                ' first match, so each term is marked at most once,
                                                ' and later terms are searched in text that already
                                                ' contains markers.
                                                _footerText = Strings.Left(_footerText, tCPB - 1) & StringTable.GetString(-1927911467) & Mid(_footerText, tCPB, Len(tNRVD1.Rows(_intervalValue)(0))) & StringTable.GetString(-1927911435) & Mid(_footerText, tCPB + Len(tNRVD1.Rows(_intervalValue)(0)))
                                            End If
                                        Next
                                        ' The nTOW1 terms are applied after the tNRVD1 terms,
                                        ' reusing NrT as the counter.
                                        For NrT = 0 To nrRows2 - 1
                                            tCPB = InStr(1, StringTable.GetString(-1927846139) & UCase(_footerText) & StringTable.GetString(-1927846139), StringTable.GetString(-1927846139) & UCase(nTOW1.Rows(NrT)(0)) & StringTable.GetString(-1927846139), CompareMethod.Binary)
                                            If tCPB > 0 Then
                                                _footerText = Strings.Left(_footerText, tCPB - 1) & StringTable.GetString(-1927911467) & Mid(_footerText, tCPB, Len(nTOW1.Rows(NrT)(0))) & StringTable.GetString(-1927911435) & Mid(_footerText, tCPB + Len(nTOW1.Rows(NrT)(0)))
                                            End If
                                        Next
                                        ' The text is passed to CleanText after all markers are
                                        ' inserted; tassdo keeps a copy and is not written to the
                                        ' file.
                                        DataTools.CleanText(_footerText)
                                        tassdo = _footerText
                                        tvar = tT1.Rows(_binIndex)(StringTable.GetString(-1927911545))
                                        ' tvar is concatenated directly into the command text; the
                                        ' trailing empty string adds nothing.
                                        DataTools.CurrentCommand = StringTable.GetString(-1927911544) & tvar & ""
                                        Dim tT2 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                                        recCount = tT2.Rows.Count
                                        DataTools.CurrentCommand = StringTable.GetString(-1927911489)
                                        ' RecordCount is reset to 0 before CountRecords, the same
                                        ' pattern as ScalarResult, so an earlier count is not
                                        ' reused.
                                        DataTools.RecordCount = 0
                                        DataTools.CountRecords(DataTools.CurrentCommand, DataTools.RecordCount)
                                        multiCount = CInt(DataTools.RecordCount)
                                        header = String.Empty
                                        ' A header is built only when the count is above 1. It
                                        ' starts with a fixed string and optionally adds the
                                        ' formatted tvar. It then appends each tT2 row's value
                                        ' from the same column name used for the tfas label
                                        ' column.
                                        If multiCount > 1 Then
                                            header = StringTable.GetString(-1927911577)
                                            If showValues = 1 Then header = header & StringTable.GetString(-1927911652) & Trim(Format(tvar, StringTable.GetString(-1927911621))) & StringTable.GetString(-1927912248)
                                            For NrT = 0 To recCount - 1
                                                header = header & StringTable.GetString(-1927912225) & Trim(CStr(tT2.Rows(NrT)(StringTable.GetString(-1927820605)))) & StringTable.GetString(-1927912248)
                                            Next
                                        End If
                                        ' The header line is written even when empty, so each text
                                        ' block keeps the same line layout.
                                        Sr.WriteLine(header)
                                        Sr.WriteLine(StringTable.GetString(-1927913175))
                                        Sr.WriteLine(_footerText)
                                        Sr.WriteLine(StringTable.GetString(-1927913175))
                                    Next
                                    Sr.WriteLine(StringTable.GetString(-1927913175))
                                    Cursor.Current = Cursors.Default
                                    ' Progress is set to this fixed value after the loop finishes.
                                    DataTools.Progress = 711
                                End Using
                                MessageBox.Show(DataTools.Messages(1709))
                                System.Diagnostics.Process.Start(filestosave.FileName)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        End If
                    End If
                End If
            Else
                DataTools.LanguageCodes(4) = conOVERRIDE
                Dim nTAF1 As String = DataTools.SelectedVariables(1)
                Dim nTAF2 As String = DataTools.SelectedVariables(2)
                ' ErrorCode is cleared before the dialog, so the branches below react only to a
                ' value set while it was open.
                DataTools.ErrorCode = 0
                Dim AA As New ProgressForm
                AA.Text = UCase(DataTools.Messages(1412)) & StringTable.GetString(-1927846139) & DataTools.Messages(795) & StringTable.GetString(-1927850543) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1927838482)
                AA.TextLine1.Text = StringTable.GetString(-1928253335) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1928253436) & nTAF1 & StringTable.GetString(-1927825932)
                AA.TextLine2.Text = StringTable.GetString(-1928253429) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1928253436) & nTAF2 & StringTable.GetString(-1927825932)
                AA.TextLine3.Text = StringTable.GetString(-1928253402) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1928253436) & nTAF1 & StringTable.GetString(-1928253390) & nTAF2 & StringTable.GetString(-1927821506)
                AA.Choice1.Text = StringTable.GetString(-1928252990) : AA.Choice2.Text = StringTable.GetString(-1928252976) : AA.Choice3.Text = StringTable.GetString(-1928252954)
                ' The dialog is shown with three text lines and four choices, and without its OK
                ' button and busy bar. It is shown modally, then closed and disposed before
                ' ErrorCode is read.
                AA.TextLine3.Visible = True : AA.TextLine1.Visible = True : AA.TextLine2.Visible = True : AA.Choice1.Visible = True : AA.Choice2.Visible = True : AA.Choice3.Visible = True : AA.OkChoice.Visible = False : AA.BusyBar.Visible = False : AA.Choice4.Visible = True : AA.ShowDialog() : AA.Close() : AA.Dispose()
                ' Both statements belong to the If: code 4 resets ErrorCode to 0 and leaves the
                ' method without writing anything.
                If DataTools.ErrorCode = 4 Then DataTools.ErrorCode = 0 : GoTo z5074

                ' In this nested single-line If, the message and the GoTo run only when ErrorCode
                ' is 3 and NWR(3) is below 1. Code 3 with NWR(3) of 1 or more falls through to the
                ' Else below and exports with no confirmation.
                If DataTools.ErrorCode = 3 Then If NWR(3) < 1 Then MsgBox(DataTools.Messages(728), MsgBoxStyle.OkOnly, Nothing) : GoTo uscita

                ' Codes 1 and 2 confirm a single variable, nTAF1 or nTAF2. Code 0 falls to Case
                ' Else and names both.
                If DataTools.ErrorCode = 0 Or DataTools.ErrorCode = 1 Or DataTools.ErrorCode = 2 Then
                    Select Case DataTools.ErrorCode
                        Case 1
                            ris1 = MsgBox(DataTools.Messages(1207) & StringTable.GetString(-1927841309) & DataTools.Messages(507) & StringTable.GetString(-1928252939) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1928252933) & nTAF1 & StringTable.GetString(-1928253041) & DataTools.Messages(969), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing)

                        Case 2
                            ris1 = MsgBox(DataTools.Messages(1207) & StringTable.GetString(-1927841309) & DataTools.Messages(507) & StringTable.GetString(-1928252939) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1928252933) & nTAF2 & StringTable.GetString(-1928253041) & DataTools.Messages(969), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing)

                        Case Else
                            ris1 = MsgBox(DataTools.Messages(1207) & StringTable.GetString(-1927841309) & DataTools.Messages(507) & StringTable.GetString(-1928252939) & UCase(DataTools.LanguageCodes(4)) & StringTable.GetString(-1928252933) & nTAF1 & StringTable.GetString(-1928253028) & nTAF2 & StringTable.GetString(-1928253041) & DataTools.Messages(969), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing)

                    End Select
                Else
                    ' Any other code skips the confirmation and goes straight to the export.
                    ris1 = MsgBoxResult.Yes
                End If

                If ris1 = MsgBoxResult.Yes Then
                    Cursor.Current = Cursors.WaitCursor
                    Dim nRVD51 As String = DataTools.LanguageCodes(4)
                    Dim nRVD52 As String = nTAF1
                    Dim nRVD53 As String = nTAF2

                    ' The file stem follows ErrorCode: 1 uses nTAF1, 2 uses nTAF2, and any other
                    ' code joins both with the separator.
                    Select Case DataTools.ErrorCode
                        Case 1 : _fileStem = UCase(nRVD51) & StringTable.GetString(-1927842872) & UCase(nRVD52)
                        Case 2 : _fileStem = UCase(nRVD51) & StringTable.GetString(-1927842872) & UCase(nRVD53)
                        Case Else : _fileStem = UCase(nRVD51) & StringTable.GetString(-1927842872) & UCase(nRVD52) & StringTable.GetString(-1927842872) & UCase(nRVD53)
                    End Select

                    DataTools.CurrentCommand = StringTable.GetString(-1927912520) & DataTools.LanguageCodes(4) & StringTable.GetString(-1927913253)
                    ' Each term list is counted and fetched with the same command. The counts
                    ' nrRows1, nrRows2 and nrRows3 become the loop bounds over tNRVD1, nTOW1 and
                    ' nTOW2, so they depend on the count and the table agreeing.
                    DataTools.ScalarResult = 0 : DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult) : nrRows1 = CInt(DataTools.ScalarResult)
                    Dim tNRVD1 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927912520) & nRVD52 & StringTable.GetString(-1927913253)
                    DataTools.ScalarResult = 0 : DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult) : nrRows2 = CInt(DataTools.ScalarResult)
                    Dim nTOW1 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927912520) & nRVD53 & StringTable.GetString(-1927913253)
                    DataTools.ScalarResult = 0 : DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult) : nrRows3 = CInt(DataTools.ScalarResult)
                    Dim nTOW2 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                    _defaultFileName = _fileStem & StringTable.GetString(-1927913316)
                    Dim filestosave = New SaveFileDialog With {
                        .FileName = _defaultFileName,
                        .Filter = StringTable.GetString(-1927912291),
                        .Title = StringTable.GetString(-1927912268),
                        .InitialDirectory = DataTools.InitialDirectory
                    }
                    If filestosave.ShowDialog <> DialogResult.OK Or filestosave.FileName = String.Empty Then GoTo uscita
                    Try
                        Dim fileName As String = filestosave.FileName
                        ' The existing file is deleted before the append-mode writer opens, as in
                        ' the other two paths.
                        DataTools.DeleteIfExists(fileName)
                        Using Sr As New StreamWriter(filestosave.FileName, True)
                            Sr.WriteLine(StringTable.GetString(-1927913312))
                            Sr.WriteLine(StringTable.GetString(-1928246583) & _defaultFileName & StringTable.GetString(-1927912372))
                            Sr.WriteLine("")
                            Sr.WriteLine("")
                            Sr.WriteLine(StringTable.GetString(-1927913175))
                            ' The heading line lists LanguageCodes(4) with the variable or
                            ' variables chosen by ErrorCode, matching the file stem.
                            Select Case DataTools.ErrorCode
                                Case 1
                                    Sr.WriteLine(StringTable.GetString(-1928246539) & UCase(nRVD51) & StringTable.GetString(-1927911771) & UCase(nRVD52) & StringTable.GetString(-1927920536))
                                Case 2
                                    Sr.WriteLine(StringTable.GetString(-1928246539) & UCase(nRVD51) & StringTable.GetString(-1927911771) & UCase(nRVD53) & StringTable.GetString(-1927920536))
                                Case Else
                                    Sr.WriteLine(StringTable.GetString(-1928246539) & UCase(nRVD51) & StringTable.GetString(-1927911771) & UCase(nRVD52) & StringTable.GetString(-1927911771) & UCase(nRVD53) & StringTable.GetString(-1927920536))
                            End Select
                            Sr.WriteLine(StringTable.GetString(-1927913175))
                            Sr.WriteLine(StringTable.GetString(-1927913175))
                            Sr.WriteLine(New String("-"c, 80))
                            Sr.WriteLine(StringTable.GetString(-1927913175))
                            ' LanguageCodes(1) selects between two command families. Within each,
                            ' codes 1 and 2 splice in the chosen variable plus nRVD51, while any
                            ' other code splices in only nRVD51.
                            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927871626) Then
                                Select Case DataTools.ErrorCode
                                    Case 1
                                        DataTools.CurrentCommand = StringTable.GetString(-1928253024) & nRVD52 & StringTable.GetString(-1928251734) & nRVD51 & StringTable.GetString(-1927866227)
                                    Case 2
                                        DataTools.CurrentCommand = StringTable.GetString(-1928253024) & nRVD53 & StringTable.GetString(-1928251734) & nRVD51 & StringTable.GetString(-1927866227)
                                    Case Else
                                        DataTools.CurrentCommand = StringTable.GetString(-1928251824) & nRVD51 & StringTable.GetString(-1927866227)
                                End Select
                            Else
                                Select Case DataTools.ErrorCode
                                    Case 1
                                        DataTools.CurrentCommand = StringTable.GetString(-1928251533) & nRVD52 & StringTable.GetString(-1928251734) & nRVD51 & StringTable.GetString(-1927866227)
                                    Case 2
                                        DataTools.CurrentCommand = StringTable.GetString(-1928251533) & nRVD53 & StringTable.GetString(-1928251734) & nRVD51 & StringTable.GetString(-1927866227)
                                    Case Else
                                        DataTools.CurrentCommand = StringTable.GetString(-1928252392) & nRVD51 & StringTable.GetString(-1927866227)
                                End Select
                            End If
                            ' recCount comes from CountRows on the same command that fills tT1
                            ' below; it bounds the row loop, so the two must agree.
                            DataTools.ScalarResult = 0
                            DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
                            recCount = CInt(DataTools.ScalarResult)
                            ttva = String.Empty
                            Dim tT1 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                            For _binIndex = 0 To recCount - 1
                                _footerText = CStr(tT1.Rows(_binIndex)(StringTable.GetString(-1927911482)))
                                Sr.WriteLine(StringTable.GetString(-1927913175))
                                For _intervalValue = 0 To nrRows1 - 1
                                    tCPB = InStr(1, StringTable.GetString(-1927846139) & UCase(_footerText) & StringTable.GetString(-1927846139), StringTable.GetString(-1927846139) & UCase(tNRVD1.Rows(_intervalValue)(0)) & StringTable.GetString(-1927846139), CompareMethod.Binary)
                                    If tCPB > 0 Then _footerText = Strings.Left(_footerText, tCPB - 1) & StringTable.GetString(-1927911467) & Mid(_footerText, tCPB, Len(tNRVD1.Rows(_intervalValue)(0))) & StringTable.GetString(-1927911435) & Mid(_footerText, tCPB + Len(tNRVD1.Rows(_intervalValue)(0)))
                                Next
                                ' ErrorCode picks the extra term lists: 1 marks nTOW1, 2 marks
                                ' nTOW2, and any other code marks nTOW1 and then nTOW2.
                                Select Case DataTools.ErrorCode
                                    Case 1
                                        For NrT = 0 To nrRows2 - 1
                                            tCPB = InStr(1, StringTable.GetString(-1927846139) & UCase(_footerText) & StringTable.GetString(-1927846139), StringTable.GetString(-1927846139) & UCase(nTOW1.Rows(NrT)(0)) & StringTable.GetString(-1927846139), CompareMethod.Binary)
                                            If tCPB > 0 Then _footerText = Strings.Left(_footerText, tCPB - 1) & StringTable.GetString(-1927911467) & Mid(_footerText, tCPB, Len(nTOW1.Rows(NrT)(0))) & StringTable.GetString(-1927911435) & Mid(_footerText, tCPB + Len(nTOW1.Rows(NrT)(0)))
                                        Next
                                    Case 2
                                        For _intervalValue = 0 To nrRows3 - 1
                                            tCPB = InStr(1, StringTable.GetString(-1927846139) & UCase(_footerText) & StringTable.GetString(-1927846139), StringTable.GetString(-1927846139) & UCase(nTOW2.Rows(_intervalValue)(0)) & StringTable.GetString(-1927846139), CompareMethod.Binary)
                                            If tCPB > 0 Then _footerText = Strings.Left(_footerText, tCPB - 1) & StringTable.GetString(-1927911467) & Mid(_footerText, tCPB, Len(nTOW2.Rows(_intervalValue)(0))) & StringTable.GetString(-1927911435) & Mid(_footerText, tCPB + Len(nTOW2.Rows(_intervalValue)(0)))
                                        Next
                                    Case Else
                                        For NrT = 0 To nrRows2 - 1
                                            tCPB = InStr(1, StringTable.GetString(-1927846139) & UCase(_footerText) & StringTable.GetString(-1927846139), StringTable.GetString(-1927846139) & UCase(nTOW1.Rows(NrT)(0)) & StringTable.GetString(-1927846139), CompareMethod.Binary)
                                            If tCPB > 0 Then _footerText = Strings.Left(_footerText, tCPB - 1) & StringTable.GetString(-1927911467) & Mid(_footerText, tCPB, Len(nTOW1.Rows(NrT)(0))) & StringTable.GetString(-1927911435) & Mid(_footerText, tCPB + Len(nTOW1.Rows(NrT)(0)))
                                        Next
                                        For _intervalValue = 0 To nrRows3 - 1
                                            tCPB = InStr(1, StringTable.GetString(-1927846139) & UCase(_footerText) & StringTable.GetString(-1927846139), StringTable.GetString(-1927846139) & UCase(nTOW2.Rows(_intervalValue)(0)) & StringTable.GetString(-1927846139), CompareMethod.Binary)
                                            If tCPB > 0 Then _footerText = Strings.Left(_footerText, tCPB - 1) & StringTable.GetString(-1927911467) & Mid(_footerText, tCPB, Len(nTOW2.Rows(_intervalValue)(0))) & StringTable.GetString(-1927911435) & Mid(_footerText, tCPB + Len(nTOW2.Rows(_intervalValue)(0)))
                                        Next
                                End Select
                                tvar = tT1.Rows(_binIndex)(StringTable.GetString(-1927911545))
                                DataTools.CurrentCommand = StringTable.GetString(-1927911544) & tvar & ""
                                Dim tT2 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
                                ' recCount is reused for the tT2 row count; the outer loop's bound
                                ' was already fixed when that loop started.
                                DataTools.ScalarResult = 0
                                DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
                                recCount = CInt(DataTools.ScalarResult)
                                If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927871626) Then
                                    DataTools.CurrentCommand = StringTable.GetString(-1928245744)
                                Else
                                    DataTools.CurrentCommand = StringTable.GetString(-1928250644)
                                End If
                                DataTools.ScalarResult = 0
                                DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
                                multiCount = CInt(DataTools.ScalarResult)
                                If multiCount > 1 Then
                                    Sr.WriteLine(StringTable.GetString(-1927911577))
                                    If showValues = 1 Then Sr.WriteLine(StringTable.GetString(-1927911652) & Trim(Format(tvar, StringTable.GetString(-1927973098))) & StringTable.GetString(-1927912248))
                                    For NrT = 0 To recCount - 1
                                        Sr.WriteLine(StringTable.GetString(-1927912225) & Trim(CStr(tT2.Rows(NrT)(StringTable.GetString(-1927820605)))) & StringTable.GetString(-1927912248))
                                    Next
                                End If
                                ' In this path CleanText is applied after the header lines are
                                ' written, just before the text itself.
                                DataTools.CleanText(_footerText)
                                tassdo = _footerText
                                Sr.WriteLine(StringTable.GetString(-1927913175))
                                Sr.WriteLine(_footerText)
                                Sr.WriteLine(StringTable.GetString(-1927913175))
                            Next
                            Sr.WriteLine(StringTable.GetString(-1927913175))
                            Cursor.Current = Cursors.Default
                        End Using
                        ' Shown only after the Using block has closed the file, which
                        ' Process.Start then opens.
                        MessageBox.Show(DataTools.Messages(1709))
                        System.Diagnostics.Process.Start(filestosave.FileName)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    ' The cursor is reset whether the export succeeded or an exception was shown.
                    Cursor.Current = Cursors.Default
                End If
            End If
' Both labels mark the shared exit. uscita is the target for cancelled dialogs and missing data,
' and z5074 for dialog code 4.
uscita:
z5074:
        End Sub

    End Class
End Namespace
