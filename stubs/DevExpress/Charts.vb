' Stand-in for the DevExpress suite, for building and running here (not the vendor's code):
' XtraCharts, designer properties only (charts print nothing here).
Namespace DXStandIn
    Public Class ChartLegend
        Public Property Name As String
    End Class
    Public Class ChartSeriesTemplate
        Public Property LabelsVisibility As DevExpress.Utils.DefaultBoolean
        Public Property LegendName As String
        Public Property ToolTipSeriesPattern As String
    End Class
    Public Class ChartFillStyle
        Public Property FillMode As DevExpress.XtraCharts.FillMode
    End Class
    Public Class ChartDateTimeScaleOptions
        Public Property AggregateFunction As DevExpress.XtraCharts.AggregateFunction
        Public Property ScaleMode As DevExpress.XtraCharts.ScaleMode
    End Class
    Public Class ChartAxis
        Public ReadOnly Property DateTimeScaleOptions As New ChartDateTimeScaleOptions
        Public Property VisibleInPanesSerializable As String
        Public Property Interlaced As Boolean
        Public Property MinorCount As Integer
    End Class
    Public Class ChartPane
        Public Property EnableAxisXScrolling As DevExpress.Utils.DefaultBoolean
        Public Property EnableAxisXZooming As DevExpress.Utils.DefaultBoolean
        Public Property EnableAxisYScrolling As DevExpress.Utils.DefaultBoolean
        Public Property EnableAxisYZooming As DevExpress.Utils.DefaultBoolean
    End Class
    Public Class ChartInit
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraCharts
    Public Enum AggregateFunction
        None
        Average
        Sum
    End Enum
    Public Enum FillMode
        Empty
        Solid
        Gradient
        Hatch
    End Enum
    Public Enum ScaleMode
        Automatic
        Manual
        Continuous
    End Enum
    Public Enum ScaleType
        Qualitative
        Numerical
        DateTime
        Auto
    End Enum
    Public Enum SortingMode
        None
        Ascending
        Descending
    End Enum
    ''' <summary>
    ''' Chart views, series and diagrams here only keep their designer values and nothing reads them
    ''' to draw, unlike XtraCharts, whose chart control renders them.
    ''' </summary>
    Public Class SeriesViewBase
        Inherits DXStandIn.ChartInit
        Public Property Color As Color
        Public ReadOnly Property FillStyle As New DXStandIn.ChartFillStyle
        Public Property MarkerVisibility As DevExpress.Utils.DefaultBoolean
    End Class
    Public Class LineSeriesView
        Inherits SeriesViewBase
    End Class
    Public Class SideBySideBarSeriesView
        Inherits SeriesViewBase
    End Class
    Public Class StackedBarSeriesView
        Inherits SeriesViewBase
    End Class
    Public Class Series
        Inherits DXStandIn.ChartInit
        Public Property ArgumentDataMember As String
        Public Property ArgumentScaleType As ScaleType
        Public Property ColorDataMember As String
        Public Property DataSource As Object
        Public Property LabelsVisibility As DevExpress.Utils.DefaultBoolean
        Public Property Name As String
        Public Property SeriesID As Integer
        Public Property SeriesPointsSorting As SortingMode
        Public Property ValueDataMembersSerializable As String
        Public Property View As SeriesViewBase
    End Class
    Public Class XYDiagram
        Inherits DXStandIn.ChartInit
        Public ReadOnly Property AxisX As New DXStandIn.ChartAxis
        Public ReadOnly Property AxisY As New DXStandIn.ChartAxis
        Public ReadOnly Property DefaultPane As New DXStandIn.ChartPane
    End Class
End Namespace
