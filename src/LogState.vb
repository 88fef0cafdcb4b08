Imports System
Imports System.IO
Imports System.IO.Path

Module LogState

    Public LogFileName As String
    Private PathLog As String

    ''' <summary>
    ''' Shared by the whole program; nothing in this module opens or closes it.
    ''' </summary>
    Public LogWriter As StreamWriter

    ''' <summary>
    ''' Scores the cells of an analysis table and stores the scores under title. Column 0 of table
    ''' holds the item labels and the other columns its counts; every count is replaced by its
    ''' residual against independence (ReportExporter.StandardizeCells: the adjusted residual when
    ''' adjusted is True, else the Pearson residual), so scores at or beyond 1.96 mark the cells
    ''' that stand out. The table of labels and scores replaces the table named title. The matrix,
    ''' names, count and weights the callers also pass do not enter the scores.
    ''' </summary>
    Public Sub RunAnalysis(ByVal table As DataTable, ByVal matrix As Object, ByVal names As Object, ByVal count As Object, ByVal weights As Object, ByVal title As String, ByVal adjusted As Boolean)
        Dim rowCount As Integer = table.Rows.Count
        Dim columnCount As Integer = table.Columns.Count - 1
        Dim cells(columnCount, rowCount) As Single
        Dim totals(columnCount) As Double
        For i As Integer = 1 To rowCount
            For j As Integer = 1 To columnCount
                Dim value As Object = table.Rows(i - 1)(j)
                If IsNumeric(value) Then cells(j, i) = CSng(value)
                totals(j) += cells(j, i)
            Next
        Next
        ReportExporter.StandardizeCells(totals, cells, rowCount, columnCount, adjusted)

        Dim scores As New DataTable()
        scores.Columns.Add(table.Columns(0).ColumnName, GetType(String))
        For j As Integer = 1 To columnCount
            scores.Columns.Add(table.Columns(j).ColumnName, GetType(Double))
        Next
        For i As Integer = 1 To rowCount
            Dim row As DataRow = scores.NewRow()
            row(0) = CStr(table.Rows(i - 1)(0) & "")
            For j As Integer = 1 To columnCount
                row(j) = CDbl(cells(j, i))
            Next
            scores.Rows.Add(row)
        Next
        DataTools.SaveTable(scores, title)
    End Sub

    Public Sub PrepareData(ByVal table As DataTable, ByVal matrix As Object, ByVal names As Object, ByVal count As Object, ByVal weights As Object, ByVal title As String, ByVal adjusted As Boolean)
        RunAnalysis(table, matrix, names, count, weights, title, adjusted)
    End Sub

    Public Sub ShowParallelCoordinates(ByVal table As DataTable, ByVal matrix As Object, ByVal names As Object, ByVal count As Object, ByVal weights As Object, ByVal title As String, ByVal adjusted As Boolean)
        RunAnalysis(table, matrix, names, count, weights, title, adjusted)
    End Sub

    Public Sub WriteResults(ByVal table As DataTable, ByVal matrix As Object, ByVal names As Object, ByVal count As Object, ByVal weights As Object, ByVal title As String, ByVal adjusted As Boolean)
        RunAnalysis(table, matrix, names, count, weights, title, adjusted)
    End Sub

    Public Sub BuildConnections(ByVal table As DataTable, ByVal matrix As Object, ByVal names As Object, ByVal count As Object, ByVal weights As Object, ByVal title As String, ByVal adjusted As Boolean)
        RunAnalysis(table, matrix, names, count, weights, title, adjusted)
    End Sub

    Public Sub ComputeScores(ByVal table As DataTable, ByVal matrix As Object, ByVal names As Object, ByVal count As Object, ByVal weights As Object, ByVal title As String, ByVal adjusted As Boolean)
        RunAnalysis(table, matrix, names, count, weights, title, adjusted)
    End Sub


End Module
