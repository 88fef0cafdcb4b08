' Four click handlers, one per section label, reuse the same five menu items, the banner and
' thumbnail colours, and the tooltips for whichever section was chosen. Each handler passes the
' cancel guard, hides the result views, sets FileNameLabel and DataTools.SectionIndex, and loads
' captions from DataTools.MessageTexts. For sections 2 to 4, an empty ResultPath disables all five
' items, shows a message for the current language and exits. Otherwise every item starts enabled
' and is then narrowed by counts from database queries. All queries share DataTools.ProbeSize, so
' the order of the queries decides which value each test reads, and some values are copied into
' locals before the next query overwrites them.
#Region "Option"
Option Strict Off
Option Explicit On
#End Region

Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

#Region "-> USE_Analysis_WordsA"

    ''' <summary>
    ''' Sets up section 2. Once a result exists, item availability depends only on the count
    ''' returned for the IndWrd table.
    ''' </summary>
    Private Sub ShowErrorState(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabMenu2.Click
        ''Cancel
        If DataTools.ConfigLoaded And Not CanProceed() Then : MsgBox(StringTable.GetString(-1928037577)) : Exit Sub : End If

        ' These three views are hidden on every section switch, and none of these handlers shows
        ' them again.
        Panel_Results.Visible = False
        DataGrid.Visible = False
        GridTabs.Visible = False

        ' The caption is a fixed prefix followed by the trimmed text of the clicked label.
        FileNameLabel.Text = StringTable.GetString(-1928040234) & Trim(LabMenu2.Text)

        ' Each handler writes its own SectionIndex, 2 to 5, for later steps to read.
        DataTools.SectionIndex = 2
        ' Captions come from fixed MessageTexts indices and are trimmed before use, so any padding
        ' in the message table does not reach the menu.
        mnuItem1.Text = Trim(DataTools.MessageTexts(29))
        mnuItem2.Text = Trim(DataTools.MessageTexts(36))

        mnuItem3.Text = Trim(DataTools.MessageTexts(34))

        mnuItem4.Text = Trim(DataTools.MessageTexts(1579))
        mnuItem5.Text = Trim(DataTools.MessageTexts(33))
        ' mnuItem5 is made visible in every handler, so a section can leave it disabled but never
        ' hidden.
        mnuItem5.Visible = True

        ' With no result, all items are disabled and a message is shown for LanguageIndex 1 to 4.
        ' Any other index shows no message. The exit comes before the colours and tooltips, so
        ' those keep whatever the previous section set.
        If DataTools.ResultPath = String.Empty Then

            mnuItem1.Enabled = False

            mnuItem2.Enabled = False

            mnuItem3.Enabled = False

            mnuItem4.Enabled = False
            mnuItem5.Enabled = False

            ' ThumbnailBox10 is shown on both the early-exit path and the normal path.
            ThumbnailBox10.Visible = True

            Select Case DataTools.LanguageIndex
                Case 1
                    MsgBox(StringTable.GetString(-1928038269))
                Case 2
                    MsgBox(StringTable.GetString(-1928038235))
                Case 3
                    MsgBox(StringTable.GetString(-1928038331))
                Case 4
                    MsgBox(StringTable.GetString(-1928038299))
            End Select
            ' Because of this exit, the tooltip and Button_Selection settings below are also
            ' skipped.
            Exit Sub
        End If

        ' All five items start enabled. Every later test in this handler can only disable them.
        mnuItem1.Enabled = True

        mnuItem2.Enabled = True
        mnuItem3.Enabled = True

        mnuItem4.Enabled = True
        mnuItem5.Enabled = True

        ' The same RGB triple is applied to all five coloured controls, giving the section one
        ' uniform colour.
        ThumbnailBox13.BackColor = System.Drawing.Color.FromArgb(CType(234, Byte), CType(67, Byte), CType(53, Byte))
        BannerPicture.BackColor = System.Drawing.Color.FromArgb(CType(234, Byte), CType(67, Byte), CType(53, Byte))
        ThumbnailBox12.BackColor = System.Drawing.Color.FromArgb(CType(234, Byte), CType(67, Byte), CType(53, Byte))
        ThumbnailBox11.BackColor = System.Drawing.Color.FromArgb(CType(234, Byte), CType(67, Byte), CType(53, Byte))
        ThumbnailBox10.BackColor = System.Drawing.Color.FromArgb(CType(234, Byte), CType(67, Byte), CType(53, Byte))

        ThumbnailBox10.Visible = True

        ' When this table does not exist, the count check is skipped and all five items stay
        ' enabled.
        Dim IndWrd As String : IndWrd = StringTable.GetString(-1927809207)
        If DataTools.TableExists(IndWrd) Then

            ' ProbeSize is zeroed before the query, and the tests below read whatever value
            ' ProbeSize holds after the call.
            DataTools.QueryText = StringTable.GetString(-1927941384) : DataTools.ProbeSize = 0 : DataTools.ExecuteScalarQuery(DataTools.QueryText, DataTools.ProbeSize)

            ' mnuItem4 is never affected by the count. For example, a count of 8 disables items 1,
            ' 2, 3 and 5, while 6000 disables only items 1 to 3.
            If DataTools.ProbeSize < 10 Or DataTools.ProbeSize > 5000 Then
                mnuItem1.Enabled = False
                mnuItem2.Enabled = False
                mnuItem3.Enabled = False
            End If

            ' Only a small count turns mnuItem5 off; a count above 5000 leaves it enabled.
            If DataTools.ProbeSize < 10 Then

                mnuItem5.Enabled = False

            End If

        End If

        ' The tooltip settings are re-applied in each handler: balloon style, 100 ms before
        ' showing, 3000 ms before hiding.
        HelpTips.UseFading = True
        HelpTips.UseAnimation = True
        HelpTips.IsBalloon = True
        HelpTips.ShowAlways = True

        HelpTips.AutoPopDelay = 3000
        HelpTips.InitialDelay = 100

        HelpTips.SetToolTip(mnuItem1, DataTools.MessageTexts(451))
        HelpTips.SetToolTip(mnuItem2, DataTools.MessageTexts(452))
        HelpTips.SetToolTip(mnuItem3, DataTools.MessageTexts(304))

        ' The mnuItem4 tooltip is a MessageTexts entry followed by a fixed string-table suffix.
        HelpTips.SetToolTip(mnuItem4, DataTools.MessageTexts(170) & StringTable.GetString(-1928038399))

        HelpTips.SetToolTip(mnuItem5, DataTools.MessageTexts(1172))

        ' This places the image to the left of the text on Button_Selection. It only runs when the
        ' handler did not exit early.
        Button_Selection.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Button_Selection.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    End Sub

    ''' <summary>
    ''' Sets up section 3. Availability comes from several counts, and this handler can drop a group
    ''' of tables whose third column does not have the expected name.
    ''' </summary>
    Private Sub ShowInfoState(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabMenu3.Click
        ''Cancel
        If DataTools.ConfigLoaded And Not CanProceed() Then : MsgBox(StringTable.GetString(-1928037577)) : Exit Sub : End If

        Panel_Results.Visible = False
        DataGrid.Visible = False
        GridTabs.Visible = False

        FileNameLabel.Text = StringTable.GetString(-1928040234) & Trim(LabMenu3.Text)

        DataTools.SectionIndex = 3
        mnuItem1.Text = Trim(DataTools.MessageTexts(24))
        mnuItem2.Text = Trim(DataTools.MessageTexts(1430))
        mnuItem3.Text = Trim(DataTools.MessageTexts(30))

        mnuItem4.Text = Trim(DataTools.MessageTexts(1528))

        mnuItem5.Text = Trim(DataTools.MessageTexts(35))
        mnuItem5.Visible = True

        ' For LanguageIndex 3, the mnuItem1 caption is replaced by a string-table entry instead of
        ' the MessageTexts caption set just above.
        If DataTools.LanguageIndex = 3 Then mnuItem1.Text = StringTable.GetString(-1928038368)

        ' Same no-result path as section 2: disable all items, show a language message, exit
        ' before colouring and tooltips.
        If DataTools.ResultPath = String.Empty Then

            mnuItem1.Enabled = False
            mnuItem2.Enabled = False
            mnuItem3.Enabled = False
            mnuItem4.Enabled = False
            mnuItem5.Enabled = False

            ThumbnailBox10.Visible = True

            Select Case DataTools.LanguageIndex
                Case 1
                    MsgBox(StringTable.GetString(-1928038269))
                Case 2
                    MsgBox(StringTable.GetString(-1928038235))
                Case 3
                    MsgBox(StringTable.GetString(-1928038331))
                Case 4
                    MsgBox(StringTable.GetString(-1928038299))
            End Select
            Exit Sub
        End If

        mnuItem1.Enabled = True
        mnuItem2.Enabled = True
        mnuItem3.Enabled = True
        mnuItem4.Enabled = True
        mnuItem5.Enabled = True

        ' ThumbnailBox10 is made visible here before the section colour is applied.
        ThumbnailBox10.Visible = True

        ThumbnailBox13.BackColor = System.Drawing.Color.FromArgb(CType(66, Byte), CType(133, Byte), CType(244, Byte))
        BannerPicture.BackColor = System.Drawing.Color.FromArgb(CType(66, Byte), CType(133, Byte), CType(244, Byte))
        ThumbnailBox12.BackColor = System.Drawing.Color.FromArgb(CType(66, Byte), CType(133, Byte), CType(244, Byte))
        ThumbnailBox11.BackColor = System.Drawing.Color.FromArgb(CType(66, Byte), CType(133, Byte), CType(244, Byte))
        ThumbnailBox10.BackColor = System.Drawing.Color.FromArgb(CType(66, Byte), CType(133, Byte), CType(244, Byte))

        ' This first count is tested immediately. For example, 25 makes TrnFlwConditionsA True,
        ' and 40000 or 15 make it False.
        DataTools.QueryText = StringTable.GetString(-1927931307) : DataTools.ProbeSize = 0 : DataTools.ExecuteScalarQuery(DataTools.QueryText, DataTools.ProbeSize)
        ' The result is stored in a local because the IndWrd query below overwrites ProbeSize
        ' before mnuItem3 is decided.
        Dim TrnFlwConditionsA As Boolean = IIf(DataTools.ProbeSize >= 20 And DataTools.ProbeSize <= 30000, True, False)

        Dim IndWrd As String : IndWrd = StringTable.GetString(-1927809207)
        If DataTools.TableExists(IndWrd) Then

            ' This is the same IndWrd count query that section 2 uses, but section 3 tests it
            ' against narrower ranges.
            DataTools.QueryText = StringTable.GetString(-1927941384) : DataTools.ProbeSize = 0 : DataTools.ExecuteScalarQuery(DataTools.QueryText, DataTools.ProbeSize)

            ' mnuItem1 and mnuItem3 need 30..5000 entries. mnuItem2 needs 50..5000 and is
            ' re-enabled explicitly when inside that range.
            If DataTools.ProbeSize < 30 Or DataTools.ProbeSize > 5000 Then
                mnuItem1.Enabled = False
                mnuItem3.Enabled = False
            End If

            If DataTools.ProbeSize < 50 Or DataTools.ProbeSize > 5000 Then
                mnuItem2.Enabled = False
            Else
                mnuItem2.Enabled = True
            End If

        End If

        ' ProbeSize here still holds the result of the last query that ran. That is the IndWrd
        ' count when that table exists, otherwise the same value already tested in
        ' TrnFlwConditionsA. This test alone decides mnuItem3 and overrides the earlier
        ' disable.
        If TrnFlwConditionsA And DataTools.ProbeSize >= 30 And DataTools.ProbeSize <= 5000 Then
            ' For example, TrnFlwConditionsA True with an IndWrd count of 40 enables mnuItem3,
            ' while a count of 25 or 6000 disables it.
            mnuItem3.Enabled = True
        Else
            mnuItem3.Enabled = False
        End If

        ' A third query replaces ProbeSize again. Section 4 uses this same query text for its
        ' total count.
        DataTools.QueryText = StringTable.GetString(-1928037924) : DataTools.ProbeSize = 0 : DataTools.ExecuteScalarQuery(DataTools.QueryText, DataTools.ProbeSize)

        ' This check only ever disables, so an earlier disable of mnuItem1 stays. The allowed
        ' total is 50..300000.
        If DataTools.ProbeSize < 50 Or DataTools.ProbeSize > 300000 Then mnuItem1.Enabled = False
        ' NumberOfVariables is set to 3 only when the tables must be dropped. Otherwise it stays
        ' 0.
        Dim NumberOfVariables As Int16 = 0

        Dim VAR_A_NUM As String = StringTable.GetString(-1927845828)
        ' The tables are dropped when VAR_B_YES is missing, or when the third column of the
        ' fetched table has an unexpected name. If VAR_A_NUM does not exist, nothing is checked or
        ' dropped.
        If DataTools.TableExists(VAR_A_NUM) Then
            Dim VAR_B_YES As String = StringTable.GetString(-1927926439)
            If DataTools.TableExists(VAR_B_YES) Then

                DataTools.QueryText = StringTable.GetString(-1927845561)
                Dim dt_dt As DataTable = DataTools.GetDataTable(DataTools.QueryText)

                ' Item(2) is the third column, so the fetched table needs at least three columns
                ' or this lookup throws. A matching name takes the empty branch and keeps the
                ' tables.
                If dt_dt.Columns.Item(2).ColumnName.ToString = StringTable.GetString(-1927843111) Then
                Else
                    NumberOfVariables = 3
                End If

            Else
                NumberOfVariables = 3
            End If

            If NumberOfVariables = 3 Then
                ' Four tables are dropped, and the last three of them reuse the VAR_B_YES and
                ' VAR_A_NUM names tested above.
                VAR_B_YES = StringTable.GetString(-1927926511) : Call DataTools.DropTable(VAR_B_YES)
                VAR_B_YES = StringTable.GetString(-1927926439) : Call DataTools.DropTable(VAR_B_YES)
                VAR_B_YES = StringTable.GetString(-1927926415) : Call DataTools.DropTable(VAR_B_YES)
                VAR_B_YES = StringTable.GetString(-1927845828) : Call DataTools.DropTable(VAR_B_YES)
            End If

        End If

        ' This fixed text is appended to the mnuItem2 tooltip.
        Dim MsgAnswers As String = StringTable.GetString(-1928037896)

        HelpTips.UseFading = True
        HelpTips.UseAnimation = True
        HelpTips.IsBalloon = True
        HelpTips.ShowAlways = True

        HelpTips.AutoPopDelay = 3000
        HelpTips.InitialDelay = 100

        HelpTips.SetToolTip(mnuItem1, DataTools.MessageTexts(450))
        HelpTips.SetToolTip(mnuItem2, DataTools.MessageTexts(1431) & MsgAnswers)
        HelpTips.SetToolTip(mnuItem3, DataTools.MessageTexts(329))

        HelpTips.SetToolTip(mnuItem4, DataTools.MessageTexts(1529))

        HelpTips.SetToolTip(mnuItem5, DataTools.MessageTexts(8))

        Button_Selection.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Button_Selection.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    End Sub

    ''' <summary>
    ''' Sets up section 4. Availability comes from the word count, the total count, the group table
    ''' and a group-size maximum. A rebuild of the working tables runs here when the counts are
    ''' small enough.
    ''' </summary>
    Private Sub ShowSuccessState(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabMenu4.Click
        ''Cancel
        If DataTools.ConfigLoaded And Not CanProceed() Then : MsgBox(StringTable.GetString(-1928037577)) : Exit Sub : End If

        Panel_Results.Visible = False
        DataGrid.Visible = False
        GridTabs.Visible = False

        FileNameLabel.Text = StringTable.GetString(-1928040234) & Trim(LabMenu4.Text)

        DataTools.SectionIndex = 4

        Dim ExtraCaption As String = String.Empty
        ' Languages 1 and 2 share one caption. Any other index leaves ExtraCaption empty, which
        ' blanks mnuItem5 in extended mode.
        Select Case DataTools.LanguageIndex
            Case 1
                ExtraCaption = StringTable.GetString(-1928038076)
            Case 2
                ExtraCaption = StringTable.GetString(-1928038076)
            Case 3
                ExtraCaption = StringTable.GetString(-1928038035)
            Case 4
                ExtraCaption = StringTable.GetString(-1928038114)
        End Select

        mnuItem1.Text = Trim(DataTools.MessageTexts(23))
        mnuItem2.Text = Trim(DataTools.MessageTexts(21))
        mnuItem3.Text = Trim(DataTools.MessageTexts(20))
        mnuItem4.Text = Trim(DataTools.MessageTexts(32))

        ' ExtendedMode chooses the mnuItem5 caption: the language-specific ExtraCaption, or else a
        ' MessageTexts entry.
        If DataTools.ExtendedMode Then
            mnuItem5.Text = ExtraCaption
        Else
            mnuItem5.Text = Trim(DataTools.MessageTexts(50))
        End If
        mnuItem5.Visible = True

        ' Same no-result path as the other sections: every item is disabled, a language message is
        ' shown, and the handler exits.
        If DataTools.ResultPath = String.Empty Then

            mnuItem1.Enabled = False
            mnuItem2.Enabled = False
            mnuItem3.Enabled = False
            mnuItem4.Enabled = False
            mnuItem5.Enabled = False

            ThumbnailBox10.Visible = True

            Select Case DataTools.LanguageIndex
                Case 1
                    MsgBox(StringTable.GetString(-1928038269))
                Case 2
                    MsgBox(StringTable.GetString(-1928038235))
                Case 3
                    MsgBox(StringTable.GetString(-1928038331))
                Case 4
                    MsgBox(StringTable.GetString(-1928038299))
            End Select
            Exit Sub
        End If

        mnuItem1.Enabled = True
        mnuItem2.Enabled = True
        mnuItem3.Enabled = True
        mnuItem4.Enabled = True
        mnuItem5.Enabled = True

        ThumbnailBox10.Visible = True

        ThumbnailBox13.BackColor = System.Drawing.Color.FromArgb(CType(52, Byte), CType(168, Byte), CType(83, Byte))
        BannerPicture.BackColor = System.Drawing.Color.FromArgb(CType(52, Byte), CType(168, Byte), CType(83, Byte))
        ThumbnailBox12.BackColor = System.Drawing.Color.FromArgb(CType(52, Byte), CType(168, Byte), CType(83, Byte))
        ThumbnailBox11.BackColor = System.Drawing.Color.FromArgb(CType(52, Byte), CType(168, Byte), CType(83, Byte))
        ThumbnailBox10.BackColor = System.Drawing.Color.FromArgb(CType(52, Byte), CType(168, Byte), CType(83, Byte))

        ' The word count is copied into this local because ProbeSize is overwritten by each later
        ' query.
        Dim WordCount As Integer = 0

        Dim IndWrd As String : IndWrd = StringTable.GetString(-1927809207)
        If DataTools.TableExists(IndWrd) Then

            DataTools.QueryText = StringTable.GetString(-1927941384) : DataTools.ProbeSize = 0 : DataTools.ExecuteScalarQuery(DataTools.QueryText, DataTools.ProbeSize)
            ' WordCount stays 0 when the IndWrd table is missing. Every later "WordCount <= 5000"
            ' test then passes, and the extended-mode "WordCount <= 50" test disables mnuItem5.
            WordCount = CInt(DataTools.ProbeSize)

            ' The word-count range for mnuItem1 and mnuItem2 here is 10..10000.
            If DataTools.ProbeSize < 10 Or DataTools.ProbeSize > 10000 Then
                mnuItem1.Enabled = False
                mnuItem2.Enabled = False
            End If

        End If

        Dim GroupTable As String = StringTable.GetString(-1927872107)
        ' Can re-enable mnuItem2 after the word-count check disabled it. For example, 5 words and
        ' a total under 10000 passes here. Without the group table, mnuItem1, mnuItem3 and
        ' mnuItem4 are always off.
        If Not DataTools.TableExists(GroupTable) Then

            ' This total-count query runs only when the group table is missing. It is the same
            ' query as the unconditional one further below.
            DataTools.QueryText = StringTable.GetString(-1928037924) : DataTools.ProbeSize = 0 : DataTools.ExecuteScalarQuery(DataTools.QueryText, DataTools.ProbeSize)

            If DataTools.ProbeSize < 10000 And WordCount <= 5000 Then
                mnuItem2.Enabled = True
            Else
                mnuItem2.Enabled = False
            End If

            ' Without the group table, only mnuItem2 and mnuItem5 can remain enabled.
            mnuItem1.Enabled = False
            mnuItem3.Enabled = False
            mnuItem4.Enabled = False

        End If

        ' This query re-runs in every case, so ProbeSize holds the total count for both the
        ' extended-mode test and the size test below.
        DataTools.QueryText = StringTable.GetString(-1928037924) : DataTools.ProbeSize = 0 : DataTools.ExecuteScalarQuery(DataTools.QueryText, DataTools.ProbeSize)

        ' Outside extended mode, mnuItem5 keeps the Enabled = True set above. Inside it,
        ' mnuItem5 needs WordCount 51..5000 and a total of 101..300000. For example, 50 words or
        ' a total of 100 disables it.
        If DataTools.ExtendedMode Then

            If WordCount <= 5000 And DataTools.ProbeSize <= 300000 Then
                mnuItem5.Enabled = True
            Else
                mnuItem5.Enabled = False
            End If

            If WordCount <= 50 Or DataTools.ProbeSize <= 100 Then
                mnuItem5.Enabled = False
            End If

        End If

        ' For example, 4000 words with a total of 120000 enters this block. A total of 200000
        ' skips it, and mnuItem2 keeps its earlier state.
        If WordCount <= 5000 And DataTools.ProbeSize <= 150000 Then

            ' The group table is checked again. When it is missing, this block does nothing,
            ' because the earlier branch already decided the items.
            GroupTable = StringTable.GetString(-1927872107)
            If DataTools.TableExists(GroupTable) Then

                ' This drops a table by name, runs a command, and then reuses the variable for the
                ' same table name as VAR_A_NUM in section 3.
                Dim WorkTable As String = StringTable.GetString(-1927845743)
                DataTools.DropTable(WorkTable)

                DataTools.QueryText = StringTable.GetString(-1928036657)
                DataTools.ExecuteCommand(DataTools.QueryText)

                WorkTable = StringTable.GetString(-1927845828)
                If DataTools.TableExists(WorkTable) Then

                    DataTools.QueryText = StringTable.GetString(-1928036736)
                    DataTools.ExecuteCommand(DataTools.QueryText)

                    DataTools.QueryText = StringTable.GetString(-1927845561)
                    Dim dt_dt As DataTable = DataTools.GetDataTable(DataTools.QueryText)
                    ' The third column's name is taken from the fetched table, so at least three
                    ' columns must exist. The name is spliced into the count query below.
                    Dim VariableColumn As String = dt_dt.Columns.Item(2).ColumnName.ToString

                    ' The query text wraps the column name twice in string-table fragments.
                    ' ExecuteCountQuery, not ExecuteScalarQuery, supplies ProbeSize here.
                    DataTools.QueryText = StringTable.GetString(-1927909820) & VariableColumn & StringTable.GetString(-1928036768) & VariableColumn & StringTable.GetString(-1927861904)
                    DataTools.ProbeSize = 0
                    DataTools.ExecuteCountQuery(DataTools.QueryText, DataTools.ProbeSize)

                    ' The count is converted with CStr and embedded in the text of the next
                    ' command.
                    DataTools.QueryText = StringTable.GetString(-1928036854) & CStr(DataTools.ProbeSize) & StringTable.GetString(-1927847559)
                    DataTools.ExecuteCommand(DataTools.QueryText)

                End If

                ' CShort throws an OverflowException if the count is above 32767.
                DataTools.QueryText = StringTable.GetString(-1928036391) : DataTools.ProbeSize = 0 : DataTools.ExecuteScalarQuery(DataTools.QueryText, DataTools.ProbeSize)
                Dim NumberOfGroups As Int16 = CShort(DataTools.ProbeSize)

                ' MaxGroupSize is 100 plus ReservedCount. For example, with ReservedCount 20 the
                ' limit is 120, so a maximum of 120 passes and 121 disables mnuItem2.
                DataTools.QueryText = StringTable.GetString(-1928036478) : DataTools.ProbeSize = 0 : DataTools.QueryMaxValue(DataTools.QueryText, DataTools.ProbeSize)
                Dim MaxGroupSize As Integer = 100 + DataTools.ReservedCount

                ' This is the final decision for mnuItem2 in this handler. ProbeSize now holds
                ' the maximum from QueryMaxValue, not a count. The test needs at least one group
                ' and a maximum within MaxGroupSize.
                If NumberOfGroups >= 1 And DataTools.ProbeSize <= MaxGroupSize Then
                    mnuItem2.Enabled = True
                Else
                    mnuItem2.Enabled = False
                End If

            End If

        End If

        ' These are the same tooltip settings used in the other sections.
        HelpTips.UseFading = True
        HelpTips.UseAnimation = True
        HelpTips.IsBalloon = True
        HelpTips.ShowAlways = True

        HelpTips.AutoPopDelay = 3000
        HelpTips.InitialDelay = 100

        HelpTips.SetToolTip(mnuItem1, DataTools.MessageTexts(1173))
        HelpTips.SetToolTip(mnuItem2, DataTools.MessageTexts(454))
        HelpTips.SetToolTip(mnuItem3, DataTools.MessageTexts(453))

        HelpTips.SetToolTip(mnuItem4, DataTools.MessageTexts(445))

        ' The tooltip is ExtraCaption plus a suffix. When LanguageIndex is outside 1 to 4, only
        ' the suffix remains.
        HelpTips.SetToolTip(mnuItem5, ExtraCaption & StringTable.GetString(-1928036513))

        Button_Selection.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Button_Selection.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    End Sub

    ''' <summary>
    ''' Sets up section 5. It runs no queries: only ResultPath affects the items, and only mnuItem2.
    ''' </summary>
    Private Sub ShowNeutralState(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles labMenu5.Click
        ''Cancel
        If DataTools.ConfigLoaded And Not CanProceed() Then : MsgBox(StringTable.GetString(-1928037577)) : Exit Sub : End If

        ' Here Button_Selection is set at the start and always runs, whereas in sections 2 to 4 it
        ' is skipped on the no-result exit.
        Button_Selection.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Button_Selection.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText

        Panel_Results.Visible = False
        DataGrid.Visible = False
        GridTabs.Visible = False

        ' Only this section upper-cases the label text in FileNameLabel.
        FileNameLabel.Text = StringTable.GetString(-1928040234) & UCase(Trim(labMenu5.Text))

        DataTools.SectionIndex = 5

        ' Stays Nothing for a LanguageIndex outside 1..4. "&" then treats it as empty, and
        ' mnuItem5 keeps its previous text.
        Dim GraphicSuffix As String = Nothing
        Select Case DataTools.LanguageIndex
            Case 1
                GraphicSuffix = StringTable.GetString(-1928036487)
                mnuItem5.Text = StringTable.GetString(-1928036580)
            Case 2
                GraphicSuffix = StringTable.GetString(-1928037181)
                mnuItem5.Text = StringTable.GetString(-1928037149)
            Case 3
                GraphicSuffix = StringTable.GetString(-1928037222)
                mnuItem5.Text = StringTable.GetString(-1928037191)
            Case 4
                GraphicSuffix = StringTable.GetString(-1928037270)
                mnuItem5.Text = StringTable.GetString(-1928037366)
        End Select

        ' When GraphicSuffix is Nothing, the caption is just the trimmed MessageTexts entry.
        mnuItem2.Text = Trim(DataTools.MessageTexts(46)) & GraphicSuffix
        ' mnuItem1's caption is a fixed string-table prefix followed by a trimmed MessageTexts
        ' entry.
        mnuItem1.Text = StringTable.GetString(-1928037317) & Trim(DataTools.MessageTexts(38))
        mnuItem3.Text = Trim(DataTools.MessageTexts(43))
        mnuItem4.Text = Trim(DataTools.MessageTexts(42))

        ' Must follow the language Select, since the tooltip copies whatever mnuItem5.Text holds
        ' now.
        HelpTips.SetToolTip(mnuItem5, mnuItem5.Text)

        ' Silver is applied to all five controls whether or not a result exists.
        ThumbnailBox13.BackColor = System.Drawing.Color.Silver
        BannerPicture.BackColor = System.Drawing.Color.Silver
        ThumbnailBox12.BackColor = System.Drawing.Color.Silver
        ThumbnailBox11.BackColor = System.Drawing.Color.Silver
        ThumbnailBox10.BackColor = System.Drawing.Color.Silver

        ' Unlike the other handlers, an empty ResultPath only disables mnuItem2 and does not
        ' exit.
        If DataTools.ResultPath = String.Empty Then
            mnuItem1.Enabled = True
            mnuItem2.Enabled = False
            mnuItem3.Enabled = True
            mnuItem4.Enabled = True
            mnuItem5.Enabled = True
        Else
            mnuItem1.Enabled = True
            mnuItem2.Enabled = True
            mnuItem3.Enabled = True
            mnuItem4.Enabled = True
            mnuItem5.Enabled = True

            ThumbnailBox13.BackColor = System.Drawing.Color.Silver
            BannerPicture.BackColor = System.Drawing.Color.Silver
            ThumbnailBox12.BackColor = System.Drawing.Color.Silver
            ThumbnailBox11.BackColor = System.Drawing.Color.Silver
            ThumbnailBox10.BackColor = System.Drawing.Color.Silver
        End If

        mnuItem5.Visible = True
        ThumbnailBox10.Visible = True

        ' TableTip stays Nothing for a LanguageIndex outside 1 to 4. Each case joins the same
        ' MessageTexts entries, and only the first and last string-table pieces change with the
        ' language.
        Dim TableTip As String = Nothing
        Select Case DataTools.LanguageIndex
            Case 1
                TableTip = StringTable.GetString(-1928036909) & LCase(DataTools.MessageTexts(801)) & StringTable.GetString(-1927847568) & DataTools.MessageTexts(1667) & LCase(StringTable.GetString(-1928036886))
            Case 2
                TableTip = StringTable.GetString(-1928036973) & LCase(DataTools.MessageTexts(801)) & StringTable.GetString(-1927847568) & DataTools.MessageTexts(1667) & LCase(StringTable.GetString(-1928036938))
            Case 3
                TableTip = StringTable.GetString(-1928037028) & LCase(DataTools.MessageTexts(801)) & StringTable.GetString(-1927847568) & DataTools.MessageTexts(1667) & LCase(StringTable.GetString(-1928037007))
            Case 4
                TableTip = StringTable.GetString(-1928037093) & LCase(DataTools.MessageTexts(801)) & StringTable.GetString(-1927847568) & DataTools.MessageTexts(1667) & LCase(StringTable.GetString(-1928037059))
        End Select

        HelpTips.UseFading = True
        HelpTips.UseAnimation = True
        HelpTips.IsBalloon = True
        HelpTips.ShowAlways = True

        HelpTips.AutoPopDelay = 3000
        HelpTips.InitialDelay = 100

        ' mnuItem5 is absent here because its tooltip was already copied from its caption.
        HelpTips.SetToolTip(mnuItem2, DataTools.MessageTexts(889))
        HelpTips.SetToolTip(mnuItem1, TableTip)
        HelpTips.SetToolTip(mnuItem3, DataTools.MessageTexts(420))

        HelpTips.SetToolTip(mnuItem4, DataTools.MessageTexts(1120))
    End Sub

#End Region

End Class
