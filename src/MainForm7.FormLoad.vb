' Sets up this form when it loads and fills its file list. The Load handler applies an optional
' theme, loads a text file into the editor, and then takes one of two paths based on
' DataTools.WithMiniTabs, each setting its own captions, temporary files and DataTools counters.
' Both paths call LoadItemList, which rebuilds FileList from a table file chosen by the same flag.
' DataTools.IsReady stays False from the start of loading until the end of the handler, although
' LoadItemList briefly sets it True.
Option Strict Off
Option Explicit On
Imports System.IO

Partial Friend NotInheritable Class MainForm7
   Inherits System.Windows.Forms.Form

   Private Sub OnFormLoad(
        ByVal eventSender As System.Object,
        ByVal eventArgs As System.EventArgs) _
        Handles MyBase.Load

      ' The theme colours are applied only in demo mode; otherwise the designer colours stay.
      If DataTools.IsDemoMode Then _
DataTools.ApplyTheme(Me, DataTools.ThemeBackColor, DataTools.ThemeForeColor)

      ' Multiline must be on before the text is loaded, so that a file with line breaks shows as
      ' several lines.
      Me.EditorBox.TextBox.Multiline = True

      Me.EditorBox.TextBox.Location = New System.Drawing.Point(EditorBox.TextBox.Location.X, 0)

      ' fileText is initialised before the call, so the editor always gets a string, and the
      ' loaded text is uppercased with UCase before it is shown.
      Dim fileText As String = String.Empty
      DataTools.LoadTextFile(
      StringTable.bst(-1928262323), fileText, DataTools.DefaultFolder)
      Me.EditorBox.TextBox.Text = UCase(fileText)

      ' The icon is taken from MainForm8, which is minimized and removed from the taskbar at the
      ' end of this handler.
      Me.Icon = My.Forms.MainForm8.Icon
      ' Held False through the whole load and set back to True only after the window is set up.
      DataTools.IsReady = False
      DataTools.RunStartupChecks()

      ' Case Else repeats the Case 1 text, so an index outside 1 to 4, such as 0, gets that
      ' tooltip.
      Select Case DataTools.LanguageIndex
         Case 1
            HelpToolTip.SetToolTip(SaveWordButton, "Sačuvati deo u Word format")
         Case 2
            HelpToolTip.SetToolTip(SaveWordButton, "Save segment in Word format")
         Case 3
            HelpToolTip.SetToolTip(SaveWordButton, "Сачувати део у Word формат")
         Case 4
            HelpToolTip.SetToolTip(SaveWordButton, "Salvar segmento in formato Word")
         Case Else
            HelpToolTip.SetToolTip(SaveWordButton, "Sačuvati deo u Word format")
      End Select

      If Not DataTools.WithMiniTabs Then
         DataTools.IsBusy = False
         DataTools.InitFile(StringTable.bst(-1927869278))
         ' Cleared here, although only the other branch reads LanguageCodes(3), to choose the
         ' window title.
         DataTools.LanguageCodes(3) = String.Empty

         ' This title is replaced further down, once the output path is known.
         Me.Text = "GUIDE TEXT " & UCase(DataTools.Messages(1528))

         AnalysisTipLabel.Text = DataTools.Messages(1501)

         ' There is no Case Else, so for other index values the checkbox keeps its designer text.
         Select Case DataTools.LanguageIndex
            Case 1
               DeleteSymbolsCheckBox.Text = "Delete symbols"
            Case 2
               DeleteSymbolsCheckBox.Text = "Delete symbols"
            Case 3
               DeleteSymbolsCheckBox.Text = "Delete symbols"
            Case 4
               DeleteSymbolsCheckBox.Text = "Eliminar símbolos"
         End Select

         EditButton.Text = DataTools.Messages(1309)

         ShowMessageForCode(27)

         ShowMessageForCode(17)

         ShowMessageForCode(18)

         ' The "[MIN" opened here is closed by the "] " at the end of SubmitButton's caption.
         ClearButton.Text = "LIST OF WORDS TO DELETE " & DataTools.Messages(1377) & " [MIN"

         If DataTools.LanguageIndex <> 4 Then
            SearchButton.Text = UCase(DataTools.Messages(1521))
         Else
            SearchButton.Text = "OPEN LIST OF WORDS"
         End If

         BrowseButton.Text = UCase(DataTools.Messages(177))

         Select Case DataTools.LanguageIndex
            Case 1
               SelectAllButton.Text = "Block delete"
            Case 2
               SelectAllButton.Text = "Minimum FREQ. THRESHOLD"
            Case 3
               SelectAllButton.Text = "Block delete"
            Case 4
               SelectAllButton.Text = "Eliminar palabras hasta"
         End Select

         DeleteParagraphButton.Text = DataTools.Messages(907) & " def. " & DataTools.Messages(631)

         WordListLabel.Text = UCase(DataTools.Messages(1520)) & " dictionary of " & UCase(DataTools.Messages(1427))

         ReplyOption.Text = UCase(DataTools.Messages(1516))

         If DataTools.LanguageIndex <> 4 Then
            DownloadButton.Text = DataTools.Messages(878) & " def. " & UCase(DataTools.Messages(1520))
         Else
            DownloadButton.Text = "Eliminar palabras hasta"
         End If

         TitleTextBox.Text = UCase(DataTools.CurrentTitle)

         SubmitButton.Text = UCase(DataTools.Messages(1527)) & " " & UCase(DataTools.Messages(1523)) & "] "

         OkButton.Text = UCase(DataTools.Messages(1527)) & StringTable.bst(-1928203764)

         ' The last character of message 1160 is dropped and the rest trimmed; the message must
         ' not be empty, or Left gets a length of -1 and throws. A 6-character message keeps its
         ' first 5.
         ExitButton.Text = Trim(Strings.Left(DataTools.Messages(1160), Len(DataTools.Messages(1160)) - 1)) & StringTable.bst(-1927824847) & UCase(DataTools.Messages(1520))

         If DataTools.LanguageIndex <> 4 Then
            MergeWordsGroup.Text = UCase(DataTools.Messages(1412)) & " def. " & UCase(DataTools.Messages(1522)) & " def. " & UCase(DataTools.Messages(1508))
         Else
            MergeWordsGroup.Text = "Word Grouping of [" & UCase(DataTools.Messages(1522)) & " def. " & UCase(DataTools.Messages(1508))
         End If

         ShowMessageForCode(25)
         ShowMessageForCode(28)

         ' The caption is trimmed, uppercased and cut to at most 22 characters.
         ScopeGroup.Text = Strings.Left(Trim(UCase(DataTools.Messages(50))), 22)
         DetailsGroup.Text = DataTools.Messages(485)
         RemoveButton.Text = UCase(DataTools.Messages(1520)) & " D.281pt*"

         ShowMessageForCode(26)

         LanguageComboBox.Text = String.Empty

         ShowMessageForCode(22)

         ShowMessageForCode(23)

         ClearListButton.Text = DataTools.Messages(953)

         MessageLabel.Text = DataTools.Messages(744)

         ImportButton.Text = UCase(DataTools.Messages(714))
         DataTools.InitFile(StringTable.bst(-1927809637))
         ' CurrentCommand holds the file name passed to OpenInOutFile; LoadItemList overwrites it
         ' a few lines later.
         DataTools.CurrentCommand = "GENERIC_RETRIVE.TXT"
         DataTools.OpenInOutFile(DataTools.CurrentCommand)
         DataTools.InitFile(StringTable.bst(-1927809994))

         ' The list is emptied here, and LoadItemList then disables it.
         RetrievedFilesList.Items.Clear()

         PathButton.Text = "SELECTED PATH [" & DataTools.LicenseKey & "]"
         PathButton.Visible = True

         ' In this branch LoadItemList reads TEMP_SELECT_SELECTED.TXT and checks every row.
         LoadItemList()

         ' Only indices 1 to 50 are cleared, so _itemNames needs an upper bound of at least 50,
         ' and index 0 keeps its value.
         For i As Integer = 1 To 50
            _itemNames(i) = String.Empty
         Next

         ' The slot counters and token count start at zero for a new session, and the word limit
         ' is set to 50.
         _currentSlot = 0
         _lastSlot = 0
         DataTools.TokenCount = 0
         DataTools.WordLimit = 50

         Dim outputPath As String = DataTools.LicenseKey

         Me.Text = "GUIDE TEXT " & UCase(DataTools.Messages(1528)) & " [" & UCase(DataTools.Messages(324)) & ": " & UCase(outputPath) & " ]"
         DataTools.Progress = 0
         _flagEnabled = False

      Else
         HeaderLabel.Text = UCase(DataTools.Messages(1006))

         Dim APPpath As String = DataTools.LicenseKey
         ' In this branch the caption is set again below, depending on LanguageCodes(3).
         Me.Text = DataTools.Messages(1088) & " [" & UCase(DataTools.Messages(324)) & ": " & UCase(APPpath) & " ]"

         HelpToolTip.SetToolTip(CancelButton, DataTools.Messages(185))
         HelpToolTip.SetToolTip(ResetButton, DataTools.Messages(891))

         ProfileMethodOption.Text = DataTools.Messages(677)

         OptionsGroup.Text = DataTools.Messages(317)

         FilterGroup.Text = UCase(DataTools.Messages(1508))

         Me.DeletedWordsLabel.Text = UCase(DataTools.Messages(1412)) & StringTable.bst(-1927807222) & DataTools.Messages(317) & "[" & UCase(DataTools.Messages(979)) & "]  [" & UCase(DataTools.Messages(1508)) & " " & UCase(DataTools.Messages(1380)) & " " & UCase(DataTools.Messages(1292)) & "] "

         FilterLabel.Text = UCase(DataTools.Messages(597))

         StatusLabel.Text = DataTools.Messages(1010)

         PrintButton.Text = UCase(DataTools.Messages(455))

         ExportButton.Text = DataTools.Messages(1509)

         DeleteButton.Text = DataTools.Messages(907) & " def. " & DataTools.Messages(316)

         TitleTextBox.Text = UCase(DataTools.CurrentTitle)

         CloseButton.Text = DataTools.Messages(1525)

         DataTools.SaveChanges = True

         DataTools.RecordsPast = 0
         DataTools.RecordsPast = 1

         ' When LanguageCodes(3) is empty the title stays the same as above; otherwise message
         ' 1237 is followed by the uppercased code.
         If DataTools.LanguageCodes(3) = String.Empty Then
            Me.Text = DataTools.Messages(1088) & " [" & UCase(DataTools.Messages(324)) & ": " & UCase(APPpath) & " ]"
         Else
            Me.Text = DataTools.Messages(1237) & UCase(DataTools.LanguageCodes(3)) & " ]"
         End If

         HelpToolTip.SetToolTip(CancelButton, DataTools.Messages(185))

         ' Both combo boxes are rebuilt with two entries each, and the first entry is shown as the
         ' default.
         SortComboBox.Items.Clear()
         SortComboBox.Items.Add(StringTable.bst(-1927844832))
         SortComboBox.Items.Add(UCase(DataTools.Messages(979)))
         SortComboBox.Text = StringTable.bst(-1927844832)

         Me.FilterComboBox.Items.Clear()
         FilterComboBox.Items.Add(UCase(DataTools.Messages(1380)))
         FilterComboBox.Items.Add(UCase(DataTools.Messages(1292)))
         FilterComboBox.Text = UCase(DataTools.Messages(1380))

         DataTools.InitialIndex = 0
         DataTools.ErrorCode = 0
         DataTools.RecordPointer = 0

         ' These temporary files are initialised before LoadItemList reads GUIDE_Select_File.TXT.
         DataTools.InitFile("TEMP_SELECT_PARAGRAPH.TXT")
         DataTools.InitFile("TEMP_SELECT_WORDS.TXT")

         ' Cursor.Current only lasts while the handler runs without yielding, so it is reset to
         ' Default once loading ends.
         Windows.Forms.Cursor.Current = Cursors.WaitCursor

         LoadItemList()

         DataTools.InitFile("TEMP_SELECT.TXT")

         ' Only this branch keeps the form above other windows.
         Me.TopMost = True
         Windows.Forms.Cursor.Current = Cursors.Default
         DataTools.LanguageCodes(6) = String.Empty

      End If

      ' These tooltips are set after the branch, so both paths get them; in the second branch
      ' Cancel and Reset are simply set again.
      HelpToolTip.SetToolTip(ResetButton, DataTools.Messages(891))

      HelpToolTip.SetToolTip(SaveButton, DataTools.Messages(1112))

      HelpToolTip.SetToolTip(CancelButton, DataTools.Messages(185))
      ' The main form is hidden from view, and this form is shown maximized in its place.
      My.Forms.MainForm8.WindowState = FormWindowState.Minimized
      My.Forms.MainForm8.ShowInTaskbar = False
      DataTools.IsReady = True
      Visible = True
      Me.WindowState = FormWindowState.Maximized
      Me.Visible = True

   End Sub

   ''' <summary>
   ''' Rebuilds FileList from a table file chosen by WithMiniTabs, sets column widths and check
   ''' states, and reports the row count in two labels. Clear removes the columns as well as the
   ''' rows, so LoadTableIntoListView must create at least two columns, or the width lines fail.
   ''' </summary>
   Private Sub LoadItemList()
      DataTools.IsReady = False

      If Not DataTools.WithMiniTabs Then
         DataTools.CurrentCommand = "TEMP_SELECT_SELECTED.TXT"
      Else

         DataTools.CurrentCommand = "GUIDE_Select_File.TXT"
      End If

      FileList.Clear()

      Dim INI As New ListViewHelper

      INI.LoadTableIntoListView(FileList, DataTools.CurrentCommand, String.Empty)

      ' With Option Strict Off the Double result converts to Integer; a width of 500 gives 350 and
      ' 100, leaving 10% free.
      FileList.Columns(0).Width = FileList.Width * 70 / 100
      FileList.Columns(1).Width = FileList.Width * 20 / 100

      ' Used here as a row counter; after the loop it equals the number of rows shown at the end.
      _columnIndex = 0

      For Each item As ListViewItem In FileList.Items

         ' Check states are set before CheckBoxes changes; in the first mode every row is checked
         ' even though the boxes are then hidden.
         If Not DataTools.WithMiniTabs Then
            FileList.Items(_columnIndex).Checked = True
         Else
            FileList.Items(_columnIndex).Checked = False
         End If

         FileList.Items(_columnIndex).ForeColor = Color.Black
         _columnIndex += 1
      Next

      FileList.Refresh()

      DataTools.ErrorCode = 315

      If DataTools.WithMiniTabs Then
         ' Option Strict Off turns 1 and 0 into True and False.
         FileList.CheckBoxes = 1
      Else
         FileList.CheckBoxes = 0
      End If

      RetrievedFilesList.Enabled = False

      ' Str puts a leading space before a non-negative number, so 12 rows read " 12".
      RecordsLabel.Text = "STORED FILES: " & Str(FileList.Items.Count) & " ]"
      ' This replaces the WordListLabel caption set in the Load handler, because LoadItemList runs
      ' after it; the last character of message 597 is dropped.
      Me.WordListLabel.Text = UCase(Strings.Left(DataTools.Messages(597), Len(DataTools.Messages(597)) - 1)) & " " & DataTools.Messages(672) & "STORED FILES: " & Str(_columnIndex)
      FileList.Enabled = 1
      DeleteParagraphButton.Enabled = True
      DataTools.IsReady = True
   End Sub

End Class
