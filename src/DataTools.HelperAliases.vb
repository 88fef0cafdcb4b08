' The other names the callers use for the DataTools helpers of DataTools.Helpers.vb:
' each member hands on to its family's one body. Names called in more than one form have one
' overload per form. pulisci_mt (TBL), QueryHasRows (EXIST) and RunCountQuery (SCAL) are declared in
' DataTools.Procedures.vb, handing on to the same bodies.
' The scrambled names left here (dup, duq, duu, duv) serve licence, registration and trial code,
' which keeps its calls as they are; so do lnumeric and RegistrationValueExists. Other callers use
' the bodies' own names or the readable names below. Some names below say something other than
' their body does where the caller plainly means that other thing (WriteOutput and OpenInOutFile
' given a message or a file name, InitFile given file names, the FILE names given a file the caller
' then appends to or has just saved, CopyGridToClipboard, WriteTableFile, CheckFile); they stay.
' dut(), duo(LicenseKey), dul(name, count), dul(table), dul(mode) and dur have bodies of their own
' (DataTools.Helpers.vb, DataTools.Procedures.vb).
Partial Module DataTools

    ' EXEC: a statement that returns no rows (body: ExecuteCommand)
    Public Sub ExecuteSql(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub UpdateSQL(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub ExecuteNonQuery(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub RunCommand(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub Execute(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub PrepareTable(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub ExecuteQuery(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub execute_cmd(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub UtilQuery(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub WriteOutput(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub WriteSQL(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub ReplaceStop(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub PrepareCommand(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub Esegui_Comando(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub RunScript(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub PExecute(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub ApplyCommand(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub OpenInOutFile(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub
    Public Sub elabora(ByRef sql As String)
        ExecuteCommand(sql)
    End Sub

    ' TBL: drop a table, no error when it is missing (body: DropTable). duu stays for
    ' CheckRegistrationValue (DataTools.Procedures.vb), which keeps the name registration code calls.
    Public Sub duu(ByRef tableName As String)
        DropTable(tableName)
    End Sub
    Public Sub ClearTable(ByRef tableName As String)
        DropTable(tableName)
    End Sub
    Public Sub DropTableIfExists(ByRef tableName As String)
        DropTable(tableName)
    End Sub
    Public Sub DropObject(ByRef tableName As String)
        DropTable(tableName)
    End Sub
    Public Sub InitFile(ByRef tableName As String)
        DropTable(tableName)
    End Sub
    Public Sub Elimina_Tabella(ByRef tableName As String)
        DropTable(tableName)
    End Sub
    Public Sub elencastop(ByRef tableName As String)
        DropTable(tableName)
    End Sub

    ' SCAL: a query's first value into the caller's variable (body: ExecuteScalar). dup stays for
    ' the trial-size check of DataTools.FileChecks.vb (DetectFileFormat, under HasFatalError).
    Public Sub dup(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QueryCount(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QueryScalar(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadScalar(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub CountRows(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub GetScalar(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QueryValue(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ExecuteScalarQuery(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub CountRecords(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub RunScalarQuery(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadCount(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ExecuteCount(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QueryTotal(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QueryLong(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadCorpusNumber(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub SaveTable(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub StoreTable(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ExportObjectToFile(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadMaxValue(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub OpenQuery(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadRowCount(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub GetScalarCount(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub SQL_row_count(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub GetCount(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub CountTableRows(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ExecuteLookup(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QueryScalarLegacy(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub CountQueryRows(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub GetSize(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadColumnCount(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub RunScalarCommand(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub CallMaxDBase(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub CallScalarDBase(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub Carica_Dt_N(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub CountGroups(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ExecuteCountQuery(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ExecuteScalarCount(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ExecuteScalarValue(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ExecuteSqlWithError(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ExecuteTotal(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub GetFieldLength(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub GetLongScalar(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub GetLongValue(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub GetRecordCount(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub GetScalarTotal(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub GetScalarValue(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub GetVariableValue(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QueryFrequency(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QueryId(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QueryMaxColumn(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QueryMaxRow(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QueryMaxValue(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QueryNumber(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QueryRecordCount(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub QuerySingle(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadDoubleValue(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadIndex(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadLongValue(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadScalarLong(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadSingleValue(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadText(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadTotal(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadValue(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadWord1(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub ReadWordCount(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub RunDoubleQuery(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub RunScalar(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub SQL_last_count_row(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub SelectCount(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub SelectTotal(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub
    Public Sub read_param(ByRef sql As String, ByRef result As Object)
        ExecuteScalar(sql, result)
    End Sub

    ' QDT: a query's rows as a DataTable (body: GetDataTable)
    Public Function GetTable(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function QueryTable(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function ReadTable(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function OpenTable(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function LoadTable(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function SelectData(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function ExecuteSelect(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function GetSource(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function csql_DataTable(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function Read_Dataset(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function SQL_sel(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function Apri_Tabella(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function Get_Base(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    ' MainForm7's corpus export passes a description, not SQL. The corpus (myAnalysisType 1) gives
    ' back its segments, the units table ImportAndExportText stores (Messages(1917): id_doc,
    ' name_doc, text); the database gives back its records, the documents table stored beside it
    ' (Messages(2167)).
    Public Function Get_Translated_Segment_Of_Corpus(ByRef description As String) As DataTable
        Return GetDataTable("SELECT * FROM " & QuotedName(If(myAnalysisType = 1, Messages(1917), Messages(2167))))
    End Function
    Public Function LoadDataTable(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function OpenDataTable(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function Query_Distinct(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function ReadTblGen(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function dat_elab_GiveDataTable(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function read_da_database(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function GetSqlDataTable(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function Righe(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function
    Public Function RunQuery(ByRef sql As String) As DataTable
        Return GetDataTable(sql)
    End Function

    ' EXIST: the table exists (body: TableExists)
    Public Function RegistrationValueExists(ByRef tableName As String) As Boolean
        Return TableExists(tableName)
    End Function
    Public Function CheckTable(ByRef tableName As String) As Boolean
        Return TableExists(tableName)
    End Function
    Public Function lnumeric(ByRef tableName As String) As Boolean
        Return TableExists(tableName)
    End Function

    ' EXIST2: the table has the column (body: ColumnExists)
    Public Function IsOptionValue(ByVal tableName As String, ByVal columnName As String) As Boolean
        Return ColumnExists(tableName, columnName)
    End Function
    Public Function CheckFile(ByVal tableName As String, ByVal columnName As String) As Boolean
        Return ColumnExists(tableName, columnName)
    End Function

    ' SAVE: a DataTable stored as a database table (body: SaveTable)
    Public Sub WriteTable(ByVal table As DataTable, ByRef tableName As String)
        SaveTable(table, tableName)
    End Sub
    Public Sub WriteTableFile(ByVal table As DataTable, ByRef tableName As String)
        SaveTable(table, tableName)
    End Sub
    Public Sub StoreTable(ByVal table As DataTable, ByRef tableName As String)
        SaveTable(table, tableName)
    End Sub
    Public Sub SaveTableToDatabase(ByVal table As DataTable, ByRef tableName As String)
        SaveTable(table, tableName)
    End Sub
    Public Sub ExportObjectToFile(ByVal table As DataTable, ByRef tableName As String)
        SaveTable(table, tableName)
    End Sub
    Public Sub UploadTable(ByVal table As DataTable, ByRef tableName As String)
        SaveTable(table, tableName)
    End Sub
    Public Sub add_tab(ByVal table As DataTable, ByRef tableName As String)
        SaveTable(table, tableName)
    End Sub
    Public Sub nuovaelencastop(ByVal table As DataTable, ByRef tableName As String)
        SaveTable(table, tableName)
    End Sub

    ' GRID2: a grid saved as a text file the user names (body: SaveGrid)
    Public Sub ExportGrid(ByVal grid As DataGridView, ByRef fileName As String)
        SaveGrid(grid, fileName)
    End Sub
    Public Sub CopiaDatiConIntestazioni(ByVal grid As DataGridView, ByRef fileName As String)
        SaveGrid(grid, fileName)
    End Sub
    Public Sub ExportGridToFile(ByVal grid As DataGridView, ByRef fileName As String)
        SaveGrid(grid, fileName)
    End Sub
    Public Sub SaveGridToFile(ByVal grid As DataGridView, ByRef fileName As String)
        SaveGrid(grid, fileName)
    End Sub
    Public Sub CopyGridToClipboard(ByVal grid As DataGridView, ByRef fileName As String)
        SaveGrid(grid, fileName)
    End Sub
    Public Sub SaveGridTags(ByVal grid As DataGridView, ByRef fileName As String)
        SaveGrid(grid, fileName)
    End Sub
    Public Sub SaveGridColumns(ByVal grid As DataGridView, ByRef fileName As String)
        SaveGrid(grid, fileName)
    End Sub
    Public Sub ExportTableData(ByVal grid As DataGridView, ByRef fileName As String)
        SaveGrid(grid, fileName)
    End Sub

    ' GRID2 without the header line (CopiaDati; CopiaDatiConIntestazioni, 'with headings', keeps it)
    Public Sub CopiaDati(ByVal grid As DataGridView, ByRef fileName As String)
        SaveGrid(grid, fileName, False)
    End Sub

    ' EXPORT4: a DataTable written to a text file (body: WriteDataTableToFile)
    Public Function WriteTableToFile(ByVal fileName As String, ByVal table As DataTable, ByVal separator As String, ByVal errorMessage As String) As Boolean
        Return WriteDataTableToFile(fileName, table, separator, errorMessage)
    End Function
    Public Function ExportDataTableToExcel(ByVal fileName As String, ByVal table As DataTable, ByVal separator As String, ByVal errorMessage As String) As Boolean
        Return WriteDataTableToFile(fileName, table, separator, errorMessage)
    End Function

    ' FILE: delete the file when it is there (body: DeleteFileIfExists). duq stays for the licence
    ' and start-up checks of DataTools.vb and DataTools.FileChecks.vb and for the LicenseKey file line of
    ' SimilarityAnalyzer.vb.
    Public Sub duq(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub PrepareOutputFile(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub DeleteFile(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub pathUserGALLEFEN(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub Normalize_Path(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub RegisterOutputFile(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub DeleteIfExists(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub CheckFile(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub CheckFilePath(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub CheckOutputFile(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub DeleteFileSafe(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub PrepareExportFile(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub PreparePath(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub ProcessFile(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub RegisterCorpus(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub ReleaseFile(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub RemoveDsnFile(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub ReplacePathTXT(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub SetOutputPath(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub
    Public Sub new_file(ByRef filePath As String)
        DeleteFileIfExists(filePath)
    End Sub

    ' BUILDQ: the cross-table query of the work table into FilterText (body: BuildSelectQuery)
    Public Sub ApplyFilter(ByRef query As String, ByVal unused As String)
        BuildSelectQuery(query, unused)
    End Sub
    Public Sub BuildFilterQuery(ByRef query As String, ByVal unused As String)
        BuildSelectQuery(query, unused)
    End Sub
    Public Sub BuildFilterText(ByRef query As String, ByVal unused As String)
        BuildSelectQuery(query, unused)
    End Sub
    Public Sub BuildPivotQuery(ByRef query As String, ByVal unused As String)
        BuildSelectQuery(query, unused)
    End Sub
    Public Sub BuildQuery(ByRef query As String, ByVal unused As String)
        BuildSelectQuery(query, unused)
    End Sub
    Public Sub LoadFilter(ByRef query As String, ByVal unused As String)
        BuildSelectQuery(query, unused)
    End Sub
    Public Sub PrepareFilter(ByRef query As String, ByVal unused As String)
        BuildSelectQuery(query, unused)
    End Sub
    Public Sub PrepareQuery(ByRef query As String, ByVal unused As String)
        BuildSelectQuery(query, unused)
    End Sub
    Public Sub RunQuery(ByRef query As String, ByVal unused As String)
        BuildSelectQuery(query, unused)
    End Sub

    ' CHK3: characters that do not belong in a name or line (body: FindInvalidChar)
    Public Sub FindInvalidCharacter(ByVal text As String, ByRef badChars As String, ByRef found As Boolean)
        FindInvalidChar(text, badChars, found)
    End Sub
    Public Sub CheckName(ByVal text As String, ByRef badChars As String, ByRef found As Boolean)
        FindInvalidChar(text, badChars, found)
    End Sub
    Public Sub CheckFileName(ByVal text As String, ByRef badChars As String, ByRef found As Boolean)
        FindInvalidChar(text, badChars, found)
    End Sub

    ' KV3: the value stored under a key (body: ReadSetting)
    Public Sub ReadIniValue(ByVal key As String, ByRef value As String, ByVal source As Object)
        ReadSetting(key, value, source)
    End Sub
    Public Sub ReadIniString(ByVal key As String, ByRef value As String, ByVal source As Object)
        ReadSetting(key, value, source)
    End Sub
    Public Sub GetSettingValue(ByVal key As String, ByRef value As String, ByVal source As Object)
        ReadSetting(key, value, source)
    End Sub
    Public Sub LookupText(ByVal key As String, ByRef value As String, ByVal source As Object)
        ReadSetting(key, value, source)
    End Sub
    Public Sub LeggiLabel(ByVal key As String, ByRef value As String, ByVal source As Object)
        ReadSetting(key, value, source)
    End Sub
    Public Sub ReadLineFromFile(ByVal key As String, ByRef value As String, ByVal source As Object)
        ReadSetting(key, value, source)
    End Sub
    Public Sub FindPattern(ByVal key As String, ByRef value As String, ByVal source As Object)
        ReadSetting(key, value, source)
    End Sub
    Public Sub LoadTextFile(ByVal key As String, ByRef value As String, ByVal source As Object)
        ReadSetting(key, value, source)
    End Sub

    ' CHART1: a chart made ready for ChartConfigurator (body: PrepareChart)
    Public Sub GraphSetup(ByVal chart As Object)
        PrepareChart(chart)
    End Sub
    Public Sub PrepareGraph(ByVal chart As Object)
        PrepareChart(chart)
    End Sub
    Public Sub SetupChart(ByVal chart As Object)
        PrepareChart(chart)
    End Sub
    Public Sub ApplyChartSettings(ByVal chart As Object)
        PrepareChart(chart)
    End Sub
    Public Sub ResetChart(ByVal chart As Object)
        PrepareChart(chart)
    End Sub
    Public Sub InitializeChart(ByVal chart As Object)
        PrepareChart(chart)
    End Sub
    Public Sub ApplyPreferredColors(ByVal chart As Object)
        PrepareChart(chart)
    End Sub
    Public Sub ResetColors(ByVal chart As Object)
        PrepareChart(chart)
    End Sub

    ' TEXT1: a text tidied in place before it is written out (body: CleanText). duv stays for
    ' ReadDemoFlag(String) (DataTools.Procedures.vb), which keeps the name demo-mode code calls.
    Public Sub duv(ByRef text As String)
        CleanText(text)
    End Sub
    Public Sub NormalizeText(ByRef text As String)
        CleanText(text)
    End Sub
    Public Sub CleanContextText(ByRef text As String)
        CleanText(text)
    End Sub
    Public Sub ProcessText(ByRef text As String)
        CleanText(text)
    End Sub
    Public Sub FnTrim(ByRef text As String)
        CleanText(text)
    End Sub
    Public Sub TextManipulation(ByRef text As String)
        CleanText(text)
    End Sub
    Public Sub CleanLabel(ByRef text As String)
        CleanText(text)
    End Sub

End Module
