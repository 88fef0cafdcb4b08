Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    Public Sub RenderChart()

        ChartMenu.Items(0).Text = "Show Hotspot dataTips"
        ChartMenu.Items(1).Text = "Visualize ALL TEXTS as hotspot tips"

        HotSpotDataTipsToolStripMenuItem.Visible = False

        Dim WordBase As String
        Dim colore0() As Color
        Dim colore() As Color
        Dim CloudWordAssociatedIndex As Short
        Dim QTY As Integer
        Dim IND0 As Short, VuM As Short, B1 As Short
        Dim has_to_link_cutted_char As Short
        Dim tableName As String
        Dim colName As String

        If DataTools.LanguageCodes(4) = String.Empty Then

            MsgBox("Variable not selected!")

            Exit Sub

        End If

        WordBase = DataTools.LanguageCodes(4)

        Dim w_MediaX(300) As Double
        Dim w_MediaY(300) As Double
        Dim w_DevX(300) As Double
        Dim w_DevY(300) As Double

        If Not DataTools.TableExists(StringTable.GetString(-1927866218)) Then

            DataTools.DropTable(StringTable.GetString(-1927810711))
            DataTools.DropTable(StringTable.GetString(-1927872628))

            Dim KK1 As Short = 0

            If _isLoaded = True Then
                KK1 = 15
            Else
                KK1 = 25
            End If

            DataTools.CurrentCommand = StringTable.GetString(-1927832554) & KK1 & StringTable.GetString(-1927872611) & WordBase & StringTable.GetString(-1927873402)
            DataTools.ExecuteSql(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1927832554) & KK1 & StringTable.GetString(-1927873429) & WordBase & StringTable.GetString(-1927873186)
            DataTools.ExecuteSql(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.GetString(-1927879985)
            DataTools.ExecuteSql(DataTools.CurrentCommand)

            DataTools.DropTable(StringTable.GetString(-1927872628))
            DataTools.DropTable(StringTable.GetString(-1927880060))

            DataTools.CurrentCommand = StringTable.GetString(-1927880044)
            DataTools.ExecuteSql(DataTools.CurrentCommand)

            Dim dt1 As New DataTable
            dt1.Columns.Add(StringTable.GetString(-1927820605))
            DataTools.CurrentCommand = StringTable.GetString(-1927880128)
            Dim C100 As DataTable
            C100 = DataTools.QueryTable(DataTools.CurrentCommand)

            Dim dr1 As DataRow
            For _rowIndex = 0 To C100.Rows.Count - 1
                dr1 = dt1.NewRow
                dr1(StringTable.GetString(-1927820605)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {C100.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing)
                dt1.Rows.Add(dr1)
            Next

            DataTools.CurrentCommand = StringTable.GetString(-1927880187)
            Dim dt2 As DataTable
            dt2 = DataTools.QueryTable(DataTools.CurrentCommand)

            Dim dr2 As DataRow
            For _rowIndex = 0 To dt2.Rows.Count - 1
                dr2 = dt1.NewRow
                dr2(StringTable.GetString(-1927820605)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {dt2.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing)
                dt1.Rows.Add(dr2)
            Next

            Dim dispersionTable As String = StringTable.GetString(-1927880060)
            DataTools.SaveTable(dt1, dispersionTable)

            DataTools.DropTable(StringTable.GetString(-1927810780))
            DataTools.CurrentCommand = StringTable.GetString(-1927880134)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927880060))
            DataTools.CurrentCommand = StringTable.GetString(-1927879798)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927879867)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927811015))

            DataTools.CurrentCommand = StringTable.GetString(-1927880479) & WordBase & StringTable.GetString(-1927880293) & WordBase & StringTable.GetString(-1927866227)
            DataTools.ExecuteSql(DataTools.CurrentCommand)

            DataTools.DropTable(StringTable.GetString(-1927810794))
            DataTools.CurrentCommand = StringTable.GetString(-1927880382)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927878981)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927850665))

            If DataTools.UseStemFile = False Then
                DataTools.DropTable(StringTable.GetString(-1927879669))
                DataTools.CurrentCommand = StringTable.GetString(-1927879654) & WordBase & StringTable.GetString(-1927879290) & WordBase & StringTable.GetString(-1927866227)
                DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.DropTable(StringTable.GetString(-1927811015))
                DataTools.CurrentCommand = StringTable.GetString(-1927879272)
                DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.DropTable(StringTable.GetString(-1927879669))
            End If

            Dim NumWords As Short = 0
            DataTools.CurrentCommand = StringTable.GetString(-1927873672)
            DataTools.ScalarResult = 0
            DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            NumWords = CShort(DataTools.ScalarResult)
            If NumWords > 300 Then ReDim w_MediaX(NumWords), w_MediaY(NumWords), w_DevX(NumWords), w_DevY(NumWords)

            ReportExporter.ComputeCirclePoints(NumWords, 200, w_MediaX, w_MediaY)
            ReportExporter.ComputeCirclePoints(NumWords, 7, w_DevX, w_DevY)

            DataTools.DropTable(StringTable.GetString(-1927879342))
            DataTools.CurrentCommand = StringTable.GetString(-1927879325)
            DataTools.ExecuteSql(DataTools.CurrentCommand)

            Dim DT10 As New DataTable
            DT10.Columns.Add(StringTable.GetString(-1927842223))
            DT10.Columns.Add(StringTable.GetString(-1927853932))
            DT10.Columns.Add(StringTable.GetString(-1927864981))
            DT10.Columns.Add(StringTable.GetString(-1927864968))
            DT10.Columns.Add(StringTable.GetString(-1927877899))
            DT10.Columns.Add(StringTable.GetString(-1927877893))

            DataTools.CurrentCommand = StringTable.GetString(-1927873672)
            Dim dc10 As DataTable
            dc10 = DataTools.QueryTable(DataTools.CurrentCommand)

            Dim dr10 As DataRow
            For _rowIndex = 0 To dc10.Rows.Count - 1
                dr10 = DT10.NewRow
                dr10(StringTable.GetString(-1927842223)) = StringTable.GetString(-1927841052)
                dr10(StringTable.GetString(-1927853932)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {dc10.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing)
                dr10(StringTable.GetString(-1927864981)) = w_MediaX(_rowIndex + 1)
                dr10(StringTable.GetString(-1927864968)) = w_MediaY(_rowIndex + 1)
                dr10(StringTable.GetString(-1927877899)) = w_DevX(_rowIndex + 1)
                dr10(StringTable.GetString(-1927877893)) = w_DevY(_rowIndex + 1)
                DT10.Rows.Add(dr10)
            Next

            Dim coordinatesTable As String = StringTable.GetString(-1927850665)
            DataTools.SaveTable(DT10, coordinatesTable)

            DataTools.CurrentCommand = StringTable.GetString(-1927878007)
            DataTools.ExecuteSql(DataTools.CurrentCommand)

        End If

        DataTools.DropTable(StringTable.GetString(-1927850665))
        DataTools.CurrentCommand = StringTable.GetString(-1927878035)
        DataTools.ExecuteSql(DataTools.CurrentCommand)

        If Not DataTools.TableExists(StringTable.GetString(-1927850051)) Then
            DataTools.CurrentCommand = StringTable.GetString(-1927877692)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927877736)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
        End If

        Dim WordList(300) As String
        Dim w_annotation(300) As Double

        For _rowIndex = 1 To 300
            _pointLabels(_rowIndex) = String.Empty
        Next

        Try

            If DataTools.AnalysisMode <> 0 Then
                DataTools.CurrentCommand = StringTable.GetString(-1927878441)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927878564)
            End If

            Dim DT500 As DataTable

            DT500 = DataTools.QueryTable(DataTools.CurrentCommand)
            QTY = DT500.Rows.Count
            If QTY > 300 Then ReDim Preserve w_MediaX(QTY), w_MediaY(QTY), w_DevX(QTY), w_DevY(QTY), WordList(QTY), w_annotation(QTY), _pointLabels(QTY)

            DataTools.ProgressValue = CShort(QTY)

            Dim maxWordFrequency As Single = -999999

            For _rowIndex = 0 To QTY - 1
                If DT500.Rows(_rowIndex)(6) > maxWordFrequency Then
                    maxWordFrequency = DT500.Rows(_rowIndex)(6)
                End If
            Next

            For _rowIndex = 1 To QTY
                WordList(_rowIndex) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {DT500.Rows(_rowIndex - 1)(1)}, Nothing, Nothing, Nothing)
                _pointLabels(_rowIndex) = WordList(_rowIndex)

                w_MediaX(_rowIndex) = DT500.Rows(_rowIndex - 1)(2)
                w_MediaY(_rowIndex) = DT500.Rows(_rowIndex - 1)(3)
                w_DevX(_rowIndex) = DT500.Rows(_rowIndex - 1)(4)
                w_DevY(_rowIndex) = DT500.Rows(_rowIndex - 1)(5)

                If w_MediaX(_rowIndex) = 0 Then w_MediaX(_rowIndex) = 0.001
                If w_MediaY(_rowIndex) = 0 Then w_MediaY(_rowIndex) = 0.001

                w_annotation(_rowIndex) = DT500.Rows(_rowIndex - 1)(6) * 100

            Next

            For _rowIndex = 1 To QTY
                If (UCase(WordList(_rowIndex)) = UCase(WordBase)) Then
                    CloudWordAssociatedIndex = _rowIndex
                End If
            Next

            w_MediaX(CloudWordAssociatedIndex) = Nothing
            w_MediaY(CloudWordAssociatedIndex) = Nothing
            w_DevX(CloudWordAssociatedIndex) = Nothing
            w_DevY(CloudWordAssociatedIndex) = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        has_to_link_cutted_char = 1

        PointCount = QTY
        _statusText = StringTable.GetString(-1927837732)

        Me.AxPE1.PeFunction.Reinitialize()
        Me.AxPE1.PeFunction.ReinitializeResetImage()
        Me.AxPE1.PeFunction.Reset()

        Me.AxPE1.PeUserInterface.Dialog.Modal = False

        DataTools.PrepareChart(AxPE1)

        _statusText = StringTable.GetString(-1927837732)

        ChartConfigurator.ConfigureGraph(AxPE1, WordList, w_MediaX, w_MediaY, w_annotation, PointCount, has_to_link_cutted_char, _statusText)

        AxPE1.PeColor.QuickStyle = QuickStyle.LightNoBorder

        Dim maxX As Single = -9999
        Dim minX As Single = 9999

        For _rowIndex = 1 To QTY
            If w_annotation(_rowIndex) > maxX Then
                maxX = w_annotation(_rowIndex)
            End If

            If w_annotation(_rowIndex) < minX Then
                minX = w_annotation(_rowIndex)
            End If

        Next

        If maxX = minX Then
            maxX += 5
        End If

        Rnd(-1)

        Randomize(0)

        Dim randomCLOUDWord As Boolean = False
        Dim worldcolor As Boolean = False

        Dim randomColor As Random
        Dim seed As Integer

        If randomCLOUDWord Then

            randomColor = New Random()
            seed = 255

            For _rowIndex = 0 To 1
                randomColor = New Random(seed)
            Next

            Dim dt2 As DataTable

            If DataTools.TableExists(StringTable.GetString(-1927868738)) Then
                DataTools.CurrentCommand = StringTable.GetString(-1927878269)
                DataTools.ScalarResult = 0
                DataTools.ReadScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

                ReDim colore(DataTools.ScalarResult + 1)

                For _rowIndex = 1 To DataTools.ScalarResult + 1
                    colore(_rowIndex) = Color.FromArgb(randomColor.Next(256), randomColor.Next(256), randomColor.Next(256))
                Next

                ReDim colore0(QTY + 1)
                DataTools.ScalarResult = 0

                DataTools.CurrentCommand = StringTable.GetString(-1927878332)
                dt2 = DataTools.QueryTable(DataTools.CurrentCommand)

                For _rowIndex = 0 To dt2.Rows.Count - 1
                    colore0(_rowIndex + 1) = colore(dt2.Rows(_rowIndex)(0) + 1)
                Next

                worldcolor = True

            End If

        End If

        ReDim AnnotationTexts(QTY)

        For _rowIndex = 1 To QTY
            'Annotation Module for points

            IND0 = 0 : VuM = 0 : B1 = 0

            AxPE1.PeAnnotation.Graph.X(_rowIndex - 1) = w_MediaX(_rowIndex)
            AxPE1.PeAnnotation.Graph.Y(_rowIndex - 1) = w_MediaY(_rowIndex)
            AxPE1.PeAnnotation.Graph.Type(_rowIndex - 1) = 37

            If _rowIndex = CloudWordAssociatedIndex Then

                AxPE1.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 0, 0)
                AxPE1.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837709) & WordList(_rowIndex)

            Else

                If worldcolor Then

                    AxPE1.PeColor.PointColors(0, _rowIndex - 1) = colore0(_rowIndex)

                    AxPE1.PeAnnotation.Graph.Color(_rowIndex - 1) = colore0(_rowIndex)

                    AxPE1.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837820) & WordList(_rowIndex)

                Else
                    AxPE1.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 215, 0)

                    AxPE1.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, IND0, VuM, B1)

                    AxPE1.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837820) & WordList(_rowIndex)

                End If
            End If

            AxPE1.PeAnnotation.Graph.InFront(_rowIndex - 1) = AnnotationInFront.Drawn2D

            AxPE1.PeFont.GraphAnnotationTextSize = 1

            AnnotationTexts(_rowIndex) = WordList(_rowIndex)

        Next

        QTY = 0
        DataTools.CurrentCommand = StringTable.GetString(-1927876909)
        DataTools.CountRows(DataTools.CurrentCommand, QTY)

        DataTools.CurrentCommand = StringTable.GetString(-1927876871)
        DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927876934)
        DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927876662)
        DataTools.ExecuteSql(DataTools.CurrentCommand)

        tableName = StringTable.GetString(-1927811015)
        colName = StringTable.GetString(-1927876764)
        If Not DataTools.ColumnExists(tableName, colName) Then
            DataTools.CurrentCommand = StringTable.GetString(-1927876760)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
        End If

        DataTools.CurrentCommand = StringTable.GetString(-1927876828)
        DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927877477)
        DataTools.ExecuteSql(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927877596) & QTY & StringTable.GetString(-1927847559)
        DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927877154) & QTY & StringTable.GetString(-1927847559)
        DataTools.ExecuteSql(DataTools.CurrentCommand)

        If DataTools.TableExists(StringTable.GetString(-1927850051)) Then
            DataTools.DropTable(StringTable.GetString(-1927877232))
            DataTools.CurrentCommand = StringTable.GetString(-1927877215)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927884070)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927884199)
            DataTools.ExecuteSql(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927877232))
        End If

        Dim LimitText As Integer = 100

        DataTools.ScalarResult = 0
        DataTools.CurrentCommand = StringTable.GetString(-1927883814)
        DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)

        If DataTools.ScalarResult > 150 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927908757) & LimitText & StringTable.GetString(-1927883892)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927883943)
        End If

        Dim dtPairs As DataTable
        dtPairs = DataTools.QueryTable(DataTools.CurrentCommand)

        Dim pctRank(dtPairs.Rows.Count - 1) As Single

        For _rowIndex = 0 To dtPairs.Rows.Count - 1
            pctRank(_rowIndex) = dtPairs.Rows(_rowIndex)(2)
        Next

        Dim rawValues() As Single = CType(pctRank.Clone(), Single())

        For _rowIndex = 0 To dtPairs.Rows.Count - 1
            pctRank(_rowIndex) = Convert.ToSingle(ReportExporter.PercentileRank(rawValues, rawValues(_rowIndex)))
        Next

        AnnotationIndex = QTY - 1

        For _rowIndex = 0 To dtPairs.Rows.Count - 1

            AnnotationIndex = AnnotationIndex + 1

            If dtPairs.Rows(_rowIndex)(0) = CloudWordAssociatedIndex Then
                AxPE1.PeAnnotation.Graph.X(AnnotationIndex) = w_DevX(dtPairs.Rows(_rowIndex)(0))
                AxPE1.PeAnnotation.Graph.Y(AnnotationIndex) = w_DevY(dtPairs.Rows(_rowIndex)(0))
            Else
                AxPE1.PeAnnotation.Graph.X(AnnotationIndex) = w_MediaX(dtPairs.Rows(_rowIndex)(0))
                AxPE1.PeAnnotation.Graph.Y(AnnotationIndex) = w_MediaY(dtPairs.Rows(_rowIndex)(0))
            End If

            If DataTools.UseStemFile = False Then

                If dtPairs.Rows(_rowIndex)(0) = CloudWordAssociatedIndex Then

                    If pctRank(_rowIndex) >= 95 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 89
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf pctRank(_rowIndex) < 95 And pctRank(_rowIndex) >= 85 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 44
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf pctRank(_rowIndex) < 85 And pctRank(_rowIndex) >= 75 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 43
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf pctRank(_rowIndex) < 75 And pctRank(_rowIndex) >= 65 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 87
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf pctRank(_rowIndex) < 65 And pctRank(_rowIndex) >= 50 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 38
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf pctRank(_rowIndex) < 50 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 39
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    End If

                Else

                    If pctRank(_rowIndex) >= 95 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 89
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf pctRank(_rowIndex) < 95 And pctRank(_rowIndex) >= 85 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 44
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf pctRank(_rowIndex) < 85 And pctRank(_rowIndex) >= 75 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 43
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf pctRank(_rowIndex) < 75 And pctRank(_rowIndex) >= 65 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 87
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf pctRank(_rowIndex) < 65 And pctRank(_rowIndex) >= 50 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 38
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf pctRank(_rowIndex) < 50 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 39
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    End If

                End If

            Else

                If dtPairs.Rows(_rowIndex)(0) = CloudWordAssociatedIndex Then

                    If pctRank(_rowIndex) >= 95 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 89
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf pctRank(_rowIndex) < 95 And pctRank(_rowIndex) >= 85 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 44
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf pctRank(_rowIndex) < 85 And pctRank(_rowIndex) >= 75 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 43
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf pctRank(_rowIndex) < 75 And pctRank(_rowIndex) >= 65 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 87
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf pctRank(_rowIndex) < 65 And pctRank(_rowIndex) >= 50 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 38
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf pctRank(_rowIndex) < 50 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 39
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    End If

                ElseIf dtPairs.Rows(_rowIndex)(1) = CloudWordAssociatedIndex Then

                    If pctRank(_rowIndex) >= 95 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 89
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf pctRank(_rowIndex) < 95 And pctRank(_rowIndex) >= 85 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 44
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf pctRank(_rowIndex) < 85 And pctRank(_rowIndex) >= 75 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 43
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf pctRank(_rowIndex) < 75 And pctRank(_rowIndex) >= 65 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 87
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf pctRank(_rowIndex) < 65 And pctRank(_rowIndex) >= 50 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 38
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf pctRank(_rowIndex) < 50 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 39
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    End If

                Else

                    If pctRank(_rowIndex) >= 95 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 89
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 169, 169, 169)
                    ElseIf pctRank(_rowIndex) < 95 And pctRank(_rowIndex) >= 85 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 44
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 169, 169, 169)
                    ElseIf pctRank(_rowIndex) < 85 And pctRank(_rowIndex) >= 75 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 43
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 169, 169, 169)
                    ElseIf pctRank(_rowIndex) < 75 And pctRank(_rowIndex) >= 65 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 87
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 169, 169, 169)
                    ElseIf pctRank(_rowIndex) < 65 And pctRank(_rowIndex) >= 50 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 38
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 169, 169, 169)
                    ElseIf pctRank(_rowIndex) < 50 Then
                        AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 39
                        AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 169, 169, 169)
                    End If

                End If

            End If

            AxPE1.PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
            AxPE1.PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.InFront

            AnnotationIndex = AnnotationIndex + 1

            If dtPairs.Rows(_rowIndex)(1) = CloudWordAssociatedIndex Then
                AxPE1.PeAnnotation.Graph.X(AnnotationIndex) = w_DevX(dtPairs.Rows(_rowIndex)(0))
                AxPE1.PeAnnotation.Graph.Y(AnnotationIndex) = w_DevY(dtPairs.Rows(_rowIndex)(0))
            Else
                AxPE1.PeAnnotation.Graph.X(AnnotationIndex) = w_MediaX(dtPairs.Rows(_rowIndex)(1))
                AxPE1.PeAnnotation.Graph.Y(AnnotationIndex) = w_MediaY(dtPairs.Rows(_rowIndex)(1))
            End If

            AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 45
            AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 170, 170, 170)
            AxPE1.PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
            AxPE1.PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.InFront

            AnnotationIndex = AnnotationIndex + 1

            If dtPairs.Rows(_rowIndex)(1) = CloudWordAssociatedIndex Then
                AxPE1.PeAnnotation.Graph.X(AnnotationIndex) = w_DevX(dtPairs.Rows(_rowIndex)(0))
                AxPE1.PeAnnotation.Graph.Y(AnnotationIndex) = w_DevY(dtPairs.Rows(_rowIndex)(0))
            Else
                AxPE1.PeAnnotation.Graph.X(AnnotationIndex) = w_MediaX(dtPairs.Rows(_rowIndex)(1))
                AxPE1.PeAnnotation.Graph.Y(AnnotationIndex) = w_MediaY(dtPairs.Rows(_rowIndex)(1))
            End If

            AxPE1.PeAnnotation.Graph.Type(AnnotationIndex) = 185
            AxPE1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 170, 170, 170)
            AxPE1.PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
            AxPE1.PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.InFront

            AnnotationIndex = AnnotationIndex + 1

        Next

        DataTools.DropTable(StringTable.GetString(-1927908378))

        AxPE1.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        AxPE1.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        AxPE1.PePlot.Option.GraphDataLabels = False
        AxPE1.PeAnnotation.Show = True
        AxPE1.PeAnnotation.InFront = True
        AxPE1.PeUserInterface.Menu.AnnotationControl = True
        AxPE1.PePlot.Option.GraphDataLabels = False
        AxPE1.PeAnnotation.Graph.Moveable = True

        Dim annValue As Double

        For _rowIndex = 1 To QTY
            annValue = w_annotation(_rowIndex)
            minX = Math.Min(minX, annValue)
            maxX = Math.Max(maxX, annValue)
        Next

        Dim fontScale As Double
        Dim fontScaleBase As Double

        For _rowIndex = 1 To QTY

            AxPE1.PeAnnotation.Graph.X(_rowIndex - 1) = w_MediaX(_rowIndex)
            AxPE1.PeAnnotation.Graph.Y(_rowIndex - 1) = w_MediaY(_rowIndex)
            AxPE1.PeAnnotation.Graph.Type(_rowIndex - 1) = 37

            If DataTools.LanguageCodes(7) = "+" Then
                fontScale = (w_annotation(_rowIndex) - minX) / (maxX - minX) * 1.8 + 1.2
                AxPE1.PeAnnotation.Graph.FontSize(_rowIndex - 1) = fontScale
            ElseIf _rowIndex = CloudWordAssociatedIndex Then
                fontScaleBase = (w_annotation(_rowIndex) - minX) / (maxX - minX) * 1.8 + 1.2
                AxPE1.PeAnnotation.Graph.FontSize(_rowIndex - 1) = fontScaleBase
            End If

            If w_MediaX(_rowIndex) > 0 And w_MediaY(_rowIndex) > 0 Then
                AxPE1.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837709) & WordList(_rowIndex)
            End If

            If w_MediaX(_rowIndex) > 0 And w_MediaY(_rowIndex) < 0 Then
                AxPE1.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837820) & WordList(_rowIndex)
            End If

            If w_MediaX(_rowIndex) < 0 And w_MediaY(_rowIndex) > 0 Then
                AxPE1.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837709) & WordList(_rowIndex)
            End If

            If w_MediaX(_rowIndex) < 0 And w_MediaY(_rowIndex) < 0 Then
                AxPE1.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837820) & WordList(_rowIndex)
            End If

            If CloudWordAssociatedIndex = _rowIndex Then
                IND0 = 255 : VuM = 0 : B1 = 0
            Else
                IND0 = 0 : VuM = 0 : B1 = 128
            End If

            If Not worldcolor Then
                AxPE1.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, IND0, VuM, B1)
            Else
                AxPE1.PeAnnotation.Graph.Color(_rowIndex - 1) = colore0(_rowIndex)
            End If

            AxPE1.PeAnnotation.Graph.InFront(_rowIndex - 1) = AnnotationInFront.Drawn2D

            AxPE1.PeFont.GraphAnnotationTextSize = 1

            AnnotationTexts(_rowIndex) = WordList(_rowIndex)

        Next

        AxPE1.PeFont.GraphAnnotationTextSize = 100

        AxPE1.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 255)
        AxPE1.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)

        AxPE1.PeUserInterface.HotSpot.Data = False
        AxPE1.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)

        AxPE1.PeUserInterface.HotSpot.GraphAnnotation = True

        If DataTools.LanguageCodes(11) = "+" Then
            AxPE1.PePlot.Allow.Bubble = True
            AxPE1.PePlot.Method = SGraphPlottingMethod.Bubble
        Else
            AxPE1.PeFont.Label.Font = StringTable.GetString(-1927837727)
        End If

        Dim NAME_TEXT As String

        NAME_TEXT = DataTools.Messages(1444) & StringTable.GetString(-1927854615) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)

        AxPE1.PeUserInterface.Menu.CustomMenuText(0) = NAME_TEXT

        DataTools.NormalizeText(DataTools.Messages(599))
        DataTools.NormalizeText(DataTools.Messages(235))

        Dim NAME_TEXT_CNT As String
        NAME_TEXT_CNT = DataTools.Messages(599) & StringTable.GetString(-1927854615) & DataTools.Messages(235) & StringTable.GetString(-1927854615) & DataTools.Messages(883)
        AxPE1.PeUserInterface.Menu.CustomMenuText(1) = NAME_TEXT_CNT

        Dim NAME_DOC As Object

        NAME_DOC = DataTools.Messages(1455) & StringTable.GetString(-1927854615) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)
        AxPE1.PeUserInterface.Menu.CustomMenuText(2) = NAME_DOC

        AxPE1.PeUserInterface.HotSpot.Data = True

        DataTools.ScalarResult = 0
        DataTools.CurrentCommand = StringTable.GetString(-1927883814)
        DataTools.CountRows(DataTools.CurrentCommand, DataTools.ScalarResult)

        If DataTools.UseStemFile = False Then

            If DataTools.ScalarResult > 150 Then
                AxPE1.PeString.MainTitle = UCase(WordBase) & StringTable.GetString(-1927883972) & Str(LimitText) & StringTable.GetString(-1927884592)
            Else
                AxPE1.PeString.MainTitle = UCase(WordBase) & StringTable.GetString(-1927884570)
            End If

        Else

            If DataTools.ScalarResult > 150 Then
                AxPE1.PeString.MainTitle = UCase(WordBase) & StringTable.GetString(-1927884655) & Str(LimitText) & StringTable.GetString(-1927884592)
            Else
                AxPE1.PeString.MainTitle = UCase(WordBase) & StringTable.GetString(-1927884629)
            End If

        End If

        AxPE1.PeFont.MainTitle.Font = "Tahoma"
        AxPE1.PeFont.SizeTitleCntl = 0.8

        AxPE1.PeFont.MainTitle.Bold = True

        AxPE1.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        AxPE1.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        AxPE1.PeUserInterface.Dialog.PlotCustomization = False

        Me.AxPE1.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
        AxPE1.PeUserInterface.Menu.DataShadow = MenuControl.Hide

        AxPE1.PeFont.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Large

        Dim UnknownCoordinate As Single = 40.0F

        AxPE1.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        AxPE1.PeGrid.Configure.ManualMaxY = AxPE1.PeGrid.Configure.ManualMaxY + UnknownCoordinate
        AxPE1.PeGrid.Configure.ManualMinY = AxPE1.PeGrid.Configure.ManualMinY - UnknownCoordinate

        AxPE1.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax

        AxPE1.PeGrid.Configure.ManualMaxX = AxPE1.PeGrid.Configure.ManualMaxX + UnknownCoordinate
        AxPE1.PeGrid.Configure.ManualMinX = AxPE1.PeGrid.Configure.ManualMinX - UnknownCoordinate

        Me.AxPE1.PeUserInterface.Cursor.PromptTracking = False

        Me.AxPE1.PeUserInterface.Allow.Maximization = True
        AxPE1.PeGrid.Option.ShowXAxis = ShowAxis.Empty
        AxPE1.PeGrid.Option.ShowYAxis = ShowAxis.Empty
        AxPE1.PeGrid.Option.ShowXAxis = ShowAxis.Empty
        AxPE1.PeGrid.Option.ShowYAxis = ShowAxis.Empty

        AxPE1.PeGrid.Option.ShowRYAxis = ShowAxis.Empty
        AxPE1.PeGrid.Option.ShowTXAxis = ShowAxis.Empty

        AxPE1.PeConfigure.BorderTypes = TABorder.NoBorder
        Me.AxPE1.PeUserInterface.Allow.Zooming = AllowZooming.HorzAndVert
        Me.AxPE1.PeUserInterface.Scrollbar.ScrollingVertZoom = True

        Me.AxPE1.Refresh()

        AxPE1.Visible = True

        AxPE1.PeAnnotation.Graph.Moveable = True

        Me.Button_sele_special_words.Enabled = True

        Me.AxPE1.Refresh()

        Me.AxPE1.Visible = True

        AxPE1.PeFunction.ReinitializeResetImage()

        Me.Visible = True
        Me.Refresh()

        Me.CancelButton.Enabled = True

        SidePanel.Visible = False
        Me.AxPE1.Visible = True

        Me.AxPE1.Refresh()

    End Sub

End Class
