' Adds a constant SWR circle or constant Q line as a cursor record, with OptMenu.Mode choosing
' which. The text box and scroll bar stay in step: the bar holds minus ten times the shown value,
' so a small step is 0.1. Set clamps the value, refuses one already drawn in the same mode,
' appends it to CsrRec, redraws the main window and closes once MaxCursor is reached.
Imports System.Math
Public Class SetSWR

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub SetSWR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Location = New Point(DialogPosition.x, DialogPosition.y)    'Move dialog

        ' SetMsg has to run first, because the titles and tooltips chosen below are read from the
        ' Msg strings it fills.
        SetMsg()

        Select Case OptMenu.Mode            'タイトルバーの表示
            Case CsrSWR
                Me.Text = Msg.SWRtitleCsrSWR
                SWRValueTitle.Text = Msg.SWRValueTitleCsrSWR

                ToolTip1.SetToolTip(SWRValue, Msg.ToolTipSWRValueCsrSWR)
                ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollSWR)

                ' The start value 1.0 matches the -10 that InitScrollSWR puts in the scroll bar.
                SWRValue.Text = CStr(1.0)
                InitScrollSWR()
            Case CsrQ
                Me.Text = Msg.SWRtitleCsrQ
                SWRValueTitle.Text = Msg.SWRValueTitleCsrQ

                ToolTip1.SetToolTip(SWRValue, Msg.ToolTipSWRValueCsrQ)
                ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollQ)

                SWRValue.Text = CStr(1.0)
                InitScrollSWR()
        End Select

        AcceptButton = SetButton
        CancelButton = ExitButton

    End Sub

    Private Sub SWRValue_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SWRValue.Leave
        Dim ObjRotation As New Rotation
        Dim util1 As New UTL1
        Dim SwrScrl#
        Dim temp As Double, neg, NonZero As Boolean

        temp = util1.KMG(SWRValue.Text, NonZero)

        Select Case OptMenu.Mode
            Case CsrSWR
                ' With negative scales shown, any value strictly between -1 and 1 snaps to 1 or -1
                ' by sign: 0.4 becomes 1.0, -0.3 becomes -1.0, and 0 becomes -1.0 since it is not
                ' above zero.
                If DrawNegScl Then
                    '    1.0<=x<=1000    positive scale              Big circle
                    '   -1000<=x<=-1.0   negative scale              small circle
                    '                       1.0<x<-1.0        error
                    ' Bug No14  2バイトスケール対応=I#  I%
                    If temp > -1.0 And temp < 1.0 Then
                        Beep()
                        If temp > 0 Then
                            temp = 1.0              ' Positive scale 
                        Else
                            temp = -1.0             ' Negative scale 
                        End If
                    End If
                Else
                    ' Without negative scales everything below 1, negatives included, becomes 1.0;
                    ' for example -5 gives 1.0.
                    If temp < 1.0 Then
                        Beep()
                        temp = 1.0                 ' Positive scale
                    End If
                End If
            Case CsrQ
                ' A Q below 0.1, the smallest the scroll bar holds, is raised to 0.1.
                If temp < 0.1 Then
                    Beep()
                    temp = 0.1
                End If
        End Select

        SWRValue.Text = util1.GMK(temp)
        ' Scroll units are tenths of the value, so 2.5 becomes 25.
        SwrScrl = temp * 10
        ' CheckCount is handed the scroll units with the bounds 1000 and -1000; when it sets neg,
        ' the box is refilled from the SwrScrl it leaves behind.
        ObjRotation.CheckCount(SwrScrl, 1000, -1000, neg)
        If neg Then SWRValue.Text = util1.GMK((SwrScrl / 10))       ' control by value
        ' Negating makes moving the bar up raise the value. Assigning a different value raises
        ' VScroll1_ValueChanged, which rewrites the box with CStr, so 2.56 ends as -26 and the box
        ' shows 2.6.
        VScroll1.Value = CInt(-SwrScrl)
    End Sub


    ''' <summary>
    ''' The clamping of SWRValue_Leave is repeated because Enter triggers this button through
    ''' AcceptButton while focus stays in the box, so Leave may not have run.
    ''' </summary>
    Private Sub SetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetButton.Click
        Dim Mr_Smith As New Mr_Smith

        Dim util1 As New UTL1
        Dim csr As CursorStatus
        Dim lastCSR% = LastCursor
        Dim Value#
        Dim NonZero As Boolean

        Value = util1.KMG(SWRValue.Text, NonZero)

        Select Case OptMenu.Mode
            Case CsrSWR
                If DrawNegScl Then
                    '    1.0<=x<=1000    positive scale              Big circle
                    '   -1000<=x<=-1.0   negative scale              small circle
                    '                       1.0<x<-1.0        error
                    ' Bug No14  2バイトスケール対応=I#  I%
                    If Value > -1.0 And Value < 1.0 Then
                        Beep()
                        If Value > 0 Then
                            Value = 1.0                                   ' Positive scale 
                        Else
                            Value = -1.0                                  ' Negative scale 
                        End If
                    End If
                Else
                    If Value < 1.0 Then
                        Beep()
                        Value = 1.0                                       ' Positive scale
                    End If
                End If
            Case CsrQ
                ' Bug No14  2バイトスケール対応=I#  I%
                If Value < 0.1 Then
                    Beep()
                    Value = 0.1
                End If
        End Select
        ' Writing the value back and reading it again through KMG makes the duplicate check and
        ' the stored operand use the number as the box shows it.
        SWRValue.Text = util1.GMK(Value)
        If Not ChkDrawnCursor(util1.KMG(SWRValue.Text, NonZero)) Then
            ' The last slot is reused while its Operation is 0 or less; otherwise the record goes
            ' one further. An empty table gets its first record at 0; with LastCursor 3 in use,
            ' the next lands at 4.
            If CsrRec(lastCSR).Operation > 0 Then lastCSR += 1

            csr.Operation = CInt(OptMenu.Mode)
            csr.MkrNum = CInt(&HFF)
            ' The real part carries the SWR or Q value; the imaginary part is zero for these
            ' scales.
            csr.Operand.Re = util1.KMG(SWRValue.Text, NonZero)
            csr.Operand.Im = CDbl(0.0)
            csr.OperandTxt = ""

            CsrRec(lastCSR) = csr                                  ' Register Cursor
            LastCursor = lastCSR
            Mr_Smith.RedrawMainWindow()

            Select Case OptMenu.Mode
                Case CsrSWR
                    Enable.Chart.SWRcursor.Draw = True
                    Enable.Chart.SWRcursor.Ers = True
                Case CsrQ
                    Enable.Chart.Qcursor.Draw = True
                    Enable.Chart.Qcursor.Ers = True
            End Select

            ' Filling slot MaxCursor turns off drawing of both SWR and Q scales, keeps erasing on
            ' for the current mode, tells the user and closes the dialog.
            If lastCSR = MaxCursor Then
                Select Case OptMenu.Mode
                    Case CsrSWR
                        Enable.Chart.SWRcursor.Draw = False
                        Enable.Chart.Qcursor.Draw = False
                        Enable.Chart.SWRcursor.Ers = True
                    Case CsrQ
                        Enable.Chart.SWRcursor.Draw = False
                        Enable.Chart.Qcursor.Draw = False
                        Enable.Chart.Qcursor.Ers = True
                End Select
                LastCsrMsg()
                Me.Dispose()
            End If
        Else
            ' A value already drawn in this mode is refused with a beep and nothing is stored.
            Beep()
        End If
    End Sub


    ''' <summary>
    ''' Scans CsrRec from index 0 through LastCursor for a record of the current mode whose
    ''' Operand.Re equals Value exactly, stopping at the first match; index 0 is checked even when
    ''' LastCursor is 0. A SWR 2.0 record matches 2.0 in CsrSWR mode but not in CsrQ mode.
    ''' </summary>
    Private Function ChkDrawnCursor(ByVal Value#) As Boolean
        Dim Found As Boolean
        Dim i%
        Dim LastCSR% = LastCursor
        Dim mode% = CInt(OptMenu.Mode)
        i = 0
        Found = False
        Do
            If (CsrRec(i).Operation = mode AndAlso CsrRec(i).Operand.Re = Value) Then
                Found = True
            End If
            i += 1
        Loop While ((Not Found) And (i <= LastCSR))
        Return Found
    End Function

    ''' <summary>
    ''' Closing redraws the main window and disposes the dialog without storing anything.
    ''' </summary>
    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        Dim Mr_Smith As New Mr_Smith
        Mr_Smith.RedrawMainWindow()
        Me.Dispose()

    End Sub

    Private Function LastCsrMsg() As MsgBoxResult     ' 70610:
        Dim res As MsgBoxResult

        res = MsgBox(Msg.SWRLastCsrMSG, MsgBoxStyle.Critical, Me.Text)

        Return res
    End Function

    ''' <summary>
    ''' Ranges are in units of minus a tenth of the value: with negative scales -1000 to 1000 covers
    ''' 100 down to -100, otherwise -1000 to -1 covers 100 down to 0.1. The start -10 shows 1.0; a
    ''' large step moves 1.0, a small one 0.1.
    ''' </summary>
    Private Sub InitScrollSWR()
        Select Case OptMenu.Mode            'スクロールバーの初期設定
            Case CsrSWR
                If DrawNegScl Then
                    VScroll1.Maximum = CInt(1000)
                    VScroll1.Minimum = CInt(-1000)
                Else
                    VScroll1.Maximum = CInt(-1)                  ' Positive scale
                    VScroll1.Minimum = CInt(-1000)
                End If
            Case CsrQ
                VScroll1.Maximum = CInt(-1)
                VScroll1.Minimum = CInt(-1000)
        End Select
        VScroll1.Value = CInt(-10)
        VScroll1.LargeChange = 10
        VScroll1.SmallChange = 1
    End Sub

    Private Sub VScroll1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VScroll1.ValueChanged
        ' Runs for user scrolling and for any code that assigns the value; -25 shows as 2.5.
        SWRValue.Text = CStr((-VScroll1.Value) / 10)         ' Scroll 0.1 step
    End Sub

    Private Sub SetMsg()
        If Sys.English Then
            SetMsgEnglish()
        Else
            SetMsgJapanese()
        End If
    End Sub

    Private Sub SetMsgEnglish()
        SetButton.Text = "Set"
        ExitButton.Text = "Close"

        ' These Msg strings are read later by the Load handler and by LastCsrMsg.
        Msg.SWRtitleCsrSWR = "Constant SWR circle"
        Msg.SWRtitleCsrQ = "Constant Q factor line"
        Msg.SWRValueTitleCsrSWR = "SWR value"
        Msg.SWRValueTitleCsrQ = "Q factor"
        Msg.SWRLastCsrMSG = "Can't add more scale."


        Msg.ToolTipSWRValueCsrSWR = "Input the scale value of SWR(constant SWR circle)"
        Msg.ToolTipSWRValueCsrQ = "Imput the scale value of Q(constant Q line)"
        Msg.ToolTipVscrollSWR = "Increase or decrease in 0.1 step"
        Msg.ToolTipVscrollQ = "Increase or decrease in 0.1 step"

        ' The SWR tooltips put on here are replaced in the Load handler when the mode is CsrQ.
        ToolTip1.SetToolTip(SWRValue, Msg.ToolTipSWRValueCsrSWR)
        ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollSWR)

        ToolTip1.SetToolTip(SetButton, "Draw new scale")
        ToolTip1.SetToolTip(ExitButton, "Quit this window")
    End Sub

    Private Sub SetMsgJapanese()
        SetButton.Text = "設定"
        ExitButton.Text = "閉じる"

        Msg.SWRtitleCsrSWR = "定SWR円(目盛）の追加"
        Msg.SWRtitleCsrQ = "定Q円(目盛）の追加"
        Msg.SWRValueTitleCsrSWR = "SWRの値"
        Msg.SWRValueTitleCsrQ = "Qの値"
        Msg.SWRLastCsrMSG = "これ以上の目盛は追加できません"

        Msg.ToolTipSWRValueCsrSWR = "表示させる定SWR円(目盛）の大きさ（SWR値）を設定してください。"
        Msg.ToolTipSWRValueCsrQ = "表示させる定Q円(目盛）の大きさ（Q値）を設定してください。"
        Msg.ToolTipVscrollSWR = "0.1ステップで増減します"
        Msg.ToolTipVscrollQ = "0.1ステップで増減します"

        ToolTip1.SetToolTip(SWRValue, Msg.ToolTipSWRValueCsrSWR)
        ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollSWR)

        ToolTip1.SetToolTip(SetButton, "目盛の追加")
        ToolTip1.SetToolTip(ExitButton, "このウインドウを終了します。")

    End Sub

End Class
