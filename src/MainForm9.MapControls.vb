' Holds the form's buttons, group boxes, combo boxes, one text box and labels as public WithEvents
' fields, so code outside the form can reach them and any Handles clause in the class binds to
' their events.
Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because each field is WithEvents, assigning a new control to it moves Handles-bound handlers
    ''' from the old control to the new one, and setting it to Nothing detaches them.
    ''' </summary>
    Public WithEvents _subsetsButton As System.Windows.Forms.Button
    Public WithEvents _tableButton As System.Windows.Forms.Button
    Public WithEvents _indexFrame As System.Windows.Forms.GroupBox
    Public WithEvents _graphicsFrame As System.Windows.Forms.GroupBox
    Public WithEvents _mapComboBox As System.Windows.Forms.ComboBox
    Public WithEvents _corpusRefBox As System.Windows.Forms.TextBox
    Public WithEvents _indexSelector As System.Windows.Forms.ComboBox
    Public WithEvents _measureButton As System.Windows.Forms.Button
    Public WithEvents _coupleGraphsButton As System.Windows.Forms.Button
    Public WithEvents _primoLabel As System.Windows.Forms.Label
    Public WithEvents _secondoLabel As System.Windows.Forms.Label
    Public WithEvents _primoLeftButton As System.Windows.Forms.Button
    Public WithEvents _secondoLeftButton As System.Windows.Forms.Button
    Public WithEvents _affFrame As System.Windows.Forms.GroupBox
    Public WithEvents _factorCombo As System.Windows.Forms.ComboBox
    Public WithEvents _secondoCombo As System.Windows.Forms.ComboBox
    Public WithEvents _primoCombo As System.Windows.Forms.ComboBox
    Public WithEvents _axisYLabel As System.Windows.Forms.Label
    Public WithEvents _axisXLabel As System.Windows.Forms.Label
    Public WithEvents _testLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' These fields are Public, so any code holding the form, not only the form itself, can replace
    ''' or reconfigure these controls.
    ''' </summary>
    Public WithEvents _secondaryGraphFrame As System.Windows.Forms.GroupBox
    Public WithEvents _secondaryMapCombo As System.Windows.Forms.ComboBox
    Public WithEvents _secondarySubsetsButton As System.Windows.Forms.Button
    Public WithEvents _secondaryTableFrame As System.Windows.Forms.GroupBox

End Class
