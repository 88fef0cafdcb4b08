' Draws a two-axis scatter map of clusters in the PesgoViewer chart control. The two axis numbers
' typed in TopLevelComboBox and LowLevelComboBox are checked against DataTools.SegmentCount first.
' Database commands then build working tables, and some query results are written back as files.
' The rows are loaded into the chart, one subset per cluster, either as points or, in annotation
' mode, as sized text notes. Chart styling, group annotations, titles and custom menus follow.
' Each command is placed in DataTools.CurrentCommand before it runs, and DataTools.ScalarResult
' carries the points-per-subset count from where it is read into the per-cluster loop.
Imports Gigasoft.ProEssentials.Enums
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in one pass with no return value. Each early exit leaves the chart as it was, apart
    ''' from the two menu items hidden at the start.
    ''' </summary>
    Private Sub BuildChart2()
        ' Both navigation items are hidden before any early exit, so they stay hidden even when
        ' the method stops at the language check or at validation.
        tm_nav_reports.Visible = False
        tm_nav_options.Visible = False

        ' When UseLegacyConfig is False and LanguageCodes(7) holds any text, the method stops here
        ' and draws nothing. With the legacy setting, this check is skipped.
        If Not DataTools.UseLegacyConfig Then
            If DataTools.LanguageCodes(7) <> String.Empty Then Exit Sub
        End If
        tm_nav_reports.Visible = False

        ' vpf is the largest axis number either box may hold. The smallest valid value is 1.
        Dim vpf As Integer = DataTools.SegmentCount
        ' Three tests are joined with Or, not OrElse, so all of them are evaluated. Val reads a
        ' leading number and TryParse needs a whole integer. "0" fails the lower bound, and "5"
        ' fails when vpf is 4. "2x" passes both range tests because Val gives 2, but it fails
        ' TryParse, and so does "2.5".
        If Val(Trim(TopLevelComboBox.Text)) < 1 Or Val(Trim(TopLevelComboBox.Text)) > vpf Or Not Integer.TryParse(Trim(TopLevelComboBox.Text), Nothing) Then
            MsgBox(DataTools.Messages(835), MsgBoxStyle.OkOnly)
            TopLevelComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If

        ' Same validation for the second axis, with its own message. Nothing here stops both boxes
        ' from holding the same number, and that case is handled later when the custom menu
        ' entries are set.
        If Val(Trim(LowLevelComboBox.Text)) < 1 Or Val(Trim(LowLevelComboBox.Text)) > vpf Or Not Integer.TryParse(Trim(LowLevelComboBox.Text), Nothing) Then
            MsgBox(DataTools.Messages(919), MsgBoxStyle.OkOnly)
            LowLevelComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If

        ' Loads samples and resets the chart control before any table work, so nothing from a
        ' previous build is drawn.
        ReportExporter.LoadSamples()
        PesgoViewer.PeFunction.Reinitialize()
        PesgoViewer.PeFunction.ReinitializeResetImage()

        DataTools.CurrentCommand = StringTable.GetString(-1928034008)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.ClearTable(StringTable.GetString(-1927850665))

        Dim id1 As Short = 0
        ' id1 records whether this table exists before the following clear runs. Later it picks
        ' between the two command families for each busy state.
        If DataTools.TableExists(StringTable.GetString(-1927850051)) Then id1 = 1
        DataTools.ClearTable(StringTable.GetString(-1927850656))

        'raggruppato 
        Dim qtG As Short = 0
        ' qtG is another existence flag. It chooses between the command variants and is reused
        ' later for a different table.
        If DataTools.TableExists(StringTable.GetString(-1927850622)) Then qtG = 1

        ' String.Concat joins the pieces in order with no separator, so each trimmed axis number
        ' lands between fixed fragments. With axes 1 and 3, the text reads fragment, "1",
        ' fragment, "3", fragment.
        Dim tm_months() As String = {StringTable.GetString(-1928032675), Trim(TopLevelComboBox.Text), StringTable.GetString(-1928032332), Trim(LowLevelComboBox.Text), StringTable.GetString(-1928032432)}
        DataTools.CurrentCommand = String.Concat(tm_months)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' This export block runs only when the classification text equals Messages(1248). IsBusy
        ' and qtG together choose one of four queries.
        If ClassificationComboBox.Text = DataTools.Messages(1248) Then
            If DataTools.IsBusy Then
                If qtG = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927854607)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927853132)
                End If
            Else
                If qtG = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927853439)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927853282)
                End If
            End If

            Dim tbll As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
            Dim ct1 As Integer = tbll.Rows.Count

            Dim dt1 As New DataTable
            dt1.Columns.Add(StringTable.GetString(-1927842223))
            dt1.Columns.Add(StringTable.GetString(-1927842226))

            ' The loop counts from 1, so row index _currentIndex - 1 is read. It copies the first
            ' two columns of each row into dt1. When the query returns no rows, an empty table is
            ' exported.
            For _currentIndex = 1 To ct1
                Dim datarow1 As DataRow = dt1.NewRow()
                datarow1(StringTable.GetString(-1927842223)) = tbll.Rows(_currentIndex - 1).Item(0)
                datarow1(StringTable.GetString(-1927842226)) = tbll.Rows(_currentIndex - 1).Item(1)
                dt1.Rows.Add(datarow1)
            Next _currentIndex

            ' Writes dt1 out. Both tables are disposed here because they are not used again.
            DataTools.ExportTableToFile(dt1, StringTable.GetString(-1927850656))
            tbll.Dispose()
            dt1.Dispose()

        End If


        ' IsBusy selects one of two fragment sets. In each set, when id1 is not 1, a single
        ' command quotes both axes twice. When id1 is 1, one command quotes them once, and a
        ' second command runs only if the classification matches Messages(1248).
        If DataTools.IsBusy Then
            If id1 <> 1 Then
                tm_months = {StringTable.GetString(-1927848711), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927848892), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927848867), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927848892), Trim(LowLevelComboBox.Text), String.Empty}
                DataTools.CurrentCommand = String.Concat(tm_months)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Else
                tm_months = {StringTable.GetString(-1927848566), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927848892), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927848621)}
                DataTools.CurrentCommand = String.Concat(tm_months)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                ' With qtG 1 and the matching classification, the first variant runs. The ElseIf
                ' branch covers the matching classification with qtG 0. Any other classification
                ' runs no extra command.
                If qtG = 1 And ClassificationComboBox.Text = DataTools.Messages(1248) Then
                    tm_months = {StringTable.GetString(-1927859600), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927855479), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927859678), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927848892), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927859219), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927848892), Trim(LowLevelComboBox.Text), String.Empty}
                    DataTools.CurrentCommand = String.Concat(tm_months)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                ElseIf ClassificationComboBox.Text = DataTools.Messages(1248) Then
                    tm_months = {StringTable.GetString(-1927855394), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927855479), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927855457), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927848892), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927855525), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927848892), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927852395)}
                    DataTools.CurrentCommand = String.Concat(tm_months)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                End If
            End If
        Else
            ' Same structure as the busy branch, built from a different set of fragments.
            If id1 <> 1 Then
                tm_months = {StringTable.GetString(-1927855141), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927855199), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927855291), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927855199), Trim(LowLevelComboBox.Text), String.Empty}
                DataTools.CurrentCommand = String.Concat(tm_months)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Else
                tm_months = {StringTable.GetString(-1927855879), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927855199), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927856053)}
                DataTools.CurrentCommand = String.Concat(tm_months)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                If qtG = 1 And ClassificationComboBox.Text = DataTools.Messages(1248) Then
                    tm_months = {StringTable.GetString(-1927859600), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927855479), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927860049), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927855199), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927860109), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927855199), Trim(LowLevelComboBox.Text), String.Empty}
                    DataTools.CurrentCommand = String.Concat(tm_months)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                ElseIf ClassificationComboBox.Text = DataTools.Messages(1248) Then
                    tm_months = {StringTable.GetString(-1927855394), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927855479), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927852247), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927855199), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927853029), Trim(TopLevelComboBox.Text), StringTable.GetString(-1927855199), Trim(LowLevelComboBox.Text), StringTable.GetString(-1927852549)}
                    DataTools.CurrentCommand = String.Concat(tm_months)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                End If
            End If

        End If

        ' qtG is reset and set from the existence of Paths(1), then passed to ResolveStartupMode.
        ' The earlier value of qtG is not kept.
        qtG = 0
        If DataTools.TableExists(Paths(1)) Then qtG = 1
        DataTools.ResolveStartupMode(qtG)

        Dim bu(300) As Double
        ' All four viewers are hidden while the chart is rebuilt. Only PesgoViewer is shown again
        ' near the end.
        PegoViewer.Visible = False
        Pe3doViewer.Visible = False
        PepsoViewer.Visible = False
        PesgoViewer.Visible = False

        ' Clears the table that dt_csv3 is exported into below. The same table is cleared again
        ' once the chart is done.
        DataTools.ClearTable(StringTable.GetString(-1928032387))

        ' Calling Rnd with a negative argument and then Randomize with a fixed seed makes VB's
        ' generator repeat the same sequence. Any later Rnd-based values are therefore the same on
        ' every build.
        Rnd(-1)
        Randomize(0)
        DataTools.CurrentCommand = StringTable.GetString(-1928032500)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1928033069)
        Dim tbcsv3 As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
        Dim tbcsv3_perc As New DataTable
        Dim dt_csv3 As New DataTable

        dt_csv3.Columns.Add(StringTable.GetString(-1927820605))
        dt_csv3.Columns.Add(StringTable.GetString(-1928033211))
        dt_csv3.Columns.Add(StringTable.GetString(-1928033206))
        ' For each row, finds which of columns 1..ClusterCount holds the largest value; column 0
        ' is the row key. The test is strictly greater, so ties keep the earlier column. For
        ' example, values 0.2, 0.7, 0.7 give Maxcolumn 2 and MaxValue 0.7. A row whose values are
        ' all -99999 or lower keeps Maxcolumn 0.
        For _currentIndex = 0 To tbcsv3.Rows.Count - 1
            Dim MaxValue As Single = -99999
            Dim Maxcolumn As Short = 0
            For x As Integer = 1 To DataTools.ClusterCount
                If tbcsv3.Rows(_currentIndex).Item(x) > MaxValue Then
                    MaxValue = tbcsv3.Rows(_currentIndex).Item(x)
                    Maxcolumn = x
                End If
            Next x
            Dim datarow1 As DataRow = dt_csv3.NewRow()
            datarow1(StringTable.GetString(-1927820605)) = tbcsv3.Rows(_currentIndex).Item(0)
            datarow1(StringTable.GetString(-1928033211)) = Maxcolumn
            datarow1(StringTable.GetString(-1928033206)) = MaxValue
            dt_csv3.Rows.Add(datarow1)
        Next _currentIndex

        ' The exported file holds one row per key: the key, its winning cluster column and that
        ' column's value.
        DataTools.ExportTableToFile(dt_csv3, StringTable.GetString(-1928032387))

        ' In annotation mode, one command runs at the end of this block. It is either a fixed
        ' command or, for the matching language code, a command that follows building the per-row
        ' sum table.
        If DataTools.AnnotationMode Then
            If DataTools.LanguageCodes(1) <> StringTable.GetString(-1928049069) Then

                DataTools.CurrentCommand = StringTable.GetString(-1928033187)
            Else

                DataTools.ClearTable(StringTable.GetString(-1928032780))

                DataTools.CurrentCommand = StringTable.GetString(-1928032773)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetString(-1928005100)
                Dim tbcsv1_p As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
                Dim tbcsv1_perc As New DataTable
                Dim dt_csv1_p As New DataTable

                dt_csv1_p.Columns.Add(StringTable.GetString(-1927820605))
                dt_csv1_p.Columns.Add(StringTable.GetString(-1928033206))
                ' Here MaxValue holds a sum, not a maximum. A row with cluster values 0.2, 0.5 and
                ' 0.3 stores 1.0 next to its key.
                For _currentIndex = 0 To tbcsv1_p.Rows.Count - 1
                    Dim MaxValue As Single = 0
                    For x As Integer = 1 To DataTools.ClusterCount
                        MaxValue = MaxValue + tbcsv1_p.Rows(_currentIndex).Item(x)
                    Next x
                    Dim datarow1 As DataRow = dt_csv1_p.NewRow()
                    datarow1(StringTable.GetString(-1927820605)) = tbcsv1_p.Rows(_currentIndex).Item(0)
                    datarow1(StringTable.GetString(-1928033206)) = MaxValue
                    dt_csv1_p.Rows.Add(datarow1)
                Next _currentIndex

                DataTools.ExportTableToFile(dt_csv1_p, StringTable.GetString(-1928032780))

                DataTools.CurrentCommand = StringTable.GetString(-1928032838)

            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        ' The chart is reset again after the table work, so the settings below start from
        ' defaults.
        PesgoViewer.PeFunction.Reinitialize()
        PesgoViewer.PeFunction.ReinitializeResetImage()
        PesgoViewer.PeFunction.Reset()

        ' Y_02 and Y_03 collect the largest and smallest of column 2, and Z_02 and Z_03 those of
        ' column 3. If the query returns no rows, the ±9999 starting values remain and pass into
        ' the axis bounds with only the padding added.
        Dim Y_02 As Single = -9999
        Dim Y_03 As Single = 9999
        Dim Z_02 As Single = -9999
        Dim Z_03 As Single = 9999


        ' One subset per cluster. The point count read next fixes how many slots each subset has.
        PesgoViewer.PeData.Subsets = DataTools.ClusterCount
        DataTools.CurrentCommand = StringTable.GetString(-1928032970)

        DataTools.ScalarResult = 0
        DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' ScalarResult also sets the loop bound for zero-filling short subsets below, so it must
        ' keep this value until the cluster loop ends.
        PesgoViewer.PeData.Points = CInt(DataTools.ScalarResult)

        DataTools.CurrentCommand = StringTable.GetString(-1927854380)
        ' Column 2 is the horizontal value and column 3 the vertical one, the same columns the
        ' cluster loop plots.
        Dim tbv3 As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
        For _currentIndex = 0 To tbv3.Rows.Count - 1
            If tbv3.Rows(_currentIndex).Item(2) > Y_02 Then Y_02 = tbv3.Rows(_currentIndex).Item(2)
            If tbv3.Rows(_currentIndex).Item(2) < Y_03 Then Y_03 = tbv3.Rows(_currentIndex).Item(2)
            If tbv3.Rows(_currentIndex).Item(3) > Z_02 Then Z_02 = tbv3.Rows(_currentIndex).Item(3)
            If tbv3.Rows(_currentIndex).Item(3) < Z_03 Then Z_03 = tbv3.Rows(_currentIndex).Item(3)
        Next _currentIndex
        tbv3.Dispose()

        ' Both axes use fixed bounds with 0.25 of padding. Values in column 2 from -1.3 to 2.1
        ' give an X axis from -1.55 to 2.35. The same bounds are applied again after the style
        ' settings below.
        PesgoViewer.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        PesgoViewer.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        PesgoViewer.PeGrid.Configure.ManualMaxX = Y_02 + 0.25
        PesgoViewer.PeGrid.Configure.ManualMinX = Y_03 - 0.25
        PesgoViewer.PeGrid.Configure.ManualMaxY = Z_02 + 0.25
        PesgoViewer.PeGrid.Configure.ManualMinY = Z_03 - 0.25

        PesgoViewer.PePlot.Option.AllowDataLabels = CType(3, AllowDataLabels)

        Dim nr As Integer = 0

        '-----------------------------
        ' trova più alto e più basso
        '-----------------------------
        PesgoViewer.PeAnnotation.Graph.TextDodge = 100
        DataTools.CurrentCommand = StringTable.GetString(-1928105465)
        Dim tbann1 As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
        ' Despite the names, text_max ends as the smallest value and text_min as the largest, and
        ' the font-size formula relies on that order. Starting at 99999 and -99999, an empty table
        ' leaves the two unequal, so the formula still runs.
        Dim text_min As Double = -99999
        Dim text_max As Double = 99999
        For Each datarow1 As DataRow In tbann1.Rows
            Dim val1 As Double = datarow1.Field(Of Double)(StringTable.GetString(-1928033206))
            text_max = Math.Min(text_max, val1)
            text_min = Math.Max(text_min, val1)
        Next datarow1

        nr = 0
        For _currentIndex = 0 To DataTools.ClusterCount - 1
            ' The cluster number is sent 1-based (_currentIndex + 1), while the chart subset index
            ' stays 0-based.
            Dim v_tbl_norm() As String = {StringTable.GetString(-1928105427), Trim(TopLevelComboBox.Text), StringTable.GetString(-1928104978), Trim(LowLevelComboBox.Text), StringTable.GetString(-1928105081), CStr(_currentIndex + 1), StringTable.GetString(-1928105095), Trim(TopLevelComboBox.Text), StringTable.GetString(-1928104978), Trim(LowLevelComboBox.Text), StringTable.GetString(-1928105785)}
            DataTools.CurrentCommand = String.Concat(v_tbl_norm)
            Dim tbv2 As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
            Dim ctbv2 As Integer = tbv2.Rows.Count
            PesgoViewer.PeString.SubsetLabels(_currentIndex) = String.Empty
            ' The legend setting is written with the same value on every pass, and only element 0
            ' is touched.
            PesgoViewer.PeLegend.SubsetsToLegend(0) = 9999
            PesgoViewer.PeAnnotation.Graph.SubsetObstacles(_currentIndex) = True
            ' A cluster with fewer rows than the point count has its remaining slots filled with
            ' zeros and empty labels, so stale values do not show. With 40 points and 25 rows,
            ' slots 25 to 39 are cleared.
            If ctbv2 < DataTools.ScalarResult Then
                For xt As Integer = ctbv2 To DataTools.ScalarResult - 1
                    PesgoViewer.PeData.X(_currentIndex, xt) = 0.0F
                    PesgoViewer.PeData.Y(_currentIndex, xt) = 0.0F
                    PesgoViewer.PeData.Z(_currentIndex, xt) = 0.0F
                    Dim str As String = String.Empty
                    PesgoViewer.PeString.DataPointLabels(_currentIndex, xt) = str
                Next xt
            End If

            ' Outside annotation mode, rows become plotted points with labels. In annotation mode
            ' they become text annotations instead, and no X/Y data is written for them.
            If Not DataTools.AnnotationMode Then
                For xt As Integer = 0 To ctbv2 - 1
                    PesgoViewer.PeData.X(_currentIndex, xt) = CSng(tbv2.Rows(xt).Item(2))
                    PesgoViewer.PeData.Y(_currentIndex, xt) = CSng(tbv2.Rows(xt).Item(3))
                    ' The label is column 1 passed through a Strings function looked up by name at
                    ' run time through late binding. The same call produces the annotation text
                    ' below.
                    PesgoViewer.PeString.DataPointLabels(_currentIndex, xt) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {tbv2.Rows(xt).Item(1)}, Nothing, Nothing, Nothing))
                Next xt
            Else
                For xt As Integer = 0 To ctbv2 - 1
                    ' nr is not reset per cluster, so annotation slots run from 0 to the total row
                    ' count minus 1 across all clusters.
                    PesgoViewer.PeAnnotation.Graph.X(nr) = tbv2.Rows(xt).Item(2)
                    PesgoViewer.PeAnnotation.Graph.Y(nr) = tbv2.Rows(xt).Item(3)

                    ' Maps the value onto a font size from 1.2 (smallest) to 5.0 (largest). For
                    ' example, with min 2, max 10 and value 6: (6-2)/(10-2)*3.8+1.2 = 3.1. When
                    ' every value is equal, such as a single word, the size stays 1.2.
                    Dim T_size1 As Double = 1.2
                    If text_min <> text_max Then T_size1 = ((tbv2.Rows(xt).Item(4) - text_max) / (text_min - text_max)) * 3.8 + 1.2

                    PesgoViewer.PeAnnotation.Graph.Type(nr) = 37
                    PesgoViewer.PeAnnotation.Graph.Text(nr) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {tbv2.Rows(xt).Item(1)}, Nothing, Nothing, Nothing))
                    PesgoViewer.PeAnnotation.Graph.InFront(nr) = CType(2, AnnotationInFront)
                    PesgoViewer.PeAnnotation.Graph.FontSize(nr) = CSng(T_size1)
                    ' Set on every row, so annotations are shown as soon as any cluster returns a
                    ' row.
                    PesgoViewer.PeAnnotation.Show = True
                    nr = nr + 1

                Next xt
            End If
            tbv2.Dispose()
        Next _currentIndex

        ' The later unconditional GraphDataLabels = True overrides the False set here. Only the
        ' annotation menu switch lasts.
        If DataTools.AnnotationMode Then
            PesgoViewer.PePlot.Option.GraphDataLabels = False
            PesgoViewer.PeUserInterface.Menu.AnnotationControl = True
        End If

        ' Only indices 1 to 5 are used. sort1 cycles 1 to 5, so subsets 0 and 5 share the first
        ' style and subset 4 gets the fifth.
        Dim StyleA(5) As Short
        StyleA(1) = 3
        StyleA(2) = 5
        StyleA(3) = 7
        StyleA(4) = 9
        StyleA(5) = 11
        Dim c54 As Integer = DataTools.ClusterCount - 1
        Dim sort1 As Short = 0
        Dim dpn As Short, dpo As Short, dpp As Short
        If Not DataTools.AnnotationMode Then
            For _currentIndex = 0 To DataTools.ClusterCount - 1
                sort1 = sort1 + 1
                ' dpn, dpo and dpp, as left by GenerateUniqueRandomValues, become the red, green
                ' and blue values of the subset color.
                ChartConfigurator.GenerateUniqueRandomValues(c54, dpn, dpo, dpp)

                PesgoViewer.PeColor.SubsetColors(_currentIndex) = Color.FromArgb(255, dpn, dpo, dpp)
                PesgoViewer.PeLegend.SubsetPointTypes(_currentIndex) = StyleA(sort1)
                If sort1 = 5 Then sort1 = 0
            Next _currentIndex
        End If
        PesgoViewer.PePlot.Option.GraphDataLabels = True

        PesgoViewer.PeString.SubTitle = String.Empty
        PesgoViewer.PeUserInterface.Allow.FocalRect = False
        PesgoViewer.PeConfigure.PrepareImages = True
        PesgoViewer.PeConfigure.CacheBmp = True
        ' This plotting method is replaced by Point further down, so points are what gets drawn.
        PesgoViewer.PePlot.Method = SGraphPlottingMethod.Line

        PesgoViewer.PeGrid.LineControl = GridLineControl.Both
        PesgoViewer.PeGrid.Style = CType(2, GridStyle)

        PesgoViewer.PeUserInterface.Allow.Zooming = AllowZooming.HorzAndVert

        PesgoViewer.PeUserInterface.Allow.ZoomStyle = CType(1, ZoomStyle)

        PesgoViewer.PeString.YAxisLabel = StringTable.GetString(-1927847998)
        PesgoViewer.PeString.XAxisLabel = StringTable.GetString(-1927847983)
        PesgoViewer.PeFont.Fixed = True
        PesgoViewer.PeLegend.SimplePoint = True
        PesgoViewer.PeLegend.SimpleLine = True
        PesgoViewer.PeLegend.Style = CType(1, LegendStyle)

        PesgoViewer.PeGrid.Option.MultiAxisStyle = CType(1, MultiAxisStyle)

        PesgoViewer.PeUserInterface.Cursor.MouseCursorControl = True

        PesgoViewer.PeUserInterface.HotSpot.Data = True

        PesgoViewer.PeUserInterface.Cursor.PromptTracking = True

        PesgoViewer.PeUserInterface.Cursor.PromptStyle = CursorPromptStyle.XYValues
        PesgoViewer.PeUserInterface.Cursor.PromptLocation = CType(1, CursorPromptLocation)
        PesgoViewer.PeUserInterface.HotSpot.Size = HotSpotSize.Large

        PesgoViewer.PeAnnotation.Graph.Moveable = True

        PesgoViewer.PeColor.BitmapGradientMode = True
        PesgoViewer.PeString.TextShadows = CType(1, TextShadows)

        PesgoViewer.PeFont.MainTitle.Bold = True
        PesgoViewer.PeFont.SubTitle.Bold = True
        PesgoViewer.PeFont.Label.Bold = True

        PesgoViewer.PePlot.Option.LineShadows = True

        PesgoViewer.PeFont.FontSize = FontSize.Medium

        PesgoViewer.PeUserInterface.Scrollbar.ScrollingHorzZoom = True

        PesgoViewer.PeData.Precision = CType(1, DataPrecision)
        PesgoViewer.PeSpecial.DpiX = 600
        PesgoViewer.PeSpecial.DpiY = 600

        PesgoViewer.PeConfigure.RenderEngine = CType(2, RenderEngine)
        PesgoViewer.PeConfigure.AntiAliasGraphics = True
        PesgoViewer.PeConfigure.AntiAliasText = True
        PesgoViewer.PePlot.Method = SGraphPlottingMethod.Point
        PesgoViewer.PeUserInterface.HotSpot.Data = True

        PesgoViewer.PeUserInterface.HotSpot.Size = HotSpotSize.Large

        PesgoViewer.PePlot.Allow.Spline = False
        PesgoViewer.PePlot.Allow.PointsPlusSpline = False
        PesgoViewer.PePlot.Allow.BestFitLine = False
        PesgoViewer.PePlot.Allow.BestFitCurve = False
        PesgoViewer.PePlot.Allow.Area = False
        PesgoViewer.PeColor.BitmapGradientMode = True
        If Not DataTools.AnnotationMode Then
            ' The second QuickStyle assignment replaces the first. Outside annotation mode, both
            ' are replaced again near the end.
            PesgoViewer.PeColor.QuickStyle = CType(10, QuickStyle)
            PesgoViewer.PeColor.QuickStyle = CType(1, QuickStyle)
        Else
            PesgoViewer.PeColor.ViewingStyle = CType(0, ViewingStyle)
            PesgoViewer.PeColor.QuickStyle = CType(2, QuickStyle)
        End If

        PesgoViewer.PeGrid.Option.GridAspect = 0.0F
        PesgoViewer.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        PesgoViewer.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax

        PesgoViewer.PeGrid.Configure.ManualYAxisTicknLine = True
        PesgoViewer.PeGrid.Configure.ManualXAxisTicknLine = True
        PesgoViewer.PeGrid.Configure.ManualXAxisLine = 100
        PesgoViewer.PeGrid.Configure.ManualYAxisLine = 100
        PesgoViewer.PeGrid.Option.ForceTopXAxis = True
        PesgoViewer.PeGrid.Option.ForceRightYAxis = True
        PesgoViewer.PeString.TXAxisLabel = String.Empty
        PesgoViewer.PeString.RYAxisLabel = String.Empty

        ' Reapplies the padded bounds computed from the data after the grid options above.
        PesgoViewer.PeGrid.Configure.ManualMaxX = Y_02 + 0.25
        PesgoViewer.PeGrid.Configure.ManualMinX = Y_03 - 0.25
        PesgoViewer.PeGrid.Configure.ManualMaxY = Z_02 + 0.25
        PesgoViewer.PeGrid.Configure.ManualMinY = Z_03 - 0.25


        PesgoViewer.PePlot.Option.BubbleSize = CType(1, BubbleSize)
        PesgoViewer.PeUserInterface.Dialog.ExportTypeDef = CType(2, ExportTypeDef)

        Dim MaxValue1 As Single = -9999
        For _currentIndex = 1 To c54
            If bu(_currentIndex) > MaxValue1 Then
                MaxValue1 = bu(_currentIndex)
            End If
        Next _currentIndex

        Dim MinValue1 As Single = 9999
        For _currentIndex = 1 To c54
            If bu(_currentIndex) < MinValue1 Then
                MinValue1 = bu(_currentIndex)
            End If
        Next _currentIndex

        PesgoViewer.PeGrid.Configure.ManualMinZ = (-MinValue1)
        PesgoViewer.PeGrid.Configure.ManualMaxZ = MaxValue1
        PesgoViewer.PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax
        PesgoViewer.PeGrid.Configure.AutoMinMaxPadding = 20

        Dim ctG As Integer
        ' Group rows carry a type in column 0, text in column 1 and X/Y in columns 2 and 3. The
        ' type chooses red with one font or blue with another. GraphAnnotationTextSize is a
        ' chart-wide setting, so its last assignment (130) applies whenever any row exists.
        ' Outside annotation mode nr is 0, so these notes start at slot 0.
        If ClassificationComboBox.Text = DataTools.Messages(1248) Then
            DataTools.CurrentCommand = StringTable.GetString(-1928105763)
            Dim tG As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
            ctG = tG.Rows.Count
            PesgoViewer.PeAnnotation.Show = True
            PesgoViewer.PeFont.GraphAnnotationTextSize = 90
            PesgoViewer.PeAnnotation.InFront = True
            PesgoViewer.PeUserInterface.Menu.AnnotationControl = True
            ' These group annotations take the slots after the nr word notes, so both stay shown.
            For _currentIndex = nr To nr + ctG - 1
                PesgoViewer.PeAnnotation.Graph.X(_currentIndex) = tG.Rows(_currentIndex - nr).Item(2)
                PesgoViewer.PeAnnotation.Graph.Y(_currentIndex) = tG.Rows(_currentIndex - nr).Item(3)
                PesgoViewer.PeAnnotation.Graph.Type(_currentIndex) = 37
                PesgoViewer.PeAnnotation.Graph.Text(_currentIndex) = tG.Rows(_currentIndex - nr).Item(1)
                PesgoViewer.PeAnnotation.Graph.InFront(_currentIndex) = CType(2, AnnotationInFront)
                If tG.Rows(_currentIndex - nr).Item(0) = StringTable.GetString(-1927842204) Then
                    PesgoViewer.PeAnnotation.Graph.Color(_currentIndex) = Color.FromArgb(255, 207, 0, 51)
                    PesgoViewer.PeFont.GraphAnnotationTextSize = 130
                    PesgoViewer.PeAnnotation.Graph.Font(_currentIndex) = StringTable.GetString(-1927846798)
                    PesgoViewer.PeAnnotation.Graph.InFront(_currentIndex) = CType(2, AnnotationInFront)
                Else
                    PesgoViewer.PeAnnotation.Graph.Color(_currentIndex) = Color.FromArgb(255, 0, 0, 255)
                    PesgoViewer.PeFont.GraphAnnotationTextSize = 130
                    PesgoViewer.PeAnnotation.Graph.Font(_currentIndex) = StringTable.GetString(-1927844875)
                    PesgoViewer.PeAnnotation.Graph.InFront(_currentIndex) = CType(2, AnnotationInFront)
                End If

            Next _currentIndex
        End If

        PesgoViewer.PeUserInterface.HotSpot.Data = True
        PesgoViewer.PeUserInterface.HotSpot.GraphAnnotation = True
        ' An alpha of 200 makes the annotation background partly transparent white, so points
        ' beneath stay visible.
        PesgoViewer.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        PesgoViewer.PeAnnotation.Graph.Moveable = True

        Dim title_graph As String = Trim(TopLevelComboBox.Text) & StringTable.GetString(-1927855096) & Trim(LowLevelComboBox.Text)
        If Not DataTools.UseLegacyConfig Then
        Else
            PesgoViewer.PeString.MainTitle = ClassificationComboBox.Text
        End If

        DataTools.CurrentCommand = StringTable.GetString(-1928105804)
        DataTools.ScalarResult = 0
        DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' ctG is reused for a count read as a single value. Str puts a leading space before
        ' positive numbers, so 12 shows as " 12" in the title.
        ctG = CInt(DataTools.ScalarResult)

        ' This replaces any main title set just above, so the legacy branch's title does not stay.
        PesgoViewer.PeString.MainTitle = StringTable.GetString(-1927950994) & Str(ctG) & UCase(DataTools.Messages(1623))

        ' CDbl and CInt do not fail here because both boxes passed the integer checks. The
        ' converted numbers index AxisInertia directly.
        PesgoViewer.PeString.SubTitle = StringTable.GetString(-1927848409) & Str(CDbl(TopLevelComboBox.Text)) & StringTable.GetString(-1927855088) & String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(CDbl(TopLevelComboBox.Text)))) & StringTable.GetString(-1927855064) & Str(CDbl(LowLevelComboBox.Text)) & StringTable.GetString(-1927855088) & String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(CDbl(LowLevelComboBox.Text)))) & StringTable.GetString(-1927854651)

        PesgoViewer.PeFont.SubTitle.Font = StringTable.GetString(-1927846798)

        PesgoViewer.PeFont.SubTitle.Bold = False

        PesgoViewer.PeFont.FontSize = FontSize.Medium

        PesgoViewer.PeFont.MainTitle.Font = StringTable.GetString(-1927844875)

        PesgoViewer.PeFont.MainTitle.Bold = False

        ' Turns off the prompt tracking enabled earlier in the setup.
        PesgoViewer.PeUserInterface.Cursor.PromptTracking = False

        PesgoViewer.PeUserInterface.Menu.DataShadow = CType(0, MenuControl)
        PesgoViewer.PeUserInterface.Menu.DataPrecision = CType(0, MenuControl)

        PesgoViewer.PeUserInterface.Menu.IncludeDataLabels = CType(0, MenuControl)
        PesgoViewer.PeUserInterface.Menu.MarkDataPoints = CType(0, MenuControl)

        PesgoViewer.PeUserInterface.Menu.ShowLegend = CType(0, MenuControl)
        PesgoViewer.PeUserInterface.Menu.PlotMethod = CType(0, MenuControl)

        ' Outside annotation mode, the final QuickStyle and one shared background color for desk
        ' and graph are set here. Demo mode can still replace them with white.
        If Not DataTools.AnnotationMode Then
            PesgoViewer.PeColor.QuickStyle = CType(4, QuickStyle)
            PesgoViewer.PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
            PesgoViewer.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 204)
            PesgoViewer.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
        End If

        PesgoViewer.PeFont.Label.Font = StringTable.GetString(-1927844875)

        PesgoViewer.Visible = True

        ' Menu text is three messages joined by the same separator string, placed in custom menu
        ' 0.
        Dim menu_LG As String = DataTools.Messages(1445) & StringTable.GetString(-1927854615) & DataTools.Messages(205) & StringTable.GetString(-1927854615) & DataTools.Messages(174)
        PesgoViewer.PeUserInterface.Menu.CustomMenuText(0) = menu_LG

        Pe3doViewer.Visible = False

        Dim menu_comp As String = StringTable.GetString(-1927859945) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)
        PesgoViewer.PeUserInterface.Menu.CustomMenuText(1) = menu_comp

        ' The third custom menu gets text only for the Messages(672) classification.
        If ClassificationComboBox.Text = DataTools.Messages(672) Then
            Dim menu_major As String = DataTools.Messages(1455) & StringTable.GetString(-1927854615) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)
            PesgoViewer.PeUserInterface.Menu.CustomMenuText(2) = menu_major
        End If

        ' Sets entries 1 and 2 of custom menu 1 when the first axis is not below the second, or
        ' when the second axis equals SegmentCount. For example, axes 3 and 2 set them, and so do
        ' axes 1 and 4 with a count of 4. Axes 1 and 3 with a count of 4 leave them for the next
        ' check.
        If Val(Trim(TopLevelComboBox.Text)) >= Val(Trim(LowLevelComboBox.Text)) Or CDbl(LowLevelComboBox.Text) = DataTools.SegmentCount Then
            PesgoViewer.PeUserInterface.Menu.CustomMenu(1, 1) = CType(1, CustomMenu)
            PesgoViewer.PeUserInterface.Menu.CustomMenu(1, 2) = CType(1, CustomMenu)
        End If

        ' Any classification other than Messages(672) sets the same entries. They keep their prior
        ' state only for that classification with the first axis lower and the second below
        ' SegmentCount.
        If ClassificationComboBox.Text <> DataTools.Messages(672) Then
            PesgoViewer.PeUserInterface.Menu.CustomMenu(1, 1) = CType(1, CustomMenu)
            PesgoViewer.PeUserInterface.Menu.CustomMenu(1, 2) = CType(1, CustomMenu)
        End If

        If DataTools.IsDemoMode Then
            PesgoViewer.PeColor.Desk = Color.White
            PesgoViewer.PeColor.GraphBackground = Color.White
            PesgoViewer.PeConfigure.BorderTypes = CType(2, TABorder)
        End If
        ' Refreshed and shown with its final settings, then the legend is turned off.
        PesgoViewer.Refresh()
        PesgoViewer.Visible = True

        PesgoViewer.PeLegend.Show = False

        ' Clears the two exported tables once the chart holds its data, so the next build starts
        ' with them empty.
        DataTools.ClearTable(StringTable.GetString(-1928032387))
        DataTools.ClearTable(StringTable.GetString(-1928032780))

    End Sub

End Class
