' Builds per-row cluster score tables for the chart form in one of two ways, chosen by
' DataTools.UseLegacyConfig. The default path turns row-normalized counts into products of
' per-case weights, finds each row's top and runner-up case, and labels the row from a 0.5 margin
' and a reference table. It then saves the shares to a new table and, after a Yes/No prompt,
' rebuilds the form's classification choices. The legacy path computes TF-IDF weights at two
' levels, scales each vector to unit length, uses their dot products as similarity scores, turns
' them into per-key shares and saves both. All reads and writes go through DataTools with SQL text
' from StringTable, and each table it saves is dropped first, so a rerun replaces it.
Partial Friend NotInheritable Class ChartForm
    Inherits Form

    ''' <summary>
    ''' Does all its work in one call, with ProgressForm shown as a busy indicator while the queries
    ''' and loops run; the two branches share only DataTools, StringTable and the form's controls.
    ''' </summary>
    Private Sub RunAnalysis2()

        '==========================================================
        'CREA LA TABELLA CON I DATI NORMALIZZATI PER RIGA
        '==========================================================
        If Not DataTools.UseLegacyConfig Then

            Dim ir As Integer, ic As Integer, i As Integer
            Dim CIT As String
            ' Arrays below are used 1-based: slot 0 of each case dimension is allocated but the
            ' loops start at 1, so TMP(row, 0) stays 0.
            Dim TMP(,) As Double, MX(,) As Double
            Dim i_tab As String
            Dim KRT As Integer
            Dim VETT_K() As Integer, SOGLIA As Single, NFC As Double, TOT As Integer, RIS As Double
            Dim DOCUMENTI, CASI As Integer
            Dim sCSV As String, ID_PC_COC As String
            Dim VETT_PAROLE() As Double
            Dim DFREQ() As Double
            Dim CLUSTER_PAROLA() As Integer
            Dim CLUSTER_PAROLE_COGNOME() As String
            Dim RIGA_DOC As Long, COL_DOC As Long

            ' Sets up the shared ProgressForm with only its two text lines and busy bar; Refresh
            ' paints it at once because the loops below do not return to the message loop.
            Cursor.Current = Cursors.WaitCursor
            My.Forms.ProgressForm.Text = DataTools.Messages(1053)
            My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(422)
            My.Forms.ProgressForm.TextLine2.Text = UCase(DataTools.Messages(219))
            My.Forms.ProgressForm.TextLine1.Visible = True
            My.Forms.ProgressForm.TextLine2.Visible = True
            My.Forms.ProgressForm.TextLine3.Visible = False
            My.Forms.ProgressForm.Choice1.Visible = False
            My.Forms.ProgressForm.Choice2.Visible = False
            My.Forms.ProgressForm.Choice3.Visible = False
            My.Forms.ProgressForm.Choice2.Visible = False
            My.Forms.ProgressForm.BusyBar.Visible = True
            My.Forms.ProgressForm.Show()
            My.Forms.ProgressForm.Refresh()

            '-------------------------------------------------------------------------------
            'legge la tabella delle parole e il numero delle RIGHE
            '-------------------------------------------------------------------------------
            DataTools.CurrentCommand = (StringTable.Lookup(-1928030391))
            Dim dt_WRD As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            DOCUMENTI = dt_WRD.Rows.Count
            ' dt_WRD has two leading non-case columns, and columns 2 to CASI+1 hold one count per
            ' case; that is why CASI is the column count minus 2.
            CASI = dt_WRD.Columns.Count - 2
            ID_PC_COC = StringTable.Lookup(-1927840311) & Trim(CASI)

            '-------------------------------------------------------------------------------
            'Crea  il documento con il TOTALE per colonna
            '-------------------------------------------------------------------------------
            DataTools.CurrentCommand = StringTable.Lookup(-1928030990) & ID_PC_COC & StringTable.Lookup(-1928031086) & ID_PC_COC & StringTable.Lookup(-1928051324) & ID_PC_COC & StringTable.Lookup(-1928031053) & ID_PC_COC & StringTable.Lookup(-1928031115) & ID_PC_COC & ""
            ' dt_COL must return one row per case, in case order, with the total in column 1; row
            ' ic-1 is read as the divisor for case ic.
            Dim dt_COL As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

            '-------------------------------------------------------------------------------
            'CREA una tabella con il Totale per riga
            '-------------------------------------------------------------------------------
            DataTools.CurrentCommand = StringTable.Lookup(-1928031216)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            ' TOT is both the number of TMP rows and the denominator of every DFREQ value.
            TOT = DataTools.ScalarResult

            ReDim DFREQ(CASI)
            ReDim TMP(TOT, CASI)

            ' Same text as the dt_COL command, so dt_TOT repeats the per-case totals; DFREQ(k) is
            ' case k's total over TOT, e.g. 40 of 200 gives 0.2.
            DataTools.CurrentCommand = StringTable.Lookup(-1928030990) & ID_PC_COC & StringTable.Lookup(-1928031086) & ID_PC_COC & StringTable.Lookup(-1928051324) & ID_PC_COC & StringTable.Lookup(-1928031053) & ID_PC_COC & StringTable.Lookup(-1928031115) & ID_PC_COC & ""
            Dim dt_TOT As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

            For _currentIndex = 1 To CASI
                DFREQ(_currentIndex) = dt_TOT.Rows(_currentIndex - 1).Item(1) / TOT
            Next

            '-------------------------------------------------------------------------------
            ReDim MX(DOCUMENTI, CASI + 1)

            ' MX keeps dt_WRD's column numbering, so case ic sits at column ic+1 and columns 0 and
            ' 1 stay empty.
            For _currentIndex = 0 To DOCUMENTI - 1
                For ic = 1 To CASI
                    MX(_currentIndex, ic + 1) = dt_WRD.Rows(_currentIndex).Item(ic + 1) : Next
            Next

            '-------------------------------------------------------------------------------
            'NORMALIZZA
            '-------------------------------------------------------------------------------

            For _currentIndex = 0 To DOCUMENTI - 1
                For ic = 1 To CASI
                    ' After this each cell is the row's count as a fraction of its case total,
                    ' e.g. 6 of a case total of 30 becomes 0.2.
                    MX(_currentIndex, ic + 1) = MX(_currentIndex, ic + 1) / dt_COL.Rows(ic - 1).Item(1)
                Next
            Next

            '-------------------------------------------------------------------------------
            'PONDERA le frequenze per documento
            '-------------------------------------------------------------------------------

            DataTools.CurrentCommand = (StringTable.Lookup(-1928030816))
            Dim dt_DOC As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

            Dim RIGHE_DOC As Integer = dt_DOC.Rows.Count

            ' Every TMP row starts from the case weights in DFREQ, so a row never listed in dt_DOC
            ' keeps those weights unchanged.
            For _currentIndex = 1 To TOT
                For ir = 1 To CASI
                    TMP(_currentIndex, ir) = DFREQ(ir)
                Next
            Next

            For _currentIndex = 0 To RIGHE_DOC - 1
                For ir = 1 To CASI
                    RIGA_DOC = dt_DOC.Rows(_currentIndex).Item(1) - 1
                    COL_DOC = ir + 1
                    ' Column 0 of dt_DOC is the 1-based TMP row and column 1 the 1-based dt_WRD
                    ' row, hence the -1. A TMP row listed several times is multiplied once per
                    ' listing, e.g. weight 0.2 times fractions 0.5 and 0.1 gives 0.01.
                    TMP(dt_DOC.Rows(_currentIndex).Item(0), ir) = TMP(dt_DOC.Rows(_currentIndex).Item(0), ir) * MX(dt_DOC.Rows(_currentIndex).Item(1) - 1, ir + 1)
                Next
            Next
            '-------------------------------------------------------------------------------
            ReDim VETT_K(TOT)
            ReDim VETT_PAROLE(TOT)
            ReDim CLUSTER_PAROLA(TOT)
            ReDim CLUSTER_PAROLE_COGNOME(TOT)

            For _currentIndex = 1 To TOT
                NFC = 0 : RIS = 0
                For ic = 1 To CASI
                    VETT_PAROLE(_currentIndex) = VETT_PAROLE(_currentIndex) + TMP(_currentIndex, ic)
                    ' VETT_PAROLE becomes the row total and VETT_K the case with the largest
                    ' value; ties go to the lower case number because the test is strict, and a
                    ' row with no positive value keeps VETT_K = 0.
                    If TMP(_currentIndex, ic) > NFC Then NFC = TMP(_currentIndex, ic) : VETT_K(_currentIndex) = ic
                Next
                For ic = 1 To CASI
                    ' CLUSTER_PAROLA takes the runner-up case, skipping VETT_K; it stays 0 when at
                    ' most one case is positive, and TMP(row, 0) then reads as 0 in the margin
                    ' test below.
                    If ic <> VETT_K(_currentIndex) And TMP(_currentIndex, ic) > RIS Then RIS = TMP(_currentIndex, ic) : CLUSTER_PAROLA(_currentIndex) = ic
                Next

            Next

            '-------------------------------------------------------------------------------
            'crea un DOCUMENTO con le parole importanti secondo CHI_AD
            '-------------------------------------------------------------------------------
            DataTools.CurrentCommand = StringTable.Lookup(-1928027846) & Trim(Str(DataTools.ClusterCount)) & StringTable.Lookup(-1928029553)
            ' Column 0 of row i-1 in TAB_CHI_AD is the reference case for TMP row i, so the table
            ' must have at least TOT rows in the same order; ElementAtOrDefault past the end
            ' returns Nothing.
            Dim TAB_CHI_AD As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

            SOGLIA = 0.5

            For _currentIndex = 1 To TOT
                ' A nonpositive row total is replaced with 0.0001, so the share divisions below
                ' and in the saved table never divide by zero.
                If VETT_PAROLE(_currentIndex) > 0 Then
                    VETT_PAROLE(_currentIndex) = VETT_PAROLE(_currentIndex)
                Else
                    VETT_PAROLE(_currentIndex) = 0.0001
                End If
                ' The first label goes to a row whose top case differs from the reference or whose
                ' top share beats the runner-up share by less than SOGLIA; otherwise the second.
                ' E.g. shares 0.7 and 0.15 differ by 0.55 and, with a matching reference, get the
                ' second label, while 0.6 and 0.3 get the first. Or evaluates both sides for every
                ' row.
                If VETT_K(_currentIndex) <> TAB_CHI_AD.AsEnumerable.ElementAtOrDefault(_currentIndex - 1).Item(0) Or TMP(_currentIndex, VETT_K(_currentIndex)) / VETT_PAROLE(_currentIndex) - TMP(_currentIndex, CLUSTER_PAROLA(_currentIndex)) / VETT_PAROLE(_currentIndex) < SOGLIA Then CLUSTER_PAROLE_COGNOME(_currentIndex) = StringTable.Lookup(-1927844008) Else CLUSTER_PAROLE_COGNOME(_currentIndex) = StringTable.Lookup(-1927839922)
            Next

            '-------------------------------------------------------------------------------
            'CALCOLA LA DISTANZA PER PAROLA
            '-------------------------------------------------------------------------------

            CIT = StringTable.Lookup(-1927869323) : DataTools.DropTableIfExists(CIT)
            ' i_tab holds ClusterCount as a String and is converted implicitly in the loop bounds;
            ' the share columns read TMP(row, 1..ClusterCount), so CASI must be at least
            ' ClusterCount.
            i_tab = DataTools.ClusterCount

            sCSV = StringTable.Lookup(-1928049844)
            ' The statement lists one entry per cluster: clusters 1 to n-1 take one suffix and
            ' cluster n a closing one, e.g. ClusterCount 3 yields fragments for 1 and 2, then a
            ' closing fragment for 3.
            For i = 1 To i_tab - 1
                sCSV = sCSV & StringTable.Lookup(-1927840754) & Trim(Str(i)) & StringTable.Lookup(-1927923519)
            Next
            sCSV = sCSV & StringTable.Lookup(-1927840754) & Trim(Str(CDbl(i_tab))) & StringTable.Lookup(-1927923503)
            DataTools.ExecuteNonQuery(sCSV)

            Dim DtD As DataTable
            DtD = New DataTable
            ' DtD has four fixed columns and then one share column per cluster; the header loop
            ' and the row loop build names from the same prefix and suffix, so the Item lookups
            ' match.
            DtD.Columns.Add(StringTable.Lookup(-1927923488))
            DtD.Columns.Add(StringTable.Lookup(-1928049894))
            DtD.Columns.Add(StringTable.Lookup(-1927923466))
            DtD.Columns.Add(StringTable.Lookup(-1928049876))
            For i = 1 To i_tab - 1
                DtD.Columns.Add(StringTable.Lookup(-1927840754) & Trim(Str(i)) & StringTable.Lookup(-1927861904))
            Next
            DtD.Columns.Add(StringTable.Lookup(-1927840754) & Trim(Str(CDbl(i_tab))) & StringTable.Lookup(-1927861904))

            Dim DTR As DataRow
            For _currentIndex = 1 To TOT
                DTR = DtD.NewRow
                ' Each row records its index, the constant 3, its top case, its label and, per
                ' cluster, TMP over the row total; these shares sum to 1 over all cases when the
                ' row total was positive.
                DTR.Item(StringTable.Lookup(-1927923488)) = Val(_currentIndex)
                DTR.Item(StringTable.Lookup(-1928049894)) = 3
                DTR.Item(StringTable.Lookup(-1927923466)) = VETT_K(_currentIndex)
                DTR.Item(StringTable.Lookup(-1928049876)) = CLUSTER_PAROLE_COGNOME(_currentIndex)
                For i = 1 To i_tab - 1
                    DTR.Item(StringTable.Lookup(-1927840754) & Trim(Str(i)) & StringTable.Lookup(-1927861904)) = TMP(_currentIndex, i) / VETT_PAROLE(_currentIndex)
                Next
                DTR.Item(StringTable.Lookup(-1927840754) & Trim(Str(CDbl(i_tab))) & StringTable.Lookup(-1927861904)) = TMP(_currentIndex, i_tab) / VETT_PAROLE(_currentIndex)
                DtD.Rows.Add(DTR)
            Next

            ' SaveTable fills the table dropped and recreated above, before the ClusterCount-based
            ' command runs on it.
            CIT = StringTable.Lookup(-1927869323) : DataTools.SaveTable(DtD, CIT)


            DataTools.CurrentCommand = StringTable.Lookup(-1928029589) & Trim(Str(DataTools.ClusterCount)) & StringTable.Lookup(-1928029662) & Trim(Str(DataTools.ClusterCount)) & StringTable.Lookup(-1927861904)
            DataTools.ExecuteNonQuery(DataTools.CurrentCommand)

            'VERFICA IL NUMERO DI PAROLE SELEZIONATE
            DataTools.CurrentCommand = (StringTable.Lookup(-1928050613))
            Dim DTX As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            ' PARX and PARY are Objects, so the comparison and subtraction below are late-bound on
            ' whatever types the query returns.
            Dim PARX As Object = DTX.Rows(0).Item(0)
            Dim PARY As Object = DTX.Rows(0).Item(1)

            'NASCONDE LO SPLASH
            My.Forms.ProgressForm.Close() : RestoreLayout()
            Cursor.Current = Cursors.Default

            'VERIFICA SE C'è DIFFERENZA FRA LE PAROLE SELEZIONATE E QUELLE VISUALIZZATE
            If PARX = PARY Then
                ' Equal counts leave Flags(13) False and skip both the report and the rebuild of
                ' the controls.
                MsgBox(DataTools.Messages(1372), MsgBoxStyle.OkOnly)
                DataTools.Flags(13) = False
            Else
                Dim SL As Short = 0
                ' The prompt shows the difference, the TAB_CHI_AD row count and their ratio,
                ' formatted with the looked-up pattern and with one separator string swapped for
                ' another; e.g. 12 of 300 rows gives 0.04 before formatting.
                SL = MsgBox(Str(PARX - PARY) & StringTable.Lookup(-1928048988) & Str(TAB_CHI_AD.Rows.Count) & StringTable.Lookup(-1927855088) & Replace(Format((PARX - PARY) / TAB_CHI_AD.Rows.Count, StringTable.Lookup(-1928048979)), StringTable.Lookup(-1927843413), StringTable.Lookup(-1927843405)) & StringTable.Lookup(-1928048975) & LCase(DataTools.Messages(313)) & StringTable.Lookup(-1927846139) & DataTools.Messages(1373) & StringTable.Lookup(-1927843940) & DataTools.Messages(1519) & StringTable.Lookup(-1927871041) & Str(PARY) & StringTable.Lookup(-1927843940) & DataTools.Messages(920) & StringTable.Lookup(-1927843940) & DataTools.Messages(1371), MsgBoxStyle.YesNo + MsgBoxStyle.Question)

                ' No clears Flags(13) and leaves; Yes sets it to 3 before GenerateReport runs.
                If SL = MsgBoxResult.No Then
                    DataTools.Flags(13) = False : Exit Sub
                Else
                    DataTools.Flags(13) = 3
                End If

                GenerateReport()

                ' The four viewer controls are hidden and ViewPanel disabled after the report and
                ' before RefreshDisplay.
                ViewPanel.Enabled = False : PegoViewer.Visible = False
                PepsoViewer.Visible = False : PesgoViewer.Visible = False : Pe3doViewer.Visible = False

                RefreshDisplay()
                ' EventsEnabled stays False while ClassificationComboBox is refilled and TopValuesRadio is checked, and it
                ' is set back to True only afterwards.
                DataTools.EventsEnabled = False
                ' The list is rebuilt from scratch with four fixed entries and at most one
                ' optional entry.
                ClassificationComboBox.Items.Clear()

                ClassificationComboBox.Items.Add(DataTools.Messages(266))
                ClassificationComboBox.Items.Add(DataTools.Messages(1223))
                ClassificationComboBox.Items.Add(DataTools.Messages(672))
                ClassificationComboBox.Items.Add(DataTools.Messages(1248))

                CIT = StringTable.Lookup(-1928048966) : DataTools.DropTableIfExists(CIT)

                ' UseLegacyConfig was False when this branch was entered, so the Else arm runs
                ' only if one of the calls above changed it.
                If Not DataTools.UseLegacyConfig Then

                    DataTools.CurrentCommand = StringTable.Lookup(-1928037924) : DataTools.ScalarResult = 0 : DataTools.ExecuteScalarCount(DataTools.CurrentCommand, DataTools.ScalarResult) : KRT = DataTools.ScalarResult
                    ' The extra entry is added only when the count is at most 3000 and the first
                    ' language code differs from the looked-up value, e.g. 2500 qualifies and 3001
                    ' does not.
                    If KRT <= 3000 And Not DataTools.LanguageCodes(1) = StringTable.Lookup(-1928049069) Then ClassificationComboBox.Items.Add(DataTools.Messages(308))

                Else

                    ' This arm fills CountResult instead of ScalarResult and adds a different
                    ' message at the same 3000 limit.
                    DataTools.CurrentCommand = StringTable.Lookup(-1928049054) : DataTools.CountResult = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.CountResult)
                    If DataTools.CountResult <= 3000 Then ClassificationComboBox.Items.Add(DataTools.Messages(1360))

                End If

                ClassificationComboBox.Text = (DataTools.Messages(266))
                ClusterRadio.ForeColor = Color.White : TopValuesRadio.ForeColor = Color.Yellow
                TopValuesRadio.Checked = True

                DataTools.EventsEnabled = True

            End If

            ' Reached after the Yes path and the equal-count path; the No path exits earlier,
            ' after the cursor was already reset.
            Cursor.Current = Cursors.Default

        Else
            '-----------------------------------------------
            'CREA LA TABELLA DEI TOTALI
            '-----------------------------------------------
            Dim ir As Integer, ic As Integer, i As Integer, j As Integer
            Dim CIT As String
            Dim i_tab As String, X As Short
            Dim VETT_K() As Integer, NFC As Double
            Dim DOCUMENTI, CASI As Integer
            Dim sCSV As String, RDC As DataTable
            Dim DOC_TOT() As Integer
            Dim tfidf(,) As Double, WRD_SUM() As Double
            Dim MW(,) As Single, MW1(,) As Double
            Dim SOMMA() As Double, CLUSTER_PAROLA() As Integer

            Cursor.Current = Cursors.WaitCursor
            ' Same ProgressForm setup as the other branch, with a different title message.
            My.Forms.ProgressForm.Text = DataTools.Messages(1059)
            My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(422)
            My.Forms.ProgressForm.TextLine2.Text = UCase(DataTools.Messages(219))
            My.Forms.ProgressForm.TextLine1.Visible = True
            My.Forms.ProgressForm.TextLine2.Visible = True
            My.Forms.ProgressForm.TextLine3.Visible = False
            My.Forms.ProgressForm.Choice1.Visible = False
            My.Forms.ProgressForm.Choice2.Visible = False
            My.Forms.ProgressForm.Choice3.Visible = False
            My.Forms.ProgressForm.Choice2.Visible = False
            My.Forms.ProgressForm.BusyBar.Visible = True
            My.Forms.ProgressForm.Show()
            My.Forms.ProgressForm.Refresh()

            CIT = StringTable.Lookup(-1927850723)

            ' DTT's source depends on whether the CIT table exists; either command must yield two
            ' leading non-case columns and then one column per case.
            If DataTools.TableExists(CIT) Then
                DataTools.CurrentCommand = StringTable.Lookup(-1928029263)
            Else
                DataTools.CurrentCommand = StringTable.Lookup(-1928029979)
            End If

            Dim DTT As DataTable = DataTools.GetTable(DataTools.CurrentCommand)

            DOCUMENTI = DTT.Rows.Count
            CASI = DTT.Columns.Count - 2

            ReDim VETT_K(CASI)
            X = DataTools.ClusterCount

            sCSV = StringTable.Lookup(-1928030178)
            ' Clusters 2 to n-1 each get a separator fragment; after a normal exit ir equals
            ' ClusterCount, so cluster n gets the closing fragment, e.g. 5 gives 2, 3, 4, then 5.
            ' With ClusterCount 2 or less the loop does not run and ir stays 2.
            For ir = 2 To DataTools.ClusterCount - 1
                sCSV = sCSV & StringTable.Lookup(-1928029732) & Trim(Str(ir)) & StringTable.Lookup(-1928029820) & Trim(Str(ir)) & StringTable.Lookup(-1927843413)
            Next
            sCSV = sCSV & StringTable.Lookup(-1928029732) & Trim(Str(ir)) & StringTable.Lookup(-1928029820) & Trim(Str(ir)) & StringTable.Lookup(-1928003951)


            RDC = DataTools.GetTable(sCSV)

            For _currentIndex = 0 To RDC.Columns.Count - 1
                ' Row 0 of RDC holds one value per case in column order; it is stored 1-based in
                ' VETT_K as the per-case divisor of the TF term, so RDC must not have more columns
                ' than CASI.
                VETT_K(_currentIndex + 1) = RDC.Rows(0).Item(_currentIndex)
            Next


            ReDim DOC_TOT(DOCUMENTI)
            For _currentIndex = 1 To CASI
                For ic = 0 To DOCUMENTI - 1
                    ' DOC_TOT(row) counts the cases in which the row is nonzero, e.g. a row with
                    ' values in 2 of 4 cases gets 2.
                    If DTT.Rows(ic).Item(_currentIndex + 1) <> 0 Then DOC_TOT(ic + 1) = DOC_TOT(ic + 1) + 1
                Next
            Next

            '-----------------------------------------------------------------
            'CALCOLA LA TABELLA TF-IDF CON I VALORI NORMALIZZATI
            '-----------------------------------------------------------------

            ReDim tfidf(CASI, DOCUMENTI)
            ReDim WRD_SUM(CASI)

            For _currentIndex = 1 To CASI
                For ic = 0 To DOCUMENTI - 1
                    ' Each cell is the value over its case divisor times ln((CASI+1)/DOC_TOT).
                    ' With CASI 4, a row present in 2 cases is weighted ln(2.5) ≈ 0.92 and one
                    ' present in all 4 gets ln(1.25) ≈ 0.22, so the weight stays positive; rows
                    ' with DOC_TOT 0 stay 0.
                    If DOC_TOT(ic + 1) > 0 Then tfidf(_currentIndex, ic + 1) = tfidf(_currentIndex, ic + 1) + (DTT.Rows(ic).Item(_currentIndex + 1) / VETT_K(_currentIndex)) * Math.Log((CASI + 1) / DOC_TOT(ic + 1))
                Next
            Next
            '------------------------------------------------------------------
            For _currentIndex = 1 To CASI
                For ic = 1 To DOCUMENTI
                    ' WRD_SUM becomes each case's Euclidean length over all rows, and dividing by
                    ' it gives every case a unit-length vector, e.g. 3 and 4 become 0.6 and 0.8; a
                    ' case whose cells are all 0 has length 0, and Double division then yields
                    ' NaN.
                    WRD_SUM(_currentIndex) = WRD_SUM(_currentIndex) + (tfidf(_currentIndex, ic)) ^ 2
                Next
            Next

            For _currentIndex = 1 To CASI
                WRD_SUM(_currentIndex) = Math.Sqrt(WRD_SUM(_currentIndex))
            Next

            For _currentIndex = 1 To CASI
                For ic = 1 To DOCUMENTI
                    tfidf(_currentIndex, ic) = tfidf(_currentIndex, ic) / WRD_SUM(_currentIndex)
                Next
            Next

            ' The command runs before the DW query reads its data; DW supplies a key, a 1-based
            ' DTT row number and a count in columns 0, 1 and 2.
            DataTools.CurrentCommand = StringTable.Lookup(-1928029802) : DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
            DataTools.CurrentCommand = (StringTable.Lookup(-1928029851))
            Dim DW As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            Dim RIGHE As Integer = DW.Rows.Count
            Dim COLONNE As Integer = DW.Columns.Count
            ' MW is stored as MW(column, row) in Single; column 2 is zeroed for each row so it can
            ' build up the weight computed later. On an exception the message is shown and the
            ' remaining rows stay unfilled.
            ReDim MW(COLONNE, RIGHE)
            Try
                For _currentIndex = 0 To RIGHE - 1
                    For j = 0 To COLONNE - 1
                        MW(j, _currentIndex) = DW.Rows(_currentIndex).Item(j)
                        MW(2, _currentIndex) = 0
                    Next
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            DataTools.CurrentCommand = (StringTable.Lookup(-1928028548))
            Dim DV As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            Dim CO As Integer = DV.Rows.Count
            ' K2 is the key in DV's last row and is used as the largest key, so DV must be sorted
            ' ascending by key; VETT_K is reused, sized by K2, and holds column 1 per key as the
            ' divisor of the second TF term.
            Dim K2 As Integer = DV.Rows(CO - 1).Item(0)
            ReDim VETT_K(K2)

            For _currentIndex = 1 To CO
                VETT_K(DV.Rows(_currentIndex - 1).Item(0)) = DV.Rows(_currentIndex - 1).Item(1)
            Next

            DataTools.CurrentCommand = (StringTable.Lookup(-1928028279))
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalarValue(DataTools.CurrentCommand, DataTools.ScalarResult)
            ' F is both the numerator of the second IDF term and the size of DTD_NORM, so every
            ' key in DW must be at most F.
            Dim F As Integer = DataTools.ScalarResult

            Dim DTD_NORM(F) As Double
            ReDim DOC_TOT(DOCUMENTI)
            Try
                For _currentIndex = 0 To RIGHE - 1
                    ' DOC_TOT is reset and now counts DW rows per DTT row number, the frequency
                    ' used by the second IDF term.
                    DOC_TOT(DW.Rows(_currentIndex).Item(1)) = DOC_TOT(DW.Rows(_currentIndex).Item(1)) + 1
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Try
                For _currentIndex = 0 To RIGHE - 1
                    ' Same weighting as the first level: count over the key's divisor times
                    ' ln((F+1)/DOC_TOT(row)); e.g. F 9 and a row seen 5 times gives ln(2) ≈ 0.69.
                    MW(2, _currentIndex) = MW(2, _currentIndex) + (DW.Rows(_currentIndex).Item(2) / VETT_K(DW.Rows(_currentIndex).Item(0))) * Math.Log((F + 1) / DOC_TOT(DW.Rows(_currentIndex).Item(1)))
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            For _currentIndex = 0 To RIGHE - 1
                ' DTD_NORM adds up the squared weights per key; a running total of 0 is set to
                ' 0.001 so the division below never divides by zero, and its root is about 0.032.
                DTD_NORM(MW(0, _currentIndex)) = DTD_NORM(MW(0, _currentIndex)) + MW(2, _currentIndex) ^ 2
                If DTD_NORM(MW(0, _currentIndex)) = 0 Then DTD_NORM(MW(0, _currentIndex)) = 0.001
            Next
            For _currentIndex = 1 To F
                DTD_NORM(_currentIndex) = Math.Sqrt(DTD_NORM(_currentIndex))
            Next
            For _currentIndex = 0 To RIGHE - 1
                ' After this each key's weights form a unit-length vector.
                MW(2, _currentIndex) = MW(2, _currentIndex) / DTD_NORM(MW(0, _currentIndex))
            Next
            ReDim MW1(CASI, F)
            For ic = 1 To CASI
                For _currentIndex = 0 To RIGHE - 1
                    ' MW1(case, key) sums, over the key's rows, its weight times the case's TF-IDF
                    ' value at that DTT row; both vectors have unit length, so this is their
                    ' cosine similarity.
                    MW1(ic, MW(0, _currentIndex)) = MW1(ic, MW(0, _currentIndex)) + MW(2, _currentIndex) * tfidf(ic, MW(1, _currentIndex))
                Next
            Next
            CIT = StringTable.Lookup(-1928064631) : DataTools.DropTableIfExists(CIT)

            DataTools.CurrentCommand = StringTable.Lookup(-1928028342) : DataTools.ExecuteNonQuery(DataTools.CurrentCommand)

            Dim DTR As DataRow

            Dim DtD19 As New DataTable
            DtD19.Columns.Add(StringTable.Lookup(-1928057846))
            DtD19.Columns.Add(StringTable.Lookup(-1928028379))
            DtD19.Columns.Add(StringTable.Lookup(-1927868921))

            DataTools.CurrentCommand = (StringTable.Lookup(-1928028364))
            ' DwZ supplies a key in column 0 and a case number in column 1, which must lie within
            ' 1..CASI to index MW1.
            Dim DwZ As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            ' F now becomes the DwZ row count and keeps it for the share loops below, which index
            ' NEW_MM, SOMMA and CLUSTER_PAROLA, all sized by at least CO, so this count must not exceed CO.
            F = DwZ.Rows.Count

            Try
                For i = 0 To F - 1
                    DTR = DtD19.NewRow
                    DTR.Item(StringTable.Lookup(-1928057846)) = DwZ.Rows(i).Item(0)
                    DTR.Item(StringTable.Lookup(-1928028379)) = DwZ.Rows(i).Item(1)
                    j = DwZ.Rows(i).Item(1)
                    ' Each DtD19 row copies the key and case from DwZ and adds the matching MW1
                    ' score.
                    DTR.Item(StringTable.Lookup(-1927868921)) = MW1(j, DwZ.Rows(i).Item(0))
                    DtD19.Rows.Add(DTR)
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            CIT = (StringTable.Lookup(-1928064631)) : DataTools.SaveTable(DtD19, CIT)

            ' Positive MW1 values stay in their key's column, so NEW_MM(case, j) holds key j, and
            ' the other cells of the row stay 0.
            Dim NEW_MM(CASI, Math.Max(CO, K2)) As Double
            For _currentIndex = 1 To CASI
                j = 0
                For i = 1 To K2
                    If MW1(_currentIndex, i) > 0 Then j = j + 1 : NEW_MM(_currentIndex, i) = MW1(_currentIndex, i)
                Next
            Next

            '-------------------------------------------------------------
            '-------------------------------------------------------------
            '-------------------------------------------------------------
            'RICERCA IL MASSIMO PER OGNI PAROLA DOPO NORMALIZZAZIONE
            '-------------------------------------------------------------
            ReDim SOMMA(CO)
            ReDim CLUSTER_PAROLA(CO)

            For _currentIndex = 1 To CASI
                For i = 1 To F
                    ' SOMMA(key) totals a key's positive scores over all cases, and the next loop
                    ' divides by it, so each key's shares add to 1, e.g. 0.3 and 0.1 become 0.75
                    ' and 0.25; keys with no positive score keep 0 and are never divided.
                    SOMMA(i) = SOMMA(i) + NEW_MM(_currentIndex, i)
                Next
            Next

            For _currentIndex = 1 To F
                For i = 1 To CASI
                    If NEW_MM(i, _currentIndex) > 0 Then NEW_MM(i, _currentIndex) = NEW_MM(i, _currentIndex) / SOMMA(_currentIndex)
                Next
            Next

            For _currentIndex = 1 To F
                NFC = 0
                For i = 1 To CASI
                    ' CLUSTER_PAROLA(key) is the case with the largest share, with the lower case
                    ' number winning ties; it stays 0 when the key has no positive share.
                    If NEW_MM(i, _currentIndex) > NFC Then NFC = NEW_MM(i, _currentIndex) : CLUSTER_PAROLA(_currentIndex) = i
                Next
            Next

            '-----------------------------------------------------------
            '-----------------------------------------------------------
            '-----------------------------------------------------------

            i_tab = CASI
            ' i_tab now holds CASI, so this table gets one share column per case rather than per
            ' cluster.
            CIT = (StringTable.Lookup(-1928064608)) : DataTools.DropTableIfExists(CIT)

            sCSV = StringTable.Lookup(-1928029006)
            ' As before, cases 1 to n-1 get a separator fragment, and after the loop ir equals
            ' CASI, so case n gets the closing one.
            For ir = 1 To i_tab - 1
                sCSV = sCSV & StringTable.Lookup(-1928029182) & Trim(Str(ir)) & StringTable.Lookup(-1927923519)
            Next
            sCSV = sCSV & StringTable.Lookup(-1928029182) & Trim(Str(ir)) & StringTable.Lookup(-1927923503)
            DataTools.ExecuteNonQuery(sCSV)

            Dim DtD88 As New DataTable
            DtD88.Columns.Add(StringTable.Lookup(-1928057846))
            DtD88.Columns.Add(StringTable.Lookup(-1928029167))
            DtD88.Columns.Add(StringTable.Lookup(-1928029152))

            For ic = 1 To i_tab
                Dim colum As New DataColumn()
                ' Share columns reuse the DtD19 score column name with the case number appended,
                ' so each case's share lands in its own named column.
                colum.ColumnName = StringTable.Lookup(-1927868921) & Trim(Str(ic))
                DtD88.Columns.Add(colum)
            Next

            DataTools.CurrentCommand = StringTable.Lookup(-1928028364)
            ' DW88 comes from the same query as DwZ; column 3 of each row is the key that selects
            ' the per-case shares and the top case.
            Dim DW88 As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            F = DW88.Rows.Count

            Dim append As Boolean = False
            Try
                For i = 0 To F - 1
                    DTR = DtD88.NewRow
                    For _currentIndex = 1 To CASI
                        ' The three fixed fields are rewritten with the same values on every pass
                        ' of the case loop; only the share column changes per case.
                        DTR.Item(StringTable.Lookup(-1928057846)) = Val(DW88.Rows(i).Item(0))
                        DTR.Item(StringTable.Lookup(-1928029167)) = DW88.Rows(i).Item(1)
                        DTR.Item(StringTable.Lookup(-1928029152)) = CLUSTER_PAROLA(DW88.Rows(i).Item(3))
                        DTR.Item(StringTable.Lookup(-1927868921) & Trim(Str(_currentIndex))) = NEW_MM(_currentIndex, DW88.Rows(i).Item(3))
                    Next
                    DtD88.Rows.Add(DTR)
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            CIT = (StringTable.Lookup(-1928064608)) : DataTools.SaveTable(DtD88, CIT)

            DataTools.CurrentCommand = (StringTable.Lookup(-1928029131))
            ' Runs last, after the share table has been saved.
            DataTools.ExecuteNonQuery(DataTools.CurrentCommand)

            Cursor.Current = Cursors.Default

        End If
    End Sub

End Class
