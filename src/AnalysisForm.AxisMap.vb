' Builds the plot in SecondChartControl from two numbers typed or picked in AxisComboBox and
' SeriesComboBox; BuildChart is the only method here. It checks both numbers, then hides every
' chart. It then passes a chain of command strings to cn.elabora, choosing each one from
' cn.pathdial, cn.IsBusy, two table-existence flags and the legend text. After the last command it
' reads rows through cn.Righe into 1-based label, X and Y arrays and hands them to
' dx.ConfigureGraph. Rows past the first point block become extra annotations, otherwise every
' point gets an annotation label. The method writes form fields such as PointCount, PlotMode,
' PlotTitle, PointIndex, _rowIndex and the _…IntValue counters.
Imports cn = DataTools
Imports dx = ChartConfigurator
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class AnalysisForm
    Inherits Form

    Private Sub BuildChart()

        Me.NotesTextBox.Visible = False
        MaxValue = cn.AxisCount
        Dim LMin As String = cn.Messages(835)
        Dim LMax As String = cn.Messages(919)
        ' Val turns non-numeric or empty text into 0, so "", "abc" and "0" are all rejected, as is
        ' any number above cn.AxisCount. On either failure the method shows the message, focuses
        ' the combo box, calls FileClose(2) and returns before any chart is hidden or any command
        ' is built.
        If Val(Trim(AxisComboBox.Text)) < 1 Or Val(Trim(AxisComboBox.Text)) > MaxValue Then
            MsgBox(LMin)
            AxisComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If
        If Val(Trim(SeriesComboBox.Text)) < 1 Or Val(Trim(SeriesComboBox.Text)) > MaxValue Then
            MsgBox(LMax)
            SeriesComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If
        ' All three chart controls are hidden before the rebuild, and only SecondChartControl is
        ' made visible again further down.
        Me.SecondChartControl.Visible = False
        Me.ChartControl.Visible = False
        Me.ChartControl3D.Visible = False

        ' Picks one of four starting commands. With cn.pathdial set, the choice depends on
        ' cn.LanguageCodes(1) and then on whether cn.fattoriv is at least 1. Without it, a single
        ' fixed command is used.
        If cn.pathdial Then


            If cn.LanguageCodes(1) <> StringTable.GetString(-1927999265) Then
                If cn.fattoriv >= 1 Then
                    cn.CurrentCommand = StringTable.GetString(-1927945362)
                Else
                    cn.CurrentCommand = StringTable.GetString(-1927946081)
                End If
            Else
                cn.CurrentCommand = StringTable.GetString(-1927945762)
            End If

        Else
            cn.CurrentCommand = StringTable.GetString(-1927945962)
        End If


        cn.elabora(cn.CurrentCommand)
        Dim T As String = StringTable.GetString(-1927850665)
        cn.elencastop(T)

        ' _firstShortCode and vegg are 0/1 flags that become 1 only when cn.TableExists reports
        ' the named table. They select between command variants in the branches below.
        _firstShortCode = 0
        T = StringTable.GetString(-1927850051)
        If cn.TableExists(T) Then _firstShortCode = 1

        T = StringTable.GetString(-1927850656)
        cn.elencastop(T)
        Dim vegg As Short
        vegg = 0
        T = StringTable.GetString(-1927850622)
        If cn.TableExists(T) Then vegg = 1

        Dim xy As Integer
        ' Without cn.pathdial, a scalar from cn.RunScalar decides the command. Below 80 a fixed
        ' command is used, while 80 or more uses the same axis/series command that the pathdial
        ' branch always uses.
        If cn.pathdial = False Then
            cn.CurrentCommand = StringTable.GetString(-1927944639)
            cn.ScalarResult = 0
            cn.RunScalar(cn.CurrentCommand, cn.ScalarResult)
            xy = CInt(cn.ScalarResult)
            If xy < 80 Then
                cn.CurrentCommand = StringTable.GetString(-1927944218)
                cn.elabora(cn.CurrentCommand)
            Else
                cn.CurrentCommand = StringTable.GetString(-1927847968) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927848132) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927848739)
                cn.elabora(cn.CurrentCommand)
            End If
        Else
            cn.CurrentCommand = StringTable.GetString(-1927847968) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927848132) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927848739)
            cn.elabora(cn.CurrentCommand)

        End If

        ' Only when the legend text equals message 667 is a two-column table rebuilt and passed to
        ' cn.nuovaelencastop. It is passed under the same name id given to cn.elencastop just
        ' above.
        If Me.LegendComboBox.Text = cn.Messages(667) Then


            If cn.IsBusy = False Then
                If vegg = 1 Then
                    cn.CurrentCommand = StringTable.GetString(-1927853439)
                Else
                    cn.CurrentCommand = StringTable.GetString(-1927944420)
                End If
            Else
                If vegg = 1 Then
                    cn.CurrentCommand = StringTable.GetString(-1927854607)
                Else
                    cn.CurrentCommand = StringTable.GetString(-1927945079)
                End If
            End If
            Dim dt1 As DataTable
            dt1 = cn.Righe(cn.CurrentCommand)
            ' Stores the row count of dt1; the copy loop below walks the same rows.
            _thirteenthIntValue = dt1.Rows.Count

            Dim dtA As New DataTable
            dtA.Columns.Add(StringTable.GetString(-1927842223))
            dtA.Columns.Add(StringTable.GetString(-1927853932))

            ' Copies only the first two columns of each dt1 row into dtA, in order. Any further
            ' columns are dropped.
            For _rowIndex = 0 To dt1.Rows.Count - 1
                ' Riempie la NuovoDataTable
                Dim dr As DataRow = dtA.NewRow
                dr(StringTable.GetString(-1927842223)) = dt1.Rows(_rowIndex)(0)
                dr(StringTable.GetString(-1927853932)) = dt1.Rows(_rowIndex)(1)
                dtA.Rows.Add(dr)
            Next

            T = StringTable.GetString(-1927850656)
            cn.nuovaelencastop(dtA, T)

        End If
        Dim lms As String

        ' Two families of commands, picked by cn.IsBusy, each insert the trimmed axis and series
        ' text. When _firstShortCode is 0, one command with both numbers inserted twice is sent.
        ' Otherwise a first command is sent, then a second only when the legend text equals
        ' message 667, and its variant depends on vegg.
        If cn.IsBusy = False Then
            If _firstShortCode = 0 Then
                cn.CurrentCommand = StringTable.GetString(-1927855141) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927855199) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927855291) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927855199) & Trim(SeriesComboBox.Text)
                cn.elabora(cn.CurrentCommand)
            Else
                cn.CurrentCommand = StringTable.GetString(-1927855879) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927855199) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927856053)
                cn.elabora(cn.CurrentCommand)
                If vegg = 1 And LegendComboBox.Text = cn.Messages(667) Then
                    cn.CurrentCommand = StringTable.GetString(-1927859600) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927855479) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927860049) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927855199) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927860109) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927855199) & Trim(SeriesComboBox.Text)
                    cn.elabora(cn.CurrentCommand)
                Else
                    If LegendComboBox.Text = cn.Messages(667) Then
                        cn.CurrentCommand = StringTable.GetString(-1927855394) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927855479) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927852247) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927855199) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927853029) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927855199) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927945102)
                        cn.elabora(cn.CurrentCommand)
                    End If
                End If
            End If
        Else
            ' Mirror of the branch above for the busy case, built from a different set of string
            ' pieces.
            If _firstShortCode <> 1 Then
                cn.CurrentCommand = StringTable.GetString(-1927848711) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927848892) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927848867) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927848892) & Trim(SeriesComboBox.Text)
                cn.elabora(cn.CurrentCommand)
            Else
                cn.CurrentCommand = StringTable.GetString(-1927848566) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927848892) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927848621)
                cn.elabora(cn.CurrentCommand)
                If vegg = 1 And Me.LegendComboBox.Text = cn.Messages(667) Then
                    cn.CurrentCommand = StringTable.GetString(-1927859600) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927855479) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927859678) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927848892) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927859219) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927848892) & Trim(SeriesComboBox.Text)
                    cn.elabora(cn.CurrentCommand)
                Else
                    If LegendComboBox.Text = cn.Messages(667) Then
                        cn.CurrentCommand = StringTable.GetString(-1927855394) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927855479) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927855457) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927848892) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927855525) & Trim(AxisComboBox.Text) & StringTable.GetString(-1927848892) & Trim(SeriesComboBox.Text) & StringTable.GetString(-1927855561)
                        cn.elabora(cn.CurrentCommand)
                    End If
                End If
            End If
        End If

        ' These arrays are 1-based here (index 0 stays unused), so they hold 300 rows at first. A
        ' larger result from the query at 163 resizes them to the row count.
        Dim cox(300), coy(300), coz(300) As Double
        Dim DLG(300) As String

        cn.CurrentCommand = StringTable.GetString(-1927854380)
        Dim dt As DataTable
        ' This read comes after every command above has been passed to cn.elabora. Its rows feed
        ' the label and coordinate arrays.
        dt = cn.Righe(cn.CurrentCommand)
        _eleventhIntValue = dt.Rows.Count
        ' The ReDim without Preserve is harmless here because the arrays are still empty. Sizing
        ' to the row count keeps indices 1 to N valid, for example 450 rows gives arrays 0..450.
        If _eleventhIntValue > 300 Then ReDim cox(_eleventhIntValue), coy(_eleventhIntValue), coz(_eleventhIntValue), DLG(_eleventhIntValue)
        _fifthIntValue = 0
        ' Row r-1 of the table lands at array index r. Column 1 is the label, columns 2 and 3 are
        ' X and Y, and column 0 is only checked for its 3-character prefix.
        For _rowIndex = 1 To _eleventhIntValue
            DLG(_rowIndex) = CStr(dt.Rows(_rowIndex - 1)(1))
            cox(_rowIndex) = CDbl(dt.Rows(_rowIndex - 1)(2))    'Coord X
            coy(_rowIndex) = CDbl(dt.Rows(_rowIndex - 1)(3))    'Coord Y
            ' A coordinate that is exactly 0 is stored as 0.001, so no point is kept at exactly
            ' zero on either axis.
            If cox(_rowIndex) = 0 Then cox(_rowIndex) = 0.001
            If coy(_rowIndex) = 0 Then coy(_rowIndex) = 0.001
            ' _fifthIntValue records the 1-based index of the first row whose column 0 starts with
            ' the prefix. It stays 0 when no row matches.
            If _fifthIntValue = 0 And Strings.Left(CStr(dt.Rows(_rowIndex - 1)(0)), 3) = StringTable.GetString(-1927842204) Then
                _fifthIntValue = _rowIndex
            End If
        Next


        PlotMode = 1

        ' Rows before the first prefixed row are the plotted points. Example: 10 rows with the
        ' prefix first at row 7 give PointCount 6. When no row matches, or only row 1 matches,
        ' every row counts as a point.
        If _fifthIntValue > 1 Then
            PointCount = _fifthIntValue - 1
        Else
            PointCount = _eleventhIntValue
        End If


        PlotTitle = StringTable.GetString(-1927854492)

        ' The reset calls run before cn.ResetColors and dx.ConfigureGraph, so the settings made
        ' later in this method sit on top of what those two calls apply.
        Me.SecondChartControl.PeUserInterface.Dialog.Modal = False
        Me.SecondChartControl.PeFunction.Reinitialize()
        Me.SecondChartControl.PeFunction.ReinitializeResetImage()
        Me.SecondChartControl.PeFunction.Reset()
        cn.ResetColors(Me.SecondChartControl)
        dx.ConfigureGraph(Me.SecondChartControl, DLG, cox, coy, coz, PointCount, PlotMode, PlotTitle)

        Me.SecondChartControl.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        Me.SecondChartControl.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        Me.SecondChartControl.PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax

        ' The rows after PointCount become extra annotations. With 10 rows and PointCount 6, the
        ' loop runs 0..3 and reads cox/coy/DLG at indices 7..10.
        If PointCount <> _eleventhIntValue Then
            Me.SecondChartControl.PeAnnotation.Show = True
            Me.SecondChartControl.PeFont.GraphAnnotationTextSize = 90
            Me.SecondChartControl.PeAnnotation.InFront = True
            Me.SecondChartControl.PeUserInterface.Menu.AnnotationControl = True
            For _rowIndex = 0 To (_eleventhIntValue - PointCount - 1)
                Me.SecondChartControl.PeAnnotation.Graph.X(_rowIndex) = cox(PointCount + 1 + _rowIndex)
                Me.SecondChartControl.PeAnnotation.Graph.Y(_rowIndex) = coy(PointCount + 1 + _rowIndex)
                Me.SecondChartControl.PeAnnotation.Graph.Type(_rowIndex) = 37
                Me.SecondChartControl.PeAnnotation.Graph.Color(_rowIndex) = Color.FromArgb(255, 0, 0, 255)
                Me.SecondChartControl.PeAnnotation.Graph.Text(_rowIndex) = DLG(PointCount + 1 + _rowIndex)
                Me.SecondChartControl.PeAnnotation.Graph.InFront(_rowIndex) = CType(2, AnnotationInFront)
            Next
            Me.SecondChartControl.PePlot.Option.AllowDataLabels = CType(2, AllowDataLabels)
        Else

            ' When every row is a point, each point gets its own annotation label, with per-label
            ' font sizes in this branch and one shared size in the other.
            If cn.UseWeightedLabels Then
                lms = StringTable.GetString(-1927854475)
                cn.elencastop(lms)
                lms = StringTable.GetString(-1927810695)
                ' The command sent next depends on whether the named table exists. Before and
                ' after this step cn.elencastop is called with the same name id.
                If cn.TableExists(lms) Then
                    cn.CurrentCommand = StringTable.GetString(-1927945183)
                Else
                    cn.CurrentCommand = StringTable.GetString(-1927944711)
                End If
                cn.elabora(cn.CurrentCommand)

                Dim dtAA As DataTable
                cn.CurrentCommand = StringTable.GetString(-1927944864)
                dtAA = cn.Righe(cn.CurrentCommand)
                ' The sentinels are replaced by the first weight read. am ends as the smallest
                ' value stored into coz and fr as the largest.
                Dim fr As Double = -99999
                Dim am As Double = 99999
                For _rowIndex = 0 To dtAA.Rows.Count - 1
                    ' Weights go into coz from index 1 in row order, so weight row k lines up with
                    ' point k+1 of the arrays filled earlier.
                    coz(_rowIndex + 1) = CDbl(dtAA.Rows(_rowIndex)(1))
                    Dim tps As Double = coz(_rowIndex + 1)
                    am = Math.Min(am, tps)
                    fr = Math.Max(fr, tps)
                Next
                lms = StringTable.GetString(-1927854475)
                cn.elencastop(lms)
                ' PointIndex is the 0-based annotation slot, while _rowIndex walks the 1-based
                ' point arrays.
                PointIndex = 0
                For _rowIndex = 1 To PointCount
                    Me.SecondChartControl.PeAnnotation.Graph.X(PointIndex) = cox(_rowIndex)
                    Me.SecondChartControl.PeAnnotation.Graph.Y(PointIndex) = coy(_rowIndex)
                    Me.SecondChartControl.PeAnnotation.Graph.Type(PointIndex) = 37
                    Me.SecondChartControl.PeAnnotation.Graph.Text(PointIndex) = DLG(_rowIndex).ToUpper
                    'FontSize Variabile ln base al Peso
                    Dim mpd1 As Double = If(fr <> am, (coz(_rowIndex) - am) / (fr - am), 0) * 3.8 + 1.2
                    Me.SecondChartControl.PeAnnotation.Graph.InFront(PointIndex) = CType(2, AnnotationInFront)
                    ' The font size scales the weight linearly from 1.2 at the minimum to 5.0 at
                    ' the maximum. Example: am=2, fr=6, weight 4 gives 0.5*3.8+1.2 = 3.1. When
                    ' every weight is equal, each label gets 1.2.
                    Me.SecondChartControl.PeAnnotation.Graph.FontSize(PointIndex) = CSng(mpd1)
                    Me.SecondChartControl.PeAnnotation.Graph.Bold(PointIndex) = True
                    Me.SecondChartControl.PeAnnotation.Show = True
                    PointIndex += 1
                Next
                Me.SecondChartControl.PePlot.Option.GraphDataLabels = False
                Me.SecondChartControl.PeUserInterface.Menu.AnnotationControl = True
            Else

                PointIndex = 0
                For _rowIndex = 1 To PointCount
                    Me.SecondChartControl.PeAnnotation.Graph.X(PointIndex) = cox(_rowIndex)
                    Me.SecondChartControl.PeAnnotation.Graph.Y(PointIndex) = coy(_rowIndex)
                    Me.SecondChartControl.PeAnnotation.Graph.Type(PointIndex) = 37
                    Me.SecondChartControl.PeAnnotation.Graph.Text(PointIndex) = DLG(_rowIndex).ToUpper

                    Me.SecondChartControl.PeAnnotation.Graph.InFront(PointIndex) = CType(2, AnnotationInFront)
                    ' This branch sets no per-annotation font size and uses the single annotation
                    ' text size of 80 for all labels.
                    Me.SecondChartControl.PeFont.GraphAnnotationTextSize = 80
                    Me.SecondChartControl.PeAnnotation.Graph.Bold(PointIndex) = True
                    Me.SecondChartControl.PeAnnotation.Show = True
                    PointIndex += 1
                Next
                Me.SecondChartControl.PePlot.Option.GraphDataLabels = False
                Me.SecondChartControl.PeUserInterface.Menu.AnnotationControl = True
            End If
        End If

        Me.SecondChartControl.PeAnnotation.Graph.Moveable = True
        Me.SecondChartControl.PeFont.FontSize = FontSize.Medium
        Me.SecondChartControl.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        Me.SecondChartControl.PeUserInterface.HotSpot.Data = True
        Me.SecondChartControl.PeUserInterface.HotSpot.GraphAnnotation = True

        Me.SecondChartControl.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        Me.SecondChartControl.PeAnnotation.Graph.Moveable = True

        Dim subtitlestring As String = Trim(AxisComboBox.Text) & StringTable.GetString(-1927855096) & Trim(SeriesComboBox.Text)

        ' The main title defaults to the legend text. With cn.UseFixedTitle it becomes a fixed
        ' string, and a second fixed string when the legend text equals message 667 in upper case.
        Me.SecondChartControl.PeString.MainTitle = Me.LegendComboBox.Text
        If cn.UseFixedTitle Then
            Me.SecondChartControl.PeString.MainTitle = StringTable.GetString(-1927915518)
            If Me.LegendComboBox.Text = UCase(cn.Messages(667)) Then
                Me.SecondChartControl.PeString.MainTitle = StringTable.GetString(-1927943449)
            End If
        End If


        ' Str puts a leading space before a positive number. Each axis number also indexes
        ' cn.AxisValues through CInt(Val(...)), so "2.6" passes the 1..MaxValue check and reads
        ' entry 3.
        Me.SecondChartControl.PeString.SubTitle = StringTable.GetString(-1927848409) & Str(Val(Trim(Me.AxisComboBox.Text))) & StringTable.GetString(-1927855088) & String.Format(StringTable.GetString(-1927855079), cn.AxisValues(CInt(Val(Trim(AxisComboBox.Text))))) & StringTable.GetString(-1927855064) & Str(Val(Trim(Me.SeriesComboBox.Text))) & StringTable.GetString(-1927855088) & String.Format(StringTable.GetString(-1927855079), cn.AxisValues(CInt(Val(Trim(SeriesComboBox.Text))))) & StringTable.GetString(-1927854651)


        Me.SecondChartControl.PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        Me.SecondChartControl.PeFont.SubTitle.Bold = False
        Me.SecondChartControl.PeFont.FontSize = FontSize.Medium
        Me.SecondChartControl.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        Me.SecondChartControl.PeFont.MainTitle.Bold = False


        ' Hides the data-related menu entries, then sets the style and colors. The yellowish desk
        ' and background colors may be replaced further down in demo mode.
        Me.SecondChartControl.PeUserInterface.Cursor.PromptTracking = False
        Me.SecondChartControl.PeUserInterface.Menu.DataShadow = MenuControl.Hide
        Me.SecondChartControl.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        Me.SecondChartControl.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
        Me.SecondChartControl.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        Me.SecondChartControl.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        Me.SecondChartControl.PeUserInterface.Menu.PlotMethod = MenuControl.Hide
        Me.SecondChartControl.PeColor.QuickStyle = QuickStyle.MediumInset
        Me.SecondChartControl.PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
        Me.SecondChartControl.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 204)
        Me.SecondChartControl.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
        Me.SecondChartControl.PeFont.Label.Font = StringTable.GetString(-1927844875)
        Me.SecondChartControl.Visible = True
        ' In weighted-label mode the data-label and annotation-menu settings are applied again
        ' after the styling above. The last QuickStyle assigned replaces MediumInset.
        If cn.UseWeightedLabels Then
            Me.SecondChartControl.PePlot.Option.GraphDataLabels = False
            Me.SecondChartControl.PeUserInterface.Menu.AnnotationControl = True
            Me.SecondChartControl.PeColor.QuickStyle = QuickStyle.DarkLine
            Me.SecondChartControl.PeColor.QuickStyle = QuickStyle.LightShadow
        End If

        ' Each custom menu entry joins three messages with the same separator string. The second
        ' entry is added only when the legend text equals message 672.
        Dim Firstcustommnuitem As String = cn.Messages(1445) & StringTable.GetString(-1927854615) & cn.Messages(205) & StringTable.GetString(-1927854615) & cn.Messages(174)
        Me.SecondChartControl.PeUserInterface.Menu.CustomMenuText(0) = Firstcustommnuitem
        If (Me.LegendComboBox.Text = cn.Messages(672)) Then
            Dim Secondcustommnuitem As String = cn.Messages(1455) & StringTable.GetString(-1927854615) & cn.Messages(953) & StringTable.GetString(-1927854615) & cn.Messages(744)
            Me.SecondChartControl.PeUserInterface.Menu.CustomMenuText(1) = Secondcustommnuitem
        End If

        ' Demo mode overrides the desk and background colors set above with white and removes the
        ' border.
        If cn.IsDemoMode Then
            Me.SecondChartControl.PeColor.Desk = Color.White
            Me.SecondChartControl.PeColor.GraphBackground = Color.White
            Me.SecondChartControl.PeConfigure.BorderTypes = TABorder.NoBorder
        End If

        ' Ends with the 3-D chart hidden. ToolStripButton5 is enabled and ToolStripButton2
        ' disabled for the chart just built.
        Me.ChartControl3D.Visible = False
        Me.ToolStripButton5.Enabled = True
        Me.ToolStripButton2.Enabled = False
    End Sub


End Class
