' Exports, reloads and counts the form's item list, and starts clustering. Every query passes
' through DataTools: the command text is stored in the shared CurrentCommand field first, and
' single values are read back from the shared ScalarResult field. ExportListToFile first writes
' the list box lines to a text file. It then fills a square numeric matrix from query results and
' writes it as a labelled UTF-8 grid, choosing its queries by AnalysisMode, dpc and doz(17).
' ReloadItems drops the table that ValidateAndStart checks for and counts, reruns commands chosen
' by dst and redisplays the items, and CopyMatrix returns a transposed copy of a two-dimensional
' Double array.
Imports System.IO

Partial Friend NotInheritable Class ExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This saves the list box text and then, depending on AnalysisMode, exports a square item matrix with
    ''' labels on the first row and the first column.
    ''' </summary>
    Private Sub ExportListToFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActionButton1.Click

        ' When dst is 1 or 4 a message is shown and nothing is written at all, neither the list
        ' file nor the matrix.
        If DataTools.dst = 1 Or DataTools.dst = 4 Then
            MsgBox(StringTable.bst(-1928081801))
            Exit Sub
        End If

        Dim by As String
        Dim g As Integer
        Dim syntax As String
        ' by collects every list box item followed by the same separator string, so the last item
        ' also ends with it: three items give item0, sep, item1, sep, item2, sep.
        by = String.Empty

        ' Because the Catch is empty, an exception while reading the items ends the loop early and
        ' the text gathered so far is still saved.
        Try
            For g = 0 To ItemListBox.Items.Count - 1
                by = by & ItemListBox.Items(g).ToString & StringTable.bst(-1927841309)
            Next
        Catch ex As Exception
        End Try

        Dim saveFileDialog_041 As New SaveFileDialog
        saveFileDialog_041.Filter = StringTable.bst(-1928081884)
        saveFileDialog_041.FileName = StringTable.bst(-1927957274)
        saveFileDialog_041.InitialDirectory = DataTools.InitialDirectory
        ' Cancelling this first dialog only skips the list file; the matrix export below still
        ' runs.
        If saveFileDialog_041.ShowDialog() = DialogResult.OK Then
            Dim or_ As String = saveFileDialog_041.FileName
            ' Any existing file at the chosen path is removed before the writer creates it again.
            DataTools.DeleteFileIfExists(or_)
            Using aFileStrm As New IO.StreamWriter(saveFileDialog_041.FileName)
                aFileStrm.Write(by)
                aFileStrm.Close()
            End Using
        End If

        If DataTools.AnalysisMode = 5 Then
            Cursor.Current = Cursors.WaitCursor

            Dim cellule_ban As Boolean = False
            ' The table rebuild runs before the two queries below read from the database.
            Call ReportExporter.RebuildTreeTables(cellule_ban)

            DataTools.CurrentCommand = StringTable.bst(-1928081870)
            Dim io_table As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' vet_label and cell_plus are sized by num_items, so their indexes run from 0 to
            ' num_items. Labels fill 0 to num_items - 1, while the grid is written from rows and
            ' columns 1 to num_items, so row 0 and column 0 of cell_plus never reach the file.
            Dim num_items As Integer = io_table.Rows.Count
            Dim vet_label(num_items) As String
            Dim cell_plus(num_items, num_items) As Integer

            For _itemCount = 0 To num_items - 1
                vet_label(_itemCount) = CStr(io_table.Rows(_itemCount)(0))
            Next

            ' Each row of this result carries a row index in column 2, a column index in column 3
            ' and the value in column 4. Pairs absent from it stay 0, and an index outside 0 to
            ' num_items raises an error here, outside any Try.
            DataTools.CurrentCommand = StringTable.bst(-1928081428)
            Dim co_table As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            For _itemCount = 0 To co_table.Rows.Count - 1
                cell_plus(CInt(co_table.Rows(_itemCount)(2)), CInt(co_table.Rows(_itemCount)(3))) = CInt(co_table.Rows(_itemCount)(4))
            Next

            Dim KwicSave_ As New SaveFileDialog With {.FileName = StringTable.bst(-1927875168), .Filter = StringTable.bst(-1927827005), .Title = StringTable.bst(-1927826984), .InitialDirectory = DataTools.InitialDirectory}

            ' Cancelling or giving no name leaves the method at once, before the cleanup steps
            ' further down run.
            If KwicSave_.ShowDialog() <> DialogResult.OK Or KwicSave_.FileName = String.Empty Then
                Exit Sub
            End If

            Dim s_line As String = Nothing
            Try
                Dim saveAs_ As String = KwicSave_.FileName
                ' The writer opens in append mode, so the old file is deleted first to make the
                ' output hold only this grid.
                DataTools.DeleteFileIfExists(saveAs_)
                Using ktau As New StreamWriter(KwicSave_.FileName, True, System.Text.Encoding.UTF8)
                    s_line = String.Empty
                    ' The header row starts with the separator, leaving its first field empty
                    ' above the label column, and puts no separator after the last label.
                    s_line = StringTable.bst(-1927825843)
                    For _itemCount = 0 To num_items - 1

                        If _itemCount = num_items - 1 Then
                            s_line &= UCase(vet_label(_itemCount))
                        Else
                            s_line &= UCase(vet_label(_itemCount)) & StringTable.bst(-1927825843)
                        End If

                    Next
                    ktau.WriteLine(s_line)

                    ' Row k holds label k - 1, then cells (k, 1) to (k, num_items). With labels A,
                    ' B and C, the second row is B, sep, then cells (2,1), (2,2) and (2,3) joined
                    ' by sep. Str gives non-negative numbers a leading space, so 4 becomes " 4".
                    For _itemCount = 1 To num_items
                        s_line = String.Empty
                        s_line = UCase(vet_label(_itemCount - 1)) & StringTable.bst(-1927825843)
                        For u As Integer = 1 To num_items

                            If u = num_items Then
                                s_line &= Str(cell_plus(_itemCount, u))
                            Else
                                s_line &= Str(cell_plus(_itemCount, u)) & StringTable.bst(-1927825843)
                            End If

                        Next
                        ktau.WriteLine(s_line)
                    Next
                    ktau.Close()
                End Using
                ' Success and failure are both reported through a message box, and the cleanup
                ' below runs in either case.
                MessageBox.Show(DataTools.Messages(1709))
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' Cleanup after the grid export: a table is dropped, a command is run, another table
            ' is dropped and the wait cursor set at the start is cleared.
            syntax = StringTable.bst(-1927808295)
            DataTools.DropTable(syntax)

            DataTools.CurrentCommand = StringTable.bst(-1928082220)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            syntax = StringTable.bst(-1928082293)
            DataTools.DropTable(syntax)
            Cursor.Current = Cursors.Default

        Else

            ' The command that decides whether there is anything to export depends on dpc; a
            ' result of 0 ends the method without output.
            If DataTools.dpc >= 3 Then
                DataTools.CurrentCommand = StringTable.bst(-1928082258)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1928081944)
            End If
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

            Dim r_id As Long = DataTools.ScalarResult

            If r_id = 0 Then
                Exit Sub
            End If

            ' The same count command used by ValidateAndStart gives num, the side length of the
            ' grid. vt_z1 and matrice get indexes 0 to num, and as in the first branch only rows
            ' and columns 1 to num are written.
            DataTools.CurrentCommand = StringTable.bst(-1928082126)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            Dim num As Long = DataTools.ScalarResult
            Dim vt_z1(CInt(num)) As String

            ' With num of 2 or less no matrix is built and no save dialog appears.
            If num > 2 Then
                Dim matrice(CInt(num), CInt(num)) As Long
                If DataTools.dpc >= 3 Then

                    ' For dpc of 3 or more both working tables are dropped and rebuilt by
                    ' commands. One of two fill commands is chosen by whether a third table
                    ' exists, and the labels and cell values come from two queries.
                    syntax = StringTable.bst(-1928088865)
                    DataTools.DropTable(syntax)
                    syntax = StringTable.bst(-1928076810)
                    DataTools.DropTable(syntax)

                    DataTools.CurrentCommand = StringTable.bst(-1928080937)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.bst(-1928076960)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    syntax = StringTable.bst(-1927869289)
                    If DataTools.TableExists(syntax) Then
                        DataTools.CurrentCommand = StringTable.bst(-1928088854)
                    Else
                        DataTools.CurrentCommand = StringTable.bst(-1928088694)
                    End If
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.bst(-1928089411)
                    Dim sheet_long As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                    For _itemCount = 0 To CInt(num - 1)
                        vt_z1(_itemCount) = CStr(sheet_long.Rows(_itemCount)(0))
                    Next

                    DataTools.CurrentCommand = StringTable.bst(-1928089476)
                    ' Each row gives a matrix row index in column 0, a column index in column 1
                    ' and the value in column 2, stored as Long.
                    Dim sheet_long_pos As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                    Dim last_row As Long = sheet_long_pos.Rows.Count - 1

                    For _itemCount = 0 To CInt(last_row)
                        matrice(CInt(sheet_long_pos.Rows(_itemCount)(0)), CInt(sheet_long_pos.Rows(_itemCount)(1))) = CLng(sheet_long_pos.Rows(_itemCount)(2))
                    Next
                Else
                    ' Below 3, only the second table is dropped before the rebuild commands run.
                    syntax = StringTable.bst(-1928076810)
                    DataTools.DropTable(syntax)

                    DataTools.CurrentCommand = StringTable.bst(-1928080937)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.bst(-1928080966)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.CurrentCommand = StringTable.bst(-1928081027)
                    Dim dv_cogency As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                    For _itemCount = 0 To CInt(num - 1)
                        vt_z1(_itemCount) = CStr(dv_cogency.Rows(_itemCount)(0))
                    Next

                    ' doz(17) equal to 12 selects a result with explicit indexes. Any other value
                    ' reads a wide table whose row r fills matrix row r + 1 and whose column c
                    ' fills matrix column c, for c from 1, so its column 0 is skipped; wide row 0,
                    ' column 2 goes to matrice(1, 2).
                    If DataTools.doz(17) = 12 Then
                        DataTools.CurrentCommand = StringTable.bst(-1928081094)
                        Dim dv_cogency_pos As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                        For _itemCount = 0 To dv_cogency_pos.Rows.Count - 1
                            matrice(CInt(dv_cogency_pos.Rows(_itemCount)(0)), CInt(dv_cogency_pos.Rows(_itemCount)(1))) = CLng(dv_cogency_pos.Rows(_itemCount)(2))
                        Next
                    Else
                        DataTools.CurrentCommand = StringTable.bst(-1927825647)
                        Dim wide_table As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                        For _itemCount = 0 To wide_table.Rows.Count - 1
                            For col As Integer = 1 To wide_table.Columns.Count - 1
                                matrice(_itemCount + 1, col) = CLng(wide_table.Rows(_itemCount)(col))
                            Next
                        Next
                    End If
                End If

                ' The save dialog and grid writing match the first branch, using vt_z1 and matrice
                ' with num as the side length.
                Dim KwicSave_ As New SaveFileDialog With {.FileName = StringTable.bst(-1927875168), .Filter = StringTable.bst(-1927827005), .Title = StringTable.bst(-1927826984), .InitialDirectory = DataTools.InitialDirectory}

                If KwicSave_.ShowDialog() <> DialogResult.OK Or KwicSave_.FileName = String.Empty Then
                    Exit Sub
                End If

                Dim s_line As String = Nothing
                Try
                    Dim saveAs_ As String = KwicSave_.FileName
                    DataTools.DeleteFileIfExists(saveAs_)
                    Using ktau As New StreamWriter(KwicSave_.FileName, True, System.Text.Encoding.UTF8)
                        s_line = String.Empty
                        s_line = StringTable.bst(-1927825843)
                        For _itemCount = 0 To CInt(num - 1)
                            If _itemCount = num - 1 Then
                                s_line &= UCase(vt_z1(_itemCount))
                            Else
                                s_line &= UCase(vt_z1(_itemCount)) & StringTable.bst(-1927825843)
                            End If
                        Next
                        ktau.WriteLine(s_line)
                        For _itemCount = 1 To CInt(num)
                            s_line = String.Empty
                            s_line = UCase(vt_z1(_itemCount - 1)) & StringTable.bst(-1927825843)
                            For u As Long = 1 To num

                                If u = num Then
                                    s_line &= Str(matrice(_itemCount, CInt(u)))
                                Else
                                    s_line &= Str(matrice(_itemCount, CInt(u))) & StringTable.bst(-1927825843)
                                End If
                            Next
                            ktau.WriteLine(s_line)
                        Next
                        ktau.Close()
                    End Using
                    MessageBox.Show(DataTools.Messages(1709))
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                ' Both working tables are dropped once writing finishes or fails; cancelling the
                ' dialog above skips this.
                syntax = StringTable.bst(-1928088865)
                DataTools.DropTable(syntax)
                syntax = StringTable.bst(-1928076810)
                DataTools.DropTable(syntax)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the list box, drops the table ValidateAndStart counts, and runs commands chosen by
    ''' dst and dpc. It then calls ShowItemTable and checks every row of ResultsListView.
    ''' </summary>
    Private Sub ReloadItems(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActionButton2.Click

        If DataTools.AnalysisMode = 5 Then
            ReportExporter.edq()
        End If

        Dim syntax As String = StringTable.bst(-1927850051)
        DataTools.DropTable(syntax)

        ItemListBox.Items.Clear()
        ItemListBox.Refresh()

        If DataTools.dst = 0 Then
            If DataTools.dpc >= 3 Then
                ' When LanguageCodes(20) is not empty it is placed between two fixed pieces of
                ' command text; otherwise a command without it is used.
                If DataTools.LanguageCodes(20) <> String.Empty Then
                    DataTools.CurrentCommand = StringTable.bst(-1928089146) & DataTools.LanguageCodes(20) & StringTable.bst(-1928079238)
                Else
                    DataTools.CurrentCommand = StringTable.bst(-1928089246)
                End If
            Else
                DataTools.CurrentCommand = StringTable.bst(-1928087860)
            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        ElseIf DataTools.dst = 8 Then
            ReportExporter.edr()
            DataTools.CurrentCommand = StringTable.bst(-1928087925)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Else
            ReportExporter.eds()
            If DataTools.dst = 1 Then
                DataTools.CurrentCommand = StringTable.bst(-1928087925)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1928088045)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If
        End If

        ShowItemTable()
        ' ErrorCode stays 11 only while the rows are checked and the status text is built, then
        ' returns to 0.
        DataTools.ErrorCode = 11

        For _itemCount = 0 To ResultsListView.Items.Count - 1
            ResultsListView.Items(_itemCount).Checked = True
        Next

        ZoomTrackBar.Value = 10
        ' After the loop _itemCount equals the number of list view rows, so the status text shows
        ' that count. It is 0 for an empty list, since the loop still assigns its start value.
        StatusLabel.Text = StringTable.bst(-1927850543) & Str(_itemCount) & StringTable.bst(-1927850533)
        DataTools.ErrorCode = 0
    End Sub

    ''' <summary>
    ''' ErrorCode is cleared when the form is shown.
    ''' </summary>
    Private Sub ResetMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        DataTools.ErrorCode = 0
    End Sub

    ' The gallery's fifth picture: this check sets 5 where ExportForm.Clustering's checks set their export kind; a choice.
    Private Sub ValidateAndStart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imageBox5.Click

        ' Mode 3 with a nonzero SelectedCriterion is refused before any count is taken.
        If DataTools.AnalysisMode = 3 And DataTools.SelectedCriterion <> 0 Then
            MsgBox(StringTable.bst(-1928087655))
            Exit Sub
        End If

        Dim syntax As String = StringTable.bst(-1927850051)
        ' If the table is absent the count is taken as 0, which leads to the under-20 message.
        If DataTools.TableExists(syntax) Then
            DataTools.CurrentCommand = StringTable.bst(-1928082126)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        Else
            DataTools.ScalarResult = 0
        End If

        ' Clustering starts only for 20 to 100 items inclusive, and ClusterSource is set before it runs.
        If DataTools.ScalarResult < 20 Then
            MsgBox(StringTable.bst(-1928087727))
        ElseIf DataTools.ScalarResult > 100 Then
            MsgBox(StringTable.bst(-1928087699))
        Else
            DataTools.ClusterSource = 5
            RunClusteringAndExport()
        End If
    End Sub

    ''' <summary>
    ''' Returns upper bounds, not lengths: a 3 by 4 array gives 2 and 3.
    ''' </summary>
    Private Shared Sub GetArrayBounds(ByVal matrix(,) As Double, ByRef rowBound As Integer, ByRef colBound As Integer)
        rowBound = matrix.GetUpperBound(0)
        colBound = matrix.GetUpperBound(1)
    End Sub

    ''' <summary>
    ''' Returns a new array with the two dimensions swapped, and the input is left unchanged. A 2 by
    ''' 3 input gives a 3 by 2 result with result(j, i) = matrix(i, j).
    ''' </summary>
    Public Shared Function CopyMatrix(ByVal matrix(,) As Double) As Double(,)
        Dim colBound As Integer = 0, rowBound As Integer = 0
        Try
            ' If reading the bounds fails, a message is shown and both bounds stay 0, which sizes
            ' the result as 1 by 1.
            GetArrayBounds(matrix, rowBound, colBound)
        Catch ex As Exception
            MsgBox(StringTable.bst(-1928087686))
        End Try

        Dim i, j As Integer
        ' result is declared with colBound as its first upper bound and rowBound as its second,
        ' the reverse of matrix.
        Dim result(colBound, rowBound) As Double
        i = 0
        While i <= rowBound
            j = 0
            While j <= colBound
                result(j, i) = matrix(i, j)
                j += 1
            End While
            i += 1
        End While

        Return result
    End Function

End Class
