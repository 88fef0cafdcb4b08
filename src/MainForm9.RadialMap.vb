' Builds a radial word map in a ProEssentials chart from database query results, and resets shared
' state when the form closes. LoadAndPlot runs SQL text taken from StringTable through DataTools,
' which returns values in its shared fields CurrentCommand, ScalarResult and SecondaryResult. It
' places each word on a circle at 18 degrees times its position, scales every point to the range
' -1 to 1, and passes the arrays to DataTools.PrepareChart and ChartConfigurator.ConfigureGraph.
' It then adds annotations and custom popup menus. OnFormClosed clears the DataTools values that
' LoadAndPlot reads or writes, then shows MainForm8 again.
Imports Microsoft.VisualBasic.CompilerServices
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

#Region " _____________________________________[ FormClosing and FormClosed (Exit) ]_____________________________________ "

    ''' <summary>
    ''' Resets the shared search mode and map-word flag so the next form starts from defaults. It
    ''' also clears LanguageCodes slots 1 to 20, which include slots 5 and 7 that LoadAndPlot fills
    ''' from MeasureBox and ModeBox.
    ''' </summary>
    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        DataTools.search_by = 0
        DataTools.SHOW_WORDS_ON_THE_MAP = False

        For _rowIndex = 1 To 20 '-----------------------( this array is important, since it is used globally )
            DataTools.LanguageCodes(_rowIndex) = String.Empty
        Next

        Me.Dispose()

        ' MainForm8 is reached through My.Forms, so it can still be shown and put back in the
        ' taskbar after this form has been disposed.
        My.Forms.MainForm8.Visible = True
        My.Forms.MainForm8.ShowInTaskbar = True
    End Sub

#End Region

#Region " _____________________________________[ Command (OK) to show the MAP ]_____________________________________ "

    ''' <summary>
    ''' Loads the words and their counts, turns them into polar coordinates, and configures
    ''' PeFunction1 to draw them as points with labels, annotations and custom menus. It reads
    ''' DataTools.LanguageCodes(4) for the titles and writes the form fields RecordCount,
    ''' _pointLabels, AnnotationTexts and the menu texts.
    ''' </summary>
    Private Sub LoadAndPlot()
        Dim id As Short
        Dim cmd As SqlClient.SqlDataAdapter
        Dim My_DataTable As DataTable
        Dim length_X, length_y As Double
        Dim annotation_num As Integer

        ' The control's width and height are captured first; their ratio later compresses the X
        ' coordinates so the circle keeps its shape on a non-square chart.
        length_X = PeFunction1.Width
        length_y = PeFunction1.Height

        DataTools.LanguageCodes(5) = MeasureBox.Text
        DataTools.LanguageCodes(7) = ModeBox.Text
        cmdFrequency.Visible = False

        DataTools.CurrentCommand = StringTable.Lookup(-1927808475)
        DataTools.ScalarResult = 0
        DataTools.OpenQuery(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' The statistics button is enabled only when the count returned in ScalarResult is 10 or
        ' more. The same test is repeated below with the second query's count.
        If DataTools.ScalarResult >= 10 Then
            btnStat.Enabled = True
        Else
            btnStat.Enabled = False
        End If

        DataTools.maxOccur = 1
        DataTools.Progress = 0

        ' The arrays are sized 0 to 50 and only indexes 1 to RecordCount are used, so the map
        ' assumes at most 50 words.
        Dim PX(50) As Double
        Dim PY(50) As Double
        Dim matr_corr(300) As Double

        btnCancel.Visible = True

        ' id stays 0 unless CheckTable succeeds. In that case only the cursor is reset and nothing
        ' is drawn, while btnCancel remains visible and cmdFrequency hidden.
        If DataTools.CheckTable(StringTable.Lookup(-1927863234)) Then
            id = 1
        End If

        If id < 1 Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
        Else
            DataTools.CurrentCommand = StringTable.Lookup(-1927808114)
            DataTools.ScalarResult = 0
            DataTools.OpenQuery(DataTools.CurrentCommand, DataTools.ScalarResult)
            ' When the count is zero or less, a warning built from Messages entries and
            ' LanguageCodes(4) is shown and the chart is left untouched.
            If DataTools.ScalarResult <= 0 Then
                MsgBox(DataTools.Messages(1546) & StringTable.Lookup(-1927808239) & UCase(DataTools.LanguageCodes(4)) & StringTable.Lookup(-1927808230) & DataTools.Messages(1547) & StringTable.Lookup(-1927808221) & DataTools.Messages(1548) & StringTable.Lookup(-1927808203) & DataTools.Messages(1549) & StringTable.Lookup(-1927808203), MsgBoxStyle.Exclamation, StringTable.Lookup(-1927846943))
                Exit Sub
            End If

            RecordCount = CInt(DataTools.ScalarResult)
            If RecordCount >= 10 Then
                btnStat.Enabled = True
            Else
                btnStat.Enabled = False
            End If

            For _rowIndex = 1 To 50
                PX(_rowIndex) = 0
                PY(_rowIndex) = 0
                _pointLabels(_rowIndex) = String.Empty
            Next

            ' The same command text whose count was just read is now filled into a DataTable. Row
            ' i - 1 holds word i, with the label in column 1 and its value in column 5.
            cmd = New SqlClient.SqlDataAdapter(DataTools.CurrentCommand, DataTools.ConnectionString)
            My_DataTable = New DataTable
            cmd.Fill(My_DataTable)

            ' The first row's column 5 is kept as the reference value (stored as a string) that
            ' every other radius is measured against.
            DataTools.MaxNumQWords = CStr(My_DataTable.Rows(0)(5))

            For _rowIndex = 1 To RecordCount
                ' Each label is passed through a Strings function chosen by name at run time with
                ' late binding.
                _pointLabels(_rowIndex) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.Lookup(-1927843999), New Object() {My_DataTable.Rows(_rowIndex - 1)(1)}, Nothing, Nothing, Nothing))
                ' The radius grows as the row's value shrinks: reference squared over the value.
                ' Example: reference 20 and a value of 10 give 20 * (20 / 10) = 40. The next line
                ' then forces word 1 to exactly the reference radius.
                PX(_rowIndex) = CDbl(DataTools.MaxNumQWords) * (CDbl(DataTools.MaxNumQWords) / My_DataTable.Rows(_rowIndex - 1)(5))

                If _rowIndex = 1 Then PX(_rowIndex) = CDbl(DataTools.MaxNumQWords)
            Next

            '-----------------------------------------------------------( calculate the maximum value in the scales )
            MaxAbsX = -999999
            MaxAbsY = -999999

            '-----------------------------------( create the MAP with coordinates )
            ValueIndex = 1
            For _columnIndex = 1 To RecordCount
                ' The radius is saved before PX is overwritten with its cosine part, because the
                ' sine part for PY must use the same radius.
                PreviousX = PX(ValueIndex)
                ' System.Math.Cos and Sin take radians, so the angle of 18*n degrees for word n is
                ' converted to radians first. For example, n = 1 gives cos(18°) ≈ 0.95 and sin(18°) ≈
                ' 0.31.
                PX(ValueIndex) = PX(ValueIndex) * System.Math.Cos(_columnIndex * 18 * System.Math.PI / 180)
                PY(ValueIndex) = PreviousX * System.Math.Sin(_columnIndex * 18 * System.Math.PI / 180)

                ' Only non-zero coordinates take part in the maxima. Zeros are then replaced by
                ' 0.03 so no point sits exactly on an axis.
                If PX(ValueIndex) <> 0 Then
                    If System.Math.Abs(PX(ValueIndex)) > MaxAbsX Then MaxAbsX = System.Math.Abs(PX(ValueIndex))
                End If

                If System.Math.Abs(PY(ValueIndex)) <> 0 Then
                    If System.Math.Abs(PY(ValueIndex)) > MaxAbsY Then MaxAbsY = System.Math.Abs(PY(ValueIndex))
                End If

                If PX(ValueIndex) = 0 Then PX(ValueIndex) = 0.03
                If PY(ValueIndex) = 0 Then PY(ValueIndex) = 0.03

                ' The aspect correction comes after the maximum is taken. On an 800 by 400
                ' control, X is multiplied by 0.5, so after normalising it reaches at most 0.5
                ' while Y reaches 1.
                PX(ValueIndex) = PX(ValueIndex) * (length_y / length_X)

                ValueIndex = ValueIndex + 1
            Next

            ' Dividing by the positive maxima keeps each sign and maps the largest absolute
            ' coordinate to 1. Example: PY values 31 and -15 with MaxAbsY 31 become 1 and about
            ' -0.48.
            For _rowIndex = 1 To RecordCount
                If PX(_rowIndex) <> 0 Then
                    If PX(_rowIndex) > 0 Then PX(_rowIndex) = PX(_rowIndex) / MaxAbsX
                    If PX(_rowIndex) < 0 Then PX(_rowIndex) = System.Math.Abs(PX(_rowIndex)) / System.Math.Abs(MaxAbsX) * -1
                End If

                If PY(_rowIndex) <> 0 Then
                    If PY(_rowIndex) > 0 Then PY(_rowIndex) = PY(_rowIndex) / MaxAbsY
                    If PY(_rowIndex) < 0 Then PY(_rowIndex) = System.Math.Abs(PY(_rowIndex)) / System.Math.Abs(MaxAbsY) * -1
                End If
            Next

            '------------------------------------------------------------------------------------( Initialize the Grid )
            PeFunction1.PeFunction.Reinitialize()
            PeFunction1.PeFunction.ReinitializeResetImage()
            PeFunction1.PeFunction.Reset()

            DataMode = 1
            PointCount = RecordCount
            _statusText = StringTable.Lookup(-1927866405)

            DataTools.PrepareChart(PeFunction1)
            ChartConfigurator.ConfigureGraph(PeFunction1, _pointLabels, PX, PY, matr_corr, PointCount, DataMode, _statusText)

            PeFunction1.PeString.MainTitle = UCase(DataTools.LanguageCodes(4))
            PeFunction1.PeString.SubTitle = StringTable.Lookup(-1927861869) & DataTools.Messages(218) & StringTable.Lookup(-1927847559)

            PeFunction1.PeFont.SubTitle.Font = StringTable.Lookup(-1927846798)
            PeFunction1.PeFont.MainTitle.Font = StringTable.Lookup(-1927846798)
            PeFunction1.PeFont.SizeTitleCntl = 0.8

            ' The fixed scale of plus or minus 1.2 leaves a 0.2 margin beyond the outermost
            ' normalised point on each side.
            PeFunction1.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
            PeFunction1.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
            PeFunction1.PeGrid.Configure.ManualMaxX = 1.2
            PeFunction1.PeGrid.Configure.ManualMinX = -1.2
            PeFunction1.PeGrid.Configure.ManualMaxY = 1.2
            PeFunction1.PeGrid.Configure.ManualMinY = -1.2
            PeFunction1.PeGrid.Option.ShowRYAxis = ShowAxis.Empty
            PeFunction1.PeGrid.Option.ShowTXAxis = ShowAxis.Empty

            PeFunction1.PePlot.Option.BubbleSize = BubbleSize.Large

            PeFunction1.PeFont.FontSize = FontSize.Large

            PeFunction1.PeColor.BitmapGradientMode = True
            PeFunction1.PeColor.QuickStyle = QuickStyle.LightNoBorder
            PeFunction1.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 224)

            PeFunction1.PeAnnotation.Show = True
            PeFunction1.PeFont.GraphAnnotationTextSize = 110
            PeFunction1.PeAnnotation.InFront = True
            PeFunction1.PeUserInterface.Menu.AnnotationControl = True

            AnnotationIndex = 0
            ' Four annotations are written per word plus one for the title, so five per word
            ' leaves spare room. Example: 10 words use indexes 0 to 40 of an array sized 0 to 50.
            annotation_num = RecordCount * 5
            ReDim AnnotationTexts(annotation_num)

            For _rowIndex = 1 To RecordCount

                ' Each word gets three annotations at its point, with types 5, 37 and 42. Only the
                ' type 37 one carries the label text. A fourth annotation of type 184 is placed at
                ' the origin. AnnotationTexts mirrors the text of each index.
                AnnotationTexts(AnnotationIndex) = String.Empty
                PeFunction1.PeAnnotation.Graph.X(AnnotationIndex) = PX(_rowIndex)
                PeFunction1.PeAnnotation.Graph.Y(AnnotationIndex) = PY(_rowIndex)
                PeFunction1.PeAnnotation.Graph.Type(AnnotationIndex) = 5
                PeFunction1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(100, 0, 0, 255)
                PeFunction1.PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.BehindData

                AnnotationIndex += 1
                AnnotationTexts(AnnotationIndex) = _pointLabels(_rowIndex)
                PeFunction1.PeAnnotation.Graph.X(AnnotationIndex) = PX(_rowIndex)
                PeFunction1.PeAnnotation.Graph.Y(AnnotationIndex) = PY(_rowIndex)
                PeFunction1.PeAnnotation.Graph.Type(AnnotationIndex) = 37
                PeFunction1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 0, 0, 0)
                PeFunction1.PeAnnotation.Graph.Text(AnnotationIndex) = _pointLabels(_rowIndex)
                PeFunction1.PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.BehindGrid
                PeFunction1.PeAnnotation.Graph.FontSize(AnnotationIndex) = 0.9
                PeFunction1.PeAnnotation.Graph.Bold(AnnotationIndex) = True

                AnnotationIndex += 1
                AnnotationTexts(AnnotationIndex) = String.Empty
                PeFunction1.PeAnnotation.Graph.X(AnnotationIndex) = PX(_rowIndex)
                PeFunction1.PeAnnotation.Graph.Y(AnnotationIndex) = PY(_rowIndex)
                PeFunction1.PeAnnotation.Graph.Type(AnnotationIndex) = 42
                PeFunction1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 0, 0)
                PeFunction1.PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
                PeFunction1.PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.BehindData

                AnnotationIndex += 1
                AnnotationTexts(AnnotationIndex) = String.Empty
                PeFunction1.PeAnnotation.Graph.X(AnnotationIndex) = 0
                PeFunction1.PeAnnotation.Graph.Y(AnnotationIndex) = 0
                PeFunction1.PeAnnotation.Graph.Type(AnnotationIndex) = 184
                PeFunction1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 0, 0)
                PeFunction1.PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
                PeFunction1.PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.BehindData

                ' This is set on every pass, but it is a single chart setting, so only the value
                ' False matters.
                PeFunction1.PePlot.Option.GraphDataLabels = False
                AnnotationIndex += 1
            Next

            '--- Main title 
            AnnotationTexts(AnnotationIndex) = String.Empty
            PeFunction1.PeAnnotation.Graph.X(AnnotationIndex) = 0
            PeFunction1.PeAnnotation.Graph.Y(AnnotationIndex) = 0
            PeFunction1.PeAnnotation.Graph.Type(AnnotationIndex) = 37
            PeFunction1.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(255, 0, 0, 255)
            PeFunction1.PeAnnotation.Graph.Text(AnnotationIndex) = UCase(DataTools.LanguageCodes(4))

            ' BackColor is not indexed, so this one colour applies to graph annotations in
            ' general, not just the title.
            PeFunction1.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
            PeFunction1.PeAnnotation.Graph.FontSize(AnnotationIndex) = 1.3
            PeFunction1.PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.BehindGrid

            PeFunction1.PeConfigure.BorderTypes = TABorder.NoBorder
            PeFunction1.PeColor.Text = Color.FromArgb(255, 0, 0, 0)

            PeFunction1.PeUserInterface.HotSpot.GraphAnnotation = True
            PeFunction1.PeAnnotation.Graph.Moveable = True

            '-------------------------------------------( allow to show the point popup)
            PeFunction1.PeUserInterface.HotSpot.Data = True

            PeFunction1.PeGrid.Option.AxisFormatX = False
            PeFunction1.PeUserInterface.Menu.ShowTableAnnotations = MenuControl.Hide
            PeFunction1.PeUserInterface.Allow.UserInterface = AllowUserInterface.DisableKeyboard
            PeFunction1.PeUserInterface.Allow.Popup = True
            PeFunction1.PeUserInterface.Menu.DataShadow = MenuControl.Hide
            PeFunction1.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
            PeFunction1.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
            PeFunction1.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
            PeFunction1.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
            PeFunction1.PeUserInterface.Menu.GridLine = MenuControl.Hide
            PeFunction1.PeUserInterface.Menu.PlotMethod = MenuControl.Hide
            ' The annotation menu item turned on earlier is hidden again here. The backgrounds
            ' below likewise replace the colour set earlier.
            PeFunction1.PeUserInterface.Menu.AnnotationControl = False

            PeFunction1.PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
            PeFunction1.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 204)

            ' The first custom menu text is a header followed by every label, each joined with the
            ' same StringTable separator.
            FirstMenuText = DataTools.Messages(429) & StringTable.Lookup(-1927846139) & LCase(DataTools.Messages(601))

            For _rowIndex = 1 To RecordCount
                FirstMenuText = FirstMenuText & StringTable.Lookup(-1927854615) & _pointLabels(_rowIndex)
            Next

            DataTools.CurrentCommand = StringTable.Lookup(-1927808195)
            DataTools.SecondaryResult = 0
            ' Two counts are read, one through CountRows into SecondaryResult and one through
            ' OpenQuery into ScalarResult. Their comparison decides whether the second menu gets a
            ' list of extra words.
            DataTools.CountRows(DataTools.CurrentCommand, DataTools.SecondaryResult)

            FirstRecordCount = CInt(DataTools.SecondaryResult)

            DataTools.CurrentCommand = StringTable.Lookup(-1927808797)
            DataTools.ScalarResult = 0
            DataTools.OpenQuery(DataTools.CurrentCommand, DataTools.ScalarResult)

            SecondRecordCount = CInt(DataTools.ScalarResult)

            If FirstRecordCount > SecondRecordCount Then

                SecondMenuText = DataTools.Messages(1456) & StringTable.Lookup(-1927846139) & LCase(DataTools.Messages(601))
                DataTools.CurrentCommand = StringTable.Lookup(-1927808945)
                Dim RS As New SqlClient.SqlDataAdapter(DataTools.CurrentCommand, DataTools.ConnectionString)
                Dim Dt As New DataTable
                RS.Fill(Dt)

                ' Extra labels are stored after the map's own labels in _pointLabels, starting at
                ' RecordCount + 1. The loop stops once RecordCount plus the row index passes 50.
                For _rowIndex = 0 To Dt.Rows.Count - 1

                    If RecordCount + _rowIndex > 50 Then Exit For
                    _pointLabels(RecordCount + _rowIndex + 1) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.Lookup(-1927843999), New Object() {Dt.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing))
                    SecondMenuText = SecondMenuText & StringTable.Lookup(-1927854615) & _pointLabels(RecordCount + _rowIndex + 1)
                Next

            Else
                SecondMenuText = DataTools.Messages(1456) & StringTable.Lookup(-1927846139) & LCase(DataTools.Messages(601))
            End If

            PeFunction1.PeUserInterface.Menu.CustomMenuText(0) = FirstMenuText
            PeFunction1.PeUserInterface.Menu.CustomMenuText(1) = SecondMenuText

            ' When there are no extra rows, the second custom menu is hidden instead of showing an
            ' empty list.
            If FirstRecordCount <= SecondRecordCount Then PeFunction1.PeUserInterface.Menu.CustomMenu(1, 0) = CustomMenu.Hide

            ' SecondMenuText is reused to build the text of the third custom menu from Messages
            ' entries.
            SecondMenuText = DataTools.Messages(1550)

            SecondMenuText = SecondMenuText & DataTools.Messages(953) & StringTable.Lookup(-1927854615) & DataTools.Messages(744)

            PeFunction1.PeUserInterface.Menu.CustomMenuText(2) = SecondMenuText

            PeFunction1.PeUserInterface.Cursor.PromptTracking = False

            PeFunction1.PeGrid.Option.ShowXAxis = ShowAxis.Empty
            PeFunction1.PeGrid.Option.ShowYAxis = ShowAxis.Empty

            PeFunction1.PePlot.Method = SGraphPlottingMethod.Point

            PeFunction1.Refresh()

            ' The chart is shown only if bubble_chart was already True before this call. Since
            ' bubble_chart is set True at the end, a first run draws the chart hidden.
            If DataTools.bubble_chart = True Then
                PeFunction1.Visible = True
            Else
                PeFunction1.Visible = False
            End If

            ' In demo mode the desk and background are switched to white, which needs another
            ' Refresh to repaint.
            If DataTools.IsDemoMode Then
                PeFunction1.PeColor.Desk = Color.White
                PeFunction1.PeColor.GraphBackground = Color.White
                PeFunction1.PeConfigure.BorderTypes = TABorder.NoBorder
                PeFunction1.Refresh()
            End If

            ' These shared flags mark that a map has been built, so other code reading DataTools
            ' sees the new state.
            DataTools.bubble_chart = True
            DataTools.Progress = 9
            DataTools.coword_mode_for_map = True
        End If

    End Sub

#End Region

End Class
