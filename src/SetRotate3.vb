''' <summary>
''' Dialog that extends the selected marker by a transmission line, taking a line impedance and a
''' length in meters, wavelength ratio or degrees according to ParamRotate.Mode. Each text box is
''' paired with a scroll bar, and the Leave, Scroll and Set handlers keep the two in step through
''' Rotation's SetCount and CounterConst methods and InvScroll. Set stores both texts in
''' ParamRotate, raises FragR and redraws the main window. Close turns a raised FragR into new
''' markers for every frequency point, while Cancel only lowers FragR. Load must run SetMsg before
''' the mode switch, and the scroll setup before the boxes are filled.
''' </summary>
Public Class SetRotate3

    Private Sub SetRotate3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        'フォーム初期化
        Text = Strings.Left(Mr_Smith_common.ParamRotate.Title, Mr_Smith_common.ParamRotate.LenTitle)
        ' The dialog opens at the shared DialogPosition, so every rotate dialog appears at the
        ' same place.
        Dim p As System.Drawing.Point
        p.X = Mr_Smith_common.DialogPosition.x
        p.Y = Mr_Smith_common.DialogPosition.y
        Location = p
        AcceptButton = SetButton
        CancelButton = CanselButton

        ' 言語選択によるコメントの書き分け
        SetMsg()

        ' FragR starts lowered so that Close creates markers only if Set is pressed in this
        ' dialog.
        Mr_Smith_common.ParamRotate.FragR = False  'この回路内でSet/キャンセルを押されたとき

        ' SetMsg above has already set the meter-length tooltips, so this switch must come after
        ' it for the mode's own tooltips to win. Each case also sets the scroll ranges, which
        ' InitRotateFormLN below relies on, because ScrollBar.Value throws
        ' ArgumentOutOfRangeException outside Minimum..Maximum.
        Select Case Mr_Smith_common.ParamRotate.Mode
            Case opConnTL_m              'ZL/LNの時
                SetEp.Visible = True
                Ep.Text = CStr(Mr_Smith_common.Ep)
                Unit.Text = "m"
                ToolTip1.SetToolTip(ElementValueZL, Mr_Smith_common.Msg.ToolTipSPLNZL)
                ToolTip1.SetToolTip(ElementValueLn, Mr_Smith_common.Msg.ToolTipSPLNm)
                ToolTip1.SetToolTip(VScroll1, Mr_Smith_common.Msg.ToolTipVscrollZL)
                ToolTip1.SetToolTip(VScroll2, Mr_Smith_common.Msg.ToolTipVscrollLm)
                InitScrollLN()
            Case opConnTL_l             'ZL/LNwの時
                SetEp.Visible = False
                Unit.Text = "λ"
                ToolTip1.SetToolTip(ElementValueZL, Mr_Smith_common.Msg.ToolTipSPLNZL)
                ToolTip1.SetToolTip(ElementValueLn, Mr_Smith_common.Msg.ToolTipSPLNw)
                ToolTip1.SetToolTip(VScroll1, Mr_Smith_common.Msg.ToolTipVscrollZL)
                ToolTip1.SetToolTip(VScroll2, Mr_Smith_common.Msg.ToolTipVscrollLw)
                InitScrollLNw()
            Case opConnTL_d             'ZL/LNpの時
                SetEp.Visible = False
                Unit.Text = "deg"
                ToolTip1.SetToolTip(ElementValueZL, Mr_Smith_common.Msg.ToolTipSPLNZL)
                ToolTip1.SetToolTip(ElementValueLn, Mr_Smith_common.Msg.ToolTipSPLNp)
                ToolTip1.SetToolTip(VScroll1, Mr_Smith_common.Msg.ToolTipVscrollZL)
                ToolTip1.SetToolTip(VScroll2, Mr_Smith_common.Msg.ToolTipVscrollLp)
                InitScrollLNp()
        End Select

        ' Runs last because it uses Msg.SimbolSPLN from SetMsg and assigns scroll positions inside
        ' the ranges just set.
        InitRotateFormLN()
    End Sub

    ''' <summary>
    ''' Leaving the impedance box re-syncs its scroll bar to whatever was typed.
    ''' </summary>
    Private Sub ElementValueZL_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElementValueZL.Leave
        '入力された値のスクロールバーを正規化
        ResetScrollZL()
        AcceptButton = SetButton
        CancelButton = CancelButton
    End Sub

    ''' <summary>
    ''' Leaving the length box re-syncs VScroll2, using the conversion for the current mode.
    ''' </summary>
    Private Sub ElementValueIm_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElementValueLn.Leave
        '入力された値のスクロールバーを正規化
        ResetScrollLn()
        AcceptButton = SetButton
        CancelButton = CancelButton
    End Sub

    ''' <summary>
    ''' Validates both boxes, stores them in ParamRotate and redraws without closing, so the user
    ''' can try values before Close or Cancel.
    ''' </summary>
    Private Sub SetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetButton.Click
        Dim Msm As New Mr_Smith
        Dim UTL As New UTL1
        Dim MSCN As New Mr_Smith_common


        Dim SPTF1 As Boolean, Real As Double, KMG As String, j As Integer
        Dim SPTF2 As Boolean, Im As Double

        ' KMG sets the Boolean to True when the text cannot be read, and each such box is reset to
        ' zero with a beep.
        Im = UTL.KMG(ElementValueLn.Text, SPTF1)
        Real = UTL.KMG(ElementValueZL.Text, SPTF2)
        If SPTF2 = False Then
            ' A readable but negative impedance is replaced with zero, while zero itself is
            ' accepted.
            If Real < 0 Then
                ElementValueZL.Text = UTL.GMK(0)
                VScroll1.Value = 0
            End If
        Else
            Beep()
            ElementValueZL.Text = UTL.GMK(0)
            VScroll1.Value = 0
        End If

        If SPTF1 = False Then
            Select Case Mr_Smith_common.ParamRotate.Mode
                ' Lengths in meters or wavelength ratio take any sign, because the sign chooses
                ' the direction along the line.
                Case opConnTL_m, opConnTL_l     'ZL/LNの時

                Case opConnTL_d             'ZL/LNpの時
                    ' In degree mode the angle is clamped to -180..180, so typing 200 leaves "180"
                    ' in the box and the thumb at InvScroll(180). VScroll2 spans ±1000 in this
                    ' mode, so the clamp is what holds the box inside one turn.
                    If Im < -180 Then
                        ElementValueLn.Text = UTL.GMK(-180)
                        VScroll2.Value = MSCN.InvScroll(-180, CInt(VScroll2.Maximum), CInt(VScroll2.Minimum))
                    ElseIf Im > 180 Then
                        ElementValueLn.Text = UTL.GMK(180)
                        VScroll2.Value = MSCN.InvScroll(180, CInt(VScroll2.Maximum), CInt(VScroll2.Minimum))
                    End If
            End Select
        Else
            Beep()
            ElementValueLn.Text = UTL.GMK(0)
            VScroll2.Value = 0
        End If

        ' Re-syncs both bars from the final texts, including any value replaced above.
        ResetScrollZL()
        ResetScrollLn()
        Mr_Smith_common.ParamRotate.Elvalue = ElementValueZL.Text
        Mr_Smith_common.ParamRotate.Elvalue2 = ElementValueLn.Text
        ' Raising FragR marks the stored values as pending for Close.
        Mr_Smith_common.ParamRotate.FragR = True
        ' The wait cursor is shown only for the duration of the redraw.
        Cursor = Cursors.WaitCursor
        Msm.RedrawMainWindow()
        Cursor = Cursors.Default
        AcceptButton = SetButton
        CancelButton = CanselButton
    End Sub

    ''' <summary>
    ''' Commits a pending Set as new markers, then always lowers FragR and MkrSave, redraws and
    ''' disposes the dialog.
    ''' </summary>
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Dim RM As New Rotation
        Dim MkrComn As New Mr_Smith_Marker
        Dim Msm As New Mr_Smith


        If Mr_Smith_common.ParamRotate.FragR Then
            ' Nothing is created when Tmp(1) equals Tmp(0) in both parts, even if Set was pressed.
            If Not (Mr_Smith_common.Tmp(1).Re = Mr_Smith_common.Tmp(0).Re And Mr_Smith_common.Tmp(1).Im = Mr_Smith_common.Tmp(0).Im) Then
                MkrComn.IncrimentMrkIndex()
                Dim AF As Boolean
                ' One marker is added per frequency point from 0 to Sys.Point - 1. AF is True only
                ' for Active_frq, and the mode chooses which Rotation method builds the marker.
                For i As Integer = 0 To Mr_Smith_common.Sys.Point - 1
                    If Not i = Mr_Smith_common.Active_frq Then AF = False Else AF = True
                    Select Case Mr_Smith_common.ParamRotate.Mode
                        Case opConnTL_m      'ZL/LNの時
                            RM.RotateNewMarkerLN(AF, CShort(i))
                        Case opConnTL_l     'ZL/LNwの時
                            RM.RotateNewMarkerLNW(AF, CShort(i))
                        Case opConnTL_d     'ZL/LNpの時
                            RM.RotateNewMarkerLNP(AF, CShort(i))
                    End Select
                Next
                ' After the loop the new marker becomes the active one, and both stored values
                ' return to "0" for the next use.
                Mr_Smith_common.ActiveMarker = Mr_Smith_common.LastMarker
                Mr_Smith_common.ParamRotate.Elvalue = CStr(0)
                Mr_Smith_common.ParamRotate.Elvalue2 = CStr(0)
            End If
        End If

        Mr_Smith_common.ParamRotate.FragR = False
        Mr_Smith_common.MkrSave = False

        Msm.RedrawMainWindow()

        Dispose()
    End Sub

    ''' <summary>
    ''' Cancel creates no markers. It lowers FragR before the redraw, so the redraw sees it lowered.
    ''' </summary>
    Private Sub CanselButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CanselButton.Click
        Dim Msm As New Mr_Smith

        If Mr_Smith_common.ParamRotate.FragR = True Then
            Mr_Smith_common.ParamRotate.FragR = False
        End If

        ' 再描画して終了する
        Msm.RedrawMainWindow()

        Dispose()
    End Sub

    ''' <summary>
    ''' Fills the marker label, sets the impedance box to the real part of Zo and the length to "0",
    ''' and re-syncs both bars.
    ''' </summary>
    Private Sub InitRotateFormLN()
        ' Text is cut to LenMarkerWord characters.
        Marker.Text = Strings.Left(Mr_Smith_common.ParamRotate.MarkerWord, Mr_Smith_common.ParamRotate.LenMarkerWord)

        'マーカーの値とタイトルを記述
        SimbolSP.Text = Mr_Smith_common.Msg.SimbolSPLN
        ElementValueZL.Text = CStr(Mr_Smith_common.Zo.Re)
        ResetScrollZL()
        ElementValueLn.Text = "0"
        ResetScrollLn()
    End Sub

    ''' <summary>
    ''' Meter mode gives both bars ±10000 positions. In every mode the length bar moves 1 position
    ''' per small step and 10 per large step.
    ''' </summary>
    Private Sub InitScrollLN()
        VScroll1.Maximum = 10000
        VScroll1.Minimum = -10000
        VScroll1.Value = 0
        VScroll1.LargeChange = 10
        VScroll1.SmallChange = 1

        VScroll2.Maximum = 10000
        VScroll2.Minimum = -10000
        VScroll2.Value = 0
        VScroll2.LargeChange = 10
        VScroll2.SmallChange = 1

    End Sub
    ''' <summary>
    ''' Degree mode keeps the wide impedance bar but gives the length bar only ±1000 positions.
    ''' </summary>
    Private Sub InitScrollLNp()
        VScroll1.Maximum = 10000
        VScroll1.Minimum = -10000
        VScroll1.Value = 0
        VScroll1.LargeChange = 10
        VScroll1.SmallChange = 1

        VScroll2.Maximum = 1000
        VScroll2.Minimum = -1000
        VScroll2.Value = 0
        VScroll2.LargeChange = 10
        VScroll2.SmallChange = 1

    End Sub
    ''' <summary>
    ''' Wavelength mode gives the length bar ±500 positions.
    ''' </summary>
    Private Sub InitScrollLNw()
        VScroll1.Maximum = 10000
        VScroll1.Minimum = -10000
        VScroll1.Value = 0
        VScroll1.LargeChange = 10
        VScroll1.SmallChange = 1

        VScroll2.Maximum = 500
        VScroll2.Minimum = -500
        VScroll2.Value = 0
        VScroll2.LargeChange = 10
        VScroll2.SmallChange = 1

    End Sub

    ''' <summary>
    ''' SetCountSTD2 gets the text and an integer. That integer is passed through InvScroll to
    ''' become the VScroll1 position, and tmp is written back to the box afterwards.
    ''' </summary>
    Private Sub ResetScrollZL()

        Dim RM As New Rotation
        Dim MSCN As New Mr_Smith_common
        Dim UTL As New UTL1
        Dim tmp As String, i As Integer

        tmp = ElementValueZL.Text
        RM.SetCountSTD2(tmp, i)

        i = MSCN.InvScroll(i, VScroll1.Maximum, VScroll1.Minimum)
        VScroll1.Value = i
        ElementValueZL.Text = tmp
    End Sub

    ''' <summary>
    ''' Same as ResetScrollZL for the length box, except that the Rotation method is chosen by mode
    ''' and the result is a Double.
    ''' </summary>
    Private Sub ResetScrollLn()
        Dim RM As New Rotation
        Dim MSCN As New Mr_Smith_common
        Dim UTL As New UTL1
        Dim tmp As String, i As Integer, d As Double


        tmp = ElementValueLn.Text
        Select Case Mr_Smith_common.ParamRotate.Mode

            Case opConnTL_m      'ZL/LNの時
                RM.SetCountLn(tmp, d)
            Case opConnTL_l     'ZL/LNwの時
                RM.SetCountLnw(tmp, d)
            Case opConnTL_d     'ZL/LNpの時
                RM.SetCountLnp(tmp, d)
        End Select

        ' CInt rounds half to even, so a result of 2.5 gives position 2 and 3.5 gives 4.
        d = MSCN.InvScroll(CInt(d), VScroll2.Maximum, VScroll2.Minimum)
        i = CInt(d)
        ' The position must lie within VScroll2.Minimum..Maximum for the current mode, or the
        ' assignment throws.
        VScroll2.Value = i
        ElementValueLn.Text = tmp
    End Sub

    ''' <summary>
    ''' Turns the new thumb position into impedance text: the InvScroll result multiplied by
    ''' CounterConst(True), formatted by GMK.
    ''' </summary>
    Private Sub VScroll1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
        Dim RM As New Rotation
        Dim MSCN As New Mr_Smith_common
        Dim si As Integer, sd As Double
        Dim su As String, UTL As New UTL1

        ' Frag stays lowered while the handler rewrites the text and is raised again at the end,
        ' so other code that reads it sees False during the update.
        Mr_Smith_common.ParamRotate.Frag = False

        si = MSCN.InvScroll(e.NewValue, VScroll1.Maximum, VScroll1.Minimum)

        ' Negative impedances are refused: a negative result shows zero, and the thumb is held at
        ' position 0 through e.NewValue.
        If si < 0 Then
            si = 0
            e.NewValue = 0
        End If

        sd = RM.CounterConst(True)

        ' For example, a factor of 0.1 and a result of 25 give 2.5 in the box.
        su = UTL.GMK(CDbl(si * sd))

        ElementValueZL.Text = su

        Mr_Smith_common.ParamRotate.Frag = True
    End Sub

    ''' <summary>
    ''' Turns the new VScroll2 position into length text by multiplying it with CounterConst(False),
    ''' the length counterpart of the factor used by VScroll1.
    ''' </summary>
    Private Sub VScroll2_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScroll2.Scroll
        Dim RM As New Rotation
        Dim MSCN As New Mr_Smith_common
        Dim i As Integer, d As Double
        Dim u As String, UTL As New UTL1


        Mr_Smith_common.ParamRotate.Frag = False

        i = MSCN.InvScroll(e.NewValue, VScroll2.Maximum, VScroll2.Minimum)
        Select Case Mr_Smith_common.ParamRotate.Mode
            Case opConnTL_m, opConnTL_l  'ZL/LNの時

            Case opConnTL_d         'ZL/LNpの時
                ' Only degree mode limits the result. Beyond ±180, both i and e.NewValue are
                ' replaced with InvScroll of the limit, so the thumb cannot be dragged further.
                If i < -180 Then
                    i = MSCN.InvScroll(-180, VScroll2.Maximum, VScroll2.Minimum)
                    e.NewValue = MSCN.InvScroll(-180, VScroll2.Maximum, VScroll2.Minimum)
                ElseIf i > 180 Then
                    i = MSCN.InvScroll(180, VScroll2.Maximum, VScroll2.Minimum)
                    e.NewValue = MSCN.InvScroll(180, VScroll2.Maximum, VScroll2.Minimum)
                End If
        End Select

        d = RM.CounterConst(False)

        ' For example, a factor of 0.005 and i of 100 give 0.5.
        u = UTL.GMK(CDbl(i * d))

        ElementValueLn.Text = u

        Mr_Smith_common.ParamRotate.Frag = True
    End Sub

    Private Sub ElementValueLn_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElementValueLn.TextChanged

    End Sub
    ''' <summary>
    ''' Sys.English chooses the label language. Both branches also fill the shared Msg texts that
    ''' Load and InitRotateFormLN read afterwards.
    ''' </summary>
    Private Sub SetMsg()
        If Mr_Smith_common.Sys.English Then
            ' English Message
            SetMsgEnglish()
        Else
            ' Japanese Message
            SetMsgJapanese()
        End If
    End Sub
    Private Sub SetMsgEnglish()

        Label1.Text = "Selected Marker is…"
        SetEp.Text = "Dielectric constant"
        LineImpedance.Text = "Line impedance"
        Length.Text = "Length"
        SetButton.Text = "Set"
        CloseButton.Text = "Close"
        CanselButton.Text = "Cancel"

        ' These Msg strings are shared fields, so the text chosen here is also what any later
        ' reader of Mr_Smith_common.Msg gets.
        Mr_Smith_common.Msg.ToolTipSPLNZL = "Input the value of characteristic impedance of connecting transmission line in Ω." & vbCrLf &
            "Using subunits(G,M,k,m,u,n,p) is available."
        Mr_Smith_common.Msg.ToolTipSPLNm = "+ : toward load / - : toward genelator" & vbCrLf &
            "Input the value of length of connecting transmission line in meter." & vbCrLf &
            "Using subunits(G,M,k,m,u,n,p) is available." & vbCrLf &
            "It is converted to electrical length by using dielectric constant that you set in the Calculating conditions window."
        Mr_Smith_common.Msg.ToolTipSPLNw = "+ : toward load / - : toward genelator" & vbCrLf &
            "Input the value of length of connecting transmission line in ratio of wavelength." & vbCrLf &
            "Using subunits(G,M,k,m,u,n,p) is available."
        Mr_Smith_common.Msg.ToolTipSPLNp = "+ : toward load / - : toward genelator" & vbCrLf &
            "Input the value of length of connecting transmission line in phase angle." & vbCrLf &
            "It is not the difference of phase between forward and reverse waves."
        Mr_Smith_common.Msg.ToolTipVscrollZL = "Increace or decreace in (1/Z0)/10 step"
        Mr_Smith_common.Msg.ToolTipVscrollLm = "Increace or decreace in λg/1000 step"
        Mr_Smith_common.Msg.ToolTipVscrollLw = "Increace or decreace in 0.005 step"
        Mr_Smith_common.Msg.ToolTipVscrollLp = "Increace or decreace in 1degree step"

        ToolTip1.SetToolTip(ElementValueZL, Mr_Smith_common.Msg.ToolTipSPLNZL)
        ' The length box and VScroll2 start with the meter tooltips. Load replaces them for the
        ' current mode right after SetMsg returns.
        ToolTip1.SetToolTip(ElementValueLn, Mr_Smith_common.Msg.ToolTipSPLNm)
        ToolTip1.SetToolTip(VScroll1, Mr_Smith_common.Msg.ToolTipVscrollZL)
        ToolTip1.SetToolTip(VScroll2, Mr_Smith_common.Msg.ToolTipVscrollLm)
        ToolTip1.SetToolTip(SetButton, "Connect the input value to selected marker")
        ToolTip1.SetToolTip(CloseButton, "Return with reflecting changes and generating a new marker.")
        ToolTip1.SetToolTip(CanselButton, "Return without reflecting changes")

        ' SimbolSPLN is shown by InitRotateFormLN after the marker name.
        Mr_Smith_common.Msg.SimbolSPLN = "be extended by transmission line of below"
    End Sub
    Private Sub SetMsgJapanese()

        Label1.Text = "選択中のマーカ"
        SetEp.Text = "比誘電率"
        LineImpedance.Text = "特性インピーダンス"
        Length.Text = "線路長"
        SetButton.Text = "設定"
        CloseButton.Text = "確定"
        CanselButton.Text = "ｷｬﾝｾﾙ"

        ' The Japanese branch sets SimbolSPLN before the tooltips, which makes no difference
        ' because nothing here reads it.
        Mr_Smith_common.Msg.SimbolSPLN = "を伝送線路で延長する"

        Mr_Smith_common.Msg.ToolTipSPLNZL = "接続する線路の特性インピーダンスの値を入力します。" & vbCrLf &
            "補助単位(G,M,k,m,u,n,p)が使えます。"
        Mr_Smith_common.Msg.ToolTipSPLNm = "+ : 負荷方向 / - : 電源方向" & vbCrLf &
            "接続する線路の長さを物理長で入力します。" & vbCrLf &
            "補助単位(G,M,k,m,u,n,p)が使えます。" & vbCrLf &
            """周波数とZ0の設定""ウィンドウで設定した誘電率を用いて電気長に換算します"
        Mr_Smith_common.Msg.ToolTipSPLNw = "+ : 負荷方向 / - : 電源方向" & vbCrLf &
            "接続する線路の長さを波長比で入力します。" & vbCrLf &
            "補助単位(G,M,k,m,u,n,p)が使えます。"
        Mr_Smith_common.Msg.ToolTipSPLNp = "+ : 負荷方向 / - : 電源方向" & vbCrLf &
            "接続する線路の長さを位相角で入力します。" & vbCrLf &
            "補助単位(G,M,k,m,u,n,p)が使えます。" & vbCrLf &
            "進行波と反射波の位相差ではないので注意"
        Mr_Smith_common.Msg.ToolTipVscrollZL = "(1/Z0)/10 ステップで増減します"
        Mr_Smith_common.Msg.ToolTipVscrollLm = "管内波長の1/1000 ステップで増減します"
        Mr_Smith_common.Msg.ToolTipVscrollLw = "0.005ステップで増減します"
        Mr_Smith_common.Msg.ToolTipVscrollLp = "1degreeステップで増減します"

        ToolTip1.SetToolTip(ElementValueZL, Mr_Smith_common.Msg.ToolTipSPLNZL)
        ' As in the English branch, these meter tooltips stand until Load applies the
        ' mode-specific ones.
        ToolTip1.SetToolTip(ElementValueLn, Mr_Smith_common.Msg.ToolTipSPLNm)
        ToolTip1.SetToolTip(VScroll1, Mr_Smith_common.Msg.ToolTipVscrollZL)
        ToolTip1.SetToolTip(VScroll2, Mr_Smith_common.Msg.ToolTipVscrollLm)
        ToolTip1.SetToolTip(SetButton, "入力した値を接続します")
        ToolTip1.SetToolTip(CloseButton, "接続を確定して新しいマーカを生成します")
        ToolTip1.SetToolTip(CanselButton, "接続を中止します")

    End Sub

End Class
