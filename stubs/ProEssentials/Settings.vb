' A plain stand-in for Gigasoft ProEssentials, a renderer that is not rebuilt: the settings objects
' a chart exposes (PeData, PeString, PeGrid, ...). Each holds the values set on it and gives them
' back; only PeFunction acts, by repainting the chart.
Imports System.Drawing
Imports Gigasoft.ProEssentials.Enums

Namespace Gigasoft.ProEssentials

    ''' <summary>An indexed setting, e.g. PeData.Y(subset, point): holds a value for every index
    ''' used; an index never set reads as the default value.</summary>
    Public NotInheritable Class PeValues(Of T)
        Private ReadOnly held As New Dictionary(Of String, T)

        Private Function Read(key As String) As T
            Dim value As T = Nothing
            held.TryGetValue(key, value)
            Return value
        End Function

        Default Public Property Item(index As Integer) As T
            Get
                Return Read(CStr(index))
            End Get
            Set(value As T)
                held(CStr(index)) = value
            End Set
        End Property

        Default Public Property Item(index1 As Integer, index2 As Integer) As T
            Get
                Return Read(index1 & "," & index2)
            End Get
            Set(value As T)
                held(index1 & "," & index2) = value
            End Set
        End Property
    End Class

    Public Class PeAnnotation
        Public ReadOnly Property Graph As New GraphAnnotations
        Public ReadOnly Property Line As New LineAnnotations
        Public ReadOnly Property Table As New TableAnnotations
        Public Property InFront As Boolean
        Public Property Show As Boolean
    End Class

    Public Class GraphAnnotations
        Public Property BackColor As Color
        Public ReadOnly Property Bold As New PeValues(Of Boolean)
        Public ReadOnly Property Color As New PeValues(Of Color)
        Public ReadOnly Property Font As New PeValues(Of String)
        Public ReadOnly Property FontSize As New PeValues(Of Single)
        Public ReadOnly Property InFront As New PeValues(Of AnnotationInFront)
        Public Property Moveable As Boolean
        Public Property OnSurfaces As Boolean
        Public Property Show As Boolean
        Public ReadOnly Property SubsetObstacles As New PeValues(Of Boolean)
        Public ReadOnly Property Text As New PeValues(Of String)
        Public Property TextDodge As Integer
        Public ReadOnly Property Type As New PeValues(Of Integer)
        Public ReadOnly Property Underline As New PeValues(Of Boolean)
        Public ReadOnly Property X As New PeValues(Of Double)
        Public ReadOnly Property Y As New PeValues(Of Double)
        Public ReadOnly Property Z As New PeValues(Of Double)
    End Class

    Public Class LineAnnotations
        Public ReadOnly Property XAxis As New PeValues(Of Double)
        Public ReadOnly Property XAxisColor As New PeValues(Of Color)
        Public ReadOnly Property XAxisInFront As New PeValues(Of AnnotationInFront)
        Public ReadOnly Property XAxisText As New PeValues(Of String)
        Public ReadOnly Property XAxisType As New PeValues(Of LineAnnotationType)
        Public ReadOnly Property YAxis As New PeValues(Of Double)
        Public ReadOnly Property YAxisColor As New PeValues(Of Color)
        Public ReadOnly Property YAxisInFront As New PeValues(Of AnnotationInFront)
        Public ReadOnly Property YAxisText As New PeValues(Of String)
        Public ReadOnly Property YAxisType As New PeValues(Of LineAnnotationType)
    End Class

    Public Class TableAnnotations
        Public Property BackColor As Color
        Public ReadOnly Property Color As New PeValues(Of Color)
        Public Property Columns As Integer
        Public Property ForeColor As Color
        Public Property HeaderRows As Integer
        Public ReadOnly Property Justification As New PeValues(Of TAJustification)
        ' Takes TALocation on one chart type and SGraphTALocation on another.
        Public Property Location As Integer
        Public Property Rows As Integer
        Public Property Show As Boolean
        Public ReadOnly Property Text As New PeValues(Of String)
        Public Property Working As Integer
        Public Property X As Integer
        Public Property Y As Integer
    End Class

    Public Class PeColor
        Public Property BitmapGradientMode As Boolean
        Public Property Desk As Color
        Public Property GraphBackground As Color
        Public Property GraphForeground As Color
        Public ReadOnly Property PointColors As New PeValues(Of Color)
        Public Property QuickStyle As QuickStyle
        Public ReadOnly Property SubsetColors As New PeValues(Of Color)
        Public Property Text As Color
        Public Property ViewingStyle As ViewingStyle
        Public Property XZBackColor As Color
        Public Property YBackColor As Color
    End Class

    Public Class PeConfigure
        Public Property AntiAliasGraphics As Boolean
        Public Property AntiAliasText As Boolean
        Public Property BorderTypes As TABorder
        Public Property CacheBmp As Boolean
        Public Property ImageAdjustBottom As Integer
        Public Property ImageAdjustLeft As Integer
        Public Property ImageAdjustRight As Integer
        Public Property PrepareImages As Boolean
        Public Property RenderEngine As RenderEngine
    End Class

    Public Class PeData
        Public Property Points As Integer
        Public Property Precision As DataPrecision
        Public Property Subsets As Integer
        Public ReadOnly Property X As New PeValues(Of Double)
        Public ReadOnly Property Y As New PeValues(Of Double)
        Public ReadOnly Property Z As New PeValues(Of Double)
    End Class

    ''' <summary>Fonts of a chart (PeFont; the pie chart calls it PeFonts).</summary>
    Public Class PeFont
        Public Property Fixed As Boolean
        Public Property FontSize As FontSize
        Public Property GraphAnnotationTextSize As Integer
        Public ReadOnly Property Label As New PeFontItem
        Public Property LineAnnotationTextSize As Integer
        Public ReadOnly Property MainTitle As New PeFontItem
        Public Property SizeTitleCntl As Single
        Public ReadOnly Property SubTitle As New PeFontItem
    End Class

    Public Class PeFontItem
        Public Property Bold As Boolean
        Public Property Font As String
        Public Property Italic As Boolean
        Public Property Underline As Boolean
    End Class

    ''' <summary>The chart's actions. Each redraws the chart as it is: a blank chart area under the
    ''' main title.</summary>
    Public Class PeFunction
        Private ReadOnly chart As PeChartControl

        Friend Sub New(chart As PeChartControl)
            Me.chart = chart
            Dialog = New PeDialogs(chart)
        End Sub

        Public ReadOnly Property Dialog As PeDialogs

        Public Function GetRectGraph() As Rectangle
            Return chart.GraphRectangle()
        End Function

        Public Sub Reinitialize()
            chart.Repaint()
        End Sub

        Public Sub ReinitializeResetImage()
            chart.Repaint()
        End Sub

        Public Sub Reset()
            chart.Repaint()
        End Sub

        Public Sub ResetImage(width As Integer, height As Integer)
            chart.Repaint()
        End Sub
    End Class

    Public Class PeDialogs
        Private ReadOnly chart As PeChartControl

        Friend Sub New(chart As PeChartControl)
            Me.chart = chart
        End Sub

        Public Sub Maximize()
            chart.Repaint()
        End Sub

        ''' <summary>The stand-in has no popup menu: the chart repaints and no item is chosen (0).</summary>
        Public Function PopupMenu(x As Integer, y As Integer) As Integer
            chart.Repaint()
            Return 0
        End Function
    End Class

    Public Class PeGrid
        Public ReadOnly Property Configure As New GridConfigure
        Public Property GridBands As Boolean
        Public Property InFront As Boolean
        Public Property LineControl As GridLineControl
        Public ReadOnly Property [Option] As New GridOption
        Public Property Style As GridStyle
    End Class

    Public Class GridConfigure
        Public Property AutoMinMaxPadding As Integer
        Public Property ManualMaxX As Double
        Public Property ManualMaxY As Double
        Public Property ManualMaxZ As Double
        Public Property ManualMinX As Double
        Public Property ManualMinY As Double
        Public Property ManualMinZ As Double
        Public Property ManualScaleControlX As ManualScaleControl
        Public Property ManualScaleControlY As ManualScaleControl
        Public Property ManualScaleControlZ As ManualScaleControl
        Public Property ManualXAxisLine As Double
        Public Property ManualXAxisTicknLine As Boolean
        Public Property ManualYAxisLine As Double
        Public Property ManualYAxisTicknLine As Boolean
        Public Property TargetPointsToTable As Integer
    End Class

    Public Class GridOption
        Public Property AxisFormatX As Boolean
        Public Property ForceRightYAxis As Boolean
        Public Property ForceTopXAxis As Boolean
        Public Property GridAspect As Single
        Public Property MultiAxisStyle As MultiAxisStyle
        Public Property ShowRYAxis As ShowAxis
        Public Property ShowTXAxis As ShowAxis
        Public Property ShowXAxis As ShowAxis
        Public Property ShowYAxis As ShowAxis
    End Class

    Public Class PeLegend
        Public Property Location As LegendLocation
        Public Property Show As Boolean
        Public Property SimpleLine As Boolean
        Public Property SimplePoint As Boolean
        Public Property Style As LegendStyle
        Public ReadOnly Property SubsetLineTypes As New PeValues(Of LineType)
        Public ReadOnly Property SubsetPointTypes As New PeValues(Of PointType)
        Public ReadOnly Property SubsetsToLegend As New PeValues(Of Integer)
    End Class

    Public Class PePlot
        Public ReadOnly Property Allow As New PlotAllow
        Public Property DataShadows As DataShadows
        ' Takes GraphPlottingMethod, SGraphPlottingMethod or ThreeDGraphPlottingMethod by chart type.
        Public Property Method As Integer
        Public ReadOnly Property [Option] As New PlotOption
        Public Property PointSize As PointSize
        Public Property PolyMode As PolyMode
        Public Property Show3DShadow As Boolean
    End Class

    Public Class PlotAllow
        Public Property Area As Boolean
        Public Property Bar As Boolean
        Public Property BestFitCurve As Boolean
        Public Property BestFitLine As Boolean
        Public Property Bubble As Boolean
        Public Property PointsPlusSpline As Boolean
        Public Property Spline As Boolean
    End Class

    Public Class PlotOption
        Public Property AllowDataLabels As AllowDataLabels
        Public Property BubbleSize As BubbleSize
        Public Property GradientBars As Integer
        Public Property GraphDataLabels As Boolean
        Public Property LineShadows As Boolean
    End Class

    Public Class PeSpecial
        Private ReadOnly chart As PeChartControl

        Friend Sub New(chart As PeChartControl)
            Me.chart = chart
        End Sub

        Public Property DpiX As Integer
        Public Property DpiY As Integer

        ''' <summary>The chart's handle, as Api calls take it.</summary>
        Public ReadOnly Property HObject As IntPtr
            Get
                Return chart.Handle
            End Get
        End Property
    End Class

    Public Class PeString
        Public ReadOnly Property DataPointLabels As New PeValues(Of String)
        Public Property MainTitle As String
        Public ReadOnly Property PointLabels As New PeValues(Of String)
        Public Property RYAxisLabel As String
        Public Property SubTitle As String
        Public ReadOnly Property SubsetLabels As New PeValues(Of String)
        Public Property TextShadows As TextShadows
        Public Property TXAxisLabel As String
        Public Property XAxisLabel As String
        Public Property YAxisLabel As String
        Public Property ZAxisLabel As String
    End Class

    Public Class PeTable
        Public Property Show As GraphPlusTable
    End Class

    Public Class PeUserInterface
        Public ReadOnly Property Allow As New UIAllow
        Public Property AutoExplode As AutoExplode
        Public Property AutoRotation As Boolean
        Public ReadOnly Property Bitmap As New UIBitmap
        Public ReadOnly Property Cursor As New UICursor
        Public ReadOnly Property Dialog As New UIDialog
        Public ReadOnly Property HotSpot As New UIHotSpot
        Public ReadOnly Property Menu As New UIMenu
        Public Property RotationDetail As RotationDetail
        Public Property RotationIncrement As RotationIncrement
        Public Property RotationSpeed As Integer
        Public ReadOnly Property Scrollbar As New UIScrollbar
    End Class

    Public Class UIAllow
        Public Property Customization As Boolean
        Public Property FocalRect As Boolean
        Public Property Maximization As Boolean
        Public Property Popup As Boolean
        Public Property UserInterface As AllowUserInterface
        Public Property ZoomStyle As ZoomStyle
        Public Property Zooming As AllowZooming
    End Class

    Public Class UIBitmap
        Public Property Offset As Integer
        Public Property Width As Integer
    End Class

    Public Class UICursor
        Public Property MouseCursorControl As Boolean
        Public Property PromptLocation As CursorPromptLocation
        Public Property PromptStyle As CursorPromptStyle
        Public Property PromptTracking As Boolean
    End Class

    Public Class UIDialog
        Public Property ExportTypeDef As ExportTypeDef
        Public Property Modal As Boolean
        Public Property PlotCustomization As Boolean
        Public Property RandomPointsToExport As Boolean
    End Class

    Public Class UIHotSpot
        Public Property Data As Boolean
        Public Property GraphAnnotation As Boolean
        Public Property Point As Boolean
        Public Property Size As HotSpotSize
        Public Property Title As Boolean
    End Class

    Public Class UIMenu
        Public Property AnnotationControl As Boolean
        Public ReadOnly Property CustomMenu As New PeValues(Of Enums.CustomMenu)
        Public ReadOnly Property CustomMenuText As New PeValues(Of String)
        Public Property DataPrecision As MenuControl
        Public Property DataShadow As MenuControl
        Public Property GraphPlusTable As MenuControl
        Public Property GridLine As MenuControl
        Public Property IncludeDataLabels As MenuControl
        Public Property MarkDataPoints As MenuControl
        Public Property Maximize As MenuControl
        Public Property PlotMethod As MenuControl
        Public Property QuickStyle As MenuControl
        Public Property ShowAnnotations As MenuControl
        Public Property ShowLegend As MenuControl
        Public Property ShowTableAnnotations As MenuControl
        Public Property ViewingStyle As MenuControl
    End Class

    Public Class UIScrollbar
        Public Property DegreeOfRotation As Integer
        Public Property ScrollingHorzZoom As Boolean
        Public Property ScrollingVertZoom As Boolean
        Public Property ViewingHeight As Integer
    End Class

End Namespace
