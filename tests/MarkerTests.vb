''' <summary>
''' Tests of the main window's markers, driven through the App helper: typed markers, a cancelled
''' dialog, mouse clicks on the chart, edit and delete, list selection and keys. Each dialog or
''' message box gets its answer registered with App.OnDialog or App.OnMessage before the menu click
''' that opens it, and App.AllAnswered follows the click. The asserts then read shared program state
''' such as Mkr, ActiveMarker, LastMarker and App.Active(). Mkr is indexed as (frequency, marker),
''' which the sweep test shows.
''' </summary>
Public Class MarkerTests
    Public Sub New()
        ' Each test starts the program and then a new calculation, so it begins with the default
        ' condition.
        App.Start()
        App.NewCalculation()
    End Sub

    ''' <summary>25+j25 Ω at Z0 50 Ω is Γ = -0.2+j0.4; 20 mS is the centre; 0.5∠90° is j0.5.</summary>
    <Fact>
    Public Sub TypedMarkersLandAtTheirReflectionCoefficient()
        ' Γ = (Z - Z0)/(Z + Z0) = (-25+j25)/(75+j25) = (-1250+j2500)/6250, which gives -0.2+j0.4.
        App.TypeMarker("25", "25", App.Main.Pset_Z)
        Assert.Equal(-0.2, App.Active().Re, 6)
        Assert.Equal(0.4, App.Active().Im, 6)
        Assert.Equal(mkZ, App.Active().Tp)
        Assert.Contains("25", CStr(App.Main.MarkerList.Items(0)))

        ' The unit letter m gives 0.02 S, the same as 1/50 Ω, so the normalised admittance is 1.
        ' This second marker takes index 1.
        App.TypeMarker("20m", "0", App.Main.Pset_Y)
        Assert.Equal(1, ActiveMarker)
        Assert.Equal(0.0, App.Active().Re, 6)
        Assert.Equal(0.0, App.Active().Im, 6)

        ' Magnitude and angle in degrees: 0.5·cos 90° + j0.5·sin 90°.
        App.TypeMarker("0.5", "90", App.Main.Pset_S11)
        Assert.Equal(0.0, App.Active().Re, 6)
        Assert.Equal(0.5, App.Active().Im, 6)
        Assert.Equal(3, App.Main.MarkerList.Items.Count)
    End Sub

    ''' <summary>
    ''' A value that does not read as a number keeps the dialog open; a cancelled dialog adds no
    ''' marker and the program goes on.
    ''' </summary>
    <Fact>
    Public Sub CancelledMarkerDialogAddsNothing()
        ' The OK with "abc" must leave the dialog open, shown by IsDisposed staying false; only
        ' then is Cancel pressed.
        App.OnDialog(Of SetMarker)(Sub(d)
                                       d.ZRe.Text = "abc"
                                       d.ZIm.Text = "0"
                                       d.OK_button.PerformClick()
                                       Assert.False(d.IsDisposed)
                                       d.Cansel_Button.PerformClick()
                                   End Sub)
        App.Click(App.Main.M_marker, App.Main.Pset_Z)
        App.AllAnswered()
        ' After a cancel, the first marker slot stays unset and the marker-set status reads Clear.
        Assert.False(Mkr(0, 0).Check)
        Assert.True(MkrSetSts.Clear)
        ' Typing a marker still works after the cancel.
        App.TypeMarker("50", "0", App.Main.Pset_Z)
        Assert.True(Mkr(0, 0).Check)
    End Sub

    ''' <summary>
    ''' Moving shows the readout of the point under the mouse; a left click sets a marker there, an
    ''' admittance on the admittance chart. The window is made tall, so the chart area is taller
    ''' than wide.
    ''' </summary>
    <Fact>
    Public Sub MouseClickSetsMarkerAndMoveReadsOut()
        ' The old size is kept so it can be restored once the clicks are done.
        Dim size = App.Main.Size
        App.Ui(Sub() App.Main.Size = New Size(size.Width, size.Width))
        Assert.True(App.Main.MainWindow.Height > App.Main.MainWindow.Width)
        ' The chart point 0.5, 0.0 is Γ = 0.5, so Z = 50·(1+0.5)/(1-0.5) = 150 Ω. The 147 to 153
        ' range allows for pixel rounding.
        App.MouseOnChart(MouseButtons.Left, 0.5, 0.0, move:=True)
        ' KMG turns the first space-separated word of the readout into a number.
        Dim ohms = New UTL1().KMG(App.Main.MouseMarker.Text.Trim().Split(" "c)(0))
        Assert.InRange(ohms, 147.0, 153.0)
        App.OnDialog(Of SetMarker)(Sub(d) d.OK_button.PerformClick())
        ' The dialog is answered with OK, so the marker lands at the clicked Γ = j0.5.
        App.MouseOnChart(MouseButtons.Left, 0.0, 0.5)
        App.AllAnswered()
        Assert.True(App.Active().Check)
        Assert.Equal(0.5, App.Active().Im, 2)
        Assert.Equal(0.0, App.Active().Re, 2)

        ' On the admittance chart, a click at the centre sets a marker of type mkY.
        App.Click(App.Main.M_option, App.Main.Y_chart)
        App.OnDialog(Of SetMarker)(Sub(d) d.OK_button.PerformClick())
        App.MouseOnChart(MouseButtons.Left, 0.0, 0.0)
        App.AllAnswered()
        ' The Z chart and the window size are put back before the asserts, so a failing assert
        ' leaves neither one changed.
        App.Click(App.Main.M_option, App.Main.Z_chart)
        App.Ui(Sub() App.Main.Size = size)
        Assert.Equal(1, ActiveMarker)
        Assert.Equal(mkY, App.Active().Tp)
        Assert.Equal(0.0, App.Active().Re, 2)
        Assert.Equal(0.0, App.Active().Im, 2)
    End Sub

    ''' <summary>Edit changes the active marker in place; Delete removes it from the list.</summary>
    <Fact>
    Public Sub EditAndDeleteMarker()
        App.TypeMarker("50", "0", App.Main.Pset_Z)
        App.TypeMarker("100", "0", App.Main.Pset_Z)
        App.OnMessage()
        App.OnDialog(Of SetMarker)(Sub(d)
                                       ' 150 Ω gives Γ = 100/200 = 0.5. The marker is edited in
                                       ' place, so LastMarker stays 1.
                                       d.ZRe.Text = "150"
                                       d.ZIm.Text = "0"
                                       d.SET_Button.PerformClick()
                                       d.OK_button.PerformClick()
                                   End Sub)
        App.Click(App.Main.M_marker, App.Main.Edit_Marker)
        App.AllAnswered()
        Assert.Equal(1, LastMarker)
        Assert.Equal(0.5, App.Active().Re, 6)

        ' Erase asks a question first, and OK confirms it.
        App.OnMessage(DialogResult.OK)
        App.Click(App.Main.M_marker, App.Main.EraseMarker)
        App.AllAnswered()
        Assert.Equal(0, LastMarker)
        Assert.Equal(1, App.Main.MarkerList.Items.Count)

        ' A marker below the last one deleted: the freed last slot holds nothing for the next marker.
        App.TypeMarker("100", "0", App.Main.Pset_Z)
        ' The constant-R circle is switched on for the new active marker, which is in slot 1. Then
        ' slot 0 is chosen and deleted.
        App.Click(App.Main.M_Circle, App.Main.CircleConstR)
        App.Ui(Sub() App.Main.MarkerList.SelectedIndex = 0)
        App.OnMessage(DialogResult.OK)
        App.Click(App.Main.M_marker, App.Main.EraseMarker)
        App.AllAnswered()
        ' The circle flag moves down with its marker into slot 0.
        Assert.True(CsrStatus(0).CsrConstR)
        ' Slot 1 is left empty after the shift.
        Assert.False(Mkr(0, 1).Check)
        App.TypeMarker("25", "0", App.Main.Pset_Z)
        ' The next marker fills slot 1 without the circle flag left behind.
        Assert.False(CsrStatus(1).CsrConstR)
    End Sub

    ''' <summary>Choosing a line of the marker list makes that marker active; the frequency list likewise.</summary>
    <Fact>
    Public Sub ListsChooseActiveMarkerAndFrequency()
        ' A sweep from 1G to 2G with 3 points gives 1, 1.5 and 2 GHz.
        App.NewCalculation(Sub(d)
                               d.FrqSweepMode.Checked = True
                               App.Type(d.StaFrq, "1G")
                               App.Type(d.StpFrq, "2G")
                               App.Type(d.PointFrq, "3")
                           End Sub)
        Assert.Equal(3, Sys.Point)
        ' One dialog sets a value for each frequency, choosing that frequency line before each
        ' SET.
        App.OnDialog(Of SetMarker)(Sub(d)
                                       Dim values = {"50", "100", "25"}
                                       For i = 0 To 2
                                           d.frequency.ClearSelected()
                                           d.frequency.SetSelected(i, True)
                                           d.ZRe.Text = values(i)
                                           d.ZIm.Text = "0"
                                           d.SET_Button.PerformClick()
                                       Next
                                       d.OK_button.PerformClick()
                                   End Sub)
        App.Click(App.Main.M_marker, App.Main.Pset_Z)
        App.AllAnswered()
        ' 100 Ω gives 50/150 = 1/3, and 25 Ω gives -25/75 = -1/3.
        Assert.Equal(1.0 / 3, Mkr(1, 0).Re, 6)
        Assert.Equal(-1.0 / 3, Mkr(2, 0).Re, 6)
        App.OnDialog(Of SetMarker)(Sub(d)
                                       d.ZRe.Text = "50"
                                       d.ZIm.Text = "50"
                                       d.SET_Button.PerformClick()
                                       d.OK_button.PerformClick()
                                   End Sub)
        App.Click(App.Main.M_marker, App.Main.Pset_Z)
        App.AllAnswered()
        Assert.Equal(1, ActiveMarker)
        ' Choosing a line of the list sets the active marker with no other action.
        App.Ui(Sub() App.Main.MarkerList.SelectedIndex = 0)
        Assert.Equal(0, ActiveMarker)
        App.Ui(Sub() App.Main.frequency.SelectedIndex = 2)
        Assert.Equal(2, Active_frq)
        Assert.Equal(2000000000.0, Mr_Smith_common.frequency(2))
    End Sub
    ''' <summary>The Delete key erases the active marker after the question; Alt+M opens the Marker menu.</summary>
    <Fact>
    Public Sub KeysDeleteMarkerAndOpenMenus()
        App.TypeMarker("50", "0", App.Main.Pset_Z)
        App.TypeMarker("100", "0", App.Main.Pset_Z)
        ' Calls the protected OnKeyDown and OnKeyUp of the form through reflection, which acts as
        ' one key stroke.
        Dim press = Sub(key As Keys)
                        For Each name In {"OnKeyDown", "OnKeyUp"}
                            GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                                .Invoke(App.Main, New Object() {New KeyEventArgs(key)})
                        Next
                    End Sub
        ' Delete asks the same question as Erase, and OK confirms it.
        App.OnMessage(DialogResult.OK)
        App.Ui(Sub() press(Keys.Delete))
        App.AllAnswered()
        Assert.Equal(0, LastMarker)
        Dim opened = 0
        ' Counts Click events on the Marker menu, so Alt+M followed by M must open it exactly
        ' once.
        Dim count As EventHandler = Sub(s, e) opened += 1
        AddHandler App.Main.M_marker.Click, count
        App.Ui(Sub()
                   press(Keys.M Or Keys.Alt)
                   press(Keys.M)
                   ' The drop-down is closed so it does not stay open after the test.
                   App.Main.M_marker.HideDropDown()
               End Sub)
        RemoveHandler App.Main.M_marker.Click, count
        Assert.Equal(1, opened)
    End Sub
End Class
