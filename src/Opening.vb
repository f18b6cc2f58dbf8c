' Shows the version and time stamp on a splash form, then closes itself after one five-second
' timer tick and sets a shared ending flag.
Imports System.Windows.Forms

Public Class Opening

    Private Sub Opening_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        VersionNo.Text = Mr_Smith_common.Sys.Version
        VersionNotop.Text = Mr_Smith_common.Sys.Version
        Date_Time.Text = Mr_Smith_common.Sys.Time_stamp
        Date_TimeTop.Text = Mr_Smith_common.Sys.Time_stamp
        Cursor = Cursors.AppStarting
        ' The interval is in milliseconds, so 5000 gives five seconds.
        OpeningWait.Interval = 5000
        OpeningWait.Enabled = True
    End Sub

    Private Sub OpeningWait_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpeningWait.Tick
        ' Stops the timer so this handler runs only once.
        OpeningWait.Enabled = False
        Mr_Smith_common.Opening_Window_Ending_Flag = True
        Cursor = Cursors.Default
        Me.Close()
        MyBase.Dispose()
    End Sub

End Class
