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

    Friend Sub Start()
        If Main IsNot Nothing Then Return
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
        Do While DateTime.Now < limit
            Dim f = Application.OpenForms.OfType(Of Mr_Smith)().FirstOrDefault()
            If f IsNot Nothing AndAlso Scrn.Init AndAlso f.Visible AndAlso Not f.Timer1.Enabled Then Main = f : Exit Do
            Thread.Sleep(100)
        Loop
        Assert.NotNull(Main)
        Ui(Sub() Application.DoEvents())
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

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible Then Continue For
            Dim hit As Tuple(Of Func(Of Form, Boolean), Action(Of Form)) = Nothing
            SyncLock Pending
                hit = Pending.FirstOrDefault(Function(p) p.Item1(f))
                If hit IsNot Nothing Then Pending.Remove(hit)
            End SyncLock
            If hit IsNot Nothing Then hit.Item2.Invoke(f) : Return
        Next
    End Sub

    ''' <summary>Runs the action on the program's thread; dialogs it opens are answered meanwhile.</summary>
    Friend Sub Ui(action As Action)
        Main.Invoke(action)
    End Sub

    ''' <summary>Asserts that every dialog and message box expected was answered.</summary>
    Friend Sub AllAnswered()
        SyncLock Pending
            Dim left = Pending.Count
            Pending.Clear()
            Assert.Equal(0, left)
        End SyncLock
    End Sub
End Module
