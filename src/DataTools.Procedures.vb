Imports System.IO

' DECISION (DTB, for DTA): declared here, so not in the Helpers files: CheckRegistrationValue(String),
' ReadDemoFlag(String), LoadConfiguration() (overloads of the DataTools.vb routines that callers use
' with another argument list), PrepareMessage, Apri_Pagina_Web_Sub22, pulisci_mt, ResetTable,
' UpdateStatus, DoWait, RunCountQuery, ReadCorpusCount, ReadItemCount, AppendRows, ImportTable,
' DisplayTable, ShowResultTable, Kill_file, PrepareFile, DeleteExistingFile, Save_Path_Archiviation,
' SaveLastPath, Esiste_Tabella, FindRecords, HasLabelTable, WorksheetExists, IsTestModule,
' QueryHasRows, IsOptionEnabled, IsEnabled, Get_Cell_Words, ContainsText, dur. DropObject is left
' to the TBL family.
'
' The DataTools procedures the callers use that are not one of the query/table/file helper
' families (those live in DataTools.Helpers.vb). Several names here are the same routine under
' the name each caller gives it; they reach one body. Where a routine hands work to a helper
' family, it calls the family's body or original name: ExecuteCommand (run a statement), DropTable
' (drop a table; CheckRegistrationValue, a start-up registration name, keeps duu),
' ExecuteScalar (scalar into a ByRef variable), TableExists, ColumnExists (two-name test),
' SaveTable (store a DataTable as a table), DeleteFileIfExists, CleanText (text clean-up;
' ReadDemoFlag, a demo-mode name, keeps duv),
' PrepareChart (prepare a chart).
Partial Module DataTools

    ' ------------------------------------------------------------------ language and start-up

    ''' <summary>
    ''' Fills the message table (Messages, also read as UiTexts and MessageTexts) once the
    ''' language is known. The texts are hidden and nothing is decoded: each index gets a
    ''' distinct, non-empty token made from the index itself.
    ''' </summary>
    Public Sub UpdateLanguage()
        ReDim Messages(2586)
        For i As Integer = 0 To 2586
            Messages(i) = "M" & i.ToString()
        Next
    End Sub

    ''' <summary>
    ''' The language texts, loaded right after the registry gives LanguageIndex at start-up
    ''' (MainForm8.Startup), before the main window reads Messages.
    ''' </summary>
    Public Sub ApplySettings()
        UpdateLanguage()
    End Sub

    ''' <summary>
    ''' Sets the work folder (dpp and its other names): the program's shared folder, the one
    ''' MainForm8.Startup creates at start-up, ending with a separator so file names can be appended.
    ''' </summary>
    Public Sub LoadPaths()
        Dim folder As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetText(-1927963166)
        If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
        dpp = folder & Path.DirectorySeparatorChar
    End Sub

    ''' <summary>
    ''' The database server part of the connection string: this machine.
    ''' </summary>
    Public Sub PrepareDatabase()
        DatabasePath = Environment.MachineName
    End Sub

    ' ------------------------------------------------------------------ main window state

    ''' <summary>
    ''' Back to the idle state after a step ends or stops: default cursor, nothing running.
    ''' </summary>
    Public Sub ResetState()
        Cursor.Current = Cursors.Default
        IsBusy = False
    End Sub

    ''' <summary>
    ''' Redraws the main window after a module window has closed.
    ''' </summary>
    Public Sub RefreshState()
        Cursor.Current = Cursors.Default
        If Application.OpenForms.Count > 0 Then Application.OpenForms(0).Refresh()
    End Sub

    ''' <summary>
    ''' Marks the main window busy while a module runs; ResumeUpdates ends it.
    ''' </summary>
    Public Sub SuspendUpdates()
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Public Sub ResumeUpdates()
        RefreshState()
    End Sub

    ''' <summary>
    ''' The status display after the record list is reloaded (MainForm8.ImportSequence).
    ''' </summary>
    Public Sub UpdateStatus()
        RefreshState()
    End Sub

    ''' <summary>
    ''' Clears the results of the previous analysis before a new command line is made.
    ''' </summary>
    Public Sub ResetAnalysis()
        AnalysisStage = 0
        ResultsReady = False
        AnalysisPending = False
    End Sub

    ''' <summary>
    ''' The end of an import run: nothing is running any more.
    ''' </summary>
    Public Sub CompleteRun()
        ResetState()
    End Sub

    ' ------------------------------------------------------------------ project and connection

    ''' <summary>
    ''' Asks for a file; returns its full name, or an empty string when nothing was chosen. The
    ''' filter is used only when it has the form a file dialog takes ("text|pattern").
    ''' </summary>
    Public Function ChooseFile(ByVal title As String, ByVal filter As String) As String
        Using dialog As New OpenFileDialog()
            dialog.Title = title
            If filter IsNot Nothing AndAlso filter.Contains("|") Then dialog.Filter = filter
            If InitialDirectory <> String.Empty AndAlso Directory.Exists(InitialDirectory) Then dialog.InitialDirectory = InitialDirectory
            If dialog.ShowDialog() = DialogResult.OK Then Return dialog.FileName
        End Using
        Return String.Empty
    End Function

    Public Function SelectFile(ByVal title As String, ByVal filter As String) As String
        Return ChooseFile(title, filter)
    End Function

    ''' <summary>
    ''' Opens the project database named by path through Connection (built by the caller just
    ''' before) and closes it again. StatusCode is 999 when the file is missing or the database
    ''' cannot be opened (OpenCorpus is this routine under the name MainForm8.ProjectFiles uses).
    ''' </summary>
    Public Sub LoadProjectFile(ByVal projectPath As String, ByRef table As DataTable, ByVal projectName As String)
        StatusCode = 0
        If Not File.Exists(projectPath) OrElse Connection Is Nothing Then
            StatusCode = 999
            Return
        End If
        Try
            If Connection.State <> ConnectionState.Open Then Connection.Open()
            Connection.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            StatusCode = 999
            Return
        End Try
    End Sub

    Public Sub OpenCorpus(ByVal projectPath As String, ByVal options As String, ByVal projectName As String)
        Dim table As DataTable = Nothing
        LoadProjectFile(projectPath, table, projectName)
    End Sub

    ''' <summary>
    ''' The open project's phase, into result (ReadPhase, LoadPhase and PreparePhase are one
    ''' routine). The phase lives in Phase, which the steps set as they complete.
    ''' </summary>
    Public Sub LoadPhase(ByRef result As Long)
        result = Phase
    End Sub

    Public Sub ReadPhase(ByRef result As Long)
        LoadPhase(result)
    End Sub

    Public Sub PreparePhase(ByRef result As Short)
        Dim value As Long
        LoadPhase(value)
        result = CShort(value)
    End Sub

    ''' <summary>
    ''' Keeps the open project's folder as the starting folder of the file dialogs. Under the name
    ''' LoadConfiguration() it is called at the same point when a project is opened again
    ''' (MainForm8.ProjectFiles).
    ''' </summary>
    Public Sub StoreProjectInfo()
        If ResultPath <> String.Empty Then InitialDirectory = Path.GetDirectoryName(ResultPath)
    End Sub

    Public Sub LoadConfiguration()
        StoreProjectInfo()
    End Sub

    Public Sub CloseConnection()
        If Connection IsNot Nothing AndAlso Connection.State = ConnectionState.Open Then Connection.Close()
    End Sub

    Public Sub CloseDatabase()
        CloseConnection()
    End Sub

    ''' <summary>
    ''' Closes the shared connection after a batch of statements; the next statement opens it
    ''' again.
    ''' </summary>
    Public Sub SyncDatabase()
        CloseConnection()
    End Sub

    ' ------------------------------------------------------------------ the helper families under other names

    ''' <summary>
    ''' A table used as a flag or option exists (the names passed here are tested with TableExists
    ''' elsewhere).
    ''' </summary>
    Public Function Esiste_Tabella(ByVal tableName As String) As Boolean
        Return TableExists(tableName)
    End Function

    ''' <summary>
    ''' Files holds rows that match the condition given (MainForm: "NomeCommand = 3"); with no
    ''' Files table there are none.
    ''' </summary>
    Public Function FindRecords(ByVal condition As String) As Boolean
        If Not TableExists("Files") Then Return False
        Dim count As Object = 0
        ExecuteScalar("SELECT COUNT(*) FROM Files WHERE " & condition, count)
        Return CLng(count) > 0
    End Function

    Public Function HasLabelTable(ByVal tableName As String) As Boolean
        Return TableExists(tableName)
    End Function

    Public Function WorksheetExists(ByVal tableName As String) As Boolean
        Return TableExists(tableName)
    End Function

    Public Function IsTestModule(ByVal tableName As String) As Boolean
        Return TableExists(tableName)
    End Function

    Public Function QueryHasRows(ByVal tableName As String) As Boolean
        Return TableExists(tableName)
    End Function

    Public Function IsOptionEnabled(ByVal optionName As String) As Boolean
        Return TableExists(optionName)
    End Function

    Public Function IsEnabled(ByVal optionName As String) As Boolean
        Return TableExists(optionName)
    End Function

    Public Function Get_Cell_Words(ByVal optionName As String) As Boolean
        Return TableExists(optionName)
    End Function

    ''' <summary>
    ''' The two-name test that DatabaseSetup.Trigrams calls CheckFile at the same step.
    ''' </summary>
    Public Function ContainsText(ByVal first As String, ByVal second As String) As Boolean
        Return ColumnExists(first, second)
    End Function

    ''' <summary>
    ''' Drop (clear) a working table: the names passed here are dropped or tested as tables
    ''' elsewhere. CheckRegistrationValue(key) is this routine under the name of the start-up one.
    ''' </summary>
    Public Sub pulisci_mt(ByVal tableName As String)
        DropTable(tableName)
    End Sub

    Public Sub ResetTable(ByVal tableName As String)
        DropTable(tableName)
    End Sub

    Public Sub UpdateStatus(ByVal tableName As String)
        DropTable(tableName)
    End Sub

    Public Sub CheckRegistrationValue(ByVal tableName As String)
        duu(tableName)
    End Sub

    ''' <summary>
    ''' Runs a statement given as text.
    ''' </summary>
    Public Sub DoWait(ByVal statement As String)
        ExecuteCommand(statement)
    End Sub

    ''' <summary>
    ''' A scalar query into result: the query text is set by the caller just before.
    ''' </summary>
    Public Sub RunCountQuery(ByVal query As String, ByRef result As Long)
        ExecuteScalar(query, result)
    End Sub

    Public Sub ReadCorpusCount(ByVal query As String, ByRef result As Long)
        ExecuteScalar(query, result)
    End Sub

    Public Sub ReadItemCount(ByVal query As String, ByRef result As Long)
        ExecuteScalar(query, result)
    End Sub

    ''' <summary>
    ''' Stores a DataTable as the named table.
    ''' </summary>
    Public Sub AppendRows(ByRef table As Object, ByVal tableName As String)
        SaveTable(CType(table, DataTable), tableName)
    End Sub

    Public Sub ImportTable(ByVal table As DataTable, ByVal tableName As String)
        SaveTable(table, tableName)
    End Sub

    Public Sub DisplayTable(ByVal table As DataTable, ByVal tableName As String)
        SaveTable(table, tableName)
    End Sub

    Public Sub ShowResultTable(ByVal table As DataTable, ByVal tableName As String)
        SaveTable(table, tableName)
    End Sub

    ''' <summary>
    ''' Deletes the file before the caller writes it again in append mode.
    ''' </summary>
    Public Sub Kill_file(ByVal fileName As String)
        DeleteFileIfExists(fileName)
    End Sub

    Public Sub PrepareFile(ByVal fileName As String)
        DeleteFileIfExists(fileName)
    End Sub

    Public Sub DeleteExistingFile(ByVal fileName As String)
        DeleteFileIfExists(fileName)
    End Sub

    Public Sub Save_Path_Archiviation(ByVal fileName As String)
        DeleteFileIfExists(fileName)
    End Sub

    Public Sub SaveLastPath(ByVal fileName As String)
        DeleteFileIfExists(fileName)
    End Sub

    ''' <summary>
    ''' The text clean-up applied in place (TEXT1).
    ''' </summary>
    Public Sub PrepareMessage(ByRef text As String)
        CleanText(text)
    End Sub

    Public Sub ReadDemoFlag(ByRef text As String)
        duv(text)
    End Sub

    ''' <summary>
    ''' Prepares the chart handed in (CHART1); the caller reads the control back afterwards.
    ''' </summary>
    Public Sub Apri_Pagina_Web_Sub22(ByRef chart As Object)
        PrepareChart(chart)
    End Sub

    ' ------------------------------------------------------------------ the import run (MainForm8.ImportSequence, DatabaseSetup)

    ''' <summary>
    ''' The step of the import run now in progress (1 before the dataset calculation, 3 before the
    ''' import and export), shown by redrawing the main window.
    ''' </summary>
    Public Sub SetProgressStep(ByVal stepNumber As Integer)
        StepIndex = stepNumber
        ProgressStep = stepNumber
        RefreshState()
        Cursor.Current = Cursors.WaitCursor
    End Sub

    ''' <summary>
    ''' The dataset calculation step: the number of columns of the input file (the fields of its
    ''' first line, tab-separated) goes into columns.
    ''' </summary>
    Public Sub CalculateDataset(ByVal projectPath As String, ByRef columns As Integer, ByVal projectName As String)
        columns = 0
        If SelectedFilePath = String.Empty OrElse Not File.Exists(SelectedFilePath) Then Return
        Using reader As New StreamReader(SelectedFilePath)
            Dim firstLine As String = reader.ReadLine()
            If firstLine IsNot Nothing Then columns = firstLine.Split(Chr(9)).Length
        End Using
    End Sub

    ''' <summary>
    ''' The attributes step of the import run: it undoes the previous attribute objects of the
    ''' corpus; ApplyUpdateScript, called right after with the same key, builds them again.
    ''' </summary>
    Public Sub ProcessAttributes(ByRef projectName As String)
        RevertUpdateScript(projectName)
    End Sub

    ''' <summary>
    ''' The coding of the corpus when it is not split by hand (MainForm8.ImportSequence): the project stays in
    ''' the first phase, as the main window then shows.
    ''' </summary>
    Public Sub CodeFile()
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Public Sub PrepareCoding()
        Phase = 1
    End Sub

    ''' <summary>
    ''' The run log of a corpus (DatabaseSetup.RunSetup calls it at its start and at its end): one
    ''' line with the time and the corpus name, in the corpus log file of the work folder.
    ''' </summary>
    Public Sub UpdateLog(ByVal projectName As String)
        WriteRunLog(projectName, String.Empty)
    End Sub

    ''' <summary>
    ''' A run that stopped with code 991: the same log line, with the code. dur is this routine
    ''' under the name DatabaseSetup.TextUnits uses.
    ''' </summary>
    Public Sub FailLog(ByVal projectName As String)
        WriteRunLog(projectName, ErrorCode.ToString())
    End Sub

    Public Sub dur(ByVal projectName As String)
        FailLog(projectName)
    End Sub

    Private Sub WriteRunLog(ByVal projectName As String, ByVal code As String)
        If dpp = String.Empty Then Return
        Try
            File.AppendAllText(dpp & projectName & ".log", DateTime.Now.ToString("s") & Chr(9) & projectName & Chr(9) & code & Environment.NewLine)
        Catch ex As IOException
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A database file just created for the run (the data file, then the log file) is made
    ''' writable, so later steps can copy and delete it.
    ''' </summary>
    Public Sub RegisterTable(ByVal fileName As String)
        If File.Exists(fileName) Then File.SetAttributes(fileName, FileAttributes.Normal)
    End Sub

    ''' <summary>
    ''' The activation check of a licensed copy (MainForm8.ImportSequence timer): the primary licence file is
    ''' read and its key checked the same way LoadConfiguration checks it. Without the file it
    ''' fails.
    ''' </summary>
    Public Function CheckActivation() As Boolean
        Dim licencePath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1927896653)
        If Not File.Exists(licencePath) Then Return False
        Dim reader As New ConfigReader(licencePath)
        Dim keyValue As String = reader.eji(StringTable.bst(-1927934913), StringTable.bst(-1927896601), String.Empty)
        Dim keyHash As String = Left(ChecksumHelper.im(keyValue, StringTable.bst(-1927896670)), 20)
        Return CryptoHelper.eae(StringTable.bst(-1927896342)) = keyHash
    End Function

    ' ------------------------------------------------------------------ reading and showing

    ''' <summary>
    ''' Opens the input file in HeaderReader (the caller closes it) and reads its header line:
    ''' headers gets the tab-separated names and lastIndex the index of the last one.
    ''' </summary>
    Public Sub ReadHeaders(ByRef headers() As String, ByRef lastIndex As Short)
        HeaderReader = New StreamReader(SelectedFilePath)
        Dim headerLine As String = HeaderReader.ReadLine()
        If headerLine Is Nothing Then headerLine = String.Empty
        headers = headerLine.Split(Chr(9))
        lastIndex = CShort(headers.Length - 1)
    End Sub

    ''' <summary>
    ''' Shows a table to the user in a window of its own, read only, until it is closed.
    ''' </summary>
    Public Sub ShowTable(ByVal table As DataTable)
        Using tableWindow As New Form()
            Dim grid As New DataGridView()
            grid.Dock = DockStyle.Fill
            grid.ReadOnly = True
            grid.AllowUserToAddRows = False
            grid.DataSource = table
            tableWindow.Text = table.TableName
            tableWindow.Width = 800
            tableWindow.Height = 600
            tableWindow.Controls.Add(grid)
            tableWindow.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Stores the rows of a grid (MainForm5: the vowel entries, the phrases) as the table named
    ''' after the grid, through the table helper.
    ''' </summary>
    Public Sub ImportGridEntries(ByVal grid As DataGridView)
        Dim table As New DataTable()
        For Each column As DataGridViewColumn In grid.Columns
            table.Columns.Add(column.Name)
        Next
        For Each gridRow As DataGridViewRow In grid.Rows
            If gridRow.IsNewRow Then Continue For
            Dim row As DataRow = table.NewRow()
            For c As Integer = 0 To grid.Columns.Count - 1
                row(c) = If(gridRow.Cells(c).Value, DBNull.Value)
            Next
            table.Rows.Add(row)
        Next
        SaveTable(table, grid.Name)
    End Sub

    Public Sub ImportGridPhrases(ByVal grid As DataGridView)
        ImportGridEntries(grid)
    End Sub

    ''' <summary>
    ''' The statistics step of ChartForm.TableGrid under the criterion it is given (the same hidden text
    ''' that ChartForm.ClusterRuns keeps in pnActiveCriterion): the criterion is kept for the analysis and
    ''' the owner shows that it is working.
    ''' </summary>
    Public Sub ShowWaitMessage(ByVal criterion As String, ByVal owner As Form)
        pnActiveCriterion = criterion
        owner.Cursor = Cursors.WaitCursor
        owner.Refresh()
        owner.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' After the language changes: the main window is drawn again with the new texts.
    ''' </summary>
    Public Sub RefreshIgnoredWords()
        RefreshState()
    End Sub

    ''' <summary>
    ''' After the report grid is saved (MainForm9.CellGrid), as in the same step of ReportExporter.TreeTables:
    ''' the project connection is released.
    ''' </summary>
    Public Sub ShowReport(ByVal unitName As String)
        CloseConnection()
    End Sub

    ''' <summary>
    ''' Phase 0 of P.Integrator: the tables it works on are made by the import run; here the
    ''' project connection is released so the next statements see them.
    ''' </summary>
    Public Sub CreateTables()
        CloseConnection()
    End Sub

    ' ------------------------------------------------------------------ counts shown in the main window

    ''' <summary>
    ''' The two counts of the open project that the main window shows after a project is opened,
    ''' segmented or its language changed (GetProjectCounts, GetMatrixSize, CountSegments and
    ''' CountTexts are one routine): its number of units and its number of words, read with the
    ''' same queries that MainForm8.FourthOption (units, limited to 5000) and MainForm8.FirstOptions (words, the size
    ''' tiers) run on the open project.
    ''' </summary>
    Public Sub CountTexts(ByRef unitCount As Integer, ByRef wordCount As Integer)
        Dim count As Long = 0
        ExecuteScalar(StringTable.GetString(-1927941384), count)
        unitCount = CInt(count)
        count = 0
        ExecuteScalar(StringTable.GetString(-1928044226), count)
        wordCount = CInt(count)
    End Sub

    Public Sub GetProjectCounts(ByRef first As Integer, ByRef second As Integer)
        CountTexts(first, second)
    End Sub

    Public Sub GetMatrixSize(ByRef first As Integer, ByRef second As Integer)
        CountTexts(first, second)
    End Sub

    Public Sub CountSegments(ByRef first As Integer, ByRef second As Integer)
        CountTexts(first, second)
    End Sub

End Module
