' Configures a chart's look and builds the tables behind a document specificities report.
' ConfigureChart sets colors, legend, titles and style on the passed chart object through
' late-bound calls. It then reinitializes the chart and sizes the cursor bitmap from the graph
' rectangle. PopulateReport shows an options dialog and, while GroupBox03 is visible, fills
' _categories with one label per document row. When ImportCode is 27 and AnalysisMode is 1, it
' copies specificity rows into a new stored table and pivots a value query into a cross table with
' one column per row of a column query. It then stores that table and runs follow-up commands
' chosen by OptionValues(13).
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class ChartForm
    Inherits Form

#Region "  InitializeProperties"
    ''' <summary>
    ''' e is typed Object, so every member access here is resolved at runtime; an object lacking any
    ''' of these members fails at that call. Appearance is set first, then Reinitialize, and
    ''' geometry is read last.
    ''' </summary>
    Private Sub ConfigureChart(ByRef e As System.Object)
        '------------------------
        ' Explicitly set colors:
        '------------------------
        e.PeColor.SubsetColors(0) = Color.FromArgb(255, 255, 0, 0)                   ' red 
        e.PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 255, 0)                   ' green
        e.PeColor.SubsetColors(2) = Color.FromArgb(255, 255, 255, 0)                 ' yellow
        e.PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 255)                   ' blue
        e.PeColor.SubsetColors(4) = Color.FromArgb(255, 255, 0, 255)                 ' magenta
        e.PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 255, 255)                 ' aqua
        e.PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)               ' silver
        e.PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)                   ' maroon
        e.PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)                   ' green
        e.PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)                 ' olive
        e.PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)                ' teal
        e.PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)                ' teal
        e.PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)                  ' dark green
        e.PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)                ' dark magenta
        e.PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)                 ' indigo
        e.PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)                ' gold
        '---------------------------------------------------------------------------- LEGEND
        e.PeLegend.Style = LegendStyle.OneLine
        e.PeLegend.Location = LegendLocation.Top
        e.PeConfigure.ImageAdjustLeft = 50
        '------
        ' Text:
        '------
        e.PeString.MainTitle = StringTable.GetString(-1927846139)
        ' Main title and subtitle are set from the same string table entry, so both show the same
        ' text.
        e.PeString.SubTitle = StringTable.GetString(-1927846139)
        e.PeColor.QuickStyle = QuickStyle.MediumInset
        e.PeGrid.LineControl = GridLineControl.None

        PesgoViewer.PeUserInterface.Cursor.PromptTracking = False
        e.PeGrid.GridBands = False

        ' Reinitialize runs before GetRectGraph so the rectangle is measured with the settings
        ' above applied.
        e.PeFunction.Reinitialize()
        Dim rcBounds As Rectangle = e.PeFunction.GetRectGraph()

        ' CType to Int16 raises OverflowException if a bound lies outside -32768..32767.
        Dim top As Int16 = CType(rcBounds.Top, Int16)
        Dim left As Int16 = CType(rcBounds.Left, Int16)
        Dim right As Int16 = CType(rcBounds.Right, Int16)
        Dim bottom As Int16 = CType(rcBounds.Bottom, Int16)
        '------------------------
        e.PeUserInterface.Bitmap.Width = right - 150
        '------------------------
        e.PeUserInterface.Bitmap.Offset = top + 25
        '------------------------

    End Sub
#End Region

    ' -------------------------------------------------------------------------------
    Private Sub PopulateReport(ByRef e As System.Object, ByRef sender As System.Object)

        ' The themes query result is not read; only its execution through DataTools happens here.
        DataTools.PrepareTable(Paths(1))
        DataTools.CurrentCommand = "select * from themes where id = 1"    '<--- PROPERTY
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim cols As Int16
        ' ShowDialog blocks until the dialog closes, so option choices are made before any query
        ' below. A form shown modally is not disposed on close, hence the explicit Dispose.
        Dim options_form As OptionsDialog = New OptionsDialog()
        options_form.ShowDialog()
        options_form.Dispose()

        '------------------------------------------------------------------
        Dim col As Integer, k As Integer, lastCol As Integer

        Dim kb As Int16
        Dim conn As String
        Dim S_title As String, S_title2 As String
        Dim dT0 As DataTable, Dt1 As DataTable, dT_CA As DataTable
        Dim dT_cols As DataTable, dT_vals As DataTable, dT_cross As DataTable

        'START -------------------------
        If GroupBox03.Visible Then

            ' The chart is hidden and the caller disabled for the whole category build.
            e.Visible = False
            sender.Enabled = False

            Dim cases_are_selected As Int16 = 0
            ' Labels come from the vocabulary query only when the table at Paths(1) exists;
            ' otherwise each label is built from the document value.
            If DataTools.TableExists(Paths(1)) = True Then cases_are_selected = 1

            'DO ----------------------
            DataTools.CurrentCommand = "SELECT docName " & _
                             "FROM essays " & _
                             "WHERE meta_" & Trim(Str(DataTools.SelectedValue)) & " = " & Trim(Str(DataTools.SelectedValue)) & StringTable.GetString(-1928022248)

            dT_CA = DataTools.GetDataTable(DataTools.CurrentCommand)

            ItemCount = dT_CA.Rows.Count

            ' _categories is filled from index 1 to ItemCount, one slot per query row, with row
            ' index _currentIndex - 1.
            For _currentIndex = 1 To ItemCount

                ' Convert.ToString turns DBNull into an empty string, so null and empty values
                ' both fall to the "?????" label.
                If Len(Convert.ToString(dT_CA.Rows(_currentIndex - 1)(0))) <> 0 Then

                    ' Val reads the leading number of the value and CType rounds it to Int16, e.g.
                    ' "12" gives 12; values above 32767 overflow.
                    kb = CType(Val(dT_CA.Rows(_currentIndex - 1)(0)), Int16)
                    cols = kb

                    If cases_are_selected = 1 Then

                        DataTools.CurrentCommand = "SELECT vocabulary.word " & _
                                    "FROM vocabulary, LL " & _
                                    "WHERE (vocabulary.wordType=1) AND (vocabulary.index_voc = LL.index_voc) AND (LL.id_doc = " & CType(kb, Integer) & ")"

                        ' ProbeSize is reset to 0 before ExecuteScalar, which receives it as its
                        ' second argument, and whatever value it holds afterwards becomes this
                        ' document's label.
                        DataTools.ProbeSize = 0
                        '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<
                        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                        '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<

                        conn = DataTools.ProbeSize
                        _categories(_currentIndex) = conn '----------<<<<<<<<<<
                    Else
                        '---------------------------------------------------------
                        _categories(_currentIndex) = "doc" & Str(dT_CA.Rows(_currentIndex - 1)(0))
                        '---------------------------------------------------------
                    End If            'If cases_are_selected = 1 Then -------------------->

                Else
                    _categories(_currentIndex) = "?????"
                End If

            Next _currentIndex

        End If

        '####################
        If (DataTools.ImportCode = 27) And (DataTools.AnalysisMode = 1) Then
            '####################################

            '-------------------
            DataTools.PrepareTable(StringTable.GetString(-1928022924))
            '-------------------

            If DataTools.SelectedValue < 10 Then

                ' Single-digit values get a leading zero so suffixes line up, e.g. 7 gives "07"
                ' and 12 gives "12"; these become "doc07" or "doc12" below.
                conn = "0" & Format(Trim(Str(DataTools.SelectedValue)), "")

            Else

                conn = Format(Trim(Str(DataTools.SelectedValue)), "")

            End If

            ' Clears the statistics table before it is rebuilt from the current selection.
            DataTools.CurrentCommand = "delete from DOC_co_occurrences_stat"
            DataTools.ExecuteCommand(DataTools.CurrentCommand) '<---- reset

            DataTools.CurrentCommand = "select word, POS, sp from DOC_specificities"
            dT0 = DataTools.GetDataTable(DataTools.CurrentCommand)

            Dt1 = New DataTable
            Dt1.Columns.Add(StringTable.GetString(-1927888656))
            Dt1.Columns.Add("POS")
            Dt1.Columns.Add(StringTable.GetString(-1927843111))
            Dt1.Columns.Add(StringTable.GetString(-1927911545))
            Dt1.Columns.Add(StringTable.GetString(-1928022677))

            ' Each source row gives one row: word, POS and sp are copied, and the two document
            ' columns both receive "doc" plus the padded suffix.
            For _currentIndex = 0 To dT0.Rows.Count - 1

                Dim newDeltaRow As DataRow
                newDeltaRow = Dt1.NewRow()
                newDeltaRow(StringTable.GetString(-1927888656)) = dT0.Rows(_currentIndex)(0)
                newDeltaRow("POS") = dT0.Rows(_currentIndex)(1)
                newDeltaRow(StringTable.GetString(-1927843111)) = "doc" & conn
                newDeltaRow(StringTable.GetString(-1927911545)) = dT0.Rows(_currentIndex)(2)
                newDeltaRow(StringTable.GetString(-1928022677)) = "doc" & conn
                Dt1.Rows.Add(newDeltaRow)

            Next _currentIndex

            S_title = StringTable.GetString(-1928022924)
            ' The table is stored under the same name prepared just before the copy.
            DataTools.StoreTable(Dt1, S_title)

            '----------------------------------------------------
            DataTools.CurrentCommand = StringTable.GetString(-1928022779)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            '----------------------------------------------------

            DataTools.PrepareTable(StringTable.GetString(-1927926439))
            '-------------------------------
            DataTools.CurrentCommand = StringTable.GetString(-1928021323)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            '-------------------------------

            DataTools.PrepareTable(StringTable.GetString(-1928022924))

            DataTools.CurrentCommand = StringTable.GetString(-1928021504)
            dT_cols = DataTools.GetDataTable(DataTools.CurrentCommand)

            ' The cross table has a key column first, then one column per row of dT_cols, named
            ' from that row's second field.
            dT_cross = New DataTable
            dT_cross.Columns.Add(StringTable.GetString(-1927820605))

            For _currentIndex = 0 To dT_cols.Rows.Count - 1
                dT_cross.Columns.Add(dT_cols.Rows(_currentIndex)(1))
            Next _currentIndex

            DataTools.CurrentCommand = StringTable.GetString(-1928021450)
            dT_vals = DataTools.GetDataTable(DataTools.CurrentCommand)

            For _currentIndex = 0 To dT_vals.Rows.Count - 1

                Dim newCrossRow As DataRow
                newCrossRow = dT_cross.NewRow()
                newCrossRow(StringTable.GetString(-1927820605)) = dT_vals.Rows(_currentIndex)(0)

                ' Value column col goes to the column named by dT_cols row col - 1. dT_vals needs
                ' no more value columns than dT_cols has rows, or the lookup goes out of range.
                For col = 1 To dT_vals.Columns.Count - 1
                    newCrossRow(dT_cols.Rows(col - 1)(1)) = dT_vals.Rows(_currentIndex)(col)
                Next col

                dT_cross.Rows.Add(newCrossRow)

            Next _currentIndex

            DataTools.PrepareTable(StringTable.GetString(-1927926415))

            DataTools.CurrentCommand = StringTable.GetString(-1928021081)
            ' Columns 1 through count - 2 each append a repeating fragment, and the last column
            ' uses a closing fragment. With four value columns, k runs 1 and 2 and lastCol is 3.
            ' This relies on dT_cross column k lining up with dT_vals column k.
            For k = 1 To dT_vals.Columns.Count - 2
                DataTools.CurrentCommand = DataTools.CurrentCommand & StringTable.GetString(-1927861861) & dT_cross.Columns(k).ColumnName & StringTable.GetString(-1928021140)
            Next k

            lastCol = dT_vals.Columns.Count - 1
            DataTools.CurrentCommand = DataTools.CurrentCommand & StringTable.GetString(-1927861861) & dT_cross.Columns(lastCol).ColumnName & StringTable.GetString(-1928021134)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            S_title2 = StringTable.GetString(-1927926415)
            DataTools.StoreTable(dT_cross, S_title2)

            ' Mode 3 runs only the two final commands. Any other value first runs a command built
            ' around SelectedValue and two further table steps.
            If DataTools.OptionValues(13) = 3 Then

                DataTools.CurrentCommand = StringTable.GetString(-1928021241)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928021792)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

            Else

                DataTools.CurrentCommand = StringTable.GetString(-1928021851) & Trim(Str(DataTools.SelectedValue)) & StringTable.GetString(-1928021933)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.PrepareTable(StringTable.GetString(-1927840667))
                DataTools.CurrentCommand = StringTable.GetString(-1928021972)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.PrepareTable(StringTable.GetString(-1928021617))
                DataTools.CurrentCommand = StringTable.GetString(-1928021241)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1928021792)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

            End If

        End If

    End Sub


End Class
