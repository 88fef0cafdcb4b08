' The renamed My namespace. Every container name that the code uses (fbc, Forms, Instance, Dialogs,
' Current, ...) hands out the one shared set of form instances, My.Forms, where each form is made
' anew when it is Nothing or disposed. The aliases below point each other name at that instance.
Friend Module FormHost

    Public ReadOnly Property fbc As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property Forms As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property Instance As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property Dialogs As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property Current As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property Astuce As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property MainWindow As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property MainForm As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public Function GetForms() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Public Function GetInstance() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Public Function GetMainForm() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Public Function [Default]() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Public ReadOnly Property eav As Microsoft.VisualBasic.Devices.Computer
        Get
            Return My.Computer
        End Get
    End Property

    Public Function GetComputer() As Microsoft.VisualBasic.Devices.Computer
        Return My.Computer
    End Function

End Module

Namespace My

    Partial Friend Module MyProject

        ' The other names under which the code reaches the forms of My.Forms.
        Partial Friend NotInheritable Class MyForms

            ' The main window.
            Public ReadOnly Property fdg As MainForm8
                Get
                    Return MainForm8
                End Get
            End Property

            Public ReadOnly Property MainWindow As MainForm8
                Get
                    Return MainForm8
                End Get
            End Property

            Public ReadOnly Property StartForm As MainForm8
                Get
                    Return MainForm8
                End Get
            End Property

            Public ReadOnly Property MeForm As MainForm8
                Get
                    Return MainForm8
                End Get
            End Property

            Public ReadOnly Property ToolsWindow As MainForm8
                Get
                    Return MainForm8
                End Get
            End Property

            Public ReadOnly Property StatusForm As MainForm8
                Get
                    Return MainForm8
                End Get
            End Property

            Public Function GetMainForm() As MainForm8
                Return MainForm8
            End Function

            Public Function GetStartForm() As MainForm8
                Return MainForm8
            End Function

            ' The shared wait, progress and choice window.
            Public ReadOnly Property fdb As ProgressForm
                Get
                    Return ProgressForm
                End Get
            End Property

            Public ReadOnly Property ProgressWindow As ProgressForm
                Get
                    Return ProgressForm
                End Get
            End Property

            Public ReadOnly Property WaitForm As ProgressForm
                Get
                    Return ProgressForm
                End Get
            End Property

            Public ReadOnly Property frmm001 As ProgressForm
                Get
                    Return ProgressForm
                End Get
            End Property

            Public ReadOnly Property Form1 As ProgressForm
                Get
                    Return ProgressForm
                End Get
            End Property

            Public ReadOnly Property FindingsByVariablesForm As ProgressForm
                Get
                    Return ProgressForm
                End Get
            End Property

            Public ReadOnly Property StartupDialog As ProgressForm
                Get
                    Return ProgressForm
                End Get
            End Property

            Public Function GetWaitForm() As ProgressForm
                Return ProgressForm
            End Function

            Public Function GetProgressForm() As ProgressForm
                Return ProgressForm
            End Function

            Public Function GetChoiceDialog() As ProgressForm
                Return ProgressForm
            End Function

            ' The format dialog.
            Public ReadOnly Property fdd As FormatDialog
                Get
                    Return FormatDialog
                End Get
            End Property

            ' The asset (mode) dialog.
            Public Function ModeDialog() As AssetForm
                Return AssetForm
            End Function

            Public ReadOnly Property AssetWindow As AssetForm
                Get
                    Return AssetForm
                End Get
            End Property

            Public ReadOnly Property PreprocessingForm As AssetForm
                Get
                    Return AssetForm
                End Get
            End Property

            ' The annotation details dialog.
            Public Function NotesForm() As AnnotationDetailsDialog
                Return AnnotationDetailsDialog
            End Function

            Public Function GetConcordanceDialog() As AnnotationDetailsDialog
                Return AnnotationDetailsDialog
            End Function

            ' Existing forms under other names.
            Public ReadOnly Property ParametersForm As SettingsDialog2
                Get
                    Return SettingsDialog2
                End Get
            End Property

            Public ReadOnly Property SettingsForm As TopicPickerForm
                Get
                    Return TopicPickerForm
                End Get
            End Property

            Public Function GetSettingsDialog() As MainForm4
                Return MainForm4
            End Function

            Public Function ThresholdSelection() As SelectionDialog
                Return SelectionDialog
            End Function

            Public ReadOnly Property MultiFilterForm As GalleFen.FormTabTables
                Get
                    Return FormTabTables
                End Get
            End Property

            Public ReadOnly Property DialogAutoSample As GalleFen.FormTabTables
                Get
                    Return FormTabTables
                End Get
            End Property

            Public ReadOnly Property CorpusForm As MainForm9
                Get
                    Return MainForm9
                End Get
            End Property

            Public Function ColumnSelector() As ChartForm
                Return ChartForm
            End Function

            Public ReadOnly Property MapForm As ChartForm2
                Get
                    Return ChartForm2
                End Get
            End Property

            ' Names whose callers only close or hide the window they name: the shared wait window.
            Public Function GetConnection() As ProgressForm
                Return ProgressForm
            End Function

            Public Function GetInfoPanel() As ProgressForm
                Return ProgressForm
            End Function

            Public Function GetNetworkViewer() As ProgressForm
                Return ProgressForm
            End Function

            Public ReadOnly Property ResultForm As ProgressForm
                Get
                    Return ProgressForm
                End Get
            End Property

            Public ReadOnly Property PeriodsForm As ProgressForm
                Get
                    Return ProgressForm
                End Get
            End Property

            Public Function GetOptionsForm() As MainForm4
                Return MainForm4
            End Function

            Public Function GetComparisonChart() As GalleFen.FormTabCharts
                Return FormTabCharts
            End Function

            ' The two forms that open MainForm: ChartForm2 (table_variables) and the main window.
            Public ReadOnly Property ChartsForm As ChartForm2
                Get
                    Return ChartForm2
                End Get
            End Property

            Public ReadOnly Property EditorForm As MainForm8
                Get
                    Return MainForm8
                End Get
            End Property

            ' The tables window AnalysisForm opens as DialogAutoSample; the tables window whose
            ' Options(5) and vocabulary mode the charts share.
            Public ReadOnly Property DetailForm As GalleFen.FormTabTables
                Get
                    Return FormTabTables
                End Get
            End Property

            Public Function GetLastRowConfirmed() As GalleFen.FormTabTables
                Return FormTabTables
            End Function

            ' The network, cluster and dendrogram export window.
            Public ReadOnly Property GraphForm As ExportForm
                Get
                    Return ExportForm
                End Get
            End Property

            Public ReadOnly Property NetworkForm As ExportForm
                Get
                    Return ExportForm
                End Get
            End Property

            Public Function GetGraphDialog() As ExportForm
                Return ExportForm
            End Function

            ' The analysis window, which picks the variable and category (LanguageCodes(2) and (3))
            ' and holds the index selector.
            Public ReadOnly Property SelectionWindow As AnalysisForm
                Get
                    Return AnalysisForm
                End Get
            End Property

            Public Function NetworkDialog() As AnalysisForm
                Return AnalysisForm
            End Function

            Public ReadOnly Property OptionsForm As AnalysisForm
                Get
                    Return AnalysisForm
                End Get
            End Property

            ' The mode dialog, whose cancel leaves Progress at 15.
            Public Function ParetoIndexes() As AssetForm
                Return AssetForm
            End Function

            ' The grid dialog, which rebuilds the segment tables while DialogFlag is set.
            Public Function ImportForm() As MainForm4
                Return MainForm4
            End Function

            ' The choice dialog the caller has just shown.
            Public Function ActiveChild() As SelectionDialog
                Return SelectionDialog
            End Function

        End Class

    End Module

End Namespace
