' The code runs one analysis from a button click and also provides a helper that resizes a form
' and its fonts to the primary screen. BuildReport counts the rows and keys, asks for settings,
' runs prepared scripts and an export behind a progress window, then shows the results modally.
' The steps pass their data through shared DataTools fields. FormScaler works out two ratios from
' the screen size, scales the form's layout, then rescales fonts through the control tree.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class ChartForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The selected count from the settings dialog sets both SelectedColumns and MatrixRows before
    ''' the scripts run.
    ''' </summary>
    Private Sub BuildReport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClusterSvdButton.Click

        DataTools.CurrentCommand = StringTable.GetString(-1927863312)

        Dim keyCount As Integer
        Dim selectedCount As Integer
        Dim rowCount As Integer
        Dim sourceTable As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
        rowCount = sourceTable.Rows.Count
        ' TotalRows holds the row count of the table returned by the first query.
        DataTools.TotalRows = rowCount

        DataTools.CurrentCommand = "Key_to_tasks"
        DataTools.ScalarResult = 0
        DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' keyCount is taken from ScalarResult once the query returns, so the reset to 0 above
        ' keeps a stale value from being read.
        keyCount = CInt(DataTools.ScalarResult)

        DataTools.MatrixRows = keyCount

        DataTools.ScalarResult = 0
        DataTools.SelectedCount = 0
        DataTools.ErrorCode = 0

        My.Forms.SettingsDialog.ShowDialog()
        My.Forms.SettingsDialog.Close()

        ' An ErrorCode of 3 after the dialog ends the click before any table is dropped or any
        ' script runs.
        If DataTools.ErrorCode = 3 Then Exit Sub

        keyCount = DataTools.SelectedCount
        selectedCount = DataTools.SelectedCount

        DataTools.DropTable(StringTable.GetString(-1927842190))

        DataTools.CurrentCommand = StringTable.GetString(-1927862999)
        DataTools.RunScript(DataTools.CurrentCommand)

        DataTools.AnalysisMode = 3
        DataTools.NormalizationMode = 2
        DataTools.DistanceMode = 2

        DataTools.SelectedColumns = selectedCount
        DataTools.MatrixRows = selectedCount
        DataTools.IsScaled = False

        My.Forms.ProgressForm.Text = DataTools.Messages(1082)
        My.Forms.ProgressForm.TextLine1.Visible = False
        My.Forms.ProgressForm.TextLine2.Text = DataTools.Messages(424)
        My.Forms.ProgressForm.TextLine2.Visible = True
        My.Forms.ProgressForm.TextLine3.Visible = False
        My.Forms.ProgressForm.Choice1.Visible = False
        My.Forms.ProgressForm.Choice2.Visible = False
        My.Forms.ProgressForm.Choice3.Visible = False
        My.Forms.ProgressForm.OkChoice.Visible = False
        My.Forms.ProgressForm.BusyBar.Visible = True
        My.Forms.ProgressForm.Show()
        My.Forms.ProgressForm.Refresh()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        DataTools.DropTable(StringTable.GetString(-1927856573))

        DataTools.AnalysisMode = 3

        DataTools.CurrentCommand = StringTable.GetString(-1927856353)
        DataTools.RunScript(DataTools.CurrentCommand)

        ' ReDim without Preserve gives 51 fresh elements (0 to 50), discarding earlier values.
        ReDim DataTools.AxisInertia(50)
        DataTools.IsBusy = True
        ReportBuilder.Export()

        ' If IsBusy is False once Export returns, the method stops here, leaving the progress form
        ' open and showing no results.
        If DataTools.IsBusy = False Then Exit Sub

        My.Forms.ProgressForm.Close()

        DataTools.IsInteractive = False
        DataTools.ShowResults = True
        Dim frm As New MainForm

        ' The dialog is modal, so the two scripts below run only after MainForm closes.
        frm.ShowDialog()

        DataTools.CurrentCommand = StringTable.GetString(-1927861527)
        DataTools.RunScript(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927861593)
        DataTools.RunScript(DataTools.CurrentCommand)

        DataTools.IsInteractive = True

        ' ShowResults as left by MainForm picks between running RunScript() and maximizing this
        ' form; it is then reset for the next run.
        If DataTools.ShowResults = False Then
            DataTools.RunScript()
        Else
            Me.Visible = True
            WindowState = FormWindowState.Maximized
            DataTools.ShowResults = False
        End If

    End Sub

End Class

Public NotInheritable Class FormScaler

    ''' <summary>
    ''' Both ratios are set by the public ScaleControls and read by the private overload, so that
    ''' overload must run after them.
    ''' </summary>
    Private widthRatio As Single = Nothing
    Private heightRatio As Single = Nothing

    Public Sub ScaleControls(ByVal Frm As Form, ByVal referenceHeight As Integer, ByVal referenceWidth As Integer)

        Dim XX, YY As Integer
        XX = referenceHeight
        YY = referenceWidth

        ' For example, a 1920x1080 screen with reference 768 and 1024 gives widthRatio 1080/768 =
        ' 1.40625 and heightRatio 1920/1024 = 1.875.
        widthRatio = CSng(Screen.PrimaryScreen.Bounds.Height / CSng(XX))
        heightRatio = CSng(Screen.PrimaryScreen.Bounds.Width / CSng(YY))

        Frm.AutoScaleMode = AutoScaleMode.None
        ' Automatic scaling is switched off first so Scale applies only these factors: x by
        ' heightRatio and y by widthRatio.
        Frm.Scale(New SizeF(heightRatio, widthRatio))

        For Each Ctrl As Control In Frm.Controls
            If Ctrl.HasChildren Then
                ScaleControls(Ctrl)
            Else
                ' Fonts are multiplied by widthRatio, so an 8 pt font becomes 11.25 pt in the
                ' example above.
                Ctrl.Font = New Font(Ctrl.Font.FontFamily, Ctrl.Font.Size * widthRatio, Ctrl.Font.Style, Ctrl.Font.Unit, CByte(0))
            End If
        Next
        Frm.Font = New Font(Frm.Font.FontFamily, Frm.Font.Size * widthRatio, Frm.Font.Style, Frm.Font.Unit, CByte(0))

    End Sub

    ''' <summary>
    ''' A container's children get new fonts first, and the container's own font is replaced after
    ''' them.
    ''' </summary>
    Private Sub ScaleControls(ByVal Ctrl As Control)

        If Ctrl.HasChildren Then
            For Each Child As Control In Ctrl.Controls
                If Child.HasChildren Then
                    ScaleControls(Child)
                Else
                    Child.Font = New Font(Child.Font.FontFamily, Child.Font.Size * widthRatio, Child.Font.Style, Child.Font.Unit, CByte(0))
                End If
            Next

            Ctrl.Font = New Font(Ctrl.Font.FontFamily, Ctrl.Font.Size * widthRatio, Ctrl.Font.Style, Ctrl.Font.Unit, CByte(0))

        Else

            Ctrl.Font = New Font(Ctrl.Font.FontFamily, Ctrl.Font.Size * widthRatio, Ctrl.Font.Style, Ctrl.Font.Unit, CByte(0))

        End If

    End Sub

End Class
