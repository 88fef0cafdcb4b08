Imports System.IO

Namespace GalleFen

    ' The text segmenter (MainForm8.ProjectFiles, action 5). It cuts a text file into segments of a chosen
    ' number of words, one segment a line, writes them beside the source as <name>_segments.txt and
    ' hands that file on in DataTools.SelectedFilePath with the count in DataTools.SegmentCount.
    ' Cancel leaves an empty path and a count of 0.
    Partial Friend Class FormSegmenter

        Private Sub FormSegmenter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            DataTools.SelectedFilePath = String.Empty
            DataTools.SegmentCount = 0
        End Sub

        Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
            If OpenDialog.ShowDialog(Me) = DialogResult.OK Then FileTextBox.Text = OpenDialog.FileName
        End Sub

        Private Sub SegmentButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SegmentButton.Click
            Dim source As String = Trim(FileTextBox.Text)
            If Not File.Exists(source) Then Exit Sub
            Dim words As String() = File.ReadAllText(source).Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim size As Integer = CInt(SizeBox.Value)
            Dim segments As New List(Of String)
            For start As Integer = 0 To words.Length - 1 Step size
                segments.Add(String.Join(" ", words, start, Math.Min(size, words.Length - start)))
            Next
            Dim target As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(source)), System.IO.Path.GetFileNameWithoutExtension(source) & "_segments.txt")
            File.WriteAllLines(target, segments.ToArray())
            DataTools.SelectedFilePath = target
            DataTools.SegmentCount = segments.Count
            Me.Close()
        End Sub

        Private Sub AbortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbortButton.Click
            DataTools.SelectedFilePath = String.Empty
            DataTools.SegmentCount = 0
            Me.Close()
        End Sub

    End Class

End Namespace
