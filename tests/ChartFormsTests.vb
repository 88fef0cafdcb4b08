Imports System.Drawing
Imports System.Windows.Forms
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

' The jobs of the analysis window (AnalysisForm), the cluster workbench (ChartForm), the factor map
' viewer (ChartForm2) and the shared chart set-up (ChartConfigurator), through the forms' handlers.
Public Class ChartFormsTests
    Inherits UiTest

    ' Mono hands an exception thrown in a Load handler to Application.ThreadException; this collects
    ' them while body runs.
    Private Shared Function LoadErrors(ByVal body As Action) As List(Of Exception)
        Dim caught As New List(Of Exception)
        Dim handler As New Threading.ThreadExceptionEventHandler(Sub(o, e) caught.Add(e.Exception))
        AddHandler Application.ThreadException, handler
        Try
            body()
        Finally
            RemoveHandler Application.ThreadException, handler
        End Try
        Return caught
    End Function

    ' A click on a menu item as the menu reports it: the ItemClicked event its Handles clause joins.
    Private Shared Sub ClickMenuItem(ByVal menu As ToolStrip, ByVal item As ToolStripItem)
        GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(menu, New Object() {New ToolStripItemClickedEventArgs(item)})
    End Sub

    ' A click or a wheel on a control of a form that is not shown, raised as the control raises it.
    Private Shared Sub Raise(ByVal control As Control, ByVal method As String, ByVal args As EventArgs)
        control.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, New Object() {args})
    End Sub

    Private Shared Function Counts() As DataTable
        Dim t As New DataTable
        t.Columns.Add("LABEL", GetType(String))
        For Each name As String In {"w1", "w2", "w3", "w4"}
            t.Columns.Add(name, GetType(Integer))
        Next
        t.Rows.Add("a", 1, 0, 2, 0)
        t.Rows.Add("b", 0, 0, 0, 5)
        t.Rows.Add("c", 3, 1, 0, 0)
        t.Rows.Add("d", 9, 2, 1, 0)
        Return t
    End Function

    ' Shows the window with its Load's own start (the variables list, which stops at a hidden query)
    ' switched off for the while.
    Private Shared Sub ShowWithoutLoad(ByVal f As AnalysisForm)
        DataTools.AutoStart = False
        Try
            f.Show()
        Finally
            DataTools.AutoStart = True
        End Try
    End Sub

    Private Shared Sub ListItems(ByVal f As AnalysisForm, ByVal checkedCount As Integer)
        f.ItemsListView.Items.Clear()
        For i As Integer = 1 To 4
            f.ItemsListView.Items.Add("w" & i).Checked = i <= checkedCount
        Next
    End Sub

    ' ------------------------------------------------------------------ AnalysisForm

    <Fact>
    Public Sub AnalysisGridMenuTogglesTheZScoreColours()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim f As New AnalysisForm()
                   Try
                       ShowWithoutLoad(f)
                       f.DataGrid.DataSource = Counts()
                       Dim colours As String = StringTable.GetString(-1927998578) & DataTools.Messages(953) & StringTable.GetString(-1927847559)
                       Dim plain As String = StringTable.GetString(-1927998578) & DataTools.Messages(744) & StringTable.GetString(-1927847559)
                       ' Item 1 of the grid menu is the toggle; its designer caption is hidden text.
                       f.ContextMenu1.Items(1).Text = colours

                       ClickMenuItem(f.ContextMenu1, f.ContextMenu1.Items(1))
                       Assert.True(DataTools.dth)
                       Assert.Equal(plain, f.ContextMenu1.Items(1).Text)
                       Assert.Equal(Color.RoyalBlue, f.DataGrid.Rows(3).Cells(1).Style.BackColor)   ' 9, the top band
                       Assert.Equal(Color.Empty, f.DataGrid.Rows(0).Cells(1).Style.BackColor)       ' 1, the bottom band

                       ClickMenuItem(f.ContextMenu1, f.ContextMenu1.Items(1))
                       Assert.False(DataTools.dth)
                       Assert.Equal(colours, f.ContextMenu1.Items(1).Text)
                       Assert.Equal(Color.Empty, f.DataGrid.Rows(3).Cells(1).Style.BackColor)
                   Finally
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub AnalysisRunChoiceDropsTheUncheckedVariables()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim f As New AnalysisForm()
                   Try
                       ShowWithoutLoad(f)
                       Dim table As DataTable = Counts()
                       f.DataGrid.DataSource = table
                       ListItems(f, 3)
                       DataTools.ExcludedCount = 0
                       Dim stopped As Exception = Nothing
                       Dim seen = Ui.CloseDialogs(Sub() stopped = Record.Exception(Sub() f.ResetButton.PerformClick()),
                                                  Sub(d) If TypeOf d Is ProgressForm Then DirectCast(d, ProgressForm).Choice2.PerformClick())

                       Assert.Equal({"ProgressForm: " & DataTools.Messages(1049)}, seen)
                       Assert.Equal(2, DataTools.ErrorCode)
                       ' Choice 2 keeps the checked variables only and the rows that still count.
                       Assert.Equal(1, DataTools.ExcludedCount)
                       Assert.Equal("w4", DataTools.ExcludedNames(1))
                       Assert.False(table.Columns.Contains("w4"))
                       Assert.Equal({"a", "c", "d"}, table.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
                       ' It stops at the first hidden statement after the filtering.
                       Assert.Equal("SqlException", stopped.GetType().Name)
                   Finally
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub AnalysisRunRefusesFewerThanThreeAndStopsOnCancel()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim f As New AnalysisForm()
                   Try
                       ShowWithoutLoad(f)
                       Dim table As DataTable = Counts()
                       f.DataGrid.DataSource = table
                       DataTools.ExcludedCount = 0

                       ListItems(f, 2)
                       Dim seen = Ui.CloseDialogs(Sub() f.ResetButton.PerformClick())
                       Assert.Single(seen)
                       Assert.DoesNotContain("ProgressForm", seen(0))

                       ListItems(f, 3)
                       seen = Ui.CloseDialogs(Sub() f.ResetButton.PerformClick(),
                                              Sub(d) If TypeOf d Is ProgressForm Then DirectCast(d, ProgressForm).Choice3.PerformClick())
                       Assert.Single(seen)
                       Assert.Equal(3, DataTools.ErrorCode)
                       Assert.Equal(0, DataTools.ExcludedCount)
                       Assert.Equal(5, table.Columns.Count)
                       Assert.Equal(4, table.Rows.Count)
                   Finally
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    ' The window opens on its own: the Load lists the active variables, so it empties the list and
    ' stops at the hidden query that fills it.
    <Fact>
    Public Sub AnalysisWindowLoadListsTheVariablesFromTheStart()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim f As New AnalysisForm()
                   Try
                       DataTools.DisplayMode = 0
                       f.ItemsListView.Items.Add("old")
                       Dim stopped = Record.Exception(Sub() Raise(f, "OnLoad", EventArgs.Empty))
                       Assert.Equal("SqlException", stopped.InnerException.GetType().Name)
                       Assert.Empty(f.ItemsListView.Items)
                       Assert.False(f.DrawButton.Enabled)
                       Assert.Equal(DataTools.Messages(1029), My.Forms.ProgressForm.Text)
                   Finally
                       My.Forms.ProgressForm.Close()
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    ' ------------------------------------------------------------------ ChartForm

    Private Shared Function OpenChartForm(ByRef errors As List(Of Exception)) As ChartForm
        DataTools.UseLegacyConfig = False
        DataTools.Progress = 0
        DataTools.SessionFlags(1) = 0
        Dim f As New ChartForm()
        errors = LoadErrors(Sub() Ui.CloseDialogs(Sub() f.Show()))
        Return f
    End Function

    <Fact>
    Public Sub ChartFormOpensTheSessionUntilTheFirstHiddenQuery()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim errors As List(Of Exception) = Nothing
                   Dim f As ChartForm = OpenChartForm(errors)
                   Try
                       ' The set-up of the session (RefreshScreen) labels the window, fills the
                       ' choices and shows the placeholder grid, then stops at the word count query.
                       Assert.Equal("SqlException", errors.Single().GetType().Name)
                       Assert.StartsWith(DataTools.Messages(1080), f.Text)
                       Assert.Equal(2, f.ComboBox04.Items.Count)
                       Assert.Equal(DataTools.Messages(1495), f.ComboBox05.Text)
                       Assert.Equal(51, DirectCast(f.DataGridView01.DataSource, DataTable).Rows.Count)
                   Finally
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ChartFormResetSetsUpTheThreeDimensionalMap()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim errors As List(Of Exception) = Nothing
                   Dim f As ChartForm = OpenChartForm(errors)
                   Try
                       Dim threeD As String = StringTable.GetString(-1927844832)
                       f.ComboBox03.Items.Add(threeD)
                       f.ComboBox03.Text = threeD
                       DataTools.SelectedCount = 2
                       DataTools.LanguageCodes(13) = String.Empty
                       f.Pe3doViewer.Visible = True
                       f.Pe3doViewer.PeData.Y(1, 1) = 7

                       f.Button18.PerformClick()

                       Assert.Equal(RenderEngine.Hybrid, f.Pe3doViewer.PeConfigure.RenderEngine)
                       Assert.Equal(0.0, CDbl(f.Pe3doViewer.PeData.Y(1, 1)))
                       ' The scatter viewer beside it takes the default style and the map's title.
                       Assert.Equal(DataTools.Messages(266), f.ComboBox02.Text)
                       Assert.Equal(StringTable.GetString(-1928009347) & UCase(threeD), f.PesgoViewer.PeString.MainTitle)
                       Assert.True(f.Timer01.Enabled)
                   Finally
                       f.Timer01.Enabled = False
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    ' The arrays as RefreshScreen builds them from (unit, word) rows grouped by unit.
    Private Shared Sub Classify(ByVal rows(,) As Integer, ByVal unitCount As Integer, ByVal wordCount As Integer, ByVal active() As Integer)
        Dim rowCount As Integer = rows.GetLength(0)
        Dim frequencies(rowCount) As Single, docCounts(rowCount) As Single
        Dim docsPerCategory(unitCount + 1) As Integer, wordsPerFrequency(wordCount + 1) As Integer
        Dim cumulativeDocs(unitCount) As Integer, categoryStart(unitCount + 1) As Integer
        For r As Integer = 0 To rowCount - 1
            frequencies(r + 1) = rows(r, 1)
            docCounts(r + 1) = 1
            wordsPerFrequency(rows(r, 1)) += 1
            docsPerCategory(rows(r, 0)) += 1
            If r = 0 OrElse rows(r, 0) <> rows(r - 1, 0) Then categoryStart(rows(r, 0)) = r + 1
        Next
        categoryStart(unitCount + 1) = rowCount + 1
        DataCalculator.Calculate(10, active, unitCount, wordCount, rowCount, categoryStart, frequencies, docCounts, docsPerCategory, wordsPerFrequency, cumulativeDocs)
    End Sub

    <Fact>
    Public Sub ClassificationGroupsTheUnitsThatShareWords()
        DataTools.ClassCount = 2
        Classify(New Integer(,) {{1, 1}, {1, 2}, {2, 1}, {2, 2}, {2, 5}, {3, 3}, {3, 4}, {4, 3}, {4, 4}},
                 4, 5, {0, 1, 1, 1, 1})
        Assert.Equal(2, DataTools.ClassCount)
        Assert.Equal(DataCalculator.Classes(1), DataCalculator.Classes(2))
        Assert.Equal(DataCalculator.Classes(3), DataCalculator.Classes(4))
        Assert.NotEqual(DataCalculator.Classes(1), DataCalculator.Classes(3))
    End Sub

    <Fact>
    Public Sub ClassificationLeavesOutInactiveUnitsAndAsksNoMoreClassesThanUnits()
        ' Unit 2 is switched off and keeps class 0. Without a class count set, the limit (10) is
        ' asked for and cut to the two units left.
        DataTools.ClassCount = 0
        Classify(New Integer(,) {{1, 1}, {1, 2}, {2, 1}, {3, 3}}, 3, 3, {0, 1, 0, 1})
        Assert.Equal(2, DataTools.ClassCount)
        Assert.Equal(0, DataCalculator.Classes(2))
        Assert.Equal({1, 2}, {DataCalculator.Classes(1), DataCalculator.Classes(3)}.OrderBy(Function(c) c))
    End Sub

    ' ------------------------------------------------------------------ ChartForm2

    <Fact>
    Public Sub FactorChoiceOpensTheMultiFilterWindowForThatFactor()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim f As New ChartForm2()
                   Dim loaded As Boolean = DataTools.blnPreProcessingExit
                   Try
                       DataTools.blnPreProcessingExit = True
                       DataTools.Progress = 0
                       f.FactorComboBox.Items.Add(Str(3))
                       Dim codeWhileOpen As String = Nothing
                       Dim factorWhileOpen As Integer
                       Dim seen As List(Of String) = Nothing
                       LoadErrors(Sub() seen = Ui.CloseDialogs(Sub() f.FactorComboBox.SelectedIndex = 0,
                                                               Sub(d)
                                                                   codeWhileOpen = DataTools.LanguageCodes(12)
                                                                   factorWhileOpen = DataTools.pcl(16)
                                                               End Sub))
                       Assert.Single(seen)
                       Assert.StartsWith("FormTabTables", seen(0))
                       Assert.Equal(StringTable.GetString(-1927850072), codeWhileOpen)
                       Assert.Equal(3, factorWhileOpen)
                       Assert.Equal(String.Empty, DataTools.LanguageCodes(12))
                       Assert.Equal(3, DataTools.Progress)
                   Finally
                       DataTools.blnPreProcessingExit = loaded
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub FactorChoiceWhileLoadingOpensNothing()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim f As New ChartForm2()
                   Dim loaded As Boolean = DataTools.blnPreProcessingExit
                   Try
                       DataTools.blnPreProcessingExit = False
                       DataTools.pcl(16) = 0
                       f.FactorComboBox.Items.Add(Str(3))
                       Dim seen = Ui.CloseDialogs(Sub() f.FactorComboBox.SelectedIndex = 0)
                       Assert.Empty(seen)
                       Assert.Equal(0, DataTools.pcl(16))
                   Finally
                       DataTools.blnPreProcessingExit = loaded
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    ' The display group's button (SaveButton) draws the labelled map of the two chosen factors: past
    ' the sample loading's message it stops at the hidden query of the factor coordinates.
    <Fact>
    Public Sub DisplayButtonDrawsTheFactorMapUntilItsHiddenQuery()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim f As New ChartForm2()
                   Try
                       DataTools.FactorCount = 3
                       DataTools.IsBusy = False
                       f.AxisCombo.Text = " 1"
                       f.SeriesCombo.Text = " 2"
                       f.LegendCombo.Items.Add(DataTools.Messages(1149))
                       f.LegendCombo.SelectedIndex = 0
                       Dim stopped As Exception = Nothing
                       Ui.CloseDialogs(Sub() stopped = Record.Exception(Sub() Raise(f.SaveButton, "OnClick", EventArgs.Empty)))
                       Assert.Equal("SqlException", stopped.InnerException.GetType().Name)
                       Assert.Equal(StringTable.GetString(-1927857509), DataTools.CurrentCommand)
                   Finally
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    ' A wheel over the map's combos is swallowed; the workbench's guard lets Mono's plain
    ' MouseEventArgs pass.
    <Fact>
    Public Sub WheelOverTheMapCombosIsSwallowedAndMonosPlainArgsPass()
        Ui.Run(Sub()
                   Using map As New ChartForm2(), bench As New ChartForm()
                       For Each combo As ComboBox In {map.FactorComboBox, map.LabVTestComboBox, map.AxisCombo, map.SeriesCombo, map.LegendCombo, map.ChartTypeCombo}
                           Dim handled As New HandledMouseEventArgs(MouseButtons.None, 0, 1, 1, -120)
                           Raise(combo, "OnMouseWheel", handled)
                           Assert.True(handled.Handled)
                       Next
                       Raise(bench.ComboBox01, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 1, 1, -120))
                   End Using
               End Sub)
    End Sub

    ' ------------------------------------------------------------------ ExportForm

    ' The gallery's pictures start the window's checks: with no items each says so, the cluster
    ' exports (pictures 2 to 5) at their minimum of 20, the others at 10.
    <Fact>
    Public Sub GalleryPicturesStartTheExportChecks()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.AnalysisMode = 0
                   DataTools.DecompositionMode = 0
                   Using f As New ExportForm()
                       Dim said As List(Of String) = MessagesOfClicks(f.ImageBox1, f.ImageBox2, f.ImageBox3, f.ImageBox4, f.imageBox5, f.ImageBox6, f.ImageBox7, f.ImageBox8, f.ImageBox9)
                       Dim ten As String = StringTable.GetString(-1928092310), twenty As String = StringTable.GetString(-1928087727)
                       Assert.Equal({ten, twenty, twenty, twenty, twenty, ten, ten, ten, ten}, said)
                   End Using
               End Sub)
    End Sub

    ' In analysis mode 3 with a criterion the fifth picture refuses as the third does.
    <Fact>
    Public Sub GalleryFifthPictureRefusesModeThreeWithACriterion()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.AnalysisMode = 3
                   DataTools.SelectedCriterion = 1
                   Try
                       Using f As New ExportForm()
                           Dim refused As String = StringTable.GetString(-1928087655)
                           Assert.Equal({refused, refused}, MessagesOfClicks(f.ImageBox3, f.imageBox5))
                       End Using
                   Finally
                       DataTools.AnalysisMode = 0
                       DataTools.SelectedCriterion = 0
                   End Try
               End Sub)
    End Sub

    ' The messages the pictures' clicks show, in order.
    Private Shared Function MessagesOfClicks(ByVal ParamArray pictures() As Control) As List(Of String)
        Dim said As New List(Of String)
        Ui.CloseDialogs(Sub()
                            For Each picture As Control In pictures
                                Raise(picture, "OnClick", EventArgs.Empty)
                            Next
                        End Sub, Sub(d) said.Add(MessageOf(d)))
        Return said
    End Function

    ' ------------------------------------------------------------------ ChartConfigurator

    Private Shared Function Member(ByVal chart As Object, ByVal group As Integer, ByVal name As Integer, ParamArray index() As Object) As Object
        Return CallByName(CallByName(chart, StringTable.bst(group), CallType.Get), StringTable.bst(name), CallType.Get, index)
    End Function

    <Fact>
    Public Sub ConfigureGraphFillsTheBubbleChartByHiddenNames()
        Ui.Run(Sub()
                   Using chart As New Pesgo()
                       Dim labels() As String = {"", "alpha", "beta", "gamma"}
                       Dim x() As Double = {0, 1, 2, 3}
                       Dim y() As Double = {0, 3, 1, 2}
                       Dim size() As Double = {0, 1, 1, 1}
                       ChartConfigurator.ConfigureGraph(chart, labels, x, y, size, 3, 1, StringTable.GetString(-1927857218))
                       Assert.Equal(3, CInt(Member(chart, -1927424766, -1927424745)))
                       Assert.Equal("BETA", CStr(Member(chart, -1927424732, -1928115015, 1)))
                       Assert.Equal(2.0, CDbl(Member(chart, -1927424766, -1928022286, 0, 2)))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ApplyDefaultStyleAndConfigureChartRunOnTheCharts()
        Ui.Run(Sub()
                   Using flat As New Pego(), solid As New Pe3do()
                       ChartConfigurator.ApplyDefaultStyle(flat)
                       Assert.Equal(DataShadows.Shadows, CType(Member(flat, -1928114830, -1927423252), DataShadows))

                       ' The 3D scatter takes arrays larger than its count, as its callers size them.
                       Dim labels() As String = {"", "a", "b", "c", ""}
                       Dim x() As Double = {0, 1, 2, 3, 0}
                       Dim z() As Double = {0, 4, 5, 6, 0}
                       Dim y() As Double = {0, 7, 8, 9, 0}
                       ChartConfigurator.ConfigureChart(solid, labels, x, y, z, 3, 1S)
                       Assert.Equal(3, CInt(Member(solid, -1927424766, -1927424745)))
                       Assert.Equal(1, CInt(Member(solid, -1927424766, -1927984813)))
                   End Using
               End Sub)
    End Sub

    ' The axis limits keep every point inside: the percentage margin (MainForm9.LexiconChart's map) goes below
    ' a positive minimum, and the 3D scatter reads only its own points, from arrays sized to them.
    <Fact>
    Public Sub ChartAxisLimitsStayAroundThePoints()
        Ui.Run(Sub()
                   Using bubbles As New Pesgo(), solid As New Pe3do()
                       Dim labels() As String = {"", "a", "b", "c"}
                       Dim x() As Double = {0, 5, 6, 7}
                       Dim y() As Double = {0, 2, 3, 4}
                       Dim size() As Double = {0, 1, 1, 1}
                       ChartConfigurator.ConfigureGraph(bubbles, labels, x, y, size, 3, 1, StringTable.GetString(-1927937227))
                       Dim limits As Object = Member(bubbles, -1928023707, -1928115098)
                       Assert.Equal(4.0, CDbl(CallByName(limits, StringTable.bst(-1927423499), CallType.Get)), 3)
                       Assert.Equal(1.6, CDbl(CallByName(limits, StringTable.bst(-1928115192), CallType.Get)), 3)

                       Dim z() As Double = {0, 4, 5, 6}
                       ChartConfigurator.ConfigureChart(solid, labels, x, y, z, 3, 1S)
                       Assert.Equal(4.75, CDbl(CallByName(Member(solid, -1928023707, -1928115098), StringTable.bst(-1927423499), CallType.Get)), 3)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub TransitionReportStopsAtItsFirstHiddenStatementWithTheLabelsMade()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim labels(5) As String, sequence(10) As String, texts(10) As String, contexts(10) As String
                   Dim positions(10), codes(10) As Single
                   Dim weights(5, 5) As Double, counts(5, 5) As Integer, cube(3, 5, 5) As Integer
                   Dim starts(3), ends(3) As Integer
                   Dim size As Single, selected, cancelled, details As Boolean
                   Dim categories As Short = 3
                   Dim index, count, rows, max As Integer
                   Dim stopped = Record.Exception(Sub() ChartConfigurator.ExportReport(Nothing, labels, sequence, positions, codes, texts, contexts, size, selected, cancelled, categories, index, count, details, rows, weights, max, counts, starts, ends, cube))
                   Assert.Equal("SqlException", stopped.GetType().Name)
                   Assert.Equal(StringTable.GetString(-1927923032) & "3", labels(3))
               End Sub)
    End Sub

End Class
