Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports System.ComponentModel

Namespace GalleFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

#Region "Declaration"
    Private _initialized As Boolean
#End Region
    ''' <summary>
    ''' Sets _initialized to True before InitializeComponent runs, so the flag is already True while
    ''' the designer code builds the controls.
    ''' </summary>
    Public Sub New()
        _initialized = True
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally runs the base Dispose even if disposing the components throws.
        Try
            ' Only ToolTip1 is registered in _components. The chart controls and the tool strip
            ' sit in Controls, and the base Dispose releases them as child controls.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTabCharts))
        Me.PepcoControl = New Gigasoft.ProEssentials.Pepco()
        Me.PesgoControl = New Gigasoft.ProEssentials.Pesgo()
        Me.PegoControl = New Gigasoft.ProEssentials.Pego()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.ShortHelp = New System.Windows.Forms.Label()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.SaveButton = New System.Windows.Forms.ToolStripButton()
        Me.HistogramButton = New System.Windows.Forms.ToolStripButton()
        Me.PieButton = New System.Windows.Forms.ToolStripButton()
        Me.AggregateButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveKeyButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'PepcoControl
        '
        Me.PepcoControl.Location = New System.Drawing.Point(0, 25)
        Me.PepcoControl.Name = "Pepco1"
        Me.PepcoControl.Size = New System.Drawing.Size(601, 503)
        Me.PepcoControl.TabIndex = 16
        Me.PepcoControl.Text = "Pepco1"
        '
        'PesgoControl
        '
        Me.PesgoControl.Location = New System.Drawing.Point(0, 25)
        Me.PesgoControl.Name = "Pesgo1"
        Me.PesgoControl.Size = New System.Drawing.Size(601, 503)
        Me.PesgoControl.TabIndex = 17
        Me.PesgoControl.Text = "Pesgo1"
        '
        'PegoControl
        '
        Me.PegoControl.Location = New System.Drawing.Point(0, 25)
        Me.PegoControl.Name = "Pego1"
        Me.PegoControl.Size = New System.Drawing.Size(601, 503)
        Me.PegoControl.TabIndex = 18
        Me.PegoControl.Text = "Pego1"
        '
        'ShortHelp
        '
        Me.ShortHelp.BackColor = System.Drawing.Color.Transparent
        Me.ShortHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.ShortHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShortHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ShortHelp.Location = New System.Drawing.Point(159, 3)
        Me.ShortHelp.Name = "ShortHelp"
        Me.ShortHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShortHelp.Size = New System.Drawing.Size(400, 15)
        Me.ShortHelp.TabIndex = 19
        Me.ShortHelp.Text = "Fonte = "
        Me.ShortHelp.Visible = False
        '
        'ToolStrip
        '
        Me.ToolStrip.ImageScalingSize = New System.Drawing.Size(30, 30)
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveButton, Me.HistogramButton, Me.PieButton, Me.AggregateButton, Me.SaveKeyButton})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip1"
        Me.ToolStrip.Size = New System.Drawing.Size(594, 37)
        Me.ToolStrip.TabIndex = 20
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'SaveButton
        '
        Me.SaveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveButton.Image = My.Resources.Copy
        Me.SaveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveButton.Name = "btnSave"
        Me.SaveButton.Size = New System.Drawing.Size(34, 34)
        Me.SaveButton.Text = "HISTO"
        '
        'HistogramButton
        '
        Me.HistogramButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HistogramButton.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.HistogramButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HistogramButton.Name = "cmdHisto"
        Me.HistogramButton.Size = New System.Drawing.Size(34, 34)
        Me.HistogramButton.Text = "HISTO"
        '
        'PieButton
        '
        Me.PieButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PieButton.Image = CType(resources.GetObject("CmdPie.Image"), System.Drawing.Image)
        Me.PieButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PieButton.Name = "CmdPie"
        Me.PieButton.Size = New System.Drawing.Size(34, 34)
        Me.PieButton.Text = "PIE"
        '
        'AggregateButton
        '
        Me.AggregateButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AggregateButton.Image = CType(resources.GetObject("cmdAggrega.Image"), System.Drawing.Image)
        Me.AggregateButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AggregateButton.Name = "cmdAggrega"
        Me.AggregateButton.Size = New System.Drawing.Size(34, 34)
        Me.AggregateButton.Text = "Segmenta"
        '
        'SaveKeyButton
        '
        Me.SaveKeyButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveKeyButton.Image = CType(resources.GetObject("TastoSalva.Image"), System.Drawing.Image)
        Me.SaveKeyButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveKeyButton.Name = "TastoSalva"
        Me.SaveKeyButton.Size = New System.Drawing.Size(34, 34)
        Me.SaveKeyButton.Text = "Copia Negli Appunti"
        '
        'FormTabCharts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(594, 529)
        Me.Controls.Add(Me.ShortHelp)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.PepcoControl)
        Me.Controls.Add(Me.PegoControl)
        Me.Controls.Add(Me.PesgoControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(8, 34)
        Me.MinimizeBox = False
        Me.Name = "FormTabCharts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FormChart"
        Me.TopMost = True
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' The three chart controls share one location (0,25) and one size (601x503), so they lie on
    ''' top of each other. They were added after ShortHelp and ToolStrip in the order Pepco, Pego,
    ''' Pesgo, so Pepco is on top and Visible decides which chart the user sees.
    ''' </summary>
    Friend WithEvents PepcoControl As Gigasoft.ProEssentials.Pepco
    Friend WithEvents PesgoControl As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents PegoControl As Gigasoft.ProEssentials.Pego
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Starts hidden with the text "Fonte = " and sits in the strip area at (159,3).
    ''' </summary>
    Public WithEvents ShortHelp As System.Windows.Forms.Label
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents HistogramButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PieButton As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A click here runs ExportReport, which writes an HTML report instead of drawing a chart.
    ''' </summary>
    Friend WithEvents AggregateButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveKeyButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveButton As System.Windows.Forms.ToolStripButton

#Region "EXPORT IN HTM "
    ''' <summary>
    ''' Uses the word held in LanguageCodes(4) to name the file and to query Tabella. It writes one
    ''' HTML table row per result row: column 1 is the word, column 2 the frequency and column 3 the
    ''' percentage. Column 0 of the first row becomes the heading.
    ''' </summary>
    Private Sub ExportReport(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles AggregateButton.Click
        ' With no word selected it returns before any dialog appears, so nothing is written or
        ' opened.
        If DataTools.LanguageCodes(4) = String.Empty Then Exit Sub
        ' Default file name built from the selected word, e.g. CASA gives _CASA.htm.
        Dim doder As String = "_" + DataTools.LanguageCodes(4) + ".htm"

        Dim ao As New SaveFileDialog
        ao.FileName = doder
        ao.Filter = "HTML (*.htm)|*.htm"
        ao.Title = "Salva HTM"
        ' The dialog opens in the folder stored in DataTools.InitialDirectory.
        ao.InitialDirectory = DataTools.InitialDirectory

        ' Or evaluates both sides, so FileName is read even when the dialog is cancelled.
        If ao.ShowDialog() <> DialogResult.OK Or ao.FileName = String.Empty Then Exit Sub
        Dim nomeFile As String = ao.FileName
        DataTools.PrepareOutputFile(nomeFile)
        ' Opens in append mode, so whatever the file still holds after PrepareOutputFile stays
        ' ahead of the new report.
        Using Scrittore As New IO.StreamWriter(ao.FileName, True)
            Scrittore.WriteLine("<HTML>")
            Scrittore.WriteLine(" <HEAD>" + doder + " </HEAD>")
            ' The word is upper-cased and each quote doubled for the SQL literal, e.g. O'NEIL
            ' becomes 'O''NEIL'.
            DataTools.CurrentCommand = "SELECT * FROM Tabella WHERE Parola = '" + Replace(UCase(DataTools.LanguageCodes(4)), "'", "''") + "'"
            Dim tavola1 As Data.DataTable = DataTools.RunQuery(DataTools.CurrentCommand)
            ' MAX is the last row index; with no rows it is -1, the heading is skipped and the loop
            ' writes no rows.
            Dim MAX As Integer = tavola1.Rows.Count - 1
            Scrittore.WriteLine("<BODY>")
            ' The heading is the upper-cased column 0 of the first row, so it only appears when
            ' the query returned at least one row.
            If MAX >= 0 Then Scrittore.WriteLine("<H1> " & UCase(tavola1.Rows(0).Item(0)) & " </H1>")
            Scrittore.WriteLine("<BODY>")
            Scrittore.WriteLine("<TABLE border=1>")
            Scrittore.WriteLine("<TH>Parola</TH> <TH>Frequenza</TH> <TH>Percentuale</TH>")
            Scrittore.WriteLine("<BODY>")
            For i As Integer = 0 To MAX
                ' The last row is written bold as the total row; with a single row, that row is
                ' bold.
                If i <> MAX Then
                    ' Str puts a leading space before non-negative numbers, so a frequency of 12
                    ' is written as " 12" inside the cell.
                    Scrittore.WriteLine("<TR> <TD>" + Format(tavola1.Rows(i).Item(1), "") + " </TD> <TD>" + _
                Str(tavola1.Rows(i).Item(2)) + "</TD> <TD>" & _
                tavola1.Rows(i).Item(3) & "</TD> </TR>")
                Else
                    Scrittore.WriteLine("<TR><TD> <B> " + Format(tavola1.Rows(i).Item(1), "") + " </B></TD><TD> <B>" + _
                Str(tavola1.Rows(i).Item(2)) + " </B></TD> <TD> <B>" & _
                tavola1.Rows(i).Item(3) & " </B></TD> </TR>")
                End If

            Next
            Scrittore.WriteLine("</TABLE>")
            Scrittore.WriteLine("</HTML>")
        End Using
        ' Runs only after the Using block has closed the writer, so the file is complete when the
        ' shell opens it with its default handler.
        Process.Start(ao.FileName)
        ' Only the path that opens the report reaches this reset. The early Exit Sub returns skip
        ' it.
        Cursor.Current = Cursors.Default
    End Sub
#End Region

    ''' <summary>
    ''' Checks LanguageCodes(12) in order and the first match wins.
    ''' </summary>
    Private Sub HandleToolbarClick(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) Handles HistogramButton.Click
        ' LanguageCodes(12) holds the chart mode. Each mode calls exactly one builder and returns,
        ' and a mode that matches none of them does nothing.
        If DataTools.LanguageCodes(12) = "CProfiles" Then
            ShowComparisonChart()
            Exit Sub
        End If
        If DataTools.LanguageCodes(12) = "Cz_Frequencies" Then
            ' Only the Cz_Frequencies mode changes the window caption. It sets it to the trimmed,
            ' upper-cased Messages(34). The other modes keep the current caption.
            Text = UCase(Trim(DataTools.Messages(34)))
            ShowSummaryChart()
            Exit Sub
        End If
        If DataTools.LanguageCodes(12) = "CPieCharts" Then
            LoadChartData()
            Exit Sub
        End If
        ' Accepts both the multiplication sign and the letter x.
        If DataTools.LanguageCodes(12) = "7×24" Or DataTools.LanguageCodes(12) = "7x24" Then
            BuildBarChart()
            Exit Sub
        End If
        If DataTools.LanguageCodes(12) = "26" Then
            MyShowYearlyChartDials()
            Exit Sub
        End If
        If DataTools.LanguageCodes(12) = "161" Then
            LoadChartData2()
            Exit Sub
        End If
        If DataTools.LanguageCodes(12) = "30" Then
            PopulateChart2()
            Exit Sub
        End If
        ' While PegoControl is visible, only the LoadImage branch is skipped; all earlier branches
        ' already returned.
        If PegoControl.Visible Then Exit Sub
        ' This mode is reached only when no earlier mode matched and PegoControl is hidden.
        If DataTools.LanguageCodes(12) = "LoadImage" Then
            BuildSignificanceChart()
            Exit Sub
        End If
    End Sub

End Class
End Namespace
