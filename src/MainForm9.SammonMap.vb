' Reads a table of labelled points (name, X, Y, share) and draws them as a labelled scatter map on
' the ProEssentials chart PeX. The rows go into 1-based arrays, and then the chart is cleared.
' DataTools.PrepareChart and ChartConfigurator.ConfigureGraph then set it up. Each point is then
' added as a text annotation whose size follows its share and whose colour follows its quadrant.
' Titles come from DataTools message strings and a scalar query, and both axes are padded. The
' form is then maximised and laid out again so the chart shows at full size. Shared state it
' writes includes _pointLabels, PointCount, AnnotationTexts and DataTools.NB.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Class MainForm9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole chart from scratch on each call, replacing any earlier points, annotations
    ''' and titles.
    ''' </summary>
    Public Sub InitializeChart()
        Dim KW As Object
        Dim R As Short, G As Short, B As Short
        Dim R1 As Short, G1 As Short, B1 As Short
        Dim Nb As Integer
        IsLoaded = False
        Dim MinP As Byte = 0
        Dim MultipleWordsInCell As Boolean = DataTools.Get_Cell_Words("-SubjGroups")
        If MultipleWordsInCell = True Then MinP = 1
        Dim MinW As Byte = 0

        ' Slots 1 to 300 hold the rows, and slot 0 is left unused, so at most 300 rows fit.
        Dim X(300) As Double, Y(300) As Double, Corpi(300) As String, Perc(300) As Double
        ' Clears every label slot so that a shorter result set leaves no labels from an earlier
        ' load.
        For _rowIndex = 1 To 300
            _pointLabels(_rowIndex) = String.Empty
        Next
        Dim NW As Integer = 0
        Try
            DataTools.CurrentCommand = DataTools.Messages(741)
            Dim dt1 As DataTable = DataTools.Get_Base(DataTools.CurrentCommand)
            ' The row count is also published as DataTools.NB for other code.
            Nb = dt1.Rows.Count : DataTools.NB = Nb
            Dim MaxPerc As Single = -999999
            For _rowIndex = 0 To Nb - 1
                If dt1.Rows(_rowIndex).Item(4) > MaxPerc Then MaxPerc = dt1.Rows(_rowIndex).Item(4)
            Next
            For _rowIndex = 1 To Nb
                ' Column 1 is the label, and column 4 is the share used below.
                Corpi(_rowIndex) = UCase(dt1.Rows(_rowIndex - 1).Item(1))
                _pointLabels(_rowIndex) = Corpi(_rowIndex)

                X(_rowIndex) = dt1.Rows(_rowIndex - 1).Item(2) : Y(_rowIndex) = dt1.Rows(_rowIndex - 1).Item(3)
                ' Zero coordinates become 0.001 so that every point lies strictly inside a
                ' quadrant. Without this, none of the four sign tests in the colour loop would
                ' match, and the point would take the previous point's colour.
                If X(_rowIndex) = 0 Then X(_rowIndex) = 0.001
                If Y(_rowIndex) = 0 Then Y(_rowIndex) = 0.001
                ' A share of 0.25 becomes 25, on a 0 to 100 scale.
                Perc(_rowIndex) = dt1.Rows(_rowIndex - 1).Item(4) * 100

                R1 = 0 : G1 = 0 : B1 = 0
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' With more than 300 rows the array index overflows and ends up here. After the
            ' message, Nb is capped at 300 so that the later loops stay inside the arrays.
            If Nb > 300 Then Nb = 300
        End Try
        Dim bj As Short = 1
        ' PointCount tells ConfigureGraph how many array slots, from index 1, are real data.
        PointCount = Nb
        _statusText = UCase(DataTools.LanguageCodes(3))
        ' The chart is reset before PrepareChart and ConfigureGraph so that their settings start
        ' from defaults, not from the previous drawing.
        PeX.PeFunction.Reinitialize()
        PeX.PeFunction.ReinitializeResetImage()
        PeX.PeFunction.Reset()

        PeX.PeUserInterface.Dialog.Modal = False

        DataTools.PrepareChart(PeX)

        _statusText = UCase(DataTools.LanguageCodes(3))
        ChartConfigurator.ConfigureGraph(PeX, Corpi, X, Y, Perc, PointCount, bj, _statusText)


        PeX.PeColor.QuickStyle = QuickStyle.LightNoBorder
        ' The smallest and largest shares set the range that the font scaling below maps from.
        Dim PercMax As Single = -9999, PercMin As Single = 9999
        For _rowIndex = 1 To Nb
            If Perc(_rowIndex) > PercMax Then PercMax = Perc(_rowIndex)
            If Perc(_rowIndex) < PercMin Then PercMin = Perc(_rowIndex)
        Next
        ' Calling Rnd with a negative argument before Randomize with a fixed seed makes the random
        ' sequence the same on every run.
        Rnd(-1) : Randomize(0)
        ReDim AnnotationTexts(Nb)
        Dim Anonymous As Boolean = True, GreenYellow As Boolean = False, Contribution As Single

        For _rowIndex = 1 To Nb
            ' Annotation slots are zero-based, so row i goes to slot i - 1.
            PeX.PeAnnotation.Graph.X(_rowIndex - 1) = X(_rowIndex)
            PeX.PeAnnotation.Graph.Y(_rowIndex - 1) = Y(_rowIndex)
            ' Maps the share linearly onto font sizes 1.2 to 5.0. For example, with a minimum of
            ' 10, a maximum of 50 and a share of 30: 20 / 40 * 3.8 + 1.2 = 3.1. If all shares are
            ' equal, every label gets 1.2, which also avoids dividing by zero.
            If PercMax > PercMin Then Contribution = (Perc(_rowIndex) - PercMin) / (PercMax - PercMin) * 3.8 + 1.2 Else Contribution = 1.2

            PeX.PeAnnotation.Graph.Type(_rowIndex - 1) = 37

            PeX.PeAnnotation.Graph.Text(_rowIndex - 1) = Corpi(_rowIndex).ToUpper

            PeX.PeAnnotation.Graph.InFront(_rowIndex - 1) = CType(2, AnnotationInFront)

            PeX.PeAnnotation.Graph.FontSize(_rowIndex - 1) = Contribution
            PeX.PeAnnotation.Graph.Bold(_rowIndex - 1) = True

            PeX.PeAnnotation.Show = True

            ' Colour by quadrant: upper right is red, lower right is blue, upper left is dark
            ' green and lower left is brown-orange. Exactly one test matches because zeros were
            ' removed earlier.
            If X(_rowIndex) > 0 And Y(_rowIndex) > 0 Then R = 255 : G = 0 : B = 0
            If X(_rowIndex) > 0 And Y(_rowIndex) < 0 Then R = 65 : G = 105 : B = 225
            If X(_rowIndex) < 0 And Y(_rowIndex) > 0 Then R = 0 : G = 102 : B = 0
            If X(_rowIndex) < 0 And Y(_rowIndex) < 0 Then R = 204 : G = 102 : B = 0

            PeX.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, R, G, B)

            ' Point markers are painted white, the same as the background set below, so only the
            ' annotation text stands out.
            PeX.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(255, 255, 255, 255)
            PeX.PeAnnotation.Graph.Bold(_rowIndex - 1) = False
            PeX.PeAnnotation.Graph.Font(_rowIndex - 1) = "ARIAL"

        Next

        PeX.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        PeX.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        PeX.PePlot.Option.GraphDataLabels = False
        PeX.PeAnnotation.Show = True
        PeX.PeAnnotation.InFront = True

        PeX.PeUserInterface.Menu.AnnotationControl = True

        PeX.PePlot.Option.GraphDataLabels = False
        ' Lets the user drag labels apart where they overlap.
        PeX.PeAnnotation.Graph.Moveable = True

        DataTools.LanguageCodes(7) = "none"

        If DataTools.LanguageCodes(7) <> "none" Then
            For _rowIndex = 1 To Nb
                PeX.PeAnnotation.Graph.X(_rowIndex - 1) = X(_rowIndex)
                PeX.PeAnnotation.Graph.Y(_rowIndex - 1) = Y(_rowIndex)

                PeX.PeAnnotation.Graph.Type(_rowIndex - 1) = 37

                If X(_rowIndex) > 0 And Y(_rowIndex) > 0 Then PeX.PeAnnotation.Graph.Text(_rowIndex - 1) = "DX) " & Corpi(_rowIndex)
                If X(_rowIndex) > 0 And Y(_rowIndex) < 0 Then PeX.PeAnnotation.Graph.Text(_rowIndex - 1) = "IG) " & Corpi(_rowIndex)
                If X(_rowIndex) < 0 And Y(_rowIndex) > 0 Then PeX.PeAnnotation.Graph.Text(_rowIndex - 1) = "DX) " & Corpi(_rowIndex)
                If X(_rowIndex) < 0 And Y(_rowIndex) < 0 Then PeX.PeAnnotation.Graph.Text(_rowIndex - 1) = "IG) " & Corpi(_rowIndex)

                R1 = 0 : G1 = 0 : B1 = 0
                PeX.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, R1, G1, B1)
                PeX.PeAnnotation.Graph.InFront(_rowIndex - 1) = CType(2, AnnotationInFront)
                PeX.PeFont.GraphAnnotationTextSize = 1
                PeX.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
                AnnotationTexts(_rowIndex) = Corpi(_rowIndex)

            Next
            PeX.PeFont.GraphAnnotationTextSize = 90
            PeX.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 255)
            PeX.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        End If

        PeX.PeUserInterface.HotSpot.Data = False
        PeX.PeFont.Label.Bold = True
        PeX.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
        PeX.PeUserInterface.HotSpot.GraphAnnotation = True

        ' An empty code is stored as "none" so that the comparison on the next line works on a
        ' known value.
        If DataTools.LanguageCodes(11) = String.Empty Then DataTools.LanguageCodes(11) = "none"
        If DataTools.LanguageCodes(11) = "none" And DataTools.LanguageCodes(7) <> "none" Then
            PeX.PePlot.Allow.Bubble = True : PeX.PePlot.Method = CType(7, SGraphPlottingMethod)
        End If

        ' If drl is 1, a single fixed title is used. Otherwise the title is assembled from message
        ' pieces around the trimmed minimum and maximum combo box texts.
        If DataTools.drl = 1 Then PeX.PeString.MainTitle = DataTools.Messages(769) Else PeX.PeString.MainTitle = DataTools.Messages(771) + KW + DataTools.Messages(770) + Trim(cbxTabMin.Text) + DataTools.Messages(768) + Trim(cbxTabMax.Text) + DataTools.Messages(509)

        ' ScalarResult is zeroed before the query so that a result not written by ExecuteScalar
        ' reads as 0.
        Dim Filename As String = DataTools.LanguageCodes(19) : DataTools.CurrentCommand = DataTools.Messages(774) & Filename & DataTools.Messages(799) : DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        PeX.PeString.SubTitle = DataTools.Messages(511) & DataTools.LanguageCodes(19) & DataTools.Messages(512)
        ' When the query returns more than 100, the subtitle ends with a different message.
        If DataTools.ScalarResult > 100 Then PeX.PeString.SubTitle = DataTools.Messages(511) & DataTools.LanguageCodes(19) & DataTools.Messages(483)
        ' Reset so that the next caller does not see this query's result.
        DataTools.ScalarResult = 0

        PeX.PeFont.SubTitle.Font = "Verdana"
        PeX.PeFont.MainTitle.Font = "Verdana"
        PeX.PeFont.SizeTitleCntl = 1.0

        PeX.PeFont.MainTitle.Bold = True
        PeX.PeFont.SubTitle.Bold = True

        PeX.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        PeX.PeUserInterface.Menu.DataPrecision = MenuControl.Hide

        PeX.PeUserInterface.Dialog.PlotCustomization = False

        PeX.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
        PeX.PeUserInterface.Menu.DataShadow = MenuControl.Hide
        PeX.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        PeX.PeGrid.Configure.ManualMaxY = PeX.PeGrid.Configure.ManualMaxY + Math.Abs(PeX.PeGrid.Configure.ManualMaxY) * 1 / 10
        ' This runs after the maximum was widened, so the lower margin is a tenth of the new
        ' maximum's size rather than of the range. For example, -2..4 becomes -2.44..4.4.
        PeX.PeGrid.Configure.ManualMinY = PeX.PeGrid.Configure.ManualMinY - Math.Abs(PeX.PeGrid.Configure.ManualMaxY) * 1 / 10

        PeX.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        ' Same padding as the Y axis: the maximum grows by a tenth of its size. The minimum then
        ' drops by a tenth of the new maximum's size, so 0..5 becomes -0.55..5.5.
        PeX.PeGrid.Configure.ManualMaxX = PeX.PeGrid.Configure.ManualMaxX + Math.Abs(PeX.PeGrid.Configure.ManualMaxX) * 1 / 10
        PeX.PeGrid.Configure.ManualMinX = PeX.PeGrid.Configure.ManualMinX - Math.Abs(PeX.PeGrid.Configure.ManualMaxX) * 1 / 10

        PeX.PeUserInterface.Cursor.PromptTracking = False

        'pagina intera
        PeX.PeUserInterface.Allow.Maximization = True

        WindowState = FormWindowState.Maximized

        ' The resize handler is called directly so that the chart is laid out for the maximised
        ' size before it is refreshed.
        HandleFormResize(Me, New System.EventArgs)
        PeX.Refresh()

        PeX.Visible = True : PeX.PeAnnotation.Graph.Moveable = True : ExportMenu.Enabled = True
        PeX.Refresh()
        PeX.Visible = True
        PeX.PeFunction.ReinitializeResetImage()

        Visible = True
        Refresh()
        ' After drawing, the cancel button is enabled and the side panel is hidden, and a final
        ' refresh shows the finished chart.
        GetCancelButton.Enabled = True : GetSidePanel.Visible = False : PeX.Visible = True : PeX.Refresh()
    End Sub
End Class
