Imports System.IO

''' <summary>
''' Exit ends the process, so it is tried on the program itself, started as a user starts it and
''' driven with keys through xdotool.
''' </summary>
Public Class ExitTests
    Private Shared Function Xdotool(arguments As String) As String
        Return App.Tool("xdotool", arguments)
    End Function

    ''' <summary>
    ''' The windows there before the program starts: the tests' own program has windows of the same
    ''' titles at the same place, and its File > Exit would end the tests.
    ''' </summary>
    Private Shared Before As String()

    Private Shared Function WaitWindow(title As String) As String
        Dim limit = DateTime.Now.AddSeconds(30)
        Do While DateTime.Now < limit
            Dim found = Xdotool($"search --onlyvisible --name ""{title}""").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Except(Before)
            If found.Any() Then Return found.Last()
            Threading.Thread.Sleep(300)
        Loop
        Return ""
    End Function

    ''' <summary>
    ''' The first start asks for the calculating condition; File > Exit writes it to Mr_Smith.ini, and
    ''' the next start asks again.
    ''' </summary>
    <Fact>
    Public Sub SettingsAreSavedOnExit()
        Dim folder = Path.Combine(Path.GetTempPath(), "MrSmithExit")
        Directory.CreateDirectory(folder)
        Dim ini = Path.Combine(folder, "Mr_Smith.ini")
        If File.Exists(ini) Then File.Delete(ini)
        ' The program as built in src/, beside its own libraries.
        Dim exe = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "bin", "Debug", "net48", "MrSmithver4.exe"))
        Dim start = New ProcessStartInfo("mono", $"""{exe}""") With {.WorkingDirectory = folder, .UseShellExecute = False, .RedirectStandardError = True}

        ' A search that meets a window as it goes away prints nothing.
        Do
            Before = Xdotool("search --name .").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Loop While Before.Length = 0 AndAlso App.Main IsNot Nothing
        Dim first = Process.Start(start)
        Try
            Dim condition = WaitWindow("Calculating conditions")
            Assert.True(condition <> "", If(first.HasExited, first.StandardError.ReadToEnd(), "running") & Xdotool("search --name ."))
            Xdotool($"windowfocus --sync {condition}")
            Xdotool("key Return")
            Dim main = WaitWindow("Mr.Smith \[")
            Assert.NotEqual("", main)
            Threading.Thread.Sleep(1000)
            ' File, then its last item, Exit, as the mouse finds them in the window.
            Dim place = Xdotool($"getwindowgeometry --shell {main}").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries) _
                .ToDictionary(Function(l) l.Split("="c)(0), Function(l) CInt(l.Split("="c)(1)))
            Xdotool($"mousemove {place("X") + 20} {place("Y") + 12} click 1")
            Threading.Thread.Sleep(1000)
            Xdotool($"mousemove {place("X") + 119} {place("Y") + 217} click 1")
            Assert.True(first.WaitForExit(20000))
        Finally
            If Not first.HasExited Then first.Kill()
        End Try
        ' The window and the condition confirmed: 1 GHz.
        Assert.Contains("1000000000", File.ReadAllText(ini))

        Dim second = Process.Start(start)
        Try
            Assert.NotEqual("", WaitWindow("Calculating conditions"))
        Finally
            second.Kill()
        End Try
    End Sub
End Class
