' Lets the user choose an input file and prepares the form for it. BrowseFileClick shows the open
' dialog, resets the form with Initialize, and then hands the chosen path to LoadFile. LoadFile
' stores the path in _filePath, stops if the file is locked, and otherwise sets up the unit or
' sheet combo and panels according to the file's extension. ProcessButtonClick builds the export
' only after m_MyTextStrings holds entries. DataTools.HasExcelSource is cleared before browsing
' and decides which message the failure path shows.
Imports System.IO

Namespace GalleFen
Partial Public Class FormBuilder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refresh and Clear are disabled on every load, including a locked file, and nothing here
    ''' enables them again.
    ''' </summary>
    Private Sub LoadFile(ByVal fileName As String)
        GetRefreshButton().Enabled = False
        GetClearButton().Enabled = False

        ' The path is stored before the lock check, so _filePath keeps a locked file's path even
        ' though nothing else is set up for it.
        _filePath = fileName

        Dim FName As String, DName As String, XName As String

        FName = Path.GetFileName(fileName)
        DName = Path.GetDirectoryName(fileName)
        XName = Path.GetExtension(fileName)

        ''VERIFICA CHE IL FILE NON SIA APERTO da un altro processo
        Dim FileCheck As New FileInfo(fileName)
        Dim isLocked As Boolean = IsFileLocked(FileCheck)

        ' On a locked file only the message appears, and the combo, label and panels keep their
        ' earlier state.
        If isLocked Then
            MessageBox.Show(GetLocalizedText("Sorry, this file is already opened by another application", "Check Errors"))
        Else

            GetLabelHint().Text = FName
            ' The combo is cleared so that loading a second file does not add to the first file's
            ' entries.
            GetFileTypeCombo().Items.Clear()

            ' Extensions are compared upper-cased, so ".txt" and ".Txt" both match. Plain text
            ' needs no unit choice, so the combo and label are hidden.
            If XName.ToUpper = ".TXT" Then
                GetFileTypeCombo().Visible = False
                GetLabelStatusText().Visible = False
                GetPanelFooter().Height = GetStatusPanel().Height
                GetToolbarPanel().Visible = True
                GetSidePanel().Visible = False
                GetButtonStop().Enabled = True

            ElseIf XName.ToUpper = ".RDF" Then
                GetFileTypeCombo().Items.Add("One_column_for_each_document")
                GetFileTypeCombo().Items.Add("One_row_for_each_document")
                GetFileTypeCombo().Items.Add("Sentences")
                GetFileTypeCombo().Items.Add("Paragraphs")
                GetFileTypeCombo().Items.Add("Chapters_or_similar_sections")
                GetFileTypeCombo().Items.Add("Whole_documents")

                GetLabelStatusText().Text = GetLocalizedText("Choose_the_structural_unit", "0541")
                GetPanelFooter().Height = GetStatusPanel().Height
                GetFileTypeCombo().Visible = True
                GetLabelStatusText().Visible = True
                GetToolbarPanel().Visible = True
                GetSidePanel().Visible = False

            Else

                If XName.ToUpper = ".XLSX" OrElse XName.ToUpper = ".XLS" Then
                    GetLabelStatusText().Text = GetLocalizedText("Choose_the_colums", "0519")
                Else
                    GetLabelStatusText().Text = GetLocalizedText("Choose_the_colums", "0519")
                End If

                ' Every extension other than TXT or RDF falls through to here and fills the combo
                ' with the names returned by GetWorkbookSheetNames.
                GetFileTypeCombo().Items.AddRange(GetWorkbookSheetNames(fileName))
                GetFileTypeCombo().Visible = True
                GetLabelStatusText().Visible = True
                GetPanelFooter().Height = GetStatusPanel().Height
                GetToolbarPanel().Visible = True
                GetSidePanel().Visible = False
            End If

            ''VISUALIZZA TABELLE O FOGLI EXCEL
            If XName.ToUpper = ".FT" OrElse XName.ToUpper = ".MDB" OrElse XName.ToUpper = ".TXT" Then
                ' The alternative option is hidden for FT, MDB and TXT and shown for the rest, for
                ' example ".rdf" or ".xlsx".
                GetCheckOptionAlt().Visible = False
            Else
                GetCheckOptionAlt().Visible = True
            End If

        End If

    End Sub

    Private Sub BrowseFileClick(sender As System.Object, e As System.EventArgs) Handles LanguageButton.Click

        ' The flag is cleared before the dialog opens, so the Catch block only sees a value set
        ' during this attempt.
        DataTools.HasExcelSource = False
        Try
            GetTemplateDialog().Filter = GetLocalizedText("Selectexcel", "") + " (*.xls;*.xlsx;*.txt;*.rdf)|*.xls;*.xlsx;*.txt;*.rdf"
            GetTemplateDialog().FileName = String.Empty

            ' Cancelling leaves the form unchanged. After OK, Search is enabled even if LoadFile
            ' found the file locked.
            If GetTemplateDialog().ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Initialize()
                LoadFile(GetTemplateDialog().FileName)
                GetSearchButton().Enabled = True
            End If

        Catch ex As Exception
            ' Both branches call Initialize, so any failure leaves the form reset.
            If DataTools.HasExcelSource Then
                MsgBox("DX@PROCESS ABORTED BY USER d.d. 11 maggio 2018 - modificata JD 27 agosto 2018", MsgBoxStyle.OkOnly)

                Initialize()
                Return
            Else
                Initialize()
                MessageBox.Show(GetLocalizedText("Please_select_a_file", "Warning"))
            End If
        End Try
    End Sub

    Private Sub ProcessButtonClick(sender As System.Object, e As System.EventArgs) Handles btnExportExcel.Click

        ' Export is refused until imported strings exist.
        If Not (m_MyTextStrings.Any) Then
            MsgBox("Please_import_a_file_to_analyse")
            Exit Sub
        End If

        GC.Collect()

        BuildExportOutput()

    End Sub


End Class
End Namespace
