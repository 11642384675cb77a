' Stand-in for the chart library: series and their data. It keeps what is added and draws each
' series as a line on the axes it displays on.
Namespace Nevron.Chart

    Public Enum SeriesType
        Line
        StepLine
    End Enum

    Public Enum MultiLineMode
        Series
    End Enum

    Public Enum SeriesLegendMode
        Series
        None
    End Enum

    ''' <summary>Keeps the values as they are added: numbers as numbers, dates as dates.</summary>
    <Serializable()> Public Class NDataSeries
        Inherits List(Of Object)
        Public Property ValueFormatter As NValueFormatter
    End Class

    <Serializable()> Public Class NDataLabelStyle
        Public Property Visible As Boolean = True
    End Class

    <Serializable()> Public Class NSeriesLegend
        Public Property Mode As SeriesLegendMode
    End Class

    <Serializable()> Public Class NSeriesCollection
        Inherits List(Of NSeries)

        ''' <summary>Creates a series of the type, adds it and returns it.</summary>
        Public Overloads Function Add(ByVal type As SeriesType) As NSeries
            Dim series As NSeries = If(type = SeriesType.StepLine, New NStepLineSeries(), New NLineSeries())
            Add(series)
            Return series
        End Function
    End Class

    ''' <summary>A line through its points: by X value where UseXValues is set, else by index.</summary>
    <Serializable()> Public MustInherit Class NSeries
        Private ReadOnly m_Axes As New List(Of Integer) From {StandardAxis.PrimaryX, StandardAxis.PrimaryY}
        Public Property Name As String
        Public ReadOnly Property Values As New NDataSeries()
        Public ReadOnly Property XValues As New NDataSeries()
        Public Property UseXValues As Boolean
        Public Property MultiLineMode As MultiLineMode
        Public ReadOnly Property DataLabelStyle As New NDataLabelStyle()
        Public ReadOnly Property BorderStyle As New NStrokeStyle()
        Public Property FillStyle As NColorFillStyle
        Public ReadOnly Property Legend As New NSeriesLegend()

        Public Sub DisplayOnAxis(ByVal axis As StandardAxis, ByVal display As Boolean)
            m_Axes.Remove(axis)
            If display Then m_Axes.Add(axis)
        End Sub

        Friend Function DisplaysOn(ByVal axisId As Integer) As Boolean
            Return m_Axes.Contains(axisId)
        End Function

        Friend Function AxisValues(ByVal orientation As AxisOrientation) As IEnumerable(Of Double)
            If orientation <> AxisOrientation.X Then Return Values.Select(AddressOf ToDouble)
            If UseXValues Then Return XValues.Select(AddressOf ToDouble)
            Return Enumerable.Range(0, Values.Count).Select(Function(i) CDbl(i))
        End Function

        Private Shared Function ToDouble(ByVal value As Object) As Double
            If TypeOf value Is Date Then Return CDate(value).ToOADate()
            Return CDbl(value)
        End Function

        ''' <summary>A transparent or zero-width border is not drawn.</summary>
        Friend Sub Paint(ByVal g As Graphics, ByVal chart As NChart)
            If BorderStyle.Color.A = 0 OrElse BorderStyle.Width.ToPixels(0) = 0 Then Return
            ' DataLabelStyle, FillStyle and MultiLineMode are not used in drawing, so a visible
            ' DataLabelStyle shows no labels here, unlike Nevron, which labels the data points.
            Dim xAxis As NAxis = chart.Axes.First(Function(a) a.AxisOrientation = AxisOrientation.X AndAlso DisplaysOn(a.AxisId))
            Dim yAxis As NAxis = chart.Axes.First(Function(a) a.AxisOrientation = AxisOrientation.Y AndAlso DisplaysOn(a.AxisId))
            Dim xs As List(Of Double) = AxisValues(AxisOrientation.X).ToList(), ys As List(Of Double) = AxisValues(AxisOrientation.Y).ToList()
            Dim plot As RectangleF = chart.PlotArea
            Dim points As New List(Of PointF)
            For i As Integer = 0 To Math.Min(xs.Count, ys.Count) - 1
                Dim p As New PointF(CSng(plot.Left + xAxis.Scale.RulerRange.GetValueFactor(xs(i)) * plot.Width), CSng(plot.Bottom - yAxis.Scale.RulerRange.GetValueFactor(ys(i)) * plot.Height))
                If TypeOf Me Is NStepLineSeries AndAlso points.Count > 0 Then points.Add(New PointF(p.X, points(points.Count - 1).Y))
                points.Add(p)
            Next
            If points.Count < 2 Then Return
            Using pen As Pen = BorderStyle.CreatePen()
                g.DrawLines(pen, points.ToArray())
            End Using
        End Sub
    End Class

    <Serializable()> Public Class NLineSeries
        Inherits NSeries
    End Class

    <Serializable()> Public Class NStepLineSeries
        Inherits NSeries
    End Class

End Namespace
