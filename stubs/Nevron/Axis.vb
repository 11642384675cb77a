' Stand-in for the chart library: axes, their scales, paging views and scroll bars. It holds what
' the forms set, keeps each axis's ruler range and draws the axis plainly.
Namespace Nevron.Chart

    Public Enum AxisDockZone
        FrontLeft
        FrontBottom
    End Enum

    Public Enum MajorTickMode
        AutoMinDistance
        AutoMaxCount
    End Enum

    ''' <summary>A unit's value is its length in seconds.</summary>
    Public Enum NDateTimeUnit
        Second = 1
    End Enum

    <Serializable()> Public Structure NDateTimeSpan
        Public ReadOnly Count As Long
        Public ReadOnly Unit As NDateTimeUnit

        Public Sub New(ByVal count As Long, ByVal unit As NDateTimeUnit)
            Me.Count = count
            Me.Unit = unit
        End Sub
    End Structure

    ''' <summary>One axis of a chart. It shows its paging view's window where one is enabled, else
    ''' the window of an enabled master that holds it among its Slaves, else its View's range, else
    ''' the range of its data.</summary>
    <Serializable()> Public Class NAxis
        Private ReadOnly m_Chart As NChart
        Private m_PagingView As NAxisPagingView
        Friend Track, Thumb As RectangleF

        Public ReadOnly Property AxisId As Integer
        Public ReadOnly Property AxisOrientation As AxisOrientation
        Public Property Visible As Boolean
        Public Property ScaleConfigurator As NScaleConfigurator = New NLinearScaleConfigurator()
        Public Property Anchor As NDockAxisAnchor
        Public Property View As NRangeAxisView
        Public ReadOnly Property ScrollBar As New NAxisScrollBar()
        Public ReadOnly Property Scale As New NAxisScale()
        Public ReadOnly Property Slaves As New List(Of NAxis)

        Friend Sub New(ByVal chart As NChart, ByVal id As StandardAxis)
            m_Chart = chart
            AxisId = id
            AxisOrientation = If(id = StandardAxis.PrimaryX, AxisOrientation.X, If(id = StandardAxis.Depth, AxisOrientation.Depth, AxisOrientation.Y))
            Visible = id <> StandardAxis.SecondaryY
            Anchor = New NDockAxisAnchor(If(id = StandardAxis.PrimaryX, AxisDockZone.FrontBottom, AxisDockZone.FrontLeft))
            PagingView = New NNumericAxisPagingView()
        End Sub

        Public Property PagingView As NAxisPagingView
            Get
                Return m_PagingView
            End Get
            Set(ByVal value As NAxisPagingView)
                m_PagingView = value
                value.Axis = Me
                Update()
            End Set
        End Property

        ''' <summary>The View's range where one is set, else the range of the data and the page.</summary>
        Public ReadOnly Property ViewRange As NRange1DD
            Get
                If View IsNot Nothing Then Return View.Range
                Dim values As New List(Of Double)
                For Each s As NSeries In m_Chart.Series
                    If s.DisplaysOn(AxisId) Then values.AddRange(s.AxisValues(AxisOrientation))
                Next
                If PagingView.Enabled Then values.AddRange({PagingView.Window.Begin, PagingView.Window.End})
                If values.Count = 0 Then Return New NRange1DD(0, 1)
                Dim min As Double = values.Min(), max As Double = values.Max()
                If min = max Then Return New NRange1DD(min - 1, max + 1)
                Return New NRange1DD(min, max)
            End Get
        End Property

        Friend Sub Update()
            Scale.SetRulerRange(ComputeRulerRange())
            If Not PagingView.Enabled Then Return
            For Each slave As NAxis In Slaves
                If Not slave.PagingView.Enabled Then slave.Update()
            Next
        End Sub

        Private Function ComputeRulerRange() As NRange1DD
            If PagingView.Enabled Then Return PagingView.Window
            If m_Chart.Document IsNot Nothing Then
                For Each master As NAxis In m_Chart.Document.Charts.SelectMany(Function(c) c.Axes)
                    If master.PagingView.Enabled AndAlso master.Slaves.Contains(Me) Then Return master.PagingView.Window
                Next
            End If
            Return ViewRange
        End Function

        ''' <summary>A band of the given thickness at pos outside the plot, from factor f1 to f2 of
        ''' the axis.</summary>
        Private Function Place(ByVal plot As RectangleF, ByVal pos As Single, ByVal thickness As Single, ByVal f1 As Double, ByVal f2 As Double) As RectangleF
            If AxisOrientation = AxisOrientation.X Then Return New RectangleF(CSng(plot.Left + f1 * plot.Width), plot.Bottom + pos, CSng((f2 - f1) * plot.Width), thickness)
            Return New RectangleF(plot.Left - pos - thickness, CSng(plot.Bottom - f2 * plot.Height), thickness, CSng((f2 - f1) * plot.Height))
        End Function

        ''' <summary>Draws, from offset outwards, the scroll bar, the ruler, the ticks and the labels;
        ''' returns the room they take. With draw off, it only measures.</summary>
        Friend Function Paint(ByVal g As Graphics, ByVal plot As RectangleF, ByVal offset As Single, ByVal draw As Boolean) As Single
            Dim cfg As NScaleConfigurator = ScaleConfigurator
            Dim horizontal As Boolean = AxisOrientation = AxisOrientation.X
            Dim pos As Single = offset + Anchor.BeforeSpace.ToPixels(0)
            Thumb = RectangleF.Empty
            If ScrollBar.Visible AndAlso PagingView.Enabled Then
                Dim height As Single = ScrollBar.ScrollBarHeight.ToPixels(0)
                If draw Then
                    Dim view As NRange1DD = ViewRange
                    Track = Place(plot, pos, height, 0, 1)
                    Thumb = Place(plot, pos, height, view.GetValueFactor(PagingView.Window.Begin), view.GetValueFactor(PagingView.Window.End))
                    g.FillRectangle(Brushes.DimGray, Track)
                    g.FillRectangle(Brushes.Silver, Thumb)
                End If
                pos += height
            End If
            If draw Then
                Dim ruler As RectangleF = Place(plot, pos, 2, 0, 1)
                Using brush As New SolidBrush(cfg.RulerStyle.FillStyle.Color), pen As Pen = cfg.RulerStyle.BorderStyle.CreatePen()
                    g.FillRectangle(brush, ruler)
                    g.DrawRectangle(pen, ruler.X, ruler.Y, ruler.Width, ruler.Height)
                End Using
            End If
            pos += 2
            Dim range As NRange1DD = Scale.RulerRange
            Dim length As Single = If(horizontal, plot.Width, plot.Height)
            Dim ticks As List(Of Double) = cfg.GetTicks(range, If(cfg.MajorTickMode = MajorTickMode.AutoMaxCount, cfg.MaxTickCount, CInt(length / 60)))
            Dim tickLength As Single = cfg.OuterMajorTickStyle.Length.ToPixels(0)
            If draw Then
                Using major As Pen = cfg.OuterMajorTickStyle.LineStyle.CreatePen(), minor As Pen = cfg.OuterMinorTickStyle.LineStyle.CreatePen()
                    For i As Integer = 0 To ticks.Count - 1
                        Dim f As Double = range.GetValueFactor(ticks(i))
                        Dim tick As RectangleF = Place(plot, pos, tickLength, f, f)
                        g.DrawLine(major, tick.Left, tick.Top, tick.Right, tick.Bottom)
                        If i = ticks.Count - 1 Then Continue For
                        For k As Integer = 1 To cfg.MinorTickCount
                            f = range.GetValueFactor(ticks(i) + k * (ticks(i + 1) - ticks(i)) / (cfg.MinorTickCount + 1))
                            tick = Place(plot, pos, tickLength / 2, f, f)
                            g.DrawLine(minor, tick.Left, tick.Top, tick.Right, tick.Bottom)
                        Next
                    Next
                End Using
            End If
            pos += tickLength + 2
            Dim extent As Single = 0
            If cfg.AutoLabels Then
                For Each t As Double In ticks
                    Dim text As String = cfg.FormatLabel(t)
                    Dim size As SizeF = cfg.LabelStyle.TextStyle.Measure(g, text)
                    extent = Math.Max(extent, If(horizontal, size.Height, size.Width))
                    If Not draw Then Continue For
                    Dim at As PointF = Place(plot, pos, 0, range.GetValueFactor(t), range.GetValueFactor(t)).Location
                    If horizontal Then
                        cfg.LabelStyle.TextStyle.Draw(g, text, at.X - size.Width / 2, at.Y)
                    Else
                        cfg.LabelStyle.TextStyle.Draw(g, text, at.X - size.Width, at.Y - size.Height / 2)
                    End If
                Next
            End If
            Return pos + extent - offset
        End Function
    End Class

    ''' <summary>Keeps the range an axis shows now and tells when it changes.</summary>
    <Serializable()> Public Class NAxisScale
        Private m_RulerRange As NRange1DD

        <NonSerialized()> Public Event RulerRangeChanged As EventHandler

        Public ReadOnly Property RulerRange As NRange1DD
            Get
                Return m_RulerRange
            End Get
        End Property

        Friend Sub SetRulerRange(ByVal range As NRange1DD)
            If range.Equals(m_RulerRange) Then Return
            m_RulerRange = range
            RaiseEvent RulerRangeChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    <Serializable()> Public Class NDockAxisAnchor
        Public ReadOnly Property Zone As AxisDockZone
        Public Property BeforeSpace As NLength

        Public Sub New(ByVal zone As AxisDockZone)
            Me.Zone = zone
        End Sub
    End Class

    <Serializable()> Public Class NRangeAxisView
        Public ReadOnly Property Range As NRange1DD

        Public Sub New(ByVal range As NRange1DD)
            Me.Range = range
        End Sub
    End Class

    <Serializable()> Public Class NScrollBarButton
        Public Property Visible As Boolean = True
    End Class

    <Serializable()> Public Class NAxisScrollBar
        Public Property Visible As Boolean
        Public Property ScrollBarHeight As New NLength(12, NGraphicsUnit.Pixel)
        ''' <summary>
        ''' Kept but never drawn or handled in this stub, which draws only a track and a thumb. The
        ''' library's axis scroll bar shows a reset button that ends paging.
        ''' </summary>
        Public ReadOnly Property ResetButton As New NScrollBarButton()
    End Class

    ''' <summary>The window of an axis: a page that can be scrolled and zoomed within its view.</summary>
    <Serializable()> Public MustInherit Class NAxisPagingView
        Public Property Enabled As Boolean
        Friend Window As NRange1DD
        Friend Axis As NAxis

        ''' <summary>Makes range the window, widened to at least minWidth.</summary>
        Public Sub ZoomIn(ByVal range As NRange1DD, ByVal minWidth As Double)
            Dim grow As Double = Math.Max(0, minWidth - (range.End - range.Begin)) / 2
            Window = New NRange1DD(range.Begin - grow, range.End + grow)
            Enabled = True
            If Axis IsNot Nothing Then Axis.Update()
        End Sub
    End Class

    <Serializable()> Public Class NNumericAxisPagingView
        Inherits NAxisPagingView

        Public Sub New()
        End Sub

        Public Sub New(ByVal range As NRange1DD)
            Window = range
        End Sub
    End Class

    ''' <summary>A window from start for the span; dates are OLE automation dates on the axis.</summary>
    <Serializable()> Public Class NDateTimeAxisPagingView
        Inherits NAxisPagingView

        Public Sub New(ByVal start As Date, ByVal span As NDateTimeSpan)
            Window = New NRange1DD(start.ToOADate(), start.AddSeconds(span.Count * span.Unit).ToOADate())
        End Sub
    End Class

    <Serializable()> Public Class NTickStyle
        Public ReadOnly Property LineStyle As New NStrokeStyle()
        Public Property Length As NLength

        Friend Sub New(ByVal length As Single)
            Me.Length = New NLength(length)
        End Sub
    End Class

    <Serializable()> Public Class NRulerStyle
        Public Property FillStyle As New NColorFillStyle(Color.Black)
        Public ReadOnly Property BorderStyle As New NStrokeStyle()
    End Class

    <Serializable()> Public Class NAxisLabelStyle
        Public ReadOnly Property TextStyle As New NTextStyle()
    End Class

    ''' <summary>Kept as set: the labels come from LabelValueFormatter.</summary>
    <Serializable()> Public Class NDateTimeUnitFormatterPairCollection
    End Class

    ''' <summary>Places the ticks of an axis and formats their labels.</summary>
    <Serializable()> Public MustInherit Class NScaleConfigurator
        Public Property AutoLabels As Boolean = True
        Public Property MajorTickMode As MajorTickMode
        Public Property MaxTickCount As Integer = 10
        Public Property MinorTickCount As Integer
        ''' <summary>
        ''' Only stored in this stub, where the ruler ends exactly at the view or data range. In the
        ''' library, these flags round the axis minimum and maximum outward to the nearest major
        ''' tick.
        ''' </summary>
        Public Property RoundToTickMin As Boolean = True
        Public Property RoundToTickMax As Boolean = True
        Public Property LabelValueFormatter As NValueFormatter
        Public ReadOnly Property OuterMajorTickStyle As New NTickStyle(5)
        ''' <summary>
        ''' The inner tick styles are kept but never drawn in this stub, which draws only the outer
        ''' major and minor ticks. The library also draws inner ticks on the plot side of the ruler.
        ''' </summary>
        Public ReadOnly Property InnerMajorTickStyle As New NTickStyle(5)
        Public ReadOnly Property OuterMinorTickStyle As New NTickStyle(3)
        Public ReadOnly Property InnerMinorTickStyle As New NTickStyle(3)
        Public ReadOnly Property RulerStyle As New NRulerStyle()
        Public ReadOnly Property LabelStyle As New NAxisLabelStyle()

        ''' <summary>The distance between ticks for at most count ticks over span.</summary>
        Protected MustOverride Function TickStep(ByVal span As Double, ByVal count As Integer) As Double

        Friend Function GetTicks(ByVal range As NRange1DD, ByVal count As Integer) As List(Of Double)
            Dim size As Double = TickStep(range.End - range.Begin, Math.Max(1, count))
            Dim ticks As New List(Of Double)
            For k As Long = CLng(Math.Ceiling(range.Begin / size)) To CLng(Math.Floor(range.End / size))
                ticks.Add(k * size)
            Next
            Return ticks
        End Function

        Friend Function FormatLabel(ByVal value As Double) As String
            If LabelValueFormatter IsNot Nothing Then Return LabelValueFormatter.FormatValue(value)
            Return Math.Round(value, 10).ToString()
        End Function
    End Class

    <Serializable()> Public Class NLinearScaleConfigurator
        Inherits NScaleConfigurator

        ''' <summary>1, 2 or 5 times a power of ten.</summary>
        Protected Overrides Function TickStep(ByVal span As Double, ByVal count As Integer) As Double
            Dim raw As Double = span / count
            Dim magnitude As Double = 10 ^ Math.Floor(Math.Log10(raw))
            For Each m As Double In {1, 2, 5}
                If m * magnitude >= raw Then Return m * magnitude
            Next
            Return 10 * magnitude
        End Function
    End Class

    <Serializable()> Public Class NDateTimeScaleConfigurator
        Inherits NScaleConfigurator
        Private Shared ReadOnly Seconds As Double() = {1, 2, 5, 10, 15, 30, 60, 120, 300, 600, 900, 1800, 3600, 7200, 21600, 43200, 86400}
        Public Property DateTimeUnitFormatterPairs As New NDateTimeUnitFormatterPairCollection()

        ''' <summary>A step of whole clock seconds, minutes, hours or days.</summary>
        Protected Overrides Function TickStep(ByVal span As Double, ByVal count As Integer) As Double
            Dim raw As Double = span * 86400 / count
            For Each s As Double In Seconds
                If s >= raw Then Return s / 86400
            Next
            Return Math.Ceiling(raw / 86400)
        End Function
    End Class

End Namespace
