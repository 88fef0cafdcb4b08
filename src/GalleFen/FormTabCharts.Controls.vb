Imports Gigasoft.ProEssentials

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

#Region "The charts and buttons under the names the chart builders use"

    ' The form holds three charts (InitializeComponent): the graph PegoControl, the scientific
    ' graph PesgoControl and the pie PepcoControl. A builder that draws on one hides the other two
    ' (Chart_ParSim_Torta hides "all three chart controls"; ResizeCharts sizes the three); the
    ' files reach the third one, the pie, under the names below.

    Friend ReadOnly Property GetPegoControl As Pego
        Get
            Return PegoControl
        End Get
    End Property

    Friend ReadOnly Property GetPesgoControl As Pesgo
        Get
            Return PesgoControl
        End Get
    End Property

    Friend ReadOnly Property GetPepcoControl As Pepco
        Get
            Return PepcoControl
        End Get
    End Property

    Friend ReadOnly Property GetPieChart As Pepco
        Get
            Return PepcoControl
        End Get
    End Property

    Friend ReadOnly Property PieChart As Pepco
        Get
            Return PepcoControl
        End Get
    End Property

    ' A chart handed to a DataTools or ChartConfigurator helper as Object is stored back with
    ' these, as a ByRef argument would be.
    Friend Sub SetPegoControl(ByVal chart As Pego)
        PegoControl = chart
    End Sub

    Friend Sub SetPesgoControl(ByVal chart As Pesgo)
        PesgoControl = chart
    End Sub

    Friend ReadOnly Property GetHistogramButton As ToolStripButton
        Get
            Return HistogramButton
        End Get
    End Property

    Friend ReadOnly Property GetPieButton As ToolStripButton
        Get
            Return PieButton
        End Get
    End Property

    Friend ReadOnly Property GetSaveButton As ToolStripButton
        Get
            Return SaveButton
        End Get
    End Property

    Friend ReadOnly Property GetSaveKeyButton As ToolStripButton
        Get
            Return SaveKeyButton
        End Get
    End Property

#End Region

    ' The title font and the texts around the subtitle's count in LoadChartData2 and PopulateChart4:
    ' the StringTable entries their sibling charts (MyShowYearlyChart, LoadChartData) set there.
    Private ReadOnly font_Name As String = StringTable.GetString(-1927846798)
    Private ReadOnly font_size_min As String = StringTable.GetString(-1927861869)
    Private ReadOnly font_size_min_end As String = StringTable.GetString(-1927847559)

    ' The slice label and the percentage format of Chart_ParFreq_Torta: those of its bar chart,
    ' LoadChartData.
    Private ReadOnly G_Tab As String = StringTable.GetString(-1928159785)
    Private ReadOnly G_NormalDigitFormat As String = StringTable.GetString(-1927843418)

End Class
End Namespace
