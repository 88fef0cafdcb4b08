Partial Friend NotInheritable Class AnalysisForm
    Inherits System.Windows.Forms.Form

    Private Sub ApplyLayout(e As Object, [as] As EventArgs) Handles Me.Resize

        If DataTools.AutoStart Then
            If Me.Width > 500 And Me.Width < 1300 Then
                GetToolStripButton1.Height = 20
                GetToolStripTextBox1.TextBox.Text = String.Empty
                GetToolStripButton1.Visible = False
            End If
        End If

        OptionsPanel.Top = GetToolStrip1.Height + 10
        LeftPanel.Top = GetToolStrip1.Height + 10
        BottomPanel.Top = GetToolStrip1.Height + 10

        If My.Forms.FormTabTables.Visible Then Exit Sub

        If Width > 350 Then
            LeftPanel.Width = Me.Width - 293
            SecondChartControl.Width = LeftPanel.Width
            ChartControl.Width = LeftPanel.Width
            ChartControl3D.Width = LeftPanel.Width
            NotesTextBox.Width = LeftPanel.Width
            PathTextBox.Width = Me.Width
        End If

        If Me.Height > 120 Then

            LeftPanel.Height = Me.Height - 91.5 - GetToolStrip1.Height

            SecondChartControl.Height = LeftPanel.Height
            ChartControl.Height = LeftPanel.Height
            ChartControl3D.Height = LeftPanel.Height
            PathTextBox.Top = Me.Height - 24

            NotesTextBox.Height = LeftPanel.Height
        End If


        PathTextBox.Text = UCase(DataTools.ResultPath)
        PathTextBox.Top = LeftPanel.Top + LeftPanel.Height + 12
        PathTextBox.Left = 0
        PathTextBox.Width = Me.Width
        RightPanel.Top = PathTextBox.Top - 40
        PathTextBox.Visible = True

        If DataTools.DisplayMode = 2 Then
            BottomPanel.Top = OptionsPanel.Top
            BottomPanel.Left = OptionsPanel.Left
            OptionsPanel.Visible = False
            BottomPanel.Visible = True
        Else
            OptionsPanel.Visible = True
            BottomPanel.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Evita che l'utente possa scrollare
    ''' </summary>
    Private Sub SuppressMouseWheel(e As Object, [as] As System.Windows.Forms.MouseEventArgs) Handles ThemeComboBox.MouseWheel, ChartTypeComboBox.MouseWheel, LegendComboBox.MouseWheel, AxisComboBox.MouseWheel, SeriesComboBox.MouseWheel, PaletteComboBox.MouseWheel, MarkerComboBox.MouseWheel, LineStyleComboBox.MouseWheel

        ' Mono passes a plain MouseEventArgs, which has nothing to mark.
        If TypeOf [as] Is HandledMouseEventArgs Then DirectCast([as], HandledMouseEventArgs).Handled = True

    End Sub

    '                                  CODE 10 - CREATE THE LISTBOX WITH ALL ACTIVE VARIABLES 
    '                                  ________________________________________________________
    Private Sub RefreshResults(e As Object, [as] As EventArgs) Handles Me.Load

        If DataTools.AutoStart = False Or DataTools.DisplayMode = 2 Then Exit Sub

        ItemsListView.Enabled = True

        DataTools.ImportCode = 0
        My.Forms.ProgressForm.Text = DataTools.Messages(1029)
        My.Forms.ProgressForm.TextLine2.Visible = False
        My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(424)
        My.Forms.ProgressForm.TextLine1.Visible = True
        My.Forms.ProgressForm.OkChoice.Visible = False
        My.Forms.ProgressForm.Choice1.Visible = False
        My.Forms.ProgressForm.Choice2.Visible = False
        My.Forms.ProgressForm.Choice3.Visible = False
        My.Forms.ProgressForm.TextLine3.Visible = False
        My.Forms.ProgressForm.BusyBar.Visible = True
        My.Forms.ProgressForm.Show()
        My.Forms.ProgressForm.Refresh()
        Cursor.Current = Cursors.WaitCursor

        NotesTextBox.Visible = False
        NotesTextBox.Text = String.Empty
        NotesTextBox.BackColor = System.Drawing.ColorTranslator.FromOle(13434879)
        DataTools.ChartIndex = 0

        DrawButton.Enabled = False
        LineStyleComboBox.Enabled = False
        MarkerComboBox.Enabled = False
        SecondChartControl.Visible = False
        ChartControl.Visible = False
        ChartControl3D.Visible = False
        AxisComboBox.Enabled = False
        SeriesComboBox.Enabled = False
        LegendComboBox.Enabled = False
        ScaleComboBox.Enabled = False
        CloseButton.Enabled = False
        FilterButton.Enabled = False
        ResetButton.Visible = True

        ResetButton.Enabled = False
        GetAnalisi1Button.Enabled = False
        PaletteComboBox.Enabled = False
        StatusLabel.Text = ThemeComboBox.Text
        DataTools.LanguageCodes(11) = ThemeComboBox.Text

        Dim filePath As String = StringTable.GetString(-1927850512)
        DataTools.DropTable(filePath)

        filePath = StringTable.GetString(-1927850622)
        DataTools.DropTable(filePath)

        filePath = StringTable.GetString(-1927850594)
        DataTools.DropTable(filePath)

        ItemsListView.Items.Clear()
        ItemsListView.Columns.Clear()

        If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927999265) Then

            DataTools.CurrentCommand = StringTable.GetString(-1927982769) & ThemeComboBox.Text & StringTable.GetString(-1927997547) & ThemeComboBox.Text & StringTable.GetString(-1927997512) & ThemeComboBox.Text & StringTable.GetString(-1927861904)

            ItemsListView.Items.Clear()

            ItemsListView.Refresh()

            ItemsListView.Columns.Clear()

            Dim uc As New ListViewHelper
            uc.LoadTableIntoListView(ItemsListView, DataTools.CurrentCommand, String.Empty)

            Dim m As Integer

            For m = 0 To ItemsListView.Columns.Count - 1
                ItemsListView.Columns(m).Width = 120
            Next m

            For _rowIndex = 0 To ItemsListView.Items.Count - 1

                ItemsListView.Items(_rowIndex).Checked = True

            Next _rowIndex

            Dim ss As New ColumnHeader

            ss.Text = Strings.Left(DataTools.Messages(980), Len(DataTools.Messages(980)) - 2)
            ItemsListView.Columns.Item(0).Text = ss.Text

            ItemsListView.Enabled = True

        Else

            filePath = StringTable.GetString(-1927869218)
            DataTools.DropTable(filePath)

            DataTools.CurrentCommand = StringTable.GetString(-1927997798) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927997875) & DataTools.LanguageCodes(2) & StringTable.GetString(-1927850995) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927843274)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1927982769) & StatusLabel.Text & StringTable.GetString(-1927997603) & StatusLabel.Text & StringTable.GetString(-1927861904)

            ItemsListView.Items.Clear()

            ItemsListView.Refresh()

            ItemsListView.Columns.Clear()

            Dim uc As New ListViewHelper
            uc.LoadTableIntoListView(ItemsListView, DataTools.CurrentCommand, String.Empty)

            Dim m As Integer

            For m = 0 To ItemsListView.Columns.Count - 1
                ItemsListView.Columns(m).Width = 120
            Next m

            For _rowIndex = 0 To ItemsListView.Items.Count - 1
                ItemsListView.Items(_rowIndex).Checked = True
            Next _rowIndex

            Dim ss As New ColumnHeader

            ss.Text = Strings.Left(DataTools.Messages(980), Len(DataTools.Messages(980)) - 2)
            ItemsListView.Columns.Item(0).Text = ss.Text

        End If


        If WindowState = FormWindowState.Minimized Then DataTools.AutoStart = False

        LoadReportData()

        DataTools.RunState = 0

        My.Forms.ProgressForm.Close()
        Cursor.Current = Cursors.Default

        DataTools.Progress = 3

        GetChiButton.Enabled = False
        GetVtestButton.Enabled = False
        _isBusy = False

        If DataTools.AutoStart And DataGrid.Columns.Count < 25 Then
            Dim cellArgs As New DataGridViewCellEventArgs(0, 0)
            OnDataGridCellClicked(Me, cellArgs)
        End If

    End Sub

End Class
