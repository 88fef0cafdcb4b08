Imports System.Drawing
Imports System.Windows.Forms

' The database helpers of DataTools, as the forms call them, on the SQLite stand-in.
Public Class DataToolsTests
    Inherits UiTest

    <Fact>
    Public Sub SavedTableReadsBackThroughTheQueryHelpers()
        Ui.FreshDatabase()
        Dim table As New DataTable
        table.Columns.Add("WORD", GetType(String))
        table.Columns.Add("FREQ", GetType(Integer))
        table.Rows.Add("corpus", 3)
        table.Rows.Add("text", 5)

        DataTools.SaveTable(table, "words")

        Assert.True(DataTools.TableExists("words"))
        Dim back As DataTable = DataTools.GetDataTable("SELECT WORD, FREQ FROM words ORDER BY FREQ DESC")
        Assert.Equal(2, back.Rows.Count)
        Assert.Equal("text", back.Rows(0)("WORD"))
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar("SELECT SUM(FREQ) FROM words", DataTools.ScalarResult)
        Assert.Equal(8L, DataTools.ScalarResult)
        DataTools.DropTable("words")
        Assert.False(DataTools.TableExists("words"))
    End Sub

    ' The z-score colouring (DataTools.TableFiles) of a grid bound to a table with an empty (DBNull) cell:
    ' the cell counts as 0 and the other cells are coloured.
    <Fact>
    Public Sub ZScoreColouringTakesAnEmptyCellAsZero()
        Dim table As New DataTable
        table.Columns.Add("WORD", GetType(String))
        table.Columns.Add("A", GetType(Double))
        table.Columns.Add("B", GetType(Double))
        table.Rows.Add("cat", 1.0, 2.0)
        table.Rows.Add("dog", 3.0, 9.0)
        table.Rows.Add("fox", 5.0, DBNull.Value)
        Ui.Run(Sub()
                   Using f As New Form(), grid As New DataGridView()
                       grid.AllowUserToAddRows = False
                       f.Controls.Add(grid)
                       f.Show()
                       grid.DataSource = table
                       DataTools.ColorGridByZScore(grid)
                       Assert.Equal(Color.RoyalBlue, grid.Rows(1).Cells(2).Style.BackColor)
                   End Using
               End Sub)
    End Sub

End Class
