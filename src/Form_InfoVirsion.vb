''' <summary>
''' Help > About: the title, version and date that the opening window shows.
''' </summary>
Public Class Form_InfoVirsion

    Private Sub Form_InfoVirsion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Enter presses OKbutton, which closes the window.
        AcceptButton = OKbutton
        TitleLabel.Text = Sys.Title
        SetMsg()
    End Sub

    Private Sub SetMsg()
        ' Sys.English chooses the language. Both branches fill the same three texts and differ
        ' only in the wording, while the version and date values come from Sys unchanged.
        If Sys.English Then
            Me.Text = "Version information"
            VersionLabel.Text = "Version " & Sys.Version
            DateLabel.Text = "Date " & Sys.Time_stamp
        Else
            Me.Text = "バージョン情報"
            VersionLabel.Text = "バージョン " & Sys.Version
            DateLabel.Text = "日付 " & Sys.Time_stamp
        End If
    End Sub

    Private Sub OKbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKbutton.Click
        ' Dispose closes the window and frees it, so showing it again needs a new instance.
        Me.Dispose()
    End Sub
End Class
