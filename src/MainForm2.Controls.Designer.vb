Partial Friend NotInheritable Class MainForm2
    Inherits System.Windows.Forms.Form

    ' The controls InitializeComponent (MainForm2.Designer.vb) creates, under the names it and the
    ' handlers use. CancelButton and HelpButton shadow the Form properties of those names.
    Friend WithEvents MainLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ResultsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ExportGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SearchGroup As System.Windows.Forms.GroupBox
    Friend WithEvents LogBox As System.Windows.Forms.RichTextBox
    Friend WithEvents NotesBox As System.Windows.Forms.RichTextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents HelpTip As System.Windows.Forms.ToolTip
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents ButtonIramutId As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents SearchButton As System.Windows.Forms.Button
    Friend WithEvents FilterGroup As System.Windows.Forms.GroupBox
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Friend WithEvents LimitLabel As System.Windows.Forms.Label
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents LimitUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PageUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FirstModeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SecondModeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ThresholdGroup As System.Windows.Forms.GroupBox
    Friend WithEvents LowRadio As System.Windows.Forms.RadioButton
    Friend WithEvents HighRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SearchBox As System.Windows.Forms.TextBox
    Friend WithEvents LabelExportToExcel As System.Windows.Forms.Label
    Friend WithEvents SortGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonMcaRows As System.Windows.Forms.Button
    Friend WithEvents NumUpDownMaxMcaRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents AscendingRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DescendingRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PreviousButton As System.Windows.Forms.Button
    Friend WithEvents ButtonCrossedCorrel_ok As System.Windows.Forms.Button
    Friend WithEvents LastPageButton As System.Windows.Forms.Button
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents AdvancedGroup As System.Windows.Forms.GroupBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents FilterThresholdButton As System.Windows.Forms.Button
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents EnableCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PathBox As System.Windows.Forms.TextBox
    Friend WithEvents PathLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBoxCorrelations As System.Windows.Forms.GroupBox
    Friend WithEvents LabelSelectCorrType As System.Windows.Forms.Label
    Friend WithEvents NumUpDownCorrelations_MinFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDownCorrelations_Pearson As System.Windows.Forms.NumericUpDown
    Friend WithEvents CorrelationsButton As System.Windows.Forms.Button
    Friend WithEvents LabelDominant As System.Windows.Forms.Label
    Friend WithEvents CorrelationsTypeLabel As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonUnLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonEditUserTemplate As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripButtonAdaptText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonEditAddVar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBoxSelectionSegm As System.Windows.Forms.ToolStripTextBox
    ' Controls the handlers use that the first commit's InitializeComponent lacked; it now creates them
    ' at the end of its list.
    Friend WithEvents AnalysisTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TokenCountUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents SourceUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents MeasureUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents CrossTabGrid As System.Windows.Forms.DataGridView
    Friend WithEvents pctMax As System.Windows.Forms.PictureBox
End Class
