' The controls of GalleFen.FormBuilder under the names its InitializeComponent
' (GalleFen/FormBuilder.Designer.vb) gives them, and the Get... accessors through which the
' code reaches them. gvExcel, gvSelNameCol, gvSelCols, lbVars, lbModes, lblFileNameField
' (FormBuilder.CorpusEditing.vb) and txtOutput (FormBuilder.ButtonEvents.vb) are declared there.
Namespace GalleFen
Partial Class FormBuilder
    Inherits System.Windows.Forms.Form

    Friend WithEvents PanelToolbar As Panel
    Friend WithEvents SplitMain As SplitContainer
    Friend WithEvents PanelLeft As Panel
    Friend WithEvents PanelRight As Panel
    Friend WithEvents LabelVars As Label
    Friend WithEvents PanelModes As Panel
    Friend WithEvents LabelModes As Label
    Friend WithEvents pnSelectField As Panel
    Friend WithEvents LabelTop As Label
    Friend WithEvents pbSelCol_01 As Button
    Friend WithEvents TextPath As TextBox
    Friend WithEvents PanelCorpus As Panel
    Friend WithEvents LabelCorpus As Label
    Friend WithEvents ButtonRun As Button
    Friend WithEvents TextFilter As TextBox
    Friend WithEvents PanelFilter As Panel
    Friend WithEvents ButtonClear As Button
    Friend WithEvents LabelDetail As Label
    Friend WithEvents ContentPanel As Panel
    Friend WithEvents SplitterMain As Splitter
    Friend WithEvents PanelDetail As Panel
    Friend WithEvents CloseButton As Button
    Friend WithEvents PrintButton As Button
    Friend WithEvents ButtonExport As Button
    Friend WithEvents ButtonSave As Button
    Friend WithEvents xDrawerHelpBtn As Button
    Public WithEvents txtCorpusDetail As TextBox
    Friend WithEvents ButtonDetail As Button
    Friend WithEvents LabelFooter As Label
    Public WithEvents pbOutput As ProgressBar
    Friend WithEvents PanelFooter As Panel
    Friend WithEvents ToolbarPanel As Panel
    Friend WithEvents NavigationPanel As Panel
    Friend WithEvents TitleLabel As Label
    Friend WithEvents ButtonStop As Button
    Friend WithEvents ButtonReset As Button
    Friend WithEvents CheckOptionAlt As CheckBox
    Friend WithEvents LabelHint As Label
    Friend WithEvents LabelNote As Label
    Friend WithEvents FileTypeCombo As ComboBox
    Friend WithEvents LabelStatusText As Label
    Friend WithEvents SidePanel As Panel
    Friend WithEvents StatusPanel As Panel
    Friend WithEvents StatusLabel As Label
    Friend Shadows WithEvents HelpButton As Button
    Friend WithEvents ButtonHelp As Button
    Friend WithEvents LabelProgress As Label
    Friend WithEvents CheckOption As CheckBox
    Friend WithEvents FooterPanel As Panel
    Friend WithEvents MainPanel As Panel
    Friend WithEvents ClearButton As Button
    Friend WithEvents RefreshButton As Button
    Public WithEvents TastoCorpusDis As Button
    Friend WithEvents CorpusButton As Button
    Friend WithEvents IconList As ImageList
    Public WithEvents btnScreening As Button
    Public WithEvents btnExportExcel As Button
    Friend WithEvents SearchButton As Button
    Friend WithEvents ResetButton As Button
    Friend WithEvents OkButton As Button
    Friend WithEvents ButtonOpen As Button
    Friend WithEvents LanguageButton As Button
    Friend WithEvents ButtonClose As Button
    Friend WithEvents ButtonPanel As Panel
    Friend WithEvents ImportDialog As OpenFileDialog
    Friend WithEvents ExportDialog As SaveFileDialog
    Friend WithEvents OpenDialog As OpenFileDialog
    Friend WithEvents TemplateDialog As OpenFileDialog
    Friend WithEvents PanelMain As Panel
    Friend WithEvents BackButton As Button
    Friend WithEvents LogoPicture As PictureBox
    Friend WithEvents ScanButton As Button
    Friend WithEvents LabelStatus As Label
    Friend WithEvents PictureIcon As PictureBox
    Friend WithEvents PictureThumb As PictureBox
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents ToolTip1 As ToolTip

    ' GetCaptionLabel is the add-mode label (LabelCorpus): ApplyLocalizedTexts sets it between the
    ' add-variable label and the text panel's controls, where that label stands in the layout.
    Friend ReadOnly Property GetTemplateDialog As OpenFileDialog
        Get
            Return TemplateDialog
        End Get
    End Property
    Friend ReadOnly Property GetFileTypeCombo As ComboBox
        Get
            Return FileTypeCombo
        End Get
    End Property
    Friend ReadOnly Property GetTextPath As TextBox
        Get
            Return TextPath
        End Get
    End Property
    Friend ReadOnly Property GetClearButton As Button
        Get
            Return ClearButton
        End Get
    End Property
    Friend ReadOnly Property GetTextFilter As TextBox
        Get
            Return TextFilter
        End Get
    End Property
    Friend ReadOnly Property GetLabelStatusText As Label
        Get
            Return LabelStatusText
        End Get
    End Property
    Friend ReadOnly Property GetButtonHelp As Button
        Get
            Return ButtonHelp
        End Get
    End Property
    Friend ReadOnly Property GetPanelFooter As Panel
        Get
            Return PanelFooter
        End Get
    End Property
    Friend ReadOnly Property GetRefreshButton As Button
        Get
            Return RefreshButton
        End Get
    End Property
    Friend ReadOnly Property GetSidePanel As Panel
        Get
            Return SidePanel
        End Get
    End Property
    Friend ReadOnly Property GetSplitMain As SplitContainer
        Get
            Return SplitMain
        End Get
    End Property
    Friend ReadOnly Property GetToolbarPanel As Panel
        Get
            Return ToolbarPanel
        End Get
    End Property
    Friend ReadOnly Property GetButtonDetail As Button
        Get
            Return ButtonDetail
        End Get
    End Property
    Friend ReadOnly Property GetSearchButton As Button
        Get
            Return SearchButton
        End Get
    End Property
    Friend ReadOnly Property GetStatusPanel As Panel
        Get
            Return StatusPanel
        End Get
    End Property
    Friend ReadOnly Property GetCheckOptionAlt As CheckBox
        Get
            Return CheckOptionAlt
        End Get
    End Property
    Friend ReadOnly Property GetPanelToolbar As Panel
        Get
            Return PanelToolbar
        End Get
    End Property
    Friend ReadOnly Property GetButtonOpen As Button
        Get
            Return ButtonOpen
        End Get
    End Property
    Friend ReadOnly Property GetButtonStop As Button
        Get
            Return ButtonStop
        End Get
    End Property
    Friend ReadOnly Property GetCheckOption As CheckBox
        Get
            Return CheckOption
        End Get
    End Property
    Friend ReadOnly Property GetNavigationPanel As Panel
        Get
            Return NavigationPanel
        End Get
    End Property
    Friend ReadOnly Property GetToolTip As ToolTip
        Get
            Return ToolTip1
        End Get
    End Property
    Friend ReadOnly Property GetButtonClear As Button
        Get
            Return ButtonClear
        End Get
    End Property
    Friend ReadOnly Property GetButtonReset As Button
        Get
            Return ButtonReset
        End Get
    End Property
    Friend ReadOnly Property GetCaptionLabel As Label
        Get
            Return LabelCorpus
        End Get
    End Property
    Friend ReadOnly Property GetLabelDetail As Label
        Get
            Return LabelDetail
        End Get
    End Property
    Friend ReadOnly Property GetLabelFooter As Label
        Get
            Return LabelFooter
        End Get
    End Property
    Friend ReadOnly Property GetLabelHint As Label
        Get
            Return LabelHint
        End Get
    End Property
    Friend ReadOnly Property GetLabelModes As Label
        Get
            Return LabelModes
        End Get
    End Property
    Friend ReadOnly Property GetLabelNote As Label
        Get
            Return LabelNote
        End Get
    End Property
    Friend ReadOnly Property GetLabelProgress As Label
        Get
            Return LabelProgress
        End Get
    End Property
    Friend ReadOnly Property GetLabelStatus As Label
        Get
            Return LabelStatus
        End Get
    End Property
    Friend ReadOnly Property GetLabelTop As Label
        Get
            Return LabelTop
        End Get
    End Property
    Friend ReadOnly Property GetLabelVars As Label
        Get
            Return LabelVars
        End Get
    End Property
    Friend ReadOnly Property GetOkButton As Button
        Get
            Return OkButton
        End Get
    End Property
    Friend ReadOnly Property GetResetButton As Button
        Get
            Return ResetButton
        End Get
    End Property
    Friend ReadOnly Property GetMainPanel As Panel
        Get
            Return MainPanel
        End Get
    End Property
    Friend ReadOnly Property GetPanelDetail As Panel
        Get
            Return PanelDetail
        End Get
    End Property

End Class
End Namespace
