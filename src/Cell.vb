Imports System.IO

''' <summary>
''' One node of the tree that CellGrid builds: its number, its label, its weight and the numbers of
''' its children. WriteTree writes the node and, below it, every child in the order they were
''' added, as nested {"name", "size", "children"} entries; the same text goes to the file and is appended to
''' DataTools.ExportBuffer, which the callers use as the page body after CellGrid.Save.
''' </summary>
Friend NotInheritable Class Cell

    Private ReadOnly _id As Integer
    Private ReadOnly _label As String
    Private ReadOnly _weight As Integer
    Private ReadOnly _children As New List(Of Integer)

    Sub New(ByVal id As Integer, ByVal label As String, ByVal weight As Integer)
        _id = id
        _label = label
        _weight = weight
    End Sub

    ''' <summary>
    ''' Adds cell childId below this one.
    ''' </summary>
    Sub AddChild(ByVal childId As Integer)
        _children.Add(childId)
    End Sub

    ''' <summary>
    ''' Writes this cell and its subtree. A child number with no cell in cells is skipped.
    ''' </summary>
    Sub WriteTree(ByVal writer As StreamWriter, ByVal cells() As Cell)
        Emit(writer, "{""name"":""" & Replace(Replace(_label & "", "\", "\\"), """", "\""") & """,""size"":" & _weight.ToString())
        If _children.Count > 0 Then
            Emit(writer, ",""children"":[")
            Dim first As Boolean = True
            For Each childId As Integer In _children
                If childId >= 0 AndAlso childId <= cells.GetUpperBound(0) AndAlso cells(childId) IsNot Nothing Then
                    If Not first Then Emit(writer, ",")
                    cells(childId).WriteTree(writer, cells)
                    first = False
                End If
            Next
            Emit(writer, "]")
        End If
        Emit(writer, "}")
    End Sub

    Private Shared Sub Emit(ByVal writer As StreamWriter, ByVal text As String)
        writer.Write(text)
        DataTools.ExportBuffer &= text
    End Sub

End Class
