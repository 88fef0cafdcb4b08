' Builds and sizes the chart window. On load it sets up the buttons and captions, then branches on
' the mode code in DataTools.LanguageCodes(12) to exactly one chart-building routine. Closing the
' form undoes the shared flags that load set. LoadChartData picks a query from the DataTools mode
' fields, turns each subsample's count into a percentage and draws them as one series on the Pego
' control. Every resize stacks the three chart controls at the same position and size, and the
' first resize also scales the form to the screen. All of these routines read and write DataTools'
' shared fields.
Imports Gigasoft.ProEssentials

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

    Private Sub OnFormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' Per abilitare la cattura del testo da parte di FormAnalysis.
        DataTools.LanguageCodes(7) = String.Empty
        ' Necessario per aprire AD.
        DataTools.ChartFormOpen = False

        ' Disposing after the close releases the form and its chart controls, so this instance
        ' cannot be shown again.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Runs once on Load. Button labels are set before the Select Case so that a case can override
    ''' them. Other code can use ChartFormOpen while a chart routine runs.
    ''' </summary>
    Private Sub RefreshState(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim by As String

        ' Both sides are always evaluated because this is the non-short-circuit And.
        If DataTools.AnalysisType = 4 And DataTools.ProjectMode = 0 Then
            Me.AggregateButton.Enabled = True
        Else
            Me.AggregateButton.Enabled = False
        End If

        Me.Icon = My.Forms.MainForm8.Icon

        ' Applies to the same mode code as the second Case below. Those controls still get their
        ' labels but stay hidden.
        If DataTools.LanguageCodes(12) = StringTable.GetString(-1927909850) Then
            Me.GetHistogramButton().Visible = False
            Me.GetPieButton().Visible = False
            Me.ShortHelp.Visible = False
        End If

        ' Assegna le etichette.
        Me.GetHistogramButton().Text = DataTools.Messages(595)
        Me.GetPieButton().Text = DataTools.Messages(1443)
        Me.GetSaveKeyButton().Text = DataTools.Messages(1478)
        ' ShortHelp shows the same message as the save-key button.
        Me.ShortHelp.Text = DataTools.Messages(1478)
        Me.GetSaveButton().Text = DataTools.Messages(907)

        ' Set before any chart routine runs, and cleared only in OnFormClosed.
        DataTools.ChartFormOpen = True

        by = DataTools.LanguageCodes(12)

        ' At most one case matches. An unmatched code builds no chart here and leaves the designer
        ' caption.
        Select Case by

            Case StringTable.GetString(-1927862932)

                Me.Text = DataTools.Messages(1056)
                ShowComparisonChart()

            Case StringTable.GetString(-1927909850)

                ' Uses the same condition as the closing block, so the button's visibility stays
                ' consistent.
                If DataTools.OptionValues(16) = 2 Then
                    Me.AggregateButton.Text = StringTable.GetString(-1928051772)
                    Me.AggregateButton.Visible = True
                End If

                Me.Text = UCase(Trim(DataTools.Messages(36)))
                PlotChartData()

            Case StringTable.GetString(-1927992223)

                Me.Text = UCase(Trim(DataTools.Messages(23)))
                BuildSignificanceChart()

            Case StringTable.GetString(-1927912075)

                Me.Text = DataTools.Messages(1410) + StringTable.GetString(-1928160283)
                MyShowYearlyChart()

            Case StringTable.GetString(-1928055699)

                ' Overrides the labels set above, so this must run after them.
                Me.GetHistogramButton().Text = UCase(DataTools.Messages(785))
                Me.GetPieButton().Text = DataTools.Messages(1298)
                Me.Text = UCase(DataTools.Messages(241))
                LoadChartData2()

            Case StringTable.GetString(-1928018620)

                PopulateCharts2()

            Case StringTable.GetString(-1927865431)

                InitializeChart()

            Case StringTable.GetString(-1927977516)

                SetupAnnotatedChart()

            Case StringTable.GetString(-1927984623)

                Chart_ParFreq_Torta()

            Case StringTable.GetString(-1927849408)

                LoadTableChart()

            Case StringTable.GetString(-1927819687)

                Me.Text = UCase(Trim(DataTools.Messages(34)))
                PopulateChart()

            Case StringTable.GetString(-1927851875)

                Me.Text = StringTable.GetString(-1928160259)
                ' ErrorCode works as a one-shot signal: 8979 or 8976 picks another routine and is
                ' reset to 0, so the next load takes the normal path. Exit Sub skips the closing
                ' block, so AggregateButton.Visible keeps its earlier value.
                If DataTools.ErrorCode = 8979 Then
                    PopulateCharts()
                    DataTools.ErrorCode = 0
                    Exit Sub
                End If
                If DataTools.ErrorCode = 8976 Then
                    OnTabSelectionChanged(Me, New EventArgs)
                    DataTools.ErrorCode = 0
                    Exit Sub
                End If
                MyShowYearlyChartDials()

            Case StringTable.GetString(-1928162236)

                ' Only the caption is set here; no chart routine is called.
                Me.Text = StringTable.GetString(-1928160259)

            Case StringTable.GetString(-1928162231)

                Me.Text = StringTable.GetString(-1928160362)
                PopulateChart2()

            Case StringTable.GetString(-1928160330)

                ' The caption depends on IsBusy, but RebuildChart is called either way.
                If DataTools.IsBusy = False Then
                    Me.Text = StringTable.GetString(-1928160444) + UCase(DataTools.LanguageCodes(4)) + StringTable.GetString(-1927850533)
                Else
                    Me.Text = StringTable.GetString(-1928160362)
                End If
                RebuildChart()

            Case StringTable.GetString(-1927936281)

                ReloadCharts()

        End Select

        ' Runs after every case except the two early exits. It shows the button only for that one
        ' mode with OptionValues(16) = 2.
        If DataTools.LanguageCodes(12) = StringTable.GetString(-1927909850) _
                And DataTools.OptionValues(16) = 2 Then
            Me.AggregateButton.Visible = True
        Else
            Me.AggregateButton.Visible = False
        End If

    End Sub
    '
    '
    Private Sub LoadChartData()

        Me.AggregateButton.Visible = False

        ' Grafico. -----------------------------------------------------

        ' LASCIARE IL CODICE INIZIALIZZAZIONE STRUTTURE.
        Dim percentages() As Double = New Double(50) {}
        ' Both arrays run from index 0 to 50, so subsample numbers read from column 0 must stay
        ' within that range.
        Dim labels() As String = New String(50) {}

        Dim drItem As Integer
        Dim t1 As Integer   ' totale carte selezionate
        Dim t2 As Integer   ' totale sottocampioni

        ' When ContextMode is 1 the command does not depend on WordMode. Otherwise WordCategory
        ' picks it. If nothing matches (for example WordCategory 3 with WordMode 1),
        ' CurrentCommand keeps whatever value it had before.
        If DataTools.ContextMode = 1 And DataTools.WordMode = 1 Then
            DataTools.CurrentCommand = StringTable.GetString(-1928160414)
        End If

        If DataTools.ContextMode = 1 And Not (DataTools.WordMode = 1) Then
            DataTools.CurrentCommand = StringTable.GetString(-1928160414)
        End If

        If Not (DataTools.ContextMode = 1) And DataTools.WordMode = 1 Then
            If DataTools.WordCategory = 1 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928161045)
            End If
            If DataTools.WordCategory = 2 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928161230)
            End If
            If DataTools.WordCategory = 4 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928161016)
            End If
        End If

        If Not (DataTools.ContextMode = 1) And Not (DataTools.WordMode = 1) Then
            If DataTools.WordCategory = 1 Or DataTools.WordCategory = 3 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928159652)
            End If
            If DataTools.WordCategory = 2 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928159327)
            End If
            If DataTools.WordCategory = 4 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928160123)
            End If
        End If

        ' Expects at least SubsampleCount rows, with the subsample number in column 0 and its
        ' count in column 1.
        Dim tA1 As Data.DataTable = DataTools.QueryTable(DataTools.CurrentCommand)


        t1 = 0
        ' t1 is the total count over the first SubsampleCount rows, and it divides every share
        ' below.
        For drItem = 1 To DataTools.SubsampleCount
            t1 = t1 + Val(tA1.Rows(drItem - 1).Item(1))
        Next

        t2 = 0
        ' Each share goes into the slot named by its column-0 number, not the row order. Example:
        ' counts 30 and 10 give t1 = 40, so the slots get 75 and 25. Format returns a string,
        ' which is implicitly converted back to Double on assignment.
        For drItem = 1 To DataTools.SubsampleCount
            t2 = Val(tA1.Rows(drItem - 1).Item(1))
            percentages(Val(tA1.Rows(drItem - 1).Item(0))) = Format(CDbl(t2) / CDbl(t1) * 100, StringTable.GetString(-1927843418))
        Next

        ' ------------------------------------------------------------------

        Dim values() As Single = New Single(50) {}

        ' Slots are read from 1 to SubsampleCount, so this lines up only if column 0 holds those
        ' numbers. After the loop drItem is one past the end. For example, with 3 subsamples it
        ' exits at 4, so pointCount is 3.
        For drItem = 1 To DataTools.SubsampleCount
            labels(drItem) = StringTable.GetString(-1928159785) + Str(drItem)
            values(drItem) = percentages(drItem)
        Next drItem
        Dim pointCount As Int32 = drItem - 1

        ' Clears the previous chart before refilling it. PepcoControl is hidden so only this
        ' control will show.
        Me.GetPegoControl().Visible = False
        Me.GetPegoControl().PeFunction.Reinitialize()
        Me.GetPegoControl().PeFunction.ReinitializeResetImage()
        Me.GetPegoControl().PeFunction.Reset()
        Me.PepcoControl.Visible = False
        Me.GetPegoControl().Visible = False

        Me.GetPegoControl().PeData.Subsets = 0
        Me.GetPegoControl().PeData.Points = pointCount
        Dim pointIndex As Int32 = 0


        ' The arrays start at 1 but chart points start at 0, so pointIndex trails drItem by one.
        For drItem = 1 To pointCount
            Me.GetPegoControl().PeString.PointLabels(pointIndex) = labels(drItem)
            Me.GetPegoControl().PeData.Y(0, pointIndex) = values(drItem)
            pointIndex = pointIndex + 1
        Next drItem

        ' Passed as Object to the shared settings routine, then cast back and stored. The cast
        ' throws if anything other than a Pego comes back.
        Dim chartControl As Object = Me.GetPegoControl()
        DataTools.ApplyChartSettings(chartControl)
        Me.SetPegoControl(CType(chartControl, Pego))
        ChartConfigurator.ApplyDefaultStyle(Me.GetPegoControl())
        ' Reinitializing after the shared style means the form-specific settings below override
        ' it.
        Me.GetPegoControl().PeFunction.Reinitialize()

        Me.GetPegoControl().PePlot.Method = 6

        Me.GetPegoControl().PeLegend.Style = 1
        Me.GetPegoControl().PeLegend.Location = 0
        Me.GetPegoControl().PeConfigure.ImageAdjustBottom = 50

        Me.GetPegoControl().PeColor.QuickStyle = 4

        Me.GetPegoControl().PeGrid.LineControl = 3
        Me.GetPegoControl().PeGrid.InFront = False


        ' Rebuilds the image so the style changes above take effect.
        Me.GetPegoControl().PeFunction.ReinitializeResetImage()
        Me.GetPegoControl().PeUserInterface.HotSpot.Point = True
        Me.GetPegoControl().PeString.MainTitle = StringTable.GetString(-1928159771)
        Me.GetPegoControl().PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        Me.GetPegoControl().PeString.SubTitle = StringTable.GetString(-1927861869) + DataTools.Messages(1396) + StringTable.GetString(-1927847559)
        Me.GetPegoControl().PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        Me.GetPegoControl().PePlot.Option.GradientBars = 15
        Me.GetPegoControl().PePlot.DataShadows = Enums.DataShadows.ThreeDimensional
        Me.GetPegoControl().PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        Me.GetPegoControl().PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        Me.GetPegoControl().PeFont.SizeTitleCntl = 0.8F
        Me.GetPegoControl().PeFont.MainTitle.Bold = True
        Me.GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        Me.GetPegoControl().PeUserInterface.Menu.DataPrecision = Enums.MenuControl.Hide
        Me.GetPegoControl().PeUserInterface.Menu.MarkDataPoints = Enums.MenuControl.Hide
        Me.GetPegoControl().PeUserInterface.Menu.ShowLegend = Enums.MenuControl.Hide
        Me.GetPegoControl().PeUserInterface.Menu.GraphPlusTable = Enums.MenuControl.Hide
        ' With one series, the series and axis labels are blanked.
        Me.GetPegoControl().PeString.SubsetLabels(0) = String.Empty
        Me.GetPegoControl().PeString.XAxisLabel = String.Empty
        Me.GetPegoControl().PeString.YAxisLabel = String.Empty
        Me.GetPegoControl().Visible = True
        Cursor.Current = Cursors.Default
        Me.GetPegoControl().Visible = True
        Me.GetPegoControl().PeFunction.ReinitializeResetImage()
        ' Replaces any caption the caller set before this routine ran.
        Me.Text = StringTable.GetString(-1928050794)
        ' The form background matches the chart's desk and graph background, so the chart has no
        ' visible edge.
        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        Me.GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        Me.GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)

    End Sub

    '
    Private Sub ResizeCharts(sender As Object, e As EventArgs) Handles Me.Resize

        ' In demo mode every resize forces white backgrounds and no border on all three controls,
        ' then repaints them.
        If DataTools.IsDemoMode = True Then

            Me.GetPegoControl().PeColor.Desk = Color.White
            Me.GetPegoControl().PeColor.GraphBackground = Color.White
            Me.PepcoControl.PeColor.Desk = Color.White
            Me.PepcoControl.PeColor.GraphBackground = Color.White
            GetPesgoControl().PeColor.Desk = Color.White
            GetPesgoControl().PeColor.GraphBackground = Color.White
            GetPesgoControl().PeConfigure.BorderTypes = Enums.TABorder.NoBorder
            GetPesgoControl().Refresh()
            Me.PepcoControl.Refresh()
            Me.GetPegoControl().Refresh()

        End If

        Dim Largh As Int32
        Dim Altez As Int32

        ' Largh holds the screen height and Altez the screen width.
        Largh = My.Computer.Screen.Bounds.Height
        Altez = My.Computer.Screen.Bounds.Width

        ' Only the first resize after _initialized is set scales the form. Example: on a 1920×1080
        ' screen, Width = Int(902.4) = 902 and Height = Int(637.2) = 637. Clearing the flag lets
        ' later resizes keep the user's size.
        If _initialized = True Then
            Me.Width = Int(Altez * 47 / 100)
            Me.Height = Int(Largh * 59 / 100)
            _initialized = False
        End If

        ' All three controls share the same bounds, and whichever is visible fills the form.
        ' Example: a 637-pixel-high form gives controls 537 high, from 50 to 587.
        Me.PepcoControl.Width = Me.Width
        Me.GetPegoControl().Width = Me.Width
        Me.GetPesgoControl().Width = Me.Width

        Me.PepcoControl.Top = 50
        Me.GetPegoControl().Top = 50
        Me.GetPesgoControl().Top = 50

        Me.PepcoControl.Height = Me.Height - 100
        Me.GetPegoControl().Height = Me.Height - 100
        Me.GetPesgoControl().Height = Me.Height - 100

    End Sub

End Class
End Namespace
