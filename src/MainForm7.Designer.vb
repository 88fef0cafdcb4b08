<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _rifCorpusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _pulsePanel As System.Windows.Forms.Panel
    Friend WithEvents _exitButton As System.Windows.Forms.Button
    Friend WithEvents _helpButton As System.Windows.Forms.Button
    Friend WithEvents _saveButton As System.Windows.Forms.Button
    Friend WithEvents _validateButton As System.Windows.Forms.Button
    Friend WithEvents _saveLemmasButton As System.Windows.Forms.Button
    Friend WithEvents _topKeyPanel As System.Windows.Forms.Panel
    Friend WithEvents _saveContextButton As System.Windows.Forms.Button
    Friend WithEvents _keyClearButton As System.Windows.Forms.Button
    Friend WithEvents _keyAbilityButton As System.Windows.Forms.Button
    Friend WithEvents _newTextButton As System.Windows.Forms.Button
    Friend WithEvents _frameIndexGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _subcorpusComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _keyFrameGraphicsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _inputTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _centralPanel As System.Windows.Forms.Panel
    Friend WithEvents _applyModelButton As System.Windows.Forms.Button
    Friend WithEvents _exportDictionaryButton As System.Windows.Forms.Button
    Friend WithEvents _saveClassButton As System.Windows.Forms.Button
    Friend WithEvents _exportHtmlButton As System.Windows.Forms.Button
    Friend WithEvents _abilityButton As System.Windows.Forms.Button
    Friend WithEvents _renameButton As System.Windows.Forms.Button
    Friend WithEvents _myAnacoButton As System.Windows.Forms.Button
    Friend WithEvents _analysisButton As System.Windows.Forms.Button
    Friend WithEvents _comClearButton As System.Windows.Forms.Button
    Friend WithEvents _openOthersButton As System.Windows.Forms.Button
    Friend WithEvents _frameChartGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _mdsButton As System.Windows.Forms.Button
    Friend WithEvents _myHistoryButton As System.Windows.Forms.Button
    Friend WithEvents _newViewComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _frameTableGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _goButton As System.Windows.Forms.Button
    Friend WithEvents _contingencyVariableButton As System.Windows.Forms.Button
    Friend WithEvents _contingency2Button As System.Windows.Forms.Button
    Friend WithEvents _contingencyButton As System.Windows.Forms.Button
    Friend WithEvents _museRadioButton0 As System.Windows.Forms.RadioButton
    Friend WithEvents _museRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents _msLabel As System.Windows.Forms.Label
    Friend WithEvents _noLabel As System.Windows.Forms.Label
    Friend WithEvents _siLabel As System.Windows.Forms.Label
    Friend WithEvents _outputPanel As System.Windows.Forms.Panel
    Friend WithEvents _dataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents _keyPanel As System.Windows.Forms.Panel
    Friend WithEvents _listView As System.Windows.Forms.ListView
    Friend WithEvents _topDictionaryPanel As System.Windows.Forms.Panel
    Friend WithEvents _explain2Label As System.Windows.Forms.Label
    Friend WithEvents _explain1Label As System.Windows.Forms.Label
    Friend WithEvents _allLabel As System.Windows.Forms.Label
    Friend WithEvents _instruct3Label As System.Windows.Forms.Label
    Friend WithEvents _frameGraphicsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _objectsRadioButton0 As System.Windows.Forms.RadioButton
    Friend WithEvents _objectsRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents _objectsRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents _instruct2Label As System.Windows.Forms.Label
    Friend WithEvents _instructLabel As System.Windows.Forms.Label
    Friend WithEvents _instruct4Label As System.Windows.Forms.Label
    Friend WithEvents _indexSelectComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _emptyButton As System.Windows.Forms.Button
    Friend WithEvents _keyInstructLabel As System.Windows.Forms.Label
    Friend WithEvents _availableItemsLabel As System.Windows.Forms.Label
    Friend WithEvents _tempWLabel As System.Windows.Forms.Label
    Friend WithEvents _associateLabel As System.Windows.Forms.Label
    Friend WithEvents _keyInstruct2Label As System.Windows.Forms.Label
    Friend WithEvents _cancelledListBox As System.Windows.Forms.ListBox
    Friend WithEvents _inTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _overTreeButton As System.Windows.Forms.Button
    Friend WithEvents _toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _toolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _toolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents _reduceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _enlargeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents _toolStripButton2 As System.Windows.Forms.ToolStripButton

    Private _dialogResult As Integer
    Private _rowIndex As Integer
    Private _columnIndex As Integer
    Private _itemNames(50) As String
    Private _currentSlot As Short
    Private _flagEnabled As Boolean
    Private _lastSlot As Short
    Private _modeCode As Short
    Private _currentText As String
End Class
