' Computes a chi-square score for each word in ROWCATEGORIES and writes a text report of grouped
' WORDS rows in which the words from SINGLES are marked; it also handles deleting a word and the
' analyze button. ComputeChiSquare builds a 2x2 contingency table per word against a record total,
' then replaces the whole table with the scored rows. OnAnalyzeClick picks ExportReport or
' ExportData from the filter combo. ExportReport rebuilds the working tables through a fixed
' sequence of commands, asks for a file, appends the report to it and opens it. Command and report
' text other than the literal SQL comes from Messages through the index helpers at the end, and
' the methods share form state through CurrentCommand, ScalarResult, LanguageCodes, IsBusy and
' _currentText.
Option Explicit On
Imports System.IO

Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

#Region "CHI QUADRO"

    'CALCOLA IL CHI QUADRO
    Private Sub ComputeChiSquare(ByRef pulSA() As Double)
        ' pulSA is indexed by row position in ROWCATEGORIES, so it needs at least as many elements
        ' as that table has rows; a row that gets CHI2 = 0 leaves its pulSA slot untouched.
        Dim SSS As Single, TTT As Single, uuu As Single
        Dim vvv As Single, XXX As Single, YYY As Single, ZZZ As Single
        Dim CcC As Single, AaA As Single, BbB As Single
        Dim ChiA As Single, ChiB As Single, ChiC As Single, ChiD As Single
        ' The record-count query is built only when LanguageCodes(1) is "TRUE"; otherwise
        ' QueryScalar gets an empty command, and the total is whatever it leaves in ScalarResult
        ' after the reset to 0.
        If LanguageCodes(1) = "TRUE" Then
            CurrentCommand = "SELECTEDROWSONLY" & LanguageCodes(2) & _dfp(319) & LanguageCodes(3) & _dpp
        Else
            CurrentCommand = String.Empty
        End If
        'DETERMINA IL NUMERO DI RECORD
        ScalarResult = 0 : QueryScalar(CurrentCommand, ScalarResult)
        ' Tot_Rec is the grand total N of each contingency table; when it is 0, every row takes
        ' the CHI2 = 0 branch.
        Dim Tot_Rec As Integer = ScalarResult
        CurrentCommand = "SELECT WORD,F1Gr,F2Gr,F3Gr,F4Gr,CHI2 FROM ROWCATEGORIES ORDER BY WORD ASC"
        Dim tblW As DataTable = QueryTable(CurrentCommand)
        Dim N_Rec As Integer = tblW.Rows.Count
        Try
            For II = 0 To tblW.Rows.Count - 1
                ' The cell counts come from one row, for example Tot_Rec 100, F1Gr 10, F2Gr 30,
                ' F3Gr 25, giving CcC 10, AaA 20, BbB 15 and XXX 55.
                CcC = CType(tblW.Rows(II)(1), Single) 'FREQUENZA 1Gr
                AaA = CType(tblW.Rows(II)(2) - CcC, Single)  'FREQUENZA 2Gr
                BbB = CType(tblW.Rows(II)(3) - CcC, Single)  'FREQUENZA 3Gr
                XXX = Tot_Rec - (CcC + AaA + BbB)  'FREQUENZA 4Gr
                ' A zero remainder or a zero total skips the arithmetic and stores 0, so neither
                ' case reaches the divisions below.
                If (XXX <> 0.0) And (Tot_Rec <> 0) Then
                    'CONTINGENCY TABLE
                    '      A  !  B
                    '    -----+----
                    '      C  !  D
                    SSS = CcC + AaA : TTT = BbB + XXX
                    ' SSS and TTT are the two row totals and uuu and vvv the two column totals; in
                    ' the example they are 30, 70, 25 and 75.
                    uuu = CcC + BbB : vvv = AaA + XXX
                    ' Each expected count is row total times column total over N: 30*25/100 = 7.5
                    ' here.
                    ZZZ = (SSS * uuu) / Tot_Rec
                    YYY = (SSS * vvv) / Tot_Rec
                    ' uuu and vvv are overwritten with their own expected counts, so ZZZ and YYY
                    ' must be computed first, while both still hold column totals; the example
                    ' gives YYY 22.5, uuu 17.5 and vvv 52.5.
                    uuu = (TTT * uuu) / Tot_Rec
                    vvv = (TTT * vvv) / Tot_Rec
                    'CALCOLA IL CHI QUADRO 
                    ChiA = (CcC - ZZZ) ^ 2 / ZZZ  'A
                    ' With the example numbers the four terms are 0.833, 0.278, 0.357 and 0.119.
                    ChiB = (AaA - YYY) ^ 2 / YYY  'B
                    ChiC = (BbB - uuu) ^ 2 / uuu  'C
                    ChiD = (XXX - vvv) ^ 2 / vvv 'D
                    ' Their sum, about 1.587 in the example, is kept both in the caller's array
                    ' and in the row.
                    pulSA(II) = ChiA + ChiB + ChiC + ChiD
                    ' Writing into the row is what makes the score persist, because the table is
                    ' saved from tblW below.
                    tblW.Rows(II)("CHI2") = pulSA(II)
                Else
                    tblW.Rows(II)("CHI2") = 0
                End If
            Next
        Catch ex As Exception
            ' After an error the save still runs, so rows before the failing one carry new scores
            ' and the rest keep the values that were read.
            MessageBox.Show(ex.Message)
        End Try
        'SALVA
        CurrentCommand = "DELETE * FROM ROWCATEGORIES"
        ' The table is replaced as a whole: every row is deleted, then all of tblW is reinserted.
        ExecuteCommand(CurrentCommand)
        ' The six parameters follow the column order of the SELECT above, which is also the column
        ' order of tblW.
        Dim FC As String = "INSERT INTO ROWCATEGORIES (WORD,F1Gr,F2Gr,F3Gr,F4Gr,CHI2)VALUES(?,?,?,?,?,?)"
        SaveTable(tblW, FC)
    End Sub
#End Region

    Private Sub OnDeleteClick(sender As Object, e As EventArgs) Handles DeleteButton.Click

        ' The word equal to LanguageCodes(9), compared without regard to case, cannot be deleted.
        If UCase(LanguageCodes(9)) = UCase(WordComboBox.Text) Then
            MsgBox(Messages(810) & UCase(LanguageCodes(9)) & Messages(811) & Messages(360), MsgBoxStyle.Information, _dfm(31))
            Exit Sub
        End If

        Dim NomeForma As String

        ' Style 36 is Yes/No buttons (4) plus the question icon (32).
        _dialogResult = MsgBox(HeaderLabel.Text & _dfp(212) & Messages(1356) & "" & UCase(WordComboBox.Text) & Messages(42), 36, Nothing)
        If _dialogResult <> vbYes Then Exit Sub Else NomeForma = WordComboBox.Text
        'ELIMINA
        CurrentCommand = "DELETE * FROM ROWCATEGORIES WHERE WORD = '" & Replace(NomeForma, "'", "''") & _dpp
        ExecuteCommand(CurrentCommand)
        ' The combo entry is removed so the list matches the table.
        WordComboBox.Items.RemoveAt(WordComboBox.SelectedIndex)
    End Sub

    Private Sub OnAnalyzeClick(sender As Object, e As EventArgs) Handles PrintButton.Click
        ' A report text longer than 5000 characters blocks the action, and the message shows the
        ' actual length.
        If Len(ResultTextBox.Text) > 5000 Then
            MsgBox(Messages(1526) & " " & Str(Len(ResultTextBox.Text)) & Messages(1153), MsgBoxStyle.OkOnly, Nothing)
            Exit Sub
        End If

        Me.TopMost = False
        ' Clearing LanguageCodes(1) turns off the "TRUE" branches both in ExportReport and in
        ' ComputeChiSquare.
        If SortComboBox.Text = Messages(975) Then LanguageCodes(1) = String.Empty
        StatusLabel.Text = Messages(1010)
        ExportButton.Enabled = True
        Cursor.Current = Cursors.WaitCursor
        ' The filter text is compared with the upper-cased Messages(1380) entry, so the combo must
        ' hold that entry in upper case for the report path to run.
        If FilterComboBox.Text = UCase(Messages(1380)) Then
            DeleteButton.Enabled = True
            ResultTextBox.Visible = True
            ResultTextBox.Text = String.Empty
            ExportReport()
        Else
            DeleteButton.Enabled = True
            ExportData()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ExportReport()
        Dim NameFields As Integer = 0
        Dim NomeFile As String
        ' NameFields = 1 makes each row heading start with the grouped value itself.
        If TableExists(_dfp(853)) Then NameFields = 1
        Dim _CH2 As Short = 0
        ' N_Col stays 0 unless this table exists, so a missing table and an empty WORDS table both
        ' take the first message.
        If TableExists(_dfm(611)) Then _CH2 = 1
        Dim N_Col As Integer
        If _CH2 = 1 Then
            CurrentCommand = "SELECT COUNT(WORD_ORIG) AS EE FROM WORDS"
            ScalarResult = 0 : QueryCount(CurrentCommand, ScalarResult)
            N_Col = ScalarResult
        End If
        If N_Col < 1 Or _CH2 = 0 Then
            MsgBox(Messages(622) & _dfp(212) & Messages(684), MsgBoxStyle.OkOnly, Nothing)
            DeleteButton.Enabled = False
            Exit Sub
        End If
        ' Exactly one WORDS row gets a different message; both early exits disable Delete.
        If N_Col < 2 Then
            MsgBox(Messages(812) & _dfp(212) & Messages(353), MsgBoxStyle.OkOnly, Nothing)
            DeleteButton.Enabled = False
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        ToolsPanel.Visible = False
        ClearTable(_dfs(320))
        ClearTable(_dfz(715))
        ClearTable(_dfz(851))
        ClearTable(_dfz(852))
        ' The working tables are rebuilt by a fixed series of commands, chosen by
        ' LanguageCodes(1), IsBusy and Phase; the order of execution matters because later
        ' commands run after earlier ones in this sequence.
        If LanguageCodes(1) = "TRUE" Then
            If IsBusy = False Then
                CurrentCommand = _dfs(9) & LanguageCodes(2) & _dfp(319) & LanguageCodes(3) & _dfs(35) : ExecuteCommand(CurrentCommand)
            Else
                CurrentCommand = _dfs(8) & LanguageCodes(2) & _dfp(319) & LanguageCodes(3) & _dfs(35) : ExecuteCommand(CurrentCommand)
            End If
            If Phase = 1 Then
                CurrentCommand = _dfz(31) : ExecuteCommand(CurrentCommand)
            Else
                CurrentCommand = _dfz(8) : ExecuteCommand(CurrentCommand)
            End If
            CurrentCommand = _dfs(12) : ExecuteCommand(CurrentCommand)
        Else
            If IsBusy = False Then
                CurrentCommand = _dfz(6) : ExecuteCommand(CurrentCommand)
            Else
                CurrentCommand = _dfs(43) : ExecuteCommand(CurrentCommand)
            End If
            ClearTable(_dfs(320))
            ClearTable(_dfz(851))
            CurrentCommand = _dfz(700) : ExecuteCommand(CurrentCommand)
            CurrentCommand = _dfs(12) : ExecuteCommand(CurrentCommand)
        End If
        ClearTable(_dfz(850))
        ClearTable(_dfp(283))
        CurrentCommand = _dfp(277) : ExecuteCommand(CurrentCommand)
        CurrentCommand = _dfp(72) : ExecuteCommand(CurrentCommand)
        CurrentCommand = _dfp(75) : ExecuteCommand(CurrentCommand)
        CurrentCommand = _dfg(38) : ExecuteCommand(CurrentCommand)
        ' WORDS is counted again after the rebuild, and the count is appended to the command from
        ' _dii(34).
        CurrentCommand = "SELECT COUNT(WORD_ORIG) AS EE FROM WORDS"
        ScalarResult = 0 : QueryCount(CurrentCommand, ScalarResult)
        N_Col = ScalarResult      'numero record
        CurrentCommand = _dii(34) & N_Col & ""
        ExecuteCommand(CurrentCommand)
        ' OutputMode 1 and any value outside 1 to 3 run the same command.
        Select Case OutputMode
            Case 1 : CurrentCommand = _dir(2)
            Case 2 : CurrentCommand = _dfp(851)
            Case 3 : CurrentCommand = _dfs(202)
            Case Else : CurrentCommand = _dir(2)
        End Select
        ExecuteCommand(CurrentCommand)
        Dim N_Var As Integer = 0
        ' The report is written only when more than one ROWCATEGORIES row has F2Gr above 1;
        ' otherwise Messages(730) is shown.
        CurrentCommand = "SELECT COUNT(F2Gr) AS EE FROM ROWCATEGORIES WHERE F2Gr > 1"
        ScalarResult = 0 : QueryScalar(CurrentCommand, ScalarResult)
        N_Var = ScalarResult
        If N_Var > 1 Then
            If LanguageCodes(1) = "TRUE" Then
                Dim Rstr As String = LicenseKey
                ' The default file name is LicenseKey without its last four characters,
                ' upper-cased; Strings.Left throws ArgumentException when the key is shorter than
                ' four characters.
                NomeFile = UCase(Strings.Left(Rstr, Len(Rstr) - 4))
                NomeFile = NomeFile & _dfs(320) & LanguageCodes(3)
            Else
                Dim Rstr As String = LicenseKey
                NomeFile = UCase(Strings.Left(Rstr, Len(Rstr) - 4))
            End If
            Dim Cfr As String = NomeFile & _dfs(320) & UCase(LanguageCodes(9)) & _dc1

            Dim _FileN As String = Cfr

            Dim oc As New SaveFileDialog With {.FileName = _FileN, .Filter = _dph(850), .Title = _dph(110)}

            ' Cancelling or an empty name restores the panel, cursor and text box and writes
            ' nothing.
            If oc.ShowDialog <> Windows.Forms.DialogResult.OK Or oc.FileName = String.Empty Then
                ToolsPanel.Visible = True
                Cursor.Current = Cursors.Default
                ResultTextBox.Enabled = True
                Exit Sub
            End If
            Cursor.Current = Cursors.WaitCursor
            Dim ReportFile As String = oc.FileName
            PrepareFile(ReportFile)
            ' The writer opens in append mode, so the report is added after whatever the file
            ' holds once PrepareFile has run.
            Using _rtw As New StreamWriter(oc.FileName, True)
                _rtw.WriteLine("")
                _rtw.WriteLine(_dc1)
                _rtw.WriteLine("") : _rtw.WriteLine("") : _rtw.WriteLine(_dpr(802) & Today & _dfp(838) & TimeOfDay)
                _rtw.WriteLine(_dfu(938))
                If IsBusy = False Then
                    _rtw.WriteLine(_dfu(938))
                    _rtw.WriteLine(_dpr(805) & UCase(LanguageCodes(9)) & _dpr(804)) : _rtw.WriteLine(_dfu(938))
                End If
                _rtw.WriteLine(_dfu(938))
                If IsBusy = True Then
                    ' _currentText goes into the busy-mode header and is cleared at the next step,
                    ' after the word list.
                    _rtw.WriteLine(_dpr(806)) : _rtw.WriteLine(_dph(623) & _currentText & _dfz(51))
                End If
                Dim add_c As String
                ' add_c starts with _dpp, and each ROWCATEGORIES word, highest F1Gr first, is
                ' appended between two separators.
                add_c = Nothing : add_c = _dpp
                CurrentCommand = "SELECT * FROM ROWCATEGORIES ORDER BY F1Gr DESC"
                Dim tblC As DataTable = QueryTable(CurrentCommand)
                For i = 0 To tblC.Rows.Count - 1
                    add_c = add_c + _dph(623) + tblC.Rows(i)(0) + _dpp + _dmd(199)
                Next
                _rtw.WriteLine(add_c) : _rtw.WriteLine(_dpr(807)) : _currentText = String.Empty
                _rtw.WriteLine(_dfu(938)) : _rtw.WriteLine(_dfu(938))
                _rtw.WriteLine(_dpr(84))
                _rtw.WriteLine(_dfu(938)) : _rtw.WriteLine(_dfu(938))
                If LanguageCodes(9) = String.Empty Then
                    ' With no selected word, WORDS rows are grouped by ROW_ORIG with the SINGLES
                    ' frequencies summed; otherwise the query fetches the WORDS rows for that
                    ' word.
                    CurrentCommand = "SELECT ROW_ORIG,SUM(SINGLES.F1Gr) AS F1Gr, SUM(SINGLES.F2Gr) AS F2Gr, SUM(SINGLES.F3Gr) AS F3Gr,SUM(SINGLES.F4Gr) AS F4Gr, SUM(SINGLES.CHI2) AS CHI2 FROM  WORDS INNER JOIN SINGLES ON WORDS.ROW_IND = SINGLES.ROW_IND GROUP BY WORDS.ROW_ORIG ORDER BY WORDS.ROW_ORIG ASC"
                Else
                    ClearTable("")
                    CurrentCommand = "" : ExecuteCommand(CurrentCommand)
                    CurrentCommand = "SELECT * FROM WORDS WHERE ROW_ORIG = '" & Replace(LanguageCodes(9), "'", "''") & _dpp
                End If
                Dim tblW As DataTable = QueryTable(CurrentCommand)
                Dim Num_R As Integer = tblW.Rows.Count
                ' At most the first 100 rows are reported.
                If Num_R > 100 Then Num_R = 100
                Dim SearchColW As Object, SCW As String
                Dim K As Integer, HH As String, CurrentWord As Object, HC As String
                ResultTextBox.Text = String.Empty
                For I = 0 To Num_R - 1
                    SearchColW = tblW.Rows(I)(0)
                    ' The grouped rows carry ROW_ORIG, quoted here; ROW_IND is inserted unquoted, so it
                    ' must be numeric.
                    If LanguageCodes(9) = String.Empty Then
                        CurrentCommand = "SELECT * FROM WORDS WHERE ROW_ORIG = '" & Replace(CStr(SearchColW), "'", "''") & _dpp
                    Else
                        CurrentCommand = "SELECT * FROM WORDS WHERE ROW_IND = " & SearchColW & ""
                    End If
                    Dim tblR As DataTable = QueryTable(CurrentCommand)
                    Dim NC As Integer = tblR.Rows.Count
                    If NameFields = 1 Then
                        SCW = "; " & Trim(SearchColW)
                    Else
                        SCW = String.Empty
                    End If
                    For _columnIndex = 0 To NC - 1
                        ' SCW collects the named column of each matching WORDS row, each value
                        ' preceded by _dph(623).
                        SCW = SCW & (_dph(623) + tblR.Rows(_columnIndex)(_dfs(160)))
                    Next
                    Dim F1 As Object = tblW.Rows(I)(1)
                    ' Column 3 is the text to be marked, and column 2 is the value formatted in
                    ' the row line.
                    Dim HH4 As String = tblW.Rows(I)(3)

                    _rtw.WriteLine(_dg2 & SCW & _dg5)
                    _rtw.WriteLine(_dfu(938))
                    _rtw.WriteLine(_dpr(85) & Replace(Format(tblW.Rows(I)(2), _dty(75)), _dpr(20), _dpr(18), 1) & _dfs(35))
                    Dim boldFont As New Font(_dph(298), 9, FontStyle.Regular)
                    ' A font object is created for each row; it is disposed when it equals the
                    ' current font and otherwise becomes the text box font.
                    If ResultTextBox.Font.Equals(boldFont) Then boldFont.Dispose() Else ResultTextBox.Font = boldFont
                    ResultTextBox.Text = ResultTextBox.Text & _dfs(79) & SCW & _dph(281)
                    ResultTextBox.Text = ResultTextBox.Text & _dpr(85) & Replace(Format(tblW.Rows(I)(2), _dty(75)), _dpr(20), _dpr(18), 1) & _dpr(58)
                    ' The text box receives HH4 before marking, so it shows the plain text while
                    ' the file gets the marked version.
                    ResultTextBox.Text = ResultTextBox.Text & HH4 & _dph(281)
                    _rtw.WriteLine(_dfu(938)) : _rtw.WriteLine(_dfu(938))  'crea una nuova riga
                    Dim TblS As DataTable
                    ' SINGLES is read highest F1Gr first, so more frequent words are marked before
                    ' less frequent ones.
                    CurrentCommand = "SELECT * FROM SINGLES ORDER BY F1Gr DESC"
                    TblS = QueryTable(CurrentCommand)
                    Dim N_S As Integer = TblS.Rows.Count
                    For _rowIndex = 0 To N_S - 1 Step 1
                        K = 0
                        Do
                            K = K + 1
                            ' Both the text and the word are upper-cased and wrapped in the
                            ' _dfp(95) delimiter, so a match is case-insensitive and covers whole
                            ' tokens only.
                            HH = _dfp(95) & UCase(HH4) & _dfp(95)
                            CurrentWord = UCase(TblS.Rows(_rowIndex)(1))
                            HC = _dfp(95) & CurrentWord & _dfp(95)
                            ' When the delimiter is one character, the match position K in HH is
                            ' the position of the word in HH4; with a space delimiter, "RED" in "a
                            ' red car" gives HH " A RED CAR " and K = 3.
                            K = InStr(K, HH, HC)
                            If K > 0 Then
                                ' The opening marker is _dph(33) for the selected word and
                                ' _dpr(80) for any other word; _dph(623) closes both.
                                If UCase(TblS.Rows(_rowIndex)(0)) = UCase(LanguageCodes(9)) Then
                                    ' In the example this gives "a " & marker & "red" & closer & "
                                    ' car"; HH is rebuilt from the new HH4 on the next pass, and K
                                    ' + 1 restarts the search past this match.
                                    HH4 = Strings.Left(HH4, K - 1) & _dph(33) & Mid(HH4, K, Len(TblS.Rows(_rowIndex)(1))) & _dph(623) & Mid(HH4, K + Len(TblS.Rows(_rowIndex)(1)))
                                Else
                                    HH4 = Strings.Left(HH4, K - 1) & _dpr(80) & Mid(HH4, K, Len(TblS.Rows(_rowIndex)(1))) & _dph(623) & Mid(HH4, K + Len(TblS.Rows(_rowIndex)(1)))
                                End If
                            End If
                        Loop Until K = 0
                    Next
                    DataTools.TextManipulation(HH4)
                    _rtw.WriteLine(_dpr(86)) : _rtw.WriteLine(HH4) : _rtw.WriteLine(_dph(623))
                    _rtw.WriteLine(_dfu(938)) : _rtw.WriteLine(_dfu(938))  'crea una nuova riga
                Next I
                _rtw.WriteLine(_dc4)
            End Using
            ' The file is opened with the shell's default handler only after the Using block has
            ' closed and flushed it.
            System.Diagnostics.Process.Start(oc.FileName)
            Cursor.Current = Cursors.Default
            ' The working tables filled for the report are emptied again once it is written.
            ClearTable(_dfz(852))
            ClearTable(_dfz(850))
            ClearTable(_dfz(851))
            ClearTable(_dfs(320))
            ClearTable(_dfz(715))
        Else
            ToolsPanel.Visible = True
            Cursor.Current = Cursors.Default
            MsgBox(Messages(730), MsgBoxStyle.OkOnly, Nothing)
        End If
        ' These resets run on both branches, including the one without a report.
        ToolsPanel.Visible = True
        Cursor.Current = Cursors.Default
        Cursor.Current = Cursors.Default
        ResultTextBox.Enabled = True
    End Sub

#Region "TEXT HELPERS"
    ' The texts of the report above come from the Messages table (filled by UpdateLanguage with one
    ' token per index; nothing is decoded here). Each helper taking a number reads the entry at
    ' that number.
    Private Function _dfp(ByVal index As Integer) As String
        Return Messages(index)
    End Function
    Private Function _dfs(ByVal index As Integer) As String
        Return Messages(index)
    End Function
    Private Function _dpr(ByVal index As Integer) As String
        Return Messages(index)
    End Function
    Private Function _dfz(ByVal index As Integer) As String
        Return Messages(index)
    End Function
    Private Function _dfu(ByVal index As Integer) As String
        Return Messages(index)
    End Function
    Private Function _dph(ByVal index As Integer) As String
        Return Messages(index)
    End Function
    Private Function _dfm(ByVal index As Integer) As String
        Return Messages(index)
    End Function
    Private Function _dty(ByVal index As Integer) As String
        Return Messages(index)
    End Function
    Private Function _dir(ByVal index As Integer) As String
        Return Messages(index)
    End Function
    Private Function _dfg(ByVal index As Integer) As String
        Return Messages(index)
    End Function
    Private Function _dii(ByVal index As Integer) As String
        Return Messages(index)
    End Function
    Private Function _dmd(ByVal index As Integer) As String
        Return Messages(index)
    End Function
    ' The helpers without a number read the entry at the digit in their name; _dpp, which has
    ' none, reads entry 3, the one of 1 to 5 the other four leave free, so the five stay distinct.
    Private ReadOnly Property _dc1 As String
        Get
            ' The five properties read Messages at each access, so a change to Messages is seen at
            ' the next use.
            Return Messages(1)
        End Get
    End Property
    Private ReadOnly Property _dg2 As String
        Get
            Return Messages(2)
        End Get
    End Property
    Private ReadOnly Property _dpp As String
        Get
            Return Messages(3)
        End Get
    End Property
    Private ReadOnly Property _dc4 As String
        Get
            Return Messages(4)
        End Get
    End Property
    Private ReadOnly Property _dg5 As String
        Get
            Return Messages(5)
        End Get
    End Property
#End Region

End Class
