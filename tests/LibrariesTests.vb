Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports X = DocumentFormat.OpenXml.Spreadsheet

' The jobs that use the outside libraries (stemmers, PDF and Word text, workbook sheets, Louvain
' communities, hierarchical clustering), each through the program's own caller.
Public Class LibrariesTests
    Inherits UiTest

    Private Shared Function Invoke(ByVal target As Object, ByVal type As Type, ByVal name As String, ParamArray args As Object()) As Object
        Dim method As MethodInfo = type.GetMethods(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static Or BindingFlags.Instance).
            First(Function(m) m.Name = name AndAlso m.GetParameters().Length = args.Length)
        Try
            Return method.Invoke(target, args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    ' Answers a file dialog of Mono's Windows Forms: types the path into its file name box and opens it.
    Private Shared Function PickFile(ByVal path As String) As Action(Of Form)
        Return Sub(f As Form)
                   Dim accept As Button = TryCast(f.AcceptButton, Button)
                   Dim nameBox As ComboBox = f.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   If accept Is Nothing OrElse nameBox Is Nothing Then Return
                   nameBox.Text = path
                   accept.PerformClick()
               End Sub
    End Function

    Private Shared Function TempFile(ByVal extension As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "libtest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, "sample" & extension)
    End Function

    ' A one-page PDF whose content stream draws the given lines in Helvetica.
    Private Shared Sub WritePdf(ByVal target As String, ByVal lines As String())
        Dim content As New StringBuilder("BT /F1 12 Tf 72 720 Td 16 TL")
        For Each line As String In lines
            content.Append(" (" & line & ") Tj T*")
        Next
        content.Append(" ET")
        Dim objects As String() = {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
            "<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content.ToString() & vbLf & "endstream",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>"}
        Dim pdf As New StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New List(Of Integer)
        For i As Integer = 0 To objects.Length - 1
            offsets.Add(pdf.Length)
            pdf.Append((i + 1) & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref As Integer = pdf.Length
        pdf.Append("xref" & vbLf & "0 " & (objects.Length + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each offset As Integer In offsets
            pdf.Append(offset.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        pdf.Append("trailer" & vbLf & "<< /Size " & (objects.Length + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        File.WriteAllText(target, pdf.ToString(), Encoding.ASCII)
    End Sub

    Private Shared Sub WriteDocx(ByVal file As String, ByVal paragraphs As String())
        Using document As WordprocessingDocument = WordprocessingDocument.Create(file, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            Dim body As New W.Body()
            For Each text As String In paragraphs
                body.AppendChild(New W.Paragraph(New W.Run(New W.Text(text))))
            Next
            document.AddMainDocumentPart().Document = New W.Document(body)
        End Using
    End Sub

    Private Shared Sub WriteXlsx(ByVal file As String, ByVal sheetNames As String())
        Using workbook As SpreadsheetDocument = SpreadsheetDocument.Create(file, DocumentFormat.OpenXml.SpreadsheetDocumentType.Workbook)
            Dim workbookPart As WorkbookPart = workbook.AddWorkbookPart()
            workbookPart.Workbook = New X.Workbook(New X.Sheets())
            Dim id As UInteger = 1
            For Each name As String In sheetNames
                Dim sheetPart As WorksheetPart = workbookPart.AddNewPart(Of WorksheetPart)()
                sheetPart.Worksheet = New X.Worksheet(New X.SheetData(New X.Row(New X.Cell() With {.CellReference = "A1", .DataType = X.CellValues.InlineString, .InlineString = New X.InlineString(New X.Text("Title"))})))
                workbookPart.Workbook.Sheets.AppendChild(New X.Sheet() With {.Id = workbookPart.GetIdOfPart(sheetPart), .SheetId = id, .Name = name})
                id += 1UI
            Next
        End Using
    End Sub

    ' StemWords (DatabaseSetup.Stemming.vb with the two-argument overload of DatabaseSetup.CsvTables.vb) in the English and the
    ' Italian branch; its caller RunSetup stops at hidden SQL before it, so it is called as RunSetup
    ' calls it, with the language code set to the token each branch compares with.
    <Fact>
    Public Sub StemWordsStemsEnglishAndItalianAndCopiesShortWords()
        Ui.FreshDatabase()
        Dim language As String = DataTools.LanguageCodes(20)
        Ui.Run(Sub()
                   Dim english As String() = {"connections", "running", "cat", "cats"}
                   Dim englishStems(3) As String
                   DataTools.LanguageCodes(20) = StringTable.bst(-1927968395)
                   Invoke(Nothing, GetType(DatabaseSetup), "StemWords", 3L, english, englishStems)
                   Assert.Equal({"connect", "run", "cat", "cat"}, englishStems)
                   Assert.Equal(StringTable.bst(-1927366514), My.Forms.MainForm8.attendere.Text)

                   ' The index bound is inclusive: e = 1 stems the first two words only.
                   Dim italian As String() = {"abbandonata", "gattini", "re"}
                   Dim italianStems(2) As String
                   DataTools.LanguageCodes(20) = StringTable.bst(-1927968488)
                   Invoke(Nothing, GetType(DatabaseSetup), "StemWords", 1L, italian, italianStems)
                   Assert.Equal({"abbandon", "gattin", Nothing}, italianStems)
                   Assert.Equal("gattin", DatabaseSetup.LastStemmed)
                   DataTools.LanguageCodes(20) = language
               End Sub)
    End Sub

    ' ComputeCommunities (ReportExporter.Communities.vb) on two triangles joined by one edge: Louvain's
    ' partition and dendrogram run, the level-0 table left by an earlier run is dropped, and the
    ' job stops at the hidden statement built around that level table's name.
    <Fact>
    Public Sub ComputeCommunitiesRunsLouvainUpToTheFirstLevelTable()
        Ui.FreshDatabase()
        Dim edges As New DataTable
        edges.Columns.Add("a") : edges.Columns.Add("b") : edges.Columns.Add("w")
        Dim triples As Integer() = {1, 2, 3, 2, 3, 3, 1, 3, 3, 4, 5, 3, 5, 6, 3, 4, 6, 3, 3, 4, 1}
        For i As Integer = 0 To triples.Length - 1 Step 3
            edges.Rows.Add(triples(i), triples(i + 1), triples(i + 2))
        Next
        Dim level0 As String = StringTable.GetString(-1927300960) & "0"
        Dim leftover As New DataTable
        leftover.Columns.Add("x")
        DataTools.SaveTable(leftover, level0)

        Dim failure As Exception = Record.Exception(Sub() Ui.Run(Sub() ReportExporter.ComputeCommunities(edges)))

        Assert.Equal("SqlException", failure.GetType().Name)
        Assert.False(DataTools.TableExists(level0))
        Assert.Equal(StringTable.GetString(-1927840716) & level0 & StringTable.GetString(-1927300930), DataTools.CurrentCommand)
    End Sub

    ' The dendrogram export (ExportForm.Clustering.vb RunLocalCheck -> ExportForm.GraphMaps.vb RunClusteringAndExport,
    ' which hands the proximities to multidendrograms): in analysis mode 3 a missing result table
    ' still goes on, the user is asked, Yes goes on, the leftover work tables are dropped, and the
    ' job stops at the first hidden statement, before the proximity table (hidden name) is read.
    <Fact>
    Public Sub DendrogramExportAsksThenDropsLeftoverTablesBeforeItsHiddenQueries()
        Ui.FreshDatabase()
        Dim leftovers As String() = {StringTable.GetString(-1927824300), StringTable.GetString(-1927825037)}
        For Each name As String In leftovers
            Dim t As New DataTable
            t.Columns.Add("x")
            DataTools.SaveTable(t, name)
        Next
        DataTools.AnalysisMode = 3
        DataTools.DecompositionMode = 0
        DataTools.OutputType = 3
        DataTools.SourceMode = 1
        DataTools.SelectionMode = 0
        Dim seen As List(Of String) = Nothing
        Dim failure As Exception = Record.Exception(
            Sub() Ui.Run(Sub()
                             Dim form As New ExportForm()
                             seen = New List(Of String)
                             Try
                                 Ui.CloseDialogs(Sub() Invoke(form, GetType(ExportForm), "RunLocalCheck", Nothing, EventArgs.Empty),
                                                 Sub(f)
                                                     seen.Add(f.GetType().Name)
                                                     CType(f.AcceptButton, Button).PerformClick()
                                                 End Sub)
                             Finally
                                 form.Dispose()
                             End Try
                         End Sub))

        Assert.Equal("SqlException", failure.GetType().Name)
        Assert.Equal({"MessageBoxForm"}, seen)
        Assert.Equal(1, DataTools.ClusterSource)
        Assert.All(leftovers, Sub(name) Assert.False(DataTools.TableExists(name)))
    End Sub

    ' FormTabDemo's import (Browse): a .docx read through Code7248's extractor and a PDF through
    ' PdfFocus both land in the preview, and the destination folder is the file's folder.
    <Fact>
    Public Sub ImportBrowseReadsDocxAndPdfIntoThePreview()
        Ui.FreshDatabase()
        Dim docx As String = TempFile(".docx")
        WriteDocx(docx, {"Alpha paragraph one", "Beta paragraph two"})
        Dim pdf As String = TempFile(".pdf")
        WritePdf(pdf, {"Gamma first line", "Delta second line"})
        Ui.Run(Sub()
                   Dim form As New GalleFen.FormTabDemo With {.ImportFromFile = True}
                   form.Show()
                   Ui.CloseDialogs(Sub() form.Browse.PerformClick(), PickFile(docx))
                   Assert.Equal("Alpha paragraph one" & vbCrLf & "Beta paragraph two", form.txtCorpusDetail.Text.Replace(vbCr, "").Trim().Replace(vbLf, vbCrLf))
                   Assert.Equal(Path.GetDirectoryName(docx), form.DestFolder.Text)

                   Ui.CloseDialogs(Sub() form.Browse.PerformClick(), PickFile(pdf))
                   Assert.Contains("Gamma first line", form.txtCorpusDetail.Text)
                   Assert.Contains("Delta second line", form.txtCorpusDetail.Text)
                   Assert.Equal(pdf, form.TextBox1.Text)
                   form.Close()
               End Sub)
    End Sub

    ' The import's own error paths: a binary .doc, which nothing reads, ends in its read-error
    ' message with an empty preview; a file that is no PDF counts as a PDF with no pages, and a PDF
    ' page without text has its own message; both PDFs end the handler before the folder is set.
    <Fact>
    Public Sub ImportBrowseReportsUnreadableDocAndPdf()
        Ui.FreshDatabase()
        Dim doc As String = TempFile(".doc")
        File.WriteAllBytes(doc, {&HD0, &HCF, &H11, &HE0, &HA1, &HB1, &H1A, &HE1, 0, 0, 0, 0})
        Dim pdf As String = TempFile(".pdf")
        File.WriteAllText(pdf, "not a pdf")
        Dim blank As String = TempFile(".pdf")
        WritePdf(blank, {})
        Ui.Run(Sub()
                   Dim form As New GalleFen.FormTabDemo With {.ImportFromFile = True}
                   form.Show()
                   Dim seen As List(Of String) = Ui.CloseDialogs(Sub() form.Browse.PerformClick(), PickFile(doc))
                   Assert.Equal(1, seen.Where(Function(s) s.StartsWith("MessageBoxForm")).Count())
                   Assert.Equal(String.Empty, form.txtCorpusDetail.Text)
                   Assert.Equal(Path.GetDirectoryName(doc), form.DestFolder.Text)

                   ' The PDF ends the handler at its message, before the destination folder is set.
                   seen = Ui.CloseDialogs(Sub() form.Browse.PerformClick(), PickFile(pdf))
                   Assert.Equal(1, seen.Where(Function(s) s.StartsWith("MessageBoxForm")).Count())
                   Assert.Equal(pdf, form.TextBox1.Text)
                   Assert.Equal(Path.GetDirectoryName(doc), form.DestFolder.Text)

                   seen = Ui.CloseDialogs(Sub() form.Browse.PerformClick(), PickFile(blank))
                   Assert.Equal(1, seen.Where(Function(s) s.StartsWith("MessageBoxForm")).Count())
                   Assert.Equal(blank, form.TextBox1.Text)
                   Assert.Equal(Path.GetDirectoryName(doc), form.DestFolder.Text)
                   form.Close()
               End Sub)
    End Sub

    ' FormBuilder's file button: an .xlsx chosen in its dialog lists its sheets (GetWorkbookSheetNames
    ' through the OleDb calls) in the file type combo, and marks the source as Excel.
    <Fact>
    Public Sub BuilderListsTheSheetsOfAnXlsx()
        Ui.FreshDatabase()
        Dim xlsx As String = TempFile(".xlsx")
        WriteXlsx(xlsx, {"Texts", "Notes 2019"})
        DataTools.HasExcelSource = False
        Ui.Run(Sub()
                   Dim form As New GalleFen.FormBuilder()
                   form.Show()
                   Ui.CloseDialogs(Sub() form.LanguageButton.PerformClick(), PickFile(xlsx))
                   Assert.Equal({"'Notes 2019$'", "Texts$"}, form.GetFileTypeCombo.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray())
                   Assert.True(DataTools.HasExcelSource)
                   form.Close()
               End Sub)
    End Sub

End Class
