' Handles clicks on the form's picture boxes that launch clustering outputs. Each handler checks
' analysis settings held in DataTools, counts rows in a table whose name comes from StringTable,
' and stops with a message box when a setting or the count is out of range. A handler that passes
' records its choice in DataTools.ClusterSource and then calls RunClusteringAndExport or
' ExportReport, opens a modal FormTabDendro, or fetches a DataTable to save or show as a page.
' DataTools.CurrentCommand and ScalarResult serve as shared scratch for every count query, so each
' handler sets both again right before it reads the count.
Partial Friend Class ExportForm
    Inherits System.Windows.Forms.Form

#Region " Clustering: HCA, k-means, Graph Maps, MultiDendrograms "

    ' The gallery's third picture: its number is the export kind this check sets (3); a choice.
    Private Sub RunStandardCheck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageBox3.Click
        ' Refuses when AnalysisMode is 3 and any nonzero criterion is selected. The same guard
        ' opens RunFullAnalysis and RunQuickAnalysis.
        If DataTools.AnalysisMode = 3 And DataTools.SelectedCriterion <> 0 Then
            MsgBox(StringTable.GetString(-1928087655))
            Exit Sub ' do nothing
        End If
        Dim tableName$
        Const MinCount As Long = 20
        Const MaxCount As Long = 100

        '''BOH 2016 02 25
        tableName = StringTable.GetString(-1927850051)
        ' The count is read back from ScalarResult after QueryCount, so it is reset to 0 first. A
        ' missing table also leaves 0, which the minimum check below rejects.
        If DataTools.TableExists(tableName) = True Then
            DataTools.CurrentCommand = StringTable.GetString(-1928082126)
            DataTools.ScalarResult = 0
            DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
        Else
            DataTools.ScalarResult = 0
        End If
        ''''EOH

        If DataTools.ScalarResult < MinCount Then
            MsgBox(StringTable.GetString(-1928087727))
            Exit Sub
        End If
        If DataTools.ScalarResult > MaxCount Then
            MsgBox(StringTable.GetString(-1928087699))
            Exit Sub
        End If
        ' On this path, this handler differs from RunFullAnalysis and RunQuickAnalysis only in
        ' this value (3 here, 2 and 4 there). RunClusteringAndExport takes no arguments, so this
        ' shared value is all that tells the callers apart.
        DataTools.ClusterSource = 3
        ' WaitCursor is set before the long call; Cursor.Current returns to the default once the
        ' application next processes messages.
        Cursor.Current = Cursors.WaitCursor


        RunClusteringAndExport()
    End Sub

    ' The gallery's second picture: its number is the export kind this check sets (2); a choice.
    Private Sub RunFullAnalysis(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageBox2.Click
        If DataTools.AnalysisMode = 3 And DataTools.SelectedCriterion <> 0 Then
            MsgBox(StringTable.GetString(-1928087655))
            Exit Sub
        End If
        ' The multi-dendrogram branch runs only when AnalysisKind is 6 and AnalysisMode is 3. Any
        ' other combination takes the count-checked path in the Else.
        If DataTools.AnalysisKind = 6 And DataTools.AnalysisMode = 3 Then
            ' Multi-Dendrogram Maps
            Dim prompt() As String = {DataTools.Messages(1612), StringTable.GetString(-1927841309), DataTools.Messages(1613), StringTable.GetString(-1927841309), DataTools.Messages(1614), StringTable.GetString(-1927843940), DataTools.Messages(1615)}
            Dim answer As Short
            answer = MsgBox(String.Concat(prompt), MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
            ' DefaultButton2 makes No the default, so pressing Enter cancels without drawing
            ' anything.
            If answer = MsgBoxResult.No Then Exit Sub
            Dim itemNames() As String
            Dim xValues() As Single
            Dim yValues() As Single
            Dim groupSizes() As Integer
            Dim groupLabels() As String
            Dim groupIds() As Integer
            Dim distances(,) As Double
            Dim links(,) As Integer
            Dim triples(,,) As Integer
            Dim groupOrder() As Integer
            ' The buffers have fixed capacities of 100000 items and 50 groups. The loops below
            ' fill only indices from 1 up, so index 0 is left at its default.
            ReDim itemNames(100000)
            ReDim xValues(100000)
            ReDim yValues(100000)
            ReDim groupSizes(50)
            ReDim groupLabels(50)
            ReDim groupIds(50)
            ReDim distances(50, 50)
            ReDim links(50, 50)
            ReDim triples(50, 50, 50)
            ReDim groupOrder(50)
            ' Item names are set to String.Empty rather than left Nothing; only indices 1 to
            ' 100000 are touched.
            For _itemCount = 1 To 100000
                xValues(_itemCount) = 0
                yValues(_itemCount) = 0
                itemNames(_itemCount) = String.Empty
            Next _itemCount
            ' Only groupLabels, groupSizes and distances are cleared here. links, triples,
            ' groupIds and groupOrder keep the zeros that ReDim gives them.
            For _itemCount = 1 To 50
                groupLabels(_itemCount) = String.Empty
                groupSizes(_itemCount) = 0
                For column As Integer = 1 To 50
                    distances(_itemCount, column) = 0
                Next column
            Next _itemCount
            Dim showAll As Boolean = False
            DataTools.CurrentCommand = StringTable.GetString(-1927937294)
            DataTools.ScalarResult = 0
            DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
            ' A count above 100000 is refused because the item buffers end at index 100000.
            If DataTools.ScalarResult > 100000 Then
                MsgBox(StringTable.GetString(-1928092621))
                Exit Sub
            End If
            DataTools.CurrentCommand = StringTable.GetString(-1928092176)
            DataTools.ClusterCount = 0
            DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ClusterCount)
            ' CShort rounds a fractional value to the nearest even integer, so 2.5 becomes 2. It
            ' throws OverflowException outside -32768 to 32767.
            DataTools.ClusterCount = CShort(DataTools.ClusterCount)
            Dim resultFlag, resultCount As Integer
            Call ChartConfigurator.DrawMultiDendrograms(showAll, groupLabels, itemNames, xValues, yValues, DataTools.ClusterCount, resultCount, distances, resultFlag, links, groupOrder, triples)
            ' After drawing, the large buffers are shrunk to one element to release their memory.
            ' For example, triples alone held 51 × 51 × 51 = 132,651 Integers.
            ReDim itemNames(0)
            ReDim xValues(0)
            ReDim yValues(0)
            ReDim groupSizes(0)
            ReDim groupIds(0)
            ReDim distances(0, 0)
            ReDim links(0, 0)
            ReDim triples(0, 0, 0)
            ReDim groupOrder(0)
        Else
            ' The nested Ifs let the check pass when DecompositionMode is 8, 4, or 0 or below. Any
            ' other positive value, such as 2, shows a message and exits.
            If DataTools.DecompositionMode <> 8 Then
                If DataTools.DecompositionMode > 0 Then
                    If DataTools.DecompositionMode <> 4 Then
                        MsgBox(StringTable.GetString(-1928092237))
                        Exit Sub
                    End If
                End If
            End If

            '''BOH 2016 02 25
            Dim tableName As String = StringTable.GetString(-1927850051)
            If DataTools.TableExists(tableName) = True Then
                DataTools.CurrentCommand = StringTable.GetString(-1928082126)
                DataTools.ScalarResult = 0
                DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
            Else
                DataTools.ScalarResult = 0
            End If
            ''''EOH

            If DataTools.ScalarResult < 20 Then
                MsgBox(StringTable.GetString(-1928087727))
                Exit Sub
            ElseIf DataTools.ScalarResult > 100 Then
                MsgBox(StringTable.GetString(-1928087699))
                Exit Sub
            End If
            ' Value 2 marks this path for RunClusteringAndExport.
            DataTools.ClusterSource = 2
            Cursor.Current = Cursors.WaitCursor

            RunClusteringAndExport()
        End If
    End Sub

    ' The gallery's fourth picture: its number is the export kind this check sets (4); a choice.
    Private Sub RunQuickAnalysis(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageBox4.Click
        If DataTools.AnalysisMode = 3 And DataTools.SelectedCriterion <> 0 Then
            MsgBox(StringTable.GetString(-1928087655))
            Exit Sub
        End If
        Const MinCount As Long = 20
        Const MaxCount As Long = 100
        '
        '''BOH 2014 0302
        Dim tableName As String = StringTable.GetString(-1927850051)
        If DataTools.TableExists(tableName) = True Then
            DataTools.CurrentCommand = StringTable.GetString(-1928082126)
            DataTools.ScalarResult = 0
            DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
        Else
            DataTools.ScalarResult = 0
        End If

        ''''EOH
        '
        If DataTools.ScalarResult < MinCount Then
            MsgBox(StringTable.GetString(-1928087727))
            Exit Sub
        End If
        If DataTools.ScalarResult > MaxCount Then
            MsgBox(StringTable.GetString(-1928087699))
            Exit Sub
        End If
        ' Value 4 marks this path for RunClusteringAndExport.
        DataTools.ClusterSource = 4
        Cursor.Current = Cursors.WaitCursor

        RunClusteringAndExport()

    End Sub


    '''''''''''''''''''''''''
    ' VISUALIZE DENDROGRAMS
    '''''''''''''''''''''''''
    ' ImageBox6, the first commit's _sunburstPictureBox: a view of the same hierarchy; a choice.
    Private Sub OpenDendrogramTab(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageBox6.Click
        If DataTools.TableExists(StringTable.GetString(-1927850051)) = True Then
            DataTools.CurrentCommand = StringTable.GetString(-1928082126)
            DataTools.ScalarResult = 0
            DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
        Else
            DataTools.ScalarResult = 0
        End If
        ' The lower limit here is 10, not 20, and a count under it gets a different message from
        ' the under-20 one. For example, 15 rows pass here but fail RunQuickAnalysis.
        If DataTools.ScalarResult < 10 Then
            MsgBox(StringTable.GetString(-1928092310))
            Exit Sub
        ElseIf DataTools.ScalarResult > 100 Then
            MsgBox(StringTable.GetString(-1928087699))
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        '
        If DataTools.DecompositionMode = 0 Then
            DataTools.ClusterSource = 3
            Me.ExportReport(Me, New System.EventArgs)
        ElseIf DataTools.DecompositionMode = 1 Then
            DataTools.ClusterSource = 1
            Dim dendroForm As New GalleFen.FormTabDendro
            dendroForm.ShowDialog()
            dendroForm.Dispose()
            ' ShowDialog blocks until the dialog closes, so the reset to 0 happens only after the
            ' dialog has used the source. Dispose is needed because a form shown with ShowDialog
            ' is not disposed when it closes. The ExportReport branch leaves ClusterSource at 3.
            DataTools.ClusterSource = 0
        Else
            DataTools.ClusterSource = 4
            Dim otherDendroForm As New GalleFen.FormTabDendro
            otherDendroForm.ShowDialog()
            otherDendroForm.Dispose()
            DataTools.ClusterSource = 0
        End If
        '
    End Sub


    ' The gallery's first picture: its number is the export kind this check sets (1); a choice.
    Private Sub RunLocalCheck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageBox1.Click
        ' The decomposition check is skipped when AnalysisMode is 5. Otherwise DecompositionMode
        ' must be 0 or below, or exactly 4, so unlike RunFullAnalysis a value of 8 is refused.
        If DataTools.AnalysisMode <> 5 Then
            If DataTools.DecompositionMode > 0 Then
                If DataTools.DecompositionMode <> 4 Then
                    MsgBox(StringTable.GetString(-1928092237))
                    Exit Sub
                End If
            End If
        End If
        If DataTools.TableExists(StringTable.GetString(-1927850051)) = True Then
            DataTools.CurrentCommand = StringTable.GetString(-1928082126)
            DataTools.ScalarResult = 0
            DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
        Else
            DataTools.ScalarResult = 0
        End If
        ' In AnalysisMode 3 the minimum is waived, so even a count of 0 from a missing table
        ' passes; the maximum of 100 still applies.
        If DataTools.AnalysisMode <> 3 Then
            If DataTools.ScalarResult < 10 Then
                MsgBox(StringTable.GetString(-1928092310))
                Exit Sub
            End If
        End If
        If DataTools.ScalarResult > 100 Then
            MsgBox(StringTable.GetString(-1928087699))
            Exit Sub
        End If
        DataTools.ClusterSource = 1
        Cursor.Current = Cursors.WaitCursor
        RunClusteringAndExport()
    End Sub


    ' ImageBox8, the first commit's _mdsPictureBox: the other map of the hierarchy; a choice.
    Private Sub OpenDendrogramWithFlag(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageBox8.Click

        Dim allowed As Boolean = True

        ' Modes 3 and 4 are blocked by default. Mode 4 always stays blocked, mode 3 is allowed
        ' again only when the second table is missing, and every other mode is allowed.
        If DataTools.AnalysisMode = 3 Or DataTools.AnalysisMode = 4 Then allowed = False

        If DataTools.TableExists(StringTable.GetString(-1927868738)) = False And DataTools.AnalysisMode = 3 Then allowed = True

        If allowed = False Then
            MsgBox(StringTable.GetString(-1928092410))
            Exit Sub
        End If

        If DataTools.TableExists(StringTable.GetString(-1927850051)) = True Then
            DataTools.CurrentCommand = StringTable.GetString(-1928082126)
            DataTools.ScalarResult = 0
            DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
        Else
            DataTools.ScalarResult = 0
        End If

        If DataTools.ScalarResult < 10 Then
            MsgBox(StringTable.GetString(-1928092310))
            Exit Sub
        End If

        If DataTools.ScalarResult > 100 Then
            MsgBox(StringTable.GetString(-1928087699))
            Exit Sub
        End If
        '''

        DataTools.ExplainOutliers = True

        DataTools.LanguageCodes(7) = StringTable.GetString(-1927839922)

        ' The dispatch is the same as in OpenDendrogramTab, including resetting ClusterSource to 0
        ' after the dialog.
        If DataTools.DecompositionMode = 0 Then
            DataTools.ClusterSource = 3
            Me.ExportReport(Me, New System.EventArgs)
        ElseIf DataTools.DecompositionMode = 1 Then
            DataTools.ClusterSource = 1
            Dim dendroForm As New GalleFen.FormTabDendro
            dendroForm.ShowDialog()
            dendroForm.Dispose()
            DataTools.ClusterSource = 0
        Else
            DataTools.ClusterSource = 4
            Dim otherDendroForm As New GalleFen.FormTabDendro
            otherDendroForm.ShowDialog()
            otherDendroForm.Dispose()
            DataTools.ClusterSource = 0
        End If

        DataTools.LanguageCodes(7) = String.Empty
        DataTools.ExplainOutliers = False

    End Sub


    ' ImageBox7, the first commit's _wordCloudPictureBox: the items with their values; a choice.
    Private Sub ExportDataTable(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageBox7.Click
        If DataTools.TableExists(StringTable.GetString(-1927850051)) = True Then
            DataTools.CurrentCommand = StringTable.GetString(-1928082126)
            DataTools.ScalarResult = 0
            DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
        Else
            DataTools.ScalarResult = 0
        End If

        If DataTools.ScalarResult < 10 Then
            MsgBox(StringTable.GetString(-1928092310))
            Exit Sub
        End If
        '

        If DataTools.ScalarResult > 100 Then
            MsgBox(StringTable.GetString(-1928087699))
            Exit Sub
        End If
        '
        Dim columnName As String
        columnName = StringTable.GetString(-1927834332)
        Dim tableName As String
        tableName = StringTable.GetString(-1927850051)
        '

        If DataTools.ColumnExists(tableName, columnName) = True And DataTools.AnalysisMode <> 1 Then
            DataTools.CurrentCommand = StringTable.GetString(-1928090911)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1928090953)
        End If

        ' The table is fetched with the chosen command and saved under the report name; no wait
        ' cursor is set on this path.
        Dim table As System.Data.DataTable = DataTools.GetTable(DataTools.CurrentCommand)
        Dim reportName$ = StringTable.GetString(-1928090659)
        DataTools.SaveTable(table, reportName)
    End Sub


    ' ImageBox9, the first commit's _barChartPictureBox: the items and values as a chart page; a choice.
    Private Sub ShowDataTable(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageBox9.Click
        If DataTools.TableExists(StringTable.GetString(-1927850051)) = True Then
            DataTools.CurrentCommand = StringTable.GetString(-1928082126)
            DataTools.ScalarResult = 0
            DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
        Else
            DataTools.ScalarResult = 0
        End If
        If DataTools.ScalarResult < 10 Then
            MsgBox(StringTable.GetString(-1928092310))
            Exit Sub
        End If
        If DataTools.ScalarResult > 100 Then
            MsgBox(StringTable.GetString(-1928087699))
            Exit Sub
        End If
        '
        Dim columnName As String
        columnName = StringTable.GetString(-1927834332)
        Dim tableName As String
        tableName = StringTable.GetString(-1927850051)
        '
        If DataTools.ColumnExists(tableName, columnName) = True And DataTools.AnalysisMode <> 1 Then
            DataTools.CurrentCommand = StringTable.GetString(-1928090911)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1928090953)
        End If
        Dim table As System.Data.DataTable = DataTools.GetTable(DataTools.CurrentCommand)
        Dim reportName$ = StringTable.GetString(-1928090659)
        ' The wait cursor is set only after the query, covering just the page export.
        Cursor.Current = Cursors.WaitCursor
        DataTools.ExportTableToPage(table, reportName)
    End Sub


#End Region

End Class
