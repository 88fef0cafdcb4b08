' Exports analysis results to several separate files, each one offered through its own save dialog
' and built as a DataTable from queries assembled out of StringTable fragments. When
' DataTools.UseLegacyConfig is false, the sequence is an optional raw export, an optional summary
' rebuild, and then one grouped export whose query and column layout depend on whether the
' Paths(1) table exists and whether the summary was rebuilt. Otherwise, results are first computed
' through RunAnalysis2 when ResultsReady is zero, and then a raw export, a per-class export and a
' list export follow. Every query is stored in DataTools.CurrentCommand before it runs. Cancelling
' one dialog skips only that export.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing here catches exceptions. A False result from WriteTableToFile is reported with a
    ''' message box, but anything thrown by GetTable, GetScalar or the row indexing propagates out
    ''' of the click handler.
    ''' </summary>
    Private Sub ExportButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim notReady As Integer
        Dim summaryBuilt, col, rebuilt As Integer
        Dim columnValue As Object
        Dim fileName As String
        Dim colIndex, classIndex, classCol As Integer
        Dim secondColumnName As Object
        Dim rowCount As Integer
        Dim hasThirdTable As Short
        Dim totalRows As Integer
        Dim hasColumn, answer As Short
        Dim rowSum As Integer
        Dim query As String
        Dim columnCount As Integer
        Dim hasFirstTable, hasSecondTable, multipleGroups As Short
        Dim rawTable, summaryTable As DataTable
        Dim groupInfoTable, summaryColumns, groupTable, groupLabels, groupLabels2 As DataTable
        Dim exportTable As DataTable
        Dim wordTable, wordColumns, wordLabels, wordLabels2 As DataTable
        Dim newRow As DataRow
        Dim rawTable2 As DataTable
        Dim classTable, classLabels, classExport As DataTable
        Dim classRow As DataRow
        Dim listTable, listSource As DataTable
        Dim listRow As DataRow
        Dim listSource2 As DataTable
        Dim listRow2 As DataRow
        Dim listSource3 As DataTable
        Dim listRow3 As DataRow

        ' The two top-level branches never share work. Each one builds its own queries, names its
        ' own files and writes its own tables.
        If Not DataTools.UseLegacyConfig Then
            hasFirstTable = 0
            If DataTools.TableExists(StringTable.GetString(-1927911672)) Then
                hasFirstTable = 1
            End If
            ' The wait cursor is set before any dialog opens. Each export restores the default
            ' cursor itself once it finishes or is cancelled.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' The raw-table export is offered only while flag 13 of DataTools.StateFlags is zero.
            ' Otherwise the flow goes straight to the summary question.
            If DataTools.StateFlags(13) = 0 Then
                ' The default file name is a base fragment plus a shared suffix fragment. Every
                ' dialog in this handler uses the same suffix, filter, title and initial
                ' directory, and only the base differs.
                fileName = StringTable.GetString(-1928102626)
                fileName += StringTable.GetString(-1927825835)
                Dim rawDialog As New System.Windows.Forms.SaveFileDialog()
                rawDialog.FileName = fileName
                rawDialog.Filter = StringTable.GetString(-1927869090)
                rawDialog.Title = StringTable.GetString(-1927869077)
                rawDialog.InitialDirectory = DataTools.InitialDirectory
                ' Because this uses And rather than AndAlso, both operands are evaluated. The
                ' export runs only when the user pressed OK and the chosen path is not empty.
                If rawDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK And Not (rawDialog.FileName = String.Empty) Then
                    ' columnValue is an Object, so the For bound and the Str call below rely on
                    ' late binding, which Option Strict Off permits.
                    columnValue = DataTools.TextColumnCount
                    query = StringTable.GetString(-1928102601)
                    ' The select list is built one numbered column at a time. Columns 2 through
                    ' N-1 each get a prefix, the number and a separator fragment, and column N
                    ' gets the closing fragment instead. For N = 4, the pieces are 2, 3 and then 4
                    ' with the close. For N = 2, the loop does not run and only column 2 is
                    ' appended. Trim removes the leading space that Str puts before positive
                    ' numbers, so " 3" becomes "3".
                    For col = 2 To columnValue - 1
                        query = query & StringTable.GetString(-1928109357) & Trim(Str(col)) & StringTable.GetString(-1927847568)
                    Next
                    query = query & StringTable.GetString(-1928109357) & Trim(Str(columnValue)) & StringTable.GetString(-1928109323)
                    rawTable = DataTools.GetTable(query)
                    ' Column 0 gets a fixed name. Each later column i is renamed to a prefix
                    ' followed by i+1, so column 1 becomes prefix&"2", which matches the query
                    ' numbering that starts at 2.
                    rawTable.Columns(0).ColumnName = StringTable.GetString(-1928109445)
                    For _currentIndex = 1 To rawTable.Columns.Count - 1
                        rawTable.Columns(_currentIndex).ColumnName = StringTable.GetString(-1928109548) & Trim(Str(_currentIndex + 1))
                    Next
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    ' The separator and error text are passed into the writer, and the same error
                    ' text is shown again in the message box when the write returns False.
                    Dim separator As String = StringTable.GetString(-1927810480)
                    Dim errorMessage As String = DataTools.Messages(1744) & StringTable.GetString(-1927810458)
                    If DataTools.WriteTableToFile(rawDialog.FileName, rawTable, separator, errorMessage) Then
                        MsgBox(DataTools.Messages(1709), MsgBoxStyle.OkOnly)
                    Else
                        MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458), MsgBoxStyle.OkOnly)
                    End If
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                End If
            End If

            ' CShort turns the MsgBoxResult into a Short, which is then compared against
            ' MsgBoxResult.Yes. Any other answer leaves summaryBuilt at 0, and that choice steers
            ' every later query variant in this branch.
            answer = CShort(MsgBox(DataTools.Messages(1185), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
            summaryBuilt = 0
            If answer = MsgBoxResult.Yes Then
                ' BuildSummaryTable must run before the summary query below, because that query
                ' reads what it produces.
                BuildSummaryTable()
                summaryBuilt = 1
            End If
            If summaryBuilt = 1 Then
                DataTools.CurrentCommand = StringTable.GetString(-1927845561)
                summaryTable = DataTools.GetTable(DataTools.CurrentCommand)
                columnCount = summaryTable.Columns.Count
                hasColumn = 0
                ' Every column name is scanned without stopping early. Duplicate names only set
                ' hasColumn to 1 again.
                For colIndex = 0 To columnCount - 1
                    If summaryTable.Columns(colIndex).ColumnName = StringTable.GetString(-1928109544) Then
                        hasColumn = 1
                    End If
                Next
                ' The extra command runs only when no summary column carries that name. The
                ' command that follows then runs in both cases.
                If hasColumn = 0 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928109533)
                    DataTools.RunCommand(DataTools.CurrentCommand)
                End If
                DataTools.CurrentCommand = StringTable.GetString(-1928109090)
                DataTools.RunCommand(DataTools.CurrentCommand)
            End If

            hasSecondTable = 0
            ' Whether the table named by Paths(1) exists decides the layout of the single grouped
            ' export. If it exists, the group-count path is used; otherwise, the wordDialog path
            ' is used.
            If DataTools.TableExists(Paths(1)) Then
                hasSecondTable = 1
            End If
            hasThirdTable = 0
            If DataTools.TableExists(StringTable.GetString(-1927872107)) Then
                hasThirdTable = 1
            End If

            If hasSecondTable = 1 Then
                fileName = StringTable.GetString(-1928109311)
                fileName += StringTable.GetString(-1927825835)
                Dim groupDialog As New System.Windows.Forms.SaveFileDialog()
                groupDialog.FileName = fileName
                groupDialog.Filter = StringTable.GetString(-1927869090)
                groupDialog.Title = StringTable.GetString(-1927869077)
                groupDialog.InitialDirectory = DataTools.InitialDirectory
                ' The export is skipped when the dialog result is not OK or the file name is
                ' empty. Or evaluates both sides, which is harmless here.
                If Not (groupDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Or groupDialog.FileName = String.Empty Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Else
                    multipleGroups = 0
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    DataTools.CurrentCommand = StringTable.GetString(-1928021504)
                    groupInfoTable = DataTools.GetTable(DataTools.CurrentCommand)
                    ' The name of the second column of this lookup picks which of two counting
                    ' queries runs next.
                    secondColumnName = groupInfoTable.Columns(1).ColumnName
                    If secondColumnName = StringTable.GetString(-1927840578) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1928109281)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1928109946)
                    End If
                    DataTools.QueryResult = 0
                    ' GetScalar receives QueryResult as an argument, and the value is read back
                    ' from it afterwards. It is reset to 0 first so that a previous result is not
                    ' reused. A count above 1 sets multipleGroups.
                    DataTools.GetScalar(DataTools.CurrentCommand, DataTools.QueryResult)
                    columnCount = CInt(DataTools.QueryResult)
                    If columnCount > 1 Then
                        multipleGroups = 1
                    End If
                    DataTools.CurrentCommand = StringTable.GetString(-1927845561)
                    summaryColumns = DataTools.GetTable(DataTools.CurrentCommand)
                    ' The name of the third summary column, at index 2, is spliced between two
                    ' fragments in each of the four query variants chosen below.
                    columnValue = summaryColumns.Columns(2).ColumnName
                    ' Four variants come from combining multipleGroups with summaryBuilt. In each
                    ' case the scalar result becomes rowCount, and the very same CurrentCommand is
                    ' then run again by GetTable. The command text therefore has to serve both as
                    ' a scalar query and as a table query.
                    If multipleGroups = 1 Then
                        If Not (summaryBuilt = 1) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1928109961) + columnValue + StringTable.GetString(-1928109654)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1928108342) + columnValue + StringTable.GetString(-1928108540)
                        End If
                        DataTools.QueryResult = 0
                        DataTools.GetScalar(DataTools.CurrentCommand, DataTools.QueryResult)
                        rowCount = CInt(DataTools.QueryResult)
                    Else
                        If Not (summaryBuilt = 1) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1928108145) + columnValue + StringTable.GetString(-1928108852)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1928108975) + columnValue + StringTable.GetString(-1928108852)
                        End If
                        DataTools.QueryResult = 0
                        DataTools.GetScalar(DataTools.CurrentCommand, DataTools.QueryResult)
                        rowCount = CInt(DataTools.QueryResult)
                    End If
                    groupTable = DataTools.GetTable(DataTools.CurrentCommand)
                    If Not (summaryBuilt = 1) Then
                        ' Inserting two columns at ordinals 0 and 1 shifts the query's own columns
                        ' right. A two-column result [A, B] becomes [new0, new1, A, B], and A and
                        ' B are then renamed at indexes 2 and 3.
                        groupTable.Columns.Add(StringTable.GetString(-1927862699)).SetOrdinal(0)
                        groupTable.Columns.Add(StringTable.GetString(-1928108657)).SetOrdinal(1)
                        groupTable.Columns(2).ColumnName = StringTable.GetString(-1927881433)
                        groupTable.Columns(3).ColumnName = StringTable.GetString(-1927984308)
                        DataTools.CurrentCommand = StringTable.GetString(-1928108644)
                        groupLabels = DataTools.GetTable(DataTools.CurrentCommand)
                        ' Label columns 0 and 1 are copied into the matching row positions. This
                        ' requires both groupTable and groupLabels to hold at least rowCount rows,
                        ' where rowCount is the scalar count rather than Rows.Count.
                        For _currentIndex = 1 To rowCount
                            groupTable.Rows(_currentIndex - 1)(0) = groupLabels.Rows(_currentIndex - 1)(0)
                            groupTable.Rows(_currentIndex - 1)(1) = groupLabels.Rows(_currentIndex - 1)(1)
                        Next
                    Else
                        ' With the summary rebuilt, the query is expected to return three columns,
                        ' so indexes 2, 3 and 4 are renamed after the two inserted label columns.
                        groupTable.Columns.Add(StringTable.GetString(-1927862699)).SetOrdinal(0)
                        groupTable.Columns.Add(StringTable.GetString(-1928108657)).SetOrdinal(1)
                        groupTable.Columns(2).ColumnName = StringTable.GetString(-1927881433)
                        groupTable.Columns(3).ColumnName = StringTable.GetString(-1927925764)
                        groupTable.Columns(4).ColumnName = StringTable.GetString(-1927984308)
                        DataTools.CurrentCommand = StringTable.GetString(-1928108644)
                        groupLabels2 = DataTools.GetTable(DataTools.CurrentCommand)
                        For _currentIndex = 1 To rowCount
                            groupTable.Rows(_currentIndex - 1)(0) = groupLabels2.Rows(_currentIndex - 1)(0)
                            groupTable.Rows(_currentIndex - 1)(1) = groupLabels2.Rows(_currentIndex - 1)(1)
                        Next
                        ' Only one extra column, at index 5, is dropped. A sixth query column
                        ' would still be written.
                        If groupTable.Columns.Count > 5 Then
                            groupTable.Columns.RemoveAt(5)
                        End If
                    End If
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    Dim separator As String = StringTable.GetString(-1927810480)
                    Dim errorMessage As String = DataTools.Messages(1744) & StringTable.GetString(-1927810458)
                    If DataTools.WriteTableToFile(groupDialog.FileName, groupTable, separator, errorMessage) Then
                        MsgBox(DataTools.Messages(1709), MsgBoxStyle.OkOnly)
                    Else
                        MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458), MsgBoxStyle.OkOnly)
                    End If
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                End If
            Else
                fileName = StringTable.GetString(-1928109311)
                fileName += StringTable.GetString(-1927825835)
                Dim wordDialog As New System.Windows.Forms.SaveFileDialog()
                wordDialog.FileName = fileName
                wordDialog.Filter = StringTable.GetString(-1927869090)
                wordDialog.Title = StringTable.GetString(-1927869077)
                wordDialog.InitialDirectory = DataTools.InitialDirectory
                If Not (wordDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Or wordDialog.FileName = String.Empty Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Else
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    multipleGroups = 0
                    DataTools.CurrentCommand = StringTable.GetString(-1927845561)
                    wordColumns = DataTools.GetTable(DataTools.CurrentCommand)
                    columnValue = wordColumns.Columns(2).ColumnName
                    ' This is the alternative to the group-count path, and it uses the same
                    ' summary column name spliced into one of two query variants.
                    If Not (summaryBuilt = 1) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1928108768) + columnValue + StringTable.GetString(-1928107316)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1928107393) + columnValue + StringTable.GetString(-1928107493)
                    End If
                    wordTable = DataTools.GetTable(DataTools.CurrentCommand)
                    ' Here rowCount comes from the rows actually returned, so the loops below stay
                    ' within wordTable.
                    rowCount = wordTable.Rows.Count
                    ' exportTable is created in both branches, but it is filled and written only
                    ' when the summary was rebuilt.
                    exportTable = New DataTable()
                    If Not (summaryBuilt = 1) Then
                        wordTable.Columns.Add(StringTable.GetString(-1927862699)).SetOrdinal(0)
                        wordTable.Columns.Add(StringTable.GetString(-1928108657)).SetOrdinal(1)
                        wordTable.Columns(2).ColumnName = StringTable.GetString(-1927881433)
                        wordTable.Columns(3).ColumnName = StringTable.GetString(-1927984308)
                        DataTools.CurrentCommand = StringTable.GetString(-1928108644)
                        wordLabels = DataTools.GetTable(DataTools.CurrentCommand)
                        For _currentIndex = 1 To rowCount
                            wordTable.Rows(_currentIndex - 1)(0) = wordLabels.Rows(_currentIndex - 1)(0)
                            wordTable.Rows(_currentIndex - 1)(1) = wordLabels.Rows(_currentIndex - 1)(1)
                            ' Column 2 is rewritten as a prefix fragment followed by its trimmed
                            ' text. For example, " 7" becomes the prefix followed by "7".
                            wordTable.Rows(_currentIndex - 1)(2) = StringTable.GetString(-1927975722) & Trim(wordTable.Rows(_currentIndex - 1)(2).ToString())
                        Next
                        ' Removing by name throws if no column has that name. The removal also
                        ' shifts later columns left before RemoveAt(4) drops whatever column is
                        ' then at index 4.
                        wordTable.Columns.Remove(StringTable.GetString(-1927911545))
                        wordTable.Columns.RemoveAt(4)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1928108644)
                        wordLabels2 = DataTools.GetTable(DataTools.CurrentCommand)
                        ' The schema is built explicitly here instead of reshaping wordTable. Only
                        ' the fourth column is typed, using a Type resolved from a string at run
                        ' time, while the other four columns default to String.
                        exportTable.Columns.Add(StringTable.GetString(-1927862699))
                        exportTable.Columns.Add(StringTable.GetString(-1928108657))
                        exportTable.Columns.Add(StringTable.GetString(-1927881433))
                        exportTable.Columns.Add(StringTable.GetString(-1927925764), System.Type.GetType(StringTable.GetString(-1927815541)))
                        exportTable.Columns.Add(StringTable.GetString(-1927984308))
                        For _currentIndex = 1 To rowCount
                            newRow = exportTable.NewRow()
                            newRow(StringTable.GetString(-1927862699)) = wordLabels2.Rows(_currentIndex - 1)(0)
                            newRow(StringTable.GetString(-1928108657)) = wordLabels2.Rows(_currentIndex - 1)(1)
                            ' Label columns come from wordLabels2 by row position. The query's
                            ' columns 0, 1 and 2 are mapped into the third, fourth and fifth
                            ' export columns, and column 0 gets the same prefix fragment used
                            ' above.
                            newRow(StringTable.GetString(-1927881433)) = StringTable.GetString(-1927975722) & Trim(wordTable.Rows(_currentIndex - 1)(0).ToString())
                            ' A non-empty value is formatted with FormatNumber to four decimals,
                            ' so 0.5 becomes "0.5000". An empty value is stored as 0.
                            If Not (wordTable.Rows(_currentIndex - 1)(1).ToString() = String.Empty) Then
                                newRow(StringTable.GetString(-1927925764)) = FormatNumber(wordTable.Rows(_currentIndex - 1)(1), 4)
                            Else
                                newRow(StringTable.GetString(-1927925764)) = 0
                            End If
                            newRow(StringTable.GetString(-1927984308)) = wordTable.Rows(_currentIndex - 1)(2)
                            exportTable.Rows.Add(newRow)
                        Next
                    End If
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    Dim separator As String = StringTable.GetString(-1927810480)
                    Dim errorMessage As String = DataTools.Messages(1744) & StringTable.GetString(-1927810458)
                    ' The table written follows summaryBuilt, either the reshaped wordTable or the
                    ' newly built exportTable.
                    If Not (summaryBuilt = 1) Then
                        If DataTools.WriteTableToFile(wordDialog.FileName, wordTable, separator, errorMessage) Then
                            MsgBox(DataTools.Messages(1709), MsgBoxStyle.OkOnly)
                        Else
                            MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458), MsgBoxStyle.OkOnly)
                        End If
                    Else
                        If DataTools.WriteTableToFile(wordDialog.FileName, exportTable, separator, errorMessage) Then
                            MsgBox(DataTools.Messages(1709), MsgBoxStyle.OkOnly)
                        Else
                            MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458), MsgBoxStyle.OkOnly)
                        End If
                    End If
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                End If
            End If
        Else
            ' When ResultsReady converts to zero, RunAnalysis2 runs before any export in this
            ' branch so that the queries read computed results.
            notReady = CInt(ResultsReady)
            If notReady = 0 Then
                RunAnalysis2()
            End If
            If DataTools.StateFlags(13) = 0 Then
                fileName = StringTable.GetString(-1928102626)
                fileName += StringTable.GetString(-1927825835)
                Dim rawDialog As New System.Windows.Forms.SaveFileDialog()
                rawDialog.FileName = fileName
                rawDialog.Filter = StringTable.GetString(-1927869090)
                rawDialog.Title = StringTable.GetString(-1927869077)
                rawDialog.InitialDirectory = DataTools.InitialDirectory
                If rawDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK And Not (rawDialog.FileName = String.Empty) Then
                    columnValue = DataTools.TextColumnCount
                    ' The raw export mirrors the first branch but uses its own opening fragment,
                    ' closing fragment and column 0 name. The column numbering stays the same, so
                    ' column i is renamed to prefix&(i+1).
                    query = StringTable.GetString(-1928054256)
                    For col = 2 To columnValue - 1
                        query = query & StringTable.GetString(-1928109357) & Trim(Str(col)) & StringTable.GetString(-1927847568)
                    Next
                    query = query & StringTable.GetString(-1928109357) & Trim(Str(columnValue)) & StringTable.GetString(-1928107175)
                    rawTable2 = DataTools.GetTable(query)
                    rawTable2.Columns(0).ColumnName = StringTable.GetString(-1928107797)
                    For _currentIndex = 1 To rawTable2.Columns.Count - 1
                        rawTable2.Columns(_currentIndex).ColumnName = StringTable.GetString(-1928109548) & Trim(Str(_currentIndex + 1))
                    Next
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    Dim separator As String = StringTable.GetString(-1927810480)
                    Dim errorMessage As String = DataTools.Messages(1744) & StringTable.GetString(-1927810458)
                    If DataTools.WriteTableToFile(rawDialog.FileName, rawTable2, separator, errorMessage) Then
                        MsgBox(DataTools.Messages(1709), MsgBoxStyle.OkOnly)
                    Else
                        MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458), MsgBoxStyle.OkOnly)
                    End If
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                End If
            End If

            hasSecondTable = 0
            ' hasSecondTable is reused here for a different table name. Its value chooses the list
            ' export query further down.
            If DataTools.TableExists(StringTable.GetString(-1928055731)) Then
                hasSecondTable = 1
            End If

            fileName = StringTable.GetString(-1928107782)
            fileName += StringTable.GetString(-1927825835)
            Dim classDialog As New System.Windows.Forms.SaveFileDialog()
            classDialog.FileName = fileName
            classDialog.Filter = StringTable.GetString(-1927869090)
            classDialog.Title = StringTable.GetString(-1927869077)
            classDialog.InitialDirectory = DataTools.InitialDirectory
            If classDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK And Not (classDialog.FileName = String.Empty) Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' classTable supplies the values and classLabels supplies the label column. The
                ' loop runs over classLabels' row count while also indexing classTable, so
                ' classTable must have at least as many rows, in the same order.
                DataTools.CurrentCommand = StringTable.GetString(-1928107877)
                classTable = DataTools.GetTable(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928108017)
                classLabels = DataTools.GetTable(DataTools.CurrentCommand)
                totalRows = classLabels.Rows.Count
                classExport = New DataTable()
                ' The layout is five fixed columns, then one numbered column per class from 1 to
                ' ClassCount, then a final total column. With ClassCount = 3, this gives 5 + 3 + 1
                ' = 9 columns.
                classExport.Columns.Add(StringTable.GetString(-1927862699))
                classExport.Columns.Add(StringTable.GetString(-1928107601))
                classExport.Columns.Add(StringTable.GetString(-1928107588))
                classExport.Columns.Add(StringTable.GetString(-1928107704))
                classExport.Columns.Add(StringTable.GetString(-1928107686))
                For classIndex = 1 To DataTools.ClassCount
                    classExport.Columns.Add(StringTable.GetString(-1928107671) & Trim(Str(classIndex)))
                Next
                classExport.Columns.Add(StringTable.GetString(-1928107650))
                For _currentIndex = 1 To totalRows
                    ' Rows whose column 2 is zero are left out of the export entirely. The
                    ' comparison is late-bound under Option Strict Off.
                    If classTable.Rows(_currentIndex - 1)(2) <> 0 Then
                        classRow = classExport.NewRow()
                        classRow(StringTable.GetString(-1927862699)) = classTable.Rows(_currentIndex - 1)(0)
                        classRow(StringTable.GetString(-1928107601)) = classLabels.Rows(_currentIndex - 1)(1)
                        classRow(StringTable.GetString(-1928107588)) = classTable.Rows(_currentIndex - 1)(1)
                        classRow(StringTable.GetString(-1928107704)) = classTable.Rows(_currentIndex - 1)(2)
                        ' The Str forms of columns 1 and 2 are compared, and the flag is 1 when
                        ' they match and 0 otherwise. For example, 2 and 2 give 1, while 2 and 5
                        ' give 0.
                        If Str(classTable.Rows(_currentIndex - 1)(1)) = Str(classTable.Rows(_currentIndex - 1)(2)) Then
                            classRow(StringTable.GetString(-1928107686)) = 1
                        Else
                            classRow(StringTable.GetString(-1928107686)) = 0
                        End If
                        rowSum = 0
                        ' Class k is read from classTable column k+2, so class 1 is column 3. Each
                        ' value is copied and also added into rowSum, which is an Integer. For
                        ' ClassCount = 2 with values 4 and 6, the total column receives 10.
                        For classCol = 1 To DataTools.ClassCount
                            classRow(StringTable.GetString(-1928107671) & Trim(Str(classCol))) = classTable.Rows(_currentIndex - 1)(classCol + 2)
                            rowSum = rowSum + classTable.Rows(_currentIndex - 1)(classCol + 2)
                        Next
                        classRow(StringTable.GetString(-1928107650)) = rowSum
                        classExport.Rows.Add(classRow)
                    End If
                Next
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Dim separator As String = StringTable.GetString(-1927810480)
                Dim errorMessage As String = DataTools.Messages(1744) & StringTable.GetString(-1927810458)
                If DataTools.WriteTableToFile(classDialog.FileName, classExport, separator, errorMessage) Then
                    MsgBox(DataTools.Messages(1709), MsgBoxStyle.OkOnly)
                Else
                    MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458), MsgBoxStyle.OkOnly)
                End If
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End If

            fileName = StringTable.GetString(-1928107776)
            fileName += StringTable.GetString(-1927825835)
            Dim listDialog As New System.Windows.Forms.SaveFileDialog()
            listDialog.FileName = fileName
            listDialog.Filter = StringTable.GetString(-1927869090)
            listDialog.Title = StringTable.GetString(-1927869077)
            listDialog.InitialDirectory = DataTools.InitialDirectory
            If listDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK And Not (listDialog.FileName = String.Empty) Then
                listTable = New DataTable()
                rebuilt = 0
                ' Results are checked again right before the list export, and RunAnalysis2 runs if
                ' ResultsReady is still zero.
                notReady = CInt(ResultsReady)
                If notReady = 0 Then
                    RunAnalysis2()
                End If
                rebuilt = 1
                If hasSecondTable = 1 Then
                    If Not (rebuilt = 1) Then
                        DataTools.CurrentCommand = StringTable.GetString(-1928107745) & Trim(Str(DataTools.ClassCount)) & StringTable.GetString(-1928106415)
                        listSource = DataTools.GetTable(DataTools.CurrentCommand)
                        rowCount = listSource.Rows.Count
                        listTable.Columns.Add(StringTable.GetString(-1927881433))
                        listTable.Columns.Add(StringTable.GetString(-1928107797))
                        For _currentIndex = 1 To rowCount
                            listRow = listTable.NewRow()
                            listRow(StringTable.GetString(-1927881433)) = listSource.Rows(_currentIndex - 1)(0)
                            listRow(StringTable.GetString(-1928107797)) = listSource.Rows(_currentIndex - 1)(1)
                            listTable.Rows.Add(listRow)
                        Next
                    Else
                        ' ClassCount is spliced into the query. The three result columns are then
                        ' copied by position into the three named list columns.
                        DataTools.CurrentCommand = StringTable.GetString(-1928106491) & Trim(Str(DataTools.ClassCount)) & StringTable.GetString(-1928106171)
                        listSource2 = DataTools.GetTable(DataTools.CurrentCommand)
                        rowCount = listSource2.Rows.Count
                        listTable.Columns.Add(StringTable.GetString(-1927881433))
                        listTable.Columns.Add(StringTable.GetString(-1927925764))
                        listTable.Columns.Add(StringTable.GetString(-1928107797))
                        For _currentIndex = 1 To rowCount
                            listRow2 = listTable.NewRow()
                            listRow2(StringTable.GetString(-1927881433)) = listSource2.Rows(_currentIndex - 1)(0)
                            listRow2(StringTable.GetString(-1927925764)) = listSource2.Rows(_currentIndex - 1)(1)
                            listRow2(StringTable.GetString(-1928107797)) = listSource2.Rows(_currentIndex - 1)(2)
                            listTable.Rows.Add(listRow2)
                        Next
                    End If
                Else
                    ' When the hasSecondTable table is absent, ClassCount is spliced into this
                    ' query in two places. Column 0 of each row then gets the same prefix fragment
                    ' used in the wordDialog path.
                    DataTools.CurrentCommand = StringTable.GetString(-1928050114) & Trim(Str(DataTools.ClassCount)) & StringTable.GetString(-1928106210) & Trim(Str(DataTools.ClassCount)) & StringTable.GetString(-1928106842)
                    listSource3 = DataTools.GetTable(DataTools.CurrentCommand)
                    rowCount = listSource3.Rows.Count
                    listTable.Columns.Add(StringTable.GetString(-1927881433))
                    listTable.Columns.Add(StringTable.GetString(-1927925764))
                    listTable.Columns.Add(StringTable.GetString(-1928107797))
                    For _currentIndex = 1 To rowCount
                        listRow3 = listTable.NewRow()
                        listRow3(StringTable.GetString(-1927881433)) = StringTable.GetString(-1927975722) & listSource3.Rows(_currentIndex - 1)(0)
                        listRow3(StringTable.GetString(-1927925764)) = listSource3.Rows(_currentIndex - 1)(1)
                        listRow3(StringTable.GetString(-1928107797)) = listSource3.Rows(_currentIndex - 1)(2)
                        listTable.Rows.Add(listRow3)
                    Next
                End If
                ' _currentIndex is not declared in this method and is shared by every loop above,
                ' so it is left at 1 once the list has been built.
                _currentIndex = 1
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Dim separator As String = StringTable.GetString(-1927810480)
                Dim errorMessage As String = DataTools.Messages(1744) & StringTable.GetString(-1927810458)
                ' The list table is written last. As with every export here, success and failure
                ' are reported only through message boxes.
                If DataTools.WriteTableToFile(listDialog.FileName, listTable, separator, errorMessage) Then
                    MsgBox(DataTools.Messages(1709), MsgBoxStyle.OkOnly)
                Else
                    MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458), MsgBoxStyle.OkOnly)
                End If
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End If
        End If
    End Sub

End Class
