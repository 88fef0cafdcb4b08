Namespace GalleFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FormTabTables
    Inherits System.Windows.Forms.Form

    Private _rowIndex As Integer
    Private _binIndex As Short
    Private _fileStem As String
    Private _defaultFileName As String
    Private _footerText As String
    Private _intervalValue As Integer
    Private _labelText As String
    Private _firstValue As Integer
    Private _columnCount As Integer
    Private _statusText As String
    Private LayoutOffsets() As Integer

    ''' <summary>
    ''' These caption strings start as String.Empty rather than Nothing, so they can be read or
    ''' concatenated before anything assigns them.
    ''' </summary>
    Private CaptionText As String = String.Empty
    Private _captionText As String = String.Empty
    Private _captionText2 As String = String.Empty
    Private _fourthText As String = String.Empty

    ''' <summary>
    ''' InitializeComponent builds the form's controls, so it runs before other code can touch them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Owned components are released only on an explicit Dispose; when disposing is False
            ' the call comes from finalization, where other managed objects may already be gone.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' In Finally, so the base form is released even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
