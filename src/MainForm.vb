' Designer-generated Windows Forms form whose constructor calls InitializeComponent and whose
' Dispose override releases the shared component container before base disposal; it also declares
' private fields for a file name, chart and menu text, counters and running values.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Private _currentFileName As String
    Private MaxIndex As Integer
    Private _currentValue As Single
    Private _rowIndex As Integer
    Private PointCount As Integer
    Private ChartName As String
    Private PrimaryMenuText As String
    Private TertiaryMenuText As String
    Private ValueSum As Integer
    Private MaxItems As Int16
    Private TotalValue As Single
    Private PointIndex As Integer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally guarantees MyBase.Dispose runs even if disposing the container throws.
        Try
            ' Components are released only on explicit disposal and only when a container exists.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
