Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports Xl = DocumentFormat.OpenXml.Spreadsheet

' The corpus builder (GalleFen.FormBuilder) on a small spreadsheet and a text file, the variable
' manager it opens, the small dialogs with the codes they leave in DataTools, and the Sammon map.
Public Class CorpusBuilderTests
    Inherits UiTest

    ' 25 documents: Id, Region, Year and the text (the longest column, so the text column).
    Private Shared Function MakeWorkbook() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "cbtest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim file As String = Path.Combine(folder, "data.xlsx")
        Using document As SpreadsheetDocument = SpreadsheetDocument.Create(file, SpreadsheetDocumentType.Workbook)
            Dim book As WorkbookPart = document.AddWorkbookPart()
            book.Workbook = New Xl.Workbook()
            Dim sheet As WorksheetPart = book.AddNewPart(Of WorksheetPart)()
            Dim data As New Xl.SheetData()
            sheet.Worksheet = New Xl.Worksheet(data)
            Dim sheets As Xl.Sheets = book.Workbook.AppendChild(New Xl.Sheets())
            sheets.AppendChild(New Xl.Sheet() With {.Id = book.GetIdOfPart(sheet), .SheetId = 1UI, .Name = "Data"})
            data.AppendChild(Row("Id", "Region", "Year", "Text"))
            Dim regions() As String = {"North", "South", "East"}
            For i As Integer = 1 To 25
                data.AppendChild(Row("D" & i.ToString("00"), regions(i Mod 3), (2018 + i Mod 2).ToString(),
                                     "document " & i & " tells of the harvest in the " & regions(i Mod 3) & " valley"))
            Next
            book.Workbook.Save()
        End Using
        Return file
    End Function

    Private Shared Function Row(ParamArray values() As String) As Xl.Row
        Dim r As New Xl.Row()
        For Each value As String In values
            Dim cell As New Xl.Cell() With {.DataType = Xl.CellValues.InlineString}
            cell.AppendChild(New Xl.InlineString(New Xl.Text(value)))
            r.AppendChild(cell)
        Next
        Return r
    End Function

    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim p As PropertyInfo = o.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType().GetField(name, flags).GetValue(o)
    End Function

    ' A click on a control without PerformClick (picture boxes): raises its Click event.
    Private Shared Sub ClickOn(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ' Answers Mono's file dialog (CommonDialog's DialogForm): types the path into its file name
    ' box and presses Open.
    Private Shared Sub ChooseFile(ByVal f As Form, ByVal file As String)
        If f.GetType().Name <> "DialogForm" Then Exit Sub
        f.Controls.OfType(Of ComboBox)().Where(Function(c) c.GetType() Is GetType(ComboBox)).ElementAt(1).Text = file
        f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
    End Sub

    ' The builder opened, the file chosen in BrowseFileClick's dialog and, for a workbook, the
    ' first sheet chosen in FileTypeCombo (its SelectedIndexChanged loads the sheet).
    Private Shared Function OpenBuilderOn(ByVal file As String) As GalleFen.FormBuilder
        Dim fb As New GalleFen.FormBuilder()
        fb.Show()
        Ui.CloseDialogs(Sub() fb.LanguageButton.PerformClick(), Sub(f) ChooseFile(f, file))
        If fb.FileTypeCombo.Items.Count > 0 Then fb.FileTypeCombo.SelectedIndex = 0
        Assert.NotEqual(0, fb.m_MyTextStrings.Count)
        Return fb
    End Function

    Private Shared Sub ShowModal(ByVal f As Form)
        f.ShowDialog()
    End Sub

    Private Shared Function Types(ByVal fb As GalleFen.FormBuilder) As String()
        Return fb.gvSelCols.Rows(0).Cells.Cast(Of DataGridViewCell)().Skip(1).Select(Function(c) CStr(c.Value)).ToArray()
    End Function

    <Fact>
    Public Sub BuilderLoadsTheChosenSheetIntoItsGridWithTheTextColumnTyped()
        Ui.FreshDatabase()
        Dim file As String = MakeWorkbook()
        Ui.Run(Sub()
                   Dim fb As GalleFen.FormBuilder = OpenBuilderOn(file)
                   Assert.Equal(New String() {"Data$"}, fb.FileTypeCombo.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray())
                   Assert.Equal(25, fb.gvExcel.Rows.Count)
                   Assert.Equal(25, fb.m_MyTextStrings.Count)
                   Assert.Equal("document 1 tells of the harvest in the South valley", fb.m_MyTextStrings(0))
                   Assert.Equal(4, fb.m_iTextColIndex)
                   Assert.Equal(New String() {"Discard", "Discard", "Discard", "Text"}, Types(fb))
                   Assert.Equal(New Object() {"Id", "Region", "Year"}, fb.lbVars.Items.Cast(Of Object)().ToArray())
                   Assert.True(fb.btnExportExcel.Enabled)
                   fb.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub BuilderLoadsATextFileOneDocumentALine()
        Ui.FreshDatabase()
        Dim file As String = Path.Combine(Path.GetTempPath(), "cbtest-" & Guid.NewGuid().ToString("N") & ".txt")
        IO.File.WriteAllLines(file, {"the first document", "", "the second, longer document", "a third"})
        Ui.Run(Sub()
                   Dim fb As New GalleFen.FormBuilder()
                   fb.Show()
                   Ui.CloseDialogs(Sub() fb.ButtonOpen.PerformClick(), Sub(f) ChooseFile(f, file))
                   Assert.False(fb.FileTypeCombo.Visible)
                   Assert.True(fb.ButtonStop.Enabled)
                   fb.ButtonStop.PerformClick()
                   Assert.Equal(New String() {"the first document", "the second, longer document", "a third"}, fb.m_MyTextStrings.ToArray())
                   Assert.Equal(3, fb.gvExcel.Rows.Count)
                   Assert.Equal(New String() {"Text"}, Types(fb))
                   fb.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub BuilderStepsThroughTheDocumentsAndKeepsAnEditedText()
        Ui.FreshDatabase()
        Dim file As String = MakeWorkbook()
        Ui.Run(Sub()
                   Dim fb As GalleFen.FormBuilder = OpenBuilderOn(file)
                   fb.gvExcel.CurrentCell = fb.gvExcel.Rows(0).Cells(1)
                   fb.CloseButton.PerformClick()
                   Assert.Equal(1, fb.gvExcel.CurrentCell.RowIndex)
                   Assert.Equal(fb.m_MyTextStrings(1), fb.txtCorpusDetail.Text)
                   fb.txtCorpusDetail.Text = "an edited second document"
                   Assert.True(fb.ButtonDetail.Visible)
                   fb.ButtonDetail.PerformClick()
                   Assert.Equal("an edited second document", fb.m_MyTextStrings(1))
                   Assert.Equal("an edited second document", fb.gvExcel.Rows(1).Cells(4).Value)
                   fb.PrintButton.PerformClick()
                   Assert.Equal(0, fb.gvExcel.CurrentCell.RowIndex)
                   Assert.Equal(fb.m_MyTextStrings(0), fb.txtCorpusDetail.Text)
                   fb.Close()
               End Sub)
    End Sub

    ' A saved text with a line break (the grid shows it flattened) comes back whole on the next row.
    <Fact>
    Public Sub BuilderShowsTheWholeSavedTextWhenSteppingOntoItsRow()
        Ui.FreshDatabase()
        Dim file As String = MakeWorkbook()
        Ui.Run(Sub()
                   Dim fb As GalleFen.FormBuilder = OpenBuilderOn(file)
                   Dim text As String = "a first line" & vbCrLf & "a second line"
                   fb.gvExcel.CurrentCell = fb.gvExcel.Rows(1).Cells(1)
                   fb.txtCorpusDetail.Text = text
                   fb.ButtonDetail.PerformClick()
                   fb.PrintButton.PerformClick()
                   fb.CloseButton.PerformClick()
                   Assert.Equal(1, fb.gvExcel.CurrentCell.RowIndex)
                   Assert.Equal(text, fb.txtCorpusDetail.Text)
                   fb.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub RenamedColumnTakesItsNewNameInTheGridAndTheVariables()
        Ui.FreshDatabase()
        Dim file As String = MakeWorkbook()
        Ui.Run(Sub()
                   Dim fb As GalleFen.FormBuilder = OpenBuilderOn(file)
                   fb.ButtonHelp.PerformClick()
                   Assert.True(fb.gvSelNameCol.Visible)
                   fb.gvSelNameCol.Rows(0).Cells(2).Value = "Area"
                   Assert.Equal("Area", fb.gvExcel.Columns(2).HeaderText)
                   Assert.True(fb.m_ExcelTableVariables.Columns.Contains("Area"))
                   Assert.Equal(New Object() {"Id", "Area", "Year"}, fb.lbVars.Items.Cast(Of Object)().ToArray())
                   ' A name already in use is refused and the cell gets the column's name back.
                   Dim seen = Ui.CloseDialogs(Sub() fb.gvSelNameCol.Rows(0).Cells(3).Value = "id")
                   Assert.Single(seen)
                   Assert.Equal("Year", fb.gvExcel.Columns(3).HeaderText)
                   Assert.Equal("Year", fb.gvSelNameCol.Rows(0).Cells(3).Value)
                   fb.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesOneRecordAPickedRowAndTheProjectTakesTheFile()
        Ui.FreshDatabase()
        Dim file As String = MakeWorkbook()
        Dim name As String = "cb" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Ui.Run(Sub()
                   Dim fb As GalleFen.FormBuilder = OpenBuilderOn(file)
                   fb.gvSelCols.Rows(0).Cells(1).Value = "Doc_Label"
                   fb.gvExcel.Rows(24).Cells(0).Value = False
                   Ui.CloseDialogs(Sub() fb.btnExportExcel.PerformClick())

                   Dim record As String = file & StringTable.GetString(-1927973011)
                   Assert.Equal(record, DataTools.LanguageCodes(19))
                   Dim written As String = IO.File.ReadAllText(record)
                   Assert.Equal(24, (written.Length - written.Replace(StringTable.GetString(-1927973117), "").Length) \ StringTable.GetString(-1927973117).Length)
                   Assert.Contains("document 24 tells", written)
                   Assert.DoesNotContain("document 25 tells", written)
                   Assert.Equal(written, fb.txtOutput.Text)
                   Assert.Equal(String.Empty, fb.g_sErrors)

                   ' The builder's last step: LanguageForm names the project and copies the file in.
                   DataTools.ImportCode = 0
                   Ui.CloseDialogs(Sub() fb.ClearButton.PerformClick(),
                                   Sub(f)
                                       If TypeOf f Is LanguageForm Then
                                           CType(Member(f, "txtCorpusName"), TextBox).Text = name
                                           CType(Member(f, "rbENG"), RadioButton).Checked = True
                                           CType(Member(f, "btnOK"), Button).PerformClick()
                                       End If
                                   End Sub)
                   Assert.Equal(999, DataTools.ImportCode)
                   Assert.Equal(1, DataTools.ln)
                   Assert.Equal(written, IO.File.ReadAllText(DataTools.SelectedFilePath))
                   Assert.True(fb.IsDisposed OrElse Not fb.Visible)
                   Directory.Delete(Path.GetDirectoryName(DataTools.SelectedFilePath), True)
               End Sub)
    End Sub

    ' After an export, with registration shown, the builder saves its table before its last step; a
    ' save that fails (the workbook held open elsewhere) keeps the builder open, even with ImportCode
    ' 999 from before.
    <Fact>
    Public Sub ExitWithAFailedSaveKeepsTheBuilderOpen()
        Ui.FreshDatabase()
        Dim file As String = MakeWorkbook()
        Ui.Run(Sub()
                   Dim fb As GalleFen.FormBuilder = OpenBuilderOn(file)
                   fb.gvSelCols.Rows(0).Cells(1).Value = "Doc_Label"
                   Ui.CloseDialogs(Sub() fb.btnExportExcel.PerformClick())
                   Using locked As New FileStream(Path.Combine(Path.GetDirectoryName(file), "data_builder.xlsx"), FileMode.Create, FileAccess.Write, FileShare.None)
                       DataTools.RegistrationShown = True
                       DataTools.ImportCode = 999
                       Try
                           Dim said As List(Of String) = Ui.CloseDialogs(Sub() fb.ClearButton.PerformClick())
                           Assert.Equal(1, said.Count)
                           Assert.False(fb.IsDisposed)
                       Finally
                           DataTools.RegistrationShown = False
                           DataTools.ImportCode = 0
                       End Try
                   End Using
                   fb.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesANumericColumnAsEachRecordsVariable()
        Ui.FreshDatabase()
        Dim file As String = MakeWorkbook()
        Ui.Run(Sub()
                   Dim fb As GalleFen.FormBuilder = OpenBuilderOn(file)
                   fb.gvSelCols.Rows(0).Cells(1).Value = "Doc_Label"
                   fb.gvSelCols.Rows(0).Cells(2).Value = "Numeric"
                   Ui.CloseDialogs(Sub() fb.btnExportExcel.PerformClick())
                   Assert.Equal(String.Empty, fb.g_sErrors)
                   Assert.Contains("REGION" & StringTable.GetString(-1927842872) & "NORTH", IO.File.ReadAllText(file & StringTable.GetString(-1927973011)))
                   fb.Close()
               End Sub)
    End Sub

    ' Without numbering, each document still takes one line of the table file beside the workbook.
    <Fact>
    Public Sub ExportWithoutNumberingWritesEachDocumentOnceToTheTable()
        Ui.FreshDatabase()
        Dim file As String = MakeWorkbook()
        Ui.Run(Sub()
                   Dim fb As GalleFen.FormBuilder = OpenBuilderOn(file)
                   fb.gvSelCols.Rows(0).Cells(1).Value = "Doc_Label"
                   CType(Member(fb, "CheckOption"), CheckBox).Checked = False
                   Ui.CloseDialogs(Sub() fb.btnExportExcel.PerformClick())
                   Assert.Equal(String.Empty, fb.g_sErrors)
                   Dim table As String = IO.File.ReadAllText(file.Substring(0, file.Length - 4) & StringTable.GetString(-1927972996))
                   Assert.Equal(1, (table.Length - table.Replace("document 1 tells", "").Length) \ "document 1 tells".Length)
                   fb.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportWithoutADocumentLabelColumnListsTheErrorAndWritesNothing()
        Ui.FreshDatabase()
        Dim file As String = MakeWorkbook()
        Ui.Run(Sub()
                   Dim fb As GalleFen.FormBuilder = OpenBuilderOn(file)
                   Dim seen = Ui.CloseDialogs(Sub() fb.btnExportExcel.PerformClick())
                   Assert.Single(seen)
                   Assert.NotEqual(String.Empty, fb.g_sErrors)
                   Assert.Equal(fb.g_sErrors, fb.txtOutput.Text)
                   Assert.False(IO.File.Exists(file & StringTable.GetString(-1927973011)))
                   fb.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ModeAddedToAVariableIsWrittenIntoTheSelectedRows()
        Ui.FreshDatabase()
        Dim file As String = MakeWorkbook()
        Ui.Run(Sub()
                   Dim fb As GalleFen.FormBuilder = OpenBuilderOn(file)
                   fb.lbVars.SelectedIndex = fb.lbVars.Items.IndexOf("Region")
                   Assert.Equal(New String() {"East", "North", "South"}, fb.lbModes.Items.Cast(Of Object)().Select(Function(o) fb.lbModes.GetItemText(o)).OrderBy(Function(s) s).ToArray())
                   fb.TextFilter.Text = "West"
                   fb.ButtonRun.PerformClick()
                   fb.lbModes.SelectedIndex = fb.lbModes.Items.Count - 1
                   Assert.True(fb.PanelFilter.Visible)
                   fb.gvExcel.ClearSelection()
                   fb.gvExcel.Rows(2).Cells(2).Selected = True
                   fb.ButtonClear.PerformClick()
                   Assert.Equal("West", fb.m_ExcelTable.Rows(2)("Region").ToString())
                   Assert.Equal("South", fb.m_ExcelTable.Rows(3)("Region").ToString())
                   fb.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub VariableManagerAddsAVariableWhoseCategoriesGoOnTheBuildersRows()
        Ui.FreshDatabase()
        Dim file As String = MakeWorkbook()
        Ui.Run(Sub()
                   Dim fb As GalleFen.FormBuilder = OpenBuilderOn(file)
                   Ui.CloseDialogs(Sub() fb.ResetButton.PerformClick(),
                                   Sub(f)
                                       If TypeOf f Is VariableManagerForm Then
                                           CType(Member(f, "txtAddVar"), TextBox).Text = "Sector"
                                           CType(Member(f, "btnAddVar"), Button).PerformClick()
                                           Dim vars As ListBox = CType(Member(f, "lbVarsManager"), ListBox)
                                           vars.SelectedIndex = vars.Items.IndexOf("Sector")
                                           For Each mode As String In {"Farm", "Mill"}
                                               CType(Member(f, "txtAddMode"), TextBox).Text = mode
                                               CType(Member(f, "btnAddMode"), Button).PerformClick()
                                           Next
                                           CType(Member(f, "btnApplyChanges"), Button).PerformClick()
                                       End If
                                   End Sub)
                   Assert.Contains("Sector", fb.lbVars.Items.Cast(Of Object)().Select(Function(o) o.ToString()))
                   Assert.True(fb.m_ExcelTable.Columns.Contains("Sector"))
                   Assert.Equal(New String() {"Farm", "Mill"}, fb.m_ExcelTableVariables.Rows.Cast(Of DataRow)().Where(Function(r) Not IsDBNull(r("Sector"))).Select(Function(r) CStr(r("Sector"))).ToArray())
                   Assert.Equal("action", fb.gvSelCols.Rows(0).Cells(fb.gvSelCols.Columns.Count - 1).Value)
                   Assert.True(CBool(fb.gvExcel.Rows(0).Cells(0).Value))
                   ' The new variable's column is in the grid, so a category goes on the selected rows.
                   fb.lbVars.SelectedIndex = fb.lbVars.Items.IndexOf("Sector")
                   fb.lbModes.SelectedIndex = 0
                   fb.gvExcel.ClearSelection()
                   fb.gvExcel.Rows(2).Cells(5).Selected = True
                   fb.ButtonClear.PerformClick()
                   Assert.Equal("Farm", fb.m_ExcelTable.Rows(2)("Sector").ToString())
                   fb.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub VariableManagerRefusesANonAsciiOrRepeatedName()
        Ui.FreshDatabase()
        Dim file As String = MakeWorkbook()
        Ui.Run(Sub()
                   Dim fb As GalleFen.FormBuilder = OpenBuilderOn(file)
                   Dim count As Integer = -1
                   Dim warnings As New List(Of String)
                   Ui.CloseDialogs(Sub() fb.ResetButton.PerformClick(),
                                   Sub(f)
                                       If TypeOf f Is VariableManagerForm Then
                                           For Each bad As String In {"Città", "region"}
                                               CType(Member(f, "txtAddVar"), TextBox).Text = bad
                                               warnings.AddRange(Ui.CloseDialogs(Sub() CType(Member(f, "btnAddVar"), Button).PerformClick()))
                                           Next
                                           count = CType(Member(f, "lbVarsManager"), ListBox).Items.Count
                                       End If
                                   End Sub)
                   Assert.Equal(3, count)
                   Assert.Equal(2, warnings.Count)
                   Assert.False(fb.checkAsciiString("Città"))
                   Assert.True(fb.checkAsciiString("Region_1 ~"))
                   fb.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub VariableManagerSaysSoWhenTheSchemeCannotBeWritten()
        Dim file As String = Path.Combine(Path.GetTempPath(), "cbtest-" & Guid.NewGuid().ToString("N") & ".dicxml")
        Ui.Run(Sub()
                   Using fb As New GalleFen.FormBuilder(), f As New VariableManagerForm(fb), locked As New FileStream(file, FileMode.Create, FileAccess.Write, FileShare.None)
                       Dim scheme As New DataTable
                       scheme.Columns.Add("Sector")
                       scheme.Rows.Add("Farm")
                       f.GetType().GetField("m_ExcelTableTemp", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, scheme)
                       CType(Member(f, "saveFileDialog1"), SaveFileDialog).FileName = file
                       Dim said As List(Of String) = Ui.CloseDialogs(Sub() f.GetType().GetMethod("saveFileDialog1_FileOk", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, New Object() {f, New System.ComponentModel.CancelEventArgs()}))
                       Assert.Equal(1, said.Count)
                   End Using
               End Sub)
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub WorkingWindowShowsTheExportProgressAndRaisesTheCancelFlag()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim fb As New GalleFen.FormBuilder()
                   fb.pbOutput.Maximum = 8
                   fb.pbOutput.Value = 2
                   fb.g_sErrors = "E1"
                   Dim w As New GalleFen.frmWorking(fb)
                   w.Show(fb)
                   Dim until As Date = Date.Now.AddSeconds(2)
                   While CType(Member(w, "lblPercentage"), Label).Text <> "25%" AndAlso Date.Now < until
                       Application.DoEvents()
                   End While
                   Assert.Equal("25%", CType(Member(w, "lblPercentage"), Label).Text)
                   Assert.Equal("E1", CType(Member(w, "txtErrors"), TextBox).Text)
                   CType(Member(w, "btnCancel"), Button).PerformClick()
                   Assert.True(fb.b_CancelWork)
                   w.Close()
                   fb.Close()
               End Sub)
    End Sub

    ' FormTabDemo opened to import one document: the file chosen, a name and a language, OK.
    <Fact>
    Public Sub DocumentImportWritesTheNewCorpusFile()
        Ui.FreshDatabase()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "cbtest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim source As String = Path.Combine(folder, "letter.txt")
        IO.File.WriteAllText(source, "a letter about the harvest and the mill")
        Ui.Run(Sub()
                   Dim demo As New GalleFen.FormTabDemo()
                   demo.ImportFromFile = True
                   demo.Show()
                   Ui.CloseDialogs(Sub() demo.Browse.PerformClick(), Sub(f) ChooseFile(f, source))
                   Assert.Equal("a letter about the harvest and the mill", demo.txtCorpusDetail.Text)
                   Assert.Equal(folder, demo.DestFolder.Text)
                   CType(Member(demo, "txtCorpusName"), TextBox).Text = "Letters"
                   CType(Member(demo, "rbENG"), RadioButton).Checked = True
                   Ui.CloseDialogs(Sub() CType(Member(demo, "btnOK"), Button).PerformClick())
                   Assert.Equal(131, DataTools.ImportCode)
                   Assert.Equal(1, CInt(DataTools.CorpusLanguage))
                   Assert.Equal("a letter about the harvest and the mill", IO.File.ReadAllText(Path.Combine(folder, "Letters", "Letters.txt")))
                   Assert.True(demo.IsDisposed)
               End Sub)
    End Sub

    ' The word tables (LanguageCodes(12)): Load lays out the one-tab view, then stops at its first
    ' hidden query.
    <Fact>
    Public Sub TablesFormLaysOutTheWordTablesUpToItsFirstQuery()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.LanguageCodes(12) = StringTable.GetString(-1927824893)
                   DataTools.LanguageCodes(4) = "words"
                   DataTools.TablesReady = False
                   Dim t As New GalleFen.FormTabTables()
                   Dim pages() As TabPage = t.TabControl1.TabPages.Cast(Of TabPage)().ToArray()
                   t.Show()
                   Assert.Equal("WORDS", pages(0).Text)
                   Assert.False(DataTools.TablesReady)
                   t.Dispose()
                   Application.DoEvents()
               End Sub)
    End Sub

    ' The category tables at the simplified interface level: both grids get the category totals
    ' of the chosen level, categories marked '*' left out, the largest first.
    <Fact>
    Public Sub TablesFormSimplifiedLevelListsTheCategoryTotals()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   For Each sql As String In New String() {"create table tblselect (x integer)",
                           "create table d_ana01 (TgrCode integer, AnaName text, AnaCat1 text)",
                           "insert into d_ana01 values (1, 'alpha', 'a'), (2, 'beta', '*'), (3, 'gamma', 'b')",
                           "create table d_ana02 (TgrCode integer, FqAna1 integer)",
                           "insert into d_ana02 values (1, 4), (1, 3), (2, 9), (3, 5)"}
                       DataTools.ExecuteCommand(sql)
                   Next
                   DataTools.LanguageCodes(12) = StringTable.GetString(-1927850072)
                   DataTools.InterfaceLevel = 1 : DataTools.OptionFlags(16) = 0
                   DataTools.GroupMode = 1 : DataTools.IntSettings(16) = 1
                   Dim t As New GalleFen.FormTabTables()
                   Try
                       t.Show()
                       For Each grid As DataGridView In New DataGridView() {t.DataGridView4, t.DataGridView5}
                           Dim totals = CType(grid.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CLng(r(0)) & "=" & CLng(r(1))).ToArray()
                           Assert.Equal(New String() {"1=7", "3=5"}, totals)
                       Next
                   Finally
                       DataTools.InterfaceLevel = 0 : DataTools.GroupMode = 0 : DataTools.IntSettings(16) = 0
                       t.Dispose()
                   End Try
               End Sub)
    End Sub

    ' The comparison chart: Load labels the tool buttons and the window, marks the chart window
    ' open, then stops at the chart's hidden query.
    <Fact>
    Public Sub ChartsFormLabelsTheChosenChartUpToItsQuery()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.LanguageCodes(12) = StringTable.GetString(-1927862932)
                   DataTools.ChartFormOpen = False
                   Dim c As New GalleFen.FormTabCharts()
                   c.Show()
                   Assert.Equal(DataTools.Messages(1056), c.Text)
                   Assert.Equal(DataTools.Messages(595), c.HistogramButton.Text)
                   Assert.True(DataTools.ChartFormOpen)
                   c.Dispose()
                   Application.DoEvents()
               End Sub)
    End Sub

    ' The network chart of the term in LanguageCodes(4), drawn again by the pie button.
    <Fact>
    Public Sub NetworkChartOfAnApostrophisedTermDoublesItsQuote()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.LanguageCodes(12) = StringTable.GetString(-1927909850)
                   DataTools.LanguageCodes(4) = "l'anima"
                   DataTools.ErrorCode = 0
                   Using c As New GalleFen.FormTabCharts()
                       Assert.Equal("SqlException", Record.Exception(Sub() c.PieButton.PerformClick()).GetType().Name)
                       Assert.Equal("S1927906584l''animaS1927906680", DataTools.CurrentCommand)
                   End Using
               End Sub)
    End Sub

    ' Shown clears ErrorCode; reloading the items empties the list and stops at the hidden query
    ' that refills it.
    <Fact>
    Public Sub ExportFormReloadStopsAtTheHiddenItemQuery()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.ErrorCode = 5
                   DataTools.dst = 0
                   Dim x As New ExportForm()
                   x.Show()
                   Assert.Equal(0, DataTools.ErrorCode)
                   x.ItemListBox.Items.Add("old")
                   Assert.Equal("SqlException", Record.Exception(Sub() x.ActionButton2.PerformClick()).GetType().Name)
                   Assert.Equal(0, x.ItemListBox.Items.Count)
                   x.ActionButton4.PerformClick()
                   Assert.False(x.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub LanguageForm2ReturnsTheLanguageAndCode()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Ui.CloseDialogs(Sub() ShowModal(New LanguageForm2()),
                                   Sub(f)
                                       If TypeOf f Is LanguageForm2 Then
                                           CType(f, LanguageForm2).RadioOption2.Checked = True
                                           CType(f, LanguageForm2).ConfirmButton.PerformClick()
                                       End If
                                   End Sub)
                   Assert.Equal(2, DataTools.ImportCode)
                   Assert.Equal("2", CStr(DataTools.LanguageCode))
                   Ui.CloseDialogs(Sub() ShowModal(New LanguageForm2()),
                                   Sub(f) If TypeOf f Is LanguageForm2 Then CType(f, LanguageForm2).ExitButton.PerformClick())
                   Assert.Equal(3, DataTools.ImportCode)
               End Sub)
    End Sub

    <Fact>
    Public Sub PictureChoiceFormSetsTheKindOfSource()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Ui.CloseDialogs(Sub() ShowModal(New PictureChoiceForm()),
                                   Sub(f) If TypeOf f Is PictureChoiceForm Then ClickOn(CType(f, PictureChoiceForm).PictureBox5))
                   Assert.Equal(0, DataTools.ImportCode)
                   Assert.True(DataTools.ExcelAsTableSource)
                   Assert.True(DataTools.IncludeAssertionsInProfiling)
                   Ui.CloseDialogs(Sub() ShowModal(New PictureChoiceForm()),
                                   Sub(f) If TypeOf f Is PictureChoiceForm Then ClickOn(CType(f, PictureChoiceForm).FirstPicture))
                   Assert.False(DataTools.ExcelAsTableSource)
                   Assert.False(DataTools.IncludeAssertionsInProfiling)
               End Sub)
    End Sub

    <Fact>
    Public Sub SettingsDialog2StoresTheTopicSettings()
        Ui.Run(Sub()
                   DataTools.ParamBeta = 0.1 : DataTools.ParamAlpha = 0.5
                   DataTools.ParamIterations = 300 : DataTools.ParamTopicsChosen = 10
                   Ui.CloseDialogs(Sub() ShowModal(New SettingsDialog2()),
                                   Sub(f)
                                       If TypeOf f Is SettingsDialog2 Then
                                           CType(f, SettingsDialog2).numTopic.Value = 12
                                           CType(f, SettingsDialog2).numItera.Value = 450
                                           CType(f, SettingsDialog2).TastoAbilita.PerformClick()
                                       End If
                                   End Sub)
                   Assert.Equal(2, DataTools.ImportCode)
                   Assert.Equal(12, CInt(DataTools.ParamTopicsChosen))
                   Assert.Equal(450, CInt(DataTools.ParamIterations))
               End Sub)
    End Sub

    <Fact>
    Public Sub TopicPickerFormReturnsTheTopicCount()
        Ui.Run(Sub()
                   DataTools.vmro = 100
                   Dim most As Decimal = 0
                   Ui.CloseDialogs(Sub() ShowModal(New TopicPickerForm()),
                                   Sub(f)
                                       If TypeOf f Is TopicPickerForm Then
                                           most = CType(f, TopicPickerForm).numTopic.Maximum
                                           CType(f, TopicPickerForm).numTopic.Value = 8
                                           CType(f, TopicPickerForm).TastoAbilita.PerformClick()
                                       End If
                                   End Sub)
                   Assert.Equal(2, DataTools.ImportCode)
                   Assert.Equal(8, CInt(DataTools.TopicCount))
                   Assert.Equal(10D, most)
               End Sub)
    End Sub

    <Fact>
    Public Sub ChoiceDialogPicksTheCorpusLanguageOrReportsNone()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Ui.CloseDialogs(Sub() ShowModal(New ChoiceDialog()),
                                   Sub(f) If TypeOf f Is ChoiceDialog Then ClickOn(CType(f, ChoiceDialog).FlagPicture3))
                   Assert.Equal(2, DataTools.ImportCode)
                   Assert.Equal(3, CInt(DataTools.CorpusLanguage))
                   ' Closed with no pick.
                   Ui.CloseDialogs(Sub() ShowModal(New ChoiceDialog()))
                   Assert.Equal(3, DataTools.ImportCode)
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectionDialogReturnsTheChosenNumber()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.SchedaF9 = 0
                   DataTools.Top_Numbers = 5
                   DataTools.ErrorCode = 0
                   Ui.CloseDialogs(Sub() ShowModal(New SelectionDialog()),
                                   Sub(f)
                                       If TypeOf f Is SelectionDialog Then
                                           Dim d As SelectionDialog = CType(f, SelectionDialog)
                                           Assert.Equal(5, d.ComboInput.Items.Count)
                                           d.SecondOption.Checked = True
                                           d.ComboInput.Text = Str(4)
                                           d.AbilityButton.PerformClick()
                                       End If
                                   End Sub)
                   Assert.Equal(2, DataTools.ErrorCode)
                   Assert.Equal(4, DataTools.Combo)
               End Sub)
    End Sub

    ' Screen 5 lists the books' short titles; with no book yet it opens with an empty list, and
    ' Cancel gives its exit code.
    <Fact>
    Public Sub SelectionDialogOpensOnAnEmptyBookList()
        Ui.FreshDatabase()
        Dim books As New DataTable
        books.Columns.Add("shorttitle")
        DataTools.SaveTable(books, "Books")
        Ui.Run(Sub()
                   DataTools.SchedaF9 = 5
                   DataTools.ErrorCode = 0
                   Ui.CloseDialogs(Sub() ShowModal(New SelectionDialog()),
                                   Sub(f)
                                       If TypeOf f Is SelectionDialog Then
                                           Dim d As SelectionDialog = CType(f, SelectionDialog)
                                           Assert.Empty(d.ComboInput.Items)
                                           d.CancelButton.PerformClick()
                                       End If
                                   End Sub)
                   Assert.Equal(3, DataTools.ErrorCode)
               End Sub)
    End Sub

    ' Five points of a plane can be laid out in two dimensions exactly: the map finds their distances.
    <Fact>
    Public Sub SammonMapKeepsTheDistancesOfPointsOfAPlane()
        Dim points As Double()() = {New Double() {0, 0, 1}, New Double() {3, 0, 1}, New Double() {0, 4, 1}, New Double() {3, 4, 1}, New Double() {1, 1, 1}}
        Rnd(-1)
        Randomize(0)
        Dim map As New GalleFen.SammonBis(points, 2, 1000)
        map.Run()
        Dim p As Double()() = map.GetProjection()
        For i As Integer = 0 To 4
            For j As Integer = i + 1 To 4
                Dim mapped As Double = System.Math.Sqrt((p(i)(0) - p(j)(0)) ^ 2 + (p(i)(1) - p(j)(1)) ^ 2)
                Assert.Equal(ReportExporter.Distance(points(i), points(j)), mapped, 2)
            Next
        Next
        Assert.Equal(1001, map.GetIteration())
        Assert.Equal(0.01, DataTools.LearningRate, 3)
    End Sub

End Class
