' The two event handlers of MainForm8 set up one section of the form and switch the interface
' language, sharing their state through DataTools. InitializeControls runs when labMenu6 is
' clicked. It hides the grid controls, marks section 6 as active, labels four menu items from
' LanguageIndex and Messages, and enables them according to ResultPath and a table query.
' ApplyLanguageSelection turns the chosen text of myInterface into a LanguageIndex and derives
' culture and code values from it. It then stores the index in the registry, calls UpdateLanguage,
' reruns HandleStartup and rebuilds two labels. A wheel handler on myInterface marks wheel events
' as handled where their arguments allow it.
Imports System.Globalization
Imports Microsoft.Win32

Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

    Private Sub InitializeControls(ByVal e As System.Object, ByVal args As System.EventArgs) Handles labMenu6.Click

        Dim check As Boolean
        ' When the configuration is loaded but IsProjectReady returns False, the handler only
        ' shows a message and changes no control or DataTools value.
        check = (DataTools.ConfigLoaded And (Not IsProjectReady()))
        If check Then
            MsgBox(StringTable.GetString(-1928037577))
        Else
            Button_Selection.ImageAlign = ContentAlignment.MiddleLeft
            Button_Selection.TextImageRelation = TextImageRelation.ImageBeforeText
            ActiveWordLabel.Visible = False
            DataGrid.Visible = False
            GridTabs.Visible = False
            ' The label text is a fixed prefix followed by labMenu6's text, trimmed and
            ' upper-cased.
            FileNameLabel.Text = StringTable.GetString(-1928040234) & UCase(Trim(labMenu6.Text))
            DataTools.SectionIndex = 6
            Dim wordTip, optionTip As String
            wordTip = String.Empty
            ' For a LanguageIndex outside 1 to 4, mnuItem2 keeps its old text, wordTip stays
            ' empty and optionTip stays Nothing.
            optionTip = Nothing
            ' LanguageIndex is the value set by ApplyLanguageSelection; for example, picking the
            ' entry that maps to 4 makes this block use the Case 4 strings.
            Select Case DataTools.LanguageIndex
                Case 1
                    mnuItem2.Text = StringTable.GetString(-1928043801)
                    wordTip = StringTable.GetString(-1928043900)
                    optionTip = StringTable.GetString(-1928043967)
                Case 2
                    mnuItem2.Text = StringTable.GetString(-1928043942)
                    wordTip = StringTable.GetString(-1928044028)
                    optionTip = StringTable.GetString(-1928043569)
                Case 3
                    mnuItem2.Text = StringTable.GetString(-1928043543)
                    wordTip = StringTable.GetString(-1928043632)
                    optionTip = StringTable.GetString(-1928043665)
                Case 4
                    mnuItem2.Text = StringTable.GetString(-1928043760)
                    wordTip = StringTable.GetString(-1928043715)
                    optionTip = StringTable.GetString(-1928044407)
            End Select
            ' These three labels come from DataTools.Messages by fixed index rather than from the
            ' language switch, and are trimmed of surrounding spaces.
            mnuItem1.Text = Trim(DataTools.Messages(1498))
            mnuItem3.Text = Trim(DataTools.Messages(50))
            mnuItem4.Text = Trim(DataTools.Messages(39))
            ' ThumbnailBox10 and mnuItem5 are hidden whichever branch follows.
            ThumbnailBox10.Visible = False
            mnuItem5.Visible = False
            ' With no result path, the three options are disabled but mnuItem4 stays enabled,
            ' and the HelpTips settings below are not applied.
            check = (DataTools.ResultPath = String.Empty)
            If check Then
                mnuItem1.Enabled = False
                mnuItem2.Enabled = False
                mnuItem3.Enabled = False
                mnuItem4.Enabled = True
                ' Only mnuItem4 gets a tooltip in this branch, so the other three items keep any
                ' tooltip set earlier.
                HelpTips.SetToolTip(mnuItem4, optionTip)
            Else
                mnuItem1.Enabled = True
                mnuItem2.Enabled = True
                mnuItem3.Enabled = True
                mnuItem4.Enabled = True
                ' The silver backgrounds are applied only when a result path exists.
                ThumbnailBox13.BackColor = Color.Silver
                BannerPicture.BackColor = Color.Silver
                ThumbnailBox12.BackColor = Color.Silver
                ThumbnailBox11.BackColor = Color.Silver
                ThumbnailBox10.Visible = False
                Dim tableName As String = StringTable.GetString(-1927872107)
                ' mnuItem1 is enabled only when the table exists and the scalar query
                ' returns at least 1. This overrides the True set above.
                check = DataTools.TableExists(tableName)
                If check Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927857335)
                    ' ScalarResult is reset to 0 first, so if ExecuteScalar does not write it, the
                    ' test below sees 0 and mnuItem1 ends up disabled.
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    check = (DataTools.ScalarResult >= 1)
                    If check Then
                        mnuItem1.Enabled = True
                    Else
                        mnuItem1.Enabled = False
                    End If
                Else
                    mnuItem1.Enabled = False
                End If
                ' Delays are in milliseconds: a tip appears 100 ms after hovering and hides after
                ' 3 s. ShowAlways lets tips show even while the form is inactive.
                HelpTips.UseFading = True
                HelpTips.UseAnimation = True
                HelpTips.IsBalloon = True
                HelpTips.ShowAlways = True
                HelpTips.AutoPopDelay = 3000
                HelpTips.InitialDelay = 100
                HelpTips.SetToolTip(mnuItem1, DataTools.Messages(1171))
                HelpTips.SetToolTip(mnuItem2, wordTip)
                HelpTips.SetToolTip(mnuItem3, DataTools.Messages(337))
                HelpTips.SetToolTip(mnuItem4, optionTip)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting Handled stops the control's default response to the wheel. Mono raises MouseWheel
    ''' with a plain MouseEventArgs, which has no Handled to set.
    ''' </summary>
    Private Sub SuppressMouseEvent(ByVal e As Object, ByVal args As System.Windows.Forms.MouseEventArgs) Handles myInterface.MouseWheel
        ' The TypeOf test guards the CType, which would throw InvalidCastException on a plain
        ' MouseEventArgs.
        If TypeOf args Is System.Windows.Forms.HandledMouseEventArgs Then CType(args, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub

    Private Sub ApplyLanguageSelection(ByVal e As System.Object, ByVal args As System.EventArgs) Handles myInterface.SelectedIndexChanged

        Dim check As Boolean
        Dim secondCount, firstCount As Integer
        ' While UiReady is False, selection changes are ignored entirely, so nothing is written to
        ' the registry and HandleStartup does not run.
        check = Not DataTools.UiReady
        If check Then
            Exit Sub
        End If
        Dim selectedText As String = myInterface.Text
        ' The texts map out of order: the first match gives 1, then 4, then 3, then 2. If none
        ' matches, LanguageIndex keeps its previous value.
        check = (selectedText = StringTable.GetString(-1927968395))
        If check Then
            DataTools.LanguageIndex = 1
        Else
            check = (selectedText = StringTable.GetString(-1927968389))
            If check Then
                DataTools.LanguageIndex = 4
            Else
                check = (selectedText = StringTable.GetString(-1927968503))
                If check Then
                    DataTools.LanguageIndex = 3
                Else
                    check = (selectedText = StringTable.GetString(-1927968488))
                    If check Then
                        DataTools.LanguageIndex = 2
                    End If
                End If
            End If
        End If
        ' In each case one string feeds both CurrentLanguage and DecoderKey, so the two stay
        ' consistent. CreateSpecificCulture throws if that string is not a culture name it
        ' recognises. Case Else uses the same values as case 1 but leaves LanguageIndex itself
        ' unchanged.
        Select Case DataTools.LanguageIndex
            Case 1
                DataTools.CurrentLanguage = StringTable.GetString(-1927963284)
                DataTools.DecoderKey = CultureInfo.CreateSpecificCulture(StringTable.GetString(-1927963284))
                DataTools.LanguageCode = StringTable.GetString(-1927898040)
            Case 2
                DataTools.CurrentLanguage = StringTable.GetString(-1927969860)
                DataTools.DecoderKey = CultureInfo.CreateSpecificCulture(StringTable.GetString(-1927969860))
                DataTools.LanguageCode = StringTable.GetString(-1927898012)
            Case 3
                DataTools.CurrentLanguage = StringTable.GetString(-1927970524)
                DataTools.DecoderKey = CultureInfo.CreateSpecificCulture(StringTable.GetString(-1927970524))
                DataTools.LanguageCode = StringTable.GetString(-1927897999)
            Case 4
                DataTools.CurrentLanguage = StringTable.GetString(-1927969610)
                DataTools.DecoderKey = CultureInfo.CreateSpecificCulture(StringTable.GetString(-1927969610))
                DataTools.LanguageCode = StringTable.GetString(-1927898099)
            Case Else
                DataTools.DecoderKey = CultureInfo.CreateSpecificCulture(StringTable.GetString(-1927963284))
                DataTools.LanguageCode = StringTable.GetString(-1927898040)
                DataTools.CurrentLanguage = StringTable.GetString(-1927963284)
        End Select
        ' Str puts a leading space before non-negative numbers, so index 3 is stored as the string
        ' " 3".
        My.Computer.Registry.SetValue(StringTable.GetString(-1927896812), StringTable.GetString(-1927963303), Str(DataTools.LanguageIndex), RegistryValueKind.String)
        ' UpdateLanguage runs only after the three language values above are set, and before
        ' HandleStartup redraws the start page.
        DataTools.UpdateLanguage()
        DataTools.StartPageVisible = True
        HandleStartup(Me, New System.EventArgs)
        ' The labels are rebuilt only when TimeLabel already has text. Because TimeLabel is
        ' reassigned at the end, it stays non-empty for later switches.
        check = Not (TimeLabel.Text = String.Empty)
        If check Then
            ' Both counts start at zero before CountTexts fills them.
            firstCount = 0
            secondCount = 0
            DataTools.CountTexts(firstCount, secondCount)
            ' Str again adds a leading space, so a firstCount of 12 appears as " 12" between the
            ' fixed separators.
            SizeLabel.Text = UCase(DataTools.Messages(1462)) _
                & StringTable.GetString(-1928044363) _
                & Str(firstCount) & StringTable.GetString(-1928044358) _
                & TitleText & StringTable.GetString(-1927871654) _
                & Str(secondCount) & StringTable.GetString(-1927847559)
            ' Refresh repaints SizeLabel at once, before RefreshIgnoredWords runs.
            SizeLabel.Refresh()
            DataTools.RefreshIgnoredWords()
            ' TimeLabel is rebuilt as a fixed prefix, the upper-cased LicenseKey and
            ' ToolTipSuffix.
            TimeLabel.Text = StringTable.GetString(-1927983850) & UCase(DataTools.LicenseKey) & DataTools.ToolTipSuffix
        End If
    End Sub
End Class
