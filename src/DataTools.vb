' Shared global state and helper routines for a WinForms data tool. It builds database tables and
' numbered columns by formatting SQL into CurrentCommand and passing it to ExecuteCommand. It also
' checks startup tables, changes DataTable column types, detects text-file encodings and rewrites
' files as UTF-8, and runs child processes and single SQL statements. LoadConfiguration reads
' configuration and license files from the common application data folder and sets the Has*,
' ConfigLoaded and IsTrialMode flags and ConfigValues. CheckRegistrationValue and ReadDemoFlag
' fill LanguageIndex and IsDemoMode from the registry, so these globals only hold meaningful
' values after those routines have run.
Imports System.Data.SqlClient
Imports System.IO

Partial Module DataTools

    ' '''''''''''''''''''''''''''''''''''''''''''''' VARS 
    Public CurrentCommand As String

    ''' <summary>
    ''' Filled by CheckRegistrationValue, either from the stored registry value or, on a first run,
    ''' after the language dialog closes; a value below 1 at that point ends the program.
    ''' </summary>
    Public LanguageIndex As Short
    ''' <summary>
    ''' Reset to 0 by LoadConfiguration whenever a primary or secondary configuration file is read.
    ''' </summary>
    Public ImportCode As Short

    Public UseLegacyConfig As Boolean

    ''' <summary>
    ''' Set True by LoadConfiguration when no configuration file exists or a key check fails, and
    ''' cleared when a check passes or a license file is accepted.
    ''' </summary>
    Public HasFatalError As Boolean
    Public HasPrimaryConfig As Boolean
    Public HasSecondaryConfig As Boolean

    Public EncodedKey As String
    Public ComputedHash As String

    Public RegistrationShown As Boolean
    Public ConfigLoaded As Boolean
    Public IsTrialMode As Boolean


    ''' <summary>
    ''' Four slots, indexes 0 to 3, filled in order from one configuration file; slot 0 is also
    ''' handed back through LoadConfiguration's keyValue argument.
    ''' </summary>
    Public ConfigValues(3) As String

    Public IsDemoMode As Boolean

    ' ''''''''''''''''''''''' Add/Modify columns 
    Public Sub AddIndexedColumns(
                ByVal mytable As System.Data.DataTable, ByRef columnCount As Integer, ByRef _root As String)
        ' Each column name is a fixed prefix plus the loop counter, so columnCount = 3 gives three
        ' columns with suffixes 1, 2 and 3, placed after the two fixed columns for five in all.
        Dim pDS As String
        ' The table named _root is dropped and recreated before any columns are added, so existing
        ' rows are lost on every call.
        DropTable(_root)
        CurrentCommand = StringTable.bst(-1928319049) + _root + StringTable.bst(-1928319156)
        ExecuteCommand(CurrentCommand)

        ' These two Add calls sit outside the Try, so a duplicate column name here raises to the
        ' caller instead of being shown in a message box.
        mytable.Columns.Add(StringTable.bst(-1927842226))
        mytable.Columns.Add(StringTable.bst(-1927842223))

        Try
            ' With columnCount zero or negative the loop does not run, and only the two fixed
            ' columns are added.
            For i As Integer = 1 To columnCount
                pDS = StringTable.bst(-1927842194) + i.ToString
                CurrentCommand = StringTable.bst(-1928167929) + _root + StringTable.bst(-1928319105) + pDS + StringTable.bst(-1927842782)
                ' The database column is added before the matching DataColumn, so a failed command
                ' stops the loop with the two schemas still matching up to that column.
                ExecuteCommand(CurrentCommand)
                Dim mycolumn As New System.Data.DataColumn
                mycolumn.ColumnName = pDS
                mytable.Columns.Add(mycolumn)
            Next
        Catch ex As Exception
            ' Columns added before the failing step stay both in the database table and in
            ' mytable.
            MessageBox.Show(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' mode ends at 1 only when TableExists finds the name and ColumnExists confirms the expected value. In every
    ''' other case it ends at 0.
    ''' </summary>
    Public Sub ResolveStartupMode(ByRef mode As Short)
        Dim expectedValue, currentValue, sourceName, legacyExpected, legacyValue, legacySourceName, checkName As String

        ' Both branches follow the same steps and differ only in the table name checked and
        ' dropped, chosen by UseLegacyConfig.
        If Not UseLegacyConfig Then
            mode = 0
            checkName = StringTable.bst(-1927926511)
            If TableExists(checkName) = True Then mode = 1
            If mode = 1 Then
                expectedValue = StringTable.bst(-1927840578)
                sourceName = StringTable.bst(-1927926511)
                currentValue = String.Empty
                If ColumnExists(sourceName, expectedValue) = True Then
                    currentValue = StringTable.bst(-1927840578)
                End If
                ' currentValue is either the expected string or empty, so this only tests the ColumnExists
                ' result. On a mismatch, DropTable is applied to the checked name and mode falls back to
                ' 0.
                If currentValue = StringTable.bst(-1927840578) Then
                Else
                    checkName = StringTable.bst(-1927926511)
                    DropTable(checkName)
                    mode = 0
                End If
            End If
        Else
            ' Legacy branch: same check, confirm and drop sequence, applied to the legacy table
            ' name.
            mode = 0
            checkName = StringTable.bst(-1928055731)
            If TableExists(checkName) = True Then mode = 1
            If mode = 1 Then
                legacyExpected = StringTable.bst(-1927840578)
                legacySourceName = StringTable.bst(-1928055731)
                legacyValue = String.Empty
                If ColumnExists(legacySourceName, legacyExpected) = True Then
                    legacyValue = StringTable.bst(-1927840578)
                End If
                If legacyValue = StringTable.bst(-1927840578) Then
                Else
                    checkName = StringTable.bst(-1928055731)
                    DropTable(checkName)
                    mode = 0
                End If
            End If
        End If
    End Sub

    ' '''''''''''''''''''''''
    '  Check/Set DataType of a specific column

    Public Function ChangeColumnType(ByVal mymTable As System.Data.DataTable,
                          ByVal mycolumnName As String, ByVal mydatatype As Type) As Boolean

        ' A column name that is not in the table returns False and leaves the table untouched.
        If mymTable.Columns.Contains(mycolumnName) = False Then Return False

        Dim mycolumn As System.Data.DataColumn = mymTable.Columns.Item(mycolumnName)

        ' A column that already has the requested type returns True without copying any data.
        If mycolumn.DataType = mydatatype Then
            Return True
        Else
            Try
                'I create a new column with the correct datatype
                Dim mytempColumn As New System.Data.DataColumn(StringTable.bst(-1928319219), mydatatype)
                mymTable.Columns.Add(mytempColumn)

                'Convert the value of each row
                For Each row As System.Data.DataRow In mymTable.Rows
                    ' A value that cannot be converted, including DBNull, is skipped, and that row
                    ' keeps the new column's default of DBNull.
                    Try
                        row.Item(StringTable.bst(-1928319219)) =
                                 Convert.ChangeType(row.Item(mycolumnName), mydatatype)
                    Catch
                    End Try
                Next

                'remove old column and rename the new column
                mymTable.Columns.Remove(mycolumnName)
                ' The rename has to come after the old column is removed; otherwise the name would
                ' clash with the column still present.
                mytempColumn.ColumnName = mycolumnName
            Catch ex As Exception
                Return False
            End Try

            Return True
        End If
    End Function

    ' Function to check whether an Excel/a text file is saved in Unicode

    Public Function IsUnicodeFile(ByVal filepath As String) As Boolean
        ' Checks the first four bytes against byte-order marks: EF BB BF for UTF-8, FF FE and FE
        ' FF for UTF-16, and 00 00 FE FF for big-endian UTF-32.
        Dim fsglobal As System.Text.Encoding = Nothing
        ' No Try surrounds the open, so a missing or locked file raises to the caller.
        Dim fs2 As New FileStream(filepath, FileMode.Open, FileAccess.Read, FileShare.Read)
        If fs2.CanSeek Then
            Dim by(3) As Byte
            ' A file shorter than four bytes leaves the unread bytes at zero. A two-byte file FF
            ' FE still returns True, and an empty file returns False.
            fs2.Read(by, 0, 4)
            ' AndAlso binds tighter than OrElse, so each marker's byte tests are grouped together
            ' before the alternatives are combined.
            If by(0) = &HEF AndAlso by(1) = &HBB AndAlso by(2) = &HBF OrElse by(0) = &HFF AndAlso by(1) = &HFE OrElse by(0) = &HFE AndAlso by(1) = &HFF OrElse (by(0) = 0 AndAlso by(1) = 0 AndAlso by(2) = &HFE AndAlso by(3) = &HFF) Then
                fs2.Close()
                fs2.Dispose()
                Return True
            Else
                fs2.Close()
                fs2.Dispose()
                Return False
            End If
        Else
            fs2.Close()
            fs2.Dispose()
            Return False
        End If
    End Function

    ''' <summary>
    ''' ASCII encoding writes one byte per character, with non-ASCII characters replaced by one '?'
    ''' byte, while UTF-8 needs two to four bytes for them. The two counts are therefore equal only
    ''' when every character is below 128. For example, "café" counts 4 ASCII bytes against 5 UTF-8
    ''' bytes and returns False.
    ''' </summary>
    Public Function IsAsciiFile(ByVal filepath As String) As Boolean

        ' True if the first two lines contain only ASCII characters
        Dim by As String = Nothing
        Dim asciiCount As Integer

        ' Bytes that are not valid UTF-8, such as a lone ANSI accented letter, decode to U+FFFD,
        ' which takes three UTF-8 bytes, so such files also return False.
        Dim sr As New StreamReader(filepath, System.Text.Encoding.UTF8)
        by = sr.ReadLine()       ' Read the first line
        ' Line breaks are dropped by ReadLine. With an empty file both reads give Nothing, the &
        ' joins them as an empty string, and the method returns True.
        by &= sr.ReadLine()      ' Read the second line
        sr.Close()

        ' count the number of characters in a string, using the ASCII encoding
        ' versus using the UTF-8 encoding.
        asciiCount = System.Text.Encoding.ASCII.GetByteCount(by)
        Dim utf8Count As Integer = System.Text.Encoding.UTF8.GetByteCount(by)

        If asciiCount = utf8Count Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function RewriteFileAsUtf8(ByVal filepath As String) As Boolean
        ' Converts an ANSI text file to UTF-8
        Dim sourcePath, content, backupPath As String

        sourcePath = filepath
        ' The backup is the source path plus a fixed suffix. It is left on disk after success, and
        ' an older backup at the same path is removed first so File.Copy does not fail.
        backupPath = filepath & StringTable.bst(-1928319203)
        Try
            Dim pathToDelete As String = backupPath
            DeleteFileIfExists(backupPath)
            If File.Exists(sourcePath) Then
                File.Copy(sourcePath, backupPath)
                GC.Collect()
                GC.WaitForPendingFinalizers()
            Else
                MsgBox(StringTable.bst(-1927971517))
                Return False
            End If

            ' Read the text from the backup copy
            content = File.ReadAllText(backupPath, System.Text.Encoding.Default)

            ' Save the text to the original file as UTF-8
            pathToDelete = sourcePath
            DeleteFileIfExists(pathToDelete)
            ' Encoding.UTF8 writes a UTF-8 byte-order mark, so IsUnicodeFile returns True for the
            ' rewritten file. If this write fails, the method returns False and the content
            ' survives only in the backup.
            File.WriteAllText(filepath, content, System.Text.Encoding.UTF8)
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function


    Public Function RunProcess(ByVal fileName As String, ByVal arguments As String, ByVal extractPath As String) As String
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'Start the child process.
        Dim p As New System.Diagnostics.Process()
        p.StartInfo.FileName = fileName
        ' An empty extractPath keeps the process's default working directory.
        If Not extractPath = String.Empty Then
            p.StartInfo.WorkingDirectory = extractPath
        End If
        p.StartInfo.Arguments = arguments
        ' Redirecting output requires UseShellExecute to be False. Only standard output is
        ' captured; standard error is not.
        p.StartInfo.UseShellExecute = False
        'Redirect the output stream of the child process.
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.CreateNoWindow = True
        p.Start()

        ' Standard output is read to the end before WaitForExit, so a child that fills the pipe
        ' buffer is not left blocked waiting for a reader.
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        p.Dispose()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Return output
    End Function
    Public Sub RunSqlStatement(ByRef statementPart As String)

        ' mySqlCommand only mirrors the text of the command that runs and is disposed in the
        ' SqlException handler; the statement itself runs on sqlConn.
        Dim mySqlConnection As New SqlConnection(StringTable.bst(-1928317393))
        Dim mySqlCommand As New SqlCommand(String.Empty, mySqlConnection)

        Try
            Dim sqlConn As SqlConnection
            Dim sqlCmd As SqlCommand

            sqlConn = New SqlConnection(StringTable.bst(-1928317393))
            Try
                sqlCmd = New SqlCommand(String.Empty, sqlConn)

                ' statementPart is placed between a fixed prefix and suffix to form a single
                ' non-query statement.
                sqlCmd.CommandText = StringTable.bst(-1928319200) + statementPart + StringTable.bst(-1927861904)

                mySqlCommand.CommandText = sqlCmd.CommandText

                'Open the SqlConnection.
                sqlConn.Open()
                sqlCmd.ExecuteNonQuery()

                sqlCmd.Dispose()
                sqlConn.Close()
            Finally

                ' The Finally disposes the connection even when ExecuteNonQuery throws. An
                ' SqlException is then shown by the outer handler, while any other exception type
                ' raises to the caller.
                If Not sqlConn Is Nothing Then
                    sqlConn.Dispose()
                End If
            End Try

        Catch myException As SqlException
            ' Catch any SqlExceptions that may have resulted
            ' from executing any statements in the command.
            MessageBox.Show(myException.Message)
            'This is where we close the connection before leaving this SUB!
            mySqlCommand.Dispose()
            mySqlConnection.Close()
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Returns True once ExecuteCommand returns. On an SqlException the message is shown and the
    ''' function ends without a Return, so it yields the Boolean default False; other exception
    ''' types are not caught.
    ''' </summary>
    Public Function ApplyUpdateScript(ByRef statementPart As String) As Boolean
        Dim partCopy As String
        Try
            partCopy = statementPart
            CurrentCommand = StringTable.bst(-1928319170) + statementPart + StringTable.bst(-1928319797)
            ExecuteCommand(CurrentCommand)
            Return True
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Same pattern as ApplyUpdateScript, with a different prefix and suffix around statementPart.
    ''' </summary>
    Public Function RevertUpdateScript(ByRef statementPart As String) As Boolean
        Dim partCopy As String
        Try
            partCopy = statementPart
            CurrentCommand = StringTable.bst(-1928319772) + statementPart + StringTable.bst(-1928319866)
            ExecuteCommand(CurrentCommand)
            Return True
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try

    End Function

    Public Sub LoadConfiguration(ByRef keyValue As String)
        Dim licensePath As String
        Dim productCount As Integer
        Dim licenseReader As ConfigReader
        Dim productName As String
        Dim oldPrimaryPath, oldSecondaryPath As String
        Dim primaryPath, secondaryPath As String
        Dim setupForm As SetupDialog
        Dim secondaryHash As String
        Dim secondaryReader As ConfigReader
        Dim invalidSecondaryPath As String
        Dim primaryHash As String
        Dim primaryReader As ConfigReader
        Dim invalidPrimaryPath As String

        Try

            ' A license file takes priority: when it names a product with a positive count, the
            ' configuration-file checks below are skipped entirely.
            licensePath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1928039707)

            If File.Exists(licensePath) Then
                licenseReader = New ConfigReader(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1928039707))
                productName = licenseReader.eji(StringTable.bst(-1927963814), StringTable.bst(-1928039808), String.Empty)
                ' CInt of a missing, empty entry throws InvalidCastException. That is caught
                ' below, its message is shown, and control falls through to the configuration-file
                ' checks.
                productCount = CInt(licenseReader.eji(StringTable.bst(-1927963814), StringTable.bst(-1928039786), String.Empty))

                ' And evaluates both sides, so both entries are always read before the test.
                If productName <> String.Empty And productCount > 0 Then
                    ConfigLoaded = True

                    HasFatalError = False
                    HasPrimaryConfig = False
                    HasSecondaryConfig = False
                    IsTrialMode = False

                    'delete the FILES (if exist)
                    oldPrimaryPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1927896653)
                    oldSecondaryPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1927896734)

                    ' When the license is accepted, any primary or secondary configuration file
                    ' present is passed to duq before returning.
                    If File.Exists(oldPrimaryPath) Then duq(oldPrimaryPath)
                    If File.Exists(oldSecondaryPath) Then duq(oldSecondaryPath)
                    Return

                End If


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally


        End Try


        Try
            primaryPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1927896653)
            secondaryPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1927896734)

            If Not File.Exists(primaryPath) Then HasPrimaryConfig = False Else HasPrimaryConfig = True
            If Not File.Exists(secondaryPath) Then HasSecondaryConfig = False Else HasSecondaryConfig = True
            ' With neither file present, the setup dialog is shown modally and the fatal flag is
            ' set. Both Has flags stay False, so neither branch below runs on this call.
            If Not HasPrimaryConfig And Not HasSecondaryConfig Then
                setupForm = New SetupDialog
                setupForm.ShowDialog()

                HasFatalError = True
                RegistrationShown = True
            End If


            ' When both files exist, the secondary one is used and the primary file is not read.
            If HasSecondaryConfig Then
                ImportCode = 0
                secondaryReader = New ConfigReader(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1927896734))
                ConfigValues(0) = secondaryReader.eji(StringTable.bst(-1927934913), StringTable.bst(-1927896601), String.Empty)
                ConfigValues(1) = secondaryReader.eji(StringTable.bst(-1927896599), StringTable.bst(-1927896590), String.Empty)
                ConfigValues(2) = secondaryReader.eji(StringTable.bst(-1927896700), StringTable.bst(-1927896691), String.Empty)
                ConfigValues(3) = secondaryReader.eji(StringTable.bst(-1927896681), StringTable.bst(-1927896680), String.Empty)

                keyValue = ConfigValues(0)
                ' The value from ChecksumHelper.im is cut to its first 20 characters and then
                ' compared with ComputedHash, which is obtained by passing EncodedKey through
                ' CryptoHelper.ead.
                secondaryHash = ChecksumHelper.im(keyValue, StringTable.bst(-1927896670))
                secondaryHash = Left(secondaryHash, 20)
                EncodedKey = CryptoHelper.eae(StringTable.bst(-1927896342))
                ComputedHash = CryptoHelper.ead(EncodedKey)
                If ComputedHash = secondaryHash Then 'ok
                    HasSecondaryConfig = True
                    HasFatalError = False
                Else
                    MsgBox(StringTable.bst(-1928319818))
                    'delete the FILES (if exist)
                    invalidSecondaryPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1927896734)
                    If File.Exists(invalidSecondaryPath) Then duq(invalidSecondaryPath)
                    HasSecondaryConfig = False
                    HasFatalError = True
                    ' Application.Exit returns to this method, so the sub finishes normally, and
                    ' the form loops close afterward.
                    Application.Exit()

                End If

            ElseIf HasPrimaryConfig Then
                ImportCode = 0
                primaryReader = New ConfigReader(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1927896653))
                ConfigValues(0) = primaryReader.eji(StringTable.bst(-1927934913), StringTable.bst(-1927896601), String.Empty)
                ConfigValues(1) = primaryReader.eji(StringTable.bst(-1927896599), StringTable.bst(-1927896590), String.Empty)
                ConfigValues(2) = primaryReader.eji(StringTable.bst(-1927896700), StringTable.bst(-1927896691), String.Empty)
                ConfigValues(3) = primaryReader.eji(StringTable.bst(-1927896681), StringTable.bst(-1927896680), String.Empty)

                keyValue = ConfigValues(0)
                primaryHash = ChecksumHelper.im(keyValue, StringTable.bst(-1927896670))
                primaryHash = Left(primaryHash, 20)
                EncodedKey = CryptoHelper.eae(StringTable.bst(-1927896342))
                ' This branch compares primaryHash with EncodedKey itself, not with a value passed
                ' through CryptoHelper.ead as in the secondary branch.
                If EncodedKey = primaryHash Then 'ok
                    HasPrimaryConfig = True
                    HasFatalError = False
                Else
                    MsgBox(StringTable.bst(-1928319818))
                    'delete the FILES (if exist)
                    invalidPrimaryPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1927896653)
                    If File.Exists(invalidPrimaryPath) Then duq(invalidPrimaryPath)
                    HasPrimaryConfig = False
                    HasFatalError = True
                    Application.Exit()
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Public Sub CheckRegistrationValue()

        Dim stime As String
        ' A missing value gives Nothing, and Val treats it as 0, the same as a non-numeric value,
        ' so either case counts as a first run.
        stime = CStr(My.Computer.Registry.GetValue(StringTable.bst(-1927896812), StringTable.bst(-1927963303), Nothing))

        If Val(stime) < 1 Then
            'The application has not yet been executed in this machine
            My.Forms.MainForm8.Hide()
            Dim fti As New LanguageForm3()
            fti.ShowDialog()
            My.Forms.MainForm8.Hide()


            ' End stops the process at once when the language dialog leaves LanguageIndex below 1,
            ' so nothing is written to the registry.
            If LanguageIndex < 1 Then
                End
            Else
                ' Str puts a leading space before positive numbers, so 2 is stored as " 2". Val
                ' skips that space on the next run and reads it back as 2.
                My.Computer.Registry.SetValue(StringTable.bst(-1927896812), StringTable.bst(-1927963303), Str(LanguageIndex), Microsoft.Win32.RegistryValueKind.String)
            End If
        Else
            LanguageIndex = CShort(Val(stime))

        End If

    End Sub

    Public Sub ReadDemoFlag()

        Dim roiv As String

        ' A missing registry value gives Nothing, which Visual Basic string comparison treats as
        ' equal to String.Empty.
        roiv = CStr(My.Computer.Registry.GetValue(StringTable.bst(-1927896812), StringTable.bst(-1928052064), Nothing))

        ' Only an exact match with the table string turns demo mode on; any other value, present
        ' or missing, leaves it False.
        If roiv = StringTable.bst(-1927908436) Then
            IsDemoMode = True
        ElseIf roiv = String.Empty Then
            IsDemoMode = False
        Else
            IsDemoMode = False
        End If
    End Sub

End Module
