' Builds and resets a square term-by-term chart on this form. UpdateControlStates sets _hasData
' from the chart type in ComboBox03 and then calls LoadDataset. LoadDataset checks the two level
' combo boxes, shows a progress form, clears the form's arrays and passes them to
' ChartConfigurator.ExportReport, then fills either the 3D viewer or shows the 2D viewer.
' ResetChartView, run by Button18, re-enables the buttons, may reinitialize the 3D chart through
' UpdateChart, zeroes Values and the visible chart's data, and restarts Timer01. The form arrays
' start at index 1 while the viewer data starts at 0.
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials
Imports System.Math
Imports System.Drawing.Drawing2D
Imports bp = System.Drawing.Color
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Text

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button16 is disabled first so that only the 3D branch turns it back on.
    ''' </summary>
    Private Sub UpdateControlStates()
        Button16.Enabled = False
        ' Both branches set _hasResults and enable Button19; they differ in _hasData, which
        ' LoadDataset reads to choose the 3D path, so the flag must be set before the call.
        Select Case Me.ComboBox03.Text

            Case StringTable.GetString(-1927844832) ' 3D chart
                _hasResults = True
                _hasData = True
                Me.Button19.Enabled = True
                Me.LoadDataset() 'call subroutine to calculate and plot co-occurrences 
                Button16.Enabled = True 'permit to draw polygons
            Case Else
                _hasResults = True
                _hasData = False
                Me.Button19.Enabled = True
                Me.LoadDataset()
                Button16.Enabled = False 'No polygons for 2D charts
        End Select
        Me.Button22.Enabled = True
        Me.Button21.Enabled = True

    End Sub

    ''' <summary>
    ''' Returns early, with no arrays cleared and no progress form shown, if any check below fails.
    ''' </summary>
    Private Sub LoadDataset()
        Dim maxItems As Short
        maxItems = DataTools.MaxItemCount
        Dim innerIndex As Integer
        Dim itemTotal As Integer
        Dim resultIndex As Integer
        Dim pointIndex As Integer
        If DataTools.LanguageCodes(1) = StringTable.GetString(-1928049069) Then
            MsgBox(StringTable.GetString(-1928115833), MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' Val of non-numeric text is 0, so it fails the "< 1" test; with MaxItemCount 50, "51" is
        ' rejected and "12" passes. File number 2 is closed before leaving.
        If Val(Trim(Me.TopLevelComboBox.Text)) < 1 Or Val(Trim(Me.TopLevelComboBox.Text)) > maxItems Then
            MsgBox(DataTools.Messages(835), MsgBoxStyle.OkOnly)
            Me.TopLevelComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If
        If Val(Trim(Me.LowLevelComboBox.Text)) < 1 Or Val(Trim(Me.LowLevelComboBox.Text)) > maxItems Then
            MsgBox(DataTools.Messages(919), MsgBoxStyle.OkOnly)

            Me.LowLevelComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If
        SampleCount = 0
        _progress = 0
        DataTools.CurrentCommand = StringTable.GetString(-1928037924)
        DataTools.ProbeSize = 0
        ' ProbeSize is set to 0 before the call and read back afterwards as the item total shown
        ' on the progress form.
        DataTools.RunScalarCommand(DataTools.CurrentCommand, DataTools.ProbeSize)
        itemTotal = DataTools.ProbeSize
        My.Forms.ProgressForm.Text = DataTools.Messages(1055)
        My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(422)
        My.Forms.ProgressForm.TextLine2.Text = StringTable.GetString(-1927984994) & Str(itemTotal) & UCase(StringTable.GetString(-1928115831))
        My.Forms.ProgressForm.TextLine3.Text = UCase(DataTools.Messages(219))
        My.Forms.ProgressForm.TextLine1.Visible = True
        My.Forms.ProgressForm.TextLine2.Visible = True
        My.Forms.ProgressForm.TextLine3.Visible = True
        My.Forms.ProgressForm.Choice3.Visible = False
        My.Forms.ProgressForm.Choice1.Visible = False
        My.Forms.ProgressForm.BusyBar.Visible = False
        My.Forms.ProgressForm.OkChoice.Visible = False
        ' The busy bar is hidden and then shown again, so it ends up visible.
        My.Forms.ProgressForm.BusyBar.Visible = True
        My.Forms.ProgressForm.Show()
        My.Forms.ProgressForm.Refresh()
        'chiudere le charts !
        Me.PepsoViewer.Visible = False
        Me.PesgoViewer.Visible = False
        Me.PegoViewer.Visible = False
        Me.Pe3doViewer.Visible = False
        If _hasData Then
            ' _currentIndex is a field used as the loop counter, so after this loop it holds
            ' 100001. The large arrays are cleared only on the 3D path.
            For _currentIndex = 1 To 100000
                _firstColumn(_currentIndex) = Nothing
                Coordinates(_currentIndex) = Nothing
                _firstNames(_currentIndex) = String.Empty
                _lemmas(_currentIndex) = String.Empty
                _categories(_currentIndex) = String.Empty
            Next
        End If
        ' The 50 by 50 Values grid, RowLabels and _counts are cleared on both paths.
        For _currentIndex = 1 To 50
            RowLabels(_currentIndex) = String.Empty
            _counts(_currentIndex) = Nothing
            For innerIndex = 1 To 50
                Values(_currentIndex, innerIndex) = Nothing
            Next
        Next
        ' Everything below relies on RowLabels and DataTools.SelectedCount as they stand after
        ' this call.
        ChartConfigurator.ExportReport(Me, RowLabels, _categories, _firstColumn, Coordinates, _firstNames, _lemmas, _progress, _isLoaded, _isBusy, DataTools.SelectedCount, GroupCount, resultIndex, _hasData, ItemCount, Values, _maxValue, _countMatrix, SelectionIds, SelectionCounts, _cube)

        Me.OptionsPanel1.Visible = False
        If _hasData Then
            Me.Pe3doViewer.PePlot.PolyMode = PolyMode.ThreeDBar
            ' Setting subsets and points both to SelectedCount makes a square grid; with 3 terms,
            ' the 9 Y cells are all set to 0 next.
            Me.Pe3doViewer.PeData.Subsets = DataTools.SelectedCount ' Must set number of data subsets
            Me.Pe3doViewer.PeData.Points = DataTools.SelectedCount
            For _currentIndex = 0 To DataTools.SelectedCount - 1
                For pointIndex = 0 To DataTools.SelectedCount - 1
                    Me.Pe3doViewer.PeData.Y(_currentIndex, pointIndex) = 0 'Must set Y value ... its setting the Z axsis
                Next
            Next
            ' Viewer index i takes RowLabels(i + 1); with 3 terms, labels 0 to 2 come from
            ' RowLabels(1) to RowLabels(3).
            For _currentIndex = 0 To DataTools.SelectedCount - 1
                'ATTENTION - the Term x Term Map EXCLUDES THE FIRST ELEMENT
                Me.Pe3doViewer.PeString.PointLabels(_currentIndex) = RowLabels(_currentIndex + 1)
                Me.Pe3doViewer.PeString.SubsetLabels(_currentIndex) = RowLabels(_currentIndex + 1)
            Next _currentIndex

            Me.ConfigureChart(Me.Pe3doViewer, Me.Timer01)

            Me.PegoViewer.Visible = False
            Me.PepsoViewer.Visible = False
            Me.Pe3doViewer.Visible = True
            Me.PesgoViewer.Visible = False
        Else
            Me.PegoViewer.Visible = False
            Me.PepsoViewer.Visible = False
            Me.Pe3doViewer.Visible = False
            Me.PesgoViewer.Visible = True
        End If
        ' _counts is cleared again, for slots 1 to SelectedCount, after the chart is set up.
        For _currentIndex = 1 To DataTools.SelectedCount
            _counts(_currentIndex) = Nothing
        Next

        ' This menu option is set on the 3D viewer on both paths, even when the 2D viewer is the
        ' one shown.
        Me.Pe3doViewer.PeUserInterface.Menu.ShowTableAnnotations = MenuControl.Show
        My.Forms.ProgressForm.Close()

    End Sub

    ''' <summary>
    ''' Button18 handler. It forces _hasData on and re-enables all the chart buttons before any
    ''' redraw.
    ''' </summary>
    Private Sub ResetChartView(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button18.Click
        _isBusy = False
        _hasResults = True
        _hasData = True
        Me.Button19.Enabled = True
        Me.Button20.Enabled = True
        Me.Button21.Enabled = True
        Me.Button22.Enabled = True

        Button16.Enabled = True
        OptionsPanel1.Visible = False
        Dim pointIndex As Integer
        ' LanguageCodes(13) is emptied after it matches, so this reinitialization runs only once
        ' until the value is set again.
        If DataTools.LanguageCodes(13) = StringTable.GetString(-1928055683) Then
            DataTools.LanguageCodes(13) = String.Empty
            Me.Pe3doViewer.PeFunction.Reinitialize()
            Me.Pe3doViewer.PeFunction.ReinitializeResetImage()
            Me.Pe3doViewer.PeFunction.Reset()
            Me.Pe3doViewer.PeAnnotation.Graph.OnSurfaces = False
            Me.Pe3doViewer.PeUserInterface.Menu.AnnotationControl = False
            Me.Pe3doViewer.Visible = False
            Me.UpdateChart()
        End If
        ' And evaluates both sides. Since the earlier block may also call UpdateChart, it can run
        ' twice in one click.
        If (Not Me.ComboBox03.Text = StringTable.GetString(-1927844832) And GroupCount = 0) Then
            Me.UpdateChart()
        End If

        For _currentIndex = 1 To DataTools.SelectedCount
            _counts(_currentIndex) = Nothing
        Next
        'CHANGE THE TEXT OF NON JUST COMPUTED DATA
        If Me.ComboBox03.Text = StringTable.GetString(-1927844832) Then
            GroupCount = 0
            PesgoViewer.PeString.MainTitle = StringTable.GetString(-1928028688)
        End If

        ' Visibility is read after the steps above, which may have hidden the 3D viewer and so
        ' skip this block.
        If Me.Pe3doViewer.Visible = True Then
            Me.Pe3doViewer.PePlot.PolyMode = PolyMode.ThreeDBar
            ' Working selects table 0 and then table 1, so both annotation tables are hidden.
            Me.Pe3doViewer.PeAnnotation.Table.Working = 0
            Me.Pe3doViewer.PeAnnotation.Table.Show = False
            Me.Pe3doViewer.PeAnnotation.Table.Working = 1
            Me.Pe3doViewer.PeAnnotation.Table.Show = False


            For _currentIndex = 0 To DataTools.SelectedCount - 1
                For pointIndex = 0 To DataTools.SelectedCount - 1
                    Me.Pe3doViewer.PeData.Y(_currentIndex, pointIndex) = 0
                    ' Values uses the same one-up offset as the labels: viewer cell (0, 0) maps to
                    ' Values(1, 1).
                    Values(_currentIndex + 1, pointIndex + 1) = Nothing
                Next pointIndex
            Next _currentIndex

            Me.Pe3doViewer.PeConfigure.RenderEngine = RenderEngine.Hybrid
            ' The polygons are rebuilt from the zeroed Y data, then ResetImage and Refresh redraw
            ' the chart.
            Gigasoft.ProEssentials.Api.PEreconstruct3dpolygons( _
                 Me.Pe3doViewer.PeSpecial.HObject)
            Me.Pe3doViewer.PeFunction.ResetImage(0, 0)
            Me.Pe3doViewer.Refresh()
        End If

        If Me.PesgoViewer.Visible = True Then
            ' The default style is applied only when ComboBox02 is changed, not on every reset.
            If Not Me.ComboBox02.Text = DataTools.Messages(266) Then
                Me.ComboBox02.Text = DataTools.Messages(266)
                ChartConfigurator.ApplyDefaultStyle(PesgoViewer)
            End If

            For _currentIndex = 0 To DataTools.SelectedCount - 1
                For pointIndex = 0 To DataTools.SelectedCount - 1
                    Values(_currentIndex + 1, pointIndex + 1) = Nothing
                Next
            Next
            ' The title combines a fixed string with the upper-cased chart type from ComboBox03.
            Me.PesgoViewer.PeString.MainTitle = StringTable.GetString(-1928009347) & UCase(Me.ComboBox03.Text)
        End If
        Me.Button18.Enabled = True
        Me.Button20.Enabled = True
        ' Timer01 is re-enabled as the last step, after the data has been cleared.
        Me.Timer01.Enabled = True

    End Sub
End Class
