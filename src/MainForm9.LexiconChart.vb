' Builds an annotated scatter chart in the Pegasus ProEssentials control from rows that each carry
' a label, an X value, a Y value and a count, read through DataTools. Unless
' DataTools.ProcessState is 88, it first rebuilds working tables by running stored command strings
' and DropTable calls, taking a path chosen by a test-module check, by ProcessState and by a
' record count. It then loads the rows into 1-based arrays, turns each count into a share of a
' total, and places one text annotation per row. It also sets titles, custom menus and widened
' axis ranges. Shared DataTools fields such as CurrentCommand, ScalarResult and ProcessState carry
' each command and result between calls, so each must be assigned just before the call that reads
' it.
Option Strict Off
Imports VB = Microsoft.VisualBasic
Imports System.Text
Imports System.Drawing.Printing
Imports System.Math
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.CompilerServices
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Friend Class MainForm9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The wait cursor set below is restored only at the very end, so the early Exit Sub in the
    ''' low-count branch leaves it unrestored by this method.
    ''' </summary>
    Private Sub BuildChart3()
        Dim limitX As Single
        Dim limitY As Single
        Dim red As Short
        Dim green As Short
        Dim blue As Short
        Cursor.Current = Cursors.WaitCursor
        Dim heading As String

        ' With ProcessState at 88, the whole table-rebuilding block is skipped and the chart is
        ' built from whatever tables already exist.
        If DataTools.ProcessState <> 88 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927831805)
            ' ResultCount is zeroed before CountRecords, so the later ResultCount test sees zero
            ' unless that call sets it.
            DataTools.ResultCount = 0
            DataTools.CountRecords(DataTools.CurrentCommand, DataTools.ResultCount)
            DataTools.LanguageCodes(20) = String.Empty
            '-------------------------
            ' is it a test module ?
            Dim ye As Boolean = False
            Dim testNr As String = StringTable.GetString(-1927809737)
            ' And, not AndAlso, is used here, so IsTestModule runs even when ProcessState is not
            ' 0. The test path is taken only when both hold.
            If DataTools.IsTestModule(testNr) And DataTools.ProcessState = 0 Then
                heading = StringTable.GetString(-1927865448)
                DataTools.DropTable(heading)
                heading = StringTable.GetString(-1927809799)
                DataTools.DropTable(heading)
                DataTools.CurrentCommand = StringTable.GetString(-1927885545)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927892272)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                HasPointLabels = True
                ' Setting ye makes the code skip the normal path. That skips the trailing drops
                ' and the ProcessState reset as well, because they sit inside the same If Not ye
                ' block.
                ye = True
            End If
            If Not ye Then
                If DataTools.ProcessState = 0 Then
                    HasPointLabels = True
                    heading = StringTable.GetString(-1927810695)
                    DataTools.DropTable(heading)
                    ' A nonzero count takes the short rebuild and keeps point labels. A zero count
                    ' takes the longer rebuild below and turns point labels off.
                    If DataTools.ResultCount <> 0 Then
                        heading = StringTable.GetString(-1927885232)
                        DataTools.DropTable(heading)
                        DataTools.CurrentCommand = StringTable.GetString(-1927885212)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927884902)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927884981)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        heading = StringTable.GetString(-1927885616)
                        DataTools.DropTable(heading)
                        DataTools.CurrentCommand = StringTable.GetString(-1927885594)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        heading = StringTable.GetString(-1927885232)
                        DataTools.DropTable(heading)
                    Else
                        HasPointLabels = False
                        heading = StringTable.GetString(-1927810695)
                        DataTools.DropTable(heading)
                        heading = StringTable.GetString(-1927885232)
                        DataTools.DropTable(heading)
                        heading = StringTable.GetString(-1927892817)
                        DataTools.DropTable(heading)
                        DataTools.CurrentCommand = StringTable.GetString(-1927892927)

                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        ' nv is spliced into the following commands as text, so each of them
                        ' receives the literal 1 between its stored fragments.
                        Dim nv As Short = 1
                        DataTools.CurrentCommand = StringTable.GetString(-1927892964) + Trim(CStr(nv)) + StringTable.GetString(-1927892505) + Trim(CStr(nv)) + StringTable.GetString(-1927892671)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927892627) + Trim(CStr(nv)) + StringTable.GetString(-1927892505) + Trim(CStr(nv)) + StringTable.GetString(-1927892688)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927891234)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        heading = StringTable.GetString(-1927892817)
                        DataTools.DropTable(heading)
                        DataTools.CurrentCommand = StringTable.GetString(-1927884902)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        heading = StringTable.GetString(-1927885616)
                        DataTools.DropTable(heading)

                        DataTools.CurrentCommand = StringTable.GetString(-1927834372) + Trim(CStr(nv)) + StringTable.GetString(-1927892335) + Trim(CStr(nv)) + StringTable.GetString(-1927892378) + Trim(CStr(nv)) + StringTable.GetString(-1927892353)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927892464)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927892020) + Trim(CStr(nv)) + StringTable.GetString(-1927892033) + Trim(CStr(nv)) + StringTable.GetString(-1927892143)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927891451) + Trim(CStr(nv)) + StringTable.GetString(-1927892363)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927885594)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        heading = StringTable.GetString(-1927885232)
                        DataTools.DropTable(heading)

                        heading = StringTable.GetString(-1927885616)
                        DataTools.DropTable(heading)
                    End If

                    Dim vs1 As String = Nothing
                    ' ApplyFilter is given an empty vs1, and GetTable then reads the table named
                    ' by FilterText.
                    DataTools.ApplyFilter(DataTools.FilterText, vs1)
                    Dim tb1 As DataTable = DataTools.GetTable(DataTools.FilterText)
                    ' Empty cells are replaced with 0 from column 1 onward, so column 0 is left as
                    ' read. An empty table makes both loops run zero times.
                    For _rowIndex = 0 To tb1.Rows.Count - 1
                        For _columnIndex = 1 To tb1.Columns.Count - 1
                            If Convert.ToString(tb1.Rows(_rowIndex).Item(_columnIndex)) = String.Empty Then
                                tb1.Rows(_rowIndex).Item(_columnIndex) = 0
                            End If
                        Next _columnIndex
                    Next _rowIndex
                Else : DataTools.ProcessState -= 1
                    ' This branch runs when ProcessState is neither 0 nor 88. ProcessState has
                    ' already been decremented on the Else line, and the lowered value is what
                    ' gets spliced into the commands below. For example, 3 becomes 2.
                    HasPointLabels = False
                    heading = StringTable.GetString(-1927810695)
                    DataTools.DropTable(heading)
                    heading = StringTable.GetString(-1927890955)
                    DataTools.DropTable(heading)
                    DataTools.CurrentCommand = StringTable.GetString(-1927891066) + CStr(DataTools.ProcessState) + StringTable.GetString(-1927891141)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.ScalarResult = 0
                    DataTools.CurrentCommand = StringTable.GetString(-1927891893)
                    DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ScalarResult)
                    ' With fewer than 10 results, the user is warned and the scratch table is
                    ' dropped. ProcessState is set to 999 and the method ends before any chart
                    ' work, so the 999 stays in place for the next call.
                    If DataTools.ScalarResult < 10 Then
                        MsgBox(StringTable.GetString(-1927891855))
                        heading = StringTable.GetString(-1927890955)
                        DataTools.DropTable(heading)
                        DataTools.ProcessState = 999
                        Exit Sub
                    End If
                    ' Like the earlier command, this one embeds the already-decremented
                    ' ProcessState as text.
                    DataTools.CurrentCommand = StringTable.GetString(-1927891937) + CStr(DataTools.ProcessState) + StringTable.GetString(-1927891696)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    heading = StringTable.GetString(-1927890226)
                    DataTools.DropTable(heading)
                    DataTools.CurrentCommand = StringTable.GetString(-1927890216)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    DataTools.CurrentCommand = StringTable.GetString(-1927890358)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)
                    heading = StringTable.GetString(-1927890226)
                    DataTools.DropTable(heading)
                    heading = StringTable.GetString(-1927890955)
                    DataTools.DropTable(heading)
                    Dim co As String = Nothing
                    DataTools.ApplyFilter(DataTools.FilterText, co)
                End If

                heading = StringTable.GetString(-1927890415)
                DataTools.DropTable(heading)
                heading = StringTable.GetString(-1927809799)
                DataTools.DropTable(heading)
                DataTools.CurrentCommand = StringTable.GetString(-1927890395)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                heading = StringTable.GetString(-1927850665)
                DataTools.DropTable(heading)
                ' Resetting ProcessState to 0 makes the next call take the ProcessState-0 path
                ' unless something else changes it first.
                DataTools.ProcessState = 0
            End If
        End If

        DataTools.ErrorCode = 0
        ' Rows are stored from index 1, and slot 0 of each array is never filled. All arrays are
        ' resized when the row count exceeds their initial size.
        Dim x(300) As Double
        Dim b(300) As Double
        Dim z(300) As String
        Dim q(300) As Double
        Dim cata(50) As String
        ' Only slots 1 to 50 are cleared, which matches the 1-based row layout.
        For _rowIndex = 1 To 50
            cata(_rowIndex) = String.Empty
        Next
        DataTools.CurrentCommand = StringTable.GetString(-1927885318)
        DataTools.ScalarResult = 0
        DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' nk is the divisor for every row's count below. Under Option Strict Off, ScalarResult
        ' converts to Integer implicitly.
        Dim nk As Integer = DataTools.ScalarResult
        DataTools.CurrentCommand = StringTable.GetString(-1927889953)
        Dim tb As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
        Dim lu As Integer = tb.Rows.Count()
        ' CShort throws an OverflowException if the table has more than 32767 rows.
        DataTools.LexiconSize = CShort(lu)
        Cluster_Report.Visible = False
        ' ReDim without Preserve drops the earlier cleared contents. That is harmless because
        ' every slot from 1 to lu is written in the next loop.
        If lu > 50 Then ReDim cata(lu)
        If lu > 300 Then ReDim x(lu), b(lu), z(lu), q(lu)
        ' AnnotationTexts follows the same 1-based layout as the other arrays, with indices 0 to
        ' lu.
        ReDim AnnotationTexts(lu)
        Dim c As Single
        Dim cc As Single
        Dim ci As Integer
        For _rowIndex = 1 To lu
            ' The row's columns are read by position: 1 is the label, 2 the X value, 3 the Y value
            ' and 4 the count. Column 0 is not used.
            cata(_rowIndex) = CStr(tb.Rows(_rowIndex - 1).Item(1))
            c = CSng(tb.Rows(_rowIndex - 1).Item(2))
            x(_rowIndex) = c
            cc = CSng(tb.Rows(_rowIndex - 1).Item(3))
            b(_rowIndex) = cc
            ci = CInt(tb.Rows(_rowIndex - 1).Item(4))
            ' The / operator on two Integers yields a Double, so q is the row's share of nk. For
            ' example, 30 out of 600 gives 0.05.
            q(_rowIndex) = ci / nk
            ' A zero coordinate is moved to 0.001, so no point sits exactly on 0 in either axis.
            If x(_rowIndex) = 0 Then x(_rowIndex) = 0.001
            If b(_rowIndex) = 0 Then b(_rowIndex) = 0.001
            AnnotationTexts(_rowIndex) = cata(_rowIndex)
        Next _rowIndex
        '------------------------------------------------------------
        Dim mr, mn, ffx As Single
        ' The sentinel start values are replaced by the first q. With no rows they stay -9999 and
        ' 9999, and the font-size formula then falls back to its 0 case.
        mr = -9999 : mn = 9999
        For _rowIndex = 1 To lu
            If q(_rowIndex) > mr Then mr = q(_rowIndex)
            If q(_rowIndex) < mn Then mn = q(_rowIndex)
        Next _rowIndex
        Dim da As Short = 1
        ' a passes the row count and da passes the fixed value 1 to ConfigureGraph.
        Dim a As Integer = lu
        Dim txt As String = StringTable.GetString(-1927937227)
        ' The three resets clear earlier settings, the saved image and all data before the new
        ' chart is configured, so nothing from an earlier chart carries over.
        Pegasus.PeFunction.Reinitialize()           ' Reset to Defaults
        Pegasus.PeFunction.ReinitializeResetImage() ' Resets back to Before Image
        Pegasus.PeFunction.Reset()                  ' Reset All Data
        Pegasus.PeUserInterface.Dialog.Modal = False
        DataTools.PrepareChart(Pegasus)
        ChartConfigurator.ConfigureGraph(Pegasus, z, x, b, q, a, da, txt)
        Pegasus.PeColor.QuickStyle = QuickStyle.LightNoBorder
        Dim r As Random = New Random
        Dim ri As Integer = 255
        ' Both passes replace r with a generator seeded with 255. The label colours are therefore
        ' the same sequence on every call.
        For _rowIndex = 0 To 1
            r = New Random(ri)
        Next
        For _rowIndex = 1 To lu
            ' The branch depends on whether LanguageCodes(7) equals a fixed stored string. One
            ' branch sizes and colours labels by q; the other colours points by quadrant.
            If DataTools.LanguageCodes(7) = StringTable.GetString(-1927839922) Then
                Pegasus.PeAnnotation.Graph.X(_rowIndex - 1) = x(_rowIndex)
                Pegasus.PeAnnotation.Graph.Y(_rowIndex - 1) = b(_rowIndex)
                ' This maps q linearly onto a font size from 1.2 to 5.0. For example, with mn
                ' 0.01, mr 0.05 and q 0.03: 0.02 / 0.04 * 3.8 + 1.2 = 3.1. If every q is equal, mr
                ' - mn is 0 and every label gets the smallest size, 1.2.
                ffx = If(mr > mn, (q(_rowIndex) - mn) / (mr - mn), 0) * 3.8 + 1.2
                ' Annotation slots are 0-based, so row i is written at slot i - 1.
                Pegasus.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
                Pegasus.PeAnnotation.Graph.Text(_rowIndex - 1) = cata(_rowIndex).ToUpper
                Pegasus.PeAnnotation.Graph.InFront(_rowIndex - 1) = CType(2, AnnotationInFront)
                Pegasus.PeAnnotation.Graph.FontSize(_rowIndex - 1) = ffx
                Pegasus.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
                Pegasus.PeAnnotation.Show = True
                ' Next(256) returns 0 to 255 for each channel, giving each label an opaque colour
                ' drawn from the seeded sequence.
                Dim xc As Color = Color.FromArgb(r.[Next](256), r.[Next](256), r.[Next](256))
                Pegasus.PeAnnotation.Graph.Color(_rowIndex - 1) = xc
                ' Each marker is painted opaque white, the same as the graph background set after
                ' the loop, so only the coloured labels stand out.
                Pegasus.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(255, 255, 255, 255)
                ' This later assignment overrides the Bold = True above, so labels in this branch
                ' end up not bold.
                Pegasus.PeAnnotation.Graph.Bold(_rowIndex - 1) = False
                Pegasus.PeAnnotation.Graph.Font(_rowIndex - 1) = StringTable.GetString(-1927837727)
            Else
                Pegasus.PeAnnotation.Graph.X(_rowIndex - 1) = x(_rowIndex)
                Pegasus.PeAnnotation.Graph.Y(_rowIndex - 1) = b(_rowIndex)
                Pegasus.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
                ' The four tests use strict comparisons. A point exactly on limitX or limitY
                ' matches none of them, so it gets no quadrant colour and no text. The points are
                ' coloured semi-transparent (alpha 200) red, royal blue, lawn green or orange, and
                ' their text prefix depends only on whether the Y value is above or below limitY.
                If x(_rowIndex) > limitX And b(_rowIndex) > limitY Then
                    Pegasus.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 0, 0)
                    Pegasus.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837820) + cata(_rowIndex)
                End If
                If x(_rowIndex) > limitX And b(_rowIndex) < limitY Then
                    Pegasus.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 65, 105, 225)
                    Pegasus.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837709) + cata(_rowIndex)
                End If
                If x(_rowIndex) < limitX And b(_rowIndex) > limitY Then
                    Pegasus.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 124, 252, 0)
                    Pegasus.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837820) + cata(_rowIndex)
                End If
                If x(_rowIndex) < limitX And b(_rowIndex) < limitY Then
                    Pegasus.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 165, 0)
                    Pegasus.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837709) + cata(_rowIndex)
                End If
                ' red, green and blue keep their default value 0 in this method, so every label in
                ' this branch is opaque black.
                Pegasus.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, red, green, blue)
                Pegasus.PeAnnotation.Graph.InFront(_rowIndex - 1) = CType(2, AnnotationInFront)
                ' This per-row size is overridden after the loop, where GraphAnnotationTextSize is
                ' set to 90.
                Pegasus.PeFont.GraphAnnotationTextSize = 1
                Pegasus.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
            End If
        Next _rowIndex
        ' GraphForeground is assigned again further down, and that later opaque black value is the
        ' one that remains.
        Pegasus.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 255)
        Pegasus.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        Pegasus.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        Pegasus.PePlot.Option.GraphDataLabels = False
        Pegasus.PeAnnotation.Show = True
        Pegasus.PeFont.GraphAnnotationTextSize = 90
        Pegasus.PeAnnotation.InFront = True
        Pegasus.PeUserInterface.Menu.AnnotationControl = True
        Pegasus.PePlot.Option.GraphDataLabels = False
        Pegasus.PeAnnotation.Graph.Moveable = True
        Pegasus.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        ' HotSpot.Data is switched back on before the chart is shown, so hot spots end up enabled
        ' for both data and annotations.
        Pegasus.PeUserInterface.HotSpot.Data = False
        Pegasus.PeFont.Label.Bold = True
        Pegasus.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
        Pegasus.PeUserInterface.HotSpot.GraphAnnotation = True
        ' In bubble mode, bubbles are allowed and the plotting method is set from the enum value
        ' 7.
        If DataTools.BubbleMode Then
            Pegasus.PePlot.Allow.Bubble = True
            Pegasus.PePlot.Method = CType(7, SGraphPlottingMethod)
        End If
        ' The three message texts are joined with the same stored separator to form the first
        ' custom menu's text.
        Dim firstMenuText As String = DataTools.Messages(1444) + StringTable.GetString(-1927854615) + DataTools.Messages(953) + StringTable.GetString(-1927854615) + DataTools.Messages(744)
        Pegasus.PeUserInterface.Menu.CustomMenuText(0) = firstMenuText
        ' SubmenuTitles holds lu + 10 + 1 entries, all starting empty. Titles are written from
        ' index 1, so the menu query must return at most lu + 9 rows.
        ReDim SubmenuTitles(lu + 10)
        For _rowIndex = 0 To lu + 10
            SubmenuTitles(_rowIndex) = String.Empty
        Next _rowIndex
        ' The submenu is built from the database only for 50 rows or fewer and only when point
        ' labels are on. Otherwise the second menu shows a single text and its first item is given
        ' the enum value 1.
        If lu <= 50 And HasPointLabels Then
            DataTools.IsAsciiFile(DataTools.Messages(419))
            DataTools.IsAsciiFile(DataTools.Messages(1636))
            SecondMenuText = DataTools.Messages(419) + StringTable.GetString(-1927843113) + DataTools.Messages(1636)
            DataTools.CurrentCommand = StringTable.GetString(-1927890173)
            Dim adapter As New SqlDataAdapter(DataTools.CurrentCommand, DataTools.Connection)
            Dim menuTable As New DataTable
            adapter.Fill(menuTable)
            For _rowIndex = 0 To menuTable.Rows.Count - 1
                ' A Microsoft.VisualBasic.Strings function, chosen by a stored name at run time,
                ' is applied to the row's first column. The result becomes the title at index row
                ' + 1.
                SubmenuTitles(_rowIndex + 1) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {menuTable.Rows(_rowIndex).Item(0)}, Nothing, Nothing, Nothing))
                SecondMenuText = SecondMenuText + StringTable.GetString(-1927854615) + SubmenuTitles(_rowIndex + 1)
            Next _rowIndex
            Pegasus.PeUserInterface.Menu.CustomMenuText(1) = SecondMenuText
        Else
            SecondMenuText = DataTools.Messages(1636)
            Pegasus.PeUserInterface.Menu.CustomMenuText(1) = SecondMenuText
            Pegasus.PeUserInterface.Menu.CustomMenu(1, 0) = CType(1, CustomMenu)
        End If
        Dim thirdMenuText As String = DataTools.Messages(1455) + StringTable.GetString(-1927854615) + DataTools.Messages(953) + StringTable.GetString(-1927854615) + DataTools.Messages(744)
        Pegasus.PeUserInterface.Menu.CustomMenuText(2) = thirdMenuText
        Dim subTitle As String = String.Empty
        ' Only language indexes 1 to 4 choose a subtitle. Any other value leaves it empty.
        Select Case DataTools.LanguageIndex
            Case 1
                subTitle = StringTable.GetString(-1927890113)
            Case 2
                subTitle = StringTable.GetString(-1927890706)
            Case 3
                subTitle = StringTable.GetString(-1927890788)
            Case 4
                subTitle = StringTable.GetString(-1927890877)
        End Select
        Pegasus.PeUserInterface.HotSpot.Data = True
        ' The title value is formatted with a stored pattern, one stored substring is replaced
        ' with another, and the result is appended to message 701.
        Pegasus.PeString.MainTitle = DataTools.Messages(701) + Replace(Format(DataTools.TitleValue, StringTable.GetString(-1927843418)), StringTable.GetString(-1927843413), StringTable.GetString(-1927843405))
        Pegasus.PeString.SubTitle = UCase(subTitle)
        Pegasus.PeFont.SubTitle.Bold = True
        Pegasus.PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        Pegasus.PeFont.MainTitle.Bold = False
        Pegasus.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        Pegasus.PeFont.SizeTitleCntl = 0.8F
        ' This later assignment leaves the main title bold, overriding the False set just above.
        Pegasus.PeFont.MainTitle.Bold = True
        Pegasus.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        Pegasus.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        Pegasus.PeUserInterface.Dialog.PlotCustomization = False
        Pegasus.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
        Pegasus.PeUserInterface.Menu.DataShadow = MenuControl.Hide
        Pegasus.PeUserInterface.Cursor.PromptTracking = False
        Pegasus.PeUserInterface.Allow.Maximization = True
        Pegasus.Visible = True
        Pegasus.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        ' Each axis is widened by a tenth of the size of its maximum. The maximum is widened first,
        ' so the minimum is lowered by a tenth of the widened maximum's size. For example, max 100
        ' and min 0 become 110 and -11. A negative maximum also widens outward: max -10 and min
        ' -20 become -9 and -20.9.
        Pegasus.PeGrid.Configure.ManualMaxY = Pegasus.PeGrid.Configure.ManualMaxY + Abs(Pegasus.PeGrid.Configure.ManualMaxY) * 1 / 10
        ' The minimum reads ManualMaxY after the line above has already widened it.
        Pegasus.PeGrid.Configure.ManualMinY = Pegasus.PeGrid.Configure.ManualMinY - Abs(Pegasus.PeGrid.Configure.ManualMaxY) * 1 / 10
        Pegasus.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        ' The X axis follows the same widening rule as Y, again using the already-widened maximum.
        Pegasus.PeGrid.Configure.ManualMaxX = Pegasus.PeGrid.Configure.ManualMaxX + Abs(Pegasus.PeGrid.Configure.ManualMaxX) * 1 / 10
        Pegasus.PeGrid.Configure.ManualMinX = Pegasus.PeGrid.Configure.ManualMinX - Abs(Pegasus.PeGrid.Configure.ManualMaxX) * 1 / 10
        Cluster_Report.Visible = False
        GetSidePanel.Visible = False
        ' The side panels are hidden before the chart is shown and redrawn, so the chart is the
        ' only visible view.
        Pegasus.Visible = True
        Pegasus.Refresh()
        ' When point labels were used, scratch tables are dropped and two follow-up commands run
        ' after the chart is drawn. The second dropped name is the same stored string that the
        ' test-module check read at the start.
        If HasPointLabels Then
            heading = StringTable.GetString(-1927809765)
            DataTools.DropTable(heading)
            heading = StringTable.GetString(-1927809737)
            DataTools.DropTable(heading)
            DataTools.CurrentCommand = StringTable.GetString(-1927890831)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927890889)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If
        Cursor.Current = Cursors.Default
    End Sub

End Class
