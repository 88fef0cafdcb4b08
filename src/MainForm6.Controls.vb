' Declares the form's child controls and menu items as fields, with no logic of its own. Every
' field is WithEvents and starts as Nothing until assigned. Visual Basic hooks any method with a
' matching Handles clause to whatever instance a field holds, and moves that hook when the field
' is reassigned. The class is Friend and NotInheritable, so it cannot be subclassed or reached
' outside its assembly.
Partial Friend NotInheritable Class MainForm6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public lets other code replace these controls, but because the class is Friend their real
    ''' reach is the assembly. Assigning a new control detaches Handles-bound methods from the old
    ''' one and attaches them to the new one.
    ''' </summary>
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>
    ''' Friend here gives the same reach as the Public fields, since the enclosing class is already
    ''' Friend.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents Button3 As System.Windows.Forms.Button
    ''' <summary>
    ''' These declarations do not tie any menu item field to a strip; an item belongs to whichever
    ''' strip's Items collection it is added to.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _outputCopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _outputClearMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _showValuesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportXlsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportCsvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _clickHelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents WordsTextBox As System.Windows.Forms.TextBox
    Public WithEvents TextBox2 As System.Windows.Forms.TextBox
    Public WithEvents CaseCountBox As System.Windows.Forms.TextBox
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Public WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Public WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Public WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents OptionLabel As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents ComboBox1Label As System.Windows.Forms.Label
    Public WithEvents HeaderLabel As System.Windows.Forms.Label
    Public WithEvents ComboBox3Label As System.Windows.Forms.Label
    Public WithEvents Button4 As System.Windows.Forms.Button
    Public WithEvents DiagramButton As System.Windows.Forms.Button
End Class
