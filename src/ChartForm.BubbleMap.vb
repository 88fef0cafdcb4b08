' Builds a bubble-style scatter chart in PesgoViewer from two axis numbers the user enters in
' TopLevelComboBox and LowLevelComboBox. BuildGraph first checks both numbers against
' DataTools.TotalRows. It then reads the chart rows through DataTools and fills parallel 1-based
' arrays: X and Y from the chosen axis columns, labels, and a Z value that first marks selected
' items and is then replaced by each row's share of a scalar total. The arrays go to
' ChartConfigurator.ConfigureGraph, after which the method adds one coloured, movable text
' annotation per item, sets titles, menus and plotting method, and shows the chart. The shared
' _currentIndex field is the counter of every main loop, and _isInitialized gates the single call
' to SalvaGraficoWeb_UC.
Partial Friend NotInheritable Class ChartForm

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The method ends in one of two ways: an early return after a failed axis check, which shows a
    ''' message and focuses the offending combo box, or a full rebuild of PesgoViewer. Leggimi,
    ''' Testata and the other viewers end hidden either way.
    ''' </summary>
    Public Sub BuildGraph()
        Dim r1 As Short
        Dim g As Short
        Dim b As Short
        Dim tot1 As Integer
        Dim L1 As Integer
        Dim u As Integer
        Dim rw As Integer
        Dim TotRighe As Integer
        Dim tito As String
        Dim i3 As Integer
        Dim tBanane As DataTable
        Dim TabellaLocale As DataTable
        Dim tUpCases As DataTable
        Dim Contatore1 As Short
        Dim NumeroRighe As Integer
        Dim Etichette() As String
        Dim itotali2 As Integer
        Dim obj As String
        Dim sc As String
        Dim Line As String
        Dim Contatore As Short
        Dim FlagUci As Short
        Dim ContatoreIniziale As Short
        ' ArrayX, ArrayY, ArrayZ and Etichette are indexed in step from 1, so slot k always
        ' describes data row k - 1 of tBanane.
        Dim ArrayX() As Double
        Dim ArrayY() As Double
        Dim ArrayZ() As Double
        Dim iRow As Integer
        Dim co As Integer
        Dim cc As Integer
        Dim dburi As DataTable

        ' Visibility is set before validation, so PesgoViewer is the viewer shown even when the
        ' method returns early.
        Leggimi.Visible = False
        Testata.Visible = False

        If DataTools.TableExists(StringTable.GetString(-1927911672)) Then ContatoreIniziale = 1

        ComboBox05.Enabled = True
        Leggimi.Visible = False
        PegoViewer.Visible = False
        PepsoViewer.Visible = False
        PesgoViewer.Visible = True
        Pe3doViewer.Visible = False

        ReportExporter.LoadSamples()
        ' This row total bounds both axis numbers checked below.
        TotRighe = DataTools.TotalRows

        ' Val of blank or non-numeric text returns 0, which fails the lower bound; with TotRighe =
        ' 5, an entry of "0" or "6" is rejected and the method ends here.
        If Val(Trim(TopLevelComboBox.Text)) < 1 Or Val(Trim(TopLevelComboBox.Text)) > TotRighe Then
            MsgBox(DataTools.Messages(835), MsgBoxStyle.OkOnly)
            TopLevelComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If
        If Val(Trim(LowLevelComboBox.Text)) < 1 Or Val(Trim(LowLevelComboBox.Text)) > TotRighe Then
            MsgBox(DataTools.Messages(919), MsgBoxStyle.OkOnly)
            LowLevelComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If

        ' There is room for 300 rows at indices 1 to 300, and more below when the query returns
        ' more; index 0 stays unused.
        ReDim ArrayX(300), ArrayY(300), Etichette(300), ArrayZ(300)
        '
        Contatore = 0
        ' Contatore is 1 only when this table exists; together with DataTools.IsBusy and the
        ' classification choice it selects the query that loads the chart rows.
        If DataTools.TableExists(StringTable.GetString(-1927850512)) Then Contatore = 1

        DataTools.CurrentCommand = StringTable.GetString(-1928035568)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        If DataTools.IsBusy Then
            If Contatore <> 1 Then
                If ClassificationComboBox.Text = DataTools.Messages(1223) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928036099)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928036231)
                End If
            Else
                If ClassificationComboBox.Text = DataTools.Messages(1223) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928035843)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928035843)
                End If
            End If
        Else
            If Contatore <> 1 Then
                If ClassificationComboBox.Text = DataTools.Messages(1223) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928036034)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928034743)
                End If
            Else
                If ClassificationComboBox.Text = DataTools.Messages(1223) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928034340)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928034340)
                End If
            End If
        End If
        '
        tBanane = DataTools.Read_Dataset(DataTools.CurrentCommand)
        ' NumeroRighe is the number of chart items, and every later loop bound and the count
        ' passed to ConfigureGraph derive from it.
        NumeroRighe = tBanane.Rows.Count
        ' Growing the arrays to NumeroRighe gives slots 0 to NumeroRighe, which is enough for
        ' 1-based storage; ReDim without Preserve clears them, but nothing has been written yet.
        If NumeroRighe > 300 Then ReDim ArrayX(NumeroRighe), ArrayY(NumeroRighe), Etichette(NumeroRighe), ArrayZ(NumeroRighe)
        '
        FlagUci = 0
        ' FlagUci is 1 when the Paths(1) table exists, and only then is a separate query chosen;
        ' otherwise TabellaLocale is read with the command still in CurrentCommand, the same query
        ' as tBanane.
        If DataTools.TableExists(Paths(1)) Then FlagUci = 1
        If FlagUci = 1 Then
            If Not DataTools.UseLegacyConfig Then
                DataTools.CurrentCommand = StringTable.GetString(-1928035506)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928034513)
            End If
        End If
        TabellaLocale = DataTools.Read_Dataset(DataTools.CurrentCommand)
        If FlagUci = 1 Then
            ' The replacement-label table is used only if its second column has the expected name;
            ' otherwise the Paths(1) table is deleted and the labels stay as read.
            If TabellaLocale.Columns(1).ColumnName <> StringTable.GetString(-1927840578) Then
                DataTools.DeleteFile(Paths(1))
                FlagUci = 0
            End If
        End If
        '
        For Me._currentIndex = 0 To tBanane.Rows.Count - 1
            '
            iRow = CInt(1 + Val(Trim(TopLevelComboBox.Text)))
            ' Axis numbers are offset by one to become zero-based column indexes: with Top "3" and
            ' Low "1", X comes from Item(4) and Y from Item(2).
            co = CInt(1 + Val(Trim(LowLevelComboBox.Text)))
            '
            ArrayX(_currentIndex + 1) = CDbl(tBanane.Rows(_currentIndex).Item(iRow))
            ArrayY(_currentIndex + 1) = CDbl(tBanane.Rows(_currentIndex).Item(co))
            '
            Etichette(_currentIndex + 1) = CStr(tBanane.Rows(_currentIndex).Item(StringTable.GetString(-1928035073)))
            '
            If FlagUci = 1 And Strings.Left(CStr(tBanane.Rows(_currentIndex).Item(StringTable.GetString(-1928035073))), 3) = StringTable.GetString(-1927841584) Then
                ' Only labels with the matching three-character prefix are replaced, and the
                ' replacement comes from column 1 of TabellaLocale.
                If DataTools.TableExists(StringTable.GetString(-1927850512)) Then
                    ' When the table exists, the row is chosen by the label's last two characters:
                    ' a label ending in "07" gives Val 7, so row 6. Without the table, the
                    ' replacement row is the same as the data row.
                    cc = CInt(Val(Strings.Right(Etichette(_currentIndex + 1), 2)) - 1)
                    Etichette(_currentIndex + 1) = CStr(TabellaLocale.Rows(cc).Item(1))
                Else
                    Etichette(_currentIndex + 1) = CStr(TabellaLocale.Rows(_currentIndex).Item(1))
                End If
            End If
            '
            If ArrayX(_currentIndex + 1) = 0 Then ArrayX(_currentIndex + 1) = 0.001
            ' A zero coordinate is moved to 0.001, so no item lies exactly at zero on either axis.
            If ArrayY(_currentIndex + 1) = 0 Then ArrayY(_currentIndex + 1) = 0.001
            '
        Next
        '
        tot1 = _currentIndex
        ' FlagUci is recomputed because the column check above may have deleted the Paths(1)
        ' table.
        FlagUci = 0
        If DataTools.TableExists(Paths(1)) Then FlagUci = 1
        ' L1 counts the Z = 1 marks set in either branch below.
        L1 = 0
        '
        If FlagUci <> 1 Then
            ' Without the Paths(1) table, items are marked by label prefix alone; each slot is
            ' reset to 0 first, so Z ends as 1 exactly for prefixed labels.
            For i3 = 1 To tBanane.Rows.Count
                ArrayZ(i3) = 0
                If Strings.Left(Etichette(i3), 3) = StringTable.GetString(-1927841584) Then
                    L1 = L1 + 1
                    ArrayZ(i3) = 1
                End If
            Next
        Else
            ' Contatore is refreshed here and also steers the query choice after this block; when
            ' this branch is skipped, the value from the earlier table check carries over.
            Contatore = 0
            If DataTools.TableExists(StringTable.GetString(-1927850512)) Then Contatore = 1
            '
            If Not DataTools.UseLegacyConfig Then
                If Contatore = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928035198)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928021504)
                End If
            Else
                If Contatore = 1 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1928035213)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928031271)
                End If
            End If
            '
            dburi = DataTools.Read_Dataset(DataTools.CurrentCommand)
            '
            For i3 = 0 To dburi.Rows.Count - 1
                ' Each dburi row is compared against slots 1 to DataTools.ColumnNumber rather than
                ' NumeroRighe; a label held by several slots marks every one of them, and a
                ' repeated dburi row counts again in L1.
                For Me._currentIndex = 1 To DataTools.ColumnNumber
                    If Etichette(_currentIndex) = dburi.Rows(i3).Item(1) Then
                        L1 = L1 + 1
                        ' The mark goes to the slot of the matching label.
                        ArrayZ(_currentIndex) = 1
                    End If
                Next
            Next
            '
            dburi.Dispose()
            '
        End If
        '
        TabellaLocale.Dispose()
        tBanane.Dispose()
        '
        If Not DataTools.UseLegacyConfig Then
            ' The queries are assembled from string-table fragments joined with
            ' DataTools.ColumnNumber. When Contatore = 1, the scalar query also embeds that
            ' number.
            If Contatore = 1 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928034838) & Trim(Str(DataTools.ColumnNumber)) & StringTable.GetString(-1928035012)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927845561)
            End If
            ' ScalarResult is set to 0 before the scalar query, and the result becomes itotali2,
            ' the divisor for the Z shares below.
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            itotali2 = CInt(DataTools.ScalarResult)
            If Contatore = 1 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928027846) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928026396) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928026489) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928033644) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928033768) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928026532) & Trim(Str(DataTools.ColumnNumber)) & ""
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928027846) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928026396) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928026489) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928026472) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928026532) & Trim(Str(DataTools.ColumnNumber)) & ""
            End If
        Else
            If Contatore = 1 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928033387) & Trim(Str(DataTools.ColumnNumber)) & StringTable.GetString(-1928034073)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928034117)
            End If
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            itotali2 = CInt(DataTools.ScalarResult)
            If Contatore = 1 Then
                DataTools.CurrentCommand = StringTable.GetString(-1928050114) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928031349) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928026489) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928034177) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928033878) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928034047) & Trim(Str(DataTools.ColumnNumber)) & ""
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1928050114) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928031349) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928026489) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928031312) & Trim(Str(DataTools.ColumnNumber)) & _
                    StringTable.GetString(-1928034047) & Trim(Str(DataTools.ColumnNumber)) & ""
            End If
        End If
        '
        tUpCases = DataTools.Read_Dataset(DataTools.CurrentCommand)
        '
        If Not DataTools.UseLegacyConfig Then
            For rw = 0 To tUpCases.Rows.Count - 1
                ' Here every returned row overwrites its slot with its share of the total,
                ' replacing any earlier 0 or 1 mark: a value of 30 against itotali2 = 120 gives Z
                ' = 0.25.
                ArrayZ(rw + 1) = CDbl(tUpCases.Rows(rw).Item(1) / itotali2)
            Next
        Else
            For rw = 0 To tUpCases.Rows.Count - 1
                ' Here only slots marked 1 earlier receive a share, and unmarked slots stay 0. Row
                ' rw maps to slot rw + 1, so the query rows must come in the same order as the
                ' chart rows.
                If ArrayZ(rw + 1) = 1 Then
                    ArrayZ(rw + 1) = CDbl(tUpCases.Rows(rw).Item(1) / itotali2)
                End If
            Next
        End If
        '
        tUpCases.Dispose()
        '
        PesgoViewer.PeFunction.Reinitialize()
        ' The viewer is reinitialized and reset so the graph is rebuilt from a reset state before
        ' ConfigureGraph applies the new data.
        PesgoViewer.PeFunction.ReinitializeResetImage()
        PesgoViewer.PeFunction.Reset()
        Contatore1 = 1
        obj = StringTable.GetString(-1928050771)
        PesgoViewer.PeAnnotation.Show = False
        ' NumeroRighe now counts slot 0 as well: 12 data rows make it 13, which is the value
        ' passed to ConfigureGraph, and the annotation loop then runs over slots 1 to 12.
        NumeroRighe += 1
        '
        DataTools.ApplyPreferredColors(PesgoViewer)
        ChartConfigurator.ConfigureGraph(PesgoViewer, Etichette, ArrayX, ArrayY, ArrayZ, NumeroRighe, Contatore1, obj)
        '
        Rnd(-1)
        ' Rnd(-1) followed by Randomize with a number reseeds the VB random generator to a
        ' repeatable sequence, so any Rnd calls after this point give the same series on every
        ' build.
        Randomize(0)

        PesgoViewer.PeGrid.Configure.ManualScaleControlX = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
        PesgoViewer.PeGrid.Configure.ManualScaleControlY = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
        PesgoViewer.PeGrid.Configure.ManualScaleControlZ = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
        PesgoViewer.PeGrid.LineControl = CType(0, Gigasoft.ProEssentials.Enums.GridLineControl)
        '
        Leggimi.Visible = False
        Pe3doViewer.Visible = False
        PegoViewer.Visible = False
        PepsoViewer.Visible = False
        PesgoViewer.Visible = True
        '
        PesgoViewer.PeString.MainTitle = ClassificationComboBox.Text
        PesgoViewer.PeString.SubTitle = StringTable.GetString(-1927861869) & DataTools.Messages(218) & StringTable.GetString(-1927847559)
        '
        PesgoViewer.PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        PesgoViewer.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        PesgoViewer.PeFont.SizeTitleCntl = 1

        ' This subtitle replaces the one set just above. For each axis it shows the axis number
        ' followed by its DataTools.AxisInertia value, formatted with a string-table pattern.
        PesgoViewer.PeString.SubTitle = StringTable.GetString(-1927848409) & Str(Val(Trim(TopLevelComboBox.Text))) & StringTable.GetString(-1927855088) & _
            String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(Val(Trim(TopLevelComboBox.Text))))) & _
            StringTable.GetString(-1927855064) & Str(Val(Trim(LowLevelComboBox.Text))) & StringTable.GetString(-1927855088) & _
            String.Format(StringTable.GetString(-1927855079), DataTools.AxisInertia(CInt(Val(Trim(LowLevelComboBox.Text))))) & _
            StringTable.GetString(-1927854651)
        '
        u = 0
        ' u runs one behind the slot index, so annotation u and point colour u belong to slot u +
        ' 1. Each item gets its own colour and a text annotation at its X, Y position.
        For Me._currentIndex = 1 To NumeroRighe - 1
            '
            ChartConfigurator.GenerateUniqueRandomValues(NumeroRighe, r1, g, b)
            PesgoViewer.PeColor.PointColors(0, u) = Color.FromArgb(255, r1, g, b)
            '
            PesgoViewer.PeAnnotation.Graph.X(u) = ArrayX(_currentIndex)
            PesgoViewer.PeAnnotation.Graph.Y(u) = ArrayY(_currentIndex)
            PesgoViewer.PeAnnotation.Graph.Type(u) = 37
            '
            PesgoViewer.PeAnnotation.Graph.Text(u) = Etichette(_currentIndex)
            '
            PesgoViewer.PeAnnotation.Graph.InFront(u) = CType(2, Gigasoft.ProEssentials.Enums.AnnotationInFront)
            '
            PesgoViewer.PeFont.GraphAnnotationTextSize = 100
            PesgoViewer.PeAnnotation.Graph.Bold(u) = True
            ' Annotations are turned on only inside this loop, so with no data rows they stay
            ' hidden as set before ConfigureGraph.
            PesgoViewer.PeAnnotation.Show = True
            u = u + 1
        Next
        '
        PesgoViewer.PePlot.Option.GraphDataLabels = False
        '
        PesgoViewer.PeAnnotation.Graph.Moveable = True

        PesgoViewer.PeUserInterface.HotSpot.Data = False
        ' Hot spots are enabled for annotations and disabled for data points, which fits the
        ' annotations being made movable above.
        PesgoViewer.PeUserInterface.HotSpot.GraphAnnotation = True
        '
        PesgoViewer.PeFont.FontSize = CType(1, Gigasoft.ProEssentials.Enums.FontSize)
        PesgoViewer.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        '
        tito = Trim(TopLevelComboBox.Text) & StringTable.GetString(-1927855096) & Trim(LowLevelComboBox.Text)
        '
        PesgoViewer.PeUserInterface.Cursor.PromptTracking = False
        '
        PesgoViewer.PeUserInterface.Menu.DataShadow = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        PesgoViewer.PeUserInterface.Menu.DataPrecision = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        PesgoViewer.PeUserInterface.Menu.IncludeDataLabels = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        PesgoViewer.PeUserInterface.Menu.MarkDataPoints = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        PesgoViewer.PeUserInterface.Menu.ShowLegend = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        PesgoViewer.PeUserInterface.Menu.PlotMethod = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        '
        PesgoViewer.PePlot.Allow.Bubble = True
        ' The custom menu texts are built from localized DataTools.Messages entries joined with
        ' the same string-table piece.
        sc = DataTools.Messages(1445) & StringTable.GetString(-1927854615) & DataTools.Messages(205) & StringTable.GetString(-1927854615) & DataTools.Messages(174)
        '
        PesgoViewer.PeUserInterface.Menu.CustomMenuText(0) = sc
        '
        If ClassificationComboBox.Text <> DataTools.Messages(1247) Then
            ' Every classification except the one equal to Messages(1247) gets two extra custom
            ' menu entries and plotting method 7. That one classification gets method 1 and no
            ' extra entries.
            sc = StringTable.GetString(-1927859945) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)
            PesgoViewer.PeUserInterface.Menu.CustomMenuText(1) = sc
            Line = DataTools.Messages(1444) & StringTable.GetString(-1927854615) & DataTools.Messages(953) & StringTable.GetString(-1927854615) & DataTools.Messages(744)
            PesgoViewer.PeUserInterface.Menu.CustomMenuText(2) = Line
            PesgoViewer.PePlot.Method = CType(7, Gigasoft.ProEssentials.Enums.SGraphPlottingMethod)
        Else
            PesgoViewer.PePlot.Method = CType(1, Gigasoft.ProEssentials.Enums.SGraphPlottingMethod)
        End If
        ' Custom menu entries 1 and 2 are set to state 1 in three cases: the top axis is not below
        ' the low axis, the low axis is the last one, or there are 50 or more slots. Because of
        ' the +1 above, 50 slots means 49 data rows.
        If Val(Trim(TopLevelComboBox.Text)) >= Val(Trim(LowLevelComboBox.Text)) Or _
            Val(Trim(LowLevelComboBox.Text)) = DataTools.TotalRows Or _
            NumeroRighe >= 50 Then
            PesgoViewer.PeUserInterface.Menu.CustomMenu(1, 1) = CType(1, Gigasoft.ProEssentials.Enums.CustomMenu)
            PesgoViewer.PeUserInterface.Menu.CustomMenu(1, 2) = CType(1, Gigasoft.ProEssentials.Enums.CustomMenu)
        End If

        ' A matching language code forces plotting method 1, whatever was chosen above.
        If DataTools.LanguageCodes(7) = StringTable.GetString(-1927844008) Then PesgoViewer.PePlot.Method = CType(1, Gigasoft.ProEssentials.Enums.SGraphPlottingMethod)
        '
        PesgoViewer.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)

        ' Demo mode repeats the white desk, whitens the graph background as well and changes the
        ' border type.
        If DataTools.IsDemoMode Then
            PesgoViewer.PeColor.Desk = Color.White
            PesgoViewer.PeColor.GraphBackground = Color.White
            PesgoViewer.PeConfigure.BorderTypes = CType(2, Gigasoft.ProEssentials.Enums.TABorder)
        End If

        PesgoViewer.Refresh()
        PesgoViewer.Visible = True

        Pe3doViewer.Visible = False
        '
        If ClassificationComboBox.Text = DataTools.Messages(1223) And NumeroRighe > 20 Then
            ' The web save runs only for the classification equal to Messages(1223) with more than
            ' 20 slots, that is 20 or more data rows. It also runs only while _isInitialized is
            ' False, and the flag is set before the call, so later builds skip it.
            If Not _isInitialized Then
                _isInitialized = True
                SalvaGraficoWeb_UC()
            End If
        End If
        '
    End Sub

End Class
