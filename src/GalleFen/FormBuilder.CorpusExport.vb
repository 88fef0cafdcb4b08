' Checks how each data column has been assigned a role, then writes one record per checked row to
' a file named after the template file, and in some cases writes a second delimited file with a
' header line. Row 0 of gvSelCols holds the role for the gvExcel column at the same index, such as
' "Discard", "Doc_Label" or "Numeric". Column 0 of gvExcel is the row-selection checkbox. Each
' row's text comes from m_MyTextStrings at the row's index, not from the grid cell. The steps run
' in a fixed order: clear the UI, check the columns and the row counts, stop early if errors were
' found, write the rows under a working form, rebuild the second file, then show either g_sErrors
' or the built text in txtOutput, subject to size limits.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace GalleFen
Partial Public Class FormBuilder

#Region "Start"


    ''' <summary>
    ''' Validation and output are rebuilt from scratch on each run (ProcessButtonClick). Earlier
    ''' output and selections are cleared first, so stale results never appear next to new errors.
    ''' </summary>
    Private Sub BuildExportOutput()
        ' Any exception thrown below is handled by the Catch at the end, which closes the working
        ' form and shows the exception message.
        Try
            ' sText builds the full output that is shown in txtOutput. The same pieces are also
            ' added to z_X row by row, so the file and the screen get the same record text.
            Dim sText As New StringBuilder

            ' Refresh and Clear are only re-enabled on the success path near the end. Every error
            ' or cancel exit leaves them disabled.
            GetRefreshButton().Enabled = False
            GetClearButton().Enabled = False

            lbModes.DataSource = Nothing
            lbVars.ClearSelected()

            gvSelCols.ClearSelection()
            gvExcel.ClearSelection()

            txtCorpusDetail.Text = String.Empty
            GetButtonDetail().Visible = False
            txtOutput.ReadOnly = True
            txtOutput.Text = String.Empty

            ' zErrors is the single failure flag and g_sErrors holds the messages. Both are reset
            ' so that messages from an earlier run are not carried over.
            Dim zErrors As Boolean = False
            g_sErrors = String.Empty

            ' With an empty grid nothing else runs, and the UI is left in the cleared state set
            ' above.
            If gvExcel.Rows.Count > 0 Then
                Dim zAssignedMeanings As Integer = 0
                Dim zDocLabel_Col As Integer = -1
                Dim zDocLabel_Ok As Boolean

                ' The maximum is the total row count, but the bar only steps for checked rows, so
                ' it may stop short of full.
                pbOutput.Maximum = gvExcel.RowCount
                pbOutput.Step = 1
                pbOutput.Value = 1

                ' ************************************
                ' *** CHECK IF there is a DOC_LABEL Col
                zDocLabel_Ok = False
                Dim z_CountProperties As Integer = 0

                ' Columns are scanned from the last one down to 1, which skips the checkbox
                ' column. Because the scan runs backwards, when several columns are "Doc_Label",
                ' zDocLabel_Col ends up holding the leftmost one.
                For I_Col As Integer = gvExcel.Columns.Count - 1 To 1 Step -1
                    ' A role that is missing or longer than 15 characters is an error. Any other
                    ' role has its cell reset to white, which clears earlier highlighting.
                    If gvSelCols.Rows(0).Cells(I_Col).Value Is Nothing OrElse _
                        gvSelCols.Rows(0).Cells(I_Col).Value.ToString.Length > 15 Then
                        g_sErrors &= GetLocalizedText(StringTable.GetString(-1927974066), StringTable.GetString(-1927974045)) & StringTable.GetString(-1927846139) & gvExcel.Columns(I_Col).Name & StringTable.GetString(-1927808221)
                        zErrors = True
                    Else
                        gvSelCols.Rows(0).Cells(I_Col).Style.BackColor = Color.White
                    End If

                    If gvSelCols.Rows(0).Cells(I_Col).Value IsNot Nothing AndAlso _
                        gvSelCols.Rows(0).Cells(I_Col).Value.ToString = "Discard" Then
                        ' ************************************************
                        ' *** This Column contains INFO to discard
                        gvExcel.Columns(I_Col).DefaultCellStyle.BackColor = Color.LightYellow
                    End If

                    If gvSelCols.Rows(0).Cells(I_Col).Value IsNot Nothing AndAlso _
                        gvSelCols.Rows(0).Cells(I_Col).Value.ToString = "Doc_Label" Then
                        ' ************************************************
                        ' *** This Column contains Document Labels
                        gvExcel.Columns(I_Col).DefaultCellStyle.BackColor = Color.LightGreen

                        zDocLabel_Ok = True
                        zDocLabel_Col = I_Col
                    End If

                    ' ************************************
                    ' *** CHECK IF there is a NUMERIC var.
                    If gvSelCols.Rows(0).Cells(I_Col).Value IsNot Nothing AndAlso _
                        gvSelCols.Rows(0).Cells(I_Col).Value.ToString = "Numeric" Then

                        ' The column name of a Numeric column must pass checkAsciiString, because
                        ' that name is written out as the variable name.
                        If Not checkAsciiString(gvExcel.Columns(I_Col).Name) Then
                            g_sErrors &= GetLocalizedText(StringTable.GetString(-1927974066), StringTable.GetString(-1927974130)) & StringTable.GetString(-1927846139) & gvExcel.Columns(I_Col).Name & StringTable.GetString(-1927846139) & GetLocalizedText(StringTable.GetString(-1927974115), StringTable.GetString(-1927974081)) & StringTable.GetString(-1927841309)
                            zErrors = True
                        End If

                        gvExcel.Columns(I_Col).DefaultCellStyle.BackColor = Color.LightBlue
                        ' Numeric columns are counted here, and the count is checked against the
                        ' limit of 50 after the loop.
                        z_CountProperties = z_CountProperties + 1

                        ' The column's values are copied into a one-column DataTable so that
                        ' ToTable(True, ...) can return only the distinct values. For example, the
                        ' values A, B, A, C give 3 distinct rows.
                        Dim NewDataTable As New DataTable(gvExcel.Columns(I_Col).Name)
                        NewDataTable.Columns.Add(gvExcel.Columns(I_Col).Name, GetType(String))
                        For Each NewDataGridViewRow As DataGridViewRow In gvExcel.Rows
                            Dim drNewRow As DataRow = NewDataTable.NewRow()
                            drNewRow(gvExcel.Columns(I_Col).Name) = NewDataGridViewRow.Cells(gvExcel.Columns(I_Col).Name).Value
                            NewDataTable.Rows.Add(drNewRow)
                        Next

                        Dim distinctTable As DataTable = (NewDataTable.DefaultView).ToTable(True, gvExcel.Columns(I_Col).Name)
                        ' A Numeric column needs between 2 and DataTools.MaxNumOfVariables
                        ' distinct values. A column where every row holds the same value fails the
                        ' lower bound.
                        If distinctTable.Rows.Count > DataTools.MaxNumOfVariables Then
                            g_sErrors &= GetLocalizedText(StringTable.GetString(-1927974693), StringTable.GetString(-1927974130)) & StringTable.GetString(-1927846139) & gvExcel.Columns(I_Col).Name & StringTable.GetString(-1927846139) & GetLocalizedText(StringTable.GetString(-1927974660), StringTable.GetString(-1927974753)) & StringTable.GetString(-1927841309)
                            zErrors = True

                        ElseIf distinctTable.Rows.Count < 2 Then
                            g_sErrors &= GetLocalizedText(StringTable.GetString(-1927974693), StringTable.GetString(-1927974130)) & StringTable.GetString(-1927846139) & gvExcel.Columns(I_Col).Name & StringTable.GetString(-1927846139) & GetLocalizedText(StringTable.GetString(-1927974727), StringTable.GetString(-1927974822)) & StringTable.GetString(-1927841309)
                            zErrors = True

                        End If
                    End If

                    ' This checks the length of the column name itself. It is separate from the
                    ' check on the role text above, which has the same limit of 15.
                    If gvSelCols.Rows(0).Cells(I_Col).Value IsNot Nothing AndAlso _
                        gvSelCols.Rows(0).Cells(I_Col).Value.ToString = "Numeric" AndAlso _
                        gvExcel.Columns(I_Col).Name.Length > 15 Then
                        g_sErrors &= GetLocalizedText(StringTable.GetString(-1927974790), StringTable.GetString(-1927974885)) & StringTable.GetString(-1927846139) & gvExcel.Columns(I_Col).Name & StringTable.GetString(-1927847568) & GetLocalizedText(StringTable.GetString(-1927974856), StringTable.GetString(-1927974426)) & StringTable.GetString(-1927841309)
                        zErrors = True
                    End If
                Next

                ' At least one column must have the "Doc_Label" role. Without it, the row texts
                ' are never used.
                If Not zDocLabel_Ok Then
                    g_sErrors &= GetLocalizedText(StringTable.GetString(-1927974525), StringTable.GetString(-1927974484))
                    zErrors = True
                End If

                ' The limit is exclusive: 50 Numeric columns pass and 51 fail.
                If z_CountProperties > 50 Then
                    g_sErrors &= GetLocalizedText(StringTable.GetString(-1927974578), StringTable.GetString(-1927974559)) & StringTable.GetString(-1927846139) & z_CountProperties.ToString & StringTable.GetString(-1927974611)
                    zErrors = True
                End If

                Dim zCell As DataGridViewCheckBoxCell = New DataGridViewCheckBoxCell
                Dim nTotalLinesAdded As Integer = 0
                Dim bTotalTextTooLong As Boolean = False
                Dim zIsShortVersion As Boolean = True
                Dim bMemoTruncated As Boolean = False

                Cursor.Current = Cursors.WaitCursor

                ' This pre-scan visits every row, checked or not, and only sets flags.
                ' m_MyTextStrings must have an entry for each grid row index.
                For c_sLN As Integer = 0 To gvExcel.Rows.Count - 1
                    If Not bTotalTextTooLong Then
                        ' One text longer than 2000 characters is enough to lower the cap on
                        ' checked rows below from 99999 to 30000.
                        If zDocLabel_Ok AndAlso m_MyTextStrings(c_sLN).Length > 2000 Then
                            bTotalTextTooLong = True
                        End If
                    End If

                    ' Any single text longer than 30000 characters turns off the second file.
                    If zIsShortVersion AndAlso zDocLabel_Ok AndAlso m_MyTextStrings(c_sLN).Length > 30000 Then
                        zIsShortVersion = False
                    End If

                    ' The second file is also turned off for fewer than 20 rows or more than 99999
                    ' rows. The check does not depend on the row, so the result is the same on
                    ' every pass.
                    If gvExcel.Rows.Count < 20 Or gvExcel.Rows.Count > 99999 Then
                        zIsShortVersion = False
                    End If

                    ' FindLongToken is only called until bMemoTruncated becomes True. After that,
                    ' the remaining rows are not scanned for it.
                    If Not bMemoTruncated Then
                        Dim c_Debug As String = String.Empty
                        Dim z_sText As String = m_MyTextStrings(c_sLN)
                        DatabaseSetup.FindLongToken(z_sText, c_Debug, bMemoTruncated)
                    End If

                    zCell = CType(gvExcel.Rows(c_sLN).Cells(0), DataGridViewCheckBoxCell)
                    ' A checkbox value of Nothing or "False" counts as unchecked. Any other value
                    ' counts as checked.
                    If zCell.Value Is Nothing OrElse zCell.Value.ToString = "False" Then
                        ' Row not selected
                    Else
                        nTotalLinesAdded = nTotalLinesAdded + 1
                    End If
                Next
                ' AndAlso binds tighter than OrElse, so the cap depends on the text length. For
                ' example, 35000 checked rows with one text of 2500 characters fail, while the
                ' same rows with only short texts pass.
                If bTotalTextTooLong AndAlso nTotalLinesAdded > 30000L OrElse Not bTotalTextTooLong AndAlso nTotalLinesAdded > 99999 Then
                    If bTotalTextTooLong Then
                        g_sErrors &= GetLocalizedText(StringTable.GetString(-1927974597), StringTable.GetString(-1927973158) & Str(30000L) & StringTable.GetString(-1927973137)) & StringTable.GetString(-1927846139) & nTotalLinesAdded.ToString & StringTable.GetString(-1927974611)
                    Else
                        g_sErrors &= GetLocalizedText(StringTable.GetString(-1927973311), StringTable.GetString(-1927973280)) & StringTable.GetString(-1927846139) & nTotalLinesAdded.ToString & StringTable.GetString(-1927974611)
                    End If
                    zErrors = True
                End If
                ' At least two checked rows are needed. A single checked row is rejected here.
                If nTotalLinesAdded < 2 Then
                    g_sErrors &= GetLocalizedText(StringTable.GetString(-1927973349), StringTable.GetString(-1927973314)) & StringTable.GetString(-1927846139) & nTotalLinesAdded.ToString & StringTable.GetString(-1927974611)
                    zErrors = True
                End If

                ' This exit happens before any file is created. Only btnExportExcel is re-enabled.
                If zErrors Then
                    MessageBox.Show(GetLocalizedText(StringTable.GetString(-1927972885), StringTable.GetString(-1927972984)), GetLocalizedText(StringTable.GetString(-1927972929), StringTable.GetString(-1927973040)), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtOutput.ForeColor = Color.Red
                    txtOutput.Text = g_sErrors
                    GetSplitMain().Panel2Collapsed = False
                    pbOutput.Visible = False
                    btnExportExcel.Enabled = True
                    Return
                End If

                ' s_WorkType is set before the working form is created and shown.
                s_WorkType = StringTable.GetString(-1927893593)

                _workingForm = New frmWorking(Me)
                _workingForm.Show(Me)
                ' The toolbar stays disabled while rows are written. It is re-enabled on cancel,
                ' after the loop, or in the Catch.
                GetPanelToolbar().Enabled = False

                ' IsPreSorted becomes True when any column has the "Numeric" role. In that case
                ' the per-row label block further down is skipped. The role cells read here are
                ' not Nothing for the columns checked above, because a missing role caused an
                ' early exit.
                Dim IsPreSorted As Boolean = False
                For I_Col As Integer = gvSelCols.Columns.Count - 1 To 1 Step -1
                    If gvSelCols.Rows(0).Cells(I_Col).Value.ToString = "Numeric" Then
                        IsPreSorted = True
                        Exit For
                    End If
                Next

                ' The counter starts at 1001 and DoEvents runs once it passes 4000. So the first
                ' call comes after about 3000 rows, then one about every 4000 rows, counting
                ' checked and unchecked rows alike.
                Dim nCountScrnUpdt As Integer = 1001
                ' The record file is deleted and then created empty, so only this run's rows end
                ' up in it.
                Dim sRecordTitles As String = GetTemplateDialog().FileName & StringTable.GetString(-1927973011)
                DataTools.DeleteFileIfExists(sRecordTitles)
                File.Create(sRecordTitles).Close()

                ' nLen drops the last four characters of the file name. For example, "data.xls"
                ' becomes "data" before the suffix is added.
                Dim nLen As Byte = Len(GetTemplateDialog().FileName) - 4
                Dim sOriginalTexts As String = Strings.Left(GetTemplateDialog().FileName, nLen) & StringTable.GetString(-1927972996)
                DataTools.DeleteFileIfExists(sOriginalTexts)
                ' When DataTools.HasFatalError is set, the second file is only created for up to
                ' 20 rows. For more rows, the second file is turned off instead.
                If Not DataTools.HasFatalError Then
                    File.Create(sOriginalTexts).Close()
                Else
                    If gvExcel.Rows.Count < 21 Then
                        File.Create(sOriginalTexts).Close()
                    Else
                        zIsShortVersion = False
                    End If
                End If

                ' z_X and z_Y are rebuilt for each checked row. z_RIfIDoc is also reset for each
                ' row, so the header written later comes from the last checked row.
                Dim z_X As String = Nothing
                Dim z_Y As String = Nothing
                Dim z_RIfIDoc As String = Nothing

                For Each zRow As DataGridViewRow In gvExcel.Rows
                    If nCountScrnUpdt > 4000 Then
                        Application.DoEvents()
                        nCountScrnUpdt = 0
                    Else
                        nCountScrnUpdt = nCountScrnUpdt + 1
                    End If

                    zCell = CType(zRow.Cells(0), DataGridViewCheckBoxCell)
                    If zCell.Value Is Nothing OrElse zCell.Value.ToString = "False" Then
                        ' Row not selected
                    Else
                        ' The cancel flag is only checked on checked rows. On cancel the flag is
                        ' reset and the UI is restored. Rows already written stay in the record
                        ' file.
                        If b_CancelWork Then
                            b_CancelWork = False
                            _workingForm.Close()
                            _workingForm = Nothing
                            txtCorpusDetail.Text = String.Empty
                            txtOutput.Text = String.Empty
                            txtOutput.ForeColor = Color.Black
                            pbOutput.Value = 0
                            pbOutput.Visible = False
                            btnExportExcel.Enabled = True
                            GetPanelToolbar().Enabled = True
                            ' At this point zErrors can only have been set by field errors from
                            ' earlier rows, because errors found before the loop already returned.
                            If zErrors Then
                                txtOutput.ForeColor = Color.Red
                                txtOutput.Text = g_sErrors
                                GetSplitMain().Panel2Collapsed = False
                            End If
                            Return
                        End If

                        sText.Append(StringTable.GetString(-1927973117))
                        z_X = StringTable.GetString(-1927973117)

                        ' zAssignedMeanings is the 1-based sequence number of the checked row. It
                        ' drives the numbering and the half split below.
                        zAssignedMeanings = zAssignedMeanings + 1

                        Dim zNewText As String = String.Empty
                        z_Y = String.Empty
                        z_RIfIDoc = String.Empty
                        ' When the option is checked, the formatted sequence number is added to
                        ' the record. In the second file, the number also starts z_Y and z_RIfIDoc
                        ' is restarted.
                        If GetCheckOption().Checked Then
                            sText.Append(StringTable.GetString(-1927921024) & zAssignedMeanings.ToString(StringTable.GetString(-1927973098)))
                            z_X &= StringTable.GetString(-1927921024) & zAssignedMeanings.ToString(StringTable.GetString(-1927973098))
                            If zIsShortVersion Then
                                z_RIfIDoc = StringTable.GetString(-1927973094)
                                z_Y = zAssignedMeanings.ToString(StringTable.GetString(-1927973098)) & StringTable.GetString(-1927825843)
                            End If
                        End If

                        ' Without Numeric columns, each row gets a label. When the checked rows
                        ' exceed MaxNumOfVariables, the rows are split into two groups by
                        ' position. For example, with 201 rows, 201 \ 2 = 100, so rows 1 to 100
                        ' get the first label and rows 101 to 201 get the second.
                        If Not IsPreSorted Then
                            If nTotalLinesAdded > DataTools.MaxNumOfVariables Then
                                If zIsShortVersion Then
                                    z_RIfIDoc &= StringTable.GetString(-1927973073)
                                End If

                                If zAssignedMeanings <= nTotalLinesAdded \ 2 Then
                                    sText.Append(StringTable.GetString(-1927973058))
                                    z_X &= StringTable.GetString(-1927973058)
                                    If zIsShortVersion Then
                                        z_Y &= StringTable.GetString(-1927973686)
                                    End If
                                Else
                                    sText.Append(StringTable.GetString(-1927973667))
                                    z_X &= StringTable.GetString(-1927973667)
                                    If zIsShortVersion Then
                                        z_Y &= StringTable.GetString(-1927973655)
                                    End If
                                End If
                            Else
                                ' When the limit is not exceeded, each row's label is built from
                                ' its own sequence number instead.
                                If zIsShortVersion Then
                                    z_RIfIDoc &= StringTable.GetString(-1927973636)
                                End If
                                sText.Append(StringTable.GetString(-1927973760) & zAssignedMeanings.ToString(StringTable.GetString(-1927896601)))
                                z_X &= StringTable.GetString(-1927973760) & zAssignedMeanings.ToString(StringTable.GetString(-1927896601))
                                If zIsShortVersion Then
                                    z_Y = z_Y & zAssignedMeanings.ToString(StringTable.GetString(-1927896601)) & StringTable.GetString(-1927825843)
                                End If
                            End If
                        End If

                        ' Column 0 is the checkbox, so the fields start at column 1.
                        Dim zLoop As Integer = 1
                        For z_I = zLoop To gvExcel.ColumnCount - 1
                            ' Only named columns with a cell value go through the role checks. An
                            ' empty cell in any column that is not "Discard" is reported in the
                            ' Else branch.
                            If gvExcel.Columns(z_I).Name <> String.Empty AndAlso zRow.Cells(gvExcel.Columns(z_I).Name).Value IsNot Nothing Then
                                If gvSelCols.Rows(0).Cells(z_I).Value.ToString = "Doc_Label" Then
                                    ' The text is taken from m_MyTextStrings and not from the grid
                                    ' cell. A text made only of whitespace is reported as empty.
                                    zNewText = m_MyTextStrings(zRow.Index)
                                    If zNewText.Trim.Length = 0 Then
                                        g_sErrors &= GetLocalizedText(StringTable.GetString(-1927973738), StringTable.GetString(-1927973714)) & StringTable.GetString(-1927846139) & (zRow.Index + 1).ToString & StringTable.GetString(-1927847568) & GetLocalizedText(StringTable.GetString(-1927974693), StringTable.GetString(-1927974130)) & gvExcel.Columns(z_I).Name & StringTable.GetString(-1927847568) & GetLocalizedText(StringTable.GetString(-1927973699), StringTable.GetString(-1927973807)) & StringTable.GetString(-1927974611)
                                        zErrors = True
                                    End If

                                ElseIf gvSelCols.Rows(0).Cells(z_I).Value.ToString = "Numeric" Then
                                    ' The variable name is uppercased and the value is trimmed and
                                    ' uppercased. The string used below to join name and value is
                                    ' removed from both, so it can appear only once in each pair.
                                    Dim zNewVar As String = gvExcel.Columns(z_I).Name.ToUpper
                                    Dim zNewVal As String = zRow.Cells(gvExcel.Columns(z_I).Name).Value.ToString.Trim.ToUpper

                                    zNewVar = zNewVar.Replace(StringTable.GetString(-1927842872), String.Empty)
                                    zNewVar = zNewVar.Replace(StringTable.GetString(-1927846139), String.Empty)
                                    zNewVal = zNewVal.Replace(StringTable.GetString(-1927842872), String.Empty)
                                    zNewVal = zNewVal.Replace(StringTable.GetString(-1927846139), String.Empty)

                                    sText.Append(StringTable.GetString(-1927831721) & zNewVar & StringTable.GetString(-1927842872) & zNewVal)
                                    z_X &= StringTable.GetString(-1927831721) & zNewVar & StringTable.GetString(-1927842872) & zNewVal

                                    ' For the second file, each variable name is added to the
                                    ' header and each value to the row, with the same delimiter
                                    ' after each.
                                    If zIsShortVersion Then
                                        z_RIfIDoc = z_RIfIDoc & zNewVar & StringTable.GetString(-1927825843)
                                        z_Y = z_Y & zNewVal & StringTable.GetString(-1927825843)
                                    End If

                                    ' Only the first failing check is reported: longer than 15
                                    ' characters, then empty after cleaning, then not ASCII. For
                                    ' example, a value of "  " trims to empty and is reported as
                                    ' empty.
                                    If zNewVal.Length > 15 Then
                                        g_sErrors &= GetLocalizedText(StringTable.GetString(-1927973738), StringTable.GetString(-1927973714)) & StringTable.GetString(-1927846139) & (zRow.Index + 1).ToString & StringTable.GetString(-1927847568) & GetLocalizedText(StringTable.GetString(-1927974693), StringTable.GetString(-1927974130)) & gvExcel.Columns(z_I).Name & StringTable.GetString(-1927847568) & GetLocalizedText(StringTable.GetString(-1927973777), StringTable.GetString(-1927973880)) & StringTable.GetString(-1927974611)
                                        zErrors = True
                                    ElseIf zNewVal.Length = 0 Then
                                        g_sErrors &= GetLocalizedText(StringTable.GetString(-1927973738), StringTable.GetString(-1927973714)) & StringTable.GetString(-1927846139) & (zRow.Index + 1).ToString & StringTable.GetString(-1927847568) & GetLocalizedText(StringTable.GetString(-1927974693), StringTable.GetString(-1927974130)) & gvExcel.Columns(z_I).Name & StringTable.GetString(-1927847568) & GetLocalizedText(StringTable.GetString(-1927973699), StringTable.GetString(-1927973807)) & StringTable.GetString(-1927974611)
                                        zErrors = True
                                    ElseIf Not checkAsciiString(zNewVal) Then
                                        g_sErrors &= GetLocalizedText(StringTable.GetString(-1927973738), StringTable.GetString(-1927973714)) & StringTable.GetString(-1927846139) & (zRow.Index + 1).ToString & StringTable.GetString(-1927847568) & GetLocalizedText(StringTable.GetString(-1927974693), StringTable.GetString(-1927974130)) & gvExcel.Columns(z_I).Name & StringTable.GetString(-1927847568) & GetLocalizedText(StringTable.GetString(-1927973841), StringTable.GetString(-1927973427)) & StringTable.GetString(-1927974611)
                                        zErrors = True
                                    End If
                                End If
                            Else
                                If Not gvSelCols.Rows(0).Cells(z_I).Value.ToString = "Discard" Then
                                    g_sErrors &= GetLocalizedText(StringTable.GetString(-1927973738), StringTable.GetString(-1927973714)) & StringTable.GetString(-1927846139) & (zRow.Index + 1).ToString & StringTable.GetString(-1927847568) & GetLocalizedText(StringTable.GetString(-1927974693), StringTable.GetString(-1927974130)) & gvExcel.Columns(z_I).Name & StringTable.GetString(-1927847568) & GetLocalizedText(StringTable.GetString(-1927973699), StringTable.GetString(-1927973807)) & StringTable.GetString(-1927974611)
                                    zErrors = True
                                End If
                            End If

                            ' This check sits outside the role branches, so it runs even when the
                            ' last column is empty. The document text is therefore always added
                            ' last, whatever the position of the Doc_Label column, and it is empty
                            ' when no text was found.
                            If z_I = gvExcel.ColumnCount - 1 Then
                                sText.Append(StringTable.GetString(-1927841309) & zNewText & StringTable.GetString(-1927841309))
                                z_X &= StringTable.GetString(-1927841309) & zNewText & StringTable.GetString(-1927841309)

                                ' The text is escaped in steps. First, the string used later as
                                ' the outer wrapper is replaced. Then a text that contains the
                                ' field delimiter or a line break is passed through a format
                                ' string. If the result still contains the delimiter, it is
                                ' wrapped in s_S1 on both sides. Finally, LTrim removes leading
                                ' spaces.
                                If zIsShortVersion Then
                                    If zNewText.Contains(StringTable.GetString(-1927808203)) Then zNewText = zNewText.Replace(StringTable.GetString(-1927808203), StringTable.GetString(-1927973386))
                                    If zNewText.Contains(StringTable.GetString(-1927825843)) Then zNewText = String.Format(StringTable.GetString(-1927973377), zNewText)
                                    If zNewText.Contains(Environment.NewLine) Then zNewText = String.Format(StringTable.GetString(-1927973377), zNewText)

                                    Dim s_S1 As String = StringTable.GetString(-1927808203)
                                    Dim s_S2 As String = zNewText
                                    If s_S2.Contains(StringTable.GetString(-1927825843)) Then
                                        s_S2 = s_S1 & s_S2 & s_S1
                                    End If
                                    z_Y &= LTrim(s_S2)
                                End If
                                Exit For
                            End If
                        Next

                        ' Every record ends with the same line-end string used around the text.
                        sText.Append(StringTable.GetString(-1927841309))
                        z_X &= StringTable.GetString(-1927841309)

                        ' Carriage returns, line feeds and tabs become spaces, so each row of the
                        ' second file stays on one line. A regex replacement follows, and then the
                        ' row terminator is added.
                        If zIsShortVersion Then
                            z_Y = z_Y.Replace(Chr(13), Chr(32))
                            z_Y = z_Y.Replace(Chr(10), Chr(32))
                            z_Y = z_Y.Replace(Chr(9), Chr(32))
                            z_Y = Regex.Replace(z_Y, StringTable.GetString(-1927973501), StringTable.GetString(-1927846139))
                            z_Y &= StringTable.GetString(-1927921989)
                        End If
                        ' The record file gets a line for every checked row. The second file gets
                        ' one only when it is enabled.
                        SaveTextToFile(z_X, sRecordTitles)
                        If zIsShortVersion Then SaveTextToFile(z_Y, sOriginalTexts)

                        pbOutput.PerformStep()
                    End If
                Next

                Dim bOriginalWasReTouched As Boolean = False
                ' When the second file is not needed, any copy of it is deleted. Otherwise it is
                ' read in full, deleted, and written again as UTF-8 with the header line first.
                If Not zIsShortVersion Then
                    DataTools.DeleteFileIfExists(sOriginalTexts)
                Else
                    Dim zText As String
                    Dim s_Rd As New StreamReader(sOriginalTexts)
                    Try
                        zText = s_Rd.ReadToEnd
                    Finally
                        If s_Rd IsNot Nothing Then
                            CType(s_Rd, IDisposable).Dispose()
                        End If
                    End Try

                    File.Delete(sOriginalTexts)

                    ' The header is the last row's z_RIfIDoc with a closing piece added and the
                    ' ends trimmed.
                    z_RIfIDoc &= StringTable.GetString(-1927973483)
                    z_RIfIDoc = z_RIfIDoc.Trim

                    Dim s_Wt As New StreamWriter(sOriginalTexts, True, Encoding.UTF8)
                    Try
                        zText = z_RIfIDoc & Environment.NewLine & zText
                        s_Wt.Write(zText)
                    Finally
                        If s_Wt IsNot Nothing Then
                            CType(s_Wt, IDisposable).Dispose()
                        End If
                    End Try
                    bOriginalWasReTouched = True
                End If

                ' The working form is closed here after a completed loop. Cancel and exceptions
                ' close it on their own paths.
                If _workingForm IsNot Nothing Then
                    b_CancelWork = False
                    _workingForm.Close()
                    _workingForm = Nothing
                    GetPanelToolbar().Enabled = True
                End If

                ' This message is only shown when the second file was kept, and it includes that
                ' file's path.
                If zIsShortVersion Then
                    MsgBox(DataTools.Messages(395) & StringTable.GetString(-1927843940) & sOriginalTexts & StringTable.GetString(-1927973477))
                End If

                ' This flags a run that produced no records, as long as no other error has already
                ' been reported.
                If zAssignedMeanings = 0 AndAlso Not zErrors Then
                    zErrors = True
                    g_sErrors &= GetLocalizedText(StringTable.GetString(-1927973548), StringTable.GetString(-1927973525)) & StringTable.GetString(-1927974611)
                End If

                GC.Collect()

                ' Field errors found while writing are reported here, after both files have
                ' already been written.
                If zErrors Then
                    txtOutput.Enabled = True
                    MessageBox.Show(GetLocalizedText(StringTable.GetString(-1927972885), StringTable.GetString(-1927972984)), GetLocalizedText(StringTable.GetString(-1927972929), StringTable.GetString(-1927973040)), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtOutput.ForeColor = Color.Red
                    txtOutput.Text = g_sErrors
                    GetSplitMain().Panel2Collapsed = False
                Else
                    txtOutput.ForeColor = Color.Black
                    ' Limit is the character count of the whole built output.
                    Dim Limit As Long = sText.Length

                    ' Returning here skips the progress bar reset and the button re-enable at the
                    ' end of the method.
                    If Not DataTools.EnsureSizeWithinLimit(Limit) Then
                        Return
                    End If

                    ' The text is only displayed when it is under 30,000,000 characters and
                    ' nothing was truncated. Screening is enabled only under 10,000,000. For
                    ' example, 12,000,000 characters are displayed, but btnScreening keeps its
                    ' previous state.
                    If Limit < 30000000 And Not bMemoTruncated Then
                        If Limit < 10000000 Then
                            btnScreening.Enabled = True
                        End If
                        ' LanguageCodes(19) is set to the record file path in every display
                        ' branch.
                        DataTools.LanguageCodes(19) = GetTemplateDialog().FileName & StringTable.GetString(-1927973011)
                        txtOutput.Text = sText.ToString
                    Else
                        btnScreening.Enabled = False
                        Try
                            txtOutput.Text = Nothing
                        Catch ex As Exception
                            MessageBox.Show(StringTable.GetString(-1927973614) & ex.Message)
                        End Try
                        DataTools.LanguageCodes(19) = GetTemplateDialog().FileName & StringTable.GetString(-1927973011)
                        Dim s_Msg As String

                        ' The message depends on LanguageIndex 1 to 4. Any other value leaves
                        ' s_Msg as Nothing.
                        Select Case DataTools.LanguageIndex
                            Case 1
                                s_Msg = StringTable.GetString(-1927973600)
                            Case 2
                                s_Msg = StringTable.GetString(-1927972128)
                            Case 3
                                s_Msg = StringTable.GetString(-1927972178)
                            Case 4
                                s_Msg = StringTable.GetString(-1927972242)
                        End Select
                        If Not bMemoTruncated Then
                            txtOutput.Text = s_Msg
                        Else
                            ' When truncation occurred, the message names DataTools.LongToken and
                            ' the caption of the Clear button.
                            txtOutput.Text = StringTable.GetString(-1927972312) & DataTools.LongToken & StringTable.GetString(-1927971955) & UCase(GetClearButton().Text) & StringTable.GetString(-1927971938)
                        End If
                    End If
                    GetSplitMain().Panel2Collapsed = False
                    GetRefreshButton().Enabled = True
                    If Not bMemoTruncated Then
                        GetClearButton().Enabled = True
                    Else
                        GetClearButton().Enabled = False
                        ' No is the default answer. LongToken is cleared whatever the answer is.
                        Dim z_Answer As Short = MsgBox(StringTable.GetString(-1927972312) & DataTools.LongToken & StringTable.GetString(-1927912003) & UCase(StringTable.GetString(-1927971984)) & StringTable.GetString(-1927972046), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                        DataTools.LongToken = String.Empty
                        ' On Yes, the size thresholds are applied again without the truncation
                        ' condition. The acceptance is recorded, and bMemoTruncated is cleared so
                        ' the prompt below can appear.
                        If z_Answer = MsgBoxResult.Yes Then
                            Cursor.Current = Cursors.WaitCursor
                            GetClearButton().Enabled = True
                            Dim s_MsgRetry As String

                            Select Case DataTools.LanguageIndex
                                Case 1
                                    s_MsgRetry = StringTable.GetString(-1927973600)
                                Case 2
                                    s_MsgRetry = StringTable.GetString(-1927972128)
                                Case 3
                                    s_MsgRetry = StringTable.GetString(-1927972178)
                                Case 4
                                    s_MsgRetry = StringTable.GetString(-1927972242)
                            End Select
                            If Limit < 30000000 Then
                                If Limit < 10000000 Then
                                    btnScreening.Enabled = True
                                End If
                                DataTools.LanguageCodes(19) = GetTemplateDialog().FileName & StringTable.GetString(-1927973011)
                                txtOutput.Text = sText.ToString
                            Else
                                btnScreening.Enabled = False
                                DataTools.LanguageCodes(19) = GetTemplateDialog().FileName & StringTable.GetString(-1927973011)
                                txtOutput.Text = s_MsgRetry
                            End If
                            DataTools.LongTokenAccepted = True
                            bMemoTruncated = False
                        End If
                    End If

                    Dim zExt As String
                    ' Before registration is shown, the prompt to leave tutorial mode appears only
                    ' when the template extension differs from the fixed one and nothing is still
                    ' truncated. Afterwards, output is disabled and the prompt also requires
                    ' ThereIsADocNameVar.
                    If Not DataTools.RegistrationShown Then
                        zExt = System.IO.Path.GetExtension(GetTemplateDialog().FileName)
                        If zExt.ToUpper <> StringTable.GetString(-1927901736) Then
                            If Not bMemoTruncated Then
                                If MessageBox.Show(GetLocalizedText(StringTable.GetString(-1927972789), StringTable.GetString(-1927972751)),
                                                   GetLocalizedText(StringTable.GetString(-1927972822), StringTable.GetString(-1927972407)), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                                    GoOutOfTutorialMode()
                                End If
                            End If
                        End If
                    Else
                        txtOutput.Enabled = False
                        If ThereIsADocNameVar() Then
                            zExt = System.IO.Path.GetExtension(GetTemplateDialog().FileName)
                            If zExt.ToUpper <> StringTable.GetString(-1927901736) Then
                                If MessageBox.Show(GetLocalizedText(StringTable.GetString(-1927972789), StringTable.GetString(-1927972751)),
                                                   GetLocalizedText(StringTable.GetString(-1927972822), StringTable.GetString(-1927972407)), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                                    GoOutOfTutorialMode()
                                End If
                            End If
                        End If
                    End If
                End If
                ' Both the success path and the row-error path end here, resetting the progress
                ' bar and re-enabling export.
                pbOutput.Value = 0
                pbOutput.Visible = False
                btnExportExcel.Enabled = True

            End If
        Catch ex As Exception
            ' The Catch closes any open working form and shows the exception text in red. Refresh
            ' and Clear stay disabled.
            If _workingForm IsNot Nothing Then
                b_CancelWork = False
                _workingForm.Close()
                _workingForm = Nothing
                GetPanelToolbar().Enabled = True
            End If
            MessageBox.Show(GetLocalizedText(StringTable.GetString(-1927903386), StringTable.GetString(-1927903487)), StringTable.GetString(-1927903322), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtOutput.ForeColor = Color.Red
            txtOutput.Text = ex.Message
            GetSplitMain().Panel2Collapsed = False
        End Try
    End Sub

#End Region

End Class
End Namespace
