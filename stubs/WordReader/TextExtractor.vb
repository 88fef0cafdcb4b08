' Stands in for Code7248.word_reader.TextExtractor (New(path), ExtractText): the text of a Word
' file. A .docx is read through DocumentFormat.OpenXml, one line per paragraph. A binary .doc has
' no served reader: ExtractText throws for it, as for any file that is not a .docx package.
Imports System.IO
Imports System.Text
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing

Namespace Code7248.word_reader

    Public Class TextExtractor
        Private ReadOnly path As String

        Public Sub New(ByVal path As String)
            Me.path = path
        End Sub

        Public Function ExtractText() As String
            Dim text As New StringBuilder()
            Using document As WordprocessingDocument = WordprocessingDocument.Open(path, False)
                Dim body As Body = document.MainDocumentPart.Document.Body
                If body IsNot Nothing Then
                    For Each paragraph As Paragraph In body.Descendants(Of Paragraph)()
                        text.AppendLine(ParagraphText(paragraph))
                    Next
                End If
            End Using
            Return text.ToString()
        End Function

        ''' <summary>The paragraph's text, with its tabs and line breaks kept.</summary>
        Private Shared Function ParagraphText(ByVal paragraph As Paragraph) As String
            Dim line As New StringBuilder()
            For Each element In paragraph.Descendants()
                If TypeOf element Is Text Then
                    line.Append(DirectCast(element, Text).Text)
                ElseIf TypeOf element Is TabChar Then
                    line.Append(vbTab)
                ElseIf TypeOf element Is Break Then
                    line.AppendLine()
                End If
            Next
            Return line.ToString()
        End Function
    End Class

End Namespace
