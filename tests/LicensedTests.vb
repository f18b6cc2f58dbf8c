Imports System.IO

''' <summary>
''' The jobs behind the licence check. No key is made: each test sets Authenticated in its own call
''' and puts it back at the end.
''' </summary>
Public Class LicensedTests
    Implements IDisposable

    Public Sub New()
        App.Start()
        App.NewCalculation()
        App.TypeMarker("25", "25")
        Authentication.Authenticated = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Authentication.Authenticated = False
    End Sub

    Private Shared Sub PutCsv(text As String)
        ReadClipboard(Function()
                          Dim data As New DataObject()
                          data.SetData(DataFormats.CommaSeparatedValue, New MemoryStream(System.Text.Encoding.Default.GetBytes(text)))
                          data.SetData(DataFormats.Text, text)
                          Clipboard.SetDataObject(data)
                          Return 0
                      End Function)
    End Sub

    ''' <summary>Reads the clipboard while no tick of the program reads it too.</summary>
    Private Shared Function ReadClipboard(Of T)(read As Func(Of T)) As T
        Dim flag = GetType(Mr_Smith).GetField("ClipboardReading", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim value As T = Nothing
        App.Ui(Sub()
                   flag.SetValue(Nothing, True)
                   Try
                       value = read()
                   Finally
                       flag.SetValue(Nothing, False)
                   End Try
               End Sub)
        Return value
    End Function

    Private Shared Function ClipboardCsv() As String
        Return ReadClipboard(Function()
                                 Dim data = Clipboard.GetDataObject().GetData(DataFormats.CommaSeparatedValue)
                                 Return If(TypeOf data Is MemoryStream, System.Text.Encoding.Default.GetString(DirectCast(data, MemoryStream).ToArray()), CStr(data))
                             End Function)
    End Function

    <Fact>
    Public Sub MenusAreDisabledWithoutLicence()
        Authentication.Authenticated = False
        App.Ui(Sub()
                   App.Main.M_marker.PerformClick()
                   App.Main.M_marker.HideDropDown()
               End Sub)
        Assert.False(App.Main.ImportMkrToolStripMenuItem.Enabled)
        Assert.False(App.Main.CopyMarkerToolStripMenuItem.Enabled)
        App.Ui(Sub()
                   App.Main.M_tool.PerformClick()
                   App.Main.M_tool.HideDropDown()
               End Sub)
        Assert.False(App.Main.Chart2ClipBoard.Enabled)
    End Sub

    ''' <summary>Copy Marker puts the marker on the clipboard; Paste Marker makes a new one from it, and none from a header alone.</summary>
    <Fact>
    Public Sub CopyAndPasteMarker()
        App.Click(App.Main.M_marker, App.Main.CopyMarkerToolStripMenuItem)
        Assert.StartsWith("frequency", ClipboardCsv())
        App.Click(App.Main.M_marker, App.Main.MkrPasteMrSmith)
        Assert.Equal(1, LastMarker)
        Assert.Equal(-0.2, Mkr(0, 1).Re, 6)
        Assert.Equal(0.4, Mkr(0, 1).Im, 6)
        ' A header and no rows, with or without a line break after it, is refused with the program's message.
        PutCsv("frequency,R0,X0")
        App.OnMessage()
        App.Click(App.Main.M_marker, App.Main.MkrPasteMrSmith)
        App.AllAnswered()
        Assert.Equal(Msg.CripBoardErrMsg2, App.Messages.Last())
        PutCsv("frequency,R0,X0" & vbLf)
        App.OnMessage()
        App.OnMessage()
        App.Click(App.Main.M_marker, App.Main.MkrPasteMrSmith)
        App.AllAnswered()
        Assert.Equal(Msg.CripBoardErrMsg2, App.Messages.Last())
        Assert.Equal(1, LastMarker)
    End Sub

    ''' <summary>Rows of frequency and two values from the clipboard, read in each of the four formats.</summary>
    <Fact>
    Public Sub ImportMarkersFromClipboard()
        PutCsv("1000000000,25,25" & vbCrLf)
        App.Click(App.Main.M_marker, App.Main.MkrPasteRjX)
        Assert.Equal(1, LastMarker)
        Assert.Equal(-0.2, App.Active().Re, 6)
        PutCsv("1000000000,0.02,0" & vbCrLf)
        App.Click(App.Main.M_marker, App.Main.MkrPasteGjB)
        Assert.Equal(0.0, App.Active().Re, 6)
        PutCsv("1000000000,0.3,-0.4" & vbCrLf)
        App.Click(App.Main.M_marker, App.Main.MkrPasteReIm)
        Assert.Equal(-0.4, App.Active().Im, 6)
        PutCsv("1000000000,0.5,90" & vbCrLf)
        App.Click(App.Main.M_marker, App.Main.MkrPasteMagPhs)
        Assert.Equal(4, LastMarker)
        Assert.Equal(0.5, App.Active().Im, 6)
        ' Two rows do not fit a single-frequency calculation: refused with the program's message.
        PutCsv("1000000000,25,25" & vbCrLf & "2000000000,25,25" & vbCrLf)
        App.OnMessage()
        App.OnMessage()
        App.Click(App.Main.M_marker, App.Main.MkrPasteRjX)
        App.AllAnswered()
        Assert.Equal(4, LastMarker)
        ' A last row with no line break after it is read as well.
        PutCsv("1000000000,50,0")
        App.Click(App.Main.M_marker, App.Main.MkrPasteRjX)
        Assert.Equal(5, LastMarker)
        Assert.Equal(0.0, App.Active().Re, 6)
    End Sub

    ''' <summary>
    ''' Import from file adds the last marker of a calculation file saved under the same condition;
    ''' one saved under another condition is refused with the program's message.
    ''' </summary>
    <Fact>
    Public Sub ImportMarkerFromCalculationFile()
        Dim file = Path.Combine(Path.GetTempPath(), "MrSmithTests", "import.smt")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        If IO.File.Exists(file) Then IO.File.Delete(file)
        App.OnFile(App.Main.SaveFileDialog1, file)
        App.Click(App.Main.M_program, App.Main.SaveMkrForFileAsNewName)
        App.AllAnswered()
        App.OnFile(App.Main.OpenFileDialog1, file)
        App.Click(App.Main.M_marker, App.Main.FromFileToolStripMenuItem2)
        App.AllAnswered()
        Assert.Equal(1, LastMarker)
        Assert.Equal(0.4, Mkr(0, 1).Im, 6)

        App.NewCalculation(Sub(d) App.Type(d.CtrFrq, "2G"))
        App.TypeMarker("50", "0")
        App.OnFile(App.Main.OpenFileDialog1, file)
        App.OnMessage()
        App.Click(App.Main.M_marker, App.Main.FromFileToolStripMenuItem2)
        App.AllAnswered()
        Assert.Equal(Msg.LoadMkrErrMsg4, App.Messages.Last())
        Assert.Equal(0, LastMarker)
    End Sub

    ''' <summary>An impedance from the clipboard, connected in series with the active marker, not the last one.</summary>
    <Fact>
    Public Sub ConnectElementFromClipboard()
        App.NewCalculation()
        App.TypeMarker("50", "0")
        App.TypeMarker("100", "0")
        App.Ui(Sub() App.Main.MarkerList.SelectedIndex = 0)
        PutCsv("frequency,R0,X0" & vbCrLf & "1000000000,0,50" & vbCrLf)
        App.Click(App.Main.M_Rotate, App.Main.SFromClipBoardToolStripMenuItem)
        Assert.Equal(2, LastMarker)
        Assert.Equal(0.2, App.Active().Re, 6)
        Assert.Equal(0.4, App.Active().Im, 6)
    End Sub

    ''' <summary>An impedance from a calculation file (its last marker), connected in series with the active marker.</summary>
    <Fact>
    Public Sub ConnectElementFromFile()
        Dim file = Path.Combine(Path.GetTempPath(), "MrSmithTests", "element.smt")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        If IO.File.Exists(file) Then IO.File.Delete(file)
        App.NewCalculation()
        App.TypeMarker("0", "50")
        App.OnFile(App.Main.SaveFileDialog1, file)
        App.Click(App.Main.M_program, App.Main.SaveMkrForFileAsNewName)
        App.AllAnswered()
        App.NewCalculation()
        App.TypeMarker("50", "0")
        App.TypeMarker("100", "0")
        App.Ui(Sub() App.Main.MarkerList.SelectedIndex = 0)
        App.OnFile(App.Main.OpenFileDialog1, file)
        App.Click(App.Main.M_Rotate, App.Main.SFromFileToolStripMenuItem)
        App.AllAnswered()
        Assert.Equal(2, LastMarker)
        Assert.Equal(0.2, App.Active().Re, 6)
        Assert.Equal(0.4, App.Active().Im, 6)
    End Sub

    ''' <summary>
    ''' Tools > Copy puts the chart, the markers and the operation codes on the clipboard. The chart
    ''' is asked for as another program asks for it (xclip), since Mono gives no image back to itself,
    ''' and the program goes on after.
    ''' </summary>
    <Fact>
    Public Sub CopyChartMarkersAndOperations()
        ' The Tools items follow the licence on the program's next refresh tick.
        Threading.Thread.Sleep(500)
        App.Click(App.Main.M_tool, App.Main.Chart2ClipBoard)
        Assert.Contains("PIXMAP", App.Tool("xclip", "-selection clipboard -t TARGETS -o"))
        Assert.NotEqual("", App.Tool("xclip", "-selection clipboard -t BITMAP -o"))
        App.Click(App.Main.M_tool, App.Main.AllMarkers2ClipBoard)
        Assert.Contains("25", ClipboardCsv())
        ' A normalised marker is copied as its value over Z0, 25+j25 Ω at 50 Ω as 0.5+j0.5.
        Dim box As Point
        App.Ui(Sub() box = App.Main.SelectNormarize.PointToScreen(New Point(6, App.Main.SelectNormarize.Height \ 2)))
        App.Tool("xdotool", $"mousemove {box.X} {box.Y} click 1")
        Dim limit = DateTime.Now.AddSeconds(5)
        Do Until App.Active().Norm OrElse DateTime.Now > limit
            Threading.Thread.Sleep(100)
        Loop
        App.Click(App.Main.M_tool, App.Main.AllMarkers2ClipBoard)
        Assert.Contains(",0.5,0.5", ClipboardCsv())
        App.Click(App.Main.M_tool, App.Main.ActiveMarker2Clipboard)
        Assert.StartsWith("frequency", ClipboardCsv())
        App.Click(App.Main.M_tool, App.Main.OperationCoads2ClipBoard)
        Assert.Contains("New", ReadClipboard(Function() Clipboard.GetText()))
    End Sub

    ''' <summary>A right click near a marker makes it the active one.</summary>
    <Fact>
    Public Sub ClickNearMarkerMakesItActive()
        App.TypeMarker("50", "0")
        Assert.Equal(1, ActiveMarker)
        App.MouseOnChart(MouseButtons.Right, -0.2, 0.4)
        Assert.Equal(0, ActiveMarker)
    End Sub
End Class
