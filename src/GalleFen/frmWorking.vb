' Mirrors a FormBuilder's running work in a progress window: each timer tick copies its progress
' bar values, error text and work label, and adds a cycling dots suffix. The cancel button only
' sets the FormBuilder's b_CancelWork flag, so the work itself must check that flag to stop. With
' the parameterless constructor no FormBuilder is held, and ticks and cancel do nothing.
Namespace GalleFen
Public Class frmWorking

    Dim cur_FormBuilder As FormBuilder

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        btnCancel.Text = s("Sta iniziando a lavorare...", "Sta iniziando a lavorare...")


    End Sub

    Public Sub New(ByVal MainForm As FormBuilder)


        ' This call is required by the designer.
        InitializeComponent()




        ' Add any initialization after the InitializeComponent() call.
        cur_FormBuilder = MainForm
    End Sub

    ''' <summary>
    ''' Decodes str with the shared decoder and key; any exception returns def instead.
    ''' </summary>
    Private Function s(ByVal str As String, ByVal def As String) As String

        Try
            Return DataTools.Decoder.GetString(str, DataTools.DecoderKey)
        Catch
            Return def
        End Try

    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        If cur_FormBuilder IsNot Nothing Then cur_FormBuilder.b_CancelWork = True

    End Sub

    Dim PercentageString As String = String.Empty
    Private Sub tmrWorking_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrWorking.Tick

        Dim fPercentage As Integer

        If cur_FormBuilder Is Nothing Then Return

        ' Once shown, the error box is never hidden again by this code.
        If cur_FormBuilder.g_sErrors <> String.Empty Then

            txtErrors.Visible = True
            txtErrors.Text = cur_FormBuilder.g_sErrors

        End If

        pbWorking.Maximum = cur_FormBuilder.pbOutput.Maximum
        pbWorking.Value = cur_FormBuilder.pbOutput.Value


        ' Integer division truncates, e.g. Value 37 of Maximum 200 gives 3700 \ 200 = 18%.
        fPercentage = cur_FormBuilder.pbOutput.Value * 100 \ cur_FormBuilder.pbOutput.Maximum


        ' The suffix steps through empty, ".", "..", "..." and back, one step per tick.
        If PercentageString = String.Empty Then
            PercentageString = "."
        ElseIf PercentageString = "." Then
            PercentageString = ".."
        ElseIf PercentageString = ".." Then
            PercentageString = "..."
        Else
            PercentageString = String.Empty
        End If


        lblPercentageWorking.Text = cur_FormBuilder.s_WorkType & PercentageString
        Me.Text = lblPercentageWorking.Text
        lblPercentage.Text = fPercentage.ToString & "%"


        Me.Refresh()

    End Sub
End Class
End Namespace
