' Drives the dialog that sets a series admittance (Y) or parallel impedance (Z) to connect to the
' selected marker, with the mode taken from ParamRotate.Mode. On load it fills the captions
' through SetMsg, sets the scroll ranges, and then fills the mode-specific texts. Each scroll bar
' and its edit box are kept in step: InvScroll, CounterConst and GMK convert a bar position into
' text, and SetCountSTD or SetCountSTD2 convert text back into a position. Set checks the boxes,
' stores them in ParamRotate.Elvalue/Elvalue2, raises FragR and redraws. Close turns a pending
' FragR into new markers for every point, Cancel drops it, and both redraw and dispose the form.
Imports Mr_Smith_ver4.Mr_Smith_common

Public Class SetRotate2
    '********************************
    '   SetRotate2
    '	値の入力ダイアログボックスを開く
    '       Ver 4.2 2023 7/8
    '********************************


    Private Sub InitRotateFormPZ()
        ' Fills the dialog for the parallel-Z mode: each bar position goes through InvScroll, is
        ' scaled by CounterConst(True) and is formatted by GMK into its box, with the unit shown
        ' as Ω. It must run after InitScrollX, which sets the ranges and positions read here, and
        ' after SetMsg, which fills the Msg strings copied here; its tool tips replace the SY ones
        ' that SetMsg installed.
        Dim rotate = New Rotation
        Dim com = New Mr_Smith_common
        Dim utl = New UTL1

        ' スクロールバー
        Dim sz As Double
        Dim svalue_re As Integer, svalue_im As Integer

        svalue_re = com.InvScroll(VScrollBar1.Value, VScrollBar1.Maximum, VScrollBar1.Minimum)
        svalue_im = com.InvScroll(VScrollBar2.Value, VScrollBar2.Maximum, VScrollBar2.Minimum)
        '   選択されたマーカ
        Marker.Text = Strings.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        '記号テキスト
        SimbolSP.Text = Msg.SimbolSPPZ
        'tool tips
        ToolTip1.SetToolTip(Me.ElementValueRe, Msg.ToolTipSPPZRe)
        ToolTip1.SetToolTip(Me.ElementValueIm, Msg.ToolTipSPPZIm)
        ToolTip1.SetToolTip(Me.VScrollBar1, Msg.ToolTipVscrollPZ)
        ToolTip1.SetToolTip(Me.VScrollBar2, Msg.ToolTipVscrollPZ)
        Unit.Text = "Ω"

        sz = rotate.CounterConst(True)
        ElementValueRe.Text = utl.GMK(svalue_re * sz)
        ElementValueIm.Text = utl.GMK(svalue_im * sz)
    End Sub
    Private Sub InitRotateFormSY()
        ' Same steps as InitRotateFormPZ for the series-Y mode, using the SY caption and tool tips
        ' and showing the unit as S.
        Dim rotate = New Rotation
        Dim com = New Mr_Smith_common
        Dim utl = New UTL1

        Dim sy As Double
        Dim svalue_re As Integer, svalue_im As Integer

        svalue_re = com.InvScroll(VScrollBar1.Value, VScrollBar1.Maximum, VScrollBar1.Minimum)
        svalue_im = com.InvScroll(VScrollBar2.Value, VScrollBar2.Maximum, VScrollBar2.Minimum)

        Marker.Text = Strings.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        '記号テキスト
        SimbolSP.Text = Msg.SimbolSPSY
        'tool tips
        ToolTip1.SetToolTip(Me.ElementValueRe, Msg.ToolTipSPSYRe)
        ToolTip1.SetToolTip(Me.ElementValueIm, Msg.ToolTipSPSYIm)
        ToolTip1.SetToolTip(Me.VScrollBar1, Msg.ToolTipVscrollSY)
        ToolTip1.SetToolTip(Me.VScrollBar2, Msg.ToolTipVscrollSY)
        Unit.Text = "S"
        sy = rotate.CounterConst(True)
        ElementValueRe.Text = utl.GMK(svalue_re * sy)
        ElementValueIm.Text = utl.GMK(svalue_im * sy)
    End Sub
    Private Sub InitScrollX()
        ' The Re bar spans -10000..10000 and the Im bar -1000..1000, and both start at 0; for each
        ' bar the later SmallChange assignment of 1 is the one that stays in effect.
        VScrollBar1.Maximum = 10000
        VScrollBar1.Minimum = -10000
        VScrollBar1.Value = 0
        VScrollBar1.SmallChange = 10
        VScrollBar1.SmallChange = 1
        VScrollBar2.Maximum = 1000
        VScrollBar2.Minimum = -1000
        VScrollBar2.Value = 0
        VScrollBar2.SmallChange = 10
        VScrollBar2.SmallChange = 1
    End Sub
    '   リアルタイム Re/　ローカル
    Private Sub ResetScrollIm()
        ' Reverse of the Im scroll handler: SetCountSTD turns the Im text into a count, InvScroll
        ' maps that count onto VScrollBar2, and the box is then refilled from a. WinForms throws
        ' ArgumentOutOfRangeException when Value is set outside Minimum..Maximum, so the mapped
        ' count must land inside -1000..1000.
        Dim rotate = New Rotation
        Dim com = New Mr_Smith_common
        Dim utl = New UTL1

        Dim a As String = ElementValueIm.Text
        Dim convat As Integer
        Call rotate.SetCountSTD(a, convat)

        VScrollBar2.Value = com.InvScroll(convat, VScrollBar2.Maximum, VScrollBar2.Minimum)
        ElementValueIm.Text = a
    End Sub
    Private Sub ResetScrollRe()
        ' Same as ResetScrollIm for the Re side, but it converts with SetCountSTD2 and drives
        ' VScrollBar1, whose range is -10000..10000.
        Dim rotate = New Rotation
        Dim com = New Mr_Smith_common
        Dim utl = New UTL1

        Dim a As String = ElementValueRe.Text
        Dim convat As Integer
        Call rotate.SetCountSTD2(a, convat)

        VScrollBar1.Value = com.InvScroll(convat, VScrollBar1.Maximum, VScrollBar1.Minimum)
        ElementValueRe.Text = a

    End Sub
    '***************************************************************************
    '   編集ボックスからフォーカスが外れたときの動作
    '***************************************************************************
    Private Sub ElementValueRe_Leave(sender As Object, e As EventArgs)
        ' Moves the bar to match whatever was typed once the box loses focus, then makes Set the
        ' Enter-key button again.
        Call ResetScrollRe()
        AcceptButton = SetButton
        CancelButton = CancelButton
    End Sub
    Private Sub ElementValueIm_Leave(sender As Object, e As EventArgs)
        Call ResetScrollIm()
        AcceptButton = SetButton
        CancelButton = CancelButton
    End Sub
    Private Sub SetButton_Click(sender As Object, e As EventArgs) Handles SetButton.Click
        Dim sm = New Mr_Smith
        Dim utl = New UTL1
        Dim flagRe As Boolean
        Dim flagIm As Boolean
        '***************************************************************************
        '   設定ボタンクリック 
        '***************************************************************************
        Dim res As Double = utl.KMG(ElementValueRe.Text, flagRe)
        ' KMG reads text that may carry subunits; a True flag is handled below as invalid input,
        ' and for the Im box only the flag is kept, not the value.
        Call utl.KMG(ElementValueIm.Text, flagIm)
        ' Re is reset to 0 when its flag is True, or when its flag is False but the value is
        ' negative. For example, "-5" with a False flag gives res = -5, so the code beeps and sets
        ' the box and VScrollBar1 to 0. Im has no sign check, so a negative Im value is kept.
        If flagRe = False Then
            '   不正な値
            If res < 0 Then
                Beep()
                '   不正な値のため０を代入
                ElementValueRe.Text = "0"
                '   スクロールバーを０にする
                VScrollBar1.Value = 0
            End If
        Else
            Beep()
            '   不正な値のため０を代入
            ElementValueRe.Text = "0"
            '   スクロールバーを０にする
            VScrollBar1.Value = 0
        End If
        If flagIm = True Then
            Beep()
            '   不正な値のため０を代入
            ElementValueIm.Text = "0"
            '   スクロールバーを０にする
            VScrollBar2.Value = 0
        End If
        '   設定された値をスクロールバーに反映
        Call ResetScrollRe()
        Call ResetScrollIm()
        ' The box texts, not parsed numbers, are stored. FragR marks a connection that has been
        ' set and is waiting for Close to turn it into markers.
        ParamRotate.Elvalue = ElementValueRe.Text
        ParamRotate.Elvalue2 = ElementValueIm.Text
        ParamRotate.FragR = True

        Me.Cursor = Cursors.WaitCursor
        '   描画処理
        Call sm.RedrawMainWindow()
        Me.Cursor = Cursors.Default

        AcceptButton = SetButton
        CancelButton = CanselButton
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click

        Dim r_rote = New Rotation
        Dim mkr = New Mr_Smith_Marker
        Dim sm = New Mr_Smith
        Dim pt As Integer
        Dim fragA As Boolean

        '***************************************************************************
        '   ダイアログのクローズボタンがクリックされたとき
        '   マーカの追加とプロット
        '   最初の処理
        '   変更があった場合マーカ追加
        '   [0]， 　全てのポイントのマーカを追加
        '***************************************************************************
        If (ParamRotate.FragR = True) Then
            ' Markers are added only when Set was pressed (FragR) and Tmp(1) differs from Tmp(0)
            ' in its real or imaginary part; otherwise the form just redraws and closes.
            If Tmp(1).Re <> Tmp(0).Re Or Tmp(1).Im <> Tmp(0).Im Then
                ' Markerポインタ加算
                Call mkr.IncrimentMrkIndex()
                ' Creates one new marker per frequency point 0..Sys.Point-1, all under the single
                ' index advanced above. fragA is True only for Active_frq; for example, with
                ' Sys.Point = 3 and Active_frq = 1 the calls get False, True, False.
                For pt = 0 To Sys.Point - 1 Step 1
                    If (pt = Active_frq) Then
                        fragA = True
                    Else
                        fragA = False
                    End If
                    Select Case ParamRotate.Mode
                        Case opSerialY
                            Call r_rote.RotateNewMarkerSY(fragA, pt)
                        Case opPararelZ
                            Call r_rote.RotateNewMarkerPZ(fragA, pt)
                    End Select
                Next pt
                ' ラスト マーカを選択
                ActiveMarker = LastMarker
                ' Zeroes the stored entry once its markers exist.
                ParamRotate.Elvalue = 0
                ParamRotate.Elvalue2 = 0
            End If
            ' FragR is cleared even when Tmp showed no change, so markers are made from a given
            ' Set at most once.
            ParamRotate.FragR = False
        End If

        ' 常に書き換えられるので
        MkrSave = False
        '   描画処理
        Call sm.RedrawMainWindow()

        ' Dispose closes and releases the form after the redraw, whether or not markers were
        ' added.
        Me.Dispose()
    End Sub

    Private Sub CanselButton_Click(sender As Object, e As EventArgs) Handles CanselButton.Click
        Dim sm = New Mr_Smith
        '***************************************************************************
        '   キャンセルボタンがクリックされたとき
        '   フラグは設定しない
        '***************************************************************************
        If (ParamRotate.FragR = True) Then
            ' Clearing FragR drops the pending connection, so no marker is added; Elvalue/Elvalue2
            ' are left as Set stored them.
            ParamRotate.FragR = False
        End If
        '   描画処理
        Call sm.RedrawMainWindow()

        Me.Dispose()
    End Sub


    Private Sub SetRotate2_Load(sender As Object, e As EventArgs) Handles Me.Load
        '***************************************************************************
        '   ロード時の処理
        '***************************************************************************
        Me.Text = Strings.Left(ParamRotate.Title, ParamRotate.LenTitle)
        Me.Location = New System.Drawing.Point(DialogPosition.x, DialogPosition.y)
        Call SetMsg()
        AcceptButton = SetButton
        CancelButton = CanselButton
        ' FragR starts False, so Close adds markers only after Set has been pressed in this
        ' dialog.
        ParamRotate.FragR = False

        ' Each mode sets the scroll ranges before its form init reads them; any other Mode leaves
        ' the bars and boxes as the designer set them.
        Select Case ParamRotate.Mode
            Case opSerialY
                Call InitScrollX()
                Call InitRotateFormSY()
            Case opPararelZ
                Call InitScrollX()
                Call InitRotateFormPZ()
        End Select

    End Sub

    Private Sub VScrollBar1_Scroll(sender As Object, e As ScrollEventArgs) Handles VScrollBar1.Scroll
        Dim rotate = New Rotation
        Dim com = New Mr_Smith_common
        Dim utl = New UTL1
        Dim sz_re As Double
        '***************************************************************************
        '   RE側スクロールバー
        '***************************************************************************
        ParamRotate.Frag = False
        ' InvScroll maps the new bar position to a count. A negative count is clamped to 0 and the
        ' bar's new position is forced to 0, which keeps the real part non-negative, matching the
        ' check in Set.
        Dim a As Integer = com.InvScroll(e.NewValue, VScrollBar1.Maximum, VScrollBar1.Minimum)
        '   最小限界値チェック
        If (a < 0) Then
            a = 0
            e.NewValue = 0
        End If
        ' The box shows count × CounterConst(True), formatted by GMK; Frag is False only while the
        ' text is being rewritten.
        sz_re = rotate.CounterConst(True)
        ElementValueRe.Text = utl.GMK(a * sz_re)
        ParamRotate.Frag = True
    End Sub
    '***************************************************************************
    '   IM側スクロールバー
    '***************************************************************************
    Private Sub VScrollBar2_Scroll(sender As Object, e As ScrollEventArgs) Handles VScrollBar2.Scroll
        Dim rotate = New Rotation
        Dim com = New Mr_Smith_common
        Dim utl = New UTL1
        Dim sz_im As Double
        ParamRotate.Frag = False
        ' The Im side has no lower clamp, so negative counts give negative values, and it scales
        ' by CounterConst(False).
        Dim a As Integer = com.InvScroll(e.NewValue, VScrollBar2.Maximum, VScrollBar2.Minimum)
        sz_im = rotate.CounterConst(False)
        ElementValueIm.Text = utl.GMK(a * sz_im)
        ParamRotate.Frag = True
    End Sub


    ''' <summary>
    ''' Left empty: typed values reach the bars through ResetScrollRe and ResetScrollIm instead.
    ''' </summary>
    Private Sub ElementValueRe_TextChanged(sender As Object, e As EventArgs) Handles ElementValueRe.TextChanged

    End Sub

    Private Sub ElementValueIm_TextChanged(sender As Object, e As EventArgs) Handles ElementValueIm.TextChanged

    End Sub

    '***************************************************************************
    '   言語セレクト
    '***************************************************************************
    Private Sub SetMsg()
        ' Sys.English picks the caption set. Both sets install the SY tool tips, which
        ' InitRotateFormPZ overrides in Z mode.
        If (Sys.English = True) Then
            Call SetMsgEnglish()
        Else
            Call SetMsgJapanese()
        End If
    End Sub
    Private Sub SetMsgEnglish()

        ' Besides the captions, this fills the shared Msg strings that the Init routines read
        ' afterwards.
        Label1.Text = "Selected Marker is…"
        SetButton.Text = "Set"
        CloseButton.Text = "Close"
        CanselButton.Text = "Cancel"
        Msg.SimbolSPSY = "Connecting the following Y in series"
        Msg.SimbolSPPZ = "Connecting the following Z in parallel"
        Msg.ToolTipSPSYRe = "Input the value of G in S." & vbNewLine & "Using subunits(G,M,k,m,u,n,p) is available."
        Msg.ToolTipSPSYIm = "Input the value of B in S." & vbNewLine & "Using subunits(G,M,k,m,u,n,p) is available."
        Msg.ToolTipSPPZRe = "Input the value of R in Ω." & vbNewLine & "Using subunits(G,M,k,m,u,n,p) is available."
        Msg.ToolTipSPPZIm = "Input the value of X in Ω." & vbNewLine & "Using subunits(G,M,k,m,u,n,p) is available."
        Msg.ToolTipVscrollSY = "Increace or decreace in (1/Z0)/10 step"
        Msg.ToolTipVscrollPZ = "Increace or decreace in Z0/10 step"
        ToolTip1.SetToolTip(Me.ElementValueRe, Msg.ToolTipSPSYRe)
        ToolTip1.SetToolTip(Me.ElementValueIm, Msg.ToolTipSPSYIm)
        ToolTip1.SetToolTip(Me.VScrollBar1, Msg.ToolTipVscrollSY)
        ToolTip1.SetToolTip(Me.VScrollBar2, Msg.ToolTipVscrollSY)
        ToolTip1.SetToolTip(Me.SetButton, "Connect the input value to selected marker")
        ToolTip1.SetToolTip(Me.CloseButton, "Return with reflecting changes and generating a new marker.")
        ToolTip1.SetToolTip(Me.CanselButton, "Return without reflecting changes")
    End Sub
    Private Sub SetMsgJapanese()
        ' Japanese counterpart of SetMsgEnglish, filling the same Msg fields and tool tips.
        Label1.Text = "選択中のマーカ"
        SetButton.Text = "設定"
        CloseButton.Text = "確定"
        CanselButton.Text = "ｷｬﾝｾﾙ"
        Msg.SimbolSPSY = "に直列アドミッタンス(Y)を接続"
        Msg.SimbolSPPZ = "に並列インピーダンス(Z)を接続"
        Msg.ToolTipSPSYRe = "接続するGの値を入力します。" & vbNewLine & "補助単位(G,M,k,m,u,n,p)が使えます。"
        Msg.ToolTipSPSYIm = "接続するBの値を入力します。" & vbNewLine & "補助単位(G,M,k,m,u,n,p)が使えます。"
        Msg.ToolTipSPPZRe = "接続するRの値を入力します。" & vbNewLine & "補助単位(G,M,k,m,u,n,p)が使えます。"
        Msg.ToolTipSPPZIm = "接続するXの値を入力します。" & vbNewLine & "補助単位(G,M,k,m,u,n,p)が使えます。"
        Msg.ToolTipVscrollSY = "(1/Z0)/10 ステップで増減します"
        Msg.ToolTipVscrollPZ = "Z0/10 ステップで増減します"
        ToolTip1.SetToolTip(Me.ElementValueRe, Msg.ToolTipSPSYRe)
        ToolTip1.SetToolTip(Me.ElementValueIm, Msg.ToolTipSPSYIm)
        ToolTip1.SetToolTip(Me.VScrollBar1, Msg.ToolTipVscrollSY)
        ToolTip1.SetToolTip(Me.VScrollBar2, Msg.ToolTipVscrollSY)
        ToolTip1.SetToolTip(Me.SetButton, "入力した値を接続します")
        ToolTip1.SetToolTip(Me.CloseButton, "接続を確定して新しいマーカを生成します")
        ToolTip1.SetToolTip(Me.CanselButton, "接続を中止します")
    End Sub
End Class
