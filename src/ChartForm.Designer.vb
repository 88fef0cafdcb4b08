<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    Private RowLabels(50) As String
    Private _isReady As Boolean
    Private _selectedIndex As Integer
    Private _columnCount As Integer
    Private _currentIndex As Integer
    Private _variableCount As Integer
    Private _currentFileName As String
    Private _progress As Single
    Private _firstColumn(100000) As Single
    Private Coordinates(100000) As Single
    Private _firstNames(100000) As String
    Private _lemmas(100000) As String
    Private _categories(100000) As String
    Private _counts(50) As Integer
    Private _clusterIds(50) As Integer
    Private Values(50, 50) As Double
    Private _countMatrix(50, 50) As Integer
    Private _cube(20, 50, 50) As Integer
    Private _flags(2) As Short
    Private SelectionIds(20) As Integer
    Private SelectionCounts(20) As Integer
    Private _maxValue As Integer
    Private _autoScale As Boolean
    Private SampleCount As Integer
    Private _isLoaded As Boolean
    Private _isBusy As Boolean
    Private _hasData As Boolean
    Private ItemCount As Integer
    Private GroupCount As Integer
    Private _hasResults As Boolean
    Private Paths() As String
    Private _isInitialized As Boolean = False
    Private _resultTable As System.Data.DataTable
    Private _minValue As Single
    Private _maxValue2 As Single

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents _extractButton As System.Windows.Forms.Button
    Friend WithEvents _cancelButton As System.Windows.Forms.Button
    Friend WithEvents _labelButton As System.Windows.Forms.Button
    Friend WithEvents _bayesButton As System.Windows.Forms.Button
    Friend WithEvents _clusterGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _partitionButton As System.Windows.Forms.Button
    Friend WithEvents _weightButton As System.Windows.Forms.Button
    Friend WithEvents _sentenceButton As System.Windows.Forms.Button
    Friend WithEvents _wordButton As System.Windows.Forms.Button
    Friend WithEvents _secondClusterButton As System.Windows.Forms.Button
    Friend WithEvents _variableGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _newViewCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _corpusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _exportDictButton As System.Windows.Forms.Button
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _clusterCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _exitButton As System.Windows.Forms.Button
    Friend WithEvents _helpButton As System.Windows.Forms.Button
    Friend WithEvents _saveButton As System.Windows.Forms.Button
    Friend WithEvents _chartControl As Gigasoft.ProEssentials.Pego
    Friend WithEvents _chart3DControl As Gigasoft.ProEssentials.Pe3do
    Friend WithEvents _gridChartControl As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents _discourseButton As System.Windows.Forms.Button
    Friend WithEvents _imageList As System.Windows.Forms.ImageList
    Friend WithEvents _simDocButton As System.Windows.Forms.Button
    Friend WithEvents _printDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents _netOutButton As System.Windows.Forms.Button
    Friend WithEvents _lastTwentyButton As System.Windows.Forms.Button
    Friend WithEvents _themeStartButton As System.Windows.Forms.Button
    Friend WithEvents _sequenceOption1 As System.Windows.Forms.RadioButton
    Friend WithEvents _sequenceOption0 As System.Windows.Forms.RadioButton
    Friend WithEvents _stopButton As System.Windows.Forms.Button
    Friend WithEvents _colorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents _continueButton As System.Windows.Forms.Button
    Friend WithEvents _fastButton As System.Windows.Forms.Button
    Friend WithEvents _slowButton As System.Windows.Forms.Button
    Friend WithEvents _dynamicGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _dynamicCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _bothCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _timer As System.Windows.Forms.Timer
    Friend WithEvents _variablesCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _pepcoChart As Gigasoft.ProEssentials.Pepco
    Friend WithEvents _dataGrid As DataGridView
    Friend WithEvents _outputPanel As Panel
    Friend WithEvents _startPanel As Panel
    Friend WithEvents _toolsPanel As Panel
    Friend WithEvents _buttonsPanel As Panel
    Friend WithEvents _mainGroup As GroupBox
    Friend WithEvents _tableContextMenu As ContextMenuStrip
    Friend WithEvents _tableMenuItem2 As ToolStripMenuItem
    Friend WithEvents _tableMenuItem3 As ToolStripMenuItem
    Friend WithEvents _chartContextMenu As ContextMenuStrip
    Friend WithEvents _showValuesMenuItem As ToolStripMenuItem
    Friend WithEvents _exportXlsMenuItem As ToolStripMenuItem
    Friend WithEvents _exportCsvMenuItem As ToolStripMenuItem
    Friend WithEvents _clickHintMenuItem As ToolStripMenuItem
    Friend WithEvents _newLemmaRadio As RadioButton
    Friend WithEvents _newVariableRadio As RadioButton
    Friend WithEvents _toolStrip As ToolStrip
    Friend WithEvents _toolStripButton As ToolStripButton
    Friend WithEvents _toolStripSplitButton As ToolStripSplitButton
    Friend WithEvents _reduceMenuItem As ToolStripMenuItem
    Friend WithEvents _enlargeMenuItem As ToolStripMenuItem
    Friend WithEvents _toolStripSecondButton As ToolStripButton
End Class
