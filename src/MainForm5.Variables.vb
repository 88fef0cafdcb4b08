' Three button handlers and one menu handler on the main form manage a text corpus and the
' user-defined variables, which are kept as database tables. ImportFile checks a chosen file in
' two passes: a UTF-8 pass that validates length, characters and line count, then a code page 1252
' pass that loads every line into a one-column DataTable. DataTools.WriteTable stores that table,
' and a fixed run of StringTable commands builds the working tables before the form's counts are
' refreshed. ExportData sends a Tools menu click to a DataTools save or import routine for the
' grid on the selected tab, and AddEntry and ProcessSelection create and remove variable tables.
' Every command goes through the shared DataTools.CurrentCommand field, so each one is assigned
' and then executed strictly in order.
Imports System.IO
Imports System.Text

Partial Friend NotInheritable Class MainForm5
    Inherits Form

    ''' <summary>
    ''' The import stops at the first failed check, with a message box. The database is touched only
    ''' after all file checks pass.
    ''' </summary>
    Private Sub ImportFile(sender As Object, e As EventArgs) Handles importFilesButton.Click

        ' carica corpus 

        Dim txt_data As String = StringTable.GetString(-1928193812)  ' txt data-pool

        ' SelectFile gets a filter string from StringTable. An empty result means no file was
        ' chosen.
        Dim fileName As String = DataTools.SelectFile(txt_data, StringTable.GetString(-1928082817))

        If fileName = String.Empty Then MsgBox(StringTable.GetString(-1927957346)) : Exit Sub
        ' Only a path whose last 11 characters equal the StringTable suffix is accepted. Right
        ' returns the whole string when the path is shorter than 11 characters, so a short path
        ' fails the comparison unless it equals the suffix.
        If Microsoft.VisualBasic.Right(fileName, 11) <> StringTable.GetString(-1928193795) Then MsgBox(StringTable.GetString(-1928082908)) : Exit Sub

        Dim txt As String
        Dim row As DataRow
        ' valid starts at 1 and becomes 0 when a check fails. It is what stops the import after
        ' the first pass.
        Dim valid As Short = 1
        ' line counts every line the first pass reads, blank ones included. Later it must fall
        ' between 20 and 10000.
        Dim line As Integer = 0
        Dim var As String

        Dim info As New IO.FileInfo(fileName)
        Dim fileLength As Long = info.Length
        ' A zero-byte file is rejected here, before any encoding check or rewrite is attempted.
        If (fileLength.ToString = 0) Then
            MsgBox(StringTable.GetString(-1928082493), MsgBoxStyle.Critical)
            System.Windows.Forms.Cursor.Current = Cursors.Default
            FileSystem.FileClose(1)
            Exit Sub
        End If

        ' invalid char (0,31)
        If DataTools.IsUnicodeFile(fileName) = False AndAlso DataTools.RewriteFileAsUtf8(fileName) = False Then
            ' AndAlso skips the rewrite for any file that IsUnicodeFile accepts. This message
            ' appears only when the file is not Unicode and RewriteFileAsUtf8 also returns False.
            MsgBox(StringTable.GetString(-1928193905))
            Exit Sub
        Else
            Dim check As New StreamReader(fileName, Encoding.UTF8) ' apre con codifica UTF-8
            Try
                Do While True
                    txt = check.ReadLine
                    If txt Is Nothing Then Exit Do
                    ' Lines are trimmed before the checks, so leading and trailing blanks do not
                    ' count toward the 50-character limit.
                    txt = Trim(txt)
                    line += 1

                    ' The shared InvalidChar fields are reset before each call to FindInvalidChar,
                    ' and the result is read back from InvalidCharFound on the next lines.
                    DataTools.InvalidCharFound = False
                    DataTools.InvalidChar = (StringTable.GetString(-1928193921))
                    DataTools.FindInvalidChar(txt, DataTools.InvalidChar, DataTools.InvalidCharFound)
                    ' The offending character is upper-cased only for display in the message.
                    If DataTools.InvalidCharFound = True Then var = UCase$(DataTools.InvalidChar)
                    ' A trimmed line longer than 50 characters also stops the scan, even with no
                    ' invalid character. For example, a 60-character line sets var to
                    ' Messages(698).
                    If Len(txt) > 50 Then var = DataTools.Messages(698) ' " # "

                    ' The message gives the line number and at most the first 55 characters of the
                    ' offending line.
                    If var <> String.Empty Or var = DataTools.Messages(698) Then  '  " # " 
                        MsgBox(DataTools.Messages(618) & Trim(Str(line)) & DataTools.Messages(764) & StringTable.GetString(-1927846952) & var & StringTable.GetString(-1927957095) & Microsoft.VisualBasic.Left(txt, 55) & StringTable.GetString(-1927850533), MsgBoxStyle.Critical, StringTable.GetString(-1927846943))
                        valid = 0
                        ' Only the first bad line is reported, because the loop ends here.
                        Exit Do
                    End If

                Loop

            Catch ex As Exception
                ' A read error is shown but does not clear valid. The line-count check then runs
                ' on the lines counted before the error.
                MessageBox.Show(ex.ToString)
            End Try
            check.Close()

            ' fuori dal ciclo
            If valid = 0 Then
                FileSystem.FileClose(1)
                Exit Sub
            ElseIf (line < 20 Or line > 10000) Then
                ' The limits are inclusive. A 19-line or 10001-line file fails, while a 20-line
                ' file passes.
                valid = 0
                MsgBox(StringTable.GetString(-1927957076) & Str(line) & StringTable.GetString(-1928194048), MsgBoxStyle.Critical, StringTable.GetString(-1927846943))
                FileSystem.FileClose(1)
                Exit Sub
            Else

                ' 21.10.2019 ----------------

                FileSystem.FileClose(1)

                ' The table has a single column, named by a StringTable entry. The second pass
                ' writes into it.
                Dim dt As New DataTable
                dt.Columns.Add(StringTable.GetString(-1927820605))

                ' nuovo ingresso 
                ' The file is read a second time, now decoded as code page 1252, and each line
                ' becomes one row of the single-column table.
                Dim strum As New StreamReader(fileName, System.Text.Encoding.GetEncoding(1252))
                Dim count As Long = 0
                ' Lines are stored untrimmed here, blank lines included, unlike in the validation
                ' pass.
                Do
                    txt = strum.ReadLine
                    If txt Is Nothing Then Exit Do
                    row = dt.NewRow
                    row.Item(0) = txt
                    dt.Rows.Add(row)
                    count += 1
                Loop
                strum.Close()

                DataTools.DropTable(StringTable.GetString(-1927957238))

                DataTools.CurrentCommand = (StringTable.GetString(-1927957222))
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                Dim tableName As String = StringTable.GetString(-1927957238)
                DataTools.WriteTable(dt, tableName)

                ' ScalarResult is a shared field, so it is reset before QueryScalar fills it.
                DataTools.ScalarResult = 0
                DataTools.CurrentCommand = (StringTable.GetString(-1928193599))
                DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                ' If the query yields fewer than 20, the table just written is dropped again, so a
                ' rejected import leaves no table behind. For example, a result of 15 shows the
                ' message and stops.
                If DataTools.ScalarResult < 20 Then
                    MsgBox(StringTable.GetString(-1928193708) & Str(DataTools.ScalarResult) & StringTable.GetString(-1928193687), MsgBoxStyle.Critical, StringTable.GetString(-1927846943))
                    DataTools.DropTable(StringTable.GetString(-1927957238))
                    Exit Sub
                End If

                DataTools.CurrentCommand = (StringTable.GetString(-1928193788))
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                ' importa testo
                DataTools.CurrentCommand = (StringTable.GetString(-1928193732))
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                ' After the import command, a helper table is dropped.
                DataTools.DropTable(StringTable.GetString(-1927809207))


                ' These four commands run in this fixed order, each one replacing CurrentCommand
                ' before it executes.
                DataTools.CurrentCommand = (StringTable.GetString(-1928192330))
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = (StringTable.GetString(-1928192092))
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = (StringTable.GetString(-1928192162))
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                DataTools.CurrentCommand = (StringTable.GetString(-1928192795))
                DataTools.ExecuteCommand(DataTools.CurrentCommand)


                ' SyncDatabase runs before ReloadData so that the reloaded form reads the newly
                ' built tables.
                DataTools.SyncDatabase()
                ReloadData()


                ' valori freq parole
                DataTools.CurrentCommand = (StringTable.GetString(-1928047713))
                ' The count is reset before QueryCount. The same value is then written to both the
                ' label and the status-bar label.
                DataTools.CountResult = 0
                DataTools.QueryCount(DataTools.CurrentCommand, DataTools.CountResult)
                GetTypesLabel().Text = (Str(DataTools.CountResult))
                GetTypesStatusLabel().Text = (Str(DataTools.CountResult))

                DataTools.CurrentCommand = (StringTable.GetString(-1928192938))
                DataTools.ScalarResult = 0
                ' The token total reuses ScalarResult, so that field is reset again before
                ' QueryTotal.
                DataTools.QueryTotal(DataTools.CurrentCommand, DataTools.ScalarResult)
                GetTokensLabel().Text = (Str(DataTools.ScalarResult))
                GetTokensStatusLabel().Text = (Str(DataTools.ScalarResult))

                '
                ' aggiorna voci analisi
                ' 
                GetSecondModeRadio().Enabled = False

                ' The second-mode radio is disabled before the analysis items are refreshed.
                RefreshAnalysisItems()

                DataTools.DropTable(StringTable.GetString(-1928192986))

                DataTools.CurrentCommand = (StringTable.GetString(-1928192970))
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

            End If

        End If

    End Sub


    ''' <summary>
    ''' The clicked item's text is matched against Messages entries. A caption that matches none of
    ''' them does nothing beyond hiding the menu.
    ''' </summary>
    Private Sub ExportData(sender As Object, e As ToolStripItemClickedEventArgs) Handles toolsMenu.ItemClicked

        ' menu contestuale Tools : Var-Set // Tags // Col-Words Filters

        Dim variable As String = e.ClickedItem.ToString

        GetToolsMenu().Hide()

        Dim dgv As DataGridView
        ' The grid tab index picks the grid: 0 is the detail grid, 1 the main grid and 2 the
        ' results grid.
        Dim row As Integer = GetGridTabs().SelectedIndex
        Select Case row
            Case 0 : dgv = GetDetailGrid()
            Case 1 : dgv = GetMainGrid()
            Case 2 : dgv = GetResultsGrid()
        End Select

        ' The null-conditional read yields Nothing instead of throwing when the grid has no
        ' current row.
        Dim jump As String = CStr(dgv.CurrentRow?.Cells(1).Value)

        ' almeno 10 righe
        If dgv.RowCount < 10 Then MsgBox(StringTable.GetString(-1927827437)) : Exit Sub

        ' salva 
        Dim svd As New SaveFileDialog
        Dim targetPath As String

        ' The target path is a fixed StringTable value; it is not taken from a dialog. It is
        ' passed only to SaveGridColumns.
        targetPath = StringTable.GetString(-1927825801)

        Select Case variable

            Case DataTools.Messages(1735) ' jolly

                DataTools.SaveGridColumns(dgv, targetPath)

            Case DataTools.Messages(1734) ' tags

                DataTools.SaveGridTags(dgv, StringTable.GetString(-1928192542))

            Case DataTools.Messages(1731) ' vocali = v, v_len 

                ' In second mode, entries are only refused with a message; the grid import runs
                ' only when the radio is unchecked.
                If GetSecondModeRadio().Checked = True Then

                    ' imposta con data-entry
                    MsgBox(StringTable.GetString(-1928192528), MsgBoxStyle.OkOnly)

                Else

                    ' GridImportActive is True only for the duration of ImportGridEntries, and it
                    ' is set back to False right after the call.
                    DataTools.GridImportActive = True
                    DataTools.ImportGridEntries(dgv)
                    DataTools.GridImportActive = False

                End If

            Case DataTools.Messages(1730) ' phrases 
                ' Phrases follow the same mode rule as vowels: in second mode a message is shown
                ' and nothing is imported.
                If GetSecondModeRadio().Checked = True Then
                    MsgBox(StringTable.GetString(-1928192528), MsgBoxStyle.OkOnly) ' da utilizzare in modalità analisi testuale
                Else
                    DataTools.ImportGridPhrases(dgv)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' MessageBoxDefaultButton.Button2 makes No the default, so pressing Enter cancels the whole
    ''' addition.
    ''' </summary>
    Private Sub AddEntry(sender As Object, e As EventArgs) Handles AllTerms_btn.Click

        ' click su add var name

        Dim md As DialogResult = MessageBox.Show(UCase(DataTools.Messages(1341)) & StringTable.GetString(-1928192594) &
            DataTools.Messages(1305) & StringTable.GetString(-1928192584),
            StringTable.GetString(-1927846943), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If md = DialogResult.No Then Exit Sub

        ' 01 first check max number of variables

        Dim tot As Short
        Dim elns As Short, hed() As String, var As String

        ' legge fino a header 
        DataTools.ReadHeaders(hed, elns)

        For _rowIndex = 0 To elns
            If Microsoft.VisualBasic.Left(hed(_rowIndex), 9) = StringTable.GetString(-1928184120) Then tot += 1 ' solo headers 
        Next

        DataTools.HeaderReader.Close()

        ' Ten prefixed headers block a new variable. For example, tot = 9 still allows one more,
        ' giving ten.
        If tot >= 10 Then
            MsgBox(StringTable.GetString(-1928192695) & Str(tot) &
                   StringTable.GetString(-1928192685), MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' 02 check name - exists - adds LCas 
        DataTools.HeaderReader.Close()

        ' InputBox returns an empty string when the user cancels, so cancelling ends here.
        var = InputBox(StringTable.GetString(-1928192750), String.Empty, String.Empty)
        If var = String.Empty Then Exit Sub

        ' This is the same invalid-character check the import uses, except that InvalidChar starts
        ' empty here.
        DataTools.InvalidCharFound = False
        DataTools.InvalidChar = String.Empty

        DataTools.FindInvalidChar(var, DataTools.InvalidChar, DataTools.InvalidCharFound)

        If DataTools.InvalidCharFound = True Then MsgBox(DataTools.Messages(1338) & StringTable.GetString(-1927850543) & UCase$(DataTools.InvalidChar) & StringTable.GetString(-1927850533)) : Exit Sub

        ' The 25-character limit applies to the name the user typed, before the prefix is added.
        If Len(var) > 25 Then MsgBox(StringTable.GetString(-1928192710)) : Exit Sub

        ' variable name 
        Dim var_name As Object = StringTable.GetString(-1928184120) & LTrim(var)

        ' An existing table with the prefixed name is replaced only if the user answers Yes. No,
        ' which is the default, leaves everything unchanged.
        If DataTools.TableExists(var_name) = True Then  '   <===== filter 

            Select Case MessageBox.Show(StringTable.GetString(-1928199469) & UCase(var) & StringTable.GetString(-1928199445),
                            StringTable.GetString(-1927846943), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Case DialogResult.No
                    Exit Sub
                Case DialogResult.Yes
                    ' var_name is an Object, so it is copied to a String for DropTable and then
                    ' assigned back.
                    Dim v As String = var_name
                    DataTools.DropTable(v)
                    var_name = v
            End Select

        End If

        GetVariablesCombo().Items.Add(var_name)

        GetRemoveVariableButton().Visible = True
        GetVariablesCombo().Visible = True

        DataTools.CurrentCommand = StringTable.GetString(-1928199507) + var_name + StringTable.GetString(-1928199181)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        '----------------------------------------------------------------------------------

        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' The confirmation shows the name as typed, without the prefix.
        MsgBox(DataTools.Messages(645) & StringTable.GetString(-1927846139) &
            DataTools.Messages(281) & StringTable.GetString(-1928200054) & var,
        MsgBoxStyle.OkOnly + MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Works on whatever name the variables combo currently shows.
    ''' </summary>
    Private Sub ProcessSelection(sender As Object, e As EventArgs) Handles FindInTxt_btn.Click

        ' remove variable: check not empty

        If GetVariablesCombo().Text = String.Empty Then Exit Sub

        ' The choice dialog is shared through My.Forms, so every caption and every visibility it
        ' needs is set again here.
        My.Forms.ProgressForm.Text = DataTools.Messages(1072) ' remove variables

        ' ProgressForm is shared through My.Forms, so its captions and the visibility of its three
        ' lines are set again on every use.
        My.Forms.ProgressForm.TextLine1.Text = StringTable.GetString(-1927906585) & DataTools.Messages(882) & StringTable.GetString(-1927850533)
        My.Forms.ProgressForm.TextLine2.Text = StringTable.GetString(-1927906585) & DataTools.Messages(1714) & StringTable.GetString(-1927850533)
        My.Forms.ProgressForm.TextLine1.Visible = True
        My.Forms.ProgressForm.TextLine2.Visible = True
        My.Forms.ProgressForm.TextLine3.Visible = False

        My.Forms.ProgressForm.Choice1.Text = DataTools.Messages(882)
        My.Forms.ProgressForm.Choice2.Text = DataTools.Messages(1714)

        My.Forms.ProgressForm.Choice3.Text = DataTools.Messages(1255)

        ' Three choices are shown; Choice4 and the OK button are hidden.
        My.Forms.ProgressForm.Choice1.Visible = True
        My.Forms.ProgressForm.Choice2.Visible = True
        My.Forms.ProgressForm.Choice3.Visible = True

        My.Forms.ProgressForm.Choice4.Visible = False
        My.Forms.ProgressForm.OkChoice.Visible = False

        ' The dialog's answer is read back through DataTools.ErrorCode. A value of 3 cancels, 2
        ' drops only the variable's table and removes it from the combo, and any other value goes
        ' on to the full removal after a confirmation.
        My.Forms.ProgressForm.ShowDialog()
        My.Forms.ProgressForm.Refresh()

        If DataTools.ErrorCode = 3 Then
            My.Forms.ProgressForm.Close()
            Exit Sub
        ElseIf DataTools.ErrorCode = 2 Then
            My.Forms.ProgressForm.Close()
            DataTools.DropTable(GetVariablesCombo().Text)
            GetVariablesCombo().Items.Remove(GetVariablesCombo().Text)
            Exit Sub
        End If
        My.Forms.ProgressForm.Close()

        ' The MsgBox result is stored in a Short and compared with MsgBoxResult.No.
        Dim ans As Short = MsgBox(DataTools.Messages(546) & StringTable.GetString(-1927841309) & DataTools.Messages(173) & StringTable.GetString(-1927841309) & DataTools.Messages(920), MsgBoxStyle.YesNo, StringTable.GetString(-1927846943))
        If ans = MsgBoxResult.No Then Exit Sub

        ' procede con rimozione del gruppo
        GetValuesList().Items.Clear()
        GetValueTextBox().Text = String.Empty
        GetValuesList().Enabled = False

        Dim vri As String = GetVariablesCombo().Text
        Dim vrj As String = GetVariablesCombo().Text

        DataTools.LanguageCodes(9) = StringTable.GetString(-1927844008)

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The working tables are dropped before the commands below rebuild them.
        DataTools.DropTable(StringTable.GetString(-1928192986))

        ' Rimuove le variabili direttamente dai Rows (virtuali)

        DataTools.DropTable(StringTable.GetString(-1928200026))

        DataTools.CurrentCommand = StringTable.GetString(-1928200015)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim name As String = LTrim(vri)
        ' The trimmed variable name is spliced between two fixed pieces to form one command.
        DataTools.CurrentCommand = StringTable.GetString(-1928200086) & name & StringTable.GetString(-1927866227)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1928200156))
        DataTools.DropTable(StringTable.GetString(-1927809371))
        DataTools.DropTable(StringTable.GetString(-1927869368))
        DataTools.DropTable(StringTable.GetString(-1927845828))
        DataTools.DropTable(StringTable.GetString(-1927926439))
        DataTools.DropTable(StringTable.GetString(-1927926415))
        DataTools.DropTable(StringTable.GetString(-1928200131))


        ' ==================


        DataTools.CurrentCommand = StringTable.GetString(-1927909820) & vrj &
            StringTable.GetString(-1928199723) & vrj &
            StringTable.GetString(-1928199706) & vrj &
            StringTable.GetString(-1928199693) & vrj &
            StringTable.GetString(-1928199794) & vrj &
            StringTable.GetString(-1928199777) & vrj &
            StringTable.GetString(-1928199756) & vrj &
            StringTable.GetString(-1927861904)
        ' The command text places the variable name seven times between fixed StringTable pieces.
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1928188881))

        DataTools.CurrentCommand = StringTable.GetString(-1927909820) & vrj &
            StringTable.GetString(-1928199845) & vrj &
            StringTable.GetString(-1928199822) & vrj &
            StringTable.GetString(-1928199919) & vrj &
            StringTable.GetString(-1928199880) & vrj &
            StringTable.GetString(-1928198427) & vrj &
            StringTable.GetString(-1928198522) & vrj &
            StringTable.GetString(-1928198472) & vrj &
            StringTable.GetString(-1928182923)
        ' This command places the variable name eight times between fixed pieces.
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1927809207))

        DataTools.CurrentCommand = StringTable.GetString(-1928198581) & vrj &
            StringTable.GetString(-1928198193) & vrj &
            StringTable.GetString(-1928198181) & vrj &
            StringTable.GetString(-1928198222) & vrj &
            StringTable.GetString(-1928198311) & vrj &
            StringTable.GetString(-1928198360) & vrj &
            StringTable.GetString(-1928198344) & vrj &
            StringTable.GetString(-1928198947)
        ' This command places the variable name seven times between fixed pieces.
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' SyncDatabase runs midway, before the command that embeds DataTools.ActiveMode.
        DataTools.SyncDatabase()

        DataTools.DropTable(StringTable.GetString(-1928188906))

        ' The current DataTools.ActiveMode value is spliced into this command.
        DataTools.CurrentCommand = StringTable.GetString(-1928195937) & DataTools.ActiveMode & StringTable.GetString(-1928195635)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1928198933)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1928198980)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1928199129))

        DataTools.CurrentCommand = StringTable.GetString(-1927909820) & vrj &
            StringTable.GetString(-1928199723) & vrj &
            StringTable.GetString(-1928199118) & vrj &
            StringTable.GetString(-1928198705) & vrj &
            StringTable.GetString(-1928198667) & vrj &
            StringTable.GetString(-1928198784) & vrj &
            StringTable.GetString(-1928198766) & vrj &
            StringTable.GetString(-1928198738) & vrj &
            StringTable.GetString(-1928198472) & vrj &
            StringTable.GetString(-1928199723) & vrj &
            StringTable.GetString(-1928199794) & vrj &
            StringTable.GetString(-1928198667) & vrj &
            StringTable.GetString(-1928198784) & vrj &
            StringTable.GetString(-1928198766) & vrj &
            StringTable.GetString(-1928198832) & vrj &
            StringTable.GetString(-1928198799)
        ' The longest rebuild command places the variable name fifteen times between fixed pieces.
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1928198891)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1928197438)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)


        ' =====================
        GetValuesGrid().Rows.Clear()
        ' The grid, list and text box are cleared before ReloadData and UpdateControlStates. The
        ' list and text box are cleared again afterwards.
        GetValuesList().Items.Clear()
        GetValueTextBox().Text = String.Empty
        ReloadData()
        UpdateControlStates()

        GetValuesList().Items.Clear()
        GetValueTextBox().Text = String.Empty
        DataTools.LanguageCodes(9) = String.Empty

        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' The final message names the removed variable using the untrimmed combo text.
        MsgBox(DataTools.Messages(547) & StringTable.GetString(-1928197379) & vrj & StringTable.GetString(-1928197498) & DataTools.Messages(412),
            MsgBoxStyle.Information, StringTable.GetString(-1927846943))

        GetValuesList().Enabled = True

    End Sub


End Class
