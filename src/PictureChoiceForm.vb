''' <summary>
''' Lets the user pick one of three pictures or cancel, recording the choice in shared DataTools
''' fields before closing. After the form closes, the caller sees ImportCode 3 on cancel and 0
''' otherwise. ExcelAsTableSource and IncludeAssertionsInProfiling tell the three pictures apart.
''' </summary>
Friend NotInheritable Class PictureChoiceForm

    Private Sub PictureChoiceForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The title becomes 69 spaces, so no caption text shows.
        Me.Text = StrDup(69, " ")
        ' Y comes from the form's own height, so a 500-pixel-tall form lands at 300.
        Me.Location = New Point(200, Me.Height - 200)
        FirstPicture.Image = My.Resources.ManyDocs
        SecondPicture.Image = My.Resources.OneDoc
        PictureBox5.Image = My.Resources.Header

        FirstPicture.SizeMode = PictureBoxSizeMode.StretchImage
        SecondPicture.SizeMode = PictureBoxSizeMode.StretchImage
        PictureBox5.SizeMode = PictureBoxSizeMode.StretchImage

        FirstPicture.Refresh()
        SecondPicture.Refresh()
        PictureBox5.Refresh()

        Puls2.Text = UCase(DataTools.Messages(254))
        ' A LanguageIndex outside 1 to 4 leaves the designer's label text unchanged.
        Select Case DataTools.LanguageIndex
            Case 1 : GalleryLabel.Text = StrDup(36, ChrW(32)) & "Data" & " >>> "
            Case 2 : GalleryLabel.Text = StrDup(58, ChrW(32)) & "MY LIBRARY"
            Case 3 : GalleryLabel.Text = UCase("Gallery")
            Case 4 : GalleryLabel.Text = UCase(StrDup(49, ChrW(32)) & "Corpus")
        End Select
    End Sub

    ''' <summary>
    ''' Cancelling leaves both flags at their earlier values.
    ''' </summary>
    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles Puls2.Click
        DataTools.ImportCode = 3
        Me.Close()
    End Sub

    ''' <summary>
    ''' This is the only choice that sets ExcelAsTableSource to False.
    ''' </summary>
    Private Sub FirstPicture_Click(sender As Object, e As EventArgs) Handles FirstPicture.Click
        DataTools.ExcelAsTableSource = False
        DataTools.ImportCode = 0
        DataTools.IncludeAssertionsInProfiling = False
        Me.Close()
    End Sub

    Private Sub SecondPicture_Click(sender As Object, e As EventArgs) Handles SecondPicture.Click
        DataTools.ImportCode = 0
        DataTools.ExcelAsTableSource = True
        DataTools.IncludeAssertionsInProfiling = False
        Me.Close()
    End Sub

    Private Sub PictureBox5_Click(sender As Object, e As EventArgs) Handles PictureBox5.Click
        DataTools.ImportCode = 0
        DataTools.ExcelAsTableSource = True
        DataTools.IncludeAssertionsInProfiling = True
        Me.Close()
    End Sub
End Class
