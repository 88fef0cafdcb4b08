' Builds a stacked bar chart of each row's share of a total count, as percentages. A query string
' is chosen from DataTools.TABA and DataTools.att and run through DataTools.ReadTblGen. Column 1
' of the result is summed and turned into percentages, and column 0 supplies the labels. The Pego
' control is then reset, filled with one point per row, passed through DataTools.PrepareChart,
' styled and shown. All inputs come from shared DataTools state (TABA, att, LanguageCodes,
' Messages), and intRows is written back there.
Option Strict Off
Option Explicit On
Imports Gigasoft.ProEssentials.Enums
Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

    Private Sub PopulateChart2()
        Dim J As Integer
        Dim L As Integer
        Dim LRet As Integer
        Dim Rec As Integer
        ' Index 0 of NUM, POSTAG and Values is never used because the loops start at 1, so a
        ' result with more than 50 rows does not fit these arrays.
        Dim NUM(50) As Double
        Dim POSTAG(50) As String

        Dim Box As DataTable
        Dim Comp As Integer

        ' Only the TABA = 5 queries insert LanguageCodes(2) and LanguageCodes(3); the att check
        ' picks between two query variants in both branches.
        If DataTools.TABA = 5 Then
            If DataTools.att <> 10 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928166675) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) _
                    & DataTools.LanguageCodes(3) & StringTable.GetString(-1928166874)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928166450) & DataTools.LanguageCodes(2) & StringTable.GetString(-1928002387) _
                    & DataTools.LanguageCodes(3) & StringTable.GetString(-1928166635)
            End If
        Else
            If DataTools.att <> 10 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928166597)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928167360)
            End If
        End If

        Box = DataTools.ReadTblGen(DataTools.CurrentCommand)

        ' LRet is the total of column 1 over all rows, and each percentage divides by it.
        LRet = 0
        DataTools.intRows = CShort(Box.Rows.Count)
        For J = 1 To DataTools.intRows
            LRet = LRet + Val(Box.Rows(J - 1)(1))
            POSTAG(J) = Box.Rows(J - 1)(0)
        Next J
        L = 0
        For J = 1 To DataTools.intRows
            L = Val(Box.Rows(J - 1)(1))
            ' Example: counts 30 and 10 give LRet = 40, so the two points become 75 and 25. The
            ' formatted string is implicitly converted back to Double.
            NUM(J) = Format(L / LRet * 100, StringTable.GetString(-1927843418))
        Next J

        Dim Values(50) As Single
        For J = 1 To DataTools.intRows
            Values(J) = NUM(J)
        Next J
        ' After the loop J is intRows + 1, so Rec equals the row count, or 0 when the table is
        ' empty.
        Rec = J - 1

        GetPegoControl().Visible = False
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeFunction.Reset()
        PepcoControl.Visible = False
        GetPegoControl().Visible = False
        GetPegoControl().PeData.Subsets = 0
        ' A single data row is addressed as subset 0 below, and the point count must be set before
        ' Y and PointLabels are filled.
        GetPegoControl().PeData.Points = Rec
        Comp = 0
        ' Chart points are zero-based, so Comp runs from 0 while J follows the one-based arrays.
        For J = 1 To Rec
            GetPegoControl().PeString.PointLabels(Comp) = POSTAG(J)
            GetPegoControl().PeData.Y(0, Comp) = Values(J)
            Comp = Comp + 1
        Next J
        Dim popupChart As Object = GetPegoControl()
        ' PrepareChart takes an Object. The result is cast back to Pego and stored, so every later
        ' GetPegoControl call works on the prepared control.
        DataTools.PrepareChart(popupChart)
        SetPegoControl(CType(popupChart, Gigasoft.ProEssentials.Pego))
        ChartConfigurator.ApplyDefaultStyle(GetPegoControl())
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PePlot.Method = GraphPlottingMethod.BarStacked
        GetPegoControl().PeLegend.Style = LegendStyle.OneLine
        GetPegoControl().PeLegend.Location = LegendLocation.Top
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeColor.QuickStyle = QuickStyle.MediumInset
        GetPegoControl().PeGrid.LineControl = GridLineControl.None
        GetPegoControl().PeGrid.InFront = False
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeUserInterface.HotSpot.Point = True
        GetPegoControl().PeString.MainTitle = StringTable.GetString(-1928166957) & DataTools.Messages(1396) & StringTable.GetString(-1927847559)
        GetPegoControl().PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        ' LanguageIndex values outside 1 to 4 leave SubTitle as it was after the reset.
        Select Case DataTools.LanguageIndex
            Case 1
                GetPegoControl().PeString.SubTitle = StringTable.GetString(-1928166923) & UCase(DataTools.Messages(785)) & StringTable.GetString(-1928167037)
            Case 2
                GetPegoControl().PeString.SubTitle = StringTable.GetString(-1928167023) & UCase(DataTools.Messages(785)) & StringTable.GetString(-1928167037)
            Case 3
                GetPegoControl().PeString.SubTitle = StringTable.GetString(-1928166993) & UCase(DataTools.Messages(785)) & StringTable.GetString(-1928167037)
            Case 4
                GetPegoControl().PeString.SubTitle = StringTable.GetString(-1928167097) & UCase(DataTools.Messages(785)) & StringTable.GetString(-1928167037)
        End Select
        GetPegoControl().PeFont.SubTitle.Underline = True
        GetPegoControl().PeUserInterface.HotSpot.Title = True
        GetPegoControl().PePlot.Option.GradientBars = 15
        GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPegoControl().PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        GetPegoControl().PeFont.SizeTitleCntl = 0.8F
        GetPegoControl().PeFont.MainTitle.Bold = True
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide

        GetPegoControl().PeString.SubsetLabels(0) = String.Empty
        GetPegoControl().PeString.XAxisLabel = String.Empty
        GetPegoControl().PeString.YAxisLabel = String.Empty
        GetPegoControl().Visible = True

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        GetPegoControl().Visible = True
        ' ReinitializeResetImage redraws the chart after the title, font and menu changes above.
        GetPegoControl().PeFunction.ReinitializeResetImage()
        Me.Text = Trim(UCase(DataTools.Messages(1528)))
        AggregateButton.Visible = False
        ' The language code appended to the title matches the LanguageCodes(3) that was inserted
        ' into the TABA = 5 query.
        If DataTools.TABA = 5 Then
            GetPegoControl().PeString.MainTitle = GetPegoControl().PeString.MainTitle & StringTable.GetString(-1927909407) & UCase(DataTools.LanguageCodes(3)) & StringTable.GetString(-1927838482)
        End If

        ' The form and the chart's desk and graph background are all set to opaque white, so they
        ' blend.
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = System.Drawing.Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = System.Drawing.Color.FromArgb(255, 255, 255, 255)

    End Sub

End Class
End Namespace
