' Sets up the main form: the constructor builds its controls, may extend the status label,
' installs a resource manager over this assembly, reads three values from a current-user registry
' key, sizes panels against the navigation panel and applies localized texts last. Dispose also
' frees the designer's component container.
Imports System.Resources
Imports Microsoft.Win32

Namespace GalleFen
Partial Public Class FormBuilder
    Inherits Form

    Private _components As System.ComponentModel.IContainer = Nothing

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
    Private _selectionDialog As VariableManagerForm
    Public b_CancelWork As Boolean = False
    Public g_sErrors As String = String.Empty
    Public s_WorkType As String = StringTable.GetString(-1927893593)
    Private _isDirty As Boolean = False
    Public m_iTextColIndex As Integer = -1
    Public m_iTextColIndexArray As Integer = -1
    Private _pendingText As String = String.Empty

    Public Sub New()
        InitializeComponent()
        Dim e As RegistryReader
        If DataTools.RegistrationShown Then
            GetLabelStatus().Text &= StringTable.GetString(-1927893578)
        End If
        ' The resource manager is kept on DataTools rather than on this form, so it is reachable
        ' from there as well.
        DataTools.Decoder = New ResourceManager(StringTable.GetString(-1927893574), GetType(FormBuilder).Assembly)
        e = New RegistryReader()
        e.OpenKey(Registry.CurrentUser)
        e.OpenKey(StringTable.GetString(-1927893673))
        e.ReadValue(StringTable.GetString(-1927893638))
        e.ReadValue(StringTable.GetString(-1927893739))
        e.ReadValue(StringTable.GetString(-1927893728))
        ' The toolbar starts where the navigation panel's height ends, and the footer takes that
        ' same height.
        GetToolbarPanel().Top = GetNavigationPanel().Height
        ' Integer.MaxValue lifts the text box's default character limit.
        txtCorpusDetail.MaxLength = Integer.MaxValue
        GetPanelFooter().Height = GetNavigationPanel().Height
        ApplyLocalizedTexts()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are freed only on an explicit Dispose, not when disposing is False during
        ' finalization.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
