' Prepares the form's screen in one pass, running in this order. It fills the label table for the
' current language and builds the analysis and mode lists from it. It then sets the layout, title
' and tooltips, and chooses a SQL query from LanguageCodes(1), SelectedCriterion and Phase. The
' query result is loaded into WordsGrid, and the chart is rendered last. The first grid cell is
' copied into LanguageCodes(4). The order matters: _labels(15) must exist before ModeBox uses it,
' CurrentCommand must be set before the adapter runs, and column layout only applies after the
' fill.
Partial Class MainForm9
    Inherits System.Windows.Forms.Form

    Private Sub InitializeScreen()

        GroupBoxA.Text = Messages(1016)

        ' testo and blank are only the two arguments to ColumnExists, give records the TableExists
        ' result as 0 or 1, and id and lin hold the message prefixes used to build _labels(15).
        Dim testo, blank, id, lin As String, give As Short
        ' Each language branch writes the same nine slots (1, 2, 3, 4, 7, 9, 11, 12, 13), and an
        ' unlisted LanguageIndex takes Case Else. Slots 5, 6, 10 and 15 are filled after the
        ' Select and do not depend on the language.
        Select Case LanguageIndex
            Case 1
                _labels(1) = UCase(ChrW(1071) & ChrW(1095) & ChrW(1077) & ChrW(1081) & ChrW(1082) & ChrW(1072))
                _labels(2) = UCase(ChrW(1057) & ChrW(1083) & ChrW(1086) & ChrW(1074) & ChrW(1072))
                _labels(3) = UCase(ChrW(1062) & ChrW(1077) & ChrW(1087) & ChrW(1086) & ChrW(1095) & ChrW(1082) & ChrW(1072))
                _labels(7) = UCase(ChrW(1062) & ChrW(1080) & ChrW(1082) & ChrW(1083))
                _labels(11) = UCase(ChrW(1041) & ChrW(1080) & ChrW(1075) & ChrW(1088) & ChrW(1072) & ChrW(1084) & ChrW(1084) & ChrW(1072))
                _labels(13) = UCase(ChrW(1058) & ChrW(1088) & ChrW(1080) & ChrW(1075) & ChrW(1088) & ChrW(1072) & ChrW(1084) & ChrW(1084) & ChrW(1072))
                _labels(9) = UCase(ChrW(1050) & ChrW(1083) & ChrW(1072) & ChrW(1089) & ChrW(1090) & ChrW(1077) & ChrW(1088))
                _labels(12) = UCase(ChrW(1040) & ChrW(1085) & ChrW(1072) & ChrW(1083) & ChrW(1080) & ChrW(1079))
                _labels(4) = UCase(ChrW(1058) & ChrW(1072) & ChrW(1073) & ChrW(1083) & ChrW(1080) & ChrW(1094) & ChrW(1072))
            Case 2
                _labels(1) = UCase(ChrW(1064) & ChrW(1072) & ChrW(1073) & ChrW(1083) & ChrW(1086) & ChrW(1085))
                _labels(2) = UCase(ChrW(1055) & ChrW(1072) & ChrW(1088) & ChrW(1086) & ChrW(1083) & ChrW(1100))
                _labels(3) = UCase(ChrW(1057) & ChrW(1077) & ChrW(1085) & ChrW(1090) & ChrW(1077) & ChrW(1085) & ChrW(1094) & ChrW(1080) & ChrW(1103))
                _labels(7) = UCase(ChrW(1056) & ChrW(1077) & ChrW(1076) & ChrW(1072) & ChrW(1082) & ChrW(1090) & ChrW(1080) & ChrW(1088) & ChrW(1086) & ChrW(1074) & ChrW(1072) & ChrW(1090) & ChrW(1100))
                _labels(11) = UCase(ChrW(1051) & ChrW(1077) & ChrW(1084) & ChrW(1084) & ChrW(1072))
                _labels(13) = UCase(ChrW(1057) & ChrW(1090) & ChrW(1086) & ChrW(1087) & ChrW(45) & ChrW(1046) & ChrW(1072) & ChrW(1074) & ChrW(1072))
                _labels(9) = UCase(ChrW(1057) & ChrW(1090) & ChrW(1072) & ChrW(1090) & ChrW(1100) & ChrW(1103))
                _labels(12) = UCase(ChrW(1040) & ChrW(1085) & ChrW(1072) & ChrW(1083) & ChrW(1080) & ChrW(1079) & ChrW(1080) & ChrW(1088) & ChrW(1086) & ChrW(1074) & ChrW(1072) & ChrW(1090) & ChrW(1100))
                _labels(4) = UCase(ChrW(1050) & ChrW(1072) & ChrW(1073) & ChrW(1083) & ChrW(1080) & ChrW(1094) & ChrW(1072))
            Case 3
                _labels(1) = UCase(ChrW(1064) & ChrW(1072) & ChrW(1073) & ChrW(1083) & ChrW(1086) & ChrW(1085))
                _labels(2) = UCase(ChrW(1057) & ChrW(1083) & ChrW(1086) & ChrW(1074) & ChrW(1086))
                _labels(3) = UCase(ChrW(1062) & ChrW(1077) & ChrW(1085) & ChrW(1072))
                _labels(7) = UCase(ChrW(1054) & ChrW(1073) & ChrW(1088) & ChrW(1072) & ChrW(1079) & ChrW(1077) & ChrW(1094))
                _labels(11) = UCase(ChrW(1051) & ChrW(1077) & ChrW(1084) & ChrW(1084) & ChrW(1072))
                _labels(13) = UCase(ChrW(1058) & ChrW(1088) & ChrW(1080) & ChrW(1075) & ChrW(1088) & ChrW(1072) & ChrW(1084) & ChrW(1084) & ChrW(1072))
                _labels(9) = UCase(ChrW(1057) & ChrW(1086) & ChrW(1082) & ChrW(1088) & ChrW(1072) & ChrW(1097) & ChrW(1077) & ChrW(1085) & ChrW(1080) & ChrW(1077))
                _labels(12) = UCase(ChrW(1057) & ChrW(1080) & ChrW(1085) & ChrW(1086) & ChrW(1085) & ChrW(1080) & ChrW(1084) & ChrW(1099))
                _labels(4) = UCase(ChrW(1050) & ChrW(1086) & ChrW(1085) & ChrW(1090) & ChrW(1077) & ChrW(1082) & ChrW(1089) & ChrW(1090) & ChrW(1099))
            Case 4
                _labels(1) = UCase("")
                _labels(2) = UCase("")
                _labels(3) = UCase("")
                _labels(7) = UCase("")
                _labels(11) = UCase("")
                _labels(13) = UCase("")
                _labels(9) = UCase("")
                _labels(12) = UCase("")
                _labels(4) = UCase("")
            Case Else
                _labels(1) = UCase(ChrW(84) & ChrW(121))
                _labels(2) = UCase(ChrW(1057) & ChrW(1083) & ChrW(1086) & ChrW(1074) & ChrW(1072))
                _labels(3) = UCase(ChrW(1062) & ChrW(1077) & ChrW(1087) & ChrW(1086) & ChrW(1095) & ChrW(1082) & ChrW(1072))
                _labels(7) = UCase(ChrW(1062) & ChrW(1080) & ChrW(1082) & ChrW(1083))
                _labels(11) = UCase(ChrW(1041) & ChrW(1080) & ChrW(1075) & ChrW(1088) & ChrW(1072) & ChrW(1084) & ChrW(1084) & ChrW(1072))
                _labels(13) = UCase(ChrW(1058) & ChrW(1088) & ChrW(1080) & ChrW(1075) & ChrW(1088) & ChrW(1072) & ChrW(1084) & ChrW(1084) & ChrW(1099))
                _labels(9) = UCase(ChrW(1050) & ChrW(1083) & ChrW(1072) & ChrW(1089) & ChrW(1090) & ChrW(1077) & ChrW(1088))
                _labels(12) = UCase(ChrW(1040) & ChrW(1085) & ChrW(1072) & ChrW(1083) & ChrW(1080) & ChrW(1079))
                _labels(4) = UCase(ChrW(1058) & ChrW(1072) & ChrW(1073) & ChrW(1083) & ChrW(1080) & ChrW(1094) & ChrW(1072))
        End Select
        ' Slots 5 and 6 come from the Messages table rather than fixed text. They are used only
        ' when the extra analysis types are added to MeasureBox.
        _labels(5) = UCase(Messages(1530))
        _labels(6) = UCase(Messages(1524))
        _labels(10) = UCase(ChrW(1064) & ChrW(1072) & ChrW(1073) & ChrW(1083) & ChrW(1086) & ChrW(1085))

        ' Strings.Left returns the whole message when it is shorter than 4 characters. _labels(15)
        ' is the default entry of the database list (see ModeBox.Text below), so
        ' its text must match the first item exactly.
        id = Strings.Left(Messages(796), 4)
        lin = Strings.Left(Messages(890), 4)
        ' The first ModeBox item is built from the first four characters of Messages(796) and
        ' Messages(890). The full uppercased text of those same messages becomes the second and
        ' third ModeBox items.
        _labels(15) = ChrW(34) & ChrW(34) & ChrW(32) & ChrW(34) & id & ChrW(34) & ChrW(32) & ChrW(34) & lin & ChrW(34)

        ' MeasureBox is cleared before refilling, so calling InitializeScreen again does not
        ' duplicate entries.
        MeasureBox.Items.Clear()
        MeasureBox.Items.Add(UCase(_labels(1)))
        MeasureBox.Items.Add(UCase(_labels(13)))
        MeasureBox.Items.Add(UCase(_labels(9)))

        give = 0
        ' give becomes 1 only when TableExists returns True and stays 0 otherwise.
        If TableExists(ChrW(34) & ChrW(34)) Then give = 1
        Dim lang As Integer = MeasureBox.Items.Count
        ' The five extra analysis types are added only when SelectedCriterion is 0 and TableExists returned True.
        ' Otherwise the list keeps its three base entries.
        If SelectedCriterion = 0 And give = 1 Then
            If MeasureBox.Items.Count < 5 Then
                MeasureBox.Items.Add(UCase(_labels(3)))
                MeasureBox.Items.Add(UCase(_labels(12)))
                MeasureBox.Items.Add(UCase(_labels(4)))
                MeasureBox.Items.Add(UCase(_labels(5)))
                MeasureBox.Items.Add(UCase(_labels(6)))
            End If
        End If

        ' Selects the first base entry, which is item 0 of MeasureBox.
        MeasureBox.Text = UCase(_labels(1))
        ' dor stays False while the lists and query are rebuilt and is set True again once the
        ' grid has been loaded.
        dor = False

        ' Only GroupBoxA and ButtonA are shown at startup; GroupBoxB and GroupBoxC start hidden.
        GroupBoxA.Visible = True
        GroupBoxB.Visible = False
        ButtonA.Visible = True
        GroupBoxC.Visible = False

        ' When ImportCode is 91, the button positions, tooltips and captions below are left as
        ' they were.
        If Not ImportCode = 91 Then

            ' The three controls share x = 3 and sit 27 pixels apart vertically: 30, 57 and 84.
            GroupBoxA.Location = New System.Drawing.Point(3, 30)
            ClearButton.Location = New System.Drawing.Point(3, 57)
            ChartButton.Location = New System.Drawing.Point(3, 84)

            Text = Messages(1030)
            ToolTip1.SetToolTip(GetSaveButton(), Messages(1112))
            ChartButton.Text = Messages(164)
            ToolTip1.SetToolTip(ExportButton, Messages(185))
            ToolTip1.SetToolTip(GetCancelButton(), Messages(891))
            ToolTip1.SetToolTip(TextBoxD, "1-4" & ChrW(13) & Messages(1478))
            ButtonA.Text = Messages(485)

            TextBoxA.Text = UCase(don)
            ButtonRefresh.Text = Messages(49)

        End If

        ' Both branches give _mapName the same value. The second branch, taken when
        ' LanguageCodes(1) equals the fixed string, adds Messages(979) and LanguageCodes(3) to the
        ' title, joined by the same separator characters.
        If Not LanguageCodes(1) = ChrW(87) & ChrW(111) & ChrW(114) & ChrW(100) Then
            _mapName = UCase(LicenseKey)

            Me.Text = Messages(1030) & ChrW(160) & ChrW(40) & UCase(Messages(324)) & ChrW(160) & ChrW(183) & ChrW(160) & UCase(_mapName) & ChrW(41)

        Else
            _mapName = UCase(LicenseKey)
            Me.Text = Messages(1030) & ChrW(160) & ChrW(40) & UCase(Messages(324)) & ChrW(160) & ChrW(183) & ChrW(160) & UCase(_mapName) & ChrW(160) & ChrW(183) & ChrW(160) & UCase(Messages(979)) & ChrW(160) & ChrW(183) & ChrW(160) & LanguageCodes(3) & ChrW(41)
        End If

        ClearButton.Text = ChrW(80) & ChrW(101) & ChrW(55369) & ChrW(56592) & ChrW(74) & ChrW(114) & ChrW(55345) & ChrW(56507) & ChrW(107) & ChrW(56348) & ChrW(122) & ChrW(56346) & ChrW(107) & ChrW(55306) & ChrW(56394) & ChrW(98) & ChrW(56509) & ChrW(64) & ChrW(116) & ChrW(103)
        ' The image is aligned MiddleLeft so it sits to the left of the button caption.
        ClearButton.Image = My.Resources.ebf()
        ClearButton.ImageAlign = Drawing.ContentAlignment.MiddleLeft

        GetOpenButton().Text = ChrW(84) & ChrW(69) & ChrW(83) & ChrW(84) & ChrW(32) & ChrW(67) & ChrW(79) & ChrW(77) & ChrW(80) & ChrW(76) & ChrW(69) & ChrW(84) & ChrW(69)

        Cursor.Current = Cursors.WaitCursor

        Dim lab(0 To 1) As String

        ' ModeBox always ends with five items. Item 0 is _labels(15), and that item is selected.
        ModeBox.Items.Clear()
        ModeBox.Items.Add(_labels(15))
        ModeBox.Items.Add(UCase(Messages(796)))
        ModeBox.Items.Add(UCase(Messages(890)))
        ModeBox.Items.Add(ChrW(67) & ChrW(111) & ChrW(109) & ChrW(98) & ChrW(105) & ChrW(110) & ChrW(101) & ChrW(100))
        ModeBox.Items.Add(ChrW(83) & ChrW(105) & ChrW(117) & ChrW(99) & ChrW(104) & ChrW(97) & ChrW(110))

        ModeBox.Text = _labels(15)

        ' With OwnerDrawFixed, both boxes show their items only through DrawItem handlers, and
        ' every item has the same height.
        ModeBox.DrawMode = DrawMode.OwnerDrawFixed
        MeasureBox.DrawMode = DrawMode.OwnerDrawFixed

        GetOpenButton().Text = Trim(UCase(Messages(32)))
        ToolTip1.SetToolTip(GetOpenButton(), ChrW(80) & ChrW(114) & ChrW(101) & ChrW(112) & ChrW(97) & ChrW(114) & ChrW(97) & ChrW(116) & ChrW(105) & ChrW(111) & ChrW(110) & ChrW(32) & ChrW(111) & ChrW(102) & ChrW(32) & ChrW(119) & ChrW(111) & ChrW(114) & ChrW(100) & ChrW(115) & ChrW(46) & ChrW(13) & ChrW(87) & ChrW(97) & ChrW(114) & ChrW(110) & ChrW(105) & ChrW(110) & ChrW(103) & ChrW(58) & ChrW(32) & ChrW(99) & ChrW(108) & ChrW(111) & ChrW(115) & ChrW(101) & ChrW(32) & ChrW(97) & ChrW(108) & ChrW(108) & ChrW(32) & ChrW(119) & ChrW(111) & ChrW(114) & ChrW(100) & ChrW(32) & ChrW(112) & ChrW(114) & ChrW(111) & ChrW(99) & ChrW(101) & ChrW(115) & ChrW(115) & ChrW(101) & ChrW(115) & ChrW(46))

        ChartButton.Enabled = False
        If Not SelectedCriterion = 1 Then
            ChartButton.Enabled = False
        Else
            ChartButton.Enabled = True

        End If

        If LanguageCodes(1) = ChrW(87) & ChrW(111) & ChrW(114) & ChrW(100) Then
            ChartButton.Enabled = True
        Else
            ChartButton.Enabled = False
        End If

        '... prepare commands ...
        blank = ChrW(65) & ChrW(66) & ChrW(67)
        testo = ChrW(84)
        ' The query is chosen in three ways. If LanguageCodes(1) matches the fixed string, the
        ' default query is used. Otherwise, with SelectedCriterion = 0, Phase = 1 and ColumnExists
        ' True, the alternate query is used. With SelectedCriterion = 1, the default query is used
        ' and ColumnExists is never called.
        If LanguageCodes(1) = ChrW(87) & ChrW(111) & ChrW(114) & ChrW(100) Then
            CurrentCommand = ChrW(83) & ChrW(69) & ChrW(76) & ChrW(69) & ChrW(67) & ChrW(84) & ChrW(32) & ChrW(39) & ChrW(32) & ChrW(39) & ChrW(32) & ChrW(67) & ChrW(79) & ChrW(85) & ChrW(78) & ChrW(84) & ChrW(95) & ChrW(87) & ChrW(79) & ChrW(82) & ChrW(68) & ChrW(83) & ChrW(44) & ChrW(39) & ChrW(32) & ChrW(39) & ChrW(32) & ChrW(70) & ChrW(82)

        Else
            ' Not binds tighter than And here, so this reads (SelectedCriterion <> 1) And (Phase = 1); ColumnExists is
            ' called only when both hold.
            If Not SelectedCriterion = 1 And Phase = 1 Then
                If ColumnExists(blank, testo) Then
                    CurrentCommand = ChrW(83) & ChrW(69) & ChrW(76) & ChrW(69) & ChrW(67) & ChrW(84) & ChrW(32) & ChrW(33) & ChrW(40) & ChrW(41) & ChrW(123) & ChrW(33) & ChrW(125) & ChrW(44) & ChrW(39) & ChrW(32) & ChrW(124) & ChrW(124)

                Else
                    CurrentCommand = ChrW(83) & ChrW(69) & ChrW(76) & ChrW(69) & ChrW(67) & ChrW(84) & ChrW(32) & ChrW(39) & ChrW(32) & ChrW(39) & ChrW(32) & ChrW(67) & ChrW(79) & ChrW(85) & ChrW(78) & ChrW(84) & ChrW(95) & ChrW(87) & ChrW(79) & ChrW(82) & ChrW(68) & ChrW(83) & ChrW(44) & ChrW(39) & ChrW(32) & ChrW(39) & ChrW(32) & ChrW(70) & ChrW(82)

                End If

            Else
                CurrentCommand = ChrW(83) & ChrW(69) & ChrW(76) & ChrW(69) & ChrW(67) & ChrW(84) & ChrW(32) & ChrW(39) & ChrW(32) & ChrW(39) & ChrW(32) & ChrW(67) & ChrW(79) & ChrW(85) & ChrW(78) & ChrW(84) & ChrW(95) & ChrW(87) & ChrW(79) & ChrW(82) & ChrW(68) & ChrW(83) & ChrW(44) & ChrW(39) & ChrW(32) & ChrW(39) & ChrW(32) & ChrW(70) & ChrW(82)

            End If
        End If
        '... clear Grid1 ...
        WordsGrid.DataSource = Nothing
        ' Rows.Clear throws when the grid is data-bound, so DataSource must be set to Nothing
        ' first.
        WordsGrid.Rows.Clear()
        Try
            ' Built from a connection string, the adapter creates its own connection. Fill opens
            ' and closes that connection itself.
            Dim SqlCom As New Data.SqlClient.SqlDataAdapter(CurrentCommand, ConnectionString)
            Dim dt As New DataTable
            SqlCom.Fill(dt)
            ' The open button is enabled only when the result has at least 100 rows: 99 rows
            ' disable it, and 100 enable it.
            If dt.Rows.Count < 100 Then
                GetOpenButton().Enabled = False
            Else
                GetOpenButton().Enabled = True

            End If
            ' Str puts a leading space before a non-negative number, so a 250-row result appends "
            ' 250" inside the column header.
            dt.Columns(0).ColumnName = ChrW(68) & ChrW(97) & ChrW(116) & ChrW(97) & ChrW(98) & ChrW(97) & ChrW(115) & ChrW(101) & ChrW(32) & ChrW(40) & Str(dt.Rows.Count) & ChrW(41)
            WordsGrid.DataSource = dt

        Catch SqlEx As Data.SqlClient.SqlException
            MessageBox.Show(SqlEx.Message)
        End Try

        ' LanguageCodes(4) keeps its previous value when the grid is empty or when the first cell
        ' holds no value.
        If WordsGrid.Rows.Count > 0 AndAlso WordsGrid.Rows(0).Cells(0).Value IsNot Nothing Then
            LanguageCodes(4) = WordsGrid.Rows(0).Cells(0).Value.ToString
        End If

        TextBox1.Visible = True
        TextBoxC.Visible = True
        TextBoxA.Visible = True
        CType(RichTextBox1, Control).Visible = True

        ' dor is set True here and again twice further down, so it ends True whichever path the
        ' query took.
        dor = True

        '... repaint the Grid1 ...
        Cursor.Current = Cursors.Default

        WordsGrid.Refresh()
        ' The widths are 75% and 20% of the grid width, leaving 5% spare. A 400-pixel grid gives
        ' 300 and 80. A failed query leaves the grid without columns, and the layout is skipped.
        If WordsGrid.Columns.Count > 1 Then
            ' The division yields a Double that is rounded to the nearest integer on assignment. A
            ' 401-pixel grid gives 301 and 80.
            WordsGrid.Columns(0).Width = WordsGrid.Width * 75 / 100
            WordsGrid.Columns(1).Width = WordsGrid.Width * 20 / 100
            ' Both columns are read-only and are aligned left for the first column and right for
            ' the second.
            WordsGrid.Columns(0).ReadOnly = True
            WordsGrid.Columns(1).ReadOnly = True
            WordsGrid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            WordsGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End If
        WordsGrid.Cursor = Cursors.Hand

        ' Reading My.Forms.ProgressForm creates the default instance if none exists, so this line
        ' always disposes an instance. A later access creates a fresh one.
        My.Forms.ProgressForm.Dispose()

        dor = True

        ' Slots 11 and 7 are both set to the same one-character value before the chart is drawn.
        LanguageCodes(11) = ChrW(49)
        LanguageCodes(7) = ChrW(49)

        ' dps, dtl and ScaleMode are reset here, before RenderChart runs.
        dps = False
        dtl = False
        ScaleMode = 1

        RenderChart()
        Refresh()
        dor = True
        ' Form.Opacity takes values from 0 to 1, and larger values are clamped to 1, so the form
        ' ends fully opaque.
        Opacity = 100

    End Sub

End Class
