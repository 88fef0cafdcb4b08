' Builds a co-occurrence (adjacency) matrix and shows it in the form's grid when the diagram
' button is clicked, taking one of two paths chosen by RadioButton4. The first path checks the
' window, slice and partition combo boxes, picks a matrix kind, stores slice settings in
' DataTools.LanguageCodes, loads a ready table through LoadReportTable, then formats it, colours
' it and may pass straight on to OnCloseClicked. The second path fills a raw count matrix through
' BuildCoOccurrenceMatrix. With 300 labels or fewer it shows a labelled square table; above that
' it offers to save the nonzero cells and the labels as two tab-separated text files. Both paths
' write the row count into one of two text boxes, chosen by the matrix kind.
Partial Class MainForm6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every early return on invalid input first shows the same message and disables
    ''' _Clusters_cooccurrence_adj_matrix and _Similarity_form.
    ''' </summary>
    Private Sub HandleRunClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiagramButton.Click

        ' matrixKind starts as Nothing, and every branch that does not return sets it before it is
        ' read.
        Dim windowLength As String, sliceLength As String, partitions As String : Dim matrixKind As String = Nothing
        '----------------------------------------------------------------------------------load adjacency matrix

        If Me.GetRadioButton4.Checked = True Then

            ' In window mode only ComboBox3 is checked. ComboBox2 and ComboBox1 are still read and
            ' passed to LoadReportTable with whatever text they hold.
            If Me.GetRadioButton6.Checked = True Then
                If Me.GetComboBox3.Enabled = False Or Me.GetComboBox3.Text = String.Empty Then
                    MsgBox("No Windows length or slice length  or Number of T partitions selected..!!", MsgBoxStyle.OkOnly)
                    Me._Clusters_cooccurrence_adj_matrix.Enabled = False : Me._Similarity_form.Enabled = False
                    Exit Sub
                End If
                ' RadioButton2 selects the "odx" variant and anything else selects "drx". The kind
                ' later decides which text box receives the row count.
                If Me.GetRadioButton2.Checked = True Then matrixKind = "odx_window" Else matrixKind = "drx_window"
                ' Window mode clears slot 1, while the slice branch stores "slices" there and puts
                ' the two lengths in slots 2 and 3.
                DataTools.LanguageCodes(1) = String.Empty
            Else
                ' In slice mode all three combo boxes must be enabled and then, in the next check,
                ' non-empty. Either failure gives the same message.
                If Me.GetComboBox3.Enabled = False Or Me.GetComboBox2.Enabled = False Or Me.GetComboBox1.Enabled = False Then
                    MsgBox("No Windows length or slice length  or Number of T partitions selected..!!", MsgBoxStyle.OkOnly)
                    Me._Clusters_cooccurrence_adj_matrix.Enabled = False : Me._Similarity_form.Enabled = False
                    Exit Sub
                End If
                If Me.GetComboBox3.Text = String.Empty Or Me.GetComboBox2.Text = String.Empty Or Me.GetComboBox1.Text = String.Empty Then
                    MsgBox("No Windows length or slice length  or Number of T partitions selected..!!", MsgBoxStyle.OkOnly)
                    Me._Clusters_cooccurrence_adj_matrix.Enabled = False : Me._Similarity_form.Enabled = False
                    Exit Sub
                End If
                If Me.GetRadioButton2.Checked = True Then matrixKind = "odx_segm" Else matrixKind = "drx_segm"

                DataTools.LanguageCodes(1) = "slices"
                DataTools.LanguageCodes(2) = Me.GetComboBox3.Text : DataTools.LanguageCodes(3) = Me.GetComboBox2.Text
            End If

            ' The values are read only after validation, so in slice mode all three are known to
            ' be non-empty.
            windowLength = Me.GetComboBox3.Text : sliceLength = Me.GetComboBox2.Text : partitions = Me.GetComboBox1.Text

            Dim reportTable As DataTable = Me.LoadReportTable(windowLength, sliceLength, partitions, matrixKind)
            ' DataSource must be cleared before Rows.Clear, because clearing the rows of a
            ' data-bound DataGridView throws. The grid stays hidden until formatting and z-score
            ' colouring are done.
            Me.GetDataGridView1.DataSource = Nothing : Me.GetDataGridView1.Rows.Clear() : Me.GetDataGridView1.Visible = False
            Me.GetDataGridView1.DataSource = reportTable
            ' Column 0 holds the row labels. It is renamed, widened and frozen so it stays in view
            ' during horizontal scrolling, and the numeric columns after it are right-aligned.
            Me.GetDataGridView1.Columns(0).HeaderCell.Value = "Context_Units"
            Me.GetDataGridView1.Columns(0).Width = 250
            For v As Integer = 1 To Me.GetDataGridView1.Columns.Count - 1
                Me.GetDataGridView1.Columns(v).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            Me.GetDataGridView1.Columns(0).Frozen = True
            DataTools.ColorGridByZScore(Me.GetDataGridView1) : Me.GetDataGridView1.Visible = True : Me.GetDataGridView1.Refresh()

            ' drx kinds put the row count in TextBox2 and dashes in _Number_of_Documents; odx
            ' kinds do the reverse.
            If matrixKind = "drx_window" Or matrixKind = "drx_segm" Then
                Me.GetTextBox2.Text = Me.GetDataGridView1.Rows.Count : Me._Number_of_Documents.Text = "-----"
            Else
                Me.GetTextBox2.Text = "-----" : Me._Number_of_Documents.Text = Me.GetDataGridView1.Rows.Count
            End If

            ' With AutoAnalysis on and fewer than 25 grid columns, OnCloseClicked is called
            ' directly with a cell at (0,0). For example, 20 data columns plus the label column
            ' make 21 and trigger the call, while 24 data columns make 25 and do not.
            If DataTools.AutoAnalysis = True And Me.GetDataGridView1.Columns.Count < 25 Then
                Dim cellArgs As New DataGridViewCellEventArgs(0, 0)
                Call Me.OnCloseClicked(Me, cellArgs)
            End If

        Else

            '----------------------------------------------------------- B1, B2 Characters
            If Me.GetRadioButton6.Checked = True Then
                ' In this branch processing goes on only when all three combo boxes are disabled.
                ' If any one is enabled, the handler shows the message and returns.
                If Me.GetComboBox3.Enabled = True Or Me.GetComboBox2.Enabled = True Or Me.GetComboBox1.Enabled = True Then
                    MsgBox("No Windows length or slice length  or Number of T partitions selected..!!", MsgBoxStyle.OkOnly)
                    Me._Clusters_cooccurrence_adj_matrix.Enabled = False : Me._Similarity_form.Enabled = False
                    Exit Sub
                End If
                If Me.GetRadioButton2.Checked = True Then matrixKind = "odx_segments" Else matrixKind = "drx_segments"
                DataTools.LanguageCodes(1) = String.Empty
            Else
                ' The character-based slice mode needs ComboBox3 and ComboBox2 enabled and filled.
                ' ComboBox1 is not read anywhere on this path.
                If Me.GetComboBox3.Enabled = False Or Me.GetComboBox2.Enabled = False Then
                    MsgBox("No Windows length or slice length  or Number of T partitions selected..!!", MsgBoxStyle.OkOnly)
                    Me._Clusters_cooccurrence_adj_matrix.Enabled = False : Me._Similarity_form.Enabled = False
                    Exit Sub
                End If
                If Me.GetComboBox3.Text = String.Empty Or Me.GetComboBox2.Text = String.Empty Then
                    MsgBox("No Windows length or slice length  or Number of T partitions selected..!!", MsgBoxStyle.OkOnly)
                    Me._Clusters_cooccurrence_adj_matrix.Enabled = False : Me._Similarity_form.Enabled = False
                    Exit Sub
                End If
                If Me.GetRadioButton2.Checked = True Then matrixKind = "UNREADABLE_TEXT_2" Else matrixKind = "UNREADABLE_TEXT_3"

                DataTools.LanguageCodes(1) = "slices"
                DataTools.LanguageCodes(2) = Me.GetComboBox3.Text : DataTools.LanguageCodes(3) = Me.GetComboBox2.Text
            End If

            ' The two character settings are passed as they stand to BuildCoOccurrenceMatrix.
            Dim firstChars As String = Me.GetComboBox3.Text, secondChars As String = Me.GetComboBox2.Text

            ' PrepareTable runs before the build. The build fills matrix and wordCount, and matrix
            ' is then read with 1-based indices from 1 to wordCount.
            Dim matrix(,) As Long = Nothing, wordCount As Long : DataTools.PrepareTable("UNREADABLE_TEXT_1") : Call Me.BuildCoOccurrenceMatrix(firstChars, secondChars, matrixKind, matrix, wordCount)

            ' Up to 300 labels, the full square, at most 300 × 300 = 90,000 cells, goes into the
            ' grid; larger results go to files instead.
            If wordCount <= 300 Then

                Try

                    ' Each kind group sets its own DataTools.CurrentCommand, which GetDataTable
                    ' runs on the next line to fetch the label rows.
                    Dim labelSource As String : If matrixKind = "drx_segments" Or matrixKind = "UNREADABLE_TEXT_3" Then labelSource = "UNREADABLE_TEXT_4" : DataTools.CurrentCommand = "UNREADABLE_TEXT_5" Else labelSource = "UNREADABLE_TEXT_6" : DataTools.CurrentCommand = "UNREADABLE_TEXT_7"
                    ' A VB array bound is the upper index, so columnNames has one spare slot
                    ' beyond the label count, and that slot stays Nothing.
                    Dim labels As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand) : Dim columnNames(labels.Rows.Count) As String
                    For _rowIndex = 0 To labels.Rows.Count - 1
                        ' Columns are named by the first character of each label. A first
                        ' character already in use gets "_" appended until the name is unused,
                        ' so "apple" and "avocado" become "a" and "a_".
                        Dim columnName As String = Strings.Left(labels.Rows(_rowIndex).Item(0), 1)
                        Do While columnNames.Contains(columnName)
                            columnName = columnName + "_"
                        Loop
                        columnNames(_rowIndex) = columnName
                    Next

                    ' The table has "Context_Units" first, then one column per label in label-row
                    ' order, so table column i+1 matches label row i.
                    Dim matrixTable As New DataTable : matrixTable.Columns.Add("Context_Units")
                    For _rowIndex = 0 To labels.Rows.Count - 1
                        Dim column As New DataColumn : column.ColumnName = columnNames(_rowIndex) : matrixTable.Columns.Add(column)
                    Next

                    For _rowIndex = 0 To labels.Rows.Count - 1
                        Dim row As DataRow = matrixTable.NewRow
                        row("Context_Units") = columnNames(_rowIndex)
                        For _columnIndex = 0 To labels.Rows.Count - 1
                            ' The +1 offsets map 0-based label rows onto the 1-based matrix. Label
                            ' rows 0 and 2 read matrix(1,3), which assumes the label order matches
                            ' the build's indices.
                            row(columnNames(_columnIndex)) = matrix(_rowIndex + 1, _columnIndex + 1)
                        Next _columnIndex
                        matrixTable.Rows.Add(row)
                    Next _rowIndex

                    ' The grid is unbound before it is cleared, for the same reason as in the
                    ' first path.
                    Me.GetDataGridView1.DataSource = Nothing : Me.GetDataGridView1.Rows.Clear() : Me.GetDataGridView1.Visible = False
                    Me.GetDataGridView1.DataSource = matrixTable

                Catch ex As Exception
                    ' After an error the handler stops before the formatting below.
                    MessageBox.Show(ex.Message)
                    Exit Sub
                End Try

                ' This path aligns and freezes the columns but does not apply z-score colouring or
                ' the AutoAnalysis hand-off.
                Me.GetDataGridView1.Columns(0).Width = 250
                For v As Integer = 1 To Me.GetDataGridView1.Columns.Count - 1
                    Me.GetDataGridView1.Columns(v).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Next
                Me.GetDataGridView1.Columns(0).Frozen = True
                Me.GetDataGridView1.Visible = True : Me.GetDataGridView1.Refresh()

                ' The same text box rule as in the first path, keyed on the kinds of this path.
                If matrixKind = "drx_segments" Or matrixKind = "UNREADABLE_TEXT_3" Then
                    Me.GetTextBox2.Text = Me.GetDataGridView1.Rows.Count : Me._Number_of_Documents.Text = "-----"
                Else
                    Me.GetTextBox2.Text = "-----" : Me._Number_of_Documents.Text = Me.GetDataGridView1.Rows.Count
                End If
            Else
                ' This notice has only an OK button, so the file export below always follows it.
                MsgBox("Are you sure to continue ..?" & vbCr & vbCr _
                       & "The requested co-occurrence matrix for co-words " & "(B1 and B2 characters) is very large " & vbCr & vbCr _
                       & "You may experience some performance problem ..", MsgBoxStyle.OkOnly)

                ' Two save dialogs follow one after the other. Cancelling the first still shows
                ' the second, so labels can be saved without the raw cells.
                Dim rawDialog As New SaveFileDialog : rawDialog.FileName = "Adj_Matrix_Raw_Triplette"
                rawDialog.Filter = "Daltelix's File(.txt)|*.txt" : rawDialog.Title = "Save as"
                rawDialog.InitialDirectory = DataTools.InitialDirectory
                If rawDialog.ShowDialog = Windows.Forms.DialogResult.OK = True And rawDialog.FileName <> String.Empty Then
                    Try
                        ' The writer opens in append mode, so any existing file is deleted first;
                        ' otherwise the new triplets would be added after the old content.
                        Dim rawPath As String = rawDialog.FileName : DataTools.DeleteFileIfExists(rawPath)

                        Using rawWriter As New System.IO.StreamWriter(rawDialog.FileName, True, System.Text.Encoding.UTF8)
                            rawWriter.WriteLine("Row_Column_Value")
                            ' Only positive counts are written, one "row, column, value" line per
                            ' cell with a trailing tab. Str gives non-negative numbers a leading
                            ' space, so matrix(2,5) = 3 is written as " 2", " 5", " 3" separated
                            ' by tabs.
                            For _rowIndex = 1 To wordCount
                                For _columnIndex = 1 To wordCount
                                    Dim line As String = Nothing : If matrix(_rowIndex, _columnIndex) > 0 Then line = Str(_rowIndex) + vbTab + Str(_columnIndex) + vbTab + Str(matrix(_rowIndex, _columnIndex)) + vbTab : rawWriter.WriteLine(line)
                                Next
                            Next
                            rawWriter.Close()
                        End Using
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If

                ' The label export runs whether or not the raw export was saved or failed.
                Dim labelDialog As New SaveFileDialog : labelDialog.FileName = "Adj_Matrix_Labels_Triplette"
                labelDialog.Filter = "Daltelix's File(.txt)|*.txt" : labelDialog.Title = "Save as"
                labelDialog.InitialDirectory = DataTools.InitialDirectory
                If labelDialog.ShowDialog = Windows.Forms.DialogResult.OK = True And labelDialog.FileName <> String.Empty Then

                    Dim labelTable As String
                    ' The command text is assembled around the label table name for the chosen
                    ' kind group and run through GetDataTable.
                    If matrixKind = "drx_segments" Or matrixKind = "UNREADABLE_TEXT_3" Then
                        labelTable = "UNREADABLE_TEXT_4" : DataTools.CurrentCommand = "UNREADABLE_TEXT_8" + labelTable + "UNREADABLE_TEXT_9" + labelTable + "UNREADABLE_TEXT_10"
                    Else
                        labelTable = "UNREADABLE_TEXT_6" : DataTools.CurrentCommand = "UNREADABLE_TEXT_8" + labelTable + "UNREADABLE_TEXT_11" + labelTable + "UNREADABLE_TEXT_10"
                    End If

                    Dim labelRows As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                    Try
                        ' This is deleted first for the same append-mode reason as the raw file.
                        Dim labelPath As String = labelDialog.FileName : DataTools.DeleteFileIfExists(labelPath)

                        Using labelWriter As New System.IO.StreamWriter(labelDialog.FileName, True, System.Text.Encoding.UTF8)
                            labelWriter.WriteLine("Number_Index_File_Label_File")
                            For _rowIndex = 0 To labelRows.Rows.Count - 1
                                ' Each label line is the Str of column 0, with its leading space,
                                ' then a tab and the column 1 text, so label numbers can be
                                ' matched against the row and column indices of the raw file.
                                Dim line As String = Nothing : line = Str(labelRows.Rows(_rowIndex).Item(0)) + vbTab + labelRows.Rows(_rowIndex).Item(1)
                                labelWriter.WriteLine(line)
                            Next
                            labelWriter.Close()
                        End Using
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                End If
            End If
        End If

    End Sub

End Class
