' Builds two pie charts on the form's PepcoControl, a Gigasoft ProEssentials chart control.
' Chart_ParFreq_Torta picks a data command from the DataTools settings, reads a DataTable, turns
' its count column into percentages and plots them labelled by rank number. Chart_ParSim_Torta
' plots DataTools.ResultValues as fractions of their sum, labelled by ResultRows, and hands off to
' MyShowYearlyChartDials when the data is not drawn as a pie. Both load every value into subset 0,
' one slice per point, then set colours, titles, fonts and rendering options. Both make the
' control visible and call ReinitializeResetImage last, so the final image is built with all of
' those settings.
Imports stwn = GalleFen.Translations

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pie Chart - Diagramma a torta (Frequenza parole)
    ''' </summary>
    Private Sub Chart_ParFreq_Torta()
        AggregateButton.Visible = False
        Dim a, b, appo, rws, i, i1, i3 As Integer
        ' perc and nomi have slots 0 to 50, and nomi and num are filled from index 1, so
        ' G_TextBoxTotalWord must not exceed 50.
        Dim perc(50) As Double
        Dim nomi(50) As String
        Dim dtr As DataTable
        Dim inte As Integer

        ' The four tests cover every combination of G_nChars = 1 and G_Lemmatization = 1. With
        ' G_nChars = 1 the command is "Cp" whatever the lemmatization setting.
        If DataTools.G_nChars = 1 And DataTools.G_Lemmatization = 1 Then
            '[nessunCarattere=1 e Lemmatizzazione=Si]
            DataTools.CurrentCommand = "Cp"
        End If
        If DataTools.G_nChars = 1 And DataTools.G_Lemmatization <> 1 Then
            ' [nessunCarattere=1 e Lemmatizzazione <> Si]
            DataTools.CurrentCommand = "Cp"
        End If
        ' If G_chosen_LanguageTool is outside 1 to 4, neither this branch nor the next assigns
        ' anything, and CurrentCommand keeps its previous value.
        If DataTools.G_nChars <> 1 And DataTools.G_Lemmatization = 1 Then
            ' [nessunCarattere <> 1 e Lemmatizzazione = Si]
            If DataTools.G_chosen_LanguageTool = 1 Then DataTools.CurrentCommand = "C1"
            If DataTools.G_chosen_LanguageTool = 2 Then DataTools.CurrentCommand = "C2"
            If DataTools.G_chosen_LanguageTool = 3 Then DataTools.CurrentCommand = "C3"
            If DataTools.G_chosen_LanguageTool = 4 Then DataTools.CurrentCommand = "C4"
        End If
        If DataTools.G_nChars <> 1 And DataTools.G_Lemmatization <> 1 Then
            ' Without lemmatization, tools 1 and 3 share "W1". With lemmatization each tool has
            ' its own "C" command.
            If DataTools.G_chosen_LanguageTool = 1 Or DataTools.G_chosen_LanguageTool = 3 Then DataTools.CurrentCommand = "W1"
            If DataTools.G_chosen_LanguageTool = 2 Then DataTools.CurrentCommand = "W2"
            If DataTools.G_chosen_LanguageTool = 4 Then DataTools.CurrentCommand = "W4"
        End If

        ' Rows are read by position below, so the table must hold at least G_TextBoxTotalWord
        ' rows, with a slot number in column 0 and a count in column 1.
        dtr = DataTools.dat_elab_GiveDataTable(DataTools.CurrentCommand)

        inte = 0
        ' inte is the total of the counts. Val returns a Double, and storing the sum back into an
        ' Integer rounds it, so fractional counts are rounded at each step.
        For i1 = 1 To DataTools.G_TextBoxTotalWord
            inte = inte + Val(dtr.Rows(i1 - 1).Item(1))
        Next
        ''' <remarks>Adesso divido ogni parola per il conteggio totale: </remarks>
        appo = 0
        For i3 = 1 To DataTools.G_TextBoxTotalWord
            appo = Val(dtr.Rows(i3 - 1).Item(1))
            ' The slot is taken from the row's column-0 value, not from the row's position. For
            ' example, counts 5, 3 and 2 give inte 10 and percentages 50, 30 and 20. Format yields
            ' text, which is converted back to Double on assignment, so the stored value carries
            ' the format's rounding.
            perc(Val(dtr.Rows(i3 - 1).Item(0))) = Format(appo / inte * 100, G_NormalDigitFormat)
        Next

        Dim num(50) As Single
        For i = 1 To DataTools.G_TextBoxTotalWord
            ' The labels are only a tab plus the rank number. Str puts a leading space before
            ' non-negative numbers.
            nomi(i) = G_Tab & Str(i)
            num(i) = perc(i)
        Next
        ' After the loop, i is G_TextBoxTotalWord + 1, so rws equals the word count, or 0 when
        ' there are no words.
        rws = i - 1

        PepcoControl.Visible = False
        GetPegoControl().Visible = True

        ' The control is reset before any data or style is set, so nothing from a previous chart
        ' carries over. Both controls stay hidden while the chart is built.
        PepcoControl.PeFunction.Reinitialize()
        PepcoControl.PeFunction.ReinitializeResetImage()
        PepcoControl.PeFunction.Reset()
        GetPegoControl().Visible = False
        PepcoControl.Visible = False

        ''' <summary>First determine how many values will be plotted</summary>
        PepcoControl.PeData.Subsets = 0
        ' With Subsets set to 0, every value goes into row 0 of X, and each point becomes one
        ' slice.
        PepcoControl.PeData.Points = rws
        ''' <summary>Set the values for each subset followed by the single value</summary>
        a = 0
        ' b runs over the 1-based arrays, while a is the zero-based point index on the control.
        For b = 1 To rws
            PepcoControl.PeString.PointLabels(a) = nomi(b)
            PepcoControl.PeData.X(0, a) = num(b)
            a = a + 1
        Next
        ' Sixteen slice colours are set, at indices 0 to 15. Chart_ParSim_Torta uses the same
        ' palette.
        PepcoControl.PeColor.SubsetColors(0) = Color.FromArgb(255, 198, 0, 0)
        PepcoControl.PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 198, 0)
        PepcoControl.PeColor.SubsetColors(2) = Color.FromArgb(255, 198, 198, 0)
        PepcoControl.PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 198)
        PepcoControl.PeColor.SubsetColors(4) = Color.FromArgb(255, 198, 0, 198)
        PepcoControl.PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 198, 198)
        PepcoControl.PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)
        PepcoControl.PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)
        PepcoControl.PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)
        PepcoControl.PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)
        PepcoControl.PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)
        PepcoControl.PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)
        PepcoControl.PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)
        PepcoControl.PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)
        PepcoControl.PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)
        PepcoControl.PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)

        PepcoControl.PeString.MainTitle = stwn.stw_getTranslation(469) ' "parole più frequenti" 
        PepcoControl.PeFonts.MainTitle.Font = "Arial"

        ' The subtitle joins translation 470, Messages(1396) and translation 1523 with no
        ' separators added.
        PepcoControl.PeString.SubTitle = stwn.stw_getTranslation(470) & DataTools.Messages(1396) & stwn.stw_getTranslation(1523) ' "Primi " & " parole"
        PepcoControl.PeFonts.SubTitle.Font = "Arial"

        PepcoControl.PeUserInterface.Allow.FocalRect = False
        ' Slice values are displayed with one decimal place.
        PepcoControl.PeData.Precision = Gigasoft.ProEssentials.Enums.DataPrecision.OneDecimal

        PepcoControl.PePlot.DataShadows = Gigasoft.ProEssentials.Enums.DataShadows.ThreeDimensional
        PepcoControl.PePlot.Show3DShadow = False
        PepcoControl.PeUserInterface.AutoExplode = Gigasoft.ProEssentials.Enums.AutoExplode.AllSubsets
        PepcoControl.PeConfigure.PrepareImages = True
        PepcoControl.PeConfigure.CacheBmp = True
        PepcoControl.PeFonts.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Medium
        PepcoControl.PeFonts.Fixed = True

        ' BitmapGradientMode is on for the intermediate ReinitializeResetImage below and is
        ' switched off again after it.
        PepcoControl.PeColor.BitmapGradientMode = True
        PepcoControl.PeColor.QuickStyle = Gigasoft.ProEssentials.Enums.QuickStyle.MediumInset
        PepcoControl.PeString.TextShadows = Gigasoft.ProEssentials.Enums.TextShadows.BoldText

        ' MainTitle BOLD
        PepcoControl.PeFonts.MainTitle.Bold = True
        ' SubTitle BOLD
        PepcoControl.PeFonts.SubTitle.Bold = True
        ' MESBOX BOLD
        PepcoControl.PeFonts.Label.Bold = True

        PepcoControl.PeFonts.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Medium

        ' The control renders its image at 600 dpi on both axes.
        PepcoControl.PeSpecial.DpiX = 600
        PepcoControl.PeSpecial.DpiY = 600

        PepcoControl.PeConfigure.RenderEngine = Gigasoft.ProEssentials.Enums.RenderEngine.GdiPlus

        ' Turn on Anti_Aliasing of Text and Graphics.
        PepcoControl.PeConfigure.AntiAliasText = True
        PepcoControl.PeConfigure.AntiAliasGraphics = True

        ' Reinitialize image so the above take effect.
        PepcoControl.PeFunction.ReinitializeResetImage()

        PepcoControl.PeColor.BitmapGradientMode = False
        PepcoControl.PeColor.QuickStyle = Gigasoft.ProEssentials.Enums.QuickStyle.MediumInset

        ' Image Adjust is turned ON for all charts.
        PepcoControl.PeConfigure.ImageAdjustLeft = 100
        PepcoControl.PeConfigure.ImageAdjustRight = 100
        PepcoControl.PeConfigure.ImageAdjustBottom = 100

        ' The desk, the graph background and the form's BackColor share one blue, so the chart
        ' blends into the form. Text and foreground are white.
        PepcoControl.PeColor.Desk = Color.FromArgb(255, 102, 153, 255)
        PepcoControl.PeColor.GraphBackground = Color.FromArgb(255, 102, 153, 255)
        PepcoControl.PeColor.GraphForeground = Color.FromArgb(255, 255, 255, 255)
        PepcoControl.PeColor.Text = Color.FromArgb(255, 255, 255, 255)
        ' RGB builds an OLE colour value, and FromOle turns it into the same blue as the FromArgb
        ' calls above.
        Me.BackColor = ColorTranslator.FromOle(RGB(102, 153, 255))

        PepcoControl.PeFonts.SizeTitleCntl = 0.8F
        PepcoControl.PeFonts.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Large
        PepcoControl.PeUserInterface.Dialog.ExportTypeDef = Gigasoft.ProEssentials.Enums.ExportTypeDef.Bmp

        Cursor.Current = Cursors.Default
        ' The control is made visible before the last ReinitializeResetImage, so the final image
        ' uses every setting above.
        PepcoControl.Visible = True
        PepcoControl.PeFunction.ReinitializeResetImage()

        Me.Text = stwn.stw_getTranslation(33) & " - " & stwn.stw_getTranslation(469)
        ' This flag is set only by this method; Chart_ParSim_Torta does not set it.
        DataTools.G_generationChart = 1
    End Sub

    ''' <summary>
    ''' Pie Chart - Diagramma a torta
    ''' </summary>
    Private Sub Chart_ParSim_Torta()
        ' Both branches start with all three chart controls hidden.
        GetPegoControl().Visible = False
        PepcoControl.Visible = False
        GetPesgoControl().Visible = False
        Dim a, i1 As Integer
        Dim Titolo As String
        Dim Totale, rws As Integer
        ' The stored value is upper-cased before comparing, so it matches only if Messages(1298)
        ' is itself upper case. In that case no data is loaded; the message is shown and
        ' MyShowYearlyChartDials draws the values as bars.
        If DataTools.G_SingleNgram = 2 And UCase(DataTools.G_NgramFrequency(2)) = DataTools.Messages(1298) Then
            MsgBox(stwn.stw_getTranslation(1525))
            PepcoControl.Visible = True
            MyShowYearlyChartDials()
        Else
            AggregateButton.Visible = False
            ShortHelp.Left = 280
            GetPegoControl().Visible = False

            ' The title comes from LanguageCodes(7) and is shown upper-cased. ResultValues and
            ' ResultRows are read from index 1 to ResultCount.
            Titolo = DataTools.LanguageCodes(7)
            rws = DataTools.ResultCount

            ' First determine how many values will be plotted
            PepcoControl.PeData.Subsets = 0

            Totale = 0
            ' Totale is an Integer, so each Val result is rounded as it is added. A negative value
            ' shows a message, calls MyShowYearlyChartDials and leaves the method before any point
            ' is loaded.
            For i1 = 1 To rws
                Totale = Totale + Val(DataTools.ResultValues(i1))
                If Val(DataTools.ResultValues(i1)) < 0 Then
                    MsgBox(stwn.stw_getTranslation(1525))
                    MyShowYearlyChartDials()
                    Exit Sub
                End If
            Next

            ' Points is set only after every value has passed the negative check.
            PepcoControl.PeData.Points = rws

            ' Set the values for each subset followed by the single value
            a = 0
            For i1 = 1 To rws
                PepcoControl.PeString.PointLabels(a) = DataTools.ResultRows(i1)
                ' Each slice is the value divided by the total, a fraction rather than the
                ' percentage used by Chart_ParFreq_Torta. For example, values 2 and 6 give Totale
                ' 8 and slices 0.25 and 0.75. "/" returns a Double even though Totale is an
                ' Integer.
                PepcoControl.PeData.X(0, a) = Val(DataTools.ResultValues(i1)) / Totale
                a = a + 1
            Next

            ' Unlike the frequency pie, data is loaded before the reinitialize calls, and no Reset
            ' is made. The control is then hidden and shown again.
            PepcoControl.PeFunction.Reinitialize()
            PepcoControl.PeFunction.ReinitializeResetImage()
            PepcoControl.Visible = False
            PepcoControl.Visible = True

            PepcoControl.PeColor.SubsetColors(0) = Color.FromArgb(255, 198, 0, 0)
            PepcoControl.PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 198, 0)
            PepcoControl.PeColor.SubsetColors(2) = Color.FromArgb(255, 198, 198, 0)
            PepcoControl.PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 198)
            PepcoControl.PeColor.SubsetColors(4) = Color.FromArgb(255, 198, 0, 198)
            PepcoControl.PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 198, 198)
            PepcoControl.PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)
            PepcoControl.PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)
            PepcoControl.PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)
            PepcoControl.PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)
            PepcoControl.PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)
            PepcoControl.PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)
            PepcoControl.PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)
            PepcoControl.PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)
            PepcoControl.PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)
            PepcoControl.PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)

            PepcoControl.PeString.MainTitle = UCase(Titolo)
            PepcoControl.PeFonts.MainTitle.Font = "Arial"
            ' Unlike the frequency pie, Messages(1396) is upper-cased in this subtitle.
            PepcoControl.PeString.SubTitle = stwn.stw_getTranslation(470) & UCase(DataTools.Messages(1396)) & stwn.stw_getTranslation(1523) ' "Primi " & " parole"
            PepcoControl.PeFonts.SubTitle.Font = "Arial"

            PepcoControl.PeUserInterface.Allow.FocalRect = False

            PepcoControl.PeData.Precision = Gigasoft.ProEssentials.Enums.DataPrecision.OneDecimal

            PepcoControl.PePlot.DataShadows = Gigasoft.ProEssentials.Enums.DataShadows.ThreeDimensional
            PepcoControl.PePlot.Show3DShadow = False

            PepcoControl.PeUserInterface.AutoExplode = Gigasoft.ProEssentials.Enums.AutoExplode.AllSubsets
            PepcoControl.PeConfigure.PrepareImages = True
            PepcoControl.PeConfigure.CacheBmp = True

            PepcoControl.PeFonts.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Medium
            PepcoControl.PeFonts.Fixed = True

            PepcoControl.PeColor.BitmapGradientMode = True
            PepcoControl.PeColor.QuickStyle = Gigasoft.ProEssentials.Enums.QuickStyle.MediumInset
            PepcoControl.PeString.TextShadows = Gigasoft.ProEssentials.Enums.TextShadows.BoldText

            PepcoControl.PeFonts.MainTitle.Bold = True
            PepcoControl.PeFonts.SubTitle.Bold = True
            PepcoControl.PeFonts.Label.Bold = True
            PepcoControl.PeFonts.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Medium

            PepcoControl.PeSpecial.DpiX = 600
            PepcoControl.PeSpecial.DpiY = 600

            PepcoControl.PeConfigure.RenderEngine = Gigasoft.ProEssentials.Enums.RenderEngine.GdiPlus
            PepcoControl.PeConfigure.AntiAliasText = True
            PepcoControl.PeConfigure.AntiAliasGraphics = True

            ' No ReinitializeResetImage runs between turning BitmapGradientMode on above and off
            ' here, unlike the frequency pie.
            PepcoControl.PeColor.BitmapGradientMode = False
            PepcoControl.PeColor.QuickStyle = Gigasoft.ProEssentials.Enums.QuickStyle.MediumInset

            ' Image Adjust is turned ON for all charts.
            PepcoControl.PeConfigure.ImageAdjustLeft = 100
            PepcoControl.PeConfigure.ImageAdjustRight = 100
            PepcoControl.PeConfigure.ImageAdjustBottom = 100

            ' change the colors
            PepcoControl.PeColor.Desk = Color.FromArgb(255, 102, 153, 255)
            PepcoControl.PeColor.GraphBackground = Color.FromArgb(255, 102, 153, 255)
            PepcoControl.PeColor.GraphForeground = Color.FromArgb(255, 255, 255, 255)
            PepcoControl.PeColor.Text = Color.FromArgb(255, 255, 255, 255)

            PepcoControl.PeFonts.SizeTitleCntl = 0.8F
            PepcoControl.PeFonts.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Large
            PepcoControl.PeUserInterface.Dialog.ExportTypeDef = Gigasoft.ProEssentials.Enums.ExportTypeDef.Bmp

            Cursor.Current = Cursors.Default
            PepcoControl.Visible = True
            ' This final rebuild comes after the control is shown, so the image reflects all the
            ' settings made in this branch.
            PepcoControl.PeFunction.ReinitializeResetImage()
            ' The form background matches the chart's desk colour.
            Me.BackColor = ColorTranslator.FromOle(RGB(102, 153, 255))
        End If
    End Sub

End Class

End Namespace
