Imports System.IO
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm9
    Inherits Form

    Private Sub ValidateAndOpenDialog()
        CurrentCommand = StringTable.GetString(-1927882008)
        ScalarResult = 0
        QueryScalar(CurrentCommand, ScalarResult)
        If ScalarResult < 2 Then
            MsgBox(StringTable.GetString(-1927882090), MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        DialogMode = 77
        DialogAccepted = False
        My.Forms.MainForm4.ShowDialog()
        DialogMode = 0
        RenderChart()
    End Sub

    Private Sub ApplySearchFilter()
        DialogMode = 78
        DialogAccepted = False
        LanguageCodes(5) = UCase(GetFirstSearchBox().Text)
        LanguageCodes(6) = UCase(GetSecondSearchBox().Text)
        My.Forms.MainForm4.ShowDialog()
        DialogMode = 0
        LoadAnalysis()
    End Sub

    Private Sub LoadSummaryPage()
        Cursor.Current = Cursors.WaitCursor
        Dim html As String
        Dim leftEdge As Double
        Dim table As DataTable = New DataTable()
        CurrentCommand = StringTable.GetString(-1927882059)
        table = QueryTable(CurrentCommand)
        GetResultsGrid().DataSource = Nothing
        GetResultsGrid().Rows.Clear()
        GetResultsGrid().DataSource = table
        GetResultsGrid().Columns(0).Width = 120
        GetResultsGrid().Columns(1).Width = 120
        GetResultsGrid().Columns(2).Width = 50
        GetResultsGrid().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GetResultsGrid().Width = 350
        GetResultsGrid().Height = GetHeaderPanel().Top + GetHeaderPanel().Top
        GetResultsGrid().Dock = DockStyle.None
        GetResultsGrid().Refresh()
        GetChartControl().Visible = False
        GetSecondaryChart().Visible = False
        GetSidePanel().Width = Me.Width - GetNavigationPanel().Width - GetResultsGrid().Width
        GetSidePanel().Visible = True
        leftEdge = (GetResultsGrid().Left + GetResultsGrid().Columns(0).Width + GetResultsGrid().Columns(1).Width + GetResultsGrid().Columns(2).Width) / 72 * 82
        GetPreviewBrowser().Left = CInt(leftEdge + 25)
        GetPreviewBrowser().Height = GetResultsGrid().Height
        GetPreviewBrowser().Width = CInt(GetSidePanel().Width - leftEdge - GetSidePanel().Width * 7 / 100)
        GetPreviewBrowser().ScrollBarsEnabled = True
        GetPreviewBrowser().Refresh()
        GetPreviewBrowser().Visible = True
        html = String.Empty
        html += StringTable.GetString(-1927881730)
        html += StringTable.GetString(-1927881816)
        html += StringTable.GetString(-1927913442)
        html += StringTable.GetString(-1927881906)
        html += StringTable.GetString(-1927913011)
        html += StringTable.GetString(-1927912980)
        html += StringTable.GetString(-1927913051)
        html += StringTable.GetString(-1927913041)
        html += StringTable.GetString(-1927881868)
        html += ""
        html += StringTable.GetString(-1927881980)
        html += StringTable.GetString(-1927881923)
        html += StringTable.GetString(-1927882522)
        html += StringTable.GetString(-1927882601)
        html += StringTable.GetString(-1927882673)
        html += StringTable.GetString(-1927882647)
        html += StringTable.GetString(-1927882717)
        html += StringTable.GetString(-1927913175)
        html += StringTable.GetString(-1927912195)
        html += StringTable.GetString(-1927912307)
        GetPreviewBrowser().DocumentText = html
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub LoadDetailPage()
        Cursor.Current = Cursors.WaitCursor
        Dim html As String
        Dim table As DataTable = New DataTable()
        Dim leftEdge As Double
        If ViewMode = 0 Then
            CurrentCommand = StringTable.GetString(-1927882296)
        Else
            CurrentCommand = StringTable.GetString(-1927882436)
        End If
        table = QueryTable(CurrentCommand)
        GetResultsGrid().DataSource = Nothing
        GetResultsGrid().Rows.Clear()
        GetResultsGrid().DataSource = table
        GetResultsGrid().Columns(0).Width = 120
        GetResultsGrid().Columns(1).Width = 120
        GetResultsGrid().Columns(2).Width = 50
        GetResultsGrid().Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GetResultsGrid().Width = 350
        GetResultsGrid().Height = GetHeaderPanel().Top + GetHeaderPanel().Top
        GetResultsGrid().Dock = DockStyle.None
        GetResultsGrid().Refresh()
        GetChartControl().Visible = False
        GetSidePanel().Visible = True
        If ViewMode = 0 Then
            leftEdge = (GetResultsGrid().Left + GetResultsGrid().Columns(0).Width + GetResultsGrid().Columns(1).Width + GetResultsGrid().Columns(2).Width) / 72 * 82
            GetPreviewBrowser().Left = CInt(leftEdge + 25)
            GetPreviewBrowser().Height = GetResultsGrid().Height
            GetPreviewBrowser().Width = CInt(GetSidePanel().Width - leftEdge - GetSidePanel().Width * 7 / 100)
            GetPreviewBrowser().ScrollBarsEnabled = True
            GetPreviewBrowser().Refresh()
            GetPreviewBrowser().Visible = True
        End If
        html = String.Empty
        html += StringTable.GetString(-1927881730)
        html += StringTable.GetString(-1927881816)
        html += StringTable.GetString(-1927913442)
        html += StringTable.GetString(-1927881906)
        html += StringTable.GetString(-1927913011)
        html += StringTable.GetString(-1927912980)
        html += StringTable.GetString(-1927913051)
        html += StringTable.GetString(-1927913041)
        html += StringTable.GetString(-1927881868)
        html += ""
        html += StringTable.GetString(-1927881980)
        html += StringTable.GetString(-1927881923)
        html += StringTable.GetString(-1927880749)
        html += StringTable.GetString(-1927882601)
        html += StringTable.GetString(-1927882673)
        html += StringTable.GetString(-1927913175)
        html += StringTable.GetString(-1927880807)
        html += StringTable.GetString(-1927880852)
        html += StringTable.GetString(-1927880925)
        html += StringTable.GetString(-1927912195)
        html += StringTable.GetString(-1927912307)
        If ViewMode = 0 Then
            GetPreviewBrowser().DocumentText = html
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub LoadHighlightedGrid()
        Cursor.Current = Cursors.WaitCursor
        Dim dt1 As DataTable
        Dim keepGoing As Boolean
        Dim tableName As String = StringTable.GetString(-1927811015)
        If Not TableExists(tableName) Then
            MsgBox(StringTable.GetString(-1927881503), MsgBoxStyle.OkOnly)
        Else
            CurrentCommand = StringTable.GetString(-1927881478)
            dt1 = QueryTable(CurrentCommand)
            For _rowIndex = 0 To dt1.Rows.Count - 1
                dt1.Rows(_rowIndex).Item(0) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {dt1.Rows(_rowIndex).Item(0)}, Nothing, Nothing, Nothing)
                dt1.Rows(_rowIndex).Item(1) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {dt1.Rows(_rowIndex).Item(1)}, Nothing, Nothing, Nothing)
            Next
            For _rowIndex = dt1.Columns.Count + 1 To dt1.Columns.Count + 20
                dt1.Columns.Add(Str(_rowIndex))
            Next
            GetResultsGrid().DataSource = Nothing
            GetResultsGrid().Rows.Clear()
            GetResultsGrid().DataSource = dt1
            GetResultsGrid().Columns(0).Width = 150
            GetResultsGrid().Columns(1).Width = 150
            GetResultsGrid().Columns(2).Width = 50
            For _rowIndex = 0 To GetResultsGrid().Rows.Count - 1
                keepGoing = True
                GetResultsGrid().Rows(_rowIndex).DefaultCellStyle.BackColor = Color.Yellow
                If _rowIndex < GetResultsGrid().Rows.Count - 2 Then
                    If GetResultsGrid().Rows(_rowIndex).Cells(2).Value > GetResultsGrid().Rows(_rowIndex + 1).Cells(2).Value + GetResultsGrid().Rows(_rowIndex + 1).Cells(2).Value * 20 / 100 Then
                        keepGoing = False
                    End If
                End If
                If Not keepGoing Or _rowIndex > 5 Then Exit For
            Next
            GetResultsGrid().MultiSelect = False
            GetResultsGrid().MultiSelect = True
            If GetResultsGrid().Rows.Count > 5 Then
                GetResultsGrid().Rows(5).Selected = True
            Else
                GetResultsGrid().Rows(GetResultsGrid().Rows.Count - 1).Selected = True
            End If
            GetResultsGrid().Refresh()
            GetChartControl().Visible = False
            GetSidePanel().Visible = True
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ExportToFile3()
        Cursor.Current = Cursors.WaitCursor
        ScalarResult = 0
        CurrentCommand = StringTable.GetString(-1927881632)
        ReadScalar(CurrentCommand, ScalarResult)

        Dim fn As String
        Dim n As Integer
        Dim DiagFn As SaveFileDialog
        Dim countPart As String = StringTable.GetString(-1927842872) + Trim(Str(ScalarResult)) + StringTable.GetString(-1927881714)
        fn = UCase(LicenseKey) + countPart + StringTable.GetString(-1927881698)

        DiagFn = New SaveFileDialog()
        DiagFn.FileName = fn
        DiagFn.Filter = StringTable.GetString(-1927930467)
        DiagFn.Title = StringTable.GetString(-1927930448)
        DiagFn.InitialDirectory = InitialDirectory

        If DiagFn.ShowDialog() <> DialogResult.OK Or DiagFn.FileName = String.Empty Then Exit Sub

        CurrentCommand = StringTable.GetString(-1927881688)

        Dim dt1 As DataTable = QueryTable(CurrentCommand)

        Try
            Dim target As String = DiagFn.FileName
            PrepareOutputFile(target)
            Using writer As New StreamWriter(DiagFn.FileName, True)
                For _rowIndex = 0 To dt1.Rows.Count - 1
                    Dim ECs As String = Nothing
                    ECs = UCase(Trim(dt1.Rows(_rowIndex).Item(1))) + StringTable.GetString(-1927825843)
                    ECs = ECs + Trim(dt1.Rows(_rowIndex).Item(0)) + StringTable.GetString(-1927825843)

                    If Int(Math.Round(Val(dt1.Rows(_rowIndex).Item(2)))) > 999 Then
                        n = 999
                    Else
                        n = Int(Math.Round(Val(dt1.Rows(_rowIndex).Item(2))))
                    End If

                    ECs += Trim(Str(n))

                    writer.WriteLine(ECs)
                Next
            End Using
            MessageBox.Show(Messages(1709))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub BuildReportData2()
        Cursor.Current = Cursors.WaitCursor
        Dim result, dx, dy, dz As DataTable
        Dim savedMode, n As Integer
        Dim contextName, rowName, pairName As String
        Dim dt1, dt2, dt3 As DataTable
        Dim number As String
        Dim dr As DataRow
        Dim key As String
        Dim matches As DataTable
        Dim tableName As String = StringTable.GetString(-1927808354)

        If Not TableExists(tableName) Then
            CurrentCommand = StringTable.GetString(-1927881235)
            ScalarResult = 0
            QueryScalar(CurrentCommand, ScalarResult)
            If ScalarResult > 50 Then
                MsgBox(StringTable.GetString(-1927881333), MsgBoxStyle.OkOnly)
                ScalarResult = 0
                Exit Sub
            End If

            tableName = StringTable.GetString(-1927809994)
            DropTable(tableName)
            CurrentCommand = StringTable.GetString(-1927881388)
            ExecuteCommand(CurrentCommand)

            dx = New DataTable()
            dx.Columns.Add(StringTable.GetString(-1927881433))
            dx.Columns.Add(StringTable.GetString(-1927917366))
            dx.Columns.Add(StringTable.GetString(-1927832923))

            CurrentCommand = StringTable.GetString(-1927881688)
            dt1 = QueryTable(CurrentCommand)

            For _rowIndex = 0 To dt1.Rows.Count - 1
                dr = dx.NewRow()

                dr(StringTable.GetString(-1927881433)) = UCase(Trim(dt1.Rows(_rowIndex).Item(1)))
                dr(StringTable.GetString(-1927917366)) = Trim(dt1.Rows(_rowIndex).Item(0))

                If Int(Math.Round(Val(dt1.Rows(_rowIndex).Item(2)))) > 999 Then
                    n = 999
                Else
                    n = Int(Math.Round(Val(dt1.Rows(_rowIndex).Item(2))))
                End If

                dr(StringTable.GetString(-1927832923)) = n

                dx.Rows.Add(dr)
            Next

            contextName = StringTable.GetString(-1927809994)
            SaveTable(dx, contextName)

            tableName = StringTable.GetString(-1927809637)
            DropTable(tableName)
            CurrentCommand = StringTable.GetString(-1927881429)
            ExecuteCommand(CurrentCommand)

            dy = New DataTable()
            dy.Columns.Add(StringTable.GetString(-1927820605))
            dy.Columns.Add(StringTable.GetString(-1927840578))
            dy.Columns.Add(StringTable.GetString(-1927888247))

            CurrentCommand = StringTable.GetString(-1927888226)
            dt2 = QueryTable(CurrentCommand)

            For _rowIndex = 0 To dt2.Rows.Count - 1
                number = String.Empty
                If _rowIndex + 1 < 10 Then
                    number = StringTable.GetString(-1927862557) + Format(Trim(Str(_rowIndex + 1)), "")
                Else
                    number = Format(Trim(Str(Str(_rowIndex + 1))), "")
                End If

                dr = dy.NewRow()
                dr(StringTable.GetString(-1927820605)) = StringTable.GetString(-1927923032) + Trim(number)
                dr(StringTable.GetString(-1927840578)) = Trim(dt2.Rows(_rowIndex).Item(0))
                dr(StringTable.GetString(-1927888247)) = _rowIndex + 1
                dy.Rows.Add(dr)
            Next

            rowName = StringTable.GetString(-1927809637)
            SaveTable(dy, rowName)

            TotalCount = ScalarResult
            savedMode = ReportMode
            ReportMode = 1
            ReportPending = True
            ReportExporter.ExportResults()
            ReportPending = False
            FormatCode = 0

            tableName = StringTable.GetString(-1927809562)
            DropTable(tableName)
            ReportMode = savedMode

            CurrentCommand = StringTable.GetString(-1927888290)
            ExecuteCommand(CurrentCommand)

            FormatCode = 0

            tableName = StringTable.GetString(-1927888084)
            DropTable(tableName)
            CurrentCommand = StringTable.GetString(-1927888077)
            ExecuteCommand(CurrentCommand)

            dz = New DataTable()
            dz.Columns.Add(StringTable.GetString(-1927851933))
            dz.Columns.Add(StringTable.GetString(-1927888656))

            CurrentCommand = StringTable.GetString(-1927888647)
            dt3 = QueryTable(CurrentCommand)

            For _rowIndex = 0 To dt3.Rows.Count - 1
                key = dt3.Rows(_rowIndex).Item(0)
                CurrentCommand = StringTable.GetString(-1927888707) + key + StringTable.GetString(-1927888890)
                matches = QueryTable(CurrentCommand)

                For _columnIndex = 0 To matches.Rows.Count - 1
                    dr = dz.NewRow()
                    dr(StringTable.GetString(-1927851933)) = Trim(matches.Rows(_columnIndex).Item(0))
                    dr(StringTable.GetString(-1927888656)) = matches.Rows(_columnIndex).Item(1)
                    dz.Rows.Add(dr)
                Next
            Next

            pairName = StringTable.GetString(-1927888084)
            SaveTable(dz, pairName)

            tableName = StringTable.GetString(-1927808354)
            DropTable(tableName)
            CurrentCommand = StringTable.GetString(-1927888859)
            ExecuteCommand(CurrentCommand)

            tableName = StringTable.GetString(-1927888084)
            DropTable(tableName)
            tableName = StringTable.GetString(-1927809590)
            DropTable(tableName)
            tableName = StringTable.GetString(-1927849265)
            DropTable(tableName)
            tableName = StringTable.GetString(-1927809562)
            DropTable(tableName)
            tableName = StringTable.GetString(-1927809549)
            DropTable(tableName)
            tableName = StringTable.GetString(-1927809653)
            DropTable(tableName)
            tableName = StringTable.GetString(-1927809637)
            DropTable(tableName)
            tableName = StringTable.GetString(-1927809614)
            DropTable(tableName)
            tableName = StringTable.GetString(-1927809707)
            DropTable(tableName)
            tableName = StringTable.GetString(-1927809675)
            DropTable(tableName)
            tableName = StringTable.GetString(-1927850710)
            DropTable(tableName)
            tableName = StringTable.GetString(-1927809784)
            DropTable(tableName)
        End If

        CurrentCommand = StringTable.GetString(-1927888520)
        result = QueryTable(CurrentCommand)

        GetResultsGrid().DataSource = Nothing
        GetResultsGrid().Rows.Clear()
        GetResultsGrid().DataSource = result
        GetResultsGrid().Columns(2).DefaultCellStyle.Format = StringTable.GetString(-1927843418)
        GetResultsGrid().Columns(0).Width = 150
        GetResultsGrid().Columns(1).Width = 50
        GetResultsGrid().Columns(2).Width = 50
        GetResultsGrid().Columns(3).Width = 1500
        GetResultsGrid().Refresh()

        If result.Rows.Count > 0 Then
            GetResultsGrid().Rows(0).Cells(0).Style.BackColor = Color.Yellow
            GetResultsGrid().Rows(0).Cells(3).Style.BackColor = Color.Yellow
            GetResultsGrid().Rows(0).Cells(3).Value = GetResultsGrid().Rows(0).Cells(3).Value.ToString().ToUpper()
        End If

        For _rowIndex = 1 To GetResultsGrid().Rows.Count - 1
            If GetResultsGrid().Rows(_rowIndex).Cells(0).Value <> GetResultsGrid().Rows(_rowIndex - 1).Cells(0).Value Then
                GetResultsGrid().Rows(_rowIndex).Cells(0).Style.BackColor = Color.Yellow
                GetResultsGrid().Rows(_rowIndex).Cells(3).Style.BackColor = Color.Yellow
                GetResultsGrid().Rows(_rowIndex).Cells(3).Value = GetResultsGrid().Rows(_rowIndex).Cells(3).Value.ToString().ToUpper()
            End If
        Next

        Cursor.Current = Cursors.Default
    End Sub

End Class
