' Declares the controls of a Windows Forms window as fields of a sealed partial form class, so the
' other partial parts of the class can share them. Each field is declared WithEvents, which lets
' methods in the class bind to that control's events with Handles clauses. Those bindings follow
' the field, so assigning a new control instance to it moves the handlers to that instance. Until
' a control is assigned, each field holds Nothing, and reading its members raises a
' NullReferenceException. Because the class is Friend, the Public fields are reachable only from
' within the same assembly.
Partial Friend NotInheritable Class MainForm3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Group1 is the only field declared Friend rather than Public; because the class itself is
    ''' Friend, both modifiers give the same assembly-wide reach in practice.
    ''' </summary>
    Friend WithEvents Group1 As System.Windows.Forms.GroupBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' Radio buttons left with their default AutoCheck setting clear each other only when they
    ''' share the same parent container. So which of these buttons act as one choice depends on
    ''' where each is added, not on the order of these declarations.
    ''' </summary>
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents PreliminaryLabel As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents Button3 As System.Windows.Forms.Button
    Public WithEvents Group2 As System.Windows.Forms.GroupBox
    Public WithEvents Option3 As System.Windows.Forms.RadioButton
    Public WithEvents SampleOption2 As System.Windows.Forms.RadioButton
    Public WithEvents Option5 As System.Windows.Forms.RadioButton
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Group3 As System.Windows.Forms.GroupBox
    Public WithEvents EstimatedTimeOption As System.Windows.Forms.RadioButton
    Public WithEvents Option7 As System.Windows.Forms.RadioButton
    Public WithEvents Option8 As System.Windows.Forms.RadioButton
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Group4 As System.Windows.Forms.GroupBox
    Public WithEvents Option9 As System.Windows.Forms.RadioButton
    Public WithEvents Option10 As System.Windows.Forms.RadioButton
    Public WithEvents Option11 As System.Windows.Forms.RadioButton
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Group5 As System.Windows.Forms.GroupBox
    Public WithEvents Option12 As System.Windows.Forms.RadioButton
    Public WithEvents Option13 As System.Windows.Forms.RadioButton
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A ComboBox reports SelectedIndex as -1 while nothing is selected, so code reading it must
    ''' allow for that case.
    ''' </summary>
    Public WithEvents MeasureComboBox As System.Windows.Forms.ComboBox
    Public WithEvents SimpleOption1 As System.Windows.Forms.RadioButton
    Public WithEvents SimpleOption2 As System.Windows.Forms.RadioButton
    Public WithEvents SubstituteTextBox As System.Windows.Forms.TextBox
End Class
