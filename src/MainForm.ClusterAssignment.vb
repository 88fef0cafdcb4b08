' Assigns each of the recpar rows to its nearest cluster center and then refreshes the charts.
' OnRunClick gets the centers from ArrayHelper.clu_c_matrix and builds one profile per row from
' database reads. It picks the closest center by squared distance, stores the pairs through
' DataTools.add_tab, and then runs a fixed chain of commands ending in LoadMatrixData and
' OnPrintClick. The custom-menu handlers set DataTools.ErrorCode and redraw through
' OnSeriesChanged. OnPrintClick saves whichever chart is visible.
Imports pb = Gigasoft.ProEssentials

Partial Friend NotInheritable Class MainForm
    Inherits Form

#Region "    HC"

    Private Sub OnRunClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click

#Region "INIZIALIZZAZIONI"

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' recrnd stays False during the assignment and is set True only just before
        ' LoadMatrixData, on the path where every row was assigned.
        DataTools.recrnd = False
        DataTools.ndocON = DataTools.recdon
        DataTools.nparON = DataTools.recpar

        ' The centers matrix is indexed (center, document) and read back below as center k's value
        ' for document j. The loops start at 1, so index 0 on either axis is never read.
        Dim cntdoc(DataTools.nparON, DataTools.ndocON) As Double

#Region " CENTRI IN Kplotr "

        ArrayHelper.clu_c_matrix(DataTools.recpar, cntdoc)

#End Region

        Dim gb0() As Short

        Dim tab As Data.DataTable

        Dim daIP(,) As Double

        '___________________________________________________________________

#Region "READ KPLOTR ROWS + cntdoc-colonne centri " ' costruisce DAIP per RIGHE + somme + medie

        DataTools.pulisci_mt(StringTable.GetText(-1927981072))

        DataTools.CurrentCommand = StringTable.GetText(-1927981170)
        DataTools.execute_cmd(DataTools.CurrentCommand)

        ' VB bounds are upper limits, so daIP has rows 0..recpar and columns 0..ndocON. Rows are
        ' filled only through the keys and indices below.
        daIP = New Double(DataTools.recpar, DataTools.ndocON) {}
        gb0 = New Short(DataTools.recpar) {}

        If DataTools.recmod = 2 Then

            'per _Kplotr ricostruire l' ASSIEME ! due cluster con stessa parola in + doc allora la parola e' una su 2,mentre e' 1 su 1 !

            If DataTools.cls = 1 Or DataTools.cls = 3 Then DataTools.CurrentCommand = StringTable.GetText(-1927981884) '  sum
            If DataTools.cls = 2 Then DataTools.CurrentCommand = StringTable.GetText(-1927981884)
            If DataTools.cls = 4 Then DataTools.CurrentCommand = StringTable.GetText(-1927981884)

            tab = DataTools.read_da_database(DataTools.CurrentCommand)

            ' Several result rows may carry the same key in column 1. Their document columns are
            ' added together, and gb0 counts how many rows fell on each key.
            For _rowIndex = 0 To tab.Rows.Count - 1
                For j = 4 To DataTools.ndocON + 3
                    ' Columns 4 to ndocON+3 hold the documents, so j-3 maps them onto document
                    ' columns 1..ndocON.
                    daIP(Val(tab.Rows(_rowIndex)(1)), j - 3) += tab.Rows(_rowIndex)(j) '  righe cioe' le key ...
                Next
                gb0(tab.Rows(_rowIndex)(1)) += 1
            Next

            For _rowIndex = 1 To DataTools.recpar
                ' Divisione solo sulle document
                For j = 1 To DataTools.ndocON
                    ' This turns each key's sum into a mean. For example, three rows for key 2
                    ' with document 1 values 1, 2 and 6 give 9 / 3 = 3.
                    daIP(_rowIndex, j) /= gb0(_rowIndex)
                Next
            Next

        Else
            DataTools.CurrentCommand = StringTable.GetText(-1927982072)   ' per tutti i TOPIC che NON SONO _KPLOTR va bene che da tabDOC prende le medie per Topic ...!!!
            tab = DataTools.read_da_database(DataTools.CurrentCommand)

            For _rowIndex = 0 To tab.Rows.Count - 1
                For j = 2 To DataTools.ndocON + 1
                    ' Here each result row is already one profile, so result row r is copied to
                    ' daIP row r+1. Columns 2..ndocON+1 map to documents 1..ndocON, which makes
                    ' the query's row order decide each row's number.
                    daIP(_rowIndex + 1, j - 1) = tab.Rows(_rowIndex)(j)  ' qua non serve media divisa tutto sufficiente prendere la riga ... !!!!
                Next
            Next
        End If

#End Region

#End Region

        DataTools.pulisci_mt(StringTable.GetText(-1927976193))

#Region " ASSEGNAZIONE RIGHE "

        DataTools.CurrentCommand = StringTable.GetText(-1927981575)    ' ASSEGNAZione
        DataTools.execute_cmd(DataTools.CurrentCommand)

        Dim cls1() As Short ' da 0 a (numero righe)

        cls1 = New Short(DataTools.recpar) {}

        Dim dst() As Double, mind As Double

        ' Each row is compared with every center. cls1 keeps the winning center index per row, and
        ' a row with no winner keeps its default 0.
        For _rowIndex = 1 To DataTools.recpar

            ' A fresh array per row starts every distance sum at zero, so the previous row's
            ' totals cannot leak in.
            dst = New Double(DataTools.recpar) {}   ' ad ogni iterazione azzero le distanze ...

            For k = 1 To DataTools.recpar
                ' per ogni riga di cntc calcola le distanze fra daip e cntc ... : METTE QUI ! POI IL MIN DI DST DA GB 0,1,2,3
                For j = 1 To DataTools.ndocON
                    ' This is the squared Euclidean distance. For row (1,4) against center (2,2)
                    ' it is 1 + 4 = 5. The square root is skipped because it does not change which
                    ' center is smallest.
                    dst(k) += (daIP(_rowIndex, j) - cntdoc(k, j)) ^ 2
                Next
            Next
            mind = 999999
            For h = 1 To DataTools.recpar
                ' The strict comparison keeps the lowest-numbered center on ties. With distances
                ' 5, 3, 3 the row goes to center 2. A row whose distances are all at least 999999
                ' is never assigned.
                If dst(h) < mind Then
                    mind = dst(h)
                    cls1(_rowIndex) = h
                End If
            Next
        Next

        '______________________________________________________

        Dim rowtop As DataTable = New DataTable

        ' The columns are added without a type, so DataTable stores them as strings. The row
        ' number and center index are converted on assignment.
        rowtop.Columns.Add(StringTable.GetText(-1927981747))
        rowtop.Columns.Add(StringTable.GetText(-1927981743))

        Dim rowTV As Data.DataRow

        For _rowIndex = 1 To DataTools.recpar
            rowTV = rowtop.NewRow
            rowTV(StringTable.GetText(-1927981747)) = _rowIndex
            rowTV(StringTable.GetText(-1927981743)) = cls1(_rowIndex)
            rowtop.Rows.Add(rowTV)
        Next

        ' The table is stored under the same name that pulisci_mt cleared before the assignment
        ' began.
        DataTools.add_tab(rowtop, StringTable.GetText(-1927976193))

#End Region

        '==============================
        ' Visualizza le RIGHE ASSEGNATE
        '_______________________________

        _rowIndex = 0 : DataTools.CurrentCommand = StringTable.GetText(-1927981722) : DataTools.ScalarResult = 0 : DataTools.read_param(DataTools.CurrentCommand, DataTools.ScalarResult) : _rowIndex = DataTools.ScalarResult

        ' read_param returns a count that is compared with recpar. If it falls short, the user is
        ' warned and both working tables built by this run are cleared again.
        If _rowIndex < DataTools.recpar Then

            MsgBox(DataTools.Messages(1561) + StringTable.GetText(-1927981770) + DataTools.Messages(1562) + StringTable.GetText(-1927909398) + DataTools.Messages(1563) + StringTable.GetText(-1927843405))

            _rowIndex = 0
            ResetButton.Enabled = False ' Disabilita Previous.Click
            DataTools.pulisci_mt(StringTable.GetText(-1927976193)) ' RIGHE ASSEGNATE
            DataTools.pulisci_mt(StringTable.GetText(-1927981072))
            System.Windows.Forms.Cursor.Current = Cursors.Default ' ripristina il cursore

        Else

            _rowIndex = 0
            ' On success, the follow-up commands run in this fixed order, each one through
            ' CurrentCommand.
            DataTools.pulisci_mt(StringTable.GetText(-1927976230)) '  also for Sankey

            DataTools.CurrentCommand = StringTable.GetText(-1927981766) : DataTools.execute_cmd(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetText(-1927980508) : DataTools.execute_cmd(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetText(-1927980075) : DataTools.execute_cmd(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetText(-1927980263) : DataTools.execute_cmd(DataTools.CurrentCommand)

            ' In mode 1, extra tables are cleared and rebuilt before LoadMatrixData. After it, one
            ' of them is cleared and refilled again, and another is emptied.
            If DataTools.recmod = 1 Then

                DataTools.pulisci_mt(StringTable.GetText(-1927976310))

                DataTools.pulisci_mt(StringTable.GetText(-1927980920))

                DataTools.CurrentCommand = StringTable.GetText(-1927980890)
                DataTools.execute_cmd(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetText(-1927980560)
                DataTools.execute_cmd(DataTools.CurrentCommand)

                DataTools.pulisci_mt(StringTable.GetText(-1927849265))

                DataTools.CurrentCommand = StringTable.GetText(-1927980709)
                DataTools.execute_cmd(DataTools.CurrentCommand)

            End If

            ' LoadMatrixData runs with recrnd True, after all the preceding commands have
            ' completed.
            DataTools.recrnd = True : Me.LoadMatrixData() ' SANKEY + ARRAY
            '_________________________________________________

            If DataTools.recmod = 1 Then

                DataTools.pulisci_mt(StringTable.GetText(-1927849265))

                DataTools.CurrentCommand = StringTable.GetText(-1927980751)
                DataTools.execute_cmd(DataTools.CurrentCommand)

                DataTools.pulisci_mt(StringTable.GetText(-1927980920))

            End If

            MsgBox(DataTools.Messages(1564) + StringTable.GetText(-1927843405))
            ' Calling the print handler directly offers to save the chart at once, using the same
            ' dialog as the Print button.
            OnPrintClick(PrintButton, New EventArgs())
            System.Windows.Forms.Cursor.Current = Cursors.Default ' ripristina il cursore
            ResetButton.Enabled = False ' Disabilita menu PRECEDENTE

        End If

    End Sub

#End Region '   CLU R MATRIX

#Region " PE TUNING "

    Private Sub OnDisplayMenuClick(ByVal sender As System.Object, ByVal e As Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs) Handles MainChart.PeCustomMenu

        ' On the main chart's menu, submenu 1 sets ErrorCode to 0 and any other submenu sets it to
        ' 75. Both cases then redraw.
        If e.MenuIndex = 0 Then
            If e.SubmenuIndex = 1 Then
                DataTools.ErrorCode = 0
                OnSeriesChanged(SeriesCombo, New EventArgs())
            Else
                DataTools.ErrorCode = 75
                OnSeriesChanged(SeriesCombo, New EventArgs())
            End If
        End If

    End Sub

    Private Sub OnMenuItemSelected(ByVal sender As System.Object, ByVal e As Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs) Handles GraphChart.PeCustomMenu

        ' On menu 0, submenu 1 calls PrepareImport and then reaches the later checks, which do not
        ' match index 0. Any other submenu on menu 0 leaves without redrawing.
        If e.MenuIndex = 0 Then
            If e.SubmenuIndex = 1 Then
                PrepareImport()
            Else ' TUNING
                Exit Sub
            End If
        End If
        ' On menu 1, submenu 1 sets ErrorCode to 75 and any other submenu sets it to 0. On menu 2,
        ' submenu 1 sets 0 and any other submenu sets 2. Each case redraws through
        ' OnSeriesChanged.
        If e.MenuIndex = 1 Then
            If e.SubmenuIndex = 1 Then
                DataTools.ErrorCode = 75
                OnSeriesChanged(SeriesCombo, New EventArgs())
            Else
                DataTools.ErrorCode = 0
                OnSeriesChanged(SeriesCombo, New EventArgs())
                Exit Sub
            End If
        End If
        If e.MenuIndex = 2 Then
            If e.SubmenuIndex = 1 Then
                DataTools.ErrorCode = 0
            Else
                DataTools.ErrorCode = 2
            End If
            OnSeriesChanged(SeriesCombo, New EventArgs())

        End If

    End Sub

#End Region '  PE TUNING

    ''' <summary>
    ''' Redraws for the series chosen in SeriesCombo: the cluster map when it is the chart on show,
    ''' else the profile of the theme in ThemeCombo. While the form fills its lists FormReady is
    ''' False and nothing is drawn.
    ''' </summary>
    Private Sub OnSeriesChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeriesCombo.SelectedIndexChanged
        If Not DataTools.FormReady Then Exit Sub
        If GraphChart.Visible Then
            RenderChart()
        Else
            RefreshGraph(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Saves the chart on show as a picture in the file the user names.
    ''' </summary>
    Private Sub OnPrintClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        Dim chart As Control = MainChart
        ' The checks run in order and the last visible chart wins. PieChart beats Chart3D, which
        ' beats GraphChart, which beats MainChart.
        If GraphChart.Visible Then chart = GraphChart
        If Chart3D.Visible Then chart = Chart3D
        If PieChart.Visible Then chart = PieChart
        SaveFileDialog1.InitialDirectory = DataTools.InitialDirectory
        ' A cancelled dialog or an empty file name leaves without saving anything.
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK OrElse SaveFileDialog1.FileName = String.Empty Then Exit Sub
        ' Bitmap needs positive sizes, so a zero-width or zero-height control is drawn into a
        ' 1-pixel image instead of throwing.
        Using picture As New Bitmap(Math.Max(1, chart.Width), Math.Max(1, chart.Height))
            chart.DrawToBitmap(picture, New Rectangle(0, 0, picture.Width, picture.Height))
            ' A new Bitmap has no encoder of its own, so the file is written as PNG whatever
            ' extension the user typed.
            picture.Save(SaveFileDialog1.FileName)
        End Using
    End Sub

End Class
