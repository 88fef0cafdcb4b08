' Turns a numeric code into localized output for the user: a message box, a Yes/No question, or
' new text on a control of this form. The code picks one branch. Inside it,
' DataTools.LanguageIndex (1 to 4) picks which StringTable.bst entry gives the fixed wording. Some
' branches add text from DataTools, from text boxes or from other controls. Branches that ask a
' question store the answer in the form field _dialogResult instead of returning it, so a caller
' must read that field right after the call and before any other prompt overwrites it.
Imports System.Management
Imports Gigasoft.ProEssentials.Enums
Imports VB = Microsoft.VisualBasic
Imports PanGu
Imports SautinSoft
Imports Code7248.word_reader

Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

#Region "  guide "

    ''' <summary>
    ''' The parameter is passed ByRef but is only read, never assigned, so the caller's variable
    ''' comes back unchanged. Only codes 1 to 30 have branches. Any other code, or a LanguageIndex
    ''' outside 1 to 4, matches no Case, so nothing is shown and _dialogResult keeps its previous
    ''' value.
    ''' </summary>
    Private Sub ShowMessageForCode(ByRef e As Int16)

        ' The outer Select picks what to show and where to show it. Every inner Select varies only
        ' the StringTable.bst key by language, plus the case of the text in a few branches. To add
        ' a language, a fifth Case is needed in every branch.
        Select Case e

            Case 1
                Select Case DataTools.LanguageIndex

                    ' The middle piece, DataTools.Messages(1517), and the trailing key -1928204184
                    ' are the same for all four languages; only the leading text differs. Code 18
                    ' builds Genealogia.Text the same way with other leading keys.
                    Case 1 : Genealogia.Text = StringTable.bst(-1928204209) & DataTools.Messages(1517) & StringTable.bst(-1928204184)

                    Case 2 : Genealogia.Text = StringTable.bst(-1928204167) & DataTools.Messages(1517) & StringTable.bst(-1928204184)

                    Case 3 : Genealogia.Text = StringTable.bst(-1928204262) & DataTools.Messages(1517) & StringTable.bst(-1928204184)

                    Case 4 : Genealogia.Text = StringTable.bst(-1928203840) & DataTools.Messages(1517) & StringTable.bst(-1928204184)

                End Select

            Case 2
                Select Case DataTools.LanguageIndex

                    ' Style 36 is MsgBoxStyle.YesNo (4) plus MsgBoxStyle.Question (32), so the box
                    ' shows Yes and No buttons. The MsgBoxResult the user picks (Yes or No) is
                    ' kept in _dialogResult for the caller. No title is passed here, so MsgBox
                    ' uses its default caption.
                    Case 1 : _dialogResult = MsgBox(StringTable.bst(-1928203806), 36)

                    Case 2 : _dialogResult = MsgBox(StringTable.bst(-1928203857), 36)

                    Case 3 : _dialogResult = MsgBox(StringTable.bst(-1928203924), 36)

                    Case 4 : _dialogResult = MsgBox(StringTable.bst(-1928203980), 36)

                End Select

            Case 3
                Select Case DataTools.LanguageIndex

                    ' Right keeps Len(Ta10RM) - Len(Nt1) characters, which drops the first
                    ' Len(Nt1) characters of Ta10RM. UCase then uppercases the rest, and Left
                    ' keeps at most 18 characters. For example, with a 30-character Ta10RM and a
                    ' 10-character Nt1, Right keeps the last 20, and Left returns characters 11 to
                    ' 28 uppercased. Nt1 must not be longer than Ta10RM, because Right rejects a
                    ' negative length.
                    Case 1 : MsgBox(StringTable.bst(-1928202517) & Microsoft.VisualBasic.Left(UCase(Microsoft.VisualBasic.Right(DataTools.Ta10RM, Len(DataTools.Ta10RM) - Len(DataTools.Nt1))), 18) & StringTable.bst(-1927838482), MsgBoxStyle.OkOnly)

                    Case 2 : MsgBox(StringTable.bst(-1928202571) & Microsoft.VisualBasic.Left(UCase(Microsoft.VisualBasic.Right(DataTools.Ta10RM, Len(DataTools.Ta10RM) - Len(DataTools.Nt1))), 18) & StringTable.bst(-1927838482), MsgBoxStyle.OkOnly)

                    Case 3 : MsgBox(StringTable.bst(-1928202632) & Microsoft.VisualBasic.Left(UCase(Microsoft.VisualBasic.Right(DataTools.Ta10RM, Len(DataTools.Ta10RM) - Len(DataTools.Nt1))), 18) & StringTable.bst(-1927838482), MsgBoxStyle.OkOnly)

                    Case 4 : MsgBox(StringTable.bst(-1928202301) & Microsoft.VisualBasic.Left(UCase(Microsoft.VisualBasic.Right(DataTools.Ta10RM, Len(DataTools.Ta10RM) - Len(DataTools.Nt1))), 18) & StringTable.bst(-1927838482), MsgBoxStyle.OkOnly)

                End Select

            Case 4
                Select Case DataTools.LanguageIndex

                    ' The user's text from NewCodeTextBox is uppercased in this message only. Code 6
                    ' shows the same box as typed.
                    Case 1 : MsgBox(StringTable.bst(-1928202350) & UCase(NewCodeTextBox.Text) & StringTable.bst(-1927838482), MsgBoxStyle.OkOnly)

                    Case 2 : MsgBox(StringTable.bst(-1928202412) & UCase(NewCodeTextBox.Text) & StringTable.bst(-1927838482), MsgBoxStyle.OkOnly)

                    Case 3 : MsgBox(StringTable.bst(-1928202480) & UCase(NewCodeTextBox.Text) & StringTable.bst(-1927838482), MsgBoxStyle.OkOnly)

                    Case 4 : MsgBox(StringTable.bst(-1928203048) & UCase(NewCodeTextBox.Text) & StringTable.bst(-1927838482), MsgBoxStyle.OkOnly)

                End Select

            Case 5
                Select Case DataTools.LanguageIndex

                    Case 1 : MsgBox(StringTable.bst(-1928203100), MsgBoxStyle.OkOnly)

                    Case 2 : MsgBox(StringTable.bst(-1928203197), MsgBoxStyle.OkOnly)

                    Case 3 : MsgBox(StringTable.bst(-1928203145), MsgBoxStyle.OkOnly)

                    Case 4 : MsgBox(StringTable.bst(-1928203228), MsgBoxStyle.OkOnly)

                End Select

            Case 6
                Select Case DataTools.LanguageIndex

                    ' Like code 2, this asks a Yes/No question and stores the answer in
                    ' _dialogResult. It also passes a title key, and it inserts
                    ' NewCodeTextBox.Text exactly as typed between two fixed pieces. Codes 9 and
                    ' 11 use the same title key.
                    Case 1 : _dialogResult = MsgBox(StringTable.bst(-1928202796) & NewCodeTextBox.Text & StringTable.bst(-1927819464), 36, StringTable.bst(-1927846943))

                    Case 2 : _dialogResult = MsgBox(StringTable.bst(-1928202756) & NewCodeTextBox.Text & StringTable.bst(-1927819464), 36, StringTable.bst(-1927846943))

                    Case 3 : _dialogResult = MsgBox(StringTable.bst(-1928202861) & NewCodeTextBox.Text & StringTable.bst(-1927819464), 36, StringTable.bst(-1927846943))

                    Case 4 : _dialogResult = MsgBox(StringTable.bst(-1928202823) & NewCodeTextBox.Text & StringTable.bst(-1927819464), 36, StringTable.bst(-1927846943))

                End Select

            Case 7
                Select Case DataTools.LanguageIndex

                    Case 1 : MsgBox(StringTable.bst(-1928202906), MsgBoxStyle.OkOnly)

                    Case 2 : MsgBox(StringTable.bst(-1928202982), MsgBoxStyle.OkOnly)

                    Case 3 : MsgBox(StringTable.bst(-1928201512), MsgBoxStyle.OkOnly)

                    Case 4 : MsgBox(StringTable.bst(-1928201575), MsgBoxStyle.OkOnly)

                End Select

            Case 8
                Select Case DataTools.LanguageIndex

                    Case 1 : MsgBox(StringTable.bst(-1928201641) & RuleTextBox.Text & StringTable.bst(-1927825932), MsgBoxStyle.OkOnly)

                    Case 2 : MsgBox(StringTable.bst(-1928201709) & RuleTextBox.Text & StringTable.bst(-1927825932), MsgBoxStyle.OkOnly)

                    Case 3 : MsgBox(StringTable.bst(-1928201250) & RuleTextBox.Text & StringTable.bst(-1927825932), MsgBoxStyle.OkOnly)

                    Case 4 : MsgBox(StringTable.bst(-1928201312) & RuleTextBox.Text & StringTable.bst(-1927825932), MsgBoxStyle.OkOnly)

                End Select

            Case 9
                Select Case DataTools.LanguageIndex

                    ' This is a Yes/No question with no text taken from the form, so the wording
                    ' depends only on the language. The caller reads the user's choice from
                    ' _dialogResult.
                    Case 1 : _dialogResult = MsgBox(StringTable.bst(-1928201364), 36, StringTable.bst(-1927846943))

                    Case 2 : _dialogResult = MsgBox(StringTable.bst(-1928201463), 36, StringTable.bst(-1927846943))

                    Case 3 : _dialogResult = MsgBox(StringTable.bst(-1928201431), 36, StringTable.bst(-1927846943))

                    Case 4 : _dialogResult = MsgBox(StringTable.bst(-1928202031), 36, StringTable.bst(-1927846943))

                End Select

            Case 10
                Select Case DataTools.LanguageIndex

                    ' This is a Yes/No question with no title argument, like code 2, so the box
                    ' shows the default MsgBox caption rather than the title key used by codes 6,
                    ' 9 and 11.
                    Case 1 : _dialogResult = MsgBox(StringTable.bst(-1928201992), 36)

                    Case 2 : _dialogResult = MsgBox(StringTable.bst(-1928202072), 36)

                    Case 3 : _dialogResult = MsgBox(StringTable.bst(-1928202145), 36)

                    Case 4 : _dialogResult = MsgBox(StringTable.bst(-1928202219), 36)

                End Select

            Case 11
                Select Case DataTools.LanguageIndex

                    Case 1 : _dialogResult = MsgBox(StringTable.bst(-1928201780), 36, StringTable.bst(-1927846943))

                    Case 2 : _dialogResult = MsgBox(StringTable.bst(-1928201848), 36, StringTable.bst(-1927846943))

                    Case 3 : _dialogResult = MsgBox(StringTable.bst(-1928201918), 36, StringTable.bst(-1927846943))

                    Case 4 : _dialogResult = MsgBox(StringTable.bst(-1928201973), 36, StringTable.bst(-1927846943))

                End Select

            Case 12
                Select Case DataTools.LanguageIndex

                    ' DataTools.Messages(1210) is added after the language-specific text without
                    ' its case changed. The Yes/No answer goes to _dialogResult.
                    Case 1 : _dialogResult = MsgBox(StringTable.bst(-1928200479) & DataTools.Messages(1210), 36)

                    Case 2 : _dialogResult = MsgBox(StringTable.bst(-1928200532) & DataTools.Messages(1210), 36)

                    Case 3 : _dialogResult = MsgBox(StringTable.bst(-1928200596) & DataTools.Messages(1210), 36)

                    Case 4 : _dialogResult = MsgBox(StringTable.bst(-1928200661) & DataTools.Messages(1210), 36)

                End Select

            Case 13
                Select Case DataTools.LanguageIndex

                    Case 1 : MsgBox(StringTable.bst(-1928200205), MsgBoxStyle.OkOnly)

                    Case 2 : MsgBox(StringTable.bst(-1928200293), MsgBoxStyle.OkOnly)

                    Case 3 : MsgBox(StringTable.bst(-1928200381), MsgBoxStyle.OkOnly)

                    Case 4 : MsgBox(StringTable.bst(-1928200342), MsgBoxStyle.OkOnly)

                End Select

            Case 14
                Select Case DataTools.LanguageIndex

                    ' Codes 14 and 16 both end with DataTools.Messages(686) and differ only in
                    ' their leading keys. Each shows an OK-only box, so nothing is stored in
                    ' _dialogResult.
                    Case 1 : MsgBox(StringTable.bst(-1928200424) & DataTools.Messages(686), MsgBoxStyle.OkOnly)

                    Case 2 : MsgBox(StringTable.bst(-1928200998) & DataTools.Messages(686), MsgBoxStyle.OkOnly)

                    Case 3 : MsgBox(StringTable.bst(-1928201057) & DataTools.Messages(686), MsgBoxStyle.OkOnly)

                    Case 4 : MsgBox(StringTable.bst(-1928201115) & DataTools.Messages(686), MsgBoxStyle.OkOnly)

                End Select

            Case 15
                Select Case DataTools.LanguageIndex

                    Case 1 : MsgBox(StringTable.bst(-1928201177), MsgBoxStyle.OkOnly)

                    Case 2 : MsgBox(StringTable.bst(-1928200750), MsgBoxStyle.OkOnly)

                    Case 3 : MsgBox(StringTable.bst(-1928200821), MsgBoxStyle.OkOnly)

                    Case 4 : MsgBox(StringTable.bst(-1928200896), MsgBoxStyle.OkOnly)

                End Select

            Case 16
                Select Case DataTools.LanguageIndex

                    ' This has the same layout as code 14, with the same trailing
                    ' DataTools.Messages(686) but different leading text. It is informational
                    ' only, and no answer is stored.
                    Case 1 : MsgBox(StringTable.bst(-1928200834) & DataTools.Messages(686), MsgBoxStyle.OkOnly)

                    Case 2 : MsgBox(StringTable.bst(-1928207680) & DataTools.Messages(686), MsgBoxStyle.OkOnly)

                    Case 3 : MsgBox(StringTable.bst(-1928207736) & DataTools.Messages(686), MsgBoxStyle.OkOnly)

                    Case 4 : MsgBox(StringTable.bst(-1928207778) & DataTools.Messages(686), MsgBoxStyle.OkOnly)

                End Select

            Case 17
                Select Case DataTools.LanguageIndex

                    ' This writes to InfoLabel instead of showing a box, so it does not block and
                    ' waits for no user input. Each call replaces the label's whole text.
                    Case 1 : InfoLabel.Text = StringTable.bst(-1928207835)

                    Case 2 : InfoLabel.Text = StringTable.bst(-1928207398)

                    Case 3 : InfoLabel.Text = StringTable.bst(-1928207460)

                    Case 4 : InfoLabel.Text = StringTable.bst(-1928207534)

                End Select

            Case 18
                Select Case DataTools.LanguageIndex

                    ' This builds Genealogia.Text with the same middle and trailing pieces as code
                    ' 1. Only the leading StringTable.bst key differs, so the two codes give
                    ' different openings around the same DataTools.Messages(1517) value.
                    Case 1 : Genealogia.Text = StringTable.bst(-1928207606) & DataTools.Messages(1517) & StringTable.bst(-1928204184)

                    Case 2 : Genealogia.Text = StringTable.bst(-1928207560) & DataTools.Messages(1517) & StringTable.bst(-1928204184)

                    Case 3 : Genealogia.Text = StringTable.bst(-1928208149) & DataTools.Messages(1517) & StringTable.bst(-1928204184)

                    Case 4 : Genealogia.Text = StringTable.bst(-1928208218) & DataTools.Messages(1517) & StringTable.bst(-1928204184)

                End Select

            Case 19
                Select Case DataTools.LanguageIndex

                    ' All four language branches are identical. The first column header copies
                    ' whatever SubmitButton currently shows, so its language follows the button's
                    ' text at call time. If code 21 runs later, the header does not update until
                    ' this code runs again.
                    Case 1 : ResultsGrid.Columns(0).HeaderCell.Value = SubmitButton.Text

                    Case 2 : ResultsGrid.Columns(0).HeaderCell.Value = SubmitButton.Text

                    Case 3 : ResultsGrid.Columns(0).HeaderCell.Value = SubmitButton.Text

                    Case 4 : ResultsGrid.Columns(0).HeaderCell.Value = SubmitButton.Text

                End Select

            Case 20
                Select Case DataTools.LanguageIndex

                    ' Unlike codes 19 and 30, this sets the first column header from a
                    ' language-specific key instead of copying a button's text.
                    Case 1 : ResultsGrid.Columns(0).HeaderCell.Value = StringTable.bst(-1928208299)

                    Case 2 : ResultsGrid.Columns(0).HeaderCell.Value = StringTable.bst(-1928208275)

                    Case 3 : ResultsGrid.Columns(0).HeaderCell.Value = StringTable.bst(-1928208382)

                    Case 4 : ResultsGrid.Columns(0).HeaderCell.Value = StringTable.bst(-1928208345)

                End Select

            Case 21
                Select Case DataTools.LanguageIndex

                    ' This sets the caption of SubmitButton. Code 19 copies that caption into the
                    ' grid header, so running code 21 first makes code 19 copy the new caption.
                    Case 1 : SubmitButton.Text = StringTable.bst(-1928208325)

                    Case 2 : SubmitButton.Text = StringTable.bst(-1928207916)

                    Case 3 : SubmitButton.Text = StringTable.bst(-1928207903)

                    Case 4 : SubmitButton.Text = StringTable.bst(-1928207876)

                End Select

            Case 22
                Select Case DataTools.LanguageIndex

                    ' The looked-up text is forced to uppercase before it is assigned, so the
                    ' button shows capitals whatever case the stored string has. Codes 23, 26 and
                    ' 28 do the same.
                    Case 1 : PreviousButton.Text = UCase(StringTable.bst(-1928207988))

                    Case 2 : PreviousButton.Text = UCase(StringTable.bst(-1928207967))

                    Case 3 : PreviousButton.Text = UCase(StringTable.bst(-1928208058))

                    Case 4 : PreviousButton.Text = UCase(StringTable.bst(-1928208038))

                End Select

            Case 23
                Select Case DataTools.LanguageIndex

                    ' StatusLabel gets uppercased text and loses its previous content.
                    Case 1 : StatusLabel.Text = UCase(StringTable.bst(-1928208008))

                    Case 2 : StatusLabel.Text = UCase(StringTable.bst(-1928208111))

                    Case 3 : StatusLabel.Text = UCase(StringTable.bst(-1928208086))

                    Case 4 : StatusLabel.Text = UCase(StringTable.bst(-1928206653))

                End Select

            Case 24
                Select Case DataTools.LanguageIndex

                    ' The + operator joins strings here where other branches use &. When every
                    ' operand is a String, both give the same concatenation.
                    ' DataTools.Messages(714) is uppercased, but the fixed pieces around it keep
                    ' their stored case.
                    Case 1 : MsgBox(StringTable.bst(-1928206620) + UCase(DataTools.Messages(714)) + StringTable.bst(-1927850533), MsgBoxStyle.OkOnly)

                    Case 2 : MsgBox(StringTable.bst(-1928206784) + UCase(DataTools.Messages(714)) + StringTable.bst(-1927850533), MsgBoxStyle.OkOnly)

                    Case 3 : MsgBox(StringTable.bst(-1928206796) + UCase(DataTools.Messages(714)) + StringTable.bst(-1927850533), MsgBoxStyle.OkOnly)

                    Case 4 : MsgBox(StringTable.bst(-1928206429) + UCase(DataTools.Messages(714)) + StringTable.bst(-1927850533), MsgBoxStyle.OkOnly)

                End Select

            Case 25
                Select Case DataTools.LanguageIndex

                    ' This sets only the UploadButton caption. It does not enable, disable or
                    ' otherwise change the button.
                    Case 1 : UploadButton.Text = StringTable.bst(-1928206555)

                    Case 2 : UploadButton.Text = StringTable.bst(-1928206534)

                    Case 3 : UploadButton.Text = StringTable.bst(-1928207137)

                    Case 4 : UploadButton.Text = StringTable.bst(-1928207119)

                End Select

            Case 26
                Select Case DataTools.LanguageIndex

                    ' The CheckBox3 caption is set in uppercase. Its checked state is not touched.
                    Case 1 : CheckBox3.Text = UCase(StringTable.bst(-1928207210))

                    Case 2 : CheckBox3.Text = UCase(StringTable.bst(-1928207190))

                    Case 3 : CheckBox3.Text = UCase(StringTable.bst(-1928207288))

                    Case 4 : CheckBox3.Text = UCase(StringTable.bst(-1928207250))

                End Select

            Case 27
                Select Case DataTools.LanguageIndex

                    ' For languages 1, 2 and 4 the text is appended to Label7's current content.
                    ' Calling code 27 twice therefore adds the suffix twice, and the result
                    ' depends on what Label7 held before.
                    Case 1 : Label7.Text = Label7.Text + StringTable.bst(-1928207358)

                    Case 2 : Label7.Text = Label7.Text + StringTable.bst(-1928207327)

                    ' Language 3 replaces Label7.Text outright instead of appending, so its result
                    ' does not depend on earlier calls or on the label's prior content.
                    Case 3 : Label7.Text = StringTable.bst(-1928206911)

                    Case 4 : Label7.Text = Label7.Text + StringTable.bst(-1928206854)

                End Select

            Case 28
                Select Case DataTools.LanguageIndex

                    ' Codes 28 and 29 both set Label5. Code 28 uppercases its text and code 29
                    ' does not, so whichever runs last decides both the wording and the case that
                    ' Label5 shows.
                    Case 1 : Label5.Text = UCase(StringTable.bst(-1928206949))

                    Case 2 : Label5.Text = UCase(StringTable.bst(-1928206920))

                    Case 3 : Label5.Text = UCase(StringTable.bst(-1928207011))

                    Case 4 : Label5.Text = UCase(StringTable.bst(-1928206980))

                End Select

            Case 29
                Select Case DataTools.LanguageIndex

                    ' Label5 gets the stored text with its case unchanged, which replaces any
                    ' uppercased text that code 28 set.
                    Case 1 : Label5.Text = StringTable.bst(-1928207086)

                    Case 2 : Label5.Text = StringTable.bst(-1928207052)

                    Case 3 : Label5.Text = StringTable.bst(-1928205620)

                    Case 4 : Label5.Text = StringTable.bst(-1928205594)

                End Select

            Case 30
                Select Case DataTools.LanguageIndex

                    ' This matches code 19, but the header copies OkButton.Text instead of
                    ' SubmitButton.Text. All four language branches are identical, so the header
                    ' takes the button's current caption whatever LanguageIndex is set.
                    Case 1 : ResultsGrid.Columns(0).HeaderCell.Value = OkButton.Text

                    Case 2 : ResultsGrid.Columns(0).HeaderCell.Value = OkButton.Text

                    Case 3 : ResultsGrid.Columns(0).HeaderCell.Value = OkButton.Text

                    Case 4 : ResultsGrid.Columns(0).HeaderCell.Value = OkButton.Text

                End Select

        End Select

    End Sub

#End Region

End Class
