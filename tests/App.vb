Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once through Mr_Smith_Main.main on its own STA thread, as a user does, and
''' lets the tests work on it there: Ui runs code on the program's thread, and OnDialog answers the
''' next window of a kind (dialog or message box) when it opens.
''' </summary>
Public Module App
    Private ReadOnly Pending As New List(Of Tuple(Of Func(Of Form, Boolean), Action(Of Form)))
    Friend Main As Mr_Smith
    ''' <summary>The texts of the message boxes the program showed, latest last.</summary>
    Friend ReadOnly Messages As New List(Of String)
    Private ReadOnly Failures As New List(Of Exception)

    Private Started As Boolean
    ''' <summary>What the main window showed right after the start.</summary>
    Friend StartChart As Bitmap
    Friend StartEnabled As Boolean
    Friend StartZo As COMPLEX

    Friend Sub Start()
        If Started Then
            Assert.NotNull(Main)
            Return
        End If
        Started = True
        If IO.File.Exists("Mr_Smith.ini") Then IO.File.Delete("Mr_Smith.ini")
        OnDialog(Of SetCondition)(Sub(f) f.OK_button.PerformClick())
        Dim program As New Thread(
            Sub()
                Dim poll As New Windows.Forms.Timer With {.Interval = 50}
                AddHandler poll.Tick, AddressOf Answer
                poll.Start()
                Mr_Smith_Main.main()
            End Sub)
        program.SetApartmentState(ApartmentState.STA)
        program.IsBackground = True
        program.Start()
        Dim limit = DateTime.Now.AddSeconds(60)
        Do While Main Is Nothing AndAlso DateTime.Now < limit
            Thread.Sleep(100)
        Loop
        Assert.NotNull(Main)
        AllAnswered()
        Ui(Sub()
               StartChart = New Bitmap(Main.MainWindow.Image)
               StartEnabled = Main.Enabled
               StartZo = Zo
           End Sub)
    End Sub

    ''' <summary>Answers the next open window of type T with the action.</summary>
    Friend Sub OnDialog(Of T As Form)(answer As Action(Of T))
        SyncLock Pending
            Pending.Add(Tuple.Create(Of Func(Of Form, Boolean), Action(Of Form))(
                Function(f) TypeOf f Is T, Sub(f) answer(DirectCast(f, T))))
        End SyncLock
    End Sub

    ''' <summary>Closes the next message box with the given button and keeps its text.</summary>
    Friend Sub OnMessage(Optional result As DialogResult = DialogResult.OK)
        SyncLock Pending
            Pending.Add(Tuple.Create(Of Func(Of Form, Boolean), Action(Of Form))(
                Function(f) f.GetType().Name = "MessageBoxForm",
                Sub(f)
                    Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Messages.Add(CStr(text.GetValue(f)))
                    f.DialogResult = result
                End Sub))
        End SyncLock
    End Sub

    Private ReadOnly Seen As New Dictionary(Of Form, Integer)

    ''' <summary>
    ''' Mono's dialog loop sees its dialog gone only when a message comes back from the queue, and
    ''' a timer brings none: an empty message posted to the main window does.
    ''' </summary>
    Private Sub Wake()
        Dim forms = GetType(Form).Assembly
        Dim xplat = forms.GetType("System.Windows.Forms.XplatUI")
        Dim msg = forms.GetType("System.Windows.Forms.Msg")
        Dim empty = [Enum].ToObject(msg, 0)
        xplat.GetMethod("PostMessage", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public,
                        Nothing, {GetType(IntPtr), msg, GetType(IntPtr), GetType(IntPtr)}, Nothing) _
            .Invoke(Nothing, New Object() {If(Main Is Nothing, Application.OpenForms(0).Handle, MainHandle), empty, IntPtr.Zero, IntPtr.Zero})
    End Sub

    ''' <summary>The windows open at the last tick, for the message of a test that timed out.</summary>
    Private OpenNow As String = ""
    Private MainHandle As IntPtr

    ''' <summary>A window is answered a few ticks after it was first seen, once it is up and waiting.</summary>
    Private Sub Answer(sender As Object, e As EventArgs)
        OpenNow = String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.GetType().Name & ":" & f.Text))
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Main Is Nothing AndAlso TypeOf f Is Mr_Smith AndAlso Scrn.Init AndAlso f.Visible _
                AndAlso Not DirectCast(f, Mr_Smith).Timer1.Enabled Then
                MainHandle = f.Handle
                Main = DirectCast(f, Mr_Smith)
            End If
            If Not f.Visible Then Continue For
            Dim ticks As Integer
            Seen.TryGetValue(f, ticks)
            Seen(f) = ticks + 1
            If ticks < 3 Then Continue For
            Dim hit As Tuple(Of Func(Of Form, Boolean), Action(Of Form)) = Nothing
            SyncLock Pending
                hit = Pending.FirstOrDefault(Function(p) p.Item1(f))
                If hit IsNot Nothing Then Pending.Remove(hit)
            End SyncLock
            If hit IsNot Nothing Then
                ' Run from the message queue rather than inside this timer's tick, so that a window
                ' the answer opens can be answered in turn.
                Dim form = f
                f.BeginInvoke(New Action(
                    Sub()
                        Try
                            hit.Item2.Invoke(form)
                        Catch ex As Exception
                            Failures.Add(ex)
                        End Try
                        Wake()
                    End Sub))
                Return
            End If
        Next
    End Sub

    ''' <summary>Runs the action on the program's thread; dialogs it opens are answered meanwhile.</summary>
    Friend Sub Ui(action As Action)
        ' As a user does, wait until the main window is enabled again after the last dialog.
        Dim ready = DateTime.Now.AddSeconds(3)
        Do While Not Main.Enabled AndAlso DateTime.Now < ready
            Thread.Sleep(20)
        Loop
        Dim run = Main.BeginInvoke(action)
        Dim limit = DateTime.Now.AddSeconds(30)
        Do Until run.AsyncWaitHandle.WaitOne(300) OrElse DateTime.Now > limit
            Wake()
        Loop
        If Not run.IsCompleted Then
            Dim open = OpenNow
            ' The windows left open are disposed, so that the next test finds the program free.
            SyncLock Pending
                Pending.Clear()
                Pending.Add(Tuple.Create(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) f IsNot Main, Sub(f) f.Dispose()))
            End SyncLock
            run.AsyncWaitHandle.WaitOne(10000)
            SyncLock Pending
                Pending.Clear()
            End SyncLock
            Throw New TimeoutException($"The program did not come back; open windows: {open}; failed {String.Join("|", Failures)}")
        End If
        Main.EndInvoke(run)
    End Sub

    ''' <summary>
    ''' File > New: answers the save prompt with No where one comes and confirms the calculating
    ''' condition, after setting it with the action given.
    ''' </summary>
    Friend Sub NewCalculation(Optional condition As Action(Of SetCondition) = Nothing)
        If Not MkrSave Then OnMessage(DialogResult.No)
        OnDialog(Of SetCondition)(
            Sub(d)
                d.FrqSweepMode.Checked = False
                Type(d.CtrFrq, "1G")
                Type(d.ZoReal, "50")
                Type(d.ZoImag, "0")
                Type(d.Ep, "1")
                If condition IsNot Nothing Then condition(d)
                d.OK_button.PerformClick()
            End Sub)
        Ui(Sub() Main.All_Clear.PerformClick())
        AllAnswered()
    End Sub

    ''' <summary>A marker typed into the dialog of the Marker menu's item (R+jX by default).</summary>
    Friend Sub TypeMarker(re As String, im As String, Optional item As ToolStripMenuItem = Nothing)
        OnDialog(Of SetMarker)(Sub(d)
                                   d.ZRe.Text = re
                                   d.ZIm.Text = im
                                   d.OK_button.PerformClick()
                               End Sub)
        Click(Main.M_marker, If(item, Main.Pset_Z))
        AllAnswered()
    End Sub

    ''' <summary>Opens the menu as a user does (its items are enabled there), then clicks the item.</summary>
    Friend Sub Click(menu As ToolStripMenuItem, item As ToolStripItem)
        Ui(Sub()
               menu.PerformClick()
               menu.HideDropDown()
               item.PerformClick()
           End Sub)
    End Sub

    ''' <summary>Presses a mouse button on the chart at the point of reflection coefficient re + j im.</summary>
    Friend Sub MouseOnChart(button As MouseButtons, re As Double, im As Double, Optional move As Boolean = False)
        ' A move first, as a user's pointer comes to the point before it clicks.
        Ui(Sub() GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                   .Invoke(Main.MainWindow, New Object() {New MouseEventArgs(MouseButtons.None, 0, 1, 1, 0)}))
        Ui(Sub()
               ' Where the point is seen: the chart image, zoomed to fit the picture and centred in it.
               Dim box = Main.MainWindow
               Dim k = Math.Min(box.Width / Main.SmithChart.Width, box.Height / Main.SmithChart.Height)
               Dim x = CInt((box.Width - Main.SmithChart.Width * k) / 2 + (Mr_Smith_common.Scale.Xo + re * Mr_Smith_common.Scale.radius) * k)
               Dim y = CInt((box.Height - Main.SmithChart.Height * k) / 2 + (Mr_Smith_common.Scale.Yo - im * Mr_Smith_common.Scale.radius) * k)
               Dim name = If(move, "OnMouseMove", "OnMouseDown")
               GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                   .Invoke(Main.MainWindow, New Object() {New MouseEventArgs(button, 1, x, y, 0)})
           End Sub)
    End Sub

    ''' <summary>Answers the next common dialog (file, print, page setup) with the action.</summary>
    Friend Sub OnCommonDialog(answer As Action(Of Form))
        SyncLock Pending
            Pending.Add(Tuple.Create(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) f.GetType().Name = "DialogForm", answer))
        End SyncLock
    End Sub

    ''' <summary>
    ''' Answers the next file dialog of the given kind with the path, as typed and confirmed, in the
    ''' file type of that place in its list (the first unless another is given).
    ''' </summary>
    Friend Sub OnFile(dialog As FileDialog, path As String, Optional fileType As Integer = 1)
        OnCommonDialog(Sub(f)
                           Dim part = Function(name As String) GetType(FileDialog).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog)
                           DirectCast(part("fileTypeComboBox"), ComboBox).SelectedIndex = fileType - 1
                           DirectCast(part("fileNameComboBox"), ComboBox).Text = path
                           DirectCast(part("openSaveButton"), Button).PerformClick()
                       End Sub)
    End Sub

    ''' <summary>Types the text into the box and leaves it, which runs the dialog's own check.</summary>
    Friend Sub Type(box As Control, text As String)
        box.Text = text
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(box, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>The active marker at the active frequency as a reflection coefficient.</summary>
    Friend Function Active() As Marker
        Return Mkr(Active_frq, ActiveMarker)
    End Function

    ''' <summary>Runs a program of the desktop (xdotool, xclip) to its end and returns what it printed.</summary>
    Friend Function Tool(name As String, arguments As String) As String
        Dim run = Process.Start(New ProcessStartInfo(name, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output = run.StandardOutput.ReadToEnd()
        run.WaitForExit()
        Return output.Trim()
    End Function

    ''' <summary>Asserts that every dialog and message box expected was answered.</summary>
    Friend Sub AllAnswered()
        SyncLock Pending
            Dim left = Pending.Count
            Pending.Clear()
            If Failures.Count > 0 Then
                Dim first = Failures(0)
                Failures.Clear()
                Throw New Exception("A dialog's answer failed", first)
            End If
            Assert.Equal(0, left)
        End SyncLock
    End Sub
End Module
