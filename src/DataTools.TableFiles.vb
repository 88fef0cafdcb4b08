' Helpers in the DataTools module for reading tabular text files into DataTables and writing
' tables out again as JSON, an HTML page or a stored table, plus routines for detecting encodings,
' rescaling arrays and colouring a grid. ReadDelimitedFile and ReadFixedWidthFile each build a
' DataTable from one reader and close it in a Finally block. ExportTableToPage fills the shared
' ExportBuffer field and empties it once the page text holds it, and its save dialog starts in the
' shared InitialDirectory field. ReadDelimitedFile reads the module-level ImportCode flag and
' resets it, so that flag changes only the next import.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports System.Math
Imports System.Globalization
Imports System.Text
Imports System.Management
Imports System.Drawing.Drawing2D
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Web.Script.Serialization
Imports System.Web.UI.WebControls
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.CompilerServices

Partial Module DataTools
    ''' <summary>
    ''' Shared text accumulator for ExportTableToPage. It holds the per-row entries while a page is
    ''' built and is set back to an empty string afterwards.
    ''' </summary>
    Public ExportBuffer As String
    ''' <summary>
    ''' Starting folder for the save dialog in ExportTableToPage. It is read there and not assigned
    ''' anywhere in this module.
    ''' </summary>
    Public InitialDirectory As String

    ''' <summary>
    ''' Checks the file's first bytes against known byte-order marks in a fixed order and falls back
    ''' to Encoding.Default when none matches.
    ''' </summary>
    Function DetectFileEncoding(fileName As String) As Text.Encoding
        Dim result As Text.Encoding = Text.Encoding.Default
        Dim isUtf8 As Integer
        ' The file is opened read-only and closed straight after five bytes are read. With a
        ' shorter file the unread slots of bom stay zero.
        Dim stream As FileStream = New FileStream(fileName, FileMode.Open, FileAccess.Read)
        Dim bom() As Byte = New Byte(4) {}
        stream.Read(bom, 0, 5)
        stream.Close()
        ' The flags are Integers used as conditions, where 1 counts as True and 0 as False.
        If (bom(0) = &HEF AndAlso bom(1) = &HBB AndAlso bom(2) = &HBF) Then
            isUtf8 = 1
        Else
            isUtf8 = 0
        End If
        If (isUtf8) Then
            result = Text.Encoding.UTF8
        Else
            Dim isUnicode As Integer
            ' FF FE is tested here, before the four-byte UTF-32 test. A file starting FF FE 00 00
            ' is therefore reported as Unicode (UTF-16 little-endian).
            If (bom(0) = &HFF AndAlso bom(1) = &HFE) Then
                isUnicode = 1
            Else
                isUnicode = 0
            End If
            If (isUnicode) Then
                result = Text.Encoding.Unicode
            Else
                Dim isUtf32 As Integer
                ' 00 00 FE FF is the big-endian UTF-32 mark, matching the True bigEndian argument
                ' of the UTF32Encoding built below.
                If (bom(0) = 0 AndAlso bom(1) = 0 AndAlso bom(2) = &HFE AndAlso bom(3) = &HFF) Then
                    isUtf32 = 1
                Else
                    isUtf32 = 0
                End If
                If (isUtf32) Then
                    result = New UTF32Encoding(True, True)
                Else
                    Dim isUtf7 As Integer
                    If (bom(0) = &H2B AndAlso bom(1) = &H2F AndAlso bom(2) = &H76) Then
                        isUtf7 = 1
                    Else
                        isUtf7 = 0
                    End If
                    If (isUtf7) Then
                        result = Text.Encoding.UTF7
                    Else
                        Dim isBigEndian As Integer
                        If (bom(0) = &HFE AndAlso bom(1) = &HFF) Then
                            isBigEndian = 1
                        Else
                            isBigEndian = 0
                        End If
                        If (isBigEndian) Then
                            ' Code page 1201 is UTF-16 big-endian, chosen for a leading FE FF.
                            result = Text.Encoding.GetEncoding(1201)
                        Else
                            Dim isLittleEndian As Integer
                            If (bom(0) = &HFF AndAlso bom(1) = &HFE) Then
                                isLittleEndian = 1
                            Else
                                isLittleEndian = 0
                            End If
                            If (isLittleEndian) Then
                                result = Text.Encoding.GetEncoding(1200)
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns the first encoding, in the order Encoding.GetEncodings lists them, whose non-empty
    ''' preamble equals the start of data. It returns Nothing when no preamble matches.
    ''' </summary>
    Function GetEncodingFromPreamble(data As Byte()) As Text.Encoding
        Dim result As Encoding = Nothing
        For Each ei As EncodingInfo In Encoding.GetEncodings()
            Dim candidate As Encoding = ei.GetEncoding()
            Dim preamble As Byte() = candidate.GetPreamble()
            Dim found As Boolean = True
            ' An encoding with no preamble, or with one longer than data, is never chosen. This
            ' also keeps the index inside data.
            If preamble.Length > 0 And preamble.Length <= data.Length Then
                For index As Integer = 0 To preamble.Length - 1
                    If preamble(index) <> data(index) Then
                        found = False
                        Exit For
                    End If
                Next
            Else
                found = False
            End If
            If found Then
                result = candidate
                Exit For
            End If
        Next
        Return result
    End Function
    ''' <summary>
    ''' Moves the main form's gauge on by 10 per call. At 100 it wraps back to 10, so calls go 80,
    ''' 90, 100, 10, 20 and so on.
    ''' </summary>
    Public Sub AdvanceProgressBar()
        If My.Forms.MainForm8.ProgressGauge.Value < 100 Then
            My.Forms.MainForm8.ProgressGauge.Value += 10
        Else
            My.Forms.MainForm8.ProgressGauge.Value = 10
        End If
        My.Forms.MainForm8.ProgressGauge.Refresh()
    End Sub
    ''' <summary>
    ''' Min-max rescales values(0) to values(count-1) in place onto the range lowerBound to
    ''' upperBound. For example {2, 4, 6} with lower 0 and upper 1 gives factor 1/4 and results 0,
    ''' 0.5 and 1.
    ''' </summary>
    Public Sub RescaleZeroBased(ByRef count As Integer, ByRef upperBound As Double, ByRef lowerBound As Double, ByRef values() As Double)

        ' The first comparison replaces these initial extremes of plus and minus 999999.
        Dim uppone As Double = -999999
        Dim lowone As Double = 999999
        Dim k As Integer
        For k = 0 To count - 1
            If values(k) > uppone Then uppone = values(k)
            If values(k) < lowone Then lowone = values(k)
        Next k

        ' When all the values are equal the divisor is zero. Each result is then 0 times an
        ' infinite or NaN factor, which is NaN.
        Dim factor As Double = (upperBound - lowerBound) /
            (uppone - lowone)
        Dim i As Integer

        For i = 0 To count - 1
            values(i) = lowerBound + (values(i) - lowone) * factor
        Next i
    End Sub
    ''' <summary>
    ''' Same rescaling as RescaleZeroBased but over indices 1 to count, so values(0) is neither read
    ''' nor changed.
    ''' </summary>
    Public Sub RescaleOneBased(ByRef count As Integer, ByRef upperBound As Double, ByRef lowerBound As Double, ByRef values() As Double)

        '' ''if 'count' is the number of variables (inside an array which runs from 1 to n)
        Dim uppone As Double = -999999
        Dim lowone As Double = 999999
        Dim k As Integer
        For k = 1 To count
            If values(k) > uppone Then uppone = values(k)
            If values(k) < lowone Then lowone = values(k)
        Next k

        Dim factor As Double = (upperBound - lowerBound) /
            (uppone - lowone)
        Dim i As Integer

        For i = 1 To count
            values(i) = lowerBound + (values(i) - lowone) * factor
        Next i
    End Sub
    ''' <summary>
    ''' Colours the numeric cells of columns 1 onward by their z-score. A first pass turns every
    ''' cell into a value, a z-score and one of seven bands, and a second pass over the same cells
    ''' in the same order applies a colour per band.
    ''' </summary>
    Public Sub ColorGridByZScore(ByRef grid As DataGridView)

        ' Row 1, column 1 is inspected, so the grid must have at least two rows and two columns.
        ' If that cell's text contains either table string, the grid is left unchanged.
        If grid.Rows(1).Cells(1).Value.ToString.Contains(StringTable.GetString(-1927843413)) Then Exit Sub
        If grid.Rows(1).Cells(1).Value.ToString.Contains(StringTable.GetString(-1927843405)) Then Exit Sub
        Dim TheGrid As DataGridView = grid
        Dim ObsNumber As Integer = TheGrid.RowCount
        Dim VarNumber As Integer = TheGrid.ColumnCount - 1
        Dim media As Double = 0
        Dim i As Integer
        Dim sottoV As Integer

        ' Column 0 is skipped. x is filled row by row across columns 1 to VarNumber, and the
        ' counter c ends as the number of cells.
        Dim x(ObsNumber * VarNumber) As Double
        Dim c As Integer = 0

        For sottoV = 0 To ObsNumber - 1
            For i = 1 To VarNumber
                ' Empty and negative cells count as 0, so they still take part in the mean and the
                ' deviation.
                If IsDBNull(TheGrid.Rows(sottoV).Cells(i).Value) OrElse TheGrid.Rows(sottoV).Cells(i).Value < 0 Then
                    x(c) = 0
                Else
                    x(c) = TheGrid.Rows(sottoV).Cells(i).Value
                End If
                media += x(c)
                c += 1
            Next
        Next


        Dim START As Double
        Dim TheMean As Double = media / c
        ' Then mean, max y min are calculated

        START = c

        Dim xROF(START) As Double

        Dim YYY As Double = START

        Dim beta As Double = 0

        For i = 0 To START - 1
            beta += (x(i) - TheMean) ^
          2
        Next i

        ' Dividing by the count rather than count-1 gives the population standard deviation.
        beta = beta / YYY
        beta = Sqrt(beta)

        For i = 0 To START - 1
            xROF(i) = (x(i) - TheMean) / beta
        Next

        Dim MAXX As Double = -999999
        Dim MINN As Double = 999999
        For i = 0 To START - 1
            If xROF(i) > MAXX Then MAXX = xROF(i)
            If xROF(i) < MINN Then MINN = xROF(i)
        Next i
        Dim NUM_CENTRI As Double
        Dim DELTA_CENTRO As Double

        ' Z-scores have mean 0, so MINN is at most 0 and MAXX is at least 0. The sum of their
        ' absolute values is therefore MAXX-MINN, and each of the seven bands gets a seventh of
        ' that span.
        NUM_CENTRI = Abs(MINN) + Abs(MAXX)
        Const nbColors As Short = 7
        DELTA_CENTRO = NUM_CENTRI / nbColors

        ' Index 0 is unused. DA(k) is MINN+(k-1)*delta, the lower edge of band k, and CENTRO(k) is
        ' its upper edge MINN+k*delta. CENTRO(7) is set to MAXX exactly.
        Dim CENTRO(nbColors) As Double
        Dim DA(nbColors) As Double
        DA(1) = MINN
        CENTRO(1) = MINN + DELTA_CENTRO
        DA(2) = DA(1) + DELTA_CENTRO
        CENTRO(2) = CENTRO(1) + DELTA_CENTRO
        DA(3) = DA(2) + DELTA_CENTRO
        CENTRO(3) = CENTRO(2) + DELTA_CENTRO
        DA(4) = DA(3) + DELTA_CENTRO
        CENTRO(4) = CENTRO(3) + DELTA_CENTRO
        DA(5) = DA(4) + DELTA_CENTRO
        CENTRO(5) = CENTRO(4) + DELTA_CENTRO
        DA(6) = DA(5) + DELTA_CENTRO
        CENTRO(6) = CENTRO(5) + DELTA_CENTRO
        DA(7) = DA(6) + DELTA_CENTRO
        CENTRO(7) = MAXX

        Dim CLASSE(START) As Integer

        ' The bands are tested from 7 down to 1, so a value on a shared edge ends in the lower
        ' band. With MINN -1 and MAXX 2.5 (delta 0.5), z = 0 first matches band 3 and is then
        ' overwritten by band 2.
        For j As Integer = 0 To START - 1
            If xROF(j) <= MAXX And xROF(j) >= DA(7) Then
                CLASSE(j) = 7

            End If
            If xROF(j) <= CENTRO(6) And xROF(j) >= DA(6) Then
                CLASSE(j) = 6
            End If
            If xROF(j) <= CENTRO(5) And xROF(j) >= DA(5) Then
                CLASSE(j) = 5
            End If
            If xROF(j) <= CENTRO(4) And xROF(j) >= DA(4) Then
                CLASSE(j) = 4
            End If
            If xROF(j) <= CENTRO(3) And xROF(j) >= DA(3) Then
                CLASSE(j) = 3
            End If
            If xROF(j) <= CENTRO(2) And xROF(j) >= DA(2) Then
                CLASSE(j) = 2
            End If
            If xROF(j) <= CENTRO(1) And xROF(j) >= DA(1) Then
                CLASSE(j) = 1
            End If
        Next j
        c = 0
        ' c restarts at 0 and walks the cells in the same row-then-column order as the first pass,
        ' so CLASSE(c) belongs to the current cell.
        For sottoV = 0 To ObsNumber - 1
            For i = 1 To VarNumber
                ' Only positive cells in bands 2 to 7 are recoloured. Band 1 cells and zero,
                ' negative or empty cells keep their current BackColor.
                If Not IsDBNull(TheGrid.Rows(sottoV).Cells(i).Value) AndAlso TheGrid.Rows(sottoV).Cells(i).Value > 0 Then
                    If CLASSE(c) = 7 Then
                        TheGrid.Rows(sottoV).Cells(i).Style.BackColor = Color.RoyalBlue
                    ElseIf CLASSE(c) = 6 Then
                        TheGrid.Rows(sottoV).Cells(i).Style.BackColor = Color.DodgerBlue
                    ElseIf CLASSE(c) = 5 Then
                        TheGrid.Rows(sottoV).Cells(i).Style.BackColor = Color.DeepSkyBlue
                    ElseIf CLASSE(c) = 4 Then
                        TheGrid.Rows(sottoV).Cells(i).Style.BackColor = Color.LightSkyBlue
                    ElseIf CLASSE(c) = 3 Then
                        TheGrid.Rows(sottoV).Cells(i).Style.BackColor = Color.PaleTurquoise
                    ElseIf CLASSE(c) = 2 Then
                        TheGrid.Rows(sottoV).Cells(i).Style.BackColor = Color.FromArgb(217, 247, 247)

                    End If
                End If
                c += 1
            Next
        Next


    End Sub
    Function ReadRichTextContent(box As RichTextBox) As String

    End Function
    ''' <summary>
    ''' Builds a one-row table with one auto-named column per value. LoadDataRow with True leaves
    ''' the row in the Unchanged state.
    ''' </summary>
    Function CreateDataTableFromRow(values As Object()) As DataTable
        Dim result As DataTable = New DataTable()
        For Each value As Object In values
            result.Columns.Add()
        Next
        result.LoadDataRow(values, True)
        Return result
    End Function
    ''' <summary>
    ''' Serialises the table as a JSON array of objects, one object per row in row order, keyed by
    ''' trimmed column names. Columns "A " and "B" with row (1, "x") give [{"A":1,"B":"x"}].
    ''' </summary>
    Function DataTableToJson(table As DataTable) As String
        Dim serializer As JavaScriptSerializer = New JavaScriptSerializer()
        Dim rows As List(Of Dictionary(Of String, Object)) = New List(Of Dictionary(Of String, Object))()
        Dim rowValues As Dictionary(Of String, Object) = Nothing
        Dim dr As DataRow
        For Each dr In table.Rows
            rowValues = New Dictionary(Of String, Object)()
            Dim col As DataColumn
            For Each col In table.Columns
                ' Names that trim to the same key make Dictionary.Add throw ArgumentException.
                rowValues.Add(col.ColumnName.Trim(), dr(col))
            Next
            rows.Add(rowValues)
        Next
        Return serializer.Serialize(rows)
    End Function
    ''' <summary>
    ''' Reads a header line, creates one column per header, then turns each later line into a row.
    ''' The reader is closed in Finally whether or not reading succeeds.
    ''' </summary>
    Function ReadDelimitedFile(fileName As String, delimiter As String) As DataTable
        Dim result As DataTable
        Dim i As Integer = 0
        Dim reader As System.IO.StreamReader = New System.IO.StreamReader(fileName)
        Try
        Dim separator As String = Nothing
        Dim headers As String() = Nothing

        ' separator is the delimiter followed by a table string. It is used only to split the
        ' header line.
        separator = delimiter & StringTable.GetString(-1928329602)

        ' When ImportCode is 2032 the header line is read through a second reader. The main reader
        ' keeps its position, so the first line is also loaded as data, and the headers get
        ' generated names.
        If ImportCode = 2032 Then

            Dim headerReader As System.IO.StreamReader = New System.IO.StreamReader(fileName)
            If delimiter = StringTable.GetString(-1927899623) Then
                Dim rd1 As String
                rd1 = headerReader.ReadLine
                headers = rd1.Split(Chr(9))
            Else
                Dim rd2 As String
                rd2 = headerReader.ReadLine
                headers = rd2.Split(separator)
            End If

            headerReader.Close()

            For Each header As String In headers
                ' Only non-empty header entries are renamed to the prefix plus their index. Empty
                ' entries stay empty, and Columns.Add then gives them a default name.
                If Not headers(i) = System.String.Empty Then
                    headers(i) = StringTable.GetString(-1928329722) + Trim(Str(i))
                End If
                i += 1

            Next header

            ' Resetting the flag limits the generated-header mode to this one import.
            ImportCode = 0

        Else
            If delimiter = StringTable.GetString(-1927899623) Then
                Dim rd1 As String
                rd1 = reader.ReadLine
                headers = rd1.Split(Chr(9))
            Else
                Dim rd2 As String
                rd2 = reader.ReadLine
                headers = rd2.Split(separator)
            End If
        End If

        Dim headerIndex As Integer = 0
        While headerIndex < headers.Length
            If Left(headers(headerIndex), 1) = StringTable.GetString(-1927808203) Then headers(headerIndex) = headers(headerIndex).Replace(StringTable.GetString(-1927808203), String.Empty)
            ' The only lasting effect of this line is headerIndex += 1. The Math.Max result is
            ' discarded.
            Math.Max(Threading.Interlocked.Increment(headerIndex), headerIndex - 1)
        End While

        Dim dt As New DataTable()
        i = 0
        For Each st As String In headers
            dt.Columns.Add(st)
        Next st

        While Not reader.EndOfStream
            Dim row() As String = Nothing


            If Not delimiter = StringTable.GetString(-1927899623) Then
                ' Data lines are split with a regular expression, the delimiter followed by a
                ' table suffix, rather than with the header separator.
                row = Regex.Split(reader.ReadLine, delimiter & StringTable.GetString(-1928329717))
            Else
                row = Regex.Split(reader.ReadLine, StringTable.GetString(-1928329675))
            End If


            Dim fieldIndex As Integer = 0
            While fieldIndex < row.Length
                ' When a field begins with the table string, every occurrence of that string in
                ' the field is removed.
                If Left(row(fieldIndex), 1) = StringTable.GetString(-1927808203) Then row(fieldIndex) = row(fieldIndex).Replace(StringTable.GetString(-1927808203), String.Empty)
                Math.Max(Threading.Interlocked.Increment(fieldIndex), fieldIndex - 1)
            End While


            Dim dr As DataRow = dt.NewRow()

            Dim k As Integer = 0
            ' Exactly one field is copied per header. A line with fewer fields than headers throws
            ' IndexOutOfRangeException, and extra fields are dropped.
            While k < headers.Length
                dr(k) = row(k)
                Math.Max(Threading.Interlocked.Increment(k), k - 1)
            End While

            dt.Rows.Add(dr)
        End While
        result = dt
        Finally
            reader.Close()
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Loads a file into 21 columns: a text column 0 named from the string table and columns 1 to
    ''' 20, all typed with the same Type.GetType call.
    ''' </summary>
    Public Function ReadFixedWidthFile(fileName As String) As DataTable
        Dim i As Integer = 20

        Dim reader As System.IO.StreamReader = New System.IO.StreamReader(fileName)
        Try
        Dim line As String = Nothing
        Dim headers As String() = Nothing

        headers = New String(i) {}

        headers(0) = StringTable.GetString(-1927864142)

        For n As Integer = 1 To i
            headers(n) = StringTable.GetString(-1928329264) + Trim(Str(n))
        Next

        Dim dt As New DataTable()
        i = 0
        Dim st As String
        For Each st In headers
            If i = 0 Then
                dt.Columns.Add(st)
                i += 1
            Else
                dt.Columns.Add(st, Type.GetType(StringTable.GetString(-1927815541)))
            End If
        Next st

        ' The first two lines are skipped before data rows begin.
        reader.ReadLine()
        reader.ReadLine()

        While Not reader.EndOfStream
            Dim row() As String = Nothing

            row = Regex.Split(reader.ReadLine, StringTable.GetString(-1927846139))
            Dim dr As DataRow = dt.NewRow()

            Dim k As Integer = 0
            While k < headers.Length
                If k = 0 Then
                    dr(k) = row(k)
                Else
                    row(k) = Replace(row(k), StringTable.GetString(-1927843405), StringTable.GetString(-1927843405))
                    ' Parsing with the invariant culture means "." is the decimal mark whatever
                    ' the user's locale. A field that does not parse throws FormatException, which
                    ' the Finally lets through after closing the reader.
                    dr(k) = Double.Parse(row(k), CultureInfo.InvariantCulture)
                End If
                Math.Max(Threading.Interlocked.Increment(k), k - 1)
            End While

            dt.Rows.Add(dr)
        End While

        Return dt
        Finally
            reader.Close()
        End Try
    End Function
    ' Two things stood under the name ExportTableToFile. Its callers (about a hundred) store a
    ' DataTable as the database table title and then query it, so under that name the table is
    ' stored (SaveTable). The page writer below, columns 0 and 1 as an HTML page through a save
    ' dialog, is ExportTableToPage.
    Public Sub ExportTableToFile(ByRef table As DataTable, ByRef title As String)
        SaveTable(table, title)
    End Sub

    ''' <summary>
    ''' Writes columns 0 and 1 of the table as a page made of table strings, the ChartHeader and
    ''' ChartFooter resources and one entry per row. The file is then opened with its associated
    ''' program.
    ''' </summary>
    Public Sub ExportTableToPage(ByRef table As DataTable, ByRef title As String)
        Dim i As Integer

        Dim initfile As String = Trim(title) & StringTable.GetString(-1928329253)
        Dim footer As String
        Dim header As String
        Dim SS As String
        Dim sfd As SaveFileDialog = New SaveFileDialog()
        sfd.FileName = initfile
        sfd.Filter = StringTable.GetString(-1928329230)
        sfd.Title = StringTable.GetString(-1927872988)

        sfd.InitialDirectory = InitialDirectory

        ' Cancelling or leaving the name empty restores the default cursor and returns without
        ' writing.
        If sfd.ShowDialog() <> Windows.Forms.DialogResult.OK Or sfd.FileName = System.String.Empty Then
            Windows.Forms.Cursor.Current = Cursors.Default : Exit Sub
        Else
            SS = Nothing
            ' The page text embeds a path under the common application-data folder.
            Dim FileTRS As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetString(-1927874420)

            SS = StringTable.GetString(-1927874398)
            SS += StringTable.GetString(-1928329333)
            SS += StringTable.GetString(-1928329318)

            SS += StringTable.GetString(-1927874376)
            SS &= StringTable.GetString(-1927874465) & FileTRS & StringTable.GetString(-1927874443)

            SS += StringTable.GetString(-1927874553)

            SS += StringTable.GetString(-1928329404)
            SS += StringTable.GetString(-1928329384)
            SS += StringTable.GetString(-1928092546)
            header = My.Resources.ChartHeader
            SS &= StringTable.GetString(-1927841309) & header & StringTable.GetString(-1927841309)
            ExportBuffer = StringTable.GetString(-1928329435)


            ' Every row except the last gets one closing string, and the last row is added after
            ' the loop with a different one. After the loop i is Rows.Count-1, except for a
            ' one-row table where it stays 0.
            For i = 0 To table.Rows.Count - 2
                ' Column 1 goes through Str, which always uses "." and puts a space before
                ' non-negative numbers, so 5 becomes " 5".
                ExportBuffer += StringTable.GetString(-1928329424) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {table.Rows(i)(0)}, Nothing, Nothing, Nothing) & Chr(34) & StringTable.GetString(-1927872955) & Str(table.Rows(i)(1)) & StringTable.GetString(-1927872777) & StringTable.GetString(-1927841309)
            Next i
            ' Rows(i) is read here outside the Try, so the table needs at least one row.
            ExportBuffer += StringTable.GetString(-1928329424) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {table.Rows(i)(0)}, Nothing, Nothing, Nothing) & Chr(34) & StringTable.GetString(-1927872955) & Str(table.Rows(i)(1)) & StringTable.GetString(-1928330041) & StringTable.GetString(-1927841309)
            SS += ExportBuffer
            ExportBuffer = String.Empty

            footer = My.Resources.ChartFooter
            SS += StringTable.GetString(-1927841309) & footer


            Try
                ' PrepareOutputFile is called before the writer opens the chosen file in append
                ' mode (True).
                PrepareOutputFile(sfd.FileName)
                Using sw As System.IO.StreamWriter = New _
                System.IO.StreamWriter(sfd.FileName, True)
                    sw.WriteLine(SS)
                    sw.Close()
                    Windows.Forms.Cursor.Current = Cursors.Default
                    ' The file is launched only after a successful write. Any exception in this
                    ' block is reported in a message box rather than thrown.
                    System.Diagnostics.Process.Start(sfd.FileName)
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try


        End If

    End Sub
End Module
