' A Windows Forms window class marked as designer-generated, holding a block of private counters,
' labels, sizes and flags alongside the designer's component container. The constructor sets up
' the form through InitializeComponent, and Dispose releases the component container before
' handing off to the base form's cleanup.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class ChartForm2
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), and the
            ' Nothing check skips the call when no container was ever created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Runs last and unconditionally, so the base form's own cleanup always follows the
            ' components.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form

#Region "Dichiarazioni"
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
    ''' These flags start as False, which matches the default value of a Boolean field anyway.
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
    ''' InitializeComponent should stay the first statement so that designer-built controls exist
    ''' before any later constructor code touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
