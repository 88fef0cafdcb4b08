' Configures a ProEssentials chart object entirely through late-bound CallByName calls, with every
' member name fetched at run time from StringTable.bst, so a wrong name fails only when the call
' runs. The single function first invokes two parameterless methods. It then copies each point's
' x, y, size and upper-cased label from 1-based arrays into indexed chart properties, tracking the
' x and y extremes as it goes. Next it applies a long run of fixed display settings and sets axis
' bounds from those extremes, with a margin chosen by graphType. Last, it sets a further pair of
' bounds from the smallest and largest size value.
Imports Gigasoft.ProEssentials.Enums

Partial Module ChartConfigurator
#Region "  PE1 - Bubble chart - columns: x, y, id, label - Axis = "

    ''' <summary>
    ''' Only the chart passed in is changed, and no Return or assignment to the function name
    ''' exists, so the Object result is Nothing. Every array is read from index 1 to pointCount, so
    ''' each needs at least pointCount + 1 elements or the loops throw IndexOutOfRangeException;
    ''' slot 0 is never read. graphType is only compared against fixed table entries to pick
    ''' branches and is never written to the chart.
    ''' </summary>
    Public Function ConfigureGraph(ByRef chart As Object, ByRef labels() As String, ByRef xValues() As Double,
           ByRef yValues() As Double, ByRef sizeValues() As Double, ByRef pointCount As Integer, ByRef pointStyle As Short,
           ByRef graphType As String) As Object

        ' Both parameterless methods run on the same sub-object before the count and point values
        ' are assigned, so keep them ahead of the data loop if lines are moved.
        CallByName(CallByName(chart, StringTable.bst(-1928023798), CallType.Get), StringTable.bst(-1927424669), CallType.Method)
        CallByName(CallByName(chart, StringTable.bst(-1928023798), CallType.Get), StringTable.bst(-1927424649), CallType.Method)

        ' The same member gets True again further down; as with every repeated assignment in this
        ' function, the last one to run is the value the chart keeps.
        CallByName(CallByName(chart, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928121669), CallType.Let, True)
        ' n is copied from pointCount for the first loop and is reused later as the counter of the
        ' size loops, so after those loops it holds pointCount + 1.
        Dim n As Integer = pointCount
        CallByName(CallByName(chart, StringTable.bst(-1927424766), CallType.Get), StringTable.bst(-1927984813), CallType.Let, pointStyle)
        ' The count is written before the loop, which then fills indexes 0 to n - 1 on this same
        ' sub-object.
        CallByName(CallByName(chart, StringTable.bst(-1927424766), CallType.Get), StringTable.bst(-1927424745), CallType.Let, n)

        'Max e min stretto
        Dim maxSize As Single
        ' The extremes are Single while the inputs are Double, so each stored extreme is rounded
        ' to Single precision; this implicit narrowing compiles only with Option Strict Off.
        Dim minSize, maxX, minX, maxY, minY As Single
        ' Sentinels of 9999 and -9999 start the search. With pointCount = 0 the loop never runs
        ' and they stay unchanged, so the margins below are applied to them; likewise, if every x
        ' is above 9999, minX stays 9999.
        maxX = -9999 : minX = 9999 : maxY = -9999 : minY = 9999
        ' Chart point i is fed from array slot i + 1, mapping the 1-based input onto the 0-based
        ' chart index, so slot 1 becomes point 0.
        For i As Integer = 0 To n - 1
            ' With CallType.Let the last argument is the value and the ones before it are indexes,
            ' here 0 and i, so x, y and size for every point all use the same first index 0.
            CallByName(CallByName(chart, StringTable.bst(-1927424766), CallType.Get), StringTable.bst(-1928022294), CallType.Let, 0, i, xValues(i + 1))
            CallByName(CallByName(chart, StringTable.bst(-1927424766), CallType.Get), StringTable.bst(-1928022286), CallType.Let, 0, i, yValues(i + 1))
            CallByName(CallByName(chart, StringTable.bst(-1927424766), CallType.Get), StringTable.bst(-1927328352), CallType.Let, 0, i, sizeValues(i + 1))

            ' Labels are upper-cased with UCase before they are stored, and are indexed by the
            ' point index i alone.
            CallByName(CallByName(chart, StringTable.bst(-1927424732), CallType.Get), StringTable.bst(-1928115015), CallType.Let, i, UCase(labels(i + 1)))

            ' The four comparisons are independent, so one point can set both a max and a min; x
            ' values 3, 1, 4 leave maxX = 4 and minX = 1.
            If xValues(i + 1) > maxX Then maxX = xValues(i + 1)
            If yValues(i + 1) > maxY Then maxY = yValues(i + 1)
            If xValues(i + 1) < minX Then minX = xValues(i + 1)
            If yValues(i + 1) < minY Then minY = yValues(i + 1)

        Next

        ' From here on the settings do not depend on the input, apart from the graphType branches
        ' and the bounds; enum values come from Gigasoft.ProEssentials.Enums, while member names
        ' come from the table.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927424712), CallType.Let, AllowDataLabels.DataPointLabels)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927423274), CallType.Let, True)
        CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423252), CallType.Let, DataShadows.Shadows)

        CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928115158), CallType.Let, StringTable.bst(-1927423234))

        ' An empty string is assigned here, as it is to two more members of this sub-object
        ' further down.
        CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928114736), CallType.Let, "")

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1928121855), CallType.Let, False)
        ' Repeats the True assignment made before the data loop, on the same member path.
        CallByName(CallByName(chart, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928121669), CallType.Let, True)
        CallByName(CallByName(chart, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928121769), CallType.Let, True)

        ' The same member path is set again later with CType(1, SGraphPlottingMethod), so that
        ' later value replaces GraphPlottingMethod.Line.
        CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1928114937), CallType.Let, GraphPlottingMethod.Line)

        CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928023702), CallType.Let, GridLineControl.Both)
        CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928023586), CallType.Let, GridStyle.Dot)

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1927423338), CallType.Let, AllowZooming.HorzAndVert)
        ' CType turns the literal 1 into the ZoomStyle type, so the late-bound assignment receives
        ' an enum value rather than a plain Integer; the same pattern recurs for several literals
        ' below.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1927423324), CallType.Let, CType(1, ZoomStyle))

        ' If graphType differs from this entry, two members get table strings. If it matches, both
        ' are cleared to empty, and two axis members both get CType(5, ShowAxis).
        If Not graphType = StringTable.bst(-1927807204) Then
            CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928023621), CallType.Let, StringTable.bst(-1927847998))
            CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928023638), CallType.Let, StringTable.bst(-1927847983))
        Else
            CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928023621), CallType.Let, "")
            CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928023638), CallType.Let, "")
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927423308), CallType.Let, CType(5, ShowAxis))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927423420), CallType.Let, CType(5, ShowAxis))
        End If

        ' Four colors are set at indexes 0 to 3, each with alpha 128 (about half opacity) and
        ' channel values of 0 or 198. The line and marker types that follow use the same four
        ' indexes, so index k keeps its color, line type and marker together.
        CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 0, Color.FromArgb(128, 198, 0, 0)) 'red
        CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 1, Color.FromArgb(128, 0, 198, 198)) 'azure
        CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 2, Color.FromArgb(128, 198, 198, 0)) 'yellow
        CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 3, Color.FromArgb(128, 0, 198, 0)) 'green
        CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423404), CallType.Let, 0, LineType.MediumSolid)
        CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423404), CallType.Let, 1, LineType.MediumSolid)
        CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423404), CallType.Let, 2, LineType.MediumSolid)
        CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423404), CallType.Let, 3, LineType.MediumSolid)
        ' Each of the four indexes gets a different solid marker shape, so the indexes stay apart
        ' even where colors overlap.
        CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423390), CallType.Let, 0, PointType.DotSolid)
        CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423390), CallType.Let, 1, PointType.UpTriangleSolid)
        CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423390), CallType.Let, 2, PointType.SquareSolid)
        CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423390), CallType.Let, 3, PointType.DownTriangleSolid)

        CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928121622), CallType.Let, True)
        CallByName(CallByName(chart, StringTable.bst(-1928023601), CallType.Get), StringTable.bst(-1927423367), CallType.Let, True)
        CallByName(CallByName(chart, StringTable.bst(-1928023601), CallType.Get), StringTable.bst(-1927423477), CallType.Let, True)

        ' Literal 1 is cast to LegendStyle here and to MultiAxisStyle on the next line, each
        ' through CType.
        CallByName(CallByName(chart, StringTable.bst(-1928023601), CallType.Get), StringTable.bst(-1928023586), CallType.Let, CType(1, LegendStyle))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927423452), CallType.Let, CType(1, MultiAxisStyle))

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423439), CallType.Get), StringTable.bst(-1927423034), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423009), CallType.Get), StringTable.bst(-1927963779), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423439), CallType.Get), StringTable.bst(-1927422995), CallType.Let, True)

        ' The prompt settings use the same two-step member path as the two True flags above, while
        ' the hot-spot size goes through a different second step.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423439), CallType.Get), StringTable.bst(-1927422982), CallType.Let, CursorPromptStyle.XYValues)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423439), CallType.Get), StringTable.bst(-1927423084), CallType.Let, CType(1, CursorPromptLocation))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423009), CallType.Get), StringTable.bst(-1928071192), CallType.Let, HotSpotSize.Large)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927423051), CallType.Let, CType(1, GraphAnnotMoveable))

        CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928121602), CallType.Let, True)

        ' A plain Integer, 8, is assigned with no enum cast, unlike most of the settings around
        ' it.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927423164), CallType.Let, 8)

        CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1927423145), CallType.Let, TextShadows.Shadows)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928114736), CallType.Get), StringTable.bst(-1928121754), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928121751), CallType.Get), StringTable.bst(-1928121754), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927423135), CallType.Let, True)

        CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928121637), CallType.Let, FontSize.Medium)

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928114753), CallType.Get), StringTable.bst(-1927423117), CallType.Let, True)

        ' Set after all point values are already loaded; literal 1 is cast to DataPrecision.
        CallByName(CallByName(chart, StringTable.bst(-1927424766), CallType.Get), StringTable.bst(-1927423221), CallType.Let, CType(1, DataPrecision))

        ' The same value, 600, is written to two members of one sub-object.
        CallByName(CallByName(chart, StringTable.bst(-1928121794), CallType.Get), StringTable.bst(-1928121394), CallType.Let, 600)
        CallByName(CallByName(chart, StringTable.bst(-1928121794), CallType.Get), StringTable.bst(-1928121391), CallType.Let, 600)

        ' Literal 2 is cast to RenderEngine, and two True flags follow on the same sub-object.
        CallByName(CallByName(chart, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928121372), CallType.Let, CType(2, RenderEngine))
        CallByName(CallByName(chart, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1927423205), CallType.Let, True)
        CallByName(CallByName(chart, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1927423181), CallType.Let, True)

        ' Overrides the GraphPlottingMethod.Line assignment made earlier on this same member path,
        ' so only this value remains.
        CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1928114937), CallType.Let, CType(1, SGraphPlottingMethod))

        ' Five members of one nested sub-object are set to False in a row.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1927423793), CallType.Let, False)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1927423780), CallType.Let, False)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1927423765), CallType.Let, False)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1927423867), CallType.Let, False)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1927423856), CallType.Let, False)

        CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928023724), CallType.Let, QuickStyle.LightShadow)

        ' Zero goes to one member. Two True flags and two values of 100 then go to the same
        ' sub-object that the axis bounds below are written to.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927423845), CallType.Let, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423820), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423921), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423902), CallType.Let, 100)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423880), CallType.Let, 100)

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927423978), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927423966), CallType.Let, True)

        ' Two more members of this sub-object are cleared to empty strings.
        CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1927423944), CallType.Let, "")
        CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1927423542), CallType.Let, "")

        ' Axis bounds come from the collected extremes. A match here pads each side by 0.05, so
        ' maxX = 2.3 and minX = 1.1 give bounds of 2.35 and 1.05. The Else branch handles every
        ' other graphType.
        If graphType = StringTable.bst(-1927873808) Then
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423516), CallType.Let, maxX + 0.05)
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423499), CallType.Let, minX - 0.05)
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115175), CallType.Let, maxY + 0.05)
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115192), CallType.Let, minY - 0.05)

        Else
            ' A smaller pad of 0.005 for this entry; maxY = 0.12 gives an upper bound of 0.125.
            If graphType = StringTable.bst(-1927837732) Then
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423516), CallType.Let, maxX + 0.005)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423499), CallType.Let, minX - 0.005)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115175), CallType.Let, maxY + 0.005)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115192), CallType.Let, minY - 0.005)
            Else
                ' Default pad of 0.25 when neither entry matched; minY = -1 gives -1.25. The If
                ' blocks that follow run after this, so a graphType matching one of them
                ' overwrites all four values just set.
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423516), CallType.Let, maxX + 0.25)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423499), CallType.Let, minX - 0.25)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115175), CallType.Let, maxY + 0.25)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115192), CallType.Let, minY - 0.25)
            End If

            ' This margin is a percentage, so it grows with the data. With maxX = 10 the upper
            ' bound is 10 + 10 * 20 / 100 = 12. With minX = -5 the lower bound is -5 - (Abs(-5) *
            ' 20 / 100) = -6.
            If graphType = StringTable.bst(-1927937227) Then
                ' The evaluation order is (maxX * 20) / 100 with floating division. For a negative
                ' maxX the added term is negative too: maxX = -10 gives -12. The lower bound uses
                ' Math.Abs, so it always moves down; minX = 4 gives 3.2.
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423516), CallType.Let, maxX + maxX * 20 / 100)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423499), CallType.Let, minX - Math.Abs(minX) * 20 / 100)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115175), CallType.Let, maxY + maxY * 20 / 100)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115192), CallType.Let, minY - Math.Abs(minY) * 20 / 100)
            End If

            ' Either of two entries applies the same 0.25 pad as the default, replacing whatever
            ' bounds were set above.
            If graphType = StringTable.bst(-1927866405) Or graphType = StringTable.bst(-1927837998) Then
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423516), CallType.Let, maxX + 0.25)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423499), CallType.Let, minX - 0.25)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115175), CallType.Let, maxY + 0.25)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115192), CallType.Let, minY - 0.25)
            End If

            ' Applies the same 20 percent rule as the earlier block, for another entry. An extreme
            ' of exactly 0 gets no pad, since 0 * 20 / 100 is 0.
            If graphType = StringTable.bst(-1927423610) Then
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423516), CallType.Let, maxX + maxX * 20 / 100)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423499), CallType.Let, minX - Math.Abs(minX) * 20 / 100)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115175), CallType.Let, maxY + maxY * 20 / 100)
                CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115192), CallType.Let, minY - Math.Abs(minY) * 20 / 100)
            End If
        End If

        ' Literal codes 1 and 2 are passed as BubbleSize and ExportTypeDef values through CType.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927423596), CallType.Let, CType(1, BubbleSize))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121839), CallType.Get), StringTable.bst(-1927423579), CallType.Let, CType(2, ExportTypeDef))

        ' A second pass over sizeValues reads slots 1 to pointCount like the first loop; with
        ' pointCount = 0, maxSize stays -9999 and minSize stays 9999.
        maxSize = -9999
        For n = 1 To pointCount
            If sizeValues(n) > maxSize Then maxSize = sizeValues(n)
        Next

        minSize = 9999
        ' Reads the same slots as the max loop; sizes 2, 5, 8 leave minSize = 2 and maxSize = 8.
        For n = 1 To pointCount
            If sizeValues(n) < minSize Then minSize = sizeValues(n)
        Next

        ' The minimum is negated before assignment, so sizes 2, 5, 8 give -2 here and 8 on the
        ' next line. A negative minimum turns positive; -3 gives 3.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423567), CallType.Let, -minSize)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423678), CallType.Let, maxSize)
        ' ManualScaleControl.MinMax is set after both bounds are written, and the value 20 then
        ' goes to a further member of the same sub-object.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423661), CallType.Let, ManualScaleControl.MinMax)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423627), CallType.Let, 20)
    End Function
#End Region

End Module
