' Applies a fixed set of chart display settings to an object that is passed in as Object, using
' late binding through CallByName. Each statement reads one or two nested sub-objects by name and
' then assigns a value to a property on the last one. Every member name comes from StringTable.bst
' with a fixed integer key. The values are booleans, integers, colors and integers cast to
' ProEssentials enums. The statements run top to bottom with no error handling, so a failing
' lookup leaves the earlier settings applied and skips the rest.
Imports Gigasoft.ProEssentials.Enums

Partial Module ChartConfigurator

#Region "SUB Ct"

    ''' <summary>
    ''' Because the parameter is typed Object, the compiler checks none of the member names. Any
    ''' object that exposes the looked-up members by name is accepted, and a name it lacks makes
    ''' CallByName raise an exception at run time.
    ''' </summary>
    Public Sub ApplyDefaultStyle(ByVal e As Object)

        ' This is the pattern used throughout. The inner CallByName with CallType.Get returns a
        ' sub-object, and the outer call with CallType.Let assigns its last argument to a property
        ' on that sub-object.
        CallByName(CallByName(e, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928121669), CallType.Let, True)
        ' CType converts the integer to the enum type the property expects. Which enum member that
        ' is depends on the library's numeric values, not on this code.
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423252), CallType.Let, CType(1, DataShadows))
        CallByName(CallByName(e, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1928114736), CallType.Let, "")
        ' Two Get calls walk down to a nested object before the Let, so both intermediate members
        ' must return an object for the assignment to reach its target.
        CallByName(CallByName(CallByName(e, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1928121855), CallType.Let, False)
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1928114937), CallType.Let, CType(3, GraphPlottingMethod))
        CallByName(CallByName(e, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928023702), CallType.Let, CType(0, GridLineControl))
        CallByName(CallByName(e, StringTable.bst(-1928023707), CallType.Get), StringTable.bst(-1928023586), CallType.Let, CType(2, GridStyle))
        CallByName(CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1927423731), CallType.Let, True)
        CallByName(CallByName(CallByName(e, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1927423338), CallType.Let, CType(3, AllowZooming))
        CallByName(CallByName(CallByName(e, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1927423338), CallType.Let, CType(1, ZoomStyle))

        'SERIES COLORS
        CallByName(CallByName(e, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 0, Color.FromArgb(255, 0, 255, 0))
        ' With extra arguments, CallByName passes everything except the last argument as property
        ' indexes and the last one as the value, so this call sets entry 1. Color.FromArgb takes
        ' alpha first, so this entry is a near-black with alpha 150 out of 255. It is partly
        ' transparent, while entries 0, 2 and 3 are fully opaque.
        CallByName(CallByName(e, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 1, Color.FromArgb(150, 0, 0, 10))
        CallByName(CallByName(e, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 2, Color.FromArgb(255, 255, 0, 0))
        CallByName(CallByName(e, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928024004), CallType.Let, 3, Color.FromArgb(255, 0, 255, 255))

        'LINE TYPES
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423404), CallType.Let, 0, CType(5, LineType))
        ' Entries 0 through 7 all receive the same LineType value 5. That covers eight indexes,
        ' while only four color entries are set above.
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423404), CallType.Let, 1, CType(5, LineType))
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423404), CallType.Let, 2, CType(5, LineType))
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423404), CallType.Let, 3, CType(5, LineType))
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423404), CallType.Let, 4, CType(5, LineType))
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423404), CallType.Let, 5, CType(5, LineType))
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423404), CallType.Let, 6, CType(5, LineType))
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423404), CallType.Let, 7, CType(5, LineType))

        'POINT TYPES
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423390), CallType.Let, 0, CType(3, PointType))
        ' Each of the eight entries receives a different PointType value: 3, 9, 5, 11, 2, 8, 4 and
        ' 10 for indexes 0 to 7.
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423390), CallType.Let, 1, CType(9, PointType))
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423390), CallType.Let, 2, CType(5, PointType))
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423390), CallType.Let, 3, CType(11, PointType))
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423390), CallType.Let, 4, CType(2, PointType))
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423390), CallType.Let, 5, CType(8, PointType))
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423390), CallType.Let, 6, CType(4, PointType))
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927423390), CallType.Let, 7, CType(10, PointType))

        CallByName(CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1928121731), CallType.Get), StringTable.bst(-1927423726), CallType.Let, True)
        CallByName(CallByName(e, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928121622), CallType.Let, True)
        CallByName(CallByName(e, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928121602), CallType.Let, True)
        ' Assigns QuickStyle value 4 through the same sub-object that received the color entries.
        CallByName(CallByName(e, StringTable.bst(-1928024018), CallType.Get), StringTable.bst(-1928023724), CallType.Let, CType(4, QuickStyle))

        'LEGEND
        CallByName(CallByName(e, StringTable.bst(-1928023601), CallType.Get), StringTable.bst(-1927423367), CallType.Let, True)
        CallByName(CallByName(e, StringTable.bst(-1928023601), CallType.Get), StringTable.bst(-1927423477), CallType.Let, True)
        ' This final key is the same one that receives the GridStyle value earlier, but here it is
        ' reached through a different sub-object and gets a LegendStyle value.
        CallByName(CallByName(e, StringTable.bst(-1928023601), CallType.Get), StringTable.bst(-1928023586), CallType.Let, CType(1, LegendStyle))

        ' Assigns the plain integer 8 with no enum cast, so the target property must accept an
        ' integer.
        CallByName(CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927423164), CallType.Let, 8)
        CallByName(CallByName(e, StringTable.bst(-1928023653), CallType.Get), StringTable.bst(-1927423145), CallType.Let, CType(1, TextShadows))

        'FONT
        CallByName(CallByName(e, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1927423700), CallType.Let, True)
        ' This line and the next set the same final key to True on two different nested objects,
        ' both reached from the same parent sub-object.
        CallByName(CallByName(CallByName(e, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928114736), CallType.Get), StringTable.bst(-1928121754), CallType.Let, True)
        CallByName(CallByName(CallByName(e, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928121751), CallType.Get), StringTable.bst(-1928121754), CallType.Let, True)
        CallByName(CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927424725), CallType.Get), StringTable.bst(-1927423135), CallType.Let, True)
        CallByName(CallByName(e, StringTable.bst(-1928121642), CallType.Get), StringTable.bst(-1928121637), CallType.Let, CType(1, FontSize))

        CallByName(CallByName(e, StringTable.bst(-1927424766), CallType.Get), StringTable.bst(-1927423221), CallType.Let, CType(1, DataPrecision))
        CallByName(CallByName(CallByName(e, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1927423688), CallType.Get), StringTable.bst(-1927422269), CallType.Let, CType(2, GraphPlusTable))
        ' Assigns True to a property of the sub-object that also holds the line and point type
        ' entries.
        CallByName(CallByName(e, StringTable.bst(-1928114830), CallType.Get), StringTable.bst(-1927422248), CallType.Let, True)

        'BAR WIDTH
        CallByName(CallByName(e, StringTable.bst(-1928121794), CallType.Get), StringTable.bst(-1928121394), CallType.Let, 600)
        ' Both properties on this sub-object receive the same integer, 600.
        CallByName(CallByName(e, StringTable.bst(-1928121794), CallType.Get), StringTable.bst(-1928121391), CallType.Let, 600)

        'RENDERING
        CallByName(CallByName(e, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1928121372), CallType.Let, CType(2, RenderEngine))
        CallByName(CallByName(e, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1927423205), CallType.Let, True)
        CallByName(CallByName(e, StringTable.bst(-1928023567), CallType.Get), StringTable.bst(-1927423181), CallType.Let, True)

        ' This three-level chain assigns ExportTypeDef value 2 as the final step. An exception at
        ' any earlier statement leaves this setting unapplied.
        CallByName(CallByName(CallByName(e, StringTable.bst(-1928114783), CallType.Get), StringTable.bst(-1928121839), CallType.Get), StringTable.bst(-1927423579), CallType.Let, CType(2, ExportTypeDef))

    End Sub

#End Region

End Module
