' A Windows Forms window whose constructor builds its controls through InitializeLayout and whose
' Dispose releases the designer component container before the base form cleans up. Most members
' are read-only properties that hand the handlers each control field under another name, and
' several names lead to one control: DiagramButton answers to two properties, and so does
' analysisButton. RedrawHeatMap reads the flag DataTools.dth and then either lets DataTools colour
' DataGridView1 by z-score or clears the cell colours it set. The field _columnIndex is that
' routine's loop counter, so the handlers share it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class MainForm6
    Inherits System.Windows.Forms.Form

    <DebuggerNonUserCode()>
    Public Sub New()
        ' The WithEvents fields (MainForm6.Controls.vb, MainForm6.FormLoad.vb) stay Nothing until they are
        ' assigned, so no code in this constructor may use them before this call.
        InitializeLayout()
    End Sub

    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs the base Dispose even when disposing the container throws, so the
        ' form's own handle is still released.
        Try
            ' On the finalizer path disposing is False and the managed container is left alone,
            ' and the Nothing check covers a form whose container was never created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Private _rowIndex As Integer
    Private _savedHeight As Integer
    ''' <summary>
    ''' This is kept at form level rather than as a local, so after RedrawHeatMap it holds
    ''' Columns.Count, which is one past the last column it cleared.
    ''' </summary>
    Private _columnIndex As Integer

    ' The names the handlers reach the controls by (MainForm6.FormLoad.vb to MainForm6.CoOccurrence.vb).
    Private ReadOnly Property GetComboBox1 As System.Windows.Forms.ComboBox
        Get
            ' Each getter reads the field at the moment of the call, so any handler that runs
            ' before InitializeLayout has assigned the field gets Nothing.
            Return ComboBox1
        End Get
    End Property

    Private ReadOnly Property GetComboBox2 As System.Windows.Forms.ComboBox
        Get
            Return ComboBox2
        End Get
    End Property

    Private ReadOnly Property GetComboBox3 As System.Windows.Forms.ComboBox
        Get
            Return ComboBox3
        End Get
    End Property

    Private ReadOnly Property GetRadioButton1 As System.Windows.Forms.RadioButton
        Get
            Return RadioButton1
        End Get
    End Property

    Private ReadOnly Property GetRadioButton2 As System.Windows.Forms.RadioButton
        Get
            Return RadioButton2
        End Get
    End Property

    Private ReadOnly Property GetRadioButton3 As System.Windows.Forms.RadioButton
        Get
            Return RadioButton3
        End Get
    End Property

    Private ReadOnly Property GetRadioButton4 As System.Windows.Forms.RadioButton
        Get
            Return RadioButton4
        End Get
    End Property

    Private ReadOnly Property GetRadioButton5 As System.Windows.Forms.RadioButton
        Get
            Return RadioButton5
        End Get
    End Property

    Private ReadOnly Property GetRadioButton6 As System.Windows.Forms.RadioButton
        Get
            Return RadioButton6
        End Get
    End Property

    Private ReadOnly Property GetTextBox1 As System.Windows.Forms.TextBox
        Get
            Return TextBox1
        End Get
    End Property

    Private ReadOnly Property GetTextBox2 As System.Windows.Forms.TextBox
        Get
            Return TextBox2
        End Get
    End Property

    Private ReadOnly Property GetWordsTextBox As System.Windows.Forms.TextBox
        Get
            Return WordsTextBox
        End Get
    End Property

    Private ReadOnly Property GetDataGridView1 As System.Windows.Forms.DataGridView
        Get
            Return DataGridView1
        End Get
    End Property

    Private ReadOnly Property GetLabel8 As System.Windows.Forms.Label
        Get
            Return Label8
        End Get
    End Property

    Private ReadOnly Property GetColorLabel As System.Windows.Forms.Label
        Get
            ' Callers of GetColorLabel receive the label field ComboBox1Label, not a separately
            ' built control.
            Return ComboBox1Label
        End Get
    End Property

    Private ReadOnly Property GetCategoryLabel As System.Windows.Forms.Label
        Get
            ' GetCategoryLabel likewise hands back the field ComboBox3Label.
            Return ComboBox3Label
        End Get
    End Property

    Private ReadOnly Property GetCategoryButton As System.Windows.Forms.Button
        Get
            ' This and _Clusters_cooccurrence_adj_matrix both return DiagramButton, so a change
            ' made through either name shows on the same button.
            Return DiagramButton
        End Get
    End Property

    Private ReadOnly Property GetDimensionButton As System.Windows.Forms.Button
        Get
            ' This and _Similarity_form both return analysisButton.
            Return analysisButton
        End Get
    End Property

    Private ReadOnly Property GetImagesButton As System.Windows.Forms.Button
        Get
            ' GetImagesButton is the name handlers use for the field Button3.
            Return Button3
        End Get
    End Property

    Private ReadOnly Property GetButton2 As System.Windows.Forms.Button
        Get
            Return Button2
        End Get
    End Property

    Private ReadOnly Property GetButton4 As System.Windows.Forms.Button
        Get
            Return Button4
        End Get
    End Property

    Private ReadOnly Property GetPanel1 As System.Windows.Forms.Panel
        Get
            Return Panel1
        End Get
    End Property

    Private ReadOnly Property GetPanel3 As System.Windows.Forms.Panel
        Get
            Return Panel3
        End Get
    End Property

    Private ReadOnly Property GetGroupBox1 As System.Windows.Forms.GroupBox
        Get
            Return GroupBox1
        End Get
    End Property

    Private ReadOnly Property GetContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
        Get
            Return ContextMenuStrip1
        End Get
    End Property

    Private ReadOnly Property GetContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
        Get
            Return ContextMenuStrip2
        End Get
    End Property

    Private ReadOnly Property GetToolStrip As System.Windows.Forms.ToolStrip
        Get
            Return toolStrip
        End Get
    End Property

    Private ReadOnly Property GetToolStripButton As System.Windows.Forms.ToolStripButton
        Get
            Return saveToolStripButton
        End Get
    End Property

    Private ReadOnly Property GetSearchTextBox As System.Windows.Forms.ToolStripTextBox
        Get
            Return searchTextBox
        End Get
    End Property

    Private ReadOnly Property _Clusters_cooccurrence_adj_matrix As System.Windows.Forms.Button
        Get
            Return DiagramButton
        End Get
    End Property

    Private ReadOnly Property _Similarity_form As System.Windows.Forms.Button
        Get
            Return analysisButton
        End Get
    End Property

    Private ReadOnly Property _Number_of_Documents As System.Windows.Forms.TextBox
        Get
            ' _Number_of_Documents exposes the text box CaseCountBox.
            Return CaseCountBox
        End Get
    End Property

    ''' <summary>
    ''' Draws the grid again after the heat-map item of the grid menu flips DataTools.dth: with
    ''' dth the cells are coloured by z-score, without it they take the grid's own colour again.
    ''' </summary>
    Private Sub RedrawHeatMap(ByVal sender As Object, ByVal e As EventArgs)
        ' A grid with fewer than two rows or two columns is left untouched and not refreshed, so a
        ' one-row grid keeps whatever colours it had.
        If GetDataGridView1().Rows.Count < 2 Or GetDataGridView1().Columns.Count < 2 Then Exit Sub
        If DataTools.dth Then
            DataTools.ColorGridByZScore(GetDataGridView1())
        Else
            For Each row As DataGridViewRow In GetDataGridView1().Rows
                ' The loop starts at column 1, so column 0 keeps its colour in both modes. With 4
                ' columns it clears columns 1 to 3 in every row.
                For _columnIndex = 1 To GetDataGridView1().Columns.Count - 1
                    ' Color.Empty removes the cell's own back colour, so the grid's default cell
                    ' style shows through again.
                    row.Cells(_columnIndex).Style.BackColor = Color.Empty
                Next
            Next
        End If
        ' Refresh repaints the grid at once, which makes the new colours visible without waiting
        ' for the next paint.
        GetDataGridView1().Refresh()
    End Sub
End Class
