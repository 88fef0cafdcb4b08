' Collects a corpus name and a language, checks the name, then creates a project folder under the
' user's Documents folder and copies a source file into it as "<name>_corp.txt". The constructor
' sets every caption through xString, and the TextChanged handler flags bad characters as the user
' types. The OK handler runs its checks in a fixed order: first character, invalid characters,
' then length 3 to 25. It then maps the language to DataTools.ln, builds the folder and reports
' results through shared DataTools fields. The checks share DataTools.warnStart and
' DataTools.InvalidChars, so each one reads the values the previous call left.
Option Strict Off

Public NotInheritable Class LanguageForm

#Region "Initialize and declare variables"

    Private fb As GalleFen.FormBuilder

    <System.Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function ShowWindowAsync(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    End Function

    ''' <summary>
    ''' A Nothing class name makes the lookup match on the window title alone, whatever its window
    ''' class.
    ''' </summary>
    Public Declare Function FindWindow Lib "user32.dll" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr

    ''' <summary>
    ''' The caller's FormBuilder is kept before InitializeComponent. Each caption falls back to its
    ''' English default when xString cannot resolve the key.
    ''' </summary>
    Sub New(ByVal sender As GalleFen.FormBuilder)
        fb = sender
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblInvalid.Text = xString("LBL_PROJECTERROR", "Error: ")
        lblSelectLang.Text = xString("ROBOT_SELECTLANG", "Language")
        lblCorpusName.Text = xString("ROBOT_CORPUS", "Write a name for your analysis")
        Text = xString("ROBOT_SINGLEFILE", "Create corpus from a single file")
        gbLang.Text = xString("LANGUAGE", "Language")
        btnCancel.Text = xString("BUT_Cancel", "Cancel")
        btnOK.Text = xString("BUT_OK", "OK")
        rbENG.Text = xString("ROBOT_ENG_BUTTON", "ENG")
        rbITA.Text = xString("ROBOT_ITA_BUTTON", "ITA")
        rbFRA.Text = xString("ROBOT_FRA_BUTTON", "FRA")
        rbESP.Text = xString("ROBOT_ESP_BUTTON", "ESP")
        rbPOR.Text = xString("ROBOT_POR_BUTTON", "PRT")
        rbDEU.Text = xString("ROBOT_DEU_BUTTON", "DEU")
        rbOTHER.Text = xString("ROBOT_OTHER_BUTTON", "OTHER")
    End Sub
#End Region

    'False WosAppID
    Private Shared Function FalseWosAppID() As Boolean
        ' Finds a window by its fixed title and shows it with command 3, the Win32 maximize code,
        ' returning True. When no window is found it sets ImportCode to 998 and falls through to
        ' the default False.
        Try
            Dim wosAppID As IntPtr = FindWindow(Nothing, "Web of Science Application Builder")
            If wosAppID.Equals(IntPtr.Zero) = False Then ShowWindowAsync(wosAppID, 3) : Return True
            DataTools.ImportCode = 998
        Catch

            Return False

        End Try
    End Function

    'Return language label
    Private Function GetLanguageLabel() As String
        ' The buttons are tested in a fixed order and the first checked one wins. An empty result
        ' means no language was chosen, which CreateCorpus reports through lblSelectLang.
        If rbENG.Checked Then Return "LN_ENG"
        If rbITA.Checked Then Return "LN_ITA"
        If rbFRA.Checked Then Return "LN_FRA"
        If rbESP.Checked Then Return "LN_ESP"
        If rbPOR.Checked Then Return "LN_POR"
        If rbDEU.Checked Then Return "LN_DEU"
        If rbOTHER.Checked Then Return "LN_OTHER"
        Return String.Empty
    End Function


    Private Sub CreateCorpus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Only the first character goes to CheckUnicode, so the leading-digit rule sees one
        ' character. An empty box gives an empty string here.
        Dim inputCode As String = Strings.Left(txtCorpusName.Text, 1)

        'Check Unicode  e impedisce l'uso dei numeri iniziali
        DataTools.CheckUnicode(inputCode, DataTools.warnStart)
        If DataTools.warnStart Then MsgBox("The name cannot begin with a number") : Exit Sub


        ' Check name
        DataTools.InvalidChars = "0"
        Dim vString As String = txtCorpusName.Text.Trim
        DataTools.FindInvalidChar(vString, DataTools.InvalidChars, DataTools.warnStart)

        'L'analisi va avanti se il nome è valido
        Dim strModif As String = Nothing
        If DataTools.warnStart Then
            strModif = UCase(DataTools.InvalidChars)
            MsgBox("The corpus name contains a character that is not valid:" & vbCrLf & vbCrLf & strModif)
            Exit Sub
        End If

        'No more than 25 caratteri
        If Len(txtCorpusName.Text.Trim) > 25 Then MsgBox("The name cannot be longer than 25 characters") : Exit Sub

        'No meno di tre caratteri
        If Len(txtCorpusName.Text.Trim) < 3 Then MsgBox("The name must be at least 3 characters long") : Exit Sub

        ' Labels map to DataTools.ln codes 1 to 7. With no language checked, no case matches and
        ' ln keeps its earlier value.
        Dim n As String = GetLanguageLabel()
        Select Case n
            Case "LN_ENG" : DataTools.ln = 1
            Case "LN_ITA" : DataTools.ln = 2
            Case "LN_FRA" : DataTools.ln = 3
            Case "LN_ESP" : DataTools.ln = 4
            Case "LN_POR" : DataTools.ln = 5
            Case "LN_DEU" : DataTools.ln = 6
            Case "LN_OTHER" : DataTools.ln = 7
        End Select

        ' The check is repeated with InvalidChars cleared. An empty return means the name passed,
        ' while any other text is the error shown in lblInvalid.
        Dim CorpusName As String = XLS_CorpusName(txtCorpusName.Text.Trim)
        'qui inizia la costruzione del corpus

        If txtCorpusName.Text.Trim.Length > 0 AndAlso CorpusName = String.Empty AndAlso n <> String.Empty Then

            ' The base folder is created on first use, and each project is a subfolder named after
            ' the trimmed corpus name.
            Dim vDir As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\GALLEFEN_Plus_2019"
            If Not IO.Directory.Exists(vDir) Then
                IO.Directory.CreateDirectory(vDir)
            End If
            If Not IO.Directory.Exists(vDir & "\" & txtCorpusName.Text.Trim) Then
                IO.Directory.CreateDirectory(vDir & "\" & txtCorpusName.Text.Trim)
            Else
                ' An existing project folder needs explicit consent. Any answer other than Yes
                ' leaves it untouched and keeps the form open.
                If MessageBox.Show(xString("MSG_OverwiteProject", "Overwrite the project") & vbCrLf _
                   & vDir & "\" & txtCorpusName.Text.Trim & vbCrLf _
                   & xString("MSG_AND_ITS_CONTENT", "and its content?"), _
                   xString("APP_TITLE", "GalleFen Plus"), MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
                ' Files are deleted first, then subfolders recursively, while the project folder
                ' itself stays. If a delete fails partway, anything already deleted stays gone,
                ' and the form closes.
                Try
                    Dim root As New IO.DirectoryInfo(vDir & "\" & txtCorpusName.Text.Trim)
                    Dim items As IO.FileInfo() = root.GetFiles()
                    Dim item As IO.FileInfo
                    For Each item In items
                        item.Delete()
                    Next
                    Dim subDirs As IO.DirectoryInfo() = root.GetDirectories
                    Dim subDir As IO.DirectoryInfo
                    For Each subDir In subDirs
                        subDir.Delete(True)
                    Next subDir
                Catch
                    MessageBox.Show(vDir & "\" & txtCorpusName.Text.Trim & " " & _
                               xString("OVERWRITE_PRJ_ERROR", "is in use. The project cannot be overwritten."))
                    Me.Close()
                    Exit Sub
                End Try
            End If
            ' For the name "Test" this gives "<Documents>\GALLEFEN_Plus_2019\Test\Test_corp.txt".
            Dim CorpusPath As String = vDir & "\" & txtCorpusName.Text.Trim & "\" & txtCorpusName.Text.Trim & "_corp.txt"
            GC.Collect()

            Try
                ' LanguageCodes(19) holds the source file path. File.Copy without the overwrite
                ' flag throws if the target exists, which the clearing step above prevents for
                ' reused folders.
                Dim apath As String = DataTools.LanguageCodes(19)
                Dim bpath As String = CorpusPath
                If IO.File.Exists(apath) Then
                    IO.File.Copy(apath, bpath)
                Else
                    MsgBox("The selected file does not exist")
                    Exit Sub
                End If

            Catch dd As Exception
                MessageBox.Show(dd.Message)
                Exit Sub

            End Try


            ' RISULTATI PASSATI TRAMITE GLOBAL
            DataTools.CurrentFileName = txtCorpusName.Text & "_corp.txt"
            ' Results go back through shared DataTools fields. The text box is already trimmed by
            ' the TextChanged handler, so Text and the trimmed value used in the path normally
            ' agree.
            DataTools.SelectedFilePath = CorpusPath
            DataTools.LanguageCodes(20) = vDir
            ' 999 is set only on this success path, after the copy has worked.
            DataTools.ImportCode = 999
            Me.Close()
            Me.Dispose()
        Else
            ' Reached when the name is empty or invalid, or when no language is checked. Each
            ' cause shows its own label, and both can show at once.
            Media.SystemSounds.Exclamation.Play()

            If n = String.Empty Then
                lblSelectLang.Visible = True
            End If

            If txtCorpusName.Text.Trim.Length = 0 OrElse CorpusName <> String.Empty Then
                lblInvalid.Text = xString("LBL_PROJECTERROR", "Error: ") & CorpusName
                lblInvalid.Visible = True
            End If

        End If


    End Sub

    ''' <summary>
    ''' Clears both shared fields before the scan, so a flag left by an earlier check cannot leak
    ''' in. A hit returns text of the form "Invalid characters: '…'".
    ''' </summary>
    Private Function XLS_CorpusName(ByVal CorpusName As String) As String

        DataTools.warnStart = False
        DataTools.InvalidChars = String.Empty
        DataTools.FindInvalidChar(CorpusName, DataTools.InvalidChars, DataTools.warnStart)
        If DataTools.warnStart Then Return "Invalid characters: '" & DataTools.InvalidChars & "'"
        Return String.Empty

    End Function

    ''' <summary>
    ''' Closes without touching ImportCode or any DataTools result, so the caller sees whatever
    ''' values were there before.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        lblInvalid.Visible = False
        Me.Close()
    End Sub

    Private Sub CreateCorpus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblInvalid.Visible = False
    End Sub


    'Set up language
    Private Function xString(ByVal myString As String, myDefault As String) As String
        ' Looks up the key through DataTools.Decoder with DecoderKey. Any exception returns the
        ' supplied default, so the form still works without localized strings.
        Try
            Return DataTools.Decoder.GetString(myString, DataTools.DecoderKey)
        Catch
            Return myDefault
        End Try

    End Function
    ''' <summary>
    ''' This runs on every keystroke. The box stays yellow while FindInvalidChar flags the text.
    ''' </summary>
    Private Sub txtCorpusName_TextChanged(sender As Object, e As EventArgs) Handles txtCorpusName.TextChanged
        ' Both shared fields are reset on each keystroke, so the colour and label reflect only the
        ' current text.
        DataTools.warnStart = False
        DataTools.InvalidChars = "0"
        DataTools.FindInvalidChar(txtCorpusName.Text, DataTools.InvalidChars, DataTools.warnStart)
        Dim strModif As String = DataTools.InvalidChars

        If DataTools.warnStart Then
            lblInvalid.Visible = True
            lblInvalid.Text = xString("LBL_PROJECTERROR", "Error: ") & strModif
            txtCorpusName.BackColor = Color.Yellow
            Media.SystemSounds.Exclamation.Play()
        Else
            lblInvalid.Visible = False
            txtCorpusName.BackColor = Color.White
        End If

        ' Writing back the trimmed text removes a space typed at either end at once, so spaces can
        ' only appear between characters. When the text changes, this assignment raises this
        ' handler again.
        txtCorpusName.Text = Trim(txtCorpusName.Text)
    End Sub
    '---------------------------------------------------------------------------------
    ' SELECT A LANGUAGE
    '---------------------------------------------------------------------------------
    Private Sub rbDEU_CheckedChanged(sender As Object, e As EventArgs) Handles rbDEU.CheckedChanged
        ' Choosing any language hides the prompt that CreateCorpus shows when none was selected.
        lblSelectLang.Visible = False
    End Sub
    Private Sub rbESP_CheckedChanged(sender As Object, e As EventArgs) Handles rbESP.CheckedChanged
        lblSelectLang.Visible = False
    End Sub
    Private Sub rbITA_CheckedChanged(sender As Object, e As EventArgs) Handles rbITA.CheckedChanged
        lblSelectLang.Visible = False
    End Sub
    Private Sub rbOTHER_CheckedChanged(sender As Object, e As EventArgs) Handles rbOTHER.CheckedChanged
        lblSelectLang.Visible = False
    End Sub
    Private Sub rbPOR_CheckedChanged(sender As Object, e As EventArgs) Handles rbPOR.CheckedChanged
        lblSelectLang.Visible = False
    End Sub
    Private Sub rbENG_CheckedChanged(sender As Object, e As EventArgs) Handles rbENG.CheckedChanged
        lblSelectLang.Visible = False
    End Sub
    Private Sub rbFRA_CheckedChanged(sender As Object, e As EventArgs) Handles rbFRA.CheckedChanged
        lblSelectLang.Visible = False
    End Sub
End Class
