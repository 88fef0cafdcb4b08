<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    Private RowLabels(50) As String
    Private _isReady As Boolean
    Private _selectedIndex As Integer
    Private _columnCount As Integer
    Private _currentIndex As Integer
    Private _variableCount As Integer
    Private _currentFileName As String
    Private _progress As Single
    Private _firstColumn(100000) As Single
    Private Coordinates(100000) As Single
    Private _firstNames(100000) As String
    Private _lemmas(100000) As String
    Private _categories(100000) As String
    Private _counts(50) As Integer
    Private _clusterIds(50) As Integer
    Private Values(50, 50) As Double
    Private _countMatrix(50, 50) As Integer
    Private _cube(20, 50, 50) As Integer
    Private _flags(2) As Short
    Private SelectionIds(20) As Integer
    Private SelectionCounts(20) As Integer
    Private _maxValue As Integer
    Private _autoScale As Boolean
    Private SampleCount As Integer
    Private _isLoaded As Boolean
    Private _isBusy As Boolean
    Private _hasData As Boolean
    Private ItemCount As Integer
    Private GroupCount As Integer
    Private _hasResults As Boolean
    Private Paths() As String
    Private _isInitialized As Boolean = False
    Private _resultTable As System.Data.DataTable
    Private _minValue As Single
    Private _maxValue2 As Single

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ' The controls the code uses besides the numbered set of ChartForm.vb. Where the parts named one
    ' control in several ways, the callers use the name kept here.
    Friend WithEvents PepsoViewer As Gigasoft.ProEssentials.Pepco
    Friend WithEvents DataGridView01 As System.Windows.Forms.DataGridView
    Friend WithEvents Total_dgrid As System.Windows.Forms.DataGridView
    Friend WithEvents K3_rtb_SazCases As System.Windows.Forms.RichTextBox
    Friend WithEvents K3_CheckBox_TRANSP As System.Windows.Forms.CheckBox
    Friend WithEvents ClassificationComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ClusterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TopLevelComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LowLevelComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxDocSottocorpora As System.Windows.Forms.ComboBox
    Friend WithEvents TopValuesRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ClusterRadio As System.Windows.Forms.RadioButton
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents TableButton As System.Windows.Forms.Button
    Friend WithEvents ChartButton As System.Windows.Forms.Button
    Friend WithEvents DrawButton As System.Windows.Forms.Button
    Friend WithEvents DetailsButton As System.Windows.Forms.Button
    Friend WithEvents SessionLabel As System.Windows.Forms.Label
    Friend WithEvents PathLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel1 As System.Windows.Forms.Label
    Friend WithEvents InfoLabel2 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents DocumentsLabel As System.Windows.Forms.Label
    Friend WithEvents DependentVarLabel As System.Windows.Forms.Label
    Friend WithEvents StepLabel1 As System.Windows.Forms.Label
    Friend WithEvents StepLabel2 As System.Windows.Forms.Label
    Friend WithEvents StepLabel3 As System.Windows.Forms.Label
    Friend WithEvents StepLabel4 As System.Windows.Forms.Label
    Friend WithEvents StepLabel5 As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents WaitLabel As System.Windows.Forms.Label
    Friend WithEvents Label_Totali As System.Windows.Forms.Label
    Friend WithEvents Totals_label As System.Windows.Forms.Label
    Friend WithEvents OptionsPanel1 As System.Windows.Forms.Panel
    Friend WithEvents OptionsPanel2 As System.Windows.Forms.Panel
    Friend WithEvents OptionsPanel3 As System.Windows.Forms.Panel
    Friend WithEvents ActiveDocsLabel As System.Windows.Forms.Panel
    Friend WithEvents TotalDocsLabel As System.Windows.Forms.Panel
    Friend WithEvents SecondGroupLabel As System.Windows.Forms.Panel
    Friend WithEvents HiddenCategoriesItem As System.Windows.Forms.Panel
    Friend WithEvents GridPanel As System.Windows.Forms.Panel
    Friend WithEvents ViewPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolPanel As System.Windows.Forms.Panel
    Friend WithEvents PanelPreMenu As System.Windows.Forms.Panel
    Friend WithEvents dp_Comunalities As System.Windows.Forms.Panel
    Friend WithEvents Leggimi As System.Windows.Forms.Panel
    Friend WithEvents Testata As System.Windows.Forms.Panel
    Friend WithEvents tm_nav_reports As System.Windows.Forms.Panel
    Friend WithEvents tm_nav_options As System.Windows.Forms.Panel
    Friend WithEvents CPCBARRA As System.Windows.Forms.Panel
    Friend WithEvents ModalFlagForm As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents GridContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InfoPanel As System.Windows.Forms.Panel
    Friend WithEvents InfoToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToggleInfoButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents InfoSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ReduceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnlargeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents SideFlow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ClusterFlow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents VariableFlow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents DynamicFlow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ChartArea As System.Windows.Forms.Panel

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        ' The numbered set of ChartForm.vb.
        Me.Button01 = New System.Windows.Forms.Button()
        Me.Button02 = New System.Windows.Forms.Button()
        Me.Button03 = New System.Windows.Forms.Button()
        Me.Button04 = New System.Windows.Forms.Button()
        Me.GroupBox01 = New System.Windows.Forms.GroupBox()
        Me.Button05 = New System.Windows.Forms.Button()
        Me.Button06 = New System.Windows.Forms.Button()
        Me.Button07 = New System.Windows.Forms.Button()
        Me.Button08 = New System.Windows.Forms.Button()
        Me.Button09 = New System.Windows.Forms.Button()
        Me.GroupBox02 = New System.Windows.Forms.GroupBox()
        Me.ComboBox01 = New System.Windows.Forms.ComboBox()
        Me.TextBox01 = New System.Windows.Forms.TextBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.ToolTip01 = New System.Windows.Forms.ToolTip(Me._components)
        Me.ComboBox02 = New System.Windows.Forms.ComboBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.PegoViewer = New Gigasoft.ProEssentials.Pego()
        Me.Pe3doViewer = New Gigasoft.ProEssentials.Pe3do()
        Me.PesgoViewer = New Gigasoft.ProEssentials.Pesgo()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.ImageList01 = New System.Windows.Forms.ImageList(Me._components)
        Me.Button15 = New System.Windows.Forms.Button()
        Me.PrintDialog01 = New System.Windows.Forms.PrintDialog()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.RadioButton01 = New System.Windows.Forms.RadioButton()
        Me.RadioButton02 = New System.Windows.Forms.RadioButton()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.ColorDialog01 = New System.Windows.Forms.ColorDialog()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.GroupBox03 = New System.Windows.Forms.GroupBox()
        Me.ComboBox03 = New System.Windows.Forms.ComboBox()
        Me.ComboBox04 = New System.Windows.Forms.ComboBox()
        Me.Timer01 = New System.Windows.Forms.Timer(Me._components)
        Me.ComboBox05 = New System.Windows.Forms.ComboBox()
        Me.OpenFileDialog01 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog01 = New System.Windows.Forms.SaveFileDialog()
        Me.ComboBox06 = New System.Windows.Forms.ComboBox()
        ' The rest.
        Me.PepsoViewer = New Gigasoft.ProEssentials.Pepco()
        Me.DataGridView01 = New System.Windows.Forms.DataGridView()
        Me.Total_dgrid = New System.Windows.Forms.DataGridView()
        Me.K3_rtb_SazCases = New System.Windows.Forms.RichTextBox()
        Me.K3_CheckBox_TRANSP = New System.Windows.Forms.CheckBox()
        Me.ClassificationComboBox = New System.Windows.Forms.ComboBox()
        Me.ClusterComboBox = New System.Windows.Forms.ComboBox()
        Me.TopLevelComboBox = New System.Windows.Forms.ComboBox()
        Me.LowLevelComboBox = New System.Windows.Forms.ComboBox()
        Me.ComboBoxDocSottocorpora = New System.Windows.Forms.ComboBox()
        Me.TopValuesRadio = New System.Windows.Forms.RadioButton()
        Me.ClusterRadio = New System.Windows.Forms.RadioButton()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.TableButton = New System.Windows.Forms.Button()
        Me.ChartButton = New System.Windows.Forms.Button()
        Me.DrawButton = New System.Windows.Forms.Button()
        Me.DetailsButton = New System.Windows.Forms.Button()
        Me.SessionLabel = New System.Windows.Forms.Label()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.InfoLabel1 = New System.Windows.Forms.Label()
        Me.InfoLabel2 = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.DocumentsLabel = New System.Windows.Forms.Label()
        Me.DependentVarLabel = New System.Windows.Forms.Label()
        Me.StepLabel1 = New System.Windows.Forms.Label()
        Me.StepLabel2 = New System.Windows.Forms.Label()
        Me.StepLabel3 = New System.Windows.Forms.Label()
        Me.StepLabel4 = New System.Windows.Forms.Label()
        Me.StepLabel5 = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.WaitLabel = New System.Windows.Forms.Label()
        Me.Label_Totali = New System.Windows.Forms.Label()
        Me.Totals_label = New System.Windows.Forms.Label()
        Me.OptionsPanel1 = New System.Windows.Forms.Panel()
        Me.OptionsPanel2 = New System.Windows.Forms.Panel()
        Me.OptionsPanel3 = New System.Windows.Forms.Panel()
        Me.ActiveDocsLabel = New System.Windows.Forms.Panel()
        Me.TotalDocsLabel = New System.Windows.Forms.Panel()
        Me.SecondGroupLabel = New System.Windows.Forms.Panel()
        Me.HiddenCategoriesItem = New System.Windows.Forms.Panel()
        Me.GridPanel = New System.Windows.Forms.Panel()
        Me.ViewPanel = New System.Windows.Forms.Panel()
        Me.ToolPanel = New System.Windows.Forms.Panel()
        Me.PanelPreMenu = New System.Windows.Forms.Panel()
        Me.dp_Comunalities = New System.Windows.Forms.Panel()
        Me.Leggimi = New System.Windows.Forms.Panel()
        Me.Testata = New System.Windows.Forms.Panel()
        Me.tm_nav_reports = New System.Windows.Forms.Panel()
        Me.tm_nav_options = New System.Windows.Forms.Panel()
        Me.CPCBARRA = New System.Windows.Forms.Panel()
        Me.ModalFlagForm = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.InfoPanel = New System.Windows.Forms.Panel()
        Me.InfoToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToggleInfoButton = New System.Windows.Forms.ToolStripButton()
        Me.InfoSplitButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.ReduceMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnlargeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.SidePanel = New System.Windows.Forms.Panel()
        Me.SideFlow = New System.Windows.Forms.FlowLayoutPanel()
        Me.ClusterFlow = New System.Windows.Forms.FlowLayoutPanel()
        Me.VariableFlow = New System.Windows.Forms.FlowLayoutPanel()
        Me.DynamicFlow = New System.Windows.Forms.FlowLayoutPanel()
        Me.ChartArea = New System.Windows.Forms.Panel()
        CType(Me.DataGridView01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Total_dgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InfoPanel.SuspendLayout()
        Me.InfoToolStrip.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.SideFlow.SuspendLayout()
        Me.GroupBox01.SuspendLayout()
        Me.GroupBox02.SuspendLayout()
        Me.GroupBox03.SuspendLayout()
        Me.ChartArea.SuspendLayout()
        Me.SuspendLayout()
        '
        'InfoPanel: the strip at the top, 20 high when collapsed and 60 when expanded
        '
        Me.InfoToolStrip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.InfoToolStrip.Name = "InfoToolStrip"
        Me.ToggleInfoButton.Name = "ToggleInfoButton"
        Me.ToggleInfoButton.Image = My.Resources.ExpandImage
        Me.ToggleInfoButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.InfoSplitButton.Name = "InfoSplitButton"
        Me.InfoSplitButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.InfoSplitButton.Text = "..."
        Me.ReduceMenuItem.Name = "ReduceMenuItem"
        Me.ReduceMenuItem.Text = "-"
        Me.EnlargeMenuItem.Name = "EnlargeMenuItem"
        Me.EnlargeMenuItem.Text = "+"
        Me.InfoSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReduceMenuItem, Me.EnlargeMenuItem})
        Me.InfoTextBox.Name = "InfoTextBox"
        Me.InfoTextBox.ReadOnly = True
        Me.InfoTextBox.Size = New System.Drawing.Size(600, 23)
        Me.InfoToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToggleInfoButton, Me.InfoSplitButton, Me.InfoTextBox})
        Me.InfoPanel.Controls.Add(Me.InfoToolStrip)
        Me.InfoPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.InfoPanel.Height = 20
        Me.InfoPanel.Name = "InfoPanel"
        '
        'GridContextMenu (right click on the table) and ContextMenuStrip3 (copy or save the table):
        'their item texts are set when the form loads
        '
        Me.GridContextMenu.Name = "GridContextMenu"
        Me.GridContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {New System.Windows.Forms.ToolStripMenuItem(), New System.Windows.Forms.ToolStripMenuItem(), New System.Windows.Forms.ToolStripMenuItem(), New System.Windows.Forms.ToolStripMenuItem()})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {New System.Windows.Forms.ToolStripMenuItem(), New System.Windows.Forms.ToolStripMenuItem()})
        '
        'ChartArea: the charts, the table and the text report take the same place; the code shows one
        '
        For Each chart As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Me.PegoViewer, Me.Pe3doViewer, Me.PesgoViewer, Me.PepsoViewer}
            chart.Dock = System.Windows.Forms.DockStyle.Fill
            chart.Visible = False
        Next
        Me.PegoViewer.Name = "PegoViewer"
        Me.Pe3doViewer.Name = "Pe3doViewer"
        Me.PesgoViewer.Name = "PesgoViewer"
        Me.PepsoViewer.Name = "PepsoViewer"
        Me.DataGridView01.AllowUserToAddRows = False
        Me.DataGridView01.ContextMenuStrip = Me.GridContextMenu
        Me.DataGridView01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView01.Name = "DataGridView01"
        Me.DataGridView01.Visible = False
        Me.K3_rtb_SazCases.Dock = System.Windows.Forms.DockStyle.Fill
        Me.K3_rtb_SazCases.Name = "K3_rtb_SazCases"
        Me.K3_rtb_SazCases.ReadOnly = True
        Me.K3_rtb_SazCases.Visible = False
        Me.Total_dgrid.AllowUserToAddRows = False
        Me.Total_dgrid.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Total_dgrid.Height = 80
        Me.Total_dgrid.Name = "Total_dgrid"
        Me.Total_dgrid.Visible = False
        Me.ToolPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolPanel.Height = 8
        Me.ToolPanel.Name = "ToolPanel"
        Me.ViewPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ViewPanel.Height = 8
        Me.ViewPanel.Name = "ViewPanel"
        Me.GridPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GridPanel.Height = 8
        Me.GridPanel.Name = "GridPanel"
        Me.GridPanel.Visible = False
        Me.ChartArea.Controls.Add(Me.PegoViewer)
        Me.ChartArea.Controls.Add(Me.Pe3doViewer)
        Me.ChartArea.Controls.Add(Me.PesgoViewer)
        Me.ChartArea.Controls.Add(Me.PepsoViewer)
        Me.ChartArea.Controls.Add(Me.DataGridView01)
        Me.ChartArea.Controls.Add(Me.K3_rtb_SazCases)
        Me.ChartArea.Controls.Add(Me.Total_dgrid)
        Me.ChartArea.Controls.Add(Me.GridPanel)
        Me.ChartArea.Controls.Add(Me.ViewPanel)
        Me.ChartArea.Controls.Add(Me.ToolPanel)
        Me.ChartArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartArea.Name = "ChartArea"
        '
        'GroupBox01: the cluster choices
        '
        Me.ClusterFlow.AutoSize = True
        Me.ClusterFlow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClusterFlow.Location = New System.Drawing.Point(3, 16)
        Me.ClusterFlow.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.ClusterFlow.WrapContents = False
        Me.ClusterFlow.Controls.AddRange(New System.Windows.Forms.Control() {Me.ClusterComboBox, Me.TopLevelComboBox, Me.LowLevelComboBox, Me.Button05, Me.Button06, Me.Button07, Me.Button08, Me.Button09})
        Me.GroupBox01.AutoSize = True
        Me.GroupBox01.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox01.Controls.Add(Me.ClusterFlow)
        Me.GroupBox01.Name = "GroupBox01"
        '
        'GroupBox02: the tables, variables and views
        '
        Me.VariableFlow.AutoSize = True
        Me.VariableFlow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.VariableFlow.Location = New System.Drawing.Point(3, 16)
        Me.VariableFlow.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.VariableFlow.WrapContents = False
        Me.VariableFlow.Controls.AddRange(New System.Windows.Forms.Control() {Me.ClassificationComboBox, Me.TopValuesRadio, Me.ClusterRadio, Me.ComboBox01, Me.ComboBox02, Me.ComboBox04, Me.ComboBox05, Me.ComboBox06, Me.ComboBoxDocSottocorpora, Me.DetailsButton, Me.K3_CheckBox_TRANSP})
        Me.GroupBox02.AutoSize = True
        Me.GroupBox02.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox02.Controls.Add(Me.VariableFlow)
        Me.GroupBox02.Name = "GroupBox02"
        '
        'GroupBox03: the dynamic (animated) chart
        '
        Me.DynamicFlow.AutoSize = True
        Me.DynamicFlow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DynamicFlow.Location = New System.Drawing.Point(3, 16)
        Me.DynamicFlow.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.DynamicFlow.WrapContents = False
        Me.DynamicFlow.Controls.AddRange(New System.Windows.Forms.Control() {Me.ComboBox03, Me.RadioButton01, Me.RadioButton02, Me.Button16, Me.Button17, Me.Button18, Me.Button19, Me.Button20, Me.Button21, Me.Button22, Me.Button23})
        Me.GroupBox03.AutoSize = True
        Me.GroupBox03.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox03.Controls.Add(Me.DynamicFlow)
        Me.GroupBox03.Name = "GroupBox03"
        '
        'SideFlow: everything else, one under the other in the left column
        '
        Dim index As Integer = 0
        For Each button As System.Windows.Forms.Button In New System.Windows.Forms.Button() {Me.Button01, Me.Button02, Me.Button03, Me.Button04, Me.Button05, Me.Button06, Me.Button07, Me.Button08, Me.Button09, Me.Button10, Me.Button11, Me.Button12, Me.Button13, Me.Button14, Me.Button15, Me.Button16, Me.Button17, Me.Button18, Me.Button19, Me.Button20, Me.Button21, Me.Button22, Me.Button23, Me.TableButton, Me.ChartButton, Me.DrawButton, Me.DetailsButton}
            index += 1
            button.Name = "Button" & index.ToString("00")
            button.Size = New System.Drawing.Size(220, 24)
            button.UseVisualStyleBackColor = True
        Next
        Me.TableButton.Name = "TableButton"
        Me.ChartButton.Name = "ChartButton"
        Me.DrawButton.Name = "DrawButton"
        Me.DetailsButton.Name = "DetailsButton"
        For Each combo As System.Windows.Forms.ComboBox In New System.Windows.Forms.ComboBox() {Me.ComboBox01, Me.ComboBox02, Me.ComboBox03, Me.ComboBox04, Me.ComboBox05, Me.ComboBox06, Me.ClassificationComboBox, Me.ClusterComboBox, Me.TopLevelComboBox, Me.LowLevelComboBox, Me.ComboBoxDocSottocorpora}
            combo.Size = New System.Drawing.Size(220, 21)
        Next
        Me.ComboBox01.Name = "ComboBox01"
        Me.ComboBox02.Name = "ComboBox02"
        Me.ComboBox03.Name = "ComboBox03"
        Me.ComboBox04.Name = "ComboBox04"
        Me.ComboBox05.Name = "ComboBox05"
        Me.ComboBox06.Name = "ComboBox06"
        Me.ClassificationComboBox.Name = "ClassificationComboBox"
        Me.ClusterComboBox.Name = "ClusterComboBox"
        Me.TopLevelComboBox.Name = "TopLevelComboBox"
        Me.LowLevelComboBox.Name = "LowLevelComboBox"
        Me.ComboBoxDocSottocorpora.Name = "ComboBoxDocSottocorpora"
        For Each label As System.Windows.Forms.Label In New System.Windows.Forms.Label() {Me.SessionLabel, Me.PathLabel, Me.InfoLabel1, Me.InfoLabel2, Me.CaptionLabel, Me.DocumentsLabel, Me.DependentVarLabel, Me.StepLabel1, Me.StepLabel2, Me.StepLabel3, Me.StepLabel4, Me.StepLabel5, Me.StatusLabel, Me.MessageLabel, Me.TitleLabel, Me.WaitLabel, Me.Label_Totali, Me.Totals_label}
            label.AutoSize = True
            label.MaximumSize = New System.Drawing.Size(220, 0)
        Next
        Me.SessionLabel.Name = "SessionLabel"
        Me.PathLabel.Name = "PathLabel"
        Me.StepLabel1.Name = "StepLabel1"
        Me.StepLabel2.Name = "StepLabel2"
        Me.StepLabel3.Name = "StepLabel3"
        Me.StepLabel4.Name = "StepLabel4"
        Me.StepLabel5.Name = "StepLabel5"
        For Each panel As System.Windows.Forms.Panel In New System.Windows.Forms.Panel() {Me.OptionsPanel1, Me.OptionsPanel2, Me.OptionsPanel3, Me.ActiveDocsLabel, Me.TotalDocsLabel, Me.SecondGroupLabel, Me.HiddenCategoriesItem, Me.PanelPreMenu, Me.dp_Comunalities, Me.Leggimi, Me.Testata, Me.tm_nav_reports, Me.tm_nav_options, Me.CPCBARRA, Me.ModalFlagForm}
            panel.Size = New System.Drawing.Size(220, 4)
        Next
        For Each picture As System.Windows.Forms.PictureBox In New System.Windows.Forms.PictureBox() {Me.PictureBox2, Me.PictureBox3, Me.PictureBox4, Me.PictureBox5}
            picture.Size = New System.Drawing.Size(220, 4)
        Next
        Me.TextBox01.Name = "TextBox01"
        Me.TextBox01.ReadOnly = True
        Me.TextBox01.Size = New System.Drawing.Size(220, 20)
        Me.RadioButton01.AutoSize = True
        Me.RadioButton01.Name = "RadioButton01"
        Me.RadioButton02.AutoSize = True
        Me.RadioButton02.Name = "RadioButton02"
        Me.TopValuesRadio.AutoSize = True
        Me.TopValuesRadio.Name = "TopValuesRadio"
        Me.ClusterRadio.AutoSize = True
        Me.ClusterRadio.Name = "ClusterRadio"
        Me.K3_CheckBox_TRANSP.AutoSize = True
        Me.K3_CheckBox_TRANSP.Name = "K3_CheckBox_TRANSP"
        Me.SideFlow.AutoScroll = True
        Me.SideFlow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SideFlow.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.SideFlow.WrapContents = False
        Me.SideFlow.Controls.AddRange(New System.Windows.Forms.Control() {Me.SessionLabel, Me.PathLabel, Me.TextBox01, Me.InfoLabel1, Me.InfoLabel2, Me.CaptionLabel, Me.DocumentsLabel, Me.DependentVarLabel, Me.StepLabel1, Me.StepLabel2, Me.StepLabel3, Me.StepLabel4, Me.StepLabel5, Me.StatusLabel, Me.MessageLabel, Me.TitleLabel, Me.WaitLabel, Me.Button01, Me.Button02, Me.Button03, Me.Button04, Me.GroupBox01, Me.GroupBox02, Me.GroupBox03, Me.Button10, Me.Button11, Me.Button12, Me.Button13, Me.Button14, Me.Button15, Me.TableButton, Me.ChartButton, Me.DrawButton, Me.OptionsPanel1, Me.OptionsPanel2, Me.OptionsPanel3, Me.ActiveDocsLabel, Me.TotalDocsLabel, Me.SecondGroupLabel, Me.HiddenCategoriesItem, Me.PanelPreMenu, Me.dp_Comunalities, Me.Leggimi, Me.Testata, Me.tm_nav_reports, Me.tm_nav_options, Me.CPCBARRA, Me.ModalFlagForm, Me.Label_Totali, Me.Totals_label, Me.PictureBox2, Me.PictureBox3, Me.PictureBox4, Me.PictureBox5})
        Me.SidePanel.Controls.Add(Me.SideFlow)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.SidePanel.Name = "SidePanel"
        Me.SidePanel.Width = 260
        '
        'Timer01: the step of the animated walk; RefreshChart sets the interval again on every tick
        '
        Me.Timer01.Interval = 1000
        '
        'ChartForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1200, 800)
        Me.Controls.Add(Me.ChartArea)
        Me.Controls.Add(Me.SidePanel)
        Me.Controls.Add(Me.InfoPanel)
        Me.Name = "ChartForm"
        CType(Me.DataGridView01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Total_dgrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InfoToolStrip.ResumeLayout(False)
        Me.InfoToolStrip.PerformLayout()
        Me.InfoPanel.ResumeLayout(False)
        Me.InfoPanel.PerformLayout()
        Me.GroupBox01.ResumeLayout(False)
        Me.GroupBox01.PerformLayout()
        Me.GroupBox02.ResumeLayout(False)
        Me.GroupBox02.PerformLayout()
        Me.GroupBox03.ResumeLayout(False)
        Me.GroupBox03.PerformLayout()
        Me.SideFlow.ResumeLayout(False)
        Me.SideFlow.PerformLayout()
        Me.SidePanel.ResumeLayout(False)
        Me.ChartArea.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
