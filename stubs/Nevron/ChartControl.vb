' Stand-in for the chart library: the Windows Forms chart control, its scroll tool, serializer and
' print manager. It draws its document plainly on each Refresh.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Nevron.Serialization

Namespace Nevron.Chart.WinForm

    ''' <summary>The designer's saved state; the forms build their charts in code.</summary>
    <Serializable()> Public Class NState
    End Class

    Public Class NChartControl
        Inherits Control
        Private m_Document As New NChartDocument()

        ''' <summary>
        ''' Only stored in this stub, which redraws when Windows Forms paints it. In the library,
        ''' AutoRefresh makes the control redraw itself whenever its content changes.
        ''' </summary>
        Public Property AutoRefresh As Boolean
        Public Property InputKeys As Keys()
        Public Property State As NState
        Public ReadOnly Property Controller As New NController()
        Public ReadOnly Property Serializer As NSerializer
        Public ReadOnly Property PrintManager As NPrintManager

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            Serializer = New NSerializer(Me)
            PrintManager = New NPrintManager(Me)
        End Sub

        Public Property Document As NChartDocument
            Get
                Return m_Document
            End Get
            Friend Set(ByVal value As NChartDocument)
                m_Document = value
            End Set
        End Property

        Public ReadOnly Property Charts As NChartCollection
            Get
                Return m_Document.Charts
            End Get
        End Property

        Public ReadOnly Property Legends As List(Of NLegend)
            Get
                Return m_Document.Legends
            End Get
        End Property

        Public ReadOnly Property Labels As NLabelCollection
            Get
                Return m_Document.Labels
            End Get
        End Property

        Public ReadOnly Property Panels As List(Of NContentPanel)
            Get
                Return m_Document.Panels
            End Get
        End Property

        Public ReadOnly Property BackgroundStyle As NBackgroundStyle
            Get
                Return m_Document.BackgroundStyle
            End Get
        End Property

        ''' <summary>Removes the charts, panels and labels.</summary>
        Public Sub Clear()
            Charts.Clear()
            Panels.Clear()
            Labels.Clear()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            m_Document.Render(e.Graphics, ClientRectangle)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            For Each tool As NAxisScrollTool In Controller.Tools
                tool.MouseDown(Me, e)
            Next
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            For Each tool As NAxisScrollTool In Controller.Tools
                tool.MouseMove(Me, e)
            Next
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            For Each tool As NAxisScrollTool In Controller.Tools
                tool.MouseUp()
            Next
        End Sub
    End Class

    Public Class NController
        Public ReadOnly Property Tools As New List(Of NAxisScrollTool)
    End Class

    ''' <summary>Dragging the thumb of an axis scroll bar moves that axis's page within its view.</summary>
    Public Class NAxisScrollTool
        Private m_Axis As NAxis
        Private m_Start As Point
        Private m_Window As NRange1DD

        Friend Sub MouseDown(ByVal control As NChartControl, ByVal e As MouseEventArgs)
            m_Axis = control.Charts.SelectMany(Function(c) c.Axes).FirstOrDefault(Function(a) a.Visible AndAlso a.Thumb.Contains(e.Location))
            If m_Axis Is Nothing Then Return
            m_Start = e.Location
            m_Window = m_Axis.PagingView.Window
        End Sub

        Friend Sub MouseMove(ByVal control As NChartControl, ByVal e As MouseEventArgs)
            If m_Axis Is Nothing Then Return
            Dim view As NRange1DD = m_Axis.ViewRange
            Dim shift As Double = If(m_Axis.AxisOrientation = AxisOrientation.X, (e.X - m_Start.X) / m_Axis.Track.Width, (m_Start.Y - e.Y) / m_Axis.Track.Height)
            Dim width As Double = m_Window.End - m_Window.Begin
            Dim begin As Double = Math.Max(view.Begin, Math.Min(view.End - width, m_Window.Begin + shift * (view.End - view.Begin)))
            m_Axis.PagingView.ZoomIn(New NRange1DD(begin, begin + width), 0)
            control.Refresh()
        End Sub

        Friend Sub MouseUp()
            m_Axis = Nothing
        End Sub
    End Class

    ''' <summary>Saves and loads the control's whole document; event handlers are not saved.</summary>
    Public Class NSerializer
        Private ReadOnly m_Control As NChartControl

        Friend Sub New(ByVal control As NChartControl)
            m_Control = control
        End Sub

        ''' <summary>
        ''' This stub ignores format and filter and always writes the whole document with
        ''' BinaryFormatter. The library writes in the PersistencyFormat it is given, binary or XML
        ''' among others.
        ''' </summary>
        Public Sub SaveControlStateToStream(ByVal stream As Stream, ByVal format As PersistencyFormat, ByVal filter As Object)
            Call New BinaryFormatter().Serialize(stream, m_Control.Document)
        End Sub

        Public Sub LoadControlStateFromStream(ByVal stream As Stream, ByVal format As PersistencyFormat, ByVal filter As Object)
            m_Control.Document = CType(New BinaryFormatter().Deserialize(stream), NChartDocument)
        End Sub
    End Class

    ''' <summary>Previews the control's document on the page of its page settings.</summary>
    Public Class NPrintManager
        Private ReadOnly m_Control As NChartControl
        Private m_PageSettings As PageSettings

        Friend Sub New(ByVal control As NChartControl)
            m_Control = control
        End Sub

        Public ReadOnly Property PageSettings As PageSettings
            Get
                If m_PageSettings Is Nothing Then m_PageSettings = New PageSettings()
                Return m_PageSettings
            End Get
        End Property

        Public Sub ShowPrintPreview()
            Using document As New PrintDocument(), preview As New PrintPreviewDialog() With {.Size = New Size(1000, 720)}
                ' Mono's preview sizes its pages by the paper alone: a landscape page goes in as turned paper.
                Dim page As PageSettings = CType(PageSettings.Clone(), PageSettings)
                If page.Landscape Then
                    page.PaperSize = New PaperSize(page.PaperSize.PaperName, page.PaperSize.Height, page.PaperSize.Width)
                    page.Landscape = False
                End If
                document.DefaultPageSettings = page
                AddHandler document.PrintPage, Sub(sender As Object, e As PrintPageEventArgs) m_Control.Document.Render(e.Graphics, e.MarginBounds)
                preview.Document = document
                preview.ShowDialog()
            End Using
        End Sub
    End Class

End Namespace
