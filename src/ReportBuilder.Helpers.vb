Partial Module ReportBuilder

    ''' <summary>
    ''' Prepares the state for the analysis section about to open: the same reset the section
    ''' dispatcher runs where it opens a section without this step.
    ''' </summary>
    Public Sub PrepareAnalysis()
        DataTools.ResetState()
    End Sub

    ''' <summary>
    ''' Closes the open project database, so the project is saved and released before another
    ''' module runs or another project file is opened. The connection object stays, so the
    ''' helpers can open it again.
    ''' </summary>
    Public Sub CloseCurrentFile()
        If DataTools.Connection IsNot Nothing Then DataTools.Connection.Close()
    End Sub

    Public Sub SaveReport()
        CloseCurrentFile()
    End Sub

    Public Sub ResetReport()
        CloseCurrentFile()
    End Sub

    Public Sub PrepareProject()
        CloseCurrentFile()
    End Sub

    ''' <summary>
    ''' Chooses how the next scatter chart plots its points: "Point" draws plain points, any other
    ''' style bubbles sized by the percentages.
    ''' </summary>
    Public Sub SetPlotStyle(ByVal plotStyle As String)
        DataTools.PlotPercent = (UCase(plotStyle) <> "POINT")
    End Sub

    ''' <summary>
    ''' Stores a typed word list as the list table that the callers check right after: one line a
    ''' word, the fields of a line split on ";" as in ImportDataFile (word, category, weight; a
    ''' line without a weight gets 1). Empty text leaves the table absent.
    ''' </summary>
    Public Sub SaveWordList(ByVal listText As String)
        Dim tableName As String = StringTable.GetString(-1927810027)
        DataTools.DropTable(tableName)
        If Trim(listText & "") = String.Empty Then Exit Sub

        Dim wordColumn As String = StringTable.GetString(-1927881433)
        Dim categoryColumn As String = StringTable.GetString(-1927917366)
        Dim weightColumn As String = StringTable.GetString(-1927832923)
        Dim list As New DataTable()
        list.Columns.Add(wordColumn)
        list.Columns.Add(categoryColumn)
        list.Columns.Add(weightColumn)
        For Each line As String In listText.Split(New String() {vbCrLf, vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries)
            Dim fields() As String = line.Split(";"c)
            If Trim(fields(0)) <> String.Empty Then
                Dim row As DataRow = list.NewRow()
                row(wordColumn) = Trim(fields(0))
                If fields.Length > 1 Then row(categoryColumn) = Trim(fields(1)) Else row(categoryColumn) = String.Empty
                If fields.Length > 2 Then row(weightColumn) = Val(fields(2)) Else row(weightColumn) = 1
                list.Rows.Add(row)
            End If
        Next
        If list.Rows.Count > 0 Then DataTools.SaveTable(list, tableName)
    End Sub

End Module
