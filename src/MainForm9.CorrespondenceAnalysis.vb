' Builds the correspondence-analysis scatter chart in three stages. First it reshapes working
' tables through DataTools, copying a four-column word table under a new name and dropping the
' temporary tables it has used. Next it loads word coordinates and percentages from
' word_word_hgr_lev_1 into 1-based arrays and hands them to ChartConfigurator.ConfigureGraph.
' Finally it overlays one annotation per word on ScatterChart and may add two-point pair
' annotations, menus, a title and axis padding. DataTools flags (drl, drm, dtc, dsx, dqw,
' LanguageCodes) pick the branches, and the form fields _pointLabels, AnnotationTexts, PointCount
' and AnnotationIndex are written for use elsewhere.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Class MainForm9
    Inherits Form

#Region "Correspondence Analysis Preparation"
    ''' <summary>
    ''' Rebuilds the whole chart on each call: the annotation loops write slots 0 to wordCount-1
    ''' (plus pair slots after them), so everything shown depends on the rows read during this call.
    ''' </summary>
    Public Sub InitializeGraph()

        Dim titlePart As Object = Nothing
        ' Label colours for the "2-1" mode. Zero coordinates are replaced by 0.001 further down,
        ' so every point falls strictly into one quadrant and one of the four colour cases always
        ' assigns these before they are used.
        Dim red As Short
        Dim green As Short
        Dim blue As Short
        ' Row count of word_word_hgr_lev_1. If that query throws before the count is taken, it
        ' stays 0 and every later per-word loop runs zero times.
        Dim wordCount As Integer

        IsLoaded = False

        ' When drl is not 1, code 7 is forced to "0-0". The quadrant-coloured "2-1" label mode
        ' further down can therefore only be reached when drl = 1.
        If Not DataTools.drl = 1 Then
            DataTools.LanguageCodes(7) = "0-0"
        End If

        ' Records whether doc_cod_dw_equ exists on entry; this alone chooses between the two
        ' table-preparation branches below.
        Dim existingTable As Byte = 0
        If DataTools.TableExists("doc_cod_dw_equ") = True Then
            existingTable = 1
        End If

        ' Branch taken when doc_cod_dw_equ is absent: the word/coordinate source table is rebuilt
        ' as word_word_tp_dat_.
        If existingTable = 0 Then
            Dim secondColumn As String
            ' Column names for the copy. With drl = 1 the fixed bracketed names are used.
            ' Otherwise each name is "C" plus the numeric value of the box text, so " 3" gives C3,
            ' "2x" gives C2 and non-numeric text gives C0.
            If DataTools.drl = 1 Then
                DataTools.dpg = "[CA-A]"
                secondColumn = "[CA-B]"
            Else
                DataTools.dpg = "C" & Val(Trim(FirstClusterBox.Text))
                secondColumn = "C" & Val(Trim(SecondClusterBox.Text))
            End If


            ' The target table is removed first so that the SaveTable call below writes a fresh
            ' table rather than meeting an existing one.
            DataTools.DropTable("word_word_tp_dat_")
            Dim equivalenceFlag As Byte = 0
            If DataTools.TableExists("doc_cod_dw_equ") = True Then
                equivalenceFlag = 1
            End If
            ' The flag is checked again after the DropTable call rather than reusing the result from the
            ' outer test.
            If Not (equivalenceFlag = 1) Then
                ' Columns added by name alone have the String data type, so every copied value,
                ' including ids and coordinates, is stored as text.
                Dim exportTable As New DataTable
                exportTable.Columns.Add("id")
                exportTable.Columns.Add("word")
                exportTable.Columns.Add("[CA-A]")
                exportTable.Columns.Add("[CA-B]")

                ' With drl = 1 every column is selected, but the copy loop reads positions 0 to 3
                ' only. The source must therefore hold id, word and the two analysis columns
                ' first, in that order.
                If DataTools.drl = 1 Then
                    DataTools.CurrentCommand = "select * from word_age_rip_dat_ti_tab_"
                Else
                    ' Example with boxes 3 and 5: "select id,word,C3,C5 from
                    ' word_age_rip_dat_ti_tab_".
                    DataTools.CurrentCommand = "select id,word," & DataTools.dpg & "," & secondColumn & " from word_age_rip_dat_ti_tab_"
                End If


                Dim sourceTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                ' Copies by position and writes into the fixed names [CA-A] and [CA-B], so the
                ' saved table has the same column names whichever source columns were chosen.
                For _rowIndex = 0 To sourceTable.Rows.Count - 1
                    Dim newRow As DataRow = exportTable.NewRow
                    newRow("id") = sourceTable.Rows(_rowIndex)(0)
                    newRow("word") = sourceTable.Rows(_rowIndex)(1)
                    newRow("[CA-A]") = sourceTable.Rows(_rowIndex)(2)
                    newRow("[CA-B]") = sourceTable.Rows(_rowIndex)(3)

                    exportTable.Rows.Add(newRow)
                Next
                ' The source is dropped only after GetDataTable has read it into sourceTable.
                ' Between this drop and the save, the rows exist only in exportTable in memory.
                DataTools.CurrentCommand = "drop table word_age_rip_dat_ti_tab_"
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.SaveTable(exportTable, "word_word_tp_dat_")


                equivalenceFlag = 0
                If DataTools.TableExists("doc_cod_dw_equ") = True Then
                    equivalenceFlag = 1
                End If

                If equivalenceFlag = 1 Then
                    DataTools.CurrentCommand = "select * from word_word_dw_equ_apl"
                    Dim equivalenceRows As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                    If equivalenceRows.Rows.Count >= 1 Then

                        For _rowIndex = 0 To equivalenceRows.Rows.Count - 1

                            ' Takes the first column of each equivalence row, upper-cased.
                            Dim replacement As String = UCase(equivalenceRows.Rows(_rowIndex)(0))
                            ' Single quotes are doubled so the value stays inside the SQL string
                            ' literal, e.g. D'ACCORD becomes 'D''ACCORD'.
                            DataTools.CurrentCommand = "update word_word_tp_dat_ set word ='" & UCase(replacement).Replace("'", "''") & "' where id = "
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)


                        Next
                    End If
                End If

                ' Once applied, the equivalence tables are removed, so the next call finds
                ' doc_cod_dw_equ absent and takes this outer branch again.
                DataTools.DropTable("doc_cod_dw_equ")
                DataTools.CurrentCommand = "drop table word_word_dw_equ_apl"
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

            Else
                ' Reached when doc_cod_dw_equ is present at the inner check; only the import table
                ' is dropped, and no copy is made.
                DataTools.CurrentCommand = "drop table word_rip_dat_for_import_A"
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If
        Else
            ' Branch taken when doc_cod_dw_equ existed on entry. The existence test is repeated,
            ' and the drops below run only if it still exists.
            Dim equivalenceFlag As Byte = 0
            If DataTools.TableExists("doc_cod_dw_equ") = True Then
                equivalenceFlag = 1
            End If


            If equivalenceFlag = 1 Then
                DataTools.DropTable("word_word_tp_dat_")
                DataTools.CurrentCommand = "drop table word_rip_dat_for_import_A"
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                If DataTools.TableExists("") Then
                    DataTools.DropTable("")
                    DataTools.CurrentCommand = ""
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    ' Any exception inside this block is shown in a message box, and the method
                    ' then goes on to build the chart.
                    Try
                        DataTools.CurrentCommand = ""
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        Dim codeTable As New DataTable
                        codeTable.Columns.Add("")
                        codeTable.Columns.Add("")
                        DataTools.CurrentCommand = ""
                        Dim codeRows As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                        For _rowIndex = 0 To codeRows.Rows.Count - 1
                            Dim codeRow As DataRow = codeTable.NewRow
                            codeRow("") = codeRows.Rows(_rowIndex)(0)
                            codeRow("") = _rowIndex + 1
                            codeTable.Rows.Add(codeRow)
                        Next
                        DataTools.SaveTable(codeTable, "")

                        DataTools.CurrentCommand = ""
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = ""
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = ""
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.DropTable("")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If

            End If
        End If

        ' The coordinate, label and percentage arrays are 1-based. Slot 0 is unused and words fill
        ' 1 to 300; the arrays are enlarged below when more rows are loaded.
        Dim word_age_word1(300) As Double
        Dim word_age_word2(300) As Double

        ' labels holds the upper-cased words and prc holds each word's column-4 value times 100,
        ' both indexed from 1 like the coordinate arrays.
        Dim labels(300) As String
        Dim prc(300) As Double

        Dim textRed As Short
        Dim textGreen As Short
        Dim textBlue As Short
        Dim cnt As Integer

        ' Clears slots 1 to 300 of the form's label array. _pointLabels must therefore already
        ' have at least 301 elements, or this loop throws.
        For _rowIndex = 1 To 300
            _pointLabels(_rowIndex) = String.Empty
        Next

        cnt = 0
        Try

            ' The first selected column differs by drm (code or id), but only positions 1 to 4 are
            ' read below. Ordering by w_c1 means label 1 is the word with the smallest first
            ' coordinate.
            If DataTools.drm = 0 Then
                DataTools.CurrentCommand = "select code,word,w_c1,w_c2,prc from word_word_hgr_lev_1 order by w_c1"
            Else
                DataTools.CurrentCommand = "select id,word,w_c1,w_c2,prc from word_word_hgr_lev_1 order by w_c1"
            End If
            Dim wordTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            wordCount = wordTable.Rows.Count
            ' The arrays are reallocated empty with upper bound wordCount, so slots 1..wordCount
            ' exist. For example, 450 rows give bounds 0..450. _pointLabels keeps its contents and
            ' grows only when it is too short.
            If wordCount > 300 Then
                ReDim word_age_word1(wordCount)
                ReDim word_age_word2(wordCount)
                ReDim labels(wordCount)
                ReDim prc(wordCount)
                If _pointLabels.Length <= wordCount Then ReDim Preserve _pointLabels(wordCount)
            End If
            ' Publishes the word count through DataTools.dqj.
            DataTools.dqj = wordCount
            ' Scans column 4 for its largest value, starting below any realistic figure so that
            ' the first row always replaces the start value.
            Dim tot_wo As Single = -999999
            For _rowIndex = 0 To wordCount - 1
                If wordTable.Rows(_rowIndex)(4) > tot_wo Then tot_wo = wordTable.Rows(_rowIndex)(4)
            Next

            For _rowIndex = 1 To wordCount

                labels(_rowIndex) = UCase(wordTable.Rows(_rowIndex - 1)(1))
                _pointLabels(_rowIndex) = labels(_rowIndex)

                word_age_word1(_rowIndex) = CDbl(wordTable.Rows(_rowIndex - 1)(2))
                word_age_word2(_rowIndex) = CDbl(wordTable.Rows(_rowIndex - 1)(3))

                ' An exact zero would fail both the > 0 and < 0 tests used for colours and
                ' prefixes, so it is nudged to 0.001. For example, (0, -0.4) is drawn as a
                ' lower-right point with the "<" prefix.
                If word_age_word1(_rowIndex) = 0 Then word_age_word1(_rowIndex) = 0.001
                If word_age_word2(_rowIndex) = 0 Then word_age_word2(_rowIndex) = 0.001


                ' Column 4 is scaled to a percentage, e.g. 0.125 becomes 12.5. These values drive
                ' the label sizes in "2-1" mode.
                prc(_rowIndex) = (wordTable.Rows(_rowIndex - 1)(4) * 100)

                textRed = 0
                textGreen = 0
                textBlue = 0


            Next
        Catch ex As Exception
            ' After an error part-way through, wordCount still counts every row. Slots from the
            ' failing row onward keep their defaults (zero coordinates, Nothing labels), and the
            ' later loops still visit them.
            MessageBox.Show(ex.Message)
        End Try

        ' Passed unchanged to ConfigureGraph as its mode argument.
        Dim chartMode As Short = 1
        PointCount = wordCount

        ' _statusText becomes "1" when the ViewBox selection matches message 21 trimmed and
        ' upper-cased, and "0" otherwise. ConfigureGraph receives it as a string.
        If ViewBox.Text = Trim(UCase(DataTools.Messages(21))) Then
            _statusText = "1"
        Else
            _statusText = "0"
        End If

        ' The reset calls come before PrepareChart and ConfigureGraph, so the settings applied
        ' next start from a cleared control and nothing from an earlier call carries over.
        ScatterChart.PeFunction.Reinitialize()
        ScatterChart.PeFunction.ReinitializeResetImage()
        ScatterChart.PeFunction.Reset()
        ScatterChart.PeUserInterface.Dialog.Modal = False
        DataTools.PrepareChart(ScatterChart)

        ' Receives the 1-based arrays together with PointCount (= wordCount). Everything after
        ' this call adjusts or overlays what ConfigureGraph sets up.
        ChartConfigurator.ConfigureGraph(ScatterChart, labels, word_age_word1, word_age_word2, prc, PointCount, chartMode, _statusText)

        ScatterChart.PeColor.QuickStyle = QuickStyle.LightNoBorder

        ' Finds the range of the percentages for label scaling in "2-1" mode. With no words the
        ' start values remain and max < min, but the scaling loop then has nothing to visit.
        Dim max As Single = -9999
        Dim min As Single = 9999

        For _rowIndex = 1 To wordCount
            If prc(_rowIndex) > max Then max = prc(_rowIndex)
            If prc(_rowIndex) < min Then min = prc(_rowIndex)
        Next

        ' Rnd with a negative argument followed by Randomize with a fixed seed makes any later Rnd
        ' sequence repeat identically on each run.
        Rnd(-1)
        Randomize(0)

        ' Sized 0..wordCount and filled from index 1 by the label loops, mirroring labels.
        ReDim AnnotationTexts(wordCount)

        ' Cluster colouring is considered only when dtc = 3; in every other case this stays False
        ' and the per-quadrant paths are used.
        Dim useClusterColors As Boolean = False
        If DataTools.dtc = 3 Then


            ' The cluster-distance step needs drl = 1, drm = 1 and a code 7 other than "2-1".
            If DataTools.drl = 1 And DataTools.drm = 1 And Not DataTools.LanguageCodes(7) = "2-1" Then


                DataTools.CurrentCommand = "select * from word_hie_dis_cla_for_cor_ana"
                DataTools.ScalarResult = 0
                ' The scalar result is taken as the cluster count. Fewer than 20 clusters switch
                ' cluster colouring off, so only larger groupings go on to the distance step.
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

                Dim clusterCount As Integer = CInt(DataTools.ScalarResult)
                If clusterCount < 20 Then
                    useClusterColors = False
                Else
                    useClusterColors = True
                End If


                If useClusterColors = True Then

                    ' All matrices and vectors are used from index 1, so they are sized with
                    ' clusterCount as the upper bound.
                    Dim dis_mat(clusterCount, clusterCount) As Double
                    Dim n As Integer
                    n = clusterCount
                    Dim labs(n) As String
                    Dim grp(n) As Integer
                    Dim sij(n, n) As Long


                    ' CurrentCommand still holds the word_hie_dis_cla_for_cor_ana query set above,
                    ' so this reads that whole table as the raw distance rows.
                    Dim distanceRows As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                    For _rowIndex = 0 To distanceRows.Rows.Count - 1
                        ' Reads columns 1 to Count-2, skipping the first and last columns, and
                        ' skips the diagonal, which stays 0. Data row r goes to matrix row r+1,
                        ' e.g. row 0, column 3 fills sij(1,3).
                        For _columnIndex = 1 To distanceRows.Columns.Count - 2
                            If Not _rowIndex + 1 = _columnIndex Then
                                sij(_rowIndex + 1, _columnIndex) = CLng(distanceRows.Rows(_rowIndex)(_columnIndex))
                            End If
                        Next
                    Next

                    DataTools.CurrentCommand = "select * from word_age_rip_dat_gro_cla_"
                    Dim groupRows As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)


                    For _rowIndex = 0 To groupRows.Rows.Count - 1
                        ' Column 1 of each group row becomes that cluster's size, again shifted to
                        ' 1-based.
                        grp(_rowIndex + 1) = CInt(groupRows.Rows(_rowIndex)(1))
                    Next


                    ' Reallocated so the matrix starts all zero before the lower triangle is
                    ' filled.
                    dis_mat = New Double(clusterCount, clusterCount) {}

                    For _rowIndex = 2 To n
                        For _columnIndex = 1 To _rowIndex - 1

                            ' Because j < i always holds here, only the else branch runs. It
                            ' normalises by the square roots of both group sizes and stores the
                            ' result one row up. For example, sij(3,1) = 6 with sizes 4 and 9
                            ' gives 6 / (2 * 3) = 1 at dis_mat(2,1).
                            If _rowIndex = _columnIndex Then dis_mat(_rowIndex - 1, _columnIndex) = 0 Else dis_mat(_rowIndex - 1, _columnIndex) = sij(_rowIndex, _columnIndex) / ((Math.Sqrt(grp(_rowIndex))) * (Math.Sqrt(grp(_columnIndex))))

                        Next
                    Next


                    ' The number of distinct pairs, n(n-1)/2, is the length of the packed vector.
                    Dim nnn As Single = (clusterCount * (clusterCount - 1)) / 2
                    Dim y1 As Single = 0
                    Dim y2 As Single = 1

                    Dim vect(CInt(nnn)) As Double

                    ' Packs 1 - dis_mat column by column: column j contributes rows j to n-1, and
                    ' y2 walks vect from 1. With n = 4 that is 3 + 2 + 1 = 6 entries, filling
                    ' vect(1..6) exactly.
                    For _columnIndex = 1 To (clusterCount - 1)
                        y1 = y1 + 1
                        For _rowIndex = CInt(y1) To (clusterCount - 1)
                            vect(CInt(y2)) = 1 - dis_mat(_rowIndex, _columnIndex)
                            y2 = y2 + 1
                            If _rowIndex = clusterCount Then Exit For
                        Next
                        If _columnIndex = clusterCount Then Exit For
                    Next

                    ' These settings are written before ClusterDistances is called, which reads
                    ' the packed vector.
                    Dim arg As Integer = 11
                    DataTools.OptionValues(15) = 2
                    DataTools.dss = True
                    'usa cluster

                    Analysis.ClusterDistances(clusterCount, clusterCount, arg, vect)


                    ' Error code 77 after the call turns cluster colouring off; any other code
                    ' leaves it on.
                    If DataTools.ErrorCode = 77 Then
                        useClusterColors = False
                    Else
                        useClusterColors = True
                    End If
                End If

            End If

            If useClusterColors Then
                DataTools.DropTable("drop table word_hie_dis_cla_for_bp_plo")
                DataTools.CurrentCommand = ""
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                Dim colorTable As New DataTable
                colorTable.Columns.Add("")
                colorTable.Columns.Add("")
                colorTable.Columns.Add("")
                colorTable.Columns.Add("")

                ' A twelve-entry RGB palette, indexed 1 to 12. Each entry is written below as one
                ' row holding its index followed by its red, green and blue values.
                Dim reds(12) As Short
                Dim greens(12) As Short
                Dim blues(12) As Short

                reds(1) = 255
                greens(1) = 0
                blues(1) = 0
                reds(2) = 255
                greens(2) = 127
                blues(2) = 80
                reds(3) = 222
                greens(3) = 184
                blues(3) = 135
                reds(4) = 255
                greens(4) = 215
                blues(4) = 0
                reds(5) = 255
                greens(5) = 0
                blues(5) = 255
                reds(6) = 0
                greens(6) = 100
                blues(6) = 0
                reds(7) = 124
                greens(7) = 252
                blues(7) = 0
                reds(8) = 0
                greens(8) = 191
                blues(8) = 255
                reds(9) = 0
                greens(9) = 255
                blues(9) = 255
                reds(10) = 0
                greens(10) = 0
                blues(10) = 255
                reds(11) = 138
                greens(11) = 43
                blues(11) = 226
                reds(12) = 238
                greens(12) = 130
                blues(12) = 238

                For _rowIndex = 1 To 12
                    Dim colorRow As DataRow = colorTable.NewRow
                    colorRow("") = _rowIndex
                    colorRow("") = reds(_rowIndex)
                    colorRow("") = greens(_rowIndex)
                    colorRow("") = blues(_rowIndex)
                    colorTable.Rows.Add(colorRow)
                Next
                DataTools.SaveTable(colorTable, "drop table word_hie_dis_cla_for_bp_plo")
            End If
        End If
        'usa graphics 



        Dim tableExists As Boolean = False

        If DataTools.TableExists("") Then
            tableExists = True
        End If

        ' This cluster-coloured path needs useClusterColors, which can only be True when dtc = 3,
        ' and is also skipped in "2-1" mode.
        If useClusterColors = True And tableExists = True And Not DataTools.LanguageCodes(7) = "2-1" Then
            If Not DataTools.TableExists("doc_cod_dw_equ") Then
                ' Which stored table supplies the per-point colours depends on whether
                ' doc_cod_dw_equ exists at this moment.
                DataTools.CurrentCommand = "select * from word_hie_dis_cla_for_cor_ana a"
            Else
                DataTools.DropTable("")
                DataTools.CurrentCommand = "select * from word_hie_dis_cla_for_bp_plo a"
            End If

            Dim colorRows As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

            ' Iterates over the colour rows rather than the words, so the colour table must not
            ' have more rows than the word arrays hold. Columns 2 to 4 give red, green and blue at
            ' alpha 200.
            For _rowIndex = 1 To colorRows.Rows.Count
                ScatterChart.PeAnnotation.Graph.X(_rowIndex - 1) = word_age_word1(_rowIndex)
                ScatterChart.PeAnnotation.Graph.Y(_rowIndex - 1) = word_age_word2(_rowIndex)
                ScatterChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
                If word_age_word1(_rowIndex) > 0 And word_age_word2(_rowIndex) > 0 Then
                    ScatterChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, CInt(colorRows.Rows(_rowIndex - 1)(2)), CInt(colorRows.Rows(_rowIndex - 1)(3)), CInt(colorRows.Rows(_rowIndex - 1)(4)))
                    ' The prefix depends only on the sign of the second coordinate: "[" above the
                    ' horizontal axis and "<" below it. All four quadrants take the same stored
                    ' colour.
                    ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "[" & labels(_rowIndex)
                End If
                If word_age_word1(_rowIndex) > 0 And word_age_word2(_rowIndex) < 0 Then
                    ScatterChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, CInt(colorRows.Rows(_rowIndex - 1)(2)), CInt(colorRows.Rows(_rowIndex - 1)(3)), CInt(colorRows.Rows(_rowIndex - 1)(4)))
                    ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "<" & labels(_rowIndex)
                End If
                If word_age_word1(_rowIndex) < 0 And word_age_word2(_rowIndex) > 0 Then
                    ScatterChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, CInt(colorRows.Rows(_rowIndex - 1)(2)), CInt(colorRows.Rows(_rowIndex - 1)(3)), CInt(colorRows.Rows(_rowIndex - 1)(4)))
                    ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "[" & labels(_rowIndex)
                End If
                If word_age_word1(_rowIndex) < 0 And word_age_word2(_rowIndex) < 0 Then
                    ScatterChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, CInt(colorRows.Rows(_rowIndex - 1)(2)), CInt(colorRows.Rows(_rowIndex - 1)(3)), CInt(colorRows.Rows(_rowIndex - 1)(4)))
                    ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "<" & labels(_rowIndex)
                End If

            Next
            ' The colour table is removed after use, so the next call must rebuild it.
            DataTools.CurrentCommand = "drop table word_hie_dis_cla_for_bp_plo"
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable("drop table word_hie_dis_cla_for_bp_plo")
        Else
            ' Per-word annotations when the cluster-coloured path is not used; annotation slot k-1
            ' holds word k.
            For _rowIndex = 1 To wordCount


                ' The "2-1" mode colours the label text by quadrant, hides the marker by painting
                ' it white, and sizes each label by its percentage.
                If DataTools.LanguageCodes(7) = "2-1" Then

                    ScatterChart.PeAnnotation.Graph.X(_rowIndex - 1) = word_age_word1(_rowIndex)
                    ScatterChart.PeAnnotation.Graph.Y(_rowIndex - 1) = word_age_word2(_rowIndex)

                    ' Linear scaling from 1.2 (lowest percentage) to 5.0 (highest). With
                    ' percentages from 2 to 12, a word at 7 gets 0.5 * 3.8 + 1.2 = 3.1. If every
                    ' value is equal, all labels get 1.2.
                    Dim labelSize As Single = If(max > min, (prc(_rowIndex) - min) / (max - min), 0) * 3.8 + 1.2

                    ScatterChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
                    ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = labels(_rowIndex).ToUpper
                    ScatterChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = CType(2, AnnotationInFront)
                    ScatterChart.PeAnnotation.Graph.FontSize(_rowIndex - 1) = labelSize
                    ScatterChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = True

                    ScatterChart.PeAnnotation.Show = True


                    If word_age_word1(_rowIndex) > 0 And word_age_word2(_rowIndex) > 0 Then
                        red = 255
                        green = 0
                        blue = 0
                    End If

                    If word_age_word1(_rowIndex) > 0 And word_age_word2(_rowIndex) < 0 Then
                        red = 65
                        green = 105
                        blue = 225
                    End If

                    If word_age_word1(_rowIndex) < 0 And word_age_word2(_rowIndex) > 0 Then
                        red = 0
                        green = 102
                        blue = 0
                    End If

                    If word_age_word1(_rowIndex) < 0 And word_age_word2(_rowIndex) < 0 Then
                        red = 204
                        green = 102
                        blue = 0
                    End If

                    ScatterChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, red, green, blue)
                    ScatterChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(255, 255, 255, 255)


                    ' This later assignment overrides the Bold = True set above, so "2-1" labels
                    ' end up non-bold in Arial.
                    ScatterChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = False
                    ScatterChart.PeAnnotation.Graph.Font(_rowIndex - 1) = "Arial"

                Else

                    ScatterChart.PeAnnotation.Graph.X(_rowIndex - 1) = word_age_word1(_rowIndex)
                    ScatterChart.PeAnnotation.Graph.Y(_rowIndex - 1) = word_age_word2(_rowIndex)

                    ScatterChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37


                    ' With dtc = 1 every marker is grey; otherwise the marker colour follows the
                    ' quadrant. In both cases the text prefix follows the sign of the second
                    ' coordinate.
                    If DataTools.dtc = 1 Then
                        ScatterChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 169, 169, 169)

                        ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "[" & labels(_rowIndex)
                    Else

                        If word_age_word1(_rowIndex) > 0 And word_age_word2(_rowIndex) > 0 Then
                            ScatterChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 0, 0)
                            ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "[" & labels(_rowIndex)
                        End If

                        If word_age_word1(_rowIndex) > 0 And word_age_word2(_rowIndex) < 0 Then
                            ScatterChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 65, 105, 225)
                            ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "<" & labels(_rowIndex)
                        End If

                        If word_age_word1(_rowIndex) < 0 And word_age_word2(_rowIndex) > 0 Then
                            ScatterChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 124, 252, 0)
                            ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "[" & labels(_rowIndex)
                        End If

                        If word_age_word1(_rowIndex) < 0 And word_age_word2(_rowIndex) < 0 Then
                            ScatterChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 165, 0)
                            ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "<" & labels(_rowIndex)
                        End If
                    End If


                    textRed = 0
                    textGreen = 0
                    textBlue = 0

                    ' Label text is black in this mode; only the markers carry colour.
                    ScatterChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, textRed, textGreen, textBlue)


                    ScatterChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = CType(2, AnnotationInFront)

                    ScatterChart.PeFont.GraphAnnotationTextSize = 1
                    ScatterChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = True

                    ' Keeps the bare label, without the prefix, in the form's array for later use.
                    AnnotationTexts(_rowIndex) = labels(_rowIndex)

                End If
            Next
        End If


        ' Pair annotations are added only when dsx is set and drl = 1.
        If DataTools.dsx = True And DataTools.drl = 1 Then

            If DataTools.TableExists("") Then

                Dim dimLimit As Integer = wordCount
                ' Only rows whose dim is below the word count are taken, e.g. "where dim < 50" for
                ' 50 words.
                DataTools.CurrentCommand = "select * from word_cor_ana_dat_for_plo where dim < " & dimLimit & ""


                Dim pairRows As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)


                ' Starts one below wordCount and increments before each use, so the first pair
                ' annotation lands at slot wordCount, right after the word annotations at
                ' 0..wordCount-1.
                AnnotationIndex = wordCount - 1


                For _rowIndex = 0 To pairRows.Rows.Count - 1
                    AnnotationIndex = AnnotationIndex + 1
                    ' Columns 0 and 1 hold 1-based word indices, used directly into the coordinate
                    ' arrays to place the start and end points of the pair.
                    ScatterChart.PeAnnotation.Graph.X(AnnotationIndex) = word_age_word1(CInt(pairRows.Rows(_rowIndex)(0)))
                    ScatterChart.PeAnnotation.Graph.Y(AnnotationIndex) = word_age_word2(CInt(pairRows.Rows(_rowIndex)(0)))


                    ' When dqw < 5, the annotation type is chosen from column 2 in bands: 0.6 and
                    ' above, 0.5-0.6, 0.4-0.5, 0.3-0.4, 0.2-0.3 and below 0.2. For example, 0.45
                    ' selects 43. Otherwise every pair uses 87.
                    If DataTools.dqw < 5 Then
                        If pairRows.Rows(_rowIndex)(2) >= 0.6 Then
                            ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 89
                        ElseIf pairRows.Rows(_rowIndex)(2) < 0.6 And pairRows.Rows(_rowIndex)(2) >= 0.5 Then
                            ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 44
                        ElseIf pairRows.Rows(_rowIndex)(2) < 0.5 And pairRows.Rows(_rowIndex)(2) >= 0.4 Then
                            ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 43
                        ElseIf pairRows.Rows(_rowIndex)(2) < 0.4 And pairRows.Rows(_rowIndex)(2) >= 0.3 Then
                            ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 87
                        ElseIf pairRows.Rows(_rowIndex)(2) < 0.3 And pairRows.Rows(_rowIndex)(2) >= 0.2 Then
                            ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 38
                        ElseIf pairRows.Rows(_rowIndex)(2) < 0.2 Then
                            ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 39
                        End If

                    Else
                        ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 87

                    End If

                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 100, 100, 100)
                    ScatterChart.PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
                    ' In-front value 1 here against 2 for the word labels, so the pair marks are
                    ' layered differently from the labels.
                    ScatterChart.PeAnnotation.Graph.InFront(AnnotationIndex) = CType(1, AnnotationInFront)

                    AnnotationIndex = AnnotationIndex + 1
                    ScatterChart.PeAnnotation.Graph.X(AnnotationIndex) = word_age_word1(CInt(pairRows.Rows(_rowIndex)(1)))
                    ScatterChart.PeAnnotation.Graph.Y(AnnotationIndex) = word_age_word2(CInt(pairRows.Rows(_rowIndex)(1)))
                    ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 45

                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 100, 100, 100)
                    ScatterChart.PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
                    ScatterChart.PeAnnotation.Graph.InFront(AnnotationIndex) = CType(1, AnnotationInFront)


                    ' A third increment per row means each pair takes slots k and k+1, and slot
                    ' k+2 is left unset. With 10 words, the first row uses 10 and 11 and the
                    ' second row uses 13 and 14.
                    AnnotationIndex = AnnotationIndex + 1

                Next
            End If
        End If

        DataTools.DropTable("drop table word_age_rip_dat_gro_cla_")

        ' White background and desk, with the annotations shown in front of the data and movable
        ' by the user.
        ScatterChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        ScatterChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        ScatterChart.PePlot.Option.GraphDataLabels = False
        ScatterChart.PeAnnotation.Show = True
        ScatterChart.PeAnnotation.InFront = True
        ScatterChart.PeUserInterface.Menu.AnnotationControl = True
        ScatterChart.PePlot.Option.GraphDataLabels = False
        ScatterChart.PeAnnotation.Graph.Moveable = True

        ' Outside "2-1" mode, this pass rewrites position, type, prefixed text and black text
        ' colour for every word, including the cluster-coloured path. It does not touch point
        ' colours.
        If Not DataTools.LanguageCodes(7) = "2-1" Then
            For _rowIndex = 1 To wordCount
                ScatterChart.PeAnnotation.Graph.X(_rowIndex - 1) = word_age_word1(_rowIndex)
                ScatterChart.PeAnnotation.Graph.Y(_rowIndex - 1) = word_age_word2(_rowIndex)
                ScatterChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37

                If word_age_word1(_rowIndex) > 0 And word_age_word2(_rowIndex) > 0 Then
                    ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "[" & labels(_rowIndex)
                End If
                If word_age_word1(_rowIndex) > 0 And word_age_word2(_rowIndex) < 0 Then
                    ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "<" & labels(_rowIndex)
                End If
                If word_age_word1(_rowIndex) < 0 And word_age_word2(_rowIndex) > 0 Then
                    ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "[" & labels(_rowIndex)
                End If
                If word_age_word1(_rowIndex) < 0 And word_age_word2(_rowIndex) < 0 Then
                    ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "<" & labels(_rowIndex)
                End If

                textRed = 0
                textGreen = 0
                textBlue = 0

                ScatterChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, textRed, textGreen, textBlue)
                ScatterChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = CType(2, AnnotationInFront)
                ScatterChart.PeFont.GraphAnnotationTextSize = 1
                ScatterChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = True

                AnnotationTexts(_rowIndex) = labels(_rowIndex)
            Next

            ' Runs once after the loop, so the per-iteration text size of 1 is replaced by 90.
            ScatterChart.PeFont.GraphAnnotationTextSize = 90
            ScatterChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 255)
            ScatterChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        End If

        ScatterChart.PeUserInterface.HotSpot.Data = False
        ScatterChart.PeFont.Label.Bold = True
        ' Runs after the blue foreground set for non-"2-1" mode, so black is the foreground that
        ' remains in every case.
        ScatterChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
        ScatterChart.PeUserInterface.HotSpot.GraphAnnotation = True

        ' An unset code 11 defaults to "2-1", which enables the bubble plotting below unless code
        ' 7 is also "2-1".
        If DataTools.LanguageCodes(11) = String.Empty Then
            DataTools.LanguageCodes(11) = "2-1"
        End If

        If DataTools.LanguageCodes(11) = "2-1" And Not DataTools.LanguageCodes(7) = "2-1" Then
            ScatterChart.PePlot.Allow.Bubble = True
            ScatterChart.PePlot.Method = CType(7, SGraphPlottingMethod)
        End If

        ' The first two custom menu captions are always built from message strings; the captions
        ' at indices 2 to 4 are added only when drl = 1.
        Dim firstMenuText As String = DataTools.Messages(1444) & "" & DataTools.Messages(953) & "" & DataTools.Messages(744)
        ScatterChart.PeUserInterface.Menu.CustomMenuText(0) = firstMenuText

        Dim secondMenuText As Object = DataTools.Messages(1445) & "" & DataTools.Messages(205) & "" & DataTools.Messages(174)
        ScatterChart.PeUserInterface.Menu.CustomMenuText(1) = CStr(secondMenuText)

        If DataTools.drl = 1 Then
            Dim thirdMenuText As Object = DataTools.Messages(1455) & "" & DataTools.Messages(953) & "" & DataTools.Messages(744)
            ScatterChart.PeUserInterface.Menu.CustomMenuText(2) = CStr(thirdMenuText)

            Dim menuTitle As String
            Dim menuPart1 As String
            Dim menuPart2 As String
            Dim menuPart3 As String
            Dim menuPart4 As String

            Select Case DataTools.LanguageIndex
                Case 1
                    menuTitle = ""
                    menuPart1 = ""
                    menuPart2 = ""
                    menuPart3 = ""
                    menuPart4 = ""
                Case 2
                    menuTitle = ""
                    menuPart1 = ""
                    menuPart2 = ""
                    menuPart3 = ""
                    menuPart4 = ""
                Case 3
                    menuTitle = ""
                    menuPart1 = ""
                    menuPart2 = ""
                    menuPart3 = ""
                    menuPart4 = ""
                Case 4
                    menuTitle = ""
                    menuPart1 = ""
                    menuPart2 = ""
                    menuPart3 = ""
                    menuPart4 = ""
                Case Else
                    menuTitle = ""
                    menuPart1 = ""
                    menuPart2 = ""
                    menuPart3 = ""
                    menuPart4 = ""
            End Select

            Dim fourthMenuText As Object = menuTitle & "" & DataTools.Messages(953) & "" & DataTools.Messages(744)
            ScatterChart.PeUserInterface.Menu.CustomMenuText(3) = CStr(fourthMenuText)

            Dim fifthMenuText As Object = menuPart1 & "" & menuPart2 & "" & menuPart3 & "" & menuPart4
            ScatterChart.PeUserInterface.Menu.CustomMenuText(4) = CStr(fifthMenuText)

            If Not DataTools.TableExists("") Then
                ScatterChart.PeUserInterface.Menu.CustomMenu(3, 0) = CType(1, CustomMenu)
                ScatterChart.PeUserInterface.Menu.CustomMenu(3, 1) = CType(1, CustomMenu)
            End If

            ' With drm = 0, the fifth custom menu entry gets state 1 at indices 0 to 2.
            If DataTools.drm = 0 Then
                ScatterChart.PeUserInterface.Menu.CustomMenu(4, 0) = CType(1, CustomMenu)
                ScatterChart.PeUserInterface.Menu.CustomMenu(4, 1) = CType(1, CustomMenu)
                ScatterChart.PeUserInterface.Menu.CustomMenu(4, 2) = CType(1, CustomMenu)
            End If
        End If

        ' This later assignment replaces the False set earlier, so data hot spots end up enabled.
        ScatterChart.PeUserInterface.HotSpot.Data = True

        ' With drl = 1 the title comes from message 701 plus dro. Otherwise it uses message 771
        ' with both trimmed cluster-box texts.
        If DataTools.drl = 1 Then
            ScatterChart.PeString.MainTitle = DataTools.Messages(701) & Replace(Format(DataTools.dro, ""), "", "", 1, -1, CompareMethod.Binary)
        Else
            ScatterChart.PeString.MainTitle = CStr(DataTools.Messages(771) + titlePart + "" + Trim(FirstClusterBox.Text) + "" + Trim(SecondClusterBox.Text) + "")
        End If

        ScatterChart.PeFont.MainTitle.Font = ""
        ScatterChart.PeFont.SizeTitleCntl = 0.8F
        ScatterChart.PeFont.MainTitle.Bold = True
        ScatterChart.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        ScatterChart.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        ScatterChart.PeUserInterface.Dialog.PlotCustomization = False
        ScatterChart.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
        ScatterChart.PeUserInterface.Menu.DataShadow = MenuControl.Hide
        ScatterChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        ' Each axis is widened by a tenth of its maximum's size. The minimum line runs after the maximum
        ' has already grown, so it uses the enlarged value. For example, Y from -1.5 to 2.0
        ' becomes -1.72 to 2.2.
        ScatterChart.PeGrid.Configure.ManualMaxY = ScatterChart.PeGrid.Configure.ManualMaxY + Math.Abs(ScatterChart.PeGrid.Configure.ManualMaxY) * 1 / 10
        ScatterChart.PeGrid.Configure.ManualMinY = ScatterChart.PeGrid.Configure.ManualMinY - Math.Abs(ScatterChart.PeGrid.Configure.ManualMaxY) * 1 / 10
        ScatterChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        ScatterChart.PeGrid.Configure.ManualMaxX = ScatterChart.PeGrid.Configure.ManualMaxX + Math.Abs(ScatterChart.PeGrid.Configure.ManualMaxX) * 1 / 10
        ScatterChart.PeGrid.Configure.ManualMinX = ScatterChart.PeGrid.Configure.ManualMinX - Math.Abs(ScatterChart.PeGrid.Configure.ManualMaxX) * 1 / 10
        ScatterChart.PeUserInterface.Cursor.PromptTracking = False
        ScatterChart.PeUserInterface.Allow.Maximization = True

        ' The form is maximised and the resize handler is then called directly, so the chart
        ' layout follows the new size before it is shown.
        WindowState = FormWindowState.Maximized
        HandleFormResize(Me, New EventArgs())

        ScatterChart.Visible = True
        ScatterChart.Refresh()
        ScatterChart.PeAnnotation.Graph.Moveable = True
        ChartToolsButton.Enabled = True
        ' Progress is set to 3 only after the chart has been shown and refreshed.
        DataTools.Progress = 3
        ScatterChart.Refresh()

    End Sub
#End Region

End Class
