''' <summary>
''' Asks which file format to save a calculation in, preselecting version 4. Load places the form at
''' the shared DialogPosition, makes OK the Enter button, sets captions in English or Japanese by
''' Sys.English and beeps. Clicking OK stores 4 or 3 in the shared SmtVersion and disposes the form.
''' </summary>
Public Class Form_SmtVersion

    Private Sub Form_SmtVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Location = New Point(DialogPosition.x, DialogPosition.y) 'Move dialog
        AcceptButton = OKbutton
        SmtVer4.Checked = True      'Default
        SmtVer3.Checked = False     'Default
        SetMsg()
        Beep()
    End Sub

    Private Sub SetMsg()
        If Sys.English Then
            Me.Text = "Saving the caiculation"
            Label1.Text = "Do you want to save in the old version format?"
            SmtVer4.Text = "Updete to Mr.Smith Ver4 format" & vbCrLf & "(Mr.Smith Ver3.x can't read it)"
            SmtVer3.Text = "Continue saving with current version" & vbCrLf & "(Additional lines will be lost)"
        Else
            Me.Text = "計算結果の保存"
            Label1.Text = "Mr.Smith Ver3形式で保存しようとしています"
            SmtVer4.Text = "Mr.Smith Ver4形式に変更する" & vbCrLf & "(Mr.Smith Ver3.xでは読込めません)"
            SmtVer3.Text = "現在のバージョンで保存する" & vbCrLf & "(補助線の設定は保存されません)"
        End If
    End Sub

    Private Sub OKbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKbutton.Click
        If SmtVer4.Checked Then
            SmtVersion = 4
        ElseIf SmtVer3.Checked Then
            SmtVersion = 3
        Else
            ' With neither option checked the choice falls back to 4, the same as the load
            ' default.
            SmtVersion = 4              ' Default
        End If
        Me.Dispose()
    End Sub
End Class
