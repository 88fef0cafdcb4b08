' Designer-side setup for a sealed form: construction builds its controls, and disposal releases
' the component container before the base form cleans up.
Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm3
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    Private _lastSelectedText As String, _selectedIndex As Int32, _selectedName As String, _currentFilePath As String

    Private _centerRequested As Boolean = False

    Public Sub New()
        ' Builds the controls during construction, so they exist before the form is first shown.
        InitializeControls()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, not from the finalizer, and
            ' only if the container was created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still disposes even if a component throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
