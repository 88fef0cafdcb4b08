' Classifies numbered contexts into categories with a naive Bayes product, then stores the scores
' in database tables and exports them to files. Each context starts with its category prior and is
' multiplied by the per-category word probability of every unit it contains, with 0.0001 used
' where a unit has no probability. The products are normalised per context to pick a first and
' second category, and a context is assigned only when its share is at least 0.5. If some category
' receives no context, the run reports it and drops the result tables. Otherwise the run writes
' the dominant-category and result CSV-style files, calls ExportReport3 and re-enables the
' buttons. All SQL texts, table names and captions come from StringTable and run through
' DataTools, which carries shared state such as CurrentCommand, CategoryCount, ScalarResult and
' LanguageCodes from step to step.
#Region "Imports"
Imports System.IO
Imports System.Text
#End Region

Partial Friend NotInheritable Class MainForm9
    Inherits Form


#Region "Bayesian classification of the contexts"

    ''' <summary>
    ''' Click handler for the search button that runs the whole pipeline in one pass: confirmation,
    ''' working tables, probability arithmetic in memory, result tables, a consistency check and the
    ''' exports. Steps depend on the tables built by earlier steps, so their order cannot be changed
    ''' freely.
    ''' </summary>
    Private Sub RunBayesianClassification(sender As Object, e As EventArgs) Handles SearchButton.Click

        Dim bestColumn As Integer = 0
        ' Denominator for the priors; it must start at zero because it is summed over all category
        ' counts.
        Dim totalCount As Integer = 0
        Dim bestCategory() As Short
        Dim probabilities(,) As Double
        Dim index As Integer
        Dim countText As String
        Dim categoryTable, profileTable, assignmentTable As DataTable
        Dim baseName As String
        Dim maxValue As Single
        Dim rowCount As Integer
        Dim occurrenceCount As Integer
        Dim firstMax, secondMax As Double
        Dim firstValue As Object
        Dim firstCategory(), secondCategory() As Integer
        Dim cellValue As Object
        Dim message As String
        Dim rowTotals() As Double
        Dim unitCount, contextCount As Integer
        Dim priors() As Double
        Dim tableFlag As Short
        ' Set to 1 only when a previous profile table is found, so the overwrite question is
        ' skipped on a first run.
        Dim existsFlag As Short = 0
        Dim saveDialog As SaveFileDialog
        Dim answer As Short
        Dim sqlText As String
        Dim conditionalTable, categoryTotals, missingTable, priorTable, categoryNames, categoryList, occurrences As DataTable
        Dim resultFileName As String
        Dim nameLength As Integer
        Dim categoryCode As String
        Dim categoryRow, profileRow, assignmentRow As DataRow
        Dim dominantTable As DataTable
        Dim dominantDialog As SaveFileDialog
        Dim dominantFileName As String
        Dim scoreTable, namesTable As DataTable
        Dim dominantRow As DataRow
        Dim selectedFile As String
        Dim line As String
        Dim selectedResultFile As String
        Dim resultTable As DataTable
        Dim resultLine As String

        ' ask before overwriting a previous classification
        If DataTools.TableExists(StringTable.GetString(-1927869323)) Then
            existsFlag = 1
        End If

        ' The question is asked only when old results exist and the reset button is enabled;
        ' answering anything but Yes leaves before any table is dropped.
        If existsFlag = 1 And GetResetButton().Enabled Then
            answer = CShort(MsgBox(DataTools.Messages(983) & StringTable.GetString(-1927843940) & DataTools.Messages(1210), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString(-1927846943)))
            If answer <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        ' progress window
        My.Forms.ProgressForm.Close()
        ' The default progress form instance is closed and then reconfigured, so only the busy bar
        ' and the first text line show while the run works.
        My.Forms.ProgressForm.Text = DataTools.Messages(1410)
        My.Forms.ProgressForm.TextLine2.Visible = False
        My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(422)
        My.Forms.ProgressForm.TextLine1.Visible = True
        My.Forms.ProgressForm.TextLine3.Visible = False
        My.Forms.ProgressForm.Choice1.Visible = False
        My.Forms.ProgressForm.Choice2.Visible = False
        My.Forms.ProgressForm.Choice3.Visible = False
        My.Forms.ProgressForm.OkChoice.Visible = False
        My.Forms.ProgressForm.BusyBar.Visible = True
        My.Forms.ProgressForm.Show()
        My.Forms.ProgressForm.Refresh()

        Cursor.Current = Cursors.WaitCursor

        ' Working tables are dropped and rebuilt with stored commands before the data is read;
        ' DataTools.CurrentCommand always holds the text of the last command sent.
        DataTools.DropTable(StringTable.GetString(-1927869308))
        DataTools.CurrentCommand = StringTable.GetString(-1927925541)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927925745)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.GetString(-1927810695))
        DataTools.CurrentCommand = StringTable.GetString(-1927925297)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' conditional probabilities of the words in each category
        DataTools.PrepareQuery(DataTools.FilterText, "")
        ' Column 0 of this table identifies the unit and every further column holds that unit's
        ' count in one category, so four columns mean three categories.
        conditionalTable = DataTools.GetTable(DataTools.FilterText)
        unitCount = conditionalTable.Rows.Count
        DataTools.CategoryCount = CShort(conditionalTable.Columns.Count - 1)
        countText = StringTable.GetString(-1927840311) & Trim(CStr(DataTools.CategoryCount))

        DataTools.CurrentCommand = StringTable.GetString(-1927925443)
        ' Row i-1, column 1 holds the total of category i; the division below relies on these rows
        ' being in the same order as the category columns of conditionalTable.
        categoryTotals = DataTools.GetTable(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1927869308))
        DataTools.DropTable(StringTable.GetString(-1927868958))
        DataTools.CurrentCommand = StringTable.GetString(-1927925541)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927925745)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' LanguageCodes(1) selects one of two command variants here; the same test later decides
        ' whether the dominant-score export runs at all.
        If DataTools.LanguageCodes(1) = StringTable.GetString(-1927872092) Then
            DataTools.CurrentCommand = StringTable.GetString(-1927924034)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927923838)
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927923939)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' number of contexts
        DataTools.CurrentCommand = StringTable.GetString(-1927924507)
        ' The result is reset before the query and then read as the number of contexts, which are
        ' numbered 1 to contextCount because occurrence rows index the arrays directly.
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalarQuery(DataTools.CurrentCommand, DataTools.ScalarResult)
        contextCount = CInt(DataTools.ScalarResult)

        ' Both arrays are used from index 1; index 0 stays unused so that context and category
        ' numbers can serve as indices without offset.
        ReDim priors(DataTools.CategoryCount)
        ReDim probabilities(contextCount, DataTools.CategoryCount)

        ' prior probabilities of the categories
        DataTools.CurrentCommand = StringTable.GetString(-1927925443)
        priorTable = DataTools.GetTable(DataTools.CurrentCommand)

        ' The priors are each category count divided by the sum of all counts; for example counts
        ' 20, 30 and 50 give a total of 100 and priors 0.2, 0.3 and 0.5.
        For _rowIndex = 1 To DataTools.CategoryCount
            totalCount = totalCount + priorTable.Rows(_rowIndex - 1)(1)
        Next

        For _rowIndex = 1 To DataTools.CategoryCount
            priors(_rowIndex) = priorTable.Rows(_rowIndex - 1)(1) / totalCount
        Next

        ' Turns each count into a conditional probability in place by dividing it by its category
        ' total, for example 6 / 200 = 0.03; empty cells are left empty and handled during the
        ' products.
        For _rowIndex = 0 To unitCount - 1
            For _columnIndex = 1 To DataTools.CategoryCount
                If conditionalTable.Rows(_rowIndex)(_columnIndex) Is DBNull.Value Then
                Else
                    conditionalTable.Rows(_rowIndex)(_columnIndex) = conditionalTable.Rows(_rowIndex)(_columnIndex) / categoryTotals.Rows(_columnIndex - 1)(1)
                End If
            Next
        Next

        ' word occurrences in the contexts
        DataTools.CurrentCommand = StringTable.GetString(-1927924586)
        ' Column 0 of each occurrence row is the context number and column 1 is the unit number, a
        ' 1-based row of conditionalTable; a unit listed twice in a context multiplies twice.
        occurrences = DataTools.GetTable(DataTools.CurrentCommand)
        occurrenceCount = occurrences.Rows.Count

        ' Every context starts from the priors, so a context without occurrences keeps exactly the
        ' prior distribution.
        For _rowIndex = 1 To contextCount
            For DetailRowIndex = 1 To DataTools.CategoryCount
                probabilities(_rowIndex, DetailRowIndex) = priors(DetailRowIndex)
            Next
        Next

        ' Multiplies each context's running product by the unit's probability, or by 0.0001 where
        ' that probability is empty; for example prior 0.2 times 0.03 times 0.0001 gives 6E-07.
        For _rowIndex = 0 To occurrenceCount - 1
            For DetailRowIndex = 1 To DataTools.CategoryCount
                If conditionalTable.Rows(occurrences.Rows(_rowIndex)(1) - 1)(DetailRowIndex) Is DBNull.Value Then
                    probabilities(occurrences.Rows(_rowIndex)(0), DetailRowIndex) = probabilities(occurrences.Rows(_rowIndex)(0), DetailRowIndex) * 0.0001
                Else
                    probabilities(occurrences.Rows(_rowIndex)(0), DetailRowIndex) = probabilities(occurrences.Rows(_rowIndex)(0), DetailRowIndex) * conditionalTable.Rows(occurrences.Rows(_rowIndex)(1) - 1)(DetailRowIndex)
                End If
            Next
        Next

        ' first and second category of each context
        ReDim firstCategory(contextCount)
        ReDim rowTotals(contextCount)
        ReDim secondCategory(contextCount)

        ' The first pass sums the row and finds the largest product, and strict comparison keeps
        ' the lower category on ties; the second pass finds the runner-up while skipping the
        ' winner. With products 5E-07, 2E-06 and 1E-06 the first category is 2, the second is 3
        ' and the total is 3.5E-06. When every product is 0, firstCategory stays 0 and the total
        ' stays 0.
        For _rowIndex = 1 To contextCount
            firstMax = 0
            secondMax = 0

            For _columnIndex = 1 To DataTools.CategoryCount
                rowTotals(_rowIndex) = rowTotals(_rowIndex) + probabilities(_rowIndex, _columnIndex)
                If probabilities(_rowIndex, _columnIndex) > firstMax Then
                    firstMax = probabilities(_rowIndex, _columnIndex)
                    firstCategory(_rowIndex) = _columnIndex
                End If
            Next

            For _columnIndex = 1 To DataTools.CategoryCount
                If Not (_columnIndex = firstCategory(_rowIndex)) And probabilities(_rowIndex, _columnIndex) > secondMax Then
                    secondMax = probabilities(_rowIndex, _columnIndex)
                    secondCategory(_rowIndex) = _columnIndex
                End If
            Next
        Next

        ' The three output tables are dropped so that each can be saved again from fresh
        ' DataTables below.
        DataTools.DropTable(StringTable.GetString(-1927869323))
        DataTools.DropTable(StringTable.GetString(-1927869317))
        DataTools.DropTable(StringTable.GetString(-1927918066))

        ' countText is reused as a general counter string throughout the method.
        countText = CStr(DataTools.CategoryCount)
        DataTools.CurrentCommand = StringTable.GetString(-1927924324)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' table of the categories
        DataTools.CurrentCommand = StringTable.GetString(-1927924424)
        categoryList = DataTools.GetTable(DataTools.CurrentCommand)
        countText = CStr(categoryList.Rows.Count)

        ' One row per category, holding a generated code and the category name read from
        ' categoryList.
        categoryTable = New DataTable
        categoryTable.Columns.Add(StringTable.GetString(-1927820605))
        categoryTable.Columns.Add(StringTable.GetString(-1927840578))

        For _rowIndex = 1 To CInt(countText)
            categoryRow = categoryTable.NewRow
            ' Str gives a leading space that Trim removes; numbers 1 to 9 get an extra prefix
            ' string before the common prefix, and 10 and above do not.
            If _rowIndex < 10 Then
                categoryCode = StringTable.GetString(-1927862557) & Format(Trim(Str(_rowIndex)), "")
            Else
                categoryCode = Format(Trim(Str(_rowIndex)), "")
            End If
            categoryRow(StringTable.GetString(-1927820605)) = StringTable.GetString(-1927923032) & categoryCode
            categoryRow(StringTable.GetString(-1927840578)) = categoryList.Rows(_rowIndex - 1)(0)
            categoryTable.Rows.Add(categoryRow)
        Next

        DataTools.CurrentCommand = StringTable.GetString(-1927923011)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        ' The category table is saved between two stored commands, which prepare and complete the
        ' database side of that table.
        DataTools.SaveTableToDatabase(categoryTable, StringTable.GetString(-1927918066))
        DataTools.CurrentCommand = StringTable.GetString(-1927923105)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' table of the profiles (one column for each category)
        DataTools.CurrentCommand = StringTable.GetString(-1927922694)
        categoryNames = DataTools.GetTable(DataTools.CurrentCommand)
        countText = CStr(categoryNames.Rows.Count)

        ' The last category gets a different closing fragment, so the loop covers all but the last
        ' name. The For variable ends one past its limit and then points at the last row; with
        ' three names the loop runs for 1 and 2 and row 2 is read afterwards.
        sqlText = StringTable.GetString(-1927922933)
        For index = 1 To CInt(countText - 1)
            cellValue = categoryNames.Rows(index - 1)(0)
            sqlText = sqlText & StringTable.GetString(-1927861861) & cellValue & StringTable.GetString(-1927923519)
        Next
        cellValue = categoryNames.Rows(index - 1)(0)
        sqlText = sqlText & StringTable.GetString(-1927861861) & cellValue & StringTable.GetString(-1927923503)
        DataTools.ExecuteCommand(sqlText)

        ' Two fixed columns come first, then one column per category whose name is built from the
        ' category name and added through CallByName on the Columns collection.
        profileTable = New DataTable
        profileTable.Columns.Add(StringTable.GetString(-1927923488))
        profileTable.Columns.Add(StringTable.GetString(-1927923466))

        For _rowIndex = 1 To CInt(CDbl(countText))
            cellValue = categoryNames.Rows(_rowIndex - 1)(0)
            CallByName(profileTable.Columns, StringTable.GetString(-1927923464), CallType.Method, StringTable.GetString(-1927861861) & cellValue & StringTable.GetString(-1927861904))
        Next

        ' Each row holds the context number, its first category and, per category, its product
        ' divided by the row total, so the shares sum to 1; for example 2E-06 / 3.5E-06 gives
        ' about 0.571.
        For _rowIndex = 1 To contextCount
            profileRow = profileTable.NewRow
            profileRow(StringTable.GetString(-1927923488)) = Val(CStr(_rowIndex))
            profileRow(StringTable.GetString(-1927923466)) = firstCategory(_rowIndex)

            For _columnIndex = 1 To DataTools.CategoryCount
                ' With a zero row total the category cells stay empty instead of being divided by
                ' zero.
                If rowTotals(_rowIndex) <> 0 Then
                    cellValue = categoryNames.Rows(_columnIndex - 1)(0)
                    CallByName(profileRow, StringTable.GetString(-1927923582), CallType.Let, StringTable.GetString(-1927861861) & cellValue & StringTable.GetString(-1927861904), probabilities(_rowIndex, _columnIndex) / rowTotals(_rowIndex))
                End If
            Next

            profileTable.Rows.Add(profileRow)
        Next

        DataTools.SaveTableToDatabase(profileTable, StringTable.GetString(-1927869323))
        DataTools.CurrentCommand = StringTable.GetString(-1927923563)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' table of the assignments (999 = not assigned)
        assignmentTable = New DataTable
        assignmentTable.Columns.Add(StringTable.GetString(-1927923488))
        assignmentTable.Columns.Add(StringTable.GetString(-1927923466))
        assignmentTable.Columns.Add(StringTable.GetString(-1927923630))

        For _rowIndex = 1 To contextCount
            assignmentRow = assignmentTable.NewRow
            assignmentRow(StringTable.GetString(-1927923488)) = Val(CStr(_rowIndex))

            If rowTotals(_rowIndex) <> 0 Then
                ' The winning share decides the assignment: 0.571 assigns category 2, while 0.45
                ' records 999. A zero total leaves both category and share empty.
                If probabilities(_rowIndex, firstCategory(_rowIndex)) / rowTotals(_rowIndex) < 0.5 Then
                    assignmentRow(StringTable.GetString(-1927923466)) = 999
                Else
                    assignmentRow(StringTable.GetString(-1927923466)) = firstCategory(_rowIndex)
                End If
                assignmentRow(StringTable.GetString(-1927923630)) = probabilities(_rowIndex, firstCategory(_rowIndex)) / rowTotals(_rowIndex)
            End If

            assignmentTable.Rows.Add(assignmentRow)
        Next

        DataTools.SaveTableToDatabase(assignmentTable, StringTable.GetString(-1927869317))
        ' Four stored commands follow the save and work on the tables written so far.
        DataTools.CurrentCommand = StringTable.GetString(-1927923609)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927923680)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927923246)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927923311)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' categories without any assigned unit
        countText = CStr(0)
        ' The query lists categories that received no assigned context, and any row here sends the
        ' run into the failure branch.
        DataTools.CurrentCommand = StringTable.GetString(-1927923416)
        missingTable = DataTools.GetTable(DataTools.CurrentCommand)
        countText = CStr(missingTable.Rows.Count)

        If missingTable.Rows.Count > 1 Then
            firstValue = missingTable.Rows(0)(0)
        End If

        ' Failure branch: the progress window closes, the missing categories are listed, and the
        ' user may run three stored commands for each of them.
        If CDbl(countText) >= 1 Then
            My.Forms.ProgressForm.Close()

            message = DataTools.Messages(1427) & StringTable.GetString(-1927846139) & DataTools.Messages(276) & StringTable.GetString(-1927921995) & LCase(DataTools.Messages(313)) & StringTable.GetString(-1927921989)
            For _rowIndex = 1 To CInt(countText)
                message = message & StringTable.GetString(-1927921989) & (StringTable.GetString(-1927909407) + missingTable.Rows(_rowIndex - 1)(0))
            Next
            MsgBox(message, MsgBoxStyle.OkOnly)

            Cursor.Current = Cursors.Default

            answer = CShort(MsgBox(DataTools.Messages(1356) & StringTable.GetString(-1927846139) & DataTools.Messages(1427) & StringTable.GetString(-1927846139) & DataTools.Messages(276) & StringTable.GetString(-1927921995) & LCase(DataTools.Messages(313)) & StringTable.GetString(-1927912105), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString(-1927846943)))

            If answer = MsgBoxResult.Yes Then
                For _rowIndex = 1 To CInt(countText)
                    ' Each category name is placed in LanguageCodes(10) and wrapped between two
                    ' fixed command fragments.
                    DataTools.LanguageCodes(10) = CStr(missingTable.Rows(_rowIndex - 1)(0))
                    DataTools.CurrentCommand = StringTable.GetString(-1927922109) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927843274)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927922162) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927843274)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927921699) & DataTools.LanguageCodes(10) & StringTable.GetString(-1927843274)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                Next
                MsgBox(DataTools.Messages(879) & StringTable.GetString(-1927850543) & DataTools.Messages(1419) & StringTable.GetString(-1927825932), MsgBoxStyle.OkOnly)
            End If

            ' All five result tables are dropped, so this branch leaves no partial results and
            ' does not re-enable the buttons.
            DataTools.DropTable(StringTable.GetString(-1927869308))
            DataTools.DropTable(StringTable.GetString(-1927868958))
            DataTools.DropTable(StringTable.GetString(-1927918066))
            DataTools.DropTable(StringTable.GetString(-1927869323))
            DataTools.DropTable(StringTable.GetString(-1927869317))

        Else
            ' Success branch: two intermediate tables are dropped and rebuilt by four stored
            ' commands, and then dropped again.
            DataTools.DropTable(StringTable.GetString(-1927921765))
            DataTools.DropTable(StringTable.GetString(-1927921750))
            DataTools.CurrentCommand = StringTable.GetString(-1927921729)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927922527)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927921750))
            DataTools.CurrentCommand = StringTable.GetString(-1927922304)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927922251)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927921765))

            tableFlag = 0
            ' The dominant-category step runs only when this table exists and the language test
            ' used earlier does not match.
            If DataTools.TableExists(StringTable.GetString(-1927872107)) Then
                tableFlag = 1
            End If

            My.Forms.ProgressForm.Close()

            If tableFlag = 1 And Not (DataTools.LanguageCodes(1) = StringTable.GetString(-1927872092)) Then

                ' scores of the units in each category
                DataTools.CurrentCommand = StringTable.GetString(-1927922694)
                namesTable = DataTools.GetTable(DataTools.CurrentCommand)
                countText = CStr(namesTable.Rows.Count)

                ' The score query is built with the same all-but-last loop and closing fragment as
                ' the profile table above.
                sqlText = StringTable.GetString(-1927922370)
                For index = 1 To CInt(countText - 1)
                    cellValue = namesTable.Rows(index - 1)(0)
                    sqlText = sqlText & StringTable.GetString(-1927929115) & cellValue & StringTable.GetString(-1927929103) & cellValue & StringTable.GetString(-1927929202)
                Next
                cellValue = namesTable.Rows(index - 1)(0)
                sqlText = sqlText & StringTable.GetString(-1927929115) & cellValue & StringTable.GetString(-1927929103) & cellValue & StringTable.GetString(-1927929200)

                scoreTable = DataTools.GetTable(sqlText)
                rowCount = scoreTable.Rows.Count
                ReDim bestCategory(rowCount)

                ' For each row, empty scores become 0, and the highest score, starting from -9999,
                ' picks its column index; ties keep the earlier column, so scores 0, 3.2 and 3.2
                ' pick column 2.
                For _rowIndex = 1 To scoreTable.Rows.Count
                    maxValue = -9999
                    For _columnIndex = 1 To scoreTable.Columns.Count - 1
                        If IsDBNull(scoreTable.Rows(_rowIndex - 1)(_columnIndex)) Then
                            scoreTable.Rows(_rowIndex - 1)(_columnIndex) = 0
                        End If
                        If scoreTable.Rows(_rowIndex - 1)(_columnIndex) > maxValue Then
                            maxValue = CSng(scoreTable.Rows(_rowIndex - 1)(_columnIndex))
                            bestColumn = _columnIndex
                        End If
                    Next
                    bestCategory(_rowIndex) = CShort(bestColumn)
                Next

                DataTools.DropTable(StringTable.GetString(-1927869399))
                DataTools.CurrentCommand = StringTable.GetString(-1927929317)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                ' Stores each unit identifier with the column index of its best score, which is a
                ' position in scoreTable rather than a category name.
                dominantTable = New DataTable
                dominantTable.Columns.Add(StringTable.GetString(-1927928874))
                dominantTable.Columns.Add(StringTable.GetString(-1927928872))

                For _rowIndex = 1 To scoreTable.Rows.Count
                    dominantRow = dominantTable.NewRow
                    dominantRow(StringTable.GetString(-1927928874)) = scoreTable.Rows(_rowIndex - 1)(0)
                    dominantRow(StringTable.GetString(-1927928872)) = bestCategory(_rowIndex)
                    dominantTable.Rows.Add(dominantRow)
                Next

                DataTools.SaveTableToDatabase(dominantTable, StringTable.GetString(-1927869399))

                ' export the dominant categories
                baseName = StringTable.GetString(-1927928861)
                ' The file is prepared by DataTools and then opened for appending in UTF-8 with a
                ' StreamWriter.
                dominantFileName = baseName & StringTable.GetString(-1927827423)
                dominantDialog = New SaveFileDialog
                dominantDialog.FileName = dominantFileName
                dominantDialog.Filter = StringTable.GetString(-1927827005)
                dominantDialog.Title = StringTable.GetString(-1927826984)

                If dominantDialog.ShowDialog() = DialogResult.OK And dominantDialog.FileName <> "" Then
                    selectedFile = dominantDialog.FileName
                    DataTools.PrepareOutputFile(selectedFile)

                    Using dominantWriter As New StreamWriter(dominantDialog.FileName, True, Encoding.UTF8)
                        line = StringTable.GetString(-1927928959)
                        For _rowIndex = 1 To scoreTable.Columns.Count - 1
                            nameLength = Len(scoreTable.Columns(_rowIndex).ColumnName)
                            ' Mid from character 8 drops the first seven characters of each score
                            ' column name; a length past the end simply returns the rest of the
                            ' name.
                            line = line & Mid(scoreTable.Columns(_rowIndex).ColumnName, 8, nameLength) & StringTable.GetString(-1927825843)
                        Next
                        dominantWriter.WriteLine(line)

                        For _rowIndex = 1 To scoreTable.Rows.Count
                            ' Str puts a leading space before non-negative numbers; each row holds
                            ' the unit, its best column and every score formatted with the shared
                            ' format string.
                            line = Str(scoreTable.Rows(_rowIndex - 1)(0)) & StringTable.GetString(-1927825843)
                            line = line & Str(bestCategory(_rowIndex)) & StringTable.GetString(-1927825843)
                            For _columnIndex = 1 To scoreTable.Columns.Count - 1
                                line = line & Format(scoreTable.Rows(_rowIndex - 1)(_columnIndex), StringTable.GetString(-1927840687)) & StringTable.GetString(-1927825843)
                            Next
                            dominantWriter.WriteLine(line)
                        Next
                    End Using
                End If
            End If

            ' export the results of the classification
            baseName = StringTable.GetString(-1927928931)
            resultFileName = baseName & StringTable.GetString(-1927827423)
            saveDialog = New SaveFileDialog
            saveDialog.FileName = resultFileName
            saveDialog.Filter = StringTable.GetString(-1927827005)
            saveDialog.Title = StringTable.GetString(-1927826984)

            ' The result export is offered whether or not the dominant-score export ran.
            If saveDialog.ShowDialog() = DialogResult.OK And saveDialog.FileName <> "" Then
                selectedResultFile = saveDialog.FileName
                DataTools.PrepareOutputFile(selectedResultFile)

                ' The result source table is rebuilt by a stored command and then read back for
                ' writing.
                DataTools.DropTable(StringTable.GetString(-1927928910))
                DataTools.CurrentCommand = StringTable.GetString(-1927929024)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927929695)
                resultTable = DataTools.GetTable(DataTools.CurrentCommand)

                Using resultWriter As New StreamWriter(saveDialog.FileName, True, Encoding.UTF8)
                    resultLine = Nothing
                    ' Every header field and every data field is followed by the separator, so
                    ' each line ends with one.
                    For _rowIndex = 0 To resultTable.Columns.Count - 1
                        resultLine = resultLine & resultTable.Columns(_rowIndex).ColumnName & StringTable.GetString(-1927825843)
                    Next
                    resultWriter.WriteLine(resultLine)

                    For _rowIndex = 0 To resultTable.Rows.Count - 1
                        resultLine = Nothing
                        For _columnIndex = 0 To resultTable.Columns.Count - 1
                            ' Columns 0 and 1 are written with Str, columns 2 and 4 are appended
                            ' as they are, and empty values in column 3 become 0 before
                            ' formatting; columns past index 4 are not written.
                            Select Case _columnIndex
                                Case 0
                                    resultLine = Str(resultTable.Rows(_rowIndex)(_columnIndex)) & StringTable.GetString(-1927825843)
                                Case 1
                                    resultLine = resultLine & Str(resultTable.Rows(_rowIndex)(_columnIndex)) & StringTable.GetString(-1927825843)
                                Case 2
                                    resultLine = resultLine + resultTable.Rows(_rowIndex)(_columnIndex) & StringTable.GetString(-1927825843)
                                Case 3
                                    If IsDBNull(resultTable.Rows(_rowIndex)(_columnIndex)) Then
                                        resultTable.Rows(_rowIndex)(_columnIndex) = 0
                                    End If
                                    resultLine = resultLine & Format(resultTable.Rows(_rowIndex)(_columnIndex), StringTable.GetString(-1927840687)) & StringTable.GetString(-1927825843)
                                Case 4
                                    resultLine = resultLine + resultTable.Rows(_rowIndex)(_columnIndex) & StringTable.GetString(-1927825843)
                            End Select
                        Next
                        resultWriter.WriteLine(resultLine)
                    Next
                End Using
            End If

            ' Runs after both exports; the buttons and the cursor are restored only on this
            ' successful path.
            ExportReport3()

            GetResetButton().Enabled = True
            GetSearchButton().Enabled = True

            Cursor.Current = Cursors.Default
        End If

    End Sub

#End Region

End Class
