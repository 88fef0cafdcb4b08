Imports System.Resources
Imports Microsoft.Win32

Namespace GalleFen
Partial Public Class FormBuilder
    Inherits Form

    Private _components As System.ComponentModel.IContainer = Nothing
    Friend WithEvents pbTopLeft As System.Windows.Forms.PictureBox
    Friend WithEvents pbTopRight As System.Windows.Forms.PictureBox
    Friend WithEvents TopCenter As System.Windows.Forms.PictureBox
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblVer As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents splitExcel As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlExcelVars As System.Windows.Forms.Panel
    Friend WithEvents pnlVars As System.Windows.Forms.Panel
    Friend WithEvents lblVarHead As System.Windows.Forms.Label
    Friend WithEvents pnlModes As System.Windows.Forms.Panel
    Friend WithEvents lblModesHead As System.Windows.Forms.Label
    Friend WithEvents pnlAddVar As System.Windows.Forms.Panel
    Friend WithEvents lblAddVar As System.Windows.Forms.Label
    Friend WithEvents btnAddVar As System.Windows.Forms.Button
    Friend WithEvents txtAddVar As System.Windows.Forms.TextBox
    Friend WithEvents pnlAddMode As System.Windows.Forms.Panel
    Friend WithEvents lblAddMode As System.Windows.Forms.Label
    Friend WithEvents btnAddMode As System.Windows.Forms.Button
    Friend WithEvents txtAddMode As System.Windows.Forms.TextBox
    Friend WithEvents pnlSelCol As System.Windows.Forms.Panel
    Friend WithEvents btnApplyMode As System.Windows.Forms.Button
    Friend WithEvents lblEdit As System.Windows.Forms.Label
    Friend WithEvents SplitText As System.Windows.Forms.Splitter
    Friend WithEvents pnlTextDetail As System.Windows.Forms.Panel
    Friend WithEvents btnDeleteText As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnPaste As System.Windows.Forms.Button
    Public WithEvents txtCorpusDetail As System.Windows.Forms.TextBox
    Friend WithEvents btnApplyText As System.Windows.Forms.Button
    Friend WithEvents lblEditText As System.Windows.Forms.Label
    Friend WithEvents pbOutput As System.Windows.Forms.ProgressBar
    Friend WithEvents pnlExcelOpt As System.Windows.Forms.Panel
    Friend WithEvents btnOpenCorpus As System.Windows.Forms.Button
    Friend WithEvents btnNewCorpus As System.Windows.Forms.Button
    Friend WithEvents lblFName As System.Windows.Forms.Label
    Friend WithEvents btnEditColumnNames As System.Windows.Forms.Button
    Friend WithEvents cbExcelIdNumber As System.Windows.Forms.CheckBox
    Friend WithEvents cbFistRowHeader As System.Windows.Forms.CheckBox
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents lblFileNameHead As System.Windows.Forms.Label
    Friend WithEvents btnCancelOpen As System.Windows.Forms.Button
    Friend WithEvents btnOkOpen As System.Windows.Forms.Button
    Friend WithEvents lblDesctOpt As System.Windows.Forms.Label
    Friend WithEvents cbCSVOptions As System.Windows.Forms.ComboBox
    Friend WithEvents btnOpenExcel As System.Windows.Forms.Button
    Friend WithEvents btnExportExcel As System.Windows.Forms.Button
    Friend WithEvents btnOpenInExcel As System.Windows.Forms.Button
    Friend WithEvents openTxtFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents openFileDialogCorpusChecker As System.Windows.Forms.OpenFileDialog
    Friend WithEvents openFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnDownText As System.Windows.Forms.Button
    Friend WithEvents btnUpText As System.Windows.Forms.Button
    Friend WithEvents pnlMnuOpen As System.Windows.Forms.Panel
    Friend WithEvents pnlMenu As System.Windows.Forms.Panel
    Friend WithEvents pnlOptionGenerate As System.Windows.Forms.Panel
    Friend WithEvents pnlOptionOpen As System.Windows.Forms.Panel
    Friend WithEvents lblCorpusOptionMenu As System.Windows.Forms.Label
    Friend WithEvents lblOpenCreateOptionsMenu As System.Windows.Forms.Label
    Friend WithEvents button1 As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnVarManager As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents pnlMnuEdit As System.Windows.Forms.Panel
    Friend WithEvents pbDemo As System.Windows.Forms.PictureBox
    Friend WithEvents toolTipMain As System.Windows.Forms.ToolTip
    Friend WithEvents pnlTxtOutput As System.Windows.Forms.Panel
    Friend WithEvents imageListHelp As System.Windows.Forms.ImageList
    Friend WithEvents btnScreening As System.Windows.Forms.Button
    Friend WithEvents TastoCorpusDis As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnSaveText As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnExport_ex As System.Windows.Forms.Button
    Friend WithEvents pnlMinHeight As System.Windows.Forms.Panel
    Friend WithEvents pnlMaxHeight As System.Windows.Forms.Panel

    Private _isReady As Boolean = False
    Public m_ExcelTable As DataTable
    Public m_MyTextStrings As List(Of String)
    Public m_ExcelTableVariables As DataTable
    Public m_MyModesTable As DataTable
    Private _excelDataView As DataView
    Private _selectedFileName As String
    Private _filePath As String
    Private _workingForm As frmWorking
    Private _columnDialog As ColumnDialog
    Private _workState As LanguageForm
    Private _selectionDialog As SelectionDialog
    Public b_CancelWork As Boolean = False
    Public g_sErrors As String = String.Empty
    ''' <summary>
    ''' This field initializer runs before the constructor body, so the value comes from StringTable
    ''' even before InitializeComponent is called.
    ''' </summary>
    Public s_WorkType As String = StringTable.GetString(-1927893593)
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Both indexes start at -1, which is below any valid column index, so no text column counts as
    ''' chosen until one is set.
    ''' </summary>
    Public m_iTextColIndex As Integer = -1
    Public m_iTextColIndexArray As Integer = -1
    Private _pendingText As String = String.Empty

    ''' <summary>
    ''' InitializeComponent has to run first, because every later step reads or changes controls it
    ''' creates, such as the status label, panels and txtCorpusDetail.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Dim e As RegistryReader
        ' The status note is appended to the label's existing text only when RegistrationShown is
        ' set. Otherwise the label keeps its designer text.
        If DataTools.RegistrationShown Then
            GetLabelStatus().Text &= StringTable.GetString(-1927893578)
        End If
        ' Decoder is set before ApplyLocalizedTexts runs at the end of the constructor. It is a
        ' ResourceManager over this form's own assembly.
        DataTools.Decoder = New ResourceManager(StringTable.GetString(-1927893574), GetType(FormBuilder).Assembly)
        e = New RegistryReader()
        ' The key is opened under the current user's hive, so each Windows user has separate
        ' settings.
        e.OpenKey(Registry.CurrentUser)
        e.OpenKey(StringTable.GetString(-1927893673))
        e.ReadValue(StringTable.GetString(-1927893638))
        e.ReadValue(StringTable.GetString(-1927893739))
        e.ReadValue(StringTable.GetString(-1927893728))
        ' The toolbar's Top is set to the navigation panel's height, so it starts right where that
        ' height ends. For example, a 60-pixel navigation panel puts the toolbar at Top 60.
        GetToolbarPanel().Top = GetNavigationPanel().Height
        ' TextBox defaults to a 32767-character limit, so without this line longer corpus texts
        ' would be cut off when typed or pasted. Raising it to Integer.MaxValue removes that cap.
        txtCorpusDetail.MaxLength = Integer.MaxValue
        ' The footer takes the same height as the navigation panel, so both bands stay equal if
        ' that height changes.
        GetPanelFooter().Height = GetNavigationPanel().Height
        ApplyLocalizedTexts()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The null check is needed because _components starts as Nothing. MyBase.Dispose is called
        ' whether or not disposing is true.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
