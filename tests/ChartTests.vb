Public Class ChartTests
    Public Sub New()
        App.Start()
        App.NewCalculation()
        App.TypeMarker("100", "100")
    End Sub

    ''' <summary>The chart drawn, as a copy taken on the program's thread.</summary>
    Private Shared Function Chart() As Bitmap
        Dim copy As Bitmap = Nothing
        App.Ui(Sub() copy = New Bitmap(App.Main.SmithChart))
        Return copy
    End Function

    ''' <summary>True when some pixel within two of the point re + j im is not white.</summary>
    Private Shared Function Drawn(chart As Bitmap, re As Double, im As Double) As Boolean
        Dim x = CInt(Mr_Smith_common.Scale.Xo + re * Mr_Smith_common.Scale.radius)
        Dim y = CInt(Mr_Smith_common.Scale.Yo - im * Mr_Smith_common.Scale.radius)
        For dx = -2 To 2
            For dy = -2 To 2
                If chart.GetPixel(x + dx, y + dy).ToArgb() <> Color.White.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>How many of 36 points around the circle |Γ| = r are drawn.</summary>
    Private Shared Function OnCircle(chart As Bitmap, r As Double) As Integer
        Return Enumerable.Range(0, 36).Count(Function(k) Drawn(chart, r * Math.Cos(k * Math.PI / 18), r * Math.Sin(k * Math.PI / 18)))
    End Function

    ''' <summary>
    ''' Each circle through the active marker is drawn and kept per marker; Erase line takes it away.
    ''' </summary>
    <Fact>
    Public Sub CirclesThroughMarkerDrawAndErase()
        Dim before = Chart()
        For Each item In {App.Main.CircleConstR, App.Main.CircleConstG, App.Main.CircleConstX,
                          App.Main.CircleConstB, App.Main.ConjugatePoint, App.Main.CircleConstSWR}
            App.Click(App.Main.M_Circle, item)
        Next
        Dim status = CsrStatus(0)
        Assert.True(status.CsrConstR And status.CsrConstG And status.CsrConstX And status.CsrConstB And status.CsrConj And status.CsrSWR, $"{status.CsrConstR} {status.CsrConstG} {status.CsrConstX} {status.CsrConstB} {status.CsrConj} {status.CsrSWR}")
        ' 100+j100 Ω is Γ = 0.6+j0.2: its SWR circle is |Γ| = 0.632.
        Dim without = OnCircle(before, 0.6325)
        Dim drawnNow = OnCircle(Chart(), 0.6325)
        Assert.True(drawnNow > without, $"{without} {drawnNow}")
        For Each item In {App.Main.EraseCircleR, App.Main.EraseCircleG, App.Main.EraseCircleX,
                          App.Main.EraseCircleB, App.Main.EraseConj, App.Main.EraseCircleSWR}
            App.Click(App.Main.M_Circle, item)
        Next
        status = CsrStatus(0)
        Assert.False(status.CsrConstR Or status.CsrConstG Or status.CsrConstX Or status.CsrConstB Or status.CsrConj Or status.CsrSWR)
        Assert.Equal(without, OnCircle(Chart(), 0.6325))
    End Sub

    ''' <summary>Admittance and immittance charts draw another grid; the marker stays where it is.</summary>
    <Fact>
    Public Sub ChartTypesChangeGridNotMarkers()
        Dim marker = App.Active()
        Dim z = Chart()
        App.Click(App.Main.M_option, App.Main.Y_chart)
        Assert.Equal(chY, Sys.ChartType)
        Dim y = Chart()
        ' The constant G = 1 circle of the admittance grid passes through Γ = -0.5+j0.5.
        Assert.False(Drawn(z, -0.5, 0.5))
        Assert.True(Drawn(y, -0.5, 0.5))
        App.Click(App.Main.M_option, App.Main.I_chart)
        Assert.Equal(chI, Sys.ChartType)
        Assert.True(Drawn(Chart(), -0.5, 0.5))
        Threading.Thread.Sleep(500)
        App.Ui(Sub() App.Main.ImpedanceChartToolStripMenuItem.PerformClick())
        Assert.Equal(chZ, Sys.ChartType)
        Assert.False(Drawn(Chart(), -0.5, 0.5))
        Assert.Equal(marker.Re, App.Active().Re)
        Assert.Equal(marker.Im, App.Active().Im)
    End Sub

    ''' <summary>
    ''' An SWR scale of 2 is the circle |Γ| = 1/3; a Q scale is kept, a Q below the scroll bar's
    ''' least is raised to it; both erase.
    ''' </summary>
    <Fact>
    Public Sub SwrAndQScalesDrawAndErase()
        Assert.False(Drawn(Chart(), 0, -1.0 / 3))
        App.OnDialog(Of SetSWR)(Sub(d)
                                    d.SWRValue.Text = "2"
                                    d.SetButton.PerformClick()
                                    d.ExitButton.PerformClick()
                                End Sub)
        App.Click(App.Main.M_option, App.Main.DrawSWRCircle)
        App.AllAnswered()
        Assert.Equal(CsrSWR, CsrRec(LastCursor).Operation)
        Assert.Equal(2.0, CsrRec(LastCursor).Operand.Re)
        Assert.True(Drawn(Chart(), 0, -1.0 / 3))

        App.OnDialog(Of SetSWR)(Sub(d)
                                    App.Type(d.SWRValue, "-3")
                                    Assert.Equal(0.1, New UTL1().KMG(d.SWRValue.Text), 6)
                                    d.SWRValue.Text = "1"
                                    d.SetButton.PerformClick()
                                    d.ExitButton.PerformClick()
                                End Sub)
        App.Click(App.Main.M_option, App.Main.DrawQcursor)
        App.AllAnswered()
        Assert.Equal(CsrQ, CsrRec(LastCursor).Operation)

        App.OnDialog(Of EraseSWR)(Sub(d)
                                      d.SWRCircleList.SelectedIndex = 0
                                      d.EraseButton.PerformClick()
                                  End Sub)
        App.OnMessage()
        App.Click(App.Main.M_option, App.Main.EraseSWRCircle)
        App.AllAnswered()
        Assert.False(Drawn(Chart(), 0, -1.0 / 3))
        Assert.Equal(CsrQ, CsrRec(0).Operation)
    End Sub

    ''' <summary>
    ''' Zoom in, out and fit, and the mouse wheel over the chart, sent through X as a user's is,
    ''' change the size the chart is drawn at, one step a notch.
    ''' </summary>
    <Fact>
    Public Sub ZoomAndWheel()
        Dim width = App.Main.MainWindow.Width
        App.Ui(Sub() App.Main.UpToolStripMenuItem.PerformClick())
        Assert.Equal(1, Mag)
        Assert.True(App.Main.MainWindow.Width > width)
        App.Ui(Sub() App.Main.DnToolStripMenuItem.PerformClick())
        Assert.Equal(0, Mag)
        Dim chart As Point
        App.Ui(Sub() chart = App.Main.MainWindowPanel.PointToScreen(New Point(App.Main.MainWindowPanel.Width \ 2, App.Main.MainWindowPanel.Height \ 2)))
        For Each notch In {"4", "4", "5"}
            Dim before = Mag
            App.Tool("xdotool", $"mousemove {chart.X} {chart.Y} click {notch}")
            Dim limit = DateTime.Now.AddSeconds(5)
            Do While Mag = before AndAlso DateTime.Now < limit
                Threading.Thread.Sleep(100)
            Loop
            App.Ui(Sub() Return)
        Next
        Assert.Equal(1, Mag)
        App.Ui(Sub() App.Main.FullPictureToolStripMenuItem.PerformClick())
        Assert.Equal(0, Mag)
        Assert.Equal(width, App.Main.MainWindow.Width)
    End Sub
End Class
