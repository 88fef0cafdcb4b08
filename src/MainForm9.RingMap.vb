' Draws a scatter chart of labelled points and the links between them, using data read from
' database tables through DataTools. LoadAnalysis stops at once unless both text boxes hold text.
' When a certain table is absent, it first runs a long chain of commands that rebuild working
' tables, gets ring coordinates from ReportExporter.ComputeRingPoints and saves them. It then
' reads each point's label, X, Y and weight, moves the two points named in the text boxes, and
' hands the arrays to ChartConfigurator.ConfigureGraph. After that it writes one annotation per
' point into slots 0 to PointCount - 1, then link annotations after them, styled by each link's
' percentile rank. The form fields _pointLabels, AnnotationTexts, PointCount and AnnotationIndex
' are filled here, and every database step goes through the shared DataTools.CurrentCommand, so
' each command is set just before the call that uses it.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Microsoft.VisualBasic.CompilerServices
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class MainForm9
    Inherits Form

    ''' <summary>
    ''' Runs the whole analysis in one pass. The arrays X, Y, labels and weights are numbered from
    ''' 1, while chart annotation slots are numbered from 0, so point i is written to slot i - 1
    ''' throughout.
    ''' </summary>
    Public Sub LoadAnalysis()
        Me.cmd_RadarMap.Items(0).Text = ChrW(8729) + ChrW(61571)
        Me.cmd_RadarMap.Items(1).Text = "years"

        Me.TreeView1.Visible = False

        ' Or does not short-circuit, but both operands are plain Text reads. If either box is
        ' empty, a message is shown and no database or chart work is done.
        If Me.txt_Variables.Text = String.Empty Or Me.txt_Cases.Text = String.Empty Then
            MsgBox(StringTable.GetString(-1927884736), MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' Both names are uppercased here and compared with uppercased labels later, so matching
        ' ignores case.
        Dim XVariable As String = UCase(Me.txt_Variables.Text)
        Dim YVariable As String = UCase(Me.txt_Cases.Text)
        Dim mode1 As String = DataTools.LanguageCodes(4)

        ' Points are numbered from 1, so slot 0 is unused. The arrays hold 300 points at first and
        ' are enlarged below when more points are read.
        Dim X(300), Y(300) As Double
        Dim variableIndex, caseIndex, rowCount As Integer

        ' The rebuild block runs only when this table is missing. It ends by dropping that same
        ' table and running one more command.
        If Not DataTools.TableExists(StringTable.GetString(-1927866218)) Then
            DataTools.DropTable(StringTable.GetString(-1927810711))
            DataTools.DropTable(StringTable.GetString(-1927872628))
            DataTools.DropTable(StringTable.GetString(-1927810580))
            Dim minFrequency As Short = 0
            ' The threshold is 20 when _isLoaded is set and 50 otherwise. It is spliced as text
            ' between two string-table fragments to form the next command.
            If _isLoaded Then
                minFrequency = 20
            Else
                minFrequency = 50
            End If
            DataTools.CurrentCommand = StringTable.GetString(-1927884690)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927832554) & minFrequency & StringTable.GetString(-1927884424)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927880060))
            DataTools.CurrentCommand = StringTable.GetString(-1927880044)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' A one-column table is filled from two queries in turn, first the rows of the first
            ' query, then those of the second. It is then saved under the name dropped just before
            ' the queries.
            Dim wordTable As New DataTable
            wordTable.Columns.Add(StringTable.GetString(-1927820605))
            DataTools.CurrentCommand = StringTable.GetString(-1927880128)
            Dim firstSource As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            Dim firstRow As DataRow
            For _rowIndex = 0 To firstSource.Rows.Count - 1
                firstRow = wordTable.NewRow()
                ' LateGet with a Nothing target and GetType(Strings) calls a shared member of
                ' Microsoft.VisualBasic.Strings whose name comes from the string table. It passes
                ' the row's first column as the only argument and stores the result.
                firstRow(StringTable.GetString(-1927820605)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {firstSource.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing)
                wordTable.Rows.Add(firstRow)
            Next

            DataTools.CurrentCommand = StringTable.GetString(-1927880187)
            Dim secondSource As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            Dim secondRow As DataRow
            For _rowIndex = 0 To secondSource.Rows.Count - 1
                secondRow = wordTable.NewRow()
                secondRow(StringTable.GetString(-1927820605)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {secondSource.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing)
                wordTable.Rows.Add(secondRow)
            Next

            DataTools.SaveTable(wordTable, StringTable.GetString(-1927880060))
            DataTools.DropTable(StringTable.GetString(-1927810780))
            DataTools.CurrentCommand = StringTable.GetString(-1927880134)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927880060))
            DataTools.CurrentCommand = StringTable.GetString(-1927879798)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927883182)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927811015))
            DataTools.CurrentCommand = StringTable.GetString(-1927882783)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927810794))
            DataTools.DropTable(StringTable.GetString(-1927850665))

            ' The point count comes from a scalar query and is held in a Short. Arrays are
            ' enlarged only when it exceeds the 300 slots already allocated.
            Dim pointTotal As Short = 0
            DataTools.CurrentCommand = StringTable.GetString(-1927873672)
            DataTools.ScalarResult = 0
            DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            pointTotal = DataTools.ScalarResult
            ' ReDim without Preserve is harmless here because nothing has been written to X or Y
            ' yet.
            If pointTotal > 300 Then ReDim X(pointTotal), Y(pointTotal)
            ' ComputeRingPoints receives the count and both arrays. The loop below reads its
            ' results by position, so row r of the point query is paired with X(r + 1) and Y(r +
            ' 1).
            ReportExporter.ComputeRingPoints(pointTotal, X, Y)
            DataTools.DropTable(StringTable.GetString(-1927879342))
            DataTools.CurrentCommand = StringTable.GetString(-1927838578)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            Dim coordTable As New DataTable
            coordTable.Columns.Add(StringTable.GetString(-1927842223))
            coordTable.Columns.Add(StringTable.GetString(-1927853932))
            coordTable.Columns.Add(StringTable.GetString(-1927864981))
            coordTable.Columns.Add(StringTable.GetString(-1927864968))
            ' This uses the same string-table entry as the count query above, so the coordinate
            ' rows and the computed point count come from the same command text.
            DataTools.CurrentCommand = StringTable.GetString(-1927873672)
            Dim pointSource As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            Dim coordRow As DataRow
            For _rowIndex = 0 To pointSource.Rows.Count - 1
                coordRow = coordTable.NewRow()
                ' The first column gets one fixed string-table value for every row. Only the
                ' second column varies, taken from the query's first column through the same
                ' late-bound Strings member.
                coordRow(StringTable.GetString(-1927842223)) = StringTable.GetString(-1927841052)
                coordRow(StringTable.GetString(-1927853932)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {pointSource.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing)
                coordRow(StringTable.GetString(-1927864981)) = X(_rowIndex + 1)
                coordRow(StringTable.GetString(-1927864968)) = Y(_rowIndex + 1)
                coordTable.Rows.Add(coordRow)
            Next
            ' The table is saved under a name dropped earlier in this block, and that name is
            ' dropped again right after the block ends.
            DataTools.SaveTable(coordTable, StringTable.GetString(-1927850665))
            DataTools.DropTable(StringTable.GetString(-1927866218))
            DataTools.CurrentCommand = StringTable.GetString(-1927883628)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        DataTools.DropTable(StringTable.GetString(-1927850665))
        ' One of two commands is chosen by whether this table exists. Only one of them runs.
        If Not DataTools.TableExists(StringTable.GetString(-1927850051)) Then
            DataTools.CurrentCommand = StringTable.GetString(-1927883682)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927883744)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        ' labels and weights follow the same 1-based layout as X and Y. Clearing _pointLabels from
        ' 1 to 300 requires that field to already have at least 301 elements.
        Dim labels(300) As String
        Dim weights(300) As Double
        For _rowIndex = 1 To 300
            _pointLabels(_rowIndex) = String.Empty
        Next
        Dim selectedIndex As Integer = 0
        ' These sentinels start the X range scan. They are reset before being reused for the
        ' weight range.
        Dim maxValue As Single = -9999
        Dim minValue As Single = 9999
        Dim red, green, blue As Short

        Try
            DataTools.CurrentCommand = StringTable.GetString(-1927883434)
            Dim pointsTable As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
            ' The row count is also published to DataTools.ChartPointTotal before any array is
            ' resized.
            rowCount = pointsTable.Rows.Count
            DataTools.ChartPointTotal = rowCount
            ' These arrays are cleared, not preserved, when grown. The ring coordinates in X and Y
            ' are replaced by the query's own coordinates in the loop below in either case.
            If rowCount > 300 Then ReDim X(rowCount), Y(rowCount), labels(rowCount), weights(rowCount)
            ' Preserve keeps existing labels. The array must reach index rowCount because labels
            ' start at 1.
            If _pointLabels.Length <= rowCount Then ReDim Preserve _pointLabels(rowCount)
            Dim maxWeight As Single = -999999
            For _rowIndex = 0 To rowCount - 1
                If pointsTable.Rows(_rowIndex)(4) > maxWeight Then
                    maxWeight = pointsTable.Rows(_rowIndex)(4)
                End If
            Next
            ' Columns are read by position: 1 is the label, 2 is X, 3 is Y and 4 is the weight.
            ' Row r - 1 becomes point r.
            For _rowIndex = 1 To rowCount
                labels(_rowIndex) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {pointsTable.Rows(_rowIndex - 1)(1)}, Nothing, Nothing, Nothing)
                _pointLabels(_rowIndex) = labels(_rowIndex)
                X(_rowIndex) = pointsTable.Rows(_rowIndex - 1)(2)
                Y(_rowIndex) = pointsTable.Rows(_rowIndex - 1)(3)
                ' A zero coordinate becomes 0.001 so that the sign tests in the final annotation
                ' pass put every read point in one quadrant. A point left at exactly 0 matches
                ' none of those four tests.
                If X(_rowIndex) = 0 Then
                    X(_rowIndex) = 0.001
                End If
                If Y(_rowIndex) = 0 Then
                    Y(_rowIndex) = 0.001
                End If
                ' Weights are scaled by 100, so 0.37 becomes 37. The font-size scaling later uses
                ' the spread of these scaled values.
                weights(_rowIndex) = pointsTable.Rows(_rowIndex - 1)(4) * 100
                red = 0
                green = 0
                blue = 0
            Next
            ' Because of ElseIf, a label equal to both names sets only variableIndex, and the last
            ' matching row wins. If nothing matches, the index stays 0, so the writes below land
            ' in unused slot 0.
            For _rowIndex = 1 To rowCount
                If UCase(labels(_rowIndex)) = UCase(XVariable) Then
                    variableIndex = _rowIndex
                ElseIf UCase(labels(_rowIndex)) = UCase(YVariable) Then
                    caseIndex = _rowIndex
                End If
                If X(_rowIndex) > maxValue Then
                    maxValue = X(_rowIndex)
                End If
                If X(_rowIndex) < minValue Then
                    minValue = X(_rowIndex)
                End If
            Next
            Y(variableIndex) = 0
            Y(caseIndex) = 0
            ' The two named points are moved onto the X axis at 60 percent of the X extremes. With
            ' X from -50 to 50, the variable point goes to (30, 0) and the case point goes to
            ' (-30, 0). With a minimum of 10, the case point goes to 6.
            X(variableIndex) = maxValue - maxValue * 40 / 100
            X(caseIndex) = minValue - minValue * 40 / 100
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        Dim chartMode As Short = 1
        ' PointCount sets where the link annotations begin, so it must be assigned before the link
        ' loop runs.
        PointCount = rowCount
        _statusText = StringTable.GetString(-1927837732)
        ' The chart is reinitialised and reset before PrepareChart and ConfigureGraph, so settings
        ' from an earlier run do not carry over.
        ScatterChart.PeFunction.Reinitialize()
        ScatterChart.PeFunction.ReinitializeResetImage()
        ScatterChart.PeFunction.Reset()
        ScatterChart.PeUserInterface.Dialog.Modal = False
        DataTools.PrepareChart(ScatterChart)
        _statusText = StringTable.GetString(-1927837732)
        ChartConfigurator.ConfigureGraph(ScatterChart, labels, X, Y, weights, PointCount, chartMode, _statusText)
        ScatterChart.PeColor.QuickStyle = QuickStyle.LightNoBorder

        ' This scaled weight range drives the font sizes in the final point pass.
        maxValue = -9999
        minValue = 9999
        For _rowIndex = 1 To rowCount
            If weights(_rowIndex) > maxValue Then
                maxValue = weights(_rowIndex)
            End If
            If weights(_rowIndex) < minValue Then
                minValue = weights(_rowIndex)
            End If
        Next

        ' Rnd with a negative argument followed by Randomize with a fixed number makes the VB
        ' random sequence repeatable from here on.
        Rnd(-1)
        Randomize(0)
        ' AnnotationTexts is sized so that indexes 1 to rowCount match the point numbering.
        ReDim AnnotationTexts(rowCount)
        Dim found As Boolean = False
        ' This first pass writes the point annotations: red for the named variable point, gold for
        ' all others. The final pass rewrites the same slots with new text, colours and font
        ' sizes, but the point colours set here stay.
        For _rowIndex = 1 To rowCount
            ScatterChart.PeAnnotation.Graph.X(_rowIndex - 1) = X(_rowIndex)
            ScatterChart.PeAnnotation.Graph.Y(_rowIndex - 1) = Y(_rowIndex)
            ScatterChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
            If _rowIndex = variableIndex Then
                ScatterChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 0, 0)
                ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837709) & labels(_rowIndex)
            Else
                ScatterChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 215, 0)
                ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837820) & labels(_rowIndex)
            End If
            red = 0
            green = 0
            blue = 0
            ScatterChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, red, green, blue)
            ScatterChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = 2
            ScatterChart.PeFont.GraphAnnotationTextSize = 1
            ScatterChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
            AnnotationTexts(_rowIndex) = labels(_rowIndex)
        Next

        rowCount = 0
        ' rowCount is reset to 0 and passed to QueryCount. Whatever it holds after the call is
        ' kept in linkCount and spliced into the two commands that follow.
        DataTools.CurrentCommand = StringTable.GetString(-1927876909)
        DataTools.QueryCount(DataTools.CurrentCommand, rowCount)
        Dim linkCount As Integer = rowCount
        DataTools.CurrentCommand = StringTable.GetString(-1927876871)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927876934)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927876662)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Dim tableName As String = StringTable.GetString(-1927811015)
        Dim columnName As String = StringTable.GetString(-1927876764)
        ' The command that follows runs only when columnName is missing from tableName, so a
        ' repeated run does not attempt it again.
        If Not DataTools.ColumnExists(tableName, columnName) Then
            DataTools.CurrentCommand = StringTable.GetString(-1927876760)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If
        DataTools.CurrentCommand = StringTable.GetString(-1927876828)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927877477)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927877596) & rowCount & StringTable.GetString(-1927847559)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927877154) & rowCount & StringTable.GetString(-1927847559)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        ' This block runs only when the table exists. The temporary table is dropped both before
        ' and after the block's commands.
        If DataTools.TableExists(StringTable.GetString(-1927850051)) Then
            DataTools.DropTable(StringTable.GetString(-1927877232))
            DataTools.CurrentCommand = StringTable.GetString(-1927877215)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927884070)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927884199)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.GetString(-1927877232))
        End If

        ' Columns 0 and 1 of each link row are 1-based point numbers used to index X and Y, and
        ' column 2 is the link strength. An empty result gives an empty ranks array, and both
        ' loops skip.
        DataTools.CurrentCommand = StringTable.GetString(-1927883943)
        Dim linkTable As DataTable = DataTools.GetTable(DataTools.CurrentCommand)
        Dim ranks(linkTable.Rows.Count - 1) As Single
        For _rowIndex = 0 To linkTable.Rows.Count - 1
            ranks(_rowIndex) = linkTable.Rows(_rowIndex)(2)
        Next
        ' A separate copy of the original strengths is taken because ranks is overwritten in
        ' place. Each rank must be measured against unchanged values, not against percentiles
        ' already written.
        Dim strengths() As Single = CType(ranks.Clone(), Single())
        For _rowIndex = 0 To linkTable.Rows.Count - 1
            ' Each strength is replaced in place by its percentile rank within the original
            ' strengths. The bands below read these values as 0 to 100.
            ranks(_rowIndex) = Convert.ToSingle(ReportExporter.PercentileRank(strengths, ranks(_rowIndex)))
        Next

        ' Link annotations start at slot PointCount, just after the point labels. Each link fills
        ' two slots, and the extra step at the end skips a third. With 50 points, the first link
        ' fills 50 and 51 and the next fills 53 and 54.
        AnnotationIndex = PointCount - 1
        For _rowIndex = 0 To linkTable.Rows.Count - 1
            AnnotationIndex += 1
            ' The first slot of a link sits on its first endpoint. Links touching the variable
            ' point are orange and all others blue. Rank picks the type by band: 95 and up, 85 to
            ' 95, 75 to 85, 65 to 75, 50 to 65, and below 50. A rank of 80 falls in the 75 to 85
            ' band and gets type 43.
            ScatterChart.PeAnnotation.Graph.X(AnnotationIndex) = X(linkTable.Rows(_rowIndex)(0))
            ScatterChart.PeAnnotation.Graph.Y(AnnotationIndex) = Y(linkTable.Rows(_rowIndex)(0))
            If linkTable.Rows(_rowIndex)(0) = variableIndex Or linkTable.Rows(_rowIndex)(1) = variableIndex Then
                If ranks(_rowIndex) >= 95 Then
                    ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 89
                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                ElseIf ranks(_rowIndex) < 95 And ranks(_rowIndex) >= 85 Then
                    ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 44
                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                ElseIf ranks(_rowIndex) < 85 And ranks(_rowIndex) >= 75 Then
                    ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 43
                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                ElseIf ranks(_rowIndex) < 75 And ranks(_rowIndex) >= 65 Then
                    ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 87
                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                ElseIf ranks(_rowIndex) < 65 And ranks(_rowIndex) >= 50 Then
                    ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 38
                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                ElseIf ranks(_rowIndex) < 50 Then
                    ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 39
                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 255, 140, 0)
                End If
            Else
                If ranks(_rowIndex) >= 95 Then
                    ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 89
                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                ElseIf ranks(_rowIndex) < 95 And ranks(_rowIndex) >= 85 Then
                    ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 44
                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                ElseIf ranks(_rowIndex) < 85 And ranks(_rowIndex) >= 75 Then
                    ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 43
                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                ElseIf ranks(_rowIndex) < 75 And ranks(_rowIndex) >= 65 Then
                    ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 87
                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                ElseIf ranks(_rowIndex) < 65 And ranks(_rowIndex) >= 50 Then
                    ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 38
                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                ElseIf ranks(_rowIndex) < 50 Then
                    ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 39
                    ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 0, 0, 205)
                End If
            End If
            ScatterChart.PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
            ScatterChart.PeAnnotation.Graph.InFront(AnnotationIndex) = 1
            AnnotationIndex += 1
            ' The second slot sits on the link's other endpoint, always grey with type 45 and no
            ' text. Both link slots use InFront 1, while points use 2.
            ScatterChart.PeAnnotation.Graph.X(AnnotationIndex) = X(linkTable.Rows(_rowIndex)(1))
            ScatterChart.PeAnnotation.Graph.Y(AnnotationIndex) = Y(linkTable.Rows(_rowIndex)(1))
            ScatterChart.PeAnnotation.Graph.Type(AnnotationIndex) = 45
            ScatterChart.PeAnnotation.Graph.Color(AnnotationIndex) = Color.FromArgb(200, 170, 170, 170)
            ScatterChart.PeAnnotation.Graph.Text(AnnotationIndex) = String.Empty
            ScatterChart.PeAnnotation.Graph.InFront(AnnotationIndex) = 1
            AnnotationIndex += 1
        Next

        DataTools.DropTable(StringTable.GetString(-1927908378))
        ScatterChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        ScatterChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        ScatterChart.PePlot.Option.GraphDataLabels = False
        ScatterChart.PeAnnotation.Show = True
        ScatterChart.PeAnnotation.InFront = True
        ScatterChart.PeUserInterface.Menu.AnnotationControl = True
        ScatterChart.PePlot.Option.GraphDataLabels = False
        ScatterChart.PeAnnotation.Graph.Moveable = True

        Dim weight As Double
        ' The range scan resumes from the current minimum and maximum, so it stays the range of
        ' the scaled weights over points 1 to PointCount.
        For _rowIndex = 1 To PointCount
            weight = weights(_rowIndex)
            minValue = Math.Min(minValue, weight)
            maxValue = Math.Max(maxValue, weight)
        Next

        Dim fontSize As Double
        ' This final point pass rewrites slots 0 to PointCount - 1. Text gets the first prefix for
        ' positive Y and the second for negative Y, whatever the sign of X. The two named points
        ' have Y = 0, so they keep the text from the first pass.
        For _rowIndex = 1 To PointCount
            ScatterChart.PeAnnotation.Graph.X(_rowIndex - 1) = X(_rowIndex)
            ScatterChart.PeAnnotation.Graph.Y(_rowIndex - 1) = Y(_rowIndex)
            ScatterChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
            ' Scales weights linearly into font sizes from 1.2 to 3.0. With weights from 2 to 10,
            ' a weight of 6 gives 2.1. When every weight is equal the size is 1.2.
            If maxValue > minValue Then
                fontSize = (weights(_rowIndex) - minValue) / (maxValue - minValue) * 1.8 + 1.2
            Else
                fontSize = 1.2
            End If
            ScatterChart.PeAnnotation.Graph.FontSize(_rowIndex - 1) = fontSize
            If X(_rowIndex) > 0 And Y(_rowIndex) > 0 Then
                ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837709) & labels(_rowIndex)
            End If
            If X(_rowIndex) > 0 And Y(_rowIndex) < 0 Then
                ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837820) & labels(_rowIndex)
            End If
            If X(_rowIndex) < 0 And Y(_rowIndex) > 0 Then
                ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837709) & labels(_rowIndex)
            End If
            If X(_rowIndex) < 0 And Y(_rowIndex) < 0 Then
                ScatterChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable.GetString(-1927837820) & labels(_rowIndex)
            End If
            ' Only the named variable point is drawn in red. All other point labels are navy.
            If variableIndex = _rowIndex Then
                red = 255
                green = 0
                blue = 0
            Else
                red = 0
                green = 0
                blue = 128
            End If
            ScatterChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, red, green, blue)
            ScatterChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = 2
            ScatterChart.PeFont.GraphAnnotationTextSize = 1
            ScatterChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
            AnnotationTexts(_rowIndex) = labels(_rowIndex)
        Next

        ' Inside the loops the annotation text size was set to 1 on every pass. The value 90 set
        ' here is the one that stays.
        ScatterChart.PeFont.GraphAnnotationTextSize = 90
        ' The foreground is set twice in this group, and the later setting leaves it black.
        ScatterChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 255)
        ScatterChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        ScatterChart.PeUserInterface.HotSpot.Data = False
        ScatterChart.PeFont.Label.Bold = True
        ScatterChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
        ScatterChart.PeUserInterface.HotSpot.GraphAnnotation = True
        ScatterChart.PeFont.Label.Font = StringTable.GetString(-1927837727)
        ' Three message strings joined by one separator become custom menu item 0. Data hotspots
        ' are switched off here and back on a few lines later, so they end up enabled.
        DataTools.PrepareMessage(DataTools.Messages(599))
        DataTools.PrepareMessage(DataTools.Messages(235))
        Dim menuText As String = DataTools.Messages(599) & StringTable.GetString(-1927854615) & DataTools.Messages(235) & StringTable.GetString(-1927854615) & DataTools.Messages(883)
        ScatterChart.PeUserInterface.Menu.CustomMenuText(0) = menuText
        ScatterChart.PeUserInterface.HotSpot.Data = True
        ' The title is the uppercased case text, then a separator, then the uppercased variable
        ' text.
        ScatterChart.PeString.MainTitle = UCase(Me.txt_Cases.Text) & StringTable.GetString(-1927843113) & UCase(Me.txt_Variables.Text)
        ScatterChart.PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        ScatterChart.PeFont.SizeTitleCntl = 0.8F
        ScatterChart.PeFont.MainTitle.Bold = True
        ScatterChart.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        ScatterChart.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        ScatterChart.PeUserInterface.Dialog.PlotCustomization = False
        ScatterChart.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
        ScatterChart.PeUserInterface.Menu.DataShadow = MenuControl.Hide
        ScatterChart.PeFont.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Large

        ' Both axes switch to manual min/max, and each current limit is widened by 40. A Y range
        ' of -100 to 100 becomes -140 to 140, leaving room for labels at the edges.
        Dim margin As Single = 40
        ScatterChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        ScatterChart.PeGrid.Configure.ManualMaxY = ScatterChart.PeGrid.Configure.ManualMaxY + margin
        ScatterChart.PeGrid.Configure.ManualMinY = ScatterChart.PeGrid.Configure.ManualMinY - margin
        ScatterChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        ScatterChart.PeGrid.Configure.ManualMaxX = ScatterChart.PeGrid.Configure.ManualMaxX + margin
        ScatterChart.PeGrid.Configure.ManualMinX = ScatterChart.PeGrid.Configure.ManualMinX - margin
        ScatterChart.PeUserInterface.Cursor.PromptTracking = False
        ScatterChart.PeUserInterface.Allow.Maximization = True
        ScatterChart.PeGrid.Option.ShowXAxis = 5
        ScatterChart.PeGrid.Option.ShowYAxis = 5
        ScatterChart.PeGrid.Option.ShowXAxis = 5
        ScatterChart.PeGrid.Option.ShowYAxis = 5
        ScatterChart.PeGrid.Option.ShowRYAxis = 5
        ScatterChart.PeGrid.Option.ShowTXAxis = 5
        ScatterChart.PeConfigure.BorderTypes = 2
        ScatterChart.PeUserInterface.Allow.Zooming = AllowZooming.HorzAndVert
        ScatterChart.PeUserInterface.Scrollbar.ScrollingVertZoom = True
        ' The chart is refreshed and shown before the form is made visible, and CancelButton is
        ' enabled only once everything is drawn.
        ScatterChart.Refresh()
        ScatterChart.Visible = True
        ScatterChart.PeAnnotation.Graph.Moveable = True

        PictureBox13.Enabled = True
        ScatterChart.Refresh()
        ScatterChart.Visible = True
        ScatterChart.PeFunction.ReinitializeResetImage()
        Me.Visible = True
        Me.Refresh()
        CancelButton.Enabled = True
    End Sub
End Class
