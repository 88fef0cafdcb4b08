Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

' The start of the program: the first-run language choice, the main window MainForm8 with
' its sections, the confirmation on closing, the About box, and the licence check the start rests on.
' MainForm8 is never shown here: its Load stops at the hidden registry key, so its handlers are
' driven through the events their Handles clauses join.
Public Class StartupTests
    Inherits UiTest

    ' Raises a control's Click as a mouse click does (the form is not shown, so PerformClick would
    ' do nothing).
    Private Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ' Clicks the button of a message box whose text is the given answer.
    Private Shared Function Answer(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   Dim b As Button = f.Controls.OfType(Of Button)().FirstOrDefault(Function(x) x.Text.Replace("&", "") = text)
                   If b IsNot Nothing Then b.PerformClick()
               End Sub
    End Function

    Private Shared Sub ResetState()
        Ui.FreshDatabase()
        DataTools.ConfigLoaded = False
        DataTools.HasFatalError = False
        DataTools.ResultPath = String.Empty
        DataTools.SectionIndex = 0
        DataTools.UiReady = False
        DataTools.ImportCode = 0
        DataTools.LanguageIndex = 1
    End Sub

    <Fact>
    Public Sub FirstRunLanguageChosenByFlagReachesLanguageIndex()
        ResetState()
        ' LanguageIndex starts at 1, so a click that does not arrive fails the test instead of
        ' letting FormClosed End the process.
        Dim seen As List(Of String) = Nothing
        Ui.Run(Sub()
                   Using chooser As New LanguageForm3()
                       seen = Ui.CloseDialogs(Sub() chooser.ShowDialog(), Sub(f) Click(CType(f, LanguageForm3).PictIt))
                   End Using
               End Sub)
        Assert.Single(seen)
        Assert.StartsWith("LanguageForm3:", seen(0))
        Assert.Equal(2S, DataTools.LanguageIndex)
    End Sub

    <Fact>
    Public Sub EachLanguageLabelAndItsFlagPickTheSameLanguage()
        ResetState()
        Ui.Run(Sub()
                   Dim pairs As New List(Of Tuple(Of Func(Of LanguageForm3, Control), Func(Of LanguageForm3, Control), Short)) From {
                       Tuple.Create(Of Func(Of LanguageForm3, Control), Func(Of LanguageForm3, Control), Short)(Function(f) f.LabEn, Function(f) f.PictEn, 1S),
                       Tuple.Create(Of Func(Of LanguageForm3, Control), Func(Of LanguageForm3, Control), Short)(Function(f) f.LabIt, Function(f) f.PictIt, 2S),
                       Tuple.Create(Of Func(Of LanguageForm3, Control), Func(Of LanguageForm3, Control), Short)(Function(f) f.LabFr, Function(f) f.PictFr, 3S),
                       Tuple.Create(Of Func(Of LanguageForm3, Control), Func(Of LanguageForm3, Control), Short)(Function(f) f.LabEs, Function(f) f.PictEs, 4S)}
                   For Each p In pairs
                       For Each pick In {p.Item1, p.Item2}
                           DataTools.LanguageIndex = 9
                           Using chooser As New LanguageForm3()
                               Click(pick(chooser))
                           End Using
                           Assert.Equal(p.Item3, DataTools.LanguageIndex)
                       Next
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub MainWindowIsOneInstanceAndItsSectionButtonsShowTheirOptions()
        ResetState()
        Ui.Run(Sub()
                   Dim main As MainForm8 = My.Forms.MainForm8
                   Assert.Same(main, My.Forms.MainForm8)
                   Assert.Same(main, My.Forms.MainForm8)
                   Assert.Same(main, My.Forms.MainForm8)
                   Assert.Same(main, My.Forms.MainForm8)

                   ' With no project open, sections 2 to 4 disable their options and say why (one
                   ' message each); 1 and 5 keep the first option; 6 needs a project for its first.
                   Dim buttons As Button() = {main.labMenu1, main.LabMenu2, main.LabMenu3, main.LabMenu4, main.labMenu5, main.labMenu6}
                   Dim captions As String() = {Nothing, "M29", "M24", "M23", StringTable.GetString(-1928037317) & "M38", "M1498"}
                   Dim firstEnabled As Boolean() = {True, False, False, False, True, False}
                   Dim messages As Integer() = {0, 1, 1, 1, 0, 0}
                   For i As Integer = 0 To 5
                       Dim b As Button = buttons(i)
                       Dim seen As List(Of String) = Ui.CloseDialogs(Sub() Click(b))
                       Assert.Equal(i + 1, DataTools.SectionIndex)
                       If captions(i) IsNot Nothing Then Assert.Equal(captions(i), main.mnuItem1.Text)
                       Assert.Equal(firstEnabled(i), main.mnuItem1.Enabled)
                       Assert.Equal(messages(i), seen.Count)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub SectionOptionsEnableWithAnOpenProject()
        ResetState()
        DataTools.ResultPath = Path.Combine(Path.GetTempPath(), "project.mdb")
        Ui.Run(Sub()
                   Dim main As MainForm8 = My.Forms.MainForm8
                   Dim seen As List(Of String) = Ui.CloseDialogs(Sub() Click(main.LabMenu2))
                   Assert.Empty(seen)
                   Assert.Equal(2, DataTools.SectionIndex)
                   Assert.True(main.mnuItem1.Enabled)
                   Assert.True(main.mnuItem5.Enabled)
                   Assert.Equal("M451", main.HelpTips.GetToolTip(main.mnuItem1))
               End Sub)
    End Sub

    <Fact>
    Public Sub ProjectOptionsWithoutAProjectOnlyTellWhy()
        ResetState()
        DataTools.SectionIndex = 2
        Ui.Run(Sub()
                   Dim main As MainForm8 = My.Forms.MainForm8
                   For Each item As Label In {main.mnuItem1, main.mnuItem2, main.mnuItem3}
                       Dim seen As List(Of String) = Ui.CloseDialogs(Sub() Click(item))
                       Assert.Single(seen)
                       Assert.StartsWith("MessageBoxForm", seen(0))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadedLicenceGoneRefusesEverySection()
        ResetState()
        DataTools.ConfigLoaded = True
        Ui.Run(Sub()
                   Dim main As MainForm8 = My.Forms.MainForm8
                   For Each b As Button In {main.labMenu1, main.LabMenu2, main.LabMenu3, main.LabMenu4, main.labMenu5, main.labMenu6}
                       Dim seen As List(Of String) = Ui.CloseDialogs(Sub() Click(b))
                       Assert.Single(seen)
                       Assert.Equal(0, DataTools.SectionIndex)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingAsksAndOnlyYesLetsTheWindowClose()
        ResetState()
        Ui.Run(Sub()
                   Dim main As MainForm8 = My.Forms.MainForm8
                   Dim closing As MethodInfo = GetType(Form).GetMethod("OnFormClosing", BindingFlags.NonPublic Or BindingFlags.Instance)
                   Dim no As New FormClosingEventArgs(CloseReason.UserClosing, False)
                   Dim seen As List(Of String) = Ui.CloseDialogs(Sub() closing.Invoke(main, New Object() {no}), Answer("No"))
                   Assert.Single(seen)
                   Assert.True(no.Cancel)
                   Dim yes As New FormClosingEventArgs(CloseReason.UserClosing, False)
                   Ui.CloseDialogs(Sub() closing.Invoke(main, New Object() {yes}), Answer("Yes"))
                   Assert.False(yes.Cancel)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosedMainWindowIsMadeAnewForEveryName()
        ResetState()
        Ui.Run(Sub()
                   Dim old As MainForm8 = My.Forms.MainForm8
                   Dim closed As MethodInfo = GetType(Form).GetMethod("OnFormClosed", BindingFlags.NonPublic Or BindingFlags.Instance)
                   closed.Invoke(old, New Object() {New FormClosedEventArgs(CloseReason.UserClosing)})
                   Assert.True(old.IsDisposed)
                   Dim made As MainForm8 = My.Forms.MainForm8
                   Assert.NotSame(old, made)
                   Assert.False(made.IsDisposed)
                   Assert.Same(made, My.Forms.MainForm8)
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutLinkOpensAboutDialog()
        ResetState()
        Ui.Run(Sub()
                   Dim main As MainForm8 = My.Forms.MainForm8
                   Dim seen As List(Of String) = Ui.CloseDialogs(Sub() Click(main.LinkLabel))
                   Assert.Single(seen)
                   Assert.StartsWith("AboutDialog:", seen(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub NoLicenceFileShowsSetupAndKeepsRestrictedMode()
        ResetState()
        DataTools.RegistrationShown = False
        Dim common As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        Assert.False(File.Exists(common & StringTable.bst(-1928039707)))
        Dim seen As List(Of String) = Nothing
        Ui.Run(Sub() seen = Ui.CloseDialogs(Sub() DataTools.LoadConfiguration(String.Empty)))
        Assert.Single(seen)
        Assert.StartsWith("SetupDialog:", seen(0))
        Assert.True(DataTools.HasFatalError)
        Assert.False(DataTools.ConfigLoaded)
        Assert.True(DataTools.RegistrationShown)
    End Sub

    <Fact>
    Public Sub LicenceFileThatDoesNotCheckOutIsReadRefusedAndRemoved()
        ResetState()
        DataTools.HasFatalError = True
        Dim file As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1927896653)
        IO.File.WriteAllText(file, "[" & StringTable.bst(-1927934913) & "]" & vbLf & StringTable.bst(-1927896601) & "=not-a-key" & vbLf)
        ' The refusal ends with Application.Exit; DoEvents takes the quit message it leaves, which
        ' would otherwise end the next test's message box at once.
        Ui.Run(Sub()
                   Ui.CloseDialogs(Sub() DataTools.LoadConfiguration(String.Empty))
                   Application.DoEvents()
               End Sub)
        Dim removed As Boolean = Not IO.File.Exists(file)
        IO.File.Delete(file)
        Assert.Equal("not-a-key", DataTools.ConfigValues(0))
        Assert.True(removed)
        Assert.True(DataTools.HasFatalError)
    End Sub

    <Fact>
    Public Sub ConfigFileGivesBackTheKeyedValuesWrittenToIt()
        ' As the periodic check writes the settings file (one Save after each value) and the
        ' licence check reads it back.
        Dim file As String = Path.Combine(Path.GetTempPath(), "config-" & Guid.NewGuid().ToString("N") & ".ini")
        Dim key As String = StringTable.GetString(-1928039843)
        Dim writer As New ConfigReader(file)
        writer.WriteValue("first", "a", "one")
        writer.Save()
        writer.WriteValue("second", "b", "two")
        writer.Save()
        writer.WriteValue("first", "sum", ChecksumHelper.ComputeChecksum("14", key))
        writer.Save()
        writer.WriteValue("second", "b", "three")
        writer.Save()

        Dim reader As New ConfigReader(file)
        Assert.Equal("one", reader.eji("FIRST", "A", String.Empty))
        Assert.Equal("three", reader.eji("second", "b", String.Empty))
        Assert.Equal(1, IO.File.ReadAllLines(file).Count(Function(l) l.StartsWith("b=")))
        Assert.Equal("none", reader.eji("second", "a", "none"))
        Assert.Equal("14", ChecksumHelper.im(reader.eji("first", "sum", String.Empty), key))
        Assert.NotEqual("14", ChecksumHelper.DecryptValue(reader.eji("first", "sum", String.Empty), key & "x"))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub InterfaceLanguageComboActsOnlyOnceTheWindowIsReady()
        ResetState()
        Ui.Run(Sub()
                   Dim main As MainForm8 = My.Forms.MainForm8
                   ' Filled as the start fills it, while UiReady is still False.
                   main.myInterface.Items.Clear()
                   For Each id As Integer In {-1927968395, -1927968389, -1927968503, -1927968488}
                       main.myInterface.Items.Add(StringTable.GetText(id))
                   Next
                   main.myInterface.SelectedIndex = 1
                   Assert.Equal(1S, DataTools.LanguageIndex)
                   ' Once ready, the fourth entry is Italian (2); the step after it needs the hidden
                   ' culture name and registry key, and stops there.
                   DataTools.UiReady = True
                   Dim failure As Exception = Record.Exception(Sub() main.myInterface.SelectedIndex = 3)
                   DataTools.UiReady = False
                   Assert.IsType(Of Globalization.CultureNotFoundException)(failure)
                   Assert.Equal(2S, DataTools.LanguageIndex)
               End Sub)
    End Sub

    ' A wheel over the interface language combo is swallowed, so it does not change the language;
    ' Mono's plain MouseEventArgs passes without a cast error.
    <Fact>
    Public Sub WheelOverTheInterfaceLanguageComboIsSwallowed()
        ResetState()
        Ui.Run(Sub()
                   Dim main As MainForm8 = My.Forms.MainForm8
                   Dim wheel As MethodInfo = GetType(Control).GetMethod("OnMouseWheel", BindingFlags.NonPublic Or BindingFlags.Instance)
                   Dim handled As New HandledMouseEventArgs(MouseButtons.None, 0, 1, 1, -120)
                   wheel.Invoke(main.myInterface, New Object() {handled})
                   Assert.True(handled.Handled)
                   wheel.Invoke(main.myInterface, New Object() {New MouseEventArgs(MouseButtons.None, 0, 1, 1, -120)})
               End Sub)
    End Sub

End Class
