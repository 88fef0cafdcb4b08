' Draws a bracket diagram on the form's ProEssentials graph control: each lemma is a labelled
' x-axis point, and each row of a queried pair table becomes a bracket joining two of those
' points. PopulateCharts2 reads three queries: one for the Y-axis maximum, one for the number of
' pairs (vecspace), and one for the pair codes. Codes are matched to lemmas through
' DataTools.TokenIndex to get x positions. Each pair then becomes four graph annotations at rising
' heights, and a pair whose end was already bracketed starts from the top of that earlier bracket.
Option Strict Off
Option Explicit On

Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums


Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The control is reset and hidden while it is rebuilt, and shown again and refreshed only at
    ''' the end. TokenIndex is read here to build labels and positions, and it is also written near
    ''' the end.
    ''' </summary>
    Private Sub PopulateCharts2()
        Dim defaultCount As Integer
        Dim e As Integer
        ' Arrays here are indexed from 1, so element 0 of labelsAxis, totalex, totCorp, codes and
        ' positions is never read.
        Dim labelsAxis(DataTools.CorpusMaxLemmas) As String
        ChartConfigurator.BuildSequenceTables()
        GetPegoControl().Top = 1
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeFunction.Reset()
        GetPegoControl().Visible = False
        PepcoControl.Visible = False
        GetPegoControl().PeData.Subsets = 1
        GetPegoControl().PeData.Points = DataTools.CorpusMaxLemmas
        Dim i, t, f, n As Integer
        Dim firstCoord As Object
        Dim rowIndex, lastRow As Long
        Dim codes(,) As Integer
        Dim positions(,) As Double
        Dim selectedCount As Integer
        Dim totpunti As Object
        Dim vecspace, rowCount As Integer
        Dim k As String
        Dim totcols, nomiRighe As DataTable
        Dim totCorp() As Double
        Dim totalex(DataTools.CorpusMaxLemmas) As Double
        Dim rightLevels() As Double
        Dim pr As String
        For i = 1 To DataTools.CorpusMaxLemmas
            totalex(i) = 0
        Next
        GetPegoControl().PeString.SubsetLabels(0) = String.Empty
        DataTools.CurrentCommand = StringTable.GetText(-1928161862)
        totcols = DataTools.GetDataTable(DataTools.CurrentCommand)
        lastRow = totcols.Rows.Count - 1
        ' The Y-axis ceiling is the sum of the first two columns of the table's last row. With
        ' Option Strict Off, this Object addition is resolved at run time.
        totpunti = totcols.Rows(lastRow).Item(0) + totcols.Rows(lastRow).Item(1)
        totcols.Dispose()
        DataTools.CurrentCommand = StringTable.GetText(-1928162024)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' vecspace is the number of pairs. It sizes totCorp, codes and positions and sets how many
        ' brackets are drawn.
        vecspace = CInt(DataTools.ScalarResult)
        ReDim totCorp(vecspace)
        ' Pair i gets height i, so later pairs sit higher. For example, pair 3's horizontal bar is
        ' drawn at y = 3.
        For i = 1 To vecspace
            totCorp(i) = i
        Next
        For i = 1 To DataTools.CorpusMaxLemmas
            pr = Nothing
            ' Str puts a leading space before a non-negative number and Trim removes it. One-digit
            ' and longer indices get different prefixes.
            If DataTools.TokenIndex(i) < 10 Then
                pr = StringTable.GetText(-1928049623) & Trim(Str(DataTools.TokenIndex(i)))
            Else
                pr = StringTable.GetText(-1927975722) & Trim(Str(DataTools.TokenIndex(i)))
            End If
            labelsAxis(i) = pr
            GetPegoControl().PeString.PointLabels(i - 1) = pr
            ' Every point gets the same Y. The subset colour below has alpha 0, so this series is
            ' invisible and mainly supplies the labelled x axis under the annotations.
            GetPegoControl().PeData.Y(0, i - 1) = vecspace
        Next
        GetPegoControl().PeGrid.Configure.TargetPointsToTable = 50
        selectedCount = defaultCount
        k = StringTable.GetText(-1927807204)
        ChartConfigurator.ApplyDefaultStyle(GetPegoControl())
        GetPegoControl().Visible = True
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PePlot.Method = CType(18, GraphPlottingMethod)
        GetPegoControl().PeLegend.Style = CType(1, LegendStyle)
        GetPegoControl().PeLegend.Location = CType(0, LegendLocation)
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeString.XAxisLabel = StringTable.GetText(-1927846139)
        GetPegoControl().PeString.YAxisLabel = StringTable.GetText(-1927846139)
        GetPegoControl().PeColor.QuickStyle = CType(4, QuickStyle)
        GetPegoControl().PeConfigure.BorderTypes = CType(4, TABorder)
        GetPegoControl().PeColor.SubsetColors(0) = Color.FromArgb(0, 0, 0, 0)
        GetPegoControl().PeGrid.Configure.ManualMaxY = CDbl(totpunti)
        Cursor.Current = Cursors.Default
        ' Rows are copied from last to first, so codes(1, ·) holds the table's final row. Column 0
        ' of each row gives the left code and column 1 the right code.
        ReDim codes(vecspace, 2)
        DataTools.CurrentCommand = StringTable.GetText(-1928160544)
        nomiRighe = DataTools.GetDataTable(DataTools.CurrentCommand)
        rowCount = nomiRighe.Rows.Count
        rowIndex = nomiRighe.Rows.Count - 1
        For i = 1 To rowCount
            codes(i, 1) = CInt(nomiRighe.Rows(rowIndex).Item(0))
            codes(i, 2) = CInt(nomiRighe.Rows(rowIndex).Item(1))
            rowIndex = rowIndex - 1
        Next
        ' The last pair is always set to codes 1 and 2, whatever row was copied there.
        codes(vecspace, 1) = 1
        codes(vecspace, 2) = 2
        ReDim positions(vecspace, 2)
        i = 0
        t = 0
        f = 0
        ' positions(t, f) becomes the 1-based point index of the lemma whose TokenIndex equals the
        ' code. If several lemmas match, the last one wins. If none matches, the value stays 0.
        For i = 1 To DataTools.CorpusMaxLemmas
            For t = 1 To vecspace
                For f = 1 To 2
                    If DataTools.TokenIndex(i) = codes(t, f) Then
                        positions(t, f) = i
                    End If
                Next
            Next
        Next
        ' rightLevels(n) is the starting height of pair n's right leg, and totalex(n) is that of
        ' its left leg. Both start at 0, the axis floor.
        ReDim rightLevels(DataTools.CorpusMaxLemmas)
        For i = 1 To DataTools.CorpusMaxLemmas
            rightLevels(i) = 0
        Next
        e = 0
        ' Annotation index e grows by four per pair, giving 4 × vecspace annotations. The four
        ' points run from (left, base) to (left, height) to (right, height) to (right, base). The
        ' first point uses type 43 and the other three use type 45.
        For i = 1 To vecspace
            GetPegoControl().PeAnnotation.Graph.X(e) = positions(i, 1)
            GetPegoControl().PeAnnotation.Graph.Y(e) = totalex(i)
            GetPegoControl().PeAnnotation.Graph.Type(e) = 43
            GetPegoControl().PeAnnotation.Graph.Color(e) = Color.FromArgb(255, 0, 0, 255)
            e += 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.Graph.X(e) = positions(i, 1)
            GetPegoControl().PeAnnotation.Graph.Y(e) = totCorp(i)
            GetPegoControl().PeAnnotation.Graph.Type(e) = 45
            GetPegoControl().PeAnnotation.Graph.Color(e) = Color.FromArgb(255, 0, 0, 255)
            GetPegoControl().PeAnnotation.Graph.Show = True
            e += 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.Graph.X(e) = positions(i, 2)
            GetPegoControl().PeAnnotation.Graph.Y(e) = totCorp(i)
            GetPegoControl().PeAnnotation.Graph.Type(e) = 45
            GetPegoControl().PeAnnotation.Graph.Color(e) = Color.FromArgb(255, 0, 0, 255)
            GetPegoControl().PeAnnotation.Graph.Show = True
            e += 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.Graph.X(e) = positions(i, 2)
            GetPegoControl().PeAnnotation.Graph.Y(e) = rightLevels(i)
            GetPegoControl().PeAnnotation.Graph.Type(e) = 45
            GetPegoControl().PeAnnotation.Graph.Color(e) = Color.FromArgb(255, 0, 0, 255)
            GetPegoControl().PeAnnotation.Graph.Show = True
            e += 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.InFront = True
            ' Only this pair's left position is compared with later pairs' ends. Any later end at
            ' that x is moved to the middle of this bracket and starts at this bracket's height.
            firstCoord = positions(i, 1)
            For n = i + 1 To vecspace
                If positions(n, 1) = firstCoord Then
                    ' Example: pair 1 spans points 3 and 7 at height 1. If pair 2's left end is
                    ' also 3, it moves to (3 + 7) / 2 = 5 with base 1, so its leg rises from the
                    ' top of bracket 1.
                    positions(n, 1) = (positions(i, 1) + positions(i, 2)) / 2
                    totalex(n) = totCorp(i)
                End If
                If positions(n, 2) = firstCoord Then
                    positions(n, 2) = (positions(i, 1) + positions(i, 2)) / 2
                    rightLevels(n) = totCorp(i)
                End If
            Next
        Next
        GetPegoControl().PeAnnotation.Graph.Show = True
        GetPegoControl().PeAnnotation.InFront = True
        GetPegoControl().PeGrid.LineControl = CType(3, GridLineControl)
        GetPegoControl().PePlot.DataShadows = DataShadows.None
        Me.Text = DataTools.Messages(350)
        GetPegoControl().PeAnnotation.Graph.Show = True
        GetPegoControl().PeAnnotation.InFront = True
        GetPegoControl().PeColor.Text = Color.FromArgb(255, 0, 0, 255)
        ' Up to 20 pairs use the medium font and more than 20 use small, so more brackets get
        ' smaller text.
        If vecspace <= 20 Then
            GetPegoControl().PeFont.FontSize = FontSize.Medium
        Else
            GetPegoControl().PeFont.FontSize = FontSize.Small
        End If
        GetPegoControl().PeFont.Label.Bold = False
        GetPegoControl().PeFont.Label.Italic = False
        GetPegoControl().PeFont.Label.Font = StringTable.GetText(-1927846798)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeGrid.Option.ShowYAxis = CType(5, ShowAxis)
        GetPegoControl().PeString.MainTitle = String.Empty
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = False
        GetPegoControl().PeUserInterface.Menu.DataShadow = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GridLine = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.QuickStyle = MenuControl.Hide
        GetPegoControl().PeUserInterface.Allow.Zooming = AllowZooming.None
        GetPegoControl().PeUserInterface.Allow.Customization = False
        GetPegoControl().PeUserInterface.Menu.ViewingStyle = MenuControl.Hide
        ' This overrides the border type set earlier in the method, because the later assignment
        ' is the one that stays.
        GetPegoControl().PeConfigure.BorderTypes = CType(2, TABorder)
        GetPieButton().Visible = False
        GetHistogramButton().Visible = False
        'DO NOT comment out the following !
        ShortHelp.Visible = False
        ' This runs after every read of TokenIndex in this method, so the labels and positions
        ' above use the earlier value. The assignment below sets index 1 from ChartMode: 6 for
        ' modes below 8 or equal to 10, otherwise 0.
        DataTools.TokenIndex(1) = 6
        If (DataTools.ChartMode < 8) Or (DataTools.ChartMode = 10) Then
            DataTools.TokenIndex(1) = 6
        Else
            DataTools.TokenIndex(1) = 0
        End If
        'force back to white
        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        ' ResizeCharts is called directly with empty event arguments to lay out the rebuilt chart,
        ' which is then made visible and redrawn.
        ResizeCharts(Me, New EventArgs())
        GetHistogramButton().Visible = False
        GetPieButton().Visible = False
        AggregateButton.Visible = False
        GetPegoControl().Visible = True
        GetPegoControl().Refresh()
    End Sub
End Class
End Namespace
