Partial Friend NotInheritable Class ChartForm2
    Inherits System.Windows.Forms.Form

    Public WithEvents OutputTextBox As System.Windows.Forms.TextBox
    Public WithEvents HintToolTip As System.Windows.Forms.ToolTip
    Public WithEvents RunButton As System.Windows.Forms.Button
    Public WithEvents ResetButton As System.Windows.Forms.Button
    Public WithEvents IconList As System.Windows.Forms.ImageList
    Public WithEvents StatusLabel As System.Windows.Forms.Label
    Public WithEvents PrintSetup As System.Windows.Forms.PrintDialog
    Public WithEvents ColorPicker As System.Windows.Forms.ColorDialog
    Public WithEvents RefreshTimer As System.Windows.Forms.Timer
    Public WithEvents ChartTypeCombo As System.Windows.Forms.ComboBox
    Public WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Public WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents FontPicker As System.Windows.Forms.FontDialog
    Public WithEvents LegendCombo As System.Windows.Forms.ComboBox
    Public WithEvents DisplayGroup As System.Windows.Forms.GroupBox
    Public WithEvents AxisCombo As System.Windows.Forms.ComboBox
    Public WithEvents AxisGroup As System.Windows.Forms.GroupBox
    Public WithEvents SeriesCombo As System.Windows.Forms.ComboBox
    Public WithEvents SeriesGroup As System.Windows.Forms.GroupBox
    Public WithEvents TitleLabel As System.Windows.Forms.Label
    Public WithEvents LoadButton As System.Windows.Forms.Button
    Public WithEvents SaveButton As System.Windows.Forms.Button
    Public WithEvents NotesBox As System.Windows.Forms.RichTextBox
    Public WithEvents LogoPicture As System.Windows.Forms.PictureBox
    Public WithEvents CaptionLabel As System.Windows.Forms.Label
    Public WithEvents PreviewPicture As System.Windows.Forms.PictureBox
    Public WithEvents ExportButton As System.Windows.Forms.Button
    Public WithEvents ThumbnailPicture As System.Windows.Forms.PictureBox
    Public WithEvents DataGroup As System.Windows.Forms.GroupBox
    Public WithEvents RemoveButton As System.Windows.Forms.Button
    Public WithEvents ClearButton As System.Windows.Forms.Button
End Class
