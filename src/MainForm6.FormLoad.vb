Partial Friend NotInheritable Class MainForm6
    Inherits System.Windows.Forms.Form

#Region "Declarations"
    Friend WithEvents heatMapMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents analysisButton As System.Windows.Forms.Button
    Friend WithEvents toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents saveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents reduceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents enlargeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents searchTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents exportToolStripButton As System.Windows.Forms.ToolStripButton
#End Region


    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get

            Dim cParams As CreateParams = MyBase.CreateParams
            cParams.ExStyle = cParams.ExStyle Or &H2000000
            Return cParams
        End Get
    End Property

#Region "Form - Load - Closing"

    Private Sub OnCloseClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub OnRefreshClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        RunSearch(Me.ComboBox2, New System.EventArgs)
    End Sub

    Private Sub RunSearch(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DataTools.ErrorCode = 0
        DataTools.IsBusy = False
        If Me.RadioButton5.Checked = True Then
            DataTools.LanguageCodes(2) = Me.ComboBox3.Text
            DataTools.LanguageCodes(3) = Me.ComboBox2.Text
            If Not DataTools.LanguageCodes(2) = String.Empty And Not DataTools.LanguageCodes(3) = String.Empty Then
                DataTools.CurrentCommand = StringTable.GetString(-1928239465) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) & DataTools.LanguageCodes(3) & StringTable.GetString(-1928239227)
                DataTools.ScalarResult = 0
                DataTools.QueryLong(DataTools.CurrentCommand, DataTools.ScalarResult)
                If DataTools.ScalarResult < 3 Then
                    MsgBox(StringTable.GetString(-1927906585) & UCase(DataTools.LanguageCodes(3)) & StringTable.GetString(-1927942742) & DataTools.Messages(672) & StringTable.GetString(-1927942722) & Str(DataTools.ScalarResult) & StringTable.GetString(-1927942848) & DataTools.Messages(542), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
                    DataTools.LanguageCodes(2) = String.Empty : DataTools.LanguageCodes(3) = String.Empty
                    Me.ComboBox1.Enabled = False
                    Exit Sub
                End If
            End If
        End If
        If Me.ComboBox3.Text = String.Empty Then
            MsgBox(DataTools.Messages(833) & StringTable.GetString(-1927843940) & DataTools.Messages(1152), MsgBoxStyle.Information)
        Else
            If Me.RadioButton5.Checked = True And Not Me.ComboBox3.Text = String.Empty Then
                Dim ln_ As Short = If(DataTools.FormatCode = 3, 1, 0)
                If ln_ = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927857335)
                    DataTools.ScalarResult = 0
                    DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                    Dim Sample_Size As Integer = CInt(DataTools.ScalarResult)
                    DataTools.CurrentCommand = StringTable.GetString(-1928239191)
                    DataTools.ScalarResult = 0
                    DataTools.QueryLong(DataTools.CurrentCommand, DataTools.ScalarResult)
                    Dim variabili As Integer = CInt(DataTools.ScalarResult)
                    DataTools.CurrentCommand = StringTable.GetString(-1927941384)
                    DataTools.ScalarResult = 0
                    DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                    Dim casi As Integer = CInt(DataTools.ScalarResult)
                    If Sample_Size < 2 Or variabili < 1 Then
                        Me.ComboBox1.Items.Clear()
                        Me.ComboBox1.Enabled = False
                        Exit Sub
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1928239333) & Me.ComboBox3.Text & StringTable.GetString(-1928239992)
                        Dim tb As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                        Dim RecordCount As Integer = tb.Rows.Count
                        If Not RecordCount = 0 Then
                            Me.ComboBox1.Items.Clear()
                            For r As Integer = 0 To tb.Rows.Count - 1
                                Me.ComboBox1.Items.Add(tb.Rows(r).Item(0))
                            Next
                            Me.ComboBox1.Text = tb.Rows(0).Item(0)
                        End If
                        If RecordCount <= 1 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1928239950) & Me.ComboBox3.Text & StringTable.GetString(-1927843274)
                            Dim msgerr_mod8 As String = String.Empty
                            DataTools.ExecuteScalar(DataTools.CurrentCommand, msgerr_mod8)
                            Me.ComboBox1.Text = UCase(msgerr_mod8)
                            Me.ComboBox1.Enabled = False
                            If Me.Label8.Enabled = True And Not Me.ComboBox2.Text = String.Empty Then Exit Sub
                            Me.Label8.Enabled = True
                            Me.ComboBox2.Enabled = True
                            Exit Sub
                        End If
                    End If
                End If
                Me.ComboBox1.Enabled = True
                If Me.Button2.Font.SizeInPoints >= 20 Then Me.ComboBox1.Enabled = False
            Else
                Me.ComboBox1.Items.Clear()
                Me.ComboBox1.Enabled = False
            End If
            If Me.RadioButton5.Checked = True And Me.RadioButton3.Checked = True Then
                If Me.ComboBox1.Enabled = False Then
                    Me.DiagramButton.Enabled = True
                    Me.analysisButton.Enabled = True
                End If
                Me.DiagramButton.Enabled = True
                Me.analysisButton.Enabled = True
            End If
            If Me.RadioButton3.Checked = True Then
                Me.ComboBox1.Enabled = False
            End If
        End If
    End Sub

    Private Sub UpdateNavigationButtons(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        DataTools.ErrorCode = 0
        DataTools.IsBusy = False
        If Me.RadioButton5.Checked = True Then
            If Not Me.ComboBox3.Text = String.Empty And Not Me.ComboBox2.Text = String.Empty And Not Me.ComboBox1.Text = String.Empty Then
                Me.DiagramButton.Enabled = True
                Me.analysisButton.Enabled = True
            End If
        End If
    End Sub

    Private Sub SuppressMouseEvent(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox1.MouseWheel, ComboBox2.MouseWheel, ComboBox3.MouseWheel
        ' Mono raises MouseWheel with a plain MouseEventArgs, which has no Handled to set.
        If TypeOf e Is System.Windows.Forms.HandledMouseEventArgs Then DirectCast(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub

    Private Sub OnSearchTextChanged(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles ComboBox3.TextChanged
        If DataTools.IsFormReady = False Then Exit Sub
        If DataTools.IsBusy = True Then Exit Sub
        LoadSearchResults(Me.ComboBox3, New System.EventArgs)
    End Sub

    Private Sub LoadSearchResults(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs)
        DataTools.ErrorCode = 0
        DataTools.IsBusy = False
        If Me.ComboBox3.Text = String.Empty Then Exit Sub
        Dim choice As String
        Me.ComboBox1.Items.Clear()
        Me.ComboBox1.Enabled = False
        If Me.ComboBox3.Text = String.Empty Then GoTo salta
        If Me.RadioButton5.Checked = True Then
            Me.ComboBox2.Items.Clear()
            choice = Trim(Me.ComboBox3.Text)
            DataTools.CurrentCommand = StringTable.GetString(-1927982769) & choice & StringTable.GetString(-1928240090) & choice & StringTable.GetString(-1927861904)
            Dim tb As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            Dim testo_layer As String
            For _rowIndex = 0 To tb.Rows.Count - 1
                testo_layer = tb.Rows(_rowIndex).Item(0)
                Me.ComboBox2.Items.Add(testo_layer)
            Next
            Me.ComboBox2.Enabled = True
            Me.ComboBox2.Enabled = True
        End If
        Me.ComboBox3.Visible = True
        If Me.RadioButton6.Checked = True Then
            Me.DiagramButton.Enabled = True
            Me.analysisButton.Enabled = True
        End If
salta:
    End Sub

#End Region

#Region "Form - closing"
    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
        My.Forms.MainForm8.Visible = True
    End Sub

#End Region

#Region "Form - caricamento"

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim num_form As Integer = 0
        If DataTools.IsDemoMode Then
            DataTools.ApplyTheme(Me, DataTools.ThemeBackColor, DataTools.ThemeForeColor)
        End If
        Me.searchTextBox.TextBox.Multiline = True
        Me.searchTextBox.TextBox.Location = New Point(Me.searchTextBox.TextBox.Location.X, 0)
        Dim settingKey As String = StringTable.GetString(-1928239669)
        Dim settingValue As String = String.Empty
        DataTools.ReadSetting(settingKey, settingValue, DataTools.CurrentProject)
        Me.searchTextBox.TextBox.Text = UCase(settingValue) : DataTools.IsFormReady = False
        Me.Icon = My.Forms.MainForm8.Icon : DataTools.IsFormOpen = True : Me.Opacity = 0.0# : DataTools.RunStartupChecks()
        With Me.ContextMenuStrip2
            .Items(0).Text = DataTools.Messages(1743) : .Items(1).Text = StringTable.GetString(-1927998578) & DataTools.Messages(744) & StringTable.GetString(-1927847559)
            .Items(2).Text = DataTools.Messages(1735) : .Items(3).Text = DataTools.Messages(1734) : .Items(4).Text = DataTools.Messages(1713)
        End With
        With Me.ContextMenuStrip1
            .Items(0).Text = DataTools.Messages(1735) : .Items(1).Text = DataTools.Messages(1734)
        End With
        Me.Text = StringTable.GetString(-1928072677) & UCase(DataTools.Messages(50))
        Me.ToolTip1.SetToolTip(Me.Button1, DataTools.Messages(439))
        Me.GroupBox2.Text = DataTools.Messages(1147) : Me.ComboBox3Label.Text = DataTools.Messages(1159)
        Me.ToolTip1.SetToolTip(Me.Button2, DataTools.Messages(185))
        Me.HeaderLabel.Text = DataTools.Messages(317) : Me.RadioButton3.Text = DataTools.Messages(322)
        Me.RadioButton4.Text = LCase(DataTools.Messages(785)) : Me.Label4.Text = DataTools.Messages(322)
        Me.Label1.Text = LCase(Trim(DataTools.Messages(478)))
        Me.Label2.Text = LCase(DataTools.Messages(672))
        Me.Label3.Text = LCase(DataTools.Messages(785))
        Me.GroupBox1.Text = DataTools.Messages(876)
        Me.ToolTip1.SetToolTip(Me.Button3, DataTools.Messages(906))
        Me.RadioButton5.Text = DataTools.Messages(979)
        Me.OptionLabel.Text = DataTools.Messages(979)
        Me.ComboBox1Label.Text = DataTools.Messages(1152)
        Me.Label8.Text = UCase(DataTools.Messages(979))
        Me.ToolTip1.SetToolTip(Me.ComboBox2, DataTools.Messages(1404))
        Me.ToolTip1.SetToolTip(Me.ComboBox3, DataTools.Messages(1404))
        Me.ToolTip1.SetToolTip(Me.ComboBox1, DataTools.Messages(1404))
        Me.ToolTip1.SetToolTip(Me.DiagramButton, UCase(DataTools.Messages(443)))
        Me.DiagramButton.Text = UCase(DataTools.Messages(443))
        Me.Button4.Text = DataTools.Messages(1654)
        Me.TextBox2.Text = CStr(0)
        Me.CaseCountBox.Text = CStr(0)
        DataTools.CurrentCommand = StringTable.GetString(-1927931307)
        DataTools.ScalarResult = 0
        DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
        If DataTools.ScalarResult < 2 Then Me.Button4.Enabled = False
        DataTools.CurrentCommand = StringTable.GetString(-1927941384)
        DataTools.ScalarResult = 0
        DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
        Dim num_cases As Integer = CInt(DataTools.ScalarResult)
        DataTools.CurrentCommand = StringTable.GetString(-1928239656)
        DataTools.ScalarResult = 0
        DataTools.QueryTotal(DataTools.CurrentCommand, DataTools.ScalarResult)
        Dim num_varia As Integer = CInt(DataTools.ScalarResult)
        DataTools.CurrentCommand = StringTable.GetString(-1927849390)
        Dim t1b As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        Dim Rec_count As Integer = t1b.Rows.Count
        If Rec_count > 1 Then
            Dim cneo As Integer = t1b.Columns.Count
            If cneo > 4 Then
                DataTools.CurrentCommand = StringTable.GetString(-1927857335)
                DataTools.ScalarResult = 0
                DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
                num_form = CInt(DataTools.ScalarResult)
            Else
                Rec_count = 1
                DataTools.FormatCode = 1
            End If
        End If
        If Rec_count = 1 Then
            Me.ComboBox3Label.Visible = False : Me.ComboBox3.Visible = False
            Me.ComboBox3Label.Visible = True : Me.ComboBox3.Visible = True
            Me.Label8.Visible = True : Me.ComboBox2.Visible = True
            Me.ComboBox1Label.Visible = True : Me.ComboBox1.Visible = True
            Me.ComboBox3Label.Enabled = False : Me.ComboBox3.Enabled = False
            Me.Label8.Enabled = False : Me.ComboBox2.Enabled = False
            Me.ComboBox1Label.Enabled = False : Me.ComboBox1.Enabled = False
            Dim mess_ As String = DataTools.Messages(513) & StringTable.GetString(-1927843940) & DataTools.Messages(860) & StringTable.GetString(-1927843940) & DataTools.Messages(851)
            MsgBox(mess_, MsgBoxStyle.Information)
            Me.RadioButton4.Enabled = False : Me.RadioButton4.Checked = False
            Me.ComboBox3Label.Visible = False
            Me.ComboBox3.Visible = False
            If num_varia >= 1500 Then Me.RadioButton1.Enabled = False
        End If
        Me.CaseCountBox.Text = Str(num_cases)
        Me.TextBox2.Text = Str(num_varia)
        If Rec_count > 1 Then Me.RadioButton5.Enabled = True
        If num_form < 1 Then Me.RadioButton5.Enabled = False
        If num_cases <= 1500 Then Me.RadioButton3.Enabled = True
        If Not Rec_count = 1 Then Me.ComboBox3.Enabled = True
        Dim tb As New DataTable
        If Not Rec_count = 1 Then
            Me.ComboBox3.Items.Clear()
            DataTools.CurrentCommand = StringTable.GetString(-1927849390)
            tb = DataTools.GetDataTable(DataTools.CurrentCommand)
            For _rowIndex = 1 To tb.Columns.Count - 4
                Dim var_lab As String = tb.Columns(_rowIndex).ColumnName
                DataTools.CurrentCommand = StringTable.GetString(-1928239865) & var_lab & StringTable.GetString(-1927843274)
                DataTools.ScalarResult = 0
                DataTools.QueryFrequency(DataTools.CurrentCommand, DataTools.ScalarResult)
                Dim var_freq As Object = DataTools.ScalarResult
                If var_freq > 1 And var_freq <= 150 Then Me.ComboBox3.Items.Add(var_lab)
            Next
            Me.ComboBox3.Text = tb.Columns(1).ColumnName
        Else
            Me.ComboBox3.Enabled = False
        End If
        Dim test_forma_minuscola As Short = 0
        Dim stringa As String = StringTable.GetString(-1927845743)
        If DataTools.TableExists(stringa) = True Then test_forma_minuscola = 1
        Dim ln_base As Integer = tb.Columns.Count
        If tb.Columns.Count <= 4 Then ln_base = 1
        If test_forma_minuscola = 0 And Not ln_base = 1 Then
            DataTools.CurrentCommand = StringTable.GetString(-1928036657)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If
        If Not Rec_count = 1 Then
            If DataTools.SourceMode = 4 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928238356)
                Dim _var As Object = String.Empty
                DataTools.ExecuteScalar(DataTools.CurrentCommand, _var)
                Me.ComboBox3.Text = _var
            End If
        End If
        Me.ComboBox2.Enabled = False
        If Not Rec_count = 1 Then
            Me.RadioButton2.Checked = True : Me.ComboBox3Label.Text = DataTools.Messages(1152)
        End If
        Dim test_lemmi As Short = 0
        stringa = StringTable.GetString(-1927872107)
        If DataTools.TableExists(stringa) = True Then test_lemmi = 1
        If test_lemmi = 1 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927857335)
            DataTools.ScalarResult = 0
            DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
            num_form = CInt(DataTools.ScalarResult)
            If num_form = 1 Then
                DataTools.FormatCode = 2
            Else
                DataTools.FormatCode = 3
            End If
        Else
            DataTools.FormatCode = 1
        End If
        If Not Me.ComboBox3.Text = String.Empty Then
            Me.ComboBox3.Visible = True
            LoadSearchResults(Me.ComboBox3, New EventArgs)
        Else
            Me.RadioButton3.Checked = True
            If DataTools.ErrorCode = 759 Then DataTools.ErrorCode = 0 : Exit Sub
        End If
        If Rec_count = 1 Then
            Me.RadioButton4.Enabled = False : Me.RadioButton3.Checked = True
            Me.ComboBox3Label.Visible = True : Me.ComboBox3.Visible = True
            Me.Label8.Visible = True : Me.ComboBox2.Visible = True
            Me.ComboBox1Label.Visible = True : Me.ComboBox1.Visible = True
            Me.ComboBox3Label.Enabled = False : Me.ComboBox3.Enabled = False
            Me.Label8.Enabled = False : Me.ComboBox2.Enabled = False
            Me.ComboBox1Label.Enabled = False : Me.ComboBox1.Enabled = False
            Me.DiagramButton.Enabled = True
            Me.analysisButton.Enabled = True
        End If
        My.Forms.ProgressForm.Close() : DataTools.IsFormReady = True
        My.Forms.MainForm8.WindowState = FormWindowState.Minimized
        Me.Visible = True : Me.Opacity = 100.0# : OnFormResize(Me, New EventArgs)
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DataTools.ChartsPending = False
        Dim cancel As Boolean = e.Cancel
        cancel = False
        DataTools.ErrorCode = 0
        DataTools.IsBusy = False
        Dim olsnx As String
        olsnx = StringTable.GetString(-1927809415)
        DataTools.ExecuteCommand(olsnx)
        olsnx = StringTable.GetString(-1927869218)
        DataTools.ExecuteCommand(olsnx)
        e.Cancel = cancel
    End Sub
#End Region

End Class
