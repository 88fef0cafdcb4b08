' Shows the corpus counts and lets the user edit four analysis parameters held in DataTools. Load
' copies the parameters into the spinners. The confirm button writes them back and sets ImportCode
' to 2. Cancel sets ImportCode to 3 and leaves them unchanged.
Partial Friend NotInheritable Class SettingsDialog2

    Private Sub SettingsDialog2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = UCase("Configurazione")
        ' Str puts a leading space before non-negative numbers, so 12 gives " 12".
        Mess1.Text = Chr(149) & Str(DataTools.ParamDocuments) & " Documenti"
        Mess2.Text = Chr(149) & Str(DataTools.ParamWords) & " Parole"
        Mess3.Text = Chr(149) & Str(DataTools.ParamTokens) & " Parole distinte"
        Mess4.Text = Chr(149) & Str(DataTools.ParamTopics) & " Contesti di analisi"

        NotaBeta.Text = UCase("Configurazione della ricerca di POLI SEMANTICI")
        NotaAlpha.Text = UCase("Statistiche lessicali del testo")

        'SETTAGGI
        numBeta.Maximum = 0.2
        numBeta.Minimum = 0.01
        numBeta.Increment = 0.01
        ' Value is assigned after the range is set; a stored value outside 0.01–0.2 makes
        ' NumericUpDown throw.
        numBeta.Value = DataTools.ParamBeta
        numBeta.DecimalPlaces = 2
        numAlpha.Maximum = 2
        numAlpha.Minimum = 0.01
        numAlpha.Increment = 0.01
        numAlpha.Value = DataTools.ParamAlpha
        numAlpha.DecimalPlaces = 2

        numItera.Maximum = 1000
        numItera.Minimum = 100
        numItera.Increment = 50
        numItera.Value = DataTools.ParamIterations

        numTopic.Maximum = 50
        numTopic.Minimum = 3
        numTopic.Increment = 1
        numTopic.Value = DataTools.ParamTopicsChosen

        ' The theme is applied only in demo mode.
        If IsDemoMode Then ApplyTheme(Me, ThemeBackColor, ThemeForeColor)

    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' Code 3 tells the caller the dialog was cancelled.
        ImportCode = 3
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub TastoAbilita_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TastoAbilita.Click
        DataTools.ParamBeta = numBeta.Value
        DataTools.ParamAlpha = numAlpha.Value
        ' The 100–1000 range always fits in a Short.
        DataTools.ParamIterations = CShort(numItera.Value)
        DataTools.ParamTopicsChosen = CInt(numTopic.Value)

        ' Code 2 marks the new values as accepted.
        ImportCode = 2
        Me.Close()
        Me.Dispose()
    End Sub

End Class
