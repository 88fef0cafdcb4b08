' Fills a chart object, reached only through late binding, with one 3-D scatter data set and then
' styles it. ConfigureChart reads three coordinate arrays and a label array from index 1 upward
' and finds each axis's minimum and maximum. It sets the axis bounds 0.25 beyond those extremes.
' It then writes each point's coordinates and label and adds four annotations per point, colored
' by the signs of x and z. After that it adds eighteen gray annotations placed on the padded
' bounds and the zero planes. Every member is reached through CallByName with names from
' StringTable.bst, so the compiler checks none of them and a wrong name only raises an exception
' when that call runs.
Imports Gigasoft.ProEssentials.Enums

Partial Module ChartConfigurator

#Region "     ---------- PER LE MULTISERIES"

    ''' <summary>
    ''' The chart is typed Object, so every member access below is resolved by name at run time. The
    ''' coordinate parameters come in the order x, z, y, so callers must pass the y array last.
    ''' labels, xValues, zValues and yValues must each have an upper bound of at least pointCount,
    ''' and element 0 is never read. None of the ByRef arguments is reassigned here. No return value
    ''' is assigned, so a caller that uses the result gets Nothing.
    ''' </summary>
    Function ConfigureChart(ByRef chart As Object, _
            ByRef labels() As String, _
            ByRef xValues() As Double, _
            ByRef zValues() As Double, _
            ByRef yValues() As Double, _
            ByRef pointCount As Integer, _
              ByRef subsetCount As Int16)
        ' red, green and blue are reused by both coloring passes and reset before each point.
        ' annotationIndex starts at the Integer default 0. When pointCount is 0 the per-point loop
        ' never touches it, so the frame annotations further down start from index 1.
        Dim red, green, blue, annotationIndex As Integer

        ' Three values are written before any data. A PolyMode value of 4 goes on one sub-object.
        ' subsetCount and pointCount go on the sub-object that the point loop later fills with
        ' coordinates keyed by (subset, point). These are the only places the two counts reach the
        ' chart.
        CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927422219), CallType.Let, CType(4, PolyMode))
        CallByName(CallByName(chart, StringTable.bst(-1927424766), CallType.Get), StringTable.bst(-1927984813), CallType.Let, subsetCount)
        CallByName(CallByName(chart, StringTable.bst(-1927424766), CallType.Get), StringTable.bst(-1927424745), CallType.Let, pointCount)

        ' The running extremes are Single, so each Double input is narrowed when it is copied in.
        ' They start at the sentinels -9999 and 9999 so that the first point replaces them. With
        ' pointCount = 0 they keep those values, and the axis bounds below become -9998.75 for
        ' each maximum and 9998.75 for each minimum. A sentinel is also kept when every value lies
        ' past it, for example maxX stays -9999 if every x is below -9999.
        Dim maxX, maxZ, maxY, minX, minZ, minY As Single
        maxX = -9999
        minX = 9999
        maxZ = -9999
        minZ = 9999
        maxY = -9999
        minY = 9999

        ' pointIndex is shared by all three point loops. Each For statement reinitializes it, so
        ' nothing carries over from one loop to the next.
        Dim pointIndex As Integer
        ' This pass runs 0 To pointCount - 1 and reads index pointIndex + 1, which covers elements
        ' 1 through pointCount. Each array must therefore reach index pointCount, or an
        ' IndexOutOfRangeException is thrown. With pointCount = 0 it reads nothing.
        For pointIndex = 0 To pointCount - 1
            ' The max and min tests are independent Ifs, not ElseIf. A single point can therefore
            ' set both at once: after the first point, with x = 1.5, maxX and minX are both 1.5.
            If xValues(pointIndex + 1) > maxX Then maxX = xValues(pointIndex + 1)
            If xValues(pointIndex + 1) < minX Then minX = xValues(pointIndex + 1)
            If zValues(pointIndex + 1) > maxZ Then maxZ = zValues(pointIndex + 1)
            If zValues(pointIndex + 1) < minZ Then minZ = zValues(pointIndex + 1)
            If yValues(pointIndex + 1) > maxY Then maxY = yValues(pointIndex + 1)
            If yValues(pointIndex + 1) < minY Then minY = yValues(pointIndex + 1)
        Next

        ' Three scale-control members on the same nested object are switched to
        ' ManualScaleControl.MinMax. This happens before the six bound values below are written to
        ' that object.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423661), CallType.Let, ManualScaleControl.MinMax)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927422332), CallType.Let, ManualScaleControl.MinMax)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115082), CallType.Let, ManualScaleControl.MinMax)
        ' Each bound is the data extreme moved 0.25 outward. For example, x values from -2 to 3
        ' give 3.25 and -2.25, and y values from 0.5 to 4 give 4.25 and 0.25. The same padded
        ' values are reused for the y floor of the per-point annotations and for every frame
        ' annotation. Changing the padding here alone would leave those annotations out of line
        ' with the bounds.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423516), CallType.Let, maxX + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423499), CallType.Let, minX - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115175), CallType.Let, maxY + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1928115192), CallType.Let, minY - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423678), CallType.Let, maxZ + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928115098), CallType.Get), StringTable.bst(-1927423567), CallType.Let, minZ - 0.25)

        ' subsetIndex is never changed after this point, so every point's coordinates and label go
        ' to subset 0 whatever subsetCount is. Only the styling loop further down visits the other
        ' subsets.
        Dim subsetIndex As Integer = 0
        ' nextAnnotation holds the first free annotation slot between iterations. Each point uses
        ' four consecutive slots, so point p occupies 4p through 4p+3; for p = 2 that is 8, 9, 10
        ' and 11.
        Dim nextAnnotation As Integer = 0
        ' Like the range pass, this loop stops at pointCount - 1, so it reads elements 1 through
        ' pointCount. With pointCount = 0 it writes nothing.
        For pointIndex = 0 To pointCount - 1
            ' The x, y and z values go to three indexed members keyed by (subset, point). The
            ' chart side is zero-based while the arrays are read one-based, so chart point 0 holds
            ' array element 1. The same three member names are used later for annotation
            ' positions.
            CallByName(CallByName(chart, StringTable.bst(-1927424766), CallType.Get), StringTable.bst(-1928022294), CallType.Let, subsetIndex, pointIndex, xValues(pointIndex + 1))
            CallByName(CallByName(chart, StringTable.bst(-1927424766), CallType.Get), StringTable.bst(-1928022286), CallType.Let, subsetIndex, pointIndex, yValues(pointIndex + 1))
            CallByName(CallByName(chart, StringTable.bst(-1927424766), CallType.Get), StringTable.bst(-1927328352), CallType.Let, subsetIndex, pointIndex, zValues(pointIndex + 1))
            ' The label is written to a different sub-object from the coordinates, with the same
            ' (subset, point) key. The same string is reused below as the text of this point's
            ' third annotation.
            CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1927422306), CallType.Let, subsetIndex, pointIndex, labels(pointIndex + 1))

            ' The color comes from the signs of x and z, and the styling loop below repeats the
            ' same rule. The four tests are mutually exclusive, so at most one assignment runs.
            ' Because the comparisons are strict, a point with x = 0 or z = 0 stays black (0, 0,
            ' 0). For example, x = 1.5 and z = -0.3 gives (0, 100, 0), while x = -1 and z = 2
            ' gives (200, 0, 0). And evaluates both operands, which only costs extra array reads
            ' here.
            red = 0
            green = 0
            blue = 0
            If xValues(pointIndex + 1) > 0 And zValues(pointIndex + 1) > 0 Then red = 0 : green = 0 : blue = 200
            If xValues(pointIndex + 1) > 0 And zValues(pointIndex + 1) < 0 Then red = 0 : green = 100 : blue = 0
            If xValues(pointIndex + 1) < 0 And zValues(pointIndex + 1) > 0 Then red = 200 : green = 0 : blue = 0
            If xValues(pointIndex + 1) < 0 And zValues(pointIndex + 1) < 0 Then red = 200 : green = 0 : blue = 200

            ' The first of this point's four annotations takes the point's x and z but sits at y =
            ' minY - 0.25, the padded lower y bound. It uses type 40 and the quadrant color at
            ' alpha 200. No text member is written for it.
            annotationIndex = nextAnnotation
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, xValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, minY - 0.25)
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, zValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(40, GraphAnnotationType))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, red, green, blue))
            ' After each annotation, the same boolean member on the annotation container is
            ' written. Every write of that member in this method passes True, so the repeats do
            ' not change the value that remains.
            CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
            annotationIndex = annotationIndex + 1

            ' The second annotation, type 45, sits at the point's own x, y and z in the same
            ' color. It shares x and z with the first one, so the pair spans from the padded y
            ' floor up to the point.
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, xValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, yValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, zValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(45, GraphAnnotationType))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, red, green, blue))
            CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
            annotationIndex = annotationIndex + 1

            ' The third annotation, type 4, is again at the point itself. It is the only per-point
            ' annotation that gets the point's label as its text.
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, xValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, yValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, zValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(4, GraphAnnotationType))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, red, green, blue))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, labels(pointIndex + 1))
            CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
            annotationIndex = annotationIndex + 1

            ' The fourth annotation, type 13, returns to the padded y floor under the point, and
            ' its text is set to String.Empty. The advanced index is then saved in nextAnnotation,
            ' so the next point starts four slots later.
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, xValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, minY - 0.25)
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, zValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(13, GraphAnnotationType))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, red, green, blue))
            CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
            CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
            annotationIndex = annotationIndex + 1
            nextAnnotation = annotationIndex
        Next

        ' This second pass covers every subset, not just subset 0. Each (subset, point) pair gets
        ' PointType.DotSolid and a color from the same sign rule. The color depends only on the
        ' point, so every subset repeats the same color sequence. subset is Short to match
        ' subsetCount; with subsetCount = 0 the limit is -1 and the loop does not run. For
        ' example, subsetCount = 2 and pointCount = 3 give six writes of each kind.
        Dim subset As Short
        For subset = 0 To subsetCount - 1
            For pointIndex = 0 To pointCount - 1
                CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927422375), CallType.Let, subset, pointIndex, PointType.DotSolid)
                red = 0 : green = 0 : blue = 0
                If xValues(pointIndex + 1) > 0 And zValues(pointIndex + 1) > 0 Then red = 0 : green = 0 : blue = 200
                If xValues(pointIndex + 1) > 0 And zValues(pointIndex + 1) < 0 Then red = 0 : green = 100 : blue = 0
                If xValues(pointIndex + 1) < 0 And zValues(pointIndex + 1) > 0 Then red = 200 : green = 0 : blue = 0
                If xValues(pointIndex + 1) < 0 And zValues(pointIndex + 1) < 0 Then red = 200 : green = 0 : blue = 200

                ' The point color goes to an indexed member on a third sub-object, keyed like the
                ' data writes. It uses alpha 200, the same as the annotations.
                CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1927422358), CallType.Let, subset, pointIndex, Color.FromArgb(200, red, green, blue))
            Next
        Next

        ' A boolean on a nested object is set to True here. The same member is written with True
        ' again among the display settings further down.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423688), CallType.Get), StringTable.bst(-1927422460), CallType.Let, True)
        ' When the point loop ran, annotationIndex equals 4 × pointCount, the first free slot.
        ' This increment skips that slot, so the frame starts one past it. With pointCount = 3,
        ' the points use slots 0 to 11, slot 12 is never written, and the frame uses 13 to 30.
        ' With pointCount = 0 the frame uses 1 to 18.
        annotationIndex = annotationIndex + 1

        ' Eighteen gray annotations follow, each colored (144, 144, 144) at alpha 200. They come
        ' in pairs: a type 43 or 38 annotation followed by a type 45 one. The first three pairs
        ' pass through the origin along z, then x, then y. This one sits at (0, 0, minZ - 0.25),
        ' and its partner is at (0, 0, maxZ + 0.25).
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, minZ - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(43, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, maxZ + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(45, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        ' Between the annotation writes, an unindexed member is set to 90 on the object that also
        ' receives the FontSize values. It does not use annotationIndex, so its position in this
        ' sequence does not tie it to this annotation.
        CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1927422436), CallType.Let, 90)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        ' The second origin pair runs along x, from (minX - 0.25, 0, 0) to (maxX + 0.25, 0, 0).
        ' With x spanning -2 to 3, the ends are -2.25 and 3.25. Neither of these two sets a text
        ' member.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, minX - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(43, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, maxX + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(45, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        ' The third origin pair runs along y, from (0, minY - 0.25, 0) to (0, maxY + 0.25, 0).
        ' This is the only frame annotation that uses maxY.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, minY - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(43, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, maxY + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(45, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        ' The remaining six pairs use type 38 followed by type 45. The two ends of each pair
        ' differ in one coordinate only, and every type 45 end has y = minY - 0.25. This pair runs
        ' along x on the y floor at z = 0, from the padded minimum x to the padded maximum.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, minX - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, minY - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(38, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, maxX + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, minY - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(45, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        ' This pair runs along z on the y floor at x = 0, from maxZ + 0.25 to minZ - 0.25.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, minY - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, maxZ + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(38, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, minY - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, minZ - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(45, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        ' The last four pairs each drop straight from the y = 0 plane to the y floor, keeping x
        ' and z fixed. In turn they sit at z = minZ - 0.25, z = maxZ + 0.25, x = maxX + 0.25 and x
        ' = minX - 0.25.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, minZ - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(38, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, minY - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, minZ - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(45, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, maxZ + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(38, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, minY - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, maxZ + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(45, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, maxX + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(38, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, maxX + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, minY - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(45, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, minX - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(38, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        annotationIndex = annotationIndex + 1

        ' This is the final frame annotation, and the index is not advanced after it. The highest
        ' slot written is therefore 4 × pointCount + 18, which is 30 for three points.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022294), CallType.Let, annotationIndex, minX - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1928022286), CallType.Let, annotationIndex, minY - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927328352), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422284), CallType.Let, annotationIndex, CType(45, GraphAnnotationType))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422273), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422378), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)

        ' From here on, the settings are chart-wide and do not depend on the data. Several members
        ' are written twice. The quick style and two colors are set again near the end with the
        ' same values. The FontSize member gets Large here and Medium later, so Medium is what
        ' remains.
        CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928023724), CallType.Let, QuickStyle.MediumInset)
        ' Three text members on the label sub-object receive fixed strings from StringTable.bst.
        CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928023638), CallType.Let, StringTable.bst(-1928051071))
        CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928023621), CallType.Let, StringTable.bst(-1928104954))
        CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928114811), CallType.Let, StringTable.bst(-1928051050))
        CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928121637), CallType.Let, FontSize.Large)
        ' Three menu members on one nested object get MenuControl.Hide. A boolean on a sibling
        ' nested object is set to False.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423688), CallType.Get), StringTable.bst(-1927422414), CallType.Let, MenuControl.Hide)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423688), CallType.Get), StringTable.bst(-1927422002), CallType.Let, MenuControl.Hide)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121839), CallType.Get), StringTable.bst(-1927421978), CallType.Let, False)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423688), CallType.Get), StringTable.bst(-1927421954), CallType.Let, MenuControl.Hide)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423009), CallType.Get), StringTable.bst(-1927963779), CallType.Let, True)
        ' Two color members on the style sub-object get opaque white and opaque (220, 220, 220).
        ' The same pair is written again near the end.
        CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1927422065), CallType.Let, Color.FromArgb(255, 255, 255, 255))
        CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1927422056), CallType.Let, Color.FromArgb(255, 220, 220, 220))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928022325), CallType.Get), StringTable.bst(-1927423071), CallType.Get), StringTable.bst(-1927422038), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423688), CallType.Get), StringTable.bst(-1927422460), CallType.Let, True)
        CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928121602), CallType.Let, True)
        ' CallByName passes every trailing argument to the member. For an indexed Let, the leading
        ' arguments are indexes and the last one is the value. Here index 0 receives 0, and on the
        ' next line index 0 of another member receives a table string.
        CallByName(CallByName(chart, StringTable.bst(-1928023601), CallType.Get), StringTable.bst(-1927422021), CallType.Let, 0, 0)
        CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928115125), CallType.Let, 0, StringTable.bst(-1928104949))
        ' This member is set to True here and to False a few lines further on, so False is the
        ' value left when the method returns.
        CallByName(CallByName(chart, StringTable.bst(-1928023601), CallType.Get), StringTable.bst(-1927422397), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927424712), CallType.Let, CType(3, AllowDataLabels))
        ' This text is built from four pieces: message 1151, a table string, language code 11 and
        ' another table string. DataTools.Messages and DataTools.LanguageCodes are read by
        ' position, so those entries must exist when this runs.
        CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928115158), CallType.Let, DataTools.Messages(1151) & StringTable.bst(-1927906585) & DataTools.LanguageCodes(11) & StringTable.bst(-1927838482))
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928115158), CallType.Get), StringTable.bst(-1927422127), CallType.Let, StringTable.bst(-1927846798))
        ' This member is set to False here, and the same member is written with True further down,
        ' which is the value that remains.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928115158), CallType.Get), StringTable.bst(-1928121754), CallType.Let, False)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928114736), CallType.Get), StringTable.bst(-1927422127), CallType.Let, StringTable.bst(-1927846798))
        ' Two numeric members on one nested object get 15 and 220. Then a member of the first
        ' sub-object is set to 0.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928114753), CallType.Get), StringTable.bst(-1928114865), CallType.Let, 15)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928114753), CallType.Get), StringTable.bst(-1928114853), CallType.Let, 220)
        CallByName(CallByName(chart, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1928114937), CallType.Let, 0)
        CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928121637), CallType.Let, FontSize.Medium)
        CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928121622), CallType.Let, True)
        CallByName(CallByName(chart, StringTable.bst(-1928023601), CallType.Get), StringTable.bst(-1928023582), CallType.Let, LegendLocation.Left)
        CallByName(CallByName(chart, StringTable.bst(-1928023601), CallType.Get), StringTable.bst(-1927422397), CallType.Let, False)
        CallByName(CallByName(chart, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928121669), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1928121855), CallType.Let, False)
        CallByName(CallByName(chart, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928121769), CallType.Let, True)
        ' Four rotation-related members are set in a row: a RotationDetail value of 2, a numeric
        ' 50, a RotationIncrement value of 4, and a boolean False.
        CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928114924), CallType.Let, CType(2, RotationDetail))
        CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927422108), CallType.Let, 50)
        CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121818), CallType.Let, CType(4, RotationIncrement))
        CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927422096), CallType.Let, False)
        ' Three members on the same sub-object each receive 100. That sub-object also gets the two
        ' True flags above and the RenderEngine value below.
        CallByName(CallByName(chart, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928114911), CallType.Let, 100)
        CallByName(CallByName(chart, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928114881), CallType.Let, 100)
        CallByName(CallByName(chart, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928023677), CallType.Let, 100)
        CallByName(CallByName(chart, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1927423145), CallType.Let, CType(0, TextShadows))
        ' Three members with the same name, each on a different child of the FontSize object, are
        ' set to True. The first of them replaces the False written earlier.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928115158), CallType.Get), StringTable.bst(-1928121754), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928114736), CallType.Get), StringTable.bst(-1928121754), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928121751), CallType.Get), StringTable.bst(-1928121754), CallType.Let, True)
        ' Two members on another sub-object each receive 600.
        CallByName(CallByName(chart, StringTable.bst(-1928121794), CallType.Get), StringTable.bst(-1928121394), CallType.Let, 600)
        CallByName(CallByName(chart, StringTable.bst(-1928121794), CallType.Get), StringTable.bst(-1928121391), CallType.Let, 600)

        Dim title As String
        ' The title is four concatenated pieces: a table string, message 953, another table string
        ' and message 744. It is stored at index 0 of a nested indexed member.
        title = StringTable.bst(-1928104936) & DataTools.Messages(953) & StringTable.bst(-1927854615) & DataTools.Messages(744)
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423688), CallType.Get), StringTable.bst(-1927422205), CallType.Let, 0, title)
        ' A RenderEngine value of 1 and a boolean True go to the sub-object that holds the three
        ' 100 values.
        CallByName(CallByName(chart, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928121372), CallType.Let, CType(1, RenderEngine))
        CallByName(CallByName(chart, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1927423181), CallType.Let, True)
        ' These three lines repeat the quick style and the two colors already set earlier. No step
        ' in between writes those members, so the final state stays the same.
        CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928023724), CallType.Let, QuickStyle.MediumInset)
        CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1927422065), CallType.Let, Color.FromArgb(255, 255, 255, 255))
        CallByName(CallByName(chart, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1927422056), CallType.Let, Color.FromArgb(255, 220, 220, 220))
        ' An ExportTypeDef value of 2 is written to a nested object as the last step.
        CallByName(CallByName(CallByName(chart, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121839), CallType.Get), StringTable.bst(-1927423579), CallType.Let, CType(2, ExportTypeDef))

    End Function

#End Region

End Module
