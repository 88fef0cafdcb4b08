Namespace ChartLab
Partial Class FormBuilder
    Inherits System.Windows.Forms.Form

    Private WithEvents _topLeftPictureBox As PictureBox
    Private WithEvents _topRightPictureBox As PictureBox
    Private WithEvents _topCenterPictureBox As PictureBox
    Private WithEvents _topPanel As Panel
    Private WithEvents _versionLabel As Label
    Private WithEvents _mainPanel As Panel
    Private WithEvents _excelSplitContainer As SplitContainer
    Public WithEvents gvExcel As DataGridView
    Public WithEvents gvSelNameCol As DataGridView
    Public WithEvents gvSelCols As DataGridView
    Private WithEvents _excelVarsPanel As Panel
    Private WithEvents _varsPanel As Panel
    Public WithEvents lbVars As ListBox
    Private WithEvents _varsHeadLabel As Label
    Private WithEvents _modesPanel As Panel
    Public WithEvents lbModes As ListBox
    Private WithEvents _modesHeadLabel As Label
    Private WithEvents _addVarPanel As Panel
    Private WithEvents _addVarLabel As Label
    Private WithEvents _addVarButton As Button
    Private WithEvents _addVarTextBox As TextBox
    Private WithEvents _addModePanel As Panel
    Private WithEvents _addModeLabel As Label
    Private WithEvents _addModeButton As Button
    Private WithEvents _addModeTextBox As TextBox
    Private WithEvents _selColPanel As Panel
    Private WithEvents _applyModeButton As Button
    Private WithEvents _editLabel As Label
    Private WithEvents _textSplitter As Splitter
    Private WithEvents _textDetailPanel As Panel
    Private WithEvents _deleteTextButton As Button
    Private WithEvents _copyButton As Button
    Private WithEvents _pasteButton As Button
    Public WithEvents txtCorpusDetail As TextBox
    Private WithEvents _applyTextButton As Button
    Private WithEvents _editTextLabel As Label
    Public WithEvents pbOutput As ProgressBar
    Private WithEvents _excelOptPanel As Panel
    Private WithEvents _openCorpusButton As Button
    Private WithEvents _newCorpusButton As Button
    Private WithEvents _fNameLabel As Label
    Public WithEvents lblFileNameField As Label
    Private WithEvents _editColumnNamesButton As Button
    Private WithEvents _excelIdNumberCheckBox As CheckBox
    Private WithEvents _firstRowHeaderCheckBox As CheckBox
    Private WithEvents _fileNameLabel As Label
    Private WithEvents _fileNameHeadLabel As Label
    Private WithEvents _cancelOpenButton As Button
    Private WithEvents _okOpenButton As Button
    Private WithEvents _descOptLabel As Label
End Class
End Namespace
