' Stand-in for the chart library: licence, lengths, styles, panels and guidelines. It holds what the
' forms set and draws it plainly.

Namespace Nevron

    ''' <summary>A licence holds its key; nothing checks the key.</summary>
    <Serializable()> Public Class NLicense
        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub

        Public ReadOnly Property Key As String
    End Class

    ''' <summary>Keeps the licence it is given until LockLicense is set; it accepts no key.</summary>
    Public Class NLicenseManager
        Public Shared ReadOnly Property Instance As New NLicenseManager()
        Private m_License As NLicense

        Public Property LockLicense As Boolean

        Public ReadOnly Property License As NLicense
            Get
                Return m_License
            End Get
        End Property

        Public Sub SetLicense(ByVal license As NLicense)
            If Not LockLicense Then m_License = license
        End Sub
    End Class

End Namespace

Namespace Nevron.GraphicsCore

    Public Enum NRelativeUnit
        ParentPercentage
    End Enum

    Public Enum NGraphicsUnit
        Point
        Pixel
    End Enum

    ''' <summary>A length in points (the default), pixels or percent of the parent.</summary>
    <Serializable()> Public Structure NLength
        Public ReadOnly Value As Single
        Private ReadOnly m_Relative As Boolean
        Private ReadOnly m_Unit As NGraphicsUnit

        Public Sub New(ByVal value As Single)
            Me.New(value, NGraphicsUnit.Point)
        End Sub

        Public Sub New(ByVal value As Single, ByVal unit As NGraphicsUnit)
            Me.Value = value
            m_Unit = unit
        End Sub

        Public Sub New(ByVal value As Single, ByVal unit As NRelativeUnit)
            Me.Value = value
            m_Relative = True
        End Sub

        Public Function ToPixels(ByVal parent As Single) As Single
            If m_Relative Then Return parent * Value / 100
            If m_Unit = NGraphicsUnit.Point Then Return Value * 96 / 72
            Return Value
        End Function
    End Structure

    <Serializable()> Public Structure NPointL
        Public ReadOnly X As NLength
        Public ReadOnly Y As NLength

        Public Sub New(ByVal x As NLength, ByVal y As NLength)
            Me.X = x
            Me.Y = y
        End Sub

        Public Sub New(ByVal x As Single, ByVal y As Single)
            Me.New(New NLength(x), New NLength(y))
        End Sub
    End Structure

    <Serializable()> Public Structure NSizeL
        Public ReadOnly Width As NLength
        Public ReadOnly Height As NLength

        Public Sub New(ByVal width As NLength, ByVal height As NLength)
            Me.Width = width
            Me.Height = height
        End Sub

        Public Sub New(ByVal width As Single, ByVal height As Single)
            Me.New(New NLength(width), New NLength(height))
        End Sub
    End Structure

    <Serializable()> Public Structure NMarginsL
        Public ReadOnly Left, Top, Right, Bottom As NLength

        Public Sub New(ByVal left As Single, ByVal top As Single, ByVal right As Single, ByVal bottom As Single)
            Me.Left = New NLength(left)
            Me.Top = New NLength(top)
            Me.Right = New NLength(right)
            Me.Bottom = New NLength(bottom)
        End Sub

        Friend Function Apply(ByVal area As RectangleF) As RectangleF
            Dim l As Single = Left.ToPixels(area.Width), t As Single = Top.ToPixels(area.Height)
            Return New RectangleF(area.Left + l, area.Top + t, Math.Max(0, area.Width - l - Right.ToPixels(area.Width)), Math.Max(0, area.Height - t - Bottom.ToPixels(area.Height)))
        End Function
    End Structure

    ''' <summary>A range of values from Begin to End.</summary>
    <Serializable()> Public Structure NRange1DD
        Public ReadOnly Begin As Double
        Public ReadOnly [End] As Double

        Public Sub New(ByVal begin As Double, ByVal [end] As Double)
            Me.Begin = begin
            Me.End = [end]
        End Sub

        ''' <summary>Where value lies in the range: 0 at Begin, 1 at End.</summary>
        Public Function GetValueFactor(ByVal value As Double) As Double
            Return (value - Begin) / (Me.End - Begin)
        End Function
    End Structure

    <Serializable()> Public Class NColorFillStyle
        Public Property Color As Color

        Public Sub New(ByVal color As Color)
            Me.Color = color
        End Sub

        Public Sub SetTransparencyPercent(ByVal percent As Single)
            Color = Color.FromArgb(CInt(255 * (100 - percent) / 100), Color)
        End Sub
    End Class

    <Serializable()> Public Class NStrokeStyle
        Public Property Color As Color = Color.Black
        Public Property Width As New NLength(1, NGraphicsUnit.Pixel)

        Friend Function CreatePen() As Pen
            Return New Pen(Color, Math.Max(1, Width.ToPixels(0)))
        End Function
    End Class

    <Serializable()> Public Class NFrameStyle
        Public Property Visible As Boolean = True
    End Class

    <Serializable()> Public Class NBackgroundStyle
        Public Property FillStyle As New NColorFillStyle(Color.White)
        Public Property FrameStyle As New NFrameStyle()
    End Class

    <Serializable()> Public Class NFontStyle
        Public ReadOnly Property Name As String
        Public ReadOnly Property EmSize As Single
        Public ReadOnly Property Style As FontStyle

        Public Sub New(ByVal name As String, ByVal emSize As Single, ByVal style As FontStyle)
            Me.Name = name
            Me.EmSize = emSize
            Me.Style = style
        End Sub

        Friend Function CreateFont() As Font
            Return New Font(Name, EmSize, Style)
        End Function
    End Class

    <Serializable()> Public Class NTextStyle
        Public Property FillStyle As New NColorFillStyle(Color.Black)
        Public Property FontStyle As New NFontStyle("Arial", 9, Drawing.FontStyle.Regular)

        Friend Sub Draw(ByVal g As Graphics, ByVal text As String, ByVal x As Single, ByVal y As Single)
            Using font As Font = FontStyle.CreateFont(), brush As New SolidBrush(FillStyle.Color)
                g.DrawString(text, font, brush, x, y)
            End Using
        End Sub

        Friend Function Measure(ByVal g As Graphics, ByVal text As String) As SizeF
            Using font As Font = FontStyle.CreateFont()
                Return g.MeasureString(text, font)
            End Using
        End Function
    End Class

    ''' <summary>Kept as set; the stand-in draws no effects.</summary>
    <Serializable()> Public Class NGelEffectStyle
    End Class

End Namespace

Namespace Nevron.Dom

    Public Enum PanelSide
        Left
    End Enum

    ''' <summary>A panel of the chart control, drawn over its Location and Size, or over the whole
    ''' control when docked Fill or given no size.</summary>
    <Serializable()> Public MustInherit Class NContentPanel
        Public Property Visible As Boolean = True
        Public Property Location As NPointL
        Public Property Size As NSizeL
        Public Property Dock As DockStyle
        Public Property Padding As NMarginsL
        Public Property BackgroundFillStyle As NColorFillStyle

        Friend Function GetBounds(ByVal parent As RectangleF) As RectangleF
            Dim area As RectangleF = parent
            If Dock <> DockStyle.Fill AndAlso Size.Width.Value > 0 Then
                area = New RectangleF(parent.Left + Location.X.ToPixels(parent.Width), parent.Top + Location.Y.ToPixels(parent.Height), Size.Width.ToPixels(parent.Width), Size.Height.ToPixels(parent.Height))
            End If
            Return Padding.Apply(area)
        End Function

        Friend Sub FillBackground(ByVal g As Graphics, ByVal area As RectangleF)
            If BackgroundFillStyle Is Nothing Then Return
            Using brush As New SolidBrush(BackgroundFillStyle.Color)
                g.FillRectangle(brush, area)
            End Using
        End Sub

        Friend MustOverride Sub Paint(ByVal g As Graphics, ByVal parent As RectangleF)
    End Class

    ''' <summary>Lines up one side of the plot areas of its target charts.</summary>
    <Serializable()> Public Class NSideGuideline
        Public ReadOnly Property Side As PanelSide
        Public ReadOnly Property Targets As New List(Of NContentPanel)

        Public Sub New(ByVal side As PanelSide)
            Me.Side = side
        End Sub

        Friend Sub Apply()
            Dim charts As New List(Of Nevron.Chart.NChart)(Targets.OfType(Of Nevron.Chart.NChart)())
            If charts.Count = 0 Then Return
            ' Side is not read here: every chart among the targets gets its plot area's left edge
            ' moved to the largest left edge of them all, and other panels are skipped, whereas
            ' Nevron aligns whichever side the guideline was built for.
            Dim left As Single = charts.Max(Function(c) c.PlotArea.Left)
            For Each chart As Nevron.Chart.NChart In charts
                chart.PlotArea = RectangleF.FromLTRB(left, chart.PlotArea.Top, chart.PlotArea.Right, chart.PlotArea.Bottom)
            Next
        End Sub
    End Class

    <Serializable()> Public Class NRootPanel
        Public ReadOnly Property Guidelines As New List(Of NSideGuideline)
    End Class

    <Serializable()> Public MustInherit Class NValueFormatter
        Public MustOverride Function FormatValue(ByVal value As Object) As String
    End Class

    <Serializable()> Public Class NNumericValueFormatter
        Inherits NValueFormatter
        Public ReadOnly Property FormatString As String

        Public Sub New(ByVal format As String)
            FormatString = format
        End Sub

        Public Overrides Function FormatValue(ByVal value As Object) As String
            Return CDbl(value).ToString(FormatString)
        End Function
    End Class

    <Serializable()> Public Class NDateTimeValueFormatter
        Inherits NValueFormatter
        Public ReadOnly Property FormatString As String

        Public Sub New(ByVal format As String)
            FormatString = format
        End Sub

        ''' <summary>Dates are formatted as they are; numbers are read as OLE automation dates.</summary>
        Public Overrides Function FormatValue(ByVal value As Object) As String
            Dim d As Date = If(TypeOf value Is Date, CDate(value), Date.FromOADate(CDbl(value)))
            Return d.ToString(FormatString)
        End Function
    End Class

End Namespace

Namespace Nevron.Serialization

    Public Enum PersistencyFormat
        Binary
    End Enum

End Namespace

Namespace Nevron.UI.WinForm.Controls

    Public Class NUIPanel
        Inherits Panel
    End Class

End Namespace
