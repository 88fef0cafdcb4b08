' Draws a scatter chart that compares two clusters, picked by number in LeftCombo and MarkerCombo.
' It first runs a frequency query and turns its counts into percentage shares. A coordinate query
' then supplies one point per row, and the shares are attached to the rows whose names carry a
' given prefix. The arrays go to ChartConfigurator.ConfigureGraph, and each point is then drawn
' again as a movable annotation coloured by quadrant. Each query's text is placed in
' DataTools.CurrentCommand just before DataTools.OpenTable reads it, so every assignment must come
' right before its matching OpenTable call.
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates both cluster numbers, builds the name, coordinate and share arrays, configures
    ''' GraphChart, and then makes it the only visible chart. All arrays are 1-based, while chart
    ''' annotations are 0-based.
    ''' </summary>
    Public Sub RenderChart()
        Dim maxX, maxY, minX, minY As Single

        MaxIndex = DataTools.ClusterCount

        Dim selectedName As Object
        Dim Mynames() As String
        Dim r_ord As Byte
        Dim myFreq() As Double
        Dim freqFound, foundone As Short

        Dim MyNX() As Double, MyNY() As Double, fplo() As Double
        Dim freqRow, plotRow As Integer

        ' Val returns 0 for empty or non-numeric text, so such input fails the lower bound and
        ' shows the message.
        If Val(Trim(LeftCombo.Text)) < 1 Or Val(Trim(LeftCombo.Text)) > MaxIndex Then

            MsgBox(DataTools.Messages(835), MsgBoxStyle.OkOnly)
            LeftCombo.Focus()
            ' Each failing branch closes file number 2, moves focus back to the bad combo box and
            ' leaves the chart untouched.
            FileClose(2)

        ElseIf Val(Trim(MarkerCombo.Text)) < 1 Or Val(Trim(MarkerCombo.Text)) > MaxIndex Then

            MsgBox(DataTools.Messages(919), MsgBoxStyle.OkOnly)
            MarkerCombo.Focus()
            FileClose(2)

        Else

            ' Index 0 is never used and row n goes to index n, so these arrays start with room
            ' for 300 rows and are enlarged below when the query returns more.
            ReDim MyNX(300)
            ReDim MyNY(300)
            ReDim Mynames(300)
            ReDim fplo(300)

            ' myFreq is indexed directly by the category code in column 0 of the frequency query,
            ' so those codes must lie between 0 and 50.
            ReDim myFreq(50)

            selectedName = ThemeCombo.Text
            ReportExporter.LoadSamples()

            freqFound = 0

            ' Whether this table exists decides which family of frequency queries runs.
            If DataTools.TableExists(StringTable.GetText(-1927850512)) Then
                freqFound = 1
            End If

            If freqFound <> 1 Then

                If DataTools.paroleProfili = 1 And DataTools.qualiProfili = 1 Then
                    DataTools.CurrentCommand = StringTable.GetText(-1927979356)
                End If

                If DataTools.paroleProfili = 1 And DataTools.qualiProfili <> 1 Then
                    DataTools.CurrentCommand = StringTable.GetText(-1927979356)
                End If

                If DataTools.paroleProfili <> 1 And DataTools.qualiProfili = 1 Then
                    DataTools.CurrentCommand = StringTable.GetText(-1927979356)
                End If

                If DataTools.paroleProfili <> 1 And DataTools.qualiProfili <> 1 Then
                    DataTools.CurrentCommand = StringTable.GetText(-1927979356)
                End If

            Else
                If DataTools.paroleProfili = 1 And DataTools.qualiProfili = 1 Then
                    DataTools.CurrentCommand = StringTable.GetText(-1927979060)
                End If

                If DataTools.paroleProfili = 1 And DataTools.qualiProfili <> 1 Then
                    DataTools.CurrentCommand = StringTable.GetText(-1927979060)
                End If

                If DataTools.paroleProfili <> 1 And DataTools.qualiProfili = 1 Then

                    ' If lingua is outside 1 to 4 in this branch or the next, CurrentCommand keeps
                    ' whatever text it held before.
                    If DataTools.lingua = 1 Then
                        DataTools.CurrentCommand = StringTable.GetText(-1927979242)
                    End If
                    If DataTools.lingua = 2 Then
                        DataTools.CurrentCommand = StringTable.GetText(-1927979242)
                    End If
                    If DataTools.lingua = 3 Then
                        DataTools.CurrentCommand = StringTable.GetText(-1927979242)
                    End If
                    If DataTools.lingua = 4 Then
                        DataTools.CurrentCommand = StringTable.GetText(-1927979242)
                    End If

                End If

                If DataTools.paroleProfili <> 1 And DataTools.qualiProfili <> 1 Then

                    If DataTools.lingua = 1 Or DataTools.lingua = 3 Then
                        DataTools.CurrentCommand = StringTable.GetText(-1927979948)
                    End If
                    If DataTools.lingua = 2 Then
                        DataTools.CurrentCommand = StringTable.GetText(-1927979948)
                    End If
                    If DataTools.lingua = 4 Then
                        DataTools.CurrentCommand = StringTable.GetText(-1927979948)
                    End If

                End If

            End If
            Dim DTrad As DataTable = DataTools.OpenTable(DataTools.CurrentCommand)

            TotalValue = 0

            ' Sums column 1 over all rows first, because each row's share needs the full total.
            For _rowIndex = 0 To (DTrad.Rows.Count - 1)
                TotalValue += Val(DTrad.Rows(_rowIndex).Item(1))
            Next _rowIndex

            ValueSum = 0

            For freqRow = 0 To (DTrad.Rows.Count - 1)

                ValueSum = Val(DTrad.Rows(freqRow).Item(1))
                ' Stores each row's share as a percentage under its category code, formatted with
                ' the StringTable format string. For example, counts 30, 50 and 20 give a total of
                ' 100 and shares of 30, 50 and 20.
                myFreq(Val(DTrad.Rows(freqRow).Item(0))) = Format(ValueSum / TotalValue * 100, StringTable.GetText(-1927843418))
            Next freqRow

            For plotRow = 0 To (DTrad.Rows.Count - 1)
                ' Copies the shares into fplo(1..n) in the row order of the frequency query. Later
                ' they are matched to coordinate rows by position only, not by name.
                fplo(plotRow + 1) = myFreq(Val(DTrad.Rows(plotRow).Item(0)))
            Next plotRow

            ' Chooses one of four coordinate queries from IsBusy, the language code and whether a
            ' table exists.
            If DataTools.IsBusy Then

                If DataTools.LanguageCodes(7) = StringTable.GetText(-1927975992) Then

                    foundone = 0
                    If DataTools.TableExists(StringTable.GetText(-1927850594)) Then
                        foundone = 1
                    End If

                    If foundone = 0 Then

                        DataTools.CurrentCommand = StringTable.GetText(-1927979618)

                    Else
                        DataTools.CurrentCommand = StringTable.GetText(-1927979724)

                    End If

                Else

                    foundone = 0
                    If DataTools.TableExists(StringTable.GetText(-1927850622)) Then
                        foundone = 1
                    End If

                    If foundone = 0 Then

                        DataTools.CurrentCommand = StringTable.GetText(-1927986536)
                    Else
                        DataTools.CurrentCommand = StringTable.GetText(-1927986669)

                    End If

                End If

            Else

                If DataTools.LanguageCodes(7) = StringTable.GetText(-1927975992) Then

                    foundone = 0
                    If DataTools.TableExists(StringTable.GetText(-1927850594)) Then
                        foundone = 1
                    End If

                    If foundone = 0 Then

                        DataTools.CurrentCommand = StringTable.GetText(-1927986297)
                    Else
                        DataTools.CurrentCommand = StringTable.GetText(-1927986410)

                    End If

                Else

                    foundone = 0
                    If DataTools.TableExists(StringTable.GetText(-1927850622)) Then
                        foundone = 1
                    End If

                    If foundone = 0 Then

                        DataTools.CurrentCommand = StringTable.GetText(-1927987069)
                    Else
                        DataTools.CurrentCommand = StringTable.GetText(-1927987179)

                    End If

                End If

            End If

            Dim DFr1 As DataTable = DataTools.OpenTable(DataTools.CurrentCommand)
            ' Past 300 rows, MyNX, MyNY and Mynames are recreated empty, which is harmless because
            ' the loop fills them. fplo uses Preserve because it still holds the shares, and the
            ' clone below must come after this resize.
            If DFr1.Rows.Count > 300 Then ReDim MyNX(DFr1.Rows.Count), MyNY(DFr1.Rows.Count), Mynames(DFr1.Rows.Count) : ReDim Preserve fplo(DFr1.Rows.Count)

            r_ord = 1
            ' The loop overwrites fplo in place, but r_ord only advances on prefixed rows, so it
            ' can lag behind the write position. For example, if row 1 has no prefix and row 2
            ' does, fplo(1) is zeroed before row 2 needs share 1. The copy keeps the shares
            ' readable.
            Dim shares() As Double = fplo.Clone()

            For _rowIndex = 0 To (DFr1.Rows.Count - 1)

                ' Column 0 holds the point name and column k+1 holds the coordinate for cluster k,
                ' so cluster 2 reads column 3.
                Dim colX As Short = 1 + Val(Trim(LeftCombo.Text))
                Dim colY As Short = 1 + Val(Trim(MarkerCombo.Text))

                MyNX(_rowIndex + 1) = DFr1.Rows(_rowIndex).Item(colX)
                MyNY(_rowIndex + 1) = DFr1.Rows(_rowIndex).Item(colY)
                Mynames(_rowIndex + 1) = DFr1.Rows(_rowIndex).Item(0)

                ' Only rows whose first six characters match the prefix take the next share in
                ' order. All other rows get a share of 0.
                If Strings.Left(Mynames(_rowIndex + 1), 6) <> StringTable.GetText(-1927975722) Then
                    fplo(_rowIndex + 1) = 0
                Else
                    fplo(_rowIndex + 1) = shares(r_ord)
                    r_ord += 1
                End If

                ' The quadrant colouring below uses strict comparisons, so a zero coordinate would
                ' match no colour rule. Replacing it with 0.001 puts it on the positive side.
                If MyNX(_rowIndex + 1) = 0 Then MyNX(_rowIndex + 1) = 0.001
                If MyNY(_rowIndex + 1) = 0 Then MyNY(_rowIndex + 1) = 0.001

            Next _rowIndex

            ' When a For loop completes, its variable is one past the last value, which here is
            ' the row count. For example, 12 rows leave 12, matching points 1 to 12 in the 1-based
            ' arrays.
            PointCount = _rowIndex

            GraphChart.PeFunction.Reinitialize()
            GraphChart.PeFunction.ReinitializeResetImage()

            GraphChart.PeFunction.Reset()

            Dim r_numtot As Short = 1
            ChartName = StringTable.GetText(-1927986814)

            GraphChart.PeAnnotation.Show = False

            DataTools.PrepareChart(GraphChart)

            ' PointCount tells the configurator how many of the 1-based array entries are valid.
            ' Any slots beyond it are left over from the initial size.
            Call ChartConfigurator.ConfigureGraph(GraphChart, Mynames, MyNX, MyNY, fplo, PointCount, r_numtot, ChartName)

            GraphChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
            GraphChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
            GraphChart.PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax


            ' The minimums and maximums start at 0, the default for Single, so the manual range
            ' always includes the origin. For example, x values from 0.3 to 0.8 give an axis from
            ' -0.025 to 0.825.
            If DataTools.trd_slice Then

                DataTools.CurrentCommand = StringTable.GetText(-1927854380)

                Dim FT0 As DataTable = DataTools.OpenTable(DataTools.CurrentCommand)

                For _rowIndex = 0 To (FT0.Rows.Count - 1)

                    If FT0.Rows(_rowIndex).Item(2) > maxX Then
                        maxX = FT0.Rows(_rowIndex).Item(2)
                    End If
                    If FT0.Rows(_rowIndex).Item(2) < minX Then
                        minX = FT0.Rows(_rowIndex).Item(2)
                    End If

                    If FT0.Rows(_rowIndex).Item(3) > maxY Then
                        maxY = FT0.Rows(_rowIndex).Item(3)
                    End If
                    If FT0.Rows(_rowIndex).Item(3) < minY Then
                        minY = FT0.Rows(_rowIndex).Item(3)
                    End If

                Next _rowIndex

                FT0.Dispose()

                GraphChart.PeGrid.Configure.ManualMaxX = maxX + 0.025
                GraphChart.PeGrid.Configure.ManualMinX = minX - 0.025

                GraphChart.PeGrid.Configure.ManualMaxY = maxY + 0.025
                GraphChart.PeGrid.Configure.ManualMinY = minY - 0.025

            End If

            PointIndex = 0

            ' _rowIndex walks the 1-based arrays while PointIndex counts annotations from 0, so
            ' annotation i shows point i+1.
            For _rowIndex = 1 To PointCount

                ' Each point is coloured by the sign of its two coordinates, with one colour for
                ' each quadrant. A point on an axis would match none of these tests, which is why
                ' zeros were replaced earlier.
                If MyNX(_rowIndex) > 0 And MyNY(_rowIndex) > 0 Then
                    GraphChart.PeColor.PointColors(0, PointIndex) = Color.FromArgb(200, 0, 0, 200)
                End If

                If MyNX(_rowIndex) < 0 And MyNY(_rowIndex) < 0 Then
                    GraphChart.PeColor.PointColors(0, PointIndex) = Color.FromArgb(200, 200, 0, 200)
                End If

                If MyNX(_rowIndex) < 0 And MyNY(_rowIndex) > 0 Then
                    GraphChart.PeColor.PointColors(0, PointIndex) = Color.FromArgb(200, 200, 0, 0)
                End If

                If MyNX(_rowIndex) > 0 And MyNY(_rowIndex) < 0 Then
                    GraphChart.PeColor.PointColors(0, PointIndex) = Color.FromArgb(200, 0, 200, 200)
                End If

                ' The same coordinates given to the chart are repeated as annotations, so names
                ' appear next to the points. With GraphDataLabels off and Moveable on, the user
                ' can drag these labels.
                GraphChart.PeAnnotation.Graph.X(PointIndex) = MyNX(_rowIndex)
                GraphChart.PeAnnotation.Graph.Y(PointIndex) = MyNY(_rowIndex)

                GraphChart.PeAnnotation.Graph.Type(PointIndex) = 37
                GraphChart.PeAnnotation.Graph.Text(PointIndex) = Mynames(_rowIndex)
                GraphChart.PeAnnotation.Graph.InFront(PointIndex) = CType(2, AnnotationInFront)

                GraphChart.PeFont.GraphAnnotationTextSize = 80

                GraphChart.PeAnnotation.Graph.Bold(PointIndex) = True
                GraphChart.PeAnnotation.Show = True

                PointIndex += 1
            Next _rowIndex

            GraphChart.PePlot.Option.GraphDataLabels = False
            GraphChart.PeAnnotation.Graph.Moveable = True
            ' Hot spots react to annotations only, not to data points.
            GraphChart.PeUserInterface.HotSpot.Data = False
            GraphChart.PeUserInterface.HotSpot.GraphAnnotation = True

            GraphChart.PeFont.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Medium

            GraphChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)

            Dim mylabelX As String
            mylabelX = Trim(LeftCombo.Text) + StringTable.GetText(-1927855096) + Trim(MarkerCombo.Text)

            GraphChart.PeString.MainTitle = FontFamilyCombo.Text

            ' The cluster numbers are read with Val, as in the check at the top.
            GraphChart.PeString.SubTitle = StringTable.GetText(-1927848409) + Str(Val(Trim(LeftCombo.Text))) + StringTable.GetText(-1927855088) + String.Format(StringTable.GetText(-1927855079), DataTools.ClusterShares(Val(Trim(LeftCombo.Text)))) + StringTable.GetText(-1927855064) + Str(Val(Trim(MarkerCombo.Text))) + StringTable.GetText(-1927855088) + String.Format(StringTable.GetText(-1927855079), DataTools.ClusterShares(Val(Trim(MarkerCombo.Text)))) + StringTable.GetText(-1927854651)

            GraphChart.PeFont.SubTitle.Font = StringTable.GetText(-1927846798)
            GraphChart.PeFont.SubTitle.Bold = False
            GraphChart.PeFont.MainTitle.Font = StringTable.GetText(-1927846798)
            GraphChart.PeFont.MainTitle.Bold = False

            GraphChart.PeUserInterface.Cursor.PromptTracking = False
            GraphChart.PeUserInterface.Menu.DataShadow = CType(0, MenuControl)
            GraphChart.PeUserInterface.Menu.DataPrecision = CType(0, MenuControl)

            GraphChart.PeUserInterface.Menu.IncludeDataLabels = CType(0, MenuControl)
            GraphChart.PeUserInterface.Menu.MarkDataPoints = CType(0, MenuControl)
            GraphChart.PeUserInterface.Menu.ShowLegend = CType(0, MenuControl)
            GraphChart.PeUserInterface.Menu.PlotMethod = CType(0, MenuControl)

            GraphChart.PePlot.Allow.Bubble = True

            ' Custom menu captions are message texts joined with a separator string from
            ' StringTable. Entries 0, 1 and 2 are filled in turn.
            PrimaryMenuText = DataTools.Messages(1445) + StringTable.GetText(-1927854615) + DataTools.Messages(205) + StringTable.GetText(-1927854615) + DataTools.Messages(174)
            GraphChart.PeUserInterface.Menu.CustomMenuText(0) = PrimaryMenuText
            PrimaryMenuText = StringTable.GetText(-1927859945) + DataTools.Messages(953) + StringTable.GetText(-1927854615) + DataTools.Messages(744)
            GraphChart.PeUserInterface.Menu.CustomMenuText(1) = PrimaryMenuText


            ' Applies the same menu state to sub-entries 1 and 2 of custom menu 1 when any one of
            ' three conditions holds: the left cluster number is not below the marker number, the
            ' marker is the last cluster, or there are 50 or more points.
            If (Val(Trim(LeftCombo.Text)) >= Val(Trim(MarkerCombo.Text))) Or (MarkerCombo.Text = DataTools.LastClusterIndex) Or (PointCount >= 50) Then

                GraphChart.PeUserInterface.Menu.CustomMenu(1, 1) = CType(1, CustomMenu)
                GraphChart.PeUserInterface.Menu.CustomMenu(1, 2) = CType(1, CustomMenu)

            End If

            TertiaryMenuText = DataTools.Messages(1444) + StringTable.GetText(-1927854615) + DataTools.Messages(953) + StringTable.GetText(-1927854615) + DataTools.Messages(744)

            GraphChart.PeUserInterface.Menu.CustomMenuText(2) = TertiaryMenuText

            ' The plot method depends only on ImportCode: value 1 when ImportCode is 2, and value
            ' 7 otherwise.
            If DataTools.ImportCode = 2 Then
                GraphChart.PePlot.Method = CType(1, SGraphPlottingMethod)
            Else
                GraphChart.PePlot.Method = CType(7, SGraphPlottingMethod)
            End If


            If DataTools.ImportCode = 2 Then
                GraphChart.PePlot.Method = CType(1, SGraphPlottingMethod)
            End If

            GraphChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)

            ' Demo mode replaces the desk setting above with plain white colours and changes the
            ' border type.
            If DataTools.IsDemoMode Then
                GraphChart.PeColor.Desk = Color.White
                GraphChart.PeColor.GraphBackground = Color.White
                GraphChart.PeConfigure.BorderTypes = CType(2, TABorder)
            End If

            ' Hides the other chart controls so that only GraphChart shows after the refresh.
            Chart3D.Visible = False
            PieChart.Visible = False
            MainChart.Visible = False

            GraphChart.Refresh()
            GraphChart.Visible = True

            ' Enables LoadButton again and disables CancelButton once the chart is built.
            LoadButton.Enabled = True
            CancelButton.Enabled = False

        End If

    End Sub
End Class
