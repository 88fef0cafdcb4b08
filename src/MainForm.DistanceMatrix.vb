' Loads import data and a distance matrix by running DataTools commands, choosing each command
' from DataTools flags and from whether registry values exist. PrepareImport picks one of eight
' commands from three tests: the busy flag, the eighth language code, and whether a registry value
' exists. It then shows a modal dialog, checks that a queried table holds a row with an expected
' prefix, runs a follow-up command and redraws the chart. LoadMatrixData fills a local matrix from
' a fixed-width file or from a queried table, runs commands for the cluster number, and hands the
' matrix to the report writer. Both methods pass state through DataTools.CurrentCommand and
' ExtendedMode, so each command must be assigned before RunCommand reads it.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The first two tests pick one of four branches, and the registry test then picks one of that
    ''' branch's two commands. ExtendedMode comes only from the language-code test: True when the
    ''' code differs from the stored string, False otherwise. The code after the dialog reads
    ''' ExtendedMode to choose its follow-up key and command.
    ''' </summary>
    Private Sub PrepareImport()
        Dim answer As Short
        Dim found As Short
        Dim tbl As DataTable
        Dim key As String = StringTable.GetString(-1927850512)
        DataTools.CheckRegistrationValue(key)

        If DataTools.IsBusy Then
            If DataTools.LanguageCodes(7) <> StringTable.GetString(-1927975992) Then
                found = 0
                key = StringTable.GetString(-1927850622)
                ' found is a Short used as a 0/1 flag and is reset to 0 before each registry test.
                If DataTools.RegistrationValueExists(key) Then
                    found = 1
                End If
                If found = 0 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927975971)
                    DataTools.ExtendedMode = True
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927976097)
                    DataTools.ExtendedMode = True
                End If
                DataTools.RunCommand(DataTools.CurrentCommand)
            Else
                found = 0
                key = StringTable.GetString(-1927850594)
                If DataTools.RegistrationValueExists(key) Then
                    found = 1
                End If
                If found = 0 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927976711)
                    DataTools.ExtendedMode = False
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927976930)
                    DataTools.ExtendedMode = False
                End If
                DataTools.RunCommand(DataTools.CurrentCommand)
            End If
        Else
            If DataTools.LanguageCodes(7) <> StringTable.GetString(-1927975992) Then
                found = 0
                key = StringTable.GetString(-1927850622)
                If DataTools.RegistrationValueExists(key) Then
                    found = 1
                End If
                If found = 0 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927976520)
                    DataTools.ExtendedMode = True
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927975218)
                    DataTools.ExtendedMode = True
                End If
                DataTools.RunCommand(DataTools.CurrentCommand)
            Else
                found = 0
                key = StringTable.GetString(-1927850594)
                If DataTools.RegistrationValueExists(key) Then
                    found = 1
                End If
                If found = 0 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927975300)
                    DataTools.ExtendedMode = False
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927975008)
                    DataTools.ExtendedMode = False
                End If
                DataTools.RunCommand(DataTools.CurrentCommand)
            End If
        End If

        ' ShowDialog blocks until MainForm4 closes, so DialogOpen is True for exactly that time,
        ' and Progress is set to 3 only after the dialog returns.
        DataTools.DialogOpen = True
        My.Forms.MainForm4.ShowDialog()
        DataTools.Progress = 3
        found = 0
        DataTools.DialogOpen = False
        key = StringTable.GetString(-1927850512)
        If DataTools.RegistrationValueExists(key) Then
            found = 1
        End If

        ' If the registry value is missing after the dialog, the method returns without running a
        ' follow-up command or redrawing the chart.
        If found = 1 Then
            found = 0
            DataTools.CurrentCommand = StringTable.GetString(-1927849932)
            tbl = DataTools.QueryTable(DataTools.CurrentCommand)
            ' _rowIndex is not a local, so this loop reuses the variable that LoadMatrixData also
            ' uses. The scan compares the first six characters of column 0 in each row and stops
            ' at the first match.
            For _rowIndex = 0 To tbl.Rows.Count - 1
                If Strings.Left(CStr(tbl.Rows(_rowIndex)(0)), 6) = StringTable.GetString(-1927975722) Then
                    found = 1
                    Exit For
                End If
            Next
            ' When no row matches, the user is asked to retry. Yes starts the whole method again
            ' through a recursive call, so each retry adds a stack frame, and the caller returns
            ' as soon as that call finishes.
            If found <> 1 Then
                answer = MsgBox(DataTools.Messages(1748) & StringTable.GetString(-1927975717) & DataTools.Messages(1747), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                key = StringTable.GetString(-1927850512)
                DataTools.CheckRegistrationValue(key)
                If answer = MsgBoxResult.Yes Then
                    PrepareImport()
                End If
                Exit Sub
            End If
            ' The registry value is tested again here, and found decides whether a follow-up
            ' command runs at all.
            found = 0
            key = StringTable.GetString(-1927850512)
            If DataTools.RegistrationValueExists(key) Then
                found = 1
            End If
        Else
            Exit Sub
        End If

        ' Both tests compare with found = 1 before And, so each operand is Boolean. The block sets
        ' ExtendedMode back to True after RunCommand, so the next block is skipped even if the
        ' command changed the flag.
        If found = 1 And DataTools.ExtendedMode Then
            key = StringTable.GetString(-1927850622)
            DataTools.CheckRegistrationValue(key)
            DataTools.CurrentCommand = StringTable.GetString(-1927849689)
            DataTools.RunCommand(DataTools.CurrentCommand)
            DataTools.ExtendedMode = True
        End If
        If found = 1 And Not DataTools.ExtendedMode Then
            key = StringTable.GetString(-1927850594)
            DataTools.CheckRegistrationValue(key)
            DataTools.CurrentCommand = StringTable.GetString(-1927848218)
            DataTools.RunCommand(DataTools.CurrentCommand)
            DataTools.ExtendedMode = False
        End If
        ' The chart is redrawn only on the path where the prefix row was found and the registry
        ' value still exists.
        RenderChart()
    End Sub

    ''' <summary>
    ''' MatriceDist is filled from index 1 in both dimensions, so row 0 and column 0 stay zero, and
    ''' it is passed to the report whole. DistanceSource = 1 reads a text file on channel 2; any
    ''' other value reads a queried table.
    ''' </summary>
    Private Sub LoadMatrixData()
        Dim rg As String
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim CluSST1 As String
        Dim Rsp As String
        Dim MatriceDist(10000, 20) As Double
        Dim reportName As String
        Dim Pitto1 As Short
        Dim Sv11 As Integer
        Dim Pitto As Integer
        Dim RIGA As String
        Dim jj As Integer
        Dim p As Integer
        Dim tbl As DataTable
        Dim j As Integer
        Dim AS1() As Integer
        Dim key As String

        If DataTools.DistanceSource = 1 Then
            ReDim AS1(0)
            AS1(0) = 2
            ' Closing channel 2 first means a handle left open on that number does not make
            ' FileOpen fail.
            FileSystem.FileClose(AS1)
            FileSystem.FileOpen(2, DataTools.DistanceFilePath, OpenMode.Input)
            If DataTools.DistanceSource = 1 Then
                rg = StringTable.GetString(-1927975697)
            End If
            ' Lines are read until one starts with rg. If no line matches, LineInput reaches the
            ' end of the file and raises an error.
            Do
                RIGA = FileSystem.LineInput(2)
            Loop Until Strings.Left(RIGA, Len(rg)) = rg
            ' Three lines after the marker are skipped, and the third one is kept in RIGA.
            RIGA = FileSystem.LineInput(2)
            RIGA = FileSystem.LineInput(2)
            RIGA = FileSystem.LineInput(2)
            Pitto = InStr(1, RIGA, StringTable.GetString(-1927975807))
            Do
                Sv11 = InStr(Pitto + 1, RIGA, StringTable.GetString(-1927975807))
                Pitto = Sv11
            Loop Until Sv11 = 0
            RIGA = FileSystem.LineInput(2)
            jj = 0
            _rowIndex = 1
            Do
                ' Data rows end at the first line shorter than two characters, and each row is
                ' stored from index 1. Field p spans nine characters starting at 7 + p*9, so p=1
                ' reads characters 16–24 and p=2 reads 25–33. Val turns a blank or non-numeric
                ' field into 0. ColumnCount above 20, or more than 10000 rows, puts an index
                ' outside the array.
                RIGA = FileSystem.LineInput(2)
                If Len(RIGA) < 2 Then
                    Exit Do
                End If
                For p = 1 To DataTools.ColumnCount
                    MatriceDist(_rowIndex, p) = Val(Mid(RIGA, 7 + p * 9, 9))
                Next p
                jj = jj + 1
                _rowIndex = _rowIndex + 1
            Loop
            ReDim AS1(0)
            AS1(0) = 2
            FileSystem.FileClose(AS1)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927975788)
            tbl = DataTools.QueryTable(DataTools.CurrentCommand)
            ' Table column j goes to matrix column j-1 in row r+1, so table row 0, column 2 lands
            ' in MatriceDist(1,1). Columns 0 and 1 are not read, and CDbl fails on a null cell.
            For _rowIndex = 0 To tbl.Rows.Count - 1
                For j = 2 To tbl.Columns.Count - 1
                    MatriceDist(_rowIndex + 1, j - 1) = CDbl(tbl.Rows(_rowIndex).Item(j))
                Next
            Next
        End If

        ' Str puts a leading space before a non-negative number, so cluster 5 becomes " 5".
        ' Trim(Str(CDbl(CluSST1))) below turns that back into "5".
        CluSST1 = Str(DataTools.ClusterNumber)
        DataTools.CurrentCommand = StringTable.GetString(-1927975854)
        DataTools.RunCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927975934) & DataTools.ClusterNumber & ""
        DataTools.RunCommand(DataTools.CurrentCommand)
        If DataTools.NumberedOutput = 1 Then
            Rsp = StringTable.GetString(-1927840311) & Trim(Str(CDbl(CluSST1)))
        Else
            Rsp = StringTable.GetString(-1927851933)
        End If

        ' When Rsp equals this stored string, the progress form and this form are closed and no
        ' report is written.
        If Rsp = StringTable.GetString(-1927975471) Then
            My.Forms.ProgressForm.Close()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Me.Close()
        Else
            key = StringTable.GetString(-1927977719)
            DataTools.CheckRegistrationValue(key)
            key = StringTable.GetString(-1927977691)
            DataTools.CheckRegistrationValue(key)
            key = StringTable.GetString(-1927977667)
            DataTools.CheckRegistrationValue(key)
            If DataTools.NumberedOutput = 1 Then
                Pitto1 = 0
                key = StringTable.GetString(-1927977603)
                If DataTools.RegistrationValueExists(key) Then
                    Pitto1 = 1
                End If
            End If
            ' CompactOutput chooses which suffix is appended after Rsp. In the table branch,
            ' analysis types 1 to 4 all build the same command. Any other type runs nothing, so
            ' the command left over from the cluster step is not run a second time.
            If Not DataTools.CompactOutput Then
                If DataTools.DistanceSource = 1 Then
                    If DataTools.NumberedOutput = 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927975452) & Rsp & StringTable.GetString(-1927975503)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927975629)
                    End If
                    DataTools.RunCommand(DataTools.CurrentCommand)
                Else
                    If DataTools.NumberedOutput = 1 Then
                        If DataTools.AnalysisType = 1 Or DataTools.AnalysisType = 3 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927982474) & Rsp & StringTable.GetString(-1927982139)
                        End If
                        If DataTools.AnalysisType = 2 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927982474) & Rsp & StringTable.GetString(-1927982139)
                        End If
                        If DataTools.AnalysisType = 4 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927982474) & Rsp & StringTable.GetString(-1927982139)
                        End If
                        If DataTools.AnalysisType >= 1 And DataTools.AnalysisType <= 4 Then
                            DataTools.RunCommand(DataTools.CurrentCommand)
                        End If
                    End If
                End If
            Else
                If DataTools.DistanceSource = 1 Then
                    ' In compact mode with a file source, the command is built and run whether or
                    ' not NumberedOutput is 1. Rsp then holds whichever string was chosen above.
                    DataTools.CurrentCommand = StringTable.GetString(-1927982271) & Rsp & StringTable.GetString(-1927982305)
                    DataTools.RunCommand(DataTools.CurrentCommand)
                Else
                    If DataTools.NumberedOutput = 1 Then
                        If DataTools.AnalysisType = 1 Or DataTools.AnalysisType = 3 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927982474) & Rsp & StringTable.GetString(-1927982981)
                        End If
                        If DataTools.AnalysisType = 2 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927982474) & Rsp & StringTable.GetString(-1927982981)
                        End If
                        If DataTools.AnalysisType = 4 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927982474) & Rsp & StringTable.GetString(-1927982981)
                        End If
                        If DataTools.AnalysisType >= 1 And DataTools.AnalysisType <= 4 Then
                            DataTools.RunCommand(DataTools.CurrentCommand)
                        End If
                    End If
                End If
            End If
            ' The report receives CluSST1 with its leading space, Rsp, and the whole matrix,
            ' including the unused row 0 and column 0.
            reportName = StringTable.GetString(-1927982780)
            ReportBuilder.WriteStatisticsReport(reportName, Rsp, CluSST1, MatriceDist)
            ResetButton.Enabled = True
            ' OnSeriesChanged is called directly with SeriesCombo as sender, so the view refreshes
            ' as if the user had picked a series.
            OnSeriesChanged(SeriesCombo, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Setting Handled stops each listed control from changing its selected item or value when the
    ''' wheel turns over it.
    ''' </summary>
    Private Sub SuppressMouse(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ColorSet.MouseWheel, SeriesCombo.MouseWheel, FontFamilyCombo.MouseWheel, ThemeCombo.MouseWheel, LeftCombo.MouseWheel, MarkerCombo.MouseWheel
        ' Only MouseWheel passes HandledMouseEventArgs; Mono raises the wheel with a plain
        ' MouseEventArgs, which has no Handled to set.
        Dim wheel As System.Windows.Forms.HandledMouseEventArgs = TryCast(e, System.Windows.Forms.HandledMouseEventArgs)
        If wheel IsNot Nothing Then wheel.Handled = True
    End Sub

End Class
