' Click handler for ActionButton8 that turns the data held through DataTools into a network file
' of nodes and weighted edges. It first checks that a prerequisite table exists and holds rows,
' then rebuilds a fixed sequence of working tables by one of two routes, chosen by
' DataTools.SourceType. Each route ends with a node table (TabH, ncor rows) and an edge table
' (TabV, ntr rows) filtered by a weight threshold taken from the zoom slider. After a save dialog,
' the radio buttons pick one of six output layouts, which are written to the chosen file, and then
' the temporary tables are dropped. State is shared through DataTools settings and through the
' form fields _stateFlags, _exportFileName, _currentFilePath and _itemCount.
Option Strict Off

Imports System.IO


    Partial Friend NotInheritable Class ExportForm
        Inherits Form

        Private Sub ExportReport(sender As Object, e As EventArgs) Handles ActionButton8.Click

            ' Crp carries the text handed to DataTools' PrepareTable, ReadTable and count calls,
            ' while ForProgram carries table names for TableExists and DropTable.
            Dim Crp, Extension, ForProgram, SaveFle, PathPrefix As String
            Dim LCorpus As Integer
            ' FileType stays 0 when no option radio is checked, and LProgram stays 0 unless the
            ' prerequisite table exists. Either way the later checks can rely on a defined value.
            Dim FileType, LProgram As Short
            Dim PercentF As Single
            Dim TabH, TabV As DataTable
            Dim ncor, ntr As Integer
            Dim RL() As String
            Dim BD(,) As Double

            ' WorkMode 5 forces CorpusLevel to 0. That steers it into the CorpusLevel < 3 branches
            ' below and into the first file-name case.
            If DataTools.WorkMode = 5 Then DataTools.CorpusLevel = 0

            ' Each checked radio maps to a FileType from 0 to 5 and its extension. The checks run
            ' in order, so if several were set, the last checked one here would win. If none is
            ' checked, Extension stays Nothing.
            If Me.OptionRadio5.Checked = True Then FileType = 0 : Extension = StringTable.GetString(-1928063383)
            If Me.OptionRadio4.Checked = True Then FileType = 1 : Extension = StringTable.GetString(-1928063373)
            If Me.OptionRadio3.Checked = True Then FileType = 2 : Extension = StringTable.GetString(-1928076479)
            If Me.OptionRadio2.Checked = True Then FileType = 3 : Extension = StringTable.GetString(-1928063482)
            If Me.OptionRadio1.Checked = True Then FileType = 4 : Extension = StringTable.GetString(-1928063479)
            If Me.OptionRadio6.Checked = True Then FileType = 5 : Extension = StringTable.GetString(-1927904936)

            ForProgram = StringTable.GetString(-1927850051)
            ' LProgram set to 1 gates the corpus count below. Without the table, LCorpus keeps 0
            ' and the user is prompted instead of exporting.
            If DataTools.TableExists(ForProgram) Then LProgram = 1

            If LProgram = 1 Then
                Crp = StringTable.GetString(-1928076464)
                ' ScalarResult is reset to 0 before the count call reads into it. If the call
                ' leaves it untouched, LCorpus reads 0 and the prompt below is taken.
                DataTools.ScalarResult = 0
                DataTools.ReadCorpusCount(Crp, DataTools.ScalarResult)
                LCorpus = CInt(DataTools.ScalarResult)
            End If

            Dim MyFile As String = Nothing

            ' The export runs only when the prerequisite table exists and its count is at least 1.
            ' Otherwise the user gets a yes/no question.
            If LCorpus < 1 Or LProgram = 0 Then
                _stateFlags = CShort(MsgBox(DataTools.Messages(629) + StringTable.GetString(-1927843940) + DataTools.Messages(1201), MsgBoxStyle.Question + MsgBoxStyle.YesNo))
                ' On No the prerequisite table is dropped, Progress is set to 3 and the form
                ' closes. On Yes the method simply ends with the form still open and nothing
                ' exported.
                If _stateFlags = MsgBoxResult.No Then
                    ForProgram = StringTable.GetString(-1927850051)
                    DataTools.DropTable(ForProgram)
                    DataTools.Progress = 3
                    Close()
                End If
            Else

                ' SourceType 4 takes the second route at the Else further down. Every other source
                ' type rebuilds the working tables from the corpus here.
                If DataTools.SourceType <> 4 Then
                    ' These two tables are dropped again after a completed save. Dropping them
                    ' here also clears any leftovers from an earlier run before the preparations
                    ' start.
                    ForProgram = StringTable.GetString(-1927824300)
                    DataTools.DropTable(ForProgram)
                    ForProgram = StringTable.GetString(-1927825037)
                    DataTools.DropTable(ForProgram)
                    '  ============================== Prepara i dati
                    Crp = StringTable.GetString(-1928076482)
                    DataTools.PrepareTable(Crp)
                    Crp = StringTable.GetString(-1928077151)
                    DataTools.PrepareTable(Crp)
                    ' At CorpusLevel 3 or higher a single preparation suffices. Below 3 one table
                    ' is dropped and three others are prepared. That dropped table is dropped
                    ' again at the end under the same CorpusLevel < 3 condition.
                    If DataTools.CorpusLevel >= 3 Then
                        Crp = StringTable.GetString(-1928077238)
                        DataTools.PrepareTable(Crp)
                    Else
                        ForProgram = StringTable.GetString(-1928076810)
                        DataTools.DropTable(ForProgram)
                        Crp = StringTable.GetString(-1928076924)
                        DataTools.PrepareTable(Crp)
                        Crp = StringTable.GetString(-1928076960)
                        DataTools.PrepareTable(Crp)
                        Crp = StringTable.GetString(-1928077031)
                        DataTools.PrepareTable(Crp)
                    End If

                    If DataTools.CorpusLevel < 3 Then
                        Dim Col As Integer = LCorpus
                        Dim CorpusLines(Col) As String
                        Crp = StringTable.GetString(-1928075637)
                        Dim TableCorpus As DataTable = DataTools.ReadTable(Crp)
                        Col = TableCorpus.Rows.Count
                        For _itemCount = 0 To Col - 1
                            CorpusLines(_itemCount + 1) = TableCorpus.Rows(_itemCount).Item(0)
                        Next

                        ' In WorkMode 5 the edge-list table is rebuilt only when it is missing, so
                        ' an existing one is reused. This is also why the final cleanup skips
                        ' dropping it when WorkMode is 5.
                        If DataTools.WorkMode = 5 Then
                            ForProgram = StringTable.GetString(-1927810602)
                            If Not DataTools.TableExists(ForProgram) Then
                                Dim DictionaryIsUpdateRequest As Boolean
                                DictionaryIsUpdateRequest = True
                                ReportExporter.RebuildTreeTables(DictionaryIsUpdateRequest)
                                DictionaryIsUpdateRequest = False
                            End If
                        Else
                            ' Outside WorkMode 5 the edge-list table is always dropped and
                            ' rebuilt, and it is dropped again at the end of a completed export.
                            ForProgram = StringTable.GetString(-1927810602)
                            DataTools.DropTable(ForProgram)
                            Crp = StringTable.GetString(-1928075685)
                            DataTools.PrepareTable(Crp)

                            ' When language setting 17 equals 12, the table read here is exported
                            ' as is. Otherwise a square table is converted into rows of (row node,
                            ' column node, value).
                            If DataTools.LanguageSettings(17) = 12 Then
                                Crp = StringTable.GetString(-1928075734)
                                Dim TableLemmi As DataTable = DataTools.ReadTable(Crp)
                                DataTools.ExportTableToFile(TableLemmi, StringTable.GetString(-1927810602))
                            Else
                                Crp = StringTable.GetString(-1927826404)
                                Dim ParoleScorrere As DataTable = DataTools.ReadTable(Crp)
                                Dim ParoleAddCondAnc As New DataTable
                                ParoleAddCondAnc.Columns.Add(StringTable.GetString(-1928076096))
                                ParoleAddCondAnc.Columns.Add(StringTable.GetString(-1928076076))
                                ParoleAddCondAnc.Columns.Add(StringTable.GetString(-1928076070))
                                ' Row i stands for node i + 1 and column bs for node bs, with
                                ' column 0 skipped. The diagonal cell (bs = i + 1) is skipped, as
                                ' are null and non-positive cells. Example: row 0 with 2.5 in
                                ' column 3 gives the row (1, 3, 2.5), while row 0, column 1 is the
                                ' node's own cell and is skipped.
                                For _itemCount = 0 To ParoleScorrere.Rows.Count - 1
                                    For bs As Integer = 1 To ParoleScorrere.Columns.Count - 1
                                        If bs <> (_itemCount + 1) Then
                                            If Not IsDBNull(ParoleScorrere.Rows(_itemCount).Item(bs)) Then
                                                ' Under Option Strict Off this comparison is
                                                ' late-bound on the cell's runtime type.
                                                If ParoleScorrere.Rows(_itemCount).Item(bs) > 0 Then
                                                    Dim myRow As DataRow = ParoleAddCondAnc.NewRow
                                                    myRow(StringTable.GetString(-1928076096)) = _itemCount + 1
                                                    myRow(StringTable.GetString(-1928076076)) = bs
                                                    myRow(StringTable.GetString(-1928076070)) = ParoleScorrere.Rows(_itemCount).Item(bs)
                                                    ParoleAddCondAnc.Rows.Add(myRow)
                                                End If
                                            End If
                                        End If
                                    Next
                                Next
                                DataTools.ExportTableToFile(ParoleAddCondAnc, StringTable.GetString(-1927810602))
                            End If
                        End If
                    End If

                    Crp = StringTable.GetString(-1928076049)
                    Dim TabLex As DataTable = DataTools.ReadTable(Crp)
                    ' nnr is the last valid index, so TabLexicon holds exactly the table's rows.
                    ' The threshold lookup below needs at least one row.
                    Dim nnr As Integer = TabLex.Rows.Count - 1
                    Dim TabLexicon(nnr) As Double
                    For _itemCount = 0 To nnr
                        TabLexicon(_itemCount) = TabLex.Rows(_itemCount).Item(0)
                    Next
                    ' The slider sets the percentile used as the edge cutoff. ColL = 10 - Value,
                    ' MxPer = ColL * 10, and MxPer is capped at 80 when ColL exceeds 7. Example:
                    ' Value 4 gives ColL 6 and MxPer 60. Value 0 gives ColL 10, which is capped to
                    ' MxPer 80.
                    Dim ColL As Integer = 10 - ZoomTrackBar.Value
                    Dim MxPer As Integer = ColL * 10

                    If ColL > 7 Then MxPer = 80

                    ' Worked example: MxPer 60 with nnr 200 gives Int(60 * 200 / 100) = 120, so
                    ' PercentF is the value in row 120 of the read order. Because MxPer is at most
                    ' 80, the index never passes nnr.
                    Dim NumberOfFinalForms As Integer = Int(MxPer * nnr / 100)
                    PercentF = TabLexicon(NumberOfFinalForms)

                    ForProgram = StringTable.GetString(-1927825151)
                    DataTools.DropTable(ForProgram)
                    Crp = StringTable.GetString(-1928076248)
                    DataTools.PrepareTable(Crp)
                    Crp = StringTable.GetString(-1928074549)
                    ' LCorpus is reused here for a different count. With fewer than two items
                    ' there is nothing to link, so the user gets an error and the form closes
                    ' through the close button handler.
                    DataTools.CountResult = 0
                    DataTools.ReadItemCount(Crp, DataTools.CountResult)
                    LCorpus = CInt(DataTools.CountResult)
                    If LCorpus < 2 Then
                        MsgBox(DataTools.Messages(738) + StringTable.GetString(-1927843940) + DataTools.Messages(686), MsgBoxStyle.Critical, StringTable.GetString(-1927846943))
                        ' Exiting here skips the final cleanup, so the two flag tables dropped at
                        ' the start of this branch are not dropped again on this path.
                        CloseButton_Click(ActionButton4, New EventArgs())
                        Exit Sub
                    End If

                    Crp = StringTable.GetString(-1928074510)
                    DataTools.PrepareTable(Crp)
                    Crp = StringTable.GetString(-1928074589)
                    DataTools.PrepareTable(Crp)
                    Crp = StringTable.GetString(-1928074723)
                    DataTools.PrepareTable(Crp)
                    ' This table is dropped both before and after the three preparations that
                    ' follow, so it does not outlive this step.
                    ForProgram = StringTable.GetString(-1928074346)
                    DataTools.DropTable(ForProgram)
                    Crp = StringTable.GetString(-1928074332)
                    DataTools.PrepareTable(Crp)
                    Crp = StringTable.GetString(-1928074476)
                    DataTools.PrepareTable(Crp)
                    Crp = StringTable.GetString(-1928075059)
                    DataTools.PrepareTable(Crp)
                    ForProgram = StringTable.GetString(-1928074346)
                    DataTools.DropTable(ForProgram)

                    ' DendroMode 3 diverts to a modal dialog instead of writing a file. The mode
                    ' and SelectionLevel are reset afterwards, and the method exits before the
                    ' save dialog and the final cleanup.
                    If DataTools.DendroMode = 3 Then
                        Dim DendroForm As New GalleFen.FormTabDendro
                        DendroForm.ShowDialog()
                        DendroForm.Dispose()
                        DataTools.DendroMode = 0
                        DataTools.SelectionLevel = 0
                        Exit Sub
                    End If

                    Crp = StringTable.GetString(-1928075073)
                    TabH = DataTools.ReadTable(Crp)
                    ncor = TabH.Rows.Count
                    ' PercentF is spliced into the text with Str, which always uses a period as
                    ' the decimal separator and puts a leading space before non-negative numbers.
                    ' The threshold text is therefore the same under any regional setting.
                    Crp = StringTable.GetString(-1928075211) + Str(PercentF) + StringTable.GetString(-1928075007)
                    TabV = DataTools.ReadTable(Crp)
                    ntr = TabV.Rows.Count

                Else

                    ' This route, for SourceType 4, builds the node list from the current
                    ' SelectionLevel instead of from the corpus tables.
                    ForProgram = StringTable.GetString(-1927808295)
                    DataTools.DropTable(ForProgram)
                    Crp = StringTable.GetString(-1928073534)
                    DataTools.PrepareTable(Crp)

                    Dim ParoleRaschiare As New DataTable
                    ParoleRaschiare.Columns.Add(StringTable.GetString(-1927864142))

                    Dim Pmdz_fle As String
                    ' Str puts a leading space before non-negative numbers, so Trim is needed.
                    ' Example: SelectionLevel 3 becomes "3" before it is inserted into the text
                    ' three times.
                    Pmdz_fle = Trim(Str(DataTools.SelectionLevel))

                    ' Only the middle fragment differs between the two settings. The
                    ' SelectionLevel value is inserted in the same three places either way.
                    If DataTools.UseLegacyConfig = False Then
                        Crp = StringTable.GetString(-1928073575) + Trim(Pmdz_fle) + StringTable.GetString(-1928073646) + Trim(Pmdz_fle) + StringTable.GetString(-1928073266) + Trim(Pmdz_fle) + StringTable.GetString(-1927862561)
                    Else
                        Crp = StringTable.GetString(-1928073575) + Trim(Pmdz_fle) + StringTable.GetString(-1928073225) + Trim(Pmdz_fle) + StringTable.GetString(-1928073266) + Trim(Pmdz_fle) + StringTable.GetString(-1927862561)
                    End If

                    Dim TabParRaschiare As DataTable = DataTools.ReadTable(Crp)
                    ' Column 0 of each read row is copied into a one-column table, which is then
                    ' exported under its own name.
                    For _itemCount = 0 To TabParRaschiare.Rows.Count - 1
                        Dim mRow As DataRow = ParoleRaschiare.NewRow
                        mRow(StringTable.GetString(-1927864142)) = TabParRaschiare.Rows(_itemCount).Item(0)
                        ParoleRaschiare.Rows.Add(mRow)
                    Next
                    DataTools.ExportTableToFile(ParoleRaschiare, StringTable.GetString(-1927808295))

                    Crp = StringTable.GetString(-1928073355) + Trim(Pmdz_fle) + StringTable.GetString(-1928074034)
                    Dim TabParRaschiate As DataTable = DataTools.ReadTable(Crp)
                    Dim CanParRasch As Integer = TabParRaschiate.Rows.Count

                    ForProgram = StringTable.GetString(-1927936914)
                    ' The co-occurrence table is built only when it is missing, so an existing one
                    ' is reused across exports.
                    If Not DataTools.TableExists(ForProgram) Then
                        ReportExporter.BuildCooccurrenceTable()
                    End If

                    ' BD is sized 0..CanParRasch in both dimensions, but only indices
                    ' 1..CanParRasch are read below, making row and column 0 unused padding. Any
                    ' entries still 0 after the call produce no edges.
                    BD = New Double(CanParRasch, CanParRasch) {}
                    Dim NormMatrix(,) As Single
                    ReportExporter.ComputeNormalizedMatrix(BD, NormMatrix)

                    Crp = StringTable.GetString(-1928074130)
                    TabH = DataTools.ReadTable(Crp)
                    ncor = TabH.Rows.Count

                    ForProgram = StringTable.GetString(-1927810602)
                    DataTools.DropTable(ForProgram)
                    Crp = StringTable.GetString(-1928075685)
                    DataTools.PrepareTable(Crp)

                    Dim ParoleAddCondAnc As New DataTable
                    ParoleAddCondAnc.Columns.Add(StringTable.GetString(-1928076096))
                    ParoleAddCondAnc.Columns.Add(StringTable.GetString(-1928076076))
                    ParoleAddCondAnc.Columns.Add(StringTable.GetString(-1928076070))
                    ' BD is turned into an edge list over the 1-based indices, skipping the
                    ' diagonal and non-positive entries. Example: BD(2, 5) = 0.4 adds the row (2,
                    ' 5, 0.4), while BD(3, 3) is skipped. The result replaces the edge-list table
                    ' dropped just above.
                    For _itemCount = 1 To CanParRasch
                        For bs As Integer = 1 To CanParRasch
                            If _itemCount <> bs And BD(_itemCount, bs) > 0 Then
                                Dim myRow As DataRow = ParoleAddCondAnc.NewRow
                                myRow(StringTable.GetString(-1928076096)) = _itemCount
                                myRow(StringTable.GetString(-1928076076)) = bs
                                myRow(StringTable.GetString(-1928076070)) = BD(_itemCount, bs)
                                ParoleAddCondAnc.Rows.Add(myRow)
                            End If
                        Next
                    Next
                    DataTools.ExportTableToFile(ParoleAddCondAnc, StringTable.GetString(-1927810602))

                    Crp = StringTable.GetString(-1928074205)
                    Dim TabVCCRaschiate As DataTable = DataTools.ReadTable(Crp)

                    Dim ctn As Integer = TabVCCRaschiate.Rows.Count
                    ' tabCO has ctn + 1 slots, so it stays indexable even when the table is empty.
                    ' With ctn = 0 the cutoff becomes slot 0, which is 0.
                    Dim tabCO(ctn) As Single
                    For _itemCount = 0 To ctn - 1
                        tabCO(_itemCount) = TabVCCRaschiate.Rows(_itemCount).Item(2)
                    Next

                    ' The percentile rule is the same as in the first route, but it is applied to
                    ' column 2 of this table. Example: ctn = 50 and MxPer = 80 give PercCorto =
                    ' 40.
                    Dim ColL As Integer = 10 - ZoomTrackBar.Value
                    '
                    Dim MxPer As Integer = ColL * 10
                    If ColL > 7 Then MxPer = 80
                    Dim PercCorto As Integer = CInt(Int(MxPer * ctn / 100))
                    PercentF = tabCO(PercCorto)

                    Crp = StringTable.GetString(-1928073731) + Str(PercentF) + StringTable.GetString(-1928080660)
                    TabV = DataTools.ReadTable(Crp)
                    ntr = TabV.Rows.Count
                End If

                ' BaseFileName is reset to a fixed string before the default save name is derived
                ' from it.
                DataTools.BaseFileName = StringTable.GetString(-1928080750)
                Select Case DataTools.CorpusLevel
                    Case Is <= 3
                        ' PathPrefix holds Nothing here, so Len returns 0 and Mid takes the first
                        ' eight characters, which are then uppercased. If the separator string
                        ' occurs, the name is cut just before it. Example: a separator at position
                        ' 5 keeps four characters.
                        _exportFileName = UCase(Mid(DataTools.BaseFileName, Len(PathPrefix) + 1, 8))
                        If InStr(1, _exportFileName, StringTable.GetString(-1927843405)) > 0 Then
                            SaveFle = Strings.Left(_exportFileName, InStr(1, _exportFileName, StringTable.GetString(-1927843405)) - 1) + Extension
                        Else
                            SaveFle = Strings.Left(_exportFileName, 8) + Extension
                        End If
                    ' Level 4 appends a fixed suffix and the trimmed language code 3. Level 6
                    ' appends a different fixed suffix, and level 5 ignores the base name
                    ' entirely. Any other level leaves SaveFle Nothing.
                    Case 4
                        _exportFileName = UCase(Mid(DataTools.BaseFileName, Len(PathPrefix) + 1, 8))
                        If InStr(1, _exportFileName, StringTable.GetString(-1927843405)) > 0 Then
                            SaveFle = Strings.Left(_exportFileName, InStr(1, _exportFileName, StringTable.GetString(-1927843405)) - 1) + StringTable.GetString(-1927842872) + Trim(DataTools.LanguageCodes(3)) + Extension
                        Else
                            SaveFle = Strings.Left(_exportFileName, 8) + StringTable.GetString(-1927842872) + Trim(DataTools.LanguageCodes(3)) + Extension
                        End If
                    Case 5
                        SaveFle = StringTable.GetString(-1928080723) + Extension
                    Case 6
                        _exportFileName = UCase(Mid(DataTools.BaseFileName, Len(PathPrefix) + 1, 8))
                        If InStr(1, _exportFileName, StringTable.GetString(-1927843405)) > 0 Then
                            SaveFle = Strings.Left(_exportFileName, InStr(1, _exportFileName, StringTable.GetString(-1927843405)) - 1) + StringTable.GetString(-1928080711) + Extension
                        Else
                            SaveFle = Strings.Left(_exportFileName, 8) + StringTable.GetString(-1928080711) + Extension
                        End If
                End Select

                Dim Sv As New SaveFileDialog
                ' FileType 5 has its own fixed default name and filter. The other types use the
                ' derived name with the chosen extension as the filter.
                If FileType = 5 Then
                    Sv.FileName = StringTable.GetString(-1927825920)
                    Sv.Filter = StringTable.GetString(-1928080817)
                Else
                    Sv.FileName = SaveFle
                    Sv.Filter = StringTable.GetString(-1928063750) + Extension
                End If
                Sv.Title = StringTable.GetString(-1927872988)
                Sv.InitialDirectory = DataTools.InitialDirectory
                ' Cancel or an empty file name ends the method before anything is written. The
                ' flag tables from the preparation step are not dropped on this path.
                If Sv.ShowDialog <> Windows.Forms.DialogResult.OK Or Sv.FileName = String.Empty Then Exit Sub

                ' Every layout except FileType 5 is only built into MyFile here and written by the
                ' shared block after the Select. FileType 5 writes its own file inside its case.
                Select Case FileType
                    Case 0
                        ' Layout 0 starts with a header carrying the node count, then lists quoted
                        ' labels with a separator after every label but the last.
                        MyFile = StringTable.GetString(-1928063851) + Str(ncor) + StringTable.GetString(-1928063846)
                        MyFile += StringTable.GetString(-1928063812)
                        For _itemCount = 0 To ncor - 1
                            If _itemCount < ncor - 1 Then
                                MyFile += StringTable.GetString(-1927808203) + Trim(TabH.Rows(_itemCount).Item(0)) + Chr(34) + StringTable.GetString(-1927847568)
                            Else
                                MyFile += StringTable.GetString(-1927808203) + Trim(TabH.Rows(_itemCount).Item(0)) + Chr(34)
                            End If
                        Next
                        MyFile += StringTable.GetString(-1928063920)
                        ' Columns 1, 3 and 4 of TabV are the source node, the target node and the
                        ' weight. Str's leading space separates the fields. Example: the row (1,
                        ' 3, 2.5) yields " 1 3 2.5" followed by the line terminator.
                        For _itemCount = 0 To ntr - 1
                            MyFile += "" + Str(TabV.Rows(_itemCount).Item(1))
                            MyFile += "" + Str(TabV.Rows(_itemCount).Item(3))
                            MyFile += "" + Str(TabV.Rows(_itemCount).Item(4)) + StringTable.GetString(-1927841309)
                        Next

                    Case 1
                        MyFile = StringTable.GetString(-1928063904)
                        MyFile += StringTable.GetString(-1928063874)
                        MyFile += StringTable.GetString(-1928063988)
                        ' Node ids are written 0-based from the loop index, with the labels in
                        ' TabH row order.
                        For _itemCount = 0 To ncor - 1
                            MyFile += StringTable.GetString(-1928063978)
                            MyFile += StringTable.GetString(-1928063963)
                            MyFile += StringTable.GetString(-1928063959) + Str(_itemCount)
                            MyFile += StringTable.GetString(-1927841309) + StringTable.GetString(-1928080795) + StringTable.GetString(-1927808203) + Trim(TabH.Rows(_itemCount).Item(0)) + Chr(34)
                            MyFile += StringTable.GetString(-1928063532)
                        Next
                        For _itemCount = 0 To ntr - 1
                            MyFile += StringTable.GetString(-1928063528)
                            MyFile += StringTable.GetString(-1928063963)
                            ' TabV's node numbers are 1-based, so 1 is subtracted to match the
                            ' 0-based node ids above. Example: the edge (4, 7) is written with
                            ' source 3 and target 6.
                            MyFile += StringTable.GetString(-1928063505) + Str(TabV.Rows(_itemCount).Item(1) - 1)
                            MyFile += StringTable.GetString(-1928080778) + Str(TabV.Rows(_itemCount).Item(3) - 1)
                            MyFile += StringTable.GetString(-1928063605) + Str(TabV.Rows(_itemCount).Item(4))
                            MyFile += StringTable.GetString(-1928063532)
                        Next
                        MyFile += StringTable.GetString(-1928063576)

                    Case 2
                        Dim CantV As Integer
                        Dim CountS, CountL, TabWidth As Integer
                        Dim WCount, linea_strg As String
                        MyFile = StringTable.GetString(-1927830615)
                        MyFile += StringTable.GetString(-1927831376)
                        MyFile += StringTable.GetString(-1927831242)
                        MyFile += StringTable.GetString(-1927829781)
                        MyFile += StringTable.GetString(-1927829848)
                        Crp = StringTable.GetString(-1928080895)
                        Dim TabNodes As DataTable = DataTools.ReadTable(Crp)
                        CantV = TabNodes.Rows.Count
                        ' One block is written per node from TabNodes, whose column 1 gives the
                        ' node id and column 0 the label.
                        For _itemCount = 0 To CantV - 1
                            MyFile += StringTable.GetString(-1927828460) + Trim(Str(TabNodes.Rows(_itemCount).Item(1))) + StringTable.GetString(-1927828477)
                            MyFile += StringTable.GetString(-1927830230)
                            MyFile += StringTable.GetString(-1927828788)
                            ' Labels of up to seven characters get a fixed width fragment. Longer
                            ' ones get a width of 70 plus 10 per extra character. Example: a
                            ' 10-character label gives CountL = -3 and a width of 70 + 30 = 100.
                            CountS = Len(TabNodes.Rows(_itemCount).Item(0))
                            CountL = 7 - CountS
                            If CountL >= 0 Then
                                MyFile += StringTable.GetString(-1928080500)
                            Else
                                TabWidth = 70 + (Math.Abs(CountL) * 10)
                                WCount = Trim(Str(TabWidth))
                                MyFile += StringTable.GetString(-1928080455) + WCount + StringTable.GetString(-1928080551)
                            End If
                            ' The node whose label equals language code 1 gets different fragments
                            ' here and one extra fragment further down.
                            If TabNodes.Rows(_itemCount).Item(0) = DataTools.LanguageCodes(1) Then
                                MyFile += StringTable.GetString(-1927828572)
                                MyFile += StringTable.GetString(-1927828642)
                            Else
                                MyFile += StringTable.GetString(-1927828007)
                                MyFile += StringTable.GetString(-1927828642)
                            End If
                            ' The form field _currentFilePath is used as scratch for the trimmed
                            ' label, which is passed through CleanLabel before it is written.
                            _currentFilePath = Trim(TabNodes.Rows(_itemCount).Item(0))
                            DataTools.CleanLabel(_currentFilePath)
                            MyFile += StringTable.GetString(-1927829397) + _currentFilePath + StringTable.GetString(-1927828685)
                            MyFile += StringTable.GetString(-1927829491)
                            If TabNodes.Rows(_itemCount).Item(0) = DataTools.LanguageCodes(1) Then
                                MyFile += StringTable.GetString(-1927829451)
                            End If
                            MyFile += StringTable.GetString(-1927828995)
                            MyFile += StringTable.GetString(-1927829097)
                            MyFile += StringTable.GetString(-1927829087)
                        Next

                        ' Edges are read again with the same PercentF cutoff. Each edge gets a
                        ' 0-based id from the loop, and its endpoints are taken from columns 1 and
                        ' 3 exactly as stored, without the -1 shift used in layouts 1 and 4.
                        Crp = StringTable.GetString(-1928080525) + Str(PercentF) + StringTable.GetString(-1928081330)
                        Dim TabVCCFirstRows As DataTable = DataTools.ReadTable(Crp)
                        CantV = TabVCCFirstRows.Rows.Count
                        For _itemCount = 0 To CantV - 1
                            ' The weight is read by column name and formatted with the string
                            ' table's format before it is inserted into the edge block.
                            linea_strg = Format(Str(TabVCCFirstRows.Rows(_itemCount).Item(StringTable.GetString(-1927936668))), StringTable.GetString(-1927843490))
                            MyFile = MyFile + StringTable.GetString(-1927835629) + Trim(Str(_itemCount)) + StringTable.GetString(-1927834649) + Trim(TabVCCFirstRows.Rows(_itemCount).Item(1)) + StringTable.GetString(-1927834639) + Trim(TabVCCFirstRows.Rows(_itemCount).Item(3)) + StringTable.GetString(-1927828477)
                            MyFile += StringTable.GetString(-1927835601)
                            MyFile += StringTable.GetString(-1927835199)
                            MyFile += StringTable.GetString(-1927835162)
                            MyFile += StringTable.GetString(-1927835233)
                            MyFile += StringTable.GetString(-1927835302)
                            MyFile += StringTable.GetString(-1928081304) + linea_strg + StringTable.GetString(-1927835482)
                            MyFile += StringTable.GetString(-1927833899)
                            MyFile += StringTable.GetString(-1927833864)
                            MyFile += StringTable.GetString(-1927833956)
                            MyFile += StringTable.GetString(-1927833939)
                        Next
                        MyFile += StringTable.GetString(-1927834019)
                        MyFile += StringTable.GetString(-1927834002)

                    Case 3
                        ' Layout 3 writes the node count, then numbers the nodes from 1 with
                        ' quoted labels. Its edge lines are built the same way as in layout 0.
                        MyFile = StringTable.GetString(-1928063566) + Str(ncor)
                        For _itemCount = 0 To ncor - 1
                            MyFile += StringTable.GetString(-1927841309) + Str(_itemCount + 1)
                            MyFile += StringTable.GetString(-1927846139) + StringTable.GetString(-1927808203) + Trim(TabH.Rows(_itemCount).Item(0)) + Chr(34)
                        Next
                        MyFile += StringTable.GetString(-1928081363)
                        For _itemCount = 0 To ntr - 1
                            MyFile += "" + Str(TabV.Rows(_itemCount).Item(1))
                            MyFile += "" + Str(TabV.Rows(_itemCount).Item(3))
                            MyFile += "" + Str(TabV.Rows(_itemCount).Item(4)) + StringTable.GetString(-1927841309)
                        Next

                    Case 4
                        ' RL maps a 0-based position to the trimmed label in TabH row order. Each
                        ' edge then looks up RL(node - 1), so TabV's node numbers must match
                        ' TabH's row order. Example: node 1 maps to RL(0), the first label.
                        ReDim RL(ncor)
                        MyFile = StringTable.GetString(-1928081347)
                        For _itemCount = 0 To ncor - 1
                            RL(_itemCount) = Trim(TabH.Rows(_itemCount).Item(0))
                        Next
                        For _itemCount = 0 To ntr - 1
                            MyFile += StringTable.GetString(-1928080947) + RL(TabV.Rows(_itemCount).Item(1) - 1) + StringTable.GetString(-1927808203)
                            MyFile += StringTable.GetString(-1927808239) + RL(TabV.Rows(_itemCount).Item(3) - 1) + StringTable.GetString(-1927808203)
                            MyFile += Str(TabV.Rows(_itemCount).Item(4))
                        Next

                    Case 5
                        Dim r As Double
                        ' In layout 5, RL is indexed by the node number in TabH column 1 instead
                        ' of by row position. BD is reallocated as a zero-filled (ncor + 1)
                        ' square, overwriting the earlier route's matrix.
                        ReDim RL(ncor)
                        ReDim BD(ncor, ncor)
                        For _itemCount = 0 To ncor - 1
                            RL(TabH.Rows(_itemCount).Item(1)) = Trim(TabH.Rows(_itemCount).Item(0))
                        Next
                        For _itemCount = 0 To TabV.Rows.Count - 1
                            ' Format produces a string, which Option Strict Off converts back to
                            ' Double. The weight is therefore rounded to the format's pattern
                            ' before it is stored at (source, target).
                            r = Format(TabV.Rows(_itemCount).Item(4), StringTable.GetString(-1927840687))
                            ' Only listed edges are filled. Every other pair stays 0, and the
                            ' matrix is symmetric only if both directions appear in TabV.
                            BD(TabV.Rows(_itemCount).Item(1), TabV.Rows(_itemCount).Item(3)) = r
                        Next
                        Try
                            Dim Row As String = Sv.FileName
                            DataTools.PrepareOutputFile(Row)
                            ' The file is opened for append with UTF-8 encoding. The first line is
                            ' the separator followed by the uppercased labels 1..ncor. Each later
                            ' line is a label followed by its row of BD values, with no separator
                            ' after the last value.
                            Using OutFile As New StreamWriter(Sv.FileName, True, System.Text.Encoding.UTF8)
                                MyFile = String.Empty
                                MyFile = StringTable.GetString(-1927825843)
                                For _itemCount = 1 To ncor
                                    If _itemCount = ncor Then
                                        MyFile += UCase(RL(_itemCount))
                                    Else
                                        MyFile += UCase(RL(_itemCount)) + StringTable.GetString(-1927825843)
                                    End If
                                Next
                                OutFile.WriteLine(MyFile)
                                For _itemCount = 1 To ncor
                                    MyFile = String.Empty
                                    MyFile = UCase(RL(_itemCount)) + StringTable.GetString(-1927825843)
                                    For bs As Integer = 1 To ncor
                                        If bs = ncor Then
                                            MyFile += Str(BD(_itemCount, bs))
                                        Else
                                            MyFile += Str(BD(_itemCount, bs)) + StringTable.GetString(-1927825843)
                                        End If
                                    Next
                                    OutFile.WriteLine(MyFile)
                                Next
                                OutFile.Close()
                            End Using
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        Finally
                            ' The completion message in Finally appears even after an error has
                            ' been shown.
                            MessageBox.Show(DataTools.Messages(1709))
                        End Try
                End Select

                ' Layouts 0 to 4 are written here in one WriteLine, in append mode with
                ' StreamWriter's default UTF-8 encoding. As in layout 5, the completion message
                ' appears whether or not the write failed.
                If FileType <> 5 Then
                    Try
                        Dim Row As String = Sv.FileName
                        DataTools.PrepareOutputFile(Row)
                        Using OutFile As New StreamWriter(Sv.FileName, True)
                            OutFile.WriteLine(MyFile)
                            OutFile.Close()
                        End Using
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    Finally
                        MessageBox.Show(DataTools.Messages(1709))
                    End Try
                End If

                ' These flag tables are dropped after every export that reached the save step, whether
                ' or not the write succeeded.
                ForProgram = StringTable.GetString(-1927824300)
                DataTools.DropTable(ForProgram)
                ForProgram = StringTable.GetString(-1927825037)
                DataTools.DropTable(ForProgram)
                ForProgram = StringTable.GetString(-1927825151)
                DataTools.DropTable(ForProgram)

                ' These two tables are dropped only under the same conditions in which this run
                ' rebuilt them. In WorkMode 5 the edge-list table is kept for reuse by later
                ' exports.
                If DataTools.CorpusLevel < 3 And DataTools.WorkMode <> 5 Then
                    ForProgram = StringTable.GetString(-1927810602)
                    DataTools.DropTable(ForProgram)
                    ForProgram = StringTable.GetString(-1928076810)
                    DataTools.DropTable(ForProgram)
                End If

            End If

        End Sub

    End Class

