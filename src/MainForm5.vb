<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm5
    Inherits System.Windows.Forms.Form
    Dim _rowIndex As Integer
    Dim _lastStatus As String
    Dim _elapsedTicks As Long
    Dim _retryCount As Integer
    Dim _sortMode As Short
    Dim _lastSearch As String
    Dim _fontSizeStep As Short
    Dim _columnWidth As Short
    Dim _exportFormat As String
    Dim _cancelRequested As Boolean
    Dim _currentFilePath As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private _components As System.ComponentModel.IContainer

    Public WithEvents HelpButton As System.Windows.Forms.Button
    Public WithEvents ExitButton As System.Windows.Forms.Button
    Public WithEvents OutputButton As System.Windows.Forms.Button
    Public OpenCorpusDialog As System.Windows.Forms.OpenFileDialog
    Public SaveResultsDialog As System.Windows.Forms.SaveFileDialog
    Public FontPickerDialog As System.Windows.Forms.FontDialog
    Public ColorPickerDialog As System.Windows.Forms.ColorDialog
    Public PrintResultsDialog As System.Windows.Forms.PrintDialog
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelGrid As System.Windows.Forms.DataGridView
    ' The names the handlers reach the controls by (MainForm5.Variables.vb).
    Private ReadOnly Property GetVariablesCombo As System.Windows.Forms.ComboBox
        Get
            Return tableList
        End Get
    End Property

    Private ReadOnly Property GetRemoveVariableButton As System.Windows.Forms.Button
        Get
            Return FindInTxt_btn
        End Get
    End Property

    Private ReadOnly Property GetValuesList As System.Windows.Forms.ListBox
        Get
            Return ThesLib_lstbx
        End Get
    End Property

    Private ReadOnly Property GetValueTextBox As System.Windows.Forms.TextBox
        Get
            Return ValueTextBox1
        End Get
    End Property

    Private ReadOnly Property GetValuesGrid As System.Windows.Forms.DataGridView
        Get
            Return cancelGrid
        End Get
    End Property

    Private ReadOnly Property GetSecondModeRadio As System.Windows.Forms.RadioButton
        Get
            Return SecondModeRadio
        End Get
    End Property

    Private ReadOnly Property GetGridTabs As System.Windows.Forms.TabControl
        Get
            Return primaryTab
        End Get
    End Property

    Private ReadOnly Property GetDetailGrid As System.Windows.Forms.DataGridView
        Get
            Return itemsGrid
        End Get
    End Property

    Private ReadOnly Property GetMainGrid As System.Windows.Forms.DataGridView
        Get
            Return MainGrid
        End Get
    End Property

    Private ReadOnly Property GetResultsGrid As System.Windows.Forms.DataGridView
        Get
            Return ResultsGrid
        End Get
    End Property

    Private ReadOnly Property GetToolsMenu As System.Windows.Forms.ContextMenuStrip
        Get
            Return toolsMenu
        End Get
    End Property

    Private ReadOnly Property GetTypesLabel As System.Windows.Forms.TextBox
        Get
            Return totalLemmasCountBox
        End Get
    End Property

    Private ReadOnly Property GetTokensLabel As System.Windows.Forms.TextBox
        Get
            Return totalOccurrencesCountBox
        End Get
    End Property

    Private ReadOnly Property GetTypesStatusLabel As System.Windows.Forms.Label
        Get
            Return StatusLabel
        End Get
    End Property

    Private ReadOnly Property GetTokensStatusLabel As System.Windows.Forms.Label
        Get
            Return Output_label
        End Get
    End Property

    ''' <summary>
    ''' From phase 3 on the analysis options are locked, as UpdateControlStates locks them in
    ''' phase 3.
    ''' </summary>
    Private Sub LockAnalysisOptions()
        secondModeRadio.Enabled = False
        phoneGroup.Enabled = False
        codeTextBox.Enabled = False
        resetButton.Enabled = False
        resetButton.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Shows the variable tables listed in tableList: the combo and its remove button only when
    ''' there is one, the first selected and its values in the values list.
    ''' </summary>
    Private Sub LoadTableSelection()
        tableList.Visible = tableList.Items.Count > 0
        GetRemoveVariableButton().Visible = tableList.Items.Count > 0
        GetValuesList().Items.Clear()
        GetValueTextBox().Text = String.Empty
        If tableList.Items.Count = 0 Then Exit Sub
        tableList.SelectedIndex = 0
        DataTools.CurrentCommand = "SELECT * FROM [" & Replace(tableList.Text, "]", "]]") & "]"
        Dim values As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        For Each row As DataRow In values.Rows
            GetValuesList().Items.Add(row(0))
        Next
        GetValueTextBox().Text = CStr(values.Rows.Count)
    End Sub

    ''' <summary>
    ''' Lists the variable tables again (the tables whose names begin with the variable prefix,
    ''' as Load lists them), shows the first and refreshes the grid.
    ''' </summary>
    Private Sub ReloadData()
        Dim tables() As String = Nothing
        Dim count As Integer
        DataTools.ListTables(tables, count)
        tableList.Items.Clear()
        For _rowIndex = 0 To count
            If Strings.Left(tables(_rowIndex), 9) = StringTable.GetString(-1928184120) Then
                tableList.Items.Add(tables(_rowIndex))
            End If
        Next
        LoadTableSelection()
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' One row in itemsGrid for each variable in tableList, unchecked, after the check column
    ''' that Load adds.
    ''' </summary>
    Private Sub FillItemsGrid()
        If itemsGrid.Columns.Count < 2 Then itemsGrid.Columns.Add(New DataGridViewTextBoxColumn())
        itemsGrid.Rows.Clear()
        For Each item As Object In tableList.Items
            itemsGrid.Rows.Add(False, item)
        Next
    End Sub

    ''' <summary>
    ''' After an import: the variables and the items grid are built again.
    ''' </summary>
    Private Sub RefreshAnalysisItems()
        ReloadData()
        FillItemsGrid()
    End Sub

    ''' <summary>
    ''' The control states follow the selected tab, and the grid of that tab is drawn again.
    ''' </summary>
    Private Sub RefreshGrid()
        UpdateControlStates()
        Select Case primaryTab.SelectedIndex
            Case 0 : itemsGrid.Refresh()
            Case 1 : mainGrid.Refresh()
            Case 2 : ResultsGrid.Refresh()
        End Select
    End Sub

    Private Sub RefreshGrid(ByVal sender As Object, ByVal e As EventArgs) Handles primaryTab.SelectedIndexChanged
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' The mode chosen in modeCombo opens the grid tab of the same index.
    ''' </summary>
    Private Sub ApplyModeSelection(ByVal sender As Object, ByVal e As EventArgs) Handles modeCombo.SelectedIndexChanged
        If modeCombo.SelectedIndex >= 0 And modeCombo.SelectedIndex < primaryTab.TabCount Then
            primaryTab.SelectedIndex = modeCombo.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Before a rename or grouping is written, every word row is shown again and no longer
    ''' selected.
    ''' </summary>
    Private Sub RestoreWords()
        For Each grid As DataGridView In New DataGridView() {itemsGrid, mainGrid, ResultsGrid}
            For Each row As DataGridViewRow In grid.Rows
                row.Visible = True
            Next
            grid.ClearSelection()
        Next
    End Sub

    ''' <summary>
    ''' After a rename or grouping: the grid is refreshed and, when a word is given, its row in
    ''' mainGrid is selected and scrolled into view.
    ''' </summary>
    Private Sub ShowDistribution(Optional ByVal word As String = "")
        RefreshGrid()
        If word = String.Empty Then Exit Sub
        For Each row As DataGridViewRow In mainGrid.Rows
            For Each cell As DataGridViewCell In row.Cells
                If UCase(Convert.ToString(cell.Value)) = UCase(word) Then
                    row.Selected = True
                    mainGrid.FirstDisplayedScrollingRowIndex = row.Index
                    Exit Sub
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The grouping codes the rows selected in mainGrid; with none selected it is cancelled.
    ''' </summary>
    Private Sub CodeSelectedArea()
        _cancelRequested = (mainGrid.SelectedRows.Count = 0)
    End Sub
End Class
