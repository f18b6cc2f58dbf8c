Imports System.IO

Public Class FileTests
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "MrSmithTests")

    Public Sub New()
        App.Start()
        App.NewCalculation()
        Directory.CreateDirectory(Folder)
    End Sub

    ''' <summary>
    ''' Save writes the markers and the SWR circle flags to a calculation file; New clears them; Open
    ''' brings the same markers, circles and active marker back.
    ''' </summary>
    <Fact>
    Public Sub SaveNewAndOpenCalculation()
        App.TypeMarker("25", "25")
        App.TypeMarker("100", "-50")
        App.Click(App.Main.M_Circle, App.Main.CircleConstSWR)
        App.Ui(Sub() App.Main.MarkerList.SelectedIndex = 0)
        Dim file = Path.Combine(Folder, "two.smt")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        App.OnFile(App.Main.SaveFileDialog1, file)
        App.Click(App.Main.M_program, App.Main.SaveMkrForFile)
        App.AllAnswered()
        Assert.True(IO.File.Exists(file))
        Assert.True(MkrSave)
        Assert.Contains("two.smt", App.Main.Text)

        App.NewCalculation()
        Assert.Equal(0, LastMarker)
        Assert.False(Mkr(0, 0).Check)
        Assert.False(CsrStatus(0).CsrSWR)

        App.OnFile(App.Main.OpenFileDialog1, file)
        App.Click(App.Main.M_program, App.Main.LoadMkrListFromFile)
        App.AllAnswered()
        Assert.Equal(1, LastMarker)
        Assert.Equal(0, ActiveMarker)
        Assert.Equal(-0.2, Mkr(0, 0).Re, 6)
        Assert.Equal(0.4, Mkr(0, 0).Im, 6)
        Assert.True(Mkr(0, 1).Check)
        Assert.True(CsrStatus(1).CsrSWR)
        Assert.Equal(2, App.Main.MarkerList.Items.Count)
    End Sub

    ''' <summary>
    ''' Save as in the Ver3 file type, kept in the version question, and Save of the file opened
    ''' again: each time the calculation opens again.
    ''' </summary>
    <Fact>
    Public Sub Ver3CalculationSavedAgain()
        App.TypeMarker("30", "40")
        App.TypeMarker("80", "0")
        Dim file = Path.Combine(Folder, "ver3.smt")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        For Each item In {App.Main.SaveMkrForFileAsNewName, App.Main.SaveMkrForFile}
            If item Is App.Main.SaveMkrForFileAsNewName Then App.OnFile(App.Main.SaveFileDialog1, file, fileType:=2)
            App.OnDialog(Of Form_SmtVersion)(Sub(d)
                                                 d.SmtVer3.Checked = True
                                                 d.OKbutton.PerformClick()
                                             End Sub)
            App.Click(App.Main.M_program, item)
            App.AllAnswered()
            App.NewCalculation()
            App.OnFile(App.Main.OpenFileDialog1, file)
            App.Click(App.Main.M_program, App.Main.LoadMkrListFromFile)
            App.AllAnswered()
            Assert.Equal(3, SmtVersion)
            Assert.Equal(1, LastMarker)
            Assert.Equal(30.0 / 130, Mkr(0, 1).Re, 6)
        Next
    End Sub

    ''' <summary>
    ''' Marker files hold the point count, Z0, then frequency and two values a point: read as
    ''' Mag/Phase, Re+Im or R+jX. A file that is not one is refused with the program's message.
    ''' </summary>
    <Fact>
    Public Sub MarkerFilesInThreeFormats()
        Dim file = Path.Combine(Folder, "mkr.csv")
        IO.File.WriteAllText(file, "3" & vbCrLf & "50,0" & vbCrLf & "1E9,0.5,90" & vbCrLf & "2E9,0.2,0" & vbCrLf & "3E9,0,-0.5" & vbCrLf)
        For Each item In {App.Main.InportMagPhase, App.Main.InportReIm, App.Main.InportZ}
            App.OnFile(App.Main.OpenFileDialog1, file)
            App.Click(App.Main.M_program, item)
            App.AllAnswered()
            Assert.Equal(3, Sys.Point)
            Assert.Equal(2000000000.0, Mr_Smith_common.frequency(1))
            Assert.True(Mkr(0, 0).Check)
            MkrSave = True
        Next
        ' Read as R+jX the first point, 0.5+j90 Ω, is Γ = (0.5+j90-50)/(0.5+j90+50).
        Dim g = New CalComp().Cdev(New COMPLEX With {.Re = -49.5, .Im = 90}, New COMPLEX With {.Re = 50.5, .Im = 90})
        Assert.Equal(g.Re, Mkr(0, 0).Re, 6)
        Assert.Equal(g.Im, Mkr(0, 0).Im, 6)

        IO.File.WriteAllText(file, "not a marker file" & vbCrLf)
        App.OnFile(App.Main.OpenFileDialog1, file)
        App.OnMessage()
        App.Click(App.Main.M_program, App.Main.InportReIm)
        App.AllAnswered()
        Assert.Equal(Msg.DskErrMSG2, App.Messages.Last())
    End Sub

    ''' <summary>File > Open > Frequency table takes the sweep of a calculation file, centred between its ends, and clears the markers.</summary>
    <Fact>
    Public Sub FrequencyTableFromFile()
        Dim file = Path.Combine(Folder, "mkr.csv")
        IO.File.WriteAllText(file, "3" & vbCrLf & "50,0" & vbCrLf & "1E9,50,0" & vbCrLf & "2E9,50,0" & vbCrLf & "4E9,50,0" & vbCrLf)
        App.TypeMarker("50", "0")
        MkrSave = True
        App.OnFile(App.Main.OpenFileDialog1, file)
        App.Click(App.Main.M_program, App.Main.FrequencyTableToolStripMenuItem)
        App.AllAnswered()
        Assert.Equal(3, Sys.Point)
        Assert.Equal(4000000000.0, Mr_Smith_common.frequency(2))
        Assert.Equal(2500000000.0, Sys.CenterFrq)
        Assert.False(Mkr(0, 0).Check)
    End Sub

    ''' <summary>An imported scale is read from a file, named, drawn, saved with the calculation and erased.</summary>
    <Fact>
    Public Sub ImportedScaleNamedAndErased()
        Dim file = Path.Combine(Folder, "scale.csv")
        IO.File.WriteAllText(file, "0.5,0" & vbCrLf & "0.5,90" & vbCrLf & "0.5,180" & vbCrLf)
        App.OnFile(App.Main.OpenFileDialog1, file)
        App.OnDialog(Of TypCsrName)(Sub(d)
                                        d.TextBox1.Text = "half"
                                        d.Button1.PerformClick()
                                    End Sub)
        App.Click(App.Main.M_option, App.Main.MagPhaseToolStripMenuItem)
        App.AllAnswered()
        Assert.Equal(CsrIpt, CsrRec(LastCursor).Operation)
        Assert.Equal("half", CsrRec(LastCursor).OperandTxt)
        Assert.Equal(0.5, CsrTable(LastCsrTable, 1).Im, 6)
        Assert.Equal(9999.0, CsrTable(LastCsrTable, 3).Re)

        App.OnDialog(Of EraseSWR)(Sub(d)
                                      d.SWRCircleList.SelectedIndex = 0
                                      d.EraseButton.PerformClick()
                                  End Sub)
        App.OnMessage()
        App.Click(App.Main.M_option, App.Main.EraseImportCsr)
        App.AllAnswered()
        Assert.NotEqual(CsrIpt, CsrRec(0).Operation)
    End Sub
End Class
