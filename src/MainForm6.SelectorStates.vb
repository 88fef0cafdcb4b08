' Keeps a selector form's layout and its controls' enabled states consistent as the window resizes
' and as three radio-button pairs change (1/2, 3/4, 5/6). Each CheckedChanged handler returns at
' once while DataTools.IsFormOpen is false, resets DataTools.ErrorCode and IsBusy, and disables
' the dependent combo boxes and buttons. It then applies word-count rules built around a 1500
' threshold and ends by calling UpdateControlStates, which recomputes visibility, enabled flags
' and label texts from the current radio combination. Handlers often check other radio buttons,
' which raises those buttons' handlers again, so the final state comes from a chain of nested
' calls rather than from one pass. Option Strict Off lets the handlers read sender.Checked through
' late binding.
Option Strict Off
Partial Friend NotInheritable Class MainForm6
    Inherits Form

    ''' <summary>
    ''' Anchors controls below the tool strip, hides the form while it is not marked open, then
    ''' stacks TextBox1, Panel3 and Button4 under Panel1. Example: height 600 and a 25-pixel tool
    ''' strip give Panel1.Top 35 and Panel1.Height 600 - 91.5 - 25 = 483.5, which becomes 484 as an
    ''' Integer. TextBox1.Top is then 35 + 484 + 12 = 531, Panel3.Top is 491 and Button4.Top is 466.
    ''' </summary>
    Private Sub OnFormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' These two positions are set before the IsFormOpen check, so they track the tool strip
        ' height even while the form is hidden.
        GetImagesButton().Top = GetToolStrip().Height + 10
        GetPanel1().Top = GetToolStrip().Height + 10

        ' Opacity 0 keeps the form invisible without closing it, and the rest of the layout is
        ' skipped.
        If DataTools.IsFormOpen = False Then Me.Opacity = 0 : Exit Sub


        ' Only a width from 501 to 1299 clears the search text and hides the tool strip button.
        If Me.Width > 500 And Me.Width < 1300 Then
            GetToolStripButton().Height = 20
            GetSearchTextBox().TextBox.Text = String.Empty
            GetToolStripButton().Visible = False
        End If
        ' Panel1 keeps a 293-pixel margin, and narrow windows of 350 or less keep their previous
        ' widths.
        If Me.Width > 350 Then GetPanel1().Width = Me.Width - 293 : GetTextBox1().Width = Me.Width
        If Me.Height > 120 Then GetPanel1().Height = Me.Height - 91.5 - GetToolStrip().Height : GetTextBox1().Top = Me.Height - 24
        GetTextBox1().Text = UCase(DataTools.ResultPath)
        ' This placement overrides any Top set by the height branch above, so TextBox1 always sits
        ' 12 pixels under Panel1 at full form width.
        GetTextBox1().Top = GetPanel1().Top + GetPanel1().Height + 12
        GetTextBox1().Left = 0
        GetTextBox1().Width = Me.Width
        GetPanel3().Top = GetTextBox1().Top - 40
        GetButton4().Top = GetPanel3().Top - 25
        GetTextBox1().Visible = True
    End Sub

    ''' <summary>
    ''' Handles the pair 5/6. Only the newly checked button runs the main block. That block clears
    ''' ComboBox1 and ComboBox2, may refill ComboBox2 from CARATTERISTICHE, and reads two counts
    ''' from INFO to force mode 6/4 on a large single-code text.
    ''' </summary>
    Private Sub RunSearch2(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged, RadioButton6.CheckedChanged
        Dim NomeRomanzo_str As String
        Dim NumeroTotaleParole, NcodiciTotali As Long
        Dim ComboBoxDimGetFromOpenedDataFonts As String
        Dim dc1_dtb As DataTable
        If DataTools.IsFormOpen = False Then Exit Sub
        ' Both buttons of a pair raise CheckedChanged on one change, and this test lets only the
        ' checked one do the work.
        If sender.Checked Then
            GetCategoryButton().Enabled = False
            GetDimensionButton().Enabled = False
            DataTools.ErrorCode = 0
            DataTools.IsBusy = False
            GetLabel8().Enabled = False
            GetComboBox2().Enabled = False
            GetColorLabel().Enabled = False
            GetComboBox1().Enabled = False
            GetComboBox2().Text = String.Empty
            GetComboBox1().Text = String.Empty
            GetComboBox2().Enabled = False
            GetComboBox1().Enabled = False
            UpdateControlStates()

            ' ComboBox1.Text was emptied just above, so this message appears whenever 5 and 4 are
            ' still both checked after UpdateControlStates. Leaving here also skips the common
            ' tail at the end.
            If GetRadioButton5().Checked = True And GetRadioButton4().Checked = True And GetComboBox1().Text = String.Empty Then
                MsgBox(DataTools.Messages(947) & vbLf & DataTools.Messages(1159) & vbLf & DataTools.Messages(982) & vbLf & DataTools.Messages(1152), MsgBoxStyle.Information, DataTools.Messages(1109))
                Exit Sub
            End If
            ' Fills ComboBox2 with the distinct P_1 values for the ComboBox3 entry, in query
            ' order.
            If GetRadioButton3().Checked = True And GetComboBox3().Enabled = True And GetComboBox3().Text <> String.Empty Then
                GetComboBox3().Enabled = True

                GetComboBox2().Items.Clear()
                ' Doubling single quotes keeps an apostrophe in the entry from ending the SQL
                ' literal, for example l'ora becomes l''ora.
                NomeRomanzo_str = Trim(GetComboBox3().Text).Replace("'", "''")

                ' The same trimmed value is matched against both LAVORO and TIPO.
                DataTools.CurrentCommand = "SELECT DISTINCT P_1 FROM CARATTERISTICHE " &
                       "WHERE LAVORO='" & NomeRomanzo_str & "' AND TIPO='" & NomeRomanzo_str &
                         "' ORDER BY P_1;"

                dc1_dtb = DataTools.Query_Distinct(DataTools.CurrentCommand)
                For _rowIndex = 0 To dc1_dtb.Rows.Count - 1
                    ComboBoxDimGetFromOpenedDataFonts = CStr(dc1_dtb.Rows(_rowIndex)(0))
                    GetComboBox2().Items.Add(ComboBoxDimGetFromOpenedDataFonts)
                Next
                ' Preselects the first value. An empty result leaves ComboBox2 blank.
                If GetComboBox2().Items.Count > 0 Then GetComboBox2().Text = GetComboBox2().Items(0).ToString
            End If

            DataTools.CurrentCommand = "SELECT * FROM info;"
            ' The count is read back from DataTools.ScalarResult after the call. Resetting it to 0
            ' first stops a previous query's value from being reused if the call does not set it.
            DataTools.ScalarResult = 0
            DataTools.Carica_Dt_N(DataTools.CurrentCommand, DataTools.ScalarResult)
            NumeroTotaleParole = DataTools.ScalarResult

            DataTools.CurrentCommand = "SELECT NCOD FROM INFO WHERE INFO.NPAR = 1 ;"
            DataTools.ScalarResult = 0
            DataTools.Carica_Dt_N(DataTools.CurrentCommand, DataTools.ScalarResult)
            NcodiciTotali = DataTools.ScalarResult

            ' Example: 2000 words with NCOD 1 forces RadioButton6 and RadioButton4 and shows the
            ' counts. Each assignment raises its own CheckedChanged handler before the message
            ' appears.
            If NumeroTotaleParole > 1500 And NcodiciTotali = 1 Then
                GetRadioButton6().Checked = True
                GetRadioButton4().Checked = True
                MsgBox(DataTools.Messages(284) & vbLf & DataTools.Messages(1131) & Str(NcodiciTotali) & DataTools.Messages(148) & Str(NumeroTotaleParole) & DataTools.Messages(135) & vbLf & DataTools.Messages(964), MsgBoxStyle.Information, DataTools.Messages(1110))
            End If
            If GetRadioButton6().Checked = True Then
                GetComboBox3().Enabled = True
            End If
        End If

        ' This tail runs for both the unchecked and the checked button. Every change in pair 5/6
        ' therefore leaves the category and dimension buttons disabled and ComboBox1 empty until
        ' UpdateControlStates enables them again.
        GetCategoryButton().Enabled = False
        GetDimensionButton().Enabled = False
        GetComboBox1().Items.Clear()
        UpdateControlStates()
    End Sub

    ''' <summary>
    ''' Handles pair 1/2. RadioButton1 selects the count in TextBox2 and RadioButton2 the count in
    ''' WordsTextBox. Counts are read with Val, so non-numeric text counts as 0 and never trips the
    ''' 1500 limit, while "1600 words" counts as 1600.
    ''' </summary>
    Private Sub HandleOptionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        Dim PiuBassaDimensione_Str As String()
        If DataTools.IsFormOpen = False Then Exit Sub
        If sender.Checked Then
            DataTools.ErrorCode = 0
            DataTools.IsBusy = False
            UpdateControlStates()

            ' Example: RadioButton1 and RadioButton3 checked with TextBox2 holding 1800. The text
            ' exceeds 1500, so RadioButton4 is checked without a message, HandleModeChanged takes
            ' over, and this handler's tail is skipped.
            If GetRadioButton3().Checked = True And Val(If(GetRadioButton1().Checked, GetTextBox2().Text, GetWordsTextBox().Text)) > 1500 Then
                GetRadioButton4().Checked = True
                Exit Sub
            End If
            ' With modes 4 and 5 both disabled there is no larger mode to move to. The user is
            ' told the limit, and the source switches back to RadioButton2.
            If GetRadioButton1().Checked = True And GetRadioButton4().Enabled = False And GetRadioButton5().Enabled = False And Val(GetTextBox2().Text) > 1500 Then
                ' The message is built by concatenating the current count, the 1500 limit and
                ' several catalog texts in order.
                PiuBassaDimensione_Str = New String() {DataTools.Messages(552), GetTextBox2().Text, DataTools.Messages(1108), DataTools.Messages(408), Str(1500), vbLf, DataTools.Messages(862)}
                MsgBox(String.Concat(PiuBassaDimensione_Str), MsgBoxStyle.Information)
                GetRadioButton2().Checked = True
                GetRadioButton1().Checked = False
                Exit Sub
            End If

            ' Outside choice 4, an oversized count for either source moves the mode from 3 to 4,
            ' with a message.
            If DataTools.CurrentChoice <> 4 Then
                If GetRadioButton1().Checked = True And GetRadioButton3().Enabled = True And Val(GetTextBox2().Text) > 1500 Then
                    PiuBassaDimensione_Str = New String() {DataTools.Messages(552), GetTextBox2().Text, DataTools.Messages(1108), DataTools.Messages(408), Str(1500), vbLf, DataTools.Messages(862)}
                    MsgBox(String.Concat(PiuBassaDimensione_Str), MsgBoxStyle.Information)
                    GetRadioButton4().Checked = True
                    GetRadioButton3().Checked = False
                End If
                If GetRadioButton2().Checked = True And GetRadioButton3().Enabled = True And Val(GetWordsTextBox().Text) > 1500 Then
                    PiuBassaDimensione_Str = New String() {DataTools.Messages(552), GetWordsTextBox().Text, DataTools.Messages(1108), DataTools.Messages(408), Str(1500), vbLf, DataTools.Messages(862)}
                    MsgBox(String.Concat(PiuBassaDimensione_Str), MsgBoxStyle.Information)
                    GetRadioButton4().Checked = True
                    GetRadioButton3().Checked = False
                End If
            End If
        End If
        ' Common tail for both buttons of the pair: dependent selectors start disabled and
        ' ComboBox1 empty before UpdateControlStates.
        GetComboBox2().Enabled = False
        GetComboBox1().Enabled = False
        GetCategoryButton().Enabled = False
        GetDimensionButton().Enabled = False
        GetComboBox1().Items.Clear()
        UpdateControlStates()
    End Sub

    ''' <summary>
    ''' Handles pair 3/4. The branches for 6/3 and 5/3 exit early, which skips the final
    ''' UpdateControlStates, so only the call inside the block has run.
    ''' </summary>
    Private Sub HandleModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged, RadioButton4.CheckedChanged
        Dim NomeRomanzo_str, ComboBoxDimGetFromOpenedDataFonts As String
        Dim dc1_t As DataTable
        If DataTools.IsFormOpen = False Then Exit Sub

        If sender.Checked Then
            DataTools.ErrorCode = 0
            DataTools.IsBusy = False
            If DataTools.ErrorCode = 1645 Then DataTools.ErrorCode = 0 : Exit Sub

            GetLabel8().Enabled = False
            GetComboBox2().Enabled = False
            GetColorLabel().Enabled = False
            GetComboBox1().Enabled = False
            GetComboBox2().Enabled = False
            GetComboBox1().Enabled = False
            GetComboBox2().Text = String.Empty
            GetComboBox1().Text = String.Empty
            UpdateControlStates()

            ' When Button2's font is 20 points or more, the 5/4 combination is refused:
            ' RadioButton4 is unchecked and disabled, and RadioButton3 is checked, which re-enters
            ' this handler.
            If GetRadioButton5().Checked = True And GetButton2().Font.SizeInPoints >= 20 And GetRadioButton4().Checked = True Then
                MsgBox(DataTools.Messages(285) & vbLf & DataTools.Messages(390) & vbLf & DataTools.Messages(962), MsgBoxStyle.Information)
                GetRadioButton4().Checked = False
                GetRadioButton4().Enabled = False
                GetRadioButton3().Checked = True
                Exit Sub
            End If
            GetComboBox1().Items.Clear()
            GetComboBox1().Enabled = False


            If GetRadioButton6().Checked = True And GetRadioButton3().Checked = True Then
                GetComboBox3().Text = String.Empty
                ' Unlike the Val checks elsewhere, CDbl needs TextBox2 to hold a number. AndAlso
                ' skips the conversion when RadioButton1 is unchecked.
                If GetRadioButton1().Checked = True AndAlso CDbl(GetTextBox2().Text) > 1500 Then
                    MsgBox(DataTools.Messages(931) & Str(CDbl(GetTextBox2().Text)) & DataTools.Messages(158))
                    GetRadioButton1().Checked = False
                    GetRadioButton2().Checked = True
                    Exit Sub
                End If
                GetComboBox3().Text = String.Empty
                If DataTools.ErrorCode = 759 Then Exit Sub
                Exit Sub
            End If

            If GetRadioButton5().Checked = True And GetRadioButton3().Checked = True Then
                GetComboBox3().Text = String.Empty
                If GetRadioButton1().Checked = True AndAlso CDbl(GetTextBox2().Text) > 1500 Then
                    GetRadioButton1().Checked = False
                    GetRadioButton2().Checked = True
                End If
                GetColorLabel().Enabled = False
                GetComboBox1().Enabled = False
                Exit Sub
            End If

            ' Reached with RadioButton3 checked only when neither RadioButton5 nor RadioButton6 is
            ' checked, because both of those combinations exit above.
            If GetRadioButton3().Checked = True Then
                If GetRadioButton6().Checked = True Then
                    GetComboBox3().Enabled = False
                End If
                GetComboBox2().Items.Clear()
                GetComboBox2().Enabled = False
            End If

            ' Reloads ComboBox2 for the current ComboBox3 entry. It then calls LoadSearchResults
            ' with ComboBox3 as the sender, as if that selection had just changed.
            GetComboBox3().Enabled = True
            If GetComboBox3().Text <> String.Empty Then
                GetComboBox2().Items.Clear()
                NomeRomanzo_str = Trim(GetComboBox3().Text).Replace("'", "''")

                DataTools.CurrentCommand = "SELECT DISTINCT P_1 FROM CARATTERISTICHE " &
                       "WHERE LAVORO='" & NomeRomanzo_str & "' AND TIPO='" & NomeRomanzo_str &
                         "' ORDER BY P_1;"
                dc1_t = DataTools.Query_Distinct(DataTools.CurrentCommand)
                For _rowIndex = 0 To dc1_t.Rows.Count - 1
                    ComboBoxDimGetFromOpenedDataFonts = CStr(dc1_t.Rows(_rowIndex)(0))
                    GetComboBox2().Items.Add(ComboBoxDimGetFromOpenedDataFonts)
                Next
                LoadSearchResults(GetComboBox3(), New System.EventArgs())
            End If
            GetCategoryButton().Enabled = False
            GetDimensionButton().Enabled = False
            GetComboBox1().Items.Clear()
        End If
        GetCategoryButton().Enabled = False
        GetDimensionButton().Enabled = False
        UpdateControlStates()
    End Sub

    ''' <summary>
    ''' Recomputes the form's dependent controls from the current radio buttons. An over-limit count
    ''' in mode 3 shows only a fixed Italian message and changes nothing. Otherwise the four
    ''' combination blocks are checked independently, in order, and then the group box title and the
    ''' editable count box are set.
    ''' </summary>
    Private Sub UpdateControlStates()
        If GetRadioButton3().Checked = True And GetRadioButton2().Checked = True And Val(GetWordsTextBox().Text) > 1500 Then
            MsgBox("La dimensione del testo selezionata è abilitata a 1500 parole")
        ElseIf GetRadioButton3().Checked = True And GetRadioButton1().Checked = True And Val(GetTextBox2().Text) > 1500 Then
            MsgBox("La dimensione del testo selezionata è abilitata a 1500 parole")
        Else
            If GetRadioButton6().Checked = True And GetRadioButton3().Checked = True Then
                GetCategoryLabel().Visible = True
                GetComboBox3().Visible = True
                GetLabel8().Enabled = True
                GetComboBox2().Enabled = True
                GetComboBox2().Enabled = False
                GetColorLabel().Enabled = False
                GetComboBox1().Enabled = False
                GetComboBox3().Enabled = False
                GetCategoryButton().Enabled = True
                GetDimensionButton().Enabled = True
            End If
            If GetRadioButton6().Checked = True And GetRadioButton4().Checked = True Then
                GetCategoryLabel().Visible = True
                GetComboBox3().Visible = True
                GetComboBox3().Enabled = True
                GetCategoryLabel().Text = DataTools.Messages(1152)
                GetLabel8().Enabled = False
                GetComboBox2().Enabled = False
                GetComboBox2().Enabled = False
                GetColorLabel().Enabled = False
                GetComboBox1().Enabled = False
            End If
            If GetRadioButton5().Checked = True And GetRadioButton4().Checked = True Then
                ' The 5/4 layout needs DataTools.FormatCode 3. Otherwise RadioButton3 is checked,
                ' which runs HandleModeChanged and a nested UpdateControlStates before this call
                ' goes on to the 5/3 block below.
                If DataTools.FormatCode = 3 Then
                    GetCategoryLabel().Visible = True
                    GetComboBox3().Visible = True
                    GetComboBox3().Enabled = True
                    GetLabel8().Enabled = True
                    GetComboBox2().Enabled = True
                    GetColorLabel().Enabled = True
                    GetComboBox1().Enabled = True
                    GetCategoryLabel().Text = DataTools.Messages(1159)
                    GetLabel8().Text = UCase(DataTools.Messages(979))
                    GetColorLabel().Text = DataTools.Messages(1152)
                    GetComboBox2().Enabled = False
                    GetComboBox1().Enabled = False
                Else
                    GetRadioButton3().Checked = True
                End If
            End If
            If GetRadioButton5().Checked = True And GetRadioButton3().Checked = True Then
                GetCategoryLabel().Visible = True
                GetComboBox3().Visible = True
                GetComboBox3().Enabled = True
                GetColorLabel().Enabled = False
                GetComboBox1().Enabled = False
                GetCategoryLabel().Text = DataTools.Messages(1159)
                GetLabel8().Text = UCase(DataTools.Messages(979))
                GetLabel8().Enabled = True
                GetComboBox2().Enabled = True
            End If
            ' The group box title follows the mode: one catalog text for RadioButton3 and another
            ' for RadioButton4.
            If GetRadioButton3().Checked = True Then
                GetGroupBox1().Text = DataTools.Messages(875)
            Else
                GetGroupBox1().Text = DataTools.Messages(877)
            End If
            ' Only the count box for the selected source stays editable, and it is the box the
            ' handlers' 1500 checks read.
            If GetRadioButton1().Checked = True Then
                GetWordsTextBox().Enabled = False
                GetTextBox2().Enabled = True
            Else
                GetWordsTextBox().Enabled = True
                GetTextBox2().Enabled = False
            End If
        End If
    End Sub

End Class
