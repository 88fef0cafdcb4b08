Option Strict Off
Option Explicit On
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    '********************************************************************************************************
    Private Sub UpdateChart()
        Button22.Enabled = False
        Button21.Enabled = False
        Button23.Enabled = False
        _isLoaded = True
        _isBusy = True
        Dim kk As Integer
        Dim jj As Integer
        Dim b As Integer
        Dim f As Short
        Dim s As DataTable
        Dim an As DataTable
        Dim s2 As DataTable
        Dim ff As DataTable
        Dim x5 As Short
        Dim w As Boolean = RadioButton02.Checked
        '******************************************************** local networds 1
        If w = True Then

            Pe3doViewer.PePlot.PolyMode = CType(2, Gigasoft.ProEssentials.Enums.PolyMode)
            Pe3doViewer.PeAnnotation.Table.Working = 0
            Pe3doViewer.PeAnnotation.Table.Show = False

            Pe3doViewer.PeAnnotation.Table.Working = 1
            Pe3doViewer.PeAnnotation.Table.Show = False

            Pe3doViewer.PeData.Subsets = DataTools.dpb
            Pe3doViewer.PeData.Points = DataTools.dpb

        End If

        _maxValue = -99999

        'PLOT PROPERTY PER NUMEROSITA'
        w = RadioButton02.Checked

        If w = True Then

            Dim ne As Boolean = ComboBox03.Text = StringTable.bst(-1927844832)

            If ne = True Then

                _currentIndex = 0 : For kk = 0 To DataTools.dpb - 1

                    For jj = 0 To DataTools.dpb - 1 ' Colonne
                        Pe3doViewer.PeData.Y(_currentIndex, jj) = _countMatrix(_currentIndex + 1, jj + 1)
                        ne = Pe3doViewer.PeData.Y(_currentIndex, jj) > _maxValue
                        If ne = True Then
                            _maxValue = Pe3doViewer.PeData.Y(_currentIndex, jj)
                        End If
                    Next

                    _currentIndex = _currentIndex + 1
                Next

            Else

                x5 = 0
                DataTools.CurrentCommand = StringTable.bst(-1928009457) + DataTools.LanguageCodes(11) + StringTable.bst(-1928007985) + DataTools.LanguageCodes(11) + StringTable.bst(-1928007951)
                s2 = DataTools.GetDataTable(DataTools.CurrentCommand)
                For x5 = 0 To s2.Rows.Count - 1 : If Trim(s2.Rows(x5).Item(1)) = Trim(ComboBox03.Text) Then Exit For
                Next

                _currentIndex = 0 : For kk = 0 To DataTools.dpb - 1

                    For jj = 0 To DataTools.dpb - 1 ' Colonne
                        Pe3doViewer.PeData.Y(_currentIndex, jj) = _cube(x5 + 1, _currentIndex + 1, jj + 1)
                        ne = Pe3doViewer.PeData.Y(_currentIndex, jj) > _maxValue
                        If ne = True Then
                            _maxValue = Pe3doViewer.PeData.Y(_currentIndex, jj)
                        End If
                    Next

                    _currentIndex = _currentIndex + 1
                Next

            End If

        Else

            'PLOT PROPERTY PER FREQUENZE
            Dim ne As Boolean = ComboBox03.Text = StringTable.bst(-1927844832)

            If ne = True Then

                PesgoViewer.PeString.MainTitle = StringTable.bst(-1928028688)
                DataTools.CurrentCommand = StringTable.bst(-1927937294)
                b = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, b)
                ItemCount = b
                DataTools.CurrentCommand = StringTable.bst(-1928027846) + LTrim(Str(DataTools.dpb)) + StringTable.bst(-1928026396) + LTrim(Str(DataTools.dpb)) + StringTable.bst(-1928026489) + LTrim(Str(DataTools.dpb)) + StringTable.bst(-1928026472) + Trim(Str(DataTools.dpb)) + StringTable.bst(-1928026532) + Trim(Str(DataTools.dpb)) + ""
                s = DataTools.GetDataTable(DataTools.CurrentCommand)

                _currentIndex = 1 : For kk = 1 To s.Rows.Count

                    PesgoViewer.PeData.Z(0, _currentIndex - 1) = s.Rows(_currentIndex - 1).Item(1) / b
                    _counts(_currentIndex) = s.Rows(_currentIndex - 1).Item(1)

                    _currentIndex = _currentIndex + 1
                Next


            Else

                PesgoViewer.PeString.MainTitle = StringTable.bst(-1928009347) + UCase(ComboBox03.Text)

                x5 = 0
                DataTools.CurrentCommand = StringTable.bst(-1928009457) + DataTools.LanguageCodes(11) + StringTable.bst(-1928007985) + DataTools.LanguageCodes(11) + StringTable.bst(-1928007951)
                an = DataTools.GetDataTable(DataTools.CurrentCommand)
                For x5 = 0 To an.Rows.Count - 1 : If Trim(an.Rows(x5).Item(1)) = Trim(ComboBox03.Text) Then Exit For
                Next

                DataTools.CurrentCommand = StringTable.bst(-1928028792) + DataTools.LanguageCodes(11) + StringTable.bst(-1928007022) + Replace(Trim(ComboBox03.Text), "'", "''") + StringTable.bst(-1928028886)

                b = 0 : DataTools.ExecuteScalar(DataTools.CurrentCommand, b)
                DataTools.CurrentCommand = StringTable.bst(-1928027846) + Trim(Str(DataTools.dpb)) + StringTable.bst(-1928026396) + Trim(Str(DataTools.dpb)) + StringTable.bst(-1928026489) + Trim(Str(DataTools.dpb)) + StringTable.bst(-1928035601) + DataTools.LanguageCodes(11) + StringTable.bst(-1928007022) + Replace(Trim(ComboBox03.Text), "'", "''") + StringTable.bst(-1928035751) + Trim(Str(DataTools.dpb)) + ""
                s2 = DataTools.GetDataTable(DataTools.CurrentCommand)
                For _currentIndex = 1 To DataTools.dpb
                    PesgoViewer.PeData.Z(0, _currentIndex - 1) = 0
                Next

                _currentIndex = 1 : For kk = 1 To s2.Rows.Count

                    PesgoViewer.PeData.Z(0, s2.Rows(_currentIndex - 1).Item(0) - 1) = s2.Rows(_currentIndex - 1).Item(1) / b
                    _currentIndex = _currentIndex + 1
                Next


            End If


            PesgoViewer.PeAnnotation.Table.Working = 0
            PesgoViewer.PeAnnotation.Table.Rows = 0
            PesgoViewer.PeAnnotation.Table.Columns = 0


            PesgoViewer.PeAnnotation.Table.Working = 1
            PesgoViewer.PeAnnotation.Table.Rows = 0
            PesgoViewer.PeAnnotation.Table.Columns = 0
            ' Definiamo le annotazioni grafiche

            _currentIndex = 1 : For kk = 1 To DataTools.dpb
                PesgoViewer.PeAnnotation.Graph.Type(_currentIndex - 1) = 37
                PesgoViewer.PeAnnotation.Graph.Text(_currentIndex - 1) = RowLabels(_currentIndex) + StringTable.bst(-1927855088) + Format(PesgoViewer.PeData.Z(0, _currentIndex - 1) * 100, StringTable.bst(-1927843490)) + StringTable.bst(-1927854651)
                PesgoViewer.PeAnnotation.Graph.InFront(_currentIndex - 1) = CType(2, Gigasoft.ProEssentials.Enums.AnnotationInFront)
                PesgoViewer.PeFont.GraphAnnotationTextSize = 1
                PesgoViewer.PeAnnotation.Graph.Bold(_currentIndex - 1) = True
                PesgoViewer.PeAnnotation.Graph.Color(_currentIndex - 1) = Color.FromArgb(255, 0, 0, 0)
                _currentIndex = _currentIndex + 1
            Next

            f = _currentIndex + 1
            With PesgoViewer.PeAnnotation.Graph
                .X(f) = -4
                .Y(f) = -4
                .Type(f) = 41
                .Color(f) = Color.FromArgb(255, 0, 0, 255)
                .Text(f) = ""
                .InFront(f) = CType(0, Gigasoft.ProEssentials.Enums.AnnotationInFront)

                f += 1
                .X(f) = -4
                .Y(f) = -4
                .Type(f) = 185
                .Color(f) = Color.FromArgb(255, 0, 0, 255)
                .Text(f) = ""
                .InFront(f) = CType(0, Gigasoft.ProEssentials.Enums.AnnotationInFront)
            End With

            PesgoViewer.PeAnnotation.Show = True

            PesgoViewer.PeFunction.ReinitializeResetImage()
            PesgoViewer.PePlot.Method = CType(7, Gigasoft.ProEssentials.Enums.SGraphPlottingMethod)
            PesgoViewer.PeAnnotation.Graph.Show = True

        End If

        If GroupCount = 0 Then DataTools.LanguageCodes(5) = ComboBox03.Text

        Dim ne4 As Boolean = ComboBox03.Text = StringTable.bst(-1927844832)
        If ne4 = False Then
            GroupCount = SelectionIds(x5 + 1)
            ItemCount = SelectionCounts(x5 + 1)
        Else
            GroupCount = 0
            DataTools.CurrentCommand = StringTable.bst(-1928035839) + Trim(Str(DataTools.dpb)) + StringTable.bst(-1928035388)
            ItemCount = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, ItemCount)
        End If


        ne4 = DataTools.LanguageCodes(5) <> ComboBox03.Text

        If ne4 = True Then
            DataTools.LanguageCodes(5) = ComboBox03.Text
            GroupCount = 0

            For _currentIndex = 1 To DataTools.dpb
                For kk = 1 To DataTools.dpb
                    Values(_currentIndex, kk) = 0
                    _counts(_currentIndex) = 0
                Next
            Next
        End If

        Dim t2 As Short = 0

        If DataTools.TableExists(Paths(1)) = True Then t2 = 1

        If t2 = 1 Then

            DataTools.CurrentCommand = StringTable.bst(-1928035506)
            ff = DataTools.GetDataTable(DataTools.CurrentCommand)

            _currentIndex = 1 : For kk = 1 To ff.Rows.Count
                RowLabels(_currentIndex) = ff.Rows(_currentIndex - 1).Item(1)
                _currentIndex = _currentIndex + 1
            Next

        End If
        '*******************************************************
        'PLOT PROPERTY LOCAL NETWORKS
        w = RadioButton02.Checked

        If w = True Then

            ConfigureChart(Pe3doViewer, Timer01)
            Gigasoft.ProEssentials.Api.PEreconstruct3dpolygons(Pe3doViewer.PeSpecial.HObject)

            Pe3doViewer.PeFunction.ResetImage(0, 0)

            Pe3doViewer.PeFunction.ReinitializeResetImage()
            Pe3doViewer.PeColor.QuickStyle = CType(12, Gigasoft.ProEssentials.Enums.QuickStyle)
            PesgoViewer.Visible = False
            PegoViewer.Visible = False
            Pe3doViewer.Visible = True

        Else

            PesgoViewer.PeFunction.ReinitializeResetImage()
            PesgoViewer.PePlot.Method = CType(7, Gigasoft.ProEssentials.Enums.SGraphPlottingMethod)

            PesgoViewer.Visible = True
            PegoViewer.Visible = False
            Pe3doViewer.Visible = False
        End If

        Timer01.Enabled = False

    End Sub
End Class
