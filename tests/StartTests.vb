Public Class StartTests
    ''' <summary>
    ''' With no Mr_Smith.ini the start asks for the calculating condition, then shows the main
    ''' window with the chart drawn and the default condition in force.
    ''' </summary>
    <Fact>
    Public Sub StartShowsChartAfterConditionDialog()
        App.Start()
        Dim chart = App.StartChart
        Dim colours As New HashSet(Of Integer)
        For x = 0 To chart.Width - 1
            colours.Add(chart.GetPixel(x, x * chart.Height \ chart.Width).ToArgb())
        Next
        Assert.True(colours.Count > 1)
        Assert.True(App.StartEnabled)
        Assert.Equal(50.0, App.StartZo.Re)
        Assert.Contains("Mr", App.Main.Text)
    End Sub
End Class
