' Runs the whole startup of the main form from its Load event. It prepares a shared data folder,
' keeps the app to a single running instance, seeds registry values, localizes the controls for
' one of four languages and picks the demo or full look. It then builds the database connection,
' fills labels from the DataTools.UiTexts table and checks the configuration and license files.
' The outcome is a loaded configuration, a registered primary config, a matching secondary config,
' or a fatal-error state. DataTools flags such as HasFatalError, ConfigLoaded, UiReady and
' ImportCode carry this state between the calls, and startup ends in FinishStartup unless an empty
' code entry ends it early.
Option Strict Off
Imports System.IO
Imports System.Threading
Imports System.Globalization
Imports System.Data.SqlClient


Partial Friend NotInheritable Class MainForm8
    Inherits Form

    ''' <summary>
    ''' Holds the decrypted first configuration value. The primary-config path shows it in
    ''' VersionLabel2, and the secondary-config path compares it with the computed key hash.
    ''' </summary>
    Private StoredCode As String
    ''' <summary>
    ''' Offset in seconds from 1990-01-01 00:00:00 for the start date. For example, 86400 gives
    ''' 1990-01-02 00:00:00.
    ''' </summary>
    Private StartOffsetSeconds As Integer
    ''' <summary>
    ''' Offset in seconds from the same 1990-01-01 base for the end date, read from the third
    ''' configuration value.
    ''' </summary>
    Private EndOffsetSeconds As Integer
    ''' <summary>
    ''' Set to 30000 only when the primary config file is found.
    ''' </summary>
    Private TimeoutMs As Integer
    ''' <summary>
    ''' Title text picked per language in the first language Select.
    ''' </summary>
    Private TitleText As String
    ''' <summary>
    ''' Shown in DescriptionBox when the app is not in demo mode.
    ''' </summary>
    Private ActiveLabel As String
    ''' <summary>
    ''' Shown in DescriptionBox in demo mode, together with the locked home image and a disabled
    ''' ContactButton.
    ''' </summary>
    Private InactiveLabel As String
    ''' <summary>
    ''' Started as the first timed step of the Load handler, so its elapsed time covers the startup
    ''' work that follows.
    ''' </summary>
    Private LoadTimer As New Stopwatch
    ''' <summary>
    ''' Shared so a single reference outlives the Load handler. The named mutex is created as
    ''' initially owned, so a second process fails to become its creator.
    ''' </summary>
    Private Shared SingleInstanceMutex As Mutex

    Private Sub HandleStartup(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load

        Dim siteSuffix As String
        Dim configText As String
        ' The form stays hidden and minimized while controls are filled, and is only shown once
        ' localization and the corpus view are ready.
        Me.Hide()
        LoadTimer.Start()
        Dim T3, T4 As String
        Dim connPart1, connPart2, connPart3, connString As String
        Dim connection As SqlConnection
        Dim DefaultPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetText(-1927963166)
        Dim T1, T2, statusText, firstRunValue As String
        Dim RegKey As Microsoft.Win32.RegistryKey
        Dim createdNew As Boolean
        Dim infoForm As InfoDialog
        Dim promptTitle, lastCode, enteredCode As String
        Dim timeNow As DateTime
        Dim oaDate As Double
        Dim DateString, lastCodeValue, primaryConfigPath As String
        Dim startDate As Object
        Dim endDate As Date
        Dim primaryReader As ConfigReader
        Dim registeredCode, secondaryConfigPath As String
        Dim secondaryReader As ConfigReader
        Dim ownerCode As String

        ' CreateDirectory also creates any missing parent folders, so the later config lookups
        ' under CommonApplicationData have a folder to work in.
        If Not Directory.Exists(DefaultPath) Then _
            Directory.CreateDirectory(DefaultPath)

        DataTools.SWinternet = False
        Me.WindowState = FormWindowState.Minimized

        ' DoEvents lets pending paint messages run so ProgressGauge can redraw before the long
        ' setup below.
        Application.EnableVisualStyles()
        Application.DoEvents()
        ProgressGauge.Refresh()

        ' The single-instance check is skipped when StartPageVisible is already set.
        If Not DataTools.StartPageVisible Then
            ' If another process already created a mutex with this name, createdNew comes back
            ' False. A message is then shown and End terminates the process at once.
            SingleInstanceMutex = New Mutex(True, StringTable.GetText(-1927963263), createdNew)
            If Not createdNew Then
                MessageBox.Show(StringTable.GetText(-1927963243))
                End
            End If
            ' Keeps the mutex referenced up to this point so the ownership taken above is not lost
            ' early.
            GC.KeepAlive(SingleInstanceMutex)
        End If

        WindowState = FormWindowState.Minimized
        ' Opens the key writable. If it does not exist yet, it is created and a default string
        ' value is written before CheckRegistrationValue runs; both branches run that check.
        RegKey = My.Computer.Registry.CurrentUser.OpenSubKey(StringTable.GetText(-1927963321), True)
        If RegKey Is Nothing Then
            RegKey = My.Computer.Registry.CurrentUser.CreateSubKey(StringTable.GetText(-1927963321))
            My.Computer.Registry.SetValue(StringTable.GetText(-1927896812),
                                          StringTable.GetText(-1927963303),
                                          StringTable.GetText(-1927862557), Microsoft.Win32.RegistryValueKind.String)
            DataTools.CheckRegistrationValue()
        Else
            DataTools.CheckRegistrationValue()
        End If
        If RegKey IsNot Nothing Then RegKey.Close()
        ' Settings are applied here and again before LoadPaths, after the demo flag and the
        ' language texts have been set.
        DataTools.ApplySettings()

        HelpTips.UseFading = True
        HelpTips.UseAnimation = True
        HelpTips.IsBalloon = True
        HelpTips.ShowAlways = True
        ' Balloon tips stay up about 3 seconds (3000 ms) and appear after 100 ms.
        HelpTips.AutoPopDelay = 3000
        HelpTips.InitialDelay = 100

        ' LanguageIndex 1 to 4 selects culture, language tag, radio texts, tooltips and label
        ' texts. Any other value falls to Case Else, which uses the case 1 culture and texts but
        ' takes ActiveLabel and InactiveLabel from the case 2 strings.
        Select Case DataTools.LanguageIndex
            Case 1
                DataTools.CultureName = StringTable.GetText(-1927963284)
                DataTools.AppCulture = CultureInfo.CreateSpecificCulture(StringTable.GetText(-1927963284))
                DataTools.LanguageTag = StringTable.GetText(-1927898040)
                FileCountLabel.Text = UCase(StringTable.GetText(-1927963275))
                RadioOption2.Text = StringTable.GetText(-1927964541)
                RadioOption1.Text = StringTable.GetText(-1927964435)
                HelpTips.SetToolTip(RadioOption2, StringTable.GetText(-1927963392))
                HelpTips.SetToolTip(RadioOption1, StringTable.GetText(-1927970089))
                HelpTips.SetToolTip(LabMenu2, StringTable.GetText(-1927970132))
                HelpTips.SetToolTip(LabMenu3, StringTable.GetText(-1927970284))
                HelpTips.SetToolTip(LabMenu4, StringTable.GetText(-1927969841))
                TitleText = StringTable.GetText(-1927969911)
                ActiveLabel = StringTable.GetText(-1927969894)
                InactiveLabel = StringTable.GetText(-1927963584)
                btnProfile.Text = StringTable.GetText(-1927963602)
            Case 2
                DataTools.CultureName = StringTable.GetText(-1927969860)
                DataTools.AppCulture = CultureInfo.CreateSpecificCulture(StringTable.GetText(-1927969860))
                DataTools.LanguageTag = StringTable.GetText(-1927898012)
                FileCountLabel.Text = UCase(StringTable.GetText(-1927969979))
                RadioOption2.Text = StringTable.GetText(-1927969966)
                RadioOption1.Text = StringTable.GetText(-1927969932)
                HelpTips.SetToolTip(RadioOption2, StringTable.GetText(-1927970047))
                HelpTips.SetToolTip(RadioOption1, StringTable.GetText(-1927970586))
                HelpTips.SetToolTip(LabMenu2, StringTable.GetText(-1927970750))
                HelpTips.SetToolTip(LabMenu3, StringTable.GetText(-1927970778))
                HelpTips.SetToolTip(LabMenu4, StringTable.GetText(-1927970328))
                TitleText = StringTable.GetText(-1927970378)
                ActiveLabel = StringTable.GetText(-1927970489)
                InactiveLabel = StringTable.GetText(-1927970459)
                btnProfile.Text = StringTable.GetText(-1927970554)
            Case 3
                DataTools.CultureName = StringTable.GetText(-1927970524)
                DataTools.AppCulture = CultureInfo.CreateSpecificCulture(StringTable.GetText(-1927970524))
                DataTools.LanguageTag = StringTable.GetText(-1927897999)
                FileCountLabel.Text = UCase(StringTable.GetText(-1927970515))
                RadioOption2.Text = StringTable.GetText(-1927969085)
                RadioOption1.Text = StringTable.GetText(-1927969055)
                HelpTips.SetToolTip(RadioOption2, StringTable.GetText(-1927969145))
                HelpTips.SetToolTip(RadioOption1, StringTable.GetText(-1927969182))
                HelpTips.SetToolTip(LabMenu2, StringTable.GetText(-1927968815))
                HelpTips.SetToolTip(LabMenu3, StringTable.GetText(-1927968872))
                HelpTips.SetToolTip(LabMenu4, StringTable.GetText(-1927968907))
                TitleText = StringTable.GetText(-1927969598)
                ActiveLabel = StringTable.GetText(-1927969581)
                InactiveLabel = StringTable.GetText(-1927969551)
                btnProfile.Text = StringTable.GetText(-1927969641)
            Case 4
                DataTools.CultureName = StringTable.GetText(-1927969610)
                DataTools.AppCulture = CultureInfo.CreateSpecificCulture(StringTable.GetText(-1927969610))
                DataTools.LanguageTag = StringTable.GetText(-1927898099)
                FileCountLabel.Text = UCase(StringTable.GetText(-1927969601))
                RadioOption2.Text = StringTable.GetText(-1927969712)
                RadioOption1.Text = StringTable.GetText(-1927969685)
                HelpTips.SetToolTip(RadioOption2, StringTable.GetText(-1927969791))
                HelpTips.SetToolTip(RadioOption1, StringTable.GetText(-1927969300))
                HelpTips.SetToolTip(LabMenu2, StringTable.GetText(-1927969448))
                HelpTips.SetToolTip(LabMenu3, StringTable.GetText(-1927969509))
                HelpTips.SetToolTip(LabMenu4, StringTable.GetText(-1927968019))
                TitleText = StringTable.GetText(-1927968073)
                ActiveLabel = StringTable.GetText(-1927968192)
                InactiveLabel = StringTable.GetText(-1927968156)
                btnProfile.Text = StringTable.GetText(-1927968136)
            Case Else
                DataTools.AppCulture = CultureInfo.CreateSpecificCulture(StringTable.GetText(-1927963284))
                DataTools.LanguageTag = StringTable.GetText(-1927898040)
                DataTools.CultureName = StringTable.GetText(-1927963284)
                FileCountLabel.Text = UCase(StringTable.GetText(-1927963275))
                RadioOption2.Text = StringTable.GetText(-1927964541)
                RadioOption1.Text = StringTable.GetText(-1927964435)
                HelpTips.SetToolTip(RadioOption2, StringTable.GetText(-1927963392))
                HelpTips.SetToolTip(RadioOption1, StringTable.GetText(-1927970089))
                HelpTips.SetToolTip(LabMenu2, StringTable.GetText(-1927970132))
                HelpTips.SetToolTip(LabMenu3, StringTable.GetText(-1927970284))
                HelpTips.SetToolTip(LabMenu4, StringTable.GetText(-1927969841))
                TitleText = StringTable.GetText(-1927969911)
                ActiveLabel = StringTable.GetText(-1927970489)
                InactiveLabel = StringTable.GetText(-1927970459)
                btnProfile.Text = StringTable.GetText(-1927963602)
        End Select

        ' ReadDemoFlag sets IsDemoMode. Each branch below writes the same value back and switches
        ' the description, image and contact button to match it.
        DataTools.ReadDemoFlag()
        If Not DataTools.IsDemoMode Then
            DescriptionBox.Text = ActiveLabel
            HomePicture.Image = My.Resources.HomeImage()
            ContactButton.Enabled = True
            DataTools.IsDemoMode = False
        Else
            DescriptionBox.Text = InactiveLabel
            ContactButton.Enabled = False
            HomePicture.Image = My.Resources.HomeImageLocked()
            DataTools.IsDemoMode = True
        End If

        GroupTool.Font = New System.Drawing.Font(StringTable.GetText(-1927846798), 10.0F, FontStyle.Bold)
        ' HasFatalError starts as True, so the configuration block further down runs unless a call
        ' in between clears it. UiReady stays False until the corpus view and option handlers have
        ' run.
        DataTools.HasFatalError = True
        DataTools.UiReady = False
        statusText = String.Empty
        DataTools.ApplySettings()
        DataTools.LoadPaths()
        DataTools.PrepareDatabase()
        ' A fixed substring of DatabasePath is replaced before the path becomes the last part of
        ' the connection string.
        If DataTools.DatabasePath.Contains(StringTable.GetText(-1927968230)) Then
            DataTools.DatabasePath = DataTools.DatabasePath.Replace(StringTable.GetText(-1927968230), StringTable.GetText(-1927968212))
        End If
        ' The connection string is three fixed pieces concatenated, with DatabasePath appended to
        ' the third. The SqlConnection is only constructed here and not opened in this method.
        connPart1 = StringTable.GetText(-1927968203)
        connPart2 = StringTable.GetText(-1927967797)
        connPart3 = StringTable.GetText(-1927967765) & DataTools.DatabasePath
        connString = connPart1 & connPart2 & connPart3
        connection = New SqlConnection(connString)

        ' This second language Select has no Case Else. For other LanguageIndex values siteSuffix
        ' stays Nothing, which concatenates as an empty string, and the report file name and menu
        ' labels keep their earlier values.
        Select Case DataTools.LanguageIndex
            Case 1
                DataTools.ReportFileName = StringTable.GetText(-1927967869)
                siteSuffix = StringTable.GetText(-1927967815)
                labMenu1.Text = StringTable.GetText(-1927967921)
                labMenu5.Text = StringTable.GetText(-1927967901)
                labMenu6.Text = StringTable.GetText(-1927967879)
            Case 2
                DataTools.ReportFileName = StringTable.GetText(-1927967979)
                siteSuffix = StringTable.GetText(-1927967815)
                labMenu1.Text = StringTable.GetText(-1927968565)
                labMenu5.Text = StringTable.GetText(-1927968523)
                labMenu6.Text = StringTable.GetText(-1927968625)
            Case 3
                DataTools.ReportFileName = StringTable.GetText(-1927968601)
                siteSuffix = StringTable.GetText(-1927968665)
                labMenu1.Text = StringTable.GetText(-1927968651)
                labMenu5.Text = StringTable.GetText(-1927968750)
                labMenu6.Text = StringTable.GetText(-1927968726)
            Case 4
                DataTools.ReportFileName = StringTable.GetText(-1927968320)
                siteSuffix = StringTable.GetText(-1927968371)
                labMenu1.Text = StringTable.GetText(-1927968356)
                labMenu5.Text = StringTable.GetText(-1927968322)
                labMenu6.Text = StringTable.GetText(-1927968430)
        End Select

        ' RowMenu must already hold at least three items, because indexes 0 to 2 are written
        ' directly.
        RowMenu.Items(1).Text = DataTools.UiTexts(1715)
        RowMenu.Items(0).Text = DataTools.UiTexts(1721)
        RowMenu.Items(2).Text = DataTools.ReportFileName

        ' Each menu label gets the same fixed prefix followed by a trimmed entry from the UiTexts
        ' table.
        LabMenu2.Text = StringTable.GetText(-1927843332) & Trim(DataTools.UiTexts(166))
        LabMenu3.Text = StringTable.GetText(-1927843332) & Trim(DataTools.UiTexts(3))
        LabMenu4.Text = StringTable.GetText(-1927843332) & Trim(DataTools.UiTexts(18))
        DescriptionLabel.Text = Trim(DataTools.UiTexts(1242))
        BrowseButton.Text = Trim(DataTools.UiTexts(1571)) & siteSuffix

        myInterface.Items.Clear()
        myInterface.Items.Add(StringTable.GetText(-1927968395))
        myInterface.Items.Add(StringTable.GetText(-1927968389))
        myInterface.Items.Add(StringTable.GetText(-1927968503))
        myInterface.Items.Add(StringTable.GetText(-1927968488))

        ResolutionLabel.Text = UCase(DataTools.UiTexts(1292))
        CountLabel2.Text = DataTools.UiTexts(316)
        DateLabel2.Text = DataTools.UiTexts(478)
        StatusLabel2.Text = DataTools.UiTexts(672)
        PathLabel.Text = UCase(DataTools.UiTexts(785))
        SizeLabel2.Text = DataTools.UiTexts(959)
        ErrorLabel.Text = DataTools.UiTexts(770)
        DetailLabel.Text = DataTools.UiTexts(1451)
        NameLabel.Text = DataTools.UiTexts(662)
        ModifiedLabel.Text = DataTools.UiTexts(331)
        OpenNewLabel.Text = DataTools.UiTexts(943)
        NoteLabel.Text = DataTools.UiTexts(371)
        VersionLabel.Text = DataTools.UiTexts(223)
        HelpLabel.Text = DataTools.UiTexts(824)
        SizeLabel.Text = UCase(DataTools.UiTexts(1462))

        HelpTips.SetToolTip(HelpLabel, DataTools.UiTexts(939))
        HelpTips.SetToolTip(NoteLabel, DataTools.UiTexts(1141))
        HelpTips.SetToolTip(VersionLabel, DataTools.UiTexts(1140))
        ' The tooltip joins three trimmed UiTexts entries with the same separator string that
        ' LinkLabel uses below.
        HelpTips.SetToolTip(LinkLabel, Trim(DataTools.UiTexts(943)) & StringTable.GetText(-1927843113) &
                                       Trim(DataTools.UiTexts(46)) & StringTable.GetText(-1927843113) &
                                       Trim(DataTools.UiTexts(52)))
        ' Lowercasing first makes ToTitleCase capitalize every word. For example, "SAVE REPORT"
        ' becomes "save report" and then "Save Report". This uses CurrentCulture, not
        ' DataTools.AppCulture.
        T1 = LCase(DataTools.UiTexts(1332))
        T2 = LCase(DataTools.UiTexts(235))
        T3 = CultureInfo.CurrentCulture.TextInfo.ToTitleCase(T1)
        T4 = CultureInfo.CurrentCulture.TextInfo.ToTitleCase(T2)

        LinkLabel.Text = T3 & StringTable.GetText(-1927843113) & T4

        LogoPicture.Text = UCase(DataTools.UiTexts(1569))
        CancelButton.Text = UCase(DataTools.UiTexts(1572))
        ReportHtmlLabel.Text = UCase(DataTools.UiTexts(1573))
        myInterface.Text = UCase(DataTools.UiTexts(1574))

        ' ImportCode is non-zero only for the length of the UpdateCorpusView call and is reset to
        ' 0 right after it.
        DataTools.ImportCode = 971
        UpdateCorpusView()
        DataTools.ImportCode = 0
        CorpusOptionChanged(Me, New System.EventArgs())
        ' UiReady is set True between CorpusOptionChanged and AlphabetChanged, so only the second
        ' handler runs with the UI marked ready.
        DataTools.UiReady = True
        AlphabetChanged(Me, New System.EventArgs())
        ' The form is maximized and shown before the license checks, so the InputBox and
        ' InfoDialog below appear over a visible window.
        WindowState = FormWindowState.Maximized
        Show()

        If DataTools.HasFatalError Then
            DataTools.LoadConfiguration(configText)
            ' When a configuration is loaded, the note controls are hidden and FilterGroup moves
            ' up into NoteLabel's position.
            If DataTools.ConfigLoaded Then
                NoteLabel.Enabled = False
                SidePicture.Visible = False
                NoteLabel.Visible = False
                FilterGroup.Top = NoteLabel.Top
                InfoLabel2.Text = StringTable.GetText(-1927968465)
                InfoLabel2.Refresh()
            End If
            If Not DataTools.ConfigLoaded Then
                ' ImportCode 555 selects the code-entry path. Any other value goes on to the
                ' primary config file check.
                If DataTools.ImportCode = 555 Then
                    promptTitle = DataTools.UiTexts(1252)
                    ' The prompt repeats until the upper-cased input has exactly 8 characters or
                    ' is empty, and switches to a second title after the first try. For example,
                    ' "abc" asks again, while "abcd1234" is accepted as "ABCD1234".
                    Do
                        enteredCode = UCase(InputBox(DataTools.UiTexts(582), promptTitle, ""))
                        promptTitle = DataTools.UiTexts(1253)
                    Loop While Not (Len(enteredCode) = 8 Or Len(enteredCode) = 0)
                    ' Cancel or an empty entry leaves the fatal flag set, shows the error text and
                    ' leaves the handler, so LoadRecordList, the first-run message and
                    ' FinishStartup are all skipped.
                    If Len(enteredCode) = 0 Then
                        DataTools.HasFatalError = True
                        InfoLabel2.Text = DataTools.UiTexts(1177)
                        InfoLabel2.Refresh()
                        Exit Sub
                    End If
                    My.Computer.Registry.SetValue(StringTable.GetText(-1927896812),
                                                  StringTable.GetText(-1927893149),
                                                  enteredCode, Microsoft.Win32.RegistryValueKind.String)
                    ' A missing registry value comes back Nothing, and in VB that compares equal
                    ' to "", so it is treated the same as the default value.
                    lastCode = CStr(My.Computer.Registry.GetValue(StringTable.GetText(-1927968454),
                                                                  StringTable.GetText(-1927966977),
                                                                  Nothing))
                    If lastCode = "" Or lastCode = StringTable.GetText(-1927862557) Then
                        timeNow = DateTime.Now
                        oaDate = timeNow.ToOADate()
                        ' The value comes from the culture-formatted OA date with two characters
                        ' removed, keeping its first two and last two characters. For example, if
                        ' the remaining text were "450005", the stored value would be "4505".
                        DateString = CStr(oaDate)
                        DateString = Replace(DateString, StringTable.GetText(-1927843413), "")
                        DateString = Replace(DateString, StringTable.GetText(-1927843405), "")
                        lastCodeValue = Strings.Left(DateString, 2) & Strings.Right(DateString, 2)
                        My.Computer.Registry.SetValue(StringTable.GetText(-1927968454),
                                                      StringTable.GetText(-1927966977),
                                                      lastCodeValue, Microsoft.Win32.RegistryValueKind.String)
                    End If
                    ' UiReady is False while the modal InfoDialog is open and is restored to True
                    ' after it closes.
                    DataTools.EncodedKey = CryptoHelper.BuildKey(StringTable.GetText(-1927896342))
                    DataTools.UiReady = False
                    infoForm = New InfoDialog()
                    infoForm.ShowDialog(Me)
                    DataTools.UiReady = True
                Else
                    ' The primary config file sits under CommonApplicationData. Finding it clears
                    ' the fatal flag, but only a stored registration code keeps it cleared.
                    primaryConfigPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetText(-1927896653)
                    If File.Exists(primaryConfigPath) Then
                        DataTools.HasPrimaryConfig = True
                        DataTools.HasFatalError = False
                        NoticeLabel.Visible = True
                        TimeoutMs = 30000
                        primaryReader = New ConfigReader(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetText(-1927896653))
                        ' The three values are read from DataTools.ConfigValues by index 0 to 2,
                        ' each decrypted with its own key string, rather than through
                        ' primaryReader's members.
                        StoredCode = ChecksumHelper.DecryptValue(DataTools.ConfigValues(0), StringTable.GetText(-1927896670))
                        ' The decrypted text goes through CDbl and then CInt, which rounds half to
                        ' even. For example, "3600.6" gives 3601 and "2.5" gives 2. Text that is
                        ' not numeric raises an InvalidCastException.
                        StartOffsetSeconds = CInt(CDbl(ChecksumHelper.DecryptValue(DataTools.ConfigValues(1), StringTable.GetText(-1927967092))))
                        EndOffsetSeconds = CInt(CDbl(ChecksumHelper.DecryptValue(DataTools.ConfigValues(2), StringTable.GetText(-1927967075))))

                        ' Both dates add the offsets to the 1990-01-01 base. CStr then formats
                        ' them with the current culture for HintLabel and TagLabel.
                        startDate = DateAdd(DateInterval.Second, StartOffsetSeconds, New Date(1990, 1, 1, 0, 0, 0))
                        endDate = DateAdd(DateInterval.Second, EndOffsetSeconds, New Date(1990, 1, 1, 0, 0, 0))
                        HintLabel.Text = CStr(startDate)
                        TagLabel.Text = CStr(endDate)
                        VersionLabel2.Text = StoredCode
                        registeredCode = CStr(My.Computer.Registry.GetValue(StringTable.GetText(-1927896812),
                                                                            StringTable.GetText(-1927893149),
                                                                            Nothing))
                        ' A missing registration code comes back Nothing and equals "", so the
                        ' Else branch sets the fatal state and hides the notice.
                        If Not (registeredCode = "") Then
                            InfoLabel2.Text = StringTable.GetText(-1927967058) & UCase(registeredCode)
                            NoticeLabel.Text = DataTools.UiTexts(1537)
                            InfoLabel2.Refresh()
                            ' With a registered code, CheckDemoLicense runs and RefreshTimer is
                            ' enabled.
                            CheckDemoLicense()
                            RefreshTimer.Enabled = True
                        Else
                            InfoLabel2.Text = DataTools.UiTexts(1177)
                            InfoLabel2.Refresh()
                            DataTools.HasFatalError = True
                            DataTools.HasPrimaryConfig = False
                            NoticeLabel.Visible = False
                        End If
                    End If
                End If

                ' The secondary file is checked only when the fatal flag is clear at this point.
                If Not DataTools.HasFatalError Then
                    secondaryConfigPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetText(-1927896734)
                    If File.Exists(secondaryConfigPath) Then
                        secondaryReader = New ConfigReader(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetText(-1927896734))
                        ' StoredCode is read again from ConfigValues(0) with the same key as the
                        ' primary path and compared with the hash of a freshly built key. A match
                        ' switches to secondary mode and clears the primary flag.
                        StoredCode = ChecksumHelper.DecryptValue(DataTools.ConfigValues(0), StringTable.GetText(-1927896670))
                        DataTools.EncodedKey = CryptoHelper.BuildKey(StringTable.GetText(-1927896342))
                        DataTools.ComputedHash = CryptoHelper.HashKey(DataTools.EncodedKey)
                        If DataTools.ComputedHash = StoredCode Then
                            DataTools.HasSecondaryConfig = True
                            DataTools.HasPrimaryConfig = False
                            DataTools.HasFatalError = False
                            ownerCode = CStr(My.Computer.Registry.GetValue(StringTable.GetText(-1927896812),
                                                                           StringTable.GetText(-1927893149),
                                                                           Nothing))
                            InfoLabel2.Text = StringTable.GetText(-1927967058) & UCase(ownerCode)
                            InfoLabel2.Refresh()
                        Else
                            DataTools.HasSecondaryConfig = False
                            DataTools.HasPrimaryConfig = False
                            DataTools.HasFatalError = True
                            InfoLabel2.Text = DataTools.UiTexts(1177)
                            InfoLabel2.Refresh()
                        End If
                    End If
                End If
            End If
        End If

        ' A loaded configuration starts the slideshow timer, shows FilterGroup and calls
        ' StartSlideshow.
        If DataTools.ConfigLoaded Then
            SlideshowTimer.Enabled = True
            FilterGroup.Visible = True
            StartSlideshow()
        End If

        WindowState = FormWindowState.Maximized

        ' A remaining fatal state overwrites any message set above with the error text.
        If DataTools.HasFatalError Then
            InfoLabel2.Text = DataTools.UiTexts(1177)
            InfoLabel2.Refresh()
        End If

        ' ImportCode is 23 only for the length of LoadRecordList and is then reset to 0.
        DataTools.ImportCode = 23
        LoadRecordList()
        DataTools.ImportCode = 0

        firstRunValue = CStr(My.Computer.Registry.GetValue(StringTable.GetText(-1927896812),
                                                           StringTable.GetText(-1927967042),
                                                           Nothing))
        ' For a String, "= Nothing" is also True for "", so an empty stored value counts as a
        ' first run too.
        If firstRunValue = Nothing Then
            ' Other LanguageIndex values get no message, but CompleteFirstRun is still called.
            Select Case DataTools.LanguageIndex
                Case 1
                    MsgBox(StringTable.GetText(-1927967156) & FileCountLabel.Text &
                           StringTable.GetText(-1927967145) & UCase(RadioOption2.Text) &
                           StringTable.GetText(-1927967134) & UCase(RadioOption1.Text) &
                           StringTable.GetText(-1927966764))
                Case 2
                    MsgBox(StringTable.GetText(-1927966757) & FileCountLabel.Text &
                           StringTable.GetText(-1927966739) & UCase(RadioOption2.Text) &
                           StringTable.GetText(-1927966844) & UCase(RadioOption1.Text) &
                           StringTable.GetText(-1927966897))
                Case 3
                    MsgBox(StringTable.GetText(-1927966937) & FileCountLabel.Text &
                           StringTable.GetText(-1927966935) & UCase(RadioOption2.Text) &
                           StringTable.GetText(-1927966915) & UCase(RadioOption1.Text) &
                           StringTable.GetText(-1927843405))
                Case 4
                    MsgBox(StringTable.GetText(-1927967675) & FileCountLabel.Text &
                           StringTable.GetText(-1927967665) & UCase(RadioOption2.Text) &
                           StringTable.GetText(-1927967662) & UCase(RadioOption1.Text) &
                           StringTable.GetText(-1927843405))
            End Select
            CompleteFirstRun()
        End If

        ' The side picture and note are shown only when no fatal error remains and no
        ' configuration was loaded.
        If DataTools.HasFatalError Or DataTools.ConfigLoaded Then
            SidePicture.Visible = False
            NoteLabel.Visible = False
        Else
            SidePicture.Visible = True
            NoteLabel.Visible = True
        End If

        ' FinishStartup is the last step of every path that does not leave early at the empty code
        ' entry.
        FinishStartup()

    End Sub


End Class
