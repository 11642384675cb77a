' Builds a real-time monitoring form with two stacked Cartesian charts in one chart control and a
' seven-segment numeric readout in a second control, then feeds them random samples on each timer
' tick. The constructor configures every axis, paging view, scroll bar, colour and series before
' the timer starts, and the tick handler appends points stamped with the current time. The two
' charts' X axes are slaved to each other and a left side guideline lines up their plot areas. A
' ruler-range handler rescales the upper chart's other Y axes to follow the primary Y axis. The
' reset button rebuilds the paging views, and printing works on a serialized copy of the control
' recoloured for white paper.
Imports Nevron.Chart.WinForm
Imports Nevron.Chart
Imports Nevron.GraphicsCore
Imports Nevron.Dom
Imports Nevron.UI.WinForm.Controls
Imports Nevron
Imports Nevron.UI

Public Class FormSyncYaxis
    ''' <summary>
    ''' Width in seconds of the visible time window, used by the initial X paging view, by the reset
    ''' handler and for the end point of the invisible series. With StartDate ten seconds before
    ''' construction, the window first covers 10 s in the past to 110 s ahead.
    ''' </summary>
    Const DATETIME_SPAN_VALUE As Integer = 120
    ''' <summary>
    ''' Thickness given to every axis scroll bar of the upper chart.
    ''' </summary>
    Const SCROLLBAR_HIGH As Integer = 6

    ''' <summary>
    ''' Upper chart, taken from the control's first chart. It holds both Y scales and the three line
    ''' series.
    ''' </summary>
    Private M_Chart As NChart
    ''' <summary>
    ''' Lower chart, added as the control's second chart. It carries only the step series, and its
    ''' hidden X axis follows the upper one.
    ''' </summary>
    Private M_Chart2 As NChart
    Private M_Line1 As NLineSeries
    Private M_Line2 As NLineSeries
    Private M_Line3 As NLineSeries

    ''' <summary>
    ''' Step series on the lower chart whose values are 0 or 1. The value can change only on every
    ''' third tick.
    ''' </summary>
    Private M_Line4 As NStepLineSeries

    ''' <summary>
    ''' Paging views are kept as fields so the reset handler can replace them. The secondary one is
    ''' first created by that handler.
    ''' </summary>
    Private DateTimePagingView As NDateTimeAxisPagingView
    Private NumericPagingView As NNumericAxisPagingView
    Private NumericPagingViewSecondary As NNumericAxisPagingView
    ''' <summary>
    ''' Fixed origin of the X window. Reset returns the view here, not to the current time.
    ''' </summary>
    Private StartDate As Date
    ''' <summary>
    ''' Tick counter for the step series. It is set back to zero whenever a new step value is drawn.
    ''' </summary>
    Private counter As Integer = 0
    Private m_NumericDisplay1 As NNumericDisplayPanel

    ''' <summary>
    ''' One Random instance shared by all ticks, so it is not reseeded between samples.
    ''' </summary>
    Private rand As New Random

    Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Dim license As New NLicense("YOUR-NEVRON-LICENSE-KEY")
        NLicenseManager.Instance.SetLicense(license)
        NLicenseManager.Instance.LockLicense = True


        ' Hide the legend
        NChartControl1.Legends(0).Visible = False

        ' Ajout du premier graphique
        ' Realtime Chart 
        '*****************************************************
        M_Chart = NChartControl1.Charts(0)
        ' The orthogonal projection draws the chart flat. Stretch bounds make it fill exactly the
        ' rectangle given by Location and Size.
        M_Chart.Projection.SetPredefinedProjection(PredefinedProjection.Orthogonal)
        M_Chart.BoundsMode = BoundsMode.Stretch
        ' The upper chart spans 10–90% of the width and 35–95% of the height, which leaves the
        ' 5–30% band for the lower chart.
        M_Chart.Location = New NPointL(New NLength(10, NRelativeUnit.ParentPercentage), New NLength(35, NRelativeUnit.ParentPercentage))
        M_Chart.Size = New NSizeL(New NLength(80, NRelativeUnit.ParentPercentage), New NLength(60, NRelativeUnit.ParentPercentage))

        ' Axe X
        '******************************************************
        'Créer une echelle date
        Dim dateTimeScale As New NDateTimeScaleConfigurator
        ' With rounding off, the axis ends sit exactly on the paging range instead of stretching
        ' to the next tick. The empty formatter-pair collection plus the fixed HH:mm:ss formatter
        ' gives every label that one format at any zoom level.
        With dateTimeScale
            .AutoLabels = True
            .RoundToTickMax = False
            .RoundToTickMin = False
            .DateTimeUnitFormatterPairs = New NDateTimeUnitFormatterPairCollection()
            .LabelValueFormatter = New NDateTimeValueFormatter("HH:mm:ss")
            .MinorTickCount = 1
            .OuterMajorTickStyle.LineStyle.Width = New NLength(1.5F)
            .InnerMinorTickStyle.Length = New NLength(0)
            .InnerMajorTickStyle.Length = New NLength(0)
            .OuterMajorTickStyle.Length = New NLength(5)
        End With

        ' The depth axis is hidden because the projection is flat.
        M_Chart.Axis(StandardAxis.Depth).Visible = False
        M_Chart.Axis(StandardAxis.PrimaryX).ScaleConfigurator = dateTimeScale

        ' The window starts ten seconds before now, so the first sample lands about 10/120 of the
        ' width in from the left edge.
        StartDate = DateAdd(DateInterval.Second, -10, Now)
        ' Shows a 120-second slice starting at StartDate. The scroll bar lets the user page to
        ' data outside it.
        DateTimePagingView = New NDateTimeAxisPagingView(StartDate, New NDateTimeSpan(DATETIME_SPAN_VALUE, NDateTimeUnit.Second))
        DateTimePagingView.Enabled = True
        M_Chart.Axis(StandardAxis.PrimaryX).PagingView = DateTimePagingView
        M_Chart.Axis(StandardAxis.PrimaryX).ScrollBar.Visible = True
        M_Chart.Axis(StandardAxis.PrimaryX).ScrollBar.ScrollBarHeight = New NLength(SCROLLBAR_HIGH)
        ' The built-in reset buttons are hidden, and ButtonResetZoom does the resetting instead.
        M_Chart.Axis(StandardAxis.PrimaryX).ScrollBar.ResetButton.Visible = False

        ' Docks the time axis under the plot with a 5-unit gap.
        Dim bottomAnchor As New NDockAxisAnchor(AxisDockZone.FrontBottom)
        bottomAnchor.BeforeSpace = New NLength(5)
        M_Chart.Axis(StandardAxis.PrimaryX).Anchor = bottomAnchor

        ' Created here but only filled in and assigned after the Y paging view is set up.
        Dim rangeScale As New NLinearScaleConfigurator
        ' Valeur Y gauche des limites, pour voir l'evolution de la serie
        M_Chart.Axis(StandardAxis.PrimaryY).View = New NRangeAxisView(New NRange1DD(-1000, 1000))

        ' The Y window of -1000..1000 matches the range of M_Line1's samples
        ' (NextDouble*2000-1000), so every random point fits at start.
        NumericPagingView = New NNumericAxisPagingView(New NRange1DD(-1000, 1000))
        NumericPagingView.Enabled = True
        M_Chart.Axis(StandardAxis.PrimaryY).PagingView = NumericPagingView
        M_Chart.Axis(StandardAxis.PrimaryY).ScrollBar.Visible = True
        M_Chart.Axis(StandardAxis.PrimaryY).ScrollBar.ScrollBarHeight = New NLength(SCROLLBAR_HIGH)
        M_Chart.Axis(StandardAxis.PrimaryY).ScrollBar.ResetButton.Visible = False

        With rangeScale
            .OuterMajorTickStyle.LineStyle.Width = New NLength(1.5F)
            .MinorTickCount = 1
            .RoundToTickMax = False
            .RoundToTickMin = False
            .InnerMajorTickStyle.Length = New NLength(0)
            .OuterMajorTickStyle.Length = New NLength(5)
        End With

        M_Chart.Axis(StandardAxis.PrimaryY).ScaleConfigurator = rangeScale

        ' Each time the primary Y ruler range changes, such as after a scroll or zoom,
        ' syncChart1YAxisRuler rescales the other Y axes by the same proportions.
        AddHandler M_Chart.Axis(StandardAxis.PrimaryY).Scale.RulerRangeChanged, AddressOf syncChart1YAxisRuler

        ' Axe Y droite des limites, pour voir l'evolution de la serie
        Dim rangeScale2 As New NLinearScaleConfigurator
        ' The secondary Y axis is turned on with a 0..100 view, matching M_Line2's samples from
        ' NextDouble*100.
        M_Chart.Axis(StandardAxis.SecondaryY).Visible = True
        M_Chart.Axis(StandardAxis.SecondaryY).View = New NRangeAxisView(New NRange1DD(0, 100))
        With rangeScale2
            .OuterMajorTickStyle.LineStyle.Width = New NLength(1.5F)
            .MinorTickCount = 1
            .RoundToTickMax = False
            .RoundToTickMin = False
            .InnerMajorTickStyle.Length = New NLength(0)
            .OuterMajorTickStyle.Length = New NLength(5)
        End With

        M_Chart.Axis(StandardAxis.SecondaryY).ScaleConfigurator = rangeScale2
        ' Both Y axes are docked into the same front-left zone, each with a 5-unit gap before it.
        Dim LeftAnchor As New NDockAxisAnchor(AxisDockZone.FrontLeft)
        LeftAnchor.BeforeSpace = New NLength(5)
        M_Chart.Axis(StandardAxis.PrimaryY).Anchor = LeftAnchor

        Dim secondaryYanchor As New NDockAxisAnchor(AxisDockZone.FrontLeft)
        secondaryYanchor.BeforeSpace = New NLength(5)
        M_Chart.Axis(StandardAxis.SecondaryY).Anchor = secondaryYanchor


        ' Add a scroll tool so that the user can scroll the treading chart
        NChartControl1.Controller.Tools.Add(New NAxisScrollTool)

        ' Ajout du deuxième graphique
        'Realtime Chart 
        '*****************************************************
        M_Chart2 = New NCartesianChart()

        ' Index order matters: this chart becomes Charts(1), and the print copy addresses the
        ' lower chart by that index and the upper one by 0.
        M_Chart2.Projection.SetPredefinedProjection(PredefinedProjection.Orthogonal)

        NChartControl1.Charts.Add(M_Chart2)
        M_Chart2.Axis(StandardAxis.Depth).Visible = False

        M_Chart2.BoundsMode = BoundsMode.Stretch

        ' The floor wall gets zero width.
        M_Chart2.Wall(ChartWallType.Floor).Width = 0

        ' Same horizontal span as the upper chart (10–90%), placed in the top band from 5% to 30%
        ' of the height.
        M_Chart2.Location = New NPointL(New NLength(10, NRelativeUnit.ParentPercentage), New NLength(5, NRelativeUnit.ParentPercentage))
        M_Chart2.Size = New NSizeL(New NLength(80, NRelativeUnit.ParentPercentage), New NLength(25, NRelativeUnit.ParentPercentage))

        ' Axe Y
        Dim rangeScale3 As New NLinearScaleConfigurator
        ' The view from -0.01 to 1 fits the 0/1 step values. The slight negative start keeps the 0
        ' level just above the bottom edge.
        M_Chart2.Axis(StandardAxis.PrimaryY).View = New NRangeAxisView(New NRange1DD(-0.01, 1))
        With rangeScale3
            ' AutoMinDistance with at most two major ticks keeps the short axis from crowding its
            ' labels.
            .MajorTickMode = MajorTickMode.AutoMinDistance
            .MaxTickCount = 2
            .RoundToTickMax = False
            .RoundToTickMin = False
            .OuterMajorTickStyle.LineStyle.Width = New NLength(1.5F)
            .InnerMajorTickStyle.Length = New NLength(0)
            .OuterMajorTickStyle.Length = New NLength(5)

        End With

        M_Chart2.Axis(StandardAxis.PrimaryY).ScaleConfigurator = rangeScale3
        ' The X axis is hidden here, but its range still follows the upper chart through the slave
        ' link below.
        M_Chart2.Axis(StandardAxis.PrimaryX).Visible = False

        Dim chart2primaryYanchor As New NDockAxisAnchor(AxisDockZone.FrontLeft)
        chart2primaryYanchor.BeforeSpace = New NLength(5)
        M_Chart2.Axis(StandardAxis.PrimaryY).Anchor = chart2primaryYanchor

        ' Synchronize the secondary axis(X) between the two area
        Dim sideGuideline As New NSideGuideline(PanelSide.Left)
        ' The side guideline aligns the left edges of both charts' plot areas, so the time
        ' positions line up vertically even if the Y labels differ in width.
        sideGuideline.Targets.Add(M_Chart)
        sideGuideline.Targets.Add(M_Chart2)
        NChartControl1.Document.RootPanel.Guidelines.Add(sideGuideline)


        ' Axe X synchro
        M_Chart.Axis(StandardAxis.PrimaryX).Slaves.Add(M_Chart2.Axis(StandardAxis.PrimaryX))
        M_Chart2.Axis(StandardAxis.PrimaryX).Slaves.Add(M_Chart.Axis(StandardAxis.PrimaryX))

        ' Change Theme
        '**********
        NChartControl1.BackgroundStyle.FillStyle = New NColorFillStyle(Color.Black)
        ' Dark theme for screen use. CreateModifiedChartControl turns much of it back to white for
        ' printing.
        M_Chart.BackgroundFillStyle = New NColorFillStyle(Color.Black)
        dateTimeScale.RulerStyle.FillStyle = New NColorFillStyle(Color.WhiteSmoke)
        dateTimeScale.RulerStyle.BorderStyle.Color = Color.WhiteSmoke
        dateTimeScale.OuterMinorTickStyle.LineStyle.Color = Color.WhiteSmoke
        dateTimeScale.OuterMajorTickStyle.LineStyle.Color = Color.WhiteSmoke
        dateTimeScale.LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.WhiteSmoke)
        rangeScale.RulerStyle.FillStyle = New NColorFillStyle(Color.Lime)
        rangeScale.RulerStyle.BorderStyle.Color = Color.Lime
        rangeScale.OuterMinorTickStyle.LineStyle.Color = Color.Lime
        rangeScale.OuterMajorTickStyle.LineStyle.Color = Color.Lime
        rangeScale.LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.Lime)

        rangeScale2.RulerStyle.FillStyle = New NColorFillStyle(Color.Lime)
        rangeScale2.RulerStyle.BorderStyle.Color = Color.Lime
        rangeScale2.OuterMinorTickStyle.LineStyle.Color = Color.Lime
        rangeScale2.OuterMajorTickStyle.LineStyle.Color = Color.Lime
        rangeScale2.LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.Lime)

        M_Chart.Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(Color.Black)
        M_Chart.Wall(ChartWallType.Back).BorderStyle.Color = Color.Green

        M_Chart2.BackgroundFillStyle = New NColorFillStyle(Color.Black)
        M_Chart2.Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(Color.Black)
        M_Chart2.Wall(ChartWallType.Back).BorderStyle.Color = Color.Green

        rangeScale3.RulerStyle.FillStyle = New NColorFillStyle(Color.Lime)
        rangeScale3.RulerStyle.BorderStyle.Color = Color.Lime
        rangeScale3.OuterMajorTickStyle.LineStyle.Color = Color.Lime
        rangeScale3.LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.Lime)

        ' Curve First realtime indicator
        ' **********
        M_Line1 = M_Chart.Series.Add(SeriesType.Line)
        M_Line1.Name = "Realtime indicator 1"
        M_Line1.UseXValues = True
        M_Line1.MultiLineMode = MultiLineMode.Series
        M_Line1.DataLabelStyle.Visible = False
        M_Line1.Values.ValueFormatter = New NNumericValueFormatter("0.0")
        M_Line1.BorderStyle.Color = Color.DarkOrange
        M_Line1.BorderStyle.Width = New NLength(2, NGraphicsUnit.Pixel)
        M_Line1.FillStyle = New NColorFillStyle(Color.DarkOrange)

        ' Curve Second realtime indicator
        ' **********
        M_Line2 = M_Chart.Series.Add(SeriesType.Line)
        M_Line2.Name = "Realtime indicator 2"

        ' M_Line2 uses only the secondary 0..100 scale.
        M_Line2.DisplayOnAxis(StandardAxis.PrimaryY, False)
        ' M_Line2 is plotted only against the secondary 0..100 axis.
        M_Line2.DisplayOnAxis(StandardAxis.SecondaryY, True)
        M_Line2.UseXValues = True
        M_Line2.MultiLineMode = MultiLineMode.Series
        M_Line2.DataLabelStyle.Visible = False
        M_Line2.Values.ValueFormatter = New NNumericValueFormatter("0.0")
        M_Line2.BorderStyle.Color = Color.LimeGreen
        M_Line2.BorderStyle.Width = New NLength(1, NGraphicsUnit.Pixel)
        M_Line2.FillStyle = New NColorFillStyle(Color.LimeGreen)

        ' Step Curve Third realtime indicator
        ' **********
        M_Line4 = M_Chart2.Series.Add(SeriesType.StepLine)
        M_Line4.Name = "Realtime indicator 3"
        M_Line4.UseXValues = True
        M_Line4.DataLabelStyle.Visible = False
        M_Line4.Values.ValueFormatter = New NNumericValueFormatter("0")
        M_Line4.BorderStyle.Color = Color.Yellow
        M_Line4.BorderStyle.Width = New NLength(1, NGraphicsUnit.Pixel)
        M_Line4.FillStyle = New NColorFillStyle(Color.Yellow)

        ' Fake Curve
        ' **********
        M_Line3 = M_Chart.Series.Add(SeriesType.Line)
        M_Line3.Name = "fake"
        M_Line3.Legend.Mode = SeriesLegendMode.None
        M_Line3.UseXValues = True
        M_Line3.MultiLineMode = MultiLineMode.Series
        M_Line3.DataLabelStyle.Visible = False
        M_Line3.BorderStyle.Color = Color.Transparent
        M_Line3.BorderStyle.Width = New NLength(0, NGraphicsUnit.Pixel)
        M_Line3.XValues.Add(StartDate)
        M_Line3.Values.Add(0)
        ' The end point lies 120 s after the current time, which is about 130 s after StartDate,
        ' so the data reaches past the window's right edge.
        M_Line3.XValues.Add(DateAdd(DateInterval.Second, DATETIME_SPAN_VALUE, Now))
        M_Line3.Values.Add(0)

        ' Start the generator
        '*****************************************************
        CheckBoxEnableGen.Checked = True

        ' Real time display
        NChartControl2.Clear()
        ' The second control is emptied of its default chart so that only the numeric panel is
        ' shown in it.
        NChartControl2.Charts.Clear()
        NChartControl2.BackgroundStyle.FillStyle = New NColorFillStyle(Me.BackColor)
        NChartControl2.BackgroundStyle.FrameStyle.Visible = False
        m_NumericDisplay1 = New NNumericDisplayPanel()
        m_NumericDisplay1.Size = New NSizeL(200, 60)
        m_NumericDisplay1.Dock = DockStyle.Fill
        m_NumericDisplay1.Value = 0
        m_NumericDisplay1.CellCountMode = DisplayCellCountMode.Fixed
        ' Nine fixed cells. Negative values get a sign. For example, 432.1789 is rounded to 432.18
        ' by the tick handler and shown as "432.180", so the third decimal is always 0.
        m_NumericDisplay1.CellCount = 9
        m_NumericDisplay1.Padding = New NMarginsL(10, 10, 10, 10)
        m_NumericDisplay1.BackgroundFillStyle = New NColorFillStyle(Color.Black)
        m_NumericDisplay1.AttachSignToNumber = False
        m_NumericDisplay1.SignMode = DisplaySignMode.OnlyNegative
        m_NumericDisplay1.DisplayStyle = DisplayStyle.SevenSegmentNarrow
        m_NumericDisplay1.CellSize = New NSizeL(15, 30)
        m_NumericDisplay1.SegmentWidth = New NLength(2.5F)

        m_NumericDisplay1.LitFillStyle = New NColorFillStyle(Color.GreenYellow)
        m_NumericDisplay1.DimFillStyle.SetTransparencyPercent(50)

        m_NumericDisplay1.ValueFormatter = New NNumericValueFormatter("#0.000")

        ' Define The Decimal Display Appearance
        m_NumericDisplay1.DecimalCellSize = New NSizeL(10, 20)
        ' Decimal digits are drawn in smaller, narrower cells and lit in red, so they stand apart
        ' from the integer part.
        m_NumericDisplay1.DecimalSegmentWidth = New NLength(2)

        m_NumericDisplay1.DecimalLitFillStyle = New NColorFillStyle(Color.Red)
        m_NumericDisplay1.DecimalDimFillStyle.SetTransparencyPercent(50)

        ' The panel is added to the second control, filling it because of its Fill dock.
        NChartControl2.Panels.Add(m_NumericDisplay1)

    End Sub

    ''' <summary>
    ''' Each tick appends one point, stamped with Now, to each of the three visible series and
    ''' updates the readout. It then redraws both controls. Points build up in the series, and this
    ''' handler removes none.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        M_Line1.XValues.Add(Now)
        ' Uniform in [-1000, 1000), within the primary Y window.
        M_Line1.Values.Add(rand.NextDouble() * 2000 - 1000)

        M_Line2.XValues.Add(Now)
        ' Uniform in [0, 100), within the secondary Y window.
        M_Line2.Values.Add(rand.NextDouble() * 100)

        m_NumericDisplay1.Value = Math.Round(rand.NextDouble() * 2000 - 1000, 2)

        ' Trace: on the first tick counter is 0, so a new value is drawn, counter is set to 0 and
        ' then raised to 1. Ticks at 1 and 2 repeat the last value, and at 3 a new one is drawn.
        ' The first tick always takes this branch, so the repeat branch always has a previous
        ' value to read.
        If counter Mod 3 = 0 Then
            M_Line4.XValues.Add(Now)
            ' Next(2) returns 0 or 1.
            M_Line4.Values.Add(rand.Next(2))
            counter = 0
        Else
            M_Line4.XValues.Add(Now)
            M_Line4.Values.Add(M_Line4.Values(M_Line4.Values.Count - 1))
        End If

        ' Refresh charts
        NChartControl1.Refresh()
        NChartControl2.Refresh()
        counter = counter + 1

    End Sub

    Private Sub CheckBoxEnableGen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxEnableGen.CheckedChanged

        ' The timer runs only while the box is checked. The constructor checks it, which starts
        ' generation.
        Timer1.Enabled = CheckBoxEnableGen.Checked

    End Sub

    ''' <summary>
    ''' Replaces all three paging views with new ones at their starting ranges. The X view goes back
    ''' to StartDate and its 120-second span, not to the latest data.
    ''' </summary>
    Private Sub ButtonResetZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonResetZoom.Click

        ' reset
        DateTimePagingView = New NDateTimeAxisPagingView(StartDate, New NDateTimeSpan(DATETIME_SPAN_VALUE, NDateTimeUnit.Second))
        DateTimePagingView.Enabled = True
        M_Chart.Axis(StandardAxis.PrimaryX).PagingView = DateTimePagingView

        NumericPagingView = New NNumericAxisPagingView(New NRange1DD(-1000, 1000))
        NumericPagingView.Enabled = True
        M_Chart.Axis(StandardAxis.PrimaryY).PagingView = NumericPagingView


        ' The secondary Y axis first gets a paging view here, with the 0..100 range used at
        ' construction.
        NumericPagingViewSecondary = New NNumericAxisPagingView(New NRange1DD(0, 100))
        NumericPagingViewSecondary.Enabled = True
        M_Chart.Axis(StandardAxis.SecondaryY).PagingView = NumericPagingViewSecondary


        ' Redraws the chart control so the new views show at once.
        NChartControl1.Refresh()

    End Sub

    ''' <summary>
    ''' Previews a landscape print of a modified copy of the chart control. The copy is disposed
    ''' once ShowPrintPreview returns.
    ''' </summary>
    Private Sub ButtonPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrint.Click
        Dim chartControl As NChartControl = CreateModifiedChartControl()
        Dim manager As NPrintManager = chartControl.PrintManager

        manager.PageSettings.Landscape = True

        manager.ShowPrintPreview()
        chartControl.Dispose()
    End Sub

    ''' <summary>
    ''' Works on a copy so the print-only layout and colours leave the on-screen charts untouched.
    ''' The copy is made by saving the live control's state and loading it into a fresh control.
    ''' </summary>
    Private Function CreateModifiedChartControl() As NChartControl
        Dim stream As IO.MemoryStream = New IO.MemoryStream()
        Me.NChartControl1.Serializer.SaveControlStateToStream(stream, Nevron.Serialization.PersistencyFormat.Binary, Nothing)

        ' Rewinds the stream after writing. Otherwise loading would start reading at the end of
        ' the stream.
        stream.Seek(0, IO.SeekOrigin.Begin)

        Dim chartControl As New NChartControl()
        chartControl.Serializer.LoadControlStateFromStream(stream, Nevron.Serialization.PersistencyFormat.Binary, Nothing)

        ' Add a header in Times New Roman
        Dim title As NLabel = chartControl.Labels.AddHeader("Demo graphique")
        title.TextStyle.FontStyle = New NFontStyle("Times New Roman", 18, FontStyle.Italic)
        title.ContentAlignment = System.Drawing.ContentAlignment.BottomCenter

        title.Location = New NPointL(New NLength(50, NRelativeUnit.ParentPercentage), New NLength(0, NRelativeUnit.ParentPercentage))

        ' Unlike the screen view, the printout shows the legend on the left.
        chartControl.Legends(0).Visible = True
        chartControl.Legends(0).SetPredefinedLegendStyle(PredefinedLegendStyle.Left)

        ' The lower chart spans the full width from 6% to 30% of the height, below the header. The
        ' upper chart follows from 33% to 91%.
        chartControl.Charts(1).Location = New NPointL(New NLength(0, NRelativeUnit.ParentPercentage), New NLength(6, NRelativeUnit.ParentPercentage))
        chartControl.Charts(1).Size = New NSizeL(New NLength(100, NRelativeUnit.ParentPercentage), New NLength(24, NRelativeUnit.ParentPercentage))


        chartControl.Charts(0).Location = New NPointL(New NLength(0, NRelativeUnit.ParentPercentage), New NLength(33, NRelativeUnit.ParentPercentage))
        chartControl.Charts(0).Size = New NSizeL(New NLength(100, NRelativeUnit.ParentPercentage), New NLength(58, NRelativeUnit.ParentPercentage))
        ' Set the background color to white
        chartControl.BackgroundStyle.FillStyle = New NColorFillStyle(Color.White)
        chartControl.Charts(0).BackgroundFillStyle = New NColorFillStyle(Color.White)
        ' The dark-theme WhiteSmoke ruler, ticks and labels are turned black for white paper. The
        ' casts rely on the copied X axis still carrying the NDateTimeScaleConfigurator assigned
        ' in the constructor.
        chartControl.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator.RulerStyle.FillStyle = New NColorFillStyle(Color.Black)
        chartControl.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator.RulerStyle.BorderStyle.Color = Color.Black
        CType(chartControl.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator, NDateTimeScaleConfigurator).OuterMinorTickStyle.LineStyle.Color = Color.Black
        chartControl.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator.OuterMajorTickStyle.LineStyle.Color = Color.Black
        CType(chartControl.Charts(0).Axis(StandardAxis.PrimaryX).ScaleConfigurator, NDateTimeScaleConfigurator).LabelStyle.TextStyle.FillStyle = New NColorFillStyle(Color.Black)
        chartControl.Charts(0).Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(Color.White)
        chartControl.Charts(1).BackgroundFillStyle = New NColorFillStyle(Color.White)
        chartControl.Charts(1).Wall(ChartWallType.Back).FillStyle = New NColorFillStyle(Color.White)

        ' Scroll bars are interactive only, so they are hidden on paper.
        chartControl.Charts(0).Axis(StandardAxis.PrimaryX).ScrollBar.Visible = False
        chartControl.Charts(0).Axis(StandardAxis.PrimaryY).ScrollBar.Visible = False
        chartControl.Charts(0).Axis(StandardAxis.SecondaryY).ScrollBar.Visible = False
        chartControl.Charts(1).Axis(StandardAxis.PrimaryY).ScrollBar.Visible = False
        chartControl.Refresh()

        Return chartControl
    End Function

    ''' <summary>
    ''' Document.Calculate is run first so the view and ruler ranges read below reflect the current
    ''' layout.
    ''' </summary>
    Private Sub syncChart1YAxisRuler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' calcul charts
        NChartControl1.Document.Calculate()

        Dim chart1 As NChart = NChartControl1.Charts(0)
        Dim chart1YAxisViewRange As NRange1DD = chart1.Axis(StandardAxis.PrimaryY).ViewRange
        Dim chart1YAxisRulerRange As NRange1DD = chart1.Axis(StandardAxis.PrimaryY).Scale.RulerRange
        ' Finds where the ruler ends fall within the primary view as fractions. For example, view
        ' -1000..1000 with ruler -500..500 gives 0.25 and 0.75.
        Dim beginFactor As Double = chart1YAxisViewRange.GetValueFactor(chart1YAxisRulerRange.Begin)
        Dim endFactor As Double = chart1YAxisViewRange.GetValueFactor(chart1YAxisRulerRange.[End])

        For Each axis As NAxis In chart1.Axes

            ' Skips the primary Y axis itself and any non-Y axes.
            If Not axis.AxisId = StandardAxis.PrimaryY AndAlso axis.AxisOrientation = AxisOrientation.Y Then
                ' ZoomIn
                Dim viewRange As NRange1DD = axis.ViewRange, delta As Double = viewRange.[End] - viewRange.Begin, begin As Double = viewRange.Begin + beginFactor * delta, [end] As Double = viewRange.Begin + endFactor * delta
                ' Applies the same fractions to this axis's own view. With the factors above and a
                ' 0..100 view, it zooms to 25..75. The tiny last argument allows very narrow
                ' ranges.
                axis.PagingView.ZoomIn(New NRange1DD(begin, [end]), 0.0000001)
            End If
        Next axis

        ' Redraws the control so the rescaled axes show.
        NChartControl1.Refresh()

    End Sub

End Class
