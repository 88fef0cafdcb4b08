' Windows Forms form whose constructor builds the designer layout and then runs
' PlaceMissingControls, whose Dispose frees the designer component container before the base form,
' and whose private fields hold row, point, label, total, menu-text and load state.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form

    Private _maxRows As Decimal = 250D

    Private _textFormat As StringFormat

    ''' <summary>
    ''' A VB array bound of 300 gives 301 slots, indices 0 through 300.
    ''' </summary>
    Private _pointLabels(300) As String

    Private _rowStep As Short
    Private SampleCount As Integer
    Private _rowIndex As Integer
    Private _columnIndex As Integer

    Private MaxAbsX As Single
    Private MaxAbsY As Single
    Private DataMode As Short
    Private PointCount As Integer
    Private _statusText As String

    Private FirstMenuText As String
    Private SecondMenuText As String

    Private FirstRecordCount As Integer
    Private RecordCount As Integer
    Private _startIndex As Integer
    Private _endIndex As Integer

    Private RowOneTotal As Single
    Private RowTwoTotal As Single
    Private SelectedView As Short
    Private CategoryCount As Integer
    Private GrandTotal As Integer
    Private _pointCount As Integer
    Private ValueIndex As Integer
    Private AnnotationIndex As Integer
    Private DetailRowIndex As Integer
    Private _mapName As String

    Private SecondRecordCount As Integer

    Private _yOffset As Integer

    Private PageOffset As Integer

    Private PreviousX As Single

    Private AnnotationTexts() As String
    Private ScaleMode As Short
    Private IsLoaded As Boolean = False
    Private _selectedName As String
    Private ExtraLabel As String = String.Empty
    Private _isLoaded As Boolean = False

    Private SubmenuTitles() As String
    ''' <summary>
    ''' The bound of 16 gives 17 slots, indices 0 through 16.
    ''' </summary>
    Private _labels(16) As String

    Private HasPointLabels As Boolean = False
    Private _isReady As Boolean = True

    Private _actionHint As String = String.Empty

    Public Sub New()
        InitializeComponent()
        ' PlaceMissingControls runs after InitializeComponent, so the designer's controls already
        ' exist when it runs.
        PlaceMissingControls()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False, as on the finalizer path, the managed component container
            ' is left alone.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' In the Finally block, the base form is disposed even if disposing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
