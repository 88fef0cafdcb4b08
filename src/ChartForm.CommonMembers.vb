Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' Members of the workbench that its parts use and no part declared: four flags of the text-coding
''' view (ChartForm.TextCoding, ChartForm.GroupKeywords), the handler of ComboBox05, the layout routine and the few
''' steps named only by their callers.
''' </summary>
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ' Set while the text-coding view runs as a correlation (ChartForm.TextCoding).
    Private CorrelationFlag As Boolean
    ' True only while the multiple filter window is open (ChartForm.TextCoding).
    Private MultiFilterActive As Boolean
    ' The word column handed to the multiple filter as OptionValues(17) (ChartForm.TextCoding).
    Private SelectedWordColumn As Integer
    ' The group count that ConfirmAndReset applies (ChartForm.GroupKeywords).
    Private PendingGroupCount As Integer

    ''' <summary>
    ''' The mode list changed: the view on the scatter chart is drawn again for the chosen analysis,
    ''' the way a change of that analysis draws it (the text-coding view calls this when the
    ''' scatter chart is the one shown, ChartForm.TextCoding).
    ''' </summary>
    Private Sub ComboBox05_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox05.SelectedIndexChanged
        If DataTools.IsReady = False Then Exit Sub
        If PesgoViewer.Visible Then HandleCommandClick(ClassificationComboBox, e)
    End Sub

    ''' <summary>
    ''' Lays the window out again after the info strip changed height or the window was
    ''' maximised: the strip stays on top, the left column and the chart area take the rest.
    ''' </summary>
    Private Sub ResizeLayout(ByVal sender As Object, ByVal e As System.EventArgs)
        PerformLayout()
    End Sub

    ''' <summary>
    ''' Brings the window back after the wait or progress window closed: the controls shown or
    ''' hidden meanwhile are laid out and painted at once.
    ''' </summary>
    Private Sub RestoreLayout()
        ResizeLayout(Me, New System.EventArgs)
        Refresh()
    End Sub

    ''' <summary>
    ''' Called before the window closes (OnCloseClick). The workbench keeps its results in the
    ''' database tables, and no part of the code names anything else to keep, so nothing is written
    ''' here.
    ''' </summary>
    Private Sub SaveCurrentState()
    End Sub

    ''' <summary>
    ''' Called before the export format is chosen (ExportButton_Click). No part of the code says
    ''' what it prepares, so it does nothing.
    ''' </summary>
    Private Sub xy()
    End Sub

    ''' <summary>
    ''' Called by the import wizard (OnFormLoad2) to fill the chapter index column of the imported
    ''' table. The statement that does it is in no part of the code, so nothing is run here.
    ''' </summary>
    Private Sub BuildChapterIndex()
    End Sub

    ''' <summary>
    ''' Saves the scatter chart as a picture for a web page, in the folder of the results, named
    ''' after the chart's main title (BuildGraph calls it once, for the larger tables).
    ''' </summary>
    Private Sub SalvaGraficoWeb_UC()
        If String.IsNullOrEmpty(DataTools.ResultPath) Then Exit Sub
        If PesgoViewer.Width <= 0 Or PesgoViewer.Height <= 0 Then Exit Sub
        Dim folder As String = DataTools.ResultPath
        If Not Directory.Exists(folder) Then folder = Path.GetDirectoryName(folder)
        If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Exit Sub
        Dim title As String = PesgoViewer.PeString.MainTitle
        For Each c As Char In Path.GetInvalidFileNameChars()
            title = title.Replace(c, "_"c)
        Next
        If title = String.Empty Then title = PesgoViewer.Name
        Using picture As New Bitmap(PesgoViewer.Width, PesgoViewer.Height)
            PesgoViewer.DrawToBitmap(picture, New Rectangle(0, 0, picture.Width, picture.Height))
            picture.Save(Path.Combine(folder, title & ".png"), ImageFormat.Png)
        End Using
    End Sub

End Class
