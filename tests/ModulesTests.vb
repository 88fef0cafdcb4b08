Imports System.IO
Imports System.Windows.Forms

' The jobs of the modules (DatabaseSetup, SomTrainer, ReportExporter, ListViewHelper) as the forms
' call them, and the rules of the DataTools helper families those jobs rest on.
Public Class ModulesTests
    Inherits UiTest

    ' A new work folder (DataTools.dpp, ending with a separator) and a new database.
    Private Shared Function FreshWorkFolder() As String
        Ui.FreshDatabase()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "appmod-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(folder)
        DataTools.dpp = folder
        DataTools.LicenseKey = "corpus"
        DataTools.ErrorCode = 0
        Return folder
    End Function

    ' Runs a job on the UI thread, closing the message boxes it opens; gives back what it threw
    ' (Nothing when it ran through) and counts the dialogs in shown.
    Private Shared Function RunJob(ByVal job As Action, ByRef shown As Integer, Optional ByVal answer As Action(Of Form) = Nothing) As Exception
        Dim thrown As Exception = Nothing
        Dim count As Integer = 0
        Ui.Run(Sub()
                   Try
                       Ui.CloseDialogs(job, Sub(f)
                                                count += 1
                                                If answer IsNot Nothing Then answer(f)
                                            End Sub)
                   Catch ex As Exception
                       thrown = ex
                   End Try
               End Sub)
        shown = count
        Return thrown
    End Function

    ' ---------------------------------------------------------------- the import pipeline

    <Fact>
    Public Sub ReplacementPipelineOpensItsRunAndStopsAtTheFirstReplacementQuery()
        Dim folder As String = FreshWorkFolder()
        File.WriteAllText(folder & "source.txt", "The cat sat. The dog ran.")
        DataTools.SelectedFilePath = folder & "source.txt"
        DataTools.PrepareDatabase()
        DataTools.dpm = 0
        Dim menu As ToolStripMenuItem = Nothing
        Ui.Run(Sub()
                   menu = My.Forms.MainForm8.MISWEnableMenuToolStripMenuItem
                   menu.Enabled = False
               End Sub)

        Dim shown As Integer
        Dim thrown As Exception = RunJob(Sub() DatabaseSetup.RunReplacementPipeline(), shown)

        ' The menu of the run is enabled, then the replacement table's query (hidden) fails.
        Assert.True(menu.Enabled)
        Assert.Equal("SqlException", thrown.GetType().Name)
        Assert.Contains(StringTable.bst(-1927382148), thrown.Message)
        Assert.False(File.Exists(folder & StringTable.bst(-1928178042)))
    End Sub

    <Fact>
    Public Sub ImportReadsTheTokenizedCorpusThenStopsAtTheDocumentTableStatement()
        Dim folder As String = FreshWorkFolder()
        File.WriteAllText(folder & "Corpus_Tokenized.txt", "The cat sat on the mat. The dog ran away." & vbCrLf & "A bird sang." & vbCrLf)
        DataTools.OptionValues(6) = 1 : DataTools.OptionValues(2) = 0 : DataTools.dpx = 0
        Dim documents As String = DataTools.Messages(2167)
        DataTools.ExecuteSql("CREATE TABLE " & documents & " (x INT)")

        Dim shown As Integer
        Dim thrown As Exception = RunJob(Sub() DatabaseSetup.ImportAndExportText(), shown)

        ' The whole text is read without a stop (no dialog, no code 991), the old document table
        ' is dropped, and the statement that builds the new one (hidden) fails.
        Assert.Equal(0, shown)
        Assert.Equal(0, DataTools.ErrorCode)
        Assert.False(DataTools.TableExists(documents))
        Assert.Equal("SqlException", thrown.GetType().Name)
        Assert.Contains(documents, thrown.Message)
    End Sub

    <Fact>
    Public Sub ImportStopsWithCode991WhenAUnitHasNoBreakInItsWindow()
        Dim folder As String = FreshWorkFolder()
        File.WriteAllText(folder & "Corpus_Tokenized.txt", New String("x"c, 450) & vbCrLf)
        DataTools.OptionValues(6) = 1 : DataTools.OptionValues(2) = 0 : DataTools.dpx = 0

        Dim shown As Integer
        Dim thrown As Exception = RunJob(Sub() DatabaseSetup.ImportAndExportText(), shown)

        ' A level-1 unit over 400 characters with no break between 200 and 400: a message, code
        ' 991 for RunUpdateSequence, and the run's log gets its normal line at the start, then
        ' the failure.
        Assert.Null(thrown)
        Assert.Equal(1, shown)
        Assert.Equal(991, DataTools.ErrorCode)
        Dim log As String() = File.ReadAllLines(folder & "corpus.log")
        Assert.Equal(2, log.Length)
        Assert.EndsWith(vbTab & "corpus" & vbTab, log(0))
        Assert.EndsWith(vbTab & "991", log(1))
    End Sub

    <Fact>
    Public Sub SetupLogsTheRunShowsTheFailedStepsAndStopsAtTheIndexStatement()
        Dim folder As String = FreshWorkFolder()
        DataTools.Parameters(5) = 0 : DataTools.Parameters(8) = 0 : DataTools.AnalysisType = 0
        DataTools.ImportMode = 0 : DataTools.UseStemming = False

        Dim shown As Integer
        Dim thrown As Exception = RunJob(Sub() DatabaseSetup.RunSetup(), shown)

        ' The run is logged under the project's name; the three guarded steps fail on hidden SQL
        ' and are shown; the unguarded statement after them stops the job.
        Dim logLine As String = File.ReadAllLines(folder & "corpus.log").Last()
        Assert.EndsWith(vbTab & "corpus" & vbTab, logLine)
        Assert.Equal(3, shown)
        Assert.Equal("SqlException", thrown.GetType().Name)
        Assert.Contains(StringTable.GetString(-1927411684), thrown.Message)
    End Sub

    ' --------------------------------------------------------------------- the other jobs

    <Fact>
    Public Sub SomTrainerPutsTwoDistantGroupsOfRowsInSeparateCells()
        Dim folder As String = FreshWorkFolder()
        ' The work file: row and column counts, then one value a row, ten rows near 0 and ten near 10.
        Dim values = Enumerable.Range(0, 20).Select(Function(r) (If(r < 10, 0, 10) + (r Mod 10) / 10).ToString(Globalization.CultureInfo.InvariantCulture))
        File.WriteAllText(folder & StringTable.bst(-1927861738), "20" & vbCrLf & "1" & vbCrLf & String.Join(vbCrLf, values) & vbCrLf)
        DataTools.pClusterCount = 3
        ' The job deletes its map file when it ends: the file is made a link, so the deletion takes
        ' the link and the map stays readable in the file it points at.
        Dim mapFile As String = folder & StringTable.bst(-1927331338)
        Process.Start("ln", "-s """ & folder & "map.txt"" """ & mapFile & """").WaitForExit()

        ' Its table then goes to a hidden statement, which the job's On Error Resume Next passes
        ' over, and is stored under its name.
        Dim shown As Integer
        Dim thrown As Exception = RunJob(Sub() SomTrainer.TrainSelfOrganizingMap(DataTools.pClusterCount), shown)

        Dim separator As String = StringTable.bst(-1927846139)
        Dim cells As String() = File.ReadAllLines(folder & "map.txt").Select(Function(l) l.Replace(separator, "").Trim()).
            Where(Function(l) l <> String.Empty).Select(Function(l) Right(l, 2)).ToArray()
        Assert.Null(thrown)
        Assert.False(File.Exists(mapFile))
        ' One winning cell (row and column of the 3 x 3 map) a row; the two groups share no cell.
        Assert.Equal(20, cells.Length)
        Assert.All(cells, Sub(c) Assert.Matches("^[1-3][1-3]$", c))
        Assert.Empty(cells.Take(10).Intersect(cells.Skip(10)))
        Dim stored As DataTable = DataTools.GetDataTable("SELECT * FROM [" & StringTable.bst(-1927861486) & "]")
        Assert.Equal(cells, stored.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(1))).ToArray())
    End Sub

    <Fact>
    Public Sub CosineSimilarityFillsTheUpperTriangle()
        Dim rowCount As Long = 3
        Dim columnCount As Short = 2
        Dim values(3, 2) As Double
        values(1, 1) = 3 : values(1, 2) = 4
        values(2, 1) = 4 : values(2, 2) = 3
        values(3, 1) = 6 : values(3, 2) = 8
        Dim similarity(3, 3) As Double

        ReportExporter.ComputeCosineSimilarity(rowCount, columnCount, values, similarity)

        Assert.Equal(24.0 / 25.0, similarity(1, 2), 9)
        Assert.Equal(1.0, similarity(1, 3), 9)
        Assert.Equal(24.0 / 25.0, similarity(2, 3), 9)
        Assert.Equal(0.0, similarity(2, 1))
    End Sub

    ' NormalizeByDiagonal turns the 1-based matrix it is given into a 0-based one whose entries are
    ' divided by the square roots of their row's and column's diagonal entries.
    <Fact>
    Public Sub NormalizeByDiagonalDividesByTheGivenDiagonal()
        Dim matrix(2, 2) As Single
        matrix(1, 1) = 4 : matrix(1, 2) = 2
        matrix(2, 1) = 2 : matrix(2, 2) = 9

        ReportExporter.NormalizeByDiagonal(2, 2, matrix)

        Assert.Equal({1.0F, 1.0F / 3.0F, 1.0F / 3.0F, 1.0F}, {matrix(0, 0), matrix(0, 1), matrix(1, 0), matrix(1, 1)})
    End Sub

    <Fact>
    Public Sub ScalingKeepsItsFinalStressWithItsDecimals()
        Dim distances(3, 3) As Single
        distances(1, 2) = 1 : distances(2, 1) = 1 : distances(1, 3) = 2 : distances(3, 1) = 2
        distances(2, 3) = 2 : distances(3, 2) = 2
        Dim coordinates(3, 2) As Single

        SimilarityAnalyzer.OptimizeWeights(3, 2, distances, coordinates, StringTable.bst(-1927912075))

        Assert.InRange(DataTools.dro, 0.0001, 0.9999)
    End Sub

    <Fact>
    Public Sub DistanceTableCentresTheAxesOnTheMedianOfTheItems()
        Ui.FreshDatabase()
        Dim coordinates(4, 2) As Single
        For i As Integer = 1 To 4
            coordinates(i, 1) = If(i = 4, 10, i) : coordinates(i, 2) = i
        Next

        ' The table of the centred coordinates is made by a hidden statement, where the job stops.
        Dim thrown As Exception = Record.Exception(Sub() SimilarityAnalyzer.AppendDistanceTable(4, 2, coordinates, {"", "a", "b", "c", "d"}))
        Assert.Equal("SqlException", thrown.GetType().Name)

        Assert.Equal({-1.5F, -0.5F, 0.5F, 7.5F}, {coordinates(1, 1), coordinates(2, 1), coordinates(3, 1), coordinates(4, 1)})
        Assert.Equal(-1.5F, coordinates(1, 2))
    End Sub

    <Fact>
    Public Sub ProbabilityColumnHoldsTheChiSquarePValueOfEachDistance()
        Dim table As New DataTable
        For Each name As String In {"A", "B", "C", "D"}
            table.Columns.Add(name)
        Next
        table.Rows.Add("x", "", "", 2)
        table.Rows.Add("y", "", "", -4)
        table.Rows.Add("z", "", "", 40)
        DataTools.Settings(50) = "DF"

        ReportExporter.FillProbabilityColumn(table)

        Assert.Equal("PROXIMITY", table.Columns(4).ColumnName)
        ' One degree of freedom: P(chi2 > 2) = 0.1573, P(chi2 > 4) = 0.0455 (cut to five characters).
        Assert.Equal("0.157", table.Rows(0)(4))
        Assert.Equal("0.045", table.Rows(1)(4))
        ' From 0.999 on the floor 0.0001 is stored, cut to five characters like the rest.
        Assert.Equal("0.000", table.Rows(2)(4))
    End Sub

    <Fact>
    Public Sub ListViewExportWritesEveryCellQuotedAndSortTogglesOnTheSameColumn()
        Dim file As String = Path.Combine(Path.GetTempPath(), "appmod-" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Run(Sub()
                   Dim list As New ListView With {.View = View.Details}
                   list.Columns.Add("Word") : list.Columns.Add("Freq")
                   list.Items.Add(New ListViewItem({"cat", "3"}))
                   list.Items.Add(New ListViewItem({"a""b", "5"}))
                   list.Items.Add(New ListViewItem({"ant", "4"}))
                   list.CreateControl()
                   Dim helper As New ListViewHelper
                   Dim sep As String = cfgGalleFen.TsepCSV

                   Assert.True(helper.ExportListViewToCsv(file, list))
                   Assert.Equal({"""Word""" & sep & """Freq""" & sep, """cat""" & sep & """3""" & sep, """ab""" & sep & """5""" & sep, """ant""" & sep & """4""" & sep},
                                IO.File.ReadAllLines(file))

                   ' As MainForm7 joins it: the clicked column is also the last sorted one.
                   Dim click As New ColumnClickEventArgs(1)
                   helper.SortListViewByColumn(list, list, click, list.Columns(1))
                   Assert.Equal({"3", "4", "5"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToArray())
                   Assert.Equal(cfgGalleFen.tUp & "Freq", list.Columns(1).Text)
                   helper.SortListViewByColumn(list, list, click, list.Columns(1))
                   Assert.Equal({"5", "4", "3"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToArray())
                   Assert.Equal(cfgGalleFen.tDown & "Freq", list.Columns(1).Text)
                   list.Dispose()
               End Sub)
    End Sub

    ' Numbers written with a thousands separator sort by their whole value.
    <Fact>
    Public Sub ListViewSortReadsNumbersWithThousandsSeparators()
        Ui.Run(Sub()
                   Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                   Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
                   Try
                       Dim list As New ListView With {.View = View.Details}
                       list.Columns.Add("Word") : list.Columns.Add("Freq")
                       list.Items.Add(New ListViewItem({"cat", "1,500"}))
                       list.Items.Add(New ListViewItem({"dog", "200"}))
                       list.Items.Add(New ListViewItem({"ant", "30"}))
                       list.CreateControl()
                       Dim helper As New ListViewHelper
                       helper.SortListViewByColumn(list, list, New ColumnClickEventArgs(1), list.Columns(1))
                       Assert.Equal({"30", "200", "1,500"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToArray())
                       list.Dispose()
                   Finally
                       Threading.Thread.CurrentThread.CurrentCulture = culture
                   End Try
               End Sub)
    End Sub

    ' ---------------------------------------------------------- rules of the DataTools helpers

    <Fact>
    Public Sub TheArrayComparerTellsArraysOfDifferentLengthsApart()
        Dim comparer As New DataTools.ArrayComparer(Of String)()
        Assert.True(comparer.Equals({"the", "cat"}, {"the", "cat"}))
        Assert.False(comparer.Equals({"the", "cat"}, {"the", "cat", "ran"}))
        Assert.False(comparer.Equals({"the", "cat", "ran"}, {"the", "cat"}))
    End Sub

    <Fact>
    Public Sub DroppingAMissingTableIsNoError()
        Ui.FreshDatabase()
        DataTools.DropTable("never_made")
        Assert.False(DataTools.TableExists("never_made"))
    End Sub

    <Fact>
    Public Sub AFailingStatementReachesTheCallerAsSqlException()
        Ui.FreshDatabase()
        DataTools.CurrentCommand = StringTable.GetString(-1927411684)
        Dim thrown As Exception = Record.Exception(Sub() DataTools.ExecuteSql(DataTools.CurrentCommand))
        Assert.Equal("System.Data.SqlClient.SqlException", thrown.GetType().FullName)
        Dim queryThrown As Exception = Record.Exception(Sub() DataTools.GetDataTable(DataTools.CurrentCommand))
        Assert.Equal("System.Data.SqlClient.SqlException", queryThrown.GetType().FullName)
    End Sub

    <Fact>
    Public Sub TheScalarHelperKeepsThePresetValueWhenThereIsNoRowOrANull()
        Ui.FreshDatabase()
        DataTools.ExecuteSql("CREATE TABLE counts (n INT)")
        DataTools.ScalarResult = 7
        DataTools.QueryCount("SELECT n FROM counts", DataTools.ScalarResult)
        Assert.Equal(7L, DataTools.ScalarResult)
        DataTools.QueryCount("SELECT MAX(n) FROM counts", DataTools.ScalarResult)
        Assert.Equal(7L, DataTools.ScalarResult)
        DataTools.ExecuteSql("INSERT INTO counts (n) VALUES (4)")
        DataTools.QueryCount("SELECT MAX(n) FROM counts", DataTools.ScalarResult)
        Assert.Equal(4L, DataTools.ScalarResult)
    End Sub

    <Fact>
    Public Sub CrossTableQuerySumsTheThirdColumnByKeyAndCategory()
        Ui.FreshDatabase()
        Dim work As New DataTable
        work.Columns.Add("word", GetType(String))
        work.Columns.Add("class", GetType(String))
        work.Columns.Add("freq", GetType(Integer))
        work.Rows.Add("cat", "B", 2)
        work.Rows.Add("cat", "A", 1)
        work.Rows.Add("cat", "A", 3)
        work.Rows.Add("dog", "B", 5)
        DataTools.SaveTable(work, StringTable.bst(-1927810695))

        ' As ReportBuilder.ClassStatistics calls it: the query is built into FilterText, then read with GetDataTable.
        DataTools.BuildSelectQuery(DataTools.FilterText, Nothing)
        Dim cross As DataTable = DataTools.GetDataTable(DataTools.FilterText)

        Assert.Equal({"word", "A", "B"}, cross.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToArray())
        Assert.Equal(2, cross.Rows.Count)
        Assert.Equal({"cat", "4", "2"}, cross.Rows(0).ItemArray.Select(Function(v) Convert.ToString(v)).ToArray())
        Assert.Equal("dog", cross.Rows(1)(0))
        Assert.True(IsDBNull(cross.Rows(1)("A")))
    End Sub

    <Fact>
    Public Sub TheFileHelperDeletesAFileAndPassesOverAMissingOne()
        Dim file As String = Path.Combine(Path.GetTempPath(), "appmod-" & Guid.NewGuid().ToString("N") & ".txt")
        IO.File.WriteAllText(file, "old")
        DataTools.DeleteFileIfExists(file)
        Assert.False(IO.File.Exists(file))
        DataTools.DeleteFileIfExists(file)
    End Sub

    <Fact>
    Public Sub TheTableExportWritesHeaderAndRowsAndReportsAFailure()
        Dim file As String = Path.Combine(Path.GetTempPath(), "appmod-" & Guid.NewGuid().ToString("N") & ".txt")
        Dim table As New DataTable
        table.Columns.Add("WORD") : table.Columns.Add("FREQ")
        table.Rows.Add("cat", "3")
        table.Rows.Add("dog", "5")

        Assert.True(DataTools.WriteDataTableToFile(file, table, ";", DataTools.Messages(1744)))
        Assert.Equal({"WORD;FREQ", "cat;3", "dog;5"}, IO.File.ReadAllLines(file))
        Assert.False(DataTools.WriteDataTableToFile(Path.Combine(file & ".missing", "x.txt"), table, ";", DataTools.Messages(1744)))
    End Sub

    ' ---------------------------------------------------------------- ReportExporter and ReportBuilder jobs

    ' ClassifyMatrixIntervals (as ChartForm.ClusterData calls it): seven equal intervals span min to max of
    ' the standardized cells, so the smallest cell is class 7 and the largest class 1, also when
    ' the minimum lies further from the mean than the maximum.
    <Fact>
    Public Sub MatrixIntervalsPutTheSmallestCellInTheLowestClass()
        Dim saved As Integer = DataTools.VariableCount
        DataTools.VariableCount = 2
        Try
            Dim data(2, 2) As Double
            data(1, 1) = 10 : data(1, 2) = 9 : data(2, 1) = 8 : data(2, 2) = 0
            Dim standardized(2, 2) As Double, classes(2, 2) As Short
            Dim upper(7), lower(7) As Double
            Dim divisor As Double = 0, mean As Double = 0
            Dim classCount As Short = 7

            ReportExporter.ClassifyMatrixIntervals(data, divisor, standardized, classCount, upper, lower, classes, mean)

            Assert.Equal({1S, 1S, 2S, 7S}, {classes(1, 1), classes(1, 2), classes(2, 1), classes(2, 2)})
        Finally
            DataTools.VariableCount = saved
        End Try
    End Sub

    ' ProjectMatrixRows gives the covariance matrix of the columns of the rows it is given.
    <Fact>
    Public Sub ProjectMatrixRowsGivesTheCovarianceOfTheColumns()
        Dim data(,) As Double = {{1, 2, 5}, {3, 6, 5}}
        Dim result(,) As Double = Nothing

        ReportExporter.ProjectMatrixRows(data, 2, 3, result)

        Assert.Equal({2.0, 4.0, 0.0, 4.0, 8.0, 0.0, 0.0, 0.0, 0.0}, result.Cast(Of Double)().ToArray())
    End Sub

    ' PrepareClassIntervals standardizes the valueCount values it is given, whatever VariableCount
    ' the project holds.
    <Fact>
    Public Sub ClassIntervalsReadOnlyTheValuesGiven()
        Dim saved As Integer = DataTools.VariableCount
        DataTools.VariableCount = 5
        Try
            Dim values() As Double = {0, 2, 4, 6}
            Dim classes(2) As Double

            ReportExporter.PrepareClassIntervals(values, 3, classes, 2)

            Assert.Equal({0.0, 2.0, 2.0}, classes)
        Finally
            DataTools.VariableCount = saved
        End Try
    End Sub

End Class
