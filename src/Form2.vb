' Builds a live monitoring window with two stacked charts whose time axes scroll together, plus a
' seven-segment numeric display on a second chart control. The constructor sets up the axes,
' paging views and series, then checks the generation box, which turns on Timer1. Each Timer1 tick
' adds one time-stamped point to every live series and a new random number to the display. The
' reset button rebuilds the paging views. The print button serializes the on-screen chart control
' into a throwaway copy, restyles that copy for white paper and previews it.
Imports Nevron
Imports Nevron.Dom
Imports Nevron.Serialization
Imports Nevron.GraphicsCore
Imports Nevron.UI.WinForm.Controls
Imports Nevron.UI
Imports Nevron.Chart
Imports Nevron.Chart.WinForm
Imports Nevron.Chart.WinForm.Annotation
Imports Nevron.Chart.WinForm.Controls

Public Class Form2
    ''' <summary>
    ''' Width of the visible time window in seconds; used both for the X paging view and for the end
    ''' point of the invisible M_Line3 series.
    ''' </summary>
    Private Const DATETIME_SPAN_VALUE As Integer = 120
    ''' <summary>
    ''' Height shared by the scrollbars of the X, primary Y and secondary Y axes.
    ''' </summary>
    Private Const SCROLLBAR_HIGH As Integer = 12
    Private M_Chart As NChart
    Private M_Chart2 As NChart
    Private M_Line1 As NLineSeries
    Private M_Line2 As NLineSeries
    Private M_Line3 As NLineSeries
    Private M_Line4 As NStepLineSeries
    Private M_Line5 As NLineSeries
    Private M_Line6 As NLineSeries
    Private M_Line7 As NLineSeries
    ''' <summary>
    ''' Paging views are kept in fields so ButtonResetZoom_Click can replace them with fresh ones
    ''' holding the initial ranges.
    ''' </summary>
    Private DateTimePagingView As NDateTimeAxisPagingView
    Private NumericPagingView As NNumericAxisPagingView
    Private NumericPagingViewSecondary As NNumericAxisPagingView
    ''' <summary>
    ''' Left edge of the initial time window, set to ten seconds before construction and reused when
    ''' the zoom is reset.
    ''' </summary>
    Private StartDate As Date
    ''' <summary>
    ''' Counts ticks since the step series last got a new random level; Timer1_Tick resets it so a
    ''' new level appears every 20 ticks.
    ''' </summary>
    Private counter As Integer = 0
    Private m_NumericDisplay1 As NNumericDisplayPanel
    Private rand As New Random

    ''' <summary>
    ''' Order matters here: the axes, series and guideline must exist before the check box enables
    ''' the timer, because every tick writes to M_Line1 through M_Line7 and to m_NumericDisplay1.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        NLicenseManager.Instance.SetLicense(New NLicense("YOUR-LICENSE-KEY"))
        ' Locks the license manager right after the license is set on it.
        NLicenseManager.Instance.LockLicense = True

        ' CONFIGURE THE CHART CONTROL
        ' Hide the chart control legend
        Me.NChartControl1.Legends(0).Visible = False
        ' Get the chart in the chart control
        Me.M_Chart = Me.NChartControl1.Charts(0)

        ' Normal projection gives a flat 2D view, which is why the depth axis is hidden below.
        Me.M_Chart.Projection.SetPredefinedProjection(PredefinedProjection.Normal)
        Me.M_Chart.BoundsMode = BoundsMode.Stretch
        ' The main chart takes the lower part of the control: 35% down, 80% wide and 60% tall,
        ' which leaves room above for M_Chart2 placed at 5% with 25% height.
        Me.M_Chart.Location = New NPointL(New NLength(10, NRelativeUnit.ParentPercentage), New NLength(35, NRelativeUnit.ParentPercentage))
        Me.M_Chart.Size = New NSizeL(New NLength(80, NRelativeUnit.ParentPercentage), New NLength(60, NRelativeUnit.ParentPercentage))


        ' Axe horizontal des  abscisses
        Dim axisConfig As NDateTimeScaleConfigurator = New NDateTimeScaleConfigurator()
        ' The time axis shows at most five major ticks, and its ends are not rounded out to tick
        ' values, so the axis ends where the data or view ends.
        axisConfig.AutoLabels = True
        axisConfig.MajorTickMode = MajorTickMode.AutoMaxCount
        axisConfig.MaxTickCount = 5
        axisConfig.RoundToTickMax = False
        axisConfig.RoundToTickMin = False
        ' Swaps the default per-unit formatter pairs for an empty collection, so labels use the
        ' single HH:mm:ss formatter set on the next line.
        axisConfig.DateTimeUnitFormatterPairs = New NDateTimeUnitFormatterPairCollection()
        axisConfig.LabelValueFormatter = New NDateTimeValueFormatter("HH:mm:ss")
        axisConfig.MinorTickCount = 1
        axisConfig.OuterMajorTickStyle.LineStyle.Width = New NLength(1.5)
        axisConfig.InnerMinorTickStyle.Length = New NLength(0)
        axisConfig.InnerMajorTickStyle.Length = New NLength(0)
        axisConfig.OuterMajorTickStyle.Length = New NLength(5)

        ' The depth axis serves no purpose in the flat projection.
        Me.M_Chart.Axis(StandardAxis.Depth).Visible = False

        Me.M_Chart.Axis(StandardAxis.PrimaryX).ScaleConfigurator = axisConfig
        ' With StartDate ten seconds in the past and a 120 second span, the first view covers from
        ' 10 seconds before the form was built to 110 seconds after it.
        StartDate = DateAdd(DateInterval.Second, -10, Now)
        Me.DateTimePagingView = New NDateTimeAxisPagingView(StartDate, New NDateTimeSpan(DATETIME_SPAN_VALUE, NDateTimeUnit.Second))
        Me.DateTimePagingView.Enabled = True
        Me.M_Chart.Axis(StandardAxis.PrimaryX).PagingView = DateTimePagingView
        Me.M_Chart.Axis(StandardAxis.PrimaryX).ScrollBar.Visible = True
        ' The scrollbars let the user page through the data outside the fixed view; the reset
        ' button is hidden because ButtonResetZoom offers the reset instead.
        Me.M_Chart.Axis(StandardAxis.PrimaryX).ScrollBar.ScrollBarHeight = New NLength(SCROLLBAR_HIGH)
        Me.M_Chart.Axis(StandardAxis.PrimaryX).ScrollBar.ResetButton.Visible = False

        ' Docks the time axis along the front bottom edge with a 5-unit gap before it.
        Dim dockAnchor0 As NDockAxisAnchor = New NDockAxisAnchor(AxisDockZone.FrontBottom)
        dockAnchor0.BeforeSpace = New NLength(5)
        Me.M_Chart.Axis(StandardAxis.PrimaryX).Anchor = dockAnchor0


        Dim axisConfig2 As NLinearScaleConfigurator = New NLinearScaleConfigurator()
        ' The primary Y axis shows a fixed 0 to 100000 range, which fits the memory and random
        ' series (0 to 59999) without autoscaling on each tick.
        Me.M_Chart.Axis(StandardAxis.PrimaryY).View = New NRangeAxisView(New NRange1DD(0, 100000))
        Me.NumericPagingView = New NNumericAxisPagingView(New NRange1DD(0, 100000))
        Me.NumericPagingView.Enabled = True
        Me.M_Chart.Axis(StandardAxis.PrimaryY).PagingView = NumericPagingView
        Me.M_Chart.Axis(StandardAxis.PrimaryY).ScrollBar.Visible = True
        Me.M_Chart.Axis(StandardAxis.PrimaryY).ScrollBar.ScrollBarHeight = New NLength(SCROLLBAR_HIGH)
        Me.M_Chart.Axis(StandardAxis.PrimaryY).ScrollBar.ResetButton.Visible = False

        axisConfig2.OuterMajorTickStyle.LineStyle.Width = New NLength(1.5)
        axisConfig2.MinorTickCount = 1
        axisConfig2.InnerMajorTickStyle.Length = New NLength(0)
        axisConfig2.OuterMajorTickStyle.Length = New NLength(5)

        Me.M_Chart.Axis(StandardAxis.PrimaryY).ScaleConfigurator = axisConfig2


        Dim axisConfig3 As NLinearScaleConfigurator = New NLinearScaleConfigurator()
        ' The secondary Y axis is made visible and fixed to 0 to 100, the scale used by M_Line2 (0
        ' to 9) and M_Line7 (20 to 29).
        Me.M_Chart.Axis(StandardAxis.SecondaryY).Visible = True
        Me.M_Chart.Axis(StandardAxis.SecondaryY).View = New NRangeAxisView(New NRange1DD(0, 100))
        Me.NumericPagingViewSecondary = New NNumericAxisPagingView(New NRange1DD(0, 100))
        Me.NumericPagingViewSecondary.Enabled = True
        Me.M_Chart.Axis(StandardAxis.SecondaryY).PagingView = NumericPagingViewSecondary
        Me.M_Chart.Axis(StandardAxis.SecondaryY).ScrollBar.Visible = True
        Me.M_Chart.Axis(StandardAxis.SecondaryY).ScrollBar.ScrollBarHeight = New NLength(SCROLLBAR_HIGH)
        Me.M_Chart.Axis(StandardAxis.SecondaryY).ScrollBar.ResetButton.Visible = False

        axisConfig3.OuterMajorTickStyle.LineStyle.Width = New NLength(1.5)
        axisConfig3.MinorTickCount = 1
        axisConfig3.InnerMajorTickStyle.Length = New NLength(0)
        axisConfig3.OuterMajorTickStyle.Length = New NLength(5)

        Me.M_Chart.Axis(StandardAxis.SecondaryY).ScaleConfigurator = axisConfig3

        ' Both vertical axes dock to the front-left zone, each with a 5-unit gap.
        Dim dockAnchorNum0 As NDockAxisAnchor = New NDockAxisAnchor(AxisDockZone.FrontLeft)
        dockAnchorNum0.BeforeSpace = New NLength(5)
        Me.M_Chart.Axis(StandardAxis.PrimaryY).Anchor = dockAnchorNum0

        Dim dockAnchorNum2 As NDockAxisAnchor = New NDockAxisAnchor(AxisDockZone.FrontLeft)
        dockAnchorNum2.BeforeSpace = New NLength(5)
        Me.M_Chart.Axis(StandardAxis.SecondaryY).Anchor = dockAnchorNum2

        ' The scroll tool lets the mouse drive the axis scrollbars on the chart control.
        Dim axisScrollBarTool2D As New NAxisScrollTool()
        Me.NChartControl1.Controller.Tools.Add(axisScrollBarTool2D)

        ' The second chart is added as Charts(1); CreateModifiedChartControl depends on that index
        ' to place it in the printed copy.
        Me.M_Chart2 = New NCartesianChart()
        Me.M_Chart2.Projection.SetPredefinedProjection(PredefinedProjection.Normal)
        Me.NChartControl1.Charts.Add(Me.M_Chart2)
        Me.M_Chart2.Axis(StandardAxis.Depth).Visible = False
        Me.M_Chart2.BoundsMode = BoundsMode.Stretch

        ' A zero-width left wall keeps this chart's plot edge flush, so it lines up with the main
        ' chart below it.
        Me.M_Chart2.Wall(ChartWallType.Left).Width = 0.0F

        Me.M_Chart2.Location = New NPointL(New NLength(10, NRelativeUnit.ParentPercentage), New NLength(5, NRelativeUnit.ParentPercentage))
        Me.M_Chart2.Size = New NSizeL(New NLength(80, NRelativeUnit.ParentPercentage), New NLength(25, NRelativeUnit.ParentPercentage))

        Dim axisConfig22 As NLinearScaleConfigurator = New NLinearScaleConfigurator()
        ' The step series only takes the values 0 or 1; starting the range at -0.01 keeps the 0
        ' level just inside the plot rather than on its border.
        Me.M_Chart2.Axis(StandardAxis.PrimaryY).View = New NRangeAxisView(New NRange1DD(-0.01, 1))

        ' At most two major ticks on this short axis, with no rounding of the ends, so labels stay
        ' near 0 and 1.
        axisConfig22.MajorTickMode = MajorTickMode.AutoMaxCount
        axisConfig22.MaxTickCount = 2
        axisConfig22.RoundToTickMax = False
        axisConfig22.RoundToTickMin = False
        axisConfig22.OuterMajorTickStyle.LineStyle.Width = New NLength(1.5)

        axisConfig22.InnerMajorTickStyle.Length = New NLength(0)
        axisConfig22.OuterMajorTickStyle.Length = New NLength(5)

        Me.M_Chart2.Axis(StandardAxis.PrimaryY).ScaleConfigurator = axisConfig22
        ' The X axis of this chart is hidden; its range follows the main chart's time axis through
        ' the slave link set below.
        Me.M_Chart2.Axis(StandardAxis.PrimaryX).Visible = False

        Dim dockAnchor02 As NDockAxisAnchor = New NDockAxisAnchor(AxisDockZone.FrontLeft)
        dockAnchor02.BeforeSpace = New NLength(5)
        Me.M_Chart2.Axis(StandardAxis.PrimaryY).Anchor = dockAnchor02

        ' The left-side guideline aligns the left edges of both charts, so their plot areas start
        ' at the same horizontal position.
        Dim sideGuideline As NSideGuideline = New NSideGuideline(PanelSide.Left)
        sideGuideline.Targets.Add(Me.M_Chart)
        sideGuideline.Targets.Add(Me.M_Chart2)
        Me.NChartControl1.Document.RootPanel.Guidelines.Add(sideGuideline)

        ' Each X axis is a slave of the other, so scrolling or zooming time on either chart moves
        ' both and the step series stays aligned with the lines.
        Me.M_Chart.Axis(StandardAxis.PrimaryX).Slaves.Add(Me.M_Chart2.Axis(StandardAxis.PrimaryX))
        Me.M_Chart2.Axis(StandardAxis.PrimaryX).Slaves.Add(Me.M_Chart.Axis(StandardAxis.PrimaryX))


        ' add a background fill style
        Me.NChartControl1.BackgroundStyle.FillStyle = New NColorFillStyle(Color.Black)

        ' color the chart background
        Me.M_Chart.BackgroundFillStyle = New NColorFillStyle(Color.Black)

        ' configure the x axis labels + ruler + ticks
        axisConfig.RulerStyle.FillStyle = New NColorFillStyle(Color.WhiteSmoke)
        axisConfig.RulerStyle.BorderStyle.Color = Color.WhiteSmoke
        axisConfig.OuterMinorTickStyle.LineStyle.Color = Color.WhiteSmoke
        axisConfig.OuterMajorTickStyle.LineStyle.Color = Color.WhiteSmoke
        axisConfig.LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.WhiteSmoke)

        ' configure the primary vertical axis labels + ruler + ticks
        axisConfig2.RulerStyle.FillStyle = New NColorFillStyle(Color.Lime)
        axisConfig2.RulerStyle.BorderStyle.Color = Color.Lime
        axisConfig2.OuterMinorTickStyle.LineStyle.Color = Color.Lime
        axisConfig2.OuterMajorTickStyle.LineStyle.Color = Color.Lime
        axisConfig2.LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.Lime)


        ' configure the vertical axis labels + ruler + ticks
        axisConfig3.RulerStyle.FillStyle = New NColorFillStyle(Color.Lime)
        axisConfig3.RulerStyle.BorderStyle.Color = Color.Lime
        axisConfig3.OuterMinorTickStyle.LineStyle.Color = Color.Lime
        axisConfig3.OuterMajorTickStyle.LineStyle.Color = Color.Lime
        axisConfig3.LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.Lime)


        ' configure the back wall fill style and border
        Me.M_Chart.Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(Color.Black)
        Me.M_Chart.Wall(ChartWallType.Back).BorderStyle.Color = Color.Green
        ' chart2
        Me.M_Chart2.BackgroundFillStyle = New NColorFillStyle(Color.Black)
        Me.M_Chart2.Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(Color.Black)
        Me.M_Chart2.Wall(ChartWallType.Back).BorderStyle.Color = Color.Green

        ' configure the vertical axis labels + ruler + ticks of chart2
        axisConfig22.RulerStyle.FillStyle = New NColorFillStyle(Color.Lime)
        axisConfig22.RulerStyle.BorderStyle.Color = Color.Lime
        axisConfig22.OuterMajorTickStyle.LineStyle.Color = Color.Lime
        axisConfig22.LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.Lime)

        ' M_Line1, M_Line5 and M_Line6 use the primary Y axis (0 to 100000); M_Line2 and M_Line7
        ' are moved to the secondary axis below.
        Me.M_Line1 = CType(Me.M_Chart.Series.Add(SeriesType.Line), NLineSeries)
        Me.M_Line1.Name = "Realtime indicator 1"
        ' X values are supplied as dates on each tick, so points are placed by time rather than by
        ' index.
        Me.M_Line1.UseXValues = True
        ' Series mode draws each series as its own separate line.
        Me.M_Line1.MultiLineMode = MultiLineMode.Series

        Me.M_Line1.DataLabelStyle.Visible = False
        Me.M_Line1.Values.ValueFormatter = New NNumericValueFormatter("0.0")
        Me.M_Line1.BorderStyle.Color = Color.DarkOrange
        Me.M_Line1.BorderStyle.Width = New NLength(2, NGraphicsUnit.Pixel)
        Me.M_Line1.FillStyle = New NColorFillStyle(Color.DarkOrange)

        ' Gets random values from 50000 to 59999 on each tick, so it runs as a band above M_Line5
        ' on the same axis.
        Me.M_Line6 = CType(Me.M_Chart.Series.Add(SeriesType.Line), NLineSeries)
        Me.M_Line6.Name = "Realtime indicator 1"
        Me.M_Line6.UseXValues = True
        Me.M_Line6.MultiLineMode = MultiLineMode.Series

        Me.M_Line6.DataLabelStyle.Visible = False
        Me.M_Line6.Values.ValueFormatter = New NNumericValueFormatter("0.0")
        Me.M_Line6.BorderStyle.Color = Color.DarkOrange
        Me.M_Line6.BorderStyle.Width = New NLength(2, NGraphicsUnit.Pixel)
        Me.M_Line6.FillStyle = New NColorFillStyle(Color.DarkOrange)


        ' Gets random values from 0 to 9999 on each tick, plotted against the primary Y axis.
        Me.M_Line5 = CType(Me.M_Chart.Series.Add(SeriesType.Line), NLineSeries)
        Me.M_Line5.Name = "Realtime indicator 1"
        Me.M_Line5.UseXValues = True
        Me.M_Line5.MultiLineMode = MultiLineMode.Series

        Me.M_Line5.DataLabelStyle.Visible = False
        Me.M_Line5.Values.ValueFormatter = New NNumericValueFormatter("0.0")
        Me.M_Line5.BorderStyle.Color = Color.DarkOrange
        Me.M_Line5.BorderStyle.Width = New NLength(2, NGraphicsUnit.Pixel)
        Me.M_Line5.FillStyle = New NColorFillStyle(Color.DarkOrange)

        Me.M_Line7 = CType(Me.M_Chart.Series.Add(SeriesType.Line), NLineSeries)
        Me.M_Line7.Name = "Realtime indicator 1"
        ' Removing the series from the primary axis and adding it to the secondary one scales its
        ' 20 to 29 values against the 0 to 100 range.
        Me.M_Line7.DisplayOnAxis(StandardAxis.PrimaryY, False)
        Me.M_Line7.DisplayOnAxis(StandardAxis.SecondaryY, True)
        Me.M_Line7.UseXValues = True
        Me.M_Line7.MultiLineMode = MultiLineMode.Series

        Me.M_Line7.DataLabelStyle.Visible = False
        Me.M_Line7.Values.ValueFormatter = New NNumericValueFormatter("0.0")
        Me.M_Line7.BorderStyle.Color = Color.DarkOrange
        Me.M_Line7.BorderStyle.Width = New NLength(2, NGraphicsUnit.Pixel)
        Me.M_Line7.FillStyle = New NColorFillStyle(Color.DarkOrange)


        Me.M_Line2 = CType(Me.M_Chart.Series.Add(SeriesType.Line), NLineSeries)
        Me.M_Line2.Name = "Realtime indicator 2"
        ' Same axis switch as M_Line7; its 0 to 9 values sit near the bottom of the secondary
        ' scale.
        Me.M_Line2.DisplayOnAxis(StandardAxis.PrimaryY, False)
        Me.M_Line2.DisplayOnAxis(StandardAxis.SecondaryY, True)
        Me.M_Line2.UseXValues = True
        Me.M_Line2.MultiLineMode = MultiLineMode.Series

        Me.M_Line2.DataLabelStyle.Visible = False
        Me.M_Line2.Values.ValueFormatter = New NNumericValueFormatter("0.0")
        Me.M_Line2.BorderStyle.Color = Color.LimeGreen
        Me.M_Line2.BorderStyle.Width = New NLength(1, NGraphicsUnit.Pixel)
        Me.M_Line2.FillStyle = New NColorFillStyle(Color.LimeGreen)


        ' The step series lives on M_Chart2, so it is drawn in the upper panel; the "0" format
        ' matches its whole-number levels.
        Me.M_Line4 = CType(Me.M_Chart2.Series.Add(SeriesType.StepLine), NStepLineSeries)
        Me.M_Line4.Name = "Realtime indicator 3"
        Me.M_Line4.UseXValues = True

        Me.M_Line4.DataLabelStyle.Visible = False
        Me.M_Line4.Values.ValueFormatter = New NNumericValueFormatter("0")
        Me.M_Line4.BorderStyle.Color = Color.Yellow
        Me.M_Line4.BorderStyle.Width = New NLength(1, NGraphicsUnit.Pixel)
        Me.M_Line4.FillStyle = New NColorFillStyle(Color.Yellow)


        ' M_Line3 gets only two points and is never updated; with a transparent, zero-width line
        ' and no legend entry it is not seen, yet its points still lie in the chart's data.
        Me.M_Line3 = CType(Me.M_Chart.Series.Add(SeriesType.Line), NLineSeries)
        Me.M_Line3.Name = "fake"
        Me.M_Line3.Legend.Mode = SeriesLegendMode.None
        Me.M_Line3.UseXValues = True
        Me.M_Line3.MultiLineMode = MultiLineMode.Series

        Me.M_Line3.DataLabelStyle.Visible = False
        Me.M_Line3.BorderStyle.Color = Color.Transparent
        Me.M_Line3.BorderStyle.Width = New NLength(0, NGraphicsUnit.Pixel)

        ' add series point
        Me.M_Line3.XValues.Add(StartDate)
        ' Both points sit at value 0; the first at StartDate and the second, added next, at the
        ' current time plus 120 seconds, about 130 seconds after StartDate.
        Me.M_Line3.Values.Add(0)

        Me.M_Line3.XValues.Add(DateAdd(DateInterval.Second, DATETIME_SPAN_VALUE, Date.Now))
        Me.M_Line3.Values.Add(0)

        ' Start generating values
        Me.CheckBoxEnableGen.Checked = True

        ' Remove all charts
        Me.NChartControl2.Clear()

        ' Remove any existing panels + guidelines
        Me.NChartControl2.Charts.Clear()


        ' The display's control uses the form's back color with no frame, so only the black
        ' display panel itself stands out.
        Me.NChartControl2.BackgroundStyle.FillStyle = New NColorFillStyle(BackColor)
        Me.NChartControl2.BackgroundStyle.FrameStyle.Visible = False

        ' Create the numeric display
        m_NumericDisplay1 = New NNumericDisplayPanel()
        ' Nine fixed cells with the "#0.000" format fit a value such as -999.990, shown as sign,
        ' three digits, point and three decimals.
        m_NumericDisplay1.Size = New NSizeL(200, 60)

        m_NumericDisplay1.Dock = DockStyle.Fill
        m_NumericDisplay1.Value = 0
        m_NumericDisplay1.CellCountMode = DisplayCellCountMode.Fixed
        m_NumericDisplay1.CellCount = 9
        m_NumericDisplay1.Padding = New NMarginsL(10, 10, 10, 10)
        m_NumericDisplay1.BackgroundFillStyle = New NColorFillStyle(Color.Black)

        ' the sign options control how the sign is displayed
        m_NumericDisplay1.AttachSignToNumber = False
        ' The sign shows only for negative values and sits apart from the digits.
        m_NumericDisplay1.SignMode = DisplaySignMode.NegativeOnly

        ' Set some props
        m_NumericDisplay1.DisplayStyle = DisplayStyle.Round
        m_NumericDisplay1.CellSize = New NSizeL(15, 30)
        m_NumericDisplay1.SegmentWidth = New NLength(2.5)
        m_NumericDisplay1.LitFillStyle = New NColorFillStyle(Color.GreenYellow)
        ' Unlit segments are drawn half transparent, so the digit outlines stay faintly visible.
        m_NumericDisplay1.DimFillStyle.SetTransparencyPercent(50)

        ' Set a custom value format
        m_NumericDisplay1.ValueFormatter = New NNumericValueFormatter("#0.000")

        ' This is optional
        m_NumericDisplay1.DecimalCellSize = New NSizeL(10, 20)
        m_NumericDisplay1.DecimalSegmentWidth = New NLength(2)
        m_NumericDisplay1.DecimalLitFillStyle = New NColorFillStyle(Color.Red)
        m_NumericDisplay1.DecimalDimFillStyle.SetTransparencyPercent(50)

        ' Set a gel effect
        m_NumericDisplay1.PaintEffect = New NGelEffectStyle()
        ' Add the numeric display to the panels collection
        Me.NChartControl2.Panels.Add(m_NumericDisplay1)


    End Sub

    ''' <summary>
    ''' Runs once per timer interval while the check box is checked. Each live series gets one point
    ''' stamped with the current time, then both controls are redrawn.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Add a new value
        Me.M_Line1.XValues.Add(Date.Now)
        Using currentProcess As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
            ' Paged memory of this process in kilobytes; VB's "/" returns a Double, so 52,428,800
            ' bytes gives 51200.
            Me.M_Line1.Values.Add(currentProcess.PagedMemorySize64 / 1024)
        End Using

        Me.M_Line5.XValues.Add(Date.Now)
        ' rand.Next(10000) returns 0 to 9999.
        Me.M_Line5.Values.Add(rand.Next(10000))

        Me.M_Line6.XValues.Add(Date.Now)
        ' Offsets the same 0 to 9999 range by 50000, giving 50000 to 59999.
        Me.M_Line6.Values.Add(rand.Next(10000) + 50000)

        Me.M_Line7.XValues.Add(Date.Now)
        ' 20 to 29, plotted on the secondary axis.
        Me.M_Line7.Values.Add(rand.Next(10) + 20)

        ' 0 to 9, plotted on the secondary axis.
        Me.M_Line2.XValues.Add(Date.Now)
        Me.M_Line2.Values.Add(rand.Next(10))

        ' NextDouble is in [0, 1), so the value is in [-1000, 1000) rounded to two decimals; for
        ' example 0.75 gives 500.00.
        m_NumericDisplay1.Value = Math.Round(rand.NextDouble * 2000.0 - 1000, 2)
        ' counter starts at 0, so the first tick always takes this branch and gives the step
        ' series its first value. Later, counter runs 1 to 19 through the Else branch and a new
        ' random 0 or 1 appears when it reaches 20.
        If counter Mod 20 = 0 Then
            Me.M_Line4.XValues.Add(Date.Now)
            Me.M_Line4.Values.Add(rand.Next(2))
            counter = 0
        Else
            ' Repeats the last level so the step line stays flat between changes; this relies on
            ' the step series already holding a value, which the first tick guarantees.
            Me.M_Line4.XValues.Add(Date.Now)
            Me.M_Line4.Values.Add(Me.M_Line4.Values(Me.M_Line4.Values.Count - 1))
        End If

        ' Refresh the charts
        Me.NChartControl1.Refresh()
        Me.NChartControl2.Refresh()
        ' Incremented after the branch, so the reset to 0 above becomes 1 here and the next new
        ' level comes 20 ticks later.
        counter += 1

    End Sub

    ''' <summary>
    ''' Data generation is on exactly while the check box is checked; the constructor sets it
    ''' checked, which starts the timer.
    ''' </summary>
    Private Sub CheckBoxEnableGen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxEnableGen.CheckedChanged
        ' Enable the timer
        Me.Timer1.Enabled = Me.CheckBoxEnableGen.Checked
    End Sub

    ''' <summary>
    ''' Replaces every paging view with new ones built from the same starting values as the
    ''' constructor, discarding any scroll or zoom the user applied.
    ''' </summary>
    Private Sub ButtonResetZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonResetZoom.Click
        ' StartDate is unchanged, so the time window returns to the first 120 seconds, not to the
        ' latest data.
        Me.DateTimePagingView = New NDateTimeAxisPagingView(StartDate, New NDateTimeSpan(DATETIME_SPAN_VALUE, NDateTimeUnit.Second))
        Me.DateTimePagingView.Enabled = True
        Me.M_Chart.Axis(StandardAxis.PrimaryX).PagingView = DateTimePagingView

        Me.NumericPagingView = New NNumericAxisPagingView(New NRange1DD(0, 100000))
        Me.NumericPagingView.Enabled = True
        Me.M_Chart.Axis(StandardAxis.PrimaryY).PagingView = NumericPagingView

        Me.NumericPagingViewSecondary = New NNumericAxisPagingView(New NRange1DD(0, 100))
        Me.NumericPagingViewSecondary.Enabled = True
        Me.M_Chart.Axis(StandardAxis.SecondaryY).PagingView = NumericPagingViewSecondary

        ' ensure refresh after the change of the view
        Me.NChartControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Prints a restyled copy so the live, black-themed chart on screen is not altered.
    ''' </summary>
    Private Sub ButtonPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrint.Click
        ' Create the modified chart control that will be printed
        Dim modifiedChartControl As NChartControl = CreateModifiedChartControl()

        ' Modify the default print settings
        Dim printManager As NPrintManager = modifiedChartControl.PrintManager
        ' Landscape suits the wide, stacked layout of the printed copy.
        printManager.PageSettings.Landscape = True
        printManager.ShowPrintPreview()
        ' The copy exists only for this preview, so it is disposed once the preview returns.
        modifiedChartControl.Dispose()
    End Sub

    ''' <summary>
    ''' Builds an independent copy of NChartControl1 by saving its state to a binary stream and
    ''' loading it into a new control, then restyles the copy for print. The caller owns the
    ''' returned control and disposes it.
    ''' </summary>
    Private Function CreateModifiedChartControl() As NChartControl
        Dim stream As New System.IO.MemoryStream()
        ' Captures the current charts, series data and styles in binary form.
        Me.NChartControl1.Serializer.SaveControlStateToStream(stream, PersistencyFormat.Binary, Nothing)
        ' The stream position is at the end after saving; rewinding is required or the load would
        ' find no data to read.
        stream.Seek(0, System.IO.SeekOrigin.Begin)

        Dim chartControlForPrinting As New NChartControl()

        ' After loading, the copy has the same chart order as the original: Charts(0) is the main
        ' chart and Charts(1) is M_Chart2.
        chartControlForPrinting.Serializer.LoadControlStateFromStream(stream, PersistencyFormat.Binary, Nothing)

        ' Add and configure the header
        Dim header As NLabel = chartControlForPrinting.Labels.AddHeader("Demo graphique")

        header.TextStyle.FontStyle = New NFontStyle("Times New Roman", 18, FontStyle.Italic)
        header.ContentAlignment = ContentAlignment.BottomCenter
        header.Location = New NPointL(New NLength(50, NRelativeUnit.ParentPercentage), New NLength(0, NRelativeUnit.ParentPercentage))

        ' enable legends
        chartControlForPrinting.Legends(0).Visible = True
        ' The on-screen legend is hidden; the printed copy shows it in the glossy style.
        chartControlForPrinting.Legends(0).SetPredefinedLegendStyle(PredefinedLegendStyle.Glossy)
        ' Modify the location and size of the charts of the chart control
        ' to arrange them nicely
        chartControlForPrinting.Charts(1).Location = New NPointL(New NLength(0, NRelativeUnit.ParentPercentage), New NLength(6, NRelativeUnit.ParentPercentage))
        chartControlForPrinting.Charts(1).Size = New NSizeL(New NLength(100, NRelativeUnit.ParentPercentage), New NLength(24, NRelativeUnit.ParentPercentage))

        chartControlForPrinting.Charts(0).Location = New NPointL(New NLength(0, NRelativeUnit.ParentPercentage), New NLength(33, NRelativeUnit.ParentPercentage))
        chartControlForPrinting.Charts(0).Size = New NSizeL(New NLength(100, NRelativeUnit.ParentPercentage), New NLength(58, NRelativeUnit.ParentPercentage))
        ' Modify the chart control background
        chartControlForPrinting.BackgroundStyle.FillStyle = New NColorFillStyle(Color.White)
        chartControlForPrinting.Charts(0).BackgroundFillStyle = New NColorFillStyle(Color.White)
        ' Axis parts drawn in WhiteSmoke for the black screen would vanish on white, so the time
        ' axis ruler, ticks and labels are turned black.
        chartControlForPrinting.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator.RulerStyle.FillStyle = New NColorFillStyle(Color.Black)
        chartControlForPrinting.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator.RulerStyle.BorderStyle.Color = Color.Black
        ' The cast is needed to reach the minor tick and label styles of the date-time
        ' configurator set in the constructor.
        CType(chartControlForPrinting.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator, NDateTimeScaleConfigurator).OuterMinorTickStyle.LineStyle.Color = Color.Black
        chartControlForPrinting.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator.OuterMajorTickStyle.LineStyle.Color = Color.Black
        CType(chartControlForPrinting.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator, NDateTimeScaleConfigurator).LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.Black)

        chartControlForPrinting.Charts(0).Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(Color.White)
        chartControlForPrinting.Charts(1).BackgroundFillStyle = New NColorFillStyle(Color.White)
        chartControlForPrinting.Charts(1).Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(Color.White)

        ' Scrollbars only serve interaction, so they are hidden on every axis that showed one in
        ' the copy.
        chartControlForPrinting.Charts(0).Axis(StandardAxis.PrimaryX).ScrollBar.Visible = False
        chartControlForPrinting.Charts(0).Axis(StandardAxis.PrimaryY).ScrollBar.Visible = False

        chartControlForPrinting.Charts(0).Axis(StandardAxis.SecondaryY).ScrollBar.Visible = False

        chartControlForPrinting.Charts(1).Axis(StandardAxis.PrimaryY).ScrollBar.Visible = False

        ' Refreshes the copy so the restyling is applied before it is handed to the print manager.
        chartControlForPrinting.Refresh()

        Return chartControlForPrinting
    End Function

End Class
