' Prepares the table window when it loads: it sizes and scales the form to the primary screen,
' derives a set of width breakpoints from the tab control, then branches on the mode code in
' DataTools.LanguageCodes(12). Each branch chooses which toolbar buttons and tab pages show, sets
' the title and captions, and calls one grid loader. Database work goes through DataTools: the
' command text is put in DataTools.CurrentCommand and numbers come back in shared result fields,
' so each command must be assigned just before its Execute call. After the branch, grid widths are
' set from the breakpoints for the same mode code and the toolbar hint is filled in.
' ApplyStateSettings is a helper used by two of the modes.
Namespace GalleFen
    Partial Class FormTabTables
        Inherits Form

        ''' <summary>
        ''' Order matters here: the theme and the mode-based widening run before FormScaler, so
        ''' scaling works on the enlarged sizes, and the breakpoints are computed only after
        ''' scaling, from the final tab control width.
        ''' </summary>
        Private Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

            If DataTools.IsDemoMode Then DataTools.ApplyTheme(Me, DataTools.DemoBackColor, DataTools.DemoForeColor)

            ' The tab control starts directly under the first tool strip; its height is set at the
            ' end of this method from both tool strips.
            GetTabControl1().Top = GetToolStrip1().Height
            Icon = My.Forms.MainForm8.Icon
            Me.BackColor = ColorTranslator.FromOle(RGB(236, 233, 216))
            ' This is the same mode code as one of the Select cases below. For it, the form grows
            ' by 28%, the tab control by 32% and the second grid by 20%, e.g. a form width of 800
            ' becomes 800 + 800*28/100 = 1024.
            If DataTools.LanguageCodes(12) = StringTable.GetString(-1927992223) Then
                Me.Width = CInt(Me.Width + Me.Width * 28 / 100)
                GetTabControl1().Width = CInt(GetTabControl1().Width + GetTabControl1().Width * 32 / 100)
                GetDataGridView2().Width = CInt(GetDataGridView2().Width + GetDataGridView2().Width * 20 / 100)
            End If

            ' Place the form in the center and set the dimensions
            ' ---------------------------------------------------
            Dim ri As Rectangle
            Dim li As Integer
            Dim co As Integer
            ' The screen width goes to li and the height to co, and ScaleControls receives them in
            ' that order: height first, then width.
            ri = Screen.PrimaryScreen.Bounds
            li = ri.Width
            ri = Screen.PrimaryScreen.Bounds
            co = ri.Height
            Dim CenteraForm As New FormScaler
            CenteraForm.ScaleControls(Me, co, li)

            ' Index 0 is never assigned here, so the breakpoints use 1 to 10, each a fixed
            ' percentage of the tab control width. With a width of 900, index 1 = CInt(389.97) =
            ' 390, index 5 = CInt(443.97) = 444 and index 10 = CInt(788.13) = 788. The field
            ' _rowIndex is the loop counter here and in the Combo1 loops below. Each pass writes
            ' the same values.
            ReDim LayoutOffsets(10)
            For _rowIndex = 1 To 10
                LayoutOffsets(1) = CInt(GetTabControl1().Width * 43.33 / 100)
                LayoutOffsets(2) = CInt(GetTabControl1().Width * 46.66 / 100)
                LayoutOffsets(3) = CInt(GetTabControl1().Width * 47.5 / 100)
                LayoutOffsets(4) = CInt(GetTabControl1().Width * 48.33 / 100)
                LayoutOffsets(5) = CInt(GetTabControl1().Width * 49.33 / 100)
                LayoutOffsets(6) = CInt(GetTabControl1().Width * 53.33 / 100)
                LayoutOffsets(7) = CInt(GetTabControl1().Width * 56.66 / 100)
                LayoutOffsets(8) = CInt(GetTabControl1().Width * 66.66 / 100)
                LayoutOffsets(9) = CInt(GetTabControl1().Width * 83.33 / 100)
                LayoutOffsets(10) = CInt(GetTabControl1().Width * 87.57 / 100)
            Next

            ' Tooltips are set for every mode; the Select below only decides which of these
            ' buttons are visible.
            GetTastoTesto().ToolTipText = DataTools.Messages(185)
            GetTastoSalva().ToolTipText = DataTools.Messages(891)
            GetCmdHtml().ToolTipText = StringTable.GetString(-1928248441)
            GetWTree().ToolTipText = StringTable.GetString(-1928248430)

            ' Each case first sets the visibility of WTree, TastoSalva, TastoTesto, CmdHtml and
            ' LabStrip; the later grid sizing checks the same mode code again. If no case matches,
            ' those controls keep their designer state.
            Select Case DataTools.LanguageCodes(12)
                Case StringTable.GetString(-1927824893)
                    GetWTree().Visible = False
                    GetTastoSalva().Visible = True
                    GetTastoTesto().Visible = True
                    GetCmdHtml().Visible = False
                    GetLabStrip().Visible = False
                    GetTabControl1().TabPages(0).Text = UCase(DataTools.LanguageCodes(4))
                    ' Only the first tab page stays in this mode, so the form is also made 3%
                    ' shorter.
                    GetTabControl1().Controls.Remove(GetTabPage2())
                    GetTabControl1().Controls.Remove(GetTabPage3())
                    Me.Height = CInt(Me.Height - Me.Height * 3 / 100)
                    ' The wait cursor covers the database calls below and is restored once the
                    ' grid is loaded.
                    Cursor.Current = Cursors.WaitCursor

                    _labelText = DataTools.LanguageCodes(4)

                    ' The result field is set to 0 before the call, so it still reads 0 if the
                    ' call does not write it. The value ends up in _firstValue.
                    DataTools.CurrentCommand = StringTable.GetString(-1928248400)
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                    _firstValue = CInt(DataTools.ScalarResult)

                    ' _columnCount comes from one of three commands chosen by LanguageCodes(1) and
                    ' (2); LanguageCodes(3), and in the second case (2), are concatenated into the
                    ' command text.
                    If DataTools.LanguageCodes(1) = StringTable.GetString(-1927866583) Then
                        If DataTools.LanguageCodes(2) = StringTable.GetString(-1927843111) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1928248493) & DataTools.LanguageCodes(3) & StringTable.GetString(-1927866227)
                            DataTools.CountResult = 0
                            DataTools.ExecuteCount(DataTools.CurrentCommand, DataTools.CountResult)
                            _columnCount = CInt(DataTools.CountResult)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1928248551) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1928249179)
                            DataTools.CountResult = 0
                            DataTools.ExecuteLookup(DataTools.CurrentCommand, DataTools.CountResult)
                            _columnCount = CInt(DataTools.CountResult)
                        End If
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1928249176)
                        DataTools.CountResult = 0
                        DataTools.ExecuteLookup(DataTools.CurrentCommand, DataTools.CountResult)
                        _columnCount = CInt(DataTools.CountResult)
                    End If
                    ' When option flag 49 is set, this result replaces whichever count was taken
                    ' above.
                    If DataTools.OptionFlags(49) <> 0 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1928249248)
                        DataTools.CountResult = 0
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.CountResult)
                        _columnCount = CInt(DataTools.CountResult)
                    End If

                    Text = StringTable.GetString(-1928249335) & UCase(_labelText) & StringTable.GetString(-1927825932)
                    ' ApplyStateSettings reads the same mode code, so here it runs its first case:
                    ' it caps and runs the sheet commands, then loads the result grid.
                    ApplyStateSettings()
                    GetTastoSalva().Visible = True
                    ' TablesReady is set only after the grid has been loaded.
                    DataTools.TablesReady = True
                    Cursor.Current = Cursors.Default

                Case StringTable.GetString(-1927851933)
                    GetWTree().Visible = False
                    GetTastoSalva().Visible = True
                    GetTastoTesto().Visible = True
                    GetCmdHtml().Visible = True
                    GetLabStrip().Visible = False
                    If DataTools.CorpusMode = 1 Then
                        Text = DataTools.Messages(1082) & StringTable.GetString(-1928249308)
                    Else
                        Text = DataTools.Messages(1082) & StringTable.GetString(-1928249295)
                    End If
                    Combo1.Items.Clear()
                    ' Str puts a leading space before positive numbers, so the items read " 1", "
                    ' 2" and so on. Combo1.Text is formatted the same way so it matches an item.
                    For _rowIndex = 1 To DataTools.ContextCount
                        Combo1.Items.Add(Str(_rowIndex))
                    Next
                    Combo1.Text = Str(DataTools.IntSettings(16))
                    GetTabControl1().TabPages(1).Text = UCase(DataTools.Messages(1479))
                    GetTabControl1().TabPages(2).Text = DataTools.Messages(807)
                    ' Page 0 is removed after pages 1 and 2 are titled, so those pages become
                    ' indexes 0 and 1, and SelectedIndex 1 then points to the page that was at
                    ' index 2.
                    GetTabControl1().TabPages.Remove(GetTabControl1().TabPages(0))
                    GetTabControl1().Visible = True
                    If DataTools.AnalysisOptions(5) = StringTable.GetString(-1927984626) Then
                        GetTabControl1().SelectedIndex = 1
                    Else
                        GetTabControl1().SelectedIndex = 0
                    End If
                    Combo1.Visible = True
                    CaptionText = DataTools.Messages(264)
                    Istruisci.ForeColor = Color.Blue
                    Combo1.Visible = True
                    Istruisci2.Refresh()
                    _captionText2 = UCase(DataTools.Messages(246))
                    Istruisci.ForeColor = Color.Blue
                    Information1.ForeColor = Color.Blue
                    If DataTools.AnalysisOptions(5) = StringTable.GetString(-1927984626) Then
                        LoadDetailGrid()
                    Else
                        BindResults()
                    End If

                    ' Under the same AnalysisOptions(5) test that chose LoadDetailGrid, the
                    ' captions are replaced and Combo1 is hidden again.
                    If DataTools.AnalysisOptions(5) = StringTable.GetString(-1927984626) Then
                        _captionText = UCase(DataTools.Messages(1480)) & StringTable.GetString(-1928248894)
                        _captionText2 = DataTools.Messages(1446) & StringTable.GetString(-1928170730) & DataTools.Messages(946)
                        Istruisci2.ForeColor = Color.Blue
                        Information1.ForeColor = Color.Blue
                        Combo1.Visible = False
                    End If

                Case StringTable.GetString(-1927821383)
                    GetWTree().Visible = False
                    GetTastoSalva().Visible = True
                    GetTastoTesto().Visible = True
                    GetCmdHtml().Visible = False
                    GetLabStrip().Visible = False
                    Me.Text = StringTable.GetString(-1928248878) & DataTools.AnalysisOptions(1) & StringTable.GetString(-1928248856) & DataTools.AnalysisOptions(2) & StringTable.GetString(-1927838482)
                    ' Here ApplyStateSettings takes its second case: it loads the result grid and
                    ' resets DataTools.CurrentPage.
                    ApplyStateSettings()
                    Cursor.Current = Cursors.Default
                    GetTastoSalva().Enabled = True
                    GetTabControl1().Visible = True
                    GetTabControl1().TabPages(0).Text = DataTools.Messages(590)
                    GetTabControl1().TabPages(1).Text = DataTools.Messages(367)
                    GetTabControl1().SelectedIndex = 0
                    ' The count check keeps the removal from failing when the third page is
                    ' already gone.
                    If GetTabControl1().TabPages.Count = 3 Then
                        GetTabControl1().TabPages.Remove(GetTabControl1().TabPages(2))
                    End If

                Case StringTable.GetString(-1928055699)
                    GetWTree().Visible = False
                    GetTastoSalva().Visible = True
                    GetTastoTesto().Visible = True
                    GetCmdHtml().Visible = True
                    GetLabStrip().Visible = False
                    If DataTools.AnalysisOptions(5) = StringTable.GetString(-1928055718) Then
                        Text = DataTools.Messages(1081)
                    Else
                        Text = DataTools.Messages(1080)
                    End If
                    Combo1.Items.Clear()
                    For _rowIndex = 1 To DataTools.IntSettings(17)
                        Combo1.Items.Add(Str(_rowIndex))
                    Next
                    Combo1.Text = Str(DataTools.IntSettings(16))
                    GetCmdHtml().Visible = True
                    Combo1.Visible = True
                    CaptionText = DataTools.Messages(264)
                    Istruisci.ForeColor = Color.Blue
                    Combo1.Visible = True
                    Istruisci2.Refresh()
                    Istruisci2.Refresh()
                    GetTabControl1().TabPages(0).Text = UCase(DataTools.Messages(1479))
                    GetTabControl1().TabPages(1).Text = DataTools.Messages(807)
                    GetTabControl1().SelectedIndex = 0
                    ' Under the legacy setting a third page is needed: TabPage3 is added back if
                    ' only two pages remain, then titled. Otherwise any third page is removed.
                    If DataTools.UseLegacyConfig Then
                        If GetTabControl1().TabPages.Count = 2 Then
                            GetTabControl1().TabPages.Add(GetTabPage3())
                        End If
                        GetTabControl1().TabPages(2).Text = DataTools.Messages(1360)
                    ElseIf GetTabControl1().TabPages.Count = 3 Then
                        GetTabControl1().TabPages.Remove(GetTabControl1().TabPages(2))
                    End If
                    ' Later assignments win. IntSettings(9) = 2 selects page 1 even when
                    ' AnalysisOptions(6) matched, and IntSettings(9) = 3 selects page 2.
                    If DataTools.AnalysisOptions(6) = StringTable.GetString(-1928055718) Then
                        GetTabControl1().SelectedIndex = 2
                    End If
                    If DataTools.IntSettings(9) = 2 Then
                        GetTabControl1().SelectedIndex = 1
                    End If
                    If DataTools.IntSettings(9) = 3 Then
                        GetTabControl1().SelectedIndex = 2
                    End If
                    ' Setting 2 loads only the detail grid. Any other value loads LoadResultGrid2,
                    ' and the frequency grid is loaded first when the setting is 3 and
                    ' AnalysisOptions(6) matches.
                    If DataTools.IntSettings(9) = 2 Then
                        LoadDetailGrid()
                    Else
                        If DataTools.IntSettings(9) = 3 And DataTools.AnalysisOptions(6) = StringTable.GetString(-1928055718) Then
                            LoadFrequencyGrid()
                        End If
                        LoadResultGrid2()
                    End If

                Case StringTable.GetString(-1927850072)
                    GetWTree().Visible = False
                    GetTastoSalva().Visible = True
                    GetTastoTesto().Visible = True
                    GetCmdHtml().Visible = False
                    ' This is the only branch that shows LabStrip.
                    GetLabStrip().Visible = True
                    If DataTools.IsSubsetMode Then
                        Text = DataTools.Messages(1027)
                    Else
                        Text = DataTools.Messages(1028)
                    End If
                    Combo1.Items.Clear()
                    ' In group mode 1 the selector offers only 1 and 2. Otherwise it offers 1 up
                    ' to IntSettings(17).
                    If DataTools.GroupMode = 1 Then
                        For _rowIndex = 1 To 2
                            Combo1.Items.Add(Str(_rowIndex))
                        Next
                        Combo1.Text = Str(DataTools.IntSettings(16))
                    Else
                        For _rowIndex = 1 To DataTools.IntSettings(17)
                            Combo1.Items.Add(Str(_rowIndex))
                        Next
                        Combo1.Text = Str(DataTools.IntSettings(16))
                    End If
                    PopulateTables()

                Case StringTable.GetString(-1927992223)
                    GetWTree().Visible = False
                    GetTastoSalva().Visible = True
                    GetTastoTesto().Visible = True
                    GetCmdHtml().Visible = False
                    GetLabStrip().Visible = False
                    ' Removing page 0 shifts the remaining pages down, so index 2 here is the
                    ' third of the pages that remain.
                    GetTabControl1().TabPages.Remove(GetTabControl1().TabPages(0))
                    GetTabControl1().SelectedIndex = 2
                    LoadTables()

                Case StringTable.GetString(-1927824879)
                    ' This is the only branch that makes WTree visible.
                    GetWTree().Visible = True
                    GetTastoSalva().Visible = True
                    GetTastoTesto().Visible = True
                    GetCmdHtml().Visible = False
                    GetLabStrip().Visible = False
                    Text = DataTools.Messages(1030)
                    GetTabControl1().TabPages(0).Text = DataTools.Messages(968)
                    GetTabControl1().TabPages(1).Text = DataTools.Messages(1016) & StringTable.GetString(-1928248833)
                    GetTabControl1().TabPages(2).Text = DataTools.Messages(1116)
                    GetTabControl1().SelectedIndex = 1
                    LoadCorrectionGrid()

                Case StringTable.GetString(-1927912075)
                    GetWTree().Visible = False
                    GetTastoSalva().Visible = True
                    GetTastoTesto().Visible = True
                    GetCmdHtml().Visible = False
                    GetLabStrip().Visible = False
                    Text = DataTools.Messages(1410)
                    DefineTextColumns()
                    CaptionText = StringTable.GetString(-1928248952) & DataTools.AnalysisOptions(5) & StringTable.GetString(-1928248930) & DataTools.Messages(800)
                    _captionText = DataTools.Messages(379)
                    Istruisci2.ForeColor = Color.Blue
                    Istruisci.ForeColor = Color.Blue
                    ' The second instruction label is placed 30 pixels below the first.
                    Istruisci2.Top = Istruisci.Top + 30

            End Select
            ' RefreshDisplay runs after the branch has set the captions and loaded the grids.
            RefreshDisplay()
            WindowState = FormWindowState.Normal
            Me.BringToFront()
            Me.Hide()
            Me.Visible = True

            ' Whenever this check applies, the next check also applies and sets the width again,
            ' so those modes end with LayoutOffsets(5). The mode excluded only here, not below,
            ' gets its width from the next check alone.
            If GetDataGridView2().Visible And DataTools.LanguageCodes(12) <> StringTable.GetString(-1927850072) And DataTools.LanguageCodes(12) <> StringTable.GetString(-1927992223) And DataTools.LanguageCodes(12) <> StringTable.GetString(-1927851933) And DataTools.LanguageCodes(12) <> StringTable.GetString(-1927824879) Then
                GetDataGridView2().Width = LayoutOffsets(10)
                GetDataGridView2().Refresh()
            End If
            If GetDataGridView2().Visible And DataTools.LanguageCodes(12) <> StringTable.GetString(-1927824879) And DataTools.LanguageCodes(12) <> StringTable.GetString(-1927992223) And DataTools.LanguageCodes(12) <> StringTable.GetString(-1927851933) Then
                GetDataGridView2().Width = LayoutOffsets(5)
                GetDataGridView2().Refresh()
            End If
            ' In this mode both grids get breakpoint 4. The third grid's left edge depends on the
            ' corpus mode, e.g. with a tab width of 900 it starts at 390 for mode 2 and at 480
            ' otherwise.
            If GetDataGridView2().Visible And DataTools.LanguageCodes(12) = StringTable.GetString(-1927851933) Then
                GetDataGridView2().Width = LayoutOffsets(4)
                GetDataGridView3().Width = LayoutOffsets(4)
                If DataTools.CorpusMode = 2 Then
                    GetDataGridView3().Left = LayoutOffsets(1)
                Else
                    GetDataGridView3().Left = LayoutOffsets(6)
                End If
                GetDataGridView3().Refresh()
                GetDataGridView2().Refresh()
            End If
            ' For analysis kind 1 the grid is loaded again after the resize, using the same
            ' AnalysisOptions(5) choice as in the Select case.
            If DataTools.LanguageCodes(12) = StringTable.GetString(-1927851933) And DataTools.AnalysisKind = 1 Then
                If DataTools.AnalysisOptions(5) = StringTable.GetString(-1927984626) Then
                    LoadDetailGrid()
                Else
                    BindResults()
                End If
            End If
            ' This mode ends with breakpoint 9 and at least six columns, each 20% of the grid
            ' width, e.g. a width of 750 gives 150 per column.
            If DataTools.LanguageCodes(12) = StringTable.GetString(-1928055699) And GetDataGridView2().Visible Then
                GetDataGridView2().Width = LayoutOffsets(9)
                GetDataGridView2().Columns(0).Width = CInt(GetDataGridView2().Width * 20 / 100)
                GetDataGridView2().Columns(1).Width = CInt(GetDataGridView2().Width * 20 / 100)
                GetDataGridView2().Columns(2).Width = CInt(GetDataGridView2().Width * 20 / 100)
                GetDataGridView2().Columns(3).Width = CInt(GetDataGridView2().Width * 20 / 100)
                GetDataGridView2().Columns(4).Width = CInt(GetDataGridView2().Width * 20 / 100)
                GetDataGridView2().Columns(5).Width = CInt(GetDataGridView2().Width * 20 / 100)
                GetDataGridView2().Refresh()
            End If
            ' The tab control gets the form height left after both tool strips and a 30 pixel
            ' margin.
            GetTabControl1().Height = Me.Height - GetToolStrip1().Height - GetToolStrip2().Height - 30

            ' ToolStripTextBox1 
            '------------------
            ToolStripTextBox1.TextBox.Multiline = True
            ' The multiline box is moved to the top edge of its tool strip while its horizontal
            ' position is kept.
            ToolStripTextBox1.TextBox.Location = New Point(ToolStripTextBox1.TextBox.Location.X, 0)
            Dim hintKey As String = StringTable.GetString(-1927863256)
            Dim hintText As String = String.Empty
            ' The box shows whatever hintText holds after TabHint returns, in upper case.
            TabHint(hintKey, hintText)
            ToolStripTextBox1.TextBox.Text = UCase(hintText)
        End Sub

        ''' <summary>
        ''' Only two mode codes do anything here; for all other codes the method returns without
        ''' running commands or loading a grid.
        ''' </summary>
        Private Sub ApplyStateSettings()
            Dim maxSheet As Integer

            Select Case DataTools.LanguageCodes(12)
                Case StringTable.GetString(-1927824893)
                    DataTools.CurrentCommand = StringTable.GetString(-1927823216)
                    DataTools.ScalarResult = 0
                    DataTools.ExecuteCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                    maxSheet = CInt(DataTools.ScalarResult)
                    ' The count is capped at 20 before it is built into the next command, e.g. 35
                    ' becomes 20 and 12 stays 12.
                    If maxSheet > 20 Then maxSheet = 20
                    DataTools.CurrentCommand = StringTable.GetString(-1927823247) & maxSheet & StringTable.GetString(-1927823357)
                    DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
                    ' Both commands run before LoadResultGrid, so the grid is loaded after they
                    ' have run.
                    DataTools.CurrentCommand = StringTable.GetString(-1928248927)
                    DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
                    LoadResultGrid()
                Case StringTable.GetString(-1927821383)
                    LoadResultGrid()
                    ' The page index is reset to 0 after the grid is loaded.
                    DataTools.CurrentPage = 0
            End Select
        End Sub

    End Class
End Namespace
