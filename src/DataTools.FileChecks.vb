' Checks whether a chosen data file is acceptable by matching its name ending against a table of
' known file types, verifying fixed header lines for matched types and applying size limits.
' Module-level fields carry state between the calls. DetectFileFormat must set SelectedFilePath
' and FileExtensions(3) before it calls CheckDocumentFormat, because that function reads only
' these globals. RunStartupChecks compares a stored value with a computed one and sets the shared
' error and config flags. When HasFatalError ends up True, it calls DetectFileFormat. The Ensure
' functions are independent byte-size guards that report their limit through a message box.
Imports System.IO

Partial Friend Module DataTools

    ''' <summary>
    ''' Indexed by position: entry 516 is shown whenever a file is rejected, and entry 674 ends
    ''' every size-limit message.
    ''' </summary>
    Public Messages() As String
    ''' <summary>
    ''' Cleared to an empty string on every rejection path below; nothing here sets it to anything
    ''' else.
    ''' </summary>
    Public ResultPath As String
    ''' <summary>
    ''' CheckDocumentFormat opens and measures this path. DetectFileFormat assigns it just before
    ''' calling CheckDocumentFormat, so it must hold the file under test at that point.
    ''' </summary>
    Public SelectedFilePath As String
    ''' <summary>
    ''' A non-empty value turns on the size checks in CheckDocumentFormat's Case Else and in
    ''' DetectFileFormat; an empty value skips them.
    ''' </summary>
    Public LicenseKey As String
    ''' <summary>
    ''' DetectFileFormat sets 58 after a successful content check, and 58 then exempts the file from
    ''' DetectFileFormat's later size limit.
    ''' </summary>
    Public FormatCode As Short
    Public IsRegistered As Boolean
    ''' <summary>
    ''' Reset to 0 before being handed to dup; its value after that call decides whether
    ''' CheckDocumentFormat is run again.
    ''' </summary>
    Public ProbeSize As Long
    ''' <summary>
    ''' Elements 0 to 3 exist, but only index 3 is used here. It holds the upper-cased type name
    ''' that picks the Select Case branch in CheckDocumentFormat.
    ''' </summary>
    Public FileExtensions(3) As String

    ''' <summary>
    ''' Fills one row of a header table for the type in FileExtensions(3), finds that row by the
    ''' path's ending, and then reads the four listed lines of SelectedFilePath. Each line, trimmed,
    ''' must equal its expected text. Types without table rows are judged only by size, and only
    ''' when LicenseKey is set.
    ''' </summary>
    Function CheckDocumentFormat() As Boolean

        ' do3 is the file length divided by 1000 and stays 0 when no size was read; iis3 records
        ' which outcome marker was reached; icampo is the matched table row.
        Dim do3 As Double, iis3 As String, icampo As Short
        Dim Flag As Short
        Dim i As Integer, j As Integer, y As Integer
        Dim whit As String = FileExtensions(3)
        Dim maxCol As Integer
        Dim maxRow As Integer = 18
        maxCol = 4
        ' The first index is the type row (1 to 18), with only one row filled per call. The second
        ' index is 0 for the type name and 1 to 4 for the four header checks. The third index is 0
        ' for the name, 1 for the line number and 2 for the expected text.
        Dim NameCol(maxRow, maxCol, 2) As String       'header lines (position, expected text) for each file type
        Dim riga As String
        Dim fileInfo As FileInfo
        Dim fileSize As Long

        ' Each Case compares against UCase of the table text, so whit must already be upper case,
        ' as DetectFileFormat stores it.
        Select Case whit
            Case UCase(StringTable.bst(-1928072894))
                NameCol(1, 0, 0) = StringTable.bst(-1928072894)
                NameCol(1, 1, 1) = StringTable.bst(-1928304313)
                NameCol(1, 1, 2) = StringTable.bst(-1928319926)
                NameCol(1, 2, 1) = StringTable.bst(-1928319976)
                NameCol(1, 2, 2) = StringTable.bst(-1928319967)
                NameCol(1, 3, 1) = StringTable.bst(-1928319500)
                NameCol(1, 3, 2) = StringTable.bst(-1928319491)
                NameCol(1, 4, 1) = StringTable.bst(-1928319675)
                NameCol(1, 4, 2) = StringTable.bst(-1928319665)
            Case UCase(StringTable.bst(-1928072866))
                NameCol(1, 0, 0) = StringTable.bst(-1928072866)
                NameCol(1, 1, 1) = StringTable.bst(-1928111853)
                NameCol(1, 1, 2) = StringTable.bst(-1928319715)
                NameCol(1, 2, 1) = StringTable.bst(-1928304212)
                NameCol(1, 2, 2) = StringTable.bst(-1928326159)
                NameCol(1, 3, 1) = StringTable.bst(-1928326355)
                NameCol(1, 3, 2) = StringTable.bst(-1928326346)
                NameCol(1, 4, 1) = StringTable.bst(-1928327027)
                NameCol(1, 4, 2) = StringTable.bst(-1928327018)
            Case UCase(StringTable.bst(-1928072856))
                NameCol(1, 0, 0) = StringTable.bst(-1928072856)
                NameCol(1, 1, 1) = StringTable.bst(-1928304203)
                NameCol(1, 1, 2) = StringTable.bst(-1928327070)
                NameCol(1, 2, 1) = StringTable.bst(-1928327046)
                NameCol(1, 2, 2) = StringTable.bst(-1928327165)
                NameCol(1, 3, 1) = StringTable.bst(-1928327114)
                NameCol(1, 3, 2) = StringTable.bst(-1928327112)
                NameCol(1, 4, 1) = StringTable.bst(-1928326679)
                NameCol(1, 4, 2) = StringTable.bst(-1928326669)
            ' This type fills row 5 rather than row 1. The search loop below still finds it, then
            ' at i = 5, because it only needs the name cell of some row to be filled.
            Case UCase(StringTable.bst(-1928072960))
                NameCol(5, 0, 0) = StringTable.bst(-1928072960)
                NameCol(5, 1, 1) = StringTable.bst(-1928304247)
                NameCol(5, 1, 2) = StringTable.bst(-1928326740)
                NameCol(5, 2, 1) = StringTable.bst(-1928130981)
                NameCol(5, 2, 2) = StringTable.bst(-1928325489)
                NameCol(5, 3, 1) = StringTable.bst(-1928325570)
                NameCol(5, 3, 2) = StringTable.bst(-1928325177)
                NameCol(5, 4, 1) = StringTable.bst(-1928325361)
                NameCol(5, 4, 2) = StringTable.bst(-1928325360)
            Case UCase(StringTable.bst(-1928072930))
                NameCol(1, 0, 0) = StringTable.bst(-1928072930)
                NameCol(1, 1, 1) = StringTable.bst(-1928111853)
                NameCol(1, 1, 2) = StringTable.bst(-1928326110)
                NameCol(1, 2, 1) = StringTable.bst(-1928325741)
                NameCol(1, 2, 2) = StringTable.bst(-1928325724)
                NameCol(1, 3, 1) = StringTable.bst(-1928325824)
                NameCol(1, 3, 2) = StringTable.bst(-1928325815)
                NameCol(1, 4, 1) = StringTable.bst(-1928325867)
                NameCol(1, 4, 2) = StringTable.bst(-1928325857)
            Case UCase(StringTable.bst(-1928072914))
                NameCol(1, 0, 0) = StringTable.bst(-1928072914)
                NameCol(1, 1, 1) = StringTable.bst(-1928130981)
                NameCol(1, 1, 2) = StringTable.bst(-1928324465)
                NameCol(1, 2, 1) = StringTable.bst(-1928324531)
                NameCol(1, 2, 2) = StringTable.bst(-1928324522)
                NameCol(1, 3, 1) = StringTable.bst(-1928324483)
                NameCol(1, 3, 2) = StringTable.bst(-1928324601)
                NameCol(1, 4, 1) = StringTable.bst(-1928324554)
                NameCol(1, 4, 2) = StringTable.bst(-1928324552)
            Case UCase(StringTable.bst(-1928071484))
                NameCol(1, 0, 0) = StringTable.bst(-1928071484)
                NameCol(1, 1, 1) = StringTable.bst(-1928110358)
                NameCol(1, 1, 2) = StringTable.bst(-1928324129)
                NameCol(1, 2, 1) = StringTable.bst(-1928130995)
                NameCol(1, 2, 2) = StringTable.bst(-1928324206)
                NameCol(1, 3, 1) = StringTable.bst(-1928324268)
                NameCol(1, 3, 2) = StringTable.bst(-1928324259)
                NameCol(1, 4, 1) = StringTable.bst(-1928324246)
                NameCol(1, 4, 2) = StringTable.bst(-1928324228)
            Case UCase(StringTable.bst(-1928071460))
                NameCol(1, 0, 0) = StringTable.bst(-1928071460)
                NameCol(1, 1, 1) = StringTable.bst(-1928324318)
                NameCol(1, 1, 2) = StringTable.bst(-1928324309)
                NameCol(1, 2, 1) = StringTable.bst(-1928324889)
                NameCol(1, 2, 2) = StringTable.bst(-1928324887)
                NameCol(1, 3, 1) = StringTable.bst(-1928324971)
                NameCol(1, 3, 2) = StringTable.bst(-1928324961)
                NameCol(1, 4, 1) = StringTable.bst(-1928325052)
                NameCol(1, 4, 2) = StringTable.bst(-1928325042)
            Case UCase(StringTable.bst(-1928071448))
                NameCol(1, 0, 0) = StringTable.bst(-1928071448)
                NameCol(1, 1, 1) = StringTable.bst(-1927950951)
                NameCol(1, 1, 2) = StringTable.bst(-1928325010)
                NameCol(1, 2, 1) = StringTable.bst(-1928130995)
                NameCol(1, 2, 2) = StringTable.bst(-1928325102)
                NameCol(1, 3, 1) = StringTable.bst(-1928324650)
                NameCol(1, 3, 2) = StringTable.bst(-1928324641)
                NameCol(1, 4, 1) = StringTable.bst(-1928324610)
                NameCol(1, 4, 2) = StringTable.bst(-1928324736)
            Case UCase(StringTable.bst(-1928071432))
                NameCol(1, 0, 0) = StringTable.bst(-1928071432)
                NameCol(1, 1, 1) = StringTable.bst(-1928324693)
                NameCol(1, 1, 2) = StringTable.bst(-1928324676)
                NameCol(1, 2, 1) = StringTable.bst(-1928324757)
                NameCol(1, 2, 2) = StringTable.bst(-1928324740)
                NameCol(1, 3, 1) = StringTable.bst(-1928324802)
                NameCol(1, 3, 2) = StringTable.bst(-1928323392)
                NameCol(1, 4, 1) = StringTable.bst(-1928323346)
                NameCol(1, 4, 2) = StringTable.bst(-1928323344)
            Case UCase(StringTable.bst(-1928071542))
                NameCol(1, 0, 0) = StringTable.bst(-1928071542)
                NameCol(1, 1, 1) = StringTable.bst(-1928323407)
                NameCol(1, 1, 2) = StringTable.bst(-1928323398)
                NameCol(1, 2, 1) = StringTable.bst(-1928323581)
                NameCol(1, 2, 2) = StringTable.bst(-1928323563)
                NameCol(1, 3, 1) = StringTable.bst(-1928323525)
                NameCol(1, 3, 2) = StringTable.bst(-1928323123)
                NameCol(1, 4, 1) = StringTable.bst(-1928323190)
                NameCol(1, 4, 2) = StringTable.bst(-1928323172)
            Case UCase(StringTable.bst(-1928071526))
                NameCol(1, 0, 0) = StringTable.bst(-1928071526)
                NameCol(1, 1, 1) = StringTable.bst(-1928112096)
                NameCol(1, 1, 2) = StringTable.bst(-1928323239)
                NameCol(1, 2, 1) = StringTable.bst(-1928323407)
                NameCol(1, 2, 2) = StringTable.bst(-1928323323)
                NameCol(1, 3, 1) = StringTable.bst(-1928323266)
                NameCol(1, 3, 2) = StringTable.bst(-1928323897)
                NameCol(1, 4, 1) = StringTable.bst(-1928323850)
                NameCol(1, 4, 2) = StringTable.bst(-1928323848)
            Case UCase(StringTable.bst(-1928071511))
                NameCol(1, 0, 0) = StringTable.bst(-1928071511)
                NameCol(1, 1, 1) = StringTable.bst(-1928304312)
                NameCol(1, 1, 2) = StringTable.bst(-1928323930)
                NameCol(1, 2, 1) = StringTable.bst(-1928323979)
                NameCol(1, 2, 2) = StringTable.bst(-1928323970)
                NameCol(1, 3, 1) = StringTable.bst(-1928323642)
                NameCol(1, 3, 2) = StringTable.bst(-1928323640)
                NameCol(1, 4, 1) = StringTable.bst(-1928323709)
                NameCol(1, 4, 2) = StringTable.bst(-1928323691)
            Case UCase(StringTable.bst(-1928071611))
                NameCol(1, 0, 0) = StringTable.bst(-1928071611)
                NameCol(1, 1, 1) = StringTable.bst(-1928304256)
                NameCol(1, 1, 2) = StringTable.bst(-1928323757)
                NameCol(1, 2, 1) = StringTable.bst(-1928323718)
                NameCol(1, 2, 2) = StringTable.bst(-1928323837)
                NameCol(1, 3, 1) = StringTable.bst(-1928330545)
                NameCol(1, 3, 2) = StringTable.bst(-1928330544)
                NameCol(1, 4, 1) = StringTable.bst(-1928330501)
                NameCol(1, 4, 2) = StringTable.bst(-1928330611)
            Case UCase(StringTable.bst(-1928071599))
                NameCol(1, 0, 0) = StringTable.bst(-1928071599)
                NameCol(1, 1, 1) = StringTable.bst(-1928111619)
                NameCol(1, 1, 2) = StringTable.bst(-1928330568)
                NameCol(1, 2, 1) = StringTable.bst(-1928304194)
                NameCol(1, 2, 2) = StringTable.bst(-1928330677)
                NameCol(1, 3, 1) = StringTable.bst(-1928324757)
                NameCol(1, 3, 2) = StringTable.bst(-1928330633)
                NameCol(1, 4, 1) = StringTable.bst(-1928330741)
                NameCol(1, 4, 2) = StringTable.bst(-1928330723)
            Case UCase(StringTable.bst(-1928071570))
                NameCol(1, 0, 0) = StringTable.bst(-1928071570)
                NameCol(1, 1, 1) = StringTable.bst(-1928304256)
                NameCol(1, 1, 2) = StringTable.bst(-1928330694)
                NameCol(1, 2, 1) = StringTable.bst(-1928330276)
                NameCol(1, 2, 2) = StringTable.bst(-1928330267)
                NameCol(1, 3, 1) = StringTable.bst(-1928330357)
                NameCol(1, 3, 2) = StringTable.bst(-1928330340)
                NameCol(1, 4, 1) = StringTable.bst(-1928330306)
                NameCol(1, 4, 2) = StringTable.bst(-1928330432)
            Case UCase(StringTable.bst(-1928071559))
                NameCol(1, 0, 0) = StringTable.bst(-1928071559)
                NameCol(1, 1, 1) = StringTable.bst(-1928130959)
                NameCol(1, 1, 2) = StringTable.bst(-1928330490)
                NameCol(1, 2, 1) = StringTable.bst(-1928331025)
                NameCol(1, 2, 2) = StringTable.bst(-1928331024)
                NameCol(1, 3, 1) = StringTable.bst(-1928331097)
                NameCol(1, 3, 2) = StringTable.bst(-1928331094)
                NameCol(1, 4, 1) = StringTable.bst(-1928331137)
                NameCol(1, 4, 2) = StringTable.bst(-1928331262)
            Case UCase(StringTable.bst(-1928071664))
                NameCol(1, 0, 0) = StringTable.bst(-1928071664)
                NameCol(1, 1, 1) = StringTable.bst(-1928304203)
                NameCol(1, 1, 2) = StringTable.bst(-1928331227)
                NameCol(1, 2, 1) = StringTable.bst(-1928331212)
                NameCol(1, 2, 2) = StringTable.bst(-1928331202)
                NameCol(1, 3, 1) = StringTable.bst(-1928330802)
                NameCol(1, 3, 2) = StringTable.bst(-1928330800)
                NameCol(1, 4, 1) = StringTable.bst(-1928330855)
                NameCol(1, 4, 2) = StringTable.bst(-1928330845)
            ' Types with no header table fall through here; the header loop below finds no filled
            ' row for them.
            Case Else
                If LicenseKey <> String.Empty Then
                    Try
                        fileInfo = New FileInfo(SelectedFilePath)
                        fileSize = fileInfo.Length
                        ' A 250,000-byte file gives do3 = 250. That number is compared with Val of
                        ' a table string, and Val turns text without a leading number into 0.
                        do3 = fileSize / 1000
                        If do3 > Val(StringTable.bst(-1928071181)) Then
                            Flag = 0
                            iis3 = StringTable.bst(-1928330939)
                            ResultPath = String.Empty
                            ' Only this early exit restores the default cursor; the other return
                            ' paths leave the cursor as it is.
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                            CheckDocumentFormat = False
                            Exit Function
                        End If
                    Catch exp As Exception
                        ' The error is only displayed and the function carries on. do3 keeps
                        ' whatever it held, 0 if the size was never read, and the final block
                        ' treats it that way.
                        MessageBox.Show(exp.Message)
                    End Try
                End If
        End Select

        ' Flag becomes 1 only when a row name matches the path ending; the header loop may then
        ' reset it to 0.
        Flag = 0
        For i = 1 To maxRow
            ' The last Len(name)+1 characters of the path are taken and compared, upper-cased,
            ' with a fixed string placed in front of the name. So the text just before the type
            ' name is checked as well as the name itself.
            If StringTable.bst(-1928044099) & UCase(NameCol(i, 0, 0)) = UCase(Right(SelectedFilePath, Len(NameCol(i, 0, 0)) + 1)) Then
                Flag = 1
                icampo = CShort(i)
                Exit For
            End If
        Next i

        If Flag = 1 Then
            For j = 1 To maxCol                 'j=0 is the name of the file type
                ' The file is reopened for every j, so each check counts lines from the start of
                ' the file; all four checks must pass before the function can return True.
                Using reader As New StreamReader(SelectedFilePath)
                    ' Example: a line-number cell of "3" runs y from 1 to 2 and discards two
                    ' lines, and the third line is compared. A value of 1, or non-numeric text
                    ' that Val reads as 0, skips nothing and compares the first line.
                    For y = 1 To CInt(Val(NameCol(icampo, j, 1)) - 1)
                        riga = reader.ReadLine()
                    Next y
                    riga = reader.ReadLine()
                    ' Surrounding spaces are trimmed before the exact comparison. The first
                    ' mismatch clears ResultPath, shows Messages(516) and returns False, and the
                    ' remaining lines are not read.
                    If Trim(riga) <> NameCol(icampo, j, 2) Then
                        Flag = 0
                        ResultPath = String.Empty
                        MsgBox(Messages(516))
                        CheckDocumentFormat = False
                        Exit Function
                    End If
                End Using
            Next j
        End If

        ' Final decision: a matched type whose four lines all passed leaves Flag at 1 and is
        ' accepted. Otherwise the marker and the measured size decide.
        If (Flag = 0) And (iis3 = StringTable.bst(-1928330939)) Then
            ResultPath = String.Empty
            MsgBox(Messages(516))
            CheckDocumentFormat = False
        ElseIf (Flag = 0) And (iis3 <> StringTable.bst(-1928330939)) Then
            ' Types with no header table reach this point. When the size was never measured, do3
            ' is 0, and that is what gets compared with the threshold.
            If (do3 > Val(StringTable.bst(-1928071181))) Then
                Flag = 0
                ResultPath = String.Empty
                MsgBox(Messages(516))
                CheckDocumentFormat = False
            Else
                ' Flag and iis3 are set to the accepted state, matching the Else branch below.
                Flag = 1
                iis3 = StringTable.bst(-1928039839)
                CheckDocumentFormat = True
            End If
        Else
            iis3 = StringTable.bst(-1928039839)
            CheckDocumentFormat = True
        End If

    End Function

    ''' <summary>
    ''' Finds the first of 19 listed type names that matches the end of textFilePath and runs
    ''' CheckDocumentFormat for that type, which sets FormatCode to 58 on success. It then applies
    ''' the extra licensed checks when HasFatalError is set, and returns True only if Flag ends at
    ''' 1.
    ''' </summary>
    Function DetectFileFormat(ByRef textFilePath As String) As Boolean
        '================================================================================================
        'Description: this function is called to verify the format of main file.
        '================================================================================================
        Dim maxRow As Integer = 30
        Dim maxCol As Integer
        maxCol = 4
        Dim NomeCol(maxRow, maxCol, 2) As String
        Dim Flag As Integer
        Dim do3 As Double
        Dim ii As Integer
        Dim whichForm As Integer
        Dim fileInfo As FileInfo
        Dim fileSize As Long

        ' Only the name cells are filled here; the line numbers and expected text come from
        ' CheckDocumentFormat's own table.
        NomeCol(1, 0, 0) = StringTable.bst(-1928072894)
        NomeCol(2, 0, 0) = StringTable.bst(-1928072866)
        NomeCol(3, 0, 0) = StringTable.bst(-1928072856)
        NomeCol(4, 0, 0) = StringTable.bst(-1928072960)
        NomeCol(5, 0, 0) = StringTable.bst(-1928072930)
        NomeCol(6, 0, 0) = StringTable.bst(-1928072914)
        NomeCol(7, 0, 0) = StringTable.bst(-1928071484)
        NomeCol(8, 0, 0) = StringTable.bst(-1928071460)
        NomeCol(9, 0, 0) = StringTable.bst(-1928071448)
        NomeCol(10, 0, 0) = StringTable.bst(-1928071432)
        NomeCol(11, 0, 0) = StringTable.bst(-1928071542)
        NomeCol(12, 0, 0) = StringTable.bst(-1928071526)
        NomeCol(13, 0, 0) = StringTable.bst(-1928071511)
        NomeCol(14, 0, 0) = StringTable.bst(-1928071611)
        NomeCol(15, 0, 0) = StringTable.bst(-1928071599)
        NomeCol(16, 0, 0) = StringTable.bst(-1928071570)
        NomeCol(17, 0, 0) = StringTable.bst(-1928071559)
        NomeCol(18, 0, 0) = StringTable.bst(-1928071664)
        ' Row 19 is keyed by a table entry that no Case in CheckDocumentFormat uses, so that type
        ' takes the size-only Case Else path there.
        NomeCol(19, 0, 0) = StringTable.bst(-1928071633)

        Flag = 0
        For ii = 1 To maxRow
            ' Unlike CheckDocumentFormat, this compares only the last Len(name) characters with no
            ' text in front of the name.
            If UCase(NomeCol(ii, 0, 0)) = UCase(Right(textFilePath, Len(NomeCol(ii, 0, 0)))) Then
                ' Both globals must be set before the call, since CheckDocumentFormat reads
                ' nothing else to learn the file and its type.
                FileExtensions(3) = UCase(NomeCol(ii, 0, 0))
                SelectedFilePath = textFilePath
                If CheckDocumentFormat() Then
                    Flag = 1
                    FormatCode = 58
                    whichForm = ii
                    Exit For
                End If
                ' The loop stops at the first matching name whether or not the content check
                ' passed, so later rows are never tried.
                Flag = 0
                whichForm = ii
                Exit For
            End If
        Next ii

        ' Closes VB file number 2 of the Visual Basic file-number I/O functions.
        FileClose(2)

        ' Runs only while the shared error flag is set and a license key is present.
        If HasFatalError And LicenseKey <> String.Empty Then
            CurrentCommand = StringTable.bst(-1928047794)
            ProbeSize = 0
            ' Because ProbeSize was zeroed first, the comparison below sees only what is left in
            ' it after this call.
            dup(CurrentCommand, ProbeSize)
            ' A value above the threshold forces a second CheckDocumentFormat pass on the file now
            ' in SelectedFilePath.
            If ProbeSize > Val(StringTable.bst(-1928130959)) Then
                If Not CheckDocumentFormat() Then
                    Flag = 0
                    ResultPath = String.Empty
                    MsgBox(Messages(516))
                    Return False
                End If
            End If
            fileInfo = New FileInfo(SelectedFilePath)
            fileSize = fileInfo.Length
            ' Size in thousands of bytes; for example, 1,200,000 bytes gives do3 = 1200.
            do3 = fileSize / 1000
            ' A file over the threshold is refused unless an earlier content check set FormatCode
            ' to 58.
            If do3 > Val(StringTable.bst(-1928071181)) And Not FormatCode = 58 Then
                Flag = 0
                ResultPath = String.Empty
                MsgBox(Messages(516))
                Return False
            End If
        End If

        ' Flag only ever holds 0 or 1 here, so one of these cases always sets the result.
        Select Case Flag
            Case 0
                DetectFileFormat = False
            Case 1
                DetectFileFormat = True
        End Select

    End Function

    ''' <summary>
    ''' Runs three checks in order on the shared flags. Each later check sees the flags the earlier
    ''' ones changed, so a failure in the first two blocks leads into the DetectFileFormat call in
    ''' the third. Any exception is only shown in a message box.
    ''' </summary>
    Sub RunStartupChecks()
        Dim bufferPath As String
        Dim xy As ConfigReader
        Dim RacString As String, lockPath As String, lockFile As String
        Dim mainFilePath As String, legacyBufferPath As String, legacyFile As String
        Try
            If Not HasFatalError And HasSecondaryConfig Then

                ' The file sits under the machine-wide CommonApplicationData folder, so it is
                ' shared by all users of the machine.
                bufferPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + StringTable.bst(-1927896734)

                If IO.File.Exists(bufferPath) Then

                    xy = New ConfigReader(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + StringTable.bst(-1927896734))

                    ' The value stored in the file is compared with one built from a fixed table
                    ' string. A match switches the program to the secondary config and clears the
                    ' error flag.
                    RacString = ChecksumHelper.im(ConfigValues(0), StringTable.bst(-1927896670))
                    EncodedKey = CryptoHelper.eae(StringTable.bst(-1927896342))
                    ComputedHash = CryptoHelper.ead(EncodedKey)

                    If ComputedHash = RacString Then

                        HasSecondaryConfig = True
                        HasPrimaryConfig = False
                        HasFatalError = False

                    Else

                        ' On a mismatch the user sees a critical message, duq is applied to the
                        ' file if it still exists, and the error flag is set.
                        MsgBox(StringTable.bst(-1928330929), MsgBoxStyle.Critical, StringTable.bst(-1927846943))

                        lockPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + StringTable.bst(-1927896734)
                        If IO.File.Exists(lockPath) Then
                            lockFile = lockPath : duq(lockFile)
                        End If
                        ' Application.Exit asks the message loops to close but returns to this
                        ' method. The blocks below therefore still run, now with HasFatalError
                        ' True.
                        HasFatalError = True : System.Windows.Forms.Application.Exit()
                    End If
                End If
            End If
            ' The primary config path requires IsRegistered; without it the same message, duq and
            ' exit sequence runs on a second file.
            If Not HasFatalError And HasPrimaryConfig Then
                If Not IsRegistered Then

                    MsgBox(StringTable.bst(-1928330996), MsgBoxStyle.Critical, StringTable.bst(-1927846943))
                    legacyBufferPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + StringTable.bst(-1927896653)
                    If IO.File.Exists(legacyBufferPath) Then
                        legacyFile = legacyBufferPath : duq(legacyFile)
                    End If
                    HasFatalError = True : System.Windows.Forms.Application.Exit()

                End If
            End If
            If HasFatalError Then

                ' A local copy is passed because DetectFileFormat takes the path ByRef.
                mainFilePath = SelectedFilePath
                ' With HasFatalError True, DetectFileFormat also applies its licensed size checks.
                ' If it fails, dut is called and the flag stays set.
                If Not DetectFileFormat(mainFilePath) Then
                    dut()
                    HasFatalError = True
                End If
            End If

        Catch exp As Exception
            MessageBox.Show(exp.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Refuses any file longer than 93,500,000 bytes and shows the limit in megabytes.
    ''' FileInfo.Length throws if the file does not exist, and that exception reaches the caller.
    ''' </summary>
    Function EnsureFileWithinLimit(ByRef ear75 As String) As Boolean

        Dim il201 As New System.IO.FileInfo(ear75)
        Dim fileSize As Long = il201.Length

        Dim aal As String
        ' Picks the message text for LanguageIndex 1 to 4; any other value falls back to the text
        ' for 1.
        Select Case LanguageIndex
            Case 1
                aal = StringTable.bst(-1928329525)
            Case 2
                aal = StringTable.bst(-1928329496)
            Case 3
                aal = StringTable.bst(-1928329580)
            Case 4
                aal = StringTable.bst(-1928329547)
            Case Else
                aal = StringTable.bst(-1928329525)
        End Select

        ' Example: a file of 93,500,001 bytes is refused, while exactly 93,500,000 bytes passes.
        If fileSize > 93500000 Then
            Dim Messa37() As String
            ' Str puts a leading space before a positive number, so the message reads " 93.5"
            ' between its two fixed parts.
            Messa37 = {aal, StringTable.bst(-1928095109), Str(93.5), StringTable.bst(-1928329647), Messages(674)}
            MsgBox(String.Concat(Messa37))
            Return False
        Else
            Return True

        End If
    End Function

    ''' <summary>
    ''' Applies stricter limits. While HasFatalError is set, anything over 1000 bytes is refused;
    ''' otherwise the limit is 30,000,000 bytes. The first failing check shows a message and returns
    ''' False.
    ''' </summary>
    Function EnsureFileWithinTrialLimit(ByRef ear76 As String) As Boolean
        'ear76 is the full path of the main file
        Dim linimi As Long = 30000000
        Dim dor8 As Long = 1000000

        Dim il201 As New System.IO.FileInfo(ear76)
        Dim dib As Long = il201.Length

        Dim aal As String
        Select Case LanguageIndex
            Case 1
                aal = StringTable.bst(-1928329525)
            Case 2
                aal = StringTable.bst(-1928329496)
            Case 3
                aal = StringTable.bst(-1928329580)
            Case 4
                aal = StringTable.bst(-1928329547)
            Case Else
                aal = StringTable.bst(-1928329525)
        End Select

        ' The message quotes dor8 / 1,000,000, which Str renders as " 1", while the test itself is
        ' against 1000 bytes.
        If HasFatalError And (dib > 1000) Then
            Dim Messa11() As String = {StringTable.bst(-1928329632), aal, StringTable.bst(-1928095109), Str(dor8 / 1000000), StringTable.bst(-1928329647), Messages(674)}
            MsgBox(String.Concat(Messa11))
            Return False
        End If

        'main file larger than the limit
        If dib > linimi Then
            ' Example: 30,000,001 bytes fails here, and the message shows Str(30) as " 30".
            Dim Messa17() As String
            Messa17 = {aal, StringTable.bst(-1928095109), Str(linimi / 1000000), StringTable.bst(-1928329647), Messages(674)}
            MsgBox(String.Concat(Messa17))
            Return False
        End If

        ' Reached only when neither limit was exceeded.
        Return True

    End Function

    ''' <summary>
    ''' Applies the same 93,500,000-byte limit as EnsureFileWithinLimit to a size the caller already
    ''' has, so no file is opened. The argument is only read, even though it is passed ByRef.
    ''' </summary>
    Function EnsureSizeWithinLimit(ByRef ear77 As Long) As Boolean

        Dim aal As String
        Select Case LanguageIndex
            Case 1
                aal = StringTable.bst(-1928329525)
            Case 2
                aal = StringTable.bst(-1928329496)
            Case 3
                aal = StringTable.bst(-1928329580)
            Case 4
                aal = StringTable.bst(-1928329547)
            Case Else
                aal = StringTable.bst(-1928329525)
        End Select

        ' The limit is strict: a size equal to 93,500,000 passes, and any larger size shows the
        ' limit message and returns False.
        If (ear77 > 93500000) Then
            Dim Messa18() As String
            Messa18 = {aal, StringTable.bst(-1928095109), Str(93.5), StringTable.bst(-1928329647), Messages(674)}
            MsgBox(String.Concat(Messa18))
            Return False
        End If
        Return True

    End Function

End Module
