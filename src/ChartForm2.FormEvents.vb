' Drives the chart window's life cycle through form and combo-box events, using shared flags and
' tables in DataTools as its state. Loading sets captions, tooltips and combo items according to
' two mode flags, final formatting and document association. It fills the numeric combos from 1 or
' 2 up to _defaultMax, drops a few worksheet tables and finally triggers one redraw. The flag
' blnPreProcessingExit gates the selection handlers: loading sets it False before filling the
' combos and True only near the end, so events raised while items and texts are set are ignored.
' Axis and series changes drop one table and call BuildPlot when a secondary or 3D chart is shown,
' while a factor change writes parameters into DataTools.pcl and opens the multi-filter window
' modally; closing drops the working tables, resets the flags and brings the main window back.
Partial Friend NotInheritable Class ChartForm2
    Inherits System.Windows.Forms.Form

    Protected WithEvents SearchTextBoxItem As ToolStripTextBox
    Public WithEvents VTestFrame As GroupBox
    ''' <summary>
    ''' Declared WithEvents so the Handles clause of OnFactorSelectionChanged can attach to it;
    ''' setting the Text or items of these combos from code can raise their selection events too.
    ''' </summary>
    Public WithEvents FactorComboBox As ComboBox
    Public WithEvents BothButton As Button
    Public WithEvents LabVTestComboBox As ComboBox

#Region "variabili a livello di classe"

#End Region

#Region "PROPRIETA'"
    ''' <summary>
    ''' Adds one extended window style bit (hex 2000000) to whatever the base class requests,
    ''' keeping every base style through the Or. WinForms reads CreateParams when the window handle
    ''' is created, so the bit applies from creation on.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or 33554432
            Return cp
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Acts only after loading has opened the gate; it first refreshes the current chart and then
    ''' passes the chosen settings through DataTools.pcl to the multi-filter window.
    ''' </summary>
    Private Sub OnFactorSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FactorComboBox.SelectedIndexChanged
        If DataTools.blnPreProcessingExit = True Then
            Dim numVAL As Short = 0
            ' An empty factor text leaves everything untouched, including pcl and the dialog.
            If FactorComboBox.Text = "" Then Exit Sub
            If DataTools.blnFormattazioneFinale = True Then
                ' In final-formatting mode the panel name is copied before the refresh, and the
                ' refresh runs whichever chart is shown.
                DataTools.PannelloNuvole = DataTools.NomePannello
                If numVAL <> 1 Then
                    RefreshDisplayState(Me, New EventArgs)
                End If
            Else
                ' Outside final formatting the refresh is called only while SecondaryChart is
                ' hidden, and since RefreshDisplayState rebuilds only when SecondaryChart or
                ' Chart3D is visible, the call then has effect only with the 3D chart shown.
                If numVAL <> 1 And Me.SecondaryChart.Visible = False Then
                    RefreshDisplayState(Me, New EventArgs)
                End If
            End If

            numVAL = 0
            Dim app_1 As String
            app_1 = StringTable.GetString(-1927842126)
            Dim var As Boolean = DataTools.WorksheetExists(app_1)
            If var = True Then numVAL = 1
            ' pcl(17) carries the same upper bound used to fill the combos on load: 10, 20 or
            ' iWordMassimo.
            DataTools.pcl(17) = _defaultMax
            ' pcl(15) is 2 only when the first of the two LabVTestComboBox items is chosen; the
            ' default set on load is the second item, giving 1.
            If LabVTestComboBox.Text = StringTable.GetString(-1927850076) Then
                DataTools.pcl(15) = 2
            Else
                DataTools.pcl(15) = 1
            End If
            ' Items are built with Str, which puts a leading space before positive numbers, so Val
            ' reads them: the item " 7" gives 7, and text with no leading digits gives 0.
            DataTools.pcl(16) = CInt(Val(FactorComboBox.Text))
            ' This code is set only while the modal multi-filter window is open. ShowDialog blocks
            ' until that window closes, and the code is cleared again right after.
            DataTools.LanguageCodes(12) = StringTable.GetString(-1927850072)
            My.Forms.FormTabTables.ShowDialog()
            ' Progress becomes 3 only once the modal window has closed; loading sets it to 1 and
            ' closing to 0.
            DataTools.Progress = 3
            DataTools.LanguageCodes(12) = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Handles AxisCombo changes and is also called directly by the load and factor handlers; it
    ''' does nothing until loading has finished.
    ''' </summary>
    Private Sub RefreshDisplayState(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxisCombo.SelectedIndexChanged
        If DataTools.blnPreProcessingExit = False Then Exit Sub
        If Me.SecondaryChart.Visible = True Or Me.Chart3D.Visible = True Then
            ' The same table is dropped before each BuildPlot call, so the plot is built after the
            ' previous table is gone; closing drops it again.
            Dim buttonName As String = StringTable.GetString(-1927850051)
            DataTools.DropTable(buttonName)
            BuildPlot()

        End If

    End Sub
    ''' <summary>
    ''' Same steps as RefreshDisplayState but bound to SeriesCombo; load calls this one instead when
    ''' neither final formatting nor association mode is set.
    ''' </summary>
    Private Sub RefreshDisplayStateSecond(ByVal sender As Object, ByVal e As System.EventArgs) Handles SeriesCombo.SelectedIndexChanged
        If DataTools.blnPreProcessingExit = False Then Exit Sub
        If Me.SecondaryChart.Visible = True Or Me.Chart3D.Visible = True Then
            Dim buttonName As String = StringTable.GetString(-1927850051)
            DataTools.DropTable(buttonName)
            BuildPlot()

        End If

    End Sub

    ''' <summary>
    ''' Runs after OnFormClosingReset has dropped the tables; it brings the main window back
    ''' maximized and in the taskbar, and reopens the selection gate.
    ''' </summary>
    Private Sub OnFormClosedRestore(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
        My.Forms.MainForm8.Visible = True
        My.Forms.MainForm8.ShowInTaskbar = True
        My.Forms.MainForm8.WindowState = FormWindowState.Maximized
        DataTools.blnPreProcessingExit = True
    End Sub

    ''' <summary>
    ''' Sets up the whole window on Load; the order of steps matters because several later steps
    ''' overwrite texts or items set by earlier ones.
    ''' </summary>
    Private Sub InitializeView(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DataTools.IsDemoMode = True Then Call DataTools.ApplyTheme(Me, DataTools.ThemeBackColor, DataTools.ThemeForeColor)

        ' A multiline TextBox is not held to a single-line height, and its top is moved to Y 0
        ' while X is kept.
        SearchTextBoxItem.TextBox.Multiline = True
        SearchTextBoxItem.TextBox.Location = New Point(SearchTextBoxItem.TextBox.Location.X, 0)

        Dim appo As String = StringTable.GetString(-1927850163)
        Dim tes As String = String.Empty
        ' LeggiLabel gets the key, the empty tes and a resource location; the search box then
        ' shows tes in upper case, so it stays blank if nothing is written into tes.
        DataTools.LeggiLabel(appo, tes, DataTools.ResourceTempLoc)
        SearchTextBoxItem.TextBox.Text = UCase(tes)

        Dim buttonName As String
        Dim indexVariabile As Short

        DataTools.blnFormattazioneFinale = DataTools.blnFormattazioneFinale

        Me.Icon = My.Forms.MainForm8.Icon

        DataTools.blnFormattazionePronta = True
        ' _defaultMax sets the highest number offered by the three numeric combos and passed later
        ' as pcl(17). Final formatting gives 10, otherwise iWordMassimo; association mode
        ' overrides both with 20, so with both flags set the value is 20.
        If DataTools.blnFormattazioneFinale = True Then
            _defaultMax = 10
        Else
            _defaultMax = DataTools.iWordMassimo
        End If
        If DataTools.blnAssociazioneDocumento = True Then _defaultMax = 20

        ' The gate is closed here so that every SelectedIndexChanged raised while combos are
        ' cleared, filled and given texts below returns at once.
        DataTools.blnPreProcessingExit = False
        DataTools.RunStartupChecks()

        If DataTools.blnFormattazioneFinale = True Then
            Me.Text = DataTools.Messages(1027)
            HintToolTip.SetToolTip(Me.FactorComboBox, DataTools.Messages(243))
            Me.SaveButton.Text = DataTools.Messages(486)
            HintToolTip.SetToolTip(Me.SaveButton, DataTools.Messages(592))
        Else
            Me.Text = DataTools.Messages(1028)
            Me.LegendCombo.Text = DataTools.Messages(1161)
            Me.SaveButton.Text = DataTools.Messages(486)
            HintToolTip.SetToolTip(Me.ChartTypeCombo, DataTools.Messages(1404))

            Me.BothButton.Text = DataTools.Messages(1013)
            HintToolTip.SetToolTip(Me.LegendCombo, DataTools.Messages(1404))
        End If

        ' Association mode replaces the caption chosen above; the non-final title built later
        ' appends to this text, while the final-formatting title replaces it.
        If DataTools.blnAssociazioneDocumento = True Then Me.Text = StringTable.GetString(-1927850160)
        Me.BothButton.Text = DataTools.Messages(1013)
        HintToolTip.SetToolTip(Me.RunButton, DataTools.Messages(1112))
        HintToolTip.SetToolTip(Me.BothButton, DataTools.Messages(1182))

        Me.VTestFrame.Text = DataTools.Messages(49)
        HintToolTip.SetToolTip(Me.ResetButton, DataTools.Messages(185))
        Me.AxisGroup.Text = DataTools.Messages(210)
        Me.SeriesGroup.Text = DataTools.Messages(211)
        Me.StatusLabel.Text = DataTools.Messages(219)
        Me.DisplayGroup.Text = DataTools.Messages(41)
        HintToolTip.SetToolTip(Me.SizeButton, StringTable.GetString(-1927850118) & DataTools.Messages(1478))
        HintToolTip.SetToolTip(Me.LoadButton, DataTools.Messages(891))
        Me.OutputTextBox.Text = UCase(DataTools.myLicense)

        HintToolTip.SetToolTip(Me.AxisCombo, DataTools.Messages(1404))
        HintToolTip.SetToolTip(Me.SeriesCombo, DataTools.Messages(1404))
        HintToolTip.SetToolTip(Me.LabVTestComboBox, DataTools.Messages(1404))
        HintToolTip.SetToolTip(Me.FactorComboBox, DataTools.Messages(1404))
        HintToolTip.SetToolTip(Me.ChartTypeCombo, DataTools.Messages(1404))

        Me.CaptionLabel.Text = DataTools.Messages(323)

        Me.ExportButton.Text = Trim(UCase(DataTools.Messages(32)))
        Me.ClusterSvdButton.Text = Trim(UCase(DataTools.Messages(32)))

        ' These group captions must come after the generic ones set above, which they replace in
        ' association mode.
        If DataTools.blnAssociazioneDocumento = True Then
            Me.AxisGroup.Text = StringTable.GetString(-1927850217)
            Me.SeriesGroup.Text = StringTable.GetString(-1927850214)
        End If
        If DataTools.blnAssociazioneDocumento = False Then
            If DataTools.blnFormattazioneFinale = True Then
                Me.LegendCombo.Items.Clear()
                Me.LegendCombo.Items.Add(DataTools.Messages(672))
                Me.LegendCombo.Items.Add(DataTools.Messages(1247))
                Me.LegendCombo.Items.Add(DataTools.Messages(667))
                Me.LegendCombo.Text = DataTools.Messages(672)

                ' The command text depends on whether LanguageCodes(1) matches one value; in that
                ' case it is built from LanguageCodes(2) and (3). ScalarResult is zeroed before
                ' ReadWord1 and read after it as the result.
                If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927850195) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927850179)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927850877) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927850995) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927850989)
                End If
                DataTools.ScalarResult = 0
                DataTools.ReadWord1(DataTools.CurrentCommand, DataTools.ScalarResult)

                Dim VARORD As Integer = CInt(DataTools.ScalarResult)
                ' Above 250 the legend list is cut to its first item: for a result of 300 only
                ' Messages(672) remains, while 250 keeps all three.
                If VARORD > 250 Then
                    Me.LegendCombo.Items.Clear()
                    Me.LegendCombo.Items.Add(DataTools.Messages(672))
                    Me.LegendCombo.Text = DataTools.Messages(672)
                End If
            End If

            ' Two fixed entries; the second is selected, so pcl(15) defaults to 1 in the factor
            ' handler.
            Me.LabVTestComboBox.Items.Clear()
            Me.LabVTestComboBox.Items.Add(StringTable.GetString(-1927850076))
            Me.LabVTestComboBox.Items.Add(StringTable.GetString(-1927850951))
            Me.LabVTestComboBox.Text = StringTable.GetString(-1927850951)

            Me.ChartTypeCombo.Items.Clear()
            Me.ChartTypeCombo.Items.Add(DataTools.Messages(1495))
            Me.ChartTypeCombo.Items.Add(DataTools.Messages(1496))
            Me.ChartTypeCombo.Text = DataTools.Messages(1495)

        End If
        DataTools.IsBusy = False
        ' The title is built from fixed pieces, the uppercased label Messages(324) and the
        ' LicenseKey, which is also kept in _currentName; in final mode with the LanguageCodes(1)
        ' match it also names LanguageCodes(3).
        If DataTools.blnFormattazioneFinale = True Then
            If DataTools.LanguageCodes(11) = StringTable.GetString(-1927841460) Then
                Me.OutputButton.Text = DataTools.Messages(1435)
            Else
                Me.OutputButton.Text = DataTools.Messages(311)
            End If
            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927850195) Then
                _currentName = DataTools.LicenseKey
                Me.Text = DataTools.Messages(1027) & StringTable.GetString(-1927850547) & UCase(DataTools.Messages(324)) & StringTable.GetString(-1927850543) & UCase(_currentName) & StringTable.GetString(-1927850533)
            Else
                _currentName = DataTools.LicenseKey
                Me.Text = DataTools.Messages(1027) & StringTable.GetString(-1927850547) & UCase(DataTools.Messages(324)) & StringTable.GetString(-1927850543) & UCase(_currentName) & StringTable.GetString(-1927850516) & UCase(DataTools.Messages(979)) & StringTable.GetString(-1927850543) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927850533)
            End If
        Else
            _currentName = DataTools.LicenseKey
            Me.Text = Text & StringTable.GetString(-1927850547) & UCase(DataTools.Messages(324)) & StringTable.GetString(-1927850543) & UCase(_currentName) & StringTable.GetString(-1927850533)
        End If

        ' These three tables are dropped at the start of every load and again on closing.
        buttonName = StringTable.GetString(-1927850512)
        DataTools.DropTable(buttonName)

        buttonName = StringTable.GetString(-1927850622)
        DataTools.DropTable(buttonName)

        buttonName = StringTable.GetString(-1927850594)
        DataTools.DropTable(buttonName)

        Me.BothButton.Visible = True
        ' All three chart controls start hidden, so the refresh calls at the end of loading
        ' rebuild only if something run in between shows SecondaryChart or Chart3D.
        Me.SecondaryChart.Visible = False
        Me.Chart3D.Visible = False
        Me.Chart.Visible = False

        Me.DisplayGroup.Visible = True
        Me.VTestFrame.Visible = True
        Me.AxisGroup.Visible = True
        Me.SeriesGroup.Visible = True
        Me.AxisCombo.Visible = True
        Me.SeriesCombo.Visible = True
        Me.SaveButton.Visible = True
        Me.FactorComboBox.Visible = True
        Me.ChartTypeCombo.Enabled = True

        ' The extra legend entry needs final formatting, the worksheet's presence and a match on
        ' LanguageCodes(11). It survives to the end only outside association mode, because the
        ' association branch below clears the legend while the final branch there leaves it alone.
        If DataTools.blnFormattazioneFinale = True Then
            indexVariabile = 0
            buttonName = StringTable.GetString(-1927840208)
            If DataTools.WorksheetExists(buttonName) = True Then indexVariabile = 1
            If (DataTools.LanguageCodes(11) = StringTable.GetString(-1927841460) _
            And indexVariabile = 1) Then
                Me.LegendCombo.Items.Add(UCase(DataTools.Messages(1360)))
                Me.LegendCombo.Text = DataTools.Messages(672)
            End If

        End If
        Me.NotesBox.Visible = False

        ' StatusLabel is hidden and shown again here and further down; the last setting below
        ' decides what the user sees, and every branch there makes it visible.
        Me.StatusLabel.Visible = False
        If DataTools.blnFormattazioneFinale = True Then
            Me.StatusLabel.Text = DataTools.Messages(1440)
            Me.StatusLabel.Visible = True
        Else
            Me.LegendCombo.Visible = True
            Me.ChartTypeCombo.Visible = True
        End If
        Me.BothButton.Visible = True
        Me.DisplayGroup.Visible = True
        Me.VTestFrame.Visible = True
        Me.AxisGroup.Visible = True
        Me.SeriesGroup.Visible = True
        Me.AxisCombo.Visible = True
        Me.SeriesCombo.Visible = True
        Me.SaveButton.Visible = True

        Cursor.Current = Cursors.Default

        ' The combos are cleared first so a repeated load does not duplicate items.
        Me.AxisCombo.Items.Clear()
        Me.SeriesCombo.Items.Clear()
        Me.FactorComboBox.Items.Clear()

        If DataTools.blnAssociazioneDocumento = False Then
            ' Outside association mode each combo lists 1 to _defaultMax; with _defaultMax 10 that
            ' is " 1" to " 10", ten items each.
            For _rowIndex = 1 To _defaultMax
                Me.AxisCombo.Items.Add(Str(_rowIndex))
                Me.SeriesCombo.Items.Add(Str(_rowIndex))
                Me.FactorComboBox.Items.Add(Str(_rowIndex))
            Next _rowIndex
            Me.AxisCombo.Text = StringTable.GetString(-1927850582)
            Me.SeriesCombo.Text = StringTable.GetString(-1927850574)
            Me.FactorComboBox.Text = StringTable.GetString(-1927850582)
            Me.FactorComboBox.Visible = True
        Else
            ' In association mode the lists start at 2; with _defaultMax 20 each combo holds 19
            ' items. FactorComboBox gets no text here and is hidden below.
            For _rowIndex = 2 To _defaultMax
                Me.AxisCombo.Items.Add(Str(_rowIndex))
                Me.SeriesCombo.Items.Add(Str(_rowIndex))
                Me.FactorComboBox.Items.Add(Str(_rowIndex))
            Next _rowIndex
            Me.AxisCombo.Text = StringTable.GetString(-1927850574)
            Me.SeriesCombo.Text = StringTable.GetString(-1927850566)
        End If

        My.Forms.ChartForm2.Close()
        Me.StatusLabel.Visible = False

        ' Progress 1 marks a finished load; opening the gate here means the explicit refresh calls
        ' below are no longer ignored.
        DataTools.Progress = 1
        DataTools.blnPreProcessingExit = True
        My.Forms.MainForm8.WindowState = FormWindowState.Minimized

        Me.Visible = True
        Me.WindowState = FormWindowState.Maximized
        ' Threshold checks run only outside association mode, before the mode-specific refresh.
        If DataTools.blnAssociazioneDocumento = False Then ReportExporter.RunThresholdChecks()

        If DataTools.blnAssociazioneDocumento = False Then
            ' Final formatting gives the form and both panels one background colour, sets
            ' LanguageCodes(7), then redraws through the axis handler.
            If DataTools.blnFormattazioneFinale = True Then
                My.Forms.ChartForm2.BackColor = ColorTranslator.FromOle(15130800)
                My.Forms.ChartForm2.MainPanel.BackColor = ColorTranslator.FromOle(15130800)
                My.Forms.ChartForm2.ToolbarPanel.BackColor = ColorTranslator.FromOle(15130800)
                DataTools.LanguageCodes(7) = StringTable.GetString(-1927844009)
                RefreshDisplayState(Me, New EventArgs)
                Me.StatusLabel.Text = DataTools.Messages(1440)
                Me.StatusLabel.Visible = True

            Else
                ' Non-final mode rebuilds the legend with four entries, defaulting to
                ' Messages(1149), replacing the list set earlier.
                Me.LegendCombo.Items.Clear()
                Me.LegendCombo.Items.Add(DataTools.Messages(1149))
                Me.LegendCombo.Items.Add(DataTools.Messages(1247))
                Me.LegendCombo.Items.Add(DataTools.Messages(672))
                Me.LegendCombo.Items.Add(DataTools.Messages(667))
                Me.LegendCombo.Text = DataTools.Messages(1149)

                My.Forms.ChartForm2.BackColor = ColorTranslator.FromOle(13434879)
                My.Forms.ChartForm2.MainPanel.BackColor = ColorTranslator.FromOle(13434879)
                My.Forms.ChartForm2.ToolbarPanel.BackColor = ColorTranslator.FromOle(13434879)

                Me.StatusLabel.Text = DataTools.Messages(1440)
                Me.StatusLabel.Visible = True
                ' Refresh paints the status text right away, before the series handler may start a
                ' rebuild.
                Me.StatusLabel.Refresh()
                RefreshDisplayStateSecond(Me, New EventArgs)
            End If

        Else
            ' Association mode hides the V-test frame, the export button and the LabVTest and
            ' factor combos, and cuts the legend and chart-type combos to one entry each.
            Me.DataGroup.Text = DataTools.Messages(49)
            Me.ClearButton.Text = DataTools.Messages(672)
            Me.ShowAllButton.Text = DataTools.Messages(218)
            ' The remove button's caption depends on UseLegacyConfig; the button may still be
            ' disabled just below.
            If DataTools.UseLegacyConfig = True Then
                Me.RemoveButton.Text = DataTools.Messages(1360)
            Else
                Me.RemoveButton.Text = DataTools.Messages(316)
            End If
            Me.ItemMenu.Items.Item(0).Text = DataTools.Messages(1737)
            Me.ItemMenu.Items.Item(1).Text = DataTools.Messages(1736)

            Me.VTestFrame.Visible = False
            Me.ExportButton.Visible = False

            Me.ClearButton.Visible = True
            Me.ShowAllButton.Visible = True

            Me.LabVTestComboBox.Visible = False
            Me.FactorComboBox.Visible = False

            Me.ClearButton.Visible = True
            Me.RemoveButton.Visible = True

            My.Forms.ChartForm2.BackColor = ColorTranslator.FromOle(15130800)
            My.Forms.ChartForm2.MainPanel.BackColor = ColorTranslator.FromOle(15130800)
            My.Forms.ChartForm2.ToolbarPanel.BackColor = ColorTranslator.FromOle(15130800)

            DataTools.LanguageCodes(7) = StringTable.GetString(-1927844009)
            Me.LegendCombo.Items.Clear()
            Me.LegendCombo.Items.Add(DataTools.Messages(672))
            Me.LegendCombo.Text = DataTools.Messages(672)

            Me.ChartTypeCombo.Items.Clear()
            Me.ChartTypeCombo.Items.Add(DataTools.Messages(1495))
            Me.ChartTypeCombo.Text = DataTools.Messages(1495)
            Me.StatusLabel.Text = DataTools.Messages(1440)
            Me.StatusLabel.Visible = True
        End If

        ' In every mode blncorpoinglese disables the remove button after its caption is set.
        If DataTools.blncorpoinglese = True Then
            Me.RemoveButton.Enabled = False
        End If
        WindowState = FormWindowState.Maximized

        ' The warning is called last, once every control is in its final state.
        AvvertimentoClusterLingue(Me, New EventArgs)

    End Sub

    ''' <summary>
    ''' The cluster-language warning called at the end of loading. The first commit keeps none of
    ''' its texts, tables or conditions, so it has nothing to show.
    ''' </summary>
    Private Sub AvvertimentoClusterLingue(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Runs before OnFormClosedRestore; it clears the map and progress state and drops the working
    ''' tables, including the plot table rebuilt by the refresh handlers and the three dropped on
    ''' load.
    ''' </summary>
    Private Sub OnFormClosingReset(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        DataTools.blnMappaAttiva = False
        DataTools.Progress = 0
        My.Forms.ChartForm2.BottomPanel.Visible = False

        Dim buttonName As String = StringTable.GetString(-1927850686)
        DataTools.DropTable(buttonName)

        buttonName = StringTable.GetString(-1927850665)
        DataTools.DropTable(buttonName)

        buttonName = StringTable.GetString(-1927850656)

        DataTools.DropTable(buttonName)

        buttonName = StringTable.GetString(-1927850051)
        DataTools.DropTable(buttonName)

        buttonName = StringTable.GetString(-1927850512)
        DataTools.DropTable(buttonName)

        buttonName = StringTable.GetString(-1927850622)
        DataTools.DropTable(buttonName)

        buttonName = StringTable.GetString(-1927850594)
        DataTools.DropTable(buttonName)

        ' This is the worksheet whose presence decides the extra legend entry on load.
        buttonName = StringTable.GetString(-1927840208)
        DataTools.DropTable(buttonName)

        buttonName = StringTable.GetString(-1927850638)
        DataTools.DropTable(buttonName)

        buttonName = StringTable.GetString(-1927850739)
        DataTools.DropTable(buttonName)

        ' Association mode has extra tables, among them the worksheet checked in the factor
        ' handler, and also resets the rank and completion state.
        If DataTools.blnAssociazioneDocumento = True Then
            buttonName = StringTable.GetString(-1927843725)
            DataTools.DropTable(buttonName)
            buttonName = StringTable.GetString(-1927842126)
            DataTools.DropTable(buttonName)

            buttonName = StringTable.GetString(-1927842190)
            DataTools.DropTable(buttonName)

            buttonName = StringTable.GetString(-1927850723)

            DataTools.DropTable(buttonName)

            buttonName = StringTable.GetString(-1927850710)

            DataTools.DropTable(buttonName)

            buttonName = StringTable.GetString(-1927849265)

            DataTools.DropTable(buttonName)

            buttonName = StringTable.GetString(-1927849243)

            DataTools.DropTable(buttonName)

            buttonName = StringTable.GetString(-1927849225)

            DataTools.DropTable(buttonName)

            buttonName = StringTable.GetString(-1927849343)

            DataTools.DropTable(buttonName)

            buttonName = StringTable.GetString(-1927850739)

            DataTools.DropTable(buttonName)

            buttonName = StringTable.GetString(-1927849313)

            DataTools.DropTable(buttonName)

            buttonName = StringTable.GetString(-1927849292)

            DataTools.DropTable(buttonName)

            DataTools.blnAssociazioneDocumento = False
            DataTools.Index_Rank = 0
            DataTools.Completed = False
        End If

        ' The flag is cleared on every close, so the next load starts outside association mode
        ' unless it is set again first.
        DataTools.blnAssociazioneDocumento = False

    End Sub

End Class
