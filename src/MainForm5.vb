<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm5
    Inherits System.Windows.Forms.Form
    Dim _rowIndex As Integer
    Dim _lastStatus As String
    Dim _elapsedTicks As Long
    Dim _retryCount As Integer
    Dim _sortMode As Short
    Dim _lastSearch As String
    Dim _fontSizeStep As Short
    Dim _columnWidth As Short
    Dim _exportFormat As String
    Dim _cancelRequested As Boolean
    Dim _currentFilePath As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private _components As System.ComponentModel.IContainer

    Public WithEvents RifCorpusBox As System.Windows.Forms.TextBox
    Public WithEvents HelpButton As System.Windows.Forms.Button
    Public WithEvents ExitButton As System.Windows.Forms.Button
    Public WithEvents OutputButton As System.Windows.Forms.Button
    Public OpenCorpusDialog As System.Windows.Forms.OpenFileDialog
    Public SaveResultsDialog As System.Windows.Forms.SaveFileDialog
    Public FontPickerDialog As System.Windows.Forms.FontDialog
    Public ColorPickerDialog As System.Windows.Forms.ColorDialog
    Public PrintResultsDialog As System.Windows.Forms.PrintDialog
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents LemmaContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RemoveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KwicMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PendingChangesList As System.Windows.Forms.ListBox
    Friend WithEvents NewLemmaLabel As System.Windows.Forms.Label
    Friend WithEvents NewLemmaBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents GroupRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RenameRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AnalyseButton As System.Windows.Forms.Button
    Friend WithEvents RestoreLabel As System.Windows.Forms.Label
    Friend WithEvents AnalysisFrame As System.Windows.Forms.GroupBox
    Friend WithEvents AnalysisCombo As System.Windows.Forms.ComboBox
    Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListGroupBox As System.Windows.Forms.GroupBox
    Public WithEvents SecondButton As System.Windows.Forms.Button
    Public WithEvents TableCountBox As System.Windows.Forms.TextBox
    Public WithEvents LemmaCountBox As System.Windows.Forms.TextBox
    Public WithEvents FourthButton As System.Windows.Forms.Button
    Public WithEvents AutoTotalBox As System.Windows.Forms.TextBox
    Friend WithEvents FirstButton As System.Windows.Forms.Button
    Friend WithEvents NinthButton As System.Windows.Forms.Button
    Friend WithEvents FourthLabel As System.Windows.Forms.Label
    Friend WithEvents RestoreContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RestoreSingleMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend WithEvents FactorUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents FilterBox As System.Windows.Forms.TextBox
    Friend WithEvents ImportDictionaryButton As System.Windows.Forms.Button
    Friend WithEvents ImportFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ListContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsListMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LetterCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Image1 As System.Windows.Forms.PictureBox
    Friend WithEvents ReplaceButton As System.Windows.Forms.Button
    Friend WithEvents LookUpLabel As System.Windows.Forms.Label
    Friend WithEvents UncheckAllButton As System.Windows.Forms.Button
    Friend WithEvents CheckAllButton As System.Windows.Forms.Button
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents FirstTabPage As System.Windows.Forms.TabPage
    Friend WithEvents rdCorpus As System.Windows.Forms.RadioButton
    Friend WithEvents CancelGrid As System.Windows.Forms.DataGridView
    Friend WithEvents LabelTesti As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents FirstToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitToolStripButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ReduceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnlargeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondToolStripButton As System.Windows.Forms.ToolStripButton
End Class
