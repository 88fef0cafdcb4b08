Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

' The jobs of MainForm (cluster charts), MainForm2 (word counts and n-grams), MainForm3 (import
' options), MainForm4 (item selection), MainForm5 (lemma editor) and MainForm6 (co-occurrence
' matrix), driven through their own handlers, and the main window's dispatchers that open them.
Public Class MainFormsTests
    Inherits UiTest
    Implements IDisposable

    ' The program's own SqlException (the SQL Server stand-in), as the helpers pass it on.
    Private Shared ReadOnly SqlError As Type = GetType(DataTools).Assembly.GetType("System.Data.SqlClient.SqlException")

    ' After each test, the shared flags these forms leave set go back to their starting values, so the
    ' tests of other windows find the program as it starts.
    Public Sub Dispose() Implements IDisposable.Dispose
        DataTools.FormReady = False : DataTools.HasData = False : DataTools.IsFormOpen = False : DataTools.IsFormReady = False
        DataTools.ExportBuffer = Nothing : DataTools.ExportActive = False
        DataTools.SelectedFilePath = Nothing : DataTools.InitialDirectory = Nothing : DataTools.WorkingFilePath = Nothing
        DataTools.ResultPath = Nothing : DataTools.ProjectName = Nothing
        DataTools.CalculationType = 0 : DataTools.ImportCode = 0 : DataTools.ErrorCode = 0 : DataTools.OptionValues(1) = 0
        DataTools.ActiveTab = 0 : DataTools.GraphMode = 0 : DataTools.dth = False
    End Sub

    ' Shows a form; a Load that stops at a hidden statement hands its exception to
    ' Application.ThreadException, which is caught here and returned instead of ending the run.
    Private Shared Function Open(ByVal form As Form) As Exception
        Return Stopping(Sub()
                            form.Show()
                            Application.DoEvents()
                        End Sub)
    End Function

    ' Runs a job and returns the exception a form's Load handed to Application.ThreadException on
    ' the way (Nothing when none did).
    Private Shared Function Stopping(ByVal job As Action) As Exception
        Dim stopped As Exception = Nothing
        Dim catcher As Threading.ThreadExceptionEventHandler = Sub(s, e) stopped = e.Exception
        AddHandler Application.ThreadException, catcher
        Try
            job()
        Finally
            RemoveHandler Application.ThreadException, catcher
        End Try
        Return stopped
    End Function

    ' A click or double click on a control that has no PerformClick (menu labels, pictures, grids).
    Private Shared Sub Click(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Sub DoubleClick(ByVal target As Control)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {EventArgs.Empty})
    End Sub

    ' A click on an item of a menu strip, as the strip raises it.
    Private Shared Sub ClickItem(ByVal menu As ToolStrip, ByVal item As ToolStripItem)
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(menu, New Object() {New ToolStripItemClickedEventArgs(item)})
    End Sub

    ' An empty DataTable with these text columns, to fill and store with DataTools.SaveTable.
    Private Shared Function Table(ByVal ParamArray columns() As String) As DataTable
        Dim t As New DataTable
        For Each c As String In columns
            t.Columns.Add(c)
        Next
        Return t
    End Function

    ' ------------------------------------------------------------------------------ MainForm2

    <Fact>
    Public Sub MainForm2LoadCountsTheWordsOfTheExportBuffer()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.ExportBuffer = "The cat saw the dog; the CAT ran. S1927991726x"
                   Using f As New MainForm2()
                       Assert.Null(Open(f))
                       Dim grid As DataTable = CType(f.ExportGrid.DataSource, DataTable)
                       Dim counts = grid.Rows.Cast(Of DataRow)().ToDictionary(Function(r) CStr(r(0)), Function(r) CInt(r(1)))
                       Assert.Equal(3, counts("The"))
                       Assert.Equal(2, counts("cat"))
                       Assert.Equal(1, counts("dog"))
                       Assert.False(counts.ContainsKey("S1927991726x"))
                       Assert.Equal(5, counts.Count)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm2SequenceModeListsWordPairsSeenThreeTimes()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.ExportBuffer = "red wine and red wine or red wine but white wine and red"
                   Using f As New MainForm2()
                       Assert.Null(Open(f))
                       f.TokenCountUpDown.Value = 2
                       f.AscendingRadio.Checked = True
                       Dim grid As DataTable = CType(f.ExportGrid.DataSource, DataTable)
                       Assert.Equal(1, grid.Rows.Count)
                       Assert.Equal("red" & "S1927846139" & "wine", grid.Rows(0)(0))
                       Assert.Equal(3, grid.Rows(0)(1))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm2PanelToggleOpensAndClosesTheSelectionStrip()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.ExportBuffer = "one two"
                   Using f As New MainForm2()
                       Assert.Null(Open(f))
                       Click(f.pctMax)
                       Assert.Equal(20, f.ToolStrip1.Height)
                       Assert.False(f.ToolStrip1.Visible)
                       Click(f.pctMax)
                       Assert.Equal(60, f.ToolStrip1.Height)
                       Assert.True(f.ToolStrip1.Visible)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm2ExportsRefuseTheWrongMode()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.ExportBuffer = "a b a b a b"
                   Using f As New MainForm2()
                       Assert.Null(Open(f))
                       f.HighRadio.Checked = False
                       Dim said As New List(Of String)
                       Ui.CloseDialogs(Sub() f.SearchButton.PerformClick(), Sub(d) said.Add(MessageOf(d)))
                       f.AscendingRadio.Checked = True
                       Ui.CloseDialogs(Sub() DoubleClick(f.ExportGrid),
                                       Sub(d) said.Add(MessageOf(d)))
                       Assert.Equal(New String() {"S1927992666", "S1927992587"}, said.ToArray())
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm2DoubleClickOnAWordStopsAtTheHiddenFileFilter()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.ExportBuffer = "a cat and a dog and a cat"
                   Using f As New MainForm2()
                       Assert.Null(Open(f))
                       f.ExportGrid.CurrentCell = f.ExportGrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "cat").Cells(0)
                       Dim stopped As Exception = Nothing
                       Dim seen = Ui.CloseDialogs(Sub() stopped = Record.Exception(Sub() DoubleClick(f.ExportGrid)))
                       ' The save dialog's filter is a hidden string: the export stops before the dialog opens.
                       Assert.IsType(Of ArgumentException)(stopped.InnerException)
                       Assert.Empty(seen)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainWindowOpensMainForm2WithAnEmptiedBuffer()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.ConfigLoaded = False
                   DataTools.ResultPath = String.Empty
                   DataTools.SectionIndex = 6
                   DataTools.ExportBuffer = "left over text"
                   Dim whileOpen As Boolean = False
                   Dim rows As Integer = -1
                   Using main As New MainForm8()
                       Dim seen = Ui.CloseDialogs(Sub() Click(main.mnuItem4),
                                                  Sub(d As Form)
                                                      Dim m2 As MainForm2 = TryCast(d, MainForm2)
                                                      If m2 Is Nothing Then Exit Sub
                                                      whileOpen = DataTools.ExportActive
                                                      rows = m2.ExportGrid.Rows.Count
                                                  End Sub)
                       Assert.Contains(seen, Function(s) s.StartsWith("MainForm2:"))
                   End Using
                   Assert.True(whileOpen)
                   Assert.Equal(0, rows)
                   Assert.False(DataTools.ExportActive)
               End Sub)
    End Sub

    ' ------------------------------------------------------------------------------ MainForm3

    <Fact>
    Public Sub MainForm3LoadListsTheMeasuresAndShowsTheStoredOne()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.ImportCode = 0 : DataTools.CalculationType = 3
                   DataTools.OptionValues(1) = 40000
                   DataTools.WorkingFilePath = "/home/user/corpora/" & New String("x"c, 35) & ".txt"
                   Using f As New MainForm3()
                       Assert.Null(Open(f))
                       Assert.Equal(7, f.MeasureComboBox.Items.Count)
                       Assert.Equal("S1927968503", f.MeasureComboBox.Text)
                       Assert.Equal("S1927968503", f.Label28.Text)
                       Assert.Equal("/ho" & "S1927903298" & Microsoft.VisualBasic.Right(DataTools.WorkingFilePath, Len(DataTools.WorkingFilePath) - 25), f.Text1.Text)
                       ' Above 30000 (thousands of bytes) the option of the largest corpora is forced.
                       Assert.True(f.Option9.Checked)
                       Assert.False(f.Option9.Enabled)
                       Assert.False(f.Option11.Enabled)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm3OkReturnsTheChosenMeasure()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.ImportCode = 0 : DataTools.CalculationType = 1 : DataTools.OptionValues(10) = 0
                   Dim f As New MainForm3()
                   Assert.Null(Open(f))
                   f.MeasureComboBox.SelectedIndex = 4
                   f.Button2.PerformClick()
                   Assert.True(f.IsDisposed)
                   Assert.Equal(5, CInt(DataTools.CalculationType))
                   Assert.Equal(0, CInt(DataTools.ImportCode))
                   Assert.Equal(0, CInt(DataTools.OptionValues(10)))
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm3OkHandsTheKeyAndTheUnitLevelToTheImport()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.ImportCode = 0 : DataTools.CalculationType = 1 : DataTools.OptionValues(3) = 0 : DataTools.OptionValues(6) = 0
                   Dim f As New MainForm3()
                   Assert.Null(Open(f))
                   f.OptionKeyOneRadio.Checked = True
                   f.Option3.Checked = True
                   f.Button2.PerformClick()
                   ' As the import reads them: the key as Parameters(11), the mode as Parameters(5), the unit level as OptionValues(6).
                   Assert.Equal(1, DataTools.Parameters(11))
                   Assert.Equal(1, DataTools.Parameters(5))
                   Assert.Equal(1, DataTools.OptionValues(6))
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm3CancelAndCloseBothReportACancel()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.ImportCode = 0 : DataTools.OptionValues(10) = 0
                   Dim f As New MainForm3()
                   Assert.Null(Open(f))
                   f.Button3.PerformClick()
                   Assert.Equal(2, CInt(DataTools.OptionValues(10)))
                   DataTools.OptionValues(10) = 0
                   f = New MainForm3()
                   Assert.Null(Open(f))
                   f.Close()
                   Assert.Equal(2, CInt(DataTools.OptionValues(10)))
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm3SeventhMeasureSwitchesToTheStopWordLayout()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.ImportCode = 0 : DataTools.CalculationType = 1 : DataTools.AutoSelectMode = 0
                   Using f As New MainForm3()
                       Assert.Null(Open(f))
                       f.MeasureComboBox.SelectedIndex = 6
                       Assert.True(f.Option12.Checked)
                       Assert.False(f.Option13.Enabled)
                       Assert.True(f.StopWordOptionComboBox.Visible)
                       Assert.False(f.Option1.Visible)
                       f.MeasureComboBox.SelectedIndex = 0
                       Assert.True(f.Option13.Checked)
                       Assert.True(f.Option13.Enabled)
                       Assert.False(f.StopWordOptionComboBox.Visible)
                       Assert.Equal("S1927968395", f.Label28.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm3StopWordListCountsAsLoadedWhenItsTableExists()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.ImportCode = 0 : DataTools.CalculationType = 1 : DataTools.AutoSelectMode = 0
                   DataTools.InitialDirectory = Path.GetTempPath()
                   Dim words As DataTable = Table("WORD")
                   words.Rows.Add("the")
                   DataTools.SaveTable(words, "S1928090114")
                   Using f As New MainForm3()
                       Assert.Null(Open(f))
                       f.MeasureComboBox.SelectedIndex = 6
                       f.StopWordOptionComboBox.SelectedIndex = 1
                       Assert.True(DataTools.PrimaryListLoaded)
                       Assert.Equal("S1928096821", f.Label28.Text)
                       f.StopWordOptionComboBox.SelectedIndex = 2
                       Assert.False(DataTools.PrimaryListLoaded)
                       Assert.Equal("S1928097250", f.Label28.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainWindowImportRefusesALargeFileInTheRestrictedModeAndOpensMainForm3WhenLicensed()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   Dim folder As String = Path.Combine(Path.GetTempPath(), "mf3-" & Guid.NewGuid().ToString("N"))
                   Directory.CreateDirectory(folder)
                   Dim file As String = Path.Combine(folder, "novels.txt")
                   IO.File.WriteAllText(file, String.Join(vbLf, Enumerable.Repeat("It was a dark and stormy night.", 400)))
                   DataTools.SelectedFilePath = file
                   DataTools.ImportCode = 0 : DataTools.ErrorCode = 0 : DataTools.OptionValues(10) = 0
                   Using main As New MainForm8()
                       ' Restricted mode: the trial limit (1000 bytes) refuses the file with its own
                       ' message, before MainForm3 opens.
                       DataTools.HasFatalError = True
                       Dim said As New List(Of String)
                       Ui.CloseDialogs(Sub() GetType(MainForm8).GetMethod("OpenProjectFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, Nothing), Sub(d) said.Add(MessageOf(d)))
                       Assert.StartsWith(StringTable.bst(-1928329632), said.Single())
                       DataTools.HasFatalError = False
                       Dim seen = Ui.CloseDialogs(Sub() GetType(MainForm8).GetMethod("OpenProjectFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, Nothing),
                                                  Sub(d As Form)
                                                      Dim options As MainForm3 = TryCast(d, MainForm3)
                                                      If options IsNot Nothing AndAlso Not options.IsDisposed Then options.Button3.PerformClick()
                                                  End Sub)
                       Assert.Equal(1, seen.Count)
                       Assert.StartsWith("MainForm3:", seen(0))
                   End Using
                   Assert.Equal(CInt(New FileInfo(file).Length \ 1000), CInt(DataTools.OptionValues(1)))
                   Assert.Equal("novels.txt", DataTools.ProjectName)
                   Assert.Equal(0, CInt(DataTools.OptionValues(10)))
                   Assert.Equal(0, CInt(DataTools.ErrorCode))
                   Directory.Delete(folder, True)
               End Sub)
    End Sub

    ' ------------------------------------------------------------------------------ MainForm4

    <Fact>
    Public Sub MainForm4LoadSetsItsCaptionsAndStopsAtTheHiddenItemQuery()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.DialogFlag = False : DataTools.DialogMode = 1
                   Using f As New MainForm4()
                       Dim stopped As Exception = Open(f)
                       Assert.IsType(SqlError, stopped)
                       Assert.Contains("S1928177655", stopped.Message)
                       Assert.Equal("M1101", f.Text)
                       Assert.Equal("M181", f.AnalyzeButton.Text)
                       Assert.Equal("M1375", f.CoordinateButton.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm4ExitDropsTheWorkTableAndCloses()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.DialogFlag = False : DataTools.DialogMode = 1 : DataTools.Progress = 0
                   Dim work As DataTable = Table("ITEM")
                   work.Rows.Add("a")
                   DataTools.SaveTable(work, "S1927850051")
                   Dim f As New MainForm4()
                   Open(f)
                   f.ExitButton.PerformClick()
                   Assert.True(f.IsDisposed)
                   Assert.False(DataTools.TableExists("S1927850051"))
                   Assert.Equal(3, CInt(DataTools.Progress))
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm4AnalyzeAndClearStopAtTheirFirstHiddenStatement()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.DialogFlag = False : DataTools.DialogMode = 1
                   Using f As New MainForm4()
                       Open(f)
                       Dim analyze = Assert.Throws(SqlError, Sub() f.AnalyzeButton.PerformClick())
                       Assert.Contains("S1928178657", analyze.Message)
                       Dim clear = Assert.Throws(SqlError, Sub() f.ClearButton.PerformClick())
                       Assert.Contains("S1928176842", clear.Message)
                       Assert.False(f.IsDisposed)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm4CoordinateExportAsksThenStopsAtTheHiddenFileFilter()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.DialogFlag = False : DataTools.DialogMode = 1
                   DataTools.SaveTable(Table("ITEM"), "S1927850665")
                   Using f As New MainForm4()
                       Open(f)
                       Dim said As New List(Of String)
                       Dim stopped As Exception = Nothing
                       Ui.CloseDialogs(Sub() stopped = Record.Exception(Sub() f.CoordinateButton.PerformClick()),
                                       Sub(d)
                                           said.Add(MessageOf(d))
                                           d.DialogResult = DialogResult.Yes
                                       End Sub)
                       Assert.Equal(New String() {"M1366"}, said.ToArray())
                       ' The save dialog's filter is a hidden string.
                       Assert.IsType(Of ArgumentException)(stopped)
                   End Using
               End Sub)
    End Sub

    ' The item grid as CaricaGriglia builds it (tick column, item, count, id, stored mark), for one item.
    Private Shared Sub FillItemGrid(ByVal f As MainForm4)
        Dim items As DataTable = Table("ITEM", "N", "ID", "SEL")
        items.Rows.Add("cat", "1", "1", "0")
        f.DataGrid.Columns.Add(New DataGridViewCheckBoxColumn())
        f.DataGrid.DataSource = items
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub MainForm4TickingAnItemRunsTheTickStatement()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.DialogFlag = False : DataTools.DialogMode = 1
                   Using f As New MainForm4()
                       Open(f)
                       FillItemGrid(f)
                       Dim box As Drawing.Rectangle = f.DataGrid.GetCellDisplayRectangle(0, 0, False)
                       Dim at As New MouseEventArgs(MouseButtons.Left, 1, box.X + box.Width \ 2, box.Y + box.Height \ 2, 0)
                       Dim stopped As Exception = Nothing
                       For Each handler As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                           Dim failed As Exception = Record.Exception(Sub() GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.DataGrid, New Object() {at}))
                           If stopped Is Nothing AndAlso failed IsNot Nothing Then stopped = failed.InnerException
                       Next
                       ' The unticked item becomes ticked: the tick statement runs (and stops, being hidden).
                       Assert.IsType(SqlError, stopped)
                       Assert.Contains("S1928183674", stopped.Message)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm4SortingTheGridKeepsItsMode()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.DialogFlag = False : DataTools.DialogMode = 1
                   Using f As New MainForm4()
                       Open(f)
                       FillItemGrid(f)
                       ' The reload after the sort stops at the hidden item query of the same mode.
                       Dim stopped = Assert.Throws(SqlError, Sub() f.DataGrid.Sort(f.DataGrid.Columns(1), System.ComponentModel.ListSortDirection.Descending))
                       Assert.Contains("S1928182977", stopped.Message)
                       Assert.False(DataTools.DialogFlag)
                   End Using
               End Sub)
    End Sub

    ' ------------------------------------------------------------------------------ MainForm5

    <Fact>
    Public Sub MainForm5LoadSetsItsCaptionsAndStopsAtTheHiddenCounts()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.Phase = 0 : DataTools.LanguageIndex = 1
                   Using f As New MainForm5()
                       Dim stopped As Exception = Open(f)
                       Assert.IsType(SqlError, stopped)
                       Assert.Contains("S1928185779", stopped.Message)
                       Assert.Equal("S1928185134", f.overviewTab.Text)
                       Assert.Equal("M1638", f.importFilesButton.Text)
                       Assert.False(f.yesRadio.Enabled)
                       Assert.True(f.secondModeRadio.Checked)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm5RenameChecksTheNewLemmaBeforeItsHiddenQuery()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.Phase = 0
                   Using f As New MainForm5()
                       Open(f)
                       f.primaryTab.SelectedIndex = 1
                       Dim said As New List(Of String)
                       For Each name As String In New String() {"red S1927846139 wine", New String("w"c, 51), "red/wine"}
                           f.notesTextBox.Text = name
                           Ui.CloseDialogs(Sub() f.saveButton.PerformClick(), Sub(d) said.Add(MessageOf(d)))
                       Next
                       Assert.Equal(3, said.Count)
                       Assert.Equal("M1231", said(0))
                       Assert.Equal("M698", said(1))
                       Assert.StartsWith("M1338", said(2))
                       f.notesTextBox.Text = "redwine"
                       Dim stopped = Assert.Throws(SqlError, Sub() f.saveButton.PerformClick())
                       Assert.Contains("S1928191231", stopped.Message)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm5WordListImportChecksTheFileBeforeItsHiddenCommands()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.Phase = 0
                   Dim folder As String = Path.Combine(Path.GetTempPath(), "mf5-" & Guid.NewGuid().ToString("N"))
                   Directory.CreateDirectory(folder)
                   Dim list As String = Path.Combine(folder, "wordsS1928193795")
                   Dim old As DataTable = Table("WORD")
                   old.Rows.Add("old")
                   DataTools.SaveTable(old, "S1927957238")
                   Using f As New MainForm5()
                       Open(f)
                       Dim said As New List(Of String)
                       Dim import As Action = Sub() Ui.CloseDialogs(Sub() f.importFilesButton.PerformClick(),
                                                                 Sub(d)
                                                                     If d.GetType().Name = "MessageBoxForm" Then said.Add(MessageOf(d)) Else AnswerFileDialog(d, list)
                                                                 End Sub)
                       File.WriteAllLines(list, Enumerable.Range(1, 25).Select(Function(i) If(i = 7, New String("w"c, 51), "word" & i)), Text.Encoding.UTF8)
                       import()
                       File.WriteAllLines(list, Enumerable.Range(1, 5).Select(Function(i) "word" & i), Text.Encoding.UTF8)
                       import()
                       Assert.Equal(2, said.Count)
                       Assert.StartsWith("M6187M764", said(0))
                       Assert.Equal("S1927957076 5S1928194048", said(1))
                       Assert.True(DataTools.TableExists("S1927957238"))
                       File.WriteAllLines(list, Enumerable.Range(1, 25).Select(Function(i) "word" & i), Text.Encoding.UTF8)
                       Dim stopped As Exception = Nothing
                       Ui.CloseDialogs(Sub() stopped = Record.Exception(Sub() f.importFilesButton.PerformClick()), Sub(d) AnswerFileDialog(d, list))
                       Assert.IsType(SqlError, stopped)
                       Assert.Contains("S1927957222", stopped.Message)
                       ' The old list table is dropped before the hidden command runs.
                       Assert.False(DataTools.TableExists("S1927957238"))
                   End Using
                   Directory.Delete(folder, True)
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm5RemovingOnlyTheVariableDropsItsTable()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.Phase = 0
                   Dim variable As DataTable = Table("ROW_ID", "VALUE")
                   variable.Rows.Add("1", "young")
                   DataTools.SaveTable(variable, "S1928184120age")
                   Using f As New MainForm5()
                       Open(f)
                       f.tableList.Items.Add("S1928184120age")
                       f.tableList.SelectedIndex = 0
                       Dim seen = Ui.CloseDialogs(Sub() f.FindInTxt_btn.PerformClick(),
                                                  Sub(d)
                                                      Dim choice As ProgressForm = TryCast(d, ProgressForm)
                                                      If choice IsNot Nothing Then choice.Choice2.PerformClick()
                                                  End Sub)
                       Assert.Equal(1, seen.Count)
                       Assert.Equal(2, CInt(DataTools.ErrorCode))
                       Assert.False(DataTools.TableExists("S1928184120age"))
                       Assert.Empty(f.tableList.Items)
                   End Using
               End Sub)
    End Sub

    ' A Tools item clicked over the empty first grid (no current row) only says that rows are missing.
    <Fact>
    Public Sub MainForm5ToolsItemOnAnEmptyGridAsksForMoreRows()
        Ui.Run(Sub()
                   Using f As New MainForm5()
                       Dim said As New List(Of String)
                       Ui.CloseDialogs(Sub() ClickItem(f.toolsMenu, f.toolsMenu.Items(0)), Sub(d) said.Add(MessageOf(d)))
                       Assert.Equal({"S1927827437"}, said)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainWindowOpensMainForm5ForAnOpenProject()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.ConfigLoaded = False : DataTools.SectionIndex = 6 : DataTools.Phase = 0
                   DataTools.ResultPath = Path.Combine(Path.GetTempPath(), "project.db")
                   Dim stopped As Exception = Nothing
                   Using main As New MainForm8()
                       Dim seen = Ui.CloseDialogs(Sub() stopped = Stopping(Sub() Click(main.mnuItem3)))
                       Assert.Equal(1, seen.Count)
                       Assert.StartsWith("MainForm5:", seen(0))
                   End Using
                   ' The editor's Load stops at its hidden counts, as when it is opened alone.
                   Assert.Contains("S1928185779", stopped.Message)
                   DataTools.ResultPath = String.Empty
               End Sub)
    End Sub

    ' ------------------------------------------------------------------------------ MainForm6

    <Fact>
    Public Sub MainForm6LoadSetsItsCaptionsAndStopsAtTheHiddenCount()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.IsDemoMode = False : DataTools.IsFormOpen = False
                   Using f As New MainForm6()
                       Dim stopped As Exception = Open(f)
                       Assert.IsType(SqlError, stopped)
                       Assert.Contains("S1927931307", stopped.Message)
                       Assert.Equal("M443", f.DiagramButton.Text)
                       Assert.Equal("0", f.CaseCountBox.Text)
                       Assert.True(DataTools.IsFormOpen)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm6ModalityModeListsTheCategoriesOfTheChosenWork()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   Dim features As DataTable = Table("LAVORO", "TIPO", "P_1")
                   features.Rows.Add("L'amore", "L'amore", "verb")
                   features.Rows.Add("L'amore", "L'amore", "noun")
                   features.Rows.Add("L'amore", "L'amore", "noun")
                   features.Rows.Add("Other", "Other", "adj")
                   DataTools.SaveTable(features, "CARATTERISTICHE")
                   DataTools.IsFormOpen = False
                   Using f As New MainForm6()
                       Open(f)
                       f.RadioButton5.Checked = False : f.RadioButton6.Checked = False
                       f.ComboBox3.Text = "L'amore"
                       f.RadioButton3.Checked = True
                       f.RadioButton4.Checked = True
                       Assert.Equal(New Object() {"noun", "verb"}, f.ComboBox2.Items.Cast(Of Object)().ToArray())
                       Assert.True(f.ComboBox3.Enabled)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm6SegmentModeWithTheSecondCountSkipsTheEmptyFirstCount()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.IsFormOpen = False
                   Using f As New MainForm6()
                       Open(f)
                       DataTools.IsFormOpen = False
                       f.RadioButton6.Checked = True : f.RadioButton2.Checked = True : f.RadioButton4.Checked = True
                       f.TextBox2.Text = String.Empty
                       DataTools.IsFormOpen = True
                       ' Option 2 is chosen, so the empty count box of option 1 is not read.
                       f.RadioButton3.Checked = True
                       Assert.True(f.RadioButton2.Checked)
                       Assert.Equal(String.Empty, f.ComboBox3.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainForm6GridMenusToggleTheHeatMapAndRefuseAnEmptyExport()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.IsFormOpen = False
                   Using f As New MainForm6()
                       Open(f)
                       DataTools.dth = True
                       ClickItem(f.ContextMenuStrip2, f.ContextMenuStrip2.Items(1))
                       Assert.False(DataTools.dth)
                       Assert.Equal("S1927998578M953S1927847559", f.ContextMenuStrip2.Items(1).Text)
                       ClickItem(f.ContextMenuStrip2, f.ContextMenuStrip2.Items(1))
                       Assert.True(DataTools.dth)
                       Assert.Equal("S1927998578M744S1927847559", f.ContextMenuStrip2.Items(1).Text)
                       Dim said As New List(Of String)
                       Ui.CloseDialogs(Sub() ClickItem(f.ContextMenuStrip1, f.ContextMenuStrip1.Items(0)), Sub(d) said.Add(MessageOf(d)))
                       Assert.Equal(New String() {"S1928243083"}, said.ToArray())
                   End Using
               End Sub)
    End Sub

    ' ------------------------------------------------------------------------------- MainForm

    <Fact>
    Public Sub MainFormLoadFillsTheThemesAndRanges()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.HasData = False : DataTools.SectionMode = 0 : DataTools.TotalUnits = 3 : DataTools.DocumentCount = 2
                   ' The theme list comes from Files when it holds rows with NomeCommand = 3.
                   Dim files As DataTable = Table("NomeDoc", "DocNum", "NomeCommand")
                   files.Columns("DocNum").DataType = GetType(Integer)
                   files.Rows.Add("Beta", 3, "3")
                   files.Rows.Add("Alpha", 1, "1")
                   files.Rows.Add("S1927843111", 2, "1")
                   DataTools.SaveTable(files, "Files")
                   Using f As New MainForm()
                       Assert.Null(Open(f))
                       Assert.Equal(New Object() {"Alpha", "Beta", "0"}, f.ThemeCombo.Items.Cast(Of Object)().ToArray())
                       Assert.Equal("Alpha", f.ThemeCombo.Text)
                       Assert.Equal(New Object() {"1", "2", "3"}, f.ColorSet.Items.Cast(Of Object)().ToArray())
                       Assert.Equal(New Object() {" 1", " 2"}, f.MarkerCombo.Items.Cast(Of Object)().ToArray())
                       Assert.Equal(3, CInt(DataTools.ImportCode))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainFormSeriesChangeDrawsTheFrequencyProfile()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.HasData = True : DataTools.ColumnCount = 2 : DataTools.RowCount = 2
                   Dim counts As DataTable = Table("id", "name", "c1", "c2")
                   For Each c As String In New String() {"c1", "c2"}
                       counts.Columns(c).DataType = GetType(Double)
                   Next
                   counts.Rows.Add("1", "a", 4.4, 2.5)
                   counts.Rows.Add("2", "b", 7, 3.5)
                   DataTools.SaveTable(counts, "col_num_lbls")
                   Using f As New MainForm()
                       Assert.Null(Open(f))
                       f.MainChart.PeData.Y(0, 0) = -1
                       f.SeriesCombo.SelectedIndex = 1
                       Assert.Equal(2, f.MainChart.PeData.Subsets)
                       Assert.Equal(2, f.MainChart.PeData.Points)
                       Assert.Equal(4.0, f.MainChart.PeData.Y(0, 0))
                       Assert.Equal(2.0, f.MainChart.PeData.Y(1, 0))
                       Assert.Equal(4.0, f.MainChart.PeData.Y(1, 1))
                       Assert.Equal("M266 of 0 Categories", f.MainChart.PeString.MainTitle)
                       Assert.True(f.MainChart.Visible)
                       Assert.Equal(3, CInt(DataTools.GraphMode))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainFormSaveWritesTheChartAsAPicture()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.HasData = False
                   Dim picture As String = Path.Combine(Path.GetTempPath(), "chart-" & Guid.NewGuid().ToString("N") & ".png")
                   Using f As New MainForm()
                       Assert.Null(Open(f))
                       Ui.CloseDialogs(Sub() f.PrintButton.PerformClick(), Sub(d) AnswerFileDialog(d, picture))
                   End Using
                   Assert.True(File.Exists(picture))
                   Using image As Drawing.Image = Drawing.Image.FromFile(picture)
                       Assert.True(image.Width > 0)
                   End Using
                   File.Delete(picture)
               End Sub)
    End Sub

    <Fact>
    Public Sub MainFormLexiconButtonOpensTheChartsTab()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.HasData = False : DataTools.RunMode = 0 : DataTools.ActiveTab = 0
                   Using f As New MainForm()
                       Assert.Null(Open(f))
                       Dim stopped As Exception = Nothing
                       Dim seen = Ui.CloseDialogs(Sub() stopped = Stopping(Sub() f.EditSet.PerformClick()))
                       Assert.Contains(seen, Function(s) s.StartsWith("FormTabCharts:"))
                       ' The charts tab itself stops at a hidden statement of its Load.
                       Assert.IsType(SqlError, stopped)
                   End Using
                   Assert.Equal(95, CInt(DataTools.ActiveTab))
                   Assert.Equal("S1927977516", DataTools.LanguageCodes(12))
               End Sub)
    End Sub

    <Fact>
    Public Sub MainFormClosingStopsAtTheHiddenCleanup()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.HasData = False
                   Using f As New MainForm()
                       Assert.Null(Open(f))
                       Dim stopped As Exception = Assert.Throws(SqlError, Sub() f.Close())
                       Assert.Contains("S1927977620", stopped.Message)
                       Assert.True(f.Visible)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MainFormOkStopsAtTheHiddenCentresFile()
        Ui.Run(Sub()
                   Ui.FreshDatabase()
                   DataTools.HasData = False
                   ' A work folder without the centres file, whatever an earlier job left in its own.
                   Dim workFolder As String = DataTools.dpp
                   DataTools.dpp = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName & Path.DirectorySeparatorChar
                   Try
                       Using f As New MainForm()
                           Assert.Null(Open(f))
                           Dim stopped = Assert.Throws(Of FileNotFoundException)(Sub() f.OkButton.PerformClick())
                           Assert.EndsWith("S1927861738", stopped.FileName)
                           Assert.False(DataTools.recrnd)
                       End Using
                   Finally
                       DataTools.dpp = workFolder
                   End Try
               End Sub)
    End Sub

End Class
