' Builds a live dashboard on a form: two stacked Nevron charts, a seven-segment numeric display
' and a vertical linear gauge, all fed with random samples on a timer. The constructor lays
' everything out and keeps the series, paging views and indicators in fields. Timer1_Tick appends
' one timestamped sample to each real series, updates both indicators and repaints the three chart
' controls. The checkbox starts and stops the timer, and the reset button rebuilds the axis
' windows from StartDate. The print button copies NChartControl1 through a binary serialization
' round trip into a throwaway control, restyles it for white paper and previews it.
Imports System.IO
Imports Nevron
Imports Nevron.Chart
Imports Nevron.Chart.WinForm
Imports Nevron.GraphicsCore
Imports Nevron.Dom
Imports Nevron.Serialization

Public Class essaiLinearGauge
    ' x axis constants

    Private Const DATETIME_SPAN_VALUE As Integer = 120
    ''' <summary>
    ''' Height given to every axis scrollbar. It is passed to NLength without a unit, so the default
    ''' unit applies.
    ''' </summary>
    Private Const SCROLLBAR_HIGH As Integer = 12

    ''' <summary>
    ''' M_Chart is the designer's chart 0, placed in the lower part of the control; M_Chart2 is
    ''' added later as chart 1. CreateModifiedChartControl relies on that index order.
    ''' </summary>
    Private M_Chart As NChart
    Private M_Chart2 As NChart
    ''' <summary>
    ''' M_Line1 plots on the primary Y axis and M_Line2 on the secondary Y axis; M_Line3 is the
    ''' invisible fake line, and M_Line4 is the step series on M_Chart2.
    ''' </summary>
    Private M_Line1 As NLineSeries
    Private M_Line2 As NLineSeries
    Private M_Line3 As NLineSeries
    Private M_Line4 As NStepLineSeries
    ''' <summary>
    ''' The paging views are replaced, not edited, by ButtonResetZoom_Click, which assigns new
    ''' instances to these fields and to the axes.
    ''' </summary>
    Private DateTimePagingView As NDateTimeAxisPagingView
    Private NumericPagingView As NNumericAxisPagingView
    Private NumericPagingViewSecondary As NNumericAxisPagingView
    ''' <summary>
    ''' Set once in the constructor to ten seconds before construction. It is the left edge of the
    ''' initial and of every reset time window, and the first point of the fake line.
    ''' </summary>
    Private StartDate As DateTime

    ''' <summary>
    ''' Tick counter that makes the step line draw a new value only on every third tick.
    ''' </summary>
    Private counter As Integer = 0

    ' the real time indicators

    Private m_NumericDisplay1 As NNumericDisplayPanel

    ''' <summary>
    ''' The gauge parts live in NChartControl3. ValueScale is the scale configurator of ValueAxis,
    ''' kept in a field for direct access.
    ''' </summary>
    Private VerticalGauge As NLinearGaugePanel
    Private CurValue As NMarkerValueIndicator
    Private ValueAxis As NGaugeAxis
    Private ValueScale As NLinearScaleConfigurator
    Private Unit As NLabel

    ''' <summary>
    ''' One shared generator supplies all random samples, so successive ticks draw from a single
    ''' sequence.
    ''' </summary>
    Private rand As New Random()


    Public Sub New()
        InitializeComponent()
        ' hide the legend

        NChartControl1.Legends(0).Visible = False
        ' Chart 0 sits 10% from the left and 35% from the top. With the 60% height below, it
        ' covers the vertical band from 35% to 95% of the control.
        M_Chart = NChartControl1.Charts(0)

        ' sample the chart in 2D

        M_Chart.Projection.SetPredefinedProjection(PredefinedProjection.Orthogonal)

        ' set bounds mode to stretch

        M_Chart.BoundsMode = BoundsMode.Stretch
        ' A datetime scale configuator will be used to configure the scale
        ' of the time axis

        M_Chart.Location = New NPointL( _
                                        New NLength(10, NRelativeUnit.ParentPercentage), _
                                        New NLength(35, NRelativeUnit.ParentPercentage))
        M_Chart.Size = New NSizeL( _
                                   New NLength(80, NRelativeUnit.ParentPercentage), _
                                   New NLength(60, NRelativeUnit.ParentPercentage))

        Dim configurator As New NDateTimeScaleConfigurator()

        configurator.AutoLabels = True

        ' Turning off rounding to ticks keeps the axis ends exactly at the paging window bounds
        ' rather than widening them to the nearest major tick.
        configurator.RoundToTickMax = False
        configurator.RoundToTickMin = False

        ' we want an empty date time unit format pair collection,
        ' as we will add format pairs as we zoom

        configurator.DateTimeUnitFormatterPairs = New NDateTimeUnitFormatterPairCollection()

        ' Labels show only the time of day, because the whole window spans two minutes.
        configurator.LabelValueFormatter = New NDateTimeValueFormatter("HH:mm:ss")
        configurator.MinorTickCount = 1

        configurator.OuterMajorTickStyle.LineStyle.Width = New NLength(1.5F)
        ' Inner ticks get zero length, so only the 5-unit outer major ticks are drawn on the time
        ' axis.
        configurator.InnerMinorTickStyle.Length = New NLength(0)
        configurator.InnerMajorTickStyle.Length = New NLength(0)
        configurator.OuterMajorTickStyle.Length = New NLength(5)


        M_Chart.Axis(StandardAxis.Depth).Visible = False
        M_Chart.Axis(StandardAxis.PrimaryX).ScaleConfigurator = configurator

        ' Starting ten seconds back puts the first live samples near the left edge. With the 120 s
        ' span, the window runs from StartDate to StartDate + 120 s, which is ten seconds before
        ' construction to 110 seconds after.
        StartDate = DateAdd(Microsoft.VisualBasic.DateInterval.Second, -10, Now())

        ' The X axis shows only this 120-second slice of the data. The scrollbar pages through the
        ' rest once samples run past the right edge.
        DateTimePagingView = New NDateTimeAxisPagingView(StartDate, New NDateTimeSpan(DATETIME_SPAN_VALUE, NDateTimeUnit.Second))
        DateTimePagingView.Enabled = True

        M_Chart.Axis(StandardAxis.PrimaryX).PagingView = DateTimePagingView
        M_Chart.Axis(StandardAxis.PrimaryX).ScrollBar.Visible = True
        M_Chart.Axis(StandardAxis.PrimaryX).ScrollBar.ScrollBarHeight = New NLength(SCROLLBAR_HIGH)
        ' The built-in reset button is hidden; ButtonResetZoom_Click restores the windows instead.
        M_Chart.Axis(StandardAxis.PrimaryX).ScrollBar.ResetButton.Visible = False

        Dim primaryXanchor As New NDockAxisAnchor(AxisDockZone.FrontBottom)
        primaryXanchor.BeforeSpace = New NLength(5)
        M_Chart.Axis(StandardAxis.PrimaryX).Anchor = primaryXanchor

        ' for the primary y axis we will use a linear scale configurator

        Dim primaryYscaleCfg As New NLinearScaleConfigurator()

        ' The fixed window of -1000 to 1000 matches the range of M_Line1's samples,
        ' rand.NextDouble() * 2000 - 1000.
        M_Chart.Axis(StandardAxis.PrimaryY).View = New NRangeAxisView(New NRange1DD(-1000, 1000))
        NumericPagingView = New NNumericAxisPagingView(New NRange1DD(-1000, 1000))
        NumericPagingView.Enabled = True
        M_Chart.Axis(StandardAxis.PrimaryY).PagingView = NumericPagingView

        M_Chart.Axis(StandardAxis.PrimaryY).ScrollBar.Visible = True
        M_Chart.Axis(StandardAxis.PrimaryY).ScrollBar.ScrollBarHeight = New NLength(SCROLLBAR_HIGH)
        M_Chart.Axis(StandardAxis.PrimaryY).ScrollBar.ResetButton.Visible = False

        primaryYscaleCfg.OuterMajorTickStyle.LineStyle.Width = New NLength(1.5F)
        primaryYscaleCfg.MinorTickCount = 1
        primaryYscaleCfg.InnerMajorTickStyle.Length = New NLength(0)
        primaryYscaleCfg.OuterMajorTickStyle.Length = New NLength(5)
        M_Chart.Axis(StandardAxis.PrimaryY).ScaleConfigurator = primaryYscaleCfg

        ' add a linear scale configurator to the secondary y axis

        Dim secondaryYscaleCfg As New NLinearScaleConfigurator()

        M_Chart.Axis(StandardAxis.SecondaryY).Visible = True
        ' The window of 0 to 100 matches M_Line2's samples, rand.NextDouble() * 100.
        M_Chart.Axis(StandardAxis.SecondaryY).View = New NRangeAxisView(New NRange1DD(0, 100))
        NumericPagingViewSecondary = New NNumericAxisPagingView(New NRange1DD(0, 100))
        NumericPagingViewSecondary.Enabled = True
        M_Chart.Axis(StandardAxis.SecondaryY).PagingView = NumericPagingViewSecondary
        M_Chart.Axis(StandardAxis.SecondaryY).ScrollBar.Visible = True
        M_Chart.Axis(StandardAxis.SecondaryY).ScrollBar.ScrollBarHeight = New NLength(SCROLLBAR_HIGH)
        M_Chart.Axis(StandardAxis.SecondaryY).ScrollBar.ResetButton.Visible = False

        secondaryYscaleCfg.OuterMajorTickStyle.LineStyle.Width = New NLength(1.5F)
        secondaryYscaleCfg.MinorTickCount = 1
        secondaryYscaleCfg.InnerMajorTickStyle.Length = New NLength(0)
        secondaryYscaleCfg.OuterMajorTickStyle.Length = New NLength(5)
        M_Chart.Axis(StandardAxis.SecondaryY).ScaleConfigurator = secondaryYscaleCfg

        Dim primaryYanchor As New NDockAxisAnchor(AxisDockZone.FrontLeft)
        primaryYanchor.BeforeSpace = New NLength(5)

        M_Chart.Axis(StandardAxis.PrimaryY).Anchor = primaryYanchor

        ' Both Y axes are docked in the same front-left zone, so the secondary axis also appears
        ' on the left side, next to the primary one.
        Dim secondaryYanchor As New NDockAxisAnchor(AxisDockZone.FrontLeft)
        secondaryYanchor.BeforeSpace = New NLength(5)

        M_Chart.Axis(StandardAxis.SecondaryY).Anchor = secondaryYanchor

        ' This tool lets the user drag the axis scrollbars; without it, the visible scrollbars
        ' would not respond to the mouse.
        NChartControl1.Controller.Tools.Add(New NAxisScrollTool())

        ' create a second chart

        M_Chart2 = New NCartesianChart()
        ' sample the chart in 2D

        M_Chart2.Projection.SetPredefinedProjection(PredefinedProjection.Orthogonal)

        ' Adding the chart makes it Charts(1), the index the print copy uses to find the step
        ' chart.
        NChartControl1.Charts.Add(M_Chart2)

        M_Chart2.Axis(StandardAxis.Depth).Visible = False
        M_Chart2.BoundsMode = BoundsMode.Stretch
        ' A zero-width left wall keeps this upper chart from adding a side panel that the lower
        ' chart lacks.
        M_Chart2.Wall(ChartWallType.Left).Width = 0

        ' The upper chart occupies the band from 5% to 30% of the height, leaving a gap above the
        ' lower chart that starts at 35%.
        M_Chart2.Location = New NPointL( _
                                         New NLength(10, NRelativeUnit.ParentPercentage), _
                                         New NLength(5, NRelativeUnit.ParentPercentage))
        M_Chart2.Size = New NSizeL( _
                                    New NLength(80, NRelativeUnit.ParentPercentage), _
                                    New NLength(25, NRelativeUnit.ParentPercentage))


        ' add a linear scale configurator to the primary y axis

        Dim chart2primaryYscaleCfg As New NLinearScaleConfigurator()

        ' The step values are only 0 or 1. A lower bound of -0.01 lifts the zero level just off
        ' the bottom edge, so the line stays visible there.
        M_Chart2.Axis(StandardAxis.PrimaryY).View = New NRangeAxisView(New NRange1DD(-0.01, 1))
        ' At most two major ticks fit the 0/1 signal without clutter.
        chart2primaryYscaleCfg.MajorTickMode = MajorTickMode.AutoMaxCount
        chart2primaryYscaleCfg.MaxTickCount = 2
        chart2primaryYscaleCfg.RoundToTickMax = False
        chart2primaryYscaleCfg.RoundToTickMin = False

        chart2primaryYscaleCfg.OuterMajorTickStyle.LineStyle.Width = New NLength(1.5F)
        chart2primaryYscaleCfg.InnerMajorTickStyle.Length = New NLength(0)
        chart2primaryYscaleCfg.OuterMajorTickStyle.Length = New NLength(5)
        M_Chart2.Axis(StandardAxis.PrimaryY).ScaleConfigurator = chart2primaryYscaleCfg

        ' The step chart hides its own time axis and relies on the linked X axes below to stay
        ' aligned with the lower chart's time labels.
        M_Chart2.Axis(StandardAxis.PrimaryX).Visible = False

        Dim chart2primaryYanchor As New NDockAxisAnchor(AxisDockZone.FrontLeft)
        chart2primaryYanchor.BeforeSpace = New NLength(5)
        M_Chart2.Axis(StandardAxis.PrimaryY).Anchor = chart2primaryYanchor

        'add a guideline to both charts so that the lower x-axis travel is the same for both charts

        Dim sideGuideline As New NSideGuideline(PanelSide.Left)
        ' The guideline forces both charts' left sides to one position, so their plot areas start
        ' at the same x even when their Y axis labels differ in width.
        sideGuideline.Targets.Add(M_Chart)
        sideGuideline.Targets.Add(M_Chart2)

        NChartControl1.Document.RootPanel.Guidelines.Add(sideGuideline)

        ' hook up the axes so that when one axis scroll, the other scrolls along
        M_Chart.Axis(StandardAxis.PrimaryX).Slaves.Add(M_Chart2.Axis(StandardAxis.PrimaryX))
        ' Each X axis is the other's slave, so scrolling either one moves both and the step line
        ' stays aligned in time with the lines below.
        M_Chart2.Axis(StandardAxis.PrimaryX).Slaves.Add(M_Chart.Axis(StandardAxis.PrimaryX))

        'set black backgrounds

        NChartControl1.BackgroundStyle.FillStyle = New NColorFillStyle(Color.Black)
        ' Only chart 0 and the control get black here; chart 2's background is set with the other
        ' appearance settings further down.
        Me.M_Chart.BackgroundFillStyle = New NColorFillStyle(Color.Black)


        'appearance

        configurator.RulerStyle.FillStyle = New NColorFillStyle(Color.WhiteSmoke)
        ' The time axis is drawn in WhiteSmoke so it stands out on the black background.
        configurator.RulerStyle.BorderStyle.Color = Color.WhiteSmoke
        configurator.OuterMinorTickStyle.LineStyle.Color = Color.WhiteSmoke
        configurator.OuterMajorTickStyle.LineStyle.Color = Color.WhiteSmoke
        configurator.LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.WhiteSmoke)

        primaryYscaleCfg.RulerStyle.FillStyle = New NColorFillStyle(Color.Lime)
        primaryYscaleCfg.RulerStyle.BorderStyle.Color = Color.Lime
        primaryYscaleCfg.OuterMinorTickStyle.LineStyle.Color = Color.Lime
        primaryYscaleCfg.OuterMajorTickStyle.LineStyle.Color = Color.Lime
        primaryYscaleCfg.LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.Lime)

        secondaryYscaleCfg.RulerStyle.FillStyle = New NColorFillStyle(Color.Lime)
        secondaryYscaleCfg.RulerStyle.BorderStyle.Color = Color.Lime
        secondaryYscaleCfg.OuterMinorTickStyle.LineStyle.Color = Color.Lime
        secondaryYscaleCfg.OuterMajorTickStyle.LineStyle.Color = Color.Lime
        secondaryYscaleCfg.LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.Lime)

        M_Chart.Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(Color.Black)
        ' The green wall border frames the plot area of the lower chart.
        M_Chart.Wall(ChartWallType.Back).BorderStyle.Color = Color.Green

        M_Chart2.BackgroundFillStyle = New NColorFillStyle(Color.Black)
        M_Chart2.Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(Color.Black)
        M_Chart2.Wall(ChartWallType.Back).BorderStyle.Color = Color.Green

        chart2primaryYscaleCfg.RulerStyle.FillStyle = New NColorFillStyle(Color.Lime)
        chart2primaryYscaleCfg.RulerStyle.BorderStyle.Color = Color.Lime
        chart2primaryYscaleCfg.OuterMajorTickStyle.LineStyle.Color = Color.Lime
        chart2primaryYscaleCfg.LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.Lime)

        ' create realtime indicator 1

        M_Line1 = M_Chart.Series.Add(SeriesType.Line)
        ' With no DisplayOnAxis call, M_Line1 uses the default primary Y axis and its -1000 to
        ' 1000 window.
        M_Line1.Name = "Realtime indicator 1"
        M_Line1.UseXValues = True
        ' Series mode lets several line series share the chart without being combined with one
        ' another.
        M_Line1.MultiLineMode = MultiLineMode.Series

        M_Line1.DataLabelStyle.Visible = False
        M_Line1.Values.ValueFormatter = New NNumericValueFormatter("0.0")
        M_Line1.BorderStyle.Color = Color.DarkOrange
        M_Line1.BorderStyle.Width = New NLength(2, NGraphicsUnit.Pixel)
        M_Line1.FillStyle = New NColorFillStyle(Color.DarkOrange)

        M_Line2 = M_Chart.Series.Add(SeriesType.Line)
        M_Line2.Name = "Realtime indicator 2"
        ' Moving this series from the primary to the secondary Y axis scales it against the 0 to
        ' 100 window instead.
        M_Line2.DisplayOnAxis(StandardAxis.PrimaryY, False)
        M_Line2.DisplayOnAxis(StandardAxis.SecondaryY, True)
        M_Line2.UseXValues = True
        M_Line2.MultiLineMode = MultiLineMode.Series
        M_Line2.DataLabelStyle.Visible = False
        M_Line2.Values.ValueFormatter = New NNumericValueFormatter("0.0")
        M_Line2.BorderStyle.Color = Color.LimeGreen
        M_Line2.BorderStyle.Width = New NLength(1, NGraphicsUnit.Pixel)
        M_Line2.FillStyle = New NColorFillStyle(Color.LimeGreen)


        ' create the third realtime indicator

        M_Line4 = M_Chart2.Series.Add(SeriesType.StepLine)
        ' A step line holds each 0/1 value flat until the next sample, which suits a signal that
        ' changes only every third tick.
        M_Line4.Name = "Realtime indicator 3"
        M_Line4.UseXValues = True
        M_Line4.DataLabelStyle.Visible = False
        ' Step values are whole numbers 0 or 1, so no decimals are formatted.
        M_Line4.Values.ValueFormatter = New NNumericValueFormatter("0")
        M_Line4.BorderStyle.Color = Color.Yellow
        M_Line4.BorderStyle.Width = New NLength(1, NGraphicsUnit.Pixel)
        M_Line4.FillStyle = New NColorFillStyle(Color.Yellow)

        ' initialize the fake line

        M_Line3 = M_Chart.Series.Add(SeriesType.Line)
        ' The fake series has no legend entry and a transparent, zero-width border. Its two points
        ' still set the X data range from StartDate to 120 s after construction, which is 130 s
        ' after StartDate, so the axis covers the whole paging window before real data fills it.
        M_Line3.Name = "fake"
        M_Line3.Legend.Mode = SeriesLegendMode.None

        M_Line3.UseXValues = True
        M_Line3.MultiLineMode = MultiLineMode.Series
        M_Line3.DataLabelStyle.Visible = False

        M_Line3.BorderStyle.Color = Color.Transparent
        M_Line3.BorderStyle.Width = New NLength(0, NGraphicsUnit.Pixel)

        ' Both points sit at Y = 0, inside the primary range, so the fake line does not widen the
        ' Y data range.
        M_Line3.XValues.Add(StartDate)
        M_Line3.Values.Add(0)

        M_Line3.XValues.Add(DateAdd(Microsoft.VisualBasic.DateInterval.Second, DATETIME_SPAN_VALUE, Now()))
        M_Line3.Values.Add(0)

        ' Changing Checked raises CheckedChanged, whose handler sets Timer1.Enabled. If the
        ' designer already had the box checked, no event fires and the timer keeps its designer
        ' setting.
        CheckBoxEnableGen.Checked = True

        'setup indicator
        NChartControl2.Clear()
        ' The control is emptied so the numeric display panel added below is its only content.
        NChartControl2.Charts.Clear()
        NChartControl2.BackgroundStyle.FillStyle = New NColorFillStyle(Me.BackColor)
        NChartControl2.BackgroundStyle.FrameStyle.Visible = False

        ' create a numeric display

        Me.m_NumericDisplay1 = New NNumericDisplayPanel()
        Me.m_NumericDisplay1.Size = New NSizeL(200, 60)
        Me.m_NumericDisplay1.Dock = DockStyle.Fill

        Me.m_NumericDisplay1.Value = 0

        ' A fixed count of nine cells keeps the display width steady as the value's digit count
        ' changes.
        Me.m_NumericDisplay1.CellCountMode = DisplayCellCountMode.Fixed
        Me.m_NumericDisplay1.CellCount = 9
        Me.m_NumericDisplay1.Padding = New NMarginsL(10, 10, 10, 10)
        Me.m_NumericDisplay1.BackgroundFillStyle = New NColorFillStyle(Color.Black)

        ' The sign gets its own cell instead of being attached to the first digit, and appears
        ' automatically only when needed.
        Me.m_NumericDisplay1.AttachSignToNumber = False
        Me.m_NumericDisplay1.SignMode = DisplaySignMode.Auto

        Me.m_NumericDisplay1.DisplayStyle = DisplayStyle.SevenSegment

        Me.m_NumericDisplay1.CellSize = New NSizeL(15, 30)
        Me.m_NumericDisplay1.SegmentWidth = New NLength(2.5F)

        Me.m_NumericDisplay1.LitFillStyle = New NColorFillStyle(Color.GreenYellow)
        Me.m_NumericDisplay1.DimFillStyle.SetTransparencyPercent(50)

        ' Three decimals are shown, but Timer1_Tick rounds to two, so the last decimal reads 0.
        ' For example, -123.4567 is rounded to -123.46 and shown as -123.460.
        Me.m_NumericDisplay1.ValueFormatter = New NNumericValueFormatter("#0.000")
        Me.m_NumericDisplay1.DecimalCellSize = New NSizeL(10, 20)
        Me.m_NumericDisplay1.DecimalSegmentWidth = New NLength(2)

        ' The fraction cells are lit red, so they read apart from the green-yellow integer cells.
        Me.m_NumericDisplay1.DecimalLitFillStyle = New NColorFillStyle(Color.Red)
        Me.m_NumericDisplay1.DecimalDimFillStyle.SetTransparencyPercent(50)

        Me.m_NumericDisplay1.PaintEffect = New NGelEffectStyle()

        NChartControl2.Panels.Add(m_NumericDisplay1)

        ' create the second indicator

        NChartControl3.Clear()
        NChartControl3.Charts.Clear()
        NChartControl3.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        NChartControl3.BackgroundStyle.FillStyle = New NColorFillStyle(Me.BackColor)
        NChartControl3.BackgroundStyle.FrameStyle.Visible = False

        ' The gauge replaces any chart in NChartControl3 and is its single panel.
        VerticalGauge = New NLinearGaugePanel()
        VerticalGauge.Orientation = LinearGaugeOrientation.Vertical

        NChartControl3.Panels.Add(VerticalGauge)
        VerticalGauge.Location = New NPointL(0, 0)
        VerticalGauge.Padding = New NMarginsL(0, 5, 5, 0)
        VerticalGauge.BackgroundFillStyle = New NColorFillStyle(Color.Transparent)

        ' remove the default axis created by NLinearGaugePanel
        VerticalGauge.Axes.Clear()

        ' The range -1 to 1 covers the marker values -1 and 0 that Timer1_Tick produces, keeping 0
        ' in mid-scale.
        ValueAxis = New NGaugeAxis()
        ValueAxis.Range = New NRange1DD(-1, 1)
        ' The anchor stretches the axis from 0% to 100% of the gauge's length, on the left side of
        ' the ruler.
        ValueAxis.Anchor = New NModelGaugeAxisAnchor(New NLength(0), VertAlign.Bottom, RulerOrientation.Left, 0.0F, 100.0F)
        VerticalGauge.Axes.Add(ValueAxis)
        ValueScale = ValueAxis.ScaleConfigurator

        ValueScale.MajorTickMode = MajorTickMode.AutoMaxCount
        ' Automatic labels are off, and at most three major ticks are allowed on the short -1 to 1
        ' scale.
        ValueScale.AutoLabels = False
        ValueScale.MaxTickCount = 3
        ValueScale.MinorTickCount = 0
        ValueScale.OuterMajorTickStyle.Length = New NLength(0)
        ValueScale.InnerMajorTickStyle.Length = New NLength(4)

        ' create the value indicator

        CurValue = New NMarkerValueIndicator()
        ' The marker starts at 0, the middle of the axis, until the first tick moves it.
        CurValue.Value = 0
        CurValue.Shape.StrokeStyle.Width = New NLength(0)
        ' A negative offset pulls the marker slightly onto the scale rather than beside it.
        CurValue.OffsetFromScale = New NLength(-1)
        CurValue.Shape.FillStyle = New NColorFillStyle(Color.Orange)

        VerticalGauge.Indicators.Add(CurValue)
    End Sub

    ''' <summary>
    ''' Each tick stamps all new points with Now(). The X values are therefore real times, and the
    ''' data runs off the right side of the 120 s window after about 110 s.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        M_Line1.XValues.Add(Now())
        ' The sample is uniform in -1000 to 1000, the same bounds as the primary Y window.
        M_Line1.Values.Add(rand.NextDouble() * 2000 - 1000)

        M_Line2.XValues.Add(Now())
        M_Line2.Values.Add(rand.NextDouble() * 100)


        ' The display gets its own random draw, independent of M_Line1, rounded to two decimals.
        Me.m_NumericDisplay1.Value = Math.Round(rand.NextDouble() * 2000 - 1000, 2)

        ' On the first tick counter is 0, so a first value always exists before the else branch
        ' reads the last value. With the reset to 0 and the increment at the end, a new 0/1 value
        ' is drawn on ticks 1, 4, 7 and so on, and the ticks in between repeat it.
        If (counter Mod 3 = 0) Then
            M_Line4.XValues.Add(Now())
            M_Line4.Values.Add(CDbl(rand.Next(2)))
            ' Resetting here rather than letting counter grow keeps the cycle at three ticks.
            counter = 0

        Else
            M_Line4.XValues.Add(Now())
            ' Repeating the last value adds a point at the new time, so the step line keeps
            ' extending even when its level does not change.
            M_Line4.Values.Add(M_Line4.Values(M_Line4.Values.Count - 1))
        End If

        ' rand.Next(2) returns 0 or 1, so the marker sits only at -1 or 0, never at the axis top
        ' of +1.
        CurValue.Value = rand.Next(2) - 1

        ' All three controls are repainted so the new points, the display value and the marker
        ' show on this tick.
        NChartControl1.Refresh()
        NChartControl2.Refresh()
        NChartControl3.Refresh()


        ' The increment happens after the branch, so the branch sees the value left by the
        ' previous tick.
        counter += 1


    End Sub

    Private Sub CheckBoxEnableGen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxEnableGen.CheckedChanged
        ' The timer simply follows the checkbox, so unchecking pauses data generation but keeps
        ' the points already collected.
        Timer1.Enabled = CheckBoxEnableGen.Checked
    End Sub

    ''' <summary>
    ''' Fresh paging views put every window back to its initial range. The time axis returns to
    ''' StartDate through StartDate + 120 s even after minutes of data, and the step chart follows
    ''' through the axis slave link.
    ''' </summary>
    Private Sub ButtonResetZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonResetZoom.Click

        DateTimePagingView = New NDateTimeAxisPagingView(StartDate, New NDateTimeSpan(DATETIME_SPAN_VALUE, NDateTimeUnit.Second))
        DateTimePagingView.Enabled = True

        M_Chart.Axis(StandardAxis.PrimaryX).PagingView = DateTimePagingView
        NumericPagingView = New NNumericAxisPagingView(New NRange1DD(-1000, 1000))
        NumericPagingView.Enabled = True
        M_Chart.Axis(StandardAxis.PrimaryY).PagingView = NumericPagingView

        NumericPagingViewSecondary = New NNumericAxisPagingView(New NRange1DD(0, 100))
        NumericPagingViewSecondary.Enabled = True

        M_Chart.Axis(StandardAxis.SecondaryY).PagingView = NumericPagingViewSecondary

        ' Only NChartControl1 is repainted, because the paging views belong to its charts.
        NChartControl1.Refresh()
    End Sub

    ''' <summary>
    ''' The printout uses a separate copy, so its white restyling never touches the on-screen
    ''' dashboard.
    ''' </summary>
    Private Sub ButtonPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrint.Click
        Dim chart As NChartControl = CreateModifiedChartControl()


        With chart.PrintManager
            ' change the print setup
            .PageSettings.Landscape = True

            ' show print preview
            .ShowPrintPreview()
        End With
        ' The copy is disposed once ShowPrintPreview returns, because nothing else keeps it.
        chart.Dispose()
    End Sub

    ''' <summary>
    ''' The binary save and load produce an independent NChartControl holding the same charts,
    ''' series and data at the current moment. The copy is then restyled for paper and returned for
    ''' the caller to dispose.
    ''' </summary>
    Private Function CreateModifiedChartControl() As NChartControl

        '
        ' Save the current control state to memory
        '
        Dim memoryStream As New MemoryStream()
        ' Saving leaves the stream position at the end, so it is rewound to 0; otherwise the load
        ' would start past the data.
        NChartControl1.Serializer.SaveControlStateToStream(memoryStream, PersistencyFormat.Binary, Nothing)
        memoryStream.Seek(0, SeekOrigin.Begin)

        '
        ' Create the modified NChartControl object 'chartControl' 
        '
        Dim chartControl As NChartControl = New NChartControl()

        ' Load the previously saved state to the newly created 'chartControl' object
        chartControl.Serializer.LoadControlStateFromStream(memoryStream, PersistencyFormat.Binary, Nothing)

        '
        ' Modify the main title: Change font, font size, font style and alignment
        '
        Dim mainTitle As NLabel = chartControl.Labels.AddHeader("Demo graphique")
        ' The header is added only to the copy, centered at 50% of the width along the top edge.
        mainTitle.TextStyle.FontStyle = New NFontStyle("Times New Roman", 18, FontStyle.Italic)
        mainTitle.ContentAlignment = ContentAlignment.BottomCenter
        mainTitle.Location = New NPointL(New NLength(50, NRelativeUnit.ParentPercentage), _
                                         New NLength(0, NRelativeUnit.ParentPercentage))

        '
        ' The legend will be shown
        '
        chartControl.Legends(0).Visible = True
        ' The legend is hidden on screen but shown in print. The fake line stays out of it because
        ' its legend mode is None.
        chartControl.Legends(0).SetPredefinedLegendStyle(PredefinedLegendStyle.Bottom)




        '
        ' Step line chart configuration
        '
        chartControl.Charts(1).Location = New NPointL(New NLength(0, NRelativeUnit.ParentPercentage), _
                                                      New NLength(6, NRelativeUnit.ParentPercentage))
        ' Charts(1) is the step chart. Here it spans the full width from 6% to 30% of the height,
        ' instead of the on-screen 80% width.
        chartControl.Charts(1).Size = New NSizeL(New NLength(100, NRelativeUnit.ParentPercentage), New NLength(24, NRelativeUnit.ParentPercentage))
        '
        ' Line chart configuration
        '
        chartControl.Charts(0).Location = New NPointL(New NLength(0, NRelativeUnit.ParentPercentage), _
                                                      New NLength(33, NRelativeUnit.ParentPercentage))
        ' The line chart spans the full width from 33% to 91% of the height, below the step chart.
        chartControl.Charts(0).Size = New NSizeL(New NLength(100, NRelativeUnit.ParentPercentage), New NLength(58, NRelativeUnit.ParentPercentage))

        '
        ' Make the background white
        '
        chartControl.BackgroundStyle.FillStyle = New NColorFillStyle(Color.White)
        ' The time axis and backgrounds are recolored to black on white; the Y axes keep the lime
        ' colors they were saved with.
        chartControl.Charts(0).BackgroundFillStyle = New NColorFillStyle(Color.White)

        '
        ' X-Axis configuration: line chart
        ' 

        chartControl.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator.RulerStyle.FillStyle = New NColorFillStyle(Color.Black)
        chartControl.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator.RulerStyle.BorderStyle.Color = Color.Black

        ' The cast holds because the source axis was given an NDateTimeScaleConfigurator, which
        ' the round trip preserves.
        CType(chartControl.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator, NDateTimeScaleConfigurator).OuterMinorTickStyle.LineStyle.Color = Color.Black
        chartControl.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator.OuterMajorTickStyle.LineStyle.Color = Color.Black
        CType(chartControl.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator, NDateTimeScaleConfigurator).LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.Black)


        ' Both back walls and chart 1's background are made white, matching the page.
        chartControl.Charts(0).Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(Color.White)
        chartControl.Charts(1).BackgroundFillStyle = New NColorFillStyle(Color.White)

        chartControl.Charts(1).Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(Color.White)

        '
        ' Hide the scroll bars
        '

        chartControl.Charts(0).Axis(StandardAxis.PrimaryX).ScrollBar.Visible = False
        ' Scrollbars serve no purpose on paper, so all four are hidden in the copy.
        chartControl.Charts(0).Axis(StandardAxis.PrimaryY).ScrollBar.Visible = False
        chartControl.Charts(0).Axis(StandardAxis.SecondaryY).ScrollBar.Visible = False
        chartControl.Charts(1).Axis(StandardAxis.PrimaryY).ScrollBar.Visible = False

        ' The copy is refreshed so the restyling is applied before the print preview draws it.
        chartControl.Refresh()
        '
        ' Return the modified 'chartControl'  object
        Return chartControl
    End Function



End Class
