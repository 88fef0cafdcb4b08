Namespace GalleFen
Partial Public Class FormTabTables
    Inherits System.Windows.Forms.Form

#Region "Controls reached through accessors"
    ' The grid of the first page (GridDati1) is the result grid of every mode: the word index of
    ' the key-word and co-word tables and the document grid of the vocabulary tables.
    Friend ReadOnly Property GetWordIndex As DataGridView
        Get
            Return GridDati1
        End Get
    End Property
    Friend ReadOnly Property GetDataGridView1 As DataGridView
        Get
            Return GridDati1
        End Get
    End Property
    Friend ReadOnly Property GetDataGridView2 As DataGridView
        Get
            Return DataGridView2
        End Get
    End Property
    Friend ReadOnly Property GetDataGridView3 As DataGridView
        Get
            Return DataGridView3
        End Get
    End Property
    Friend ReadOnly Property GetDataGridView4 As DataGridView
        Get
            Return DataGridView4
        End Get
    End Property
    Friend ReadOnly Property GetDataGridView5 As DataGridView
        Get
            Return DataGridView5
        End Get
    End Property
    Friend ReadOnly Property GetTabControl1 As TabControl
        Get
            Return TabControl1
        End Get
    End Property
    Friend ReadOnly Property GetTabPage2 As TabPage
        Get
            Return TabPage2
        End Get
    End Property
    Friend ReadOnly Property GetTabPage3 As TabPage
        Get
            Return TabPage3
        End Get
    End Property
    Friend ReadOnly Property GetToolStrip1 As ToolStrip
        Get
            Return ToolStrip1
        End Get
    End Property
    Friend ReadOnly Property GetToolStrip2 As ToolStrip
        Get
            Return ToolStrip2
        End Get
    End Property
    Friend ReadOnly Property GetCmdHtml As ToolStripButton
        Get
            Return CmdHtml
        End Get
    End Property
    Friend ReadOnly Property GetWTree As ToolStripButton
        Get
            Return WTree
        End Get
    End Property
    Friend ReadOnly Property GetTastoSalva As ToolStripButton
        Get
            Return TastoSalva
        End Get
    End Property
    ' The text (print) button of the lower tool strip, beside the hint on printing a list of terms.
    Friend ReadOnly Property GetTastoTesto As ToolStripButton
        Get
            Return ToolStripButton1
        End Get
    End Property
    Friend ReadOnly Property GetLabStrip As ToolStripLabel
        Get
            Return LabStrip
        End Get
    End Property
#End Region

#Region "Helpers"
    ''' <summary>
    ''' The hint shown in the lower tool strip: the value stored under key in the settings file (the
    ''' main window reads the same key the same way). text keeps what the caller set when nothing
    ''' is stored.
    ''' </summary>
    Private Sub TabHint(ByVal key As String, ByRef text As String)
        DataTools.ReadIniValue(key, text, DataTools.SettingsFile)
    End Sub

    ''' <summary>
    ''' Lays out the two grids LoadTables has just bound (DataGridView2 and DataGridView3, each
    ''' with its proximity column): side by side on the page, numbers right-aligned.
    ''' </summary>
    Private Sub ArrangeProximityGrids()
        For Each grid As DataGridView In New DataGridView() {DataGridView2, DataGridView3}
            grid.Width = LayoutOffsets(4)
            For Each column As DataGridViewColumn In grid.Columns
                If column.Index > 0 Then
                    column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    column.DefaultCellStyle.Format = StringTable.bst(-1927840687)
                End If
            Next
            grid.Visible = True
            grid.Refresh()
        Next
        DataGridView3.Left = LayoutOffsets(6)
    End Sub

    ''' <summary>
    ''' The vocabulary's third page: the profile grid (DataGridView4, written out by the save
    ''' button with FrequencyThreshold in its name) takes the whole page.
    ''' </summary>
    Private Sub LoadFrequencyGrid()
        DataGridView5.Visible = False
        DataGridView4.Dock = DockStyle.Fill
        DataGridView4.Visible = True
        DataGridView4.Refresh()
    End Sub

    ''' <summary>
    ''' Sentence tables open on their second page.
    ''' </summary>
    Private Sub LoadCorrectionGrid()
        LoadGridForTab1()
    End Sub

    ''' <summary>
    ''' Second page of the sentence tables: its two grids side by side.
    ''' </summary>
    Private Sub LoadGridForTab1()
        DataGridView2.Width = LayoutOffsets(4)
        DataGridView3.Width = LayoutOffsets(4)
        DataGridView3.Left = LayoutOffsets(6)
        DataGridView2.Visible = True
        DataGridView3.Visible = True
        DataGridView2.Refresh()
        DataGridView3.Refresh()
    End Sub

    ''' <summary>
    ''' First and third pages of the sentence tables: the grids of the page selected.
    ''' </summary>
    Private Sub LoadGridForOtherTabs()
        If TabControl1.SelectedIndex = 0 Then
            GridDati1.Visible = True
            GridDati1.Refresh()
        Else
            DataGridView4.Visible = True
            DataGridView5.Visible = True
            DataGridView4.Refresh()
            DataGridView5.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Documents of a cluster: the first page's grid (GridDati1), its text wrapped in the rows.
    ''' </summary>
    Private Sub DefineTextColumns()
        TabControl1.SelectedIndex = 0
        GridDati1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        GridDati1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        GridDati1.Visible = True
        GridDati1.Refresh()
    End Sub
#End Region

#Region "Export"
    ''' <summary>
    ''' Key-word tables: the word index is written to a file the user picks.
    ''' </summary>
    Private Sub ExportKeywordTables()
        Dim fileName As String = DataTools.LicenseKey & "_" & TabControl1.TabPages(0).Text
        DataTools.ExportGridToFile(GridDati1, fileName)
    End Sub

    ''' <summary>
    ''' Sentence tables: every grid of the selected page that holds data is written to a file the
    ''' user picks, named after the page.
    ''' </summary>
    Private Sub ExportSentenceTables()
        Dim page As TabPage = TabControl1.SelectedTab
        If page Is Nothing Then Exit Sub
        For Each grid As DataGridView In New DataGridView() {GridDati1, DataGridView2, DataGridView3, DataGridView4, DataGridView5}
            If page.Contains(grid) AndAlso grid.Visible AndAlso grid.DataSource IsNot Nothing Then
                Dim fileName As String = DataTools.LicenseKey & "_" & page.Text
                DataTools.ExportGridToFile(grid, fileName)
            End If
        Next
    End Sub
#End Region

End Class
End Namespace
