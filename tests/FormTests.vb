<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The four windows, built by their constructors as the program builds them, and their
''' jobs: the live trend, the pause, the scroll bars, the axis reset, the Y sync and the print copy.</summary>
Public Class FormTests
    ''' <summary>
    ''' NonPublic with Instance lets reflection reach the forms' private fields and properties and
    ''' the protected OnTick and mouse methods. These flags do not match public members.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Creates the window the way the start does, from its class name.</summary>
    Private Shared Function Open(ByVal name As String) As Form
        ' The type is looked up by full name in the assembly that holds Form2, under the
        ' essaiTrend namespace. Passing True makes an unknown name throw instead of giving
        ' Nothing. The parameterless constructor runs, so the window is built but not shown.
        Return CType(Activator.CreateInstance(GetType(Form2).Assembly.GetType("essaiTrend." & name, True)), Form)
    End Function

    ''' <summary>A control, timer or series of a form, by its name in the form.</summary>
    Private Shared Function Member(ByVal form As Form, ByVal name As String) As Object
        Dim field As FieldInfo = form.GetType().GetField(name, Flags)
        ' A field of that name wins. Otherwise a non-public instance property is read, and if
        ' neither exists GetProperty gives Nothing, so the next line throws a
        ' NullReferenceException and the test fails.
        If field IsNot Nothing Then Return field.GetValue(form)
        Return form.GetType().GetProperty(name, Flags).GetValue(form)
    End Function

    Private Shared Function ChartOf(ByVal form As Form) As NChartControl
        Return CType(Member(form, "NChartControl1"), NChartControl)
    End Function

    ''' <summary>Raises Timer1's Tick, as one second of running does.</summary>
    Private Shared Sub Tick(ByVal form As Form, Optional ByVal times As Integer = 1)
        For i As Integer = 1 To times
            ' OnTick is protected on the Windows Forms Timer, so it is invoked by reflection. This
            ' raises Tick at once on the test thread, whatever the interval and whether or not the
            ' timer is enabled.
            GetType(Timer).GetMethod("OnTick", Flags).Invoke(Member(form, "Timer1"), {EventArgs.Empty})
        Next
    End Sub

    Private Shared Function Seconds(ByVal range As NRange1DD) As Double
        ' Time ranges hold OLE automation dates counted in days; for example, a range 120 / 86400
        ' ≈ 0.0013889 days wide gives 120 seconds.
        Return (Date.FromOADate(range.End) - Date.FromOADate(range.Begin)).TotalSeconds
    End Function

    <Theory, InlineData("Form2"), InlineData("FormSyncYaxis"), InlineData("essaiLinearGauge"), InlineData("FormBug0value")>
    Public Sub WindowOpensWithItsCharts(ByVal name As String)
        Using form As Form = Open(name)
            form.Show()
            ' Show raises Load, and DoEvents handles queued window messages before the title, the
            ' first chart's series and the running timer are checked.
            Application.DoEvents()
            Assert.True(form.Visible)
            Assert.Equal("Demo graphique", form.Text)
            Assert.NotEmpty(ChartOf(form).Charts(0).Series)
            Assert.True(CType(Member(form, "Timer1"), Timer).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Form2TickAddsAPointToEachSeriesInItsRange()
        Using form As New Form2()
            Tick(form)
            ' Each series name maps to the inclusive bounds its first value must fall in; for
            ' M_Line1 this only requires a value that is not negative.
            Dim ranges As New Dictionary(Of String, Double()) From {{"M_Line5", {0, 9999}}, {"M_Line6", {50000, 59999}}, {"M_Line7", {20, 29}}, {"M_Line2", {0, 9}}, {"M_Line4", {0, 1}}, {"M_Line1", {0, Double.MaxValue}}}
            For Each pair As KeyValuePair(Of String, Double()) In ranges
                Dim series As NSeries = CType(Member(form, pair.Key), NSeries)
                Assert.Equal(1, series.Values.Count)
                ' The X value stored with each point must be a Date, not a number.
                Assert.IsType(Of Date)(series.XValues(0))
                Assert.InRange(CDbl(series.Values(0)), pair.Value(0), pair.Value(1))
            Next
            Assert.InRange(CType(Member(form, "m_NumericDisplay1"), NNumericDisplayPanel).Value, -1000, 1000)
        End Using
    End Sub

    <Theory, InlineData("FormSyncYaxis"), InlineData("essaiLinearGauge")>
    Public Sub TickAddsAPointToBothLinesTheStepAndTheDisplay(ByVal name As String)
        Using form As Form = Open(name)
            Tick(form)
            ' Both windows are checked with the same series names and bounds. Only the step series
            ' M_Line4 is also required to hold exactly one X value.
            Assert.InRange(CDbl(CType(Member(form, "M_Line1"), NSeries).Values(0)), -1000, 1000)
            Assert.InRange(CDbl(CType(Member(form, "M_Line2"), NSeries).Values(0)), 0, 100)
            Assert.InRange(CDbl(CType(Member(form, "M_Line4"), NSeries).Values(0)), 0, 1)
            Assert.Equal(1, CType(Member(form, "M_Line4"), NSeries).XValues.Count)
            Assert.InRange(CType(Member(form, "m_NumericDisplay1"), NNumericDisplayPanel).Value, -1000, 1000)
        End Using
    End Sub

    <Fact>
    Public Sub EssaiLinearGaugeTickMovesTheMarker()
        Using form As New essaiLinearGauge()
            Tick(form)
            Dim gauge As NChartControl = CType(Member(form, "NChartControl3"), NChartControl)
            ' After one tick, the first indicator on the gauge's first panel must sit at exactly
            ' -1 or 0.
            Assert.Contains(CType(gauge.Panels(0), NLinearGaugePanel).Indicators(0).Value, {-1.0, 0.0})
        End Using
    End Sub

    <Fact>
    Public Sub FormBug0valueTickAddsAStepValueWithoutXValue()
        Using form As New FormBug0value()
            Tick(form, 2)
            Dim series As NSeries = ChartOf(form).Charts(0).Series(0)
            ' Two ticks give two values while XValues stays empty; each value must convert to 0 or
            ' 1.
            Assert.Equal(2, series.Values.Count)
            Assert.Empty(series.XValues)
            Assert.All(series.Values, Sub(v) Assert.Contains(CInt(v), {0, 1}))
        End Using
    End Sub

    <Theory, InlineData("Form2", 20), InlineData("FormSyncYaxis", 3), InlineData("essaiLinearGauge", 3)>
    Public Sub StepSeriesKeepsItsLevelBetweenDraws(ByVal name As String, ByVal period As Integer)
        Using form As Form = Open(name)
            ' Here period is the number of ticks between level changes of the step series in the
            ' second chart. For example, with period 3 there are 7 ticks and 7 values, and values
            ' 1, 2, 4 and 5 must equal the one before them, while 3 and 6 may change.
            Tick(form, 2 * period + 1)
            Dim values As NDataSeries = ChartOf(form).Charts(1).Series(0).Values
            Assert.Equal(2 * period + 1, values.Count)
            For i As Integer = 1 To values.Count - 1
                If i Mod period <> 0 Then Assert.Equal(CDbl(values(i - 1)), CDbl(values(i)))
            Next
        End Using
    End Sub

    <Theory, InlineData("Form2"), InlineData("FormSyncYaxis"), InlineData("essaiLinearGauge"), InlineData("FormBug0value")>
    Public Sub UncheckingTheGeneratorPausesAndKeepsThePoints(ByVal name As String)
        Using form As Form = Open(name)
            Dim generator As CheckBox = CType(Member(form, "CheckBoxEnableGen"), CheckBox), timer As Timer = CType(Member(form, "Timer1"), Timer)
            Tick(form)
            ' Setting Checked raises CheckedChanged synchronously, so the timer state can be
            ' checked right away. The one point from the earlier tick must survive the pause.
            generator.Checked = False
            Assert.False(timer.Enabled)
            Assert.Equal(1, ChartOf(form).Charts(0).Series(0).Values.Count)
            generator.Checked = True
            Assert.True(timer.Enabled)
        End Using
    End Sub

    <Theory, InlineData("Form2"), InlineData("FormSyncYaxis"), InlineData("essaiLinearGauge")>
    Public Sub DraggingTheTimeScrollBarScrollsBothCharts(ByVal name As String)
        Using form As Form = Open(name)
            form.Show()
            Dim control As NChartControl = ChartOf(form)
            ' Refresh paints the control before the axis range and its scroll bar thumb are read.
            control.Refresh()
            Dim axis As NAxis = control.Charts(0).Axis(StandardAxis.PrimaryX)
            Dim before As NRange1DD = axis.Scale.RulerRange
            ' The first page must span 120 seconds, compared to 3 decimal places.
            Assert.Equal(120, Seconds(before), 3)
            Dim thumb As RectangleF = CType(GetType(NAxis).GetField("Thumb", Flags).GetValue(axis), RectangleF)
            ' The drag starts at the centre of the thumb rectangle, read from a non-public field
            ' of NAxis.
            Dim x As Integer = CInt(thumb.X + thumb.Width / 2), y As Integer = CInt(thumb.Y + thumb.Height / 2)
            ' Each entry pairs a protected Control method with an X offset: press at the thumb
            ' centre, then move and release 40 pixels to the right.
            For Each e As String() In {({"OnMouseDown", "0"}), ({"OnMouseMove", "40"}), ({"OnMouseUp", "40"})}
                GetType(Control).GetMethod(e(0), Flags).Invoke(control, {New MouseEventArgs(MouseButtons.Left, 1, x + CInt(e(1)), y, 0)})
            Next
            Dim after As NRange1DD = axis.Scale.RulerRange
            Assert.True(after.Begin > before.Begin)
            Assert.Equal(120, Seconds(after), 3)
            ' The page must move later in time yet keep its 120-second width, and the second
            ' chart's X range must equal the first chart's exactly.
            Assert.Equal(after, control.Charts(1).Axis(StandardAxis.PrimaryX).Scale.RulerRange)
        End Using
    End Sub

    <Theory, InlineData("Form2", 0, 100000), InlineData("FormSyncYaxis", -1000, 1000), InlineData("essaiLinearGauge", -1000, 1000)>
    Public Sub ResetBringsBackTheFirstPageAndYRanges(ByVal name As String, ByVal yBegin As Double, ByVal yEnd As Double)
        Using form As Form = Open(name)
            ' Button.PerformClick does nothing unless the button can be selected, which needs the
            ' form to be shown.
            form.Show()
            Dim chart As NChart = ChartOf(form).Charts(0)
            Dim page As NRange1DD = chart.Axis(StandardAxis.PrimaryX).Scale.RulerRange
            ' The X axis is zoomed into a slice of 0.0001 days (about 8.6 seconds) at the start of
            ' the page, the primary Y into half its expected range and the secondary Y into 10 to
            ' 20.
            chart.Axis(StandardAxis.PrimaryX).PagingView.ZoomIn(New NRange1DD(page.Begin + 0.0001, page.Begin + 0.0002), 0)
            chart.Axis(StandardAxis.PrimaryY).PagingView.ZoomIn(New NRange1DD(yBegin / 2, yEnd / 2), 0)
            chart.Axis(StandardAxis.SecondaryY).PagingView.ZoomIn(New NRange1DD(10, 20), 0)
            CType(Member(form, "ButtonResetZoom"), Button).PerformClick()
            Assert.Equal(page, chart.Axis(StandardAxis.PrimaryX).Scale.RulerRange)
            Assert.Equal(page, ChartOf(form).Charts(1).Axis(StandardAxis.PrimaryX).Scale.RulerRange)
            ' After the reset, the primary Y must hold the range given for the window, and the
            ' secondary Y must hold 0 to 100.
            Assert.Equal(New NRange1DD(yBegin, yEnd), chart.Axis(StandardAxis.PrimaryY).Scale.RulerRange)
            Assert.Equal(New NRange1DD(0, 100), chart.Axis(StandardAxis.SecondaryY).Scale.RulerRange)
        End Using
    End Sub

    <Fact>
    Public Sub ZoomOfThePrimaryYGivesTheSecondaryYTheSameRelativeRange()
        Using form As New FormSyncYaxis()
            Dim chart As NChart = ChartOf(form).Charts(0)
            ' Zooming to -500..500 takes the middle half of -1000..1000, factors 0.25 to 0.75. On
            ' a 0..100 secondary axis, the same factors give 25 to 75, checked to 6 decimal
            ' places.
            chart.Axis(StandardAxis.PrimaryY).PagingView.ZoomIn(New NRange1DD(-500, 500), 0.0000001)
            Dim secondary As NRange1DD = chart.Axis(StandardAxis.SecondaryY).Scale.RulerRange
            Assert.Equal(25, secondary.Begin, 6)
            Assert.Equal(75, secondary.End, 6)
        End Using
    End Sub

    <Theory, InlineData("Form2"), InlineData("FormSyncYaxis"), InlineData("essaiLinearGauge")>
    Public Sub PrintCopyIsRestyledAndLeavesTheScreenChartAlone(ByVal name As String)
        Using form As Form = Open(name)
            Tick(form, 3)
            Dim original As NChartControl = ChartOf(form)
            ' The print copy comes from a non-public instance method of the form, called with no
            ' arguments after three ticks, so the series have data to compare.
            Dim copy As NChartControl = CType(form.GetType().GetMethod("CreateModifiedChartControl", Flags).Invoke(form, Nothing), NChartControl)
            For i As Integer = 0 To 1
                ' The first two charts must be new objects. Assert.Equal compares their values and
                ' X values element by element, as xUnit does for collections.
                Assert.NotSame(original.Charts(i), copy.Charts(i))
                For j As Integer = 0 To original.Charts(i).Series.Count - 1
                    Assert.Equal(original.Charts(i).Series(j).Values, copy.Charts(i).Series(j).Values)
                    Assert.Equal(original.Charts(i).Series(j).XValues, copy.Charts(i).Series(j).XValues)
                Next
            Next
            Assert.Equal("Demo graphique", copy.Labels(0).Text)
            Assert.True(copy.Legends(0).Visible)
            ' Colours are compared by ToArgb because Color equality also compares names, so
            ' Color.White would not equal a colour built from the same ARGB value.
            Assert.Equal(Color.White.ToArgb(), copy.BackgroundStyle.FillStyle.Color.ToArgb())
            Assert.Equal(Color.White.ToArgb(), copy.Charts(0).Wall(ChartWallType.Back).FillStyle.Color.ToArgb())
            Assert.False(copy.Charts(0).Axis(StandardAxis.PrimaryX).ScrollBar.Visible)
            Assert.False(copy.Charts(0).Axis(StandardAxis.PrimaryY).ScrollBar.Visible)
            ' The screen chart must keep its black background, visible X scroll bar, hidden legend
            ' and empty label list, so the restyling touched only the copy.
            Assert.Equal(Color.Black.ToArgb(), original.BackgroundStyle.FillStyle.Color.ToArgb())
            Assert.True(original.Charts(0).Axis(StandardAxis.PrimaryX).ScrollBar.Visible)
            Assert.False(original.Legends(0).Visible)
            Assert.Empty(original.Labels)
        End Using
    End Sub
End Class
