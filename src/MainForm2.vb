' Declares form state for word, variable, span, n-gram, report and corpus-path settings, plus a
' component container that is released when the form is disposed.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial NotInheritable Class MainForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Released in Dispose only when disposing is True and the container has been assigned.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer

    Private _currentWord As String
    Private _currentVariable As String
    Private _minOccurrence As Integer
    Private RowIndex As Integer
    Private _corpusFilePath As String
    Private ReportName As String
    Private ReportFileName As String
    Private _ngramLength As Integer
    Private RowText As String
    Private _leftSpan As Integer
    Private _rightSpan As Integer
    Private Words() As String
    Private _currentIndex As Integer = 0
    Private _isBusy As Boolean = False
    Private _isLoaded As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's disposal run even if disposing the container
        ' throws.
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
