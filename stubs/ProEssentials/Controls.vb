' A plain stand-in for Gigasoft ProEssentials, a renderer that is not rebuilt: the four chart
' controls (Pego, Pesgo, Pe3do, Pepco). They hold every value the program gives them; a PeFunction
' call repaints a blank chart area showing the main title. Nothing draws series.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Gigasoft.ProEssentials

    ''' <summary>What the four chart controls share: the settings objects, the blank chart area and
    ''' the store for members reached late-bound under names that match none of them.</summary>
    Public MustInherit Class PeChartControl
        Inherits Control

        Public ReadOnly Property PeAnnotation As New PeAnnotation
        Public ReadOnly Property PeColor As New PeColor
        Public ReadOnly Property PeConfigure As New PeConfigure
        Public ReadOnly Property PeData As New PeData
        Public ReadOnly Property PeGrid As New PeGrid
        Public ReadOnly Property PeLegend As New PeLegend
        Public ReadOnly Property PePlot As New PePlot
        Public ReadOnly Property PeString As New PeString
        Public ReadOnly Property PeUserInterface As New PeUserInterface
        Public ReadOnly Property PeFunction As PeFunction
        Public ReadOnly Property PeSpecial As PeSpecial

        ' The events the forms handle. Nothing here raises them: the stand-in draws no menu or
        ' hot spot to click.
        Public Event PeCustomMenu As EventHandler(Of EventArg.CustomMenuEventArgs)
        Public Event PeDataHotSpot As EventHandler(Of EventArg.DataHotSpotEventArgs)
        Public Event PePointHotSpot As EventHandler(Of EventArg.PointHotSpotEventArgs)
        Public Event PeGraphAnnotHotSpot As EventHandler(Of EventArg.GraphAnnotHotSpotEventArgs)
        Public Event PeTitleHotSpot As EventHandler(Of EventArg.TitleHotSpotEventArgs)

        ' The title as it stood at the last PeFunction call: what the chart area shows.
        Private shownTitle As String = ""

        Protected Sub New()
            PeFunction = New PeFunction(Me)
            PeSpecial = New PeSpecial(Me)
            ResizeRedraw = True
            DoubleBuffered = True
        End Sub

        ''' <summary>Takes up the current main title and repaints.</summary>
        Friend Sub Repaint()
            shownTitle = PeString.MainTitle
            Invalidate()
        End Sub

        ''' <summary>The graph area: the client area below the title band, inside a small margin.</summary>
        Friend Function GraphRectangle() As Rectangle
            Const margin As Integer = 8
            Dim top As Integer = margin + If(shownTitle = "", 0, Font.Height * 2)
            Return New Rectangle(margin, top, Math.Max(0, Width - 2 * margin), Math.Max(0, Height - top - margin))
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(If(PeColor.Desk.IsEmpty, SystemColors.Control, PeColor.Desk))
            Dim area As Rectangle = GraphRectangle()
            Using back As New SolidBrush(If(PeColor.GraphBackground.IsEmpty, Color.White, PeColor.GraphBackground))
                e.Graphics.FillRectangle(back, area)
            End Using
            Using edge As New Pen(If(PeColor.GraphForeground.IsEmpty, Color.Gray, PeColor.GraphForeground))
                e.Graphics.DrawRectangle(edge, area)
            End Using
            If shownTitle <> "" Then
                TextRenderer.DrawText(e.Graphics, shownTitle, Font, New Rectangle(0, 0, Width, area.Top),
                    If(PeColor.Text.IsEmpty, ForeColor, PeColor.Text), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
            MyBase.OnPaint(e)
        End Sub
    End Class

    ''' <summary>Graph chart.</summary>
    Public Class Pego
        Inherits PeChartControl
        Public ReadOnly Property PeFont As New PeFont
        Public ReadOnly Property PeTable As New PeTable
    End Class

    ''' <summary>Scientific graph chart.</summary>
    Public Class Pesgo
        Inherits PeChartControl
        Public ReadOnly Property PeFont As New PeFont
    End Class

    ''' <summary>3D chart.</summary>
    Public Class Pe3do
        Inherits PeChartControl
        Public ReadOnly Property PeFont As New PeFont
    End Class

    ''' <summary>Pie chart.</summary>
    Public Class Pepco
        Inherits PeChartControl
        Public ReadOnly Property PeFonts As New PeFont
    End Class

    ''' <summary>Calls on a chart reached by its handle.</summary>
    Public NotInheritable Class Api
        ''' <summary>The 3D chart keeps no polygons (nothing is drawn), so rebuilding them is
        ''' repainting the chart.</summary>
        Public Shared Sub PEreconstruct3dpolygons(hObject As IntPtr)
            Dim chart = TryCast(Control.FromHandle(hObject), PeChartControl)
            If chart IsNot Nothing Then chart.Repaint()
        End Sub
    End Class

End Namespace
