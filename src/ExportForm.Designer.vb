<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class ExportForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents _toolTip As ToolTip
    Friend WithEvents _saveButton As Button
    Friend WithEvents _importListButton As Button
    Friend WithEvents _helpButton As Button
    Friend WithEvents _cancelList As ListBox
    Friend WithEvents _exitButton As Button
    Friend WithEvents _saveFileDialog As SaveFileDialog
    Friend WithEvents _fontDialog As FontDialog
    Friend WithEvents _colorDialog As ColorDialog
    Friend WithEvents _openFileDialog As OpenFileDialog
    Friend WithEvents _printDialog As PrintDialog
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents _selectedItemsLabel As System.Windows.Forms.Label
    Friend WithEvents _availableItemsLabel As System.Windows.Forms.Label
    Friend WithEvents _hintLabel As System.Windows.Forms.Label
    Friend WithEvents _instructionsLabel As System.Windows.Forms.Label
    Friend WithEvents _titleLabel As System.Windows.Forms.Label
    Friend WithEvents Attendere As System.Windows.Forms.Label
    Friend WithEvents _graphOption4 As System.Windows.Forms.RadioButton
    Friend WithEvents _graphOption3 As System.Windows.Forms.RadioButton
    Friend WithEvents _restartButton As System.Windows.Forms.Button
    Friend WithEvents _clearButton As System.Windows.Forms.Button
    Friend WithEvents _selectAllButton As System.Windows.Forms.Button
    Friend WithEvents _graphOption2 As System.Windows.Forms.RadioButton
    Friend WithEvents _graphGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _graphOption1 As System.Windows.Forms.RadioButton
    Friend WithEvents _graphOption0 As System.Windows.Forms.RadioButton
    Friend WithEvents _vnaLabel As System.Windows.Forms.Label
    Friend WithEvents _netLabel As System.Windows.Forms.Label
    Friend WithEvents _graphmlLabel As System.Windows.Forms.Label
    Friend WithEvents _gmlLabel As System.Windows.Forms.Label
    Friend WithEvents _dlLabel As System.Windows.Forms.Label
    Friend WithEvents _pictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents _pictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents _pictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents _pictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents _pictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents _sunburstPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _optionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _galleryLabel As System.Windows.Forms.Label
    Friend WithEvents _analysisButton As System.Windows.Forms.Button
    Friend WithEvents _trackBar As System.Windows.Forms.TrackBar
    Friend WithEvents _fewLabel As System.Windows.Forms.Label
    Friend WithEvents _allLabel As System.Windows.Forms.Label
    Friend WithEvents _wordCloudPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _mdsPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _barChartPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _csvLabel As System.Windows.Forms.Label
    Friend WithEvents _graphOption5 As System.Windows.Forms.RadioButton

    Private _itemCount As Integer
    Private _stateFlags As Short
    Private _exportFileName As String
    Private _currentFilePath As String
    Private _selectedIndexes() As Integer

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
