Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

' The shared wait/choice window (ProgressForm), the FormatDialog and the other dialogs, each
' opened the way its callers open it and answered by a click while it is shown.
Public Class DialogsTests
    Inherits UiTest

    ' Raises a control's event as the user would (a click on a label, a key on a form).
    Private Shared Sub Raise(ByVal target As Control, ByVal onEvent As String, ByVal args As EventArgs)
        GetType(Control).GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {args})
    End Sub

    ' AnalysisForm.ResultGrid's filter choice: a click on its second option answers 2 in both codes.
    <Fact>
    Public Sub ChoiceOfTheSharedWindowReturnsItsCode()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.ErrorCode = 0
                   DataTools.ImportCode = 0
                   My.Forms.ProgressForm.Text = DataTools.Messages(1049)
                   My.Forms.ProgressForm.Choice1.Text = UCase(DataTools.Messages(1567))
                   My.Forms.ProgressForm.Choice2.Text = UCase(DataTools.Messages(1568))
                   My.Forms.ProgressForm.Choice3.Text = DataTools.Messages(1255)
                   My.Forms.ProgressForm.Choice1.Visible = True
                   My.Forms.ProgressForm.Choice2.Visible = True
                   My.Forms.ProgressForm.Choice3.Visible = True
                   My.Forms.ProgressForm.OkChoice.Visible = True
                   My.Forms.ProgressForm.BusyBar.Visible = False
                   Dim seen = Ui.CloseDialogs(Sub() My.Forms.ProgressForm.ShowDialog(),
                                              Sub(f) DirectCast(f, ProgressForm).Choice2.PerformClick())
                   My.Forms.ProgressForm.Close()
                   Assert.Equal({"ProgressForm: M1049"}, seen)
                   Assert.Equal(2, DataTools.ErrorCode)
                   Assert.Equal(2S, DataTools.ImportCode)
               End Sub)
    End Sub

    ' The filter run of AnalysisForm (ResetButton) with some items unchecked asks through the shared
    ' window; its cancel answers 3 and the run stops before the result buttons are enabled.
    <Fact>
    Public Sub CancelOfTheAnalysisFilterStopsTheRun()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim autoStart As Boolean = DataTools.AutoStart
                   DataTools.AutoStart = False
                   Dim analysis As New AnalysisForm()
                   analysis.Show()
                   For Each name As String In {"a", "b", "c", "d"}
                       analysis.ItemsListView.Items.Add(name).Checked = (name <> "d")
                   Next
                   analysis.GetChiButton.Enabled = False
                   Dim seen = Ui.CloseDialogs(Sub() analysis.ResetButton.PerformClick(), Sub(f) DirectCast(f, ProgressForm).Choice3.PerformClick())
                   Assert.Equal({"ProgressForm: M1049"}, seen)
                   Assert.Equal(3, DataTools.ErrorCode)
                   Assert.False(analysis.GetChiButton.Enabled)
                   analysis.Dispose()
                   DataTools.AutoStart = autoStart
               End Sub)
    End Sub

    ' MainForm8.FirstOptions's entry prompt hides the first option and shows three more: its cancel option, the
    ' third one shown, answers 3. Escape cancels too; the OK control accepts the first choice.
    <Fact>
    Public Sub CancelOfTheSharedWindowReturns3()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim ask = Function(click As Action(Of ProgressForm)) As Integer
                                 DataTools.ErrorCode = 0
                                 Dim promptForm As New ProgressForm()
                                 promptForm.TextLine1.Visible = False
                                 promptForm.TextLine3.Text = DataTools.Messages(841)
                                 promptForm.Choice1.Visible = False
                                 promptForm.Choice4.Text = DataTools.Messages(1255)
                                 promptForm.Choice2.Visible = True
                                 promptForm.Choice3.Visible = True
                                 promptForm.Choice4.Visible = True
                                 promptForm.OkChoice.Visible = True
                                 Ui.CloseDialogs(Sub() promptForm.ShowDialog(), Sub(f) click(DirectCast(f, ProgressForm)))
                                 Return DataTools.ErrorCode
                             End Function
                   Assert.Equal(3, ask(Sub(f) f.Choice4.PerformClick()))
                   Assert.Equal(2, ask(Sub(f) f.Choice3.PerformClick()))
                   Assert.Equal(3, ask(Sub(f) Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Escape))))
                   Assert.Equal(1, ask(Sub(f) f.OkChoice.PerformClick()))
               End Sub)
    End Sub

    ' The wait layout (ChartForm.WordScores, DatabaseSetup.SqlWorkspace's counters): the texts and counters the block
    ' sets show in the modeless window, and a click there answers nothing.
    <Fact>
    Public Sub WaitBlockShowsItsTextsAndCounters()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.ErrorCode = 0
                   My.Forms.ProgressForm.Text = DataTools.Messages(1053)
                   My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(422)
                   My.Forms.ProgressForm.TextLine2.Text = UCase(DataTools.Messages(219))
                   My.Forms.ProgressForm.TextLine1.Visible = True
                   My.Forms.ProgressForm.TextLine2.Visible = True
                   My.Forms.ProgressForm.BusyBar.Visible = True
                   My.Forms.ProgressForm.Show()
                   My.Forms.ProgressForm.Refresh()
                   My.Forms.ProgressForm.TokensLabel().Text = Str(1234)
                   My.Forms.ProgressForm.TokensLabel().Refresh()
                   Dim w As ProgressForm = My.Forms.ProgressForm
                   Assert.True(w.Visible)
                   Assert.True(w.TextLine1.Visible AndAlso w.TextLine1.Text = "M422")
                   Assert.True(w.TextLine2.Visible AndAlso w.TextLine2.Text = "M219")
                   Assert.True(w.BusyBar.Visible)
                   Assert.True(w.TokensLabel.Visible AndAlso w.TokensLabel.Text = " 1234")
                   w.Choice1.Visible = True
                   w.Choice1.PerformClick()
                   Assert.Equal(0, DataTools.ErrorCode)
                   Assert.True(w.Visible)
                   w.Close()
               End Sub)
    End Sub

    ' After an answer the shared window hides its options again, so the next caller's block (which
    ' shows only the ones it needs) counts its own options: here the cancel is the third shown.
    <Fact>
    Public Sub NextCallerOfTheSharedWindowCountsOnlyItsOwnOptions()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim w As ProgressForm = My.Forms.ProgressForm
                   w.Choice1.Visible = True
                   w.Choice2.Visible = True
                   Ui.CloseDialogs(Sub() w.ShowDialog(), Sub(f) DirectCast(f, ProgressForm).Choice1.PerformClick())
                   w.Choice2.Visible = True
                   w.Choice3.Visible = True
                   w.Choice4.Visible = True
                   Ui.CloseDialogs(Sub() w.ShowDialog(), Sub(f) DirectCast(f, ProgressForm).Choice4.PerformClick())
                   w.Close()
                   Assert.Equal(3, DataTools.ErrorCode)
               End Sub)
    End Sub

    ' ChartForm.BigramExport's format choice (My.Forms.FormatDialog): the format clicked comes back in
    ' DataTools.dot with the choice code 1.
    <Fact>
    Public Sub FormatDialogPassesTheChosenFormat()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.dot = 0
                   My.Forms.FormatDialog.disz.Visible = True
                   My.Forms.FormatDialog.qp1.Text = DataTools.Messages(1255)
                   My.Forms.FormatDialog.qp1.Visible = True
                   My.Forms.FormatDialog.nc().Visible = True
                   Ui.CloseDialogs(Sub() My.Forms.FormatDialog.ShowDialog(), Sub(f) DirectCast(f, FormatDialog).FormatButton3.PerformClick())
                   My.Forms.FormatDialog.Close()
                   Assert.Equal(3, DataTools.dot)
                   Assert.Equal(1S, DataTools.ImportCode)
               End Sub)
    End Sub

    ' ChartForm.BigramExport writes its cancel caption (Messages(1255)) into qp1: a click on it answers 3, the
    ' code on which the export stops, and picks no format.
    <Fact>
    Public Sub FormatDialogCancelCaptionReturns3()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.dot = 0
                   My.Forms.FormatDialog.disz.Visible = True
                   My.Forms.FormatDialog.qp1.Text = DataTools.Messages(1255)
                   My.Forms.FormatDialog.qp1.Visible = True
                   Ui.CloseDialogs(Sub() My.Forms.FormatDialog.ShowDialog(), Sub(f) Raise(DirectCast(f, FormatDialog).CaptionLabel, "OnClick", EventArgs.Empty))
                   My.Forms.FormatDialog.Close()
                   Assert.Equal(3S, DataTools.ImportCode)
                   Assert.Equal(0, DataTools.dot)
               End Sub)
    End Sub

    ' MainForm9.FrequencyList's empty-words table: the value box of the same dialog comes back in SelectedValue.
    <Fact>
    Public Sub FormatDialogValueBoxReturnsTheValue()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   Dim oSelect As New FormatDialog
                   oSelect.GetOptionsPanel().Visible = False
                   oSelect.GetExcludedTextBox().Visible = True
                   oSelect.GetStatButton().Visible = True
                   Ui.CloseDialogs(Sub() oSelect.ShowDialog(),
                                   Sub(f)
                                       DirectCast(f, FormatDialog).ExcludedTextBox.Text = "42"
                                       DirectCast(f, FormatDialog).StatButton.PerformClick()
                                   End Sub)
                   Assert.Equal(42, DataTools.SelectedValue)
                   Assert.Equal(1, DataTools.ErrorCode)
               End Sub)
    End Sub

    ' MainForm8.FirstOptions opens the asset dialog as My.Forms.AssetForm; the mode, full mode and
    ' subset chosen reach the variables it reads after, with ErrorCode 2. It opens on the last mode.
    <Fact>
    Public Sub AssetFormSettingsReachTheCaller()
        Ui.Run(Sub()
                   DataTools.CommandType = 1
                   DataTools.UseFullMode = False
                   DataTools.Progress = 0
                   Ui.CloseDialogs(Sub() My.Forms.AssetForm.ShowDialog(),
                                   Sub(f)
                                       Dim a = DirectCast(f, AssetForm)
                                       a.ModeRadio3.Checked = True
                                       a.FullModeCheck.Checked = True
                                       a.SubsetCheck.Checked = True
                                       a.SubsetTextBox.Text = " north "
                                       a.OkButton.PerformClick()
                                   End Sub)
                   Assert.Equal(3, DataTools.CommandType)
                   Assert.True(DataTools.UseFullMode)
                   Assert.Equal("north", DataTools.LanguageCodes(1))
                   Assert.Equal(2, DataTools.ErrorCode)
                   Assert.Equal(0, DataTools.Progress)
                   Dim reopened As Boolean = False
                   Ui.CloseDialogs(Sub() My.Forms.AssetForm.ShowDialog(), Sub(f) reopened = DirectCast(f, AssetForm).ModeRadio3.Checked)
                   Assert.True(reopened)
               End Sub)
    End Sub

    ' Cancel of the asset dialog leaves Progress at 15 (the callers' "stop") and the mode as it was.
    <Fact>
    Public Sub AssetFormCancelLeavesProgress15()
        Ui.Run(Sub()
                   DataTools.CommandType = 2
                   DataTools.Progress = 0
                   Ui.CloseDialogs(Sub() My.Forms.AssetForm.ShowDialog(),
                                   Sub(f)
                                       DirectCast(f, AssetForm).ModeRadio4.Checked = True
                                       DirectCast(f, AssetForm).AbortButton.PerformClick()
                                   End Sub)
                   Assert.Equal(15, DataTools.Progress)
                   Assert.Equal(2, DataTools.CommandType)
               End Sub)
    End Sub

    ' OptionsDialog (ChartForm.Scatter3D): OK leaves the refresh marker Messages(319) in LanguageCodes(9).
    <Fact>
    Public Sub OptionsDialogOkLeavesTheRefreshMarker()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   DataTools.LanguageCodes(9) = String.Empty
                   Dim psti As New OptionsDialog
                   Ui.CloseDialogs(Sub() psti.ShowDialog(), Sub(f) DirectCast(f, OptionsDialog).OkButton.PerformClick())
                   Assert.Equal("M319", DataTools.LanguageCodes(9))
               End Sub)
    End Sub

    ' OptionsDialog2 (ReportBuilder.AnalysisSetup) opens on the current values and returns the edited ones.
    <Fact>
    Public Sub OptionsDialog2SettingsReachTheReportRun()
        Ui.Run(Sub()
                   DataTools.SelectedNumber = 12
                   DataTools.OptionFlag = False
                   DataTools.OptionValues(7) = 0
                   Dim shown As Decimal
                   Dim f1 As New OptionsDialog2
                   Ui.CloseDialogs(Sub() f1.ShowDialog(),
                                   Sub(f)
                                       Dim d = DirectCast(f, OptionsDialog2)
                                       shown = d.NumberBox.Value
                                       d.NumberBox.Value = 25
                                       d.FlagCheck.Checked = True
                                       d.ValueCheck.Checked = True
                                       d.CodeTextBox.Text = "k1 "
                                       d.OkButton.PerformClick()
                                   End Sub)
                   Assert.Equal(12D, shown)
                   Assert.Equal(25, DataTools.SelectedNumber)
                   Assert.True(DataTools.OptionFlag)
                   Assert.Equal(1, DataTools.OptionValues(7))
                   Assert.Equal("k1", DataTools.LanguageCodes(13))
                   Assert.Equal(2, DataTools.ErrorCode)
               End Sub)
    End Sub

    ' OptionsDialog3 (MainForm7.RunAnalysis): the fourth kind of run is the export only, AnalysisType 99.
    <Fact>
    Public Sub OptionsDialog3ChoiceSetsTheKindOfRun()
        Ui.Run(Sub()
                   DataTools.ErrorCode = 3
                   Dim optionsDialog As New OptionsDialog3
                   Ui.CloseDialogs(Sub() optionsDialog.ShowDialog(),
                                   Sub(f)
                                       DirectCast(f, OptionsDialog3).TypeRadio4.Checked = True
                                       DirectCast(f, OptionsDialog3).OkButton.PerformClick()
                                   End Sub)
                   Assert.Equal(99, DataTools.AnalysisType)
                   Assert.Equal(0, DataTools.ErrorCode)
               End Sub)
    End Sub

    ' OptionsDialog4 (MainForm8.FourthOption): opens on the current modes; the chosen ones come back with
    ' AnalysisResult 1.
    <Fact>
    Public Sub OptionsDialog4ModesReachTheAnalysis()
        Ui.Run(Sub()
                   DataTools.NetworkMode = 2
                   DataTools.ClassificationMode = 3
                   DataTools.AnalysisResult = 0
                   Dim openedOnMode2 As Boolean
                   Dim dav As OptionsDialog4 = New OptionsDialog4()
                   Ui.CloseDialogs(Sub() dav.ShowDialog(),
                                   Sub(f)
                                       Dim d = DirectCast(f, OptionsDialog4)
                                       openedOnMode2 = d.NetworkRadio2.Checked
                                       d.NetworkRadio1.Checked = True
                                       d.ClassRadio2.Checked = True
                                       d.OkButton.PerformClick()
                                   End Sub)
                   Assert.True(openedOnMode2)
                   Assert.Equal(1, DataTools.NetworkMode)
                   Assert.Equal(2, DataTools.ClassificationMode)
                   Assert.Equal(1, DataTools.AnalysisResult)
               End Sub)
    End Sub

    ' SettingsDialog (table_variables, as My.Forms.SettingsDialog): the count is bounded by
    ' MatrixRows and comes back in SelectedCount.
    <Fact>
    Public Sub SettingsDialogCountReachesTheCaller()
        Ui.Run(Sub()
                   DataTools.MatrixRows = 5
                   DataTools.SelectedCount = 99
                   Dim shown As Decimal
                   Ui.CloseDialogs(Sub() My.Forms.SettingsDialog.ShowDialog(),
                                   Sub(f)
                                       Dim d = DirectCast(f, SettingsDialog)
                                       shown = d.CountBox.Value
                                       d.CountBox.Value = 4
                                       d.OkButton.PerformClick()
                                   End Sub)
                   My.Forms.SettingsDialog.Close()
                   Assert.Equal(5D, shown)
                   Assert.Equal(4, DataTools.SelectedCount)
                   Assert.Equal(0, DataTools.ErrorCode)
               End Sub)
    End Sub

    ' The cancel of each options dialog answers what its callers stop on: 35 (OptionsDialog), 3
    ' (OptionsDialog2, OptionsDialog3, SettingsDialog), AnalysisResult 0 (OptionsDialog4).
    <Fact>
    Public Sub OptionsDialogsCancelAnswersTheStopCode()
        Ui.Run(Sub()
                   Dim cancel = Function(d As Form, abort As Func(Of Form, Button)) As Integer
                                    DataTools.ErrorCode = 0
                                    Ui.CloseDialogs(Sub() d.ShowDialog(), Sub(f) abort(f).PerformClick())
                                    Return DataTools.ErrorCode
                                End Function
                   Assert.Equal(35, cancel(New OptionsDialog, Function(f) DirectCast(f, OptionsDialog).AbortButton))
                   DataTools.SelectedNumber = 7
                   Assert.Equal(3, cancel(New OptionsDialog2, Function(f) DirectCast(f, OptionsDialog2).AbortButton))
                   Assert.Equal(7, DataTools.SelectedNumber)
                   Assert.Equal(3, cancel(New OptionsDialog3, Function(f) DirectCast(f, OptionsDialog3).AbortButton))
                   Assert.Equal(3, cancel(New SettingsDialog, Function(f) DirectCast(f, SettingsDialog).AbortButton))
                   DataTools.AnalysisResult = 1
                   cancel(New OptionsDialog4, Function(f) DirectCast(f, OptionsDialog4).AbortButton)
                   Assert.Equal(0, DataTools.AnalysisResult)
               End Sub)
    End Sub

    ' ProgressDialog (MainForm8.FirstOptions): stop answers DialogResultCode 4, which ends the step.
    <Fact>
    Public Sub ProgressDialogStopAnswers4()
        Ui.Run(Sub()
                   DataTools.DialogResultCode = 0
                   Dim progressWindow As New ProgressDialog()
                   Ui.CloseDialogs(Sub() progressWindow.ShowDialog(), Sub(f) DirectCast(f, ProgressDialog).StopButton.PerformClick())
                   Assert.Equal(4, DataTools.DialogResultCode)
               End Sub)
    End Sub

    ' ExportDialog (ChartForm.ClusterData, as My.Forms.ExportDialog): the report answers 2, the cancel
    ' caption (InfoLabel) 3.
    <Fact>
    Public Sub ExportDialogAnswersReportOrCancel()
        Ui.FreshDatabase()
        Ui.Run(Sub()
                   My.Forms.ExportDialog.InfoLabel.Text = DataTools.Messages(1255)
                   My.Forms.ExportDialog.InfoLabel.Visible = True
                   Ui.CloseDialogs(Sub() My.Forms.ExportDialog.ShowDialog(), Sub(f) DirectCast(f, ExportDialog).ReportButton.PerformClick())
                   Assert.Equal(2, DataTools.ErrorCode)
                   Ui.CloseDialogs(Sub() My.Forms.ExportDialog.ShowDialog(), Sub(f) Raise(DirectCast(f, ExportDialog).InfoLabel, "OnClick", EventArgs.Empty))
                   Assert.Equal(3, DataTools.ErrorCode)
               End Sub)
    End Sub

    ' DetailsDialog (MainForm7.RetrievalModes): the code typed comes back in LanguageCodes(2).
    <Fact>
    Public Sub DetailsDialogReturnsTheCode()
        Ui.Run(Sub()
                   DataTools.LanguageCodes(2) = "old"
                   Dim dialog As New DetailsDialog
                   Ui.CloseDialogs(Sub() dialog.ShowDialog(),
                                   Sub(f)
                                       DirectCast(f, DetailsDialog).CodeTextBox.Text = " C7 "
                                       DirectCast(f, DetailsDialog).OkButton.PerformClick()
                                   End Sub)
                   Assert.Equal("C7", DataTools.LanguageCodes(2))
               End Sub)
    End Sub

    ' AnnotationDetailsDialog (MainForm9.MapCoordinates's request): shows the item; an edited item comes back in
    ' LanguageCodes(12) with code 622, which makes the caller reload its grid.
    <Fact>
    Public Sub AnnotationDetailsDialogReturnsTheEditedItem()
        Ui.Run(Sub()
                   DataTools.LanguageCodes(8) = StringTable.GetString(-1927820488)
                   DataTools.LanguageCodes(10) = "alpha"
                   DataTools.ErrorCode = 0
                   Dim shown As String = Nothing
                   Dim dialog As New AnnotationDetailsDialog()
                   Ui.CloseDialogs(Sub() dialog.ShowDialog(),
                                   Sub(f)
                                       Dim d = DirectCast(f, AnnotationDetailsDialog)
                                       shown = d.NotesBox.Text
                                       d.NotesBox.Text = "beta"
                                       d.OkButton.PerformClick()
                                   End Sub)
                   Assert.Equal("alpha", shown)
                   Assert.Equal("beta", DataTools.LanguageCodes(12))
                   Assert.Equal(622, DataTools.ErrorCode)
                   Assert.Equal(622S, DataTools.ImportCode)
               End Sub)
    End Sub

    ' BrowseDialog (DatabaseSetup.SqlWorkspace, MainForm8.FirstOptions): a folder name lent in LanguageCodes(20) lists its
    ' files; a name relative to the working folder is found there.
    <Fact>
    Public Sub BrowseDialogListsTheFolderLentToIt()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "browse-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        File.WriteAllText(Path.Combine(folder, "sub", "a.txt"), "x")
        File.WriteAllText(Path.Combine(folder, "sub", "b.txt"), "y")
        Dim before As String = DataTools.WorkingFolder
        Dim lines As String() = Nothing
        Ui.Run(Sub()
                   DataTools.WorkingFolder = folder
                   DataTools.LanguageCodes(20) = "sub"
                   Dim dialog As New BrowseDialog
                   Ui.CloseDialogs(Sub() dialog.ShowDialog(), Sub(f) lines = DirectCast(f, BrowseDialog).ContentBox.Lines)
                   DataTools.WorkingFolder = before
                   DataTools.LanguageCodes(20) = String.Empty
               End Sub)
        Directory.Delete(folder, True)
        Assert.Equal({"a.txt", "b.txt"}, lines.Select(Function(l) Path.GetFileName(l)).OrderBy(Function(l) l).ToArray())
    End Sub

    ' ColumnDialog (GalleFen.FormBuilder's "extract keywords"): lists the sheet's columns and the
    ' words of the chosen one, the most frequent first.
    <Fact>
    Public Sub ColumnDialogExtractsTheWordsOfAColumn()
        Ui.Run(Sub()
                   Dim builder As New GalleFen.FormBuilder()
                   builder.gvExcel.Columns.Add("id", "Id")
                   builder.gvExcel.Columns.Add("text", "Text")
                   builder.gvExcel.AllowUserToAddRows = False
                   builder.gvExcel.Rows.Add("1", "red fish, blue fish")
                   builder.gvExcel.Rows.Add("2", "one fish")
                   Dim columns As String() = Nothing
                   Dim words As String() = Nothing
                   Dim dialog As New ColumnDialog(builder)
                   Ui.CloseDialogs(Sub() dialog.ShowDialog(),
                                   Sub(f)
                                       Dim d = DirectCast(f, ColumnDialog)
                                       columns = d.ColumnList.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray()
                                       d.ColumnList.SelectedIndex = 1
                                       d.ExtractButton.PerformClick()
                                       words = d.KeywordList.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray()
                                   End Sub)
                   Assert.Equal({"Id", "Text"}, columns)
                   Assert.Equal({"fish (3)", "blue (1)", "one (1)", "red (1)"}, words)
                   builder.Dispose()
               End Sub)
    End Sub

    ' FormSegmenter (MainForm8.ProjectFiles, action 5): cuts the text into segments of the chosen size and
    ' hands the written file and the count on.
    <Fact>
    Public Sub SegmenterWritesTheSegments()
        Dim source As String = Path.Combine(Path.GetTempPath(), "seg-" & Guid.NewGuid().ToString("N") & ".txt")
        File.WriteAllText(source, String.Join(" ", Enumerable.Range(1, 12).Select(Function(i) "w" & i)) & vbCrLf & String.Join(" ", Enumerable.Range(13, 11).Select(Function(i) "w" & i)))
        Ui.Run(Sub()
                   Dim Sx As New GalleFen.FormSegmenter
                   Ui.CloseDialogs(Sub() Sx.ShowDialog(),
                                   Sub(f)
                                       Dim d = DirectCast(f, GalleFen.FormSegmenter)
                                       d.FileTextBox.Text = source
                                       d.SizeBox.Value = 10
                                       d.SegmentButton.PerformClick()
                                   End Sub)
               End Sub)
        Assert.Equal(3, DataTools.SegmentCount)
        Assert.Equal(Path.Combine(Path.GetDirectoryName(source), Path.GetFileNameWithoutExtension(source) & "_segments.txt"), DataTools.SelectedFilePath)
        Dim lines As String() = File.ReadAllLines(DataTools.SelectedFilePath)
        File.Delete(source)
        File.Delete(DataTools.SelectedFilePath)
        Assert.Equal("w1 w2 w3 w4 w5 w6 w7 w8 w9 w10", lines(0))
        Assert.Equal("w21 w22 w23", lines(2))
    End Sub

    ' FormTabDendro (ExportForm.Clustering): the cut level and the outliers choice reach DataTools.
    <Fact>
    Public Sub DendroWindowSettingsReachTheCaller()
        Ui.Run(Sub()
                   DataTools.ExplainOutliers = False
                   Dim dendroForm As New GalleFen.FormTabDendro
                   Ui.CloseDialogs(Sub() dendroForm.ShowDialog(),
                                   Sub(f)
                                       Dim d = DirectCast(f, GalleFen.FormTabDendro)
                                       d.LevelBox.Value = Math.Min(d.LevelBox.Maximum, d.LevelBox.Minimum + 2)
                                       d.OutliersCheck.Checked = True
                                       d.OkButton.PerformClick()
                                   End Sub)
                   Assert.Equal(CInt(Math.Min(dendroForm.LevelBox.Maximum, dendroForm.LevelBox.Minimum + 2)), DataTools.SelectionLevel)
                   Assert.True(DataTools.ExplainOutliers)
               End Sub)
    End Sub

End Class
