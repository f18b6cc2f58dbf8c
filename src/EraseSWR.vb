' Dialog that lists the shared cursor records in CsrRec whose Operation equals the current
' OptMenu.Mode and deletes the one the user picks. Load sets texts and layout for mode 5, 6 or 21,
' then ListupCursorItem fills the list and records in ListUpIndex which CsrRec slot each row came
' from. EraseButton_Click uses that map to remove the record by shifting the array down and
' shrinking LastCursor, redraws the main window and rebuilds the list. When nothing of the mode
' remains, it clears the mode's erase flag, resets the mode to 0 and closes.
Imports Mr_Smith_ver4.Mr_Smith_common

Public Class EraseSWR 
    ''' <summary>
    ''' Maps each list row to its CsrRec slot; filled by ListupCursorItem and read by
    ''' EraseButton_Click, so it matches the array only until the next shift.
    ''' </summary>
    Private ListUpIndex(128) As Integer
    ''' <summary>
    ''' Index of the last filled ListUpIndex entry, which is the match count minus one, so -1 when
    ''' no record matched.
    ''' </summary>
    Private ListUpIndexNum As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub SWRCircleList_Click(sender As Object, e As EventArgs)
        EraseButton.Enabled = True
    End Sub

    Private Sub EraseSWR_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim mode As Integer = Mr_Smith_common.OptMenu.Mode
        Dim p As Point
        Location = New Point(Mr_Smith_common.DialogPosition.x, Mr_Smith_common.DialogPosition.y)
        ' SetMsg must run before the Select Case below, because it writes the Msg titles that the
        ' cases copy into the caption.
        SetMsg()
        AcceptButton = EraseButton
        CancelButton = ExitButton
        ' Stays disabled until SWRCircleList_SelectedIndexChanged fires, so Delete cannot act with
        ' nothing picked.
        EraseButton.Enabled = False

        ' Modes 5 and 6 share one layout with Label2 showing the count; mode 21 hides Label2 and
        ' widens the list.
        Select Case mode
            Case 5
                Me.text = Mr_Smith_common.Msg.CsrSWRTitle
                p.X = 14
                p.y = 40
                Label1.Location = p
                Label1.Width = 171
                Label1.Height = 31
                p.x = 14
                p.y = 10
                Label2.Location = p
                Label2.Width = 171
                Label2.Height = 31

                p.x = 190
                p.y = 10
                SWRCircleList.Location = p
                SWRCircleList.Width = 55
                SWRCircleList.Height = 64
            Case 6
                Me.text = Mr_Smith_common.Msg.CsrQTitle
                p.X = 14
                p.y = 40
                Label1.Location = p
                Label1.Width = 171
                Label1.Height = 31
                p.x = 14
                p.y = 10
                Label2.Location = p
                Label2.Width = 171
                Label2.Height = 31
                p.x = 190
                p.y = 10
                SWRCircleList.Location = p
                SWRCircleList.Width = 55
                SWRCircleList.Height = 64
            Case 21
                Me.text = Mr_Smith_common.Msg.CsrIptTitle
                p.x = 16
                p.y = 0
                Label1.Location = p
                Label1.Width = 184
                Label1.Height = 22
                Label2.Visible = False
                p.x = 10
                p.y = 20
                SWRCircleList.Location = p
                SWRCircleList.Width = 237
                SWRCircleList.Height = 68

        End Select
        ' The form disposes itself inside Load when the mode has no records, after warning the
        ' user.
        If ListupCursorItem(mode) = False Then
            NoItemMsg()
            Me.Dispose()

        End If

    End Sub
    ''' <summary>
    ''' Scans CsrRec from 0 through LastCursor inclusive, adds one row per record whose Operation
    ''' equals Op, and returns True if any matched. Example: matches at slots 1 and 3 give
    ''' ListUpIndex(0)=1, ListUpIndex(1)=3, ListUpIndexNum=1 and a label starting with 2.
    ''' </summary>
    Private Function ListupCursorItem(ByVal Op As Integer) As Boolean
        Dim DataExist As Boolean = False
        Dim ReadPointLocal As Integer = 0
        Dim ReadPoint As Integer
        Dim recx As CursorStatus

        ListupCursorItem = False
        SWRCircleList.Items.Clear()
        For ReadPoint = 0 To Mr_Smith_common.LastCursor
            recx = Mr_Smith_common.CsrRec(ReadPoint)
            If recx.Operation = Op Then
                ' Mode 21 rows show the record's text; other modes show the real part of Operand,
                ' which Str formats with a leading space for non-negative values.
                Select Case Op
                    Case 21
                        SWRCircleList.Items.Add(recx.OperandTxt)
                    Case Else
                        SWRCircleList.Items.Add(Str(recx.Operand.Re))
                End Select

                ListUpIndex(ReadPointLocal) = ReadPoint
                DataExist = True
                ReadPointLocal = ReadPointLocal + 1
            End If

        Next
        ListUpIndexNum = ReadPointLocal - 1
        Label2.Text = (ListUpIndexNum + 1).ToString() & Mr_Smith_common.Msg.SWRLabel2
        Return DataExist
    End Function

    ''' <summary>
    ''' Uses the form caption as the box title, so the warning carries the mode title set in Load.
    ''' </summary>
    Private Function NoItemMsg() As MsgBoxResult
        Beep()
        NoItemMsg = MsgBox(Mr_Smith_common.Msg.NoItem, MsgBoxStyle.Exclamation, Me.text)
    End Function
    Private Sub EraseButton_Click(sender As Object, e As EventArgs) Handles EraseButton.Click

        Dim FiguerDraw As New Mr_Smith
        Dim mode As Integer = Mr_Smith_common.OptMenu.Mode
        Dim ListIndex As Integer
        Dim ulimit As Integer
        Dim LocalQItem As CursorStatus

        ' Blank record written into the slot freed at the end of the array after the shift.
        LocalQItem.MkrNum = 0
        LocalQItem.Operand.Re = 0
        LocalQItem.Operand.Im = 0
        LocalQItem.Operation = 0
        LocalQItem.OperandTxt = ""

        ListIndex = SWRCircleList.SelectedIndex
        If ListIndex < 0 Then Exit Sub
        ' ulimit holds the CsrRec slot of the chosen row, taken from the map built by the last
        ' list-up.
        ulimit = ListUpIndex(ListIndex)
        ' Each later record moves down one slot; e.g. with LastCursor 4 and slot 2, records 3 and
        ' 4 move to 2 and 3, then slot 4 is blanked and LastCursor becomes 3.
        If ulimit < Mr_Smith_common.LastCursor Then
            For j As Integer = ulimit + 1 To Mr_Smith_common.LastCursor
                Mr_Smith_common.CsrRec(j - 1) = Mr_Smith_common.CsrRec(j)
            Next
        End If

        Mr_Smith_common.CsrRec(Mr_Smith_common.LastCursor) = LocalQItem

        ' LastCursor does not go below 0; removing the only record at slot 0 blanks it and keeps
        ' LastCursor at 0, and the blank record's Operation of 0 keeps it out of lists for modes
        ' 5, 6 and 21.
        If Mr_Smith_common.LastCursor > 0 Then
            Mr_Smith_common.LastCursor = Mr_Smith_common.LastCursor - 1
        ElseIf Mr_Smith_common.LastCursor <= 0 Then
            Mr_Smith_common.LastCursor = 0
        End If

        ' The SWR and Q cursor draw flags are turned off only while LastCursor is still 128 or
        ' more; otherwise both are switched on before the redraw.
        If Mr_Smith_common.LastCursor >= 128 Then
            Mr_Smith_common.Enable.Chart.SWRcursor.Draw = False
            Mr_Smith_common.Enable.Chart.Qcursor.Draw = False
        Else
            Mr_Smith_common.Enable.Chart.SWRcursor.Draw = True
            Mr_Smith_common.Enable.Chart.Qcursor.Draw = True
        End If

        FiguerDraw.RedrawMainWindow()

        ' Rebuilding the list refreshes ListUpIndex for the shifted array; when the mode has no
        ' records left, its erase flag is cleared and OptMenu.Mode returns to 0 before closing.
        If ListupCursorItem(mode) = False Then
            NoItemMsg()
            Select Case mode
                Case 5
                    Mr_Smith_common.Enable.Chart.SWRcursor.Ers = False
                Case 6
                    Mr_Smith_common.Enable.Chart.Qcursor.Ers = False
                Case 21
                    Mr_Smith_common.Enable.Chart.ImpCursorErase = False
            End Select
            Mr_Smith_common.OptMenu.Mode = 0
            Me.Dispose()

        End If
    End Sub

    Private Sub ExitButton_Click(sender As Object, e As EventArgs) Handles ExitButton.Click
        Me.Dispose()
    End Sub
    Private Sub SWRCircleList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SWRCircleList.SelectedIndexChanged
        EraseButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Both language variants also overwrite shared Msg strings that Load and ListupCursorItem read
    ''' afterwards.
    ''' </summary>
    Private Sub SetMsg()
        If Mr_Smith_common.Sys.English = True Then
            SetMsgEnglish()
        Else
            SetMsgJapanese()
        End If
    End Sub
    Private Sub SetMsgEnglish()
        Label1.Text = "Select scale to delete"
        EraseButton.Text = "Delete"
        ExitButton.Text = "Exit"

        Mr_Smith_common.Msg.CsrSWRTitle = "Erase SWR scale"
        Mr_Smith_common.Msg.CsrQTitle = "Erase Q scale"
        Mr_Smith_common.Msg.CsrIptTitle = "Erase user defined scale"
        Mr_Smith_common.Msg.SWRLabel2 = "scales available for erace"
        Mr_Smith_common.Msg.NoItem = "There is no scales."

        ToolTip1.SetToolTip(SWRCircleList, "Click a scale value  that you want to delete.")
        ToolTip1.SetToolTip(EraseButton, "Delete the selected scale.")
        ToolTip1.SetToolTip(ExitButton, "Quit this window.")
    End Sub

    Private Sub SetMsgJapanese()
        Label1.Text = "削除する目盛りを選択してください"
        EraseButton.Text = "削除"
        ExitButton.Text = "終了"

        Mr_Smith_common.Msg.CsrSWRTitle = "SWR目盛の削除"
        Mr_Smith_common.Msg.CsrQTitle = "Q目盛の削除"
        Mr_Smith_common.Msg.CsrIptTitle = "インポートした目盛の削除"
        Mr_Smith_common.Msg.SWRLabel2 = "個の目盛があります。"
        Mr_Smith_common.Msg.NoItem = "削除可能な目盛がありません。"

        ToolTip1.SetToolTip(SWRCircleList, "消去したい値の目盛をクリックする")
        ToolTip1.SetToolTip(EraseButton, "クリックすると選択された値の目盛が消去されます")
        ToolTip1.SetToolTip(ExitButton, "このウインドウを閉じます")
    End Sub
End Class
