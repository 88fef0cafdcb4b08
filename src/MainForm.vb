<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields keep their Handles clauses bound to whatever instance the field holds.
    ''' Assigning a new control moves the handlers to it, and assigning Nothing unhooks them.
    ''' </summary>
    Friend WithEvents _tableFrame As System.Windows.Forms.GroupBox
    Friend WithEvents Partition_Renamed As System.Windows.Forms.Button
    Friend WithEvents _qualityButton As System.Windows.Forms.Button
    Friend WithEvents _exportButton As System.Windows.Forms.Button
    Friend WithEvents _clusterButton As System.Windows.Forms.Button
    Friend WithEvents _corpusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _optimizeButton As System.Windows.Forms.Button
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _clusterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _exitButton As System.Windows.Forms.Button
    Friend WithEvents _helpButton As System.Windows.Forms.Button
    Friend WithEvents _exportDataButton As System.Windows.Forms.Button
    Friend WithEvents _pegoControl As Gigasoft.ProEssentials.Pego
    Friend WithEvents _pe3doControl As Gigasoft.ProEssentials.Pe3do
    Friend WithEvents _pesgoControl As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents _imageList As System.Windows.Forms.ImageList
    Friend WithEvents _printDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents _colorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents _refreshTimer As System.Windows.Forms.Timer
    Friend WithEvents _drawComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _fontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents _graphComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _graphFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _primaryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _xFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _secondaryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _yFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _pepcoControl As Gigasoft.ProEssentials.Pepco
    Friend WithEvents _outputPanel As System.Windows.Forms.Panel
    Friend WithEvents _toolsPanel As System.Windows.Forms.Panel
    Friend WithEvents _pulsePanel As System.Windows.Forms.Panel
    Friend WithEvents _weightButton As System.Windows.Forms.Button
    Friend WithEvents _dendrogramButton As System.Windows.Forms.Button
    Friend WithEvents _variableFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _viewComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _clusterLabel As System.Windows.Forms.Label
    Friend WithEvents _saveButton As System.Windows.Forms.Button
    Friend WithEvents _overTreeButton As System.Windows.Forms.Button
    Friend WithEvents _toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _toolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _toolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents _reduceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _enlargeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents _toolStripSecondButton As System.Windows.Forms.ToolStripButton

    Private _currentFileName As String
    Private MaxIndex As Integer
    Private _currentValue As Single
    Private _rowIndex As Integer
    Private PointCount As Integer
    Private ChartName As String
    Private PrimaryMenuText As String
    Private TertiaryMenuText As String
    ''' <summary>
    ''' This sum is an Integer while TotalValue is a Single, so mixing the two in one expression
    ''' widens to Single.
    ''' </summary>
    Private ValueSum As Integer
    ''' <summary>
    ''' Int16 holds only -32768 to 32767. VB checks integer overflow by default, so a larger value
    ''' throws OverflowException instead of wrapping.
    ''' </summary>
    Private MaxItems As Int16
    Private TotalValue As Single
    Private PointIndex As Integer

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this designer code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form still releases its window handle and child controls
        ' even if disposing the components throws.
        Try
            ' The container can be Nothing when no component was added to it. When disposing is
            ' False the call comes from the finalizer, so other managed objects must not be
            ' touched.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
