' Exports the tables shown on this form to files the user picks, from the TastoSalva click
' handler. The handler first compares DataTools.LanguageCodes(12) with StringTable entries to
' choose a branch. Inside a branch it may branch again on TabControl1.SelectedIndex,
' DictionaryMode, AnalysisParams(15) or AnalysisSettings(49). Most branches take a DataTable from
' a grid's DataSource and offer a SaveFileDialog rooted at DataTools.InitialDirectory. They then
' pass the table to DataTools.WriteDataTableToFile and report its Boolean result with MsgBox.
' Other branches hand off to ExportKeywordTables, ExportSentenceTables or
' DataTools.ExportGridToFile, and one writes sentence text row by row with a StreamWriter.
Imports System.IO
Imports System.Text
Namespace GalleFen
Partial Public Class FormTabTables
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "EXPORT TO EXCEL"


    ''' <summary>
    ''' EXPORT RESULTS IN EXCEL
    ''' </summary>
    ''' <param name="e"></param>
    ''' <param name="as"></param>
    ''' <remarks></remarks>
    Private Sub ExportTablesToFiles(ByVal e As System.Object, ByVal [as] As System.EventArgs) Handles TastoSalva.Click

        '***********************************************************************
        '
        '                  TAB. DICTIONARY AND DOCUMENTS 
        '
        '***********************************************************************
        If DataTools.LanguageCodes(12) = StringTable.GetString(-1927851933) _
        Then

            ' In this branch SelectedIndex 1 exports the DataGridView4 table. Any other index
            ' falls to the DictionaryMode test below.
            If TabControl1.SelectedIndex = 1 Then
                Dim dtDocuments As New DataTable
                ' TryCast returns the grid's own bound DataTable reference, so the New DataTable
                ' made on the line above is discarded. The result is Nothing when DataSource holds
                ' anything other than a DataTable.
                dtDocuments = TryCast(DataGridView4.DataSource, DataTable)
                Dim sSave As New SaveFileDialog
                sSave.Filter = StringTable.GetString(-1927869090)
                sSave.Title = StringTable.GetString(-1927869077)
                ' The suggested name joins DataTools.LicenseKey with a StringTable suffix. The
                ' user can still change it in the dialog.
                sSave.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250772)
                sSave.InitialDirectory = DataTools.InitialDirectory
                ' And evaluates both operands, but ShowDialog runs first, so the file-name check
                ' happens after the dialog closes. Cancel skips the write and the message.
                If sSave.ShowDialog = DialogResult.OK And sSave.FileName <> String.Empty Then
                    Cursor.Current = Cursors.WaitCursor
                    ' The fourth argument is the same text the Else branch shows. A result of True
                    ' is the only outcome that shows message 1709.
                    If DataTools.WriteDataTableToFile(sSave.FileName, dtDocuments, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                        MsgBox(DataTools.Messages(1709))
                    Else
                        ' This text matches what was passed to WriteDataTableToFile as its fourth
                        ' argument.
                        MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                    End If
                    ' The default cursor is restored after either message, once the user has
                    ' closed it.
                    Cursor.Current = Cursors.Default
                End If

            Else
                ' DictionaryMode 1 exports only the DataGridView2 table. Any other value offers
                ' two successive dialogs, one for DataGridView2 and one for DataGridView3.
                If DataTools.DictionaryMode = 1 Then
                    ' EXPORT DICTIONARY
                    Dim dtWords As New DataTable
                    dtWords = TryCast(DataGridView2.DataSource, DataTable)
                    ' These lines rename columns on the bound table itself, not on a copy, so the
                    ' new names stay after the export. The table needs at least five columns, or
                    ' Columns(4) raises IndexOutOfRangeException.
                    dtWords.Columns(0).ColumnName = StringTable.GetString(-1928250874)
                    dtWords.Columns(1).ColumnName = StringTable.GetString(-1928250851)
                    dtWords.Columns(2).ColumnName = StringTable.GetString(-1928250846)
                    dtWords.Columns(3).ColumnName = StringTable.GetString(-1928250825)
                    dtWords.Columns(4).ColumnName = StringTable.GetString(-1928247409)
                    Dim sSave1 As New SaveFileDialog
                    sSave1.Filter = StringTable.GetString(-1927869090)
                    sSave1.Title = StringTable.GetString(-1927869077)
                    ' This suffix differs from the one used for the DataGridView4 export, so the
                    ' two default names do not collide.
                    sSave1.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250822)
                    sSave1.InitialDirectory = DataTools.InitialDirectory
                    If sSave1.ShowDialog = DialogResult.OK And sSave1.FileName <> String.Empty Then
                        Cursor.Current = Cursors.WaitCursor
                        If DataTools.WriteDataTableToFile(sSave1.FileName, dtWords, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                            MsgBox(DataTools.Messages(1709))
                        Else
                            MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                        End If
                        Cursor.Current = Cursors.Default
                    End If

                Else ' EXPORT DOCUMENTS

                    ' The same DataGridView2 table is read here without renaming its columns,
                    ' unlike the DictionaryMode 1 path.
                    Dim dtWords As New DataTable
                    dtWords = TryCast(DataGridView2.DataSource, DataTable)
                    Dim dt As New DataTable
                    dt = TryCast(DataGridView3.DataSource, DataTable)
                    Dim sSave1 As New SaveFileDialog
                    sSave1.Filter = StringTable.GetString(-1927869090)
                    sSave1.Title = StringTable.GetString(-1927869077)
                    ' Combo1.Text sits between two StringTable pieces, so each combo selection
                    ' gives its own default name. The second dialog uses the same prefix with a
                    ' different ending.
                    sSave1.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250407) & Combo1.Text & StringTable.GetString(-1928250391)
                    sSave1.InitialDirectory = DataTools.InitialDirectory
                    If sSave1.ShowDialog = DialogResult.OK And sSave1.FileName <> String.Empty Then
                        Cursor.Current = Cursors.WaitCursor
                        ' This first dialog writes the DataGridView2 table. The DataGridView3
                        ' table is written by the second dialog below.
                        If DataTools.WriteDataTableToFile(sSave1.FileName, dtWords, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                            MsgBox(DataTools.Messages(1709))
                        Else
                            MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                        End If
                        Cursor.Current = Cursors.Default
                    End If

                    ' The second dialog runs whether or not the first was confirmed, so cancelling
                    ' one export does not skip the other.
                    Dim sSave2 As New SaveFileDialog
                    sSave2.Filter = StringTable.GetString(-1927869090)
                    sSave2.Title = StringTable.GetString(-1927869077)
                    sSave2.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250407) & Combo1.Text & StringTable.GetString(-1928250370)
                    sSave2.InitialDirectory = DataTools.InitialDirectory
                    If sSave2.ShowDialog = DialogResult.OK And sSave2.FileName <> String.Empty Then
                        Cursor.Current = Cursors.WaitCursor
                        If DataTools.WriteDataTableToFile(sSave2.FileName, dt, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                            MsgBox(DataTools.Messages(1709))
                        Else
                            MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                        End If
                        Cursor.Current = Cursors.Default
                    End If

                End If
            End If

            '***********************************************************************
            '
            '                  TAB. GRAPHIC DEVICES 
            '
            '***********************************************************************
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1927850072) And DataTools.AnalysisType = 4 Then
            ' **** IMAGE CHI QUADRO

            ' EXTRACT TABLES WORDS AND DOCUMENTS
            Dim dt1 As New DataTable
            ' This branch shares its LanguageCodes string with the open-questions branch further
            ' down. Because ElseIf tests run in order, AnalysisType 4 lands here and every other
            ' AnalysisType lands there.
            dt1 = TryCast(DataGridView4.DataSource, DataTable)
            Dim dt2 As New DataTable
            ' DataGridView5 supplies the second table here, while the other two-table branches use
            ' DataGridView2 and DataGridView3.
            dt2 = TryCast(DataGridView5.DataSource, DataTable)

            ' WORDS
            Dim sSave1 As New SaveFileDialog
            sSave1.Filter = StringTable.GetString(-1927869090)
            sSave1.Title = StringTable.GetString(-1927869077)
            ' These two suffixes give the two tables distinct default names within one click.
            sSave1.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250481)
            sSave1.InitialDirectory = DataTools.InitialDirectory
            If sSave1.ShowDialog = DialogResult.OK And sSave1.FileName <> String.Empty Then
                Cursor.Current = Cursors.WaitCursor
                If DataTools.WriteDataTableToFile(sSave1.FileName, dt1, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                    MsgBox(DataTools.Messages(1709))
                Else
                    MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                End If
                Cursor.Current = Cursors.Default
            End If

            ' DOCUMENTS
            Dim sSave2 As New SaveFileDialog
            sSave2.Filter = StringTable.GetString(-1927869090)
            sSave2.Title = StringTable.GetString(-1927869077)
            sSave2.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250471)
            sSave2.InitialDirectory = DataTools.InitialDirectory
            If sSave2.ShowDialog = DialogResult.OK And sSave2.FileName <> String.Empty Then
                Cursor.Current = Cursors.WaitCursor
                If DataTools.WriteDataTableToFile(sSave2.FileName, dt2, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                    MsgBox(DataTools.Messages(1709))
                Else
                    MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                End If
                Cursor.Current = Cursors.Default
            End If
            '***********************************************************************
            '
            '                  TAB. KEY-WORDS
            '
            '***********************************************************************
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1927824893) Then
            ' This language code is handled entirely by ExportKeywordTables, with no dialog in
            ' this method.
            ExportKeywordTables()

            '***********************************************************************
            '
            '                  TAB. COOWORDS
            '
            '***********************************************************************
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1927821383) Then

            ' SelectedIndex 0 exports only the GridDati1 table. Any other index exports the
            ' DataGridView2 and DataGridView3 tables through two independent dialogs.
            If TabControl1.SelectedIndex = 0 Then
                ' EXPORT DOCUMENTS
                Dim dt As New DataTable
                dt = TryCast(GridDati1.DataSource, DataTable)

                Dim sSave2 As New SaveFileDialog
                sSave2.Filter = StringTable.GetString(-1927869090)
                sSave2.Title = StringTable.GetString(-1927869077)
                sSave2.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250453)
                sSave2.InitialDirectory = DataTools.InitialDirectory
                If sSave2.ShowDialog = DialogResult.OK And sSave2.FileName <> String.Empty Then
                    Cursor.Current = Cursors.WaitCursor
                    If DataTools.WriteDataTableToFile(sSave2.FileName, dt, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                        MsgBox(DataTools.Messages(1709))
                    Else
                        MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                    End If
                    Cursor.Current = Cursors.Default
                End If
            Else

                ' EXTRACT TABLES WORDS AND DOCUMENTS
                Dim dt1 As New DataTable
                dt1 = TryCast(DataGridView2.DataSource, DataTable)
                Dim dt2 As New DataTable
                dt2 = TryCast(DataGridView3.DataSource, DataTable)

                ' WORDS
                Dim sSave1 As New SaveFileDialog
                sSave1.Filter = StringTable.GetString(-1927869090)
                sSave1.Title = StringTable.GetString(-1927869077)
                ' The suffixes used for this pair differ from those in the graphic-devices branch.
                sSave1.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250550)
                sSave1.InitialDirectory = DataTools.InitialDirectory
                If sSave1.ShowDialog = DialogResult.OK And sSave1.FileName <> String.Empty Then
                    Cursor.Current = Cursors.WaitCursor
                    If DataTools.WriteDataTableToFile(sSave1.FileName, dt1, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                        MsgBox(DataTools.Messages(1709))
                    Else
                        MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                    End If
                    Cursor.Current = Cursors.Default
                End If

                ' DOCUMENTS
                Dim sSave2 As New SaveFileDialog
                sSave2.Filter = StringTable.GetString(-1927869090)
                sSave2.Title = StringTable.GetString(-1927869077)
                sSave2.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250528)
                sSave2.InitialDirectory = DataTools.InitialDirectory
                If sSave2.ShowDialog = DialogResult.OK And sSave2.FileName <> String.Empty Then
                    Cursor.Current = Cursors.WaitCursor
                    If DataTools.WriteDataTableToFile(sSave2.FileName, dt2, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                        MsgBox(DataTools.Messages(1709))
                    Else
                        MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                    End If
                    Cursor.Current = Cursors.Default
                End If

            End If


            '***********************************************************************
            '
            '                  TAB. SENTENCES
            '
            '***********************************************************************
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1927824879) Then
            ' This language code is handled entirely by ExportSentenceTables.
            ExportSentenceTables()
            '***********************************************************************
            '
            '                  TAB. VOCABULARY
            '
            '***********************************************************************
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1928055699) Then

            ' sFrase is reused as scratch space for default file names in the tab blocks below.
            Dim sFrase As String = Nothing
            ' Or evaluates both tests, so TabControl1 must have at least two pages. If neither
            ' header text matches, nothing is exported for this language code.
            If TabControl1.TabPages(0).Text = UCase(DataTools.Messages(1479)) Or TabControl1.TabPages(1).Text = DataTools.Messages(807) Then

                ' DEVICE
                GridDati1.Refresh()

                ' COMPLETE TABLE
                Dim mGrid As DataGridView
                ' mGrid is only passed on in the SelectedIndex 2 block, which points it at
                ' DataGridView4 first.
                mGrid = GridDati1

                If TabControl1.SelectedIndex = 0 Then
                    ' EXPORT DOCUMENTS
                    Dim dt As New DataTable
                    dt = TryCast(GridDati1.DataSource, DataTable)
                    ' Six columns are renamed here. Positions 1 to 5 get the same StringTable
                    ' names as columns 0 to 4 in the dictionary export, shifted by the extra first
                    ' column.
                    dt.Columns(0).ColumnName = StringTable.GetString(-1928048803)
                    dt.Columns(1).ColumnName = StringTable.GetString(-1928250874)
                    dt.Columns(2).ColumnName = StringTable.GetString(-1928250851)
                    dt.Columns(3).ColumnName = StringTable.GetString(-1928250846)
                    dt.Columns(4).ColumnName = StringTable.GetString(-1928250825)
                    dt.Columns(5).ColumnName = StringTable.GetString(-1928247409)
                    Dim sSave2 As New SaveFileDialog
                    sSave2.Filter = StringTable.GetString(-1927869090)
                    sSave2.Title = StringTable.GetString(-1927869077)
                    sFrase = StringTable.GetString(-1928250498)
                    ' This default name has no LicenseKey prefix. It embeds the trimmed Combo1
                    ' text.
                    sFrase = sFrase & StringTable.GetString(-1928250611) & Trim(Combo1.Text) & StringTable.GetString(-1927825835)
                    sSave2.FileName = sFrase

                    sSave2.InitialDirectory = DataTools.InitialDirectory
                    If sSave2.ShowDialog = DialogResult.OK And sSave2.FileName <> String.Empty Then
                        Cursor.Current = Cursors.WaitCursor
                        If DataTools.WriteDataTableToFile(sSave2.FileName, dt, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                            MsgBox(DataTools.Messages(1709))
                        Else
                            MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                        End If
                        Cursor.Current = Cursors.Default

                    End If
                    ' EXPORTING TEXTUAL DATA
                    If DataTools.UseLegacyConfig = False Then
                        ' The text export is offered after the table dialog whether that dialog
                        ' was confirmed or cancelled, and only when UseLegacyConfig is False.
                        Dim k As Integer = MsgBox(DataTools.Messages(1196) & StringTable.GetString(-1928250608) & Trim(Combo1.Text) & StringTable.GetString(-1927847559), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                        If k = MsgBoxResult.Yes Then ' YES
                            Dim sSave1 As New SaveFileDialog
                            ' Str pads positive numbers with a leading space and Trim removes it,
                            ' so "12" becomes " 12" and then "12". CDbl raises
                            ' InvalidCastException when Combo1's text is not numeric.
                            sSave1.FileName = StringTable.GetString(-1928250592) & Trim(Str(CDbl(Combo1.Text))) & StringTable.GetString(-1927911078)
                            sSave1.Filter = StringTable.GetString(-1927863348)
                            sSave1.Title = StringTable.GetString(-1927863335)
                            sSave1.InitialDirectory = DataTools.InitialDirectory
                            ' Cancelling leaves the whole handler. The SelectedIndex 1 and 2
                            ' blocks below cannot match on this path anyway, because the index is
                            ' 0 here.
                            If sSave1.ShowDialog <> DialogResult.OK Or sSave1.FileName = String.Empty Then
                                Exit Sub
                            End If

                            Cursor.Current = Cursors.WaitCursor

                            Dim sEsporta As String = sSave1.FileName
                            ' PrepareExportFile receives the chosen path before the writer opens
                            ' it. The writer appends (second argument True), so whatever the path
                            ' already holds stays ahead of the new lines.
                            DataTools.PrepareExportFile(sEsporta)

                            ' Using closes the file even when a query inside the loop throws.
                            Using sw As New StreamWriter(sSave1.FileName, True)
                                Dim DocSel As DataTable
                                Dim strToSplit As String
                                Dim docTemp As DataTable
                                Dim frase As String
                                Dim NoiseWord As Integer

                                Dim stato As Short
                                Dim fraseNext As Integer
                                Dim fraseCurrent As Integer
                                Dim fraseLast As Integer
                                Dim count As Integer ' N. parole con separatore

                                ' The trimmed combo text is placed, together with
                                ' DataTools.TableName, between StringTable pieces to build the
                                ' command text for DataTools.QueryTable.
                                strToSplit = Trim(Combo1.Text)
                                DataTools.CurrentCommand = StringTable.GetString(-1928250576) & DataTools.TableName & StringTable.GetString(-1928251159) & DataTools.TableName & StringTable.GetString(-1928251266) & strToSplit & StringTable.GetString(-1928251390)
                                ' Each DocSel row supplies an integer id in column 0, column 1,
                                ' and the text written out in column 3.
                                DocSel = DataTools.QueryTable(DataTools.CurrentCommand)
                                ' fraseCurrent starts at 2, so a first row whose id is 2 counts as
                                ' a continuation and gets no header. For example, ids 2,2,5,5 give
                                ' stato 0,0,1,0, so a header can appear only before the third row.
                                fraseCurrent = 2
                                For _rowIndex = 0 To DocSel.Rows.Count - 1
                                    fraseNext = DocSel.Rows(_rowIndex).Item(0)
                                    stato = 0
                                    ' stato marks a row whose id differs from the previous row's
                                    ' id.
                                    If fraseNext <> fraseCurrent Then stato = 1
                                    NoiseWord = DocSel.Rows(_rowIndex).Item(1)
                                    'CARICO LA FRASSE CORRENTE

                                    DataTools.CurrentCommand = StringTable.GetString(-1927911544) & CStr(fraseNext) & String.Empty
                                    ' docTemp holds the rows returned for this id. Its row count
                                    ' bounds the header loop below.
                                    docTemp = DataTools.QueryTable(DataTools.CurrentCommand)
                                    fraseLast = docTemp.Rows.Count
                                    DataTools.CurrentCommand = StringTable.GetString(-1927909745)
                                    ' ScalarResult is shared DataTools state. It is zeroed before
                                    ' each ExecuteScalar and copied into count right after. The
                                    ' command text used here does not include fraseNext.
                                    DataTools.ScalarResult = 0
                                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                                    count = DataTools.ScalarResult

                                    ' frase is cleared for every row, so a header built for one
                                    ' row is never written again for the next.
                                    frase = Nothing
                                    If stato = 1 Then
                                        ' A header needs both a change of id and count greater
                                        ' than 1.
                                        If count > 1 Then
                                            ' INTESTAZIONE
                                            frase = StringTable.GetString(-1927971120)
                                            For _binIndex = 0 To fraseLast - 1
                                                ' Each docTemp row adds its trimmed value from the
                                                ' named column between two StringTable pieces,
                                                ' appended in docTemp row order.
                                                frase = frase & StringTable.GetString(-1927989569) & Trim(CStr(docTemp.Rows(_binIndex).Item(StringTable.GetString(-1927820605)))) & StringTable.GetString(-1927846139)
                                            Next
                                        End If
                                    End If
                                    ' VB compares Nothing as an empty string, so this is False
                                    ' whenever no header was built.
                                    If frase > String.Empty Then
                                        ' The header line goes before that row's text.
                                        sw.WriteLine(frase) 'Metto la frase sempre in prima posizione
                                    End If
                                    ' *** TESTO ***
                                    _footerText = DocSel.Rows(_rowIndex).Item(3)
                                    ' _footerText is a form field, not a local. Each row
                                    ' overwrites it, and the value after NormalizeText is what
                                    ' gets written.
                                    DataTools.NormalizeText(_footerText)
                                    sw.WriteLine(_footerText)

                                    ' A blank line follows every row's text, separating
                                    ' consecutive entries in the file.
                                    sw.WriteLine(String.Empty)

                                    ' The current id is kept so the next row's change test
                                    ' compares against it.
                                    fraseCurrent = fraseNext

                                Next
                                ' The message appears while the writer is still open, and the file
                                ' closes once the user dismisses it.
                                MsgBox(DataTools.Messages(1709))

                            End Using

                            Cursor.Current = Cursors.Default
                        End If
                    End If

                End If

                ' The three SelectedIndex tests are separate Ifs, but nothing in the blocks
                ' changes the index, so at most one of them runs.
                If TabControl1.SelectedIndex = 1 Then
                    ' sFrase receives the same StringTable value again before it becomes the
                    ' dialog's file name.
                    sFrase = StringTable.GetString(-1928251336)

                    ' EXPORT DICTIONARY
                    Dim dtWords As New DataTable
                    dtWords = TryCast(DataGridView2.DataSource, DataTable)
                    ' The words table gets six StringTable column names that differ from those
                    ' used in the dictionary branch. It needs at least six columns.
                    dtWords.Columns(0).ColumnName = StringTable.GetString(-1928250923)
                    dtWords.Columns(1).ColumnName = StringTable.GetString(-1928250907)
                    dtWords.Columns(2).ColumnName = StringTable.GetString(-1928250903)
                    dtWords.Columns(3).ColumnName = StringTable.GetString(-1927847346)
                    dtWords.Columns(4).ColumnName = StringTable.GetString(-1928250893)
                    dtWords.Columns(5).ColumnName = StringTable.GetString(-1928251008)

                    Dim sSave1 As New SaveFileDialog
                    sSave1.Filter = StringTable.GetString(-1927869090)
                    sSave1.Title = StringTable.GetString(-1927869077)
                    sFrase = StringTable.GetString(-1928251336)
                    sSave1.FileName = sFrase
                    sSave1.InitialDirectory = DataTools.InitialDirectory
                    If sSave1.ShowDialog = DialogResult.OK And sSave1.FileName <> String.Empty Then
                        Cursor.Current = Cursors.WaitCursor
                        If DataTools.WriteDataTableToFile(sSave1.FileName, dtWords, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                            MsgBox(DataTools.Messages(1709))
                        Else
                            MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                        End If
                        Cursor.Current = Cursors.Default
                    End If
                End If

                If TabControl1.SelectedIndex = 2 Then
                    ' EXPORT PROFILE OF LEXIS FOR ONLY FREQUENT WORDS
                    sFrase = StringTable.GetString(-1928250988)
                    ' FrequencyThreshold is converted with Str and trimmed, so a threshold of 5
                    ' adds "5" to the name, not " 5".
                    sFrase = sFrase & StringTable.GetString(-1928250981) & Trim(Str(DataTools.FrequencyThreshold)) & StringTable.GetString(-1927825835)
                    mGrid = DataGridView4
                    ' Unlike the other blocks, this one passes the grid itself and a suggested
                    ' name to DataTools.ExportGridToFile, with no dialog or message shown here.
                    DataTools.ExportGridToFile(mGrid, sFrase)
                End If
            End If

            '***********************************************************************
            '
            '                  TAB. OPEN QUESTIONS
            '
            '***********************************************************************
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1927850072) Then
            ' TAB. OPEN QUESTIONS
            Dim dt As New DataTable
            ' dt and dt3 are replaced by query results below, so these new tables are discarded.
            Dim dt3 As New DataTable
            Dim nVar As Short

            ' When AnalysisParams(15) is 1, nVar appears three times in the commands through
            ' LTrim(Str(nVar)). For 3 that gives "3". Otherwise nVar is concatenated directly,
            ' which also gives "3".
            If DataTools.AnalysisParams(15) = 1 Then ' CLOSE CHECKBOX PARTITION
                ' CShort raises OverflowException for values outside -32768 to 32767.
                nVar = CShort(DataTools.AnalysisParams(16))
                DataTools.CurrentCommand = StringTable.GetString(-1928250962) & LTrim(Str(nVar)) & StringTable.GetString(-1928251046) & LTrim(Str(nVar)) & StringTable.GetString(-1928251127) & LTrim(Str(nVar)) & StringTable.GetString(-1928251093)
                dt = DataTools.QueryTable(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetString(-1928251074) & LTrim(Str(nVar)) & StringTable.GetString(-1928251046) & LTrim(Str(nVar)) & StringTable.GetString(-1928249621) & LTrim(Str(nVar)) & StringTable.GetString(-1927862561)
                dt3 = DataTools.QueryTable(DataTools.CurrentCommand)
            Else
                nVar = CShort(DataTools.AnalysisParams(16)) ' VARIABILI GENERICHE

                DataTools.CurrentCommand = StringTable.GetString(-1928249707) & nVar & StringTable.GetString(-1928249393)
                dt = DataTools.QueryTable(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetString(-1928249359) & nVar & StringTable.GetString(-1928249557)
                dt3 = DataTools.QueryTable(DataTools.CurrentCommand)
            End If
            ' *** FIRST ROW ***
            Dim dRigaKeyword As DataRow = dt.NewRow
            ' Rows.Add appends, so this row and the next come after the rows the query returned.
            ' Item(2) receives numeric 0, so dt needs at least three columns, with column 2 able
            ' to hold a number.
            dRigaKeyword.Item(0) = String.Empty
            dRigaKeyword.Item(1) = String.Empty
            dRigaKeyword.Item(2) = 0
            dt.Rows.Add(dRigaKeyword)
            ' *** SECOND ROW ***
            Dim dRigaTotale As DataRow = dt.NewRow
            ' The second appended row carries two StringTable labels and 0 in column 2.
            dRigaTotale.Item(0) = StringTable.GetString(-1928048803)
            dRigaTotale.Item(1) = StringTable.GetString(-1928250146)
            dRigaTotale.Item(2) = 0

            dt.Rows.Add(dRigaTotale)
            ' The loop stops at Count - 2, so every dt3 row except its last is copied. For four
            ' rows, indices 0 to 2 are copied. A dt3 with zero or one row copies nothing.
            For _rowIndex = (0) To (dt3.Rows.Count - 2)
                Dim dRiga As DataRow = dt.NewRow
                dRiga.Item(0) = dt3.Rows(_rowIndex).Item(0)
                dRiga.Item(1) = dt3.Rows(_rowIndex).Item(1)
                dRiga.Item(2) = dt3.Rows(_rowIndex).Item(2)
                dt.Rows.Add(dRiga)
            Next

            Dim sSaveDT As New SaveFileDialog
            sSaveDT.Filter = StringTable.GetString(-1927869090)
            sSaveDT.Title = StringTable.GetString(-1927869077)

            If DataTools.AnalysisParams(15) = 1 Then
                ' Str keeps its sign space here, so nVar 3 appends " 3". Neither default name has
                ' the LicenseKey prefix.
                sSaveDT.FileName = StringTable.GetString(-1928250131) & Str(nVar)
            Else
                sSaveDT.FileName = StringTable.GetString(-1928250235) & Str(nVar)
            End If

            sSaveDT.InitialDirectory = DataTools.InitialDirectory
            If sSaveDT.ShowDialog = DialogResult.OK And sSaveDT.FileName <> String.Empty Then
                Cursor.Current = Cursors.WaitCursor
                If DataTools.WriteDataTableToFile(sSaveDT.FileName, dt, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                    MsgBox(DataTools.Messages(1709))
                Else
                    MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                End If
                Cursor.Current = Cursors.Default
            End If

            '***********************************************************************
            '
            '                  TAB. CORRESPONDENCE ANALYSIS
            '
            '***********************************************************************
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1927992223) Then
            ' CHECK IF CA PARTITION BY VAR.QUANT.
            If DataTools.AnalysisParams(15) = 1 Then
                Dim dt As New DataTable
                dt = TryCast(DataGridView4.DataSource, DataTable)
                Dim sSave1 As New SaveFileDialog
                sSave1.Filter = StringTable.GetString(-1927869090)
                sSave1.Title = StringTable.GetString(-1927869077)

                ' When AnalysisSettings(49) equals this StringTable entry, the name ends with
                ' LanguageCodes(3). Otherwise it ends with FileExtensions(1).
                If DataTools.AnalysisSettings(49) = StringTable.GetString(-1927942825) Then
                    sSave1.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250221) & DataTools.LanguageCodes(3)
                Else
                    sSave1.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250221) & DataTools.FileExtensions(1)
                End If
                sSave1.InitialDirectory = DataTools.InitialDirectory
                If sSave1.ShowDialog = DialogResult.OK And sSave1.FileName <> String.Empty Then
                    Cursor.Current = Cursors.WaitCursor
                    If DataTools.WriteDataTableToFile(sSave1.FileName, dt, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                        MsgBox(DataTools.Messages(1709))
                    Else
                        MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                    End If
                    Cursor.Current = Cursors.Default
                End If

                ' When the setting matches, the handler ends after the first table. The
                ' DataGridView5 table is offered only in the other case.
                If DataTools.AnalysisSettings(49) = StringTable.GetString(-1927942825) Then Exit Sub ' CA by frequencies 

                ' EXTRACT TABLES DES.OBJ.
                Dim dt1 As New DataTable
                dt1 = TryCast(DataGridView5.DataSource, DataTable)
                Dim sSaveDT1 As New SaveFileDialog
                sSaveDT1.Filter = StringTable.GetString(-1927869090)
                sSaveDT1.Title = StringTable.GetString(-1927869077)
                ' This second table's name ends with FileExtensions(2), which separates it from
                ' the FileExtensions(1) name above.
                sSaveDT1.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250208) & DataTools.FileExtensions(2)
                sSaveDT1.InitialDirectory = DataTools.InitialDirectory
                If sSaveDT1.ShowDialog = DialogResult.OK And sSaveDT1.FileName <> String.Empty Then
                    Cursor.Current = Cursors.WaitCursor

                    If DataTools.WriteDataTableToFile(sSaveDT1.FileName, dt1, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                        MsgBox(DataTools.Messages(1709))
                    Else
                        MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                    End If
                    Cursor.Current = Cursors.Default
                End If

            Else ' elseif a CA by vocabulary

                Dim dt1 As New DataTable
                ' This branch offers two dialogs, one for DataGridView2 and one for DataGridView3,
                ' and both run regardless of AnalysisSettings(49).
                dt1 = TryCast(DataGridView2.DataSource, DataTable)
                Dim dt2 As New DataTable
                dt2 = TryCast(DataGridView3.DataSource, DataTable)

                Dim sSave1 As New SaveFileDialog
                sSave1.Filter = StringTable.GetString(-1927869090)
                sSave1.Title = StringTable.GetString(-1927869077)

                If DataTools.AnalysisSettings(49) = StringTable.GetString(-1927942825) Then
                    sSave1.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250187) & DataTools.LanguageCodes(3)
                Else
                    ' When the setting does not match, both default names here share one
                    ' StringTable suffix and differ only by FileExtensions(1) versus
                    ' FileExtensions(2).
                    sSave1.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250208) & DataTools.FileExtensions(1)
                End If

                sSave1.InitialDirectory = DataTools.InitialDirectory
                If sSave1.ShowDialog = DialogResult.OK And sSave1.FileName <> String.Empty Then
                    Cursor.Current = Cursors.WaitCursor
                    If DataTools.WriteDataTableToFile(sSave1.FileName, dt1, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                        MsgBox(DataTools.Messages(1709))
                    Else
                        MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                    End If
                    Cursor.Current = Cursors.Default
                End If

                Dim sSave2 As New SaveFileDialog
                sSave2.Filter = StringTable.GetString(-1927869090)
                sSave2.Title = StringTable.GetString(-1927869077)

                If DataTools.AnalysisSettings(49) = StringTable.GetString(-1927942825) Then
                    ' When the setting matches, the two tables get different StringTable suffixes
                    ' and both end with LanguageCodes(3).
                    sSave2.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250299) & DataTools.LanguageCodes(3)
                Else
                    sSave2.FileName = DataTools.LicenseKey & StringTable.GetString(-1928250208) & DataTools.FileExtensions(2)
                End If

                sSave2.InitialDirectory = DataTools.InitialDirectory
                If sSave2.ShowDialog = DialogResult.OK And sSave2.FileName <> String.Empty Then
                    Cursor.Current = Cursors.WaitCursor
                    If DataTools.WriteDataTableToFile(sSave2.FileName, dt2, StringTable.GetString(-1927810480), DataTools.Messages(1744) & StringTable.GetString(-1927810458)) = True Then
                        MsgBox(DataTools.Messages(1709))
                    Else
                        MsgBox(DataTools.Messages(1744) & StringTable.GetString(-1927810458))
                    End If
                    Cursor.Current = Cursors.Default
                End If

            End If

            '***********************************************************************
            '
            '                  TAB. DOCUMENTS FOR CLUSTERS
            '
            '***********************************************************************
        ElseIf DataTools.LanguageCodes(12) = StringTable.GetString(-1927912075) Then
            ' AnalysisSettings(5) is embedded between two StringTable pieces to form the suggested
            ' name.
            Dim scrivi As String = StringTable.GetString(-1927923032) & DataTools.AnalysisSettings(5) & StringTable.GetString(-1927825835)
            ' The parentheses pass GridDati1 as an evaluated value. Even a ByRef parameter in
            ' ExportGridToFile cannot replace the form's grid reference.
            DataTools.ExportGridToFile((GridDati1), scrivi)
        End If

    End Sub

#End Region

End Class
End Namespace
