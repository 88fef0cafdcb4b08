' Writes query results to a text file with one line per run of consecutive rows that share a
' first-column value, appending each row's second-column value after a fixed prefix. ExportRecords
' loads the rows, replaces the file, writes the lines, and reports any error in a message box.
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports System.Runtime.InteropServices.Marshal

Partial Module ReportBuilder

    Public Sub ExportRecords(ByRef sl As Short)
        Cursor.Current = Cursors.WaitCursor '###############################
        Dim myRecord As DataTable
        ' When sl is 0 the first query is used, and any other value selects the second.
        If sl = 0 Then
            DataTools.CurrentCommand = StringTable.bst(-1927424153)
        Else
            DataTools.CurrentCommand = StringTable.bst(-1927424897)
        End If
        myRecord = DataTools.GetDataTable(DataTools.CurrentCommand)
        Try
            Dim pathout As String = StringTable.bst(-1927424590)

            DataTools.DeleteFileIfExists(pathout)
            Dim testo As String = String.Empty
            ' This holds the key of the group being built; because it starts at 1, a first row
            ' with another key writes an empty line first.
            Dim pre As Long = 1
            Using writer = New StreamWriter(pathout, True)
                For j As Integer = 0 To myRecord.Rows.Count - 1
                    ' Only adjacent rows merge, so one key scattered among others yields several
                    ' lines.
                    If myRecord.Rows(j).Item(0) = pre Then
                        testo += StringTable.bst(-1927846139) & myRecord.Rows(j).Item(1)

                    Else
                        testo = LTrim(testo)
                        writer.WriteLine(testo)
                        pre = myRecord.Rows(j).Item(0)
                        testo = StringTable.bst(-1927846139) & myRecord.Rows(j).Item(1)
                    End If
                    ' The last group never reaches the Else branch, so it is flushed here.
                    If j = myRecord.Rows.Count - 1 Then 'write last line the terminal sentence 
                        testo = LTrim(testo)
                        writer.WriteLine(testo)
                    End If
                Next
                writer.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try

        Cursor.Current = Cursors.Default '##############################
    End Sub

End Module
