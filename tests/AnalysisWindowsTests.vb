Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

' The jobs of MainForm7 (word-list cleaning, contingency and chi-square analysis) and MainForm9 (word
' associations, co-occurrence, clustering, communities, exports), each through the form's own
' handlers as far as it runs on a fresh database.
Public Class AnalysisWindowsTests
    Inherits UiTest

    Private Shared Sub Fire(ByVal control As Object, ByVal method As String, ByVal args As EventArgs)
        Try
            control.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {args})
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    ' The forms are driven as New leaves them (controls made, handlers joined), not shown: under Mono a
    ' window whose Load throws is disposed and later modal dialogs of the run no longer open. An
    ' event is raised as the control raises it; a click so, since PerformClick does nothing on a
    ' window not shown.
    Private Shared Sub Click(ByVal button As Control)
        Fire(button, "OnClick", EventArgs.Empty)
    End Sub

    ' A job stops where SQLite meets the first hidden statement: the SQL Server stand-in throws it on
    ' as its SqlException. Message boxes on the way are closed.
    Private Shared Function StopsAtSql(ByVal job As Action) As Exception
        Dim ex As Exception = Nothing
        Ui.CloseDialogs(Sub() ex = Assert.ThrowsAny(Of Exception)(job))
        Assert.Equal("System.Data.SqlClient.SqlException", ex.GetType().FullName)
        Return ex
    End Function

    ' ---------------------------------------------------------------- MainForm7

    <Fact>
    Public Sub WordListWindowOpensWithItsCaptionsUntilTheRetrievalFile()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.WithMiniTabs = False
                   Using f As New MainForm7()
                       StopsAtSql(Sub() Fire(f, "OnLoad", EventArgs.Empty))
                       Assert.Equal("GUIDE TEXT M1528", f.Text)
                       Assert.Equal("M1501", f.AnalysisTipLabel.Text)
                       Assert.Equal("M1309", f.EditButton.Text)
                       ' Stops where the retrieval file name is handed on as a statement.
                       Assert.Equal("GENERIC_RETRIVE.TXT", DataTools.CurrentCommand)
                       Assert.False(DataTools.IsReady)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub FileListColumnClickSortsAndMarksTheColumn()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm7()
                       Dim h = f.FileList.Handle ' Mono's ListView sorts only once it has a handle.
                       f.FileList.Columns.Add("FILE") : f.FileList.Columns.Add("N")
                       f.FileList.Items.Add(New ListViewItem({"b", "10"}))
                       f.FileList.Items.Add(New ListViewItem({"a", "9"}))
                       Fire(f.FileList, "OnColumnClick", New ColumnClickEventArgs(1))
                       Assert.Equal("a", f.FileList.Items(0).Text)
                       Assert.Equal("FILE", f.FileList.Columns(0).Text)
                       Assert.NotEqual("N", f.FileList.Columns(1).Text)
                       Assert.EndsWith("N", f.FileList.Columns(1).Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub HierarchyModeStopsAtTheHiddenTempTables()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm7()
                       DataTools.ModuleReady = True
                       DataTools.SkipNextChange = 0
                       DataTools.ImportCode = 0
                       StopsAtSql(Sub() f.HierarchyRadio.Checked = True)
                       Assert.False(DataTools.ModuleReady)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ContingencyGridStopsAtItsFirstCount()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm7()
                       f.ResultsGrid.Visible = True
                       StopsAtSql(Sub() Click(f.SubmitButton))
                       Assert.False(f.ResultsGrid.Visible)
                       Assert.Equal("S1928205508", DataTools.CurrentCommand)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub AnalysisButtonsStopAtTheRowCountWarning()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm7()
                       Dim upload = StopsAtSql(Sub() Click(f.UploadButton))
                       Assert.Contains("ShowRowCountWarning", upload.StackTrace)
                       Dim run = StopsAtSql(Sub() Click(f.RunButton))
                       Assert.Contains("ShowRowCountWarning", run.StackTrace)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteCategoryRefusesTheProtectedOneAndStopsAtTheDeleteStatement()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm7()
                       f.WordComboBox.Items.AddRange({"ALPHA", "beta"})
                       DataTools.LanguageCodes(9) = "alpha"
                       f.WordComboBox.SelectedIndex = 0
                       DataTools.CurrentCommand = String.Empty
                       Assert.Single(Ui.CloseDialogs(Sub() Click(f.DeleteButton)))
                       Assert.Equal(String.Empty, DataTools.CurrentCommand)

                       ' Yes to the question: the given statement (Access's DELETE *) meets SQLite.
                       f.WordComboBox.SelectedIndex = 1
                       Dim yes As Action(Of Form) = Sub(d) d.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick()
                       Ui.CloseDialogs(Sub() StopsAtSql(Sub() Click(f.DeleteButton)), yes)
                       Assert.StartsWith("DELETE * FROM ROWCATEGORIES WHERE WORD = 'beta", DataTools.CurrentCommand)
                       Assert.Equal(2, f.WordComboBox.Items.Count)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub AnalyzeRefusesTextsOver5000Characters()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm7()
                       f.ExportButton.Enabled = False
                       f.ResultTextBox.Text = New String("x"c, 5001)
                       f.StatusLabel.Text = String.Empty
                       Assert.Single(Ui.CloseDialogs(Sub() Click(f.PrintButton)))
                       Assert.Equal(String.Empty, f.StatusLabel.Text)
                       Assert.False(f.ExportButton.Enabled)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub CollapseButtonFoldsAndUnfoldsTheGrid()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm7()
                       f.ClientSize = New Drawing.Size(800, 600)
                       f.ResultsGrid.Top = 100
                       f.ResultsGrid.Height = 200
                       f.BtnCollapse.PerformClick()
                       Assert.Equal(20, f.ResultsGrid.Height)
                       f.BtnCollapse.PerformClick()
                       Assert.Equal(490, f.ResultsGrid.Height)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportCorpusReadsTheSegmentsTheImportStored()
        Ui.FreshDatabase()
        Dim file As String = Path.Combine(Path.GetTempPath(), "aw-" & Guid.NewGuid().ToString("N") & ".txt")
        Ui.Run(Sub()
                   Dim units As New DataTable
                   units.Columns.Add("text")
                   units.Rows.Add("The cat sat.")
                   DataTools.SaveTable(units, DataTools.Messages(1917))
                   Using f As New MainForm7()
                       DataTools.myAnalysisType = 1
                       ' The units table is read (there is no documents table) and written to the
                       ' file chosen in the export's save dialog.
                       Assert.Single(Ui.CloseDialogs(Sub() Click(f.ExportButton), SaveAs(file)))
                       Assert.Equal("GALLEFEN Corpus *.IRaMuTeQ", DataTools.CurrentCommand)
                   End Using
               End Sub)
        Assert.Contains("The cat sat.", IO.File.ReadAllText(file))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ReportAndCategoryListStopAtTheirFirstCount()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm7()
                       Dim report = StopsAtSql(Sub() Click(f.SaveButton))
                       Assert.Contains("WriteSummaryReport", report.StackTrace)
                       Dim combo = StopsAtSql(Sub() Click(f.EditButton))
                       Assert.Contains("LoadComboItems", combo.StackTrace)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenWordListStopsAtTheHiddenFilterOfTheFileDialog()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm7()
                       f.CodesLabel.Text = "M1516"
                       f.CodeComboBox.Items.Add("old")
                       Dim ex = Assert.Throws(Of ArgumentException)(Sub() Ui.CloseDialogs(Sub() Click(f.SearchButton)))
                       Assert.Contains("filter", ex.Message)
                       Assert.False(f.SubmitButton.Enabled)
                       Assert.Empty(f.CodeComboBox.Items)
                       Assert.Equal(1, DataTools.FormatCode)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub TypedWordListIsSavedThenTheCleaningStopsAtItsFirstStatement()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm7()
                       f.NewCodeTextBox.Text = "casa;n;2" & vbCrLf & "mare"
                       StopsAtSql(Sub() Click(f.ClearButton))
                       Assert.Equal("S1928204315", DataTools.CurrentCommand)
                       Dim list = DataTools.GetDataTable("SELECT * FROM S1927810027")
                       Assert.Equal({"casa", "n", "2"}, list.Rows(0).ItemArray.Select(Function(v) CStr(v)).ToArray())
                       Assert.Equal({"mare", "", "1"}, list.Rows(1).ItemArray.Select(Function(v) CStr(v)).ToArray())
                   End Using
               End Sub)
    End Sub

    ' ---------------------------------------------------------------- MainForm9

    <Fact>
    Public Sub CorpusWindowOpenStopsAtTheSammonMapQueryWithTheClusterQuoted()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.LanguageCodes(19) = "o'k"
                   Using f As New MainForm9()
                       StopsAtSql(Sub() Fire(f, "OnLoad", EventArgs.Empty))
                       Assert.Equal("S1927866309o''kS1927866104", DataTools.CurrentCommand)
                   End Using
               End Sub)
    End Sub

    ' The word list (dg4) with a current row for each word the user clicks.
    Private Shared Sub ClickWord(ByVal f As MainForm9, ByVal row As Integer)
        f.dg4.CurrentCell = f.dg4.Rows(row).Cells(0)
        Fire(f.dg4, "OnCellClick", New DataGridViewCellEventArgs(0, row))
    End Sub

    Private Shared Function WordGrid() As MainForm9
        Dim f As New MainForm9()
        f.dg4.Columns.Add("W", "W")
        f.dg4.Rows.Add("casa")
        f.dg4.Rows.Add("mare")
        Return f
    End Function

    <Fact>
    Public Sub WordAssociationsOfTheClickedWordStopAtTheTotalsCount()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f = WordGrid()
                       DataTools.ViewMode = 1
                       f.SidePanel.Visible = True
                       StopsAtSql(Sub() ClickWord(f, 0))
                       Assert.Equal("casa", DataTools.LanguageCodes(4))
                       Assert.Equal("M1718S1927871654CASA", f.cms3.Items(0).Text)
                       Assert.False(f.SidePanel.Visible)
                       Assert.Equal("S1927866905", DataTools.CurrentCommand)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub CoOccurrenceTakesTwoClickedWordsThenStopsAtTheirTables()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f = WordGrid()
                       DataTools.ViewMode = 2
                       DataTools.SelectionStep = 0
                       ClickWord(f, 0)
                       Assert.Equal("CASA", f.FirstWordBox.Text)
                       Assert.Equal(1, DataTools.SelectionStep)
                       StopsAtSql(Sub() ClickWord(f, 1))
                       Assert.Equal("MARE", f.SecondWordBox.Text)
                       Assert.Equal(2, DataTools.SelectionStep)
                       Assert.Equal("S1927807601CASAS1927843274", DataTools.CurrentCommand)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub CoOccurrenceOfAnApostrophisedWordDoublesItsQuote()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f = WordGrid()
                       f.dg4.Rows(0).Cells(0).Value = "l'anima"
                       DataTools.ViewMode = 2
                       DataTools.SelectionStep = 0
                       ClickWord(f, 0)
                       StopsAtSql(Sub() ClickWord(f, 1))
                       Assert.Equal("S1927807601L''ANIMAS1927843274", DataTools.CurrentCommand)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub LemmaAssociationsOfAnApostrophisedWordDoubleItsQuote()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f = WordGrid()
                       f.dg4.Rows(0).Cells(0).Value = "l'anima"
                       DataTools.ViewMode = 4
                       DataTools.ErrorCode = 0
                       StopsAtSql(Sub() ClickWord(f, 0))
                       Assert.Equal("S1927908087l''animaS1927843274", DataTools.CurrentCommand)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportMenuOnAnEmptyWordListOnlyAsksForMoreRows()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm9()
                       DataTools.ViewMode = 1
                       Dim item As New ToolStripMenuItem("M1728")
                       Assert.Single(Ui.CloseDialogs(Sub() Fire(f.cms10, "OnItemClicked", New ToolStripItemClickedEventArgs(item))))
                   End Using
               End Sub)
    End Sub

    ' A correspondence map of more than 300 words (the arrays start at 300 slots).
    <Fact>
    Public Sub CorrespondenceGraphOfMoreThan300WordsLabelsEveryWord()
        Ui.FreshDatabase()
        DataTools.ExecuteCommand("CREATE TABLE doc_cod_dw_equ (id INTEGER)")
        DataTools.ExecuteCommand("CREATE TABLE word_rip_dat_for_import_A (id INTEGER)")
        DataTools.ExecuteCommand("CREATE TABLE word_word_hgr_lev_1 (code INTEGER, word TEXT, w_c1 REAL, w_c2 REAL, prc REAL)")
        For i = 1 To 301
            DataTools.ExecuteCommand("INSERT INTO word_word_hgr_lev_1 VALUES (" & i & ", 'w" & i & "', " & (i - 150) & ", 0.5, 0.01)")
        Next
        Ui.Run(Sub()
                   Using f As New MainForm9()
                       DataTools.drl = 0 : DataTools.drm = 0
                       Assert.Empty(Ui.CloseDialogs(Sub() f.InitializeGraph()))
                       Assert.Equal(301, DataTools.dqj)
                       Assert.Equal("[W301", f.ScatterChart.PeAnnotation.Graph.Text(300))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ClusteringOfTheKeywordProfilesSavesTheMergesNearestFirst()
        Ui.FreshDatabase()
        ' Three profiles: the first two lie 1 apart, the third far from both.
        DataTools.WeightMatrix = New Double(3, 2) {}
        DataTools.WeightMatrix(2, 2) = 1
        DataTools.WeightMatrix(3, 1) = 6 : DataTools.WeightMatrix(3, 2) = 8
        Dim distanceScale As Single
        Dim coordinates(,) As Double = Nothing
        ReDim DataTools.DistanceMatrix(3, 3) : Dim workMatrix(3, 3) As Double

        ReportExporter.BuildDistanceMatrix("CASA", distanceScale, coordinates, DataTools.DistanceMatrix)
        ReportExporter.RunClustering(distanceScale, coordinates, DataTools.DistanceMatrix, workMatrix, 1)

        Assert.Equal(10.0F, distanceScale)
        Dim merges = DataTools.GetDataTable("SELECT * FROM S1927865075")
        Assert.Equal(2, merges.Rows.Count)
        Assert.Equal({"1", "2", "0.1", "1"}, merges.Rows(0).ItemArray.Select(Function(v) CStr(v)).ToArray())
        ' Single link: the pair meets the third profile at its nearer member, sqrt(85) away.
        Assert.Equal(Math.Sqrt(85) / 10, CDbl(merges.Rows(1)(2)), 6)
        Assert.Equal({"1", "3", "2"}, {merges.Rows(1)(0), merges.Rows(1)(1), merges.Rows(1)(3)}.Select(Function(v) CStr(v)).ToArray())
    End Sub

    <Fact>
    Public Sub CommunitiesRunStopsAtItsFirstLinkQuery()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm9()
                       DataTools.AnalysisMode = 3
                       StopsAtSql(Sub() Click(f.RunButton))
                       Assert.Equal("S1927936608", DataTools.CurrentCommand)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub LouvainCommunitiesOfTheLinkTableReachTheLevelTables()
        Ui.FreshDatabase()
        ' Two triangles joined by one weak link, as RunAnalysis merges its two link queries.
        Dim links As New DataTable
        links.Columns.Add("A") : links.Columns.Add("B") : links.Columns.Add("W")
        For Each l In {"1,2,5", "2,3,5", "1,3,5", "4,5,5", "5,6,5", "4,6,5", "3,4,1"}
            links.Rows.Add(l.Split(","c))
        Next
        Ui.Run(Sub() StopsAtSql(Sub() ReportExporter.ComputeCommunities(links)))
        ' The partition and the dendrogram are built; the level-0 table is made next (hidden).
        Assert.Equal(1, LouvainCommunity.Globals.GlobalInt)
        Assert.Equal("S1927840716S19273009600S1927300930", DataTools.CurrentCommand)
    End Sub

    ' Answers a Mono save dialog with file (and lets a message box close).
    Private Shared Function SaveAs(ByVal file As String) As Action(Of Form)
        Return Sub(d) If d.GetType().Name <> "MessageBoxForm" Then Ui.AnswerFileDialog(d, file)
    End Function

    <Fact>
    Public Sub ExportOfTheTabsTableWritesTheChosenFile()
        Ui.FreshDatabase()
        Dim file As String = Path.Combine(Path.GetTempPath(), "aw-" & Guid.NewGuid().ToString("N") & ".txt")
        DataTools.ExecuteCommand("CREATE TABLE Tabs (Id INTEGER, A TEXT, B TEXT, C REAL)")
        Ui.Run(Sub()
                   Using f As New MainForm9()
                       Dim seen = Ui.CloseDialogs(Sub() Click(f.ExportButton), SaveAs(file))
                       ' The dialog, then only the closing notice (an error would show its own box first).
                       Assert.Equal({"DialogForm: Save a Text File", "MessageBoxForm: "}, seen)
                   End Using
               End Sub)
        Assert.True(IO.File.Exists(file))
        IO.File.Delete(file)
    End Sub

    ' The corpus screen whose word-count query fails (the column its test finds is there) goes on
    ' after the error to the end, where the chart asks for a variable.
    <Fact>
    Public Sub CorpusScreenGoesOnAfterItsCountQueryFails()
        Ui.FreshDatabase()
        DataTools.ExecuteCommand("CREATE TABLE " & ChrW(65) & ChrW(66) & ChrW(67) & " (" & ChrW(84) & " TEXT)")
        DataTools.SelectedCriterion = 0 : DataTools.Phase = 1 : DataTools.LanguageCodes(4) = String.Empty
        Ui.Run(Sub()
                   Using f As New MainForm9()
                       Dim init = f.GetType().GetMethod("InitializeScreen", BindingFlags.NonPublic Or BindingFlags.Instance)
                       Dim seen = Ui.CloseDialogs(Sub() init.Invoke(f, Nothing))
                       Assert.Equal({"MessageBoxForm: ", "MessageBoxForm: App"}, seen)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub BayesianClassificationAsksBeforeReplacingAndStopsAtItsFirstTable()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm9()
                       DataTools.ExecuteCommand("CREATE TABLE S1927869323 (X INTEGER)")
                       DataTools.CurrentCommand = String.Empty
                       f.ResetButton.Enabled = True
                       ' Not Yes: the earlier classification stays and nothing runs.
                       Assert.Single(Ui.CloseDialogs(Sub() Click(f.SearchButton)))
                       Assert.True(DataTools.TableExists("S1927869323"))
                       Assert.Equal(String.Empty, DataTools.CurrentCommand)

                       DataTools.DropTable("S1927869323")
                       StopsAtSql(Sub() Click(f.SearchButton))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub CosineSimilarityStopsAtItsFirstStatement()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Using f As New MainForm9()
                       Dim ex = StopsAtSql(Sub() Click(f.btnStat))
                       Assert.Contains("BuildCosineSimilarityTable", ex.StackTrace)
                   End Using
               End Sub)
    End Sub

    ' A results grid of one row (analysis type 3): the click reads the marker of the clicked row,
    ' here a decimal value, and asks about its cell.
    <Fact>
    Public Sub ClickOnTheOnlyRowOfTheResultsAsksAboutItsValue()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim kind As Integer = DataTools.AnalysisType
                   Try
                       DataTools.AnalysisType = 3
                       Using f As New MainForm9()
                           For Each c As String In {"A", "B", "C", "D"}
                               f.ResultsGrid.Columns.Add(c, c)
                           Next
                           f.ResultsGrid.Rows.Add("casa", "0" & StringTable.GetText(-1927843413) & "5", "x", "y")
                           Dim seen = Ui.CloseDialogs(Sub() Fire(f.ResultsGrid, "OnCellClick", New DataGridViewCellEventArgs(2, 0)))
                           Assert.Single(seen)
                       End Using
                   Finally
                       DataTools.AnalysisType = kind
                   End Try
               End Sub)
    End Sub

    ' ---------------------------------------------------------------- rules the jobs rest on

    <Fact>
    Public Sub MouseWheelOnTheMeasureBoxIsSwallowedAndMonosPlainArgsPass()
        Ui.Run(Sub()
                   Using f As New MainForm9()
                       Fire(f.MeasureBox, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 1, 1, -120))
                       Dim handled As New HandledMouseEventArgs(MouseButtons.None, 0, 1, 1, -120)
                       Fire(f.ModeBox, "OnMouseWheel", handled)
                       Assert.True(handled.Handled)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub FrequencyBarCellIsPaintedInProportionToTheCountBesideIt()
        Ui.Run(Sub()
                   Using f As New MainForm9()
                       DataTools.AnalysisType = 3
                       f.MeasureBox.Text = String.Empty
                       Dim grid = f.ResultsGrid
                       grid.Columns.Clear()
                       grid.Columns.Add("N", "N") : grid.Columns.Add("S1927834351", "BAR")
                       grid.AllowUserToAddRows = False
                       grid.Rows.Add(10, Nothing) : grid.Rows.Add(5, Nothing)
                       Using bmp As New Drawing.Bitmap(100, 10), g = Drawing.Graphics.FromImage(bmp)
                           g.Clear(Drawing.Color.Red)
                           Dim cell As New Drawing.Rectangle(0, 0, 100, 10)
                           Dim args As New DataGridViewCellPaintingEventArgs(grid, g, cell, cell, 1, 1, DataGridViewElementStates.None, Nothing, Nothing, String.Empty, grid.DefaultCellStyle, New DataGridViewAdvancedBorderStyle(), DataGridViewPaintParts.All)
                           Fire(grid, "OnCellPainting", args)
                           Assert.True(args.Handled)
                           Assert.Equal(Drawing.Color.WhiteSmoke.ToArgb(), bmp.GetPixel(75, 5).ToArgb())
                           Assert.NotEqual(Drawing.Color.WhiteSmoke.ToArgb(), bmp.GetPixel(25, 9).ToArgb())
                           Assert.NotEqual(Drawing.Color.Red.ToArgb(), bmp.GetPixel(25, 9).ToArgb())
                       End Using
                   End Using
               End Sub)
    End Sub

End Class
