' Builds a 3D scatter chart in Pe3doViewer from three adjacent numeric columns of a table fetched
' through DataTools, and runs the command sequence that refreshes the report view. PlotData reads
' the two level combo boxes and checks them against DataTools.ColumnCount. It picks a table name
' from the busy flag, the prevFreqNum option and the classification choice, then copies the rows
' into 1-based arrays for ChartConfigurator.ConfigureChart. The row counter _currentIndex is a
' class field, read both inside the copy loop and by the row-count check after it. RefreshGraph
' issues PrepareCommand/ExecuteCommand calls in a fixed order, then shows results when GroupBox03
' or LanguageCodes(9) signals it.
Partial Friend NotInheritable Class ChartForm
    Inherits Form

    Public Sub PlotData()
        Dim m3 As Int16
        Dim cnta As Int32
        Dim ch3d() As Double
        Dim chv3d() As Double
        Dim nm3() As String
        Dim seg3d() As Double
        ' Silent exit unless the top level is strictly below the low level; both texts go through
        ' Val, so non-numeric text reads as 0.
        If (Val(Trim(TopLevelComboBox.Text)) >= Val(Trim(LowLevelComboBox.Text))) Then
            Exit Sub
        End If
        ' A low level equal to ColumnCount is rejected silently here, without the message the
        ' range check below would show.
        If (Val(Trim(LowLevelComboBox.Text)) = DataTools.ColumnCount) Then Exit Sub
        Dim soloconteggi As Int16 = 0
        Dim s0 As String
        s0 = "conteggi"
        If DataTools.IsOptionEnabled(s0) = True Then soloconteggi = 1

        ToolPanel.Visible = False
        PegoViewer.Visible = False
        PepsoViewer.Visible = False
        Dim maxcols As Integer = DataTools.ColumnCount
        ' Each level must lie in 1..ColumnCount; on failure a message is shown, the combo box is
        ' refocused and file number 2 is closed.
        If (Val(Trim(TopLevelComboBox.Text)) < 1.0# Or Val(Trim(TopLevelComboBox.Text)) > maxcols) Then
            MsgBox(DataTools.Messages(835))
            TopLevelComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If
        If (Val(Trim(LowLevelComboBox.Text)) < 1.0# Or Val(Trim(LowLevelComboBox.Text)) > maxcols) Then
            MsgBox(DataTools.Messages(919))
            LowLevelComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If
        If (Not DataTools.UseLegacyConfig) Then DataTools.LanguageCodes(13) = "S1_CorrSpecCM"

        ' Arrays span 0..300 but are filled from index 1, so index 0 stays unused.
        ReDim ch3d(300) : ReDim chv3d(300) : ReDim nm3(300) : ReDim seg3d(300)

        DataTools.ResolveStartupMode(m3)

        Dim prevFreqNum As Int16 = 0
        s0 = "prevFreqNum"
        If DataTools.IsOptionEnabled(s0) = True Then prevFreqNum = 1


        ' Ctb tables are used while DataTools.IsBusy, Occ tables otherwise; the S4 variant applies
        ' when prevFreqNum is on, else S1 if the classification text matches Messages(1223), else
        ' S3.
        If DataTools.IsBusy = True Then
            If prevFreqNum <> 1 Then
                If ClassificationComboBox.Text = DataTools.Messages(1223) Then
                    DataTools.CurrentCommand = "S1_CtbAbs"
                Else
                    DataTools.CurrentCommand = "S3_CtbAbs"
                End If
            Else
                DataTools.CurrentCommand = "S4_CtbAbs"
            End If
        Else
            If prevFreqNum <> 1 Then
                If ClassificationComboBox.Text = DataTools.Messages(1223) Then
                    DataTools.CurrentCommand = "S1_OccAbs"
                Else
                    DataTools.CurrentCommand = "S3_OccAbs"
                End If
            Else
                DataTools.CurrentCommand = "S4_OccAbs"
            End If
        End If

        Dim somm As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

        ' prendo in x e in y (in questo caso specifico)
        Try
            ' Because _currentIndex is a field, its value survives the loop; after a normal finish
            ' it equals Rows.Count + 1.
            For _currentIndex = 1 To somm.Rows.Count
                ' Column 0 holds the point label; with top=2 and low=3 the x, y and value columns
                ' are 3, 4 and 5.
                Dim x3d As Int16 = 1.0# + Val(Trim(TopLevelComboBox.Text))
                Dim y3d As Int16 = 1.0# + Val(Trim(LowLevelComboBox.Text))
                Dim vx3d As Int16 = 2.0# + Val(Trim(LowLevelComboBox.Text))

                ch3d(_currentIndex) = CDbl(somm.Rows(_currentIndex - 1)(x3d))
                chv3d(_currentIndex) = CDbl(somm.Rows(_currentIndex - 1)(y3d))
                seg3d(_currentIndex) = CDbl(somm.Rows(_currentIndex - 1)(vx3d))

                nm3(_currentIndex) = CStr(somm.Rows(_currentIndex - 1)(0))

                ' Exact zeros become 0.001, so the chart never receives a zero coordinate or
                ' value.
                If ch3d(_currentIndex) = 0.0# Then
                    ch3d(_currentIndex) = 0.001
                End If
                If chv3d(_currentIndex) = 0.0# Then
                    chv3d(_currentIndex) = 0.001
                End If
                If seg3d(_currentIndex) = 0.0# Then
                    seg3d(_currentIndex) = 0.001
                End If

            Next
        Catch ex As Exception
            ' A conversion failure is reported and ends the loop; rows copied before it are still
            ' plotted, since _currentIndex then holds the failing row's index.
            MessageBox.Show(ex.Message)
        End Try

        ' cnta is the number of rows actually copied.
        cnta = _currentIndex - 1
        ' With _currentIndex above 50, that is 50 or more copied rows, a message is shown and
        ' nothing is plotted.
        If _currentIndex > 50 Then
            MsgBox(DataTools.Messages(1745))
            FileClose(2)
            Exit Sub
        Else
            Dim col2 As Integer = _currentIndex
            ' The viewer is reset before ConfigureChart so no earlier chart's data or image
            ' carries over.
            With Pe3doViewer.PeFunction
                .Reinitialize()
                .ReinitializeResetImage()
                .Reset()
            End With
            Dim numCats As Int16 = 1
            cnta = _currentIndex - 1


            If DataTools.UseLegacyConfig = False Then
                s0 = "S1_Cm"
            Else
                s0 = "S2_Cm"
            End If

            DataTools.PrepareChart(Pe3doViewer)
            ChartConfigurator.ConfigureChart(Pe3doViewer, nm3, ch3d, chv3d, seg3d, cnta, numCats)
            Pe3doViewer.PeString.MainTitle = DataTools.Messages(1362) + UCase(ClassificationComboBox.Text) + DataTools.Messages(981)
            ' The subtitle shows the top level, the low level and low + 1.
            Pe3doViewer.PeString.SubTitle = DataTools.Messages(1358) & Str(Val(Trim(TopLevelComboBox.Text))) & DataTools.Messages(1360) & Str(Val(Trim(LowLevelComboBox.Text))) & DataTools.Messages(1359) & Str(Val(LowLevelComboBox.Text) + 1.0)
            Pe3doViewer.Visible = True
            PesgoViewer.Visible = False
            Pe3doViewer.PeUserInterface.AutoRotation = True
            Pe3doViewer.PeFunction.Dialog.Maximize()
        End If


    End Sub


    Private Sub RefreshGraph()
        ' Both branches send the same five commands in the same order; the legacy branch then adds
        ' the pwp step, enables ctbx_Ctb and opens the options dialog.
        If DataTools.UseLegacyConfig = False Then
            Cursor.Current = Cursors.WaitCursor
            Dim s0 As String

            s0 = "doc.LidStrg( " & DataTools.Messages(333) & ")"
            DataTools.PrepareCommand(s0)

            DataTools.CurrentCommand = "doc.Inf_CmpChrms($dbg, $dbgV, 1, 2)"
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            s0 = "doc.LidStrg( " & DataTools.Messages(334) & ")"
            DataTools.PrepareCommand(s0)

            DataTools.CurrentCommand = "doc.Inf_IntrCm(0, 1, 2, 3)"
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = "doc.ctbx_Occ = FALSE"
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            PopulateReport(Pe3doViewer, Timer01)
            Cursor.Current = Cursors.Default
            ' If GroupBox03 is showing, it is hidden, Button14 is re-enabled and results are shown
            ' unconditionally; otherwise results appear only when LanguageCodes(9) matches
            ' Messages(319). In both paths the flag is cleared afterwards, so one request shows
            ' results once.
            If GroupBox03.Visible = True Then
                GroupBox03.Visible = False
                Button14.Visible = True
                Button14.Enabled = True
                ShowResults()
                DataTools.LanguageCodes(9) = String.Empty
            Else
                If DataTools.LanguageCodes(9) = DataTools.Messages(319) Then
                    ShowResults()
                    DataTools.LanguageCodes(9) = String.Empty
                End If
            End If
        Else
            Cursor.Current = Cursors.WaitCursor
            Dim s0 As String

            s0 = "doc.LidStrg( " & DataTools.Messages(333) & ")"
            DataTools.PrepareCommand(s0)

            DataTools.CurrentCommand = "doc.Inf_CmpChrms($dbg, $dbgV, 1, 2)"
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            s0 = "doc.LidStrg( " & DataTools.Messages(334) & ")"
            DataTools.PrepareCommand(s0)

            DataTools.CurrentCommand = "doc.Inf_IntrCm(0, 1, 2, 3)"
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = "doc.ctbx_Occ = FALSE"
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            s0 = "pwp"
            DataTools.PrepareCommand(s0)

            DataTools.CurrentCommand = "doc.ctbx_Ctb = TRUE"
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            Dim psti As New OptionsDialog
            ' ShowDialog is modal, so the pwp option below is read only after the dialog closes.
            psti.ShowDialog()

            Dim privateNumOne As Int16 = 0
            Dim s3 As String
            s3 = "pwp"
            If DataTools.IsOptionEnabled(s3) = True Then privateNumOne = 1

            Cursor.Current = Cursors.Default
            If DataTools.LanguageCodes(9) = DataTools.Messages(319) Then
                ShowResults()
                DataTools.LanguageCodes(9) = String.Empty
            End If
        End If
    End Sub


End Class
