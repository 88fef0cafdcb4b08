' Designer-side part of a Windows form: a constructor that builds the form, a Dispose override
' that releases the component container, a context menu and toolstrip controls, and private
' counters, labels and flags. These fields are state shared with the rest of the class, and
' nothing in this part reads or changes them after their initializers.
Imports System
Imports System.ComponentModel
Imports System.IO.StreamReader
Imports System.IO.StreamWriter
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports System.Drawing.Drawing2D.GraphicsPath
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Data.Odbc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class AnalysisForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form's Dispose run even if disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose call, where disposing is True,
            ' and only if it exists; otherwise only the base class cleanup runs.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class bind to these controls' events, and
    ''' those bindings move whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Fields without initializers start at zero, False or Nothing, so string fields hold Nothing
    ''' rather than an empty string until assigned.
    ''' </summary>
    Dim MaxValue As Integer
    Dim _firstShortCode As Short
    Dim _secondShortCode As Short
    Dim _firstLabel As String
    Dim _rowIndex As Integer
    Dim _columnIndex As Integer
    Dim _thirdIntValue As Integer
    Dim PlotMode As Short
    Dim PointCount As Integer
    Dim _fifthIntValue As Integer
    Dim PlotTitle As String
    Dim TotalSum As Integer
    Dim MenuTextOne As String
    Dim MenuTextTwo As String
    Dim _seventhIntValue As Integer
    Dim _eighthIntValue As Integer
    Dim _fifthLabel As String
    Dim _sixthLabel As String
    Dim _seventhLabel As String
    Dim _ninthIntValue As Integer
    Dim _eighthLabel As String
    Dim _dialogResult As Short
    Dim _ninthLabel As String
    Dim RowTotal As Integer
    Dim _eleventhIntValue As Integer
    Dim _isReady As Boolean
    Dim PointIndex As Integer
    Dim _thirteenthIntValue As Integer
    Dim _fourteenthIntValue As Integer
    Dim _fifteenthIntValue As Integer
    Dim _inputText As String
    Dim _sixteenthIntValue As Integer
    Dim _eleventhLabel As String
    Dim _seventeenthIntValue As Integer
    Dim _eighteenthIntValue As Integer
    Dim _nineteenthIntValue As Integer
    Dim _recordCount As Integer
    ''' <summary>
    ''' Boolean fields already default to False, so these initializers only make the starting state
    ''' explicit.
    ''' </summary>
    Dim _isBusy As Boolean = False
    Dim ExtraPromptShown As Boolean = False
    Dim _abortRequested As Boolean = False

End Class
