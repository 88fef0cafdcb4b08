Imports stwn = GalleFen.Translations

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pie Chart - Diagramma a torta (Frequenza parole)
    ''' </summary>
    Private Sub Chart_ParFreq_Torta()
        GetAggregaButton().Visible = False
        Dim a, b, appo, rws, i, i1, i3 As Integer
        Dim perc(50) As Double
        Dim nomi(50) As String
        Dim dtr As DataTable
        Dim inte As Integer

        ' With G_nChars = 1 the command is "Cp" whatever the lemmatization setting; otherwise the
        ' language tool picks it. A tool value outside 1 to 4 leaves CurrentCommand as earlier
        ' code set it.
        If DataTools.G_nChars = 1 And DataTools.G_Lemmatization = 1 Then
            '[nessunCarattere=1 e Lemmatizzazione=Si]
            DataTools.CurrentCommand = "Cp"
        End If
        If DataTools.G_nChars = 1 And DataTools.G_Lemmatization <> 1 Then
            ' [nessunCarattere=1 e Lemmatizzazione <> Si]
            DataTools.CurrentCommand = "Cp"
        End If
        If DataTools.G_nChars <> 1 And DataTools.G_Lemmatization = 1 Then
            ' [nessunCarattere <> 1 e Lemmatizzazione = Si]
            If DataTools.G_chosen_LanguageTool = 1 Then DataTools.CurrentCommand = "C1"
            If DataTools.G_chosen_LanguageTool = 2 Then DataTools.CurrentCommand = "C2"
            If DataTools.G_chosen_LanguageTool = 3 Then DataTools.CurrentCommand = "C3"
            If DataTools.G_chosen_LanguageTool = 4 Then DataTools.CurrentCommand = "C4"
        End If
        If DataTools.G_nChars <> 1 And DataTools.G_Lemmatization <> 1 Then
            ' Without lemmatization, tools 1 and 3 share "W1", while the lemmatized branch keeps
            ' them apart as "C1" and "C3".
            If DataTools.G_chosen_LanguageTool = 1 Or DataTools.G_chosen_LanguageTool = 3 Then DataTools.CurrentCommand = "W1"
            If DataTools.G_chosen_LanguageTool = 2 Then DataTools.CurrentCommand = "W2"
            If DataTools.G_chosen_LanguageTool = 4 Then DataTools.CurrentCommand = "W4"
        End If

        dtr = DataTools.dat_elab_GiveDataTable(DataTools.CurrentCommand)

        inte = 0
        ' Only the first G_TextBoxTotalWord rows are read, so dtr must hold at least that many.
        ' Because the total covers only the plotted words, the slices add up to 100.
        For i1 = 1 To DataTools.G_TextBoxTotalWord
            inte = inte + Val(dtr.Rows(i1 - 1).Item(1))
        Next
        ''' <remarks>Adesso divido ogni parola per il conteggio totale: </remarks>
        appo = 0
        For i3 = 1 To DataTools.G_TextBoxTotalWord
            appo = Val(dtr.Rows(i3 - 1).Item(1))
            ' The slot is picked by the number in column 0, not by the loop counter, so that
            ' column must hold values from 0 to 50. Slots it never names stay at 0. Format rounds
            ' each share before it is stored back as a Double. For example, counts 30, 20 and 10
            ' total 60 and give shares of 50, 33.33 and 16.67 under a two-decimal format.
            perc(Val(dtr.Rows(i3 - 1).Item(0))) = Format(appo / inte * 100, G_NormalDigitFormat)
        Next

        Dim num(50) As Single
        ' perc, nomi and num only reach index 50, so G_TextBoxTotalWord above 50 runs past their
        ' ends. Slot 0 is never plotted.
        For i = 1 To DataTools.G_TextBoxTotalWord
            nomi(i) = G_Tab & Str(i)
            num(i) = perc(i)
        Next
        ' After the loop, i is one past G_TextBoxTotalWord, so rws equals it. With zero words the
        ' loop is skipped, i stays 1 and rws is 0.
        rws = i - 1

        GetPepsoControl().Visible = False
        GetPegoControl().Visible = True

        ' Clears the settings and image left by the previous chart before the new point count and
        ' values are loaded.
        GetPepsoControl().PeFunction.Reinitialize()
        GetPepsoControl().PeFunction.ReinitializeResetImage()
        GetPepsoControl().PeFunction.Reset()
        ' Both controls stay hidden while the chart is rebuilt; Pepso is shown again only after
        ' every setting is applied.
        GetPegoControl().Visible = False
        GetPepsoControl().Visible = False

        ''' <summary>First determine how many values will be plotted</summary>
        GetPepsoControl().PeData.Subsets = 0
        GetPepsoControl().PeData.Points = rws
        ''' <summary>Set the values for each subset followed by the single value</summary>
        a = 0
        For b = 1 To rws
            GetPepsoControl().PeString.PointLabels(a) = nomi(b)
            GetPepsoControl().PeData.X(0, a) = num(b)
            a = a + 1
        Next
        ' Sixteen fixed colors at indices 0 to 15. Chart_ParSim_Torta repeats the same list, so a
        ' change belongs in both.
        GetPepsoControl().PeColor.SubsetColors(0) = Color.FromArgb(255, 198, 0, 0)
        GetPepsoControl().PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 198, 0)
        GetPepsoControl().PeColor.SubsetColors(2) = Color.FromArgb(255, 198, 198, 0)
        GetPepsoControl().PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 198)
        GetPepsoControl().PeColor.SubsetColors(4) = Color.FromArgb(255, 198, 0, 198)
        GetPepsoControl().PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 198, 198)
        GetPepsoControl().PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)
        GetPepsoControl().PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)
        GetPepsoControl().PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)
        GetPepsoControl().PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)
        GetPepsoControl().PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)
        GetPepsoControl().PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)
        GetPepsoControl().PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)
        GetPepsoControl().PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)
        GetPepsoControl().PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)
        GetPepsoControl().PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)

        GetPepsoControl().PeString.MainTitle = stwn.stw_getTranslation(469) ' "parole più frequenti" 
        GetPepsoControl().PeFonts.MainTitle.Font = "Arial"

        GetPepsoControl().PeString.SubTitle = stwn.stw_getTranslation(470) & DataTools.Messages(1396) & stwn.stw_getTranslation(1523) ' "Primi " & " parole"
        GetPepsoControl().PeFonts.SubTitle.Font = "Arial"

        GetPepsoControl().PeUserInterface.Allow.FocalRect = False
        GetPepsoControl().PeData.Precision = Gigasoft.ProEssentials.Enums.DataPrecision.OneDecimal

        GetPepsoControl().PePlot.DataShadows = Gigasoft.ProEssentials.Enums.DataShadows.ThreeDimensional
        GetPepsoControl().PePlot.Show3DShadow = False
        GetPepsoControl().PeUserInterface.AutoExplode = Gigasoft.ProEssentials.Enums.AutoExplode.AllSubsets
        GetPepsoControl().PeConfigure.PrepareImages = True
        GetPepsoControl().PeConfigure.CacheBmp = True
        GetPepsoControl().PeFonts.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Medium
        GetPepsoControl().PeFonts.Fixed = True

        GetPepsoControl().PeColor.BitmapGradientMode = True
        GetPepsoControl().PeColor.QuickStyle = Gigasoft.ProEssentials.Enums.QuickStyle.MediumInset
        GetPepsoControl().PeString.TextShadows = Gigasoft.ProEssentials.Enums.TextShadows.BoldText

        ' MainTitle BOLD
        GetPepsoControl().PeFonts.MainTitle.Bold = True
        ' SubTitle BOLD
        GetPepsoControl().PeFonts.SubTitle.Bold = True
        ' MESBOX BOLD
        GetPepsoControl().PeFonts.Label.Bold = True

        GetPepsoControl().PeFonts.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Medium

        GetPepsoControl().PeSpecial.DpiX = 600
        GetPepsoControl().PeSpecial.DpiY = 600

        GetPepsoControl().PeConfigure.RenderEngine = Gigasoft.ProEssentials.Enums.RenderEngine.GdiPlus

        ' Turn on Anti_Aliasing of Text and Graphics.
        GetPepsoControl().PeConfigure.AntiAliasText = True
        GetPepsoControl().PeConfigure.AntiAliasGraphics = True

        ' Reinitialize image so the above take effect.
        GetPepsoControl().PeFunction.ReinitializeResetImage()

        ' Turns off the gradient switched on above. The values set last, including FontSize Large
        ' below, are the ones the final ReinitializeResetImage draws.
        GetPepsoControl().PeColor.BitmapGradientMode = False
        GetPepsoControl().PeColor.QuickStyle = Gigasoft.ProEssentials.Enums.QuickStyle.MediumInset

        ' Image Adjust is turned ON for all charts.
        GetPepsoControl().PeConfigure.ImageAdjustLeft = 100
        GetPepsoControl().PeConfigure.ImageAdjustRight = 100
        GetPepsoControl().PeConfigure.ImageAdjustBottom = 100

        GetPepsoControl().PeColor.Desk = Color.FromArgb(255, 102, 153, 255)
        GetPepsoControl().PeColor.GraphBackground = Color.FromArgb(255, 102, 153, 255)
        GetPepsoControl().PeColor.GraphForeground = Color.FromArgb(255, 255, 255, 255)
        GetPepsoControl().PeColor.Text = Color.FromArgb(255, 255, 255, 255)
        ' Same color as Desk and GraphBackground, so the form around the chart does not show as a
        ' separate border.
        Me.BackColor = ColorTranslator.FromOle(RGB(102, 153, 255))

        GetPepsoControl().PeFonts.SizeTitleCntl = 0.8F
        GetPepsoControl().PeFonts.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Large
        GetPepsoControl().PeUserInterface.Dialog.ExportTypeDef = Gigasoft.ProEssentials.Enums.ExportTypeDef.Bmp

        Cursor.Current = Cursors.Default
        GetPepsoControl().Visible = True
        GetPepsoControl().PeFunction.ReinitializeResetImage()

        Me.Text = stwn.stw_getTranslation(33) & " - " & stwn.stw_getTranslation(469)
        ' Only this chart sets the flag; Chart_ParSim_Torta leaves it unchanged.
        DataTools.G_generationChart = 1
    End Sub

    ''' <summary>
    ''' Pie Chart - Diagramma a torta
    ''' </summary>
    Private Sub Chart_ParSim_Torta()
        ' Hides all three chart controls first; Pego and Pesgo are not shown again in this method.
        GetPegoControl().Visible = False
        GetPepsoControl().Visible = False
        GetPesgoControl().Visible = False
        Dim a, i1 As Integer
        Dim Titolo As String
        Dim Totale, rws As Integer
        ' The stored value is upper-cased before comparing, so it matches only if Messages(1298)
        ' is itself upper case. In that case no data is loaded; the message is shown and
        ' MyShowYearlyChartDials draws the values as bars.
        If DataTools.G_SingleNgram = 2 And UCase(DataTools.G_NgramFrequency(2)) = DataTools.Messages(1298) Then
            MsgBox(stwn.stw_getTranslation(1525))
            GetPepsoControl().Visible = True
            MyShowYearlyChartDials()
        Else
            GetAggregaButton().Visible = False
            ShortHelp.Left = 280
            GetPegoControl().Visible = False

            Titolo = DataTools.LanguageCodes(7)
            rws = DataTools.ResultCount

            ' First determine how many values will be plotted
            GetPepsoControl().PeData.Subsets = 0

            Totale = 0
            For i1 = 1 To rws
                Totale = Totale + Val(DataTools.ResultValues(i1))
                ' Every value is checked before PeData.Points is set, because a pie cannot draw a
                ' negative share. The first negative value shows the message and ends the method.
                If Val(DataTools.ResultValues(i1)) < 0 Then
                    MsgBox(stwn.stw_getTranslation(1525))
                    MyShowYearlyChartDials()
                    Exit Sub
                End If
            Next

            ' Set only after every value has passed the check above.
            GetPepsoControl().PeData.Points = rws

            ' Set the values for each subset followed by the single value
            a = 0
            For i1 = 1 To rws
                GetPepsoControl().PeString.PointLabels(a) = DataTools.ResultRows(i1)
                ' Shares are fractions of 1, not percentages as in Chart_ParFreq_Torta: values 3
                ' and 1 give 0.75 and 0.25. Only negatives are rejected above, so if every value
                ' is 0, Totale is 0 and each share is NaN.
                GetPepsoControl().PeData.X(0, a) = Val(DataTools.ResultValues(i1)) / Totale
                a = a + 1
            Next

            GetPepsoControl().PeFunction.Reinitialize()
            GetPepsoControl().PeFunction.ReinitializeResetImage()
            GetPepsoControl().Visible = False
            GetPepsoControl().Visible = True

            GetPepsoControl().PeColor.SubsetColors(0) = Color.FromArgb(255, 198, 0, 0)
            GetPepsoControl().PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 198, 0)
            GetPepsoControl().PeColor.SubsetColors(2) = Color.FromArgb(255, 198, 198, 0)
            GetPepsoControl().PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 198)
            GetPepsoControl().PeColor.SubsetColors(4) = Color.FromArgb(255, 198, 0, 198)
            GetPepsoControl().PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 198, 198)
            GetPepsoControl().PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)
            GetPepsoControl().PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)
            GetPepsoControl().PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)
            GetPepsoControl().PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)
            GetPepsoControl().PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)
            GetPepsoControl().PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)
            GetPepsoControl().PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)
            GetPepsoControl().PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)
            GetPepsoControl().PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)
            GetPepsoControl().PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)

            GetPepsoControl().PeString.MainTitle = UCase(Titolo)
            GetPepsoControl().PeFonts.MainTitle.Font = "Arial"
            ' Unlike Chart_ParFreq_Torta, Messages(1396) is upper-cased here.
            GetPepsoControl().PeString.SubTitle = stwn.stw_getTranslation(470) & UCase(DataTools.Messages(1396)) & stwn.stw_getTranslation(1523) ' "Primi " & " parole"
            GetPepsoControl().PeFonts.SubTitle.Font = "Arial"

            GetPepsoControl().PeUserInterface.Allow.FocalRect = False

            GetPepsoControl().PeData.Precision = Gigasoft.ProEssentials.Enums.DataPrecision.OneDecimal

            GetPepsoControl().PePlot.DataShadows = Gigasoft.ProEssentials.Enums.DataShadows.ThreeDimensional
            GetPepsoControl().PePlot.Show3DShadow = False

            GetPepsoControl().PeUserInterface.AutoExplode = Gigasoft.ProEssentials.Enums.AutoExplode.AllSubsets
            GetPepsoControl().PeConfigure.PrepareImages = True
            GetPepsoControl().PeConfigure.CacheBmp = True

            GetPepsoControl().PeFonts.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Medium
            GetPepsoControl().PeFonts.Fixed = True

            GetPepsoControl().PeColor.BitmapGradientMode = True
            GetPepsoControl().PeColor.QuickStyle = Gigasoft.ProEssentials.Enums.QuickStyle.MediumInset
            GetPepsoControl().PeString.TextShadows = Gigasoft.ProEssentials.Enums.TextShadows.BoldText

            GetPepsoControl().PeFonts.MainTitle.Bold = True
            GetPepsoControl().PeFonts.SubTitle.Bold = True
            GetPepsoControl().PeFonts.Label.Bold = True
            GetPepsoControl().PeFonts.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Medium

            GetPepsoControl().PeSpecial.DpiX = 600
            GetPepsoControl().PeSpecial.DpiY = 600

            GetPepsoControl().PeConfigure.RenderEngine = Gigasoft.ProEssentials.Enums.RenderEngine.GdiPlus
            GetPepsoControl().PeConfigure.AntiAliasText = True
            GetPepsoControl().PeConfigure.AntiAliasGraphics = True

            ' As in the other chart, this turns off the gradient set above, and FontSize Large
            ' below overrides the earlier Medium settings.
            GetPepsoControl().PeColor.BitmapGradientMode = False
            GetPepsoControl().PeColor.QuickStyle = Gigasoft.ProEssentials.Enums.QuickStyle.MediumInset

            ' Image Adjust is turned ON for all charts.
            GetPepsoControl().PeConfigure.ImageAdjustLeft = 100
            GetPepsoControl().PeConfigure.ImageAdjustRight = 100
            GetPepsoControl().PeConfigure.ImageAdjustBottom = 100

            ' change the colors
            GetPepsoControl().PeColor.Desk = Color.FromArgb(255, 102, 153, 255)
            GetPepsoControl().PeColor.GraphBackground = Color.FromArgb(255, 102, 153, 255)
            GetPepsoControl().PeColor.GraphForeground = Color.FromArgb(255, 255, 255, 255)
            GetPepsoControl().PeColor.Text = Color.FromArgb(255, 255, 255, 255)

            GetPepsoControl().PeFonts.SizeTitleCntl = 0.8F
            GetPepsoControl().PeFonts.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Large
            GetPepsoControl().PeUserInterface.Dialog.ExportTypeDef = Gigasoft.ProEssentials.Enums.ExportTypeDef.Bmp

            Cursor.Current = Cursors.Default
            GetPepsoControl().Visible = True
            GetPepsoControl().PeFunction.ReinitializeResetImage()
            Me.BackColor = ColorTranslator.FromOle(RGB(102, 153, 255))
        End If
    End Sub

End Class

End Namespace
