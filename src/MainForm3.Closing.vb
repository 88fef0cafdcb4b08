Partial Friend NotInheritable Class MainForm3
    Inherits System.Windows.Forms.Form

    Public WithEvents StopWordOptionComboBox As ComboBox
    Friend WithEvents OptionsGroupBox As GroupBox
    Public WithEvents TwitterGroupBox As GroupBox
    Public WithEvents TwitterOptionOneRadio As RadioButton
    Public WithEvents TwitterOptionTwoRadio As RadioButton
    Public WithEvents TwitterLabelOne As Label
    Public WithEvents TwitterLabelTwo As Label
    Public WithEvents AutomaticGroupBox As GroupBox
    Public WithEvents ChiLabel As Label
    Public WithEvents CriterionLabel As Label
    Friend WithEvents FactorUpDown As NumericUpDown
    Public WithEvents Limit500Label As Label
    Public WithEvents OccurrenceLabel As Label
    Public WithEvents OptionKeyTwoRadio As RadioButton
    Public WithEvents OptionKeyOneRadio As RadioButton
    Public WithEvents TfLabel As Label
    Public WithEvents OptionKeyZeroRadio As RadioButton
    Public WithEvents LowerThresholdLabel As Label
    Public WithEvents ShowMoreButton As Button


    ''' <summary>
    ''' Sets OptionValues(10) to 2 before Close, so closing through here always leaves it at 2, even
    ''' when ImportCode is 999 and FormClosing only resets that code to 0.
    ''' </summary>
    Private Sub CloseWithCleanup(sender As Object, e As EventArgs) Handles Button3.Click

        DataTools.OptionValues(10) = 2

        _currentFilePath = DataTools.ResultPath
        Dim fileName As String
        If fileName <> String.Empty Then
            Kill(_currentFilePath)
        End If
        Me.Close()

    End Sub

    ''' <summary>
    ''' Confirms the options: the chosen measure goes back to CalculationType (1 to 7, the order of
    ''' the list), and ImportCode 999 tells HandleFormClosing that the dialog was not cancelled, so
    ''' OptionValues(10) is not set to 2.
    ''' </summary>
    Private Sub ConfirmOptions(sender As Object, e As EventArgs) Handles Button2.Click
        If MeasureComboBox.SelectedIndex >= 0 Then DataTools.CalculationType = MeasureComboBox.SelectedIndex + 1
        ' Back to the slots the Load shows them from: Option12 is 2 in OptionValues(5); key two is 2 in OptionValues(11).
        DataTools.OptionValues(5) = If(Option12.Checked, 2, 1)
        DataTools.OptionValues(11) = If(OptionKeyTwoRadio.Checked, 2, If(OptionKeyOneRadio.Checked, 1, 0))
        ' A choice: Group2 is the unit level (OptionValues(6)) in its order (Load checks Option5, longer units, above 5000 and drops Option3 above 15000).
        DataTools.OptionValues(6) = If(Option3.Checked, 1, If(SampleOption2.Checked, 2, 3))
        DataTools.ImportCode = 999
        Me.Close()
    End Sub

    ''' <summary>
    ''' Releases the form once it has closed, so this instance cannot be shown again.
    ''' </summary>
    Private Sub HandleFormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim fileName As String
        ' An ImportCode of 999 is consumed here and reset to 0, so it affects only this one
        ' closing, and OptionValues(10) keeps its value.
        If DataTools.ImportCode = 999 Then
            DataTools.ImportCode = 0
        Else
            DataTools.OptionValues(10) = 2
        End If

        _currentFilePath = DataTools.ResultPath
        If fileName <> String.Empty Then
            Kill(_currentFilePath)
        End If
    End Sub

    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyUp



    End Sub


End Class
