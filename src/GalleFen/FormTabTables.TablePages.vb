' Fills the two tab pages of the tables form with category lists read from d_ana01 and d_ana02
' through DataTools, then resizes and formats the grids that show them. The category number comes
' from Combo1 and is written into DataTools.OptionValues(16); each query then appends that number
' to column names such as CaGrf, FqAna or AnaCat. DataTools.InterfaceLevel picks the path: levels
' other than 1 fill either the first or the second tab, depending on OptionValues(15), while level
' 1 fills the second tab from aggregated queries. Each SQL text passes through the shared
' DataTools.CurrentCommand before it runs.
Namespace GalleFen
Partial Public Class FormTabTables
    Inherits Form

    Private Sub PopulateTables()            ' set tabTables first page

        Dim kAnaCat As Short
        Dim dvCat_S1, dvCat_S2, dvTopLevel, dvFiltered As DataTable
        Dim CatIndex As Short
        Dim TopLevelLabel As String
        Dim TopLevelCount, FilteredCount, AuxTot As Integer
        Dim TopLevel As Byte
        Dim dvTopLevelFiltered, dvFilteredTopLevel As DataTable
        Dim AuxSql As String

        ' The caption is replaced only when language entry 20 is exactly "Companies"; otherwise
        ' the form keeps its current text.
        If DataTools.LanguageCodes(20) = "Companies" Then Me.Text = DataTools.Messages(1065)
        '================================================

        DataTools.OptionValues(16) = Val(Me.Combo1.Text) ' to guarantee the right selection also in transcriptions

        '================================================
        If Me.TabControl1.TabPages.Count = 3 Then Me.TabControl1.TabPages.Remove(Me.TabControl1.TabPages(0))
        ' From here on the form needs at least two tab pages. A form that starts with three loses
        ' its first page above, so indexes 0 and 1 refer to the remaining two.
        Me.TabControl1.TabPages(0).Text = UCase(DataTools.Messages(1473))
        Me.TabControl1.TabPages(1).Text = UCase(DataTools.Messages(1474))
        Select Case DataTools.InterfaceLevel

            Case Is <> 1                                  ' default 

                ' OptionValues(15) = 1 shows the lists on the second tab in grids 4 and 5; any
                ' other value uses grids 2 and 3 on the first tab.
                If DataTools.OptionValues(15) = 1 Then

                    kAnaCat = DataTools.OptionValues(16)
                    ' Str puts a leading space before a positive number, and LTrim removes it, so
                    ' kAnaCat = 3 gives column names CaGrf3 and CaF3. The Like '*' test keeps the
                    ' rows whose CaGrf column matches the Jet wildcard.
                    DataTools.CurrentCommand = "SELECT d_ana01.TgsName, d_ana01.CaSer, d_ana01.CaGrf" & LTrim(Str(kAnaCat)) _
                            & " FROM d_ana01 WHERE (((d_ana01.CaGrf" & LTrim(Str(kAnaCat)) & ") Like '*') " _
                            & "AND ((d_ana01.CaF" & LTrim(Str(kAnaCat)) & ")=1));"
                    dvCat_S1 = DataTools.GetDataTable(DataTools.CurrentCommand)

                    ' This differs from the first query only in the name column and in its filter,
                    ' CaF <> 0 instead of CaF = 1. Every row of the first list therefore also
                    ' meets this filter.
                    DataTools.CurrentCommand = "SELECT d_ana01.TlsName, d_ana01.CaSer, d_ana01.CaGrf" & LTrim(Str(kAnaCat)) _
                            & " FROM d_ana01 WHERE (((d_ana01.CaGrf" & LTrim(Str(kAnaCat)) & ") Like '*') " _
                            & "AND ((d_ana01.CaF" & LTrim(Str(kAnaCat)) & ")<>0));"
                    dvCat_S2 = DataTools.GetDataTable(DataTools.CurrentCommand)

                    ' The tab is selected before the grids are bound, so the grids that receive
                    ' data are the ones on the visible page.
                    Me.TabControl1.SelectedIndex = 1

                    Me.DataGridView4.DataSource = dvCat_S1
                    Me.DataGridView5.DataSource = dvCat_S2

                    ' Column 2 is the CaGrf column named after the category, because each query
                    ' lists it third.
                    Me.DataGridView4.Columns(2).DefaultCellStyle.Format = "g"
                    Me.DataGridView5.Columns(2).DefaultCellStyle.Format = "g"

                    Me.DataGridView4.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Me.DataGridView5.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    ' Both grids get the same width, and the second one is moved to the left
                    ' offset, giving a side-by-side layout. LayoutOffsets must already hold at
                    ' least three entries.
                    Me.DataGridView4.Width = LayoutOffsets(2)
                    Me.DataGridView5.Width = LayoutOffsets(2)
                    Me.DataGridView5.Left = LayoutOffsets(1)

                    ' The widths are 20, 55 and 25 percent of the grid. The "/" gives a Double
                    ' that is rounded into the Integer width: a 401-pixel grid gets 80, 221 and
                    ' 100.
                    Me.DataGridView4.Columns(0).Width = Me.DataGridView4.Width * 20 / 100
                    Me.DataGridView4.Columns(1).Width = Me.DataGridView4.Width * 55 / 100
                    Me.DataGridView4.Columns(2).Width = Me.DataGridView4.Width * 25 / 100

                    Me.DataGridView5.Columns(0).Width = Me.DataGridView5.Width * 20 / 100
                    Me.DataGridView5.Columns(1).Width = Me.DataGridView5.Width * 55 / 100
                    Me.DataGridView5.Columns(2).Width = Me.DataGridView5.Width * 25 / 100

                    Me.DataGridView4.Refresh()
                    Me.DataGridView5.Refresh()
                Else
                    kAnaCat = DataTools.OptionValues(16)
                    ' Concatenating the Short with & adds no leading space, so 3 gives cagrf3.
                    ' Rows whose CaGrf is not '*' are listed by tgsname.
                    DataTools.CurrentCommand = "select caser,tgsname,cagrf" & kAnaCat & " from d_ana01 where cagrf" & kAnaCat & "<>'*' order by tgsname;"
                    dvTopLevel = DataTools.GetDataTable(DataTools.CurrentCommand)

                    ' The complementary set is the rows whose CaGrf is exactly '*', sorted by
                    ' tlsname. In an equality test '*' is a literal character and not a wildcard.
                    DataTools.CurrentCommand = "select caser,tlsname,cagrf" & kAnaCat & " from d_ana01 where cagrf" & kAnaCat & "='*' order by tlsname;"
                    dvFiltered = DataTools.GetDataTable(DataTools.CurrentCommand)

                    Me.TabControl1.SelectedIndex = 0
                    Me.DataGridView2.DataSource = dvTopLevel      ' sub-categories are series
                    Me.DataGridView3.DataSource = dvFiltered      ' filtered are df

                    ' The explanatory label is hidden only on this first-tab path. The other paths
                    ' leave its visibility unchanged.
                    Me.LabSpiega.Visible = False

                    Me.DataGridView2.Columns(2).DefaultCellStyle.Format = "g"
                    Me.DataGridView3.Columns(2).DefaultCellStyle.Format = "g"

                    Me.DataGridView2.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Me.DataGridView3.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    Me.DataGridView2.Width = LayoutOffsets(2)
                    Me.DataGridView3.Width = LayoutOffsets(2)
                    Me.DataGridView3.Left = LayoutOffsets(1)

                    Me.DataGridView2.Columns(0).Width = Me.DataGridView2.Width * 20 / 100
                    Me.DataGridView2.Columns(1).Width = Me.DataGridView2.Width * 55 / 100
                    Me.DataGridView2.Columns(2).Width = Me.DataGridView2.Width * 25 / 100

                    Me.DataGridView3.Columns(0).Width = Me.DataGridView3.Width * 20 / 100
                    Me.DataGridView3.Columns(1).Width = Me.DataGridView3.Width * 55 / 100
                    Me.DataGridView3.Columns(2).Width = Me.DataGridView3.Width * 25 / 100

                    Me.DataGridView2.Refresh()
                    Me.DataGridView3.Refresh()
                End If


            Case Else                ' simplified for low-tech (InterfaceLevel=1)
                '========================================================================================================

                If Me.Combo1.Text = "Iramutese" Then
                    TopLevelLabel = "Ingusha"
                    ' Val reads only a leading number, so a non-numeric Combo1 text such as
                    ' "Iramutese" gives TopLevel = 0 and the column names FqAna0 and AnaCat0.
                    TopLevel = Val(Me.Combo1.Text)
                Else
                    TopLevelLabel = "InguzaBP"
                    TopLevel = Val(Me.Combo1.Text)
                End If

                ' tblselect is emptied before anything is built. Whatever ExecuteScalar leaves in
                ' ScalarResult becomes AuxTot, which the queries below repeat as a constant on
                ' every row as IdCase and CatCode or Cat1.
                DataTools.CurrentCommand = "delete from tblselect;"
                DataTools.ScalarResult = 0
                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
                AuxTot = DataTools.ScalarResult
                CatIndex = 0
                dvTopLevelFiltered = New DataTable
                dvFilteredTopLevel = New DataTable
                '==============================================================================
                If DataTools.OptionFlags(16) = 1 Then
                    ' This grouped query totals FqAna per TgrCode for categories whose AnaCat is
                    ' not '*', largest total first. Column 1 of its result is the constant
                    ' CatCode, not the sum.
                    DataTools.CurrentCommand = "SELECT  " & AuxTot & " AS IdCase, " & AuxTot & " AS CatCode,d_ana02.TgrCode AS AnaCode," _
                                    & " d_ana01.AnaName, SUM(d_ana02.FqAna" & Trim(Str(TopLevel)) & ") AS TQAna" & Trim(Str(TopLevel)) _
                                    & " FROM d_ana01 INNER JOIN d_ana02 ON d_ana01.TgrCode = d_ana02.TgrCode GROUP BY d_ana02.TgrCode, " _
                                    & "d_ana01.AnaName, d_ana01.AnaCat" & Trim(Str(TopLevel)) & " HAVING(((d_ana01.AnaCat" & Trim(Str(TopLevel)) _
                                    & ")<> '*')) ORDER BY SUM(d_ana02.FqAna" & Trim(Str(TopLevel)) & ") DESC;"
                    dvTopLevelFiltered = DataTools.GetDataTable(DataTools.CurrentCommand)
                    TopLevelCount = dvTopLevelFiltered.Rows.Count

                    ' This query has no grouping and joins on AnaCode instead of TgrCode, so each
                    ' matching d_ana02 row appears on its own, ordered by its own FqAna value.
                    DataTools.CurrentCommand = "SELECT " & AuxTot & " AS IdCase, " & AuxTot & " AS CatCode,d_ana02.TgrCode AS AnaCode," _
                                & " d_ana01.AnaName, d_ana02.FqAna" & Trim(Str(TopLevel)) _
                                & " FROM d_ana01 INNER JOIN d_ana02 ON d_ana01.AnaCode = d_ana02.AnaCode WHERE d_ana01.AnaCat" _
                                & Trim(Str(TopLevel)) & " <> '*' ORDER BY FqAna" _
                                & Trim(Str(TopLevel)) & " DESC;"
                    dvFilteredTopLevel = DataTools.GetDataTable(DataTools.CurrentCommand)
                    FilteredCount = dvFilteredTopLevel.Rows.Count
                Else

                    ' tblscanner is dropped and created again so each run starts from an empty
                    ' table with the four long columns the inserts expect.
                    AuxSql = "tblscanner"
                    DataTools.DropTable(AuxSql)
                    DataTools.CurrentCommand = "create table tblscanner (IdCase long,Cat1 long, Cat0 long, qta0 long);"
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    '       enter a super-category
                    DataTools.CurrentCommand = "INSERT INTO tblscanner (IdCase,Cat1,Cat0,qta0) SELECT " & AuxTot & " AS IdCase, " & AuxTot & " as Cat1,d_ana02.TgrCode AS Cat0," _
                                    & " SUM(d_ana02.FqAna" & Trim(Str(TopLevel)) & ") AS qta0" _
                                    & " FROM d_ana01 INNER JOIN d_ana02 ON d_ana01.TgrCode = d_ana02.TgrCode GROUP BY d_ana02.TgrCode, " _
                                    & "d_ana01.AnaName, d_ana01.AnaCat" & Trim(Str(TopLevel)) & " HAVING(((d_ana01.AnaCat" & Trim(Str(TopLevel)) & ")<> '*'));"
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    ' Only Cat0 and qta0 are read back, so in this branch column 1 of the grid is
                    ' the summed quantity, sorted in descending order.
                    dvTopLevelFiltered = DataTools.GetDataTable("select Cat0,qta0 from tblscanner order by qta0 desc;")
                    TopLevelCount = dvTopLevelFiltered.Rows.Count

                    '       enter a sup-category
                    DataTools.ExecuteCommand("delete from tblscanner;")
                    ' The table is emptied first, so the second read sees only the rows of this
                    ' insert and not twice the rows.
                    DataTools.CurrentCommand = "INSERT INTO tblscanner (IdCase,Cat1,Cat0,qta0) SELECT " & AuxTot & " AS IdCase, " & AuxTot & " as Cat1,d_ana02.TgrCode AS Cat0," _
                                    & " SUM(d_ana02.FqAna" & Trim(Str(TopLevel)) & ") AS qta0" _
                                    & " FROM d_ana01 INNER JOIN d_ana02 ON d_ana01.TgrCode = d_ana02.TgrCode GROUP BY d_ana02.TgrCode, " _
                                    & "d_ana01.AnaName, d_ana01.AnaCat" & Trim(Str(TopLevel)) & " HAVING(((d_ana01.AnaCat" & Trim(Str(TopLevel)) & ")<> '*'));"
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    dvFilteredTopLevel = DataTools.GetDataTable("select Cat0,qta0 from tblscanner order by qta0 desc;")
                    FilteredCount = dvFilteredTopLevel.Rows.Count

                End If

                '================================================
                Me.TabControl1.SelectedIndex = 1

                ' Grid 4 gets the second result and grid 5 the first, which is the reverse of the
                ' order in which they were built.
                Me.DataGridView4.DataSource = dvFilteredTopLevel      ' filtered are series
                Me.DataGridView5.DataSource = dvTopLevelFiltered      ' sub-categories are df

                ' Column 1 is declared Double so that the "g" format and right alignment apply to
                ' it as a number.
                Me.DataGridView4.Columns(1).ValueType = Type.GetType("System.Double")
                Me.DataGridView5.Columns(1).ValueType = Type.GetType("System.Double")

                Me.DataGridView4.Columns(1).DefaultCellStyle.Format = "g"
                Me.DataGridView5.Columns(1).DefaultCellStyle.Format = "g"

                Me.DataGridView4.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Me.DataGridView5.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                Me.DataGridView4.Width = LayoutOffsets(2)
                Me.DataGridView5.Width = LayoutOffsets(2)
                Me.DataGridView5.Left = LayoutOffsets(1)

                ' These column widths are taken from DataGridView2 and DataGridView3, not from the
                ' grids being sized. They therefore follow whatever width those first-tab grids
                ' have at this point, at 55 and 35 percent.
                Me.DataGridView4.Columns(0).Width = Me.DataGridView2.Width * 55 / 100
                Me.DataGridView4.Columns(1).Width = Me.DataGridView2.Width * 35 / 100
                Me.DataGridView5.Columns(0).Width = Me.DataGridView3.Width * 55 / 100
                Me.DataGridView5.Columns(1).Width = Me.DataGridView3.Width * 35 / 100

                Me.DataGridView4.Refresh()
                Me.DataGridView5.Refresh()

        End Select
        '================================================


        CaptionText = DataTools.Messages(459)
        ' These steps run after every path, so the instruction control and Combo1 are always
        ' placed and shown the same way, whichever tables were loaded.
        Me.Istruisci.Top = 40
        Me.Istruisci.Left = 5
        Me.Combo1.Visible = True

    End Sub
End Class
End Namespace
