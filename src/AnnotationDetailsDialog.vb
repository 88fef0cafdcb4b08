' The details dialog of a word or an annotation, also reached as My.Forms.AnnotationDetailsDialog.
' The caller puts the request in LanguageCodes(8) (Values(8)) and the item
' in LanguageCodes(10) (Values(10)). The box shows the item; OK answers the request:
' - the notes request of the chart (MainForm9.PairChart) is answered by the marker that makes the caller
'   show the annotated results;
' - the request of MainForm9.CosineSimilarity is answered by ErrorCode 623;
' - otherwise an edited item comes back in LanguageCodes(12) with ErrorCode and ImportCode 622,
'   which makes the caller reload its grid.
Partial Friend Class AnnotationDetailsDialog

    Private _item As String = String.Empty
    Private _request As String = String.Empty

    Public Function GetNotesBox() As System.Windows.Forms.TextBox
        Return NotesBox
    End Function

    Public Function GetContentPanel() As System.Windows.Forms.Panel
        Return ContentPanel
    End Function

    Private Sub AnnotationDetailsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _item = DataTools.LanguageCodes(10)
        If _item = String.Empty Then _item = DataTools.Values(10)
        _request = DataTools.LanguageCodes(8)
        If _request = String.Empty Then _request = DataTools.Values(8)
        TitleLabel.Text = _item
        NotesBox.Text = _item
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim edited As String = Trim(NotesBox.Text)
        If _request = StringTable.GetString(-1927821383) Then
            DataTools.LanguageCodes(8) = StringTable.GetString(-1927821490)
        ElseIf _request = StringTable.GetString(-1927928498) Then
            DataTools.ErrorCode = 623
        ElseIf edited <> String.Empty And edited <> _item Then
            DataTools.LanguageCodes(12) = edited
            DataTools.ErrorCode = 622
            DataTools.ImportCode = 622
        End If
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
