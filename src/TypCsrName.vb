''' <summary>
''' Dialog for naming the record at CsrRec(LastCursor). On load it is placed at DialogPosition, its
''' captions are set in English or Japanese according to Sys.English, and the record's current
''' OperandTxt is shown in the text box. OK writes the text back only when it is non-empty, so
''' clearing the box keeps the old name. Both buttons close the form with Dispose.
''' </summary>
Public Class TypCsrName
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dispose()
    End Sub

    Private Sub TypCsrName_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim csr As Short = LastCursor

        Location = New Point(DialogPosition.x, DialogPosition.y)

        SetMsg()

        TextBox1.Text = CsrRec(csr).OperandTxt

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim csr As Short = LastCursor

        If TextBox1.Text <> "" Then CsrRec(csr).OperandTxt = TextBox1.Text
        Dispose()
    End Sub

    Private Sub SetMsg()

        If Sys.English Then
            Me.Text = "The name of loded scale"
            Me.Label1.Text = "Enter the name of the loaded scale."
            Me.Label2.Text = "The first 5 characters are displayed on the Smith chart."
            Me.Button1.Text = "OK"
            Me.Button2.Text = "Cansel"
        Else
            Me.Text = "スケール名の入力"
            Me.Label1.Text = "読み込んだスケールの名前を入力してください"
            Me.Label2.Text = "先頭から5文字までがスミスチャート上に表示されます"
            Me.Button1.Text = "OK"
            Me.Button2.Text = "ｷｬﾝｾﾙ"
        End If
    End Sub
End Class
