Partial Friend NotInheritable Class MainForm6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each control is a WithEvents field, so any Handles clause in this class binds through the
    ''' field. Assigning a new control moves those handlers to it, and assigning Nothing detaches
    ''' them.
    ''' </summary>
    Public WithEvents _corpusTextBox As System.Windows.Forms.TextBox
    Public WithEvents _toolTip As System.Windows.Forms.ToolTip
    Public WithEvents _cancelButton As System.Windows.Forms.Button
    Public WithEvents _helpButton As System.Windows.Forms.Button
    Public WithEvents _imageList As System.Windows.Forms.ImageList
    Public WithEvents _printDialog As System.Windows.Forms.PrintDialog
    Public WithEvents _colorDialog As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread. Its handlers may touch the controls
    ''' directly, but a slow handler freezes the window.
    ''' </summary>
    Public WithEvents _refreshTimer As System.Windows.Forms.Timer
    Public WithEvents _openFileDialog As System.Windows.Forms.OpenFileDialog
    Public WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents _fontDialog As System.Windows.Forms.FontDialog
    ''' <summary>
    ''' The class itself is Friend, so these Friend fields and the Public ones above can be reached
    ''' by the same code: this assembly only.
    ''' </summary>
    Friend WithEvents _resultsGridView As System.Windows.Forms.DataGridView
    Friend WithEvents _outputPanel As System.Windows.Forms.Panel
    Friend WithEvents _toolsPanel As System.Windows.Forms.Panel
    Friend WithEvents _pulsPanel As System.Windows.Forms.Panel
    Public WithEvents _saveXlsButton As System.Windows.Forms.Button
    Friend WithEvents _outputContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _outputCopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _outputClearMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _tableContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _showValuesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportXlsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportCsvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _clickHelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _totalFormsTextBox As System.Windows.Forms.TextBox
    Public WithEvents _totalLemmaTextBox As System.Windows.Forms.TextBox
    Public WithEvents _rowsGroupBox As System.Windows.Forms.GroupBox
    Public WithEvents _rowsOption1RadioButton As System.Windows.Forms.RadioButton
    Public WithEvents _rowsOption0RadioButton As System.Windows.Forms.RadioButton
    Public WithEvents _rowsLabel As System.Windows.Forms.Label
    Public WithEvents _formsLabel As System.Windows.Forms.Label
    Public WithEvents _valuesGroupBox As System.Windows.Forms.GroupBox
    Public WithEvents _valuesOption1RadioButton As System.Windows.Forms.RadioButton
    Public WithEvents _valuesOption0RadioButton As System.Windows.Forms.RadioButton
    Public WithEvents _valuesLabel As System.Windows.Forms.Label
    Public WithEvents _contextLabel As System.Windows.Forms.Label
    Public WithEvents _contextOption1RadioButton As System.Windows.Forms.RadioButton
    Public WithEvents _contextOption0RadioButton As System.Windows.Forms.RadioButton
    Public WithEvents _subsetComboBox As System.Windows.Forms.ComboBox
    Public WithEvents _modComboBox As System.Windows.Forms.ComboBox
    Public WithEvents _variableComboBox As System.Windows.Forms.ComboBox
    Public WithEvents _contextGroupBox As System.Windows.Forms.GroupBox
    Public WithEvents _subsetCaptionLabel As System.Windows.Forms.Label
    Public WithEvents _modLabel As System.Windows.Forms.Label
    Public WithEvents _subsetLabel As System.Windows.Forms.Label
    Public WithEvents _subLabel As System.Windows.Forms.Label
    Public WithEvents _variableLabel As System.Windows.Forms.Label
    Public WithEvents _tableButton As System.Windows.Forms.Button
    Public WithEvents _runButton As System.Windows.Forms.Button
    Friend WithEvents _heatMapMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
