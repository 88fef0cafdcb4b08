' Splits a binary file into fixed-size chunk files, and runs a series of database steps through
' DataTools whose SQL text comes from StringTable.bst. SplitFile reads the input once from start
' to end and writes each chunk through its own writer, using GetFileLength and GetFileName for the
' size and base name. RunReport drops tables and counts rows, then either runs statements built
' from numPageSetup and numHalfLevels or calls ComputeBinDistribution, and ends with a fixed
' statement sequence. ComputeBinDistribution and BuildFeatureTable load query rows into arrays
' indexed by a column value, total them per index, save the totals as a table, then run further
' statements and drop intermediate tables. Every step shares DataTools.CurrentCommand and
' DataTools.numResults, and each step overwrites them just before use. WriteHeader runs its own
' fixed sequence that branches on DataTools.blnAdvanced.
Partial Module DatabaseSetup
    ''' <summary>
    ''' 		Split a large file into smaller files of a given size in bytes
    ''' </summary>
    Sub SplitFile(ByRef inputFile As String, ByRef destFolder As String, ByRef maxLines As Integer, ByRef maxOutputFile As Short)
        Dim fileReader As System.IO.BinaryReader
        Dim fileWriter As System.IO.BinaryWriter
        Dim fileContent As Byte() = New Byte() {}
        Dim error_Renamed As String
        Dim fileSize As Long
        Dim fileFullPath As String
        Dim numFiles As Short
        Dim i As Short
        Dim fileName As String
        Dim pctComplete As Double

        Dim streamReader As IO.FileStream
        Dim streamWriter As IO.FileStream

        Dim maxBytes As Long
        Dim maxBytesread As Long

        Try

            error_Renamed = String.Empty
            fileFullPath = inputFile
            ' FileMode.Open throws when the file is missing, so a missing input reaches the Catch
            ' block before the existence check below is ever evaluated.
            streamReader = New System.IO.FileStream(inputFile, System.IO.FileMode.Open)
            fileReader = New System.IO.BinaryReader(streamReader)
            ' The size comes from FileInfo.Length in bytes, and maxLines is compared with and
            ' divided into that byte count, so it acts as the chunk size in bytes.
            fileSize = GetFileLength(fileFullPath)
            fileName = GetFileName(fileFullPath)
            If Not System.IO.File.Exists(fileFullPath) Then
                error_Renamed = StringTable.bst(-1927358964) & inputFile & StringTable.bst(-1927358960)
            End If
            ' An input no larger than one chunk only sets error_Renamed, so nothing is written and
            ' no message is shown. For example, a 500-byte file with maxLines 1000 produces no
            ' output.
            If fileSize <= maxLines Then
                error_Renamed = fileFullPath & StringTable.bst(-1927358931) & fileSize & StringTable.bst(-1927358926) & maxLines & StringTable.bst(-1927847559)
            End If
            If error_Renamed = String.Empty Then
                ' For example, fileSize 2500 and maxLines 1000 give Floor(2.5) = 2 full chunks and
                ' maxBytes = 2500 - 2000 = 500 remainder bytes. The Double result is narrowed to
                ' Short, so a quotient above 32767 throws and lands in the Catch block.
                numFiles = Math.Floor(fileSize / maxLines)
                ' maxOutputFile is ByRef, so the caller receives the file count. It is raised by
                ' one below when a remainder file is written, so the example ends at 3.
                maxOutputFile = numFiles
                pctComplete = 100 / numFiles
                maxBytes = fileSize - CLng(numFiles * maxLines)

                'make a output folder 
                If destFolder = String.Empty Then
                    ' destFolder is ByRef, so when it is empty the caller's variable is also set
                    ' to the input file's parent directory.
                    destFolder = System.IO.Directory.GetParent(fileFullPath).ToString
                End If
                If Not System.IO.Directory.Exists(destFolder) Then
                    System.IO.Directory.CreateDirectory(destFolder)
                End If

                ' The input is read strictly forward from byte 0, so chunk i covers bytes
                ' (i-1)*maxLines through i*maxLines-1.
                fileReader.BaseStream.Seek(0, System.IO.SeekOrigin.Begin)

                For i = 1 To numFiles
                    ' The chunk name joins the folder, a separator, the input file name, another
                    ' fixed piece and i formatted with a format string from StringTable.
                    Dim strTemp As String = destFolder & StringTable.bst(-1928044099) & fileName & StringTable.bst(-1927843405) & Format(i, StringTable.bst(-1927896601))
                    ' The buffer is sized to exactly maxLines bytes each pass, so every full chunk
                    ' file is the same size. The count returned by Read is not checked.
                    ReDim fileContent(maxLines - 1)
                    fileReader.Read(fileContent, 0, maxLines)
                    ' A Seek of 0 from Current returns the stream position without moving it.
                    maxBytesread = fileReader.BaseStream.Seek(0, System.IO.SeekOrigin.Current)

                    'check if file exist then delete it
                    If System.IO.File.Exists(strTemp) Then
                        ' Any existing chunk with the same name is removed before a new one is
                        ' created.
                        System.IO.File.Delete(strTemp)
                    End If
                    streamWriter = New System.IO.FileStream(strTemp, System.IO.FileMode.Create)
                    fileWriter = New System.IO.BinaryWriter(streamWriter)
                    ' Writing a Byte array through BinaryWriter writes the raw bytes with no
                    ' length prefix.
                    fileWriter.Write(fileContent)
                    streamWriter.Flush()
                    ' Each chunk's writer and stream are closed inside the loop, so the next pass
                    ' can open a fresh pair.
                    fileWriter.Close()
                    streamWriter.Close()
                Next
                ' The remainder file is written only when the size does not divide evenly. In the
                ' example, the last 500 bytes go here.
                If maxBytes > 0 Then
                    maxOutputFile = maxOutputFile + 1

                    ' After the For loop ends normally, i holds numFiles + 1, so the remainder
                    ' file takes the next number. In the example it is numbered 3.
                    Dim strTemp As String = destFolder & StringTable.bst(-1928044099) & fileName & StringTable.bst(-1927843405) & Format(i, StringTable.bst(-1927896601))
                    ' Reading continues from where the loop stopped, so this buffer receives
                    ' exactly the final maxBytes bytes.
                    ReDim fileContent(maxBytes - 1)
                    fileReader.Read(fileContent, 0, maxBytes)

                    'check if file exist then delete it
                    If System.IO.File.Exists(strTemp) Then
                        System.IO.File.Delete(strTemp)
                    End If

                    streamWriter = New System.IO.FileStream(strTemp, System.IO.FileMode.Create)
                    fileWriter = New System.IO.BinaryWriter(streamWriter)
                    fileWriter.Write(fileContent)
                    streamWriter.Flush()
                    fileWriter.Close()
                    streamWriter.Close()

                End If


                streamReader.Close()

                fileReader.Close()

            End If


        Catch ex As Exception
            ' Any exception is shown as text and then swallowed, so the caller gets no error back
            ' and maxOutputFile may hold a partial value.
            MsgBox(ex.ToString)
        Finally

            ' The Finally block closes whatever was opened on every path. Closing a stream that is
            ' already closed does not throw, so this is harmless after the normal closes above.
            If fileWriter IsNot Nothing Then fileWriter.Close()
            If streamWriter IsNot Nothing Then streamWriter.Close()
            If fileReader IsNot Nothing Then fileReader.Close()
            If streamReader IsNot Nothing Then streamReader.Close()

            fileWriter = Nothing
            streamWriter = Nothing

            fileReader = Nothing
            streamReader = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Returns the byte size from FileInfo.Length, which throws FileNotFoundException when the file
    ''' does not exist.
    ''' </summary>
    Public Function GetFileLength(ByVal filename As String) As Long
        'Create a FileInfo object for the file
        Dim o As New System.IO.FileInfo(filename)

        'Return the size of the file
        'Lưu ý : [FileInfo].Length trả về kích thước của file (byte)
        Return o.Length
    End Function
    ''' <summary>
    ''' Returns only the file name with its extension and no directory part. SplitFile uses it as
    ''' the base of each chunk name.
    ''' </summary>
    Private Function GetFileName(ByVal filename As String) As String
        'Return just the name of the file
        Dim o As New System.IO.FileInfo(filename)
        Return o.Name
    End Function

    ''' <summary>
    ''' 		Create node of tree structure
    ''' </summary>
    Sub RunReport()
        ' Drops two tables, then uses a row count to choose the processing branch, then runs the
        ' shared closing statements.
        Dim numLev As Integer
        ' strArea is reused for each table name handed to DropTable.
        Dim strArea As String = StringTable.bst(-1927358497)

        'Create group-node
        DataTools.DropTable(strArea)
        strArea = StringTable.bst(-1927358484)
        DataTools.DropTable(strArea)

        'Create line-node
        DataTools.CurrentCommand = StringTable.bst(-1928006713)
        DataTools.numResults = 0
        ' The count is read back from DataTools.numResults after the call, which is why that field
        ' is zeroed first.
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.numResults)
        'For i sometime numer of items is large
        If DataTools.numResults = 1 Or DataTools.numResults > 500 Then
            DataTools.CurrentCommand = StringTable.bst(-1927832554) & DataTools.numPageSetup & StringTable.bst(-1927358586) & DataTools.numHalfLevels & StringTable.bst(-1927358679)
            DataTools.UpdateSQL(DataTools.CurrentCommand)
            ' numLev is numPageSetup minus 20, so a value of 100 puts 80 into the statement built
            ' on the next line but one.
            numLev = DataTools.numPageSetup - 20
            DataTools.CurrentCommand = StringTable.bst(-1927359320)
            DataTools.UpdateSQL(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927359380) & numLev & StringTable.bst(-1927816488)
            DataTools.UpdateSQL(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927359446)
            DataTools.UpdateSQL(DataTools.CurrentCommand)
            strArea = StringTable.bst(-1927359051)
            DataTools.DropTable(strArea)
        Else
            ' The progress bar moves here before ComputeBinDistribution, which then advances it
            ' twice more on its own.
            DataTools.AdvanceProgressBar()
            ComputeBinDistribution()
        End If

        ' Both branches continue with the same three statements that BuildFeatureTable also runs
        ' near its end.
        DataTools.AdvanceProgressBar()
        DataTools.CurrentCommand = StringTable.bst(-1927359164)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927359106)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927359192)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.AdvanceProgressBar()

        'Create point-node
        strArea = StringTable.bst(-1927868812)
        ' The three statements run only when the named table is absent, so an existing table is
        ' kept across runs.
        If Not DataTools.TableExists(strArea) Then
            DataTools.CurrentCommand = StringTable.bst(-1927357742)
            DataTools.UpdateSQL(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927357765)
            DataTools.UpdateSQL(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927357939)
            DataTools.UpdateSQL(DataTools.CurrentCommand)
        End If

        'create node for all entries
        DataTools.CurrentCommand = StringTable.bst(-1928195937) & DataTools.numHalfLevels & StringTable.bst(-1928195635)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927357491)
        DataTools.UpdateSQL(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.bst(-1928198980)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927357557)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
    End Sub

    'Distribution value for each area
    Public Sub ComputeBinDistribution()
        ' Rows are read by column position: column 1 is the array index, and columns 2 and 3 are
        ' numeric inputs.
        DataTools.CurrentCommand = StringTable.bst(-1927357675) & DataTools.numHalfLevels & StringTable.bst(-1927358440)
        Dim numLev As Integer
        Dim numRows As Integer
        Dim j As Integer
        Dim arrSum() As Double
        Dim arrCount() As Single
        Dim strTable As String
        Dim numTotalArea, numLines, numMax As Long
        Dim rstTotal As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        numLines = rstTotal.Rows.Count
        DataTools.CurrentCommand = StringTable.bst(-1928006713)
        DataTools.numResults = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.numResults)
        ' numTotalArea comes from the same count statement RunReport uses to choose its branch.
        numTotalArea = DataTools.numResults
        DataTools.CurrentCommand = StringTable.bst(-1927358206) & DataTools.numHalfLevels & StringTable.bst(-1927356847)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927356418)
        DataTools.ScalarResult = 0
        DataTools.CallScalarDBase(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' The arrays are sized numMax + 1, so a column-1 value above numMax throws
        ' IndexOutOfRangeException.
        numMax = DataTools.ScalarResult
        ReDim arrSum(numMax)
        ReDim arrCount(numMax)
        Dim binTable As DataTable
        Dim i, k As Long
        Dim m As Integer
        For i = 0 To numLines - 1
            ' With p = column 3 / numTotalArea, each row adds (column 2 - p)^2 / p at its index.
            ' For example, column 2 = 3, column 3 = 10 and numTotalArea = 5 give p = 2 and add (3
            ' - 2)^2 / 2 = 0.5.
            arrSum(rstTotal.Rows(i)(1)) = arrSum(rstTotal.Rows(i)(1)) + (rstTotal.Rows(i)(2) - rstTotal.Rows(i)(3) / numTotalArea) ^ 2 / (rstTotal.Rows(i)(3) / numTotalArea)
            arrCount(rstTotal.Rows(i)(1)) = arrCount(rstTotal.Rows(i)(1)) + 1
        Next
        Dim strNode As String
        For k = 0 To numLines - 1
            ' An index with fewer than numTotalArea rows gets p added once per missing row,
            ' because the loop exits as soon as j reaches numTotalArea. For example, a count of 2
            ' with numTotalArea 5 runs j = 2, 3 and 4, adding p three times. Each addition equals
            ' (0 - p)^2 / p. Setting the count to numTotalArea stops later rows with the same
            ' index from adding again.
            If arrCount(rstTotal.Rows(k)(1)) > 0 And arrCount(rstTotal.Rows(k)(1)) < numTotalArea Then
                For j = arrCount(rstTotal.Rows(k)(1)) To numTotalArea
                    If j = numTotalArea Then
                        Exit For
                    End If
                    arrSum(rstTotal.Rows(k)(1)) = arrSum(rstTotal.Rows(k)(1)) + rstTotal.Rows(k)(3) / numTotalArea
                Next
                arrCount(rstTotal.Rows(k)(1)) = numTotalArea
            End If
        Next
        DataTools.AdvanceProgressBar()
        DataTools.CurrentCommand = StringTable.bst(-1927356580)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927356669)
        binTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        For m = 0 To binTable.Rows.Count - 1
            ' Column 2 of each fetched row is overwritten with the total for the index in column
            ' 1, and the table is then saved below.
            binTable.Rows(m)(2) = arrSum(binTable.Rows(m)(1))
        Next
        DataTools.CurrentCommand = StringTable.bst(-1927357305)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        strTable = StringTable.bst(-1927357273)
        ' The table is saved under the same name that is dropped further down, after the
        ' statements in between have run.
        DataTools.SaveTable(binTable, strTable)
        DataTools.CurrentCommand = StringTable.bst(-1927357261)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927356976)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927357939)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927357032)
        DataTools.numResults = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.numResults)
        numRows = DataTools.numResults
        ' Fewer than 10 rows shows a message built from Messages(515) and Messages(1239). End then
        ' stops the whole application at once, so no caller code runs after it.
        If numRows < 10 Then
            MsgBox(DataTools.Messages(515) & StringTable.bst(-1927841309) & DataTools.Messages(1239))
            End
        End If
        DataTools.CurrentCommand = StringTable.bst(-1927832554) & DataTools.numPageSetup & StringTable.bst(-1927357119)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        strNode = StringTable.bst(-1927357273)
        DataTools.DropTable(strNode)
        DataTools.AdvanceProgressBar()
        DataTools.CurrentCommand = StringTable.bst(-1927363849)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        ' numLev is again numPageSetup minus 20 and is spliced into the statement two lines below.
        numLev = DataTools.numPageSetup - 20
        DataTools.CurrentCommand = StringTable.bst(-1927364016)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927364078) & numLev & StringTable.bst(-1927816488)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927363606)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        strNode = StringTable.bst(-1927363779)
        ' These four intermediate tables are also dropped, in the same order, by
        ' BuildFeatureTable.
        DataTools.DropTable(strNode)
        strNode = StringTable.bst(-1927364403)
        DataTools.DropTable(strNode)
        strNode = StringTable.bst(-1927364386)
        DataTools.DropTable(strNode)
        strNode = StringTable.bst(-1927364374)
        DataTools.DropTable(strNode)
    End Sub

    'Weighted value for each feature
    Public Sub BuildFeatureTable()
        ' Column 1 of each row is an index, and column 2 is the factor multiplied into the weight.
        DataTools.CurrentCommand = StringTable.bst(-1927364473) & DataTools.numHalfLevels & StringTable.bst(-1927364101)
        Dim numLev As Integer
        Dim featureTable As DataTable
        Dim i As Integer
        Dim arrDocFreq() As Integer
        Dim strTable As String
        Dim arrWeight() As Double
        Dim numTotalArea, numMax, numLines As Integer
        Dim rstTotal As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        numLines = rstTotal.Rows.Count
        DataTools.CurrentCommand = StringTable.bst(-1927364240)
        DataTools.numResults = 0
        ' The array bound comes from CallMaxDBase, so arrays are sized numMax + 1 and column-1
        ' values must not exceed numMax.
        DataTools.CallMaxDBase(DataTools.CurrentCommand, DataTools.numResults)
        numMax = DataTools.numResults
        ReDim arrDocFreq(numMax)
        Dim newRow As DataRow
        For i = 0 To numLines - 1
            ' arrDocFreq counts how many rows share each index, so any index seen in a row has a
            ' count of at least 1.
            arrDocFreq(rstTotal.Rows(i)(1)) = arrDocFreq(rstTotal.Rows(i)(1)) + 1
        Next
        Dim strNode As String
        DataTools.CurrentCommand = StringTable.bst(-1928006713)
        DataTools.numResults = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.numResults)
        numTotalArea = DataTools.numResults
        ReDim arrWeight(numMax)
        For i = 0 To numLines - 1
            ' Each row adds column 2 times ln(numTotalArea / rows with that index). For example,
            ' numTotalArea 100, 10 rows sharing the index and column 2 = 2 give 2 * ln(10), about
            ' 4.605. Integer "/" yields a Double here.
            arrWeight(rstTotal.Rows(i)(1)) = arrWeight(rstTotal.Rows(i)(1)) + rstTotal.Rows(i)(2) * Math.Log(numTotalArea / arrDocFreq(rstTotal.Rows(i)(1)))
        Next
        DataTools.CurrentCommand = StringTable.bst(-1927362880)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        featureTable = New DataTable
        ' The columns are added without a type, so DataColumn defaults them to String, and the
        ' index and weight are stored as text.
        featureTable.Columns.Add(StringTable.bst(-1928194861))
        featureTable.Columns.Add(StringTable.bst(-1927362823))
        ' Index 0 is never written, and indices whose weight totals exactly zero get no row.
        For i = 1 To numMax
            If arrWeight(i) <> 0 Then
                newRow = featureTable.NewRow()
                newRow(StringTable.bst(-1928194861)) = i
                newRow(StringTable.bst(-1927362823)) = arrWeight(i)
                featureTable.Rows.Add(newRow)
            End If
        Next
        strTable = StringTable.bst(-1927362931)
        DataTools.SaveTable(featureTable, strTable)
        DataTools.CurrentCommand = StringTable.bst(-1927362916)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        ' These two statements are the same ones ComputeBinDistribution runs after saving its
        ' table.
        DataTools.CurrentCommand = StringTable.bst(-1927356976)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927357939)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927362567)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        ' From here the sequence repeats the end of ComputeBinDistribution without its row-count
        ' check, then also drops the table saved above.
        DataTools.CurrentCommand = StringTable.bst(-1927832554) & DataTools.numPageSetup & StringTable.bst(-1927363419)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        strNode = StringTable.bst(-1927357273)
        DataTools.DropTable(strNode)
        DataTools.CurrentCommand = StringTable.bst(-1927363849)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        numLev = DataTools.numPageSetup - 20
        DataTools.CurrentCommand = StringTable.bst(-1927364016)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927364078) & numLev & StringTable.bst(-1927816488)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927363606)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        strNode = StringTable.bst(-1927363779)
        DataTools.DropTable(strNode)
        strNode = StringTable.bst(-1927364403)
        DataTools.DropTable(strNode)
        strNode = StringTable.bst(-1927364386)
        DataTools.DropTable(strNode)
        strNode = StringTable.bst(-1927364374)
        DataTools.DropTable(strNode)
        strNode = StringTable.bst(-1927362931)
        DataTools.DropTable(strNode)
        DataTools.AdvanceProgressBar()
        DataTools.CurrentCommand = StringTable.bst(-1927359164)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927359106)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927359192)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.AdvanceProgressBar()
        ' blnModified is cleared before the four closing statements shared with RunReport.
        DataTools.blnModified = False
        DataTools.CurrentCommand = StringTable.bst(-1928195937) & DataTools.numHalfLevels & StringTable.bst(-1928195635)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927357491)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1928198980)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927357557)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
    End Sub

    Public Sub WriteHeader()
        Dim strSource As String = DataTools.SourcePath
        Dim strResult As String = DataTools.ResultPath
        ' The table is dropped before the next statement runs, so each call starts from a fresh
        ' table.
        Dim strNode As String = StringTable.bst(-1927390022)
        DataTools.DropTable(strNode)
        DataTools.CurrentCommand = StringTable.bst(-1927390122)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        ' When blnAdvanced is False one statement runs; otherwise four different statements run in
        ' its place.
        If Not DataTools.blnAdvanced Then
            DataTools.CurrentCommand = StringTable.bst(-1927389818)
            DataTools.UpdateSQL(DataTools.CurrentCommand)
        Else
            DataTools.CurrentCommand = StringTable.bst(-1927389857)
            DataTools.UpdateSQL(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927389906)
            DataTools.UpdateSQL(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927396730)
            DataTools.UpdateSQL(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927396791)
            DataTools.UpdateSQL(DataTools.CurrentCommand)
        End If
        ' The remaining statements run on both paths, with the progress bar advanced five times
        ' along the way.
        DataTools.CurrentCommand = StringTable.bst(-1927396738)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927396820)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927396455)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927363554)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.AdvanceProgressBar()
        DataTools.CurrentCommand = StringTable.bst(-1927363308)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.AdvanceProgressBar()
        DataTools.CurrentCommand = StringTable.bst(-1927361930)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927361688)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.AdvanceProgressBar()
        DataTools.CurrentCommand = StringTable.bst(-1927362468)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.AdvanceProgressBar()
        DataTools.CurrentCommand = StringTable.bst(-1927362239)
        DataTools.UpdateSQL(DataTools.CurrentCommand)
        DataTools.AdvanceProgressBar()
    End Sub

End Module
