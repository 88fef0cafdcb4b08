Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

    Friend WithEvents LogoPicture As PictureBox
    Friend WithEvents BannerPicture As PictureBox
    Friend WithEvents GroupTool As Panel
    Public WithEvents LabMenu4 As Button
    Public WithEvents LabMenu3 As Button
    Public WithEvents LabMenu2 As Button
    Friend WithEvents GridPanel As Panel
    Friend WithEvents GridTabs As TabControl
    Friend WithEvents GridTabPage As TabPage
    Friend WithEvents DataGrid As DataGridView
    Friend WithEvents MainToolStrip As ToolStrip
    Friend WithEvents FirstToolButton As ToolStripButton
    Protected WithEvents DescriptionBox As ToolStripTextBox
    Friend WithEvents btnProfile As ToolStripButton
    Friend WithEvents btnChangeNew As ToolStripButton
    Friend WithEvents squareProf As ToolStripButton
    Friend WithEvents SecondToolButton As ToolStripButton

    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' WS_EX_COMPOSITED makes Windows paint this form and all its child controls in one
            ' double-buffered pass. This is what stops the grid and toolbar from flickering while
            ' they redraw.
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    Private Overloads Sub OnFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Frees the form and its controls as soon as it closes, so nothing may use this instance
        ' afterwards.
        Me.Dispose()
    End Sub

    Private Sub ConfirmExit(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim A As String = DataTools.Messages(1291)
        ' Only Yes lets the close go ahead. Any other answer cancels it and leaves the form open.
        If MessageBox.Show(A, StringTable.bst(-1927963170), MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then
            e.Cancel = True
        End If
    End Sub

End Class
