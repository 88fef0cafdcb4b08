' Builds two charts on the form from one table whose name is DataTools.LanguageCodes(7):
' PopulateChart4 turns the first row's values (every column after column 0) into pie slices sized
' as percentages of their sum, and LoadChartData2 plots values from the same row as bars on the
' Pego control. Each method hides the other chart control before drawing, so only one chart shows
' at a time. LoadChartData2 reads DataTools.ErrorCode to choose how rows are counted, how bars are
' colored and which subtitle is shown, then resets it to 0. Both methods bracket-quote the table
' name and double any "]" in it, so the name stays a single identifier.
Imports System.Data.SqlClient
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits Form

    ''' <summary>
    ''' GRAFICO TORTA
    ''' PIE
    ''' </summary>
    Private Sub PopulateChart4()
        AggregateButton.Visible = False
        ShortHelp.Left = 280

        GetPegoControl().Visible = False
        Dim totale As Single
        Dim percent As Single
        Dim c As Integer
        Dim n As Integer
        Dim RIF As String

        Dim ta As String = DataTools.LanguageCodes(7)
        ' Column 0 of this result is skipped everywhere below; only columns 1 onward hold slice
        ' values, and only the first row is read, so the table must have at least one row.
        DataTools.CurrentCommand = "SELECT * FROM [" & Replace(ta, "]", "]]") & "]"

        Dim ds As DataTable
        ds = DataTools.SQL_sel(DataTools.CurrentCommand)

        Dim colonne As Integer = 0
        Dim totali As Integer = 0
        Dim validi As Integer = 0

        colonne = ds.Columns.Count

        ' totali sums columns 1 to colonne-1 of the first row and is the denominator for every
        ' slice percentage below.
        For c = 1 To colonne - 1
            If ds.Rows(0).Item(c) > 0 Then validi = validi + 1
            totali = totali + ds.Rows(0).Item(c)
        Next

        GetPieChart().Visible = False
        GetPieChart().PeData.Subsets = 0
        ' One point per value column: a table with 4 columns gives 3 slices.
        GetPieChart().PeData.Points = colonne - 1

        c = 0
        n = 0
        ' The Do...Loop Until body runs before the test, so c goes from 1 to colonne-1 while n
        ' goes from 0 to colonne-2; with 4 columns, c is 1, 2, 3 and n is 0, 1, 2, matching Points
        ' = 3.
        Do
            c = c + 1
            ' Mid from position 4 drops the first three characters of the column name, so a column
            ' named "XYZAlpha" is labelled "Alpha".
            RIF = Mid(ds.Columns(c).ColumnName, 4, Len(ds.Columns(c).ColumnName))
            GetPieChart().PeString.PointLabels(n) = RIF

            totale = ds.Rows(0).Item(c)
            ' Example: values 30, 10 and 60 give totali = 100 and slices of 30, 10 and 60 percent;
            ' with OneDecimal precision they display to one decimal place.
            percent = totale / totali * 100
            GetPieChart().PeData.X(0, n) = percent

            n = n + 1
        Loop Until c = colonne - 1


        GetPieChart().Visible = True

        With GetPieChart()

            ' SET COLORS
            .PeColor.SubsetColors(0) = Color.FromArgb(255, 198, 0, 0)
            .PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 198, 0)
            .PeColor.SubsetColors(2) = Color.FromArgb(255, 198, 198, 0)
            .PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 198)
            .PeColor.SubsetColors(4) = Color.FromArgb(255, 198, 0, 198)
            .PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 198, 198)
            .PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)
            .PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)
            .PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)
            .PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)
            .PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)
            .PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)
            .PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)
            .PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)
            .PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)
            .PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)

            ' TEXT
            .PeString.MainTitle = UCase(ta)
            .PeFonts.MainTitle.Font = font_Name

            .PeString.SubTitle = font_size_min & UCase(DataTools.Messages(1396)) & font_size_min_end
            .PeFonts.SubTitle.Font = font_Name

            .PeUserInterface.Allow.FocalRect = False
            .PeData.Precision = DataPrecision.OneDecimal

            GetPieChart().PePlot.DataShadows = DataShadows.ThreeDimensional
            GetPieChart().PePlot.Show3DShadow = False
            .PeUserInterface.AutoExplode = AutoExplode.AllSubsets

            .PeConfigure.PrepareImages = True
            .PeConfigure.CacheBmp = True
            .PeFonts.FontSize = FontSize.Medium


            .PeFonts.Fixed = True
            .PeColor.BitmapGradientMode = True
            .PeColor.QuickStyle = QuickStyle.MediumInset

            .PeString.TextShadows = TextShadows.Shadows

            .PeFonts.MainTitle.Bold = True
            .PeFonts.SubTitle.Bold = True
            .PeFonts.Label.Bold = True

            .PeFonts.FontSize = FontSize.Medium
            ' The DPI, render engine and anti-aliasing settings come before ReinitializeResetImage
            ' so the rebuilt image uses them.
            .PeSpecial.DpiX = 600
            .PeSpecial.DpiY = 600
            .PeConfigure.RenderEngine = RenderEngine.GdiPlus
            .PeConfigure.AntiAliasText = True
            .PeConfigure.AntiAliasGraphics = True
            .PeFunction.ReinitializeResetImage()

            ' BitmapGradientMode was turned on before the first reinitialize and is switched off
            ' here, so the final ReinitializeResetImage further down draws without it.
            .PeColor.BitmapGradientMode = False
            .PeColor.QuickStyle = QuickStyle.MediumInset
            .PeConfigure.ImageAdjustLeft = 100
            .PeConfigure.ImageAdjustRight = 100
            .PeConfigure.ImageAdjustBottom = 100

            .PeColor.Desk = Color.FromArgb(255, 102, 153, 255)
            .PeColor.GraphBackground = Color.FromArgb(255, 102, 153, 255)
            .PeColor.GraphForeground = Color.FromArgb(255, 255, 255, 255)
            .PeColor.Text = Color.FromArgb(255, 255, 255, 255)

            .PeFonts.SizeTitleCntl = 0.8!
            .PeFonts.FontSize = FontSize.Large
            .PeUserInterface.Dialog.ExportTypeDef = ExportTypeDef.Bmp
            Cursor.Current = Cursors.Default
            GetPegoControl().Visible = False
            GetPieChart().Visible = True
            GetPieChart().PeFunction.ReinitializeResetImage()
            ' RGB gives an OLE color, which FromOle converts so the form background matches the
            ' chart's desk color 102,153,255.
            Me.BackColor = ColorTranslator.FromOle(RGB(102, 153, 255))
        End With

    End Sub

    ''' <summary>
    ''' Plots values from the first row as stacked bars, one bar per column from 1 to columns-3,
    ''' with labels taken either from a message plus the column number or from the selected docs or
    ''' words.
    ''' </summary>
    Private Sub LoadChartData2()

        GetPieChart().Visible = False
        GetPegoControl().Visible = True

        Dim totale As Single
        Dim percent As Single
        Dim count As Integer
        Dim sqlc As Integer
        Dim righe2 As Integer
        Dim modo As Short
        Dim c As Integer
        Dim n As Integer

        ' While the tables form is hidden, the row counts of the selected words or docs are
        ' queried and the histogram and pie buttons are shown; count and sqlc are zeroed afterward
        ' and count is recomputed below.
        If My.Forms.FormTabTables.Visible = False Then

            If DataTools.Options(5) = "words" Then
                DataTools.CurrentCommand = "SELECT count(*) FROM _selected_words"
                DataTools.ScalarResult = 0
                DataTools.SQL_row_count(DataTools.CurrentCommand, DataTools.ScalarResult)
                count = CInt(DataTools.ScalarResult)
                DataTools.CurrentCommand = StringTable.GetString(-1928007086)
                DataTools.ScalarResult = 0
                DataTools.SQL_last_count_row(DataTools.CurrentCommand, DataTools.ScalarResult)
                sqlc = CInt(DataTools.ScalarResult)
            Else
                DataTools.CurrentCommand = "SELECT count(*) FROM _selected_docs"
                DataTools.ScalarResult = 0
                DataTools.SQL_row_count(DataTools.CurrentCommand, DataTools.ScalarResult)
                count = CInt(DataTools.ScalarResult)
                DataTools.CurrentCommand = StringTable.GetString(-1928007003)
                DataTools.ScalarResult = 0
                DataTools.SQL_last_count_row(DataTools.CurrentCommand, DataTools.ScalarResult)
                sqlc = CInt(DataTools.ScalarResult)
            End If

            Me.GetHistogramButton().Visible = True
            Me.GetPieButton().Visible = True
            count = 0
            sqlc = 0

        End If

        Dim tavola2 As String = DataTools.LanguageCodes(7)
        count = 0 ' ripartenza

        ' Both branches set count to the column count minus 1; totale is the table's row count,
        ' taken from the filled DataTable here or from a count(*) query in the other branch.
        If DataTools.ErrorCode <> 333 Then
            DataTools.CurrentCommand = "SELECT * FROM [" & Replace(tavola2, "]", "]]") & "]"
            Dim adp1 As SqlDataAdapter
            adp1 = New SqlDataAdapter(DataTools.CurrentCommand, DataTools.Connection)
            Dim dt1 As New DataTable
            adp1.Fill(dt1)
            count = dt1.Columns.Count - 1
            totale = dt1.Rows.Count
        Else
            DataTools.CurrentCommand = "SELECT * FROM [" & Replace(tavola2, "]", "]]") & "]"
            Dim adp3 As SqlDataAdapter
            adp3 = New SqlDataAdapter(DataTools.CurrentCommand, DataTools.Connection)
            Dim dt3 As New DataTable
            adp3.Fill(dt3)
            count = dt3.Columns.Count - 1

            DataTools.CurrentCommand = "SELECT count(*) FROM [" & Replace(tavola2, "]", "]]") & "]"
            DataTools.ScalarResult = 0
            DataTools.SQL_row_count(DataTools.CurrentCommand, DataTools.ScalarResult)
            totale = DataTools.ScalarResult
            ' The count(*) query overwrote CurrentCommand, so it is set back to SELECT * so that
            ' SQL_sel below reads the table itself.
            DataTools.CurrentCommand = "SELECT * FROM [" & Replace(tavola2, "]", "]]") & "]"
        End If

        Dim rs As DataTable
        rs = DataTools.SQL_sel(DataTools.CurrentCommand)

        sqlc = 0
        righe2 = 0
        ' An empty table shows a message and leaves early; this exit returns before ErrorCode is
        ' reset at the end of the method.
        If totale < 1 Then
            MsgBox(DataTools.Messages(1399))
            Exit Sub
        End If


        GetPegoControl().PeData.Subsets = 1

        Dim RIF1() As String
        Dim RIFERIMENTO As String
        Dim sql11 As String
        Dim rs1 As DataTable
        ' ResolveStartupMode fills modo; when it is 1, the bar labels come from column 1 of each
        ' row of _selected_docs or _selected_words, chosen by Options(5).
        DataTools.ResolveStartupMode(modo)
        If modo = 1 Then
            If DataTools.Options(5) <> "words" Then
                sql11 = "SELECT * FROM _selected_docs"
            Else
                sql11 = "SELECT * FROM _selected_words"
            End If
            rs1 = DataTools.SQL_sel(sql11)
            ReDim RIF1(rs1.Rows.Count - 1)
            For c = 0 To rs1.Rows.Count - 1
                RIF1(c) = rs1.Rows(c).Item(1)
            Next

        End If

        ' count is columns-1, so Points is columns-3: a 6-column table gives count 5 and 3 bars,
        ' with c running 1, 2, 3, so column 0 and the last two columns are not plotted.
        GetPegoControl().PeData.Points = count - 2

        c = 0
        n = 0
        Do
            c = c + 1
            ' Str puts a leading space before a positive number, so the label is message 1400
            ' followed by " 3" for c = 3.
            RIFERIMENTO = DataTools.Messages(1400) & Str(CDbl(Trim(c)))
            ' In mode 1 the label is replaced with the c-th selected row's value, so RIF1 needs at
            ' least count-2 entries.
            If modo = 1 And Strings.Left(RIFERIMENTO, 4) = DataTools.Messages(1400) Then RIFERIMENTO = RIF1(c - 1)
            GetPegoControl().PeString.PointLabels(n) = RIFERIMENTO
            totale = rs.Rows(0).Item(c)

            percent = totale
            GetPegoControl().PeData.Y(0, n) = percent

            ' In the 333 mode a bar's color follows its value: 5.1 is green, -4.0 is red, and 2.0,
            ' lying between -3.84 and 3.84, is gray; in every other mode all bars are green.
            If DataTools.ErrorCode = 333 Then
                totale = percent

                If totale >= 3.84! Then
                    GetPegoControl().PeColor.PointColors(0, n) = Color.FromArgb(255, 124, 252, 34)
                Else
                    If totale <= -3.84! Then
                        GetPegoControl().PeColor.PointColors(0, n) = Color.FromArgb(255, 255, 0, 0)
                    Else
                        GetPegoControl().PeColor.PointColors(0, n) = Color.FromArgb(255, 192, 192, 192)
                    End If
                End If
            Else
                GetPegoControl().PeColor.PointColors(0, n) = Color.FromArgb(255, 124, 252, 34)
            End If

            n = n + 1
        Loop Until c = count - 2

        GetPegoControl().Visible = True
        ' The control is passed to PrepareGraph as Object and handed back through SetPegoControl,
        ' and the settings after this point go to whatever GetPegoControl then returns.
        Dim point_as_object As Object = GetPegoControl()
        DataTools.PrepareGraph(point_as_object)
        SetPegoControl(point_as_object)
        ' The default style is applied first, so each setting after it overrides the defaults for
        ' this chart.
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
        GetPegoControl().PeString.MainTitle = UCase(DataTools.LanguageCodes(7))
        GetPegoControl().PeFont.MainTitle.Font = font_Name

        ' The subtitle message depends on the same ErrorCode mode that chose the row count and the
        ' bar colors.
        If DataTools.ErrorCode <> 333 Then
            GetPegoControl().PeString.SubTitle = font_size_min & UCase(DataTools.Messages(785)) & font_size_min_end
        Else
            GetPegoControl().PeString.SubTitle = font_size_min & UCase(DataTools.Messages(1298)) & font_size_min_end
        End If

        GetPegoControl().PeFont.SubTitle.Font = font_Name
        GetPegoControl().PePlot.Option.GradientBars = 15
        GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPegoControl().PeFont.MainTitle.Font = font_Name
        GetPegoControl().PeFont.SubTitle.Font = font_Name
        GetPegoControl().PeFont.SizeTitleCntl = 0.8!
        GetPegoControl().PeFont.MainTitle.Bold = True
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        ' Subset and axis labels are blanked so only the point labels and the titles show text.
        GetPegoControl().PeString.SubsetLabels(0) = ""
        GetPegoControl().PeString.XAxisLabel = ""
        GetPegoControl().PeString.YAxisLabel = ""
        GetPegoControl().Refresh()

        GetPegoControl().Visible = True
        AggregateButton.Visible = False
        Cursor.Current = Cursors.Default
        GetPegoControl().Visible = True
        GetPegoControl().PeFunction.ReinitializeResetImage()
        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        ' ErrorCode returns to 0, so the next call takes the non-333 path unless other code sets
        ' it again before then.
        DataTools.ErrorCode = 0

    End Sub

End Class
End Namespace
