Option Explicit On

Partial Friend NotInheritable Class AnalysisForm
    Inherits System.Windows.Forms.Form

    Public WithEvents analysisButton As System.Windows.Forms.Button
    Public WithEvents dictionaryExportButton As System.Windows.Forms.Button
    Public WithEvents frame4Box As System.Windows.Forms.GroupBox
    Public WithEvents compareSelector As System.Windows.Forms.ComboBox
    Public WithEvents frame5Box As System.Windows.Forms.GroupBox
    Public WithEvents indexSelector As System.Windows.Forms.ComboBox

    Public WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents sListView1 As System.Windows.Forms.ListView
    Friend WithEvents showValuesItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents exportXlsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents exportCsvItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents clickOptionsItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents clusterButton As System.Windows.Forms.Button
    Public WithEvents overTreeButton As System.Windows.Forms.Button
    Public WithEvents corTreeButton As System.Windows.Forms.Button
    Friend WithEvents heatMapItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents groupSpec As System.Windows.Forms.GroupBox
    Public WithEvents vTestButton As System.Windows.Forms.Button
    Public WithEvents chiButton As System.Windows.Forms.Button
    Public WithEvents analisi1Button As System.Windows.Forms.Button
    Friend WithEvents toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents reduceItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents enlargeItem As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents toolStripTextBox As System.Windows.Forms.ToolStripTextBox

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
        ' The main window is shown and maximized again for every dqf value except 5.
        If DataTools.dqf <> 5 Then
            FormHost.fbc.fdg.Visible = True
            FormHost.fbc.fdg.ShowInTaskbar = True
            FormHost.fbc.fdg.WindowState = FormWindowState.Maximized
        End If
    End Sub
    '''''''''''''''''''''''''''''
    ''' azzera variabili usate nella sessione
    '''''''''''''''''''''''''''''
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Completed is cleared only when fan returns True for this key; otherwise it keeps its
        ' value.
        If DataTools.fan(StringTable.bst(-1927809994)) Then
            DataTools.Completed = False
        End If
        ' FormClosing runs before FormClosed, so these progress flags are reset before the session
        ' state below is cleared.
        DataTools.dqx = False
        DataTools.Progress = 0
        DataTools.doy = False

        ' Releases each control registered while this window was open. A name registered by this
        ' window without a matching call here stays registered after close.
        DataTools.duu(StringTable.bst(-1927850686))
        DataTools.duu(StringTable.bst(-1927850665))
        DataTools.duu(StringTable.bst(-1927850656))
        DataTools.duu(StringTable.bst(-1927850051))
        DataTools.duu(StringTable.bst(-1927869218))
        DataTools.duu(StringTable.bst(-1927850512))
        DataTools.duu(StringTable.bst(-1927850622))
        DataTools.duu(StringTable.bst(-1927850594))
        DataTools.duu(StringTable.bst(-1927998816))
        DataTools.duu(StringTable.bst(-1927811052))
        DataTools.duu(StringTable.bst(-1927810695))
        DataTools.duu(StringTable.bst(-1927869308))
        DataTools.duu(StringTable.bst(-1927998799))
        DataTools.duu(StringTable.bst(-1927998909))
        DataTools.duu(StringTable.bst(-1927998884))
        DataTools.duu(StringTable.bst(-1927998872))
        DataTools.duu(StringTable.bst(-1927809590))
        DataTools.duu(StringTable.bst(-1927998975))
        DataTools.duu(StringTable.bst(-1927998952))
    End Sub
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    End Sub

End Class
