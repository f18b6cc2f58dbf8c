Public Class ConnectTests
    ''' <summary>Each test starts at 1 GHz with one marker at the given impedance.</summary>
    Private Shared Sub StartAt(re As String, im As String)
        App.Start()
        App.NewCalculation()
        App.TypeMarker(re, im)
    End Sub

    Private Shared Sub Element(item As ToolStripMenuItem, value As String)
        App.OnDialog(Of SetRotate)(Sub(d)
                                       d.ElementValue.Text = value
                                       d.SetButton.PerformClick()
                                       d.CloseButton.PerformClick()
                                   End Sub)
        App.Click(App.Main.M_Rotate, item)
        App.AllAnswered()
    End Sub

    ''' <summary>
    ''' 50 Ω with series L 7.96 nH at 1 GHz is 50+j50 Ω (Γ = 0.2+j0.4); a parallel C of 3.183 pF
    ''' then adds j0.02 S. Each element makes a new marker that keeps its operation.
    ''' </summary>
    <Fact>
    Public Sub SeriesAndParallelElementsMakeNewMarkers()
        StartAt("50", "0")
        Element(App.Main.Rotate_SL, "7.96n")
        Assert.Equal(1, ActiveMarker)
        Assert.Equal(0.2, App.Active().Re, 3)
        Assert.Equal(0.4, App.Active().Im, 3)
        Assert.Equal(opSerialL, App.Active().Operation)
        Assert.Equal(0, App.Active().Operand)

        Element(App.Main.Rotare_PC, "3.183p")
        Assert.Equal(2, ActiveMarker)
        ' Y = 1/(50+j50) + j0.02 = 0.01+j0.01 S, that is 50-j50 Ω: Γ = 0.2-j0.4.
        Assert.Equal(0.2, App.Active().Re, 3)
        Assert.Equal(-0.4, App.Active().Im, 3)
        Assert.Equal(opPararelC, App.Active().Operation)
    End Sub

    ''' <summary>Series Y of 0.02+j0 S (50 Ω) on 50 Ω gives 100 Ω: Γ = 1/3.</summary>
    <Fact>
    Public Sub SeriesAdmittanceOfTwoValues()
        StartAt("50", "0")
        App.OnDialog(Of SetRotate2)(Sub(d)
                                        d.ElementValueRe.Text = "20m"
                                        d.ElementValueIm.Text = "0"
                                        d.SetButton.PerformClick()
                                        d.CloseButton.PerformClick()
                                    End Sub)
        App.Click(App.Main.M_Rotate, App.Main.SYToolStripMenuItem)
        App.AllAnswered()
        Assert.Equal(1, ActiveMarker)
        Assert.Equal(1.0 / 3, App.Active().Re, 3)
        Assert.Equal(0.0, App.Active().Im, 3)
    End Sub

    ''' <summary>A λ/4 line of 50 Ω turns 25 Ω into 100 Ω.</summary>
    <Fact>
    Public Sub QuarterWaveLineInvertsImpedance()
        StartAt("25", "0")
        App.OnDialog(Of SetRotate3)(Sub(d)
                                        d.ElementValueZL.Text = "50"
                                        d.ElementValueLn.Text = "0.25"
                                        d.SetButton.PerformClick()
                                        d.CloseButton.PerformClick()
                                    End Sub)
        App.Click(App.Main.M_Rotate, App.Main.Rotate_Line_W)
        App.AllAnswered()
        Assert.Equal(1, ActiveMarker)
        Dim r, x As Double
        Call New Mr_Smith_common().GammatoZ(App.Active().Re, App.Active().Im, r, x)
        Assert.Equal(100.0, r, 3)
        Assert.Equal(0.0, x, 3)
        Assert.Equal(opConnTL_l, App.Active().Operation)
    End Sub

    ''' <summary>A value that does not read is refused: the box shows 0 and no marker is made.</summary>
    <Fact>
    Public Sub UnreadableElementValueMakesNoMarker()
        StartAt("50", "0")
        Element(App.Main.Rotate_SL, "abc")
        Assert.Equal(0, LastMarker)
    End Sub
End Class
