' Form whose load step localizes its captions, restores a saved search text, prepares database
' tables according to a stored phase, and fills count boxes and grids before it shows itself.
' Nearly all work goes through DataTools shared members: CurrentCommand and ScalarResult act as a
' single shared slot that each query reuses in turn, so every query is set, run and read before
' the next one starts. The stored Phase decides whether tables are created or rebuilt, which of
' the two mode radios is checked, and whether the cancel grid is filled. The form stays hidden
' while this runs; at the end MainForm8 is minimized and left off the taskbar, and this form is
' shown and maximized.
Partial Friend NotInheritable Class MainForm5
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code (In Italian language) "

    Friend WithEvents nameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents secondFrame As System.Windows.Forms.GroupBox
    Public WithEvents segmentsLabel As System.Windows.Forms.Label
    Public WithEvents totalUsBox As System.Windows.Forms.TextBox
    Public WithEvents QueryWithin As System.Windows.Forms.Label
    Public WithEvents totalUcBox As System.Windows.Forms.TextBox
    Public WithEvents lemmasCaptionLabel As System.Windows.Forms.Label
    Public WithEvents occurrencesLabel As System.Windows.Forms.Label
    Public WithEvents totalLemmasCountBox As System.Windows.Forms.TextBox
    Public WithEvents totalOccurrencesCountBox As System.Windows.Forms.TextBox
    Public WithEvents exportCorpusButton As System.Windows.Forms.Button
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Made multiline during load and filled there with the saved setting text, uppercased.
    ''' </summary>
    Protected WithEvents toolStripSearchBox As System.Windows.Forms.ToolStripTextBox


#End Region

    ''' <summary>
    ''' Read by WinForms when the window handle is created, so the extra extended style applies from
    ''' the first paint; changing it later has no effect on an existing handle.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            ' The bit is ORed in so that the extended styles the base class already set are kept.
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    Private Sub MainForm5_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
    End Sub

    ''' <summary>
    ''' Order matters: shared flags are reset and the form is hidden first, the phase is read before
    ''' the tables and radios depend on it, and ControlsReady only becomes True once the controls it
    ''' guards have been set up.
    ''' </summary>
    Private Sub MainForm5_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim count As Short
        Dim tables() As String
        Dim checkColumn As DataGridViewCheckBoxColumn
        Dim settingName, settingValue As String
        Dim rowCount As Long

        DataTools.RunStartupChecks()
        If DataTools.IsDemoMode Then
            DataTools.ApplyTheme(Me, DataTools.ThemeBackColor, DataTools.ThemeForeColor)
        End If
        ' Multiline lets the hosted text box take a height other than one text line; it is then
        ' moved to the top of the strip.
        toolStripSearchBox.TextBox.Multiline = True
        toolStripSearchBox.TextBox.Location = New Point(toolStripSearchBox.TextBox.Location.X, 0)
        settingName = StringTable.GetString(-1928185149)
        ' Starts empty, so if ReadSetting finds nothing the search box ends up blank.
        settingValue = String.Empty
        DataTools.ReadSetting(settingName, settingValue, DataTools.SettingsFile)
        toolStripSearchBox.TextBox.Text = UCase(settingValue)
        Icon = My.Forms.MainForm8.Icon
        ' yesRadio is usable only when this table exists in the database.
        If Not DataTools.TableExists(StringTable.GetString(-1927872107)) Then
            yesRadio.Enabled = False
        End If
        ' LanguageIndex 1 to 4 picks the four tab captions; any other value leaves the captions as
        ' they were.
        Select Case DataTools.LanguageIndex
            Case 1
                overviewTab.Text = UCase(StringTable.GetString(-1928185134))
                primaryTab.Text = UCase(StringTable.GetString(-1928185100))
                secondaryTab.Text = UCase(StringTable.GetString(-1928185202))
                reportTab.Text = UCase(StringTable.GetString(-1928185178))
            Case 2
                overviewTab.Text = UCase(StringTable.GetString(-1928185166))
                primaryTab.Text = UCase(StringTable.GetString(-1928185250))
                secondaryTab.Text = UCase(StringTable.GetString(-1928185339))
                reportTab.Text = UCase(StringTable.GetString(-1928185318))
            Case 3
                overviewTab.Text = UCase(StringTable.GetString(-1928185295))
                primaryTab.Text = UCase(StringTable.GetString(-1928184873))
                secondaryTab.Text = UCase(StringTable.GetString(-1928184834))
                reportTab.Text = UCase(StringTable.GetString(-1928184942))
            Case 4
                overviewTab.Text = UCase(StringTable.GetString(-1928184908))
                primaryTab.Text = UCase(StringTable.GetString(-1928185002))
                secondaryTab.Text = UCase(StringTable.GetString(-1928184964))
                reportTab.Text = UCase(StringTable.GetString(-1928185071))
        End Select
        ' Menu captions come from the shared Messages array by fixed index, so these indexes must
        ' match the loaded message set.
        mainMenu.Items(0).Text = DataTools.Messages(1718) & StringTable.GetString(-1927871654)
        mainMenu.Items(1).Text = DataTools.Messages(1723)
        mainMenu.Items(2).Text = DataTools.Messages(1725)
        mainMenu.Items(3).Text = DataTools.Messages(1716)
        mainMenu.Items(4).Text = DataTools.Messages(1719)
        viewMenu.Items(0).Text = DataTools.Messages(1727)
        viewMenu.Items(1).Text = DataTools.Messages(1726)
        toolsMenu.Items(0).Text = DataTools.Messages(1735)
        toolsMenu.Items(1).Text = DataTools.Messages(1734)
        toolsMenu.Items(2).Text = DataTools.Messages(1731)
        rowMenu.Items(0).Text = DataTools.Messages(1719)
        rowMenu.Items(1).Text = DataTools.Messages(1724)
        rowMenu.Items(2).Text = DataTools.Messages(1722)
        topPanel.Visible = True
        bottomPanel.Visible = False
        ' Entries 1 and 8 of the shared LanguageCodes array are blanked for the rest of the
        ' session.
        DataTools.LanguageCodes(1) = String.Empty
        DataTools.LanguageCodes(8) = String.Empty
        Me.Text = UCase(DataTools.Messages(1573)) & StringTable.GetString(-1927850547) & UCase(DataTools.Messages(324)) & StringTable.GetString(-1927850543) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927850533)
        ' Shared run-state flags are reset here, and the row menu is left with only its first item
        ' active.
        DataTools.DataChanged = False
        mainMenu.Items(4).Enabled = False
        rowMenu.Enabled = True
        rowMenu.Items(0).Enabled = True
        rowMenu.Items(1).Enabled = False
        rowMenu.Items(2).Enabled = False
        applyButton.Enabled = False
        DataTools.ProcessRunning = False
        DataTools.ControlsReady = False
        ' Hidden during setup; made visible again only after the grids are filled and MainForm8 is
        ' minimized.
        Me.Visible = False
        QueryWithin.Text = DataTools.Messages(1019)
        HelpToolTip.SetToolTip(ExitButton, DataTools.Messages(1112))
        HelpToolTip.SetToolTip(HelpButton, DataTools.Messages(185))
        segmentsLabel.Text = DataTools.Messages(313)
        secondFrame.Text = StringTable.GetString(-1927844832)
        lemmasCaptionLabel.Text = DataTools.Messages(672)
        occurrencesLabel.Text = DataTools.Messages(783)
        HelpToolTip.SetToolTip(OutputButton, DataTools.Messages(891))
        projectNameLabel.Text = UCase(DataTools.ProjectName)
        applyButton.Text = DataTools.Messages(556)
        HelpToolTip.SetToolTip(HelpButton, DataTools.Messages(185))
        loadButton.Text = DataTools.Messages(235)
        HelpToolTip.SetToolTip(loadButton, DataTools.Messages(290))
        analysisButton.Text = DataTools.Messages(1330)
        previewButton.Text = DataTools.Messages(1331)
        HelpToolTip.SetToolTip(previewButton, DataTools.Messages(1305))
        HelpToolTip.SetToolTip(infoButton, DataTools.Messages(1449))
        HelpToolTip.SetToolTip(previewButton, DataTools.Messages(1305))
        projectNameLabel.Text = UCase(DataTools.ProjectName)
        listLabel.Text = DataTools.Messages(882)
        summaryLabel.Text = UCase(DataTools.Messages(1465)) & StringTable.GetString(-1927855088) & UCase(DataTools.Messages(878)) & StringTable.GetString(-1927847559)
        HelpToolTip.SetToolTip(summaryButton, DataTools.Messages(1295) & StringTable.GetString(-1927855088) & DataTools.Messages(1449) & StringTable.GetString(-1927847559))
        HelpToolTip.SetToolTip(clearButton, DataTools.Messages(426))
        titleLabel.Text = UCase(DataTools.Messages(1492))
        HelpToolTip.SetToolTip(ExitButton, DataTools.Messages(1112))
        choiceCombo.Text = DataTools.Messages(1121)
        HelpToolTip.SetToolTip(HelpButton, DataTools.Messages(185))
        contactGroup.Text = DataTools.Messages(478) & StringTable.GetString(-1928185048)
        phoneGroup.Text = UCase(DataTools.Messages(785)) & StringTable.GetString(-1928185025)
        infoLabel.Text = DataTools.Messages(785)
        HelpToolTip.SetToolTip(OutputButton, DataTools.Messages(891))
        HelpToolTip.SetToolTip(choiceCombo, DataTools.Messages(923))
        optionsGroup.Text = DataTools.Messages(1332)
        HelpToolTip.SetToolTip(settingsButton, DataTools.Messages(250))
        selectionLabel.Text = DataTools.Messages(982)
        addressGroup.Text = DataTools.Messages(1409)
        ' The caption is a fixed prefix plus Messages(979) without its first character, so "xAbc"
        ' gives prefix & "Abc". Messages(979) must not be empty, because Strings.Right raises an
        ' ArgumentException for a length of -1.
        yesRadio.Text = StringTable.GetString(-1927983766) & Strings.Right(DataTools.Messages(979), Len(DataTools.Messages(979)) - 1)
        exportCorpusButton.Text = DataTools.Messages(1318)
        analysisButton.Text = UCase(DataTools.Messages(1627))
        loadButton.Text = UCase(DataTools.Messages(1628))
        secondModeRadio.Text = UCase(DataTools.Messages(223))
        firstModeRadio.Text = UCase(DataTools.Messages(824))
        descriptionLabel.Text = DataTools.Messages(1633)
        instructionLabel.Text = DataTools.Messages(1634)
        sourceButton.Text = UCase(DataTools.Messages(1635))
        sourceLabel.Text = DataTools.Messages(1636)
        targetLabel.Text = DataTools.Messages(1637)
        importFilesButton.Text = UCase(DataTools.Messages(1638))
        importFolderButton.Text = UCase(DataTools.Messages(1639))
        importTextButton.Text = UCase(DataTools.Messages(1640))
        importTableButton.Text = UCase(DataTools.Messages(1641))
        resetButton.Text = UCase(DataTools.Messages(184)) & StringTable.GetString(-1927846139) & UCase(secondModeRadio.Text)
        infoLabel.Text = DataTools.Messages(1329)
        ' ScalarResult is cleared first, and Phase is then taken from it after ReadPhase.
        DataTools.ScalarResult = 0
        DataTools.ReadPhase(DataTools.ScalarResult)
        DataTools.Phase = CShort(DataTools.ScalarResult)
        _columnWidth = DataTools.Phase
        ' Phase 3 or higher clears _cancelRequested and locks the analysis options; lower phases
        ' set it.
        If DataTools.Phase < 3 Then
            _cancelRequested = True
        Else
            _cancelRequested = False
            LockAnalysisOptions()
        End If
        ' Phase 0 creates the tables and selects the second mode; 1 and 2 rebuild tables if
        ' needed; every other value, including negatives, takes Case Else.
        Select Case DataTools.Phase
            Case 0
                DataTools.CreateTables()
                secondModeRadio.Checked = True
                firstModeRadio.Checked = False
                If Not DataTools.IsDemoMode Then
                    secondModeRadio.ForeColor = Color.White
                    firstModeRadio.ForeColor = Color.DarkSlateGray
                End If
            Case 1, 2
                ' When this table exists, a second table is dropped, a stored command runs, and
                ' then this table is dropped as well, in that order.
                If DataTools.TableExists(StringTable.GetString(-1928185649)) Then
                    DataTools.DropTable(StringTable.GetString(-1927809207))
                    DataTools.CurrentCommand = StringTable.GetString(-1928185618)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.DropTable(StringTable.GetString(-1928185649))
                End If
                ' The tables are recreated only when the check table is missing, which includes
                ' the case where it was just dropped above.
                If Not DataTools.TableExists(StringTable.GetString(-1927809207)) Then
                    DataTools.CreateTables()
                End If
                ' Phase 1 empties and disables cancelGrid with the second mode selected; phase 2
                ' enables the grid, refills it and selects the first mode.
                If DataTools.Phase = 1 Then
                    secondModeRadio.Checked = True
                    firstModeRadio.Checked = False
                    cancelGrid.Rows.Clear()
                    cancelGrid.Refresh()
                    cancelGrid.Enabled = False
                    If Not DataTools.IsDemoMode Then
                        secondModeRadio.ForeColor = Color.White
                        firstModeRadio.ForeColor = Color.DarkSlateGray
                    End If
                Else
                    secondModeRadio.Checked = False
                    firstModeRadio.Checked = True
                    cancelGrid.Enabled = True
                    RefreshGrid()
                    If Not DataTools.IsDemoMode Then
                        secondModeRadio.ForeColor = Color.DarkSlateGray
                        firstModeRadio.ForeColor = Color.White
                    End If
                End If
            Case Else
                RefreshGrid()
                If Not DataTools.IsDemoMode Then
                    secondModeRadio.ForeColor = Color.DarkSlateGray
                    firstModeRadio.ForeColor = Color.White
                End If
                secondModeRadio.Checked = False
                firstModeRadio.Checked = True
        End Select
        ' Each of the four totals resets ScalarResult, runs its query and copies the result before
        ' the next query, because all of them share the same slot; moving a read below the next
        ' call would show another query's value.
        DataTools.CurrentCommand = StringTable.GetString(-1928185779)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        totalUcBox.Text = CStr(DataTools.ScalarResult)
        DataTools.CurrentCommand = StringTable.GetString(-1928185854)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        totalUsBox.Text = CStr(DataTools.ScalarResult)
        DataTools.CurrentCommand = StringTable.GetString(-1928185799)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        totalOccurrencesCountBox.Text = CStr(DataTools.ScalarResult)
        DataTools.CurrentCommand = StringTable.GetString(-1928185463)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        totalLemmasCountBox.Text = CStr(DataTools.ScalarResult)
        DataTools.CurrentCommand = StringTable.GetString(-1928185505)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' Kept in a local before the shared slot is reused by the next query.
        rowCount = DataTools.ScalarResult
        Me.AllowDrop = False
        itemsGrid.AllowDrop = False
        DataTools.CurrentCommand = StringTable.GetString(-1928185554)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        itemsGrid.Font = New Font(StringTable.GetString(-1927844875), 8.0F, FontStyle.Bold)
        ' The first UpdateControlStates runs with ControlsReady still False; the flag is set only
        ' afterwards.
        UpdateControlStates()
        DataTools.ControlsReady = True
        ' The checkbox column is appended to itemsGrid's Columns; Columns(0) is this new column
        ' only when the grid had no columns before.
        checkColumn = New DataGridViewCheckBoxColumn()
        itemsGrid.Columns.Add(checkColumn)
        checkColumn.HeaderText = String.Empty
        checkColumn.Name = StringTable.GetString(-1928183556)
        itemsGrid.Columns(0).Resizable = DataGridViewTriState.False
        DataTools.ScalarResult = 0
        ' Phase is not reassigned from this read, so the cases below act on the value set earlier
        ' in this method.
        DataTools.ReadPhase(DataTools.ScalarResult)
        Select Case DataTools.Phase
            Case 0
                secondModeRadio.Checked = True
                firstModeRadio.Checked = False
            Case 1
                secondModeRadio.Checked = True
                firstModeRadio.Checked = False
            Case 2
                secondModeRadio.Checked = False
                firstModeRadio.Checked = True
            ' At phase 3 the second mode radio is also disabled, so the user cannot switch back to
            ' it.
            Case 3
                secondModeRadio.Checked = False
                secondModeRadio.Enabled = False
                firstModeRadio.Checked = True
        End Select
        ' ListTables fills the array and count; only names whose first nine characters match the
        ' given prefix are added to tableList.
        DataTools.ListTables(tables, count)
        For _rowIndex = 0 To count
            If Strings.Left(tables(_rowIndex), 9) = StringTable.GetString(-1928184120) Then
                tableList.Items.Add(tables(_rowIndex))
            End If
        Next
        LoadTableSelection()
        UpdateControlStates()
        ' ControlsReady is False only while FillItemsGrid runs and is set back to True right
        ' after.
        DataTools.ControlsReady = False
        FillItemsGrid()
        DataTools.ControlsReady = True
        DataTools.CurrentCommand = StringTable.GetString(-1928184104)
        DataTools.ScalarResult = 0
        DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' The grid is refreshed again only when the counted rows are above zero and the phase is 2
        ' or higher.
        If DataTools.ScalarResult > 0 And DataTools.Phase > 1 Then
            RefreshGrid()
        End If
        ' MainForm8 is minimized and left off the taskbar before this form becomes visible.
        My.Forms.MainForm8.WindowState = FormWindowState.Minimized
        My.Forms.MainForm8.ShowInTaskbar = False
        Me.Visible = True
        ' StartMode 1 selects combo index 2 and StartMode 2 selects index 1, then calls the mode
        ' handler directly with this form as sender; other values leave the combo unchanged.
        If DataTools.StartMode = 1 Then
            modeCombo.SelectedIndex = 2
            ApplyModeSelection(Me, New EventArgs())
        End If
        If DataTools.StartMode = 2 Then
            modeCombo.SelectedIndex = 1
            ApplyModeSelection(Me, New EventArgs())
        End If
        Me.Refresh()
        ' The form is maximized before the column widths below are taken, so they use the
        ' maximized grid width.
        WindowState = FormWindowState.Maximized
        RefreshGrid(Me, New EventArgs())
        ' The two columns split the width 80/20 with CInt rounding; for a width of 503 they get
        ' 402 (402.4) and 101 (100.6), which together come to 503.
        cancelGrid.Columns(0).Width = CInt(cancelGrid.Width * 80 / 100)
        cancelGrid.Columns(1).Width = CInt(cancelGrid.Width * 20 / 100)
    End Sub

End Class
