' Declares the form's labels, combo box and toolbar text box, and handles closing by zeroing a
' shared array entry, then disposing the form once it has closed.
Imports Microsoft.VisualBasic.FileIO
Imports System.Management

Namespace GalleFen
Partial Public Class FormTabTables
 Inherits System.Windows.Forms.Form

    Public WithEvents Istruisci2 As System.Windows.Forms.Label
    Public WithEvents Istruisci As System.Windows.Forms.Label
    Public WithEvents Information1 As System.Windows.Forms.Label
    Public WithEvents LabSpiega As System.Windows.Forms.Label
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Protected WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox

    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This runs on every closing attempt, even one that is later cancelled, so entry 50 is
        ' zeroed regardless.
        DataTools.dpd(50) = 0

    End Sub

End Class
End Namespace
