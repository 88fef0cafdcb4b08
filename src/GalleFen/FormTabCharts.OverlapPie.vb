' Builds a four-slice pie chart of how two categories overlap within a corpus. Two queries are
' filtered by the same trimmed language value: one gives the corpus size, the other gives a row
' whose columns 1 to 3 hold the two category counts and their shared count. The counts are made
' exclusive and turned into fractions of the corpus, and the remainder becomes a fourth slice. The
' pie control is reset first, then filled and styled, then reinitialized so the settings take
' effect, and the other chart controls are hidden.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Drawing.Imaging
Imports Code7248.word_reader
Imports SautinSoft.PdfFocus
Imports Gigasoft.ProEssentials

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

    Private Sub PopulateChart()

        AggregateButton.Visible = False
        Dim labels(10) As String
        GetHistogramButton().Visible = True
        GetPieButton().Visible = True

        ''non commentare - serve a resettare i valori ad ogni lancio del grafico
        GetPepcoControl().PeFunction.Reinitialize()
        GetPepcoControl().PeFunction.ReinitializeResetImage()
        GetPepcoControl().PeFunction.Reset()
        ' Used as the filter in both queries and as the chart's main title.
        Dim base_filter As String = Trim(LanguageCodes(10))

        '------matrice a 4 quadrante con valori compresi in 0,1
        CurrentCommand = StringTable.GetString(-1928100788) & base_filter & StringTable.GetString(-1927843274)
        ProbeSize = 0
        ' The scalar result is written into ProbeSize, which must be zeroed first so a query that
        ' returns nothing leaves 0 and triggers the exit below.
        RunScalarQuery(CurrentCommand, ProbeSize)

        Dim corpus_frequency As Integer = ProbeSize  'cioè corpus_frequency = ProbeSize
        Dim dov As DataTable
        Dim base_frequency As Integer = 0

        CurrentCommand = StringTable.GetString(-1927822947) & LanguageCodes(5) & StringTable.GetString(-1927823027) & LanguageCodes(6) & StringTable.GetString(-1928100376) & base_filter & StringTable.GetString(-1927843274)
        dov = GetDataTable(CurrentCommand)

        'check errori 
        If dov.Rows.Count = 0 Then Exit Sub
        ' Both exits happen before any data is set, and the zero check also keeps the divisions
        ' below from dividing by zero.
        If corpus_frequency = 0 Then Exit Sub

        Dim N As Integer = 3
        GetPepcoControl().PeData.Subsets = 0
        GetPepcoControl().PeData.Points = N + 1

        ' The array has indices 0 to 4; index 0 is unused, 1 to 3 hold the query columns and 4
        ' holds the remainder.
        Dim value(N + 1) As Single


        Try
            For i = 1 To N
                labels(i) = dov.Columns(i).Caption
                value(i) = dov.Rows(0).Item(i)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Column 3 is the shared count, so subtracting it leaves only the items in each category
        ' alone. For example, 50, 30 and 10 become 40, 20 and 10.
        value(1) -= value(3)
        value(2) -= value(3)

        ' Adds the exclusive counts before dividing. Continuing the example with a corpus of 200,
        ' base_frequency is 70 and the slices become 0.2, 0.1 and 0.05.
        For i = 1 To N
            base_frequency += value(i)
            value(i) /= corpus_frequency
        Next


        ' Items in neither category: (200 - 70) / 200 = 0.65, so the four slices sum to 1.
        value(N + 1) = (corpus_frequency - base_frequency) / corpus_frequency

        GetPepcoControl().PeString.PointLabels(0) = labels(1)
        ' The overlap slice is labelled with both category labels joined together, and it is
        ' placed between the two single-category slices.
        GetPepcoControl().PeString.PointLabels(1) = labels(1) & labels(2)
        GetPepcoControl().PeString.PointLabels(2) = labels(2)
        GetPepcoControl().PeString.PointLabels(3) = UCase(Messages(1401))

        GetPepcoControl().PeData.X(0, 0) = value(1)
        GetPepcoControl().PeData.X(0, 1) = value(3)
        GetPepcoControl().PeData.X(0, 2) = value(2)
        GetPepcoControl().PeData.X(0, 3) = value(4)

        GetPegoControl().Visible = False
        GetPepcoControl().Visible = False
        GetPegoControl().Visible = False
        GetPesgoControl().Visible = False

        GetPepcoControl().Visible = True

        GetPepcoControl().PeData.Y(0, 3) = 1.0F
        ' Red, green, blue and white, each with alpha 180, are applied to the four slices in the
        ' same order as the points.
        GetPepcoControl().PeColor.SubsetColors(0) = Color.FromArgb(180, 255, 0, 0)
        GetPepcoControl().PeColor.SubsetColors(1) = Color.FromArgb(180, 0, 255, 0)
        GetPepcoControl().PeColor.SubsetColors(2) = Color.FromArgb(180, 0, 0, 255)
        GetPepcoControl().PeColor.SubsetColors(3) = Color.FromArgb(180, 255, 255, 255)  'corpus la matriciona prima 


        GetPepcoControl().PeString.MainTitle = UCase(base_filter)
        GetPepcoControl().PeFonts.MainTitle.Font = StringTable.GetString(-1927846798)
        GetPepcoControl().PeString.SubTitle = StringTable.GetString(-1927861869) & UCase(Messages(1396)) & StringTable.GetString(-1927847559)
        GetPepcoControl().PeFonts.SubTitle.Font = StringTable.GetString(-1927846798)

        GetPepcoControl().PeUserInterface.Allow.FocalRect = False
        GetPepcoControl().PeData.Precision = Enums.DataPrecision.OneDecimal
        GetPepcoControl().PePlot.DataShadows = Enums.DataShadows.ThreeDimensional

        GetPepcoControl().PePlot.Show3DShadow = False
        GetPepcoControl().PeUserInterface.AutoExplode = CType(1, Enums.AutoExplode)

        GetPepcoControl().PeConfigure.PrepareImages = True
        GetPepcoControl().PeConfigure.CacheBmp = True

        GetPepcoControl().PeFonts.FontSize = Enums.FontSize.Medium

        GetPepcoControl().PeFonts.Fixed = True
        ' Gradient mode and font size are set again further down. The values in place when the
        ' control is reinitialized at the end are the ones that apply.
        GetPepcoControl().PeColor.BitmapGradientMode = True
        GetPepcoControl().PeColor.QuickStyle = Enums.QuickStyle.MediumInset
        GetPepcoControl().PeString.TextShadows = Enums.TextShadows.Shadows
        GetPepcoControl().PeFonts.MainTitle.Bold = True
        GetPepcoControl().PeFonts.SubTitle.Bold = True
        GetPepcoControl().PeFonts.Label.Bold = True

        GetPepcoControl().PeFonts.FontSize = Enums.FontSize.Medium

        GetPepcoControl().PeSpecial.DpiX = 600
        GetPepcoControl().PeSpecial.DpiY = 600

        GetPepcoControl().PeConfigure.RenderEngine = Enums.RenderEngine.GdiPlus


        GetPepcoControl().PeConfigure.AntiAliasText = True
        GetPepcoControl().PeConfigure.AntiAliasGraphics = True
        GetPepcoControl().PeFunction.ReinitializeResetImage()

        GetPepcoControl().PeColor.BitmapGradientMode = False
        GetPepcoControl().PeColor.QuickStyle = Enums.QuickStyle.MediumInset
        GetPepcoControl().PeColor.Desk = Color.FromArgb(255, 102, 153, 255)
        GetPepcoControl().PeColor.GraphBackground = Color.FromArgb(255, 102, 153, 255)
        GetPepcoControl().PeColor.GraphForeground = Color.FromArgb(255, 255, 255, 255)
        GetPepcoControl().PeColor.Text = Color.FromArgb(255, 255, 255, 255)

        ' The form background uses the same RGB as the chart desk so the two look continuous.
        Me.BackColor = ColorTranslator.FromOle(RGB(102, 153, 255))
        GetPepcoControl().PeFonts.SizeTitleCntl = 0.8F

        GetPepcoControl().PeFonts.FontSize = Enums.FontSize.Large
        GetPepcoControl().PeUserInterface.Dialog.ExportTypeDef = CType(2, Enums.ExportTypeDef)


        GetPepcoControl().PeConfigure.ImageAdjustLeft = 100
        GetPepcoControl().PeConfigure.ImageAdjustRight = 100
        GetPepcoControl().PeConfigure.ImageAdjustBottom = 100

        Cursor.Current = Cursors.Default
        GetPegoControl().Visible = False
        GetPesgoControl().Visible = False
        ' Reinitializes once all settings are made, so the chart is rebuilt with the final data
        ' and styling before it is shown.
        GetPepcoControl().PeFunction.Reinitialize()
        GetPepcoControl().PeFunction.ReinitializeResetImage()
        GetPepcoControl().Visible = True
        Me.Text = UCase(Trim(Messages(34)))

    End Sub


End Class
End Namespace
