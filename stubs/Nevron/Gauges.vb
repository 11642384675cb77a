' Stand-in for the chart library: the numeric display and the linear gauge. They hold what the
' forms set and draw the value, the gauge axis and its markers plainly.
Namespace Nevron.Chart

    Public Enum DisplayCellCountMode
        Fixed
    End Enum

    Public Enum DisplaySignMode
        Auto
        OnlyNegative
        NegativeOnly = OnlyNegative
    End Enum

    Public Enum DisplayStyle
        SevenSegment
        SevenSegmentNarrow
        Round
    End Enum

    Public Enum LinearGaugeOrientation
        Vertical
    End Enum

    Public Enum VertAlign
        Bottom
    End Enum

    Public Enum RulerOrientation
        Left
    End Enum

    ''' <summary>Shows its Value formatted by its ValueFormatter, in its lit colour.</summary>
    <Serializable()> Public Class NNumericDisplayPanel
        Inherits NContentPanel
        Public Property Value As Double
        Public Property ValueFormatter As NValueFormatter
        Public Property CellCountMode As DisplayCellCountMode
        Public Property CellCount As Integer
        Public Property AttachSignToNumber As Boolean
        Public Property SignMode As DisplaySignMode
        Public Property DisplayStyle As DisplayStyle
        Public Property CellSize As NSizeL
        Public Property SegmentWidth As NLength
        Public Property DecimalCellSize As NSizeL
        Public Property DecimalSegmentWidth As NLength
        Public Property LitFillStyle As New NColorFillStyle(Color.Lime)
        Public Property DimFillStyle As New NColorFillStyle(Color.DimGray)
        Public Property DecimalLitFillStyle As New NColorFillStyle(Color.Lime)
        Public Property DecimalDimFillStyle As New NColorFillStyle(Color.DimGray)
        Public Property PaintEffect As NGelEffectStyle

        ''' <summary>
        ''' Only Value, ValueFormatter, LitFillStyle and the background are used here. The text is
        ''' drawn right-aligned in a bold monospace font at 70% of the panel height. Nevron instead
        ''' draws lit and dim segment cells in the set DisplayStyle, cell sizes, segment widths and
        ''' sign mode.
        ''' </summary>
        Friend Overrides Sub Paint(ByVal g As Graphics, ByVal parent As RectangleF)
            Dim area As RectangleF = GetBounds(parent)
            FillBackground(g, area)
            Dim text As String = If(ValueFormatter Is Nothing, Value.ToString(), ValueFormatter.FormatValue(Value))
            Using font As New Font(FontFamily.GenericMonospace, Math.Max(1, area.Height * 0.7F), FontStyle.Bold, GraphicsUnit.Pixel), brush As New SolidBrush(LitFillStyle.Color), format As New StringFormat() With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                g.DrawString(text, font, brush, area, format)
            End Using
        End Sub
    End Class

    <Serializable()> Public Class NModelGaugeAxisAnchor
        Public ReadOnly Property Offset As NLength
        Public ReadOnly Property Alignment As VertAlign
        Public ReadOnly Property RulerOrientation As RulerOrientation
        Public ReadOnly Property BeginPercent As Single
        Public ReadOnly Property EndPercent As Single

        Public Sub New(ByVal offset As NLength, ByVal alignment As VertAlign, ByVal orientation As RulerOrientation, ByVal beginPercent As Single, ByVal endPercent As Single)
            Me.Offset = offset
            Me.Alignment = alignment
            RulerOrientation = orientation
            Me.BeginPercent = beginPercent
            Me.EndPercent = endPercent
        End Sub
    End Class

    ''' <summary>A gauge's scale over its Range, from BeginPercent to EndPercent of the gauge's
    ''' height, counted from the bottom.</summary>
    <Serializable()> Public Class NGaugeAxis
        Public Property Range As New NRange1DD(0, 100)
        Public Property Anchor As New NModelGaugeAxisAnchor(New NLength(0), VertAlign.Bottom, RulerOrientation.Left, 0, 100)
        Public Property ScaleConfigurator As New NLinearScaleConfigurator()

        Friend Function ValueToY(ByVal value As Double, ByVal area As RectangleF) As Single
            Dim percent As Double = Anchor.BeginPercent + Range.GetValueFactor(value) * (Anchor.EndPercent - Anchor.BeginPercent)
            Return CSng(area.Bottom - percent * area.Height / 100)
        End Function

        Friend Sub Paint(ByVal g As Graphics, ByVal area As RectangleF)
            Dim x As Single = area.Left + 2
            Using ruler As New Pen(ScaleConfigurator.RulerStyle.FillStyle.Color), tick As Pen = ScaleConfigurator.InnerMajorTickStyle.LineStyle.CreatePen()
                g.DrawLine(ruler, x, ValueToY(Range.Begin, area), x, ValueToY(Range.End, area))
                For Each t As Double In ScaleConfigurator.GetTicks(Range, ScaleConfigurator.MaxTickCount)
                    g.DrawLine(tick, x, ValueToY(t, area), x + ScaleConfigurator.InnerMajorTickStyle.Length.ToPixels(0), ValueToY(t, area))
                Next
            End Using
        End Sub
    End Class

    <Serializable()> Public Class NMarkerShape
        Public ReadOnly Property StrokeStyle As New NStrokeStyle()
        Public Property FillStyle As New NColorFillStyle(Color.Red)
    End Class

    ''' <summary>A triangle pointing at its Value on the gauge's first axis.</summary>
    <Serializable()> Public Class NMarkerValueIndicator
        Public Property Value As Double
        Public Property OffsetFromScale As NLength
        Public ReadOnly Property Shape As New NMarkerShape()

        ''' <summary>
        ''' OffsetFromScale and the shape's stroke are not read, so the marker is always a filled
        ''' 10-pixel triangle starting at area.Left + 4. Nevron places it at that offset from the
        ''' scale and outlines it.
        ''' </summary>
        Friend Sub Paint(ByVal g As Graphics, ByVal area As RectangleF, ByVal axis As NGaugeAxis)
            Dim x As Single = area.Left + 4, y As Single = axis.ValueToY(Value, area)
            Using brush As New SolidBrush(Shape.FillStyle.Color)
                g.FillPolygon(brush, {New PointF(x, y), New PointF(x + 10, y - 5), New PointF(x + 10, y + 5)})
            End Using
        End Sub
    End Class

    ''' <summary>A vertical gauge: its axes and the indicators on the first of them.</summary>
    <Serializable()> Public Class NLinearGaugePanel
        Inherits NContentPanel
        Public Property Orientation As LinearGaugeOrientation
        Public ReadOnly Property Axes As New List(Of NGaugeAxis) From {New NGaugeAxis()}
        Public ReadOnly Property Indicators As New List(Of NMarkerValueIndicator)

        ''' <summary>
        ''' Orientation is not read, so the gauge is always drawn vertically, unlike Nevron, which
        ''' lays it out by its orientation.
        ''' </summary>
        Friend Overrides Sub Paint(ByVal g As Graphics, ByVal parent As RectangleF)
            Dim area As RectangleF = GetBounds(parent)
            FillBackground(g, area)
            For Each axis As NGaugeAxis In Axes
                axis.Paint(g, area)
            Next
            If Axes.Count = 0 Then Return
            For Each indicator As NMarkerValueIndicator In Indicators
                indicator.Paint(g, area, Axes(0))
            Next
        End Sub
    End Class

End Namespace
