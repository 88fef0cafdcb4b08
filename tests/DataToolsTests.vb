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

End Class
