' Declares the controls of a Windows Forms chart window: buttons, group boxes, combo boxes, a text
' box, radio buttons, a tooltip, an image list, a timer, print, color, open and save dialogs, and
' three ProEssentials chart controls; each is declared WithEvents so methods of this class can
' handle its events through Handles clauses.
Partial Class ChartForm
    Inherits System.Windows.Forms.Form
    Public WithEvents Button01 As System.Windows.Forms.Button
    Public WithEvents Button02 As System.Windows.Forms.Button
    Public WithEvents Button03 As System.Windows.Forms.Button
    Public WithEvents Button04 As System.Windows.Forms.Button
    Public WithEvents GroupBox01 As System.Windows.Forms.GroupBox
    Public WithEvents Button05 As System.Windows.Forms.Button
    Public WithEvents Button06 As System.Windows.Forms.Button
    Public WithEvents Button07 As System.Windows.Forms.Button
    Public WithEvents Button08 As System.Windows.Forms.Button
    Public WithEvents Button09 As System.Windows.Forms.Button
    Public WithEvents GroupBox02 As System.Windows.Forms.GroupBox
    Public WithEvents ComboBox01 As System.Windows.Forms.ComboBox
    Public WithEvents TextBox01 As System.Windows.Forms.TextBox
    Public WithEvents Button10 As System.Windows.Forms.Button
    ''' <summary>
    ''' A single ToolTip component can hold tip text for many controls on the form.
    ''' </summary>
    Public WithEvents ToolTip01 As System.Windows.Forms.ToolTip
    Public WithEvents ComboBox02 As System.Windows.Forms.ComboBox
    Public WithEvents Button11 As System.Windows.Forms.Button
    Public WithEvents Button12 As System.Windows.Forms.Button
    Public WithEvents Button13 As System.Windows.Forms.Button
    ''' <summary>
    ''' These three chart fields are Friend, so only code in the same assembly can reach them,
    ''' whereas the Public controls are reachable from any code holding a ChartForm reference.
    ''' </summary>
    Friend WithEvents PegoViewer As Gigasoft.ProEssentials.Pego
    Friend WithEvents Pe3doViewer As Gigasoft.ProEssentials.Pe3do
    Friend WithEvents PesgoViewer As Gigasoft.ProEssentials.Pesgo
    Public WithEvents Button14 As System.Windows.Forms.Button
    ''' <summary>
    ''' An ImageList hands out its images by index or key to the controls that use it.
    ''' </summary>
    Public WithEvents ImageList01 As System.Windows.Forms.ImageList
    Public WithEvents Button15 As System.Windows.Forms.Button
    Public WithEvents PrintDialog01 As System.Windows.Forms.PrintDialog
    Public WithEvents Button16 As System.Windows.Forms.Button
    Public WithEvents Button17 As System.Windows.Forms.Button
    Public WithEvents Button18 As System.Windows.Forms.Button
    ''' <summary>
    ''' With the default AutoCheck, radio buttons sharing one parent container uncheck each other.
    ''' </summary>
    Public WithEvents RadioButton01 As System.Windows.Forms.RadioButton
    Public WithEvents RadioButton02 As System.Windows.Forms.RadioButton
    Public WithEvents Button19 As System.Windows.Forms.Button
    Public WithEvents ColorDialog01 As System.Windows.Forms.ColorDialog
    Public WithEvents Button20 As System.Windows.Forms.Button
    Public WithEvents Button21 As System.Windows.Forms.Button
    Public WithEvents Button22 As System.Windows.Forms.Button
    Public WithEvents GroupBox03 As System.Windows.Forms.GroupBox
    Public WithEvents ComboBox03 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox04 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can update controls
    ''' directly.
    ''' </summary>
    Public WithEvents Timer01 As System.Windows.Forms.Timer
    Public WithEvents ComboBox05 As System.Windows.Forms.ComboBox
    Public WithEvents OpenFileDialog01 As System.Windows.Forms.OpenFileDialog
    Public WithEvents SaveFileDialog01 As System.Windows.Forms.SaveFileDialog
    Public WithEvents ComboBox06 As System.Windows.Forms.ComboBox
End Class
