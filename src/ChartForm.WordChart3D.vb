' Builds a 3D scatter chart of words by cluster on Pe3doViewer, with three factor columns picked
' through the two level combo boxes. The method first checks the language code and the chosen
' levels. It then runs command strings through DataTools. Words whose cluster values reach 3.84 go
' to one saved table, and each word's highest-valued cluster goes to another. Per-cluster
' coordinates are queried next. Axis ranges come from a min/max scan, each cluster becomes a
' coloured subset with its own point shape, and work tables are dropped before the chart is shown
' rotating.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    Private Sub BuildChart3()
        Dim colorI As Short, colorW As Short, colorA As Short
        Dim i As Integer
        Dim k As Integer
        Dim n As Integer
        Dim h As Integer
        Dim k2 As Integer
        Dim aus8 As Short
        Dim HS3 As String
        Dim xy As String
        Dim dati_Distinctives As System.Data.DataTable

        ' The whole chart is built only when language slot 7 matches this fixed string; any other
        ' value leaves the form untouched.
        If DataTools.LanguageCodes(7) <> StringTable.GetString(-1928064578) Then Exit Sub

        Me.InfoPanel.Visible = False
        ' The top level must be strictly below the low level, and the low level must leave room
        ' for one more factor (low + 1 is used for the Y axis). Both cases exit silently before
        ' the range checks, which show messages.
        If Val(Trim(Me.TopLevelComboBox.Text)) >= Val(Trim(Me.LowLevelComboBox.Text)) Then Exit Sub
        If Val(Trim(Me.LowLevelComboBox.Text)) = DataTools.FactorCount Then Exit Sub
        Dim NC As Integer = DataTools.FactorCount
        If Val(Trim(Me.TopLevelComboBox.Text)) < 1 Or Val(Trim(Me.TopLevelComboBox.Text)) > NC Then
            MsgBox(DataTools.Messages(835)) : Me.TopLevelComboBox.Focus() : FileClose(2) : Exit Sub
        End If
        If Val(Trim(Me.LowLevelComboBox.Text)) < 1 Or Val(Trim(Me.LowLevelComboBox.Text)) > NC Then
            MsgBox(DataTools.Messages(919)) : Me.LowLevelComboBox.Focus() : FileClose(2) : Exit Sub
        End If
        ' When the legacy configuration is off, language slot 13 is overwritten before any command
        ' below is run.
        If DataTools.UseLegacyConfig = False Then DataTools.LanguageCodes(13) = StringTable.GetString(-1928055683)

        '   F - Distinctives words with Chi
        Dim tableName As String = StringTable.GetString(-1927850665)
        ' Both work tables are dropped first, so the tables saved later in this method are created
        ' fresh.
        DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1928105981) : DataTools.DropTable(tableName)

        DataTools.CurrentCommand = StringTable.GetString(-1928105953)
        DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
        dati_Distinctives = New System.Data.DataTable
        dati_Distinctives.Columns.Add(StringTable.GetString(-1927820605))
        DataTools.CurrentCommand = StringTable.GetString(-1928105513)
        Dim NCh_Frequency As System.Data.DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
        ' Rows are walked 1-based and read with a -1 offset. Column 0 holds the word, and columns
        ' 1 to ClusterCount hold one value per cluster.
        For _currentIndex = 1 To NCh_Frequency.Rows.Count
            For k = 1 To DataTools.ClusterCount
                ' A word is added once for each cluster column at or above 3.84, so a word passing
                ' in two clusters appears twice in the saved table. Val turns non-numeric cells
                ' into 0, which never passes.
                If Val(NCh_Frequency.Rows(_currentIndex - 1).Item(k)) >= 3.84 Then
                    Dim nuovaRiga As System.Data.DataRow = dati_Distinctives.NewRow()
                    nuovaRiga.Item(StringTable.GetString(-1927820605)) = NCh_Frequency.Rows(_currentIndex - 1).Item(0)
                    dati_Distinctives.Rows.Add(nuovaRiga)
                End If
            Next
        Next

        xy = StringTable.GetString(-1928105981) : DataTools.SaveTable(dati_Distinctives, xy)


        ' The busy flag picks which of two commands runs before the chart data is prepared.
        If DataTools.IsBusy = True Then
            DataTools.CurrentCommand = StringTable.GetString(-1928105658)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1928104227)
        End If
        DataTools.ExecuteNonQuery(DataTools.CurrentCommand)

        aus8 = 0
        If (DataTools.TableExists(Paths(1))) = True Then aus8 = 1

        ' All four viewers and the info panel are hidden here; only Pe3doViewer is made visible
        ' again at the end.
        Me.PegoViewer.Visible = False
        Me.Pe3doViewer.Visible = False
        Me.PepsoViewer.Visible = False
        Me.PesgoViewer.Visible = False
        Me.InfoPanel.Visible = False


        tableName = StringTable.GetString(-1928032387) : DataTools.DropTable(tableName)

        ' F-.B - Distinctives words and segments with Chi2
        ' Creo dati per la coloritura delle stelle

        Dim z0 As Single
        Dim indicerif As Short
        Dim xz As String
        ' Rnd with a negative argument followed by Randomize with a number resets VB's generator
        ' to a fixed seed, so later Rnd-based values repeat from run to run.
        Rnd(-1)
        Randomize(0)

        DataTools.CurrentCommand = StringTable.GetString(-1928104328)
        DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
        Dim dati_star As New System.Data.DataTable
        dati_star.Columns.Add(StringTable.GetString(-1927820605))
        dati_star.Columns.Add(StringTable.GetString(-1928033211))

        DataTools.CurrentCommand = StringTable.GetString(-1928104391)
        Dim NCh_Frequencygrafico2 As System.Data.DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
        For _currentIndex = 1 To NCh_Frequencygrafico2.Rows.Count
            ' z0 starts far below any expected value, so the first cluster column normally wins at
            ' once. The strict > keeps the earliest cluster on ties, and indicerif stays 0 only if
            ' every value is at or below -99999.
            z0 = -99999 : indicerif = 0
            For k = 1 To DataTools.ClusterCount
                If NCh_Frequencygrafico2.Rows(_currentIndex - 1).Item(k) > z0 Then
                    z0 = NCh_Frequencygrafico2.Rows(_currentIndex - 1).Item(k)
                    indicerif = k
                End If
            Next k
            Dim nuovaRiga As System.Data.DataRow = dati_star.NewRow()
            nuovaRiga.Item(StringTable.GetString(-1927820605)) = NCh_Frequencygrafico2.Rows(_currentIndex - 1).Item(0)
            nuovaRiga.Item(StringTable.GetString(-1928033211)) = indicerif
            dati_star.Rows.Add(nuovaRiga)

        Next
        xz = StringTable.GetString(-1928032387) : DataTools.SaveTable(dati_star, xz)

        '  GRAFICO 2 - DISTINTIVE NODES SIGNIFICATIVI


        With Me.Pe3doViewer

            ' The 3D control is cleared before configuration so that settings from an earlier
            ' build do not carry over.
            .PeFunction.Reinitialize()
            .PeFunction.ReinitializeResetImage()
            .PeFunction.Reset()
            .PePlot.PolyMode = CType(4, PolyMode)
            Dim x10 As Single = -9999 : Dim x11 As Single = 9999 ' asse orizzontale
            Dim yy10 As Single = -9999 : Dim yy11 As Single = 9999 ' ordinate
            Dim z10 As Single = -9999 : Dim z11 As Single = 9999 ' profondità

            DataTools.CurrentCommand = StringTable.GetString(-1928104030)
            Dim NCh_Frequencygrafico3 As System.Data.DataTable = DataTools.QueryTable(DataTools.CurrentCommand)

            DataTools.ScalarResult = 0
            ' Row 0, column 1 of this query gives the number of points per subset. The row is read
            ' directly, so the query must return at least one row; this line is outside the Try
            ' below.
            DataTools.ScalarResult = NCh_Frequencygrafico3.Rows(0).Item(1)
            .PeData.Subsets = DataTools.ClusterCount : .PeData.Points = DataTools.ScalarResult
            ' Column 0 is the word, so factor f sits in column f + 1. For example, top = 1 and low
            ' = 2 give X from column 2, Z from column 3 and Y from column 4, which is factor low +
            ' 1.
            Dim a8 As Short = 1 + Val(Trim(Me.TopLevelComboBox.Text))
            Dim a10 As Short = 1 + Val(Trim(Me.LowLevelComboBox.Text))
            Dim a11 As Short = 2 + Val(Trim(Me.LowLevelComboBox.Text))
            Dim NN As String = Nothing


            DataTools.CurrentCommand = StringTable.GetString(-1927854380)
            Dim NCh_Frequency_IC As System.Data.DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
            ' Running max/min per axis: x10, yy10 and z10 hold maxima starting at -9999, and x11,
            ' yy11 and z11 hold minima starting at 9999, so values beyond ±9999 would not move
            ' them.
            For _currentIndex = 0 To NCh_Frequency_IC.Rows.Count - 1
                If NCh_Frequency_IC.Rows(_currentIndex).Item(a8) > x10 Then x10 = NCh_Frequency_IC.Rows(_currentIndex).Item(a8)
                If NCh_Frequency_IC.Rows(_currentIndex).Item(a8) < x11 Then x11 = NCh_Frequency_IC.Rows(_currentIndex).Item(a8)

                If NCh_Frequency_IC.Rows(_currentIndex).Item(a10) > z10 Then z10 = NCh_Frequency_IC.Rows(_currentIndex).Item(a10)
                If NCh_Frequency_IC.Rows(_currentIndex).Item(a10) < z11 Then z11 = NCh_Frequency_IC.Rows(_currentIndex).Item(a10)

                If NCh_Frequency_IC.Rows(_currentIndex).Item(a11) > yy10 Then yy10 = NCh_Frequency_IC.Rows(_currentIndex).Item(a11)
                If NCh_Frequency_IC.Rows(_currentIndex).Item(a11) < yy11 Then yy11 = NCh_Frequency_IC.Rows(_currentIndex).Item(a11)

            Next
            NCh_Frequency_IC.Dispose()
            'Questo ordine è critico!!!
            .PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax
            .PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
            .PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
            ' Each axis is widened by 0.25 on both sides. For example, X values from -1.2 to 0.8
            ' give an axis from -1.45 to 1.05.
            .PeGrid.Configure.ManualMaxX = x10 + 0.25
            .PeGrid.Configure.ManualMinX = x11 - 0.25
            .PeGrid.Configure.ManualMaxY = yy10 + 0.25
            .PeGrid.Configure.ManualMinY = yy11 - 0.25
            .PeGrid.Configure.ManualMaxZ = z10 + 0.25
            .PeGrid.Configure.ManualMinZ = z11 - 0.25
            Try
                _currentIndex = 0
                For _currentIndex = 0 To DataTools.ClusterCount - 1
                    ' The 1-based cluster number is placed between two fixed strings to build one
                    ' query per cluster; its rows give that cluster's points.
                    DataTools.CurrentCommand = StringTable.GetString(-1928104718) & _currentIndex + 1 & StringTable.GetString(-1927816488)
                    Dim p3 As System.Data.DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
                    Dim rowCount As Integer = p3.Rows.Count
                    .PeString.SubsetLabels(_currentIndex) = StringTable.GetString(-1928104841) & Str(_currentIndex + 1)
                    ' A cluster with fewer rows than the point count has its trailing slots set to
                    ' the origin with empty labels, so every subset has exactly ScalarResult
                    ' entries. For example, with 40 points and 25 rows, indices 25 to 39 are
                    ' zeroed.
                    If rowCount < DataTools.ScalarResult Then
                        For h = rowCount To DataTools.ScalarResult - 1
                            .PeData.X(_currentIndex, h) = 0 : .PeData.Y(_currentIndex, h) = 0 : .PeData.Z(_currentIndex, h) = 0
                            NN = String.Empty
                            .PeString.DataPointLabels(_currentIndex, h) = NN
                        Next
                    End If
                    For k = 0 To rowCount - 1
                        ' Z takes the low-level column and Y the next one, matching the axis
                        ' ranges scanned above. Labels are the upper-cased word from column 0.
                        .PeData.X(_currentIndex, k) = p3.Rows(k).Item(a8) : .PeData.Z(_currentIndex, k) = p3.Rows(k).Item(a10)
                        .PeData.Y(_currentIndex, k) = p3.Rows(k).Item(a11)
                        NN = UCase(p3.Rows(k).Item(0).ToString())

                        .PeString.DataPointLabels(_currentIndex, k) = NN

                    Next k
                    p3.Dispose()
                Next

            Catch ex As Exception
                ' Any failure shows its message and stops filling the remaining clusters, but
                ' chart configuration below still runs.
                MessageBox.Show(ex.Message)
            End Try

            ' point types

            Dim p6(5) As Short
            Me.PesgoViewer.PeFunction.Reinitialize() : Me.PesgoViewer.PeFunction.ReinitializeResetImage()
            p6(1) = PointType.DotSolid
            p6(2) = PointType.SquareSolid
            p6(3) = PointType.DiamondSolid
            p6(4) = PointType.UpTriangleSolid
            p6(5) = PointType.DownTriangleSolid
            ' n cycles 1 to 5 and is reset after reaching 5. Clusters 0 to 4 get dot, square,
            ' diamond, up- and down-triangle, and cluster 5 starts again at dot; p6(0) is never
            ' used.
            n = 0 : k = 0
            k2 = DataTools.ClusterCount - 1
            For _currentIndex = 0 To DataTools.ClusterCount - 1
                n = n + 1
                ' After the call, the three Short variables become the red, green and blue parts
                ' of the subset colour, always fully opaque.
                Call ChartConfigurator.GenerateUniqueRandomValues(k2, colorI, colorW, colorA)
                .PeColor.SubsetColors(_currentIndex) = Color.FromArgb(255, colorI, colorW, colorA)
                .PeLegend.SubsetPointTypes(_currentIndex) = p6(n)
                If n = 5 Then n = 0
            Next
            .PeUserInterface.Menu.AnnotationControl = True
            ' i starts at 0 as an uninitialised local, so annotations fill indices 1 to 7. Pairs
            ' 1–2, 3–4 and 5–6 sit at the padded min and max of Z, X and Y, with the other two
            ' coordinates at 0.
            i = i + 1
            .PeAnnotation.Graph.X(i) = 0 : .PeAnnotation.Graph.Y(i) = 0 : .PeAnnotation.Graph.Z(i) = z11 - 0.25
            .PeAnnotation.Graph.Type(i) = 43 : .PeAnnotation.Graph.Color(i) = Color.FromArgb(200, 144, 144, 144)
            .PeAnnotation.Graph.Text(i) = String.Empty : .PeAnnotation.Show = True
            i = i + 1
            .PeAnnotation.Graph.X(i) = 0 : .PeAnnotation.Graph.Y(i) = 0 : .PeAnnotation.Graph.Z(i) = z10 + 0.25
            .PeAnnotation.Graph.Type(i) = 45 : .PeAnnotation.Graph.Color(i) = Color.FromArgb(200, 144, 144, 144)
            .PeFont.GraphAnnotationTextSize = 90


            .PeAnnotation.Show = True
            i = i + 1
            .PeAnnotation.Graph.X(i) = x11 - 0.25 : .PeAnnotation.Graph.Y(i) = 0 : .PeAnnotation.Graph.Z(i) = 0
            .PeAnnotation.Graph.Type(i) = 43 : .PeAnnotation.Graph.Color(i) = Color.FromArgb(200, 144, 144, 144)
            .PeAnnotation.Graph.Text(i) = String.Empty
            .PeAnnotation.Show = True

            i = i + 1
            .PeAnnotation.Graph.X(i) = x10 + 0.25 : .PeAnnotation.Graph.Y(i) = 0 : .PeAnnotation.Graph.Z(i) = 0
            .PeAnnotation.Graph.Type(i) = 45 : .PeAnnotation.Graph.Color(i) = Color.FromArgb(200, 144, 144, 144)
            .PeAnnotation.Show = True
            i = i + 1
            .PeAnnotation.Graph.X(i) = 0 : .PeAnnotation.Graph.Y(i) = yy11 - 0.25 : .PeAnnotation.Graph.Z(i) = 0
            .PeAnnotation.Graph.Type(i) = 43 : .PeAnnotation.Graph.Color(i) = Color.FromArgb(200, 144, 144, 144)
            .PeAnnotation.Graph.Text(i) = String.Empty

            .PeAnnotation.Show = True
            i = i + 1
            .PeAnnotation.Graph.X(i) = 0 : .PeAnnotation.Graph.Y(i) = yy10 + 0.25 : .PeAnnotation.Graph.Z(i) = 0
            ' This last axis marker is opaque blue, unlike the translucent grey of the others.
            .PeAnnotation.Graph.Type(i) = 45 : .PeAnnotation.Graph.Color(i) = Color.FromArgb(255, 30, 144, 255)

            .PeAnnotation.Show = True
            i = i + 1
            ' Annotation 7 sets only a type and empty text, with no coordinates.
            .PeAnnotation.Graph.Type(i) = 38 : .PeAnnotation.Graph.Text(i) = String.Empty
            .PeAnnotation.Show = True

            .PeColor.QuickStyle = CType(4, QuickStyle)
            .PeString.XAxisLabel = StringTable.GetString(-1928051071)
            .PeString.YAxisLabel = StringTable.GetString(-1928104954)
            .PeString.ZAxisLabel = StringTable.GetString(-1928051050)


            .PeFont.FontSize = FontSize.Large
            .PeUserInterface.Menu.DataPrecision = MenuControl.Hide
            .PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
            .PeUserInterface.Dialog.PlotCustomization = False
            .PeUserInterface.Menu.ShowLegend = MenuControl.Hide

            .PeUserInterface.HotSpot.Data = True

            .PeColor.YBackColor = Color.FromArgb(255, 255, 255, 255)
            .PeColor.XZBackColor = Color.FromArgb(255, 220, 220, 220)
            .PeAnnotation.Graph.OnSurfaces = True


            .PeUserInterface.Menu.AnnotationControl = True


            .PeColor.BitmapGradientMode = True
            .PeLegend.SubsetsToLegend(0) = 0
            ' This overwrites the label that the subset loop gave cluster 0.
            .PeString.SubsetLabels(0) = StringTable.GetString(-1928104949)
            .PeLegend.Show = True
            .PePlot.Option.AllowDataLabels = AllowDataLabels.DataPointLabels
            .PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
            .PeFont.MainTitle.Bold = False
            .PeFont.SubTitle.Font = StringTable.GetString(-1927846798)

            .PeUserInterface.Scrollbar.ViewingHeight = 15
            .PeUserInterface.Scrollbar.DegreeOfRotation = 220

            .PePlot.Method = CType(0, ThreeDGraphPlottingMethod)
            .PeFont.FontSize = FontSize.Medium
            .PeFont.Fixed = True
            .PeLegend.Location = CType(2, LegendLocation)

            ' This later assignment leaves the legend hidden, despite Show = True above.
            .PeLegend.Show = False

            .PeConfigure.PrepareImages = True
            .PeUserInterface.Allow.FocalRect = False
            .PeConfigure.CacheBmp = True


            .PeUserInterface.RotationDetail = CType(2, RotationDetail)
            .PeUserInterface.RotationSpeed = 50
            .PeUserInterface.RotationIncrement = CType(4, RotationIncrement)
            .PeUserInterface.AutoRotation = False

            .PeConfigure.ImageAdjustLeft = 100
            .PeConfigure.ImageAdjustRight = 100
            .PeConfigure.ImageAdjustBottom = 100

            .PeString.TextShadows = CType(0, TextShadows)
            .PeFont.MainTitle.Bold = True : .PeFont.SubTitle.Bold = True : .PeFont.Label.Bold = True
            ' A high DPI is set for the control's image rendering and export.
            .PeSpecial.DpiX = 600
            .PeSpecial.DpiY = 600
            HS3 = StringTable.GetString(-1928104936) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)
            .PeUserInterface.Menu.CustomMenuText(0) = HS3

            .PeConfigure.RenderEngine = CType(1, RenderEngine)
            .PeConfigure.AntiAliasText = True


            .PeColor.QuickStyle = CType(4, QuickStyle)
            .PeColor.YBackColor = Color.FromArgb(255, 255, 255, 255)
            .PeColor.XZBackColor = Color.FromArgb(255, 220, 220, 220)

            .PeUserInterface.Dialog.ExportTypeDef = CType(2, ExportTypeDef)


            .PeString.MainTitle = UCase(DataTools.Messages(1624))
            .PeFont.MainTitle.Font = StringTable.GetString(-1927844875)
            ' MainTitle.Bold is assigned several times in this block; this False is the value left
            ' in effect.
            .PeFont.MainTitle.Bold = False
            ' The subtitle lists the top level, the low level and low + 1, the three factors on
            ' the axes. Str adds a leading space to positive numbers, so top 1 and low 2 insert "
            ' 1", " 2" and " 3".
            .PeString.SubTitle = StringTable.GetString(-1927848409) + Str(Val(Trim(Me.TopLevelComboBox.Text))) + StringTable.GetString(-1927848393) + Str(Val(Trim(Me.LowLevelComboBox.Text))) + StringTable.GetString(-1927858805) + Str(Val(Me.LowLevelComboBox.Text) + 1)

            ' This replaces the plotting method set to 0 earlier; 2 is the value the chart keeps.
            .PePlot.Method = CType(2, ThreeDGraphPlottingMethod)

        End With


        tableName = StringTable.GetString(-1927879342) : DataTools.DropTable(tableName)


        ' The per-word highest-cluster table saved earlier is dropped here once the chart data has
        ' been read.
        tableName = StringTable.GetString(-1928032387) : DataTools.DropTable(tableName)

        Me.PesgoViewer.PeFunction.Reinitialize()
        Me.PesgoViewer.PeFunction.ReinitializeResetImage()

        ' dà una rotazione automatica
        Me.Pe3doViewer.PeUserInterface.AutoRotation = True
        Me.Pe3doViewer.Visible = True
        Me.Pe3doViewer.Refresh()
        ' The chart is made visible and refreshed before the maximize dialog opens, so the dialog
        ' shows the finished, rotating plot.
        Me.Pe3doViewer.PeFunction.Dialog.Maximize()

    End Sub
End Class
