Partial Class MainForm9
    Inherits System.Windows.Forms.Form

    Public WithEvents secondaryTableCombo As System.Windows.Forms.ComboBox
    Friend WithEvents pulsePanel As System.Windows.Forms.Panel
    Public WithEvents exitButton As System.Windows.Forms.Button
    Public WithEvents saveButton As System.Windows.Forms.Button
    Friend WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents outputPanel As System.Windows.Forms.Panel
    Friend WithEvents panelT1 As System.Windows.Forms.Panel
    Public WithEvents exitTButton As System.Windows.Forms.Button
    Public WithEvents helpTButton As System.Windows.Forms.Button
    Public WithEvents exportTButton As System.Windows.Forms.Button
    Public WithEvents saveTButton As System.Windows.Forms.Button
    Friend WithEvents panelT2 As System.Windows.Forms.Panel
    Public WithEvents exportDizioButton As System.Windows.Forms.Button
    Public WithEvents mdsMapButton As System.Windows.Forms.Button
    Public WithEvents browseGroup As System.Windows.Forms.GroupBox
    Public WithEvents outputCombo As System.Windows.Forms.ComboBox
    Public WithEvents modelTestButton As System.Windows.Forms.Button
    Public WithEvents renameTopButton As System.Windows.Forms.Button
    Public WithEvents dendroButton As System.Windows.Forms.Button
    Public WithEvents mapsTGroup As System.Windows.Forms.GroupBox
    Public WithEvents topicsCombo As System.Windows.Forms.ComboBox
    Friend WithEvents contextMenuStripTwo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menuItemFive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemSix As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents grMakAssButton As System.Windows.Forms.Button
    Public WithEvents overTreeButton As System.Windows.Forms.Button
    Public WithEvents exportButton As System.Windows.Forms.Button
    Public WithEvents adiaButton As System.Windows.Forms.Button
    Friend WithEvents webBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents dataGridView2 As System.Windows.Forms.DataGridView
    Public WithEvents helpButton As System.Windows.Forms.Button
    Public WithEvents assocTableFrame As System.Windows.Forms.GroupBox
    Public WithEvents assocTableCombo As System.Windows.Forms.ComboBox
    Friend WithEvents toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents toolStripButtonOne As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents reduceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents enlargeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents toolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents toolStripButtonTwo As System.Windows.Forms.ToolStripButton
    Public WithEvents gmTopicButton As System.Windows.Forms.Button

    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            ' WS_EX_COMPOSITED
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property
End Class
