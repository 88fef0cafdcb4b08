Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.CompilerServices
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    ' ########################################################
    ' grafico delle associazioni del lemma selezionato
    ' ########################################################
    Private Sub BuildGraph2()

        Dim k As Integer
        Dim dimAnnotazioni As Integer
        Dim lemma As String
        Dim maxX As Single
        Dim maxY As Single

        ' impostazioni Grafico
        Dim LNd1 As Double = Me.GridG.Width
        Dim HNd1 As Double = Me.GridG.Height

        IsLoaded = True

        Dim tipoGrafico As Short
        Dim titolo4 As String
        Dim titolo5 As String
        Dim valoreScalare As Double
        Dim numAssoc As Integer
        Dim numCooc As Integer
        Dim conta As Integer
        Dim tabLemmi As DataTable
        Dim tabAssoc As DataTable
        Dim valore As Object
        Dim coordX() As Double
        Dim coordY() As Double
        Dim raggio As Single
        Dim dimensioni() As Double
        Dim dialogo As AnnotationDetailsDialog
        Dim tabGriglia As DataTable
        Dim testoRiga As Object

        If DataTools.LanguageCodes(4) = "" Then
            DataTools.LanguageCodes(4) = Me.WordsGrid.CurrentRow.Cells(0).Value.ToString()
        End If

        If DataTools.LanguageCodes(4) = "" Then
            ' nessun lemma selezionato
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            lemma = DataTools.LanguageCodes(4)
            If DataTools.ErrorCode = 622 Then
                lemma = DataTools.LanguageCodes(10)
                DataTools.ErrorCode = 0
            End If

            DataTools.CurrentCommand = StringTable.GetString(-1927908087) & Replace(lemma, "'", "''") & StringTable.GetString(-1927843274)
            DataTools.CountResult = 0
            DataTools.RunScalarQuery(DataTools.CurrentCommand, DataTools.CountResult)
            conta = CInt(DataTools.CountResult)

            If conta < 1 Then
                MsgBox(StringTable.GetString(-1927906585) & UCase(lemma) & DataTools.Messages(1324), MsgBoxStyle.OkOnly)
                InitializeGraph()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927906584) & Replace(lemma, "'", "''") & StringTable.GetString(-1927906680)
                valoreScalare = 0
                DataTools.RunDoubleQuery(DataTools.CurrentCommand, valoreScalare)
                valore = valoreScalare
                If valore = 0 Then
                    Exit Sub
                End If

                ' cerca il lemma nella tabella dei lemmi
                DataTools.LanguageCodes(4) = ""
                DataTools.CurrentCommand = StringTable.GetString(-1927906639)
                tabLemmi = DataTools.GetDataTable(DataTools.CurrentCommand)
                conta = tabLemmi.Rows.Count
                For _rowIndex = 0 To tabLemmi.Rows.Count - 1
                    testoRiga = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {tabLemmi.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing)
                    If VB.Left(CStr(testoRiga), Len(lemma)) = lemma And DataTools.LanguageCodes(4) = "" Then
                        lemma = CStr(tabLemmi.Rows(_rowIndex)(StringTable.GetString(-1927820605)))
                        DataTools.LanguageCodes(4) = lemma
                    End If
                Next
                If DataTools.LanguageCodes(4) = "" Then
                    DataTools.LanguageCodes(4) = lemma
                End If

                Dim quotedLemma As String = Replace(lemma, "'", "''")
                DataTools.CurrentCommand = StringTable.GetString(-1927906717) & quotedLemma & StringTable.GetString(-1927906787) & quotedLemma & StringTable.GetString(-1927906331) & quotedLemma & StringTable.GetString(-1927906425) & quotedLemma & StringTable.GetString(-1927906397)
                DataTools.ScalarResult = 0
                DataTools.RunScalarQuery(DataTools.CurrentCommand, DataTools.ScalarResult)
                numCooc = CInt(DataTools.ScalarResult)

                ReDim coordX(50)
                ReDim coordY(50)
                ReDim dimensioni(300)

                For _rowIndex = 1 To 300
                    _pointLabels(_rowIndex) = ""
                Next

                ' associazioni del lemma
                DataTools.CurrentCommand = StringTable.GetString(-1927906717) & quotedLemma & StringTable.GetString(-1927906787) & quotedLemma & StringTable.GetString(-1927906384) & quotedLemma & StringTable.GetString(-1927906460) & quotedLemma & StringTable.GetString(-1927906433) & quotedLemma & StringTable.GetString(-1927906397)
                tabAssoc = DataTools.GetDataTable(DataTools.CurrentCommand)
                numAssoc = tabAssoc.Rows.Count
                If numAssoc > 20 Then
                    numAssoc = 20
                End If

                DataTools.MaxFrequencyText = CStr(tabAssoc.Rows(0)(1))
                For _rowIndex = 0 To numAssoc - 1
                    _pointLabels(_rowIndex + 1) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {tabAssoc.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing))
                    coordX(_rowIndex + 1) = CDbl(DataTools.MaxFrequencyText) * (CDbl(DataTools.MaxFrequencyText) / tabAssoc.Rows(_rowIndex)(1))
                    If _rowIndex = 1 Then
                        coordX(_rowIndex + 1) = CDbl(DataTools.MaxFrequencyText)
                    End If
                Next

                ' posizioni dei punti attorno al lemma
                maxX = -999999
                maxY = -999999
                k = 1
                For _columnIndex = 1 To numAssoc
                    raggio = CSng(coordX(k))
                    coordX(k) = coordX(k) * Math.Cos(_columnIndex * 18 * Math.PI / 180)
                    coordY(k) = raggio * Math.Sin(_columnIndex * 18 * Math.PI / 180)
                    If coordX(k) <> 0 Then
                        If Math.Abs(coordX(k)) > maxX Then
                            maxX = CSng(Math.Abs(coordX(k)))
                        End If
                    End If
                    If Math.Abs(coordY(k)) <> 0 Then
                        If Math.Abs(coordY(k)) > maxY Then
                            maxY = CSng(Math.Abs(coordY(k)))
                        End If
                    End If
                    If coordX(k) = 0 Then
                        coordX(k) = 0.03
                    End If
                    If coordY(k) = 0 Then
                        coordY(k) = 0.03
                    End If
                    coordX(k) = coordX(k) * (HNd1 / LNd1)
                    k = k + 1
                Next

                ' normalizza le coordinate tra -1 e 1
                For _rowIndex = 1 To numAssoc
                    If coordX(_rowIndex) <> 0 Then
                        If coordX(_rowIndex) > 0 Then
                            coordX(_rowIndex) = coordX(_rowIndex) / maxX
                        End If
                        If coordX(_rowIndex) < 0 Then
                            coordX(_rowIndex) = Math.Abs(coordX(_rowIndex)) / Math.Abs(maxX) * -1
                        End If
                    End If
                    If coordY(_rowIndex) <> 0 Then
                        If coordY(_rowIndex) > 0 Then
                            coordY(_rowIndex) = coordY(_rowIndex) / maxY
                        End If
                        If coordY(_rowIndex) < 0 Then
                            coordY(_rowIndex) = Math.Abs(coordY(_rowIndex)) / Math.Abs(maxY) * -1
                        End If
                    End If
                Next

                Me.GridG.PeFunction.Reinitialize()
                Me.GridG.PeFunction.ReinitializeResetImage()
                Me.GridG.PeFunction.Reset()

                tipoGrafico = 1
                PointCount = numAssoc
                _statusText = StringTable.GetString(-1927866405)
                DataTools.PrepareChart(Me.GridG)
                ChartConfigurator.ConfigureGraph(Me.GridG, _pointLabels, coordX, coordY, dimensioni, PointCount, tipoGrafico, _statusText)

                Me.GridG.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
                Me.GridG.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
                Me.GridG.PeGrid.Configure.ManualMaxX = 1.2
                Me.GridG.PeGrid.Configure.ManualMinX = -1.2
                Me.GridG.PeGrid.Configure.ManualMaxY = 1.2
                Me.GridG.PeGrid.Configure.ManualMinY = -1.2
                Me.GridG.PeGrid.Option.ShowRYAxis = ShowAxis.Empty
                Me.GridG.PeGrid.Option.ShowTXAxis = ShowAxis.Empty

                ' titoli
                titolo4 = UCase(DataTools.Messages(1540))
                titolo5 = UCase(DataTools.Messages(1541))
                Me.GridG.PeString.MainTitle = UCase(DataTools.LanguageCodes(4))
                If DataTools.CorpusType = 1 Then
                    Me.GridG.PeString.SubTitle = StringTable.GetString(-1927861869) & DataTools.Messages(218) & StringTable.GetString(-1927846139) & DataTools.Messages(1115) & StringTable.GetString(-1927846139) & UCase(DataTools.Messages(801))
                Else
                    Me.GridG.PeString.SubTitle = StringTable.GetString(-1927861869) & DataTools.Messages(218) & StringTable.GetString(-1927846139) & DataTools.Messages(1314)
                End If

                Select Case DataTools.MeasureType
                    Case 1
                        Me.GridG.PeString.SubTitle = Me.GridG.PeString.SubTitle & StringTable.GetString(-1927824847) & UCase(DataTools.Messages(328)) & StringTable.GetString(-1927847559)
                    Case 2
                        Me.GridG.PeString.SubTitle = Me.GridG.PeString.SubTitle & StringTable.GetString(-1927824847) & UCase(DataTools.Messages(364)) & StringTable.GetString(-1927847559)
                    Case 3
                        Me.GridG.PeString.SubTitle = Me.GridG.PeString.SubTitle & StringTable.GetString(-1927824847) & UCase(DataTools.Messages(602)) & StringTable.GetString(-1927847559)
                    Case 4
                        Me.GridG.PeString.SubTitle = Me.GridG.PeString.SubTitle & StringTable.GetString(-1927824847) & titolo4 & StringTable.GetString(-1927847559)
                    Case 5
                        Me.GridG.PeString.SubTitle = Me.GridG.PeString.SubTitle & StringTable.GetString(-1927824847) & titolo5 & StringTable.GetString(-1927847559)
                End Select

                Me.GridG.PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
                Me.GridG.PeFont.SubTitle.Bold = False
                Me.GridG.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
                Me.GridG.PeFont.SizeTitleCntl = 0.8F
                Me.GridG.PeFont.MainTitle.Bold = True
                Me.GridG.PeGrid.Option.ShowRYAxis = ShowAxis.Empty
                Me.GridG.PeGrid.Option.ShowTXAxis = ShowAxis.Empty
                Me.GridG.PeFunction.Reinitialize()
                Me.GridG.PeFont.FontSize = FontSize.Small
                Me.GridG.PeColor.BitmapGradientMode = True
                Me.GridG.PeColor.QuickStyle = QuickStyle.LightNoBorder
                Me.GridG.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 224)
                Me.GridG.PeColor.Desk = Color.FromArgb(255, 255, 255, 224)
                Me.GridG.PeAnnotation.Show = True
                Me.GridG.PeFont.GraphAnnotationTextSize = 110
                Me.GridG.PeAnnotation.InFront = True
                Me.GridG.PeUserInterface.Menu.AnnotationControl = True
                Me.GridG.Visible = True

                ' costruisce le annotation
                AnnotationIndex = 0
                dimAnnotazioni = numAssoc * 5
                ReDim AnnotationTexts(dimAnnotazioni)
                For _rowIndex = 1 To numAssoc
                    AnnotationTexts(AnnotationIndex) = ""
                    Me.GridG.PeAnnotation.Graph.X(AnnotationIndex) = coordX(_rowIndex)
                    Me.GridG.PeAnnotation.Graph.Y(AnnotationIndex) = coordY(_rowIndex)
                    Me.GridG.PeAnnotation.Graph.Type(AnnotationIndex) = 5
                    Me.GridG.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(100, 0, 0, 255)
                    Me.GridG.PeAnnotation.Graph.InFront(AnnotationIndex) = 1
                    AnnotationIndex = AnnotationIndex + 1

                    AnnotationTexts(AnnotationIndex) = _pointLabels(_rowIndex)
                    Me.GridG.PeAnnotation.Graph.X(AnnotationIndex) = coordX(_rowIndex)
                    Me.GridG.PeAnnotation.Graph.Y(AnnotationIndex) = coordY(_rowIndex)
                    Me.GridG.PeAnnotation.Graph.Type(AnnotationIndex) = 37
                    Me.GridG.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 0, 0, 0)
                    Me.GridG.PeAnnotation.Graph.Text(AnnotationIndex) = _pointLabels(_rowIndex)
                    Me.GridG.PeAnnotation.Graph.InFront(AnnotationIndex) = 2
                    Me.GridG.PeAnnotation.Graph.FontSize(AnnotationIndex) = 0.9F
                    Me.GridG.PeAnnotation.Graph.Bold(AnnotationIndex) = True
                    AnnotationIndex = AnnotationIndex + 1

                    AnnotationTexts(AnnotationIndex) = ""
                    Me.GridG.PeAnnotation.Graph.X(AnnotationIndex) = coordX(_rowIndex)
                    Me.GridG.PeAnnotation.Graph.Y(AnnotationIndex) = coordY(_rowIndex)
                    Me.GridG.PeAnnotation.Graph.Type(AnnotationIndex) = 41
                    Me.GridG.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 0, 0)
                    Me.GridG.PeAnnotation.Graph.Text(AnnotationIndex) = ""
                    Me.GridG.PeAnnotation.Graph.InFront(AnnotationIndex) = 1
                    AnnotationIndex = AnnotationIndex + 1

                    AnnotationTexts(AnnotationIndex) = ""
                    Me.GridG.PeAnnotation.Graph.X(AnnotationIndex) = 0
                    Me.GridG.PeAnnotation.Graph.Y(AnnotationIndex) = 0
                    Me.GridG.PeAnnotation.Graph.Type(AnnotationIndex) = 184
                    Me.GridG.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 0, 0)
                    Me.GridG.PeAnnotation.Graph.Text(AnnotationIndex) = ""
                    Me.GridG.PeAnnotation.Graph.InFront(AnnotationIndex) = 1
                    Me.GridG.PeAnnotation.Show = True
                    Me.GridG.PePlot.Option.GraphDataLabels = False
                    AnnotationIndex = AnnotationIndex + 1
                    AnnotationTexts(AnnotationIndex) = ""
                Next

                ' lemma al centro
                AnnotationTexts(AnnotationIndex) = ""
                Me.GridG.PeAnnotation.Graph.X(AnnotationIndex) = 0
                Me.GridG.PeAnnotation.Graph.Y(AnnotationIndex) = 0
                Me.GridG.PeAnnotation.Graph.Type(AnnotationIndex) = 37
                Me.GridG.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 0, 0, 255)
                Me.GridG.PeAnnotation.Graph.Text(AnnotationIndex) = UCase(DataTools.LanguageCodes(4))
                Me.GridG.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
                Me.GridG.PeAnnotation.Graph.FontSize(AnnotationIndex) = 1.3F
                Me.GridG.PeAnnotation.Graph.InFront(AnnotationIndex) = 2

                Me.GridG.PeConfigure.BorderTypes = TABorder.NoBorder
                Me.GridG.PeColor.Text = Color.FromArgb(255, 0, 0, 0)
                Me.GridG.PeUserInterface.HotSpot.GraphAnnotation = True
                Me.GridG.PeAnnotation.Graph.Moveable = True
                Me.GridG.PeUserInterface.HotSpot.Data = True
                Me.GridG.PeFont.FontSize = FontSize.Large
                Me.GridG.PeUserInterface.Menu.ShowAnnotations = MenuControl.Hide
                Me.GridG.Visible = True
                Me.GraphToolButton.Enabled = True
                Me.GridG.PeUserInterface.Dialog.PlotCustomization = False
                Me.GridG.PeUserInterface.Menu.DataShadow = MenuControl.Hide
                Me.GridG.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
                Me.GridG.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
                Me.GridG.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
                Me.GridG.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
                Me.GridG.PeUserInterface.Menu.GridLine = MenuControl.Hide
                Me.GridG.PeUserInterface.Cursor.PromptTracking = False
                Me.GridG.PeGrid.Option.ShowXAxis = ShowAxis.Empty
                Me.GridG.PeGrid.Option.ShowYAxis = ShowAxis.Empty

                If DataTools.IsDemoMode Then
                    Me.GridG.PeColor.Desk = Color.White
                    Me.GridG.PeColor.GraphBackground = Color.White
                    Me.GridG.PeConfigure.BorderTypes = TABorder.NoBorder
                End If

                Me.GridG.Refresh()
                Me.GridG.Visible = True
                Me.GraphToolButton.Enabled = True
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                DataTools.Progress = 99
                DataTools.ProgressStep = 1
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                If DataTools.ActiveTool = 4 And DataTools.CorpusType <> 1 Then
                    DataTools.LanguageCodes(8) = StringTable.GetString(-1927834057)
                    DataTools.LanguageCodes(10) = DataTools.LanguageCodes(4)
                    If DataTools.LanguageCodes(10) = "" Then
                        Exit Sub
                    End If

                    dialogo = New AnnotationDetailsDialog()
                    dialogo.ShowDialog()
                    If DataTools.ErrorCode = 622 Then
                        ' aggiorna la griglia dei lemmi
                        DataTools.CurrentCommand = StringTable.GetString(-1927834053)
                        tabGriglia = DataTools.GetDataTable(DataTools.CurrentCommand)
                        Me.WordsGrid.DataSource = Nothing
                        Me.WordsGrid.Rows.Clear()
                        Me.WordsGrid.DataSource = tabGriglia
                        Me.WordsGrid.Columns(0).Width = CInt(Me.WordsGrid.Width * 75 / 100)
                        Me.WordsGrid.Columns(1).Width = CInt(Me.WordsGrid.Width * 20 / 100)
                        Me.WordsGrid.Columns(0).ReadOnly = True
                        Me.WordsGrid.Columns(1).ReadOnly = True
                        Me.WordsGrid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        Me.WordsGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Me.WordsGrid.Cursor = System.Windows.Forms.Cursors.Hand
                        If DataTools.ReturnMode = 98 Then
                            DataTools.LanguageCodes(6) = DataTools.LanguageCodes(12)
                            BuildGraph2()
                        Else
                            HandleModeChanged(Me.ModeSelector, New EventArgs())
                        End If
                    End If
                    DataTools.LanguageCodes(10) = ""
                    DataTools.LanguageCodes(6) = DataTools.LanguageCodes(12)
                    DataTools.LanguageCodes(12) = ""
                    DataTools.LanguageCodes(11) = ""
                    DataTools.LanguageCodes(8) = ""
                End If

                If DataTools.IsDemoMode Then
                    Me.GridG.PeColor.Desk = Color.White
                    Me.GridG.PeColor.GraphBackground = Color.White
                    Me.GridG.PeConfigure.BorderTypes = TABorder.NoBorder
                End If

                ' ripristina cursore
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End If
        End If

    End Sub

End Class
