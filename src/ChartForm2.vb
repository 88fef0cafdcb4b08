<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class ChartForm2
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is always disposed, even if disposing the
        ' component container throws. Without it, the window handle and the base resources could
        ' be left behind.
        Try
            ' When disposing is False (the finalizer path), managed components must not be
            ' touched, because they may already have been finalized. The container can still be
            ' Nothing here, so it is checked before use.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form

    ''' <summary>
    ''' These fields are declared WithEvents so that Handles clauses can bind to them. Assigning a
    ''' new control to one of them moves those handlers from the old instance to the new one. While
    ''' a field is Nothing, no handler runs for it.
    ''' </summary>
    Friend WithEvents _rifCorpusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _exitButton As System.Windows.Forms.Button
    Friend WithEvents _helpButton As System.Windows.Forms.Button
    Friend WithEvents _exportButton As System.Windows.Forms.Button
    Friend WithEvents _pegoChart As Gigasoft.ProEssentials.Pego
    Friend WithEvents _pe3doChart As Gigasoft.ProEssentials.Pe3do
    Friend WithEvents _pesgoChart As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents _imageList As System.Windows.Forms.ImageList
    Friend WithEvents _waitLabel As System.Windows.Forms.Label
    Friend WithEvents _printDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents _colorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents _timer As System.Windows.Forms.Timer
    Friend WithEvents _drawComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _fontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents _graphSelectComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _graphFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _firstComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _xFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _secondComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _yFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _outputPanel As System.Windows.Forms.Panel
    Friend WithEvents _toolsPanel As System.Windows.Forms.Panel
    Friend WithEvents _pulsePanel As System.Windows.Forms.Panel
    Friend WithEvents _matrixClusterLabel As System.Windows.Forms.Label
    Friend WithEvents _shortHelpLabel As System.Windows.Forms.Label
    Friend WithEvents _saveButton As System.Windows.Forms.Button
    Friend WithEvents _eigenvalueGraphButton As System.Windows.Forms.Button
    Friend WithEvents _anacoTable As System.Windows.Forms.RichTextBox
    Friend WithEvents _picture2 As System.Windows.Forms.PictureBox
    Friend WithEvents _label5 As System.Windows.Forms.Label
    Friend WithEvents _image1 As System.Windows.Forms.PictureBox
    Friend WithEvents _clusterButton As System.Windows.Forms.Button
    Friend WithEvents _suggestionPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _dataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents _svdFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _svdSummaryButton As System.Windows.Forms.Button
    Friend WithEvents _svdDocumentsButton As System.Windows.Forms.Button
    Friend WithEvents _svdWordsButton As System.Windows.Forms.Button
    Friend WithEvents _contextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _saveAsXlsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _saveAsCsvMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _toolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _toolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents _reduceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _enlargeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _searchTextBoxItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents _actionButtonItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents _vTestFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _factorComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _bothButton As System.Windows.Forms.Button
    Friend WithEvents _labVTestComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _clusterSvdButton As System.Windows.Forms.Button

#Region "Dichiarazioni"
    ''' <summary>
    ''' These fields have no initializer, so numbers start at 0 and strings start at Nothing, not at
    ''' an empty string. Code that reads a string field before setting it must handle Nothing.
    ''' </summary>
    Private _maxValue As Integer
    Private _firstShortValue As Short
    Private _secondShortValue As Short
    Private _firstLabelText As String
    Private _rowCount As Integer
    Private _columnCount As Integer
    Private _auxiliaryCount As Integer
    Private _wordCount As Integer
    Private _clusterCount As Integer
    Private _factorCount As Integer
    Private _topWordCount As Integer
    Private _pointCount As Integer
    Private _iterationCount As Integer
    Private _runLabel As String
    Private _subtitleText As String
    Private _pageNumber As Integer
    Private _exportFileName As String
    Private _graphWidth As Integer
    Private _graphHeight As Integer
    Private _xAxisTitle As String
    Private _yAxisTitle As String
    Private _legendText As String
    Private _minValue As Integer
    Private _maxValue2 As Integer
    Private _currentStep As Integer
    Private _statusText As String
    Private _helpText As String
    ''' <summary>
    ''' Boolean fields already start at False, so these explicit initializers do not change
    ''' behaviour.
    ''' </summary>
    Private _isLoaded As Boolean = False
    Private _selectedGraphKind As Short
    Private _lastResultCode As Integer
    Private _lastErrorText As String
    Private _outputPath As String
    Private _seedValue As Integer
    Private _auxiliaryValue As Integer
    Private _threshold As Single
    Private _scaleFactor As Single
    Private _pixelOffset As Integer
    Private _isBusy As Boolean
    Private _sampleSize As Integer
    Private _rowIndex As Integer
    Private _columnCursor As Integer
    Private _periodIndex As Integer
    Private _defaultMax As Short
    Private _currentName As String
    Private _tableOffset As Integer
    Private _columnOffset As Integer
    Private _rowOffset As Integer
    Private _isExporting As Boolean = False
    Private _isClosing As Boolean = False
#End Region

    ''' <summary>
    ''' InitializeComponent must run first. Any code added after it in this constructor can then
    ''' rely on the controls existing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
