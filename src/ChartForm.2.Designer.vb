Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _factorFrameCombo As System.Windows.Forms.ComboBox
    Public WithEvents _fontDialog As System.Windows.Forms.FontDialog
    Public WithEvents _repertoireRichText As System.Windows.Forms.RichTextBox
    Public WithEvents _lemmaCombo As System.Windows.Forms.ComboBox
    Public WithEvents _chartsGroup As System.Windows.Forms.GroupBox
    Public WithEvents _firstCombo As System.Windows.Forms.ComboBox
    Public WithEvents _xGroup As System.Windows.Forms.GroupBox
    Public WithEvents _secondCombo As System.Windows.Forms.ComboBox
    Public WithEvents _yGroup As System.Windows.Forms.GroupBox
    Public WithEvents _factorCombo As System.Windows.Forms.ComboBox
    Public WithEvents _buildLabel As System.Windows.Forms.Label
    Public WithEvents _archiveLabel As System.Windows.Forms.Label
    Public WithEvents _characterizationLabel As System.Windows.Forms.Label
    Public WithEvents _preparationLabel As System.Windows.Forms.Label
    Public WithEvents _analysisLabel As System.Windows.Forms.Label
    Public WithEvents _image As System.Windows.Forms.PictureBox
    Public WithEvents _hintLabel As System.Windows.Forms.Label
    Public WithEvents _picture As System.Windows.Forms.PictureBox
    Public WithEvents _exportButton As System.Windows.Forms.Button
    Public WithEvents _overTreeButton As System.Windows.Forms.Button
    Protected WithEvents _toolStripTextBox As System.Windows.Forms.ToolStripTextBox

    Protected Overloads Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property
End Class
