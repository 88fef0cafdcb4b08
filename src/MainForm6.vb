<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class MainForm6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With Just My Code enabled, the debugger steps over this constructor instead of into it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Sub New()
        ' The WithEvents fields below stay Nothing until they are assigned, so no code in this
        ' constructor may use them before this call.
        InitializeLayout()
    End Sub

    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only when disposing is True, because on the
            ' finalizer path they may already be finalized. AndAlso skips the call when no
            ' container was ever created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form still releases its handle and child controls when
            ' disposing the component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Reassigning any of these WithEvents fields moves every Handles-clause handler from the old
    ''' control to the new one. Setting one to Nothing detaches those handlers.
    ''' </summary>
    Friend WithEvents RifCorpus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents TastoHelp As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SalvaConNomePrint As System.Windows.Forms.PrintDialog
    Friend WithEvents SalvaConNomeColor As System.Windows.Forms.ColorDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SalvaConNomeOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SalvaConNomeSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SalvaConNomeFont As System.Windows.Forms.FontDialog
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents PanelOutput As System.Windows.Forms.Panel
    Friend WithEvents PanelTools As System.Windows.Forms.Panel
    Friend WithEvents PanelPuls As System.Windows.Forms.Panel
    Friend WithEvents SaveXLS As System.Windows.Forms.Button
    Friend WithEvents ContextMenu3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowValuesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportTableInxlsFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportTableIncsvFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickRowsAndCellsForFurtherOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TotForme As System.Windows.Forms.TextBox
    Friend WithEvents TotLemmi As System.Windows.Forms.TextBox
    Friend WithEvents FrRighe As System.Windows.Forms.GroupBox
    Friend WithEvents _OptRighe_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptRighe_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FrValori As System.Windows.Forms.GroupBox
    Friend WithEvents _OptValori_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptValori_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents _OptContext_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptContext_0 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboSubset As System.Windows.Forms.ComboBox
    Friend WithEvents ComboMod As System.Windows.Forms.ComboBox
    Friend WithEvents ComboVar As System.Windows.Forms.ComboBox
    Friend WithEvents FrContesto As System.Windows.Forms.GroupBox
    Friend WithEvents LabSottoinsieme As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabSubset As System.Windows.Forms.Label
    Friend WithEvents LabSub1 As System.Windows.Forms.Label
    Friend WithEvents LabVar As System.Windows.Forms.Label
    Friend WithEvents TastoTabella As System.Windows.Forms.Button
    Friend WithEvents Esegui As System.Windows.Forms.Button
    Friend WithEvents HeatMapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAnalisi1 As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ReduceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnlargeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton

    Private _rowIndex As Integer
    Private _savedHeight As Integer
    Private _columnIndex As Integer
End Class
