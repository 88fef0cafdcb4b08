' Fills arrays from SQL query results and computes chi-square statistics for a contingency
' analysis, then writes the results back as database tables through the DataTools helpers. The
' first method hands a copied value array to ReportExporter.CalculateChiSquares and saves one row
' per record. The second method builds a 2x2 contingency table for each models row against a grand
' total and stores each statistic in the caller's array and in the models table. The owner-draw
' handlers for four combo boxes paint a coloured square and a bold label per item, choosing the
' colour by matching the item text against message strings, and draw only in one
' DataTools.ActiveMode value.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form
#Region "Contingency CHART"

    ''' <summary>
    ''' Calculate chi-squares for CONTINGENCY ANALYSIS
    ''' </summary>
    Private Sub LoadCounts(ByRef e() As Integer)

        ' Flow: fill a DataTable from a stored query, copy its numeric columns into values, let
        ' CalculateChiSquares work on that array, then save a two-column table of row number and
        ' absolute value of values(1, row).
        Dim adapter As SqlDataAdapter
        Dim columnCount As Integer
        ' These arrays are allocated at full size on entry (bufferA alone holds 10001 x 151 Single
        ' values) and are shrunk by the ReDim block at the end of the method.
        Dim bufferA(10000, 150), bufferB(10000, 150) As Single
        Dim squareBuffer(150, 150) As Single
        Dim cubeA(10000, 150, 4) As Single
        Dim values(,) As Single
        Dim isActive As Boolean
        Dim query As String
        Dim rowCount As Integer
        Dim weights(10000) As Single
        Dim vector(150) As Single
        Dim cubeB(10000, 150, 4) As Single

        query = StringTable.GetString(-1927866382)
        adapter = New SqlDataAdapter(query, DataTools.ConnectionString)
        Dim source As New DataTable
        adapter.Fill(source)
        rowCount = source.Rows.Count
        ' The last four columns of the query result are left out of the copy, and the copy loop
        ' also starts at column 1. For example, a 10-column result gives columnCount 6, so columns
        ' 1 to 6 are copied.
        columnCount = source.Columns.Count - 4

        '3 - Copy DataTable to Array 
        ReDim values(columnCount, rowCount)
        isActive = True
        ' values is 1-based in both dimensions: table row r goes to values(column, r + 1), and
        ' index 0 of each dimension is left at 0. The copied cells must convert to Single.
        For _rowIndex = 0 To source.Rows.Count - 1
            For _columnIndex = 1 To columnCount
                values(_columnIndex, _rowIndex + 1) = source.Rows(_rowIndex).Item(_columnIndex)
            Next _columnIndex
        Next _rowIndex

        'Step 2: Calculate Chi-square 
        DataTools.ErrorCode = 1911
        ' The table built below reads values(1, r) after this call. Whatever this call leaves in
        ' that first slot of each row is what gets saved.
        ReportExporter.CalculateChiSquares(e, values, rowCount, columnCount, isActive)

        Dim results As New DataTable
        results.Columns.Add(StringTable.GetString(-1927866458))
        results.Columns.Add(StringTable.GetString(-1927866443))
        Try
            ' The inner loop runs once, so each of rowCount rows gets exactly one result row,
            ' numbered 1 to rowCount to match the 1-based values index. Math.Abs stores -3.2 as
            ' 3.2. If an exception occurs, its message is shown and the rows added so far are
            ' still saved below.
            For _rowIndex = 1 To rowCount
                For _columnIndex = 1 To 1
                    Dim row As DataRow = results.NewRow()
                    row.Item(StringTable.GetString(-1927866458)) = _rowIndex
                    row.Item(StringTable.GetString(-1927866443)) = System.Math.Abs(values(1, _rowIndex))
                    results.Rows.Add(row)
                Next _columnIndex
            Next _rowIndex
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' The same name is passed to DropTable and then to SaveTable, with a command run in
        ' between. The save must come after the drop.
        DataTools.DropTable(StringTable.GetString(-1927866437))
        DataTools.CurrentCommand = StringTable.GetString(-1927866540)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.SaveTable(results, StringTable.GetString(-1927866437))

        ' Shrinking each array to a tiny size replaces the large allocations before the method
        ' returns.
        ReDim bufferA(1, 1)
        ReDim bufferB(1, 1)
        ReDim squareBuffer(1, 1)
        ReDim cubeA(1, 1, 1)
        ReDim weights(1)
        ReDim vector(1)
        ReDim cubeB(1, 1, 1)

    End Sub

    ''' <summary>
    ''' For each models row, column 2 is cell A, column 3 minus A is B, column 4 minus A is C, and
    ''' GrandTotal minus (A+B+C) is D. Each expected count is row total times column total divided
    ''' by GrandTotal, and the statistic is the sum of (observed-expected)^2/expected over the four
    ''' cells. It is stored in e, in a named models column and in sortValues, and models is then
    ''' saved.
    ''' </summary>
    Private Sub ComputeChiSquare(ByRef e() As Double)

        Dim adapter As SqlDataAdapter
        Dim columnOne, columnTwo, cellA, cellB, cellC, cellD, chiA, chiB, chiC, chiD As Single
        Dim sortValues() As Double
        Dim expectedA, expectedB, expectedC, expectedD As Single
        Dim query As String
        Dim models As DataTable
        Dim sortColumn As String

        '1 - total used as the base of the table
        If DataTools.Options(35) = 15 Then
            ' When Options(35) is 15, the grand total comes from a scalar query. Otherwise it
            ' comes from GetVariableValue with a command picked by the language codes. Either way,
            ' ScalarResult is reset to 0 first and truncated to Integer after the call.
            DataTools.CurrentCommand = StringTable.GetString(-1927866616)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            GrandTotal = CInt(DataTools.ScalarResult)
        Else
            ' Three command strings are possible: two when LanguageCodes(1) matches, chosen by
            ' LanguageCodes(2), and one for any other language code.
            If DataTools.LanguageCodes(1) = StringTable.GetString(-1927866583) Then
                If DataTools.LanguageCodes(2) <> StringTable.GetString(-1927843111) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927866567)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927867320)
                End If
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927866905)
            End If
            DataTools.ScalarResult = 0
            DataTools.GetVariableValue(DataTools.CurrentCommand, DataTools.ScalarResult) 'get value of Variable and set Local variable
            GrandTotal = CInt(DataTools.ScalarResult)
        End If

        DataTools.CurrentCommand = StringTable.GetString(-1927866947)
        DataTools.ScalarResult = 0
        DataTools.GetVariableValue(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' sortValues gets indexes 0 to CategoryCount. The loop writes sortValues(_rowIndex) for
        ' every models row, so models may have at most CategoryCount + 1 rows, and e must be at
        ' least that long too.
        CategoryCount = CInt(DataTools.ScalarResult)
        ReDim sortValues(CategoryCount)

        '2 - gets the models table 
        DataTools.CurrentCommand = StringTable.GetString(-1927867011)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' SampleCount is compared with GrandTotal inside the loop. When they are equal, no
        ' statistic is computed for any row.
        SampleCount = CInt(DataTools.ScalarResult)

        DataTools.CurrentCommand = StringTable.GetString(-1927867097)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        query = StringTable.GetString(-1927865627)
        adapter = New SqlDataAdapter(query, DataTools.ConnectionString)

        '3 Filling a data table  
        models = New DataTable
        adapter.Fill(models)

        For _rowIndex = 0 To models.Rows.Count - 1
            ' When this test or the next one fails, e(_rowIndex) keeps the value the caller passed
            ' in, and that value is still written to the table below.
            If Not (SampleCount = GrandTotal) Then
                cellA = models.Rows(_rowIndex)(2) 'number of docs within a specific category 
                cellB = models.Rows(_rowIndex)(3) - cellA
                cellC = models.Rows(_rowIndex)(4) - cellA
                ' D is whatever remains of GrandTotal after the other three cells, so the four
                ' cells always sum to GrandTotal.
                cellD = GrandTotal - (cellA + cellB + cellC) 'number of docs within the rest of the corpus

                ' Rows with A = 0 or D = 0 are skipped.
                If Not (cellD = 0) And Not (cellA = 0) Then
                    ' RowOneTotal and RowTwoTotal are class fields. After the loop they hold the
                    ' totals of the last row that passed this check.
                    RowOneTotal = cellA + cellB
                    RowTwoTotal = cellC + cellD
                    columnOne = cellA + cellC
                    columnTwo = cellB + cellD

                    ' Example: A=10, column 3 = 30, column 4 = 20, GrandTotal=100 gives B=20,
                    ' C=10, D=60. Row totals are 30 and 70, and column totals are 20 and 80. The
                    ' expected counts are 6, 24, 14 and 56.
                    expectedA = (RowOneTotal * columnOne) / GrandTotal
                    expectedB = (RowOneTotal * columnTwo) / GrandTotal
                    expectedC = (RowTwoTotal * columnOne) / GrandTotal
                    expectedD = (RowTwoTotal * columnTwo) / GrandTotal

                    ' Continuing the example, the terms are 16/6=2.667, 16/24=0.667, 16/14=1.143
                    ' and 16/56=0.286, which sum to about 4.762.
                    chiA = ((cellA - expectedA) ^ 2) / expectedA
                    chiB = ((cellB - expectedB) ^ 2) / expectedB
                    chiC = ((cellC - expectedC) ^ 2) / expectedC
                    chiD = ((cellD - expectedD) ^ 2) / expectedD

                    e(_rowIndex) = chiA + chiB + chiC + chiD
                End If
            End If
            ' This write happens for every row, including skipped ones, so the named column always
            ' mirrors e.
            models.Rows(_rowIndex).Item(StringTable.GetString(-1927865697)) = e(_rowIndex)

            '4 - Store value to perform sort operations 
            sortValues(_rowIndex) = models.Rows(_rowIndex)(StringTable.GetString(-1927865697))
        Next _rowIndex

        ' The name held in sortColumn is dropped, a command is run, and then the updated models
        ' table is saved under that same name.
        sortColumn = StringTable.GetString(-1927863234)
        DataTools.DropTable(sortColumn)
        DataTools.CurrentCommand = StringTable.GetString(-1927865694)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.SaveTable(models, StringTable.GetString(-1927863234))

    End Sub

#End Region


#Region "Drawing combo items"

    ''' <summary>
    ''' Draws ModeBox items only while ActiveMode is 3, and skips index -1, which is passed when
    ''' there is no item. Five exact text matches get an OrangeRed marker and all other items get
    ''' CornflowerBlue. Every item uses 8-point bold generic sans-serif.
    ''' </summary>
    Private Sub DrawTypeOneItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ModeBox.DrawItem

        If e.Index < 0 Then Exit Sub
        If DataTools.ActiveMode <> 3 Then Exit Sub

        Dim itemText As String
        Dim markerColor As System.Drawing.Color
        Dim itemFont As System.Drawing.Font
        Dim family As System.Drawing.FontFamily
        Dim fontSize As Single
        Dim marker As Rectangle
        Dim textBounds As System.Drawing.RectangleF

        itemText = ModeBox.Items(e.Index)
        markerColor = New System.Drawing.Color() 'background 

        'font 
        Dim itemValue As String = ModeBox.Items(e.Index).ToString
        ' The Case values are compared as exact strings, so an item only gets the OrangeRed marker
        ' if its text equals the upper-cased message exactly.
        Select Case itemValue
            Case UCase(DataTools.Messages(796))
                fontSize = 8 'font size
                markerColor = System.Drawing.Color.OrangeRed 'background 
                family = System.Drawing.FontFamily.GenericSansSerif

            Case UCase(DataTools.Messages(890))
                fontSize = 8 'font size 
                markerColor = System.Drawing.Color.OrangeRed 'background
                family = System.Drawing.FontFamily.GenericSansSerif

            Case _labels(15)
                fontSize = 8 'font size 
                markerColor = System.Drawing.Color.OrangeRed 'background
                family = System.Drawing.FontFamily.GenericSansSerif

            Case StringTable.GetString(-1927865801)
                fontSize = 8 'font size 
                markerColor = System.Drawing.Color.OrangeRed 'background
                family = System.Drawing.FontFamily.GenericSansSerif

            Case StringTable.GetString(-1927865407)
                fontSize = 8 'font size 
                markerColor = System.Drawing.Color.OrangeRed 'background
                family = System.Drawing.FontFamily.GenericSansSerif

            Case Else
                fontSize = 8 'font size
                markerColor = System.Drawing.Color.CornflowerBlue 'background
                family = System.Drawing.FontFamily.GenericSansSerif

        End Select

        e.DrawBackground()

        ' The marker is placed at x=2 whatever the item's left edge. It is as wide as the item is
        ' high and 4 pixels shorter, starting 2 below the top. For a 16-pixel item, this gives a
        ' 16x12 square at Top+2.
        marker = New Rectangle((2), (e.Bounds.Top + 2), (e.Bounds.Height), (e.Bounds.Height - 4))
        Using markerBrush As New System.Drawing.SolidBrush(markerColor)
            e.Graphics.FillRectangle(markerBrush, marker) 'background
        End Using

        itemFont = New Font(family, fontSize, FontStyle.Bold)
        ' The text starts 5 pixels to the right of the marker.
        textBounds = New RectangleF(e.Bounds.X + marker.Width + 5, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
        e.Graphics.DrawString((itemText), itemFont, Brushes.Black, textBounds)
        ' A new Font is created on every draw and disposed here, while the Using block disposes
        ' the brush.
        itemFont.Dispose()
        e.DrawFocusRectangle()

    End Sub

    ''' <summary>
    ''' Draws ViewBox items only while ActiveMode is 5. Items are read through GetViewBox(). The
    ''' concatenated first match is OrangeRed, Messages(1309) is Green, and everything else is
    ''' CornflowerBlue.
    ''' </summary>
    Private Sub DrawTypeTwoItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ViewBox.DrawItem
        If e.Index < 0 Then Exit Sub
        If DataTools.ActiveMode <> 5 Then Exit Sub

        Dim itemText As String
        Dim markerColor As System.Drawing.Color
        Dim itemFont As Font
        Dim family As System.Drawing.FontFamily
        Dim fontSize As Single
        Dim marker As Rectangle
        Dim textBounds As System.Drawing.RectangleF

        itemText = GetViewBox().Items(e.Index)
        markerColor = New System.Drawing.Color

        Dim itemValue As String = GetViewBox().Items(e.Index).ToString
        Select Case itemValue
            Case UCase(DataTools.Messages(595) & StringTable.GetString(-1927865382))
                fontSize = 8 'font
                markerColor = System.Drawing.Color.OrangeRed 'background
                family = System.Drawing.FontFamily.GenericSansSerif

            Case UCase(DataTools.Messages(1309))
                fontSize = 8 'font
                markerColor = System.Drawing.Color.Green 'background
                family = System.Drawing.FontFamily.GenericSansSerif

            Case (UCase(Trim(UCase(DataTools.Messages(21)))))
                fontSize = 8 'font
                markerColor = System.Drawing.Color.CornflowerBlue
                family = System.Drawing.FontFamily.GenericSansSerif

            Case Else
                fontSize = 8 'font
                markerColor = System.Drawing.Color.CornflowerBlue
                family = System.Drawing.FontFamily.GenericSansSerif
        End Select

        e.DrawBackground()

        marker = New Rectangle((2), (e.Bounds.Top + 2), (e.Bounds.Height), (e.Bounds.Height - 4))
        Using markerBrush As New System.Drawing.SolidBrush(markerColor)
            e.Graphics.FillRectangle(markerBrush, marker) 'background 
        End Using

        itemFont = New Font(family, fontSize, FontStyle.Bold)
        textBounds = New RectangleF(e.Bounds.X + marker.Width + 5, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
        e.Graphics.DrawString((itemText), itemFont, Brushes.Black, textBounds)
        itemFont.Dispose()
        e.DrawFocusRectangle()

    End Sub

    ''' <summary>
    ''' Draws SortBox items only while ActiveMode is 5. Only the first two cases give OrangeRed. The
    ''' other listed texts get the same CornflowerBlue as Case Else.
    ''' </summary>
    Private Sub DrawTypeThreeItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles SortBox.DrawItem
        If e.Index < 0 Then Exit Sub
        If DataTools.ActiveMode <> 5 Then Exit Sub

        Dim itemText As String
        Dim markerColor As System.Drawing.Color
        Dim itemFont As Font
        Dim family As System.Drawing.FontFamily
        Dim fontSize As Single
        Dim marker As Rectangle
        Dim textBounds As System.Drawing.RectangleF

        itemText = GetSortBox().Items(e.Index)
        markerColor = New System.Drawing.Color

        Dim itemValue As String = GetSortBox().Items(e.Index).ToString
        Select Case itemValue
            Case UCase(DataTools.Messages(1009) & StringTable.GetString(-1927865382))
                fontSize = 8 'font
                markerColor = System.Drawing.Color.OrangeRed
                family = System.Drawing.FontFamily.GenericSansSerif

            Case UCase(DataTools.Messages(315))
                fontSize = 8 'font
                markerColor = System.Drawing.Color.OrangeRed
                family = System.Drawing.FontFamily.GenericSansSerif

            Case UCase(DataTools.Messages(1013))
                fontSize = 8 'font
                markerColor = System.Drawing.Color.CornflowerBlue
                family = System.Drawing.FontFamily.GenericSansSerif

            Case UCase(StringTable.GetString(-1927865361))
                fontSize = 8 'font
                markerColor = System.Drawing.Color.CornflowerBlue
                family = System.Drawing.FontFamily.GenericSansSerif

            Case UCase(ExtraLabel)
                fontSize = 8 'font
                markerColor = System.Drawing.Color.CornflowerBlue
                family = System.Drawing.FontFamily.GenericSansSerif

            Case UCase(DataTools.Messages(672) & StringTable.GetString(-1927865350) & DataTools.Messages(1427))
                fontSize = 8 'font
                markerColor = System.Drawing.Color.CornflowerBlue
                family = System.Drawing.FontFamily.GenericSansSerif

            Case UCase(DataTools.Messages(1654))
                fontSize = 8 'font
                markerColor = System.Drawing.Color.CornflowerBlue
                family = System.Drawing.FontFamily.GenericSansSerif

            Case Else
                fontSize = 8 'font
                markerColor = System.Drawing.Color.CornflowerBlue
                family = System.Drawing.FontFamily.GenericSansSerif
        End Select

        e.DrawBackground()

        marker = New Rectangle((2), (e.Bounds.Top + 2), (e.Bounds.Height), (e.Bounds.Height - 4))
        Using markerBrush As New System.Drawing.SolidBrush(markerColor)
            e.Graphics.FillRectangle(markerBrush, marker) 'background 
        End Using

        itemFont = New Font(family, fontSize, FontStyle.Bold)
        textBounds = New RectangleF(e.Bounds.X + marker.Width + 5, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
        e.Graphics.DrawString((itemText), itemFont, Brushes.Black, textBounds)
        itemFont.Dispose()
        e.DrawFocusRectangle()

    End Sub

    ''' <summary>
    ''' Draws MeasureBox items only while ActiveMode is 3. Five upper-cased labels get OrangeRed and
    ''' all other items CornflowerBlue, with the _labels(9) item adjusted further below.
    ''' </summary>
    Private Sub DrawDisabledItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MeasureBox.DrawItem

        If e.Index < 0 Then Exit Sub
        If DataTools.ActiveMode <> 3 Then Exit Sub

        Dim itemText As String
        Dim markerColor As System.Drawing.Color
        Dim itemFont As System.Drawing.Font
        Dim family As System.Drawing.FontFamily
        Dim fontSize As Single
        Dim marker As Rectangle
        Dim textBounds As System.Drawing.RectangleF

        itemText = MeasureBox.Items(e.Index)
        markerColor = New System.Drawing.Color() 'Background

        'font 
        Dim itemValue As String = MeasureBox.Items(e.Index).ToString
        Select Case itemValue
            Case UCase(_labels(1))
                fontSize = 8 'font size
                markerColor = System.Drawing.Color.OrangeRed 'background
                family = System.Drawing.FontFamily.GenericSansSerif

            Case UCase(_labels(2))
                fontSize = 8 'font size
                markerColor = System.Drawing.Color.OrangeRed 'background
                family = System.Drawing.FontFamily.GenericSansSerif

            Case UCase(_labels(13))
                fontSize = 8 'font size
                markerColor = System.Drawing.Color.OrangeRed 'background
                family = System.Drawing.FontFamily.GenericSansSerif

            Case UCase(_labels(9))
                fontSize = 8 'font size
                markerColor = System.Drawing.Color.OrangeRed
                family = System.Drawing.FontFamily.GenericSansSerif

            Case UCase(_labels(16))
                fontSize = 8 'font size
                markerColor = System.Drawing.Color.OrangeRed
                family = System.Drawing.FontFamily.GenericSansSerif

            Case Else
                fontSize = 8 'font size
                markerColor = System.Drawing.Color.CornflowerBlue
                family = System.Drawing.FontFamily.GenericSansSerif
        End Select

        Dim featureKey As String
        featureKey = StringTable.GetString(-1927865460)

        ' This check runs after the first Select, so when the named table does not exist, the
        ' _labels(9) item's OrangeRed is overwritten with Gray. Other items keep their colour.
        If DataTools.TableExists(featureKey) = False Then
            Select Case MeasureBox.Items(e.Index).ToString
                Case UCase(_labels(9))
                    fontSize = 8 'font size
                    markerColor = System.Drawing.Color.Gray 'background
                    family = System.Drawing.FontFamily.GenericSansSerif
            End Select
        End If

        e.DrawBackground()

        ' Same marker geometry as the other handlers: a square at x=2, as wide as the item height
        ' and inset 2 pixels from the top.
        marker = New Rectangle(2, e.Bounds.Top + 2, e.Bounds.Height, e.Bounds.Height - 4)
        Using markerBrush As New System.Drawing.SolidBrush(markerColor)
            e.Graphics.FillRectangle(markerBrush, marker) 'background 
        End Using

        itemFont = New Font(family, fontSize, FontStyle.Bold)
        textBounds = New RectangleF(e.Bounds.X + marker.Width + 5, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
        e.Graphics.DrawString((itemText), itemFont, Brushes.Black, textBounds)
        itemFont.Dispose()
        e.DrawFocusRectangle()

    End Sub

#End Region

End Class
