' Resets this form's shared state when the window closes, taking one of two paths chosen by
' FlagDati. When FlagDati is 5, it clears a few slots of the caption, type and language arrays,
' then passes a fixed series of StringTable entries to RememberCalled. For any other value, it may
' first offer to export a table to an Excel file when FlagDati is 4. It then zeroes counters,
' clears SubCorpusType slots 1 to 50, and runs a common RememberCalled series, with extra series
' for FlagDati 4 and 3. Only that second path writes e.Cancel, and the value it writes is False.
Partial Friend NotInheritable Class MainForm9
    Inherits Form

    ''' <summary>
    ''' Runs on each FormClosing of this form, whatever e.CloseReason is, so every way of closing
    ''' the window goes through the same cleanup.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        ' These three values are reset before the branch, so they end up cleared on both paths,
        ' including the FlagDati 5 path that skips most of the rest.
        Logo_T = 0
        Thesaurus_Loaded = False
        Argomenti_Modificati = False

        ' Response is only set by the export prompt and is compared against vbYes, so any other
        ' answer skips the export.
        Dim Response As Integer
        Dim S_F_3 As SaveFileDialog

        ' The FlagDati 5 path never touches e.Cancel, so the event keeps whatever cancel value it
        ' arrived with.
        If FlagDati = 5 Then

            ' Only slot 1 of FileExtensions and slot 5 of DocCaption and SubCorpusType are cleared
            ' here; other slots keep their values on this path, unlike the other path, which
            ' zeroes SubCorpusType 1 to 50.
            FileExtensions(1) = String.Empty
            DocCaption(5) = String.Empty  ' NOME DEL SOTTO-CORPUS
            SubCorpusType(5) = 0
            ' The bounds 1 to 11 are inclusive, so eleven entries are cleared and index 0 of
            ' LanguageCodes is left as it is.
            For _rowIndex = 1 To 11
                LanguageCodes(_rowIndex) = String.Empty
            Next

            TN_Thesaurus = 0
            ' Each call passes RememberCalled a string looked up by a numeric key in StringTable.
            ' The calls run in the listed order, and some keys occur more than once, including
            ' twice in a row just below. Reordering or merging them could change whatever effect
            ' RememberCalled has per call.
            RememberCalled(StringTable.GetString(-1927850665))
            RememberCalled(StringTable.GetString(-1927869218))
            RememberCalled(StringTable.GetString(-1927869201))
            RememberCalled(StringTable.GetString(-1927850723))
            RememberCalled(StringTable.GetString(-1927869308))
            RememberCalled(StringTable.GetString(-1927869289))
            RememberCalled(StringTable.GetString(-1927869278))
            RememberCalled(StringTable.GetString(-1927871271))
            RememberCalled(StringTable.GetString(-1927869256))
            RememberCalled(StringTable.GetString(-1927869368))
            RememberCalled(StringTable.GetString(-1927869340))
            RememberCalled(StringTable.GetString(-1927869323))
            RememberCalled(StringTable.GetString(-1927869317))
            RememberCalled(StringTable.GetString(-1927869430))
            RememberCalled(StringTable.GetString(-1927869413))
            RememberCalled(StringTable.GetString(-1927869413))
            RememberCalled(StringTable.GetString(-1927869399))
            RememberCalled(StringTable.GetString(-1927869384))
            RememberCalled(StringTable.GetString(-1927865448))
            RememberCalled(StringTable.GetString(-1927840302))
            RememberCalled(StringTable.GetString(-1927868974))
            RememberCalled(StringTable.GetString(-1927868958))
            RememberCalled(StringTable.GetString(-1927869050))
            RememberCalled(StringTable.GetString(-1927850710))
            RememberCalled(StringTable.GetString(-1927849265))
            RememberCalled(StringTable.GetString(-1927849292))
            RememberCalled(StringTable.GetString(-1927869025))
            RememberCalled(StringTable.GetString(-1927869013))
            RememberCalled(StringTable.GetString(-1927869118))
        Else
            ' cancel starts as the incoming e.Cancel but is forced to False on the next lines and
            ' copied back at the end. On this path the close therefore goes ahead even if the flag
            ' was already set. reason is a copy of an enum value, so assigning None to it leaves
            ' e.CloseReason unchanged.
            Dim cancel As Boolean = e.Cancel
            Dim reason As CloseReason = e.CloseReason
            cancel = False
            reason = CloseReason.None

            ' Progress and FreqCum are zeroed before the optional export, whether or not the
            ' export is offered.
            Progress = 0
            FreqCum = 0
            ' The export is offered only when FlagDati is 4 and InibisciEmoticon is anything but
            ' 1. Because the operator is And, both comparisons are always evaluated.
            If FlagDati = 4 And InibisciEmoticon <> 1 Then

                ' DefaultButton2 makes No the default button, so pressing Enter at the prompt
                ' skips the export.
                Response = MsgBox(Messages(1351), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)

                If Response = vbYes Then
                    ' A new dialog is built for each prompt; the filter offers only .xls files,
                    ' and it opens in the folder held by the InitialDirectory field.
                    S_F_3 = New SaveFileDialog
                    S_F_3.Filter = "MS-EXCEL  (*.xls)|*.xls"
                    S_F_3.Title = "Export File"
                    S_F_3.FileName = StringTable.GetString(-1927869182)
                    S_F_3.InitialDirectory = InitialDirectory

                    ' The export runs only when the user confirms with OK and the chosen name
                    ' isn't empty. As the operator is And, FileName is read even when the dialog
                    ' was cancelled.
                    If S_F_3.ShowDialog = Windows.Forms.DialogResult.OK And S_F_3.FileName <> String.Empty Then
                        ' The wait cursor stays on through table building and file writing, and is
                        ' set back to the default at the end of this block.
                        Cursor.Current = Cursors.WaitCursor
                        ' The command text is kept in the shared CurrentCommand field and also
                        ' passed to Trasforma_GL_to_DataTable, which returns the DataTable that
                        ' gets written out.
                        CurrentCommand = "T={0,^cells^},U={0,^duplicates^}"
                        Dim Tb As DataTable = Trasforma_GL_to_DataTable(CurrentCommand)
                        Dim sheetName As String = "Lessico_Emoticon"
                        ' Print_XLS receives the path, the table, the sheet name and an error text
                        ' built from Messages(1744) plus a StringTable suffix. Its Boolean result
                        ' picks between showing the success text Messages(1709) and showing that
                        ' same error text.
                        If Print_XLS(S_F_3.FileName, Tb, sheetName, Messages(1744) & StringTable.GetString(-1927810458)) Then
                            MsgBox(Messages(1709))
                        Else : MsgBox(Messages(1744) & StringTable.GetString(-1927810458))
                        End If
                        Cursor.Current = Cursors.Default
                    End If
                End If

            End If
            ' This common series runs for every FlagDati value except 5, and always after the
            ' export prompt and any export have finished.
            RememberCalled(StringTable.GetString(-1927810450))
            RememberCalled(StringTable.GetString(-1927810437))
            RememberCalled(StringTable.GetString(-1927810544))
            RememberCalled(StringTable.GetString(-1927863234))
            RememberCalled(StringTable.GetString(-1927810514))
            RememberCalled(StringTable.GetString(-1927869218))
            RememberCalled(StringTable.GetString(-1927810499))
            RememberCalled(StringTable.GetString(-1927810090))
            RememberCalled(StringTable.GetString(-1927810072))
            RememberCalled(StringTable.GetString(-1927810173))
            RememberCalled(StringTable.GetString(-1927810147))
            RememberCalled(StringTable.GetString(-1927810132))
            RememberCalled(StringTable.GetString(-1927810113))
            RememberCalled(StringTable.GetString(-1927810220))
            RememberCalled(StringTable.GetString(-1927810215))
            RememberCalled(StringTable.GetString(-1927810185))
            RememberCalled(StringTable.GetString(-1927869289))
            RememberCalled(StringTable.GetString(-1927810283))
            RememberCalled(StringTable.GetString(-1927810264))
            RememberCalled(StringTable.GetString(-1927810253))
            RememberCalled(StringTable.GetString(-1927810880))
            RememberCalled(StringTable.GetString(-1927810859))
            RememberCalled(StringTable.GetString(-1927810847))
            RememberCalled(StringTable.GetString(-1927810825))
            RememberCalled(StringTable.GetString(-1927810939))
            RememberCalled(StringTable.GetString(-1927810933))
            RememberCalled(StringTable.GetString(-1927810919))
            RememberCalled(StringTable.GetString(-1927869384))
            RememberCalled(StringTable.GetString(-1927810897))
            RememberCalled(StringTable.GetString(-1927865075))
            RememberCalled(StringTable.GetString(-1927810881))
            RememberCalled(StringTable.GetString(-1927810988))
            RememberCalled(StringTable.GetString(-1927810975))
            RememberCalled(StringTable.GetString(-1927810946))
            RememberCalled(StringTable.GetString(-1927811052))
            RememberCalled(StringTable.GetString(-1927811046))
            RememberCalled(StringTable.GetString(-1927811031))
            RememberCalled(StringTable.GetString(-1927811015))
            ' AnalysisPending is cleared partway through the series; it keeps this place among the
            ' calls.
            AnalysisPending = False
            RememberCalled(StringTable.GetString(-1927866340))
            RememberCalled(StringTable.GetString(-1927850051))
            ' InibisciEmoticon is reset only after the export check has read it, so the value it
            ' had when closing began decides whether the prompt appears.
            SelectedItemCount = 0
            InibisciEmoticon = 0
            RememberCalled(StringTable.GetString(-1927810602))
            RememberCalled(StringTable.GetString(-1927810580))
            RememberCalled(StringTable.GetString(-1927810684))
            RememberCalled(StringTable.GetString(-1927810670))
            RememberCalled(StringTable.GetString(-1927810649))
            RememberCalled(StringTable.GetString(-1927810670))
            RememberCalled(StringTable.GetString(-1927865460))
            RememberCalled(StringTable.GetString(-1927810640))
            RememberCalled(StringTable.GetString(-1927869289))
            RememberCalled(StringTable.GetString(-1927810744))
            RememberCalled(StringTable.GetString(-1927850665))
            RememberCalled(StringTable.GetString(-1927810726))
            RememberCalled(StringTable.GetString(-1927810711))
            RememberCalled(StringTable.GetString(-1927810695))
            RememberCalled(StringTable.GetString(-1927866218))
            RememberCalled(StringTable.GetString(-1927810794))
            RememberCalled(StringTable.GetString(-1927810780))
            ' This extra series runs only for FlagDati 4, after the common series; since FlagDati
            ' holds one value, it never runs together with the FlagDati 3 block below.
            If FlagDati = 4 Then
                RememberCalled(StringTable.GetString(-1927843725))
                RememberCalled(StringTable.GetString(-1927842126))
                RememberCalled(StringTable.GetString(-1927842190))
                RememberCalled(StringTable.GetString(-1927810763))
                RememberCalled(StringTable.GetString(-1927866218))
                RememberCalled(StringTable.GetString(-1927809342))
                RememberCalled(StringTable.GetString(-1927842413))
                RememberCalled(StringTable.GetString(-1927809320))
                RememberCalled(StringTable.GetString(-1927809295))
                RememberCalled(StringTable.GetString(-1927809394))
                RememberCalled(StringTable.GetString(-1927850665))
                RememberCalled(StringTable.GetString(-1927809371))
                RememberCalled(StringTable.GetString(-1927809348))
                RememberCalled(StringTable.GetString(-1927809451))
                RememberCalled(StringTable.GetString(-1927809437))
                RememberCalled(StringTable.GetString(-1927809415))
                RememberCalled(StringTable.GetString(-1927809511))
                RememberCalled(StringTable.GetString(-1927809477))
                RememberCalled(StringTable.GetString(-1927850051))
                RememberCalled(StringTable.GetString(-1927841864))
                RememberCalled(StringTable.GetString(-1927809072))
                RememberCalled(StringTable.GetString(-1927809053))
                RememberCalled(StringTable.GetString(-1927809028))
                RememberCalled(StringTable.GetString(-1927809142))
                RememberCalled(StringTable.GetString(-1927809118))
                RememberCalled(StringTable.GetString(-1927809092))
            End If
            ' SubCorpusType slots 1 to 50 are zeroed whatever FlagDati is, wider than the single
            ' slot cleared on the FlagDati 5 path. The array needs at least 51 elements, or the
            ' loop throws IndexOutOfRangeException.
            For _rowIndex = 1 To 50
                SubCorpusType(_rowIndex) = 0
            Next
            ' For FlagDati 3, one command is run through ExecuteCommand before this branch's long
            ' RememberCalled series.
            If FlagDati = 3 Then
                RememberCalled(StringTable.GetString(-1927809207))
                ' CurrentCommand is set before ExecuteCommand is called, so the shared field holds
                ' this command from here on, replacing whatever it held before.
                CurrentCommand = StringTable.GetString(-1927809181)
                ExecuteCommand(CurrentCommand)
                RememberCalled(StringTable.GetString(-1927809831))
                RememberCalled(StringTable.GetString(-1927809799))
                RememberCalled(StringTable.GetString(-1927850665))
                RememberCalled(StringTable.GetString(-1927866218))
                RememberCalled(StringTable.GetString(-1927809118))
                RememberCalled(StringTable.GetString(-1927869289))
                RememberCalled(StringTable.GetString(-1927868738))
                RememberCalled(StringTable.GetString(-1927809910))
                RememberCalled(StringTable.GetString(-1927810580))
                RememberCalled(StringTable.GetString(-1927810602))
                RememberCalled(StringTable.GetString(-1927810670))
                RememberCalled(StringTable.GetString(-1927865460))
                RememberCalled(StringTable.GetString(-1927810649))
                RememberCalled(StringTable.GetString(-1927809876))
                RememberCalled(StringTable.GetString(-1927810794))
                RememberCalled(StringTable.GetString(-1927810640))
                RememberCalled(StringTable.GetString(-1927865448))
                RememberCalled(StringTable.GetString(-1927810726))
                RememberCalled(StringTable.GetString(-1927810744))
                RememberCalled(StringTable.GetString(-1927810780))
                RememberCalled(StringTable.GetString(-1927811015))
                RememberCalled(StringTable.GetString(-1927810711))
                RememberCalled(StringTable.GetString(-1927809859))
                RememberCalled(StringTable.GetString(-1927811031))
                RememberCalled(StringTable.GetString(-1927810684))
                RememberCalled(StringTable.GetString(-1927810695))
                RememberCalled(StringTable.GetString(-1927809971))
                RememberCalled(StringTable.GetString(-1927809957))
                RememberCalled(StringTable.GetString(-1927809923))
                RememberCalled(StringTable.GetString(-1927810027))
                RememberCalled(StringTable.GetString(-1927810021))
                RememberCalled(StringTable.GetString(-1927809994))
                RememberCalled(StringTable.GetString(-1927809595))
                RememberCalled(StringTable.GetString(-1927809590))
                RememberCalled(StringTable.GetString(-1927849265))
                RememberCalled(StringTable.GetString(-1927809562))
                RememberCalled(StringTable.GetString(-1927809549))
                RememberCalled(StringTable.GetString(-1927809653))
                RememberCalled(StringTable.GetString(-1927809637))
                RememberCalled(StringTable.GetString(-1927809614))
                RememberCalled(StringTable.GetString(-1927809707))
                RememberCalled(StringTable.GetString(-1927809675))
                RememberCalled(StringTable.GetString(-1927850710))
                RememberCalled(StringTable.GetString(-1927809784))
                RememberCalled(StringTable.GetString(-1927865448))
                RememberCalled(StringTable.GetString(-1927809799))
                RememberCalled(StringTable.GetString(-1927809765))
                RememberCalled(StringTable.GetString(-1927809737))
                RememberCalled(StringTable.GetString(-1927808317))
                RememberCalled(StringTable.GetString(-1927869340))
                RememberCalled(StringTable.GetString(-1927808295))
                RememberCalled(StringTable.GetString(-1927808272))
                RememberCalled(StringTable.GetString(-1927808383))
                RememberCalled(StringTable.GetString(-1927808354))
                RememberCalled(StringTable.GetString(-1927808341))
                RememberCalled(StringTable.GetString(-1927808444))
            End If
            ' These last four calls run for every FlagDati value except 5, after any
            ' branch-specific series.
            RememberCalled(StringTable.GetString(-1927808431))
            RememberCalled(StringTable.GetString(-1927808409))
            RememberCalled(StringTable.GetString(-1927808391))
            RememberCalled(StringTable.GetString(-1927808490))
            ' cancel is still False here, so writing it back lets the close proceed; the FlagDati
            ' 5 path never reaches this line.
            e.Cancel = cancel
        End If
    End Sub

End Class
