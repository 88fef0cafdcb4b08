' The shared wait, progress and choice window. Callers set the caption, the texts and which slots
' are visible, then either Show it with Refresh before long work (wait layout) or ShowDialog it
' and read the answer from DataTools.ErrorCode / DataTools.ImportCode (choice layout).
'
' Slots: three text lines, four options, an OK control and a busy indicator. A click on an option
' answers with its rank among the options shown: the first shown gives 1, the second 2, the third
' 3 and the fourth 4. Callers put their cancel option third, so cancel answers 3. The OK control
' accepts the first choice (1). Escape on the dialog cancels (3). The same window also carries the
' four corpus counters the database setup fills (TokensLabel, FormsLabel, TotalLabel,
' ThresholdLabel).
Partial Friend Class ProgressForm

    ' True once an answer has been given while the window is shown as a dialog.
    Private _answered As Boolean

    Private Sub OnChoiceClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Choice1.Click, Choice2.Click, Choice3.Click, Choice4.Click
        ' In the wait layout the window is modeless and a click answers nothing.
        If Not Me.Modal Then Exit Sub
        Dim rank As Integer = 0
        For Each choice As Button In New Button() {Choice1, Choice2, Choice3, Choice4}
            If choice.Visible Then rank = rank + 1
            If choice Is sender Then Exit For
        Next
        Answer(rank)
    End Sub

    Private Sub OnOkClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkChoice.Click
        If Not Me.Modal Then Exit Sub
        Answer(1)
    End Sub

    Private Sub OnFormKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape And Me.Modal Then Answer(3)
    End Sub

    ' Both codes are set: some callers read ErrorCode, others ImportCode.
    Private Sub Answer(ByVal code As Integer)
        DataTools.ErrorCode = code
        DataTools.ImportCode = CShort(code)
        _answered = True
        Me.Close()
    End Sub

    Private Sub OnFormVisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then _answered = False
    End Sub

    ' The shared instance is only hidden when a dialog closes, so the options and the OK control
    ' are hidden again for the next caller, which shows the ones it needs.
    Private Sub OnFormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If _answered Then
            Choice1.Visible = False
            Choice2.Visible = False
            Choice3.Visible = False
            Choice4.Visible = False
            OkChoice.Visible = False
        End If
    End Sub

    ' The names under which the call sites reach the slots. Each call site names the slots in its
    ' own way; each name stands for the slot it fills at its call sites, matched by its place in the
    ' site's block and the message ids the site sets there.

    ' First text line.
    Public ReadOnly Property Analysis_Item As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property Caption1 As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property DetailLabel1 As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property FTPB_OK As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property GetFirstLabel As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property GetMessageLabel As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property HeaderItem As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property Label1 As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property Label9 As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property Label_Important_Answer As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property MessageLabel As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property MloadAssList As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property progress_window_1 As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property SubtitleLabel As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property
    Public ReadOnly Property SummaryLabel As System.Windows.Forms.Label
        Get
            Return TextLine1
        End Get
    End Property

    ' Second text line.
    Public ReadOnly Property Caption2 As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property
    Public ReadOnly Property Category As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property
    Public ReadOnly Property FTPB_NO As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property
    Public ReadOnly Property GetSecondLabel As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property
    Public ReadOnly Property HeaderLabel As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property
    Public ReadOnly Property Label2 As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property
    Public ReadOnly Property Label_Important_Spec As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property
    Public ReadOnly Property lblQueryVar As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property
    Public ReadOnly Property MloadThesaurus As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property
    Public ReadOnly Property progress_window_N As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property
    Public ReadOnly Property Section1 As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property
    Public ReadOnly Property TitleLabel As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property

    ' Third text line.
    Public ReadOnly Property Analysis_SubItem As System.Windows.Forms.Label
        Get
            Return TextLine3
        End Get
    End Property
    Public ReadOnly Property Caption3 As System.Windows.Forms.Label
        Get
            Return TextLine3
        End Get
    End Property
    Public ReadOnly Property Control1 As System.Windows.Forms.Label
        Get
            Return TextLine3
        End Get
    End Property
    Public ReadOnly Property FTPB_f1 As System.Windows.Forms.Label
        Get
            Return TextLine3
        End Get
    End Property
    Public ReadOnly Property GetThirdLabel As System.Windows.Forms.Label
        Get
            Return TextLine3
        End Get
    End Property
    Public Shadows ReadOnly Property HelpButton As System.Windows.Forms.Label
        Get
            Return TextLine3
        End Get
    End Property
    Public ReadOnly Property Label10 As System.Windows.Forms.Label
        Get
            Return TextLine3
        End Get
    End Property
    Public ReadOnly Property Label3 As System.Windows.Forms.Label
        Get
            Return TextLine3
        End Get
    End Property
    Public ReadOnly Property MloadKeyword As System.Windows.Forms.Label
        Get
            Return TextLine3
        End Get
    End Property
    Public ReadOnly Property perc_switch As System.Windows.Forms.Label
        Get
            Return TextLine3
        End Get
    End Property
    Public ReadOnly Property StatusLabel As System.Windows.Forms.Label
        Get
            Return TextLine3
        End Get
    End Property
    Public ReadOnly Property textAnswerCloseAll As System.Windows.Forms.Label
        Get
            Return TextLine3
        End Get
    End Property

    ' First option.
    Public ReadOnly Property AbortButton As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property Button2 As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property Caption4 As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property Categories_01 As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property CL_RESPONSES As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property Control2 As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property FTPB_f2 As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property GetCancelButton As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property GetDetailsButton As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property GetFirstButton As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property MloadStopList As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property OptionButton1 As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property percent_progress As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property Section2 As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property textAnswerClose As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property

    ' Second option.
    Public ReadOnly Property Caption5 As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property
    Public ReadOnly Property Categories_Year As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property
    Public ReadOnly Property CL_VARIABLE As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property
    Public ReadOnly Property Control3 As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property
    Public ReadOnly Property DetailsButton As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property
    Public ReadOnly Property FTPB_f3 As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property
    Public ReadOnly Property GetSecondButton As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property
    Public ReadOnly Property MloadUserDictionary As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property
    Public ReadOnly Property OptionButton2 As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property
    Public ReadOnly Property Section3 As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property
    Public ReadOnly Property StopButton As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property
    Public ReadOnly Property TextAnswerEdit As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property
    Public ReadOnly Property work_progress As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property

    ' Third option.
    Public ReadOnly Property CancelOption As System.Windows.Forms.Button
        Get
            Return Choice3
        End Get
    End Property
    Public ReadOnly Property Caption6 As System.Windows.Forms.Button
        Get
            Return Choice3
        End Get
    End Property
    Public ReadOnly Property Categories_Ling As System.Windows.Forms.Button
        Get
            Return Choice3
        End Get
    End Property
    Public ReadOnly Property CL_COLUMN As System.Windows.Forms.Button
        Get
            Return Choice3
        End Get
    End Property
    Public ReadOnly Property Control4 As System.Windows.Forms.Button
        Get
            Return Choice3
        End Get
    End Property
    Public ReadOnly Property FTPB_f4 As System.Windows.Forms.Button
        Get
            Return Choice3
        End Get
    End Property
    Public ReadOnly Property GetThirdButton As System.Windows.Forms.Button
        Get
            Return Choice3
        End Get
    End Property
    Public ReadOnly Property MloadIgnoreList As System.Windows.Forms.Button
        Get
            Return Choice3
        End Get
    End Property
    Public ReadOnly Property OptionButton3 As System.Windows.Forms.Button
        Get
            Return Choice3
        End Get
    End Property
    Public ReadOnly Property Section4 As System.Windows.Forms.Button
        Get
            Return Choice3
        End Get
    End Property
    Public ReadOnly Property textAnswerDelete As System.Windows.Forms.Button
        Get
            Return Choice3
        End Get
    End Property
    Public ReadOnly Property working_message As System.Windows.Forms.Button
        Get
            Return Choice3
        End Get
    End Property

    ' Fourth option.
    Public ReadOnly Property DigitHigh As System.Windows.Forms.Button
        Get
            Return Choice4
        End Get
    End Property
    Public ReadOnly Property FTPB_f5 As System.Windows.Forms.Button
        Get
            Return Choice4
        End Get
    End Property
    Public ReadOnly Property GetFourthButton As System.Windows.Forms.Button
        Get
            Return Choice4
        End Get
    End Property
    Public ReadOnly Property OptionButton4 As System.Windows.Forms.Button
        Get
            Return Choice4
        End Get
    End Property

    ' OK control.
    Public ReadOnly Property ActionItem As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property
    Public ReadOnly Property Caption7 As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property
    Public ReadOnly Property Categories_Context As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property
    Public ReadOnly Property CloseButton As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property
    Public ReadOnly Property ConfirmOption As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property
    Public ReadOnly Property Control5 As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property
    Public ReadOnly Property FTPB_f6 As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property
    Public ReadOnly Property GetExtraControlOne As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property
    Public ReadOnly Property GetFifthButton As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property
    Public ReadOnly Property MloadVocabulary As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property
    Public ReadOnly Property OkButton As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property
    Public ReadOnly Property textChi As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property
    Public ReadOnly Property WM_area As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property

    ' Busy indicator.
    Public ReadOnly Property AnimationBox As System.Windows.Forms.ProgressBar
        Get
            Return BusyBar
        End Get
    End Property
    Public ReadOnly Property BusyIndicator As System.Windows.Forms.ProgressBar
        Get
            Return BusyBar
        End Get
    End Property
    Public ReadOnly Property Categories_Choose As System.Windows.Forms.ProgressBar
        Get
            Return BusyBar
        End Get
    End Property
    Public ReadOnly Property Control6 As System.Windows.Forms.ProgressBar
        Get
            Return BusyBar
        End Get
    End Property
    Public ReadOnly Property GetExtraControlTwo As System.Windows.Forms.ProgressBar
        Get
            Return BusyBar
        End Get
    End Property
    Public ReadOnly Property horizontal_frequency As System.Windows.Forms.ProgressBar
        Get
            Return BusyBar
        End Get
    End Property
    Public ReadOnly Property MbarCode As System.Windows.Forms.ProgressBar
        Get
            Return BusyBar
        End Get
    End Property
    Public ReadOnly Property ProgressIndicator As System.Windows.Forms.ProgressBar
        Get
            Return BusyBar
        End Get
    End Property
    Public ReadOnly Property textAnswerAdd As System.Windows.Forms.ProgressBar
        Get
            Return BusyBar
        End Get
    End Property
    Public ReadOnly Property WaitAnimation As System.Windows.Forms.ProgressBar
        Get
            Return BusyBar
        End Get
    End Property
    Public ReadOnly Property WaitIndicator As System.Windows.Forms.ProgressBar
        Get
            Return BusyBar
        End Get
    End Property

    Public ReadOnly Property TestoTextsList As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property
    Public ReadOnly Property lNp1 As System.Windows.Forms.Button
        Get
            Return Choice1
        End Get
    End Property
    Public ReadOnly Property lNp2 As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property
    Public ReadOnly Property lNp3 As System.Windows.Forms.Button
        Get
            Return Choice3
        End Get
    End Property
    Public ReadOnly Property lNp4 As System.Windows.Forms.Button
        Get
            Return Choice4
        End Get
    End Property
    Public ReadOnly Property lNp5 As System.Windows.Forms.Button
        Get
            Return OkChoice
        End Get
    End Property
    Public ReadOnly Property PB1 As System.Windows.Forms.ProgressBar
        Get
            Return BusyBar
        End Get
    End Property

    Public ReadOnly Property GetTitleLabel As System.Windows.Forms.Label
        Get
            Return TextLine2
        End Get
    End Property
    Public ReadOnly Property GetCloseButton As System.Windows.Forms.Button
        Get
            Return Choice2
        End Get
    End Property

End Class
