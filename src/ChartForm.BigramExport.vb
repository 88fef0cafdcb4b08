' Exports word-to-word transition (bigram) statistics. A modal dialog picks the output format
' through DataTools.dot, and a word range is taken either from a scalar query over the whole
' corpus or from the entry chosen in ComboBox03. Counts of consecutive pairs in Coordinates fill
' bigramCounts, and their row sums fill rowTotals. Both arrays feed two saves: first the raw
' counts as a square labelled matrix, then each row divided by its total in the chosen layout.
' Each file is built as one string in memory, and any existing file is deleted before it is
' written.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole export in one pass. A failure inside either save shows its message, and the
    ''' method then goes on to the next step rather than stopping.
    ''' </summary>
    Private Sub ExportButton_Click(ByVal e As Object, ByVal args As System.EventArgs) Handles Button23.Click

        ' Gets only 0, 1, 3 or 4 from the Select Case below, and the layout Select Case near the
        ' end matches those same values.
        Dim exportFormat As Short = 0
        Dim col As Integer
        ' The Select Case after ShowDialog reads dot, so it is cleared here so that a choice left
        ' from an earlier export is not reused.
        DataTools.dot = 0
        xy()
        My.Forms.FormatDialog.disz.Visible = True

        My.Forms.FormatDialog.qp1.Text = DataTools.Messages(1255)  '<--"Calculating number of words in the corpus..."
        My.Forms.FormatDialog.qp1.Visible = True
        My.Forms.FormatDialog.nc().Text = UCase(DataTools.Messages(443))  '"PLEASE, WAIT!"
        My.Forms.FormatDialog.nc().Visible = True
        ' ShowDialog blocks until the dialog closes, so ImportCode and dot are read only after the
        ' user has finished with it.
        My.Forms.FormatDialog.ShowDialog()

        ' An ImportCode of 3 stops the export before anything is counted or saved, and Button20 is
        ' re-enabled so the user can try again.
        If DataTools.ImportCode = 3 Then
            My.Forms.FormatDialog.Close()
            Button20.Enabled = True
            Exit Sub
        Else
            My.Forms.FormatDialog.Close()

        End If

        'creates the suffixes for the file name

        Dim extension As String
        Select Case DataTools.dot
            Case 1
                exportFormat = 0 'exports as  CSV

                extension = StringTable.bst(-1928063383)  '".csv"

            Case 2
                exportFormat = 1 'exports as  XLS for Excel
                extension = StringTable.bst(-1928063373)  '".xls"

            Case 3
                exportFormat = 3 'export as DTM for Wordstat
                extension = StringTable.bst(-1928063482)  '".TXT"


            Case 4
                exportFormat = 4 'export as DTM for SPSS Text Analysis (former Sphinx)
                extension = StringTable.bst(-1928063479)  '".TXT"


        End Select
        ' Both shared flags are reset at once, so the next click starts from a clean state.
        DataTools.ImportCode = 0
        DataTools.dot = 0
        ' Suggested name for the raw-count file. It gets a fixed prefix for the whole corpus, or
        ' the selected entry's text plus a separator otherwise.
        Dim matrixName As String = StringTable.bst(-1928063460)
        If ComboBox03.Text = StringTable.bst(-1927844832) Then '"All the words"
            matrixName = StringTable.bst(-1928063433) & matrixName
        Else
            matrixName = ComboBox03.Text & StringTable.bst(-1927842872) & matrixName
        End If

        Dim corpusHeader As String
        Dim startPosition As Integer
        If ComboBox03.Text = StringTable.bst(-1927844832) Then '"All the words"

            ' The query text carries the word count dpb four times and is stored in DataTools.doc
            ' before the call.
            corpusHeader = StringTable.bst(-1928063035) & Trim(Str(DataTools.dpb)) & _
                  StringTable.bst(-1928063104) & Trim(Str(DataTools.dpb)) & _
                   StringTable.bst(-1928063070) & Trim(Str(DataTools.dpb)) & _
                    StringTable.bst(-1928063104) & Trim(Str(DataTools.dpb)) & _
                    StringTable.bst(-1928063786)

            DataTools.doc = corpusHeader
            DataTools.doe = 0
            DataTools.ExecuteScalar(DataTools.doc, DataTools.doe)

            ' The bigram loop ends at ItemCount, so this is whatever doe holds after ExecuteScalar. doe is
            ' zeroed first so an earlier value is not carried over.
            ItemCount = DataTools.doe   'model size-----------max number of words----------------
            ' The whole corpus is scanned from the first position.
            startPosition = 1 'from this position

        Else

            ' For a selected entry, the start position and end position come from parallel arrays
            ' indexed by SelectedIndex, so those arrays must stay aligned with the combo's items.
            startPosition = SelectionIds(ComboBox03.SelectedIndex)   'from this position
            ItemCount = SelectionCounts(ComboBox03.SelectedIndex)
        End If

        'BIGRAM STATISTICS-------------------------
        Dim bigramCounts(DataTools.dpb, DataTools.dpb) As Double  'the bigram counts
        ' Both arrays have upper bound dpb, so valid word ids in Coordinates run up to dpb. Index
        ' 0 exists but no loop below reads it.
        Dim rowTotals(DataTools.dpb) As Double          'total by rows


        ' Each position i adds one to the cell for the word at i followed by the word at i+1. With
        ' Coordinates 2,5,2,5, start 1 and ItemCount 3, cell (2,5) ends at 2 and cell (5,2) at 1.
        For _currentIndex = startPosition To ItemCount 'the position in the Coordinates
            bigramCounts(Coordinates(_currentIndex), Coordinates(_currentIndex + 1)) = bigramCounts(Coordinates(_currentIndex), Coordinates(_currentIndex + 1)) + 1
        Next

        'calculates the total by rows
        For _currentIndex = 1 To DataTools.dpb 'rows
            ' rowTotals(r) counts how often word r is followed by any word, and it is the divisor
            ' for every normalized cell in row r. For row 2 in the example above, the total is 2.
            For col = 1 To DataTools.dpb 'columns
                rowTotals(_currentIndex) = rowTotals(_currentIndex) + bigramCounts(_currentIndex, col)
            Next
        Next

        ' Fixes the size of the raw-count matrix, so rows and columns use the same label order.
        Dim wordCount As Integer = DataTools.dpb

        Dim matrixDialog As New SaveFileDialog

        matrixDialog.FileName = matrixName
        matrixDialog.Filter = StringTable.bst(-1928063783)
        matrixDialog.Title = StringTable.bst(-1927826984)
        matrixDialog.InitialDirectory = DataTools.InitialDirectory
        ' The raw-count file is written only on OK with a name. Otherwise the method goes straight
        ' to the second save.
        If matrixDialog.ShowDialog() = DialogResult.OK And matrixDialog.FileName <> String.Empty Then
            Try

                Dim fileName As String
                fileName = matrixDialog.FileName

                ' The writer below opens in append mode, so without this delete the new matrix
                ' would be added after the old file's contents.
                DataTools.DeleteFileIfExists(fileName)

                Using writer As StreamWriter = New StreamWriter(matrixDialog.FileName, True)
                    Dim output As String

                    ' The header row is a leading cell followed by every label with a trailing
                    ' separator, so its cells line up with the body rows.
                    output = StringTable.bst(-1928063754)

                    For _currentIndex = 1 To wordCount
                        output = output & RowLabels(_currentIndex) & StringTable.bst(-1927825843) '  ";"
                    Next
                    output = output + StringTable.bst(-1927841309)

                    ' Each body row starts with its label and then holds that word's counts for
                    ' every following word, in the same order as the header.
                    For _currentIndex = 1 To wordCount
                        output = output & RowLabels(_currentIndex) & StringTable.bst(-1927825843)  '   ";"
                        For col = 1 To wordCount
                            output = output & Str(bigramCounts(_currentIndex, col)) & StringTable.bst(-1927825843)   '";"
                        Next
                        output = output + StringTable.bst(-1927841309)
                    Next

                    ' The whole matrix goes out in one call. It is built by string concatenation,
                    ' so time and memory grow with the square of the word count.
                    writer.WriteLine(output)

                    writer.Close()
                End Using

                ' The success message appears only after the write has finished. An exception
                ' shows its text instead.
                MessageBox.Show(DataTools.Messages(1709))
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' Re-enabled here and again at the end, so the button comes back even if the second dialog
        ' is cancelled.
        Button20.Enabled = True

        'creating the export file in the chosen format

        Dim baseName As String = UCase(DataTools.LicenseKey)

        ' The base name is the upper-cased DataTools.LicenseKey. The selected entry's text is
        ' appended between two fixed pieces when the whole corpus is not selected.
        If ComboBox03.Text <> StringTable.bst(-1927844832) Then '"All the words"

            baseName = baseName & StringTable.bst(-1927842872) & ComboBox03.Text & StringTable.bst(-1927843405)
        End If

        Dim exportName As String

        ' The extension comes from the format Select Case above.
        exportName = baseName & extension  'tries to save with the name of the corpus

        Dim exportDialog As New SaveFileDialog

        exportDialog.FileName = exportName
        ' The filter ends with the chosen extension, so the dialog lists only files of that type.
        exportDialog.Filter = StringTable.bst(-1928063750) & extension
        exportDialog.Title = StringTable.bst(-1927872988)
        exportDialog.InitialDirectory = DataTools.InitialDirectory
        If exportDialog.ShowDialog() = DialogResult.OK And exportDialog.FileName <> String.Empty Then
            Try

                Dim fileName As String
                fileName = exportDialog.FileName

                DataTools.DeleteFileIfExists(fileName)

                ' As with the first file, the delete above keeps append mode from adding to old
                ' contents.
                Using writer As StreamWriter = New StreamWriter(exportDialog.FileName, True)
                    Dim output As String
                    output = Nothing

                    ' Every layout writes the same value for a cell:
                    ' bigramCounts(r,c)/rowTotals(r), formatted and then read back with CDbl.
                    ' Counts 3 and 1 in a row give a total of 4, so the cells hold 0.75 and 0.25.
                    ' A row with a zero total writes 0 instead of dividing by zero.
                    Select Case exportFormat
                        Case 0    'a computer readable file (csv)

                            ' The header carries the word count.
                            output = StringTable.bst(-1928063851) & Str(DataTools.dpb) & StringTable.bst(-1928063846)

                            output = output & StringTable.bst(-1928063812)

                            For _currentIndex = 1 To DataTools.dpb

                                ' The last label is written without the trailing separator that
                                ' follows the others.
                                If _currentIndex < DataTools.dpb Then
                                    output = output & StringTable.bst(-1927808203) & UCase(RowLabels(_currentIndex)) & StringTable.bst(-1928063922)
                                Else
                                    output = output & StringTable.bst(-1927808203) & UCase(RowLabels(_currentIndex))
                                End If

                            Next

                            output = output & StringTable.bst(-1928063920)

                            ' Writes one line per cell: row index, column index and value. They
                            ' are separated by the leading space that Str adds before non-negative
                            ' numbers.
                            For _currentIndex = 1 To DataTools.dpb
                                For col = 1 To DataTools.dpb
                                    output = output & Str(_currentIndex)
                                    output = output & Str(col)

                                    If rowTotals(_currentIndex) > 0 Then
                                        output = output & Str(CDbl(Format(bigramCounts(_currentIndex, col) / rowTotals(_currentIndex), StringTable.bst(-1927840687)))) & StringTable.bst(-1927841309) '"General"
                                    Else
                                        output = output & Str(0) & StringTable.bst(-1927841309)
                                    End If

                                Next
                            Next

                        Case 1 'a XML file   for Excel

                            output = StringTable.bst(-1928063904)

                            output = output & StringTable.bst(-1928063874)

                            output = output + StringTable.bst(-1928063988)

                            ' Label entries use indices from 0, while RowLabels starts at 1, hence
                            ' the +1 below.
                            For _currentIndex = 0 To DataTools.dpb - 1

                                output = output + StringTable.bst(-1928063978)
                                output = output + StringTable.bst(-1928063963)

                                output = output + StringTable.bst(-1928063959) & Str(_currentIndex)

                                output = output + StringTable.bst(-1928063944) & UCase(RowLabels(_currentIndex + 1)) & StringTable.bst(-1927808203)
                                output = output + StringTable.bst(-1928063532)   '"/>"
                            Next

                            For _currentIndex = 1 To DataTools.dpb
                                For col = 1 To DataTools.dpb
                                    output = output + StringTable.bst(-1928063528)

                                    output = output + StringTable.bst(-1928063963)

                                    ' Cell positions are shifted down by one so they match the
                                    ' 0-based label indices written above.
                                    output = output + StringTable.bst(-1928063505) & Str(_currentIndex - 1)
                                    output = output + StringTable.bst(-1928063494) & Str(col - 1)
                                    If rowTotals(_currentIndex) > 0 Then
                                        output = output + StringTable.bst(-1928063605) & Str(CDbl(Format(bigramCounts(_currentIndex, col) / rowTotals(_currentIndex), StringTable.bst(-1927840687)))) '"General"
                                    Else
                                        output = output + StringTable.bst(-1928063605) & Str(0)
                                    End If
                                    output = output + StringTable.bst(-1928063578)
                                Next
                            Next

                            output = output & StringTable.bst(-1928063576)   '"</file>"

                        Case 3   'DTM for Wordstat

                            ' The header holds the word count, followed by one line per word
                            ' giving its index and upper-cased label.
                            output = StringTable.bst(-1928063566) & Str(DataTools.dpb) & StringTable.bst(-1927841309)

                            For _currentIndex = 1 To DataTools.dpb  '( rows)
                                output = output & Str(_currentIndex)
                                output = output & StringTable.bst(-1927808203) & UCase(RowLabels(_currentIndex)) & StringTable.bst(-1927841309)
                            Next

                            output = output & StringTable.bst(-1928063678)

                            For _currentIndex = 1 To DataTools.dpb '(rows)
                                For col = 1 To DataTools.dpb '(columns) 
                                    output = output & Str(_currentIndex)
                                    ' A fixed separator goes between the row and column index, and
                                    ' the value follows the column index directly.
                                    output = output & StringTable.bst(-1927846139) & Str(col)
                                    If rowTotals(_currentIndex) > 0 Then
                                        output = output & Str(CDbl(Format(bigramCounts(_currentIndex, col) / rowTotals(_currentIndex), StringTable.bst(-1927840687)))) & StringTable.bst(-1927841309)  '"General"
                                    Else
                                        output = output & Str(0) & StringTable.bst(-1927841309)
                                    End If

                                Next
                            Next

                        Case 4     'DTM file for SPSS Text Analysis (former Sphinx)

                            ' Labels are upper-cased once here, so the double loop needs dpb UCase
                            ' calls instead of two for every cell.
                            Dim upperWords(DataTools.dpb) As String

                            output = StringTable.bst(-1928063664)
                            For _currentIndex = 1 To DataTools.dpb
                                upperWords(_currentIndex) = UCase(RowLabels(_currentIndex))
                            Next

                            For _currentIndex = 1 To DataTools.dpb '(rows)
                                For col = 1 To DataTools.dpb '(columns) 
                                    ' Each cell line names both words, the preceding word then the
                                    ' following one, before the value.
                                    output = output + StringTable.bst(-1927808203) & upperWords(_currentIndex) & StringTable.bst(-1927808203)
                                    output = output + StringTable.bst(-1927808239) & upperWords(col) & StringTable.bst(-1927808203)
                                    If rowTotals(_currentIndex) > 0 Then
                                        output = output + Str(CDbl(Format(bigramCounts(_currentIndex, col) / rowTotals(_currentIndex), StringTable.bst(-1927840687)))) & StringTable.bst(-1927841309)  '"General"
                                    Else
                                        output = output + Str(0) & StringTable.bst(-1927841309)
                                    End If
                                Next
                            Next

                    End Select

                    ' All four layouts are written with this single call once the string is
                    ' complete.
                    writer.WriteLine(output)

                End Using

                MessageBox.Show(DataTools.Messages(1709))
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' Restores the button after the second save, whether it succeeded, failed or was
        ' cancelled.
        Button20.Enabled = True

    End Sub


End Class
