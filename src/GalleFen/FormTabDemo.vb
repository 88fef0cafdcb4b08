' Runs a form in one of two modes, chosen by ImportFromFile before it is shown. With
' ImportFromFile False it lists entries loaded from an embedded XML table, and clicking a row
' returns the choice through LanguageCodes and ImportCode. With ImportFromFile True, Browse_Click
' reads a .txt, .rtf, .doc/.docx or .pdf file into InputText, refuses text already in the "<doc
' id=" structured format, and previews the text unless it is too large; in that case
' WasManagedByStruRead marks InputText as the text to write. btnOK_Click and btnSave_Click then
' validate the destination folder and corpus name, create or empty DestFolder\Name, and write
' Name.txt there as UTF-8. Results are left in shared members (ImportCode, SelectedFilePath,
' CorpusLanguage, LanguageCodes) rather than returned, and DatesAccepted carries the answer to
' Browse_Click's date prompt into btnOK_Click.
Imports System.Globalization
Imports System.IO
Namespace GalleFen
Public Class FormTabDemo

    ''' <summary>
    ''' Whole text extracted by Browse_Click, emptied before each new read; it is written to disk
    ''' instead of the preview box whenever WasManagedByStruRead is True.
    ''' </summary>
    Dim InputText As String
    ''' <summary>
    ''' True when the extracted text reached 4,031,248 characters and was kept out of the preview;
    ''' the empty-preview checks then let the import through, and the write steps and
    ''' HasLength20KB_or_less use InputText instead of txtCorpusDetail.
    ''' </summary>
    Dim WasManagedByStruRead As Boolean = False
    ''' <summary>
    ''' True once the user has chosen to keep a text in which dates were found.
    ''' </summary>
    Dim DatesAccepted As Boolean
    ''' <summary>
    ''' Set by the opener before showing the form: True imports one document into a new corpus,
    ''' False (the default) offers the demo corpora.
    ''' </summary>
    Public ImportFromFile As Boolean

    ''' <summary>
    ''' After Dispose the instance cannot be shown again, so each use of the form needs a new
    ''' instance.
    ''' </summary>
    Private Sub FormTabDemo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub FormTabDemo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


    End Sub

    ''' <summary>
    ''' Prepares both modes: it localises the labels for import mode or hides the import panel for
    ''' demo mode, then fills and decorates the grid that demo mode shows.
    ''' </summary>
    Private Sub FormCaricaDemo(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim typeLabel As String = Nothing

        DatesAccepted = False
        ' Must run before any callResErr call, because callResErr reads its strings from this
        ' ResourceManager and falls back to its Context argument on failure.
        DataTools.Decoder = New System.Resources.ResourceManager("GalleFen.FormBuilder", GetType(FormBuilder).Assembly)

        openTxtFileDialog.Multiselect = False

        Dim filtro, suffixText As String

        Dim myScreen As System.Drawing.Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        Dim hei As Integer = myScreen.Height

        ' Panel1's top edge scales with the primary screen height: 1080 pixels gives 50, and 720
        ' gives 36000 / 1080 = 33.3, stored as 33. The form also loses twice the OK button's
        ' height.
        If ImportFromFile = False Then
            Panel1.Top = hei * 50 / 1080
            Me.Height = Me.Height - (btnOK.Height * 2)

        End If

        ' Import mode hides Panel1, so the demo grid is not shown.
        If ImportFromFile = True Then
            DatesAccepted = False
            Panel1.Visible = False
            lblInvalid.Text = callResErr("chars", "FormBuilder")
            LabFile.Text = Messages(463) & " & start"
            Dim myCI As CultureInfo = CultureInfo.CurrentCulture
            Dim myTI As TextInfo = myCI.TextInfo
            ' The message is lowered first so ToTitleCase can act on it; ToTitleCase leaves
            ' all-capital words unchanged, so "DESTINATION FOLDER" would otherwise stay as it is.
            ' With the lowering it becomes "Destination Folder".
            Dest.Text = myTI.ToTitleCase(LCase(Messages(248)))

            lblSelectLang.Text = callResErr("ROBOT_SELECTLANG", "FormBuilder")
            lblCorpusName.Text = callResErr("ROBOT_CORPUS", "FormBuilder")
            gbLang.Text = callResErr("LANGUAGE", "FormBuilder")
            btnCancel.Text = callResErr("BUT_Cancel", "FormBuilder")

            rbENG.Text = callResErr("ROBOT_ENG_BUTTON", "FormBuilder")
            rbITA.Text = callResErr("ROBOT_ITA_BUTTON", "FormBuilder")
            rbFRA.Text = callResErr("ROBOT_FRA_BUTTON", "FormBuilder")
            rbESP.Text = callResErr("ROBOT_ESP_BUTTON", "FormBuilder")
            rbPOR.Text = callResErr("ROBOT_POR_BUTTON", "FormBuilder")
            rbDEU.Text = callResErr("ROBOT_DEU_BUTTON", "FormBuilder")

            ' Case Else repeats Case 1, so any LanguageIndex other than 2, 3 or 4 gets the .txt
            ' labels. The file dialog in Browse_Click accepts all five extensions whatever this
            ' choice is.
            Select Case LanguageIndex
                Case 1
                    LabFileTypes.Text = "TXT"
                    LabFilePDF.Text = ""
                    filtro = "File txt"
                    suffixText = "TXT_DocRich"
                    btnOK.Text = "IMPORTARE File .txt"
                    LabEditable.Text = "Editable"
                Case 2
                    LabFileTypes.Text = "RTF"
                    LabFilePDF.Text = ""
                    filtro = "File rtf"
                    suffixText = "RTF_DocRich"
                    btnOK.Text = "IMPORTARE File .rtf"
                    LabEditable.Text = "Selezionare una cartella con file .rtf"
                Case 3
                    LabFileTypes.Text = "DOC-DOCX"
                    LabFilePDF.Text = ""
                    filtro = "File docx"
                    suffixText = "DOC_DOCX_DocRich"
                    btnOK.Text = "Salva"
                    LabEditable.Text = "Selezionare una cartella con file .doc-.docx"
                Case 4
                    LabFileTypes.Text = "PDF"
                    LabFilePDF.Text = ".pdf  -  "
                    filtro = "File pdf"
                    suffixText = "PDF_DocRich"
                    btnOK.Text = "IMPORTARE File .pdf"
                    LabEditable.Text = "Editable"
                Case Else
                    LabFileTypes.Text = "TXT"
                    LabFilePDF.Text = ""
                    filtro = "File txt"
                    suffixText = "TXT_DocRich"
                    btnOK.Text = "IMPORTARE File .txt"
                    LabEditable.Text = "Editable"
            End Select

            btnSave.Text = Messages(1288)
            Me.Text = UCase(filtro)
            ' For example, LanguageIndex 4 gives "PDF - PDF_DocRich", and the title bar shows
            ' "FILE PDF".
            LabFileTypes.Text = LabFileTypes.Text & " - " & suffixText
            rbOTHER.Text = callResErr("ROBOT_OTHER_BUTTON", "FormBuilder")

        Else
            ' Demo mode hides Panel2, the import controls, so only the grid is used.
            Panel2.Visible = False
        End If

        ' For values outside 1 to 4, typeLabel stays Nothing, and the concatenation below shows
        ' the message alone.
        Select Case LanguageIndex
            Case 1
                typeLabel = UCase(" - txt")
            Case 2
                typeLabel = UCase(" - rtf")
            Case 3
                typeLabel = UCase(" - doc/docx")
            Case 4
                typeLabel = UCase(" - pdf")
        End Select

        Istruisci.Text = UCase(Messages(1403)) & typeLabel

        ' The resource XML is parsed into a DataSet, and only its first table is bound to the
        ' grid.
        Dim doc As New System.Xml.XmlDocument()
        doc.LoadXml(My.Resources.getXMLtab())

        Dim read As New System.Xml.XmlNodeReader(doc)
        Dim dset As New DataSet
        dset.ReadXml(read)

        DataGridView1.DataSource = dset.Tables(0)
        ' The sort runs while the grid still holds only the XML columns, so it orders the rows by
        ' the table's first column.
        DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        ' This widens the table's fourth column; once the image column is inserted at position 0,
        ' the same column moves to index 4.
        DataGridView1.Columns(3).Width = 2000
        ' This needs at least one row, since an empty table would make Rows(0) fail. It clears the
        ' selection the grid gives the first row by default.
        DataGridView1.Rows(0).Selected = False

        Dim PROGRAMMA As New DataGridViewImageColumn
        PROGRAMMA.Name = "PROGRAMMA"
        PROGRAMMA.HeaderText = String.Empty
        PROGRAMMA.ValuesAreIcons = True

        ' Inserting at position 0 shifts every bound column right by one. From here on, Cells(1)
        ' is the table's first column (the title matched below and read in CellClick) and Cells(2)
        ' is its second.
        DataGridView1.Columns.Insert(0, PROGRAMMA)
        DataGridView1.Columns(0).Width = 30

        ' Titles are matched after UCase, so "corpus" and "CORPUS" get the same icon, and unknown
        ' titles get none. One row is highlighted according to LanguageIndex: 1 marks USER, 2
        ' MULTILINGUAL, 3 TT and 4 NOPOS.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            Dim title As String = DataGridView1.Rows(i).Cells(1).Value.ToString
            DataGridView1.Rows(i).Cells(1).Style.Font = New Font("Verdana", 9, FontStyle.Bold)
            Select Case UCase(title)
                Case "CORPUS"
                    Dim theImage As System.Drawing.Icon = My.Resources.PROGcorpus()
                    DataGridView1.Rows(i).Cells("PROGRAMMA").Value = theImage
                Case "USER" ' THIS IS THE NEW ICON
                    Dim theImage As System.Drawing.Icon = My.Resources.PROGDataImportAsInput()
                    DataGridView1.Rows(i).Cells("PROGRAMMA").Value = theImage
                    If LanguageIndex = 1 Then DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.GreenYellow
                Case "NOPOS" ' THIS IS THE NEW ICON
                    Dim theImage As System.Drawing.Icon = My.Resources.PROGnopos()
                    DataGridView1.Rows(i).Cells("PROGRAMMA").Value = theImage
                    If LanguageIndex = 4 Then DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.GreenYellow
                Case "TT" ' THIS IS THE NEW ICON
                    Dim theImage As System.Drawing.Icon = My.Resources.PROGtt()
                    DataGridView1.Rows(i).Cells("PROGRAMMA").Value = theImage
                    If LanguageIndex = 3 Then DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.GreenYellow
                Case "MULTILINGUAL" ' THIS IS THE NEW ICON
                    Dim theImage As System.Drawing.Icon = My.Resources.PROGcorpus3()
                    DataGridView1.Rows(i).Cells("PROGRAMMA").Value = theImage
                    If LanguageIndex = 2 Then DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.GreenYellow
                Case "APRIORI"
                    Dim theImage As System.Drawing.Icon = My.Resources.PROGcorpus4()
                    DataGridView1.Rows(i).Cells("PROGRAMMA").Value = theImage
            End Select
        Next

    End Sub


    ''' <summary>
    ''' Header clicks arrive with RowIndex -1 and are ignored. The values are taken from CurrentRow,
    ''' which the click has just moved to the clicked row.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        If e.RowIndex >= 0 Then

            ' Both codes are stored before the question is asked, so they keep the clicked row's
            ' values even when the answer is No.
            LanguageCodes(19) = DataGridView1.CurrentRow.Cells(1).Value.ToString
            LanguageCodes(20) = DataGridView1.CurrentRow.Cells(2).Value.ToString

            Dim Risp As Object = MsgBox(Messages(296) & "  -  " & UCase(LanguageCodes(20)) & """ ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Import")

            ' Only Yes sets ImportCode and closes the form; No leaves the form open for another
            ' choice.
            If Risp = MsgBoxResult.Yes Then
                ImportCode = 55
                Me.Close()
            End If

        End If

    End Sub


    ''' <summary>
    ''' A header click re-sorts the grid, so the icons and bold titles are assigned again by title
    ''' on every row. The GreenYellow highlighting from the Load handler is not repeated here.
    ''' </summary>
    Private Sub DataGridView1_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DataGridView1.ColumnHeaderMouseClick

        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            Dim title As String = DataGridView1.Rows(i).Cells(1).Value.ToString
            DataGridView1.Rows(i).Cells(1).Style.Font = New Font("Verdana", 9, FontStyle.Bold)
            Select Case UCase(title)
                Case "CORPUS"
                    Dim theImage As System.Drawing.Icon = My.Resources.PROGcorpus()
                    DataGridView1.Rows(i).Cells("PROGRAMMA").Value = theImage
                Case "USER" ' THIS IS THE NEW ICON
                    Dim theImage As System.Drawing.Icon = My.Resources.PROGDataImportAsInput()
                    DataGridView1.Rows(i).Cells("PROGRAMMA").Value = theImage
                Case "NOPOS" ' THIS IS THE NEW ICON
                    Dim theImage As System.Drawing.Icon = My.Resources.PROGnopos()
                    DataGridView1.Rows(i).Cells("PROGRAMMA").Value = theImage
                Case "TT" ' TAKE A TERM (TT)
                    Dim theImage As System.Drawing.Icon = My.Resources.PROGtt()
                    DataGridView1.Rows(i).Cells("PROGRAMMA").Value = theImage
                Case "MULTILINGUAL" ' THIS IS THE NEW ICON
                    Dim theImage As System.Drawing.Icon = My.Resources.PROGcorpus3()
                    DataGridView1.Rows(i).Cells("PROGRAMMA").Value = theImage
                Case "APRIORI"
                    Dim theImage As System.Drawing.Icon = My.Resources.PROGcorpus4()
                    DataGridView1.Rows(i).Cells("PROGRAMMA").Value = theImage
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Reads the chosen file's text according to its extension, then either refuses it, previews
    ''' it, or marks it for import without preview. Finally it checks the first 300 characters for
    ''' dates.
    ''' </summary>
    Private Sub Browse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browse.Click

        ' The filter offers all five extensions at once; the real choice of reader is made below
        ' from the extension.
        openTxtFileDialog.Filter = callResErr("Unknown", "FormBuilder") & " (*.txt, *.rtf, *.doc, *.docx, *.pdf)|*.txt;*.rtf;*.doc;*.docx;*.pdf"
        openTxtFileDialog.FileName = String.Empty

        If openTxtFileDialog.ShowDialog = DialogResult.OK Then
            TextBox1.Text = openTxtFileDialog.FileName
            TextBox1.Refresh()
            txtCorpusDetail.Text = String.Empty
            txtCorpusDetail.BackColor = Color.White
            txtCorpusDetail.Refresh()

            Cursor.Current = Cursors.WaitCursor
            ' leggi contenuto file e metti in txtCorpusDetail
            Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder()
            ' Both are reset so that no text or flag from an earlier file carries over when the
            ' new read fails or is refused.
            InputText = String.Empty
            WasManagedByStruRead = False

            Dim ext As String = String.Empty
            Dim NamePDFfile As String = openTxtFileDialog.FileName
            ext = System.IO.Path.GetExtension(NamePDFfile)

            ' Extensions are compared upper-cased, so ".Docx" is accepted. Any other extension
            ' leaves InputText empty, and the preview stays blank.
            If ext.ToUpper = ".DOC" OrElse ext.ToUpper = ".DOCX" Then

                Dim T_Ext As New Code7248.word_reader.TextExtractor(NamePDFfile)

                Try

                    lblInvalid.Text = Messages(425)
                    lblInvalid.Visible = True
                    lblInvalid.Refresh()

                    ' If extraction throws, a read error is shown and InputText stays empty, which
                    ' leaves the preview blank.
                    InputText = T_Ext.ExtractText

                Catch

                    MessageBox.Show(NamePDFfile & "  -  " & callResErr("Read error", "FormBuilder"))

                End Try

            ElseIf ext.ToUpper = ".PDF" Then

                ' The document is opened before the Try, so an error while opening is not handled
                ' by the Catch below.
                Dim myDoc As New SautinSoft.PdfFocus()
                myDoc.Serial = "YOUR-PDFFOCUS-SERIAL"
                myDoc.OpenPdf(NamePDFfile)

                Try

                    lblInvalid.Text = Messages(425)
                    lblInvalid.Visible = True
                    lblInvalid.Refresh()

                    ' A PDF with no pages, or with no extractable text, ends the handler at once.
                    ' TextBox1 keeps the path, but the preview stays empty and the date check
                    ' below is skipped.
                    If myDoc.PageCount > 0 Then
                        Dim myStr As String = myDoc.ToText()
                        If myStr = String.Empty Then
                            MsgBox("The PDF file contains no text that can be extracted.")
                            lblInvalid.Text = String.Empty
                            Exit Sub
                        Else
                            InputText = (myStr)
                        End If
                    Else
                        MsgBox("The PDF file contains no pages.")
                        Exit Sub
                    End If

                Catch

                    InputText = String.Empty
                    MessageBox.Show(NamePDFfile & "  -  " & callResErr("Read error", "FormBuilder"))

                End Try

            ElseIf ext.ToUpper = ".RTF" Then

                ' Loading the RTF into a RichTextBox and reading back Text drops the formatting
                ' codes. Any failure leaves InputText empty without a message.
                Dim r1 As RichTextBox = New RichTextBox

                Try
                    lblInvalid.Text = Messages(425)
                    lblInvalid.Visible = True
                    lblInvalid.Refresh()

                    r1.Rtf = File.ReadAllText(NamePDFfile)
                    InputText = r1.Text
                Catch
                    InputText = String.Empty
                End Try

            ElseIf ext.ToUpper = ".TXT" Then

                lblInvalid.Text = Messages(425)
                lblInvalid.Visible = True
                lblInvalid.Refresh()

                ' The file is decoded with the system's default ANSI code page. Unlike the other
                ' branches this read is not inside a Try, so an I/O error here propagates out of
                ' the click handler.
                Dim reader As StreamReader = New StreamReader(NamePDFfile, System.Text.Encoding.Default)
                InputText = reader.ReadToEnd
                reader.Close()

            End If

            ' The "<doc id=" marker anywhere in the text causes refusal. The message is chosen by
            ' LanguageIndex, not by the file's extension, and the preview stays empty, so
            ' btnOK_Click will refuse to continue.
            If InputText.IndexOf("<doc id=") > -1 Then

                Dim RTA3 As String
                Select Case LanguageIndex
                    Case 1
                        RTA3 = "The selected .txt file is already in the structured corpus format."
                    Case 2
                        RTA3 = "The selected .rtf file is already in the structured corpus format."
                    Case 3
                        RTA3 = "The selected .doc/.docx file is already in the structured corpus format."
                    Case 4
                        RTA3 = "The selected .pdf file is already in the structured corpus format."
                    Case Else
                        RTA3 = "The selected file is already in the structured corpus format."
                End Select

                MsgBox(RTA3)

                TextBox1.Text = String.Empty
                lblInvalid.Text = String.Empty
                lblInvalid.Visible = False
                lblInvalid.Refresh()

            Else

                ' A text of 4,031,247 characters is shown in the preview. One of 4,031,248 or more
                ' is not shown, and InputText is written to disk in its place.
                Dim lun As Integer = InputText.Length

                If lun < 4031248 Then
                    ' this is the true text 
                    txtCorpusDetail.Text = InputText
                Else
                    ' this area must be managed by the subroutine of the struRead
                    WasManagedByStruRead = True

                    ' Here InputText has at least 4,031,248 characters, so the 20,000-character
                    ' test in HasLength20KB_or_less always fails. With HasFatalError set, this
                    ' path therefore always ends with the error message and clears
                    ' WasManagedByStruRead.
                    If HasFatalError = True Then
                        Dim okB As Boolean = HasLength20KB_or_less()
                        If okB = True Then
                            MsgBox("The file is too large to be shown: it will be imported without preview.")
                            txtCorpusDetail.BackColor = Color.LightGreen
                        Else
                            MessageBox.Show(callResErr("WrongREADoc", "FormBuilder"), "Whoops!")
                            lblInvalid.Text = String.Empty
                            WasManagedByStruRead = False
                            Exit Sub
                        End If
                    End If

                    MsgBox("The file is too large to be shown: it will be imported without preview.")
                    txtCorpusDetail.BackColor = Color.LightGreen
                    WasManagedByStruRead = True

                End If

                ' shows in Path area the original file 
                TextBox1.Text = openTxtFileDialog.FileName

                ' show the dest. folder folder name in a dedicated area
                DestFolder.Text = System.IO.Path.GetDirectoryName(TextBox1.Text)

                ' In the accepted case, TextBox1 and DestFolder have just been set to the file's
                ' path and folder, so the file's own folder becomes the default destination.
                lblInvalid.Text = String.Empty

            End If

            ' look for data warning
            Dim myCorpusDetail As String = String.Empty
            ' Only the first 300 characters are scanned here. For example, a date at character 400
            ' is not reported now, though btnOK_Click scans a longer sample again.
            myCorpusDetail = Microsoft.VisualBasic.Left(InputText, 300)
            Dim NewDataDet As String = String.Empty
            Dim boo As Boolean = False
            ' After the call, NewDataDet and boo are read back as the date text found and the
            ' found flag.
            DatabaseSetup.FindLongToken(myCorpusDetail, NewDataDet, boo)

            If boo = True Then
                Dim RTA3 As String
                RTA3 = "The text contains at least one date: " & NewDataDet & Chr(13) & Chr(13) & UCase("Do you want to keep the text as it is?") & " (Yes/No)"
                ' DefaultButton2 makes No the default answer. Yes sets DatesAccepted, which skips
                ' the later date check in btnOK_Click. No clears the preview, which blocks
                ' btnOK_Click unless the text was marked for import without preview.
                Dim msgresp As Short = MsgBox(RTA3, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2)
                If msgresp = MsgBoxResult.Yes Then
                    boo = False
                    DatesAccepted = True
                Else ' MsgBoxResult.No
                    txtCorpusDetail.Text = String.Empty
                End If
            End If

            Cursor.Current = Cursors.Default

        End If


    End Sub

    ''' <summary>
    ''' Looks up a localised string by key using DecoderKey. Any exception returns the Context
    ''' argument instead, and every call in this form passes "FormBuilder".
    ''' </summary>
    Private Function callResErr(chiave As String, Context As String) As String

        Try
            Return DataTools.Decoder.GetString(chiave, DecoderKey)
        Catch ex As Exception
            Return Context
        End Try

    End Function


    ''' <summary>
    ''' The radio buttons are tested in a fixed order, and the first checked one wins. rbESP maps to
    ''' "SPA" and rbOTHER to "?". An empty result means no language was chosen, and btnOK_Click
    ''' treats that as a refusal.
    ''' </summary>
    Private Function GetLang() As String

        If rbENG.Checked = True Then
            Return "ENG"
        ElseIf rbITA.Checked = True Then
            Return "ITA"
        ElseIf rbFRA.Checked = True Then
            Return "FRA"
        ElseIf rbESP.Checked = True Then
            Return "SPA"
        ElseIf rbPOR.Checked = True Then
            Return "POR"
        ElseIf rbDEU.Checked = True Then
            Return "DEU"
        ElseIf rbOTHER.Checked = True Then
            Return "?"
        Else
            Return String.Empty
        End If


    End Function

    ''' <summary>
    ''' Checks run in order, and the first failure shows a message and stops: empty preview,
    ''' destination folder, size limit, first character, invalid characters, name length, then name
    ''' and language together. Only after all of these does it create the folder, write the file and
    ''' scan a sample for dates.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The empty-preview test is bypassed for texts kept out of the preview, because those are
        ' written from InputText.
        If txtCorpusDetail.Text.Trim = String.Empty And WasManagedByStruRead = False Then
            MsgBox("- Preview area is empty" & Chr(13) & Chr(13) & "REQUIRED INFO:" & Chr(13) & "- Select a file with documents" & Chr(13) & "- Select a destination folder" & Chr(13) & "- Enter a suitable name for the corpus")
            Exit Sub
        End If

        If Microsoft.VisualBasic.Right(DestFolder.Text, 7) = "\<input>" Or DestFolder.Text = String.Empty Then
            MsgBox("- The DESTINATION FOLDER is incorrect!" & Chr(13) & Chr(13) & "REQUIRED INFO:" & Chr(13) & "- Select a file with documents" & Chr(13) & "- Select a destination folder" & Chr(13) & "- Enter a suitable name for the corpus")
            Exit Sub
        End If

        ' When HasFatalError is set, only texts of at most 20,000 characters may be imported.
        If HasFatalError = True Then
            Dim risp As Boolean = HasLength20KB_or_less()
            If risp = False Then
                MessageBox.Show(callResErr("WrongREADoc", "FormBuilder"), "Whoops!")
                Exit Sub
            End If
        End If

        ' Only the first character of the name goes to CheckUnicode, which reports through
        ' warnStart. An empty name passes an empty string.
        Dim NomeCorp As String = Microsoft.VisualBasic.Left(txtCorpusName.Text, 1)
        CheckUnicode(NomeCorp, warnStart)

        If warnStart = True Then
            MsgBox("- The corpus name must begin with a letter." & Chr(13) & Chr(13) & "REQUIRED INFO:" & Chr(13) & "- Select a file with documents" & Chr(13) & "- Select a destination folder" & Chr(13) & "- Enter a suitable name for the corpus")
            Exit Sub
        End If

        ' InvalidChars is preset with the message text before FindInvalidChar runs. Whatever it
        ' holds afterwards is shown upper-cased after "Corpus ".
        InvalidChars = "exists already." & Chr(13) & Chr(13) & "Please, enter a valid NAME."
        Dim ComprovaNomeCorpus As String = txtCorpusName.Text.Trim
        FindInvalidChar(ComprovaNomeCorpus, InvalidChars, warnStart)

        If warnStart = True Then
            Dim SolaLettura As String = UCase(InvalidChars)
            MsgBox("Corpus " & SolaLettura)
            Exit Sub
        End If

        ' Lengths are measured after trimming, and 3 to 25 characters are accepted. For example,
        ' 25 characters pass, while 26 or 2 are refused.
        If Len(txtCorpusName.Text.Trim) > 25 Then
            MsgBox("The corpus name must be shorter than 25 characters!")
            Exit Sub
        End If

        If Len(txtCorpusName.Text.Trim) < 3 Then
            MsgBox("The corpus name must count at least 3 characters!")
            Exit Sub
        End If

        Dim theLang As String = GetLang()

        ' With no language chosen, CorpusLanguage keeps its previous value. The check below then
        ' refuses to continue, because theLang is empty.
        Select Case theLang
            Case "ENG"
                CorpusLanguage = 1
            Case "ITA"
                CorpusLanguage = 2
            Case "FRA"
                CorpusLanguage = 3
            Case "SPA"
                CorpusLanguage = 4
            Case "POR"
                CorpusLanguage = 5
            Case "DEU"
                CorpusLanguage = 6
            Case "?"
                CorpusLanguage = 7
        End Select

        Dim NewCorp As String

        ' VerificaNomeCorpus resets warnStart and InvalidChars, so its result does not depend on
        ' the checks above.
        NewCorp = VerificaNomeCorpus(txtCorpusName.Text.Trim)

        ' The folder is created only when the name is non-empty, passes VerificaNomeCorpus and a
        ' language is set. Otherwise the Else branch shows which of these failed.
        If txtCorpusName.Text.Trim.Length > 0 AndAlso NewCorp = String.Empty AndAlso Not theLang = String.Empty Then

            ' Creation for the new corpus folder

            Dim MyCorpiFolder As String = DestFolder.Text & "\"
            If Directory.Exists(MyCorpiFolder) = False Then
                Directory.CreateDirectory(MyCorpiFolder)
            End If


            ' An existing corpus folder is emptied only after Yes. Its files, and its subfolders
            ' with everything under them, are deleted, but the folder itself is kept. No leaves
            ' everything untouched, and a deletion error closes the form.
            If Directory.Exists(MyCorpiFolder & "\" & txtCorpusName.Text.Trim) = False Then
                Directory.CreateDirectory(MyCorpiFolder & "\" & txtCorpusName.Text.Trim)
            Else

                If MessageBox.Show(callResErr("CorpusExists", "FormBuilder") & "  -  " & MyCorpiFolder & "\" & txtCorpusName.Text.Trim & "  -  " & callResErr("ResetCorpus", "FormBuilder"), callResErr("Attention", "FormBuilder"), MessageBoxButtons.YesNo) = DialogResult.Yes Then

                    Try
                        ' azzero il contenuto
                        Dim directory As DirectoryInfo = New DirectoryInfo(MyCorpiFolder & "\" & txtCorpusName.Text.Trim)

                        For Each file As FileInfo In directory.GetFiles()
                            file.Delete()
                        Next

                        For Each SubDirectory As DirectoryInfo In directory.GetDirectories()
                            SubDirectory.Delete(True)
                        Next

                    Catch ex As Exception
                        MessageBox.Show(MyCorpiFolder & "\" & txtCorpusName.Text.Trim & "  :  " & callResErr("FolderRemErr", "FormBuilder"))
                        Me.Close()
                        Exit Sub
                    End Try

                Else

                    Exit Sub

                End If
            End If

            ' Creation of the text file for the corpus 
            Dim path As String = MyCorpiFolder & txtCorpusName.Text.Trim & "\" & txtCorpusName.Text.Trim & ".txt"
            GC.Collect()
            ' MyCorpiFolder already ends in a backslash. For example, DestFolder C:\Data and name
            ' Novels give C:\Data\Novels\Novels.txt.
            SelectedFilePath = path

            Try

                ' The file is opened in append mode, but the folder was just created or emptied,
                ' so the text starts a new file. The UTF8 encoding object also writes a byte-order
                ' mark at its start.
                Using swFile As New StreamWriter(SelectedFilePath, True, System.Text.Encoding.UTF8)

                    If WasManagedByStruRead = False Then
                        ' The preview box is written, so any edits the user made there are kept;
                        ' large texts are written from InputText unchanged.
                        swFile.Write(txtCorpusDetail.Text)
                    Else
                        swFile.Write(InputText)
                    End If

                    ' ImportCode 131 is set only once the write has completed without an
                    ' exception.
                    ImportCode = 131

                    swFile.Close()
                End Using

            Catch ex As Exception

                MessageBox.Show("Reading File Error!   > " & ex.Message)
                Exit Sub

            End Try

            ' A sample of the saved file is read back: the first line and up to six more, joined
            ' with no separator, stopping once it exceeds 150 characters. For example, with
            ' 40-character lines the lengths grow 40, 80, 120, 160, and the loop stops after the
            ' third extra line.
            Dim rdr As New StreamReader(SelectedFilePath, System.Text.Encoding.GetEncoding(1252))
            Dim LongString As String = String.Empty
            LongString = rdr.ReadLine()

            For i As Integer = 0 To 5

                LongString &= rdr.ReadLine()

                If Len(LongString) > 150 Then
                    Exit For
                End If

            Next

            Dim RiferimentoAData As String = String.Empty
            Dim boo As Boolean = False
            DatabaseSetup.FindLongToken(LongString, RiferimentoAData, boo)

            ' A date in the sample stops the import only if the user did not accept dates in
            ' Browse_Click. Then ImportCode becomes 999 and the form stays open, though the file
            ' has already been written.
            If DatesAccepted = False Then
                If boo = True Then
                    MsgBox("Note: the file you selected contains at least one date, " & Chr(13) & RiferimentoAData & Chr(13) & "Before proceeding, you may want do remove this info in order to clean the text from ""noise"" terms, and avoid wrong term analysis. " & Chr(13) & "After clearing, select <Preview> area to import the file again.", vbInformation, Messages(434))
                    rdr.Dispose()
                    ImportCode = 999
                    Exit Sub
                End If
            End If

            rdr.Dispose()

            ' Reached only after a successful write with no refused date, so ImportCode is still
            ' 131 at this point.
            Me.Close()
            Me.Dispose()

        Else

            ' The beep comes with visual hints: lblSelectLang when no language is chosen, and
            ' lblInvalid with VerificaNomeCorpus's bracketed message when the name is empty or
            ' invalid.
            System.Media.SystemSounds.Exclamation.Play()

            If theLang = String.Empty Then
                lblSelectLang.Visible = True
            End If

            If txtCorpusName.Text.Trim.Length = 0 OrElse NewCorp <> String.Empty Then
                lblInvalid.Text = callResErr("chars", "FormBuilder") & NewCorp
                lblInvalid.Visible = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' warnStart and InvalidChars are reset so results from an earlier check cannot leak in. An
    ''' empty return means the name passed. A failure returns the message in brackets with a
    ''' leading space, so "x" becomes " [x]", ready to append after the label text.
    ''' </summary>
    Private Function VerificaNomeCorpus(ByVal NomeCorpus As String) As String


        warnStart = False
        InvalidChars = String.Empty

        FindInvalidChar(NomeCorpus, InvalidChars, warnStart)

        If warnStart = True Then

            Return " [" & InvalidChars & "]"

        Else

            Return String.Empty

        End If

    End Function

    ''' <summary>
    ''' Closing here leaves ImportCode and SelectedFilePath as they were.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        lblInvalid.Visible = False

        Me.Close()

    End Sub

    ''' <summary>
    ''' A second Load handler: it hides lblInvalid, whose text the other Load handler sets, and
    ''' takes the icon from MainForm8.
    ''' </summary>
    Private Sub FormCaricaDoc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        lblInvalid.Visible = False

        Me.Icon = My.Forms.MainForm8.Icon

    End Sub

    ''' <summary>
    ''' Re-validates the name on every change: invalid characters turn the box yellow and show
    ''' lblInvalid with whatever FindInvalidChar left in InvalidChars.
    ''' </summary>
    Private Sub txtCorpusName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorpusName.TextChanged

        warnStart = False
        InvalidChars = "exists already." & Chr(13) & Chr(13) & "Please, enter a valid NAME."

        FindInvalidChar(txtCorpusName.Text, InvalidChars, warnStart)

        Dim RTA As String = InvalidChars

        If warnStart = True Then
            lblInvalid.Visible = True
            lblInvalid.Text = callResErr("chars", "FormBuilder") & RTA
            txtCorpusName.BackColor = Color.Yellow
            System.Media.SystemSounds.Exclamation.Play()
        Else
            lblInvalid.Visible = False
            txtCorpusName.BackColor = Color.White
        End If

        ' Assigning the trimmed text back means leading and trailing spaces cannot stay in the
        ' box.
        txtCorpusName.Text = Trim(txtCorpusName.Text)

    End Sub

    ''' <summary>
    ''' Each language button hides the hint that btnOK_Click shows when no language was chosen.
    ''' </summary>
    Private Sub rbENG_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbENG.CheckedChanged
        lblSelectLang.Visible = False
    End Sub
    Private Sub rbITA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbITA.CheckedChanged
        lblSelectLang.Visible = False
    End Sub
    Private Sub rbFRA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFRA.CheckedChanged
        lblSelectLang.Visible = False
    End Sub
    Private Sub rbESP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbESP.CheckedChanged
        lblSelectLang.Visible = False
    End Sub
    Private Sub rbPOR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbPOR.CheckedChanged
        lblSelectLang.Visible = False
    End Sub
    Private Sub rbDEU_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDEU.CheckedChanged
        lblSelectLang.Visible = False
    End Sub
    Private Sub rbOTHER_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbOTHER.CheckedChanged
        lblSelectLang.Visible = False
    End Sub


    ''' <summary>
    ''' The text that will be written is measured: the preview normally, or InputText for texts kept
    ''' out of it. ASCII counts each plain character as one byte and replaces other characters, so
    ''' 20,000 plain characters return True and 20,001 return False.
    ''' </summary>
    Private Function HasLength20KB_or_less() As Boolean

        If WasManagedByStruRead = False Then
            If System.Text.Encoding.ASCII.GetByteCount(txtCorpusDetail.Text) > 20000 Then
                Return False
            Else
                Return True
            End If
        Else
            If System.Text.Encoding.ASCII.GetByteCount(InputText) > 20000 Then
                Return False
            Else
                Return True
            End If
        End If

    End Function


    ''' <summary>
    ''' Fills DestFolder from a folder dialog. Cancelling shows a message and leaves DestFolder
    ''' unchanged.
    ''' </summary>
    Private Sub btnBrowse2_Click(sender As Object, e As EventArgs) Handles Browse2.Click

        Dim FolderBrowserDialog1 As New System.Windows.Forms.FolderBrowserDialog
        FolderBrowserDialog1.ShowNewFolderButton = True

        Dim RES As String

        If FolderBrowserDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            RES = FolderBrowserDialog1.SelectedPath
            If Microsoft.VisualBasic.Right(RES, 7) = "\<input>" Then
                DestFolder.Text = String.Empty
                MsgBox("Folder NOT accepted!" & Chr(13) & "Folder cannot be named <INPUT> !!!")
            Else
                DestFolder.Text = RES
            End If
        Else
            MsgBox("No folders were selected!")
        End If

    End Sub

    ''' <summary>
    ''' Writes the same Name.txt as btnOK_Click but keeps the form open. It checks neither
    ''' HasFatalError, the first character nor the language, sets no ImportCode and runs no date
    ''' check.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' Save the file as UTF8 and use for title of text the name of corpus

        If txtCorpusDetail.Text.Trim = String.Empty And WasManagedByStruRead = False Then
            MsgBox("- Preview area is empty" & Chr(13) & Chr(13) & "REQUIRED INFO:" & Chr(13) & "- Select a file with documents" & Chr(13) & "- Select a destination folder" & Chr(13) & "- Enter a suitable name for the corpus")
            Exit Sub
        End If

        If Microsoft.VisualBasic.Right(DestFolder.Text, 7) = "\<input>" Or DestFolder.Text = String.Empty Then
            MsgBox("- The DESTINATION FOLDER is incorrect!" & Chr(13) & Chr(13) & "REQUIRED INFO:" & Chr(13) & "- Select a file with documents" & Chr(13) & "- Select a destination folder" & Chr(13) & "- Enter a suitable name for the corpus")
            Exit Sub
        End If

        InvalidChars = "exists already." & Chr(13) & Chr(13) & "Please, enter a valid NAME."
        Dim ComprovaNomeCorpus As String = txtCorpusName.Text.Trim
        ' Unlike btnOK_Click, this does not reset warnStart beforehand, so the test below relies
        ' on FindInvalidChar setting it.
        FindInvalidChar(ComprovaNomeCorpus, InvalidChars, warnStart)

        If warnStart = True Then
            Dim SolaLettura As String = UCase(InvalidChars)
            MsgBox("Corpus " & SolaLettura)
            Exit Sub
        End If

        If Len(txtCorpusName.Text.Trim) > 25 Then
            MsgBox("The corpus name must be shorter than 25 characters!")
            Exit Sub
        End If

        If Len(txtCorpusName.Text.Trim) < 3 Then
            MsgBox("The corpus name must count at least 3 characters!")
            Exit Sub
        End If

        Dim NewCorp As String = VerificaNomeCorpus(txtCorpusName.Text.Trim)

        ' No language is required here, so only the name decides whether the folder is created.
        If txtCorpusName.Text.Trim.Length > 0 AndAlso NewCorp = String.Empty Then

            ' Creation for the new corpus folder

            Dim myFolder As String = DestFolder.Text & "\"
            If Directory.Exists(myFolder) = False Then
                Directory.CreateDirectory(myFolder)
            End If

            If Directory.Exists(myFolder & "\" & txtCorpusName.Text.Trim) = False Then
                Directory.CreateDirectory(myFolder & "\" & txtCorpusName.Text.Trim)
            Else

                If MessageBox.Show(callResErr("CorpusExists", "FormBuilder") & "  -  " & myFolder & "\" & txtCorpusName.Text.Trim & "  -  " & callResErr("ResetCorpus", "FormBuilder"), callResErr("Attention", "FormBuilder"), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then


                    Try

                        Dim directory As DirectoryInfo = New DirectoryInfo(myFolder & "\" & txtCorpusName.Text.Trim)

                        For Each file As FileInfo In directory.GetFiles()
                            file.Delete()
                        Next

                        For Each SubDirectory As DirectoryInfo In directory.GetDirectories()
                            SubDirectory.Delete(True)
                        Next

                    Catch ex As Exception
                        MessageBox.Show(myFolder & "\" & txtCorpusName.Text.Trim & "  :  " & callResErr("FolderRemErr", "FormBuilder"))
                        Me.Close()
                        Exit Sub
                    End Try

                Else

                    Exit Sub

                End If

            End If

            ' Creation of the text file for the corpus 
            Dim path As String = myFolder & txtCorpusName.Text.Trim & "\" & txtCorpusName.Text.Trim & ".txt"

            GC.Collect()
            ' As in btnOK_Click, this gives DestFolder\Name\Name.txt and leaves SelectedFilePath
            ' pointing at it.
            SelectedFilePath = path

            Try
                ' An existing corpus folder was emptied above, so append mode again starts a new
                ' UTF-8 file with a byte-order mark.
                Using swFile As New StreamWriter(SelectedFilePath, True, System.Text.Encoding.UTF8)

                    If WasManagedByStruRead = False Then
                        swFile.Write(txtCorpusDetail.Text)
                    Else
                        swFile.Write(InputText)
                    End If

                    swFile.Close()
                    ' The confirmation appears only when both the write and the close succeeded; a
                    ' failure shows the exception text instead.
                    MessageBox.Show(Messages(1709))
                End Using

            Catch Excep As Exception
                MessageBox.Show("Reading File Error!   > " & Excep.Message)

            End Try

        Else

            ' Only the name can fail here, so the beep comes with the bracketed invalid-character
            ' message.
            System.Media.SystemSounds.Exclamation.Play()

            If txtCorpusName.Text.Trim.Length = 0 OrElse NewCorp <> String.Empty Then
                lblInvalid.Text = callResErr("chars", "FormBuilder") & NewCorp
                lblInvalid.Visible = True
            End If

        End If

    End Sub

End Class
End Namespace
