' Stands in for SautinSoft.PdfFocus (New, Serial, OpenPdf, PageCount, ToText): the text of a PDF
' file. Reading is handed on to PdfPig (UglyToad.PdfPig) and its content-order text extractor.
Imports System.IO
Imports System.Text
Imports UglyToad.PdfPig
Imports UglyToad.PdfPig.DocumentLayoutAnalysis.TextExtractor

Namespace SautinSoft

    Public Class PdfFocus
        Private pages As List(Of String)

        ''' <summary>Held as given; the stand-in needs no serial.</summary>
        Public Property Serial As String

        ''' <summary>
        ''' Reads the file's pages. A file that cannot be read as a PDF leaves no document open, so
        ''' PageCount is 0 (the caller then reports a PDF with no pages); the result is 0 when the
        ''' file was read and 1 when it was not.
        ''' </summary>
        Public Function OpenPdf(ByVal path As String) As Integer
            pages = Nothing
            Try
                Dim read As New List(Of String)
                Using document As PdfDocument = PdfDocument.Open(path, Nothing)
                    For Each page As Content.Page In document.GetPages()
                        read.Add(ContentOrderTextExtractor.GetText(page, False))
                    Next
                End Using
                pages = read
                Return 0
            Catch ex As Exception
                Return 1
            End Try
        End Function

        Public ReadOnly Property PageCount As Integer
            Get
                If pages Is Nothing Then Return 0
                Return pages.Count
            End Get
        End Property

        ''' <summary>The text of all pages, one after the other; empty when no page has text.</summary>
        Public Function ToText() As String
            If pages Is Nothing Then Return String.Empty
            Dim text As New StringBuilder()
            For Each pageText As String In pages
                If pageText.Trim().Length = 0 Then Continue For
                If text.Length > 0 Then text.AppendLine()
                text.Append(pageText)
            Next
            Return text.ToString()
        End Function
    End Class

End Namespace
