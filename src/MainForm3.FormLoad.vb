' Sets up an options dialog when it loads and keeps its layout in step with the measure chosen in
' MeasureComboBox. InitializeForm fills captions from DataTools.Messages and StringTable and fills
' the measure and stop-word lists. It then picks a starting measure from CalculationType or
' DefaultCalculationType, and enables, checks or hides controls according to the counts in
' DataTools.OptionValues. OnSelectionChanged first restores the ordinary layout, then applies the
' chosen measure and calls RefreshStatusDisplay, while InitializeForm repeats much of the seventh
' measure's compact layout inline. DataTools is read throughout and written to in ReturnCode,
' AutoSelectMode, WorkingFilePath and OptionValues entries 5 and 11.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing.Color
Imports System.Text

Partial Friend NotInheritable Class MainForm3
    Inherits System.Windows.Forms.Form

    Private Sub InitializeForm(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' When ImportCode is 64 the handler returns before any setup, so ReturnCode keeps its
        ' previous value and every caption stays at its designer default.
        If DataTools.ImportCode = 64 Then Exit Sub
        DataTools.ReturnCode = 0
        Me.Height = 280

        Me.Label9.Text = DataTools.Messages(1018)
        ' The title is message 1047 followed by the upper-cased mode text, which sits between two
        ' fixed strings from StringTable.
        Me.Text = DataTools.Messages(1047) & StringTable.GetString(-1927850543) & UCase(DataTools.CurrentModeText) & StringTable.GetString(-1927825932)

        Me.Label4.Text = DataTools.Messages(1160)
        Me.Group4.Text = DataTools.Messages(1167)
        Me.Group3.Text = DataTools.Messages(1168)
        Me.Label21.Text = DataTools.Messages(226)
        Me.Label26.Text = DataTools.Messages(226)
        Me.Label22.Text = DataTools.Messages(229)
        Me.Label25.Text = DataTools.Messages(229)
        Me.Label5.Text = DataTools.Messages(248)
        Me.Group2.Text = DataTools.Messages(1388)
        Me.SimpleOption1.Text = DataTools.Messages(369)
        ToolTip1.SetToolTip(Me.Button2, DataTools.Messages(443))
        Me.Label16.Text = DataTools.Messages(479)
        Me.SimpleOption2.Text = DataTools.Messages(481)
        ToolTip1.SetToolTip(Me.Button1, DataTools.Messages(185))

        Me.Group1.Text = DataTools.Messages(553)
        Me.Group5.Text = UCase(DataTools.Messages(662))
        Me.Label30.Text = DataTools.Messages(744)
        Me.Label11.Text = DataTools.Messages(745)
        Me.Label18.Text = DataTools.Messages(797)
        ToolTip1.SetToolTip(Me.Button3, DataTools.Messages(439))
        Me.Label15.Text = StringTable.GetString(-1927861869) & DataTools.Messages(313) & StringTable.GetString(-1927847559)
        Me.Label24.Text = DataTools.Messages(93)
        Me.Label20.Text = DataTools.Messages(95)
        Me.Label29.Text = DataTools.Messages(953)
        Me.Text2.Text = DataTools.Messages(1285)
        Me.Label12.Text = DataTools.Messages(661)
        ToolTip1.SetToolTip(Me.MeasureComboBox, DataTools.Messages(1308))
        Me.Label23.Text = DataTools.Messages(744)
        Me.Label19.Text = DataTools.Messages(744)


        Me.CriterionLabel.Text = UCase(DataTools.Messages(1378)) & StringTable.GetString(-1927896351)
        Me.OccurrenceLabel.Text = UCase(DataTools.Messages(785))
        Me.ChiLabel.Text = UCase(DataTools.Messages(1389))
        Me.Label31.Text = UCase(DataTools.Messages(1383))
        Me.Label14.Text = DataTools.Messages(953)
        Me.PreliminaryLabel.Text = DataTools.Messages(744)


        ' Or evaluates both comparisons here, so both labels are hidden for language index 1 or 3
        ' and stay visible for every other index.
        If DataTools.LanguageIndex = 1 Or DataTools.LanguageIndex = 3 Then
            Me.Label20.Visible = False
            Me.Label24.Visible = False
        End If


        ' The seven measure items are added in a fixed order. The Case branches below compare the
        ' combo text against these same StringTable entries, so adding, removing or reordering an
        ' item means changing those comparisons too.
        Me.MeasureComboBox.Items.Clear()
        Me.MeasureComboBox.Items.Add(StringTable.GetString(-1927968395))
        Me.MeasureComboBox.Items.Add(StringTable.GetString(-1927968488))
        Me.MeasureComboBox.Items.Add(StringTable.GetString(-1927968503))
        Me.MeasureComboBox.Items.Add(StringTable.GetString(-1927968389))
        Me.MeasureComboBox.Items.Add(StringTable.GetString(-1928042411))
        Me.MeasureComboBox.Items.Add(StringTable.GetString(-1928042395))
        Me.MeasureComboBox.Items.Add(StringTable.GetString(-1927962076))

        Me.StopWordOptionComboBox.Items.Clear()
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090135))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090114))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090228))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090212))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090206))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090191))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090297))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090293))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090280))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090260))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090254))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090362))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090357))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090337))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090321))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928090312))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097073))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097060))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097054))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097040))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097152))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097132))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097126))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097105))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097090))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097204))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097198))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097177))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097163))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097157))
        Me.StopWordOptionComboBox.Items.Add(StringTable.GetString(-1928097269))
        ' The first stop-word item is the default. AutoSelectMode 1 replaces it with the sixth
        ' item and AutoSelectMode 2 with the sixteenth, and any other value keeps the first.
        Me.StopWordOptionComboBox.Text = StringTable.GetString(-1928090135)

        If DataTools.AutoSelectMode = 1 Then
            Me.StopWordOptionComboBox.Text = StringTable.GetString(-1928090191)
            Me.StopWordOptionComboBox.Refresh()
        ElseIf DataTools.AutoSelectMode = 2 Then
            Me.StopWordOptionComboBox.Text = StringTable.GetString(-1928090312)
            Me.StopWordOptionComboBox.Refresh()
        End If
        ' A CalculationType of 0 makes the form fall back to DefaultCalculationType. Only that
        ' path's Case 7 also moves Picture1, hides the preliminary controls, shows
        ' StopWordOptionComboBox and clears AutoSelectMode, while the explicit Case 7 below only
        ' sets the options. Values outside 1 to 7 leave MeasureComboBox without a text.
        If DataTools.CalculationType = 0 Then
            Select Case DataTools.DefaultCalculationType
                Case 1
                    ' Setting Text to a string that matches an item can select that item, so the
                    ' SelectedIndexChanged handler may run during load before the rest of this
                    ' method.
                    Me.MeasureComboBox.Text = StringTable.GetString(-1927968395)
                    Me.Label28.Text = StringTable.GetString(-1927968395)
                Case 2
                    Me.MeasureComboBox.Text = StringTable.GetString(-1927968488)
                    Me.Label28.Text = StringTable.GetString(-1927968488)
                Case 3
                    Me.MeasureComboBox.Text = StringTable.GetString(-1927968503)
                    Me.Label28.Text = StringTable.GetString(-1927968503)
                Case 4
                    Me.MeasureComboBox.Text = StringTable.GetString(-1927968389)
                    Me.Label28.Text = StringTable.GetString(-1927968389)
                Case 5
                    Me.MeasureComboBox.Text = StringTable.GetString(-1928042411)
                    Me.Label28.Text = StringTable.GetString(-1928042411)
                Case 6
                    Me.MeasureComboBox.Text = StringTable.GetString(-1928042395)
                    Me.Label28.Text = StringTable.GetString(-1928042395)
                Case 7
                    Me.MeasureComboBox.Text = StringTable.GetString(-1927962076)
                    Me.Label28.Text = StringTable.GetString(-1928097250)
                    Me.Option12.Checked = True
                    Me.Option1.Checked = True
                    Me.Option2.Enabled = False
                    Me.Option7.Checked = True
                    Me.Label12.Text = StringTable.GetString(-1928097238)

                    Me.Picture1.Location = New Point(290, Me.Picture1.Location.Y)
                    Me.Picture1.Visible = True
                    Me.Picture1.Refresh()
                    Me.Label14.Visible = False
                    Me.Option2.Visible = False
                    Me.PreliminaryLabel.Visible = False
                    Me.Option1.Visible = False

                    Me.StopWordOptionComboBox.Visible = True

                    Me.Group5.Text = StringTable.GetString(-1928096828)
                    Me.Label28.Text = StringTable.GetString(-1928096821)
                    ' AutoSelectMode is consumed here: it is reset to 0 after it has chosen the
                    ' captions. Later calls to RefreshStatusDisplay therefore no longer force the
                    ' stop-word preset on this path.
                    If DataTools.AutoSelectMode = 1 Then
                        Me.Group5.Text = StringTable.GetString(-1928096805)
                        Me.Label28.Text = StringTable.GetString(-1928097250)
                        DataTools.AutoSelectMode = 0
                    ElseIf DataTools.AutoSelectMode = 2 Then
                        Me.Group5.Text = StringTable.GetString(-1928096805)
                        Me.Label28.Text = StringTable.GetString(-1928097250)
                        DataTools.AutoSelectMode = 0
                    End If

            End Select

        Else
            Select Case DataTools.CalculationType
                Case 1
                    Me.MeasureComboBox.Text = StringTable.GetString(-1927968395)
                    Me.Label28.Text = StringTable.GetString(-1927968395)
                Case 2
                    Me.MeasureComboBox.Text = StringTable.GetString(-1927968488)
                    Me.Label28.Text = StringTable.GetString(-1927968488)
                Case 3
                    Me.MeasureComboBox.Text = StringTable.GetString(-1927968503)
                    Me.Label28.Text = StringTable.GetString(-1927968503)
                Case 4
                    Me.MeasureComboBox.Text = StringTable.GetString(-1927968389)
                    Me.Label28.Text = StringTable.GetString(-1927968389)
                Case 5
                    Me.MeasureComboBox.Text = StringTable.GetString(-1928042411)
                    Me.Label28.Text = StringTable.GetString(-1928042411)
                Case 6
                    Me.MeasureComboBox.Text = StringTable.GetString(-1928042395)
                    Me.Label28.Text = StringTable.GetString(-1928042395)
                Case 7
                    Me.MeasureComboBox.Text = StringTable.GetString(-1927962076)
                    Me.Label28.Text = StringTable.GetString(-1927844008)
                    Me.Option12.Checked = True
                    Me.Option1.Checked = True
                    Me.Option2.Enabled = False
                    Me.Option7.Checked = True
            End Select
        End If

        Dim labelOneText As String = String.Empty
        Dim labelTwoText As String = String.Empty
        Dim groupText As String = String.Empty
        Dim automaticText As String = String.Empty
        ' The four strings are chosen per language and applied to the controls after the Select.
        ' Case Else repeats Case 1, so any unrecognised LanguageIndex gets the first set.
        Select Case DataTools.LanguageIndex
            Case 1
                labelOneText = StringTable.GetString(-1928096777)
                labelTwoText = StringTable.GetString(-1928096844)
                groupText = StringTable.GetString(-1928096908)
                automaticText = StringTable.GetString(-1928097007)
                Me.ShowMoreButton.Text = UCase(StringTable.GetString(-1928097595))
            Case 2
                labelOneText = StringTable.GetString(-1928097571)
                labelTwoText = StringTable.GetString(-1928097645)
                groupText = StringTable.GetString(-1928097698)
                automaticText = StringTable.GetString(-1928097670)
                Me.ShowMoreButton.Text = UCase(StringTable.GetString(-1928097731))
            Case 3
                labelOneText = StringTable.GetString(-1928097322)
                labelTwoText = StringTable.GetString(-1928097397)
                groupText = StringTable.GetString(-1928097448)
                automaticText = StringTable.GetString(-1928097536)
                Me.ShowMoreButton.Text = UCase(StringTable.GetString(-1928097485))
            Case 4
                labelOneText = StringTable.GetString(-1928096047)
                labelTwoText = StringTable.GetString(-1928096100)
                groupText = StringTable.GetString(-1928096161)
                automaticText = StringTable.GetString(-1928096255)
                Me.ShowMoreButton.Text = UCase(StringTable.GetString(-1928096198))
            Case Else
                labelOneText = StringTable.GetString(-1928096777)
                labelTwoText = StringTable.GetString(-1928096844)
                groupText = StringTable.GetString(-1928096908)
                automaticText = StringTable.GetString(-1928097007)
                Me.ShowMoreButton.Text = UCase(StringTable.GetString(-1928097595))
        End Select

        Me.Limit500Label.Text = DataTools.Messages(1377) & StringTable.GetString(-1928095779)


        Me.AutomaticGroupBox.Text = automaticText
        Me.LowerThresholdLabel.Text = DataTools.Messages(288)
        Me.TwitterLabelOne.Text = labelOneText
        Me.TwitterLabelTwo.Text = labelTwoText
        Me.TwitterGroupBox.Text = groupText

        ' Maximum is raised before Value is set because NumericUpDown throws when Value lies
        ' outside the range, and its default Maximum of 100 would reject 3000. The spinner then
        ' moves in steps of 500 between 500 and 5000.
        Me.FactorUpDown.Maximum = 5000
        Me.FactorUpDown.Minimum = 500
        Me.FactorUpDown.Increment = 500
        Me.FactorUpDown.Value = 3000

        ' This assignment replaces the Group1 caption set from Messages(553) earlier in the
        ' method, so this text is the one that shows.
        Me.Group1.Text = StringTable.GetString(-1928095768)


        ' ImportCode 999 overwrites the shared WorkingFilePath before it is displayed, so later
        ' readers of DataTools see the new path as well.
        If DataTools.ImportCode = 999 Then DataTools.WorkingFilePath = DataTools.LanguageCodes(20) & StringTable.GetString(-1928044099)
        ' Long paths are shortened to the first 3 characters, a fixed separator and the last
        ' (length − 25) characters. A 60-character path keeps its first 3 and last 35 characters,
        ' and a 46-character path keeps its last 21. Paths of 45 characters or fewer are shown
        ' whole.
        If Len(DataTools.WorkingFilePath) > 45 Then
            _lastSelectedText = Microsoft.VisualBasic.Left(DataTools.WorkingFilePath, 3)
            _selectedIndex = Len(DataTools.WorkingFilePath)
            _selectedIndex = _selectedIndex - 25
            _selectedName = Microsoft.VisualBasic.Right(DataTools.WorkingFilePath, _selectedIndex)
            Me.Text1.Text = _lastSelectedText & StringTable.GetString(-1927903298) & _selectedName
        Else
            Me.Text1.Text = DataTools.WorkingFilePath
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Me.Label8.Text = DataTools.CurrentModeText


        ' Str reserves a leading space for the sign of a non-negative number, so these labels
        ' begin with a space.
        Me.Label7.Text = Str(DataTools.OptionValues(1)) & StringTable.GetString(-1928095746)
        If DataTools.OptionValues(2) = 2 Then
            Me.Label6.Text = Str(DataTools.OptionValues(3)) & DataTools.Messages(68)
        Else
            Me.Label6.Text = Str(DataTools.OptionValues(3)) & DataTools.Messages(55)
        End If
        Me.Label3.Text = Str(DataTools.OptionValues(4))
        ' This check runs after Label6 has been set above, so when OptionValues(3) is 1 message
        ' 101 replaces the count-and-unit text built from messages 68 or 55.
        If DataTools.OptionValues(3) = 1 Then Me.Label6.Text = DataTools.Messages(101)

        If DataTools.OptionValues(9) = 2 Then
            Me.Label2.Text = DataTools.Messages(1284)
        Else
            Me.Label2.Text = DataTools.Messages(1283)

        End If
        ' This branch runs only when OptionValues(2) is not 2 and OptionValues(3) is not 1. It
        ' switches the sample choice to Option5 and replaces the Label18 caption.
        If Not (DataTools.OptionValues(2) = 2) And Not (DataTools.OptionValues(3) = 1) Then
            Me.Option3.Checked = False
            Me.SampleOption2.Checked = False
            Me.Option5.Checked = True
            Me.Label18.Text = DataTools.Messages(1292)
        End If


        ' Option12 is checked by the Case 7 branches above, so this block mainly follows from the
        ' seventh measure. It also writes 2 into the shared OptionValues(5).
        If Me.Option12.Checked Then

            Me.Option13.Checked = False
            Me.SubstituteTextBox.Enabled = False
            Me.Option11.Checked = True
            Me.Option7.Checked = True
            DataTools.OptionValues(5) = 2
        End If


        If DataTools.AnalysisMode = 10 Then Me.EstimatedTimeOption.Checked = True
        Me.Button2.Focus()



        ' The value of OptionValues(3) picks which key radio is checked. A value of 1 forces the
        ' third radio, locks out the other two and sets OptionValues(11) to 2. Values from 2 to 25
        ' check the second radio and disable the third. Anything else, including 0, negatives and
        ' values above 25, checks the first radio.
        Select Case DataTools.OptionValues(3)

            Case 1
                DataTools.OptionValues(11) = 2
                Me.OptionKeyZeroRadio.Enabled = False
                Me.OptionKeyOneRadio.Enabled = False

                Me.OptionKeyTwoRadio.Checked = True


            Case 2 To 25
                Me.OptionKeyZeroRadio.Enabled = True
                Me.OptionKeyOneRadio.Enabled = True
                Me.OptionKeyOneRadio.Checked = True

                Me.OptionKeyTwoRadio.Enabled = False

            Case Else
                Me.OptionKeyZeroRadio.Checked = True
                Me.OptionKeyZeroRadio.Enabled = True
                Me.OptionKeyOneRadio.Enabled = True
                Me.OptionKeyTwoRadio.Enabled = False

        End Select


        If UCase(Me.MeasureComboBox.Text) = StringTable.GetString(-1927962076) Then Me.EstimatedTimeOption.Enabled = False
        ' Only values in the Case Else range can exceed 500, so this further disables the second
        ' radio for large counts that were otherwise left selectable.
        If DataTools.OptionValues(3) > 500 Then Me.OptionKeyOneRadio.Enabled = False

        ' The thresholds on OptionValues(1) add up. For 20000, Option5 is checked and Option3 and
        ' Option11 are disabled. For 40000, Text2 is also shown, Option9 is checked and then
        ' disabled below, and Label23 turns dark red, since OLE colour &HC0 is red 192 in BGR
        ' order.
        If DataTools.OptionValues(1) > 15000 Then
            Me.Option3.Enabled = False
            Me.Option11.Enabled = False
        End If

        If DataTools.OptionValues(1) > 5000 Then Me.Option5.Checked = True

        If DataTools.OptionValues(1) > 30000 Then
            Me.Text2.Visible = True
            Me.Option9.Checked = True
            Me.Label23.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
            Me.Label23.Text = Me.Label23.Text & StringTable.GetString(-1927930399)
        End If

        If Me.MeasureComboBox.Text = StringTable.GetString(-1927962076) Then Me.PreliminaryLabel.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)

        If DataTools.OptionValues(1) > 30000 Then
            Me.Option11.Enabled = False
            Me.Option9.Enabled = False
        End If

        Dim screenHeight As Integer
        Dim screenWidth As Integer
        screenWidth = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        screenHeight = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height

        ' The primary screen's height is passed before its width, matching the parameter order
        ' ScaleControls is called with here.
        Dim scaler As New FormScaler

        scaler.ScaleControls(Me, screenHeight, screenWidth)

        ' The ShowMoreButton appears and the form is refitted only outside advanced mode, and only
        ' when the seventh measure is not selected.
        If Not DataTools.AdvancedMode And Not (Me.MeasureComboBox.Text = StringTable.GetString(-1927962076)) Then
            Me.ShowMoreButton.Visible = True
            Call FitAndCenterForm(Me, New System.EventArgs())
        End If

        ' In demo mode the theme colours are applied to the whole form, and the two text boxes get
        ' the theme back colour as well.
        If DataTools.IsDemoMode Then
            DataTools.ApplyTheme(Me, DataTools.ThemeBackColor, DataTools.ThemeForeColor)
            Me.Text1.BackColor = DataTools.ThemeBackColor
            Me.Text2.BackColor = DataTools.ThemeBackColor
        End If

    End Sub

    ''' <summary>
    ''' Every selection first restores the ordinary layout: Option13 checked, the preliminary
    ''' controls visible, the stop-word list hidden and Picture1 at x 330. Then the matching Case
    ''' applies its own settings. A text that matches none of the seven entries gets only this reset
    ''' and no call to RefreshStatusDisplay.
    ''' </summary>
    Private Sub OnSelectionChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MeasureComboBox.SelectedIndexChanged

        Me.Option13.Checked = True
        Me.Option12.Checked = False
        Me.Option2.Enabled = True

        Me.Option13.Enabled = True
        Me.Picture1.Visible = True

        Me.Label14.Visible = True
        Me.Option2.Visible = True
        Me.PreliminaryLabel.Visible = True
        Me.Option1.Visible = True

        Me.StopWordOptionComboBox.Visible = False

        Me.Label12.Text = DataTools.Messages(661)

        Me.Option2.Checked = True
        Me.Option1.Checked = False

        Me.Picture1.Location = New Point(330, Me.Picture1.Location.Y)

        Select Case Me.MeasureComboBox.Text

            ' The first six measures differ only in the Label28 caption. Each re-checks
            ' EstimatedTimeOption, colours PreliminaryLabel navy (OLE &H800000 is blue 128) and
            ' refreshes the status display.
            Case StringTable.GetString(-1927968395)
                Me.Label28.Text = StringTable.GetString(-1927968395)
                Me.EstimatedTimeOption.Checked = True
                Me.PreliminaryLabel.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)

                Call Me.RefreshStatusDisplay()

            Case StringTable.GetString(-1927968488)
                Me.Label28.Text = StringTable.GetString(-1927968488)
                Me.EstimatedTimeOption.Checked = True
                Me.PreliminaryLabel.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)

                Call Me.RefreshStatusDisplay()

            Case StringTable.GetString(-1927968503)
                Me.Label28.Text = StringTable.GetString(-1927968503)
                Me.EstimatedTimeOption.Checked = True
                Me.PreliminaryLabel.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)

                Call Me.RefreshStatusDisplay()

            Case StringTable.GetString(-1927968389)
                Me.Label28.Text = StringTable.GetString(-1927968389)
                Me.EstimatedTimeOption.Checked = True
                Me.PreliminaryLabel.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)

                Call Me.RefreshStatusDisplay()

            Case StringTable.GetString(-1928042411)
                Me.Label28.Text = StringTable.GetString(-1928042411)
                Me.EstimatedTimeOption.Checked = True
                Me.PreliminaryLabel.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)

                Call Me.RefreshStatusDisplay()

            Case StringTable.GetString(-1928042395)
                Me.Label28.Text = StringTable.GetString(-1928042395)
                Me.EstimatedTimeOption.Checked = True
                Me.PreliminaryLabel.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)

                Call Me.RefreshStatusDisplay()

            ' The seventh measure rebuilds the compact layout that InitializeForm sets up:
            ' Picture1 at x 290, the preliminary controls hidden and the stop-word list shown with
            ' its preset from AutoSelectMode. RefreshStatusDisplay then overwrites the Label28
            ' text set at the start of this case.
            Case StringTable.GetString(-1927962076)
                Me.Label28.Text = StringTable.GetString(-1927962076)
                Me.Option12.Checked = True
                Me.Option13.Enabled = False
                Me.Option1.Checked = True
                Me.Option7.Checked = True
                Me.PreliminaryLabel.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Me.Label12.Text = StringTable.GetString(-1928097238)

                Me.Picture1.Location = New Point(290, Me.Picture1.Location.Y)
                Me.Picture1.Visible = True
                Me.Picture1.Refresh()
                Me.Label14.Visible = False
                Me.Option2.Visible = False
                Me.PreliminaryLabel.Visible = False
                Me.Option1.Visible = False

                Me.StopWordOptionComboBox.Visible = True
                Me.StopWordOptionComboBox.Text = StringTable.GetString(-1928090135)
                If DataTools.AutoSelectMode = 1 Then
                    Me.StopWordOptionComboBox.Text = StringTable.GetString(-1928090191)
                    Me.StopWordOptionComboBox.Refresh()
                ElseIf DataTools.AutoSelectMode = 2 Then
                    Me.StopWordOptionComboBox.Text = StringTable.GetString(-1928090312)
                    Me.StopWordOptionComboBox.Refresh()
                End If

                Call Me.RefreshStatusDisplay()
                Call FitAndCenterForm(Me, New System.EventArgs())

        End Select

    End Sub

    ''' <summary>
    ''' Group5 is reset to its upper-cased default caption on every call, so the captions chosen
    ''' below always start from the same state.
    ''' </summary>
    Private Sub RefreshStatusDisplay()

        Me.Group5.Text = UCase(DataTools.Messages(662))
        ' For the seventh measure, the Option12/Option13 pair and its labels are hidden. Label28
        ' and Group5 then follow the stop-word choice: the first stop-word item gives one pair of
        ' captions, and a nonzero AutoSelectMode gives another.
        If Me.MeasureComboBox.Text = StringTable.GetString(-1927962076) Then

            Me.Label29.Visible = False
            Me.Label30.Visible = False
            Me.Option13.Visible = False
            Me.Option12.Visible = False

            Me.Label28.Text = StringTable.GetString(-1928097250)

            If Me.StopWordOptionComboBox.Text = StringTable.GetString(-1928090135) Then
                Me.Group5.Text = StringTable.GetString(-1928096828)
                Me.Label28.Text = StringTable.GetString(-1928096821)
            End If


            ' AutoSelectMode is not cleared here, so while it is 1 or 2 every call puts the
            ' stop-word list back to the sixth or sixteenth item, whatever the user picked.
            If DataTools.AutoSelectMode = 1 Then
                Me.StopWordOptionComboBox.Text = StringTable.GetString(-1928090191)
                Me.StopWordOptionComboBox.Refresh()
                Me.Group5.Text = StringTable.GetString(-1928096805)
                Me.Label28.Text = StringTable.GetString(-1928097250)
            ElseIf DataTools.AutoSelectMode = 2 Then
                Me.StopWordOptionComboBox.Text = StringTable.GetString(-1928090312)
                Me.StopWordOptionComboBox.Refresh()
                Me.Group5.Text = StringTable.GetString(-1928096805)
                Me.Label28.Text = StringTable.GetString(-1928097250)
            End If

            ' Both controls are redrawn straight away so that the new captions show before any
            ' further work runs on this thread.
            Me.Group5.Refresh()
            Me.Label28.Refresh()


        Else
            ' For any other measure, the controls hidden above are shown again and Label28 simply
            ' mirrors the combo box text.
            Me.Label29.Visible = True
            Me.Label30.Visible = True
            Me.Option13.Visible = True
            Me.Option12.Visible = True

            Me.Label28.Text = Me.MeasureComboBox.Text
        End If

    End Sub

End Class
