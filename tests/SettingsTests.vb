Public Class SettingsTests
    Public Sub New()
        App.Start()
        App.NewCalculation()
    End Sub

    ''' <summary>
    ''' A sweep with unit letters, Z0 and the dielectric constant; a Z0 of 0 is refused and the
    ''' last one kept; the change is confirmed with the program's question.
    ''' </summary>
    <Fact>
    Public Sub CalculatingConditionSweep()
        App.OnDialog(Of SetCondition)(Sub(d)
                                          d.FrqSweepMode.Checked = True
                                          App.Type(d.StaFrq, "500M")
                                          App.Type(d.StpFrq, "1.5G")
                                          App.Type(d.PointFrq, "11")
                                          App.Type(d.ZoReal, "0")
                                          Assert.Equal("50", d.ZoReal.Text.Trim())
                                          App.Type(d.ZoReal, "75")
                                          App.Type(d.Ep, "2")
                                          d.OK_button.PerformClick()
                                      End Sub)
        App.OnMessage(DialogResult.OK)
        App.Click(App.Main.M_tool, App.Main.CalculatingConditionToolStripMenuItem)
        App.AllAnswered()
        Assert.True(Sys.FrqSweep)
        Assert.Equal(11, Sys.Point)
        Assert.Equal(500000000.0, Mr_Smith_common.frequency(0))
        Assert.Equal(1500000000.0, Mr_Smith_common.frequency(10), 0)
        Assert.Equal(75.0, Zo.Re)
        Assert.Equal(2.0, Ep)
        Assert.Equal(11, App.Main.frequency.Items.Count)
    End Sub

    ''' <summary>
    ''' Optional setting changes the chart radius and a colour; Default setting puts the radius back,
    ''' with the default condition shown in the panel.
    ''' </summary>
    <Fact>
    Public Sub OptionalAndDefaultSetting()
        App.NewCalculation(Sub(d)
                               d.FrqSweepMode.Checked = True
                               App.Type(d.StaFrq, "500M")
                               App.Type(d.StpFrq, "1.5G")
                               App.Type(d.PointFrq, "11")
                               App.Type(d.ZoReal, "75")
                           End Sub)
        Dim radius = Mr_Smith_common.Scale.radius
        Dim part = Function(d As Form_ColorSet, name As String) GetType(ColorDialog).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d.ColorDialog1)
        App.OnDialog(Of Form_ColorSet)(Sub(d)
                                           ' A colour picked; later colour dialogs, the same one last, cancelled after another colour was
                                           ' chosen in them: the pick stays.
                                           App.OnCommonDialog(Sub(c)
                                                                  DirectCast(part(d, "selectedColorPanel"), Panel).BackColor = Color.Red
                                                                  DirectCast(part(d, "okButton"), Button).PerformClick()
                                                              End Sub)
                                           d.CHG_Zchart.PerformClick()
                                           For Each button In {d.CHG_Ychart, d.CHG_Zchart}
                                               App.OnCommonDialog(Sub(c)
                                                                      DirectCast(part(d, "selectedColorPanel"), Panel).BackColor = Color.Blue
                                                                      DirectCast(part(d, "cancelButton"), Button).PerformClick()
                                                                  End Sub)
                                               button.PerformClick()
                                           Next
                                           App.Type(d.RadiusOfSmith, "0.5")
                                           d.OK_Button.PerformClick()
                                       End Sub)
        App.Click(App.Main.M_tool, App.Main.FontAndColorsToolStripMenuItem)
        App.AllAnswered()
        Assert.Equal(Color.Red.ToArgb(), Plot_Graph.color21.ToArgb())
        Assert.Equal(Color.DarkOrange.ToArgb(), Plot_Graph.color22.ToArgb())
        Assert.Equal(0.5, SmithChartR)
        Threading.Thread.Sleep(500)
        App.Ui(Sub() Return)
        Assert.True(Mr_Smith_common.Scale.radius < radius)

        App.OnDialog(Of SetCondition)(Sub(d) d.OK_button.PerformClick())
        App.Click(App.Main.M_tool, App.Main.DefoultSettingToolStripMenuItem)
        App.AllAnswered()
        Assert.Equal(0.9, SmithChartR)
        Assert.StartsWith("50 ", App.Main.Zo.Text)
        Assert.Equal(1, App.Main.frequency.Items.Count)
        App.Ui(Sub() App.Main.frequency.SelectedIndex = 0)
    End Sub

    ''' <summary>Page setup to landscape is what the next printed page uses.</summary>
    <Fact>
    Public Sub PageSetupLandscape()
        Dim part = Function(name As String) GetType(PageSetupDialog).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(App.Main.PageSetupDialog1)
        App.OnCommonDialog(Sub(d)
                               DirectCast(part("radio_landscape"), RadioButton).Checked = True
                               DirectCast(part("button_ok"), Button).PerformClick()
                           End Sub)
        App.Click(App.Main.M_program, App.Main.PageSetup)
        App.AllAnswered()
        Assert.True(App.Main.PrintDocument1.DefaultPageSettings.Landscape)
        App.Ui(Sub() App.Main.PrintDocument1.DefaultPageSettings.Landscape = False)
    End Sub

    ''' <summary>
    ''' File > Print preview draws the chart and the marker list, then File > Print in the same run
    ''' sends them to the printer (.ci/run sets up a PDF printer).
    ''' </summary>
    <Fact>
    Public Sub PreviewThenPrintToPrinter()
        Dim pages = 0
        Dim count As Printing.PrintPageEventHandler = Sub(s, e) pages += 1
        AddHandler App.Main.PrintDocument1.PrintPage, count
        App.OnDialog(Of PrintPreviewDialog)(Sub(d) d.Close())
        App.Click(App.Main.M_program, App.Main.PrintPreview)
        App.AllAnswered()
        RemoveHandler App.Main.PrintDocument1.PrintPage, count
        Assert.True(pages > 0)

        Dim folder = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim before = If(IO.Directory.Exists(folder), IO.Directory.GetFiles(folder).Length, 0)
        Dim print = DirectCast(GetType(PrintDialog).GetField("accept_button", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(App.Main.PrintDialog1), Button)
        App.OnCommonDialog(Sub(d) print.PerformClick())
        App.Click(App.Main.M_program, App.Main.HardCopy)
        App.AllAnswered()
        Dim limit = DateTime.Now.AddSeconds(30)
        Do While DateTime.Now < limit AndAlso Not (IO.Directory.Exists(folder) AndAlso IO.Directory.GetFiles(folder).Length > before)
            Threading.Thread.Sleep(500)
        Loop
        Assert.True(IO.Directory.GetFiles(folder).Length > before)
    End Sub

    ''' <summary>Help > About shows the title, version and date of the opening window; OK closes it.</summary>
    <Fact>
    Public Sub AboutShowsVersion()
        App.Click(App.Main.HelpMenu, App.Main.Info_Ver)
        Dim about As Form_InfoVirsion = Nothing
        App.Ui(Sub() about = Application.OpenForms.OfType(Of Form_InfoVirsion)().First())
        Assert.Equal(Sys.Title, about.TitleLabel.Text)
        Assert.Contains(Sys.Version, about.VersionLabel.Text)
        Assert.Contains(Sys.Time_stamp, about.DateLabel.Text)
        App.Ui(Sub() about.OKbutton.PerformClick())
        Assert.True(about.IsDisposed)
    End Sub

    ''' <summary>Help > Authentication refuses a wrong key with a message and leaves the licence off.</summary>
    <Fact>
    Public Sub WrongKeyIsRefused()
        App.OnDialog(Of Form_KeyEntry)(Sub(d)
                                           d.KeyCode.Text = "0000000000000000"
                                           d.OKbutton.PerformClick()
                                           d.ExitButton.PerformClick()
                                       End Sub)
        App.OnMessage()
        App.Click(App.Main.HelpMenu, App.Main.AuthenticationToolStripMenuItem)
        App.AllAnswered()
        Assert.False(Authentication.Authenticated)
        Assert.Contains("authentication code", App.Messages.Last())
    End Sub

    ''' <summary>
    ''' Help > Contents hands the help file in the folder the program runs from to the help viewer;
    ''' with none here, Mono says so in a message that names the file, and the program goes on.
    ''' </summary>
    <Fact>
    Public Sub HelpContentsOpensHelpFile()
        App.OnMessage()
        App.Click(App.Main.HelpMenu, App.Main.Help_Mr_Smith)
        App.AllAnswered()
        Dim named = Text.RegularExpressions.Regex.Match(App.Messages.Last(), "Mr_Smith4_1.\.chm").Value
        Assert.True(IO.File.Exists(named), App.Messages.Last())
    End Sub
End Class
