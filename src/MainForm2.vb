<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial NotInheritable Class MainForm2
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer

    Friend WithEvents txtVariable As Label
    Friend WithEvents nItems As Label
    Friend WithEvents nContexts As Label
    Friend WithEvents PanelPuls As Panel
    Friend WithEvents TastoHTML As Button
    Friend WithEvents TastoHelp As Button
    Friend WithEvents SaveTb As Button
    Friend WithEvents rdSubset As RadioButton
    Friend WithEvents rdCorpus As RadioButton
    Friend WithEvents rdLemmas As RadioButton
    Friend WithEvents rdWords As RadioButton
    Friend WithEvents OKmin As Button
    Friend WithEvents MaxOcc As Label
    Friend WithEvents MinOcc As Label
    Friend WithEvents cMax As NumericUpDown
    Friend WithEvents cMin As NumericUpDown
    Friend WithEvents RifCorpus As TextBox
    Friend WithEvents Attendere As Label
    Friend WithEvents TastoCorpus As Button
    Friend WithEvents GroupBoxDis As GroupBox
    Friend WithEvents rdNgramDis As RadioButton
    Friend WithEvents rdWordsDis As RadioButton
    Friend WithEvents SaveCorpus As Button
    Friend WithEvents TastoHelpDis As Button
    Friend WithEvents TastoCorpusDis As Button
    Friend WithEvents UsaAuto As Button
    Friend WithEvents PanDis As Panel
    Friend WithEvents lbReplace As Label
    Friend WithEvents btnReplaceAll As Button
    Friend WithEvents btnReplace As Button
    Friend WithEvents txtReplacementText As TextBox
    Friend WithEvents btnFindNext As Button
    Friend WithEvents btnFind As Button
    Friend WithEvents chkMatchCase As CheckBox
    Friend WithEvents txtSearchTerm As TextBox
    Friend WithEvents lbSearch As Label
    Friend WithEvents SaveTbDis2 As Button
    Friend WithEvents GrMultiword As GroupBox
    Friend WithEvents btnApply As Button
    Friend WithEvents btnRead As Button
    Friend WithEvents CompDis As Button
    Friend WithEvents mnNgram As NumericUpDown
    Friend WithEvents FrameNgram As GroupBox
    Friend WithEvents NuDx As NumericUpDown
    Friend WithEvents NuSx As NumericUpDown
    Friend WithEvents SpanGo As Button
    Friend WithEvents LabDx As Label
    Friend WithEvents LabSx As Label
    Friend WithEvents lbWord As Label
    Friend WithEvents WordTree As Button
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSplitButton
    Friend WithEvents ReduceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EnlargeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As ToolStripTextBox
    Friend WithEvents ToolStripButton2 As ToolStripButton

    Private _currentWord As String
    Private _currentVariable As String
    Private _minOccurrence As Integer
    Private RowIndex As Integer
    Private _corpusFilePath As String
    Private ReportName As String
    Private ReportFileName As String
    Private _ngramLength As Integer
    Private RowText As String
    Private _leftSpan As Integer
    Private _rightSpan As Integer
    Private Words() As String
    ''' <summary>
    ''' Only these three fields get explicit starting values (0, False, False); every other field
    ''' holds its type's default, Nothing or 0, until assigned.
    ''' </summary>
    Private _currentIndex As Integer = 0
    Private _isBusy As Boolean = False
    Private _isLoaded As Boolean = False

    ''' <summary>
    ''' Every WithEvents control field is Nothing until InitializeComponent runs, so no control may
    ''' be touched before this call; assigning the fields there also attaches their Handles-clause
    ''' handlers.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Form release its own handle and child controls even if
        ' disposing the container throws.
        Try
            ' Managed components are released only on an explicit Dispose (disposing True), not
            ' from a finalizer; _components stays Nothing when nothing was added to it, hence the
            ' check.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
