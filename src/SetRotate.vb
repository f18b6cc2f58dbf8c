' Dialog for connecting a series or parallel element (jX, jB, C, L or R) to the selected marker.
' The user either types a value with subunits or drags a vertical scrollbar. Load fills the Msg
' strings, sets up VScroll1 for ParamRotate.Mode, and shows the value that matches the scroll
' position. Scrolling rewrites the text, and ResetScroll moves the scrollbar back in step with
' typed text. Set stores the value in ParamRotate and sets FragR. Close builds new markers through
' Rotation when FragR is set, Cancel only clears FragR, and both redraw the main window and
' dispose the form.
Imports Mr_Smith_ver4.Mr_Smith_common

Public Class SetRotate
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "

#End Region
    ''' <summary>
    ''' Runs when focus leaves the value box: it re-syncs the scrollbar with whatever was typed,
    ''' then makes Enter trigger Set again.
    ''' </summary>
    Private Sub ElementValue_Leave(sender As Object, e As EventArgs) Handles ElementValue.Leave
        ResetScroll()
        AcceptButton = SetButton
        CancelButton = CancelButton
    End Sub

    ''' <summary>
    ''' Validates the typed value, re-syncs the scrollbar, and publishes the text to ParamRotate
    ''' with FragR set so the redraw and a later Close act on it; nothing here creates markers.
    ''' </summary>
    Private Sub SetButton_Click(sender As System.Object, e As System.EventArgs) Handles SetButton.Click
        Dim bf As New Mr_Smith
        Dim utl As New UTL1
        Dim val As Double
        Dim sts As Boolean


        ' KMG turns the text and its subunit letter into val and reports a failure through sts; on
        ' failure the box is reset to "0" and nothing is stored, so ParamRotate keeps its earlier
        ' value.
        val = utl.KMG(ElementValue.Text, sts)
        If sts = True Then
            'エラーであることを表示
            Beep() : ElementValue.Text = "0"

        Else
            '書き込み終了の報告を準備

            Select Case ParamRotate.Mode
                ' X and B modes accept either sign, matching their scrollbar range of -10000 to
                ' 10000.
                Case opSerialX, opPararelX

                ' C, L and R modes reject negatives by beeping and setting the box to "0", but
                ' execution continues, so "0" is what gets stored below; typing -5 in series C
                ' mode stores "0".
                Case opSerialC, opPararelC, opSerialL, opSerialR, opPararelR, opPararelL
                    'エラーであることを表示
                    If val < 0 Then Beep() : ElementValue.Text = "0"

            End Select

            ' スクロールを適正化
            ResetScroll()

            ' The stored value is the box text after ResetScroll has run, not the raw typed text.
            ParamRotate.Elvalue = ElementValue.Text
            ' FragR marks a value as pending: CloseButton_Click only builds markers while it is
            ' True, and both Close and Cancel clear it.
            ParamRotate.FragR = True
            Cursor = Cursors.WaitCursor
            bf.RedrawMainWindow()
            Cursor = Cursors.Default
            AcceptButton = SetButton
            CancelButton = CanselButton
        End If
    End Sub

    ''' <summary>
    ''' Commits the pending value: when FragR is set and the value changed, it advances the marker
    ''' index and asks Rotation to build one marker per point, then clears the pending state,
    ''' redraws and closes the dialog.
    ''' </summary>
    Private Sub CloseButton_Click(sender As System.Object, e As System.EventArgs) Handles CloseButton.Click
        Dim rot As New Rotation
        Dim mkr As New Mr_Smith_Marker
        Dim bf As New Mr_Smith

        Dim Idx As Integer
        Dim act As Boolean

        ' Tmp(1) is compared with Tmp(0) on both Re and Im; when both parts match, no marker is
        ' built and the Elvalue fields are left untouched.
        If ParamRotate.FragR = True Then
            ' Current値と新しい値の比較チェック
            If Tmp(1).Re = Tmp(0).Re And Tmp(1).Im = Tmp(0).Im Then
                'Do Nothing
            Else
                ' Markers are only built when IncrimentMrkIndex returns True; otherwise the loop
                ' is skipped, but ActiveMarker and the Elvalue fields below are still reset.
                If mkr.IncrimentMrkIndex() = True Then
                    'Currentイベントはマーカーを回転後にJump
                    For Idx = 0 To Sys.Point - 1
                        'Currentマーカーかどうかを判断
                        If Idx = Active_frq Then
                            act = True
                        Else
                            act = False
                        End If

                        'マーカーを設定
                        Select Case ParamRotate.Mode
                            ' Each mode dispatches to its own Rotation routine for every point
                            ' from 0 to Sys.Point - 1; act is True only for the point at index
                            ' Active_frq. A mode not listed here builds nothing.
                            Case opSerialX
                                rot.RotateNewMarkerSX(act, Idx)
                            Case opPararelX
                                rot.RotateNewMarkerPX(act, Idx)
                            Case opSerialC
                                rot.RotateNewMarkerSC(act, Idx)
                            Case opPararelC
                                rot.RotateNewMarkerPC(act, Idx)
                            Case opPararelL
                                rot.RotateNewMarkerPL(act, Idx)
                            Case opSerialL
                                rot.RotateNewMarkerSL(act, Idx)
                            Case opSerialR
                                rot.RotateNewMarkerSR(act, Idx)
                            Case opPararelR
                                rot.RotateNewMarkerPR(act, Idx)
                        End Select
                    Next
                End If
                ' マーカーの再描画
                ActiveMarker = LastMarker
                ' Both Elvalue fields are zeroed after a commit so no stale value stays in
                ' ParamRotate.
                ParamRotate.Elvalue = 0
                ParamRotate.Elvalue2 = 0
            End If
        End If

        ' Reached whether or not anything was committed: the pending flag and MkrSave are cleared
        ' before the final redraw, and Dispose closes this dialog.
        ParamRotate.FragR = False
        MkrSave = False
        bf.RedrawMainWindow()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Discards the pending value by clearing FragR only; Elvalue is left as it is, no markers are
    ''' built, and the main window is redrawn before the form is disposed.
    ''' </summary>
    Private Sub CanselButton_Click(sender As System.Object, e As System.EventArgs) Handles CanselButton.Click
        Dim bf As New Mr_Smith

        ' 解放
        If ParamRotate.FragR = True Then
            ParamRotate.FragR = False
        End If

        ' 再描画
        bf.RedrawMainWindow()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Sets up parallel C mode: label, tooltips, unit "F" and the capacitance for the current
    ''' scroll count. The count comes from VScroll1.Value, so InitScrollE12LC must have run first,
    ''' as SetRotate_Load ensures.
    ''' </summary>
    Private Sub InitRotateFormPC()
        Dim rot As New Rotation
        Dim utl As New UTL1
        Dim swt As New Mr_Smith_common

        Dim val_inc As Double
        Dim val_scr As Integer

        val_scr = swt.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)

        ' マーカーの表示を設定
        Marker.Text = Strings.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = Msg.SimbolSPPC
        ToolTip1.SetToolTip(ElementValue, Msg.ToolTipSPPC)
        ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollPC)
        Unit.Text = "F"

        ' スクロールの現在値と同じ計算を行う
        rot.GenelateLCValue(val_scr, val_inc)
        ' GenelateLCValue fills val_inc from the count and GMK formats it with a subunit letter,
        ' the same path VScroll1_Scroll uses, so the first text matches what scrolling to this
        ' position shows.
        ElementValue.Text = utl.GMK(val_inc)
    End Sub

    ''' <summary>
    ''' Parallel L variant, the same as InitRotateFormPC apart from the Msg texts and unit "H"; the
    ''' value still comes from GenelateLCValue.
    ''' </summary>
    Private Sub InitRotateFormPL()

        Dim rot As New Rotation
        Dim utl As New UTL1
        Dim swt As New Mr_Smith_common

        Dim val_inc As Double
        Dim val_scr As Integer

        val_scr = swt.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)

        ' マーカーの表示を設定
        Marker.Text = Strings.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = Msg.SimbolSPPL
        ToolTip1.SetToolTip(ElementValue, Msg.ToolTipSPPL)
        ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollPL)
        Unit.Text = "H"

        ' スクロールの現在値と同じ計算を行う
        rot.GenelateLCValue(val_scr, val_inc)
        ElementValue.Text = utl.GMK(val_inc)
    End Sub

    ''' <summary>
    ''' Parallel R variant: unit "Ω", with the value taken from GenelateRValue instead of
    ''' GenelateLCValue.
    ''' </summary>
    Private Sub InitRotateFormPR()
        Dim rot As New Rotation
        Dim utl As New UTL1
        Dim swt As New Mr_Smith_common

        Dim val_inc As Double
        Dim val_scr As Integer

        val_scr = swt.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)

        ' マーカーの表示を設定
        Marker.Text = Strings.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = Msg.SimbolSPPR
        ToolTip1.SetToolTip(ElementValue, Msg.ToolTipSPPR)
        ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollPR)
        Unit.Text = "Ω"

        ' スクロールの現在値と同じ計算を行う
        rot.GenelateRValue(val_scr, val_inc)
        ElementValue.Text = utl.GMK(val_inc)
    End Sub

    ''' <summary>
    ''' Parallel B variant: unit "S", and the value is linear in the count; a count of 3 shows 3 ×
    ''' CounterConst(1).
    ''' </summary>
    Private Sub InitRotateFormPX()
        Dim rot As New Rotation
        Dim utl As New UTL1
        Dim swt As New Mr_Smith_common

        Dim val_inc As Double
        Dim val_scr As Integer

        val_scr = swt.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)

        ' マーカーの表示を設定
        Marker.Text = Strings.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = Msg.SimbolSPPX
        ToolTip1.SetToolTip(ElementValue, Msg.ToolTipSPPX)
        ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollPX)
        Unit.Text = "S"

        ' スクロールの現在値と同じ計算を行う
        val_inc = rot.CounterConst(1)
        ElementValue.Text = utl.GMK(val_scr * val_inc)
    End Sub

    ''' <summary>
    ''' Series C variant, with the same steps as InitRotateFormPC but the series texts.
    ''' </summary>
    Private Sub InitRotateFormSC()
        Dim rot As New Rotation
        Dim utl As New UTL1
        Dim swt As New Mr_Smith_common

        Dim val_inc As Double
        Dim val_scr As Integer

        val_scr = swt.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)

        ' マーカーの表示を設定
        Marker.Text = Strings.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = Msg.SimbolSPSC
        ToolTip1.SetToolTip(ElementValue, Msg.ToolTipSPSC)
        ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollSC)
        Unit.Text = "F"

        ' スクロールの現在値と同じ計算を行う
        rot.GenelateLCValue(val_scr, val_inc)
        ElementValue.Text = utl.GMK(val_inc)
    End Sub

    ''' <summary>
    ''' Series L variant with unit "H"; the value comes from GenelateLCValue.
    ''' </summary>
    Private Sub InitRotateFormSL()
        Dim rot As New Rotation
        Dim utl As New UTL1
        Dim swt As New Mr_Smith_common

        Dim val_inc As Double
        Dim val_scr As Integer

        val_scr = swt.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)

        ' マーカーの表示を設定
        Marker.Text = Strings.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = Msg.SimbolSPSL
        ToolTip1.SetToolTip(ElementValue, Msg.ToolTipSPSL)
        ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollSL)
        Unit.Text = "H"

        ' スクロールの現在値と同じ計算を行う
        rot.GenelateLCValue(val_scr, val_inc)
        ElementValue.Text = utl.GMK(val_inc)
    End Sub

    ''' <summary>
    ''' Series R variant with unit "Ω"; the value comes from GenelateRValue.
    ''' </summary>
    Private Sub InitRotateFormSR()
        Dim rot As New Rotation
        Dim utl As New UTL1
        Dim swt As New Mr_Smith_common

        Dim val_inc As Double
        Dim val_scr As Integer

        val_scr = swt.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)

        ' マーカーの表示を設定
        Marker.Text = Strings.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = Msg.SimbolSPSR
        ToolTip1.SetToolTip(ElementValue, Msg.ToolTipSPSR)
        ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollSR)
        Unit.Text = "Ω"

        ' スクロールの現在値と同じ計算を行う
        rot.GenelateRValue(val_scr, val_inc)
        ElementValue.Text = utl.GMK(val_inc)
    End Sub

    ''' <summary>
    ''' Series X variant: like InitRotateFormPX but with unit "Ω", using the same step of
    ''' CounterConst(1) per count.
    ''' </summary>
    Private Sub InitRotateFormSX()
        Dim rot As New Rotation
        Dim utl As New UTL1
        Dim swt As New Mr_Smith_common

        Dim val_inc As Double
        Dim val_scr As Integer

        val_scr = swt.InvScroll(VScroll1.Value, VScroll1.Maximum, VScroll1.Minimum)

        ' マーカーの表示を設定
        Marker.Text = Strings.Left(ParamRotate.MarkerWord, ParamRotate.LenMarkerWord)
        SimbolSP.Text = Msg.SimbolSPSX
        ToolTip1.SetToolTip(ElementValue, Msg.ToolTipSPSX)
        ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollSX)
        Unit.Text = "Ω"

        ' スクロールの現在値と同じ計算を行う
        val_inc = rot.CounterConst(1)
        ElementValue.Text = utl.GMK(val_scr * val_inc)
    End Sub

    ''' <summary>
    ''' Configures VScroll1 for the C modes: 0 to 180, starting at logical count 36, with 12 counts
    ''' per page. The start goes through InvScroll because every reader of VScroll1.Value converts
    ''' back with InvScroll.
    ''' </summary>
    Private Sub InitScrollE12LC()
        Dim swt As New Mr_Smith_common
        VScroll1.Maximum = 180
        VScroll1.Minimum = 0
        VScroll1.Value = swt.InvScroll(36, VScroll1.Maximum, VScroll1.Minimum)
        ' WinForms lets the user reach only Maximum - LargeChange + 1, so a page of 12 caps the
        ' user-reachable raw value at 169.
        VScroll1.LargeChange = 12
        VScroll1.SmallChange = 1
    End Sub

    ''' <summary>
    ''' Same range and paging as InitScrollE12LC but starting at count 72; SetRotate_Load uses it
    ''' for the R and L modes.
    ''' </summary>
    Private Sub InitScrollE12R()
        Dim swt As New Mr_Smith_common

        VScroll1.Maximum = 180
        VScroll1.Minimum = 0
        VScroll1.Value = swt.InvScroll(72, VScroll1.Maximum, VScroll1.Minimum)
        VScroll1.LargeChange = 12
        VScroll1.SmallChange = 1
    End Sub

    ''' <summary>
    ''' Linear range for the X and B modes, centred on 0 so both signs are reachable, with one page
    ''' of 10 counts; Value is set directly, without InvScroll.
    ''' </summary>
    Private Sub InitScrollX()
        VScroll1.Maximum = 10000
        VScroll1.Minimum = -10000
        VScroll1.Value = 0
        VScroll1.LargeChange = 10
        VScroll1.SmallChange = 1
    End Sub

    ''' <summary>
    ''' Moves the scrollbar to the position that matches the typed text, the reverse of
    ''' VScroll1_Scroll. The mode's SetCount routine takes the text and leaves a count in val_scr,
    ''' which InvScroll converts before it becomes VScroll1.Value.
    ''' </summary>
    Private Sub ResetScroll()
        Dim rot As New Rotation
        Dim swt As New Mr_Smith_common
        Dim utl As New UTL1

        Dim wk_elvalue As String
        Dim val_scr As Integer


        wk_elvalue = ElementValue.Text

        ' Series L shares SetCountLC with the other L and C modes, R modes use SetCountR, and X
        ' and B modes use SetCountSTD; a mode outside these leaves val_scr at 0.
        Select Case ParamRotate.Mode
            Case opSerialX, opPararelX
                rot.SetCountSTD(wk_elvalue, val_scr)

            Case opSerialL
                rot.SetCountLC(wk_elvalue, val_scr)

            Case opSerialC, opPararelC, opPararelL
                rot.SetCountLC(wk_elvalue, val_scr)

            Case opSerialR, opPararelR
                rot.SetCountR(wk_elvalue, val_scr)

        End Select

        val_scr = swt.InvScroll(val_scr, VScroll1.Maximum, VScroll1.Minimum)
        ' Setting Value in code does not raise the Scroll event, so VScroll1_Scroll cannot
        ' overwrite the text here; a value outside Minimum to Maximum throws
        ' ArgumentOutOfRangeException.
        VScroll1.Value = val_scr
        ' The box ends up holding wk_elvalue as it stands after the SetCount call.
        ElementValue.Text = wk_elvalue
    End Sub
    ''' <summary>
    ''' Order matters here: SetMsg must fill the Msg strings before the InitRotateForm routines read
    ''' them, and each InitScroll routine must run before its InitRotateForm routine, which reads
    ''' VScroll1.Value.
    ''' </summary>
    Private Sub SetRotate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初期化
        ' スクロールの位置を決める
        Text = Strings.Left(ParamRotate.Title, ParamRotate.LenTitle)
        Location = New Point(DialogPosition.x, DialogPosition.y)
        AcceptButton = SetButton
        CancelButton = CanselButton

        ' ダイヤログのラベルの表記を決める
        SetMsg()

        'Currentマーカの表示&フラグ初期化
        ParamRotate.Frag = True
        ' Frag stays True except while VScroll1_Scroll rewrites the text; FragR starts False so
        ' nothing is pending until Set is pressed.
        ParamRotate.FragR = False


        ' VScrollを初期化
        Select Case ParamRotate.Mode
            Case opSerialX
                InitScrollX()
                InitRotateFormSX()
            Case opPararelX
                InitScrollX()
                InitRotateFormPX()
            Case opSerialC
                InitScrollE12LC()
                InitRotateFormSC()
            ' Series L uses the R scroll setup, starting at count 72, while its value still comes
            ' from GenelateLCValue.
            Case opSerialL
                InitScrollE12R()
                InitRotateFormSL()
            Case opSerialR
                InitScrollE12R()
                InitRotateFormSR()
            Case opPararelC
                InitScrollE12LC()
                InitRotateFormPC()
            Case opPararelL
                InitScrollE12R()
                InitRotateFormPL()
            Case opPararelR
                InitScrollE12R()
                InitRotateFormPR()
        End Select

    End Sub

    'Scrollbar/Scrollイベント
    Private Sub VScroll1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
        ' Runs as the user drags or clicks the scrollbar and turns the new position into text, the
        ' reverse of ResetScroll.
        Dim rot As New Rotation
        Dim swt As New Mr_Smith_common
        Dim utl As New UTL1

        Dim val_inc As Double
        Dim val_incR As Double
        Dim val_scr As Integer



        ' Frag is False only while this text update runs and is set back to True at the end.
        ParamRotate.Frag = False
        ' e.NewValue is used because VScroll1.Value has not yet changed when Scroll is raised.
        val_scr = swt.InvScroll(e.NewValue, VScroll1.Maximum, VScroll1.Minimum)

        Select Case ParamRotate.Mode
            ' X and B step linearly, so a count of -4 shows -4 × CounterConst(1) in GMK form.
            Case opSerialX, opPararelX
                'GMK単位に変換してから表示
                val_incR = rot.CounterConst(1)
                ElementValue.Text = utl.GMK(val_scr * val_incR)

            ' L and C modes map the count through GenelateLCValue, and R modes use GenelateRValue
            ' below.
            Case opSerialC, opPararelC, opSerialL, opPararelL
                'CのGMK単位に変換してから表示
                rot.GenelateLCValue(val_scr, val_inc)
                ElementValue.Text = utl.GMK(val_inc)

            Case opSerialR, opPararelR
                rot.GenelateRValue(val_scr, val_incR)
                ElementValue.Text = utl.GMK(val_incR)

        End Select
        ParamRotate.Frag = True
    End Sub

    ''' <summary>
    ''' Sys.English picks the language, and the chosen routine fills the shared Msg strings that the
    ''' InitRotateForm routines read afterwards.
    ''' </summary>
    Private Sub SetMsg()
        If Sys.English = True Then
            SetMsgEnglish()
        Else
            SetMsgJapanese()
        End If
    End Sub

    ''' <summary>
    ''' Sets English captions and every Msg label and tooltip text for all eight modes. The
    ''' value-box and scrollbar tooltips set at the end are the series X ones, and each
    ''' InitRotateForm routine replaces them for its mode.
    ''' </summary>
    Private Sub SetMsgEnglish()

        '画面の語句を更新
        Label1.Text = "Selected Marker is…"
        SetButton.Text = "Set"
        CloseButton.Text = "Close"
        CanselButton.Text = "Cancel"

        '表示語句の割り当て
        Msg.SimbolSPSX = "Connecting the following jX to it"
        Msg.SimbolSPSC = "Connecting the following C in series"
        Msg.SimbolSPSL = "Connecting the following L in series"
        Msg.SimbolSPSR = "Connecting the following R inseries"
        Msg.SimbolSPPX = "Connecting the following jB to it"
        Msg.SimbolSPPC = "Connecting the following C in parallel"
        Msg.SimbolSPPL = "Connecting the following L in parallel"
        Msg.SimbolSPPR = "Connecting the following R in parallel"

        Msg.ToolTipSPSX = "Input the value of X in Ω." & vbCrLf & "Using subunits(G,M,k,m,u,n,p) is available."
        Msg.ToolTipSPSC = "Input the value of C in F." & vbCrLf & "Using subunits(G,M,k,m,u,n,p) is available."
        Msg.ToolTipSPSL = "Input the value of L in H." & vbCrLf & "Using subunits(G,M,k,m,u,n,p) is available."
        Msg.ToolTipSPSR = "Input the value of R in Ω." & vbCrLf & "Using subunits(G,M,k,m,u,n,p) is available."
        Msg.ToolTipSPPX = "Input the value of B in S." & vbCrLf & "Using subunits(G,M,k,m,u,n,p) is available."
        Msg.ToolTipSPPC = "Input the value of C in F." & vbCrLf & "Using subunits(G,M,k,m,u,n,p) is available."
        Msg.ToolTipSPPL = "Input the value of L in H." & vbCrLf & "Using subunits(G,M,k,m,u,n,p) is available."
        Msg.ToolTipSPPR = "Input the value of R in Ω." & vbCrLf & "Using subunits(G,M,k,m,u,n,p) is available."

        Msg.ToolTipVscrollSX = "Increace or decreace in Z0/10 step"
        Msg.ToolTipVscrollSC = "Increase or decrease in E24 series geometric progression"
        Msg.ToolTipVscrollSL = "Increase or decrease in E24 series geometric progression"
        Msg.ToolTipVscrollSR = "Increase or decrease in E24 series geometric progression"

        Msg.ToolTipVscrollPX = "Increace or decreace in (1/Z0)/10 step"
        Msg.ToolTipVscrollPC = "Increase or decrease in E24 series geometric progression"
        Msg.ToolTipVscrollPL = "Increase or decrease in E24 series geometric progression"
        Msg.ToolTipVscrollPR = "Increase or decrease in E24 series geometric progression"

        ToolTip1.SetToolTip(ElementValue, Msg.ToolTipSPSX)
        ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollSX)
        ToolTip1.SetToolTip(SetButton, "Connect the input value to selected marker")
        ToolTip1.SetToolTip(CloseButton, "Return with reflecting changes and generating a new marker.")
        ToolTip1.SetToolTip(CanselButton, "Return without reflecting changes")
    End Sub


    ''' <summary>
    ''' Japanese counterpart of SetMsgEnglish, filling the same Msg members and ending with the same
    ''' series X tooltips.
    ''' </summary>
    Private Sub SetMsgJapanese()

        '画面の語句を更新
        Label1.Text = "選択中のマーカ"
        SetButton.Text = "設定"
        CloseButton.Text = "確定"
        CanselButton.Text = "ｷｬﾝｾﾙ"

        '表示語句の割り当て
        Msg.SimbolSPSX = "にリアクタンス(jX)を接続"
        Msg.SimbolSPSC = "に直列キャパシタンス(C)を接続"
        Msg.SimbolSPSL = "に直列インダクタンス(L)を接続"
        Msg.SimbolSPSR = "に直列抵抗(R)を接続"
        Msg.SimbolSPPX = "にサセプタンス(jB)を接続"
        Msg.SimbolSPPC = "に並列キャパシタンス(C)を接続"
        Msg.SimbolSPPL = "に並列インダクタンス(L)を接続"
        Msg.SimbolSPPR = "に並列抵抗(R)を接続"

        Msg.ToolTipSPSX = "接続するXの値を入力します。" & vbCrLf & "補助単位(G,M,k,m,u,n,p)が使えます。"
        Msg.ToolTipSPSC = "に直列キャパシタンス(C)を接続" & vbCrLf & "補助単位(G,M,k,m,u,n,p)が使えます。"
        Msg.ToolTipSPSL = "に直列インダクタンス(L)を接続" & vbCrLf & "補助単位(G,M,k,m,u,n,p)が使えます。"
        Msg.ToolTipSPSR = "に直列抵抗(R)を接続" & vbCrLf & "補助単位(G,M,k,m,u,n,p)が使えます。"
        Msg.ToolTipSPPX = "にサセプタンス(ｊB)を接続" & vbCrLf & "補助単位(G,M,k,m,u,n,p)が使えます。"
        Msg.ToolTipSPPC = "に並列キャパシタンス(C)を接続" & vbCrLf & "補助単位(G,M,k,m,u,n,p)が使えます。"
        Msg.ToolTipSPPL = "に並列インダクタンス(L)を接続" & vbCrLf & "補助単位(G,M,k,m,u,n,p)が使えます。"
        Msg.ToolTipSPPR = "に並列抵抗(R)を接続" & vbCrLf & "補助単位(G,M,k,m,u,n,p)が使えます。"

        Msg.ToolTipVscrollSX = "Z0/10 ステップで増減します"
        Msg.ToolTipVscrollSC = "E24系列の等比数列で増減します"
        Msg.ToolTipVscrollSL = "E24系列の等比数列で増減します"
        Msg.ToolTipVscrollSR = "E24系列の等比数列で増減します"

        Msg.ToolTipVscrollPX = "(1/Z0)/10 ステップで増減します"
        Msg.ToolTipVscrollPC = "E24系列の等比数列で増減します"
        Msg.ToolTipVscrollPL = "E24系列の等比数列で増減します"
        Msg.ToolTipVscrollPR = "E24系列の等比数列で増減します"

        ToolTip1.SetToolTip(ElementValue, Msg.ToolTipSPSX)
        ToolTip1.SetToolTip(VScroll1, Msg.ToolTipVscrollSX)
        ToolTip1.SetToolTip(SetButton, "入力した値を接続します")
        ToolTip1.SetToolTip(CloseButton, "接続を確定して新しいマーカを生成します")
        ToolTip1.SetToolTip(CanselButton, "接続を中止します")
    End Sub

End Class
