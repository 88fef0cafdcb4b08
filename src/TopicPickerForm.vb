' Asks how many response words per topic to chart, from 3 up to a limit, and reports the choice
' through shared state: confirming stores the count in DataTools.TopicCount and sets ImportCode to
' 2, cancelling sets ImportCode to 3.
Partial Friend NotInheritable Class TopicPickerForm

#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()
        InitializeComponent()
    End Sub

    'Annulla = cancel
    Private Sub TopicPickerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = UCase("Verbal Data: Occurrences / Relative Collocation")
        Mess2.Text = "BETA - NUMERO DI PAROLE RISPOSTA PER GRAFICO   =   " & Str(vmro) & ""
        Label4.Text = UCase("Select number of response words / topic:")
        NotaBeta.Text = UCase("Cancel")
        ' Below 500 the upper limit becomes 10; otherwise vmrio keeps its existing value.
        If vmro < 500 Then vmrio = 10
        numTopic.Maximum = vmrio
        numTopic.Minimum = 3
        numTopic.Increment = 1
        ' The default of 6 fits the range only while the limit is at least 6.
        numTopic.Value = 6
        If IsDemoMode Then ApplyTheme(Me, DataTools.ThemeBackColor, DataTools.ThemeForeColor)
    End Sub

    Private Sub Annulla_Click_(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ImportCode = 3
        Me.Close() : Me.Dispose()
    End Sub

    Private Sub TastoAbilita_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TastoAbilita.Click
        ' The control's Decimal value stays whole because the step is 1.
        DataTools.TopicCount = Convert.ToInt32(numTopic.Value)
        ImportCode = 2 : Me.Close() : Me.Dispose()
    End Sub

#End Region

End Class
