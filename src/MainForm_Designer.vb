' Declares the main form's controls as fields: option, style, scale and theme groups with their
' combo boxes, command buttons, four chart controls from the Gigasoft ProEssentials library,
' common dialogs, a refresh timer, side and bottom panels, and a tool strip with file, export,
' print and search items. Every control is declared WithEvents, so handler methods in other parts
' of this partial class can bind to them with Handles clauses. The form also changes the extended
' window style it is created with.
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Public WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Public WithEvents Button10 As System.Windows.Forms.Button
    Public WithEvents PrintButton As System.Windows.Forms.Button
    Public WithEvents ZoomInButton As System.Windows.Forms.Button
    Public WithEvents ZoomOutButton As System.Windows.Forms.Button
    Public WithEvents TitleTextBox As System.Windows.Forms.TextBox
    Public WithEvents ResetButton As System.Windows.Forms.Button
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ColorSet As System.Windows.Forms.ComboBox
    Public WithEvents CopyButton As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents LoadButton As System.Windows.Forms.Button
    ''' <summary>
    ''' The four chart fields hold different ProEssentials chart types, and all are Friend rather
    ''' than Public, so only code in the same assembly can reach them.
    ''' </summary>
    Friend WithEvents MainChart As Gigasoft.ProEssentials.Pego
    Friend WithEvents Chart3D As Gigasoft.ProEssentials.Pe3do
    Friend WithEvents GraphChart As Gigasoft.ProEssentials.Pesgo
    Public WithEvents IconList As System.Windows.Forms.ImageList
    Public WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Public WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Public WithEvents RefreshTimer As System.Windows.Forms.Timer
    Public WithEvents SeriesCombo As System.Windows.Forms.ComboBox
    Public WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Public WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Public WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Public WithEvents FontFamilyCombo As System.Windows.Forms.ComboBox
    Public WithEvents StyleGroup As System.Windows.Forms.GroupBox
    Public WithEvents LeftCombo As System.Windows.Forms.ComboBox
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents MarkerCombo As System.Windows.Forms.ComboBox
    Public WithEvents ScaleGroup As System.Windows.Forms.GroupBox
    Friend WithEvents PieChart As Gigasoft.ProEssentials.Pepco
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents EditSet As System.Windows.Forms.Button
    Public WithEvents ThemeGroup As System.Windows.Forms.GroupBox
    Public WithEvents ThemeCombo As System.Windows.Forms.ComboBox
    Public WithEvents StatusLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Shadows hides the inherited Form.CancelButton property, so Me.CancelButton refers to this
    ''' Button field, not the form's built-in cancel-button setting.
    ''' </summary>
    Public Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Public WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripOpenButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripExportButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Unlike the other controls, this field is Protected, so only this class and classes derived
    ''' from it can reach it.
    ''' </summary>
    Protected WithEvents ToolStripSearchBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripPrintButton As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Windows Forms reads this property when it creates the window handle, so the style change
    ''' applies only to handles created after that point.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            ' The Or keeps every style the base class set and adds one extended-style bit.
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property
End Class
