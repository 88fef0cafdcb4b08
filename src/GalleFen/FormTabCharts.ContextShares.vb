' RebuildChart loads a label-plus-counts table through DataTools, replaces blank cells with zero,
' and computes per-row and per-column totals. With no more than 30 rows, it normalizes the counts
' with ReportExporter.MatrixNormalization and, when DataTools is not busy, shows a per-cell result
' table. It then redraws the Pego control as a percent-stacked bar chart of each row's shares and
' hides the other charts and buttons. DataTools.CurrentCommand, ErrorCode and IsBusy are shared
' state read and written throughout. HandleCustomMenu reacts to the Pesgo custom menu by setting
' DataTools.DotsSelected and calling PopulateChart3.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials.EventArg

Namespace GalleFen

Partial Public Class FormTabCharts
    Inherits Form

    Private Sub RebuildChart()

        Dim col As String
        Dim i, j As Integer
        ' Only the length of this language code is used later, as the offset for trimming point
        ' labels.
        Dim languageCode As String = DataTools.LanguageCodes(4)
        Dim WordsLabelsLen As Integer = Len(languageCode)

        ' The same table name is dropped here before the command runs and dropped again once its
        ' rows have been loaded into dt_Original.
        DataTools.DropTable(StringTable.GetString(-1927810695))
        ' NormalizationMode 10 picks one command variant. Otherwise, a not-busy state with
        ' ErrorCode other than 577 picks a variant built around languageCode, and any other state
        ' uses a fixed command.
        If DataTools.NormalizationMode <> 10 Then
            If Not DataTools.IsBusy And DataTools.ErrorCode <> 577 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928165385) & languageCode & StringTable.GetString(-1928165488) & languageCode & StringTable.GetString(-1928165576)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928166183)
            End If
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1928165385) & languageCode & StringTable.GetString(-1928166383) & languageCode & StringTable.GetString(-1928165576)
        End If
        DataTools.ApplyCommand(DataTools.CurrentCommand)
        Dim COOCfile As String = Nothing
        DataTools.BuildSelectQuery(DataTools.FilterText, COOCfile)

        Dim dt_Original As DataTable = DataTools.LoadTable(DataTools.FilterText)

        ' Column 0 holds the row label and is skipped. Convert.ToString turns DBNull into an empty
        ' string, so null cells also become 0 before the numeric comparisons and divisions below.
        For i = 0 To dt_Original.Rows.Count - 1
            For j = 1 To dt_Original.Columns.Count - 1
                If Convert.ToString(dt_Original.Rows(i)(j)) = String.Empty Then
                    dt_Original.Rows(i)(j) = 0
                End If
            Next
        Next
        DataTools.DropTable(StringTable.GetString(-1927810695))

        Dim rowsLEN As Integer = dt_Original.Rows.Count
        Dim colsLEN As Integer = dt_Original.Columns.Count
        Dim sumR(), sumk(), indexes(,) As Integer

        ' More than 30 rows only shows a message; no statistics are computed and the chart is left
        ' untouched.
        If rowsLEN > 30 Then
            MsgBox(DataTools.Messages(647) & UCase(col) & DataTools.Messages(146) & Str(rowsLEN) & StringTable.GetString(-1927981502) & DataTools.Messages(527))

        Else

            ' Index 0 of sumk and of the first dimension of indexes is never filled, because
            ' variable columns start at 1.
            ReDim sumR(rowsLEN)
            ReDim sumk(colsLEN - 1)
            ReDim indexes(colsLEN - 1, rowsLEN)
            For i = 0 To rowsLEN - 1
                For j = 1 To colsLEN - 1
                    ' Only positive counts are accumulated, so zero or negative cells leave
                    ' indexes at 0. Example: a row of 3, 0, 5 gives sumR 8, sumk(1) += 3 and
                    ' sumk(3) += 5.
                    If dt_Original.Rows(i)(j) > 0 Then
                        sumR(i) += dt_Original.Rows(i)(j)
                        indexes(j, i) = dt_Original.Rows(i)(j)
                        sumk(j) += dt_Original.Rows(i)(j)
                    End If
                Next
            Next
            ' The normalization and result table run only when DataTools is not busy, but the
            ' chart below is built either way.
            If Not DataTools.IsBusy Then
                Dim matRows As Integer = rowsLEN
                Dim matCols As Integer = colsLEN - 1
                Dim transposed As Boolean = False
                ' ErrorCode is held at 1911 only while MatrixNormalization runs and is restored
                ' right after it.
                Dim savedErrorCode As Short = DataTools.ErrorCode
                DataTools.ErrorCode = 1911
                ' mat is filled from row 1 upward, so data row j lands in mat(i, j + 1) and row 0
                ' stays empty.
                Dim mat(matCols, matRows) As Single
                For i = 1 To matCols
                    For j = 0 To matRows - 1
                        mat(i, j + 1) = indexes(i, j)
                    Next
                Next
                ' The values read back from mat when building the result table are whatever
                ' MatrixNormalization leaves in the array.
                ReportExporter.MatrixNormalization(sumk, mat, matRows, matCols, transposed)
                DataTools.ErrorCode = savedErrorCode

                DataTools.DropTable(StringTable.GetString(-1927809784))
                ' This value is pi and is used only in the density formula below.
                Dim MaxFreq As Double = 3.14159265358979
                DataTools.CurrentCommand = StringTable.GetString(-1928165961)
                DataTools.ApplyCommand(DataTools.CurrentCommand)

                ' The five columns hold the row label, the variable name, the raw count, the
                ' normalized value and the computed density.
                Dim ds_AffRows As New DataTable
                ds_AffRows.Columns.Add(StringTable.GetString(-1927923582))
                ds_AffRows.Columns.Add(StringTable.GetString(-1928166098))
                ds_AffRows.Columns.Add(StringTable.GetString(-1927832923))
                ds_AffRows.Columns.Add(StringTable.GetString(-1928166083))
                ds_AffRows.Columns.Add(StringTable.GetString(-1928164672))

                Dim l As String
                Dim varName(colsLEN - 1) As String
                For i = 1 To dt_Original.Columns.Count - 1
                    varName(i) = dt_Original.Columns(i).ColumnName.ToString
                Next
                ' One result row is added per data row and variable pair, so 4 rows with 3
                ' variables give 12 rows.
                For i = 0 To matRows - 1
                    For j = 1 To colsLEN - 1
                        Dim dr_AffRows As DataRow = ds_AffRows.NewRow
                        dr_AffRows(StringTable.GetString(-1927923582)) = dt_Original.Rows(i).Item(0)
                        dr_AffRows(StringTable.GetString(-1928166098)) = varName(j)
                        dr_AffRows(StringTable.GetString(-1927832923)) = dt_Original.Rows(i).Item(j)
                        dr_AffRows(StringTable.GetString(-1928166083)) = mat(j, i + 1)
                        ' The density is exp(-x²/2) / (2·pi) · 2.15. For x = 0 that is 0.1592 ·
                        ' 2.15 ≈ 0.342, and for x = 1 it is 0.1592 · 0.6065 · 2.15 ≈ 0.208.
                        Dim argument As Double = Math.Pow(mat(j, i + 1), 2) * -1 / 2
                        dr_AffRows(StringTable.GetString(-1928164672)) = 1 / (2 * MaxFreq) * Math.Exp(argument) * 2.15
                        ds_AffRows.Rows.Add(dr_AffRows)
                    Next
                Next
                l = StringTable.GetString(-1927809784)
                DataTools.ShowResultTable(ds_AffRows, l)
                ' ErrorCode is left at 888 after the result table has been shown.
                DataTools.ErrorCode = 888
            End If

            ' All three charts are hidden while Pego is reset, resized, reinitialized and reset
            ' again, before any new data is set.
            GetPegoControl().Visible = False
            PepcoControl.Visible = False
            GetPesgoControl().Visible = False

            GetPegoControl().PeFunction.Reset()
            ResizeCharts(Me, New EventArgs)
            GetPegoControl().PeFunction.Reinitialize()
            GetPegoControl().PeFunction.ReinitializeResetImage()
            GetPegoControl().PeFunction.Reset()

            ' Each variable column becomes a subset and each data row becomes a point.
            GetPegoControl().PeData.Subsets = colsLEN - 1
            GetPegoControl().PeData.Points = rowsLEN
            For i = 1 To colsLEN - 1
                Dim DESCRIPTORLEN As Integer
                For j = 0 To rowsLEN - 1
                    DESCRIPTORLEN = Len(dt_Original.Rows(j)(0))
                    ' The trimmed label is immediately overwritten on the next line, so each point
                    ' shows the full row label.
                    GetPegoControl().PeString.PointLabels(j) = Mid(dt_Original.Rows(j)(0), WordsLabelsLen + 2, DESCRIPTORLEN)
                    GetPegoControl().PeString.PointLabels(j) = dt_Original.Rows(j)(0)
                    ' Each bar segment is the cell's share of its row total, for example 3 / 8 =
                    ' 0.375. A row whose positive total is 0 gives a non-finite value.
                    Dim relativeFrequency As Double = dt_Original.Rows(j)(i) / sumR(j)
                    GetPegoControl().PeData.Y(i - 1, j) = CSng(relativeFrequency)
                Next
                GetPegoControl().PeString.SubsetLabels(i - 1) = dt_Original.Columns(i).ColumnName.ToString
            Next

            ' The control is passed to PrepareChart as Object, then cast back and stored with
            ' SetPegoControl. Whatever PrepareChart leaves in the variable becomes the form's Pego
            ' control.
            Dim chartObject As Object = GetPegoControl()
            DataTools.PrepareChart(chartObject)
            SetPegoControl(CType(chartObject, Pego))
            ChartConfigurator.ApplyDefaultStyle(GetPegoControl())
            GetPegoControl().PeFunction.Reinitialize()
            ' Percent stacking scales each point's subsets to 100%, so every bar shows its row's
            ' composition.
            GetPegoControl().PePlot.Method = GraphPlottingMethod.BarStackedPercent
            ' Fixed colors are set for subsets 0 to 15 only.
            GetPegoControl().PeColor.SubsetColors(0) = Color.FromArgb(255, 255, 0, 0)
            GetPegoControl().PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 255, 0)
            GetPegoControl().PeColor.SubsetColors(2) = Color.FromArgb(255, 255, 255, 0)
            GetPegoControl().PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 255)
            GetPegoControl().PeColor.SubsetColors(4) = Color.FromArgb(255, 255, 0, 255)
            GetPegoControl().PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 255, 255)
            GetPegoControl().PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)
            GetPegoControl().PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)
            GetPegoControl().PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)
            GetPegoControl().PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)
            GetPegoControl().PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)
            GetPegoControl().PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)
            GetPegoControl().PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)
            GetPegoControl().PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)
            GetPegoControl().PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)
            GetPegoControl().PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)

            GetPegoControl().PeLegend.Style = LegendStyle.OneLine

            GetPegoControl().PeLegend.Location = LegendLocation.Top
            GetPegoControl().PeConfigure.ImageAdjustBottom = 50
            GetPegoControl().PeString.XAxisLabel = StringTable.GetString(-1927846139)
            GetPegoControl().PeString.YAxisLabel = StringTable.GetString(-1927846139)
            GetPegoControl().PeColor.QuickStyle = QuickStyle.MediumInset

            GetPegoControl().PeGrid.LineControl = GridLineControl.None
            GetPegoControl().PeUserInterface.Cursor.PromptTracking = False
            GetPegoControl().PeGrid.InFront = False
            ' The graph rectangle is read after this reinitialization and used to place the
            ' annotation table 150 units left of its right edge and 25 below its top.
            GetPegoControl().PeFunction.ReinitializeResetImage()
            Dim myRectGraph As Rectangle = GetPegoControl().PeFunction.GetRectGraph()
            Dim gtop As Short = myRectGraph.Top
            Dim gright As Short = myRectGraph.Right

            GetPegoControl().PeAnnotation.Table.X = gright - 150
            GetPegoControl().PeAnnotation.Table.Y = gtop + 25
            ' LanguageIndex values 1 to 4 choose the title prefix, and any other value sets no
            ' title here. While DataTools is busy, the title is cleared instead.
            If Not DataTools.IsBusy Then
                Select Case DataTools.LanguageIndex
                    Case 1 : GetPegoControl().PeString.MainTitle = StringTable.GetString(-1928166923) & DataTools.Messages(1474) & StringTable.GetString(-1928167037)
                    Case 2 : GetPegoControl().PeString.MainTitle = StringTable.GetString(-1928164651) & DataTools.Messages(1474) & StringTable.GetString(-1928167037)
                    Case 3 : GetPegoControl().PeString.MainTitle = StringTable.GetString(-1928164627) & DataTools.Messages(1474) & StringTable.GetString(-1928167037)
                    Case 4 : GetPegoControl().PeString.MainTitle = StringTable.GetString(-1928164735) & DataTools.Messages(1474) & StringTable.GetString(-1928167037)
                End Select
                GetPegoControl().PeFont.MainTitle.Underline = True
                GetPegoControl().PeUserInterface.HotSpot.Title = True
            Else
                GetPegoControl().PeString.MainTitle = String.Empty
            End If
            GetPegoControl().PePlot.Option.GradientBars = 8
            GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
            GetPegoControl().PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
            GetPegoControl().PeFont.SizeTitleCntl = 0.8F
            GetPegoControl().PeFont.MainTitle.Bold = True
            GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
            GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
            GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
            GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
            ' The graph-plus-table menu item is offered, but the control starts with the graph
            ' alone.
            GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Show
            GetPegoControl().PeTable.Show = GraphPlusTable.Graph
            ' Only Pego is left visible at the end, together with the help label moved to the left
            ' edge.
            PepcoControl.Visible = False
            GetPesgoControl().Visible = False
            GetHistogramButton().Visible = False
            GetPieButton().Visible = False
            AggregateButton.Visible = False

            ShortHelp.Left = 1
            GetPegoControl().Visible = True
        End If

    End Sub
    Private Sub HandleCustomMenu(ByVal sender As Object, ByVal e As CustomMenuEventArgs) Handles PesgoControl.PeCustomMenu

        ' Only the first custom menu item counts, and only when the Pesgo title does not start
        ' with the fixed two-character prefix. Both conditions are always evaluated because And
        ' does not short-circuit.
        Dim solotests As Boolean = e.MenuIndex = 0 And Strings.Left(GetPesgoControl().PeString.MainTitle, 2) <> StringTable.GetString(-1927819696)

        If solotests Then
            ' Submenu 1 sets DotsSelected and any other submenu clears it. The flag is set before
            ' PopulateChart3 so that the redraw can read the new value.
            If e.SubmenuIndex = 1 Then
                DataTools.DotsSelected = True        'via i puntini
                PopulateChart3()
            Else
                DataTools.DotsSelected = False     'se ci clicca sopra
                PopulateChart3()
            End If
        End If
    End Sub

End Class
End Namespace
