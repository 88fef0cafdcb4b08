' A plain stand-in for Gigasoft ProEssentials, a renderer that is not rebuilt: the setting values
' the program names. Types it only reaches by number (CType(n, ...)) have one member, Unset, as
' Visual Basic needs one.
Namespace Gigasoft.ProEssentials.Enums

    Public Enum AllowDataLabels
        DataPointLabels
        PointLabels
    End Enum

    Public Enum AllowUserInterface
        DisableKeyboard
    End Enum

    Public Enum AllowZooming
        None
        HorzAndVert
    End Enum

    Public Enum AnnotationInFront
        [False]
        [True]
        Behind
        BehindData
        BehindGrid
        Drawn2D
        InFront
        Top
    End Enum

    Public Enum AutoExplode
        AllSubsets
    End Enum

    Public Enum BitmapStyle
        Unset
    End Enum

    Public Enum BubbleSize
        Large
    End Enum

    Public Enum CursorPromptLocation
        ToolTip
    End Enum

    Public Enum CursorPromptStyle
        XYValues
    End Enum

    Public Enum CustomMenu
        Hide
    End Enum

    Public Enum DataPrecision
        OneDecimal
        ThreeDecimals
    End Enum

    Public Enum DataShadows
        None
        [Shadows]
        ThreeDimensional
    End Enum

    Public Enum ExportTypeDef
        Bmp
    End Enum

    Public Enum FontSize
        Small
        Medium
        Large
    End Enum

    Public Enum GradientStyle
        Unset
    End Enum

    Public Enum GraphAnnotMoveable
        Unset
    End Enum

    Public Enum GraphAnnotationType
        Unset
    End Enum

    Public Enum GraphPlottingMethod
        Line
        Bar
        BarStacked
        BarStackedPercent
    End Enum

    Public Enum GraphPlusTable
        Graph
        Both
    End Enum

    Public Enum GridLineControl
        None
        YAxis
        Both
    End Enum

    Public Enum GridStyle
        Dot
    End Enum

    Public Enum HotSpotSize
        Large
    End Enum

    Public Enum LegendLocation
        Top
        Left
        Right
    End Enum

    Public Enum LegendStyle
        OneLine
        TwoLine
    End Enum

    Public Enum LineAnnotationType
        DashDot
    End Enum

    Public Enum LineType
        MediumSolid
        DashDot
    End Enum

    Public Enum ManualScaleControl
        Max
        MinMax
    End Enum

    Public Enum MenuControl
        [Default]
        Hide
        Show
    End Enum

    Public Enum MultiAxisStyle
        GroupAllAxes
        SeparateAxes
    End Enum

    Public Enum PointSize
        Medium
    End Enum

    Public Enum PointType
        DotSolid
        SquareSolid
        DiamondSolid
        UpTriangleSolid
        DownTriangleSolid
    End Enum

    Public Enum PolyMode
        ThreeDBar
    End Enum

    Public Enum QuickStyle
        LightNoBorder
        LightShadow
        MediumInset
        DarkLine
    End Enum

    Public Enum RenderEngine
        GdiPlus
        Hybrid
    End Enum

    Public Enum RotationDetail
        FullDetail
    End Enum

    Public Enum RotationIncrement
        Unset
    End Enum

    Public Enum SGraphPlottingMethod
        Line
        Point
        PointsPlusBestFitLine
        Bubble
    End Enum

    Public Enum SGraphTALocation
        Unset
    End Enum

    Public Enum ShowAxis
        Empty
    End Enum

    Public Enum TABorder
        NoBorder
    End Enum

    Public Enum TAJustification
        Left
        Center
    End Enum

    Public Enum TALocation
        Unset
    End Enum

    Public Enum TextShadows
        [Shadows]
        BoldText
    End Enum

    Public Enum ThreeDGraphPlottingMethod
        Unset
    End Enum

    Public Enum ViewingStyle
        Unset
    End Enum

    Public Enum ZoomStyle
        FramedRect
    End Enum

End Namespace
