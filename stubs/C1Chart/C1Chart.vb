' Stand-in for ComponentOne's C1Chart (C1.Win.C1Chart), which no package registry serves.
' It holds only the members that WCS calls and hands the drawing to ZedGraph: each series of
' the first chart group is one curve of its X and Y values, drawn anew on Refresh.
Imports ZedGraph

Namespace C1.Win.C1Chart

    Public Class C1Chart
        Inherits ZedGraphControl

        Public ReadOnly Property ChartGroups As New ChartGroups

        Public Sub New()
            GraphPane.Title.IsVisible = False
            GraphPane.Legend.IsVisible = False
            GraphPane.XAxis.Title.Text = "s"
            GraphPane.YAxis.Title.Text = "px"
            GraphPane.AddCurve("", New PointPairList(), Color.Blue, SymbolType.None)
            GraphPane.AddCurve("", New PointPairList(), Color.Red, SymbolType.None)
        End Sub

        Public Overrides Sub Refresh()
            Dim series As ChartDataSeries() = ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList
            For i As Integer = 0 To series.Length - 1
                GraphPane.CurveList(i).Points = New PointPairList(series(i).X.Values, series(i).Y.Values)
            Next
            AxisChange()
            MyBase.Refresh()
        End Sub
    End Class

    Public Class ChartGroups
        Public ReadOnly Property ChartGroupsCollection As ChartGroup() = {New ChartGroup}
    End Class

    Public Class ChartGroup
        Public ReadOnly Property ChartData As New ChartData
    End Class

    Public Class ChartData
        Public ReadOnly Property SeriesList As ChartDataSeries() = {New ChartDataSeries, New ChartDataSeries}
    End Class

    Public Class ChartDataSeries
        Public ReadOnly Property X As New ChartDataArray
        Public ReadOnly Property Y As New ChartDataArray
    End Class

    Public Class ChartDataArray
        Public Property Values As Double() = {}

        Public Sub CopyDataIn(ByVal data As Array)
            Dim copy(data.Length - 1) As Double
            Array.Copy(data, copy, data.Length)
            Values = copy
        End Sub
    End Class

End Namespace
