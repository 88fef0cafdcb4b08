' Sets the captions and tooltips of this form's controls, reads the sheet names of an Excel
' workbook, and turns on composited painting for the window. ApplyLocalizedTexts passes each key
' and an Italian default to GetLocalizedText. GetLocalizedText asks DataTools.Decoder with
' DataTools.DecoderKey and returns the default when that lookup throws. GetWorkbookSheetNames
' opens the file through the ACE OLE DB provider, reads its table schema and sets
' DataTools.HasExcelSource for the newer formats.
Imports System.IO

Namespace GalleFen
Partial Public Class FormBuilder
    Inherits Form

    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            ' The base parameters are extended, not replaced, so the usual window styles stay in
            ' place.
            Dim cp As CreateParams = MyBase.CreateParams
            ' WS_EX_COMPOSITED 
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    Private Sub ApplyLocalizedTexts()
        ' All assignments share one Try, so the first failure skips every later caption and shows
        ' a single message box.
        Try
            GetButtonOpen().Text = GetLocalizedText("loc032", "Cancella righe")
            ToolTip1.SetToolTip(GetButtonOpen(), GetLocalizedText("loc032s", "Cancella righe"))
            LanguageButton.Text = GetLocalizedText("loc031", "Cancella colonne")
            ToolTip1.SetToolTip(LanguageButton, GetLocalizedText("loc031s", "Cancella colonne"))
            OkButton.Text = GetLocalizedText("loc017", "Ricodifica")
            ToolTip1.SetToolTip(OkButton, GetLocalizedText("loc017s", "Ricodifica"))
            ResetButton.Text = GetLocalizedText("loc018", "Variabili")
            ToolTip1.SetToolTip(ResetButton, GetLocalizedText("loc018s0", "Variabili"))
            SearchButton.Text = GetLocalizedText("PathView", "Path Analysis")
            btnExportExcel.Text = GetLocalizedText("Gcolumns", "Gestione colonne")
            RefreshButton.Text = GetLocalizedText("Grows", "Gestione righe")
            ToolTip1.SetToolTip(RefreshButton, GetLocalizedText("loc029s", "Attiva un elenco che mostra le modalità (contenuti delle celle) di ogni variabile selezionata"))
            ClearButton.Text = GetLocalizedText(StringTable.GetString(-1927897330), StringTable.GetString(-1927897309))
            ToolTip1.SetToolTip(ClearButton, GetLocalizedText(StringTable.GetString(-1927897284), StringTable.GetString(-1927897892)))
            btnScreening.Text = GetLocalizedText(StringTable.GetString(-1927897877), StringTable.GetString(-1927897973))
            ToolTip1.SetToolTip(btnScreening, GetLocalizedText(StringTable.GetString(-1927897877), StringTable.GetString(-1927897973)))
            CorpusButton.Text = GetLocalizedText(StringTable.GetString(-1927897951), StringTable.GetString(-1927898044))
            ' For a matching language code, the localized caption set above is overwritten and an
            ' image index from 0 to 3 is chosen. With no match, the localized caption and the
            ' current image stay.
            If DataTools.LanguageCode = "ULISSE" Then
                CorpusButton.Text = StringTable.GetString(-1927898031)
                CorpusButton.ImageIndex = 0
            ElseIf DataTools.LanguageCode = "DOXA" Then
                CorpusButton.Text = StringTable.GetString(-1927898003)
                CorpusButton.ImageIndex = 1
            ElseIf DataTools.LanguageCode = "EMILE" Then
                CorpusButton.Text = StringTable.GetString(-1927897990)
                CorpusButton.ImageIndex = 2
            ElseIf DataTools.LanguageCode = StringTable.GetString(-1927898099) Then
                CorpusButton.Text = StringTable.GetString(-1927898090)
                CorpusButton.ImageIndex = 3
            End If
            StatusLabel.Text = GetLocalizedText(StringTable.GetString(-1927898086), StringTable.GetString(-1927897663))
            GetButtonHelp().Text = GetLocalizedText(StringTable.GetString(-1927897633), StringTable.GetString(-1927897723))
            ToolTip1.SetToolTip(GetButtonHelp(), GetLocalizedText(StringTable.GetString(-1927897698), StringTable.GetString(-1927897723)))
            GetCheckOption().Text = GetLocalizedText(StringTable.GetString(-1927897785), StringTable.GetString(-1927897758))
            GetLabelNote().Text = GetLocalizedText(StringTable.GetString(-1927897736), "Selezionare il file")
            lblFileNameField.Text = GetLocalizedText("labfile", "Selezionare il file")
            TitleLabel.Text = GetLocalizedText(StringTable.GetString(-1927904559), StringTable.GetString(-1927904635))
            GetLabelStatusText().Text = GetLocalizedText(StringTable.GetString(-1927904616), StringTable.GetString(-1927904577))
            GetCheckOptionAlt().Text = GetLocalizedText(StringTable.GetString(-1927904683), StringTable.GetString(-1927904656))
            GetButtonStop().Text = GetLocalizedText(StringTable.GetString(-1927904745), StringTable.GetString(-1927904716))
            GetButtonReset().Text = GetLocalizedText(StringTable.GetString(-1927904706), StringTable.GetString(-1927904289))
            GetLabelDetail().Text = GetLocalizedText(StringTable.GetString(-1927904275), StringTable.GetString(-1927904384))
            GetButtonClear().Text = GetLocalizedText(StringTable.GetString(-1927904358), StringTable.GetString(-1927904326))
            GetLabelVars().Text = GetLocalizedText(StringTable.GetString(-1927904433), StringTable.GetString(-1927904403))
            GetLabelModes().Text = GetLocalizedText(StringTable.GetString(-1927904386), StringTable.GetString(-1927904482))
            GetLabelTop().Text = GetLocalizedText(StringTable.GetString(-1927904468), StringTable.GetString(-1927905087))
            GetCaptionLabel().Text = GetLocalizedText(StringTable.GetString(-1927905059), StringTable.GetString(-1927905037))
            GetButtonDetail().Text = GetLocalizedText(StringTable.GetString(-1927905140), StringTable.GetString(-1927904326))
            GetLabelFooter().Text = GetLocalizedText(StringTable.GetString(-1927905108), StringTable.GetString(-1927905213))
        Catch ex As Exception
            MessageBox.Show("Inizio form:" & ex.Message)
        End Try
        ' The window-state changes sit outside the Try, so they run even after a localization
        ' error. This form is set to maximized again after MainForm8 is minimized, so maximized is
        ' its final state.
        WindowState = 2 ' MAX
        My.Forms.MainForm8.WindowState = 1 ' MIN
        WindowState = 2 ' MAX
    End Sub

    Private Function GetLocalizedText(ByVal str1 As String, ByVal str2 As String) As String
        Try
            ' Any exception from the decoder, whatever its cause, is treated as a missing
            ' translation.
            Return DataTools.Decoder.GetString(str1, DataTools.DecoderKey)
        Catch
            ' For example, if the lookup for "labfile" throws, the caller gets "Selezionare il
            ' file".
            Return str2
        End Try
    End Function

    Private Function GetWorkbookSheetNames(ByVal fle As String) As String()
        Dim dt As DataTable
        Dim ext As String = Path.GetExtension(fle)
        Dim con As OleDb.OleDbConnection
        ' The extension test ignores case, so ".xlsx" and ".XLSX" both match. The .xlsx and .xlsb
        ' files use the Excel 12.0 format. Any other extension, including none, opens as Excel
        ' 8.0. HDR=YES treats the first row as headers, and IMEX=1 reads mixed-type columns as
        ' text.
        If ext.ToUpper = ".XLSX" Then
            con = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fle & ";Extended Properties=""Excel 12.0;HDR=YES;IMEX=1""")
            ' The flag is only ever set to True here. A later call with an older format leaves it
            ' unchanged.
            DataTools.HasExcelSource = True
        ElseIf ext.ToUpper = ".XLSB" Then
            con = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fle & ";Extended Properties=""Excel 12.0;HDR=YES;IMEX=1""")
            DataTools.HasExcelSource = True
        Else
            con = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fle & ";Extended Properties=""Excel 8.0;HDR=YES;IMEX=1""")
        End If
        con.Open()
        ' The restriction array filters on catalog, schema, table name and table type, in that
        ' order. Only the fourth slot is set, so every object of type TABLE is returned.
        dt = con.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        con.Close()
        ' If there are no rows, the upper bound is -1, which gives an empty array rather than an
        ' error.
        Dim TabNames(dt.Rows.Count - 1) As String
        Dim u As Integer
        For u = 0 To dt.Rows.Count - 1
            ' Column 2 of the schema table is TABLE_NAME. For example, a workbook with three
            ' sheets fills indices 0 to 2 in schema order.
            TabNames(u) = dt.Rows(u)(2).ToString
        Next
        Return TabNames
    End Function

End Class
End Namespace
