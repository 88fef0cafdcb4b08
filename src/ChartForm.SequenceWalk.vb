' Steps through a sequence of items, one item per timer tick, and redraws either a 3D or a 2D
' ProEssentials chart with the running figures. Each tick counts how often each category has
' appeared and how often one category was followed by another. GroupCount is the cursor: it resets
' to 1 on the first tick after _isLoaded is cleared and advances once per processed item. _isBusy
' decides whether a tick does any work at all. _counts holds per-category totals and Values the
' category-to-category transition matrix, while _clusterIds and _flags carry the previous tick's
' counts and changed category so the 2D view can mark what just grew. Once the cursor passes
' ItemCount, _isBusy stays set and the step buttons are disabled.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial NotInheritable Class ChartForm
    Inherits Form


    ''' <summary>
    ''' Runs on every Timer01 tick and consumes at most one item per call, so the replay speed
    ''' follows the timer interval.
    ''' </summary>
    Private Sub RefreshChart(ByVal e As Object, ByVal [as] As System.EventArgs) Handles Timer01.Tick
        Dim zk As Integer
        Dim i As Short
        Dim ii As Integer
        Dim kt, dn, fo, zi As Single
        Dim ck As Boolean

        ' The views are switched before the busy check, so the radio button still swaps between
        ' the 3D and 2D view after the replay has ended. Which viewer is visible also decides
        ' which chart the rest of this tick updates.
        ck = RadioButton02.Checked
        If ck = True Then
            Pe3doViewer.Visible = True
            PesgoViewer.Visible = False

        Else
            Pe3doViewer.Visible = False
            PesgoViewer.Visible = True
        End If


        ' While _isBusy is set the tick returns before reading or changing any data.
        ck = _isBusy
        If ck = True Then Return
        ' On the first tick after _isLoaded is cleared the replay restarts at item 1. Later ticks
        ' continue from GroupCount, which this method advances by one per processed item.
        ck = Not (_isLoaded)
        If ck = True Then
            zi = 1.0
            GroupCount = 1
        Else
            zi = GroupCount
        End If

        ' The interval is re-read on every tick, so a change to _progress alters the speed from
        ' the next tick on.
        Timer01.Interval = _progress

        ck = _isBusy
        If ck = True Then Return

        ' Past the last item, _isBusy is left True and nothing in this method clears it again, so
        ' later ticks return at the busy check and the four buttons stay disabled.
        ck = zi > ItemCount
        If ck = True Then
            _isBusy = True
            MsgBox(StringTable.bst(-1928115885))
            Button22.Enabled = False
            Button21.Enabled = False
            Button20.Enabled = False
            Button23.Enabled = False
            Return
        End If


        dn = Coordinates(zi)
        kt = _firstColumn(zi)
        ' Once the first item has been processed, later ticks continue from GroupCount instead of
        ' restarting.
        _isLoaded = True
        ck = zi > ItemCount
        If ck = True Then
            _isBusy = True
        Else
            For fo = zi - 1 To zi
                ck = (_firstColumn(zi) <> 0) And (Coordinates(zi) <> 0)
                If ck = True Then SampleCount += 1
            Next

            fo = 0.0
            ' Each category whose RowLabels entry equals the current item's category gains one
            ' occurrence. With distinct labels, at most one slot grows per tick.
            For i = 1 To DataTools.dpb
                If RowLabels(i) = _categories(zi) Then
                    _counts(i) += 1
                    fo += _counts(i)
                End If
            Next
            ' The cursor moves on now, but zi still holds the current item, so the transition pass
            ' below pairs item zi with item zi+1.
            GroupCount += 1
            _isLoaded = True
            ' Values(row, col) counts how often an item of category row was directly followed by
            ' one of category col. Example with categories A and B and the sequence A, B, A: at
            ' zi=1 Values(A,B) becomes 1, and at zi=2 Values(B,A) becomes 1. Reading _categories(1
            ' + zi) requires a slot one past the current item.
            For i = 1 To DataTools.dpb
                If RowLabels(i) = _categories(zi) Then
                    For ii = 1 To DataTools.dpb
                        ck = RowLabels(ii) = _categories(1 + zi)
                        If ck = True Then Values(i, ii) += 1
                    Next
                End If
            Next


            ' zk is the running total of occurrences over all categories. It is shown in the count
            ' table header and, in the 2D view, is the denominator for each category's share.
            zk = 0
            For i = 1 To DataTools.dpb
                zk = zk + _counts(i)
            Next

            ' The 3D branch runs whenever the 2D viewer is hidden, which is the case when
            ' RadioButton02 was checked at the top of this tick.
            ck = PesgoViewer.Visible = False
            If ck = True Then
                fo = 0
                ' Copies the 1-based transition matrix into the chart's 0-based Y grid, so
                ' Values(i, ii) lands at Y(i-1, ii-1).
                For i = 1 To DataTools.dpb
                    For ii = 1 To DataTools.dpb
                        Pe3doViewer.PeData.Y(i - 1, ii - 1) = Values(i, ii)
                    Next
                Next
                ' Working table 0 is a one-column caption table with a header row and its own
                ' colour for each of the three rows.
                Pe3doViewer.PeAnnotation.Table.Working = 0
                Pe3doViewer.PeAnnotation.Table.Rows = 3
                Pe3doViewer.PeAnnotation.Table.Columns = 1
                Pe3doViewer.PeAnnotation.Table.Text(0, 0) = StringTable.bst(-1928115869)
                Pe3doViewer.PeAnnotation.Table.Show = True
                Pe3doViewer.PeAnnotation.Table.BackColor = Color.FromArgb(255, 255, 255, 255)
                Pe3doViewer.PeAnnotation.Table.ForeColor = Color.FromArgb(255, 0, 0, 0)
                Pe3doViewer.PeAnnotation.Table.Color(0, 0) = Color.FromArgb(255, 0, 0, 0)
                Pe3doViewer.PeAnnotation.Table.Color(1, 0) = Color.FromArgb(255, 0, 127, 255)
                Pe3doViewer.PeAnnotation.Table.Color(2, 0) = Color.FromArgb(255, 229, 43, 80)

                Pe3doViewer.PeAnnotation.Table.HeaderRows = 1
                Pe3doViewer.PeAnnotation.Table.Location = CType(0, TALocation)
                ' The progress caption joins the position zi, ItemCount and the current category
                ' with StringTable text. Str puts a leading space before positive numbers.
                Pe3doViewer.PeAnnotation.Table.Text(0, 0) = StringTable.bst(-1928115967) + Str(zi) + StringTable.bst(-1928048988) + Str(ItemCount) + StringTable.bst(-1927824847) + _categories(zi)
                Pe3doViewer.PeAnnotation.Table.Text(1, 0) = _firstNames(zi)
                Pe3doViewer.PeAnnotation.Table.Text(1, 1) = _lemmas(zi)
                ' The per-category table (working table 1, one column per category plus column 0)
                ' is built only for 20 categories or fewer. With more categories, only the caption
                ' table is updated.
                If DataTools.dpb <= 20 Then
                    Pe3doViewer.PeAnnotation.Table.Working = 1
                    Pe3doViewer.PeAnnotation.Table.Rows = 3
                    Pe3doViewer.PeAnnotation.Table.Columns = DataTools.dpb + 1
                    Pe3doViewer.PeAnnotation.Table.Show = True
                    Pe3doViewer.PeAnnotation.Table.BackColor = Color.FromArgb(255, 255, 255, 255)
                    Pe3doViewer.PeAnnotation.Table.ForeColor = Color.FromArgb(255, 255, 255, 255)
                    Pe3doViewer.PeAnnotation.Table.Color(0, 0) = Color.FromArgb(255, 0, 0, 0)
                    Pe3doViewer.PeAnnotation.Table.Color(1, 0) = Color.FromArgb(255, 0, 127, 255)

                    Pe3doViewer.PeAnnotation.Table.Color(0, 1) = Color.FromArgb(255, 255, 255, 255)

                    Pe3doViewer.PeAnnotation.Table.HeaderRows = 1
                    Pe3doViewer.PeAnnotation.Table.Location = CType(4, TALocation)
                    Pe3doViewer.PeAnnotation.Table.Text(0, 1) = StringTable.bst(-1928115931) + Str(zk)
                    Pe3doViewer.PeAnnotation.Table.Justification(0, 1) = TAJustification.Left

                    ' Row 1 gets the category labels and row 2 their counts in columns 1 to
                    ' DataTools.dpb, while column 0 is blanked. Only the first label is wrapped in
                    ' extra StringTable text.
                    For i = 1 To DataTools.dpb
                        If i = 1 Then
                            Pe3doViewer.PeAnnotation.Table.Text(1, i) = StringTable.bst(-1928115920) + RowLabels(i) + StringTable.bst(-1928115911)
                        Else
                            Pe3doViewer.PeAnnotation.Table.Text(1, i) = RowLabels(i) + StringTable.bst(-1928114494)
                        End If
                        Pe3doViewer.PeAnnotation.Table.Justification(1, i) = TAJustification.Center
                        Pe3doViewer.PeAnnotation.Table.Text(1, 0) = String.Empty
                    Next
                    For i = 1 To DataTools.dpb
                        Pe3doViewer.PeAnnotation.Table.Justification(2, i) = TAJustification.Center
                        Pe3doViewer.PeAnnotation.Table.Text(2, i) = Str(_counts(i))
                        Pe3doViewer.PeAnnotation.Table.Text(2, 0) = String.Empty
                    Next
                End If


                ' The 3D polygons are rebuilt from the new Y grid and the cached image is reset
                ' before Refresh, so the updated matrix is what gets drawn.
                Api.PEreconstruct3dpolygons(Pe3doViewer.PeSpecial.HObject)
                Pe3doViewer.PeFunction.ResetImage(0, 0)
                Pe3doViewer.Refresh()
                ' The Y axis is fixed to 0..2*_maxValue instead of autoscaling, so bar heights
                ' stay comparable between ticks. For example, a _maxValue of 10 gives a 0 to 20
                ' axis.
                Pe3doViewer.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
                Pe3doViewer.PeGrid.Configure.ManualMinY = 0.0
                Pe3doViewer.PeGrid.Configure.ManualMaxY = 2 * _maxValue
            Else
                fo = ItemCount - zk
                ' With no occurrences counted yet the divisor becomes ItemCount instead of zero,
                ' which yields all-zero shares rather than a division by zero.
                If zk = 0 Then
                    zk = ItemCount
                End If

                ' Z(0, i) is each category's share of all occurrences. For example, counts 3 and 1
                ' give zk = 4 and shares 0.75 and 0.25, which the labels below show multiplied by
                ' 100.
                For i = 0 To DataTools.dpb - 1
                    PesgoViewer.PeData.Z(0, i) = _counts(i + 1) / zk
                Next

                ' Keeps the previously marked category in _flags(1) before the loop below can
                ' overwrite _flags(2).
                _flags(1) = _flags(2)

                ' Adds one text annotation per category at indices 0 to DataTools.dpb-1, showing
                ' its label and its percentage formatted with a StringTable pattern.
                For i = 1 To DataTools.dpb
                    PesgoViewer.PeAnnotation.Graph.Type(i - 1) = 37
                    PesgoViewer.PeAnnotation.Graph.Text(i - 1) = RowLabels(i) + StringTable.bst(-1927855088) + Format(PesgoViewer.PeData.Z(0, i - 1) * 100, StringTable.bst(-1927843490)) + StringTable.bst(-1927854651)

                    PesgoViewer.PeAnnotation.Graph.InFront(i - 1) = CType(2, AnnotationInFront)
                    PesgoViewer.PeFont.GraphAnnotationTextSize = 100
                    PesgoViewer.PeAnnotation.Graph.Bold(i - 1) = True
                    PesgoViewer.PeAnnotation.Graph.Color(i - 1) = Color.FromArgb(255, 0, 0, 0)

                    ' _clusterIds holds each category's count from the previous tick, so a
                    ' mismatch marks the category that grew this tick. That category is drawn
                    ' larger and underlined, and its 0-based index is stored in _flags(2).
                    If _clusterIds(i) = _counts(i) Then
                        PesgoViewer.PeFont.GraphAnnotationTextSize = 100
                        PesgoViewer.PeAnnotation.Graph.Underline(i - 1) = False
                        PesgoViewer.PeAnnotation.Graph.Color(i - 1) = Color.FromArgb(255, 0, 0, 0)
                    Else
                        PesgoViewer.PeFont.GraphAnnotationTextSize = 150
                        PesgoViewer.PeAnnotation.Graph.Underline(i - 1) = True
                        PesgoViewer.PeAnnotation.Graph.Color(i - 1) = Color.FromArgb(255, 0, 0, 0)
                        _flags(2) = i - 1
                    End If
                    ' Saves this tick's count so the next tick can detect the next change.
                    _clusterIds(i) = _counts(i)
                Next


                ' If the category that grew differs from the previously marked one, two blue
                ' markers (types 41 and 185) are placed at the previous and the new category's
                ' data points.
                ck = _flags(1) <> _flags(2)
                If ck = True Then
                    ' After the For loop, i equals DataTools.dpb + 1, so the markers use indices
                    ' DataTools.dpb + 2 and + 3, clear of the label annotations. For example, with
                    ' 5 categories the labels use 0-4 and the markers use 7 and 8.
                    fo = i + 1
                    PesgoViewer.PeAnnotation.Graph.X(fo) = PesgoViewer.PeData.X(0, _flags(1))
                    PesgoViewer.PeAnnotation.Graph.Y(fo) = PesgoViewer.PeData.Y(0, _flags(1))
                    PesgoViewer.PeAnnotation.Graph.Type(fo) = 41
                    PesgoViewer.PeAnnotation.Graph.Color(fo) = Color.FromArgb(255, 0, 0, 255)
                    PesgoViewer.PeAnnotation.Graph.Text(fo) = String.Empty
                    PesgoViewer.PeAnnotation.Graph.InFront(fo) = CType(0, AnnotationInFront)
                    fo += 1
                    PesgoViewer.PeAnnotation.Graph.X(fo) = PesgoViewer.PeData.X(0, _flags(2))
                    PesgoViewer.PeAnnotation.Graph.Y(fo) = PesgoViewer.PeData.Y(0, _flags(2))
                    PesgoViewer.PeAnnotation.Graph.Type(fo) = 185
                    PesgoViewer.PeAnnotation.Graph.Color(fo) = Color.FromArgb(255, 0, 0, 255)
                    PesgoViewer.PeAnnotation.Graph.Text(fo) = String.Empty
                    PesgoViewer.PeAnnotation.Graph.InFront(fo) = CType(0, AnnotationInFront)

                    PesgoViewer.PeAnnotation.Show = True
                Else
                    ' The same category grew on two ticks in a row, so a single red marker (type
                    ' 8) is placed at that category's point, at the same index the first blue
                    ' marker uses.
                    fo = i + 1
                    PesgoViewer.PeAnnotation.Graph.X(fo) = PesgoViewer.PeData.X(0, _flags(1))
                    PesgoViewer.PeAnnotation.Graph.Y(fo) = PesgoViewer.PeData.Y(0, _flags(1))
                    PesgoViewer.PeAnnotation.Graph.Type(fo) = 8
                    PesgoViewer.PeAnnotation.Graph.Color(fo) = Color.FromArgb(255, 255, 0, 0)
                    PesgoViewer.PeAnnotation.Graph.Text(fo) = String.Empty
                    PesgoViewer.PeAnnotation.Graph.InFront(fo) = CType(1, AnnotationInFront)
                    PesgoViewer.PeAnnotation.Show = True
                End If

                ' Builds the same caption table and count table as the 3D branch, placed with
                ' SGraphTALocation values for the 2D chart.
                PesgoViewer.PeAnnotation.Table.Working = 0
                PesgoViewer.PeAnnotation.Table.Rows = 3
                PesgoViewer.PeAnnotation.Table.Columns = 1
                PesgoViewer.PeAnnotation.Table.Text(0, 0) = StringTable.bst(-1928115869)
                PesgoViewer.PeAnnotation.Table.Show = True
                PesgoViewer.PeAnnotation.Table.BackColor = Color.FromArgb(255, 255, 255, 255)
                PesgoViewer.PeAnnotation.Table.ForeColor = Color.FromArgb(255, 0, 0, 0)
                PesgoViewer.PeAnnotation.Table.Color(0, 0) = Color.FromArgb(255, 0, 0, 0)
                PesgoViewer.PeAnnotation.Table.Color(1, 0) = Color.FromArgb(255, 0, 127, 255)
                PesgoViewer.PeAnnotation.Table.Color(2, 0) = Color.FromArgb(255, 229, 43, 80)
                PesgoViewer.PeAnnotation.Table.HeaderRows = 1
                PesgoViewer.PeAnnotation.Table.Location = CType(0, SGraphTALocation)
                PesgoViewer.PeAnnotation.Table.Text(0, 0) = StringTable.bst(-1928115967) + Str(zi) + StringTable.bst(-1928048988) + Str(ItemCount) + StringTable.bst(-1927824847) + _categories(zi)
                PesgoViewer.PeAnnotation.Table.Text(1, 0) = _firstNames(zi)
                PesgoViewer.PeAnnotation.Table.Text(1, 1) = _lemmas(zi)
                If DataTools.dpb <= 20 Then
                    PesgoViewer.PeAnnotation.Table.Working = 1
                    PesgoViewer.PeAnnotation.Table.Rows = 3
                    PesgoViewer.PeAnnotation.Table.Columns = DataTools.dpb + 1
                    PesgoViewer.PeAnnotation.Table.Show = True
                    PesgoViewer.PeAnnotation.Table.BackColor = Color.FromArgb(255, 255, 255, 255)
                    PesgoViewer.PeAnnotation.Table.ForeColor = Color.FromArgb(255, 0, 0, 0)
                    PesgoViewer.PeAnnotation.Table.Color(0, 0) = Color.FromArgb(255, 0, 0, 0)
                    PesgoViewer.PeAnnotation.Table.Color(1, 0) = Color.FromArgb(255, 0, 127, 255)
                    PesgoViewer.PeAnnotation.Table.Color(0, 1) = Color.FromArgb(255, 255, 255, 255)
                    PesgoViewer.PeAnnotation.Table.HeaderRows = 1
                    PesgoViewer.PeAnnotation.Table.Location = CType(4, SGraphTALocation)
                    PesgoViewer.PeAnnotation.Table.Text(0, 1) = StringTable.bst(-1928115931) + Str(zk)
                    PesgoViewer.PeAnnotation.Table.Color(0, 1) = Color.FromArgb(255, 0, 0, 0)
                    PesgoViewer.PeAnnotation.Table.Justification(0, 1) = TAJustification.Left

                    For i = 1 To DataTools.dpb
                        If i = 1 Then
                            PesgoViewer.PeAnnotation.Table.Text(1, i) = StringTable.bst(-1928115920) + RowLabels(i) + StringTable.bst(-1928115911)
                        Else
                            PesgoViewer.PeAnnotation.Table.Text(1, i) = RowLabels(i) + StringTable.bst(-1928114494)
                        End If
                        PesgoViewer.PeAnnotation.Table.Justification(1, i) = TAJustification.Center
                        PesgoViewer.PeAnnotation.Table.Text(1, 0) = String.Empty
                    Next
                    For i = 1 To DataTools.dpb
                        PesgoViewer.PeAnnotation.Table.Justification(2, i) = TAJustification.Center
                        PesgoViewer.PeAnnotation.Table.Text(2, i) = Str(_counts(i))
                        PesgoViewer.PeAnnotation.Table.Text(2, 0) = String.Empty
                    Next

                End If
                ' The image is reinitialized before Refresh so that the new Z values, annotations
                ' and tables are all drawn. The plotting method is set to 7 on every tick.
                PesgoViewer.PeFunction.ReinitializeResetImage()
                PesgoViewer.PePlot.Method = 7
                PesgoViewer.Refresh()

            End If
        End If
    End Sub

End Class
