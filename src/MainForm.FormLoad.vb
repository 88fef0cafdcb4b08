' Runs the form's setup, the EditSet click, and its closing and resize handlers, with most state
' kept in shared DataTools fields. Load localizes captions and tooltips, fills the combos, and
' sets DataTools.FormReady true only while it calls OnSeriesChanged. It also leaves ImportCode at
' 3. On an EditSet click in RunMode 2, a modal SelectionDialog runs and ImportCode then chooses
' between the charts tab and exporting a two-column table. Closing first runs FormClosing, which
' executes a fixed series of commands and zeroes the shared counters. FormClosed then clears
' CommandFlags and restores MainForm8.
Partial Friend NotInheritable Class MainForm
    Inherits Form

#Region "Procedures: FORM"

    ''' <summary>
    ''' Outside RunMode 2 the click goes straight to the charts tab. In RunMode 2 the branch is
    ''' chosen by ImportCode as it stands after the modal dialog closes: 1 opens the charts tab, 2
    ''' builds and exports a table, and 3 or any other value does nothing.
    ''' </summary>
    Private Sub HandleStartup(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles EditSet.Click
        StatusLabel.Visible = False

        If DataTools.RunMode = 2 Then

            Dim frmRag As New SelectionDialog
            ' ShowDialog blocks, so ImportCode is tested only after the dialog has closed.
            frmRag.ShowDialog()

            If DataTools.ImportCode = 3 Then

            ElseIf DataTools.ImportCode = 1 Then
                Call ShowChartsTab()

            ElseIf DataTools.ImportCode = 2 Then
                DataTools.LanguageCodes(1) = DataTools.LanguageCodes(1)
                If DataTools.LanguageCodes(1) = String.Empty Then
                    ' The filter joins fixed fragments, the upper-cased LicenseKey and
                    ' VariableNumber. When LanguageCodes(1) is non-empty, LanguageCodes(3) is
                    ' inserted before the number. Str puts a leading space before non-negative
                    ' numbers, so Trim(Str(7)) gives "7".
                    DataTools.WhereClause = StringTable.GetString(-1927831951) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927977140) & Trim(Str(DataTools.VariableNumber))
                Else
                    DataTools.WhereClause = StringTable.GetString(-1927831951) & UCase(DataTools.LicenseKey) & StringTable.GetString(-1927843113) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927977140) & Trim(Str(DataTools.VariableNumber))
                End If
                Dim CGroup As String = StringTable.GetString(-1927808295)
                ' Both commands run in this order before the query below, so that query reads the
                ' database after they have taken effect.
                Call DataTools.ExecuteCommand(CGroup)
                DataTools.CurrentCommand = StringTable.GetString(-1927977204)
                Call DataTools.ExecuteCommand(DataTools.CurrentCommand)
                ' temd holds only the first two columns of the sorted result under the names "doc"
                ' and "lemmi". The query must therefore return at least two columns, or Item(1)
                ' fails.
                Dim temd As New DataTable
                temd.Columns.Add("doc")
                temd.Columns.Add("lemmi")
                Dim Idv As String = Trim(Str(DataTools.VariableNumber))
                DataTools.CurrentCommand = StringTable.GetString(-1927977752) & Idv & StringTable.GetString(-1927977947)
                Dim myview As DataView
                Dim DTsort As DataTable = DataTools.OpenDataTable(DataTools.CurrentCommand)
                myview = New DataView(DTsort)
                ' ToTable produces a new table in the view's sort order, so the rows are copied
                ' into temd already sorted.
                myview.Sort = StringTable.GetString(-1927889257)
                Dim myTable As DataTable = myview.ToTable
                For _rowIndex = 0 To myTable.Rows.Count - 1
                    Dim riga As DataRow = temd.NewRow
                    riga("doc") = myTable.Rows(_rowIndex).Item(0)
                    riga("lemmi") = myTable.Rows(_rowIndex).Item(1)
                    temd.Rows.Add(riga)
                Next
                Dim cambiato As String = StringTable.GetString(-1927808295)
                ' The export target name comes from the same string used as the command at CGroup.
                Call DataTools.ExportTableToFile(temd, cambiato)
                ' ShowAll is 1 only while ExportForm is open, and TopMost is turned off so this
                ' form does not cover the dialog. Afterwards SelectedUnit and VariableNumber are
                ' zeroed so the next export starts from zero.
                DataTools.ShowAll = 1
                TopMost = False
                My.Forms.ExportForm.ShowDialog()
                DataTools.ShowAll = 0
                TopMost = True
                DataTools.SelectedUnit = 0
                DataTools.VariableNumber = 0
            End If
        Else
            Call ShowChartsTab()
        End If

    End Sub

    ''' <summary>
    ''' ActiveTab becomes 95 only after FormTabCharts closes, so the charts form still sees the
    ''' earlier ActiveTab value while it is shown.
    ''' </summary>
    Private Sub ShowChartsTab()
        DataTools.LanguageCodes(12) = StringTable.GetString(-1927977516)
        Dim chartsForm As New GalleFen.FormTabCharts
        chartsForm.ShowDialog()
        DataTools.ActiveTab = 95
    End Sub

    Private Sub RestoreWindowsOnClose(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Flags 1 through 50 are cleared; index 0 is not touched. This runs after
        ' ResetSettingsOnClose, because FormClosed follows FormClosing.
        For _rowIndex = 1 To 50
            DataTools.CommandFlags(_rowIndex) = 0
        Next
        Me.Dispose()
        ' Not binds tighter than Or, so the test reads as (Not MainForm8.Visible) Or
        ' ChartForm2.Visible. The Load handler hides MainForm8 from the taskbar when ChartForm2 is
        ' visible, and this block puts it back.
        If Not My.Forms.MainForm8.Visible Or My.Forms.ChartForm2.Visible Then
            My.Forms.MainForm8.Visible = True
            My.Forms.MainForm8.ShowInTaskbar = True
        End If
    End Sub

    ''' <summary>
    ''' FORM LOAD
    ''' </summary>
    Private Sub InitializeControls(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles MyBase.Load
        ' The wait cursor covers the setup and is reset to the default further down.
        Cursor.Current = Cursors.WaitCursor

        If DataTools.IsDemoMode Then Call DataTools.ApplyTheme(Me, DataTools.ThemeBackColor, DataTools.ThemeForeColor)

        ToolStripSearchBox.TextBox.Multiline = True
        ToolStripSearchBox.TextBox.Location = New Point(ToolStripSearchBox.TextBox.Location.X, 0)
        Dim StringaInfo As String = StringTable.GetString(-1927935771)
        Dim xinfo As String = String.Empty
        ' xinfo starts empty, so the search box shows an empty string unless the read writes a
        ' line into it.
        Call DataTools.ReadLineFromFile(StringaInfo, xinfo, DataTools.LineNumber)

        ToolStripSearchBox.TextBox.Text = UCase(xinfo)

        ToolStripSearchBox.TextBox.Text = UCase(xinfo)
        ' Placing the caret at position 0 and scrolling to it keeps the start of the upper-cased
        ' text in view.
        ToolStripSearchBox.TextBox.Select(0, 0)
        ToolStripSearchBox.TextBox.ScrollToCaret()

        Me.Icon = My.Forms.MainForm8.Icon
        ' While FormReady is False, the tool-strip branch of LayoutOnResize is skipped. That
        ' branch would otherwise clear the search box that was just filled.
        DataTools.FormReady = False
        DataTools.CommandFlags(1) = 0

        If DataTools.DocumentMode = 10 Then OkButton.Enabled = False
        Call DataTools.RunStartupChecks()

        ' Language indexes 1 to 4 each get their own tooltip; any other index falls back to the
        ' same text as index 1.
        Select Case DataTools.LanguageIndex
            Case 1
                ToolTip1.SetToolTip(OkButton, StringTable.GetString(-1927871855))
            Case 2
                ToolTip1.SetToolTip(OkButton, StringTable.GetString(-1927871897))
            Case 3
                ToolTip1.SetToolTip(OkButton, StringTable.GetString(-1927871950))
            Case 4
                ToolTip1.SetToolTip(OkButton, StringTable.GetString(-1927871602))
            Case Else
                ToolTip1.SetToolTip(OkButton, StringTable.GetString(-1927871855))
        End Select

        Text = DataTools.Messages(1082)
        ToolTip1.SetToolTip(CopyButton, DataTools.Messages(1112))
        ToolTip1.SetToolTip(Command2, DataTools.Messages(185))
        GroupBox2.Text = DataTools.Messages(210)
        ScaleGroup.Text = DataTools.Messages(211)
        ToolTip1.SetToolTip(ColorSet, DataTools.Messages(1404))
        ZoomOutButton.Text = UCase(DataTools.Messages(1479))
        ' The zoom-in button is enabled only when LanguageCodes(11) equals "PDF". Both branches
        ' set the same caption and an empty tooltip.
        If DataTools.LanguageCodes(11) <> "PDF" Then
            ZoomInButton.Text = DataTools.Messages(1360)
            ToolTip1.SetToolTip(ZoomInButton, String.Empty)
            ZoomInButton.Enabled = False
        Else
            ZoomInButton.Text = DataTools.Messages(1360)
            ToolTip1.SetToolTip(ZoomInButton, String.Empty)
            ZoomInButton.Enabled = True
        End If

        ThemeGroup.Text = DataTools.Messages(31)
        StyleGroup.Text = DataTools.Messages(41)
        ToolTip1.SetToolTip(SeriesCombo, DataTools.Messages(1404))
        OptionsGroup.Text = DataTools.Messages(49)
        ToolTip1.SetToolTip(EditSet, DataTools.Messages(713))
        PrintButton.Text = "Save"
        Button2.Text = DataTools.Messages(807)
        ToolTip1.SetToolTip(LoadButton, StringTable.GetString(-1927850118) & DataTools.Messages(1478))
        ToolTip1.SetToolTip(CancelButton, DataTools.Messages(891))
        ToolTip1.SetToolTip(Button2, DataTools.Messages(946))
        Button10.Text = DataTools.Messages(1443)
        ToolTip1.SetToolTip(PrintButton, DataTools.Messages(886))
        TitleTextBox.Text = UCase(DataTools.QuantityText)
        ToolTip1.SetToolTip(LeftCombo, DataTools.Messages(1404))
        ToolTip1.SetToolTip(MarkerCombo, DataTools.Messages(1404))
        ToolTip1.SetToolTip(ThemeCombo, DataTools.Messages(1404))
        Dim myinstructions1 As String = String.Empty
        ' This Select has no Case Else. For other indexes, CancelButton keeps the tooltip set
        ' above and myinstructions1 stays empty. EditSet's caption is replaced just below in
        ' either case.
        Select Case DataTools.LanguageIndex
            Case 1
                ToolTip1.SetToolTip(CancelButton, StringTable.GetString(-1927872359))
                EditSet.Text = UCase(StringTable.GetString(-1927977486))
                myinstructions1 = StringTable.GetString(-1927871721)
            Case 2
                ToolTip1.SetToolTip(CancelButton, StringTable.GetString(-1927872420))
                EditSet.Text = UCase(StringTable.GetString(-1927977588))
                myinstructions1 = StringTable.GetString(-1927871702)
            Case 3
                ToolTip1.SetToolTip(CancelButton, StringTable.GetString(-1927872489))
                EditSet.Text = UCase(StringTable.GetString(-1927977569))
                myinstructions1 = StringTable.GetString(-1927872299)
            Case 4
                ToolTip1.SetToolTip(CancelButton, StringTable.GetString(-1927872047))
                EditSet.Text = UCase(StringTable.GetString(-1927977557))
                myinstructions1 = StringTable.GetString(-1927872279)

        End Select
        ' In RunMode 2, the mode in which HandleStartup opens the selection dialog, EditSet gets
        ' the lexical caption, image and instruction tooltip.
        If DataTools.RunMode = 2 Then
            EditSet.Text = "Lexical terms"
            EditSet.Image = My.Resources.LexicalImage
            EditSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            ToolTip1.SetToolTip(EditSet, myinstructions1)
        Else
            EditSet.Text = DataTools.Messages(350)
            ToolTip1.SetToolTip(EditSet, String.Empty)
        End If

        CancelButton.Visible = False
        CopyButton.Visible = False
        SeriesCombo.Visible = False
        LeftCombo.Visible = False
        MarkerCombo.Visible = False
        GroupBox2.Visible = False
        ScaleGroup.Visible = False
        StyleGroup.Visible = False
        OptionsGroup.Visible = False
        ZoomOutButton.Visible = False
        ColorSet.Visible = False

        ' The first entry is always added. The second is added only when Mode is not 1 and
        ' TextLibraryMode is off. The same fill is repeated after OnSeriesChanged has run.
        FontFamilyCombo.Items.Clear()
        FontFamilyCombo.Items.Add(DataTools.Messages(266))
        If DataTools.Mode = 1 Or DataTools.TextLibraryMode Then
        Else
            FontFamilyCombo.Items.Add(DataTools.Messages(1223))
        End If
        FontFamilyCombo.Text = DataTools.Messages(266)

        SeriesCombo.Items.Clear()
        SeriesCombo.Items.Add(DataTools.Messages(1495))
        If DataTools.TextLibraryMode Then
        Else
            SeriesCombo.Items.Add(DataTools.Messages(1496))
        End If
        SeriesCombo.Text = DataTools.Messages(1495)

        DataTools.IsBusy = False

        ResetButton.Text = DataTools.Messages(1560)

        DataTools.ActiveTab = 0
        DataTools.CommandFlags(1) = 0
        ' ImportCode is 0 during the rest of setup and becomes 3 near the end of Load.
        DataTools.ImportCode = 0

        CancelButton.Visible = True
        Command2.Visible = True
        CopyButton.Visible = True
        SeriesCombo.Visible = True
        Button10.Visible = True
        LeftCombo.Visible = True
        MarkerCombo.Visible = True
        GroupBox2.Visible = True
        ScaleGroup.Visible = True
        StyleGroup.Visible = True
        OptionsGroup.Visible = True
        ZoomOutButton.Visible = True
        ' Unlike the other controls, ColorSet stays hidden after this block.
        ColorSet.Visible = False
        Button2.Visible = True
        PrintButton.Visible = True
        EditSet.Visible = True
        LoadButton.Visible = True
        For _rowIndex = 1 To ColorSet.Items.Count
            ColorSet.Items.RemoveAt(0)
        Next
        ' ColorSet gets the strings "1" to MaxItems, for example "1","2","3" when TotalUnits is 3
        ' outside SectionMode 1. A MaxItems of 0 or less leaves it empty.
        If DataTools.SectionMode = 1 Then
            MaxItems = DataTools.SectionUnits
        Else
            MaxItems = DataTools.TotalUnits
        End If

        ColorSet.Items.Clear()
        For _rowIndex = 1 To MaxItems
            ColorSet.Items.Add(Trim(Str(_rowIndex)))
        Next

        ColorSet.Text = Str(1)
        Cursor.Current = Cursors.Default

        LeftCombo.Items.Clear()
        MarkerCombo.Items.Clear()
        ' Both combos list document numbers 1 to DocumentCount, formatted with Str's leading
        ' space. Their text is set to "Min." and "Max.", which are not list items.
        For _rowIndex = 1 To DataTools.DocumentCount
            LeftCombo.Items.Add(Str(_rowIndex))
            MarkerCombo.Items.Add(Str(_rowIndex))
        Next
        LeftCombo.Text = "Min."
        MarkerCombo.Text = "Max."
        If DataTools.SectionMode = 2 Then
            Button2.Enabled = False
            EditSet.Enabled = False
        End If
        ThemeCombo.Visible = True
        For _rowIndex = 1 To ThemeCombo.Items.Count
            ThemeCombo.Items.RemoveAt(0)
        Next
        Dim flagControl As Short = 0
        ' When FindRecords matches this filter, ThemeCombo lists the file names in DocNum order
        ' and leaves out any name equal to the excluded string. Otherwise it holds only the
        ' shortened message.
        Dim MyQuery As String = "NomeCommand = 3"
        If DataTools.FindRecords(MyQuery) Then flagControl = 1
        DataTools.FormReady = False
        If flagControl = 1 Then
            ThemeCombo.Items.Clear()
            Dim DT As DataTable
            DataTools.CurrentCommand = "SELECT NomeDoc FROM Files ORDER BY DocNum"
            DT = DataTools.OpenDataTable(DataTools.CurrentCommand)
            Dim MaxNum As Integer = DT.Rows.Count - 1
            ' Row 0 is read before the loop, so this branch needs at least one row in Files. The
            ' first name is shown even when it is the excluded one.
            Dim nome As Object = DT.Rows(0).Item(0)
            _rowIndex = 0
            For _rowIndex = 0 To MaxNum
                If DT.Rows(_rowIndex).Item(0) <> StringTable.GetString(-1927843111) Then
                    ThemeCombo.Items.Add(DT.Rows(_rowIndex).Item(0))
                End If
            Next
            ' Mid from position 4 drops the first three characters, so a 10-character message
            ' contributes characters 4 to 10.
            ThemeCombo.Items.Add(Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))))
            ThemeCombo.Text = nome

        Else
            ThemeCombo.Items.Clear()
            ThemeCombo.Items.Add(Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))))
            ThemeCombo.Text = Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720)))
        End If

        ' FormReady is True only around this call so that OnSeriesChanged runs with the flag set.
        ' It is then cleared again for the rest of setup.
        DataTools.FormReady = True

        Call OnSeriesChanged(SeriesCombo, New System.EventArgs)

        DataTools.FormReady = False

        FontFamilyCombo.Items.Clear()
        FontFamilyCombo.Items.Add(DataTools.Messages(266))
        If DataTools.Mode = 1 Or DataTools.TextLibraryMode Then
        Else
            FontFamilyCombo.Items.Add(DataTools.Messages(1223))
        End If
        FontFamilyCombo.Text = DataTools.Messages(266)

        ' Load ends with ImportCode at 3. HandleStartup treats 3 as "do nothing" unless the
        ' selection dialog changes it.
        DataTools.ImportCode = 3

        If DataTools.SectionMode = 1 Then
            ResetButton.Enabled = True
        Else
            ResetButton.Enabled = False
        End If
        ' When ChartForm2 is open, this form is maximized and made topmost in its place. MainForm8
        ' is minimized and removed from the taskbar until RestoreWindowsOnClose shows it again.
        If My.Forms.ChartForm2.Visible Then
            DataTools.FormReady = True
            My.Forms.MainForm8.WindowState = FormWindowState.Minimized
            WindowState = FormWindowState.Maximized
            My.Forms.MainForm8.ShowInTaskbar = False
            Me.Visible = True
            DataTools.FormReady = True
            My.Forms.ChartForm2.TopMost = False
            TopMost = True
        End If

        ResetButton.Visible = True
        DataTools.SearchActive = False
        ' From here on FormReady stays True, so later resizes run the tool-strip branch.
        DataTools.FormReady = True
        TitleTextBox.Text = UCase(DataTools.ResultPath)
        TitleTextBox.Refresh()

        Dim mytitle As String = DataTools.LicenseKey
        ' With LanguageCodes(2) set, the caption gets only the key after the separator. Otherwise
        ' it gets an upper-cased message and the upper-cased key between fixed fragments.
        If DataTools.LanguageCodes(2) <> String.Empty Then
            Text = Text & StringTable.GetString(-1927850547) & DataTools.LicenseKey
        Else
            Text = Me.Text & StringTable.GetString(-1927850547) & UCase(DataTools.Messages(324)) & StringTable.GetString(-1927850543) & UCase(mytitle) & StringTable.GetString(-1927850533)
        End If
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' The cleanup statements and the zeroing of counts run before the unsaved-data prompt, so they
    ''' happen whatever the answer. e.Cancel is never set, so the close goes ahead either way; only
    ''' "No" clears HasUnsavedData.
    ''' </summary>
    Private Sub ResetSettingsOnClose(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Twenty-one commands are run in this fixed order, each text taken from StringTable,
        ' before any shared state is reset.
        Dim myCommand As String = StringTable.GetString(-1927977620)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927977603)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927977719)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927977691)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927977667)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927976254)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927861486)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927840474)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927850512)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927850622)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927850594)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927976230)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927976193)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927976310)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927976295)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927856573)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927809320)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927976272)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927976382)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927809477)
        Call DataTools.ExecuteCommand(myCommand)
        myCommand = StringTable.GetString(-1927976355)
        Call DataTools.ExecuteCommand(myCommand)

        ' With these counters zeroed and RunMode at 0, the next EditSet click goes straight to the
        ' charts tab until something sets RunMode again.
        DataTools.SectionMode = 0
        DataTools.RunMode = 0
        DataTools.DocumentCount = 0
        DataTools.TotalUnits = 0
        DataTools.ImportCode = 0
        DataTools.ActiveTab = 0
        DataTools.SectionUnits = 0
        DataTools.Counters(15) = 0

        Dim msgRes As Integer
        If DataTools.HasUnsavedData Then
            msgRes = 0
            If DataTools.TextLibraryMode Then
                ' The question text depends on TextLibraryMode; both prompts offer only Yes and
                ' No.
                msgRes = MsgBox("- #Mode_1679# -", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            Else
                msgRes = MsgBox("- #Mode_1678# -", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            End If
            If msgRes = vbYes Then
            Else
                DataTools.HasUnsavedData = False
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' The ready-state branch applies only for widths strictly between 500 and 1300. Both panels
    ''' sit 10 pixels below the tool strip.
    ''' </summary>
    Private Sub LayoutOnResize(ByVal sender As Object, _
                               ByVal e As System.EventArgs) Handles Me.Resize
        If DataTools.FormReady Then
            If Me.Width > 500 And Me.Width < 1300 Then
                ToolStripOpenButton.Height = 20
                ToolStripSearchBox.TextBox.Text = String.Empty
                ToolStripOpenButton.Visible = False
            End If
        End If
        RightPanel.Top = MainToolStrip.Height + 10
        LeftPanel.Top = MainToolStrip.Height + 10
        If Me.Width > 350 Then
            ' The left panel leaves 293 pixels on the right, so a width of 1000 gives 707. All
            ' four charts take the panel's width.
            LeftPanel.Width = Me.Width - 293
            GraphChart.Width = LeftPanel.Width
            MainChart.Width = LeftPanel.Width
            Chart3D.Width = LeftPanel.Width
            PieChart.Width = LeftPanel.Width
            TitleTextBox.Width = Me.Width
        End If
        If Me.Height > 120 Then
            ' For a height of 700 and a 25-pixel tool strip, the height is 583.5, and CInt rounds
            ' half to even to give 584. All four charts take the same height.
            LeftPanel.Height = CInt(Me.Height - 91.5 - MainToolStrip.Height)
            GraphChart.Height = LeftPanel.Height
            MainChart.Height = LeftPanel.Height
            Chart3D.Height = LeftPanel.Height
            PieChart.Height = LeftPanel.Height
            TitleTextBox.Top = Me.Height - 24
        End If
        ' The title box ends up 12 pixels below the left panel, and the bottom panel sits 40
        ' pixels above the title box.
        TitleTextBox.Top = LeftPanel.Top + LeftPanel.Height + 12
        TitleTextBox.Left = 0
        TitleTextBox.Width = Me.Width
        BottomPanel.Top = TitleTextBox.Top - 40
        ' On every resize the title text is reloaded from ResultPath and upper-cased.
        TitleTextBox.Text = UCase(DataTools.ResultPath)
        TitleTextBox.Refresh()
        TitleTextBox.Visible = True
    End Sub

#End Region

End Class
