' A Windows Forms window plots a live random on/off signal in a Nevron chart control. The
' constructor registers the license, replaces the control's charts with one orthogonal Cartesian
' chart and adds a yellow step-line series to it. Each tick of Timer1 appends a random 0 or 1 to
' that series and redraws the control. The checkbox switches the timer on and off, and the
' constructor starts it by checking the box.
Imports Nevron
Imports Nevron.Chart
Imports Nevron.Chart.WinForm
Imports Nevron.Dom
Imports Nevron.GraphicsCore

Public Class FormBug0value

    Private Const DATETIME_SPAN_VALUE As Integer = 120
    Private Const SCROLLBAR_HIGH As Integer = 12

    Private M_Chart2 As NChart

    Private M_Line4 As NStepLineSeries

    Private counter As Integer
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        Dim license As NLicense = New NLicense("YOUR-NEVRON-LICENSE-KEY")
        NLicenseManager.Instance.SetLicense(license)
        NLicenseManager.Instance.LockLicense = True

        NChartControl1.Legends(0).Visible = False

        'Create main series timeline
        M_Chart2 = New NCartesianChart
        M_Chart2.Projection.SetPredefinedProjection(PredefinedProjection.Orthogonal)

        ' Clearing first leaves M_Chart2 as the control's only chart.
        NChartControl1.Charts.Clear()
        NChartControl1.Charts.Add(M_Chart2)

        M_Chart2.Axis(StandardAxis.Depth).Visible = False

        M_Chart2.BoundsMode = BoundsMode.Stretch
        M_Chart2.Wall(ChartWallType.Back).Width = 0

        ' Both position and size are percentages of the control, so the plot stays 10% from the
        ' left and 5% from the top and fills 80% by 25% when the form is resized.
        M_Chart2.Location = New NPointL(New NLength(10, NRelativeUnit.ParentPercentage), New NLength(5, NRelativeUnit.ParentPercentage))
        M_Chart2.Size = New NSizeL(New NLength(80, NRelativeUnit.ParentPercentage), New NLength(25, NRelativeUnit.ParentPercentage))

        Dim linearScaleConfigurator As NLinearScaleConfigurator = New NLinearScaleConfigurator()
        linearScaleConfigurator.MajorTickMode = MajorTickMode.AutoMaxCount
        ' The Y axis gets at most two major ticks, and with rounding off its range follows the
        ' data's extremes instead of widening to a tick.
        linearScaleConfigurator.MaxTickCount = 2
        linearScaleConfigurator.RoundToTickMax = False
        linearScaleConfigurator.RoundToTickMin = False
        linearScaleConfigurator.OuterMajorTickStyle.LineStyle.Width = New NLength(1.5F)

        linearScaleConfigurator.InnerMajorTickStyle.Length = New NLength(0)
        linearScaleConfigurator.OuterMajorTickStyle.Length = New NLength(5)
        M_Chart2.Axis(StandardAxis.PrimaryY).ScaleConfigurator = linearScaleConfigurator

        M_Chart2.Axis(StandardAxis.SecondaryY).Visible = False

        Dim dockAxisAnchor1 As NDockAxisAnchor = New NDockAxisAnchor(AxisDockZone.FrontLeft)
        dockAxisAnchor1.BeforeSpace = New NLength(5)
        M_Chart2.Axis(StandardAxis.PrimaryY).Anchor = dockAxisAnchor1

        ' A step line holds each value flat until the next one, which suits the 0/1 samples.
        M_Line4 = M_Chart2.Series.Add(SeriesType.StepLine)
        M_Line4.Name = "Realtime indicator 3"
        M_Line4.DataLabelStyle.Visible = False
        M_Line4.Values.ValueFormatter = New NNumericValueFormatter("0")
        M_Line4.BorderStyle.Color = Color.Yellow
        M_Line4.BorderStyle.Width = New NLength(1, NGraphicsUnit.Pixel)
        M_Line4.FillStyle = New NColorFillStyle(Color.Yellow)


        ' The timer is enabled through CheckBoxEnableGen_CheckedChanged, which this raises when it
        ' changes the box's state.
        CheckBoxEnableGen.Checked = True

    End Sub
    Private rand As Random = New Random
    ''' <summary>
    ''' rand.Next(2) excludes its upper bound, so each tick adds exactly 0 or 1; Refresh forces the
    ''' redraw that shows the new point.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'appended value
        M_Line4.Values.Add(rand.Next(2))
        'update chart
        Me.NChartControl1.Refresh()
    End Sub

    Private Sub CheckBoxEnableGen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxEnableGen.CheckedChanged
        ' The timer runs only while the box is checked.
        Timer1.Enabled = CheckBoxEnableGen.Checked
    End Sub
End Class
