' Event handlers and a report builder for MainForm9, all driven by the category boxes, the command
' box and the shared DataTools state. The redraw button and menu item run the same sequence: a
' DataTools.DropTable call, then SaveEntryPair, which executes two commands built from the trimmed
' left and right categories, and then InitializeGraph. DispatchCommand routes the command box text
' to an export, load or table routine. BuildReport fetches the rows for both categories, marks
' matching words in each file's contents, adds link descriptions and shows the assembled text in
' the preview browser.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only while DataTools.dor is True and the map panel is showing; its body is identical to
    ''' SyncMenuClick, so any change must be made in both.
    ''' </summary>
    Private Sub SyncButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _coupleGraphsButton.Click
        Dim vLine As String

        If DataTools.dor = False Then Exit Sub
        If GetMapPanel().Visible = True Then
            vLine = StringTable.bst(-1927850051)
            DataTools.DropTable(vLine)
            Call SaveEntryPair()
            Call InitializeGraph()
        End If
    End Sub

    ''' <summary>
    ''' Menu counterpart of SyncButtonClick with the same guard and the same three steps in the same
    ''' order.
    ''' </summary>
    Private Sub SyncMenuClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReDrawToolStripMenuItem.Click
        Dim vLine As String

        If DataTools.dor = False Then Exit Sub
        If GetMapPanel().Visible = True Then
            vLine = StringTable.bst(-1927850051)
            DataTools.DropTable(vLine)
            Call SaveEntryPair()
            Call InitializeGraph()
        End If
    End Sub

    ''' <summary>
    ''' Executes two commands built from the trimmed category box texts, which differ only in their
    ''' final StringTable piece.
    ''' </summary>
    Private Sub SaveEntryPair()

        Dim vLine As String
        Dim vParts() As String


        ' Equal trimmed texts, including two empty boxes, exit without executing anything.
        If VB.Trim(GetLeftCategoryBox().Text) = VB.Trim(GetRightCategoryBox().Text) Then Exit Sub

        ' Both commands run only when DataTools.drl is 0; any other value makes the method do
        ' nothing.
        If DataTools.drl = 0 Then

            vLine = "'---------------------------------------------"
            DataTools.DropTable(vLine)
            vLine = "' Prevent errors in running the headers part"
            DataTools.DropTable(vLine)

            vParts = New String() {StringTable.bst(-1927907776), VB.Trim(GetLeftCategoryBox().Text), StringTable.bst(-1927855199), VB.Trim(GetRightCategoryBox().Text), StringTable.bst(-1927907830)}
            DataTools.CurrentCommand = String.Concat(vParts)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            vParts = New String() {StringTable.bst(-1927907776), VB.Trim(GetLeftCategoryBox().Text), StringTable.bst(-1927855199), VB.Trim(GetRightCategoryBox().Text), StringTable.bst(-1927907779)}
            DataTools.CurrentCommand = String.Concat(vParts)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

        End If

    End Sub

    Private Sub SuppressMouseEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MeasureBox.MouseWheel, ModeBox.MouseWheel
        ' Setting Handled stops the control's default handling of the event. Mono raises the wheel
        ' with a plain MouseEventArgs, which has no Handled to set.
        Dim wheel As System.Windows.Forms.HandledMouseEventArgs = TryCast(e, System.Windows.Forms.HandledMouseEventArgs)
        If wheel IsNot Nothing Then wheel.Handled = True
    End Sub

    ''' <summary>
    ''' Reacts to every selection change in the command box once DataTools.dor is True.
    ''' </summary>
    Private Sub DispatchCommand(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommandBox.SelectedIndexChanged
        Dim vCommand As String
        If DataTools.dor = False Then Exit Sub

        ' These three controls are disabled before the branch and are not re-enabled here, so they
        ' stay disabled even when Case Else matches.
        GetRunButton().Enabled = False
        GetLeftCategoryBox().Enabled = False
        GetRightCategoryBox().Enabled = False


        vCommand = GetCommandBox().Text
        Select Case vCommand

            Case DataTools.Messages(263)
                Call ExportToFile()
            Case DataTools.Messages(968)
                Call LoadGridData()
            ' With no Option Compare given, Select Case compares strings case-sensitively, so the
            ' selected text must equal the upper-cased message exactly.
            Case UCase(DataTools.Messages(578))
                ' When DataTools.drm is 1 this branch behaves like the Messages(322) case;
                ' otherwise it shows the summary table and leaves the panels as they are.
                If DataTools.drm = 1 Then
                    Call ShowResultsTable()
                    GetMapPanel().Visible = False
                    GetLegendPanel().Visible = False
                Else
                    Call ShowSummaryTable()
                End If

            Case UCase(DataTools.Messages(322))
                Call ShowResultsTable()
                GetMapPanel().Visible = False
                GetLegendPanel().Visible = False

            Case Else

        End Select


    End Sub


    ''' <summary>
    ''' vRight is upper-cased and trimmed to give the working-files label, and both keys are
    ''' normalised the same way before every query and heading that uses them.
    ''' </summary>
    Private Sub BuildReport(ByRef vLeft As String, ByRef vRight As String)

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim vFilesName As String = VB.UCase(VB.Trim(vRight))

        Dim vQuery As String
        Dim V As String

        Dim vKeyLEFT_UCase, vKeyRIGHT_UCase As String
        Dim vT1_Left As DataTable
        Dim vT1_Right As DataTable
        Dim vR2 As Integer

        Dim vCR_left, vCR_right As Integer

        Dim vDescription, vKeyLeft_Long As String

        Dim vCo, vFiles_Contents As String
        Dim vI, vC, vOne_Recno_In_File As Integer
        Dim vLinksCount As Integer
        Dim vT_Files_list As DataTable
        Dim vT_Links As DataTable
        Dim vTitolino As String
        Dim vR As Integer

        Dim vErrorMessage As String
        vErrorMessage = "---------------------------------------------" : DataTools.DropTable(vErrorMessage)
        vErrorMessage = "' Errors in running the link analysis part for each files" : DataTools.DropTable(vErrorMessage)
        vErrorMessage = "'---------------------------------------------" : DataTools.DropTable(vErrorMessage)
        vErrorMessage = "'---------------------------------------------" : DataTools.DropTable(vErrorMessage)

        DataTools.CurrentCommand = "' Working files: " & vFilesName & ""
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim anvL As String = UCase(Trim(vLeft))
        Dim anvR As String = UCase(Trim(vRight))
        Dim vDataBase As String = String.Empty
        ' Any AnalysisMode value other than 1 or 3 leaves vDataBase empty.
        If DataTools.AnalysisMode = 1 Then vDataBase = "MemoryDB"
        If DataTools.AnalysisMode = 3 Then vDataBase = "BigTempCorpus"
        ' Selects one of three command pairs, using AnalysisMode to pick which database name
        ' LanguageCodes(1) must match and LanguageCodes(2) to choose between the token and
        ' non-token variants.
        If DataTools.LanguageCodes(1) = vDataBase Then
            If DataTools.LanguageCodes(2) = "PIPELINE_TOKENS" Then
                DataTools.CurrentCommand = "' WORKING WITH TOKENS" : DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.bst(-1927906895) & anvL & StringTable.bst(-1927905705) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Else
                DataTools.CurrentCommand = "' DO links NOT APPLY" : DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.bst(-1927905507) & anvL & StringTable.bst(-1927905705) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If
        Else
            DataTools.CurrentCommand = "' No links Analysis: SELECTION IS NOT AN IMAP " : DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927905951) & anvL & StringTable.bst(-1927912777) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If
        DataTools.CurrentCommand = "'---------------------------------------------" : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        vErrorMessage = "'---------------------------------------------" : DataTools.DropTable(vErrorMessage)
        vErrorMessage = "'---------------------------------------------" : DataTools.DropTable(vErrorMessage)


        vKeyLeft_Long = VB.UCase(VB.Trim(vLeft)) & " = """ & VB.UCase(VB.Trim(vRight))

        vKeyLEFT_UCase = VB.UCase(VB.Trim(vLeft))
        vKeyRIGHT_UCase = VB.UCase(VB.Trim(vRight))


        ' Doubling single quotes keeps the key inside the literal closed by the trailing quote, so
        ' O'NEIL is sent as O''NEIL.
        DataTools.CurrentCommand = StringTable.bst(-1927912520) & Replace(vKeyLEFT_UCase, "'", "''") & "' "
        vT1_Left = DataTools.GetDataTable(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927912520) & Replace(vKeyRIGHT_UCase, "'", "''") & "' "
        vT1_Right = DataTools.GetDataTable(DataTools.CurrentCommand)

        ' These row counts bound the two marking loops below.
        vCR_left = vT1_Left.Rows.Count
        vCR_right = vT1_Right.Rows.Count

        V = vKeyLeft_Long & " and "

        vQuery = String.Empty
        vQuery = vQuery & StringTable.bst(-1927913312)
        vQuery = vQuery & "CREATE TABLE LinksDescriptor ("
        vQuery = vQuery & "ID Counter, TYPE Text, NAME Text, ITEM Text, TYPE_LEFT Text, CNTXT_LEFT Text, "
        vQuery = vQuery & "TYPE_RIGHT Text, CNTXT_RIGHT Text, "
        vQuery = vQuery & "SELECTIONS Text);"
        vQuery = vQuery & StringTable.bst(-1927912980)
        vQuery = vQuery & StringTable.bst(-1927913051)
        vQuery = vQuery & StringTable.bst(-1927913041)
        ' V is placed between two fixed StringTable pieces here, and this is its only use.
        vQuery = vQuery & StringTable.bst(-1927913032) & V & StringTable.bst(-1927913116)

        Try


            vQuery = vQuery & String.Empty
            vQuery = vQuery & String.Empty
            ' Stamps the report with the current date and time of day.
            vQuery = vQuery & StringTable.bst(-1927913093) & Today & " " & TimeOfDay
            vQuery = vQuery & StringTable.bst(-1927913175)
            vQuery = vQuery & "* Join between the " & VB.UCase(vKeyLEFT_UCase) & " category and the " & VB.UCase(vKeyRIGHT_UCase) & " category"
            vQuery = vQuery & StringTable.bst(-1927913175)
            vQuery = vQuery & StringTable.bst(-1927913175)
            vQuery = vQuery & New String("-"c, 80)
            vQuery = vQuery & StringTable.bst(-1927913175)

            DataTools.CurrentCommand = StringTable.bst(-1927911870)
            vT_Files_list = DataTools.GetDataTable(DataTools.CurrentCommand)
            vC = vT_Files_list.Rows.Count
            vTitolino = String.Empty

            '-------------------------------------
            ' For each input file folder - begin
            '-------------------------------------
            For _columnIndex = 0 To vC - 1

                vFiles_Contents = CStr(vT_Files_list.Rows(_columnIndex)(StringTable.bst(-1927911482)))
                vQuery = vQuery & StringTable.bst(-1927913175)

                '---------------------------------------------
                ' CHECK IF CONTENTS CONTAIN THE STRING - begin
                '---------------------------------------------
                For DetailRowIndex = 0 To vCR_left - 1

                    ' Padding both the contents and the word with spaces matches whole words only,
                    ' case-insensitively. For contents "red car" and the word "car", " CAR " is
                    ' found at 5 in " RED CAR "; the leading pad cancels the matched space, so 5
                    ' is where "car" starts in the original text.
                    vR2 = InStr(1, " " & VB.UCase(vFiles_Contents) & " ", " " & VB.UCase(vT1_Left.Rows(DetailRowIndex)(0)) & " ")

                    If vR2 > 0 Then
                        ' Continuing that example, this keeps "red ", inserts ":", keeps the
                        ' original-case "car", appends the marker piece and then the rest of the
                        ' text. Because ":" now sits before the word, a later row with the same
                        ' word skips this occurrence, and only the first remaining match per row
                        ' is marked.
                        vFiles_Contents = VB.Left(vFiles_Contents, vR2 - 1) & ":" &
                        Mid(vFiles_Contents, vR2, Len(vT1_Left.Rows(DetailRowIndex)(0))) & StringTable.bst(-1927911435) &
                        Mid(vFiles_Contents, vR2 + Len(vT1_Left.Rows(DetailRowIndex)(0)))
                    End If

                Next DetailRowIndex

                ' Applies the same marking for the right category's words to the text already
                ' marked for the left category.
                For vR = 0 To vCR_right - 1

                    vR2 = InStr(1, " " & VB.UCase(vFiles_Contents) & " ", " " & VB.UCase(vT1_Right.Rows(vR)(0)) & " ")

                    If vR2 > 0 Then
                        vFiles_Contents = VB.Left(vFiles_Contents, vR2 - 1) & ":" &
                        Mid(vFiles_Contents, vR2, Len(vT1_Right.Rows(vR)(0))) & StringTable.bst(-1927911435) &
                        Mid(vFiles_Contents, vR2 + Len(vT1_Right.Rows(vR)(0)))
                    End If

                Next vR

                DataTools.CleanText(vFiles_Contents)
                vCo = vFiles_Contents
                ' The file's record number selects its link rows in the next query.
                vOne_Recno_In_File = CInt(vT_Files_list.Rows(_columnIndex)(StringTable.bst(-1927911545)))
                DataTools.CurrentCommand = StringTable.bst(-1927911544) & vOne_Recno_In_File & ""
                vT_Links = DataTools.GetDataTable(DataTools.CurrentCommand)
                ' Reusing vC does not change how many file rows the outer loop visits, because a
                ' For loop evaluates its upper bound once at the start.
                vC = vT_Links.Rows.Count
                DataTools.CurrentCommand = StringTable.bst(-1927911489)
                ' DataTools.doe is zeroed first, and the value read back from it after
                ' ExecuteScalar becomes vLinksCount.
                DataTools.doe = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.doe)
                vLinksCount = CInt(DataTools.doe)
                vDescription = String.Empty
                ' A link description is added only when the count exceeds 1; for 0 or 1 the file
                ' section gets just its marked contents.
                If vLinksCount > 1 Then
                    vDescription = StringTable.bst(-1927911577)
                    vErrorMessage = StringTable.bst(-1927911672)
                    ' The formatted record number is included only when the table named by that
                    ' StringTable entry exists.
                    If DataTools.TableExists(vErrorMessage) Then
                        vDescription = vDescription & StringTable.bst(-1927911652) & VB.Trim(Format(vOne_Recno_In_File, StringTable.bst(-1927911621))) & StringTable.bst(-1927912248)
                    End If
                    For vI = 0 To vC - 1
                        vDescription = vDescription & StringTable.bst(-1927912225) & VB.Trim(CStr(vT_Links.Rows(vI)(StringTable.bst(-1927820605)))) & StringTable.bst(-1927912248)
                    Next vI
                End If
                vQuery = vQuery & vDescription
                vQuery = vQuery & StringTable.bst(-1927913175)
                vQuery = vQuery & vFiles_Contents
                vQuery = vQuery & StringTable.bst(-1927913175)

            Next _columnIndex
            '-------------------------------------
            ' For each input file folder - end
            '-------------------------------------

            vQuery = vQuery & StringTable.bst(-1927913175)
            vQuery = vQuery & StringTable.bst(-1927912195)
            vQuery = vQuery & StringTable.bst(-1927912307)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Runs whether or not an exception occurred, so after the message box the browser
            ' still shows the text assembled up to the failure.
            GetPreviewBrowser().DocumentText = vQuery
        End Try

        vErrorMessage = "---------------------------------------------" : DataTools.DropTable(vErrorMessage)
        vErrorMessage = "' Errors in running the link analysis part for each files" : DataTools.DropTable(vErrorMessage)
        vErrorMessage = "'---------------------------------------------" : DataTools.DropTable(vErrorMessage)
        vErrorMessage = "'---------------------------------------------" : DataTools.DropTable(vErrorMessage)

    End Sub


End Class
