' Stand-in for the chart library: the chart document, charts, walls, legends and labels. It holds
' what the forms set and draws it plainly: no 3D, no effects, no themes.
Imports System.Collections.ObjectModel

Namespace Nevron.Chart

    Public Enum StandardAxis
        PrimaryY
        PrimaryX
        SecondaryY
        Depth
    End Enum

    Public Enum AxisOrientation
        X
        Y
        Depth
    End Enum

    Public Enum PredefinedProjection
        Normal
        Orthogonal
    End Enum

    Public Enum BoundsMode
        Stretch
    End Enum

    Public Enum ChartWallType
        Back
        Floor
        Left
    End Enum

    Public Enum PredefinedLegendStyle
        Glossy
        Left
        Bottom
    End Enum

    ''' <summary>What a chart control shows: its charts, panels, legends, labels and background.
    ''' The serializer saves and loads it whole.</summary>
    <Serializable()> Public Class NChartDocument
        Public ReadOnly Property Charts As NChartCollection
        Public ReadOnly Property Legends As New List(Of NLegend)
        Public ReadOnly Property Labels As New NLabelCollection()
        Public ReadOnly Property Panels As New List(Of NContentPanel)
        Public ReadOnly Property BackgroundStyle As New NBackgroundStyle()
        Public ReadOnly Property RootPanel As New NRootPanel()

        Public Sub New()
            Charts = New NChartCollection(Me)
            Charts.Add(New NCartesianChart())
            Legends.Add(New NLegend(Me))
        End Sub

        ''' <summary>Brings the ruler range of every axis up to date.</summary>
        Public Sub Calculate()
            For Each chart As NChart In Charts
                For Each axis As NAxis In chart.Axes
                    axis.Update()
                Next
            Next
        End Sub

        Friend Sub Render(ByVal g As Graphics, ByVal area As RectangleF)
            Calculate()
            Using brush As New SolidBrush(BackgroundStyle.FillStyle.Color)
                g.FillRectangle(brush, area)
            End Using
            If BackgroundStyle.FrameStyle.Visible Then g.DrawRectangle(Pens.Gray, area.X, area.Y, area.Width - 1, area.Height - 1)
            For Each chart As NChart In Charts
                chart.Layout(g, area)
            Next
            For Each guideline As NSideGuideline In RootPanel.Guidelines
                guideline.Apply()
            Next
            For Each panel As NContentPanel In Charts.Cast(Of NContentPanel)().Concat(Panels).Concat(Legends).Concat(Labels)
                If panel.Visible Then panel.Paint(g, area)
            Next
        End Sub
    End Class

    <Serializable()> Public Class NChartCollection
        Inherits Collection(Of NChart)
        Private ReadOnly m_Document As NChartDocument

        Friend Sub New(ByVal document As NChartDocument)
            m_Document = document
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As NChart)
            item.Document = m_Document
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    <Serializable()> Public Class NProjection
        ''' <summary>
        ''' Only recorded in this stub, which always draws the chart flat. In the library, a
        ''' predefined projection sets the chart's view, including 3D views.
        ''' </summary>
        Public Property Predefined As PredefinedProjection

        Public Sub SetPredefinedProjection(ByVal projection As PredefinedProjection)
            Predefined = projection
        End Sub
    End Class

    <Serializable()> Public Class NChartWall
        Public Property FillStyle As NColorFillStyle
        Public Property BorderStyle As New NStrokeStyle()
        ''' <summary>
        ''' Never read here. The stub draws only the back wall, as a fill and a border around the
        ''' plot area. In the library, the width gives a wall its thickness in 3D.
        ''' </summary>
        Public Property Width As Single = 1
    End Class

    ''' <summary>A chart with its axes, walls and series, placed in percent of the control.</summary>
    <Serializable()> Public MustInherit Class NChart
        Inherits NContentPanel
        Public ReadOnly Property Projection As New NProjection()
        Public Property BoundsMode As BoundsMode
        Public ReadOnly Property Series As New NSeriesCollection()
        Public ReadOnly Property Axes As New List(Of NAxis)
        Private ReadOnly m_Walls As NChartWall() = {New NChartWall(), New NChartWall(), New NChartWall()}
        Friend Document As NChartDocument
        Friend PlotArea As RectangleF

        Protected Sub New()
            For Each id As StandardAxis In [Enum].GetValues(GetType(StandardAxis))
                Axes.Add(New NAxis(Me, id))
            Next
        End Sub

        Public Function Axis(ByVal id As StandardAxis) As NAxis
            Return Axes(id)
        End Function

        Public Function Wall(ByVal type As ChartWallType) As NChartWall
            Return m_Walls(type)
        End Function

        ''' <summary>The plot area is what the bounds leave once the docked axes have their room.</summary>
        Friend Sub Layout(ByVal g As Graphics, ByVal parent As RectangleF)
            Dim area As RectangleF = GetBounds(parent)
            Dim room As Single() = PaintAxes(g, area, False)
            PlotArea = RectangleF.FromLTRB(area.Left + room(AxisDockZone.FrontLeft), area.Top + 8, area.Right - 8, area.Bottom - room(AxisDockZone.FrontBottom))
        End Sub

        Friend Overrides Sub Paint(ByVal g As Graphics, ByVal parent As RectangleF)
            FillBackground(g, GetBounds(parent))
            Dim back As NChartWall = Wall(ChartWallType.Back)
            If back.FillStyle IsNot Nothing Then
                Using brush As New SolidBrush(back.FillStyle.Color)
                    g.FillRectangle(brush, PlotArea)
                End Using
            End If
            Using pen As Pen = back.BorderStyle.CreatePen()
                g.DrawRectangle(pen, PlotArea.X, PlotArea.Y, PlotArea.Width, PlotArea.Height)
            End Using
            PaintAxes(g, PlotArea, True)
            Dim state As Drawing2D.GraphicsState = g.Save()
            g.SetClip(PlotArea)
            For Each s As NSeries In Series
                s.Paint(g, Me)
            Next
            g.Restore(state)
        End Sub

        ''' <summary>Axes docked in one zone stand side by side; returns the room each zone takes.</summary>
        Private Function PaintAxes(ByVal g As Graphics, ByVal plot As RectangleF, ByVal draw As Boolean) As Single()
            Dim room(1) As Single
            For Each a As NAxis In Axes
                If a.Visible Then room(a.Anchor.Zone) += a.Paint(g, plot, room(a.Anchor.Zone), draw)
            Next
            Return room
        End Function
    End Class

    <Serializable()> Public Class NCartesianChart
        Inherits NChart
    End Class

    ''' <summary>Lists the names of the series of every chart, but those whose legend mode is None.</summary>
    <Serializable()> Public Class NLegend
        Inherits NContentPanel
        Private ReadOnly m_Document As NChartDocument
        Public Property Style As PredefinedLegendStyle

        Friend Sub New(ByVal document As NChartDocument)
            m_Document = document
        End Sub

        Public Sub SetPredefinedLegendStyle(ByVal style As PredefinedLegendStyle)
            Me.Style = style
        End Sub

        Friend Overrides Sub Paint(ByVal g As Graphics, ByVal parent As RectangleF)
            ' This stub makes one entry for each series whose mode is not None. In the library,
            ' the legend mode decides what a series adds, such as one entry for each data point.
            Dim entries As List(Of NSeries) = m_Document.Charts.SelectMany(Function(c) c.Series).Where(Function(s) s.Legend.Mode <> SeriesLegendMode.None).ToList()
            If entries.Count = 0 Then Return
            Dim text As New NTextStyle()
            Dim width As Single = entries.Max(Function(s) text.Measure(g, s.Name).Width) + 28, height As Single = entries.Count * 18 + 6
            Dim box As New RectangleF(parent.Right - width - 4, parent.Top + 4, width, height)
            If Style = PredefinedLegendStyle.Left Then box.X = parent.Left + 4
            If Style = PredefinedLegendStyle.Bottom Then box.Location = New PointF(parent.Left + (parent.Width - width) / 2, parent.Bottom - height - 4)
            g.FillRectangle(Brushes.White, box)
            g.DrawRectangle(Pens.Gray, box.X, box.Y, box.Width, box.Height)
            For i As Integer = 0 To entries.Count - 1
                Using brush As New SolidBrush(entries(i).BorderStyle.Color)
                    g.FillRectangle(brush, box.X + 6, box.Y + 8 + i * 18, 14, 6)
                End Using
                text.Draw(g, entries(i).Name, box.X + 24, box.Y + 4 + i * 18)
            Next
        End Sub
    End Class

    ''' <summary>A text drawn at its Location, aligned there by its ContentAlignment.</summary>
    <Serializable()> Public Class NLabel
        Inherits NContentPanel
        Public Property Text As String
        Public Property TextStyle As New NTextStyle()
        Public Property ContentAlignment As ContentAlignment

        Friend Overrides Sub Paint(ByVal g As Graphics, ByVal parent As RectangleF)
            Dim size As SizeF = TextStyle.Measure(g, Text)
            Dim x As Single = parent.Left + Location.X.ToPixels(parent.Width), y As Single = parent.Top + Location.Y.ToPixels(parent.Height)
            Dim alignment As String = ContentAlignment.ToString()
            If alignment.EndsWith("Center") Then x -= size.Width / 2
            If alignment.EndsWith("Left") Then x -= size.Width
            If alignment.StartsWith("Middle") Then y -= size.Height / 2
            If alignment.StartsWith("Top") Then y -= size.Height
            TextStyle.Draw(g, Text, x, y)
        End Sub
    End Class

    <Serializable()> Public Class NLabelCollection
        Inherits List(Of NLabel)

        Public Function AddHeader(ByVal text As String) As NLabel
            Dim header As New NLabel() With {.Text = text, .ContentAlignment = ContentAlignment.BottomCenter, .Location = New NPointL(New NLength(50, NRelativeUnit.ParentPercentage), New NLength(2, NRelativeUnit.ParentPercentage))}
            Add(header)
            Return header
        End Function
    End Class

End Namespace
