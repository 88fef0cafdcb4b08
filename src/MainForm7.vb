' Declares the form's controls as WithEvents fields, so any method of this class can bind to their
' events with a Handles clause, and each field stays Nothing until a control is assigned to it.
Partial Class MainForm7
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend limits access to code in the same assembly, while the Public fields below let any
    ''' code holding a form reference read or replace the control.
    ''' </summary>
    Friend WithEvents HelpToolTip As ToolTip
    ''' <summary>
    ''' Assigning a new control to a WithEvents field unhooks Handles-bound handlers from the old
    ''' control and hooks them to the new one.
    ''' </summary>
    Public WithEvents TitleTextBox As TextBox
    Friend WithEvents MainPanel As Panel
    Public WithEvents SaveButton As Button
    Public WithEvents CancelButton As Button
    Public WithEvents ResetButton As Button
    Public WithEvents BrowseButton As Button
    Public WithEvents SaveLemmasButton As Button
    Friend WithEvents ContentPanel As Panel
    Public WithEvents DeleteButton As Button
    Public WithEvents ExportButton As Button
    Public WithEvents PrintButton As Button
    Public WithEvents CloseButton As Button
    Public WithEvents OptionsGroup As GroupBox
    Public WithEvents SortComboBox As ComboBox
    Public WithEvents FilterGroup As GroupBox
    Public WithEvents FilterComboBox As ComboBox
    Friend WithEvents FooterPanel As Panel
    Public WithEvents ApplyModelButton As Button
    Public WithEvents PreviousButton As Button
    Public WithEvents SaveClassButton As Button
    Public WithEvents HelpButton As Button
    Public WithEvents UploadButton As Button
    Public WithEvents DownloadButton As Button
    Public WithEvents SelectAllButton As Button
    Public WithEvents ClearButton As Button
    Public WithEvents SearchButton As Button
    Public WithEvents OpenOthersButton As Button
    Public WithEvents DetailsGroup As GroupBox
    Public WithEvents EditButton As Button
    Public WithEvents RemoveButton As Button
    Public WithEvents LanguageComboBox As ComboBox
    Public WithEvents ScopeGroup As GroupBox
    Public WithEvents ImportButton As Button
    Public WithEvents ExitButton As Button
    Public WithEvents OkButton As Button
    Public WithEvents SubmitButton As Button
    Public WithEvents ListModeRadio As RadioButton
    Public WithEvents GridModeRadio As RadioButton
    Public WithEvents StatusLabel As Label
    Public WithEvents MessageLabel As Label
    Public WithEvents CountLabel As Label
    Friend WithEvents ToolbarPanel As Panel
    ''' <summary>
    ''' Reading this grid before a control is assigned throws a NullReferenceException.
    ''' </summary>
    Friend WithEvents ResultsGrid As DataGridView
    Friend WithEvents SidePanel As Panel
    Public WithEvents FileList As ListView

End Class
