' Fills and shows the form's chart viewers from tables that DataTools returns for its
' CurrentCommand. BuildChart clears PegoViewer and loads its point labels, either from a query or
' as numbered text. It then turns each row's subset columns into shares of that row's total
' absolute value, styles the result as a bar chart and sets ChartMode to 3. RefreshDataSelection
' either hands off to UpdateChart when RadioButton02 is checked, or rebuilds the PesgoViewer graph
' and finds the query row whose second column matches ComboBox03's text. When that text differs
' from the code stored earlier, it clears Values and _counts and reloads GroupCount and ItemCount.
Partial Friend NotInheritable Class ChartForm
    Inherits Form

    Private Sub BuildChart()
        InfoPanel.Visible = False

        ' More than 30 points only raises a message box; the chart is still built with every
        ' point.
        If DataTools.PointCount > 30 Then

            MsgBox(DataTools.Messages(647) + DataTools.Messages(266) + DataTools.Messages(146) + Str(DataTools.PointCount) + StringTable.GetString(-1928009332) + DataTools.Messages(527))
        End If

        Dim e As Double, da As Double

        Dim ts1 As String
        ts1 = String.Empty

        Dim v1 As Int32
        v1 = 0

        ToolPanel.Visible = False
        PegoViewer.Visible = False
        PepsoViewer.Visible = False
        PesgoViewer.Visible = False
        Pe3doViewer.Visible = False

        ' The viewer is reset before Subsets and Points are assigned, so the counts and data below
        ' start from a cleared viewer.
        PegoViewer.PeFunction.Reinitialize()
        PegoViewer.PeFunction.ReinitializeResetImage()
        PegoViewer.PeFunction.Reset()

        PegoViewer.PeData.Subsets = DataTools.SubsetCount
        'formula su dati - estratti da tabella
        PegoViewer.PeData.Points = DataTools.PointCount

        Dim v2 As Int16 = 0
        ' v2 is 1 only when lnumeric accepts Paths(1); then each returned row gives one label from
        ' column 1, otherwise points get numbered labels.
        If DataTools.lnumeric(Paths(1)) Then v2 = 1
        If v2 = 1 Then

            ' UseLegacyConfig selects which of two queries supplies the label rows.
            If DataTools.UseLegacyConfig = False Then
                DataTools.CurrentCommand = StringTable.GetString(-1928009873)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928010549)
            End If
            Dim dte As DataTable = DataTools.getdatatable(DataTools.CurrentCommand)
            For i4 As Int32 = 0 To dte.Rows.Count - 1
                PegoViewer.PeString.PointLabels(i4) = dte.Rows(i4).Item(1)
            Next
        Else
            For _currentIndex = 1 To DataTools.PointCount
                ' Point n goes to label index n-1; Trim strips the leading space that Str adds, so
                ' point 3 gets the prefix followed by "3".
                PegoViewer.PeString.PointLabels(_currentIndex - 1) = StringTable.GetString(-1927975722) + Trim(Str(CDbl(Trim(CStr(_currentIndex)))))
            Next _currentIndex
        End If

        DataTools.CurrentCommand = StringTable.GetString(-1928009328)
        ' Row n-1 holds point n, and columns 2 to SubsetCount+1 hold the subset values, so the
        ' table needs at least PointCount rows.
        Dim dt As DataTable = DataTools.getdatatable(DataTools.CurrentCommand)


        ' The first inner pass sums the row's absolute values into e, which the second pass
        ' divides by.
        For _currentIndex = 1 To DataTools.PointCount
            e = 0
            Dim c5 As Int32
            For c5 = 2 To DataTools.SubsetCount + 1
                e = e + Math.Abs(dt.Rows(_currentIndex - 1).Item(c5))
            Next

            For c5 = 2 To DataTools.SubsetCount + 1
                ' Each bar is this subset's share of the row's total absolute value. For example,
                ' values 3, -1 and 4 give e = 8 and shares 0.375, 0.125 and 0.5. A row whose
                ' subset columns are all zero gives a share of 0 for every subset.
                If e <> 0 Then
                    da = Math.Abs(dt.Rows(_currentIndex - 1).Item(c5)) / e
                Else
                    da = 0
                End If
                ' Y is indexed subset first, then point, both zero-based, so column 2 fills subset
                ' 0.
                PegoViewer.PeData.Y(c5 - 2, _currentIndex - 1) = da
            Next
        Next _currentIndex

        Dim v3 As Int16 = DataTools.SubsetCount
        For v1 = 0 To v3 - 1
            ' Str(v1 + 1) is not trimmed here, so each subset label keeps the space Str puts
            ' before a positive number.
            PegoViewer.PeString.SubsetLabels(v1) = StringTable.GetString(-1927981100) + Str(v1 + 1)
        Next
        Dim ts5 As Int32 = 0
        Dim ts4 As String = StringTable.GetString(-1927807204)
        ' For any property that the default style or ConfigureChart also sets, whichever
        ' assignment runs later in this method takes effect.
        ChartConfigurator.ApplyDefaultStyle(PegoViewer)
        PegoViewer.PeFunction.Reinitialize()

        PegoViewer.PePlot.Method = Gigasoft.ProEssentials.Enums.GraphPlottingMethod.Bar

        ConfigureChart(PegoViewer)
        ' Mid starts at the fourth character, so the first three characters of message 720 are
        ' dropped, as "abcdefg" becomes "defg".
        PegoViewer.PeString.MainTitle = DataTools.Messages(266) + StringTable.GetString(-1927865350) + Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))) + StringTable.GetString(-1927981096)
        PegoViewer.PePlot.Option.GradientBars = 8

        PegoViewer.PePlot.DataShadows = Gigasoft.ProEssentials.Enums.DataShadows.ThreeDimensional

        PegoViewer.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        PegoViewer.PeFont.SizeTitleCntl = 0.8
        PegoViewer.PeFont.MainTitle.Bold = True

        PegoViewer.PeUserInterface.Dialog.PlotCustomization = True

        PegoViewer.PeUserInterface.Menu.DataPrecision = 0

        PegoViewer.PeUserInterface.Menu.MarkDataPoints = 0
        PegoViewer.PeUserInterface.Menu.ShowLegend = 0
        PegoViewer.PeUserInterface.Menu.GraphPlusTable = 0


        PepsoViewer.Visible = False
        PesgoViewer.Visible = False
        Pe3doViewer.Visible = False


        If DataTools.IsDemoMode = True Then
            PegoViewer.PeColor.Desk = Color.White
            PegoViewer.PeColor.GraphBackground = Color.White
        End If

        PegoViewer.Visible = True
        DataTools.ChartMode = 3

    End Sub


    ''' <summary>
    ''' Five buttons start disabled; Button18 is re-enabled at the end of both branches.
    ''' </summary>
    Private Sub RefreshDataSelection()

        Button18.Enabled = False
        Button20.Enabled = False
        Button21.Enabled = False
        Button22.Enabled = False
        Button23.Enabled = False


        GroupCount = 0
        Dim e As Int32

        ' In this branch Timer01 is stopped, the 3D viewer is shown and all drawing is left to
        ' UpdateChart.
        If RadioButton02.Checked Then
            Timer01.Enabled = False
            Pe3doViewer.Visible = True
            PesgoViewer.Visible = False

            Call UpdateChart()
        Else
            Pe3doViewer.Visible = False
            ' If ComboBox03 still holds this text at the later checks, both the row lookup and the
            ' GroupCount reload are skipped.
            ComboBox03.Text = StringTable.GetString(-1927844832)


            If TitleLabel.Text <> DataTools.Messages(266) Then

                TitleLabel.Text = DataTools.Messages(266)
                Call BuildGraph()
            End If

            PesgoViewer.Visible = True

            Timer01.Enabled = False
            DataTools.LanguageCodes(7) = String.Empty
            If DataTools.OptionValues(13) = 3 Then
                Button08.Enabled = False
                Button05.Enabled = True
                Button04.Enabled = False
                Button10.Enabled = False
            End If

            ' When OptionValues(13) is 3, the progress form is closed at this point.
            If DataTools.OptionValues(13) = 3 Then My.Forms.ProgressForm.Close()

            Button20.Enabled = False

            Button17.Enabled = False
            Button16.Enabled = False

            Button20.Enabled = False
            Button21.Enabled = False
            Button22.Enabled = False

            Button23.Enabled = False
            Button23.Enabled = False

            ' NeedsUpdate is set before CheckRegistrationValue, and the command below runs only if
            ' it is still True afterwards and lnumeric accepted ss0.
            DataTools.NeedsUpdate = True

            Dim fdr As Int16 = 0
            Dim ss0 As String = StringTable.GetString(-1927850622)
            If DataTools.lnumeric(ss0) Then fdr = 1

            Dim ss1 As String = StringTable.GetString(-1927850512)
            DataTools.CheckRegistrationValue(ss1)

            If fdr = 1 And DataTools.NeedsUpdate Then
                DataTools.CurrentCommand = StringTable.GetString(-1927857291)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If

            BuildGraph()

            Button22.Enabled = False
            Button21.Enabled = False
            Button23.Enabled = False

            ' _isBusy stays True through the lookup and reset and is cleared again before Button18
            ' is re-enabled.
            _isBusy = True

            ' The old code is kept before LanguageCodes(5) is overwritten, so the check further
            ' down can tell whether the selection changed.
            Dim prevCode As String = DataTools.LanguageCodes(5)
            DataTools.LanguageCodes(5) = ComboBox03.Text

            Dim r0 As Int16

            If ComboBox03.Text <> StringTable.GetString(-1927844832) Then

                PesgoViewer.PeString.MainTitle = StringTable.GetString(-1928009347) + UCase(ComboBox03.Text)


                r0 = 0
                Dim ss(4) As String
                ss(0) = StringTable.GetString(-1928009457)
                ss(1) = DataTools.LanguageCodes(11)
                ss(2) = StringTable.GetString(-1928007985)
                ss(3) = DataTools.LanguageCodes(11)
                ss(4) = StringTable.GetString(-1928007951)
                ' The query joins five pieces, with LanguageCodes(11) inserted twice.
                DataTools.CurrentCommand = String.Concat(ss)

                Dim dt As DataTable = DataTools.getdatatable(DataTools.CurrentCommand)


                ' r0 ends as the 1-based number of the matching row, so a match in the third row
                ' gives 3; with no match it ends at Rows.Count + 1, and a count above the Int16
                ' range makes CType throw.
                For r0 = 1 To CType(dt.Rows.Count, Int16)
                    If Trim(CStr(dt.Rows(r0 - 1).Item(1))) = Trim(ComboBox03.Text) Then Exit For
                Next
            End If

            If prevCode <> ComboBox03.Text Then
                DataTools.LanguageCodes(5) = ComboBox03.Text
                GroupCount = 0
                ' Values is cleared over indices 1 to PointCount in both dimensions, and _counts
                ' over the same first index.
                For _currentIndex = 1 To DataTools.PointCount
                    For e = 1 To DataTools.PointCount
                        Values(_currentIndex, e) = 0
                        _counts(_currentIndex) = 0
                    Next e
                Next _currentIndex
                If ComboBox03.Text <> StringTable.GetString(-1927844832) Then

                    ' r0 comes from the lookup above, since this test is the same one that guards
                    ' it.
                    GroupCount = SelectionIds(r0)
                    ItemCount = SelectionCounts(r0)

                End If
            End If

            PesgoViewer.Visible = True
            Pe3doViewer.Visible = False
            _isBusy = False
            Button18.Enabled = True

        End If
        Button18.Enabled = True
    End Sub

End Class
