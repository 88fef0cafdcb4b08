' RefreshDisplay rebuilds the form after the data changes. It drops, checks and creates tables
' through DataTools, using command text fetched from StringTable, and reads a scalar count that
' may abort the refresh and close the form. It then calls ShowResults and RunAnalysis, refills the
' level combo boxes and shows the result controls. It ends with a message box of counts.
' DataTools.UseLegacyConfig picks between two command sequences at almost every step, while
' SuppressMouseEvent keeps the wheel from acting on the listed combo boxes.
Option Strict Off

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads and writes shared DataTools state (Progress, Parameters, ScalarResult, CountResult,
    ''' CurrentCommand, EventsEnabled), so values left by earlier calls steer which branches run
    ''' here.
    ''' </summary>
    Private Sub RefreshDisplay()

        Dim title As String
        Dim wordPairs(,) As String
        Dim NumeroPuntiCentrali As Integer
        Dim expectedValue As Integer
        Dim totalCount As Integer
        Dim selectedCount As Integer
        Dim RidotteOrdinate As Boolean
        Dim flag As Short
        Dim wordFlags() As Integer
        Dim command As String

        ' In legacy mode a Progress of 1414 or 228 is consumed: it is reset to 0 and the whole
        ' refresh is skipped, so only the next call does the work.
        If DataTools.UseLegacyConfig Then
            If DataTools.Progress = 1414 Or DataTools.Progress = 228 Then
                DataTools.Progress = 0
                Exit Sub
            End If

            If DataTools.Parameters(13) = 3 Then
                Button08.Enabled = False
                Button04.Enabled = False
                Button10.Enabled = False
                DataTools.Parameters(13) = 3
            End If
        End If

        ' The non-legacy path clears LanguageCodes(11) and stops Timer01, while the legacy path
        ' drops two tables instead.
        If Not DataTools.UseLegacyConfig Then
            DataTools.LanguageCodes(11) = String.Empty
            Timer01.Enabled = False
        Else
            command = StringTable.GetString(-1928064631)
            DataTools.DropTable(command)
            command = StringTable.GetString(-1928064608)
            DataTools.DropTable(command)
        End If

        Button08.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        Button05.Visible = False

        ' ReDim with upper bound WordCount gives WordCount+1 slots, so a WordCount of 10 yields
        ' indexes 0 to 10, and wordPairs has two rows of 11.
        ReDim wordFlags(DataTools.WordCount)
        ReDim wordPairs(1, DataTools.WordCount)
        ShowResults()
        CPCBARRA.Visible = True
        ModalFlagForm.Visible = True
        Button10.Visible = False
        Button14.Visible = False
        command = StringTable.GetString(-1928011000)
        DataTools.DropTable(command)

        ' flag records whether the table exists, and the setup commands below run only when it is
        ' absent, so an existing table is kept rather than rebuilt.
        flag = 0
        command = StringTable.GetString(-1927849265)
        If DataTools.TableExists(command) Then
            flag = 1
        End If
        If flag <> 1 Then
            If Not DataTools.UseLegacyConfig Then
                DataTools.CurrentCommand = StringTable.GetString(-1928010969)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Else
                command = StringTable.GetString(-1928054053)
                DataTools.DropTable(command)
                DataTools.CurrentCommand = StringTable.GetString(-1928054039)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928011622)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If
        End If

        DataTools.DropTable(Paths(3))
        DataTools.CurrentCommand = StringTable.GetString(-1928060076)
        ' ScalarResult is reset before the read, and the value read then decides both Button14's
        ' state and the range check that may end the refresh.
        DataTools.ScalarResult = 0
        DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

        If Not DataTools.UseLegacyConfig Then
            GroupBox03.Visible = False
            ' Button14 is enabled only when the count is at most 100000 and LanguageCodes(1)
            ' differs from the stored string, so a count of 150000 leaves it disabled.
            If DataTools.ScalarResult <= 100000 And DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then
                Button14.Enabled = True
            Else
                Button14.Enabled = False
            End If
            ComboBox03.Items.Clear()
            ComboBox03.Items.Add(StringTable.GetString(-1927844832))
            ' EventsEnabled stays False through the ComboBox03 text change and RunAnalysis, and is
            ' set back to True after RunAnalysis returns or on the early exit below.
            DataTools.EventsEnabled = False
            ComboBox03.Text = StringTable.GetString(-1927844832)
            ' Both bounds are accepted. A count of 40 or 300001 shows the warning, closes the
            ' progress form, sets Progress to 69, turns events back on and closes this form before
            ' RunAnalysis is reached.
            If DataTools.ScalarResult < 50 Or DataTools.ScalarResult > 300000 Then
                MsgBox(DataTools.Messages(541) & StringTable.GetString(-1927871041) & Str(DataTools.ScalarResult) & _
                       StringTable.GetString(-1927921989) & DataTools.Messages(750), _
                       MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                My.Forms.ProgressForm.Close()
                Cursor.Current = Cursors.Default
                DataTools.Progress = 69
                DataTools.EventsEnabled = True
                Me.Close()
                Exit Sub
            End If
        End If

        If Not DataTools.UseLegacyConfig Then
            ' ActiveCount is loaded from the database only when it is below 1. CShort narrows the
            ' value read, so a result above 32767 throws OverflowException.
            If DataTools.ActiveCount < 1 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928011737)
                DataTools.ScalarResult = 0
                DataTools.ReadValue(DataTools.CurrentCommand, DataTools.ScalarResult)
                DataTools.ActiveCount = CShort(DataTools.ScalarResult)
            End If
            ' Str puts a leading space before non-negative numbers and Trim removes it, so an
            ' ActiveCount of 12 appends "12" to the stored prefix.
            title = StringTable.GetString(-1927840311) & Trim(Str(DataTools.ActiveCount))
            flag = 0
            flag = 0
            command = StringTable.GetString(-1927840667)
            If DataTools.TableExists(command) Then
                flag = 1
            End If
            Cursor.Current = Cursors.WaitCursor

            StepLabel5.ForeColor = Color.White
            StepLabel5.Refresh()
        Else
            ' The legacy path sets the wait cursor and highlights StepLabel5 like the other
            ' branch, then drops and recreates the same table as the setup above before dropping
            ' another.
            Cursor.Current = Cursors.WaitCursor
            StepLabel5.ForeColor = Color.White
            StepLabel5.Refresh()

            command = StringTable.GetString(-1928054053)
            DataTools.DropTable(command)
            DataTools.CurrentCommand = StringTable.GetString(-1928054039)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            command = StringTable.GetString(-1928054418)
            DataTools.DropTable(command)
        End If
        RidotteOrdinate = False

        ' RunAnalysis gets the configuration mode, the False flag, the title and ActiveCount. The
        ' event flag is restored only after it returns.
        RunAnalysis(DataTools.UseLegacyConfig, RidotteOrdinate, title, DataTools.ActiveCount)
        DataTools.EventsEnabled = True

        For _currentIndex = 1 To ClusterComboBox.Items.Count
            ClusterComboBox.Items.RemoveAt(0)
        Next
        TopLevelComboBox.Items.Clear()
        LowLevelComboBox.Items.Clear()
        ClusterComboBox.Items.Clear()
        ' Each combo box receives Str of 1 to RowCount, which gives text such as " 1" with a
        ' leading space, and a RowCount of 0 leaves all three lists empty.
        For _currentIndex = 1 To DataTools.RowCount
            TopLevelComboBox.Items.Add(Str(_currentIndex))
            LowLevelComboBox.Items.Add(Str(_currentIndex))
            ClusterComboBox.Items.Add(Str(_currentIndex))
        Next
        TopLevelComboBox.Text = StringTable.GetString(-1927850582)
        LowLevelComboBox.Text = StringTable.GetString(-1927850574)
        ClusterComboBox.Text = StringTable.GetString(-1927850582)

        ' The value tested and its expected value depend on the mode: Parameters(13) against 3 in
        ' non-legacy mode, and FormatCode against 99 in legacy mode.
        If Not DataTools.UseLegacyConfig Then
            NumeroPuntiCentrali = CInt(DataTools.Parameters(13))
            expectedValue = 3
        Else
            NumeroPuntiCentrali = DataTools.FormatCode
            expectedValue = 99
        End If
        ' On a mismatch two commands run, and the second is built by placing ActiveCount between
        ' two stored strings. For example, an ActiveCount of 7 is inserted as "7" by implicit
        ' conversion.
        If NumeroPuntiCentrali <> expectedValue Then
            DataTools.CurrentCommand = StringTable.GetString(-1927975854)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1928011275) & DataTools.ActiveCount & StringTable.GetString(-1927847559)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        ' In legacy mode Button15 appears only when LanguageCodes(13) matches the stored value,
        ' while the non-legacy path drops three tables here.
        If DataTools.UseLegacyConfig Then
            If DataTools.LanguageCodes(13) = StringTable.GetString(-1927839922) Then
                Button15.Enabled = True
                Button15.Visible = True
            End If
            Button08.Visible = True
            Button03.Visible = True
            Button06.Visible = True
            ClusterComboBox.Visible = True
            Button02.Visible = True
            Button04.Visible = True
        Else
            Button14.Visible = True
            command = StringTable.GetString(-1927850512)
            DataTools.DropTable(command)
            command = StringTable.GetString(-1927850622)
            DataTools.DropTable(command)
            command = StringTable.GetString(-1927850594)
            DataTools.DropTable(command)
        End If

        ' From here the step labels and the CPCBARRA bar are hidden, the result controls are
        ' shown, and the progress form is closed, leaving the form in its finished layout.
        Button12.Enabled = True
        Button13.Enabled = True
        Button11.Enabled = True
        StepLabel1.Visible = False
        StepLabel3.Visible = False
        StepLabel4.Visible = False
        StepLabel5.Visible = False
        StepLabel2.Visible = False
        ClusterComboBox.Visible = True
        GroupBox01.Visible = True
        ComboBox06.Visible = True
        Button08.Visible = True
        Button07.Visible = True
        Button03.Visible = True
        Button06.Visible = True
        Button09.Visible = True
        ComboBox04.Visible = True
        Button02.Visible = True
        Button04.Visible = True
        PathLabel.Visible = True
        InfoLabel1.Visible = True
        InfoLabel2.Visible = True
        TopLevelComboBox.Visible = True
        LowLevelComboBox.Visible = True
        ComboBox05.Visible = True
        Button01.Visible = True
        ClassificationComboBox.Visible = True
        Button05.Visible = True
        CPCBARRA.Visible = False
        ModalFlagForm.Visible = True
        My.Forms.ProgressForm.Close()
        Cursor.Current = Cursors.Default
        WaitLabel.Visible = False
        Button10.Visible = True
        RestoreLayout()
        RestoreLayout()

        ' These two commands run only in non-legacy mode and only when the checked table exists.
        If Not DataTools.UseLegacyConfig Then
            command = StringTable.GetString(-1927926511)
            If DataTools.TableExists(command) Then
                DataTools.CurrentCommand = StringTable.GetString(-1928011337)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928010032)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If
        End If

        ' Any FormatCode other than 99 shows one fixed message of four joined texts. The count
        ' summary is built only for 99.
        If DataTools.FormatCode <> 99 Then
            MsgBox(DataTools.Messages(1125) & StringTable.GetString(-1927843940) & _
                   DataTools.Messages(413) & StringTable.GetString(-1927843940) & _
                   DataTools.Messages(347) & StringTable.GetString(-1927843940) & _
                   DataTools.Messages(671), MsgBoxStyle.Information, StringTable.GetString(-1927846943))
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1928010118)
            DataTools.CountResult = 0
            DataTools.CountRecords(DataTools.CurrentCommand, DataTools.CountResult)
            ' The selected count is read once for both modes, and only the total count command
            ' differs between them.
            selectedCount = CInt(DataTools.CountResult)
            If Not DataTools.UseLegacyConfig Then
                DataTools.CurrentCommand = StringTable.GetString(-1928010194)
                DataTools.CountResult = 0
                DataTools.CountRecords(DataTools.CurrentCommand, DataTools.CountResult)
                totalCount = CInt(DataTools.CountResult)
                ' The percentage is computed with floating division and formatted with the stored
                ' pattern, then passed through CDbl and Str. For example, 25 selected of 200 gives
                ' 12.5, shown as " 12.5".
                MsgBox(DataTools.Messages(1603) & StringTable.GetString(-1927850543) & Str(selectedCount) & _
                       StringTable.GetString(-1928057561) & _
                       Str(CDbl(Format(selectedCount / totalCount * 100, StringTable.GetString(-1928057557)))) & _
                       StringTable.GetString(-1928057537) & _
                       DataTools.Messages(1604) & StringTable.GetString(-1927850543) & Str(totalCount) & _
                       StringTable.GetString(-1928064318) & DataTools.Messages(1605) & StringTable.GetString(-1928009782) & _
                       Str(DataTools.WordCount) & StringTable.GetString(-1927846139) & DataTools.Messages(1606), _
                       MsgBoxStyle.Information, DataTools.Messages(1610))
            Else
                ' The legacy summary uses a different total count command and message titles, and
                ' it shows no percentage.
                DataTools.CurrentCommand = StringTable.GetString(-1928006713)
                DataTools.CountResult = 0
                DataTools.CountRecords(DataTools.CurrentCommand, DataTools.CountResult)
                totalCount = CInt(DataTools.CountResult)
                MsgBox(DataTools.Messages(1587) & StringTable.GetString(-1927850543) & Str(selectedCount) & _
                       StringTable.GetString(-1928064318) & _
                       DataTools.Messages(1604) & StringTable.GetString(-1927850543) & Str(totalCount) & _
                       StringTable.GetString(-1928064318) & _
                       DataTools.Messages(1605) & StringTable.GetString(-1927971227) & Str(DataTools.WordCount) & _
                       StringTable.GetString(-1927846139) & DataTools.Messages(1606), _
                       MsgBoxStyle.Information, DataTools.Messages(1611))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Setting Handled stops the default handling of the wheel. Mono raises MouseWheel with a
    ''' plain MouseEventArgs, which has no Handled to set.
    ''' </summary>
    Private Sub SuppressMouseEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClassificationComboBox.MouseWheel, ComboBox01.MouseWheel, ComboBox02.MouseWheel, ComboBox04.MouseWheel, ComboBox05.MouseWheel, ComboBox06.MouseWheel, ComboBoxDocSottocorpora.MouseWheel
        ' The cast runs only after the type test, so a plain MouseEventArgs passes through
        ' untouched and raises no InvalidCastException.
        If TypeOf e Is System.Windows.Forms.HandledMouseEventArgs Then CType(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub
End Class
