' Drives the chart form's text-coding views. Selection changes on the classification, tab and list
' combo boxes all lead into HandleCommandClick, which disables the export buttons and then runs
' the query and drawing routine that matches the chosen menu text. OnTabChanged and OnListChanged
' re-enter that handler, or ComboBox05's handler, for whichever viewer is visible.
' SubmitSearchInput passes the chosen subcorpus and lemma setting through DataTools.OptionValues
' to a modal table form, and ExportToFiles writes word lists through two save dialogs.
' UseLegacyConfig chooses command strings and messages throughout, and the shared fields
' CurrentCommand and ScalarResult are overwritten before each query.
Imports System.Math

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

#Region "NGrammi"

#End Region

#Region "Doc_TextCoding_Correlazioni"

    ''' <summary>
    ''' CorrelationFlag is set to True on every entry, even when the form is not ready. Only the
    ''' Messages(1248) branch clears it, so Messages(672) draws BuildChart2 with the flag True and
    ''' Messages(1248) draws it with the flag False.
    ''' </summary>
    Private Sub HandleCommandClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassificationComboBox.SelectedIndexChanged
        CorrelationFlag = True

        If IsReady = False Then Exit Sub
        If UseLegacyConfig = False Then
            Timer01.Enabled = False
            LanguageCodes(7) = String.Empty
            ' These three buttons are disabled only outside legacy configuration and when option
            ' 13 is 3. Closing the progress form below depends on option 13 alone.
            If DataTools.OptionValues(13) = 3 Then
                Button08.Enabled = False ' DOCs
                Me.Button04.Enabled = False
                Button10.Enabled = False
            End If
        End If
        If DataTools.OptionValues(13) = 3 Then
            My.Forms.ProgressForm.Close()
        End If

        If UseLegacyConfig = False Then
            Button20.Enabled = False
            Button17.Enabled = False
            Button16.Enabled = False
            Button20.Enabled = False
            Button21.Enabled = False
            Button22.Enabled = False
            Button18.Enabled = False
            Button23.Enabled = False
            Button23.Enabled = False
        End If

        ' This is the label the selection is compared against for the documents view, or the
        ' periods view in legacy configuration. Each configuration takes it from a different
        ' message entry.
        Dim docsItem As String
        If UseLegacyConfig = False Then
            docsItem = Messages(308)
        Else
            docsItem = Messages(1360)
        End If ' Documents
        PanelPreMenu.Visible = False
        dp_Comunalities.Visible = False

        ' The selection text is matched against the message entries in turn, and each matching
        ' branch exits. Text that matches none leaves buttons disabled and panels hidden, with
        ' nothing redrawn.
        Dim Menuitem_HtmlTextCoding_Click As String = ClassificationComboBox.Text
        If Menuitem_HtmlTextCoding_Click = Messages(266) Then ' Correspondence Analysis - W.Table
            ' NeedsUpdate is set before CheckRegistrationValue and read again after it. The
            ' command runs only when the string passes lnumeric and NeedsUpdate is still True
            ' after the check; BuildGraph runs either way.
            DataTools.NeedsUpdate = True
            Dim xOK As Short = 0
            Dim aaas5 As String = GetString(-1927850622)
            If DataTools.lnumeric(aaas5) Then xOK = 1
            aaas5 = GetString(-1927850512)
            DataTools.CheckRegistrationValue(aaas5)
            If xOK = 1 And DataTools.NeedsUpdate = True Then
                CurrentCommand = GetString(-1927857291)
                RunCommand(CurrentCommand)
            End If


            BuildGraph()
            Exit Sub

        End If
        If Menuitem_HtmlTextCoding_Click = Messages(1223) Then ' Correspondence Analysis - Table
            ' This mirrors the branch above with the opposite test: the command runs only if
            ' NeedsUpdate is still False after the registration check.
            DataTools.NeedsUpdate = False
            Dim xOK As Short = 0
            Dim aaas5 As String = GetString(-1927850594)
            If DataTools.lnumeric(aaas5) Then xOK = 1
            aaas5 = GetString(-1927850512)
            DataTools.CheckRegistrationValue(aaas5)
            If xOK = 1 And DataTools.NeedsUpdate = False Then
                CurrentCommand = GetString(-1927857354)
                RunCommand(CurrentCommand)
            End If


            BuildGraph()
            Exit Sub

        End If
        If Menuitem_HtmlTextCoding_Click = Messages(1248) Then ' Documents.period
            CorrelationFlag = False
            BuildChart2()
            Exit Sub
        End If
        If Menuitem_HtmlTextCoding_Click = Messages(672) Then
            BuildChart2()
            Exit Sub
        End If
        If Menuitem_HtmlTextCoding_Click = docsItem Then
            If UseLegacyConfig = False Then
                CurrentCommand = GetString(-1928114475) ' Documents
            Else
                CurrentCommand = GetString(-1928114619) ' Periods
            End If

            ' ScalarResult starts at 0 and is read back after CountRows as the row count used for
            ' the limit test.
            ScalarResult = 0
            CountRows(CurrentCommand, ScalarResult)
            Dim aaa As Integer = ScalarResult


            ' Up to 3000 rows are accepted. At 3001 a message quoting the count is shown (Str
            ' gives " 3001"), and nothing is loaded.
            If aaa > 3000 Then
                MsgBox(GetString(-1928114234) & Str(aaa) & GetString(-1928114207))
                Exit Sub
            End If

            If UseLegacyConfig = False Then
                ' The data and result flags are cleared and the form is marked busy before
                ' LoadChartData runs.
                _hasData = False
                _hasResults = False
                _isBusy = True
                ErrorCode = 9998
                ErrorCode = 0
                Button18.Enabled = False
                Button23.Enabled = False
            End If

            PanelPreMenu.Visible = False
            dp_Comunalities.Visible = False
            LoadChartData()

            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' ComboBox03 text is reset only when its group box is shown, and then each visible viewer is
    ''' redrawn. If both PegoViewer and PesgoViewer are visible, both handlers run in that order,
    ''' each after its own CheckRegistrationValue call.
    ''' </summary>
    Private Sub OnTabChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox02.SelectedIndexChanged
        Dim indexKey As String

        If IsReady = False Then Exit Sub

        If UseLegacyConfig = False Then


            Button20.Enabled = False
            Button17.Enabled = False
            Button16.Enabled = False
            Button23.Enabled = False
            Button20.Enabled = False
            Button21.Enabled = False
            Button22.Enabled = False
            Button23.Enabled = False
            If GroupBox03.Visible = True Then
                ComboBox03.Text = GetString(-1927844832)
            End If

        End If

        If PegoViewer.Visible = True Then

            indexKey = GetString(-1927850051) '{DocTextCoding}

            DataTools.CheckRegistrationValue(indexKey)
            HandleCommandClick(ClassificationComboBox, New System.EventArgs)
        End If


        If PesgoViewer.Visible = True Then

            indexKey = GetString(-1927850051) '{DocTextCoding}

            DataTools.CheckRegistrationValue(indexKey)
            ComboBox05_SelectedIndexChanged(ComboBox05, New System.EventArgs)

        End If


    End Sub

    ''' <summary>
    ''' This follows the same flow as OnTabChanged, triggered by the list combo box, whose text also
    ''' sets the lemma option read in SubmitSearchInput.
    ''' </summary>
    Private Sub OnListChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox06.SelectedIndexChanged
        Dim indexKey As String

        If IsReady = False Then Exit Sub

        If UseLegacyConfig = False Then


            Button20.Enabled = False
            Button17.Enabled = False
            Button16.Enabled = False
            Button20.Enabled = False
            Button21.Enabled = False
            Button22.Enabled = False
            Button23.Enabled = False
            If GroupBox03.Visible = True Then
                ComboBox03.Text = GetString(-1927844832)
            End If
            Button23.Enabled = False

        End If

        If PegoViewer.Visible = True Then

            indexKey = GetString(-1927850051) '{DocTextCoding}

            DataTools.CheckRegistrationValue(indexKey)
            HandleCommandClick(ClassificationComboBox, New System.EventArgs)
        End If


        If PesgoViewer.Visible = True Then

            indexKey = GetString(-1927850051) '{DocTextCoding}

            DataTools.CheckRegistrationValue(indexKey)
            ComboBox05_SelectedIndexChanged(ComboBox05, New System.EventArgs)

        End If


    End Sub

    ''' <summary>
    ''' The subcorpus selection handler is reused, so the button reopens the table form for the
    ''' current selection without changing it.
    ''' </summary>
    Private Sub OnDetailsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailsButton.Click

        If IsReady = False Then Exit Sub

        SubmitSearchInput(ComboBoxDocSottocorpora, New System.EventArgs)

    End Sub

    Private Sub SubmitSearchInput(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxDocSottocorpora.SelectedIndexChanged

        If IsReady = False Then Exit Sub

        ' With no subcorpus text there is nothing to pass on, so the table form is not opened.
        If ComboBoxDocSottocorpora.Text = String.Empty Then Exit Sub

        Dim xOK As Short = 0
        Dim aaas5 As String = GetString(-1927842126)
        If DataTools.lnumeric(aaas5) Then xOK = 1

        ' When the lnumeric test fails, the current classification view is rebuilt first through
        ' HandleCommandClick.
        If xOK <> 1 Then
            HandleCommandClick(ClassificationComboBox, New System.EventArgs)
        End If

        ' Options 17, 15 and 16 are all set before the modal form opens. Option 15 is 2 only when
        ' the list text equals one fixed string.
        DataTools.OptionValues(17) = SelectedWordColumn

        If ComboBox06.Text = GetString(-1927850076) Then
            DataTools.OptionValues(15) = 2 ' CHECK LEMMAS YES/NO 
        Else
            DataTools.OptionValues(15) = 1
        End If

        MultiFilterActive = True
        ' Val reads the leading number of the text, so "12 docs" gives 12 and text with no leading
        ' digits gives 0.
        DataTools.OptionValues(16) = Val(ComboBoxDocSottocorpora.Text)


        LanguageCodes(12) = GetString(-1927850072)

        ' ShowDialog blocks until FormTabTables closes. LanguageCodes(12) and MultiFilterActive
        ' therefore hold their values only while that form is open, and they are reset right
        ' after.
        My.Forms.FormTabTables.ShowDialog()
        Progress = 3
        LanguageCodes(12) = String.Empty
        MultiFilterActive = False


    End Sub

    ''' <summary>
    ''' Writes up to two text files. The first holds one line per document and word that passes the
    ''' score filter, in one of two layouts chosen by lnumeric(Paths(1)). The second lists every row
    ''' of a word index query. Cancelling either dialog ends the method, and cancelling the second
    ''' leaves the first already written.
    ''' </summary>
    Private Sub ExportToFiles(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button08.Click
        Dim dtpivot As String = Nothing
        '**********************
        CurrentCommand = GetString(-1928057485)
        ScalarResult = 0
        QueryCount(CurrentCommand, ScalarResult)
        '***********************

        If UseLegacyConfig = False Then
            ' Trim removes the leading space Str puts before positive numbers; for example Str(42)
            ' is " 42". The count comes from ScalarResult here and from SubsetCount in legacy
            ' configuration.
            dtpivot = UCase(LicenseKey) & GetString(-1927842872) & Trim(Str(ScalarResult)) & GetString(-1928114179)
        Else
            dtpivot = UCase(LicenseKey) & GetString(-1927842872) & Trim(Str(SubsetCount)) & GetString(-1928114291)
        End If
        Dim saveFileDialog1 As New Windows.Forms.SaveFileDialog

        saveFileDialog1.FileName = dtpivot
        saveFileDialog1.Filter = GetString(-1927930467)
        saveFileDialog1.Title = GetString(-1927930448)
        saveFileDialog1.InitialDirectory = InitialDirectory
        ' Or evaluates both sides. A cancelled dialog or an empty name exits before any file is
        ' written.
        If saveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Or saveFileDialog1.FileName = String.Empty Then Exit Sub
        Dim xOK As Short = 0
        ' xOK picks the layout. When Paths(1) fails lnumeric, each line starts with a label built
        ' from the document number; otherwise labels come from an index table.
        If DataTools.lnumeric(Paths(1)) Then xOK = 1
        Dim indexKey As String = GetString(-1928116343)
        DataTools.CheckRegistrationValue(indexKey)

        'Documents X Words
        CurrentCommand = GetString(-1928114275)
        RunCommand(CurrentCommand)
        If xOK <> 1 Then
            Dim DB_Doc As New System.Data.DataTable()
            DB_Doc.Columns.Add(GetString(-1927917366)) '"List"
            Try
                Dim outFile As String = saveFileDialog1.FileName
                PrepareOutputFile(outFile)

                ' The writer appends (second argument True), so the new lines follow whatever
                ' PrepareOutputFile leaves in the file.
                Using sw As New IO.StreamWriter(saveFileDialog1.FileName, True, System.Text.Encoding.UTF8)

                    ' A document with no rows is skipped, and the loop goes on with the later
                    ' documents.
                    For i = 1 To SubsetCount
                        ' Trim(rowText) strips the space Str adds before the document number is
                        ' spliced into each placeholder of the per-document query.
                        Dim rowText As String = Str(i)
                        If UseLegacyConfig = False Then
                            CurrentCommand = GetString(-1928008307) & Trim(rowText) & GetString(-1928008260) & Trim(rowText) & GetString(-1928008360) & Trim(rowText) & GetString(-1928008260) & Trim(rowText) & GetString(-1928015130) & Trim(rowText) & GetString(-1928015212)
                        Else
                            CurrentCommand = GetString(-1928008307) & Trim(rowText) & GetString(-1928015172) & Trim(rowText) & GetString(-1928015270) & Trim(rowText) & GetString(-1928015172) & Trim(rowText) & GetString(-1928014877) & Trim(rowText) & GetString(-1928015212)
                        End If
                        Dim ds3 = QueryTable(CurrentCommand)
                        Dim LenRecordSet As Integer = ds3.Rows.Count
                        If LenRecordSet > 0 Then
                            For k As Integer = 0 To LenRecordSet - 1
                                ' A row is written only when column 1 is at least 3.84 and column
                                ' 2 is above zero. A non-numeric column 1 gives Val 0, so that row
                                ' is skipped.
                                If Val(ds3.Rows(k).Item(1)) >= 3.84 And Val(ds3.Rows(k).Item(2)) > 0 Then
                                    Dim pSWord As String = Nothing
                                    Dim pOWord As String = Nothing
                                    ' Numbers below 10 get a fixed prefix before their digits, so
                                    ' document 7 becomes that prefix plus "7", while 12 stays
                                    ' "12".
                                    If i < 10 Then
                                        pOWord = GetString(-1927862557) & Format(Trim(Str(i)), String.Empty)
                                    Else
                                        pOWord = Format(Trim(Str(i)), String.Empty)
                                    End If
                                    pSWord = GetString(-1927923032) & pOWord & GetString(-1927825843)

                                    pSWord = pSWord + Trim(Format(ds3.Rows(k).Item(0), String.Empty)) & GetString(-1927825843)
                                    Dim jj As Integer
                                    ' The rounded score is capped at 999.
                                    If Int(Round(Val(ds3.Rows(k).Item(1)))) > 999 Then
                                        jj = 999
                                    Else
                                        jj = Int(Round(Val(ds3.Rows(k).Item(1))))
                                    End If
                                    ' Round sends midpoints to the even neighbour, and this step
                                    ' turns the result into round-half-up below the cap. For 4.5,
                                    ' Round gives 4 and the difference is 0.5, so jj becomes 5.
                                    ' For 5.5, Round already gives 6 and the difference is -0.5,
                                    ' so jj stays 6. For 1200.3, jj stays 999.
                                    If Val(ds3.Rows(k).Item(1)) - jj >= 0.5 And jj < 999 Then
                                        jj += 1
                                    End If
                                    pSWord = pSWord & Trim(Str(jj))
                                    sw.WriteLine(pSWord)
                                    ' Each written word also goes into DB_Doc, so a word passing
                                    ' the filter in several documents adds several rows.
                                    Dim Row As System.Data.DataRow = DB_Doc.NewRow
                                    Row(GetString(-1927917366)) = Trim(Format(ds3.Rows(k).Item(0), String.Empty))
                                    DB_Doc.Rows.Add(Row)
                                End If
                            Next
                        Else
                            Continue For
                        End If
                    Next

                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                ' Finally also runs after an error, so the completion message follows the error
                ' message.
                MessageBox.Show(Messages(1709))
            End Try
            ' Saving happens after the Try, so it runs even when writing failed, keeping whatever
            ' rows were added before the error.
            indexKey = GetString(-1928116343)
            DataTools.SaveTable(DB_Doc, indexKey)
        Else

            Dim DB_RipDoc As New System.Data.DataTable()

            DB_RipDoc.Columns.Add(GetString(-1927917366)) '"List"

            If UseLegacyConfig = False Then
                CurrentCommand = GetString(-1928014957) ' Index{DOC}
            Else
                CurrentCommand = GetString(-1928015063) ' Index{Periods}

            End If
            ' ds1 supplies the labels, row i-1 for document i. It needs at least SubsetCount rows,
            ' otherwise Rows(i - 1) throws inside the Try and the message below is shown.
            Dim ds1 = QueryTable(CurrentCommand)
            Try

                Dim outFile As String = saveFileDialog1.FileName
                PrepareOutputFile(outFile)

                Using swd As New IO.StreamWriter(saveFileDialog1.FileName, True, System.Text.Encoding.UTF8)

                    For i = 1 To SubsetCount
                        Dim rowText As String = Str(i)

                        If UseLegacyConfig = False Then
                            CurrentCommand = GetString(-1928008307) & Trim(rowText) & GetString(-1928008260) & Trim(rowText) & GetString(-1928008360) & Trim(rowText) & GetString(-1928008260) & Trim(rowText) & GetString(-1928015130) & Trim(rowText) & GetString(-1928015212)
                        Else
                            CurrentCommand = GetString(-1928008307) & Trim(rowText) & GetString(-1928015172) & Trim(rowText) & GetString(-1928015270) & Trim(rowText) & GetString(-1928015172) & Trim(rowText) & GetString(-1928014877) & Trim(rowText) & GetString(-1928015212)
                        End If
                        Dim ds3_ = QueryTable(CurrentCommand)

                        Dim LenRecordSet As Integer = ds3_.Rows.Count
                        If LenRecordSet > 0 Then
                            For k As Integer = 0 To LenRecordSet - 1
                                ' This applies the same filter as the other branch, except that
                                ' column 2 is compared without Val.
                                If Val(ds3_.Rows(k).Item(1)) >= 3.84 And ds3_.Rows(k).Item(2) > 0 Then
                                    Dim pSWord As String = Nothing
                                    pSWord = Trim(Format(ds1.Rows(i - 1).Item(1), String.Empty)) & GetString(-1927825843)
                                    pSWord = pSWord + Trim(Format(ds3_.Rows(k).Item(0), String.Empty)) & GetString(-1927825843)
                                    Dim jj As Integer
                                    ' Only the cap and Math.Round apply here, without the half-up
                                    ' step, so a score of 4.5 gives 4 and 5.5 gives 6.
                                    If Int(Round(Val(ds3_.Rows(k).Item(1)))) > 999 Then
                                        jj = 999
                                    Else
                                        jj = Int(Round(Val(ds3_.Rows(k).Item(1))))
                                    End If
                                    pSWord = pSWord & Trim(Str(jj))
                                    swd.WriteLine(pSWord)
                                    Dim Row As System.Data.DataRow = DB_RipDoc.NewRow
                                    Row(GetString(-1927917366)) = Trim(Format(ds3_.Rows(k).Item(0), String.Empty))
                                    DB_RipDoc.Rows.Add(Row)
                                End If
                            Next
                        Else
                            Continue For
                        End If
                    Next
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                MessageBox.Show(Messages(1709))
            End Try
        End If


        'INDICI delle WORDs 
        dtpivot = GetString(-1927955006)
        ' The second file's default name joins two fixed strings. Cancelling this dialog ends the
        ' method after the first file has been written.
        dtpivot = dtpivot & GetString(-1928114348)
        Dim saveFileDialog8 As New Windows.Forms.SaveFileDialog

        saveFileDialog8.FileName = dtpivot
        saveFileDialog8.Filter = GetString(-1928114337)
        saveFileDialog8.Title = GetString(-1928114316)
        saveFileDialog8.InitialDirectory = InitialDirectory
        If saveFileDialog8.ShowDialog <> Windows.Forms.DialogResult.OK Or saveFileDialog8.FileName = String.Empty Then Exit Sub

        'Index{Words}
        CurrentCommand = GetString(-1928114429)
        Dim ds As Data.DataTable = QueryTable(CurrentCommand)
        Dim LenRec = ds.Rows.Count
        Try
            Dim outFile As String = saveFileDialog8.FileName
            PrepareOutputFile(outFile)

            ' No encoding is passed here, so StreamWriter's default UTF-8 without a byte order
            ' mark applies. Each index row becomes one trimmed line.
            Using swd As New IO.StreamWriter(saveFileDialog8.FileName, True)

                For i = 0 To LenRec - 1
                    swd.WriteLine(Trim(Format(ds.Rows(i).Item(0), String.Empty)))
                Next
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            MessageBox.Show(Messages(1709))
        End Try


    End Sub

    ''' <summary>
    ''' State is saved and ErrorCode set to 2222 before Close, so code that runs while the form
    ''' closes sees both.
    ''' </summary>
    Private Sub OnCloseClick() Handles Button11.Click
        SaveCurrentState()
        ErrorCode = 2222
        Close()
    End Sub

#End Region

End Class
