' Asks which csv input format to read and stores the choice in the shared mkTp: the ReIm button
' gives mkG, RjX gives mkZ and MagPhs gives mkS. Load presets the ReIm button and mkTp to match,
' and OK reads the buttons and disposes the form.
Imports Mr_Smith_ver4.Mr_Smith_common

Public Class Form_FileTypeDialog

    Private Sub Form_FileTypeDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Location = New Point(Mr_Smith_common.DialogPosition.x, Mr_Smith_common.DialogPosition.y)
        AcceptButton = OKbutton
        MarkerTypeReIm.Checked = True
        MarkerTypeRjX.Checked = False
        MarkerTypeMagPhs.Checked = False
        ' mkTp holds mkG (Re+Im) from load until OK replaces it.
        mkTp = mkG
        SetMsg()
    End Sub
    Private Sub SetMsg()
        If Sys.English = True Then
            [Text] = "loading a csv file"
            Label1.Text = "Please select the file format to input"
        Else
            [Text] = "csvファイルの読込み"
            Label1.Text = "フォーマットを選択してください"

        End If

    End Sub
    Private Sub OKbutton_Click(sender As Object, e As EventArgs) Handles OKbutton.Click
        If MarkerTypeReIm.Checked = True Then
            mkTp = mkG
        ElseIf MarkerTypeRjX.Checked = True Then
            mkTp = mkZ
        ElseIf MarkerTypeMagPhs.Checked = True Then
            mkTp = mkS
        Else
            mkTp = mkG
        End If
        Me.Dispose()
    End Sub

End Class
