''' <summary>
''' Help > Authentication: checks a typed key the way the start checks the stored one. A key that
''' does not pass is refused, and the key, its time stamp and Authenticated stay as they were.
''' </summary>
Public Class Form_KeyEntry

    Private Sub Form_KeyEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Location = New Point(DialogPosition.x, DialogPosition.y) 'Move dialog
        AcceptButton = OKbutton
        CancelButton = ExitButton
        KeyCode.Text = ""
        SetMsg()
    End Sub

    Private Sub SetMsg()
        If Sys.English Then
            Me.Text = "Authentication"
            Label1.Text = "Enter the 16-character authentication code."
            ExitButton.Text = "Cancel"
        Else
            Me.Text = "認証コード入力"
            Label1.Text = "16文字の認証コードを入力してください"
            ExitButton.Text = "ｷｬﾝｾﾙ"
        End If
    End Sub

    Private Sub OKbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKbutton.Click
        Dim Auth As New Authentication
        Dim OldKey(,) As String = CType(Authentication.AuthentKey.Clone(), String(,))
        Dim OldTs As DateTime = Authentication.AuthentTs

        Auth.GenRefKey()
        Authentication.AuthentTs = DateTime.Now
        If Auth.GenAuthentKey(KeyCode.Text) AndAlso (Auth.CompKey() And Auth.ChkTimeStamp()) Then
            Authentication.Authenticated = True
            Me.Dispose()
        Else
            Authentication.AuthentKey = OldKey
            Authentication.AuthentTs = OldTs
            If Sys.English Then
                MsgBox("The authentication code is not correct.", MsgBoxStyle.Critical, Me.Text)
            Else
                MsgBox("認証コードが正しくありません", MsgBoxStyle.Critical, Me.Text)
            End If
        End If
    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        Me.Dispose()
    End Sub
End Class
