' Builds two charts on the form's ProEssentials graph control, both from tables that
' DataTools.GetDataTable returns after each query text from StringTable.bst is stored in
' DataTools.CurrentCommand. SetupAnnotatedChart draws twenty transparent bars as a backdrop. It
' then places blue annotation points whose x values come from matching a reversed ordering table
' against DataTools.EssentialStopWords, adds red numbered step labels, and adds a red horizontal
' reference pair. LoadTableChart plots one subset of values read from a single query. Both pass
' the control through DataTools.Apri_Pagina_Web_Sub22 and ChartConfigurator.ApplyDefaultStyle
' before applying their own settings, so the settings that follow win over those defaults.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

#Region "Essential stop word charts"

    ''' <summary>
    ''' Order matters here: AdHocStopWordsNumber is assigned before any array or point count is
    ''' sized from it. The frequency table's row count (Ac) sets the size of every position matrix,
    ''' and annotation indexes are handed out in the order of the loops below. The method also
    ''' leaves DataTools.AdHocStopWordsNumber at 20 and rewrites DataTools.EssentialStopWords(1),
    ''' which is state shared with other code.
    ''' </summary>
    Private Sub SetupAnnotatedChart()

        ' Create charts of essential stopwords versus frequency
        GetHistogramButton().Visible = False
        GetPieButton().Visible = False
        AggregateButton.Visible = False
        ShortHelp.Visible = False

        Dim AnnotationIndex As Integer
        Dim NomiRighe(25) As String

        PepcoControl.Visible = False
        ChartConfigurator.BuildSequenceTables()

        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeFunction.Reset()

        GetPegoControl().Visible = False

        GetPegoControl().PeData.Subsets = 1
        ' Shared value: every loop bound and array size below that uses AdHocStopWordsNumber
        ' depends on this assignment.
        DataTools.AdHocStopWordsNumber = 20

        GetPegoControl().PeData.Points = DataTools.AdHocStopWordsNumber ' for the essential stopwords

        Dim r, c, J, e As Integer
        Dim Valore As Single
        Dim MatriceStopWordsConPosizione(,) As Integer
        Dim MatricePosizioni(,) As Double
        Dim PosFinestra As Integer
        Dim NumeroFinestra As Integer
        Dim Ar As Integer, Ac As Integer
        Dim NomeIstanza As String

        ' Arrays are used 1-based, so index 0 stays unused; this array holds the starting height
        ' of each step and gets non-zero values only when the merge loop further down moves a
        ' position.
        Dim EssentialBarLine(DataTools.AdHocStopWordsNumber) As Double
        For r = 1 To DataTools.AdHocStopWordsNumber : EssentialBarLine(r) = 0 : Next

        GetPegoControl().PeString.SubsetLabels(0) = String.Empty

        DataTools.CurrentCommand = StringTable.bst(-1928161862)
        Dim TabellaMain As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' Late-bound Object addition of the first row's first two columns; the sum becomes both
        ' the height of every bar and the y-axis maximum, so the bars fill the plot exactly.
        Dim SommaFrequenzeEssentialStopWords As Object = TabellaMain.Rows(0).Item(0) + TabellaMain.Rows(0).Item(1)

        TabellaMain.Dispose()

        DataTools.CurrentCommand = StringTable.bst(-1928162024)
        Dim TabellaFrequenze As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' Ac is the number of steps; it sizes the position matrices and bounds both annotation
        ' loops.
        Ac = TabellaFrequenze.Rows.Count

        Dim FrequenzeEssentialPercentuale(Ac) As Double
        For r = 1 To Ac
            FrequenzeEssentialPercentuale(r) = CDbl(TabellaFrequenze.Rows(r - 1).Item(0))
        Next

        ' All points get the same y value, so the bars differ only in their "position N" label,
        ' where N is that slot's essential stop word.
        For r = 1 To DataTools.AdHocStopWordsNumber
            ' the point labels are the positions of the essential stop words
            NomiRighe(r) = "position " & Trim(Str(DataTools.EssentialStopWords(r)))
            GetPegoControl().PeString.PointLabels(r - 1) = "position " & Trim(Str(DataTools.EssentialStopWords(r)))
            GetPegoControl().PeData.Y(0, r - 1) = CSng(SommaFrequenzeEssentialStopWords)
        Next

        ' Fill in the forms with our datas
        PosFinestra = NumeroFinestra
        NomeIstanza = StringTable.bst(-1927807204)

        ' The control is handed over as Object and whatever the variable holds afterwards is
        ' stored back with a cast to Pego, so anything that is not a Pego would throw an
        ' InvalidCastException here.
        Dim PegoTemp As Object = GetPegoControl()
        DataTools.Apri_Pagina_Web_Sub22(PegoTemp)
        SetPegoControl(CType(PegoTemp, Pego))

        ChartConfigurator.ApplyDefaultStyle(GetPegoControl())

        GetPegoControl().Visible = True
        GetPegoControl().PeFunction.Reinitialize()

        GetPegoControl().PePlot.Method = CType(18, GraphPlottingMethod)

        GetPegoControl().PeLegend.Style = CType(1, LegendStyle)
        GetPegoControl().PeLegend.Location = CType(0, LegendLocation)

        GetPegoControl().PeConfigure.ImageAdjustBottom = 50

        GetPegoControl().PeString.XAxisLabel = "I"
        GetPegoControl().PeString.YAxisLabel = "I"

        GetPegoControl().PeColor.QuickStyle = CType(4, QuickStyle)
        GetPegoControl().PeConfigure.BorderTypes = CType(4, TABorder)

        ' The bars are transparent: only the annotations are seen
        GetPegoControl().PeColor.SubsetColors(0) = Color.FromArgb(0, 0, 0, 0)
        ' Pins the y-axis top to the same sum used as the bar height; with transparent bars, this
        ' only fixes the vertical scale for the annotations.
        GetPegoControl().PeGrid.Configure.ManualMaxY = CDbl(SommaFrequenzeEssentialStopWords)

        Cursor.Current = Cursors.Default

        ' Rows 1..Ac and columns 1..2 are used. The loop below fills Ar rows from the ordering
        ' table, so it needs Ar not to exceed Ac or the index goes out of range.
        ReDim MatriceStopWordsConPosizione(Ac, 2) ' first column is the value, the second the position

        ' The rows of the table are read from the last to the first
        DataTools.CurrentCommand = StringTable.bst(-1928160544)
        Dim TabellaOrdine As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

        Ar = TabellaOrdine.Rows.Count
        ' J walks the table backwards. With Ar = 3, matrix row 1 takes table row 2, row 2 takes
        ' row 1, and row 3 takes row 0.
        J = Ar - 1
        For r = 1 To Ar
            MatriceStopWordsConPosizione(r, 1) = TabellaOrdine.Rows(J).Item(0)
            MatriceStopWordsConPosizione(r, 2) = TabellaOrdine.Rows(J).Item(1)
            J = J - 1
        Next
        ' The last row is overwritten with the fixed pair 1 and 2, whatever the ordering table put
        ' there.
        MatriceStopWordsConPosizione(Ac, 1) = 1
        MatriceStopWordsConPosizione(Ac, 2) = 2

        ' For each cell of the matrix, the number of the essential stop word whose position it holds
        ReDim MatricePosizioni(Ac, 2)
        r = 0
        c = 0
        J = 0
        ' Worked case: if EssentialStopWords(3) = 15 and row c, column 1 holds 15, then
        ' MatricePosizioni(c, 1) = 3, the chart slot of that word. Cells that match no word stay
        ' 0. When two words share a value, the larger r is written last and wins.
        For r = 1 To DataTools.AdHocStopWordsNumber
            For c = 1 To Ac
                For J = 1 To 2
                    If DataTools.EssentialStopWords(r) = MatriceStopWordsConPosizione(c, J) Then
                        MatricePosizioni(c, J) = r
                    End If
                Next
            Next
        Next

        Dim ZeroLine(DataTools.AdHocStopWordsNumber) As Double
        For r = 1 To DataTools.AdHocStopWordsNumber : ZeroLine(r) = 0 : Next

        ' Each step r uses four consecutive annotation indexes: 4(r-1) through 4(r-1)+3.
        AnnotationIndex = 0
        For r = 1 To Ac
            ' The four points trace a path: the first position at its starting height, the first
            ' position at the step's frequency, the second position at that frequency, and the
            ' second position at its own starting height.
            GetPegoControl().PeAnnotation.Graph.X(AnnotationIndex) = MatricePosizioni(r, 1)
            GetPegoControl().PeAnnotation.Graph.Y(AnnotationIndex) = EssentialBarLine(r)
            GetPegoControl().PeAnnotation.Graph.Type(AnnotationIndex) = 43
            GetPegoControl().PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 0, 0, 255) ' dark blue
            AnnotationIndex = AnnotationIndex + 1
            GetPegoControl().PeAnnotation.Graph.Show = True

            GetPegoControl().PeAnnotation.Graph.X(AnnotationIndex) = MatricePosizioni(r, 1)
            GetPegoControl().PeAnnotation.Graph.Y(AnnotationIndex) = FrequenzeEssentialPercentuale(r)
            GetPegoControl().PeAnnotation.Graph.Type(AnnotationIndex) = 45
            GetPegoControl().PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 0, 0, 255) ' dark blue
            GetPegoControl().PeAnnotation.Graph.Show = True

            AnnotationIndex = AnnotationIndex + 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.Graph.X(AnnotationIndex) = MatricePosizioni(r, 2)
            GetPegoControl().PeAnnotation.Graph.Y(AnnotationIndex) = FrequenzeEssentialPercentuale(r)
            GetPegoControl().PeAnnotation.Graph.Type(AnnotationIndex) = 45
            GetPegoControl().PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 0, 0, 255) ' dark blue
            GetPegoControl().PeAnnotation.Graph.Show = True

            AnnotationIndex = AnnotationIndex + 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.Graph.X(AnnotationIndex) = MatricePosizioni(r, 2)
            GetPegoControl().PeAnnotation.Graph.Y(AnnotationIndex) = ZeroLine(r)
            GetPegoControl().PeAnnotation.Graph.Type(AnnotationIndex) = 45
            GetPegoControl().PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 0, 0, 255) ' dark blue
            GetPegoControl().PeAnnotation.Graph.Show = True

            AnnotationIndex = AnnotationIndex + 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.InFront = True

            ' Repeated positions are moved to the middle of the current pair
            Valore = CSng(MatricePosizioni(r, 1))
            ' Only later steps are adjusted, and only where a position equals this step's first
            ' position.
            For e = r + 1 To Ac
                If MatricePosizioni(e, 1) = Valore Then
                    ' Example: the current pair is (3, 7) at frequency 0.4, and a later step has
                    ' first position 3. That position becomes 5, and its starting height becomes
                    ' 0.4, so the later path begins from the middle and the height of this pair.
                    MatricePosizioni(e, 1) = (MatricePosizioni(r, 1) + MatricePosizioni(r, 2)) / 2
                    EssentialBarLine(e) = FrequenzeEssentialPercentuale(r)
                End If
                If MatricePosizioni(e, 2) = Valore Then
                    MatricePosizioni(e, 2) = (MatricePosizioni(r, 1) + MatricePosizioni(r, 2)) / 2
                    ZeroLine(e) = FrequenzeEssentialPercentuale(r)
                End If
            Next
        Next

        For r = 1 To Ac
            ' The step labels take indexes 4 * Ac through 5 * Ac - 1, so the reference line starts at 5 * Ac.
            GetPegoControl().PeAnnotation.Graph.Show = True

            If r <> Ac Then
                ' The midpoint uses positions already moved by the merge loop; the last step is
                ' labelled at its first position alone.
                GetPegoControl().PeAnnotation.Graph.X(AnnotationIndex) = (MatricePosizioni(r, 1) + MatricePosizioni(r, 2)) / 2
            Else : GetPegoControl().PeAnnotation.Graph.X(AnnotationIndex) = MatricePosizioni(r, 1)
            End If
            GetPegoControl().PeAnnotation.Graph.Y(AnnotationIndex) = FrequenzeEssentialPercentuale(r)
            GetPegoControl().PeAnnotation.Graph.Type(AnnotationIndex) = 4
            ' a single text annotation for each step
            GetPegoControl().PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 255, 0, 0)
            ' Str puts a leading space before positive numbers, and the count runs downward. With
            ' the literal 20, which equals the AdHocStopWordsNumber set above, r = 1 gives "step
            ' 20" and r = 20 gives "step  1".
            GetPegoControl().PeAnnotation.Graph.Text(AnnotationIndex) = "step " & Str(20 - r + 1)
            GetPegoControl().PeAnnotation.Graph.InFront(AnnotationIndex) = CType(2, AnnotationInFront)
            GetPegoControl().PeAnnotation.Graph.FontSize(AnnotationIndex) = 1.4F
            GetPegoControl().PeAnnotation.Graph.Font(AnnotationIndex) = "Tahoma"
            GetPegoControl().PeAnnotation.Graph.Show = True
            AnnotationIndex = AnnotationIndex + 1
        Next

        GetPegoControl().PeAnnotation.Graph.Show = True
        GetPegoControl().PeAnnotation.InFront = True

        GetPegoControl().PeGrid.LineControl = CType(3, GridLineControl)
        GetPegoControl().PePlot.DataShadows = DataShadows.None

        GetPegoControl().PeString.MainTitle = String.Empty
        Me.Text = DataTools.Messages(350) ' "STOPWORDS SELECTION"

        ' This table supplies the height of the red reference line: column 0 is a value, column 1
        ' an index and column 2 a key text.
        DataTools.CurrentCommand = StringTable.bst(-1928160630)
        Dim TabellaEtichette As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

        Dim J1 As Object = 0
        Dim Ar1 As Object = 0
        Dim FamousEssentialStopWord As Double

        Try

            ' The comparisons are late-bound on Object, so a DBNull or a value that cannot be
            ' converted throws. The catch then shows the error, and the line keeps whatever height
            ' was computed before the throw (0 if none).
            For r = 0 To TabellaEtichette.Rows.Count - 1
                ' A row whose key matches remembers its value and index. Before any match, J1 is
                ' 0, so a row with index 1 also counts as the next row.
                If TabellaEtichette.Rows(r).Item(2) = StringTable.bst(-1928160659) Then
                    Ar1 = TabellaEtichette.Rows(r).Item(0)
                    J1 = TabellaEtichette.Rows(r).Item(1)
                End If

                ' Example: the remembered row has value 0.6 and index 4, and a row with index 5
                ' has value 0.8, giving a height of 0.7. A later qualifying row overwrites the
                ' earlier result.
                If TabellaEtichette.Rows(r).Item(1) = J1 + 1 Then
                    FamousEssentialStopWord = (Ar1 + TabellaEtichette.Rows(r).Item(0)) / 2
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        ' Let's try to force just a point
        GetPegoControl().PeAnnotation.Graph.X(AnnotationIndex) = 0
        ' These two points at x = 0 and x = AdHocStopWordsNumber + 0.5 span the whole chart at the
        ' same height, the reference line mentioned above.
        GetPegoControl().PeAnnotation.Graph.Y(AnnotationIndex) = FamousEssentialStopWord
        GetPegoControl().PeAnnotation.Graph.Type(AnnotationIndex) = 110
        GetPegoControl().PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 255, 0, 0)
        AnnotationIndex = AnnotationIndex + 1
        GetPegoControl().PeAnnotation.Graph.X(AnnotationIndex) = DataTools.AdHocStopWordsNumber + 0.5
        GetPegoControl().PeAnnotation.Graph.Y(AnnotationIndex) = FamousEssentialStopWord
        GetPegoControl().PeAnnotation.Graph.Type(AnnotationIndex) = 45
        GetPegoControl().PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 255, 0, 0)
        GetPegoControl().PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
        GetPegoControl().PeAnnotation.Graph.Show = True
        GetPegoControl().PeAnnotation.InFront = True
        GetPegoControl().PeColor.Text = Color.FromArgb(255, 0, 0, 255)
        GetPegoControl().PeFont.FontSize = CType(1, FontSize)
        GetPegoControl().PeFont.Label.Bold = False
        GetPegoControl().PeFont.Label.Italic = False
        GetPegoControl().PeFont.Label.Font = "Tahoma"

        ' *** white background for the entire control
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)

        ' * disable the one-click customization of controls
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = False

        GetPegoControl().PeUserInterface.Menu.DataShadow = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide

        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide

        GetPegoControl().PeUserInterface.Menu.GridLine = MenuControl.Hide ' grid lines
        GetPegoControl().PeUserInterface.Menu.QuickStyle = MenuControl.Hide ' colors

        GetPegoControl().PeUserInterface.Allow.Zooming = AllowZooming.None
        GetPegoControl().PeUserInterface.Allow.Customization = False

        GetPegoControl().PeUserInterface.Menu.ViewingStyle = MenuControl.Hide

        GetPieButton().Visible = False
        GetHistogramButton().Visible = False
        ShortHelp.Visible = False

        ' Runs after the chart is built, so it does not change this chart. It leaves
        ' EssentialStopWords(1) at 6 when TipoCategoria is below 8 or equal to 10, and at 0
        ' otherwise, for any later reader of that shared array.
        DataTools.EssentialStopWords(1) = 6
        If DataTools.TipoCategoria < 8 Or DataTools.TipoCategoria = 10 Then

        Else
            DataTools.EssentialStopWords(1) = 0
        End If

        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255)) ' white
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)

    End Sub

#End Region

#Region "Chart of a table of values"
    ''' <summary>
    ''' Plots column 1 of a single query as one subset, with labels built from a fixed prefix and
    ''' the 1-based row number. The plot method, user-interface settings and titles differ from the
    ''' annotated chart.
    ''' </summary>
    Private Sub LoadTableChart()

        GetHistogramButton().Visible = False
        GetPieButton().Visible = False
        ShortHelp.Visible = False

        Dim e As Integer
        Dim NomiRighe() As String
        Dim NumeroPunti As Integer
        Dim NomeIstanza As String
        Dim TabellaValori As DataTable
        Dim Valori() As Single

        ' The window title comes from the message table unless DataTools.CustomTitleMode asks for
        ' the fixed string instead.
        If Not DataTools.CustomTitleMode Then
            Me.Text = UCase(Trim(DataTools.Messages(21)))
        Else
            Me.Text = StringTable.bst(-1928160650)
        End If

        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()
        PepcoControl.Visible = False
        GetPesgoControl().Visible = False
        AggregateButton.Visible = False
        GetPegoControl().PeFunction.Reset()

        DataTools.CurrentCommand = StringTable.bst(-1928160737)
        TabellaValori = DataTools.GetDataTable(DataTools.CurrentCommand)

        ' Sized to the row count and used from index 1, so each table row e lands at e + 1 and
        ' index 0 stays empty.
        ReDim NomiRighe(TabellaValori.Rows.Count)
        ReDim Valori(TabellaValori.Rows.Count)
        For e = 0 To TabellaValori.Rows.Count - 1
            Valori(e + 1) = CSng(TabellaValori.Rows(e).Item(1))
            NomiRighe(e + 1) = StringTable.bst(-1928160303) & Str(e + 1)
        Next

        GetPegoControl().PeFunction.Reinitialize()
        ' After the For loop, e is one past its last value, which equals Rows.Count. Three rows
        ' leave e = 3. With no rows, the loop never runs, e stays 0 and the chart gets zero
        ' points.
        NumeroPunti = e
        GetPegoControl().PeData.Points = NumeroPunti
        For e = 1 To NumeroPunti
            GetPegoControl().PeData.Y(0, e - 1) = Valori(e)
            GetPegoControl().PeString.PointLabels(e - 1) = NomiRighe(e)
        Next

        NomeIstanza = StringTable.bst(-1927986814)

        ' Same hand-off as in the annotated chart: the variable is read back and cast to Pego
        ' before the default style is applied.
        Dim PegoTemp As Object = GetPegoControl()
        DataTools.Apri_Pagina_Web_Sub22(PegoTemp)
        SetPegoControl(CType(PegoTemp, Pego))

        ChartConfigurator.ApplyDefaultStyle(GetPegoControl())
        GetPegoControl().PePlot.Method = CType(21, GraphPlottingMethod)

        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255)) ' white
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)

        GetPegoControl().PeColor.QuickStyle = CType(4, QuickStyle)
        GetPegoControl().PeColor.SubsetColors(0) = Color.FromArgb(255, 255, 0, 0)
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50

        GetPegoControl().PeFont.MainTitle.Bold = True
        GetPegoControl().PeFont.MainTitle.Font = "Tahoma"
        GetPegoControl().PeFont.SizeTitleCntl = 0.8F
        GetPegoControl().PeFont.SubTitle.Font = "Tahoma"

        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeGrid.InFront = False
        GetPegoControl().PeGrid.LineControl = CType(3, GridLineControl)
        GetPegoControl().PeLegend.Location = CType(0, LegendLocation)
        GetPegoControl().PeLegend.Style = CType(1, LegendStyle)
        GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPegoControl().PePlot.Method = CType(21, GraphPlottingMethod)
        GetPegoControl().PePlot.Option.GradientBars = 15

        GetPegoControl().PeString.MainTitle = DataTools.Messages(486)
        GetPegoControl().PeString.SubTitle = StringTable.bst(-1927861869) & UCase(DataTools.Messages(1396)) & StringTable.bst(-1927847559)
        GetPegoControl().PeString.SubsetLabels(0) = DataTools.Messages(1396)
        GetPegoControl().PeString.XAxisLabel = "I"
        GetPegoControl().PeString.YAxisLabel = "I"

        ' Unlike the annotated chart, this one lets the user open the plot customization dialog,
        ' while the data-related menu items stay hidden.
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide

        GetPegoControl().Visible = True
        Cursor.Current = Cursors.Default
        GetPegoControl().Visible = True
        ' Runs last so the control redraws its image with all the property changes made above.
        GetPegoControl().PeFunction.ReinitializeResetImage()

    End Sub

#End Region

End Class
End Namespace
