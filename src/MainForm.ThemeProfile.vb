' Builds a stacked bar chart of the table that matches the theme picked in ThemeCombo, or a plain
' bar chart of frequency data when the combo shows the Messages(720) text from its fourth
' character on. On the theme path it reads one table to decide the label offset, then a second one
' whose rows give the chart points and whose numeric columns give the subsets. Each cell is
' divided by its row's sum of positive cells. The handler then resets MainChart, fills PeData and
' PeString, applies shared and local styling, and finally shows MainChart alone.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub RefreshGraph(sender As Object, e As EventArgs) Handles ThemeCombo.SelectedIndexChanged
        Dim k As Integer
        Dim ix, g, p As String
        Dim nx, nn, nina, ny As Short
        Dim ds As Rectangle
        Dim dt As DataTable
        Dim yd As Integer
        Dim dz As DataTable
        Dim dv, dq, dn, dm, dk, c As Integer
        Dim dh As DataTable
        Dim dg, df As Integer
        Dim xd() As Integer
        ' Nothing is drawn until DataTools reports loaded data, so every chart keeps its current
        ' state until then.
        If DataTools.HasData = False Then Exit Sub
        dt = New DataTable
        ' The same comparison is repeated further down to choose the data source, the plot method
        ' and the title, so all four steps follow one branch.
        If Me.ThemeCombo.Text <> Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))) Then
            p = "tb" + Me.ThemeCombo.Text
            k = Len(p)
            ' Mid from position 2 drops only the leading "t", so g keeps the "b" prefix; the last
            ' row of the "_T" table is then read so its first three characters can be tested.
            g = Mid(p, 2, k)
            DataTools.CurrentCommand = "select *from [" + Replace(g, "]", "]]") + "_T] ORDER BY row_id ASC"
            dz = DataTools.GetTable(DataTools.CurrentCommand)
            yd = dz.Rows.Count - 1
            ix = Strings.Left(dz.Rows(yd).Item(0), 3)
            If ix = "TOT" Then
                ' k later sets where point labels begin: with k = 3 they start at the fifth
                ' character of each first-column value.
                k = 3
                p = "Total"
            End If
            If p = "Ab" Then
                p = "ab"
                k = Len(p)
            End If
            DataTools.CurrentCommand = "SELECT *FROM " + Str(k) + " ,[" + Replace(p, "]", "]]") + "] FROM "
            dt = DataTools.GetTable(DataTools.CurrentCommand) : yd = dt.Rows.Count - 1 : dv = dt.Rows.Count : df = dt.Columns.Count
            If dv > 30 Then
                ' A table of more than 30 rows shows a message and stops before any chart is
                ' reset.
                MsgBox(DataTools.Messages(647) + UCase(g) + DataTools.Messages(146) + Str(dv) + " based on row total frequency and the crosstab would probably not return clear results." + DataTools.Messages(527)) : Exit Sub
            End If
            ' The last column is dropped from df if it is "ARI", and then the new last column is
            ' dropped if it is "Totali", so neither is summed or plotted when they sit in that
            ' order.
            If dt.Columns(df - 1).ColumnName = "ARI" Then df = df - 1
            If dt.Columns(df - 1).ColumnName = "Totali" Then df = df - 1
            ' xd is indexed from 1, so row r's total is in xd(r + 1); only positive cells of
            ' columns 1 to df - 1 are added, and column 0 holds the label.
            ReDim xd(dv)
            For _rowIndex = 0 To dv - 1
                For c = 1 To df - 1
                    If dt.Rows(_rowIndex).Item(c) > 0 Then
                        xd(_rowIndex + 1) += dt.Rows(_rowIndex).Item(c)
                    End If
                Next
            Next
        End If
        ' Every chart is hidden while MainChart is reset and rebuilt, and the layout is rerun
        ' before it is reinitialized.
        Me.StatusLabel.Visible = False : Me.MainChart.Visible = False : Me.PieChart.Visible = False : Me.GraphChart.Visible = False : Me.Chart3D.Visible = False
        Me.MainChart.PeFunction.Reset()
        Call LayoutOnResize((Me), New EventArgs)
        Me.MainChart.PeFunction.Reinitialize()
        Me.MainChart.PeFunction.ReinitializeResetImage() : Me.MainChart.PeFunction.Reset()
        If Me.ThemeCombo.Text <> Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))) Then
            ' Each numeric column becomes one subset and each row becomes one point.
            Me.MainChart.PeData.Subsets = df - 1 : Me.MainChart.PeData.Points = dv
            For _rowIndex = 1 To df - 1
                For dm = 0 To dv - 1
                    dq = Len(dt.Rows(dm).Item(0)) 'TROVA LUNGH PEr OGNI iter labels
                    Me.MainChart.PeString.PointLabels(dm) = Mid(dt.Rows(dm).Item(0), k + 2, dq)
                    ' Each value is the cell's share of its row total; a row holding 2 and 6 gives
                    ' 0.25 and 0.75. A negative cell is still plotted but is not part of the
                    ' total.
                    _currentValue = dt.Rows(dm).Item(_rowIndex) / xd(dm + 1)
                    Me.MainChart.PeData.Y(_rowIndex - 1, dm) = _currentValue
                Next
            Next
            For dn = 0 To df - 2
                Me.MainChart.PeString.SubsetLabels(dn) = "Coltura " + Str(dn + 1)
            Next
        Else
            '* mm in case frequency tables
            Me.MainChart.PeData.Subsets = DataTools.ColumnCount : Me.MainChart.PeData.Points = CInt(DataTools.RowCount)
            ' Point labels are numbered from 1 while PeData indexes start at 0.
            For _rowIndex = 1 To DataTools.RowCount
                Me.MainChart.PeString.PointLabels(_rowIndex - 1) = "Coltura " + Trim(Str(CDbl(Trim(_rowIndex))))
            Next
            DataTools.CurrentCommand = "select *from col_num_lbls" : dh = DataTools.GetTable(DataTools.CurrentCommand)
            For _rowIndex = 0 To DataTools.RowCount - 1
                For dk = 2 To DataTools.ColumnCount + 1
                    ' Columns 2 to ColumnCount + 1 of col_num_lbls are read into subsets 0 onward.
                    ' Math.Round uses banker's rounding, so 2.5 becomes 2 and 3.5 becomes 4.
                    _currentValue = Math.Round(dh.Rows(_rowIndex).Item(dk))
                    Me.MainChart.PeData.Y(dk - 2, _rowIndex) = _currentValue
                Next
            Next
            df = DataTools.ColumnCount
            For dg = 0 To df - 1
                Me.MainChart.PeString.SubsetLabels(dg) = "Column " + Str(dg + 1)
            Next
        End If
        'preparazione del form peo
        PointCount = 0 : ChartName = "Table design" : DataTools.SetupChart(Me.MainChart) : Call ChartConfigurator.ApplyDefaultStyle(Me.MainChart)

        ' A second Reinitialize follows SetupChart and the default style so the later local
        ' settings are made on the chart with its data loaded.
        Me.MainChart.PeFunction.Reinitialize()
        If Me.ThemeCombo.Text <> Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))) Then
            ' Stacked percent scales each point's subsets to fill 100 percent, which matches the
            ' per-row shares computed above.
            Me.MainChart.PePlot.Method = GraphPlottingMethod.BarStackedPercent
        Else : Me.MainChart.PePlot.Method = GraphPlottingMethod.Bar
        End If
        ' COLORI
        Me.MainChart.PeColor.SubsetColors(0) = System.Drawing.Color.FromArgb(255, 255, 0, 0)  ' RED
        ' Sixteen fixed colors are set, for subset indexes 0 to 15.
        Me.MainChart.PeColor.SubsetColors(1) = System.Drawing.Color.FromArgb(255, 0, 255, 0)  ' GREEN
        Me.MainChart.PeColor.SubsetColors(2) = System.Drawing.Color.FromArgb(255, 255, 255, 0)  ' YELLOW
        Me.MainChart.PeColor.SubsetColors(3) = System.Drawing.Color.FromArgb(255, 0, 0, 255)  ' blu
        Me.MainChart.PeColor.SubsetColors(4) = System.Drawing.Color.FromArgb(255, 255, 0, 255) ' MAGENTA
        Me.MainChart.PeColor.SubsetColors(5) = System.Drawing.Color.FromArgb(255, 0, 255, 255) ' CIANO
        Me.MainChart.PeColor.SubsetColors(6) = System.Drawing.Color.FromArgb(255, 192, 192, 192)  ' SILVER
        Me.MainChart.PeColor.SubsetColors(7) = System.Drawing.Color.FromArgb(255, 148, 0, 0)  ' scur rosso 
        Me.MainChart.PeColor.SubsetColors(8) = System.Drawing.Color.FromArgb(255, 0, 148, 0)  ' DARK GREEN verde scur
        Me.MainChart.PeColor.SubsetColors(9) = System.Drawing.Color.FromArgb(255, 148, 148, 0) ' giallo scuro
        Me.MainChart.PeColor.SubsetColors(10) = System.Drawing.Color.FromArgb(255, 0, 148, 148) ' ciano scuro
        Me.MainChart.PeColor.SubsetColors(11) = System.Drawing.Color.FromArgb(255, 0, 122, 122) ' DARK CYAN
        Me.MainChart.PeColor.SubsetColors(12) = System.Drawing.Color.FromArgb(255, 0, 100, 0)  'DARK GREEN
        Me.MainChart.PeColor.SubsetColors(13) = System.Drawing.Color.FromArgb(255, 139, 0, 139) ' dark magenta
        Me.MainChart.PeColor.SubsetColors(14) = System.Drawing.Color.FromArgb(255, 75, 0, 130) 'indigo
        Me.MainChart.PeColor.SubsetColors(15) = System.Drawing.Color.FromArgb(255, 255, 215, 0) 'oro
        'LEGEND
        Me.MainChart.PeLegend.Style = LegendStyle.OneLine
        Me.MainChart.PeLegend.Location = LegendLocation.Top
        Me.MainChart.PeConfigure.ImageAdjustBottom = 50
        'TITOLI ASSI
        Me.MainChart.PeString.XAxisLabel = ""
        Me.MainChart.PeString.YAxisLabel = ""
        ' Assigns QuickStyles
        Me.MainChart.PeColor.QuickStyle = QuickStyle.MediumInset
        Me.MainChart.PeGrid.LineControl = GridLineControl.None
        'non ci sono curors
        Me.MainChart.PeUserInterface.Cursor.PromptTracking = False
        Me.MainChart.PeGrid.InFront = False
        Me.MainChart.PeTable.Show = GraphPlusTable.Both
        'LOCAZIONE ETICHETTE
        Me.MainChart.PeFunction.ReinitializeResetImage()
        ds = Me.MainChart.PeFunction.GetRectGraph()
        nina = ds.Top : nn = ds.Left : nx = ds.Right : ny = ds.Bottom
        Me.MainChart.PeAnnotation.Table.X = nx - 150 : Me.MainChart.PeAnnotation.Table.Y = nina + 25
        If Me.ThemeCombo.Text <> Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))) Then
            Me.MainChart.PeString.MainTitle = DataTools.Messages(1154) + UCase(Me.ThemeCombo.Text) + " Latent Profile"
        Else
            Me.MainChart.PeString.MainTitle = DataTools.Messages(266) + " of " + Mid(DataTools.Messages(720), 4, Len(DataTools.Messages(720))) + " Categories"
        End If
        Me.MainChart.PePlot.Option.GradientBars = 8
        Me.MainChart.PePlot.DataShadows = DataShadows.ThreeDimensional : Me.MainChart.PeFont.MainTitle.Font = "Microsoft Sans Serif" : Me.MainChart.PeFont.SizeTitleCntl = 0.8 : Me.MainChart.PeFont.MainTitle.Bold = True : Me.MainChart.PeUserInterface.Dialog.PlotCustomization = True : Me.MainChart.PeUserInterface.Menu.DataPrecision = MenuControl.Hide : Me.MainChart.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide : Me.MainChart.PeUserInterface.Menu.ShowLegend = MenuControl.Hide : Me.MainChart.PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        Me.PieChart.Visible = False : Me.GraphChart.Visible = False : Me.Chart3D.Visible = False
        ' In demo mode the desk and graph background are set to white.
        If DataTools.IsDemoMode = True Then
            Me.MainChart.PeColor.Desk = System.Drawing.Color.White : Me.MainChart.PeColor.GraphBackground = Color.White
        End If
        ' MainChart is shown only at the end, once it is fully configured. LoadButton is enabled
        ' and CancelButton disabled, and GraphMode is set to 3 afterwards.
        Me.MainChart.Visible = True : Me.LoadButton.Enabled = True : Me.CancelButton.Enabled = False
        DataTools.GraphMode = 3
    End Sub

End Class
