Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    '' ============================================================================================================================================
    Private Sub PopulateResultList()

        DataTools.dor = False

        Dim item As ListViewItem
        Dim helper As ListViewHelper
        Dim showCheckBoxes As Boolean = False
        Dim flag As Short

        '' --------------------------------------------------------------------------------------------------------------------------------------------
        Dim noneChecked As Boolean = (Not ThesaurusRadio.Checked) And (Not HierarchyRadio.Checked)
        '' --------------------------------------------------------------------------------------------------------------------------------------------

        If (noneChecked = True) Then

            showCheckBoxes = False
            flag = 0
            If DataTools.TableExists(StringTable.bst(-1927809595)) Then flag = 1
            If (Not (flag = 1)) Then Exit Sub

            DataTools.CurrentCommand = StringTable.bst(-1928205923)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

            If (DataTools.ScalarResult < 5) Then
                Me.ShowMessageForCode(5)
                CodeComboBox.Text = StringTable.bst(-1927850574)
                Exit Sub
            End If

            DataTools.CurrentCommand = StringTable.bst(-1928204601)

        Else

            showCheckBoxes = True
            flag = 0
            If DataTools.TableExists(StringTable.bst(-1927809994)) Then flag = 1
            If (Not (flag = 1)) Then Exit Sub

            DataTools.CurrentCommand = StringTable.bst(-1928204655) & CodeComboBox.Text & StringTable.bst(-1928204693)

        End If

        FileList.Clear()
        helper = New ListViewHelper
        helper.LoadTableIntoListView(FileList, DataTools.CurrentCommand, String.Empty)
        FileList.Columns.Item(0).Text = StringTable.bst(-1927863618)
        FileList.Columns.Item(0).Width = FileList.Width * 70 / 100    '' (Larghezza della colonna delle modalità.)
        FileList.Columns.Item(1).Width = FileList.Width * 20 / 100    '' (Larghezza della colonna delle frequenze.)

        If (showCheckBoxes = True) Then
            FileList.CheckBoxes = True
        Else
            FileList.CheckBoxes = False
        End If

        _columnIndex = 0
        For Each item In FileList.Items
            FileList.Items.Item(_columnIndex).Checked = True
            FileList.Items.Item(_columnIndex).ForeColor = Color.Black     '' Rimetto il colore del testo di default (nero).
            _columnIndex = _columnIndex + 1
        Next item

        FileList.Refresh()

        CodeComboBox.Enabled = True
        FileList.Enabled = True
        buttonFREQ_A.Enabled = True
        DataTools.dor = True

    End Sub
    Private Sub OnSearchClick(ByVal e As Object, ByVal [as] As EventArgs) Handles SearchButton.Click

        InvokeButton.Enabled = False
        GridModeRadio.Enabled = False
        ImportButton.Enabled = False
        SubmitButton.Enabled = False
        OkButton.Enabled = False
        ExitButton.Enabled = False
        ImportButton.Enabled = False
        RemoveButton.Enabled = False
        LanguageComboBox.Enabled = False
        Button45.Enabled = False
        PreviousButton.Enabled = False
        NextButton.Enabled = False
        Button9.Enabled = False
        SelectAllButton.Enabled = False
        EditButton.Enabled = False

        '' ----------------------------------------------------------------------------------------------------

        If (CodesLabel.Text = UCase(DataTools.Messages(1516))) Then

            Me.LoadPageList()

            If (Not (RuleTextBox.Text = String.Empty)) And (Not UniqueWordsLabel.Visible) Then

                RuleTextBox.Text = UCase(DataTools.Messages(1520)) & StringTable.bst(-1927843113) & UCase(DataTools.Messages(1427))
                SearchButton.Enabled = True

            End If

        ElseIf (HierarchyRadio.Checked = True) Then

            Me.OnModeChanged(HierarchyRadio, New System.EventArgs)

        End If

    End Sub
    Private Sub LoadPageList()

        DataTools.FormatCode = 1
        CodeComboBox.Items.Clear()
        ReportBuilder.ImportDataFile()

        Dim table As DataTable
        Dim index As Integer

        '' ----------------------------------------------------------------------------------------------------

        If (Not (DataTools.FormatCode = 99)) Then

            RuleTextBox.Text = UCase(DataTools.Messages(1520)) & StringTable.bst(-1927843113) & UCase(DataTools.Messages(1427))
            UniqueWordsLabel.Visible = False

        End If

        '' ----------------------------------------------------------------------------------------------------

        If (DataTools.FormatCode = 1) Then

            _modeCode = 1

            DataTools.CurrentCommand = StringTable.bst(-1927999312)
            table = DataTools.GetDataTable(DataTools.CurrentCommand)

            For index = 0 To table.Rows.Count - 1

                CodeComboBox.Items.Add(table.Rows(index)(0))

            Next
            CodeComboBox.Text = CodeComboBox.Items.Item(0).ToString
            CodeComboBox.Enabled = True

        Else

            DataTools.FormatCode = 0

            Exit Sub

        End If

        '' ----------------------------------------------------------------------------------------------------

        UploadButton.Enabled = True
        PreviousButton.Enabled = True
        NextButton.Enabled = True

        SubmitButton.Enabled = True
        ExitButton.Enabled = False

        BindGridData(SubmitButton, New System.EventArgs)

        PopulateResultList()

        CodesLabel.Enabled = False

        Windows.Forms.Cursor.Current = Cursors.Default      '' Cambio il puntatore in quello classico.

        InvokeButton.Enabled = True
        GridModeRadio.Enabled = True
        ImportButton.Enabled = False

        '' ----------------------------------------------------------------------------------------------------

    End Sub
    Private Sub OnResetClick(ByVal e As Object, ByVal [as] As EventArgs) Handles CodeComboBox.SelectedIndexChanged

        If (DataTools.ErrorCode = 1578) Then

            DataTools.ErrorCode = 0

        Else

            PopulateResultList()

        End If

    End Sub
    Private Sub OnRemoveClick(ByVal e As Object, ByVal [as] As EventArgs) Handles RemoveButton.Click

        Dim flag As Short

        If (ManualRetrievalRadio.Checked = True) And (Not (NewCodeTextBox.Text = String.Empty)) Then

            Me.ShowMessageForCode(2)

            '' ----------------

            If (Not (_dialogResult = MsgBoxResult.Yes)) Then Exit Sub

            _dialogResult = CodeComboBox.Items.Count - 1

            ClearButton.Enabled = False

            If (_dialogResult >= 0) Then CodeComboBox.Items.RemoveAt(_dialogResult)

            CodeComboBox.Text = String.Empty
            BrowseButton.Enabled = False
            NewCodeTextBox.Text = String.Empty
            FileList.Items.Clear()
            CodesLabel.Enabled = True
            DataTools.dps = False

        Else

            '' ----------------

            flag = 0
            If DataTools.TableExists(StringTable.bst(-1927809994)) Then flag = 1
            If (flag = 1) Then RefreshModeState()

            DataTools.dor = True
            DataTools.dpi = 0
            DataTools.ErrorCode = 0

            '' ----------------

            UploadButton.BackColor = Color.White
        End If

    End Sub
    Private Sub OnHighlightEnter(ByVal e As Object, ByVal [as] As EventArgs) Handles NewCodeTextBox.Enter

        ClearButton.Enabled = True
        ClearButton.BackColor = Color.Gold

    End Sub
    Private Sub OnSaveClick(ByVal e As Object, ByVal [as] As EventArgs) Handles ClearButton.Click

        DataTools.ErrorCode = 8

        ReportBuilder.SaveWordList(NewCodeTextBox.Text)

        DataTools.ErrorCode = 0

        '' ---------------------------------------------------------------------------------

        Dim flag As Short = 0
        If DataTools.TableExists(StringTable.bst(-1927810027)) Then flag = 1

        If (flag = 1) Then

            DataTools.DropTable(StringTable.bst(-1927809595))
            DataTools.DropTable(StringTable.bst(-1928204751))
            DataTools.DropTable(StringTable.bst(-1928204345))
            DataTools.DropTable(StringTable.bst(-1928204329))
            DataTools.CurrentCommand = StringTable.bst(-1928204315)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1928204520)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1928205230)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1928205290)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1928204808)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.bst(-1928204751))
            DataTools.DropTable(StringTable.bst(-1928204345))
            DataTools.DropTable(StringTable.bst(-1928204329))

            DataTools.CurrentCommand = StringTable.bst(-1928168075)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

            If (DataTools.ScalarResult < 20) Then

                Me.ShowMessageForCode(3)
                DataTools.DropTable(StringTable.bst(-1927810027))
                DataTools.DropTable(StringTable.bst(-1927809595))
                Exit Sub

            End If

        Else

            Exit Sub

        End If

        PopulateResultList()

        DataTools.dps = True

        Dim addFlag As Integer = 0
        If DataTools.TableExists(StringTable.bst(-1927809637)) Then addFlag = 1

        If (addFlag = 1) Then

            DataTools.ErrorCode = 315

            DataTools.CurrentCommand = StringTable.bst(-1928205033)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            Dim count As Short = DataTools.ScalarResult

            '' ----------------------------------------------------

            Dim suffix As String = Nothing

            If (count + 1 < 10) Then
                suffix = StringTable.bst(-1927862557) & Format(Trim(Str(count + 1)))
            Else
                suffix = Format(Trim(Str(count + 1)))
            End If

            '' --------------------------------------------------------------------------

            CodeComboBox.Items.Add(StringTable.bst(-1927923032) & suffix)
            CodeComboBox.Text = StringTable.bst(-1927923032) & suffix

        End If

        Me.ShowMessageForCode(4)

        ClearButton.Enabled = False
        BrowseButton.Enabled = True
        RuleTextBox.Text = UCase(DataTools.Messages(1520)) & StringTable.bst(-1927843113) & UCase(DataTools.Messages(1427))
        UniqueWordsLabel.Visible = False
        BrowseButton.BackColor = Color.Gold
        ClearButton.BackColor = Color.White

    End Sub
    Private Sub OnProcessClick(ByVal e As Object, ByVal [as] As EventArgs) Handles BrowseButton.Click

        Dim item As ListViewItem
        Dim itemIndex As Integer = 0
        Dim counter As Integer = 0

        '' Conto gli elementi spuntati nella ListView.
        For Each item In FileList.Items

            If (FileList.Items.Item(itemIndex).Checked = True) Then counter = counter + 1
            itemIndex = itemIndex + 1

        Next

        If (counter < 5) Then

            Me.ShowMessageForCode(5)

        Else

            Me.ShowMessageForCode(6)

            '' ---------------------------------------------------------------------------------

            If (Not (_dialogResult = 6)) Then Exit Sub

            '' ---------------------------------------------------------------------------------
            DataTools.ErrorCode = 315

            _modeCode = 2
            DataTools.dps = False
            _currentSlot = _currentSlot - 1
            _lastSlot = _lastSlot + 1

            DataTools.CurrentCommand = StringTable.bst(-1928204997)
            Dim sourceTable As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

            _itemNames(_lastSlot) = String.Empty
            For counter = 0 To sourceTable.Rows.Count - 1

                _itemNames(_lastSlot) = _itemNames(_lastSlot) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {sourceTable.Rows(counter)(0)}, Nothing, Nothing, Nothing) & Str(sourceTable.Rows(counter)(1)) & StringTable.bst(-1927825843)

            Next

            For counter = 1 To _lastSlot

                For _rowIndex = counter + 1 To _lastSlot

                    If (_itemNames(counter) = _itemNames(_rowIndex)) Then

                        Select Case (DataTools.LanguageIndex)

                            Case 1

                                MsgBox(StringTable.bst(-1928211739) & Str(counter) & StringTable.bst(-1928211836) & Str(_rowIndex) & StringTable.bst(-1928211820))

                            Case 2

                                MsgBox(StringTable.bst(-1928211901) & Str(counter) & StringTable.bst(-1928211836) & Str(_rowIndex) & StringTable.bst(-1928211865))

                            Case 3

                                MsgBox(StringTable.bst(-1928211931) & Str(counter) & StringTable.bst(-1928211836) & Str(_rowIndex) & StringTable.bst(-1928211518))

                            Case 4

                                MsgBox(StringTable.bst(-1928211583) & Str(counter) & StringTable.bst(-1928211836) & Str(_rowIndex) & StringTable.bst(-1928211549))

                        End Select

                        '' ---------------------------------------------------------------------------

                        _itemNames(_lastSlot) = String.Empty
                        _lastSlot = _lastSlot - 1

                        Dim lastItem As Short = CodeComboBox.Items.Count - 1  '' Ultimo elemento.
                        If (lastItem > 0) Then CodeComboBox.Items.RemoveAt(lastItem)

                        CodeComboBox.Text = String.Empty
                        NewCodeTextBox.Text = String.Empty
                        FileList.Items.Clear()
                        FileList.Refresh()
                        ClearButton.Enabled = False
                        BrowseButton.Enabled = False
                        CodesLabel.Enabled = True

                        Exit Sub

                    End If

                Next

            Next

            Dim flag As Short = 0
            If DataTools.TableExists(StringTable.bst(-1927809994)) Then flag = 1
            If (flag = 0) Then

                DataTools.CurrentCommand = StringTable.bst(-1927881388)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

            End If

            '' ----------------------------------------------------------------------------------------------------

            Dim resultTable As New DataTable

            resultTable.Columns.Add(StringTable.bst(-1927881433))
            resultTable.Columns.Add(StringTable.bst(-1927917366))
            resultTable.Columns.Add(StringTable.bst(-1927832923))

            itemIndex = 0
            For Each item In FileList.Items
                If (FileList.Items.Item(itemIndex).Checked = True) Then
                    Dim newRow As DataRow = resultTable.NewRow
                    newRow(StringTable.bst(-1927881433)) = CodeComboBox.Text
                    newRow(StringTable.bst(-1927917366)) = item.Text
                    newRow(StringTable.bst(-1927832923)) = item.SubItems(1).Text
                    resultTable.Rows.Add(newRow)
                End If

                itemIndex = itemIndex + 1
            Next item

            DataTools.SaveTable(CObj(resultTable), StringTable.bst(-1927809994))

            NewCodeTextBox.Text = String.Empty

            FileList.Items.Clear()
            FileList.Refresh()
            FileList.Columns.Clear()

            '' ----------------

            BrowseButton.Enabled = False

            DataTools.CurrentCommand = StringTable.bst(-1928205508)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

            If (DataTools.ScalarResult = DataTools.dot) Then

                Me.ShowMessageForCode(7)
                CodesLabel.Enabled = False

            Else

                RuleTextBox.Text = UCase(DataTools.Messages(1514)) & StringTable.bst(-1927827214) & Str(DataTools.ScalarResult + 1)
                RuleTextBox.Refresh()

                Me.ShowMessageForCode(8)
                CodesLabel.Enabled = True

            End If

            '' ----------------

            DataTools.CurrentCommand = StringTable.bst(-1928211609)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            Dim count As Short = DataTools.ScalarResult

            Dim suffix As String = Nothing

            If (count + 1 < 10) Then
                suffix = StringTable.bst(-1927862557) & Format(Trim(Str(count + 1)))
            Else
                suffix = Format(Trim(Str(count + 1)))
            End If

            '' ------------------------------------------------------------

            Dim nextNumber As Integer = count + 1

            Dim rowName As String = StringTable.bst(-1927923032) & suffix

            DataTools.CurrentCommand = StringTable.bst(-1928211681) & rowName & StringTable.bst(-1928212252) & rowName & StringTable.bst(-1927992904) & CStr(nextNumber) & StringTable.bst(-1927847559)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            CodeComboBox.Text = String.Empty

            If (count + 1 >= 2) Then

                '' ------------------------------------------------------------------------------------
                '' Reimposto i pulsanti.
                '' ------------------------------------------------------------------------------------

                UploadButton.Enabled = True
                PreviousButton.Enabled = True
                NextButton.Enabled = True
                DownloadButton.Enabled = True
                SubmitButton.Enabled = True
                ExitButton.Enabled = False

            End If

            BrowseButton.BackColor = Color.White              '' Cambio il colore in bianco.

        End If

    End Sub
    Private Sub OnChartClick(ByVal e As Object, ByVal [as] As EventArgs) Handles ChartButton.Click

        Dim chartForm As GalleFen.FormTabCharts

        Try

            DataTools.DropTable(StringTable.bst(-1927810695))

            DataTools.CurrentCommand = StringTable.bst(-1928212241)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            Dim sourceTable As DataTable
            Dim resultTable As DataTable
            Dim rowNumber As Integer      '' Rappresenta le righe.

            sourceTable = ResultsGrid.DataSource

            If (sourceTable.Rows.Count > 9999) Then

                _rowIndex = 0
                MsgBox(DataTools.Messages(640))
                DataTools.DropTable(StringTable.bst(-1927810695))
                Exit Sub

            End If

            resultTable = New DataTable
            resultTable.Columns.Add(StringTable.bst(-1927820605))
            resultTable.Columns.Add(StringTable.bst(-1928212415))
            resultTable.Columns.Add(StringTable.bst(-1927832923))

            For rowNumber = 0 To sourceTable.Rows.Count - 1

                For _columnIndex = 1 To sourceTable.Columns.Count - 1

                    Dim newRow As DataRow = resultTable.NewRow

                    newRow(StringTable.bst(-1927820605)) = sourceTable.Rows(rowNumber).Item(0)                                '' Riga.
                    newRow(StringTable.bst(-1928212415)) = sourceTable.Columns(_columnIndex).ColumnName.ToString             '' Colonna.
                    newRow(StringTable.bst(-1927832923)) = sourceTable.Rows(rowNumber).Item(_columnIndex)                    '' Categoria.

                    resultTable.Rows.Add(newRow)

                Next

            Next

            DataTools.SaveTable(CObj(resultTable), StringTable.bst(-1927810695))

        Catch ex As Exception

            Windows.Forms.MessageBox.Show(ex.Message)
            Exit Sub

        End Try

        GridModeRadio.Checked = True
        DataTools.LanguageCodes(12) = StringTable.bst(-1927936281)
        chartForm = New GalleFen.FormTabCharts
        chartForm.ShowDialog()
        DataTools.dpi = 0
        DataTools.DropTable(StringTable.bst(-1927810695))
        DataTools.DropTable(StringTable.bst(-1927865448))
        DataTools.DropTable(StringTable.bst(-1927850665))
        DataTools.dor = True

    End Sub
    Private Sub OnExitClick(ByVal e As Object, ByVal [as] As EventArgs) Handles CloseButton.Click

        Me.Close()

    End Sub

End Class
