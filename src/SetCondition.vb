''' <summary>
''' Dialog that edits the calculation frequencies, the line's characteristic impedance Zo and the
''' dielectric constant. Edits are held in the private Input* fields until OK copies them to the
''' shared Sys, Zo and frequency state. Load copies the current shared values into the text boxes
''' and fields. Each box has a Leave handler and a KeyPress handler that does the same on Enter: it
''' parses the box, clamps the value, recomputes the linked start, stop, center and span values and
''' rewrites the boxes. Every such edit ends with Chk_Sys_Paramater deciding whether OK is enabled,
''' and OK rebuilds the frequency array when it applies the changes.
''' </summary>
Public Class SetCondition
    ''' <summary>
    ''' Working copy of whether a frequency range is swept. The sweep check box and a zero or
    ''' negative span change it, and it is copied to Sys only on OK.
    ''' </summary>
    Dim FrqSweep As Boolean
    ''' <summary>
    ''' Working copy of whether the frequency list is evenly spaced. False keeps the existing list
    ''' and locks the range boxes until RestButton sets it back to True.
    ''' </summary>
    Dim LinearScale As Boolean

    ''' <summary>
    ''' Pending values typed into the form. Nothing reaches Sys, Zo or Ep until OK_button_Click
    ''' copies them, so closing through Cancel simply discards them.
    ''' </summary>
    Dim InputStartFrq As Double
    Dim InputCenterFrq As Double
    Dim InputStopFrq As Double
    Dim InputSpan As Double
    Dim InputZoRe As Double
    Dim InputZoIm As Double
    Dim InputEp As Double
    Dim InputPoint As Integer

    ''' <summary>
    ''' Fills the form from the shared settings and decides which controls can be used in the
    ''' current mode.
    ''' </summary>
    Private Sub SetCondition_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim UTL1 As New UTL1

        ' SetMsg must run first because it fills the Msg titles that are read below for GroupBox1.
        SetMsg()
        '初期値の設定
        FrqSweep = Sys.FrqSweep
        LinearScale = Sys.LinearScale
        ' Cleared here and set to True only in OK_button_Click, so after the form closes it shows
        ' whether new conditions were applied.
        Sys.FrqChanged = False

        ' While Scrn.Init is False the Cancel button is disabled, and OK then applies changes
        ' without the confirmation dialog.
        If Scrn.Init = False Then
            Cansel_Button.Enabled = False
        Else
            Cansel_Button.Enabled = True
        End If

        StaFrq.Text = UTL1.GMK(Sys.StartFrq)
        StpFrq.Text = UTL1.GMK(Sys.StopFrq)
        ' The center is derived as the midpoint: start 100 and stop 300 give a center of 200 and a
        ' span of 200.
        Sys.CenterFrq = Sys.StartFrq + (Sys.StopFrq - Sys.StartFrq) / 2.0#
        CtrFrq.Text = UTL1.GMK(Sys.CenterFrq)
        FrqWidth.Text = UTL1.GMK(Sys.StopFrq - Sys.StartFrq)
        PointFrq.Text = Str$(Sys.Point)
        ' Single-frequency mode locks the range boxes but leaves CtrFrq usable, since the one
        ' calculated frequency is the center.
        If FrqSweep = False Then
            LinearScale = True
            FrqSweepMode.Enabled = True
            StaFrq.Enabled = False
            StpFrq.Enabled = False
            FrqWidth.Enabled = False
            PointFrq.Enabled = False
            FrqSweepMode.Checked = False
            RestButton.Visible = False
            RestButton.Enabled = False
        Else
            FrqSweepMode.Checked = True
            If LinearScale = True Then
                GroupBox1.Text = Msg.FrequencyTitleRegular
                FrqSweepMode.Enabled = True
                StaFrq.Enabled = True
                StpFrq.Enabled = True
                CtrFrq.Enabled = True
                FrqWidth.Enabled = True
                PointFrq.Enabled = True
                RestButton.Visible = False
                RestButton.Enabled = False
            Else
                ' A list that is not evenly spaced locks every frequency box and the sweep check
                ' box, and RestButton is the only way back to editable, evenly spaced settings.
                GroupBox1.Text = Msg.FrequencyTitleIrregular
                FrqSweepMode.Enabled = False
                StaFrq.Enabled = False
                StpFrq.Enabled = False
                CtrFrq.Enabled = False
                FrqWidth.Enabled = False
                PointFrq.Enabled = False
                RestButton.Visible = True
                RestButton.Enabled = True
            End If
        End If

        ZoReal.Text = UTL1.GMK(Zo.Re)
        ZoImag.Text = UTL1.GMK(Zo.Im)
        Ep.Text = Mr_Smith_common.Ep

        InputStartFrq = Sys.StartFrq
        ' Center and span are read back from the box text rather than from Sys, so the pending
        ' values match what is displayed.
        InputCenterFrq = UTL1.KMG(CtrFrq.Text)
        InputStopFrq = Sys.StopFrq
        InputSpan = UTL1.KMG(FrqWidth.Text)
        InputZoRe = Zo.Re
        InputZoIm = Zo.Im
        InputEp = Mr_Smith_common.Ep
        InputPoint = Sys.Point

        ' OK starts disabled if the loaded values already fail validation, for example a start
        ' frequency of zero.
        If (Chk_Sys_Paramater() = False) Then
            Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Returns False if the start frequency, the real part of Zo or the dielectric constant is zero
    ''' or negative. In sweep mode it also needs stop not below start and at least 3 points. The
    ''' imaginary part of Zo is not checked.
    ''' </summary>
    Private Function Chk_Sys_Paramater() As Boolean
        Dim UTL1 As New UTL1
        Dim return_value As Boolean

        return_value = True

        If (InputStartFrq <= 0.0#) Then
            return_value = False
        End If

        If (InputZoRe <= 0.0#) Then
            return_value = False
        End If

        If (InputEp <= 0.0#) Then
            return_value = False
        End If

        ' In single-frequency mode the stop frequency and point count are ignored, so a point
        ' count of 1 passes here.
        If (FrqSweep = True) Then
            If (InputStopFrq < InputStartFrq) Then
                return_value = False
            End If
            If (InputPoint < 3) Then
                return_value = False
            End If
        End If

        Return return_value

    End Function

    ''' <summary>
    ''' Re-validates, asks for confirmation when needed, then commits the pending values and
    ''' rebuilds the frequency array before closing.
    ''' </summary>
    Private Sub OK_button_Click(sender As System.Object, e As System.EventArgs) Handles OK_button.Click
        Dim UTL1 As New UTL1

        Dim i As Integer
        Dim Change_conditions As Boolean
        Dim mark As New Mr_Smith_Marker

        ' If validation fails at click time, OK is disabled and no shared value changes.
        If (Chk_Sys_Paramater() = False) Then
            Beep()
            OK_button.Enabled = False
        Else

            ' Before Scrn.Init is set the change applies without asking. Afterwards the user must
            ' confirm, and declining leaves the form open with nothing changed.
            If Mr_Smith_common.Scrn.Init = False Then Change_conditions = True Else Change_conditions = ConditionCangeMsg() = vbOK
            If Change_conditions Then
                Sys.FrqSweep = FrqSweep
                Sys.LinearScale = LinearScale
                Sys.CenterFrq = InputCenterFrq
                Sys.StartFrq = InputStartFrq
                Sys.StopFrq = InputStopFrq
                Sys.Point = InputPoint
                ' A sweep with LinearScale False keeps the existing frequency array, so only the
                ' Sys fields above change.
                If Sys.FrqSweep = True Then
                    If LinearScale = True Then
                        Dim delta As Double

                        ' Even steps across the span: a span of 200 with 5 points gives a delta of
                        ' 50 and frequencies start, start+50 … start+200. Validation requires at
                        ' least 3 points, so the divisor is at least 2.
                        delta = InputSpan / (Sys.Point - 1)
                        ReDim Mr_Smith_common.frequency(0 To Sys.Point - 1)
                        ' Rotation.Tmp is resized together with frequency, so both arrays keep one
                        ' entry per point.
                        ReDim Rotation.Tmp(0 To Sys.Point - 1)
                        For i = 0 To Sys.Point - 1
                            Mr_Smith_common.frequency(i) = Sys.StartFrq + delta * i
                        Next i
                        ' Selects the middle point, which is index 2 for 5 points. The point-count
                        ' handlers raise even counts to odd, so for those the middle index is
                        ' whole.
                        Active_frq = (Sys.Point - 1) / 2
                    End If
                Else
                    ' Single-frequency mode collapses the range to one point at the center
                    ' frequency and makes that point the active one.
                    ReDim Mr_Smith_common.frequency(0 To 0)
                    ReDim Rotation.Tmp(0 To 0)
                    Sys.StartFrq = Sys.CenterFrq
                    Sys.StopFrq = Sys.CenterFrq
                    Sys.Point = 1
                    Mr_Smith_common.frequency(0) = Sys.CenterFrq
                    Active_frq = 0
                End If
                Mr_Smith_common.Ep = InputEp
                ' Markers are cleared and the marker click state reset after the frequency setup
                ' is replaced.
                mark.ClearMarkerTable()
                MkrSetSts.FirstClick = True

                Zo.Re = InputZoRe
                Zo.Im = InputZoIm
                Sys.FrqChanged = True
                Mr_Smith_common.MkrSave = True
                ' The form closes only here, so a failed validation or a declined confirmation
                ' keeps the dialog open.
                MyBase.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Also fires when code changes Checked, for example the span handlers unchecking it for a zero
    ''' span, so the control states set here must stay consistent with those handlers.
    ''' </summary>
    Private Sub FrqSweepMode_CheckedChanged(sender As Object, e As System.EventArgs) Handles FrqSweepMode.CheckedChanged

        If FrqSweepMode.Checked = True Then
            FrqSweep = True
            If LinearScale = True Then
                StaFrq.Enabled = True
                StpFrq.Enabled = True
                CtrFrq.Enabled = True
                FrqWidth.Enabled = True
                PointFrq.Enabled = True
                RestButton.Visible = False
                RestButton.Enabled = False
            Else
                StaFrq.Enabled = False
                StpFrq.Enabled = False
                CtrFrq.Enabled = False
                FrqWidth.Enabled = False
                PointFrq.Enabled = False
                RestButton.Visible = True
                RestButton.Enabled = True
            End If

            ' Only the box text is raised to 3. InputPoint follows once PointFrq's Leave or Enter
            ' handler parses it, and until then validation still sees the old count.
            If Val(PointFrq.Text) < 3 Then PointFrq.Text = 3
        Else
            FrqSweep = False
            StaFrq.Enabled = False
            StpFrq.Enabled = False
            ' Unchecking leaves only the center box editable, matching single-frequency mode in
            ' Load.
            CtrFrq.Enabled = True
            FrqWidth.Enabled = False
            PointFrq.Enabled = False
            RestButton.Visible = False
            RestButton.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Recomputes the span and center from the pending start and stop and writes both boxes: start
    ''' 100 and stop 300 give a span of 200 and a center of 200. The start and stop handlers call it
    ''' after clamping.
    ''' </summary>
    Private Sub ChgCtrFrq()
        Dim UTL1 As New UTL1
        'スパンが変更された時は、中央周波数を再計算する
        InputSpan = InputStopFrq - InputStartFrq
        InputCenterFrq = InputStartFrq + (InputSpan / 2)
        CtrFrq.Text = UTL1.GMK(InputCenterFrq)
        FrqWidth.Text = UTL1.GMK(InputSpan)

    End Sub

    Private Sub Cansel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cansel_Button.Click
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Cancel is the default button, so pressing Enter in the warning does not apply the change.
    ''' The caller compares the result with vbOK.
    ''' </summary>
    Private Function ConditionCangeMsg() As MsgBoxResult
        Beep()
        Return MsgBox(Msg.ChgConditionMsg, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2, MsgBoxStyle), Me.Text)

    End Function

    ''' <summary>
    ''' A stop that is zero, negative or below start is replaced by the start frequency, giving a
    ''' zero span rather than a reversed range.
    ''' </summary>
    Private Sub StpFrq_Leave(sender As System.Object, e As System.EventArgs) Handles StpFrq.Leave
        Dim UTL1 As New UTL1

        InputStopFrq = UTL1.KMG(StpFrq.Text)
        If (InputStopFrq <= 0.0#) Then
            Beep()
            InputStopFrq = InputStartFrq
        ElseIf (InputStopFrq < InputStartFrq) Then
            Beep()
            InputStopFrq = InputStartFrq
        End If
        ' ChgCtrFrq must follow the clamp so that center and span come from the corrected stop.
        ChgCtrFrq()
        StpFrq.Text = UTL1.GMK(InputStopFrq)

        If (Chk_Sys_Paramater() = False) Then
            Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Keeps the span and moves the range around the new center. A zero or negative center becomes
    ''' 1.0.
    ''' </summary>
    Private Sub CtrFrq_Leave(sender As System.Object, e As System.EventArgs) Handles CtrFrq.Leave
        Dim UTL1 As New UTL1

        InputCenterFrq = UTL1.KMG(CtrFrq.Text)
        If (InputCenterFrq <= 0.0#) Then
            Beep()
            InputCenterFrq = 1.0#
        End If
        InputStartFrq = InputCenterFrq - (InputSpan / 2.0#)
        ' If start would fall to zero or below, it is pinned at 1.0 and the span becomes twice the
        ' center: center 50 with span 200 gives start 1, span 100 and stop 101.
        If (InputStartFrq <= 0.0#) Then
            InputStartFrq = 1.0#
            InputSpan = (InputCenterFrq * 2.0#)
        End If
        InputStopFrq = InputStartFrq + InputSpan
        CtrFrq.Text = UTL1.GMK(InputCenterFrq)
        StaFrq.Text = UTL1.GMK(InputStartFrq)
        StpFrq.Text = UTL1.GMK(InputStopFrq)
        FrqWidth.Text = UTL1.GMK(InputSpan)

        If (Chk_Sys_Paramater() = False) Then
            Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A zero or negative start becomes 1.0, and a start above stop is lowered to the stop
    ''' frequency, again giving a zero span instead of a reversed range.
    ''' </summary>
    Private Sub StaFrq_Leave(sender As System.Object, e As System.EventArgs) Handles StaFrq.Leave
        Dim UTL1 As New UTL1

        InputStartFrq = UTL1.KMG(StaFrq.Text)
        If (InputStartFrq <= 0.0#) Then
            Beep()
            InputStartFrq = 1.0#
        ElseIf (InputStartFrq > InputStopFrq) Then
            Beep()
            InputStartFrq = InputStopFrq
        End If
        ChgCtrFrq()
        StaFrq.Text = UTL1.GMK(InputStartFrq)

        If (Chk_Sys_Paramater() = False) Then
            Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Any value is accepted for the imaginary part, including zero or negative, because validation
    ''' does not check it.
    ''' </summary>
    Private Sub ZoImag_Leave(sender As System.Object, e As System.EventArgs) Handles ZoImag.Leave
        Dim UTL1 As New UTL1

        InputZoIm = UTL1.KMG(ZoImag.Text)

        If (Chk_Sys_Paramater() = False) Then
            Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If
    End Sub

    Private Sub ZoReal_Leave(sender As System.Object, e As System.EventArgs) Handles ZoReal.Leave
        Dim UTL1 As New UTL1

        InputZoRe = UTL1.KMG(ZoReal.Text)
        ' A zero or negative entry reverts to the committed Zo.Re, not to the last pending value.
        If (InputZoRe <= 0.0#) Then
            Beep()
            InputZoRe = Zo.Re
        End If
        ZoReal.Text = UTL1.GMK(InputZoRe)

        If (Chk_Sys_Paramater() = False) Then
            Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Val takes the leading number of the text, so text with no leading number gives 0, which is
    ''' then raised to 1.
    ''' </summary>
    Private Sub PointFrq_Leave(sender As System.Object, e As System.EventArgs) Handles PointFrq.Leave

        InputPoint = Val(PointFrq.Text)
        If (InputPoint > MaxPoint) Then
            Beep()
            InputPoint = Str$(MaxPoint)
        ElseIf (InputPoint < 1) Then
            Beep()
            InputPoint = Str$(1)
        ElseIf (InputPoint Mod 2 = 0) Then
            Beep()
            InputPoint = Str$(InputPoint + 1)
        End If

        PointFrq.Text = Str$(InputPoint)

        If (Chk_Sys_Paramater() = False) Then
            Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If

    End Sub

    Private Sub Ep_Leave(sender As System.Object, e As System.EventArgs) Handles Ep.Leave
        Dim UTL1 As New UTL1

        ' A zero or negative constant is replaced with 1.0, and the box is then set from the
        ' number directly rather than through UTL1.GMK.
        InputEp = UTL1.KMG(Ep.Text)
        If (InputEp <= 0.0#) Then
            Beep()
            InputEp = 1.0#
        End If
        Ep.Text = InputEp

        If (Chk_Sys_Paramater() = False) Then
            Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Span edits keep the center fixed and move start and stop around it. A zero or negative span
    ''' sets the span to 0 and switches the sweep off.
    ''' </summary>
    Private Sub FrqWidth_Leave(sender As System.Object, e As System.EventArgs) Handles FrqWidth.Leave
        Dim UTL1 As New UTL1

        InputSpan = UTL1.KMG(FrqWidth.Text)
        If (InputSpan < 0.0#) Then
            Beep()
            InputSpan = 0.0#
            FrqSweep = False
        ElseIf (InputSpan = 0.0#) Then
            Beep()
            FrqSweep = False
        End If

        If FrqSweep = False Then
            StaFrq.Enabled = False
            StpFrq.Enabled = False
            FrqWidth.Enabled = False
            PointFrq.Enabled = False
            ' Changing Checked here raises FrqSweepMode_CheckedChanged, which applies the control
            ' states for the new mode again.
            FrqSweepMode.Checked = False
        Else
            StaFrq.Enabled = True
            StpFrq.Enabled = True
            FrqWidth.Enabled = True
            PointFrq.Enabled = True
            FrqSweepMode.Checked = True
        End If

        InputStartFrq = InputCenterFrq - (InputSpan / 2.0#)
        ' If start would drop to zero or below, it is pinned at 1.0 and the center becomes half
        ' the span: center 50 with span 200 gives start 1, center 100 and stop 201.
        If (InputStartFrq <= 0.0#) Then
            InputStartFrq = 1.0#
            InputCenterFrq = InputSpan / 2.0#
        End If
        InputStopFrq = InputStartFrq + InputSpan
        StaFrq.Text = UTL1.GMK(InputStartFrq)
        StpFrq.Text = UTL1.GMK(InputStopFrq)
        CtrFrq.Text = UTL1.GMK(InputCenterFrq)
        FrqWidth.Text = UTL1.GMK(InputSpan)

        If (Chk_Sys_Paramater() = False) Then
            Beep()
            OK_button.Enabled = False
        Else
            OK_button.Enabled = True
        End If

    End Sub

    Private Sub ZoImag_TextChanged(sender As System.Object, e As System.EventArgs) Handles ZoImag.TextChanged

    End Sub
    ''' <summary>
    ''' Sets captions, tooltips and the shared Msg strings in English or Japanese according to
    ''' Sys.English. Load and ConditionCangeMsg read those Msg strings, so this must run before
    ''' either.
    ''' </summary>
    Private Sub SetMsg()
        If Mr_Smith_common.Sys.English = True Then
            '英語の場合の処理
            Me.Text = "Calculating conditions"
            Me.SetEp.Text = "Dielectric constant"
            Me.FrqSweepMode.Text = "frequency sweep"
            Me.OK_button.Text = "OK"
            Me.Cansel_Button.Text = "Cancel"
            Mr_Smith_common.Msg.ChgConditionMsg = "The current calculation will be quitted. Because frequency and characteristic impedance is changed."

            ToolTip1.SetToolTip(Me.FrqSweepMode, "In case using frequency sweep, put checking here")
            ToolTip1.SetToolTip(Me.StaFrq, "In case using frequency sweep, set the start frequency")
            ToolTip1.SetToolTip(Me.CtrFrq, "Set the frequency value (In case using frequency sweep, set the center frequency)")
            ToolTip1.SetToolTip(Me.StpFrq, "In case using frequency sweep, set the stop frequency")
            ToolTip1.SetToolTip(Me.FrqWidth, "In case using frequency sweep, set the band width")
            ToolTip1.SetToolTip(Me.PointFrq, "In case using frequency sweep, set the number of calculating points by odd")
            ToolTip1.SetToolTip(Me.ZoReal, "Set the characteristic impedance of transmission line")
            ToolTip1.SetToolTip(Me.ZoImag, "Set imaginaly part of the characteristic impedance of transmission line.(This value is usually zero)")
            ToolTip1.SetToolTip(Me.Ep, "Set the dielectric constant of transmission line")
            ToolTip1.SetToolTip(Me.OK_button, "Return with changes")
            ToolTip1.SetToolTip(Me.Cansel_Button, "Return without reflecting changes")
            ToolTip1.SetToolTip(Me.RestButton, "When this button is available,the frequency step of calculation is not uniformly. You can reset this uniformly by click it.")
            Mr_Smith_common.Msg.FrequencyTitleIrregular = "The Frq.list is being configulated by external file"
            Mr_Smith_common.Msg.FrequencyTitleRegular = "Frequency"
        Else
            '英語以外の場合の処理
            Me.Text = "周波数とZ0の設定"
            Me.SetEp.Text = "実効誘電率の設定"
            Me.FrqSweepMode.Text = "周波数軌跡を計算する"
            Me.OK_button.Text = "OK"
            Me.Cansel_Button.Text = "ｷｬﾝｾﾙ"
            Mr_Smith_common.Msg.ChgConditionMsg = "周波数とZoを変更すると、これまでの計算結果は消去されます"

            ToolTip1.SetToolTip(Me.FrqSweepMode, "周波数範囲を指定して計算する場合はチェックします")
            ToolTip1.SetToolTip(Me.StaFrq, "計算する最低周波数を指定します")
            ToolTip1.SetToolTip(Me.CtrFrq, "計算する周波数（中央値）を指定します")
            ToolTip1.SetToolTip(Me.StpFrq, "計算する最高周波数を指定します")
            ToolTip1.SetToolTip(Me.FrqWidth, "計算する周波数幅を指定します")
            ToolTip1.SetToolTip(Me.PointFrq, "計算点数を奇数で指定します")
            ToolTip1.SetToolTip(Me.ZoReal, "線路の特性インピーダンスを設定します")
            ToolTip1.SetToolTip(Me.ZoImag, "線路の特性インピーダンス（虚部）を指定します（通常はゼロ）")
            ToolTip1.SetToolTip(Me.Ep, "線路の実効誘電率を指定します")
            ToolTip1.SetToolTip(Me.OK_button, "変更を反映して戻ります")
            ToolTip1.SetToolTip(Me.Cansel_Button, "変更をキャンセルして戻ります")
            ToolTip1.SetToolTip(Me.RestButton, "このボタンが有効な場合、周波数ステップは不等間隔になっています。クリックすることで等間隔に戻ります。")
            Mr_Smith_common.Msg.FrequencyTitleIrregular = "計算周波数は外部ファイルによって定義されています"
            Mr_Smith_common.Msg.FrequencyTitleRegular = "計算周波数の設定"
        End If
    End Sub

    ''' <summary>
    ''' Switches only the pending mode to evenly spaced and unlocks the boxes. The frequency array
    ''' is rebuilt from start, span and points when OK is pressed with the sweep on.
    ''' </summary>
    Private Sub RestButton_Click(sender As System.Object, e As System.EventArgs) Handles RestButton.Click
        LinearScale = True

        GroupBox1.Text = Msg.FrequencyTitleRegular
        FrqSweepMode.Enabled = True
        StaFrq.Enabled = True
        StpFrq.Enabled = True
        CtrFrq.Enabled = True
        FrqWidth.Enabled = True
        PointFrq.Enabled = True
        RestButton.Visible = False
        RestButton.Enabled = False

    End Sub

    ''' <summary>
    ''' Pressing Enter runs the same steps as StpFrq_Leave, so the value is applied without leaving
    ''' the box. A change to either handler must be repeated in the other.
    ''' </summary>
    Private Sub StpFrq_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles StpFrq.KeyPress

        If e.KeyChar = vbCr Then
            Dim UTL1 As New UTL1
            InputStopFrq = UTL1.KMG(StpFrq.Text)
            If (InputStopFrq <= 0.0#) Then
                Beep()
                InputStopFrq = InputStartFrq
            ElseIf (InputStopFrq < InputStartFrq) Then
                Beep()
                InputStopFrq = InputStartFrq
            End If
            ChgCtrFrq()
            StpFrq.Text = UTL1.GMK(InputStopFrq)

            If (Chk_Sys_Paramater() = False) Then
                Beep()
                OK_button.Enabled = False
            Else
                OK_button.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Pressing Enter repeats CtrFrq_Leave, including the 1.0 floor and the span shrink when start
    ''' would fall to zero or below.
    ''' </summary>
    Private Sub CtrFrq_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CtrFrq.KeyPress

        If e.KeyChar = vbCr Then
            Dim UTL1 As New UTL1
            InputCenterFrq = UTL1.KMG(CtrFrq.Text)
            If (InputCenterFrq <= 0.0#) Then
                Beep()
                InputCenterFrq = 1.0#
            End If
            InputStartFrq = InputCenterFrq - (InputSpan / 2.0#)
            If (InputStartFrq <= 0.0#) Then
                InputStartFrq = 1.0#
                InputSpan = (InputCenterFrq * 2.0#)
            End If
            InputStopFrq = InputStartFrq + InputSpan
            CtrFrq.Text = UTL1.GMK(InputCenterFrq)
            StaFrq.Text = UTL1.GMK(InputStartFrq)
            StpFrq.Text = UTL1.GMK(InputStopFrq)
            FrqWidth.Text = UTL1.GMK(InputSpan)

            If (Chk_Sys_Paramater() = False) Then
                Beep()
                OK_button.Enabled = False
            Else
                OK_button.Enabled = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Pressing Enter repeats StaFrq_Leave, clamping start to the range from 1.0 up to the stop
    ''' frequency.
    ''' </summary>
    Private Sub StaFrq_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles StaFrq.KeyPress

        If e.KeyChar = vbCr Then
            Dim UTL1 As New UTL1
            InputStartFrq = UTL1.KMG(StaFrq.Text)
            If (InputStartFrq <= 0.0#) Then
                Beep()
                InputStartFrq = 1.0#
            ElseIf (InputStartFrq > InputStopFrq) Then
                Beep()
                InputStartFrq = InputStopFrq
            End If
            ChgCtrFrq()
            StaFrq.Text = UTL1.GMK(InputStartFrq)

            If (Chk_Sys_Paramater() = False) Then
                Beep()
                OK_button.Enabled = False
            Else
                OK_button.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter repeats ZoImag_Leave, taking the imaginary part without any range check.
    ''' </summary>
    Private Sub ZoImag_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ZoImag.KeyPress

        If e.KeyChar = vbCr Then
            Dim UTL1 As New UTL1
            InputZoIm = UTL1.KMG(ZoImag.Text)

            If (Chk_Sys_Paramater() = False) Then
                Beep()
                OK_button.Enabled = False
            Else
                OK_button.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter repeats ZoReal_Leave, reverting a zero or negative entry to the committed
    ''' Zo.Re.
    ''' </summary>
    Private Sub ZoReal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ZoReal.KeyPress

        If e.KeyChar = vbCr Then
            Dim UTL1 As New UTL1
            InputZoRe = UTL1.KMG(ZoReal.Text)
            If (InputZoRe <= 0.0#) Then
                Beep()
                InputZoRe = Zo.Re
            End If
            ZoReal.Text = UTL1.GMK(InputZoRe)

            If (Chk_Sys_Paramater() = False) Then
                Beep()
                OK_button.Enabled = False
            Else
                OK_button.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter repeats PointFrq_Leave: the count is capped at MaxPoint, raised to at least
    ''' 1, and raised to odd when even.
    ''' </summary>
    Private Sub PointFrq_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles PointFrq.KeyPress

        If e.KeyChar = vbCr Then
            InputPoint = Val(PointFrq.Text)
            If (InputPoint > MaxPoint) Then
                Beep()
                InputPoint = Str$(MaxPoint)
            ElseIf (InputPoint < 1) Then
                Beep()
                InputPoint = Str$(1)
            ElseIf (InputPoint Mod 2 = 0) Then
                Beep()
                InputPoint = Str$(InputPoint + 1)
            End If

            PointFrq.Text = Str$(InputPoint)

            If (Chk_Sys_Paramater() = False) Then
                Beep()
                OK_button.Enabled = False
            Else
                OK_button.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter repeats Ep_Leave, replacing a zero or negative constant with 1.0.
    ''' </summary>
    Private Sub Ep_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Ep.KeyPress

        If e.KeyChar = vbCr Then
            Dim UTL1 As New UTL1
            InputEp = UTL1.KMG(Ep.Text)
            If (InputEp <= 0.0#) Then
                Beep()
                InputEp = 1.0#
            End If
            Ep.Text = InputEp

            If (Chk_Sys_Paramater() = False) Then
                Beep()
                OK_button.Enabled = False
            Else
                OK_button.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Pressing Enter repeats FrqWidth_Leave: the center stays fixed, a zero or negative span turns
    ''' the sweep off, and start is pinned at 1.0 when it would fall to zero or below.
    ''' </summary>
    Private Sub FrqWidth_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles FrqWidth.KeyPress

        If e.KeyChar = vbCr Then
            Dim UTL1 As New UTL1
            InputSpan = UTL1.KMG(FrqWidth.Text)
            If (InputSpan < 0.0#) Then
                Beep()
                InputSpan = 0.0#
                FrqSweep = False
            ElseIf (InputSpan = 0.0#) Then
                Beep()
                FrqSweep = False
            End If

            If FrqSweep = False Then
                StaFrq.Enabled = False
                StpFrq.Enabled = False
                FrqWidth.Enabled = False
                PointFrq.Enabled = False
                FrqSweepMode.Checked = False
            Else
                StaFrq.Enabled = True
                StpFrq.Enabled = True
                FrqWidth.Enabled = True
                PointFrq.Enabled = True
                FrqSweepMode.Checked = True
            End If

            InputStartFrq = InputCenterFrq - (InputSpan / 2.0#)
            If (InputStartFrq <= 0.0#) Then
                InputStartFrq = 1.0#
                InputCenterFrq = InputSpan / 2.0#
            End If
            InputStopFrq = InputStartFrq + InputSpan
            StaFrq.Text = UTL1.GMK(InputStartFrq)
            StpFrq.Text = UTL1.GMK(InputStopFrq)
            CtrFrq.Text = UTL1.GMK(InputCenterFrq)
            FrqWidth.Text = UTL1.GMK(InputSpan)

            If (Chk_Sys_Paramater() = False) Then
                Beep()
                OK_button.Enabled = False
            Else
                OK_button.Enabled = True
            End If
        End If
    End Sub
End Class
