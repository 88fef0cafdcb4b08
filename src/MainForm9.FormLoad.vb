' Configures the form on load from DataTools.TaskType and DataTools.LanguageIndex: it fills
' captions, tooltips, menu items and combo boxes from DataTools.Messages and StringTable, and
' shows or hides control groups. Task types 1 and 2 are laid out inline and end in LoadEntries,
' while 3, 4 and 5 hand off to InitializeScreen, InitializeChartScreen and ResetPanels.
' DataTools.IsReady is cleared while a screen is being built and set to True once set-up finishes.
' The form caption joins Messages entries, the upper-cased LicenseKey and sometimes
' LanguageCodes(3). Finally the form is maximized and MainForm8 is hidden or minimized.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports hwnd = System.IntPtr
Imports System.Text
Imports System.Xml.XPath
Imports System.Math
Imports System.Data
Imports System.Data.OleDb


Partial Friend Class MainForm9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load handler and the single entry point for building the screen. The order matters: shared
    ''' controls first, then the task-specific branch, then tooltips and final window state. The
    ''' branch for ImportCode 855 closes the form part way through and returns early.
    ''' </summary>
    Private Sub InitializeView(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim key As String, caption As String, value As String, hint As String
        ' The theme is applied only in demo mode, before any control text or visibility is set.
        If DataTools.IsDemoMode Then
            DataTools.ApplyTheme(Me, DataTools.ThemeBackColor, DataTools.ThemeForeColor)
        End If
        ' For TaskType 5 the exporter is initialised here, before ResetPanels runs further down in
        ' the same handler.
        If DataTools.TaskType = 5 Then
            ReportExporter.InitializeExport()
        End If
        ' The search box is made multiline and moved to Y = 0, keeping its current X position.
        GetSearchTextBox().TextBox.Multiline = True
        GetSearchTextBox().TextBox.Location = New Point(GetSearchTextBox().TextBox.Location.X, 0)
        key = StringTable.GetString(-1927863256)
        ' value is emptied before the read, so if ReadIniValue leaves it untouched the search box
        ' shows an empty string rather than stale text.
        value = String.Empty
        DataTools.ReadIniValue(key, value, DataTools.SettingsFile)
        GetSearchTextBox().TextBox.Text = UCase(value)
        ' Only TaskType 1 shows the details group; every other task type shows the analysis button
        ' instead.
        If DataTools.TaskType = 1 Then
            GetAnalysisButton().Visible = False
            GetDetailsGroup().Visible = True
        Else
            GetAnalysisButton().Visible = True
            GetDetailsGroup().Visible = False
        End If
        GetDetailsGroup().Text = DataTools.Messages(1016)
        ' The second page-box entry joins two upper-cased messages with string-table separators.
        caption = UCase(DataTools.Messages(1489)) & StringTable.GetString(-1927855088) & UCase(DataTools.Messages(322)) & StringTable.GetString(-1927847559)
        ' The page box is cleared first so that repeated loads do not duplicate entries; setting
        ' Text then selects the first of its two items.
        GetPageBox().Items.Clear()
        GetPageBox().Items.Add(UCase(DataTools.Messages(499)))
        GetPageBox().Items.Add(caption)
        GetPageBox().Text = UCase(DataTools.Messages(499))
        DataTools.IsProcessing = False
        Me.Icon = My.Forms.MainForm8.Icon
        DataTools.ActiveScreen = 3
        ' _isLoaded is set before RunStartupChecks, so anything that reads it during those checks
        ' already sees the form as loaded.
        _isLoaded = True
        DataTools.RunStartupChecks()
        ' The close button text depends on LanguageIndex 1 to 4. Case Else reuses the strings of
        ' case 1 but does not upper-case the button text.
        Select Case DataTools.LanguageIndex
            Case 1
                GetMainToolTip().SetToolTip(GetCloseButton(), StringTable.GetString(-1927871855))
                GetCloseButton().Text = UCase(StringTable.GetString(-1927871919))
            Case 2
                GetMainToolTip().SetToolTip(GetCloseButton(), StringTable.GetString(-1927871897))
                GetCloseButton().Text = UCase(StringTable.GetString(-1927871966))
            Case 3
                GetMainToolTip().SetToolTip(GetCloseButton(), StringTable.GetString(-1927871950))
                GetCloseButton().Text = UCase(StringTable.GetString(-1927871495))
            Case 4
                GetMainToolTip().SetToolTip(GetCloseButton(), StringTable.GetString(-1927871602))
                GetCloseButton().Text = UCase(StringTable.GetString(-1927871665))
            Case Else
                GetMainToolTip().SetToolTip(GetCloseButton(), StringTable.GetString(-1927871855))
                GetCloseButton().Text = StringTable.GetString(-1927871919)
        End Select
        ' These fixed indexes assume WordMenu and OutputMenu hold at least four items and RowMenu
        ' at least two.
        GetWordMenu().Items(0).Text = DataTools.Messages(1718) & StringTable.GetString(-1927871654)
        GetWordMenu().Items(1).Text = DataTools.Messages(1742)
        GetWordMenu().Items(2).Text = DataTools.Messages(1737)
        GetWordMenu().Items(3).Text = DataTools.Messages(1736)
        GetRowMenu().Items(0).Text = DataTools.Messages(1737)
        GetRowMenu().Items(1).Text = DataTools.Messages(1736)
        GetOutputMenu().Items(0).Text = DataTools.Messages(1733)
        GetOutputMenu().Items(1).Text = DataTools.Messages(1732)
        GetOutputMenu().Items(2).Text = DataTools.Messages(1728)
        GetOutputMenu().Items(3).Text = DataTools.Messages(1729)
        GetInfoButton().Text = StringTable.GetString(-1927867645)
        ' The task types below 3 share the set-up that follows. Only 1 and 2 get their own control
        ' layout, so any other value below 3 goes straight to the shared captions.
        If DataTools.TaskType < 3 Then
            Select Case DataTools.TaskType
                Case 1
                    GetSettingsGroup().Visible = False
                    GetRunButton().Visible = False
                    GetAdvancedButton().Visible = False
                    GetFirstLabel().Visible = False
                    GetFirstValueBox().Visible = False
                    GetSecondLabel().Visible = False
                    GetSecondValueBox().Visible = False
                ' TaskType 2 stacks its controls at X = 3 (Y = 3, 23, 67, 91) and clears both
                ' input boxes. It disables the analysis and run buttons and gives the mode box two
                ' choices, with the first selected and the box disabled.
                Case 2
                    GetOutputMenu().Items(2).Visible = False
                    GetOutputMenu().Items(3).Visible = False
                    If Not DataTools.IsDemoMode Then
                        GetAdvancedButton().Visible = True
                    End If
                    GetFirstLabel().Visible = True
                    GetFirstValueBox().Visible = True
                    GetSecondLabel().Visible = True
                    GetSecondValueBox().Visible = True
                    GetResultLabel().Visible = False
                    GetModeGroup().Visible = False
                    GetChart().Visible = False
                    GetModeGroup().Visible = True
                    GetModeBox().Visible = True
                    GetRunButton().Visible = True
                    If Not DataTools.IsDemoMode Then
                        GetAdvancedButton().Visible = True
                    End If
                    GetAnalysisButton().Location = New Point(3, 3)
                    GetModeGroup().Location = New Point(3, 23)
                    GetModeGroup().Refresh()
                    GetRunButton().Location = New Point(3, 67)
                    GetGraphButton().Location = New Point(3, 91)
                    GetFirstValueBox().Text = String.Empty
                    GetSecondValueBox().Text = String.Empty
                    GetFirstLabel().Visible = True
                    GetSecondLabel().Visible = True
                    GetGraphButton().Visible = True
                    GetFirstValueBox().Visible = True
                    GetSecondValueBox().Visible = True
                    GetAnalysisButton().Enabled = False
                    GetRunButton().Enabled = False
                    GetPlotControl().Visible = False
                    GetCancelButton().Enabled = False
                    GetModeBox().Items.Clear()
                    GetModeBox().Items.Add(DataTools.Messages(595))
                    GetModeBox().Items.Add(DataTools.Messages(363))
                    GetModeBox().Text = DataTools.Messages(595)
                    GetModeBox().Enabled = False
            End Select
            ' SelectedView starts at 0 and IsReady stays False while the screen is built; the
            ' branches below raise SelectedView to 1.
            SelectedView = 0
            DataTools.IsReady = False
            ' When ImportCode is 855 it is reset to 0 and the form closes from inside Load. The
            ' rest of set-up is skipped, including setting IsReady back to True.
            If DataTools.ImportCode = 855 Then
                DataTools.ImportCode = 0
                Close()
                Exit Sub
            End If
            DataTools.CurrentPage = 0
            GetAnalysisButton().Text = DataTools.Messages(1016)
            Text = DataTools.Messages(1240)
            GetMainToolTip().SetToolTip(GetSaveButton(), DataTools.Messages(1112))
            GetGraphButton().Text = DataTools.Messages(164)
            GetMainToolTip().SetToolTip(ExportButton, DataTools.Messages(185))
            GetMeasureBox().Text = DataTools.Messages(328)
            GetMainToolTip().SetToolTip(GetCancelButton(), DataTools.Messages(891))
            GetModeGroup().Text = DataTools.Messages(485)
            GetResultLabel().Text = DataTools.Messages(1409)
            TextBox3.Text = UCase(DataTools.ResultPath)
            ' This second switch fills the task-specific lists and caption. Both cases finish by
            ' setting SelectedView to 1 and calling LoadEntries.
            Select Case DataTools.TaskType
                Case 1
                    Text = DataTools.Messages(1056)
                    ' The third output-menu caption shows Parameters(48) formatted by Str, which
                    ' adds a leading space for non-negative numbers.
                    GetOutputMenu().Items(2).Text = DataTools.Messages(1728) & StringTable.GetString(-1927871645) & Str(DataTools.Parameters(48))
                    If DataTools.LanguageCodes(1) = StringTable.GetString(-1927866583) Then
                        GetGraphButton().Enabled = True
                    End If
                    GetMeasureBox().Items.Clear()
                    GetMeasureBox().Items.Add(UCase(DataTools.Messages(328)))
                    GetMeasureBox().Items.Add(UCase(DataTools.Messages(364)))
                    GetMeasureBox().Items.Add(UCase(DataTools.Messages(602)))
                    GetMeasureBox().Items.Add(UCase(DataTools.Messages(1540)))
                    GetMeasureBox().Items.Add(UCase(DataTools.Messages(1541)))
                    GetMeasureBox().Items.Add(UCase(DataTools.Messages(1542)))
                    ' ProbeSize is zeroed before the scalar query, so a query that leaves it
                    ' unchanged still passes the test below. For example, 2500 gives seven measure
                    ' entries and 3001 gives six.
                    DataTools.CurrentCommand = StringTable.GetString(-1927865562)
                    DataTools.ProbeSize = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                    If DataTools.ProbeSize <= 3000 Then
                        GetMeasureBox().Items.Add(UCase(DataTools.Messages(1543)))
                    End If
                    GetMeasureBox().Text = UCase(DataTools.Messages(328))
                    DataTools.LanguageCodes(6) = String.Empty
                    GetModeBox().Items.Clear()
                    GetModeBox().Items.Add(DataTools.Messages(363))
                    ' The mode box's second entry copies the measure box text just set, which is
                    ' the upper-cased Messages(328).
                    GetModeBox().Items.Add(UCase(GetMeasureBox().Text))
                    GetModeBox().Items.Add(UCase(DataTools.Messages(322)))
                    GetModeBox().Items.Add(DataTools.Messages(1309))
                    GetModeBox().Text = DataTools.Messages(363)
                    SelectedView = 1
                    LoadEntries()
                ' The menu caption is built from Parameters(48) before the next lines reset it to
                ' 1, so it shows the value left from earlier.
                Case 2
                    If DataTools.LanguageCodes(1) = StringTable.GetString(-1927871626) Then
                        GetGraphButton().Enabled = True
                    End If
                    GetOutputMenu().Items(2).Text = DataTools.Messages(1728) & StringTable.GetString(-1927871645) & Str(DataTools.Parameters(48))
                    DataTools.CurrentPage = 0
                    DataTools.Parameters(48) = 1
                    DataTools.LanguageCodes(6) = String.Empty
                    GetSettingsGroup().Visible = True
                    GetRunButton().Visible = True
                    Text = DataTools.Messages(1061)
                    GetSettingsGroup().Text = DataTools.Messages(485)
                    GetFirstLabel().Text = DataTools.Messages(656)
                    GetSecondLabel().Text = DataTools.Messages(658)
                    GetRunButton().Text = StringTable.GetString(-1927871739) & DataTools.Messages(1409)
                    GetGraphButton().Text = DataTools.Messages(164)
                    GetMainToolTip().SetToolTip(PrintButton, StringTable.GetString(-1927850118) & DataTools.Messages(1478))
                    GetMainToolTip().SetToolTip(GetCancelButton(), DataTools.Messages(891))
                    TextBox3.Text = UCase(DataTools.ResultPath)
                    SelectedView = 1
                    ' CurrentStep starts at 1 for this task before LoadEntries fills the view.
                    DataTools.CurrentStep = 1
                    LoadEntries()
            End Select
            ' Both branches set _mapName the same way. A non-empty LanguageCodes(1) adds
            ' Messages(979) and LanguageCodes(3) to the caption before the closing separator.
            If DataTools.LanguageCodes(1) = String.Empty Then
                _mapName = UCase(DataTools.LicenseKey)
                Me.Text = DataTools.Messages(1240) & StringTable.GetString(-1927850547) & UCase(DataTools.Messages(324)) & StringTable.GetString(-1927850543) & UCase(_mapName) & StringTable.GetString(-1927850533)
            Else
                _mapName = UCase(DataTools.LicenseKey)
                Me.Text = DataTools.Messages(1240) & StringTable.GetString(-1927850547) & UCase(DataTools.Messages(324)) & StringTable.GetString(-1927850543) & UCase(_mapName) & StringTable.GetString(-1927850516) & UCase(DataTools.Messages(979)) & StringTable.GetString(-1927850543) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927850533)
            End If
            DataTools.IsReady = True
            WindowState = FormWindowState.Maximized
        Else
            ' Task types 3, 4 and 5 each clear IsReady and run their own screen set-up. IsReady is
            ' set True afterwards whichever of them ran.
            If DataTools.TaskType = 3 Then
                DataTools.IsReady = False
                InitializeScreen()
            End If
            If DataTools.TaskType = 4 Then
                DataTools.IsReady = False
                InitializeChartScreen()
                GetChartButton().Text = DataTools.Messages(164)
            End If
            If DataTools.TaskType = 5 Then
                DataTools.IsReady = False
                ResetPanels()
            End If
            DataTools.IsReady = True
        End If
        ' Task types above 2 hide the third and fourth output-menu items; TaskType 2 already hid
        ' them in its own layout.
        If DataTools.TaskType > 2 Then
            GetOutputMenu().Items(2).Visible = False
            GetOutputMenu().Items(3).Visible = False
        End If
        ' hint stays empty for a LanguageIndex outside 1 to 4, so the open, info and run buttons
        ' then get blank tooltips.
        hint = String.Empty
        Select Case DataTools.LanguageIndex
            Case 1
                hint = StringTable.GetString(-1927871721)
            Case 2
                hint = StringTable.GetString(-1927871702)
            Case 3
                hint = StringTable.GetString(-1927872299)
            Case 4
                hint = StringTable.GetString(-1927872279)
        End Select
        ' TaskType 3 uses its own tooltip for the open button; every other type reuses the
        ' language hint.
        If DataTools.TaskType = 3 Then
            GetMainToolTip().SetToolTip(GetOpenButton(), StringTable.GetString(-1927872382))
        Else
            GetMainToolTip().SetToolTip(GetOpenButton(), hint)
        End If
        GetMainToolTip().SetToolTip(GetInfoButton(), hint)
        GetChartButton().Text = DataTools.Messages(164)
        If DataTools.TaskType = 3 Then
            GetMainToolTip().SetToolTip(GetRunButton(), hint)
        End If
        ' LoadAndPlot runs only for TaskType 1, after LoadEntries and after all captions and
        ' tooltips are in place.
        If DataTools.TaskType = 1 Then
            LoadAndPlot()
        End If
        ' Two print-button references are enabled here, the PrintButton field and the control
        ' returned by GetPrintButton.
        PrintButton.Enabled = True
        GetPrintButton().Enabled = True
        ' MainForm8 is hidden for every task type, and TaskType 3 also calls Hide on it.
        My.Forms.MainForm8.Visible = False
        If DataTools.TaskType = 3 Then
            My.Forms.MainForm8.Hide()
        End If
        ShowInTaskbar = True
        ' The form is maximized again here because the branches for task types 3 to 5 do not set
        ' WindowState themselves.
        WindowState = FormWindowState.Maximized
        Me.Refresh()
        ' Only TaskType 4 redraws the chart after the form refresh.
        If DataTools.TaskType = 4 Then
            GetChart().Refresh()
        End If
        ' The cursor is restored to the default once loading ends.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the TaskType 5 screen. It hides the value inputs, fills the view and sort boxes and
    ''' sets language-specific texts and the caption. It then runs UpdateTitle and RefreshView,
    ''' shows the form maximized and applies the resize layout once. It reads GetCloseButton().Text,
    ''' so it relies on InitializeView having set that text first.
    ''' </summary>
    Private Sub ResetPanels()
        Dim heading As String
        GetWordMenu().Items(1).Enabled = False
        GetFirstLabel().Visible = False
        GetSecondLabel().Visible = False
        GetFirstValueBox().Visible = False
        GetSecondValueBox().Visible = False
        GetAdvancedButton().Visible = False
        ' The first file-extension entry is cleared before the view is refreshed.
        DataTools.FileExtensions(1) = String.Empty
        Text = String.Empty
        Text = DataTools.Messages(1410)
        GetMainToolTip().SetToolTip(GetSaveButton(), DataTools.Messages(1112))
        GetMainToolTip().SetToolTip(GetExportButton(), DataTools.Messages(185))
        GetApplyButton().Text = DataTools.Messages(1419)
        GetFilterGroup().Text = UCase(DataTools.Messages(1432)) & StringTable.GetString(-1927846139) & DataTools.Messages(1427)
        GetMainToolTip().SetToolTip(GetPrintButton(), StringTable.GetString(-1927850118) & DataTools.Messages(1478))
        GetResetButton().Text = DataTools.Messages(1433)
        GetOptionsGroup().Text = DataTools.Messages(485)
        ' The view box gets three entries and the first one is selected by assigning its text.
        GetViewBox().Items.Clear()
        GetViewBox().Items.Add(DataTools.Messages(595) & StringTable.GetString(-1927865382))
        GetViewBox().Items.Add(DataTools.Messages(1309))
        GetViewBox().Items.Add(Trim(UCase(DataTools.Messages(21))))
        GetViewBox().Text = DataTools.Messages(595) & StringTable.GetString(-1927865382)
        TextBox3.Text = UCase(DataTools.ProjectPath)
        DataTools.SelectedRow = 0
        ' For a LanguageIndex outside 1 to 4, ExtraLabel and _actionHint keep their earlier values
        ' and the clear button keeps its previous tooltip.
        Select Case DataTools.LanguageIndex
            Case 1
                GetMainToolTip().SetToolTip(GetClearButton(), StringTable.GetString(-1927872359))
                ExtraLabel = StringTable.GetString(-1927872329)
                _actionHint = StringTable.GetString(-1927872440)
            Case 2
                GetMainToolTip().SetToolTip(GetClearButton(), StringTable.GetString(-1927872420))
                ExtraLabel = StringTable.GetString(-1927872396)
                _actionHint = StringTable.GetString(-1927872509)
            Case 3
                GetMainToolTip().SetToolTip(GetClearButton(), StringTable.GetString(-1927872489))
                ExtraLabel = StringTable.GetString(-1927872472)
                _actionHint = StringTable.GetString(-1927872063)
            Case 4
                GetMainToolTip().SetToolTip(GetClearButton(), StringTable.GetString(-1927872047))
                ExtraLabel = StringTable.GetString(-1927872022)
                _actionHint = StringTable.GetString(-1927872126)
        End Select
        ' The second language code is cleared, while LanguageCodes(6) is set near the end of this
        ' method.
        DataTools.LanguageCodes(2) = String.Empty
        GetNextButton().Text = DataTools.Messages(1418)
        ' The sort box gets an entry for ExtraLabel only when the table named by the string-table
        ' value exists, giving seven entries instead of six. Its selected text is the close button
        ' caption, which is its third entry.
        GetSortBox().Items.Clear()
        GetSortBox().Items.Add(DataTools.Messages(1009) & StringTable.GetString(-1927865382))
        GetSortBox().Items.Add(DataTools.Messages(315))
        GetSortBox().Items.Add(GetCloseButton().Text)
        GetSortBox().Items.Add(StringTable.GetString(-1927865361))
        If DataTools.TableExists(StringTable.GetString(-1927872107)) Then
            GetSortBox().Items.Add(ExtraLabel)
        End If
        GetSortBox().Items.Add(DataTools.Messages(672) & StringTable.GetString(-1927865350) & DataTools.Messages(1427))
        GetSortBox().Items.Add(DataTools.Messages(1654))
        GetSortBox().Text = GetCloseButton().Text
        GetPlotControl().Visible = False
        GetChart().Visible = False
        Text = String.Empty
        Text = DataTools.Messages(1410)
        GetMainToolTip().SetToolTip(GetSaveButton(), DataTools.Messages(1112))
        GetMainToolTip().SetToolTip(GetExportButton(), DataTools.Messages(185))
        GetApplyButton().Text = DataTools.Messages(1419)
        GetFilterGroup().Text = UCase(DataTools.Messages(1432)) & StringTable.GetString(-1927846139) & DataTools.Messages(1427)
        GetMainToolTip().SetToolTip(GetPrintButton(), StringTable.GetString(-1927850118) & DataTools.Messages(1478))
        GetResetButton().Text = DataTools.Messages(1433)
        TextBox3.Text = UCase(DataTools.ProjectPath)
        ' The search button caption is upper-cased.
        GetSearchButton().Text = UCase(DataTools.Messages(1524))
        DataTools.SelectedRow = 0
        GetPlotControl().Visible = False
        GetChart().Visible = False
        ' Because the sort box is cleared before it is filled, this second fill leaves one set of
        ' entries rather than a doubled list.
        GetSortBox().Items.Clear()
        GetSortBox().Items.Add(DataTools.Messages(1009) & StringTable.GetString(-1927865382))
        GetSortBox().Items.Add(DataTools.Messages(315))
        GetSortBox().Items.Add(GetCloseButton().Text)
        GetSortBox().Items.Add(StringTable.GetString(-1927865361))
        If DataTools.TableExists(StringTable.GetString(-1927872107)) Then
            GetSortBox().Items.Add(ExtraLabel)
        End If
        GetSortBox().Items.Add(DataTools.Messages(672) & StringTable.GetString(-1927865350) & DataTools.Messages(1427))
        GetSortBox().Items.Add(DataTools.Messages(1654))
        GetSortBox().Text = GetCloseButton().Text
        ' Text already holds Messages(1410), so the licence part is appended to it. The longer
        ' form with Messages(979) and LanguageCodes(3) is used only when LanguageCodes(1) equals
        ' the string-table value.
        If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927872092) Then
            heading = UCase(DataTools.LicenseKey)
            Me.Text = Text & StringTable.GetString(-1927850547) & UCase(DataTools.Messages(324)) & StringTable.GetString(-1927850543) & UCase(heading) & StringTable.GetString(-1927850533)
        Else
            heading = UCase(DataTools.LicenseKey)
            Me.Text = Text & StringTable.GetString(-1927850547) & UCase(DataTools.Messages(324)) & StringTable.GetString(-1927850543) & UCase(heading) & StringTable.GetString(-1927850516) & UCase(DataTools.Messages(979)) & StringTable.GetString(-1927850543) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927850533)
        End If
        ' TaskType 5 sets LanguageCodes(6) to a string-table value, whereas task types 1 and 2
        ' leave it empty.
        DataTools.LanguageCodes(6) = StringTable.GetString(-1927840598)
        ' UpdateTitle runs with IsReady True and RefreshView with it False. IsReady is set True
        ' again only after the form has been made visible.
        DataTools.IsReady = True
        UpdateTitle()
        DataTools.IsReady = False
        RefreshView()
        ' MainForm8 is minimized rather than closed, and this form is maximized and shown.
        My.Forms.MainForm8.WindowState = FormWindowState.Minimized
        WindowState = FormWindowState.Maximized
        Me.Visible = True
        DataTools.IsReady = True
        ' ResizeEnabled is turned on before HandleFormResize is called directly with empty event
        ' arguments, so the layout is applied once now instead of waiting for a real resize.
        DataTools.ResizeEnabled = True
        ' With OwnerDrawFixed, the sort and view boxes are painted by their DrawItem handlers at a
        ' fixed item height.
        GetSortBox().DrawMode = DrawMode.OwnerDrawFixed
        GetViewBox().DrawMode = DrawMode.OwnerDrawFixed
        HandleFormResize(Me, New System.EventArgs())
    End Sub
End Class
