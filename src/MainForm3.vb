Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm3
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents keeps any Handles-clause event handlers attached when one of these fields is
    ''' reassigned. Every field here is Nothing until assigned.
    ''' </summary>
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents LabIdn As System.Windows.Forms.Label
    Friend WithEvents LabVar As System.Windows.Forms.Label
    Friend WithEvents LabTxt As System.Windows.Forms.Label
    Friend WithEvents LabDim As System.Windows.Forms.Label
    Friend WithEvents LabName As System.Windows.Forms.Label
    Friend WithEvents _OptionL_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptionL_0 As System.Windows.Forms.RadioButton
    Friend WithEvents LabelNo As System.Windows.Forms.Label
    Friend WithEvents LabelYes As System.Windows.Forms.Label
    Friend WithEvents Image1 As System.Windows.Forms.PictureBox
    Friend WithEvents TastoHelp As System.Windows.Forms.Button
    Friend WithEvents TastoAbilita As System.Windows.Forms.Button
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents _OptSeg_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptSeg_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptSeg_2 As System.Windows.Forms.RadioButton
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents _OptStop_2 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptStop_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptStop_0 As System.Windows.Forms.RadioButton
    Friend WithEvents FrRighe As System.Windows.Forms.GroupBox
    Friend WithEvents _OptMulti_2 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptMulti_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptMulti_1 As System.Windows.Forms.RadioButton
    Friend WithEvents FrLemma As System.Windows.Forms.GroupBox
    Friend WithEvents _OptLemma_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OptLemma_0 As System.Windows.Forms.RadioButton
    Friend WithEvents MyTexts2 As System.Windows.Forms.Label
    Friend WithEvents LabSottoinsieme As System.Windows.Forms.Label
    Friend WithEvents LabUser As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SelMyTexts As System.Windows.Forms.ComboBox
    Friend WithEvents StopWOpt As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GBTwitter As System.Windows.Forms.GroupBox
    Friend WithEvents _OpTwit_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _OpTwit_2 As System.Windows.Forms.RadioButton
    Friend WithEvents TwitterLabel1 As System.Windows.Forms.Label
    Friend WithEvents TwitterLabel2 As System.Windows.Forms.Label
    Friend WithEvents GBAutomatiche As System.Windows.Forms.GroupBox
    Friend WithEvents Labchi As Label
    Friend WithEvents LabCriterio As Label
    ''' <summary>
    ''' Despite its name, this is a NumericUpDown, not a ComboBox. Its number is read through Value;
    ''' it has no list items or SelectedIndex.
    ''' </summary>
    Friend WithEvents ComboFattore As NumericUpDown
    Friend WithEvents Lab500 As Label
    Friend WithEvents LabOcc As Label
    Friend WithEvents _OptiKey_2 As RadioButton
    Friend WithEvents _OptiKey_1 As RadioButton
    Friend WithEvents Labtf As Label
    Friend WithEvents _OptiKey_0 As RadioButton
    Friend WithEvents SogliaInf As Label
    Friend WithEvents showmore As Button

    ''' <summary>
    ''' These start as Nothing and 0. A _selectedIndex of 0 cannot be told apart from a real
    ''' selection of the first item until it is set explicitly.
    ''' </summary>
    Private _lastSelectedText As String, _selectedIndex As Int32, _selectedName As String, _currentFilePath As String

    Private _centerRequested As Boolean = False

    Public Sub New()
        ' The constructor does nothing else, so anything the form needs before it is shown must be
        ' set up here or by the caller.
        InitializeControls()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base form still release its handle and child controls even if
        ' disposing the container throws.
        Try
            ' _components stays Nothing unless something assigns it. disposing is False on the
            ' finalizer path, where other managed objects must not be touched.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
