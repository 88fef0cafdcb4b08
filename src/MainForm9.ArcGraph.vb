' Draws a bubble chart whose points sit on an arc, for one of two groups chosen by ModeBox. It
' first sends a series of prepared command strings through DataTools, then reads rows whose first
' column gives a label and second a value. Each value becomes a radius relative to the first row's
' value, and the points are spread along the arc in 9-degree steps. Mode 1 gives negative X and
' positive Y, mode 2 the reverse, and both are scaled so the largest magnitude is 1. The
' coordinates go to ChartConfigurator.ConfigureGraph, then each point is drawn as four
' ProEssentials graph annotations, followed by one title annotation and fixed axis limits per
' mode.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports System.Drawing.Drawing2D
Imports System.Text
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm9
    Inherits Form

    ''' <summary>
    ''' Runs the whole pipeline in order: commands, table read, arc geometry, chart reset and
    ''' configuration, then annotations; any exception inside the Try shows the message, and the
    ''' closing steps after the Try run on success and failure alike.
    ''' </summary>
    Private Sub BuildGraph()

        ' Both coordinate arrays are filled from index 1 upward, so index 0 is never given a
        ' computed point.
        Dim freq_iniziale(), firstAxisX(), firstAxisY() As Double
        Dim ValoreTmp As Object
        Dim j, counter, NumSoggetti As Integer
        Dim altezza_schermo As Double
        Dim larghezza_schermo As Double

        GetOutputMenu().Items.Item(0).Text = DataTools.Messages(1733)
        GetOutputMenu().Items.Item(1).Text = DataTools.Messages(1732)

        ' Width and height are read once here and used only as the ratio height/width that shrinks
        ' every X coordinate, in an attempt to keep the arc's proportions on a non-square control.
        larghezza_schermo = ProEssentials1.Width
        altezza_schermo = ProEssentials1.Height

        ' These controls stay hidden while the chart is rebuilt; Panel3 is hidden again once
        ' drawing succeeds.
        Button4.Visible = False
        PictureBox4.Visible = False
        PictureBox5.Visible = False
        PictureBox6.Visible = False
        PictureBox2.Visible = False
        Panel3.Visible = False

        ReDim firstAxisX(50)
        ReDim firstAxisY(50)
        ReDim freq_iniziale(300)

        Dim stringa As String = DataTools.LanguageCodes(4)

        DataTools.DoWait(StringTable.GetString(-1927832460))
        DataTools.DoWait(StringTable.GetString(-1927832571))

        Dim decimali As Integer = 15
        ' The number of decimals and the language code from DataTools.LanguageCodes(4) are
        ' concatenated into each command before it is stored in CurrentCommand and executed.
        DataTools.CurrentCommand = StringTable.GetString(-1927832554) & decimali & StringTable.GetString(-1927832544) & stringa & StringTable.GetString(-1927839040)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927832554) & decimali & StringTable.GetString(-1927838991) & stringa & StringTable.GetString(-1927825076)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim ordine_di_lettura As Integer = 10
        DataTools.CurrentCommand = StringTable.GetString(-1927838812)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        ' ordine_di_lettura is spliced into two of the four commands sent in this block, and they
        ' run strictly in the order written.
        DataTools.CurrentCommand = StringTable.GetString(-1927838886) & ordine_di_lettura & StringTable.GetString(-1927816488)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927838943)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927839513) & ordine_di_lettura & StringTable.GetString(-1927816488)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' Only an exact match with Messages(796) selects mode 1; any other ModeBox text, including
        ' an empty one, selects mode 2.
        If ModeBox.Text = DataTools.Messages(796) Then
            ScaleMode = 1
        Else
            ScaleMode = 2
        End If

        Try

            Select Case ScaleMode
                Case 1
                    Dim Mydt As DataTable
                    DataTools.CurrentCommand = StringTable.GetString(-1927839570)
                    Mydt = DataTools.OpenTable(DataTools.CurrentCommand)

                    ' When the table is empty, counter is 0 and none of the loops that follow run.
                    counter = Mydt.Rows.Count

                    If counter > 0 Then
                        j = 1
                        ' Row r of the table goes to index r+1, because j starts at 1.
                        For _rowIndex = 0 To counter - 1
                            ' The label is produced by calling, through late binding, a Strings
                            ' function whose name comes from the string table, with the row's
                            ' first column as its argument.
                            _pointLabels(j) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {Mydt.Rows(_rowIndex).Item(0)}, Nothing, Nothing, Nothing))
                            firstAxisX(j) = Mydt.Rows(_rowIndex).Item(1)
                            j += 1
                        Next
                    End If

                    Dim fix As Single
                    ' The first row's value is the reference for the inversion below, stored as a
                    ' Single.
                    fix = firstAxisX(1)

                    ' Each later value becomes fix²/value, so larger values land closer to the
                    ' origin; with values 10, 20 and 5, point 2 becomes 10*(10/20)=5 and point 3
                    ' becomes 10*(10/5)=20, while point 1 keeps 10.
                    For _rowIndex = 2 To counter
                        firstAxisX(_rowIndex) = fix * (fix / firstAxisX(_rowIndex))
                    Next

                    MaxAbsX = -999999
                    MaxAbsY = -999999
                    ValueIndex = 1
                    For _columnIndex = 1 To counter
                        ' The original radius is saved because firstAxisX is overwritten with the
                        ' cosine part before the sine part is computed from it.
                        ValoreTmp = firstAxisX(ValueIndex)
                        ' The angle step is 9 degrees, turned into radians for Cos and Sin, so
                        ' point 1 sits at 9 degrees, point 2 at 18, and the points sweep an arc.
                        firstAxisX(ValueIndex) = firstAxisX(ValueIndex) * Math.Cos(_columnIndex * 9 * Math.PI / 180)
                        If firstAxisX(ValueIndex) > 0 Then firstAxisX(ValueIndex) = firstAxisX(ValueIndex) * -1
                        firstAxisY(ValueIndex) = ValoreTmp * Math.Sin(_columnIndex * 9 * Math.PI / 180)
                        If firstAxisY(ValueIndex) < 0 Then firstAxisY(ValueIndex) = firstAxisY(ValueIndex) * -1
                        ' The maxima are taken before the zero replacement and before the aspect
                        ' scaling, so they measure the raw arc coordinates.
                        If Math.Abs(firstAxisX(ValueIndex)) > MaxAbsX Then MaxAbsX = Math.Abs(firstAxisX(ValueIndex))
                        If Math.Abs(firstAxisY(ValueIndex)) > MaxAbsY Then MaxAbsY = Math.Abs(firstAxisY(ValueIndex))
                        ' An exact zero becomes 0.03 so that the normalization step, which only
                        ' touches non-zero values, still places the point.
                        If firstAxisX(ValueIndex) = 0 Then firstAxisX(ValueIndex) = 3 / 100
                        If firstAxisY(ValueIndex) = 0 Then firstAxisY(ValueIndex) = 3 / 100
                        ' With a 800-wide, 600-high control the ratio is 0.75, so a point with |X|
                        ' equal to MaxAbsX ends at 0.75 rather than 1 after normalization.
                        firstAxisX(ValueIndex) = firstAxisX(ValueIndex) * (altezza_schermo / larghezza_schermo)
                        ValueIndex += 1
                    Next

                    For _rowIndex = 1 To counter
                        ' Each coordinate becomes |value|/max with the sign forced; for example,
                        ' radius 10 at 9° gives X≈-9.88 and Y≈1.56, and if these are the maxima
                        ' with ratio 0.75, the point ends near (-0.75, 1).
                        If firstAxisX(_rowIndex) <> 0 And MaxAbsX <> 0 Then firstAxisX(_rowIndex) = 1 * Math.Abs(firstAxisX(_rowIndex)) / MaxAbsX * -1
                        If firstAxisY(_rowIndex) <> 0 And MaxAbsY <> 0 Then firstAxisY(_rowIndex) = 1 * Math.Abs(firstAxisY(_rowIndex)) / MaxAbsY
                    Next

                    ' PointCount is a class field that later sets the chart's point count and the
                    ' number of annotation groups.
                    PointCount = counter
                Case 2
                    Dim Mydt As DataTable
                    DataTools.CurrentCommand = StringTable.GetString(-1927839355)
                    Mydt = DataTools.OpenTable(DataTools.CurrentCommand)

                    NumSoggetti = Mydt.Rows.Count

                    If NumSoggetti > 0 Then
                        ' j is still 0 here, because only one branch of the Select runs, so it
                        ' starts at 1 as in mode 1.
                        If j < 1 Then j = 1
                        For _rowIndex = 0 To NumSoggetti - 1
                            _pointLabels(j) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {Mydt.Rows(_rowIndex).Item(0)}, Nothing, Nothing, Nothing))
                            firstAxisX(j) = Mydt.Rows(_rowIndex).Item(1)
                            j += 1
                        Next
                    End If

                    Dim fix As Single
                    fix = firstAxisX(1)

                    ' Starting at 1 changes nothing for index 1, since fix*(fix/fix) equals fix.
                    For _rowIndex = 1 To NumSoggetti
                        firstAxisX(_rowIndex) = fix * (fix / firstAxisX(_rowIndex))
                    Next

                    MaxAbsX = -999999
                    MaxAbsY = -999999
                    ValueIndex = 1
                    For _columnIndex = 1 To NumSoggetti
                        ValoreTmp = firstAxisX(ValueIndex)
                        firstAxisX(ValueIndex) = firstAxisX(ValueIndex) * Math.Cos(_columnIndex * 9 * Math.PI / 180)
                        If firstAxisX(ValueIndex) < 0 Then firstAxisX(ValueIndex) = firstAxisX(ValueIndex) * -1
                        firstAxisY(ValueIndex) = ValoreTmp * Math.Sin(_columnIndex * 9 * Math.PI / 180)
                        If firstAxisY(ValueIndex) > 0 Then firstAxisY(ValueIndex) = firstAxisY(ValueIndex) * -1
                        If Math.Abs(firstAxisX(ValueIndex)) > MaxAbsX Then MaxAbsX = Math.Abs(firstAxisX(ValueIndex))
                        If Math.Abs(firstAxisY(ValueIndex)) > MaxAbsY Then MaxAbsY = Math.Abs(firstAxisY(ValueIndex))
                        If firstAxisX(ValueIndex) = 0 Then firstAxisX(ValueIndex) = 3 / 100
                        ' The replacement is -0.03 here so that a zero Y keeps the negative side
                        ' used throughout mode 2.
                        If firstAxisY(ValueIndex) = 0 Then firstAxisY(ValueIndex) = -3 / 100
                        firstAxisX(ValueIndex) = firstAxisX(ValueIndex) * (altezza_schermo / larghezza_schermo)
                        ValueIndex += 1
                    Next

                    For _rowIndex = 1 To NumSoggetti
                        ' The result is |X|/MaxAbsX with a positive sign and -|Y|/MaxAbsY, keeping
                        ' every point in the positive-X, negative-Y quadrant.
                        If firstAxisX(_rowIndex) <> 0 And MaxAbsX <> 0 Then firstAxisX(_rowIndex) = 1 * Math.Abs(firstAxisX(_rowIndex)) / MaxAbsX
                        If firstAxisY(_rowIndex) <> 0 And MaxAbsY <> 0 Then firstAxisY(_rowIndex) = 1 * Math.Abs(firstAxisY(_rowIndex)) / MaxAbsY * -1
                    Next

                    PointCount = NumSoggetti
            End Select

            With ProEssentials1
                ' Clears the control's previous chart and image before PrepareChart and
                ' ConfigureGraph write new settings.
                .PeFunction.Reinitialize()
                .PeFunction.ReinitializeResetImage()
                .PeFunction.Reset()
            End With

            Dim xl As String = "Y"
            Dim DiscardFlag As Short = 1

            DataTools.PrepareChart(ProEssentials1)

            ' Receives the labels, the two coordinate arrays, freq_iniziale, the point count and
            ' the two values set just above.
            ChartConfigurator.ConfigureGraph(ProEssentials1, _pointLabels, firstAxisX, firstAxisY, freq_iniziale, PointCount, DiscardFlag, xl)

            With ProEssentials1

                ' One subset of PointCount points; the point text is carried by the annotations
                ' built below.
                .PeData.Subsets = 1
                .PeData.Points = PointCount
                'tolgo i valori puntuali ai bordi delle points (tuttavia rende imprecisa la lettura della posizione)
                For _rowIndex = 0 To PointCount - 1
                    .PeString.PointLabels(_rowIndex) = String.Empty
                Next

                '-----------------------************* testo punti *******************
                Select Case ScaleMode
                    Case 1
                        ' The subset label and subtitle follow the mode; the subtitle wraps the
                        ' mode's message text in an opening bracket and a closing string from the
                        ' table.
                        .PeString.SubsetLabels(0) = "MASCHI (Blu)"
                        .PeString.SubTitle = "[" & DataTools.Messages(796) & StringTable.GetString(-1927847559)
                    Case 2
                        .PeString.SubsetLabels(0) = "FEMMINE (Rosso)"
                        .PeString.SubTitle = "[" & DataTools.Messages(890) & StringTable.GetString(-1927847559)
                End Select

                Dim titolo As String = DataTools.LanguageCodes(4)
                .PeString.MainTitle = UCase(titolo)
                .PeFont.SubTitle.Font = "Arial"
                .PeFont.MainTitle.Font = "Arial"
                .PeFont.SizeTitleCntl = 0.8
                .PeFont.MainTitle.Bold = True

                .PeGrid.Option.ShowRYAxis = ShowAxis.Empty
                .PeGrid.Option.ShowTXAxis = ShowAxis.Empty


                ' Called again so that the settings made after ConfigureGraph take effect before
                ' the plot and annotation options that follow.
                .PeFunction.Reinitialize()

                .PePlot.Option.BubbleSize = BubbleSize.Large
                .PeFont.FontSize = FontSize.Medium
                .PeColor.BitmapGradientMode = True
                .PeColor.QuickStyle = QuickStyle.MediumInset
                .PeAnnotation.Show = True
                .PeFont.GraphAnnotationTextSize = 110
                .PeAnnotation.InFront = True
                .PeUserInterface.Menu.AnnotationControl = True
                Dim NumStringhe As Integer
                Dim StringaFinale As Integer


                'CALCOLO QUANTA STRINGHE DOVREI CREARE
                AnnotationIndex = 0
                If ScaleMode = 1 Then
                    ' Only the branch that ran set its count, and it equals PointCount.
                    NumStringhe = counter
                Else
                    NumStringhe = NumSoggetti
                End If

                ' Each point uses four annotation slots and one more is needed for the title; with
                ' 10 points, slots 0–40 are used and the array holds 51 entries.
                StringaFinale = NumStringhe * 5
                ReDim AnnotationTexts(StringaFinale)
                'CALCOLO FINE

                'DEFINISCO IL CICLO PER AFFIBBIARE LE NUOVE LABELS SULLE BOLLE
                Select Case ScaleMode
                    Case 1
                        ' Point k fills slots 4(k-1) to 4k-1: a marker at the point, a text label
                        ' at the point, a third annotation at the point and a fourth at the
                        ' origin.
                        For _rowIndex = 1 To PointCount
                            AnnotationTexts(AnnotationIndex) = String.Empty
                            .PeAnnotation.Graph.X(AnnotationIndex) = firstAxisX(_rowIndex)
                            .PeAnnotation.Graph.Y(AnnotationIndex) = firstAxisY(_rowIndex)
                            .PeAnnotation.Graph.Type(AnnotationIndex) = 5
                            .PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(100, 0, 0, 255)
                            .PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.False
                            AnnotationIndex += 1
                            ' AnnotationIndex has just been advanced, so the label goes into the
                            ' second slot of this point's group, matching the Text set on the
                            ' control.
                            AnnotationTexts(AnnotationIndex) = _pointLabels(_rowIndex)
                            .PeAnnotation.Graph.X(AnnotationIndex) = firstAxisX(_rowIndex)
                            .PeAnnotation.Graph.Y(AnnotationIndex) = firstAxisY(_rowIndex)
                            .PeAnnotation.Graph.Type(AnnotationIndex) = 37 '(NON HO CAPITO SELF-OFFSET)
                            .PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 0, 0, 0)
                            .PeAnnotation.Graph.Text(AnnotationIndex) = (_pointLabels(_rowIndex))
                            .PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
                            .PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.True
                            .PeAnnotation.Graph.FontSize(AnnotationIndex) = 0.9
                            .PeAnnotation.Graph.Bold(AnnotationIndex) = True
                            AnnotationIndex += 1
                            AnnotationTexts(AnnotationIndex) = String.Empty
                            .PeAnnotation.Graph.X(AnnotationIndex) = firstAxisX(_rowIndex)
                            .PeAnnotation.Graph.Y(AnnotationIndex) = firstAxisY(_rowIndex)
                            .PeAnnotation.Graph.Type(AnnotationIndex) = 41
                            .PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 0, 0)
                            .PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
                            .PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.False
                            AnnotationIndex += 1
                            AnnotationTexts(AnnotationIndex) = String.Empty
                            ' The fourth annotation of each mode 1 group sits at the origin (0,0)
                            ' rather than at the point.
                            .PeAnnotation.Graph.X(AnnotationIndex) = 0
                            .PeAnnotation.Graph.Y(AnnotationIndex) = 0
                            .PeAnnotation.Graph.Type(AnnotationIndex) = 185
                            .PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 0, 0)
                            .PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
                            .PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.False
                            .PeAnnotation.Show = True
                            .PePlot.Option.GraphDataLabels = False

                            AnnotationIndex += 1
                        Next
                    Case 2
                        ' Same four-slot layout as mode 1, except that the third annotation is
                        ' placed at the origin and the fourth at the point, both in opaque blue.
                        For _rowIndex = 1 To PointCount
                            AnnotationTexts(AnnotationIndex) = String.Empty
                            .PeAnnotation.Graph.X(AnnotationIndex) = firstAxisX(_rowIndex)
                            .PeAnnotation.Graph.Y(AnnotationIndex) = firstAxisY(_rowIndex)
                            .PeAnnotation.Graph.Type(AnnotationIndex) = 5
                            .PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(100, 0, 0, 255)
                            .PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.False
                            AnnotationIndex += 1
                            AnnotationTexts(AnnotationIndex) = _pointLabels(_rowIndex)
                            .PeAnnotation.Graph.X(AnnotationIndex) = firstAxisX(_rowIndex)
                            .PeAnnotation.Graph.Y(AnnotationIndex) = firstAxisY(_rowIndex)
                            .PeAnnotation.Graph.Type(AnnotationIndex) = 37 '(NON HO CAPITO SELF-OFFSET)
                            .PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 0, 0, 0)
                            .PeAnnotation.Graph.Text(AnnotationIndex) = (_pointLabels(_rowIndex))
                            .PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
                            .PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.True
                            .PeAnnotation.Graph.FontSize(AnnotationIndex) = 0.9
                            .PeAnnotation.Graph.Bold(AnnotationIndex) = True
                            AnnotationIndex += 1
                            AnnotationTexts(AnnotationIndex) = String.Empty
                            .PeAnnotation.Graph.X(AnnotationIndex) = 0
                            .PeAnnotation.Graph.Y(AnnotationIndex) = 0
                            .PeAnnotation.Graph.Type(AnnotationIndex) = 40 ';(+)
                            .PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 0, 0, 255)
                            .PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
                            .PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.False
                            AnnotationIndex += 1
                            AnnotationTexts(AnnotationIndex) = String.Empty
                            .PeAnnotation.Graph.X(AnnotationIndex) = firstAxisX(_rowIndex)
                            .PeAnnotation.Graph.Y(AnnotationIndex) = firstAxisY(_rowIndex)
                            .PeAnnotation.Graph.Type(AnnotationIndex) = 185
                            .PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 0, 0, 255)
                            .PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
                            .PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.False
                            .PeAnnotation.Show = True
                            .PePlot.Option.GraphDataLabels = False

                            AnnotationIndex += 1
                        Next

                End Select

                ' AnnotationIndex now equals 4×PointCount, the first slot after the last point
                ' group, and it holds the title.
                AnnotationTexts(AnnotationIndex) = String.Empty
                ' Placed just off the origin, where the arc is centered, with the text and color
                ' following the mode.
                .PeAnnotation.Graph.X(AnnotationIndex) = 0.0001
                .PeAnnotation.Graph.Y(AnnotationIndex) = 0.0001
                .PeAnnotation.Graph.Type(AnnotationIndex) = 37
                Select Case ScaleMode
                    Case 1
                        .PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 0, 100, 255)
                        .PeAnnotation.Graph.Text(AnnotationIndex) = "MASCHIle " & UCase(DataTools.LanguageCodes(4))
                    Case 2
                        .PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 255, 0, 0)
                        .PeAnnotation.Graph.Text(AnnotationIndex) = "FEMMINAle " & UCase(DataTools.LanguageCodes(4))
                End Select

                .PeAnnotation.Graph.FontSize(AnnotationIndex) = 1.3
                .PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.True
                .PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)


                ' The hot-spot settings and Moveable let the user click and drag annotations on
                ' the chart.
                .PeUserInterface.HotSpot.GraphAnnotation = True
                .PeAnnotation.Graph.Moveable = True
                .PeUserInterface.HotSpot.Data = True

                .PeFont.FontSize = FontSize.Large

                'Molto importante riguardo l'annotations
                .PeUserInterface.Menu.ShowAnnotations = MenuControl.Hide

                .PeAnnotation.Show = True
                .PeAnnotation.InFront = True
                .PeUserInterface.Menu.AnnotationControl = True

                ' Text color, hot spots and font size are set again below with the same values as
                ' earlier in this block.
                .PeConfigure.BorderTypes = TABorder.NoBorder


                .PeColor.Text = Color.FromArgb(255, 0, 0, 0)
                .PeUserInterface.HotSpot.GraphAnnotation = True
                .PeUserInterface.HotSpot.Data = True
                .PeFont.FontSize = FontSize.Large


                ' MinMax makes the chart use the manual limits set in the Select below instead of
                ' computing them from the data.
                .PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
                .PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax

                'QUI SEMBRA CHE SI INVERTANO I CATECHI DA (-1.2)/1 E 1/(-1.2) e LO SPAZIO DI SOPRA E QUELLO DI SOTTO
                Select Case ScaleMode
                    Case 1
                        ' The normalized points lie within magnitude 1 of the origin, so each
                        ' limit allows 0.2 beyond the arc on its outer side and 0.5 or 0.2 on the
                        ' side across the origin.
                        .PeGrid.Configure.ManualMaxX = -1.2
                        .PeGrid.Configure.ManualMinX = 0.5
                        .PeGrid.Configure.ManualMaxY = 1.2
                        .PeGrid.Configure.ManualMinY = -0.2
                    Case 2
                        .PeGrid.Configure.ManualMaxX = 1.2
                        .PeGrid.Configure.ManualMinX = -0.5
                        .PeGrid.Configure.ManualMaxY = -1.2
                        .PeGrid.Configure.ManualMinY = 0.2
                End Select

                ' Hides customization dialogs and menu items, so the user can't change the
                ' annotation layout set up above from the menu.
                .PeUserInterface.Dialog.PlotCustomization = False
                .PeUserInterface.Menu.DataShadow = MenuControl.Hide
                .PeUserInterface.Menu.DataPrecision = MenuControl.Hide
                .PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
                .PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
                .PeUserInterface.Menu.ShowLegend = MenuControl.Hide
                .PeUserInterface.Menu.GridLine = MenuControl.Hide
                .PeUserInterface.Menu.Maximize = MenuControl.Hide
                .PeUserInterface.Cursor.PromptTracking = False
                .PeGrid.Option.ShowYAxis = ShowAxis.Empty
                .PeGrid.Option.ShowXAxis = ShowAxis.Empty
                .PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
                .PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)

                '----------------------************* fine testo punti *********************

                DataTools.DoWait(StringTable.GetString(-1927832460))
                DataTools.DoWait(StringTable.GetString(-1927832571))

                ' The plotting method is set to points, then the chart and the form are refreshed
                ' and shown.
                .PePlot.Method = SGraphPlottingMethod.Point
                .Refresh()
                .Visible = True
                Me.Visible = True
                Me.Refresh()

                FileMenuItem.Enabled = True
                Panel3.Visible = False

            End With
        Catch ex As Exception
            ' Shows the exception text, then a fixed message from the string table, and re-enables
            ' FileMenuItem so the user can continue.
            MessageBox.Show(ex.Message)
            FileMenuItem.Enabled = True
            MsgBox(StringTable.GetString(-1927838037), MsgBoxStyle.OkOnly)
        Finally

        End Try

        ' Runs whether or not the chart was built: it resets the control's image, hides SidePanel
        ' and enables the redraw menu item.
        ProEssentials1.PeFunction.ReinitializeResetImage()
        SidePanel.Visible = False
        ReDrawToolStripMenuItem.Enabled = True

    End Sub
End Class
