' Drives one long preparation run against SQL Server. RunSetup builds a connection from a located
' data file, then composes and runs a fixed series of statements whose texts all come from
' StringTable, branching on DataTools settings such as Parameters(5), Parameters(1),
' Parameters(8), AnalysisType, IsNewServer and UseStemming. State is shared through the DataTools
' module: the run reads its settings there, writes flags such as TableCreated, StemmingDone,
' MinFrequency and ImportCode back, and reports progress through ProgressStep, AdvanceProgressBar
' and the ProgressForm labels. The blocks run in a fixed order, and some names created or tested
' in one block are dropped in a later one. Most blocks catch their own exceptions, show them and
' let the run go on, while a failed connection or a too-small scalar result ends it with
' ImportCode 991.
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Math
Imports ProEssentials = GigaSoft.ProEssentials
Imports System.IO
Partial Module DatabaseSetup

    ''' <summary>
    ''' Runs from start to finish on the calling thread and reports its outcome only through
    ''' DataTools fields. It leaves early at three points: a connection that cannot be opened, a
    ''' scalar read below 5, and a frequency scan that reaches the first row without a gap. The
    ''' first two also call FailLog, while the third only sets ImportCode to 991. Exceptions inside
    ''' the Try blocks are shown and skipped, whereas statements outside them, such as the FileInfo
    ''' read near the end, let exceptions reach the caller.
    ''' </summary>
    Public Sub RunSetup()

        ' UpdateLog is called with the same LicenseKey here and again as the last step, so the two
        ' calls bracket a completed run; the early exits call FailLog instead and never reach the
        ' closing call.
        DataTools.UpdateLog(DataTools.LicenseKey)

        ' dbNomeFileInp and dbFileLog are read once and embedded in many statement texts below;
        ' dbFileLog is also opened as a file path near the end to read its length, so by then it
        ' must name an existing file.
        Dim dbNomeFileInp As String = DataTools.InputFileName
        Dim dbFileLog As String = DataTools.ResultPath
        ' FlSucc turns True only when the stemming branch finds its table already present; it then
        ' suppresses the Parameters(5) = 2 block that follows stemming.
        Dim FlSucc As Boolean = False
        Dim xst As String
        Dim j As Integer

        ' LoadCatalog runs only when ImportMode is exactly 10 and LanguageCodes(20) is non-empty;
        ' VB's And evaluates both operands, so LanguageCodes must have an element 20 even when
        ' ImportMode differs.
        If DataTools.ImportMode = 10 And DataTools.LanguageCodes(20) <> String.Empty Then
            LoadCatalog()
        End If

        ' Parameters(5) = 1 selects the path that opens its own connection, prepares a path under
        ' the user's Documents folder and creates per-type objects; every later test of
        ' Parameters(5) repeats this split, with 2 as the other value checked.
        If DataTools.Parameters(5) = 1 Then

            Dim rd As String
            Dim tbName As String

            ' rd is filled by LocateDataFile, and every step in this block reads rd afterwards, so
            ' this call has to come first.
            LocateDataFile(rd)

            ' Each occurrence of one StringTable text in rd is replaced with another before rd is
            ' spliced into connection and statement texts; the Contains test only avoids a Replace
            ' that would find nothing to change.
            If rd.Contains(StringTable.GetString(-1927968230)) = True Then rd = rd.Replace(StringTable.GetString(-1927968230), StringTable.GetString(-1927968212))

            Dim Field = StringTable.GetString(-1927388275)
            Dim FieldS = rd
            Dim t As Short = 0

            ' When DataTools.ContainsText reports a match between the StringTable text held in
            ' Field and the located path in FieldS, that path text is handed to RunSqlStatement;
            ' otherwise nothing runs here.
            If DataTools.ContainsText(Field, FieldS) = True Then DataTools.RunSqlStatement(FieldS)

            ' stringa di connessione
            Dim connStart As String = StringTable.GetString(-1927968203)
            ' The connection string is three StringTable pieces, with rd placed inside the middle
            ' piece, so the located data file path becomes part of the connection settings.
            Dim connMiddle As String = StringTable.GetString(-1928044536) & rd & StringTable.GetString(-1927825843)
            Dim connEnd As String = StringTable.GetString(-1927312023)
            ' con serves only the command run inside this block; every later statement goes
            ' through DataTools calls that are not given con.
            Dim con As New SqlConnection(connStart & connMiddle & connEnd)

            ' apre la connessione di Sql Server
            Do
                ' The loop repeats only while the connection is not open, but the Catch leaves the
                ' method on the first failure, so Open is attempted once and a successful Open
                ' ends the loop at its Until test.
                Try
                    ' apre la connessione
                    If con.State <> Data.ConnectionState.Open Then
                        con.Open()
                    End If
                Catch ex As Exception
                    ' Closing after a failed Open resets the connection to Closed. The error is
                    ' shown and the run ends here with ImportCode 991, so the caller restores its
                    ' view.
                    con.Close()
                    MessageBox.Show(ex.Message)
                    DataTools.ImportCode = 991 : DataTools.FailLog(DataTools.LicenseKey)
                    Exit Sub
                End Try
            Loop Until con.State = Data.ConnectionState.Open

            ' PersonalFolder starts as the current user's Documents folder plus a StringTable
            ' suffix, then gets the same substitution as rd because it too is embedded in
            ' statement texts.
            Dim PersonalFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & StringTable.GetString(-1927846115)
            If PersonalFolder.Contains(StringTable.GetString(-1927968230)) = True Then PersonalFolder = PersonalFolder.Replace(StringTable.GetString(-1927968230), StringTable.GetString(-1927968212))
            ' Each AnalysisType from 1 to 6 appends its own suffix to PersonalFolder and runs one
            ' statement built as a shared prefix, dbFileLog, a type-specific middle,
            ' PersonalFolder and a type-specific tail. Any other value appends nothing and runs
            ' nothing here, and the steps below then use the folder path as built so far.
            Select Case DataTools.AnalysisType
                Case 1
                    PersonalFolder = PersonalFolder & StringTable.GetString(-1927388252)
                    xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927388340) & PersonalFolder & StringTable.GetString(-1927388306)
                    DataTools.ExecuteSql(xst)
                Case 2
                    PersonalFolder = PersonalFolder & StringTable.GetString(-1927388415)
                    xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927388397) & PersonalFolder & StringTable.GetString(-1927388355)
                    DataTools.ExecuteSql(xst)
                Case 3
                    PersonalFolder = PersonalFolder & StringTable.GetString(-1927388976)
                    xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927388958) & PersonalFolder & StringTable.GetString(-1927389044)
                    DataTools.ExecuteSql(xst)
                Case 4
                    PersonalFolder = PersonalFolder & StringTable.GetString(-1927389017)
                    xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927389007) & PersonalFolder & StringTable.GetString(-1927389101)
                    DataTools.ExecuteSql(xst)
                Case 5
                    PersonalFolder = PersonalFolder & StringTable.GetString(-1927389066)
                    xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927389184) & PersonalFolder & StringTable.GetString(-1927389150)
                    DataTools.ExecuteSql(xst)
                Case 6
                    PersonalFolder = PersonalFolder & StringTable.GetString(-1927388731)
                    xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927388713) & PersonalFolder & StringTable.GetString(-1927388687)
                    DataTools.ExecuteSql(xst)
            End Select

            ' The connection is tested again before Open, because SqlConnection.Open on a
            ' connection that is already open throws InvalidOperationException.
            Try

                If con.State <> Data.ConnectionState.Open Then
                    ' apre la connessione
                    con.Open()
                End If

                ' The inner Try handles only SqlException from the command; any other exception
                ' type leaves after Finally closes the connection, is shown by the outer Catch,
                ' and also skips both RegisterTable calls.
                Try

                    ' The command text wraps PersonalFolder, with its type suffix, between two
                    ' StringTable pieces and runs on con directly rather than through DataTools.
                    xst = StringTable.GetString(-1927388780) & PersonalFolder & StringTable.GetString(-1927861904)
                    Dim cmd = New SqlCommand(xst, con)
                    ' A CommandTimeout of 0 lets the statement run with no time limit, so a long
                    ' run is not cut off by the default of 30 seconds.
                    cmd.CommandTimeout = 0 : cmd.ExecuteNonQuery()

                    ' Close is reached on success, in the Catch and again in Finally;
                    ' SqlConnection.Close on an already closed connection does not throw, so the
                    ' repeated calls do not disturb the flow.
                    con.Close()

                    ' TableCreated becomes True only after ExecuteNonQuery returns normally; a
                    ' SqlException leaves it at whatever value it held before.
                    DataTools.TableCreated = True
                Catch ex As SqlException
                    MessageBox.Show(ex.Message)
                    con.Close()
                Finally
                    con.Close()
                End Try

                ' Both registrations run whether or not the command succeeded, provided no
                ' exception other than SqlException escaped the inner block.
                tbName = PersonalFolder : DataTools.RegisterTable(tbName)

                ' The second name keeps PersonalFolder minus its last four characters and appends
                ' another StringTable text; for example a 30-character path keeps 26 characters
                ' before the suffix. Left with a negative length throws ArgumentException, so a
                ' path shorter than four characters would land in the outer Catch and skip this
                ' registration.
                PersonalFolder = Left(PersonalFolder, Len(PersonalFolder) - 4) & StringTable.GetString(-1928042148)
                tbName = PersonalFolder : DataTools.RegisterTable(tbName)

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

            ' A separate Try isolates this per-type statement, so a failure here is shown but does
            ' not stop the steps that follow; types outside 1 to 6 run nothing.
            Try

                Select Case DataTools.AnalysisType
                    Case 1
                        xst = StringTable.GetString(-1927388747)
                        DataTools.ExecuteSql(xst)
                    Case 2
                        xst = StringTable.GetString(-1927388896)
                        DataTools.ExecuteSql(xst)
                    Case 3
                        xst = StringTable.GetString(-1927387501)
                        DataTools.ExecuteSql(xst)
                    Case 4
                        xst = StringTable.GetString(-1927387634)
                        DataTools.ExecuteSql(xst)
                    Case 5
                        xst = StringTable.GetString(-1927387143)
                        DataTools.ExecuteSql(xst)
                    Case 6
                        xst = StringTable.GetString(-1927387276)
                        DataTools.ExecuteSql(xst)
                End Select
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

        End If

        ' ProgressStep moves through 4, 5 and 6 at fixed points in the run, and each new value is
        ' passed straight to EnsureSizeWithinLimit.
        DataTools.ProgressStep = 4 : DataTools.EnsureSizeWithinLimit(DataTools.ProgressStep)

        Try

            ' With Parameters(5) = 1, types 1 to 5 run three statements each and type 6 runs four,
            ' all built as the shared prefix, dbFileLog, a middle text, dbNomeFileInp and a tail
            ' text.
            If DataTools.Parameters(5) = 1 Then
                Select Case DataTools.AnalysisType
                    Case 1
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927387929) & dbNomeFileInp & StringTable.GetString(-1927387909)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927388016) & dbNomeFileInp & StringTable.GetString(-1927387982)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927388075) & dbNomeFileInp & StringTable.GetString(-1927388043)
                        DataTools.ExecuteSql(xst)
                    Case 2
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927388146) & dbNomeFileInp & StringTable.GetString(-1927388126)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927388097) & dbNomeFileInp & StringTable.GetString(-1927387687)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927387652) & dbNomeFileInp & StringTable.GetString(-1927387748)
                        DataTools.ExecuteSql(xst)
                    Case 3
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927387723) & dbNomeFileInp & StringTable.GetString(-1927387831)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927387802) & dbNomeFileInp & StringTable.GetString(-1927387904)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927387877) & dbNomeFileInp & StringTable.GetString(-1927387845)
                        DataTools.ExecuteSql(xst)
                    Case 4
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386404) & dbNomeFileInp & StringTable.GetString(-1927386384)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386483) & dbNomeFileInp & StringTable.GetString(-1927386449)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386558) & dbNomeFileInp & StringTable.GetString(-1927386526)
                        DataTools.ExecuteSql(xst)
                    Case 5
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386501) & dbNomeFileInp & StringTable.GetString(-1927386593)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386572) & dbNomeFileInp & StringTable.GetString(-1927386154)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386135) & dbNomeFileInp & StringTable.GetString(-1927386231)
                        DataTools.ExecuteSql(xst)
                    Case 6
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386206) & dbNomeFileInp & StringTable.GetString(-1927386298)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386285) & dbNomeFileInp & StringTable.GetString(-1927386243)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386352) & dbNomeFileInp & StringTable.GetString(-1927386320)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386935) & dbNomeFileInp & StringTable.GetString(-1927386893)
                        DataTools.ExecuteSql(xst)
                End Select
            Else
                ' Otherwise this step runs only when TableExists reports the StringTable name
                ' missing, and the same name is passed to DropObject at the end of the run. All
                ' types share one middle text here; each type from 1 to 6 reuses the tail of its
                ' own first statement in the Parameters(5) = 1 branch, and Case Else has a tail of
                ' its own.
                If DataTools.TableExists(StringTable.GetString(-1928172544)) = False Then

                    Select Case DataTools.AnalysisType
                        Case 1
                            xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386978) & dbNomeFileInp & StringTable.GetString(-1927387909)
                            DataTools.ExecuteSql(xst)
                        Case 2
                            xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386978) & dbNomeFileInp & StringTable.GetString(-1927388126)
                            DataTools.ExecuteSql(xst)
                        Case 3
                            xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386978) & dbNomeFileInp & StringTable.GetString(-1927387831)
                            DataTools.ExecuteSql(xst)
                        Case 4
                            xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386978) & dbNomeFileInp & StringTable.GetString(-1927386384)
                            DataTools.ExecuteSql(xst)
                        Case 5
                            xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386978) & dbNomeFileInp & StringTable.GetString(-1927386593)
                            DataTools.ExecuteSql(xst)
                        Case 6
                            xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386978) & dbNomeFileInp & StringTable.GetString(-1927386298)
                            DataTools.ExecuteSql(xst)
                        Case Else
                            xst = StringTable.GetString(-1927388234) & dbFileLog & StringTable.GetString(-1927386978) & dbNomeFileInp & StringTable.GetString(-1927386953)
                            DataTools.ExecuteSql(xst)
                    End Select
                End If
            End If

        Catch ex As Exception
            ' An exception from any of these statements is shown with MsgBox, the remaining
            ' statements of this block are skipped, and the run continues with the next block.
            MsgBox(ex.ToString)
        End Try

        Try

            ' Parameters(1) splits the Parameters(5) = 1 path: this block handles values up to
            ' 30000 and the next block values above 30000, so exactly one of them runs when
            ' Parameters(5) = 1. Type 6 reaches WriteHeader on either side.
            If DataTools.Parameters(5) = 1 And DataTools.Parameters(1) <= 30000 Then
                Select Case DataTools.AnalysisType
                    Case 1
                        xst = StringTable.GetString(-1927387059)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927386718)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927385386)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927385594)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927385174)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927385917)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927386022)
                        DataTools.ExecuteSql(xst)
                    Case 2
                        xst = StringTable.GetString(-1927385681)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927392628)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927392706)
                        ' For type 2 the named object is dropped after its statement text is
                        ' fetched and before that statement runs; the same name is dropped again
                        ' once step 5 begins.
                        DataTools.DropObject(StringTable.GetString(-1927392406))
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927392512)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927393144)
                        DataTools.ExecuteSql(xst)
                    Case 3
                        xst = StringTable.GetString(-1927392803)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927392974)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927391646)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927391332)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927391462)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927392068)
                        DataTools.ExecuteSql(xst)
                    Case 4
                        xst = StringTable.GetString(-1927391871)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927390490)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927390704)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927390394)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927391039)
                        DataTools.ExecuteSql(xst)
                    Case 5
                        xst = StringTable.GetString(-1927391210)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927390870)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927389544)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927389234)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927389367)
                        DataTools.ExecuteSql(xst)
                    Case 6
                        Call WriteHeader()
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        Try

            If DataTools.Parameters(5) = 1 And DataTools.Parameters(1) > 30000 Then

                ' Types other than 6 run a shared sequence with a per-type middle section, while
                ' type 6 calls WriteHeader, just as in the block for smaller values.
                If DataTools.AnalysisType <> 6 Then

                    ' The same three names are passed to DropObject before and after this
                    ' sequence; the type 6 sequences further down use the same bracket of drops.
                    DataTools.DropObject(StringTable.GetString(-1927390056))
                    DataTools.DropObject(StringTable.GetString(-1927390039))
                    DataTools.DropObject(StringTable.GetString(-1927390022))

                    xst = StringTable.GetString(-1927390122)
                    DataTools.ExecuteSql(xst)

                    ' IsNewServer chooses between a single statement and a group of four; the same
                    ' choice appears again in the type 6 branch of step 5.
                    If DataTools.IsNewServer = False Then
                        xst = StringTable.GetString(-1927389818)
                        DataTools.ExecuteSql(xst)
                    Else
                        xst = StringTable.GetString(-1927389857)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927389906)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927396730)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927396791)
                        DataTools.ExecuteSql(xst)
                    End If

                    ' These three statements run for every type in this block and repeat in the
                    ' same order in the type 6 branch of step 5.
                    xst = StringTable.GetString(-1927396738)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927396820)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927396455)
                    DataTools.ExecuteSql(xst)

                    ' Types 1 to 5 each run five statements of their own here; type 6 cannot reach
                    ' this Select because of the test above.
                    Select Case DataTools.AnalysisType
                        Case 1
                            xst = StringTable.GetString(-1927396586)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927397363)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927397009)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927395759)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927395517)
                            DataTools.ExecuteSql(xst)
                        Case 2
                            xst = StringTable.GetString(-1927396175)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927395921)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927394679)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927394317)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927395091)
                            DataTools.ExecuteSql(xst)
                        Case 3
                            xst = StringTable.GetString(-1927394861)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927393591)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927393749)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927393507)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927394289)
                            DataTools.ExecuteSql(xst)
                        Case 4
                            xst = StringTable.GetString(-1927393923)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927400844)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927400618)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927401288)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927401034)
                            DataTools.ExecuteSql(xst)
                        Case 5
                            xst = StringTable.GetString(-1927399772)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927399533)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927400205)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927399963)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927398697)
                            DataTools.ExecuteSql(xst)
                    End Select

                    ' This closing group of six statements is shared by all types. The first five
                    ' also appear in the type 6 sequence after step 5, where the sixth is instead
                    ' chosen by IsNewServer against another text.
                    xst = StringTable.GetString(-1927398459)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927398563)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927399222)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927399353)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927398952)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927399156)
                    DataTools.ExecuteSql(xst)

                    DataTools.DropObject(StringTable.GetString(-1927390056))
                    DataTools.DropObject(StringTable.GetString(-1927390039))
                    DataTools.DropObject(StringTable.GetString(-1927390022))
                Else
                    WriteHeader()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        ' Step 5 begins by dropping two names whatever the settings, including the one dropped
        ' earlier on the type 2 path.
        DataTools.ProgressStep = 5 : DataTools.EnsureSizeWithinLimit(DataTools.ProgressStep)
        DataTools.DropObject(StringTable.GetString(-1928200131))
        DataTools.DropObject(StringTable.GetString(-1927392406))

        Try

            ' For types other than 6, the object named by this StringTable text is created only if
            ' TableExists reports it missing, using the statement that IsNewServer selects; the
            ' same name is dropped near the end of the run.
            If DataTools.AnalysisType <> 6 Then
                If DataTools.TableExists(StringTable.GetString(-1927397785)) = False Then
                    If DataTools.IsNewServer = False Then
                        xst = StringTable.GetString(-1927397764)
                    Else
                        xst = StringTable.GetString(-1927397465)
                    End If
                    DataTools.ExecuteSql(xst)
                End If

                ' New-server runs add four more statements whether or not the object was just
                ' created.
                If DataTools.IsNewServer Then
                    xst = StringTable.GetString(-1927397581)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927398149)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927398325)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927398376)
                    DataTools.ExecuteSql(xst)
                End If

                ' This statement runs only when IsOptionValue returns False for the pair of
                ' StringTable texts.
                If DataTools.IsOptionValue(StringTable.GetString(-1927397785), StringTable.GetString(-1927397932)) = False Then
                    xst = StringTable.GetString(-1927397925)
                    DataTools.ExecuteSql(xst)
                End If

                ' This statement runs for every type other than 6 once the checks above have
                ' finished.
                xst = StringTable.GetString(-1927397992)
                DataTools.ExecuteSql(xst)
            ElseIf DataTools.AnalysisType = 6 Then
                If DataTools.Parameters(5) = 2 Then
                    DataTools.DropObject(StringTable.GetString(-1927390056))
                    DataTools.DropObject(StringTable.GetString(-1927390039))
                    DataTools.DropObject(StringTable.GetString(-1927390022))

                    xst = StringTable.GetString(-1927390122)
                    DataTools.ExecuteSql(xst)

                    If DataTools.IsNewServer = False Then
                        xst = StringTable.GetString(-1927389818)
                        DataTools.ExecuteSql(xst)
                    Else
                        xst = StringTable.GetString(-1927389857)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927389906)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927396730)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927396791)
                        DataTools.ExecuteSql(xst)
                    End If

                    xst = StringTable.GetString(-1927396738)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927396820)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927396455)
                    DataTools.ExecuteSql(xst)
                    ' After the shared group, the type 6 sequence adds four statements, one of
                    ' them also in the closing group of the larger-size block, then an IsNewServer
                    ' choice that matches the one in the next block.
                    xst = StringTable.GetString(-1927398048)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927398091)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927398952)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927404872)
                    DataTools.ExecuteSql(xst)

                    If DataTools.IsNewServer = False Then
                        xst = StringTable.GetString(-1927399156)
                        DataTools.ExecuteSql(xst)
                    Else
                        xst = StringTable.GetString(-1927404572)
                        DataTools.ExecuteSql(xst)
                    End If

                    DataTools.DropObject(StringTable.GetString(-1927390056))
                    DataTools.DropObject(StringTable.GetString(-1927390039))
                    DataTools.DropObject(StringTable.GetString(-1927390022))
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        Try

            ' Parameters(5) = 1 runs one statement per type for types 1 to 5; type 6 instead runs
            ' a longer series with six AdvanceProgressBar calls spread between its groups, so the
            ' progress display moves during it.
            If DataTools.Parameters(5) = 1 Then
                Select Case DataTools.AnalysisType
                    Case 1
                        xst = StringTable.GetString(-1927404780)
                        DataTools.ExecuteSql(xst)
                    Case 2
                        xst = StringTable.GetString(-1927405547)
                        DataTools.ExecuteSql(xst)
                    Case 3
                        xst = StringTable.GetString(-1927405296)
                        DataTools.ExecuteSql(xst)
                    Case 4
                        xst = StringTable.GetString(-1927404015)
                        DataTools.ExecuteSql(xst)
                    Case 5
                        xst = StringTable.GetString(-1927403724)
                        DataTools.ExecuteSql(xst)
                    Case 6
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927404083)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927404237)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927402963)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927398459)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927398563)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927399222)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927399353)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927398952)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927402733)
                        DataTools.ExecuteSql(xst)
                        If DataTools.IsNewServer = False Then
                            xst = StringTable.GetString(-1927399156)
                        Else
                            xst = StringTable.GetString(-1927404572)
                        End If
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        DataTools.DropObject(StringTable.GetString(-1927390056))
                        DataTools.DropObject(StringTable.GetString(-1927390039))
                        DataTools.DropObject(StringTable.GetString(-1927390022))
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        Try

            ' Parameters(8) = 3 with Parameters(5) = 1 runs two statements per type; the later
            ' block tests Parameters(8) <> 3, so with Parameters(5) = 1 exactly one of the two
            ' per-type pairs runs.
            If DataTools.Parameters(8) = 3 And DataTools.Parameters(5) = 1 Then
                Select Case DataTools.AnalysisType
                    Case 1
                        xst = StringTable.GetString(-1927403333)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927403019)
                        DataTools.ExecuteSql(xst)
                    Case 2
                        xst = StringTable.GetString(-1927403227)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927401897)
                        DataTools.ExecuteSql(xst)
                    Case 3
                        xst = StringTable.GetString(-1927401593)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927401679)
                        DataTools.ExecuteSql(xst)
                    Case 4
                        xst = StringTable.GetString(-1927402399)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927402093)
                        DataTools.ExecuteSql(xst)
                    Case 5
                        xst = StringTable.GetString(-1927408957)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927409027)
                        DataTools.ExecuteSql(xst)
                    Case 6
                        xst = StringTable.GetString(-1927408723)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927409441)
                        DataTools.ExecuteSql(xst)
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        Try

            ' Types 1 to 5 each run four statements here, the third of which is the same
            ' StringTable text for all of them. AdvanceProgressBar is called once between them for
            ' type 1 and three times for the others.
            If DataTools.Parameters(5) = 1 And DataTools.AnalysisType <> 6 Then
                Select Case DataTools.AnalysisType
                    Case 1
                        xst = StringTable.GetString(-1927409649)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927409294)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927408027)
                        DataTools.ExecuteSql(xst)
                        xst = StringTable.GetString(-1927407623)
                        DataTools.ExecuteSql(xst)
                    Case 2
                        xst = StringTable.GetString(-1927408436)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927408585)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927408027)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927408358)
                        DataTools.ExecuteSql(xst)
                    Case 3
                        xst = StringTable.GetString(-1927406995)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927406768)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927408027)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927407429)
                        DataTools.ExecuteSql(xst)
                    Case 4
                        xst = StringTable.GetString(-1927407218)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927405839)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927408027)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927405596)
                        DataTools.ExecuteSql(xst)
                    Case 5
                        xst = StringTable.GetString(-1927405777)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927406574)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927408027)
                        DataTools.ExecuteSql(xst)
                        DataTools.AdvanceProgressBar()
                        xst = StringTable.GetString(-1927406331)
                        DataTools.ExecuteSql(xst)
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        ' A single progress advance follows the per-type blocks and is reached on every path that
        ' gets this far.
        DataTools.AdvanceProgressBar()

        ' RunMode 10 triggers one statement and is then reset to 0, so that statement does not run
        ' in a later call unless RunMode is set back to 10.
        If DataTools.RunMode = 10 Then
            xst = StringTable.GetString(-1927413176)
            DataTools.ExecuteSql(xst)
            DataTools.RunMode = 0
        End If

        Try
            ' With Parameters(8) other than 3, Parameters(5) = 1 runs a per-type pair and any
            ' other Parameters(5) runs one shared pair. With Parameters(8) = 3 and Parameters(5)
            ' not 1, neither this block nor the earlier Parameters(8) = 3 block runs anything.
            If DataTools.Parameters(8) <> 3 Then
                If DataTools.Parameters(5) = 1 Then
                    Select Case DataTools.AnalysisType
                        Case 1
                            xst = StringTable.GetString(-1927413210)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927412899)
                            DataTools.ExecuteSql(xst)
                        Case 2
                            xst = StringTable.GetString(-1927413612)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927413309)
                            DataTools.ExecuteSql(xst)
                        Case 3
                            xst = StringTable.GetString(-1927413382)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927412047)
                            DataTools.ExecuteSql(xst)
                        Case 4
                            xst = StringTable.GetString(-1927411736)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927411929)
                            DataTools.ExecuteSql(xst)
                        Case 5
                            xst = StringTable.GetString(-1927412642)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927412331)
                            DataTools.ExecuteSql(xst)
                        Case 6
                            xst = StringTable.GetString(-1927410996)
                            DataTools.ExecuteSql(xst)
                            xst = StringTable.GetString(-1927411077)
                            DataTools.ExecuteSql(xst)
                    End Select
                Else
                    xst = StringTable.GetString(-1927410766)
                    DataTools.ExecuteSql(xst)
                    xst = StringTable.GetString(-1927411485)
                    DataTools.ExecuteSql(xst)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        ' Every type except 6 runs this statement; it sits outside any Try, so an exception here
        ' reaches the caller.
        If DataTools.AnalysisType <> 6 Then
            xst = StringTable.GetString(-1927411684)
            DataTools.ExecuteSql(xst)
        End If

        If DataTools.Parameters(8) = 1 Then

            ' DefaultButton2 makes No the default answer, so pressing Enter skips the browse step.
            Dim answ = MsgBox(DataTools.Messages(1198), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
            If answ = MsgBoxResult.Yes Then
                ' Both answers set DialogMode to 1 before showing the dialog; Parameters(5) = 2
                ' first reads a scalar into ProbeSize, reset to 0 before the read, and then runs
                ' its own statement.
                If DataTools.Parameters(5) = 2 Then
                    DataTools.DialogMode = 1
                    xst = StringTable.GetString(-1927411271)
                    DataTools.ProbeSize = 0
                    DataTools.ReadScalar(xst, DataTools.ProbeSize)
                    xst = StringTable.GetString(-1927411396)
                    DataTools.ExecuteSql(xst)
                    ' LanguageCodes(20) is swapped for a fixed StringTable value while
                    ' BrowseDialog is shown; ShowDialog is modal and returns only after the dialog
                    ' closes, so the saved value os is put back afterwards.
                    Dim os = DataTools.LanguageCodes(20) : DataTools.LanguageCodes(20) = StringTable.GetString(-1928167817)
                    Dim dialog As New BrowseDialog : dialog.ShowDialog()
                    DataTools.LanguageCodes(20) = os

                Else
                    DataTools.DialogMode = 1
                    xst = StringTable.GetString(-1927410139)
                    DataTools.ExecuteSql(xst)
                    Dim os = DataTools.LanguageCodes(20) : DataTools.LanguageCodes(20) = StringTable.GetString(-1928167817)
                    Dim dialog As New BrowseDialog : dialog.ShowDialog()
                    DataTools.LanguageCodes(20) = os

                End If

            End If
        End If

        ' With UseStemming set, four statements run, then a word list is read into a DataTable and
        ' copied into an array for StemWords.
        If DataTools.UseStemming Then
            xst = StringTable.GetString(-1927409845)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927410486)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927410609)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927410224)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927410348)
            Dim wordTable As DataTable = DataTools.GetTable(xst)
            ' lastIndex is the highest row index. For an empty table it is -1, Dim words(-1) makes
            ' a zero-length array, and the copy loop runs zero times. For example, 3 rows give
            ' lastIndex 2 and arrays with indexes 0 to 2.
            Dim lastIndex As Long = wordTable.Rows.Count - 1
            Dim words(CInt(lastIndex)) As String
            Dim stems(CInt(lastIndex)) As String
            For j = 0 To CInt(lastIndex)
                ' Column 0 must hold non-null values: CStr on DBNull throws InvalidCastException,
                ' and nothing in this part catches it.
                words(j) = CStr(wordTable.Rows(j)(0))
            Next
            ' StemWords receives the upper index and both arrays; stems is read further down, and
            ' any element left unset stays Nothing, which Len counts as length 0.
            StemWords(lastIndex, words, stems)

            ' If the named table already exists, UseStemming, StemmingDone and FlSucc are set, a
            ' fixed series runs, and the table is dropped at the end of the series.
            If DataTools.TableExists(StringTable.GetString(-1927410396)) Then
                DataTools.UseStemming = True
                DataTools.StemmingDone = True
                FlSucc = True
                xst = StringTable.GetString(-1927410378)
                DataTools.ExecuteSql(xst)
                ' This statement is skipped when LanguageCodes(20) equals either of two
                ' StringTable values.
                If DataTools.LanguageCodes(20) <> StringTable.GetString(-1928090337) And DataTools.LanguageCodes(20) <> StringTable.GetString(-1928097090) Then
                    xst = StringTable.GetString(-1927351637)
                    DataTools.ExecuteSql(xst)
                End If
                xst = StringTable.GetString(-1927351334)
                DataTools.ExecuteSql(xst)
                ' The same name is passed to DropObject twice in this series, each time before a
                ' pair of statements.
                DataTools.DropObject(StringTable.GetString(-1927351507))
                xst = StringTable.GetString(-1927351491)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927352241)
                DataTools.ExecuteSql(xst)
                DataTools.DropObject(StringTable.GetString(-1927351507))
                xst = StringTable.GetString(-1927351888)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927350618)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927350678)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927350724)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927350400)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927350454)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927350507)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927351074)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927351135)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927351179)
                DataTools.ExecuteSql(xst)
                DataTools.DropObject(StringTable.GetString(-1927410396))
            Else
                ' Otherwise the stem table is built on the client: the upload name is dropped
                ' first, a statement runs, and a two-column DataTable is filled row by row from
                ' the word and stem arrays.
                DataTools.DropObject(StringTable.GetString(-1927351238))
                xst = StringTable.GetString(-1927350828)
                DataTools.ExecuteSql(xst)
                Dim stemTable As New DataTable
                stemTable.Columns.Add(StringTable.GetString(-1927989635))
                stemTable.Columns.Add(StringTable.GetString(-1927350888))
                For j = 0 To CInt(lastIndex)
                    Dim row As DataRow = stemTable.NewRow()
                    row(StringTable.GetString(-1927989635)) = words(j)
                    ' A stem shorter than three characters is replaced by the original word,
                    ' upper-cased either way. For example, the word walking with stem walk stores
                    ' WALK, while the word as with stem a stores AS. A missing stem has length 0
                    ' and also falls back to the word.
                    If Len(stems(j)) >= 3 Then
                        row(StringTable.GetString(-1927350888)) = UCase(stems(j))
                    Else
                        row(StringTable.GetString(-1927350888)) = UCase(words(j))
                    End If
                    stemTable.Rows.Add(row)
                Next
                Dim exportName As String = StringTable.GetString(-1927351238)
                ' UploadTable sends the rows under exportName, the same StringTable name that was
                ' dropped before the upload and is dropped again after the next statement.
                DataTools.UploadTable(stemTable, exportName)
                xst = StringTable.GetString(-1927350868)
                DataTools.ExecuteSql(xst)
                DataTools.DropObject(StringTable.GetString(-1927351238))
                ' For one LanguageCodes(20) value, LoadEmbeddedTable runs, then one more
                ' statement, and then one name is dropped.
                If DataTools.LanguageCodes(20) = StringTable.GetString(-1928097269) Then
                    LoadEmbeddedTable()
                    xst = StringTable.GetString(-1927350979)
                    DataTools.ExecuteSql(xst)
                    DataTools.DropObject(StringTable.GetString(-1927349689))
                End If
            End If
        End If

        Try
            ' This runs for Parameters(5) = 2 unless the stemming branch found its table already
            ' present. UseStemming picks which of two statements comes first, and two shared
            ' statements follow.
            If DataTools.Parameters(5) = 2 And Not FlSucc Then
                If Not DataTools.UseStemming Then
                    xst = StringTable.GetString(-1927349673)
                    DataTools.ExecuteSql(xst)
                Else
                    xst = StringTable.GetString(-1927349308)
                    DataTools.ExecuteSql(xst)
                End If
                xst = StringTable.GetString(-1927349467)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927350131)
                DataTools.ExecuteSql(xst)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        ' These two statements run on every path that reaches here and sit outside any Try, so an
        ' exception from either reaches the caller.
        xst = StringTable.GetString(-1927350181)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927349781)
        DataTools.ExecuteSql(xst)

        Try
            ' Parameters(5) = 2 adds five statements before three that run for every setting; the
            ' progress bar advances only if all of them complete without an exception.
            If DataTools.Parameters(5) = 2 Then
                xst = StringTable.GetString(-1927349981)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927348651)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927348237)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927348376)
                DataTools.ExecuteSql(xst)
                xst = StringTable.GetString(-1927349031)
                DataTools.ExecuteSql(xst)
            End If
            xst = StringTable.GetString(-1927349163)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927348738)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927355671)
            DataTools.ExecuteSql(xst)
            DataTools.AdvanceProgressBar()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        ' ProbeSize is reset to 0 before each read. Str formats the count with a leading space for
        ' non-negative values, so 1234 shows as a space then 1234. Refresh repaints the label at
        ' once, because the UI thread is busy running this method and would not repaint on its own
        ' until it returns.
        xst = StringTable.GetString(-1927355872)
        DataTools.ProbeSize = 0
        DataTools.ReadCount(xst, DataTools.ProbeSize)
        My.Forms.ProgressForm.TokensLabel().Text = Str(DataTools.ProbeSize)
        My.Forms.ProgressForm.TokensLabel().Refresh()
        xst = StringTable.GetString(-1927355435)
        DataTools.ProbeSize = 0
        DataTools.ReadCount(xst, DataTools.ProbeSize)
        My.Forms.ProgressForm.FormsLabel().Text = Str(DataTools.ProbeSize)
        My.Forms.ProgressForm.FormsLabel().Refresh()

        ' The same text is first run through ExecuteSql and then read through ReadScalar into
        ' ProbeSize. A result below 5 ends the run: the message joins a StringTable text with
        ' Messages(674), ImportCode becomes 991 and FailLog is called. For example, 4 stops here
        ' and 5 continues.
        xst = StringTable.GetString(-1927355398)
        DataTools.ExecuteSql(xst)
        DataTools.ProbeSize = 0
        DataTools.ReadScalar(xst, DataTools.ProbeSize)

        If DataTools.ProbeSize < 5 Then
            MsgBox(StringTable.GetString(-1927355642) & DataTools.Messages(674), MsgBoxStyle.Critical)
            DataTools.ImportCode = 991 : DataTools.FailLog(DataTools.LicenseKey)
            Exit Sub
        End If

        ' This eleven-statement series has no Try, so any exception in it reaches the caller and
        ' leaves ProgressStep at 5.
        xst = StringTable.GetString(-1927355619)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927356213)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927356279)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927356349)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927356295)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927356353)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927355917)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927355991)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927356057)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927356123)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927354663)
        DataTools.ExecuteSql(xst)

        ' Two ReadIndex calls fill IndexValue, reset to 0 before each. CInt then converts the
        ' result to Integer, rounding halves to even and throwing OverflowException outside the
        ' Integer range.
        xst = StringTable.GetString(-1927354803)
        DataTools.IndexValue = 0
        DataTools.ReadIndex(xst, DataTools.IndexValue)
        Dim minIndex As Integer = CInt(DataTools.IndexValue)
        xst = StringTable.GetString(-1927354766)
        DataTools.IndexValue = 0
        DataTools.ReadIndex(xst, DataTools.IndexValue)
        Dim maxIndex As Integer = CInt(DataTools.IndexValue)

        ' The total read here is shown on TotalLabel and is also the g used below to choose the
        ' sampling percentage; CInt there throws if it exceeds the Integer range.
        xst = StringTable.GetString(-1927354841)
        DataTools.ProbeSize = 0
        DataTools.ReadTotal(xst, DataTools.ProbeSize)
        My.Forms.ProgressForm.TotalLabel().Text = Str(DataTools.ProbeSize)
        My.Forms.ProgressForm.TotalLabel().Refresh()

        xst = StringTable.GetString(-1927354376)
        ' SqlDataAdapter.Fill opens a connection from ConnectionString and closes it again when
        ' done. The scan below compares column 0 of neighbouring rows, taking the earlier row
        ' minus the later one.
        Dim newrds As New SqlDataAdapter(xst, DataTools.ConnectionString)
        Dim dtFreq As New DataTable : newrds.Fill(dtFreq)

        Dim g As Integer = CInt(DataTools.ProbeSize)
        Dim i As Integer = dtFreq.Rows.Count
        ' k and gapValue start at 0 and change only when the scan finds a gap.
        Dim k As Integer
        Dim gapValue As Integer

        ' With at most 10000 rows, MinFrequency comes from a gap scan; larger tables get 10
        ' directly.
        If i <= 10000 Then
            ' Scanning upward from the second-to-last row, the first j where row j-1 exceeds row j
            ' by 2 or more marks the gap, and k counts the rows from j to the end. For example,
            ' with values 20,15,9,6,5,4,3,3 the differences at j = 6, 5 and 4 are 1, j = 3 gives 9
            ' - 6 = 3, so gapValue is 9 and k = 8 - 3 = 5. Reaching j = 0 shows the critical
            ' message and leaves; with fewer than two rows the body never runs and k stays 0.
            For j = i - 2 To 0 Step -1
                If j < 1 Then
                    MsgBox(StringTable.GetString(-1927355642) & DataTools.Messages(674), MsgBoxStyle.Critical)
                    DataTools.ImportCode = 991
                    Exit Sub
                End If
                If dtFreq.Rows(j - 1)(0) - dtFreq.Rows(j)(0) >= 2 Then
                    gapValue = CInt(dtFreq.Rows(j - 1)(0))
                    k = i - j
                    Exit For
                End If
            Next
            ' try1 is a percentage: 10 when g exceeds 20000, otherwise 20.
            Dim try1 As Integer
            If g > 20000 Then
                try1 = 10
            Else
                try1 = 20
            End If
            ' sampleSize is try1 percent of k, truncated. In the example with g at most 20000,
            ' Int(5 * 20 / 100) = 1 and m = 3, so MinFrequency is taken from row 4, value 5. Each
            ' pass overwrites MinFrequency, so only row m + sampleSize counts, and a sampleSize of
            ' 0 keeps the earlier value.
            Dim sampleSize As Integer = CInt(Int(k * try1 / 100))
            Dim m As Integer = j
            For j = 1 To sampleSize
                DataTools.MinFrequency = CShort(dtFreq.Rows(m + j)(0))
            Next
            ' The result is clamped to the range 4 to 10, so 2 becomes 4 and 15 becomes 10, while
            ' 5 is kept.
            If DataTools.MinFrequency < 4 Then DataTools.MinFrequency = 4
            If DataTools.MinFrequency > 10 Then DataTools.MinFrequency = 10
        Else
            DataTools.MinFrequency = 10
        End If

        ' The threshold label uses Str, so it shows a leading space before the number.
        My.Forms.ProgressForm.ThresholdLabel().Text = Str(DataTools.MinFrequency)
        My.Forms.ProgressForm.ThresholdLabel().Refresh()

        xst = StringTable.GetString(-1927354526)
        DataTools.ExecuteSql(xst)
        ' MinFrequency goes into the statement through CType, which gives 5 without the leading
        ' space that Str adds on the labels.
        xst = StringTable.GetString(-1927354606) & CType(DataTools.MinFrequency, String) & StringTable.GetString(-1927355195)
        DataTools.ExecuteSql(xst)

        ' One name is dropped first, and another is dropped before the series, twice inside it and
        ' after it. These drops separate groups of two, six and four statements. An exception
        ' anywhere here is shown and skips the rest of the series.
        Try

            DataTools.DropObject(StringTable.GetString(-1928199129))
            DataTools.DropObject(StringTable.GetString(-1927355185))
            xst = StringTable.GetString(-1927355161)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927355378)
            DataTools.ExecuteSql(xst)
            DataTools.DropObject(StringTable.GetString(-1927355185))
            xst = StringTable.GetString(-1927354958)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927355037)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927355099)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927353690)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927353764)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927353825)
            DataTools.ExecuteSql(xst)
            DataTools.DropObject(StringTable.GetString(-1927355185))
            xst = StringTable.GetString(-1927353521)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927354128)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927354194)
            DataTools.ExecuteSql(xst)
            xst = StringTable.GetString(-1927354262)
            DataTools.ExecuteSql(xst)
            DataTools.DropObject(StringTable.GetString(-1927355185))
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        ' Type 6 and the other types differ only in this one statement; the surrounding drops and
        ' statements are the same for all, and the first name dropped here is dropped again after
        ' the series.
        DataTools.DropObject(StringTable.GetString(-1928229900))
        If DataTools.AnalysisType = 6 Then
            xst = StringTable.GetString(-1927353938)
        Else
            xst = StringTable.GetString(-1927352673)
        End If
        DataTools.ExecuteSql(xst)
        ' Two names are each dropped before their statements and again after the statements that
        ' follow. The group ends with drops of four more names, among them the object created
        ' early in step 5 for types other than 6.
        DataTools.DropObject(StringTable.GetString(-1927352434))
        xst = StringTable.GetString(-1927352419)
        DataTools.ExecuteSql(xst)
        DataTools.DropObject(StringTable.GetString(-1927352545))
        xst = StringTable.GetString(-1927352536)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927353314)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927352901)
        DataTools.ExecuteSql(xst)
        DataTools.DropObject(StringTable.GetString(-1927352434))
        DataTools.DropObject(StringTable.GetString(-1927352545))
        DataTools.DropObject(StringTable.GetString(-1928044082))
        xst = StringTable.GetString(-1927352981)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927359919)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927359999)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927359951)
        DataTools.ExecuteSql(xst)
        DataTools.DropObject(StringTable.GetString(-1928229900))
        DataTools.DropObject(StringTable.GetString(-1927381743))
        DataTools.DropObject(StringTable.GetString(-1927359713))
        DataTools.DropObject(StringTable.GetString(-1927397785))

        Dim mode As Short
        ' mode is declared without a value and keeps its default of 0, so the test passes and the
        ' statement runs on every call.
        If mode = 0 Then
            xst = StringTable.GetString(-1927359698)
            DataTools.ExecuteSql(xst)
        End If
        xst = StringTable.GetString(-1928198891)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1928197438)
        DataTools.ExecuteSql(xst)

        ' ReadTotal fills ProbeSize, which is reset to 0 first; CInt throws OverflowException if
        ' the total exceeds the Integer range.
        xst = StringTable.GetString(-1928185799)
        DataTools.ProbeSize = 0
        DataTools.ReadTotal(xst, DataTools.ProbeSize)
        Dim totalCount As Integer = CInt(DataTools.ProbeSize)

        DataTools.ProgressStep = 6 : DataTools.EnsureSizeWithinLimit(DataTools.ProgressStep)

        ' Parameters(11) = 2 goes to RunReport, and any other value goes to BuildFeatureTable.
        If DataTools.Parameters(11) = 2 Then
            RunReport()
        Else
            BuildFeatureTable()
        End If

        ' The cursor is set back to the default before the clean-up and the closing of forms.
        Cursor.Current = Cursors.Default
        DataTools.DropObject(StringTable.GetString(-1927360288))
        xst = StringTable.GetString(-1927360269)
        DataTools.ExecuteSql(xst)

        ' The loop walks OpenForms backwards, because each Close removes a form from the
        ' collection and would shift the indexes in a forward loop. It stops at index 1, so the
        ' first open form stays, and forms with either of two StringTable names are kept too.
        For j = Application.OpenForms.Count - 1 To 1 Step -1
            Dim frm As Form = Application.OpenForms(j)
            If frm.Name <> StringTable.GetString(-1927360421) And frm.Name <> StringTable.GetString(-1927360388) Then
                frm.Close()
            End If
        Next

        Dim title As String
        ' The title joins the upper-cased Messages(662) with a per-type suffix; Case Else and
        ' every Parameters(5) other than 1 share the same suffix.
        If DataTools.Parameters(5) = 1 Then
            Select Case DataTools.AnalysisType
                Case 1
                    title = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047426)
                Case 2
                    title = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047542)
                Case 3
                    title = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047514)
                Case 4
                    title = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047502)
                Case 5
                    title = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047603)
                Case 6
                    title = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047590)
                Case Else
                    title = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047563)
            End Select
        Else
            title = UCase(DataTools.Messages(662)) & StringTable.GetString(-1928047563)
        End If

        ' FileInfo.Length reads the current size of the file at dbFileLog and throws
        ' FileNotFoundException if the file is missing. The size in bytes is written into a
        ' statement as decimal text, for example 204800.
        Dim info As New FileInfo(dbFileLog)
        Dim fileLength As Long = info.Length
        xst = StringTable.GetString(-1927360490)
        DataTools.ExecuteSql(xst)
        xst = StringTable.GetString(-1927360052) & CStr(fileLength) & StringTable.GetString(-1927847559)
        DataTools.ExecuteSql(xst)
        DataTools.AdvanceProgressBar()

        ' Parameters(5) = 1 drops four names per type, or five for type 6, and types outside 1 to
        ' 6 drop nothing. Otherwise the name checked with TableExists before the import is
        ' dropped.
        If DataTools.Parameters(5) = 1 Then
            Select Case DataTools.AnalysisType
                Case 1
                    DataTools.DropObject(StringTable.GetString(-1928172067))
                    DataTools.DropObject(StringTable.GetString(-1927360007))
                    DataTools.DropObject(StringTable.GetString(-1927360106))
                    DataTools.DropObject(StringTable.GetString(-1927360095))
                Case 2
                    DataTools.DropObject(StringTable.GetString(-1928172112))
                    DataTools.DropObject(StringTable.GetString(-1927360066))
                    DataTools.DropObject(StringTable.GetString(-1927360181))
                    DataTools.DropObject(StringTable.GetString(-1927360154))
                Case 3
                    DataTools.DropObject(StringTable.GetString(-1928178962))
                    DataTools.DropObject(StringTable.GetString(-1927360141))
                    DataTools.DropObject(StringTable.GetString(-1927360248))
                    DataTools.DropObject(StringTable.GetString(-1927360229))
                Case 4
                    DataTools.DropObject(StringTable.GetString(-1928172277))
                    DataTools.DropObject(StringTable.GetString(-1927360208))
                    DataTools.DropObject(StringTable.GetString(-1927358771))
                    DataTools.DropObject(StringTable.GetString(-1927358760))
                Case 5
                    DataTools.DropObject(StringTable.GetString(-1928179135))
                    DataTools.DropObject(StringTable.GetString(-1927358731))
                    DataTools.DropObject(StringTable.GetString(-1927358846))
                    DataTools.DropObject(StringTable.GetString(-1927358819))
                Case 6
                    DataTools.DropObject(StringTable.GetString(-1928179164))
                    DataTools.DropObject(StringTable.GetString(-1927358806))
                    DataTools.DropObject(StringTable.GetString(-1927358905))
                    DataTools.DropObject(StringTable.GetString(-1927358894))
                    DataTools.DropObject(StringTable.GetString(-1927358857))
            End Select
        Else
            DataTools.DropObject(StringTable.GetString(-1928172544))
        End If

        ' This closing UpdateLog matches the first call in the method and is reached only when no
        ' early exit was taken.
        DataTools.UpdateLog(DataTools.LicenseKey)
    End Sub


End Module
