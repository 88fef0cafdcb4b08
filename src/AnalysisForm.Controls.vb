Option Explicit On

Partial Friend NotInheritable Class AnalysisForm
    Inherits System.Windows.Forms.Form

    Public WithEvents ExportDizioButton As System.Windows.Forms.Button
    Public WithEvents frame4Box As System.Windows.Forms.GroupBox
    Public WithEvents SelCompareBox As System.Windows.Forms.ComboBox
    Public WithEvents frame5Box As System.Windows.Forms.GroupBox
    Public WithEvents SelIndiciBox As System.Windows.Forms.ComboBox

    Public WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents sListView1 As System.Windows.Forms.ListView
    Friend WithEvents ShowValuesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportXlsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportCsvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickRowsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents clusterButton As System.Windows.Forms.Button
    Public WithEvents overTreeButton As System.Windows.Forms.Button
    Public WithEvents corTreeButton As System.Windows.Forms.Button
    Friend WithEvents HeatMapMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents groupSpec As System.Windows.Forms.GroupBox
    Public WithEvents vTestButton As System.Windows.Forms.Button
    Public WithEvents chiButton As System.Windows.Forms.Button
    Public WithEvents analisi1Button As System.Windows.Forms.Button
    Friend WithEvents ReduceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnlargeMenuItem As System.Windows.Forms.ToolStripMenuItem

    ' The accessors the handlers call, each returning the control InitializeComponent creates.
    Friend ReadOnly Property GetSListView1 As System.Windows.Forms.ListView
        Get
            Return SListView1
        End Get
    End Property
    Friend ReadOnly Property GetContextMenu1 As System.Windows.Forms.ContextMenuStrip
        Get
            Return ContextMenu1
        End Get
    End Property
    Friend ReadOnly Property GetAnalisi1Button As System.Windows.Forms.Button
        Get
            Return Analisi1Button
        End Get
    End Property
    Friend ReadOnly Property GetToolStrip1 As System.Windows.Forms.ToolStrip
        Get
            Return ToolStrip1
        End Get
    End Property
    Friend ReadOnly Property GetToolStripButton1 As System.Windows.Forms.ToolStripButton
        Get
            Return ToolStripButton1
        End Get
    End Property
    Friend ReadOnly Property GetToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
        Get
            Return ToolStripTextBox1
        End Get
    End Property
    Friend ReadOnly Property GetVtestButton As System.Windows.Forms.Button
        Get
            Return VtestButton
        End Get
    End Property
    Friend ReadOnly Property GetChiButton As System.Windows.Forms.Button
        Get
            Return ChiButton
        End Get
    End Property
    Friend ReadOnly Property GetOverTreeButton As System.Windows.Forms.Button
        Get
            Return OverTreeButton
        End Get
    End Property
    Friend ReadOnly Property GetFrame4Box As System.Windows.Forms.GroupBox
        Get
            Return Frame4Box
        End Get
    End Property
    Friend ReadOnly Property GetFrame5Box As System.Windows.Forms.GroupBox
        Get
            Return Frame5Box
        End Get
    End Property
    Friend ReadOnly Property GetSelIndiciBox As System.Windows.Forms.ComboBox
        Get
            Return SelIndiciBox
        End Get
    End Property
    Friend ReadOnly Property GetSelCompareBox As System.Windows.Forms.ComboBox
        Get
            Return SelCompareBox
        End Get
    End Property
    Friend ReadOnly Property GetExportDizioButton As System.Windows.Forms.Button
        Get
            Return ExportDizioButton
        End Get
    End Property
    ' The analysis button of the categories panel, which HandleItemChecked enables and titles.
    Friend ReadOnly Property GetCalculateButton As System.Windows.Forms.Button
        Get
            Return ExitButton
        End Get
    End Property
    ' The names the handlers use for controls InitializeComponent creates under other names.
    ' The tools panel, in whose place ApplyLayout puts BottomPanel in display mode 2.
    Friend ReadOnly Property OptionsPanel As System.Windows.Forms.Panel
        Get
            Return CenterPanel
        End Get
    End Property
    ' The mode combo of the chart group: disabled with the axis, series and legend combos while the
    ' list is rebuilt (as ScaleComboBox) and enabled with them once the results grid is built.
    Friend ReadOnly Property ModeComboBox As System.Windows.Forms.ComboBox
        Get
            Return ChartTypeComboBox
        End Get
    End Property
    Friend ReadOnly Property ScaleComboBox As System.Windows.Forms.ComboBox
        Get
            Return ChartTypeComboBox
        End Get
    End Property
    ' The frame of the second dimension, shown with AxisGroup.
    Friend ReadOnly Property ScaleGroup As System.Windows.Forms.GroupBox
        Get
            Return SeriesGroup
        End Get
    End Property
    ' The extra analysis button: disabled while the list is rebuilt, enabled with the results when
    ' DataTools.ExtraEnabled.
    Friend ReadOnly Property DrawButton As System.Windows.Forms.Button
        Get
            Return ClusterButton
        End Get
    End Property
    Friend ReadOnly Property ExtraOptionsButton As System.Windows.Forms.Button
        Get
            Return ClusterButton
        End Get
    End Property
    ' The tree button of the tools panel: disabled while the list is rebuilt, enabled when
    ' LoadReportData ends; OverTreeButton is its twin in the categories panel.
    Friend ReadOnly Property FilterButton As System.Windows.Forms.Button
        Get
            Return CorTreeButton
        End Get
    End Property
    Friend ReadOnly Property ReportButton As System.Windows.Forms.Button
        Get
            Return CorTreeButton
        End Get
    End Property
    Friend ReadOnly Property DeleteFilterButton As System.Windows.Forms.Button
        Get
            Return OverTreeButton
        End Get
    End Property
    ' The chart button of the bottom button row, enabled once a map is drawn (LoadAndPlot, BuildChart).
    Friend ReadOnly Property ChartOptionsButton As System.Windows.Forms.Button
        Get
            Return butt_all
        End Get
    End Property
    Friend ReadOnly Property ToolStripButton5 As System.Windows.Forms.Button
        Get
            Return butt_all
        End Get
    End Property

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' Add WS_EX_COMPOSITED style.
            Dim cp As CreateParams = MyBase.CreateParams
            ' Sets the WS_EX_COMPOSITED bit on top of the base styles, so the form and its child
            ' controls are painted double-buffered, which cuts flicker when the lists redraw.
            cp.ExStyle = cp.ExStyle Or 33554432
            Return cp
        End Get
    End Property

    '''''''''''''''''''''''''''''
    ''' azzera variabili usate nella sessione
    '''''''''''''''''''''''''''''
    Private Sub HandleFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Only slots 1 through 11 are cleared; slot 0 keeps its value, and the loop leaves
        ' _rowIndex at 12.
        For _rowIndex = 1 To 11
            DataTools.LanguageCodes(_rowIndex) = String.Empty
        Next _rowIndex
        DataTools.ImportCode = 0
        DataTools.doz(1) = 0
        ' dpc becomes 1 when dpw is True and 0 otherwise.
        If Not DataTools.dpw Then
            DataTools.dpc = 0
        Else
            DataTools.dpc = 1
        End If
        DataTools.FileExtensions(1) = String.Empty
        DataTools.FileExtensions(2) = String.Empty
        DataTools.dqg(2) = String.Empty
        DataTools.dor = False
        DataTools.dol = False
        ' The form is disposed here, so the steps below must touch only shared state and never
        ' members of this form.
        Me.Dispose()
        ' The main window is shown and maximized again for every AnalysisMode value except 5.
        If DataTools.AnalysisMode <> 5 Then
            My.Forms.MainForm8.Visible = True
            My.Forms.MainForm8.ShowInTaskbar = True
            My.Forms.MainForm8.WindowState = FormWindowState.Maximized
        End If
    End Sub
    '''''''''''''''''''''''''''''
    ''' azzera variabili usate nella sessione
    '''''''''''''''''''''''''''''
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Completed is cleared only when TableExists returns True for this key; otherwise it keeps its
        ' value.
        If DataTools.TableExists(StringTable.bst(-1927809994)) Then
            DataTools.Completed = False
        End If
        ' FormClosing runs before FormClosed, so these progress flags are reset before the session
        ' state below is cleared.
        DataTools.dqx = False
        DataTools.Progress = 0
        DataTools.doy = False

        ' Releases each control registered while this window was open. A name registered by this
        ' window without a matching call here stays registered after close.
        DataTools.DropTable(StringTable.bst(-1927850686))
        DataTools.DropTable(StringTable.bst(-1927850665))
        DataTools.DropTable(StringTable.bst(-1927850656))
        DataTools.DropTable(StringTable.bst(-1927850051))
        DataTools.DropTable(StringTable.bst(-1927869218))
        DataTools.DropTable(StringTable.bst(-1927850512))
        DataTools.DropTable(StringTable.bst(-1927850622))
        DataTools.DropTable(StringTable.bst(-1927850594))
        DataTools.DropTable(StringTable.bst(-1927998816))
        DataTools.DropTable(StringTable.bst(-1927811052))
        DataTools.DropTable(StringTable.bst(-1927810695))
        DataTools.DropTable(StringTable.bst(-1927869308))
        DataTools.DropTable(StringTable.bst(-1927998799))
        DataTools.DropTable(StringTable.bst(-1927998909))
        DataTools.DropTable(StringTable.bst(-1927998884))
        DataTools.DropTable(StringTable.bst(-1927998872))
        DataTools.DropTable(StringTable.bst(-1927809590))
        DataTools.DropTable(StringTable.bst(-1927998975))
        DataTools.DropTable(StringTable.bst(-1927998952))
    End Sub
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    End Sub

End Class
