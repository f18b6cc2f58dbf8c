' A dialog that sets a marker's value at each frequency point, either for a new marker or, when
' MkrMod is True, for the active marker being edited. Load fills the frequency list with each
' point's stored value or "not set", selects every row, and shapes the input boxes to suit
' MkrSetSts.Command. SET stores the typed value to the selected rows and rebuilds the list through
' RepeatMarkerSetting, so the user can carry on. OK stores and closes, or beeps and rebuilds when
' settings are still missing, and Cancel undoes the session. All shared state is in globals such
' as Mkr, BUMkr, ActiveMarker, LastMarker, MkrSetSts, Sys and Msg.
Imports Mr_Smith_ver4.Mr_Smith_common

Public Class SetMarker
    ''' <summary>
    ''' ActiveMarker as it stood when the dialog opened, so Cancel can restore it and reselect it in
    ''' the main window's marker list.
    ''' </summary>
    Dim BackActveMkr As Integer
    Private Sub SetMarker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim common As New Mr_Smith_common
        Dim MkrSub As New Mr_Smith_Marker
        Dim UTL As New UTL1
        Dim MarkerSts = MkrSetSts
        Dim Msts = MkrSetSts
        Dim n As Integer
        Dim Mchk As Boolean = False
        Me.AcceptButton = OK_button
        Me.CancelButton = Cansel_Button
        Me.Location = New System.Drawing.Point(DialogPosition.x, DialogPosition.y)
        BackActveMkr = ActiveMarker
        ' SetMsg must run first because it fills the Msg.MkrCommentTxt fields that this method and
        ' InitMarkerSettingTxtBox read further down.
        Call SetMsg()

        ' Cleared here so EndStatus reads True only after OK has closed the dialog.
        MkrSetSts.EndStatus = False
        ' Edit mode: the active marker is backed up before anything can be stored, so Cancel can
        ' copy it back. Mchk False makes the list show the stored values.
        If MkrMod = True Then
            Call BackUpMarkers()
            Mchk = False
            MkNum.Text = "No." & Str(ActiveMarker)
            OK_button.Enabled = True
            Me.AcceptButton = OK_button
        Else
            ' New-marker mode: the marker index is advanced unless Clear is set, and LastMarker
            ' then becomes the active marker. Mchk True makes every row read "not set". With a
            ' sweep, OK stays disabled and Enter goes to SET until values are entered per
            ' frequency; without a sweep, OK takes the value directly.
            If MkrSetSts.Clear = False Then
                Call MkrSub.IncrimentMrkIndex()
            End If
            ActiveMarker = LastMarker
            Mchk = True
            MkNum.Text = "No." & Str(LastMarker)
            If Sys.FrqSweep = True Then
                OK_button.Enabled = False
                SET_Button.Enabled = True
                Me.AcceptButton = SET_Button
            Else
                OK_button.Enabled = True
                SET_Button.Enabled = False
                Me.AcceptButton = OK_button
            End If
        End If
        Dim F As String
        frequency.Items.Clear()
        For n = 0 To Sys.Point - 1
            ' Each row is the GMK text of the point's frequency, then "Hz : ", then the marker
            ' text, so an unset point ends in "Hz : not set".
            F = UTL.GMK(Mr_Smith_common.frequency(n))
            F = F + "Hz : "
            F = F + GenFrequencyTextData(n, Mchk)
            frequency.Items.Add(F)
        Next
        Dim Comment As String
        ' Without a sweep this gives "Set value of "; with a sweep it gives "Set values of
        ' frequency and ". InitMarkerSettingTxtBox then adds the quantity name, for example "Set
        ' values of frequency and impedance" for opRX in English.
        If Sys.FrqSweep = False Then
            Comment = Msg.MkrCommentTxt1
        Else
            Comment = Msg.MkrCommentTxt2
        End If
        ' With every row selected, a single entry applies to all frequencies unless the user
        ' narrows the selection.
        Call SelectAllFrequency()
        frequency.Enabled = True
        Call InitMarkerSettingTxtBox(Comment)
    End Sub
    ''' <summary>
    ''' Copies the active marker's entry at each of the Sys.Point frequencies into BUMkr.
    ''' ResaveBackupMarkers does the reverse for Cancel, so ActiveMarker must not change between the
    ''' two calls.
    ''' </summary>
    Private Sub BackUpMarkers()
        Dim n As Integer
        For n = 0 To Sys.Point - 1
            BUMkr(n) = Mkr(n, ActiveMarker)
        Next
    End Sub
    Private Sub ResaveBackupMarkers()
        Dim n As Integer
        For n = 0 To Sys.Point - 1
            Mkr(n, ActiveMarker) = BUMkr(n)
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the list after SET, or after OK finds settings missing. Mchk is False in every
    ''' branch, so rows show stored values. OK is disabled only for a new marker with a sweep while
    ''' ChkAllFrqMkrSetting still returns False.
    ''' </summary>
    Private Sub RepeatMarkerSetting()
        Dim common As New Mr_Smith_common
        Dim MkrSub As New Mr_Smith_Marker
        Dim UTL As New UTL1
        Dim MarkerSts = MkrSetSts
        Dim Msts = MkrSetSts
        Dim n As Integer
        Dim allchk As Boolean = True
        Dim Mchk As Boolean = False
        allchk = MkrSub.ChkAllFrqMkrSetting()
        If MkrMod = True Then
            Mchk = False
            OK_button.Enabled = True
        ElseIf Sys.FrqSweep = False Then
            OK_button.Enabled = True
        ElseIf allchk = True Then
            Mchk = False
            OK_button.Enabled = True
        Else
            Mchk = False
            OK_button.Enabled = False
        End If
        Dim F As String
        frequency.Items.Clear()
        For n = 0 To Sys.Point - 1
            F = UTL.GMK(Mr_Smith_common.frequency(n))
            F = F + "Hz : "
            F = F + GenFrequencyTextData(n, Mchk)
            frequency.Items.Add(F)
        Next
        Dim Comment As String = ""
        If Sys.FrqSweep = False Then
            Comment = Msg.MkrCommentTxt1
            Call SelectAllFrequency()
        Else
            ' Mchk stays False in this method, so with a sweep only the first row ends up
            ' selected.
            If Mchk = True Then
                Comment = Msg.MkrCommentTxt2
                Call SelectAllFrequency()
            Else
                Comment = Msg.MkrCommentTxt2
                frequency.SelectedIndex = 0
            End If
        End If
        frequency.Enabled = True
        Call InitMarkerSettingTxtBox(Comment)
    End Sub
    ''' <summary>
    ''' Returns "not set" when Mchk is True or the point's Check flag is False. Otherwise it formats
    ''' the stored Re and Im with the stored type Tp through GenMkrDispTxt.
    ''' </summary>
    Private Function GenFrequencyTextData(ByVal i As Integer, ByVal Mchk As Boolean) As String
        Dim common As New Mr_Smith_common
        Dim val As COMPLEX
        Dim re As Double = Mkr(i, ActiveMarker).Re
        Dim im As Double = Mkr(i, ActiveMarker).Im
        Dim tp As Integer = Mkr(i, ActiveMarker).Tp
        Dim chk As Boolean = Mkr(i, ActiveMarker).Check
        val.Re = re
        val.Im = im

        If Mchk = True Then
            GenFrequencyTextData = "not set"
        Else
            If chk = False Then
                GenFrequencyTextData = "not set"
            Else
                GenFrequencyTextData = common.GenMkrDispTxt(val, tp)
            End If
        End If
    End Function
    ''' <summary>
    ''' Selects rows 0 to Sys.Point - 1, which relies on the list holding Sys.Point items, as Load
    ''' and RepeatMarkerSetting leave it.
    ''' </summary>
    Private Sub SelectAllFrequency()
        Dim i As Short
        For i = 0 To Sys.Point - 1
            frequency.SetSelected(i, True)
        Next
    End Sub
    ''' <summary>
    ''' Shows either the Zvalue box (mouse) or the ZRe/ZIm pair with its separator and unit labels,
    ''' emptying both boxes. It then writes the finished comment into the Comment label.
    ''' </summary>
    Private Sub InitMarkerSettingTxtBox(ByVal Comment As String)
        Dim common As New Mr_Smith_common
        Dim UTL As New UTL1
        Dim val As COMPLEX
        Dim Mkrval As Integer
        ' opMouse takes the mouse position, opRX impedance (Ω), opGB admittance (S), opMagPhase
        ' reflection coefficient as magnitude and angle. Any other value leaves the designer's
        ' controls and only sets the comment.
        Select Case MkrSetSts.Command

            Case opMouse
                Zvalue.Visible = True
                Zvalue.Enabled = True
                ZRe.Visible = False
                ZRe.Enabled = False
                ZIm.Visible = False
                ZIm.Enabled = False
                j.Visible = False
                Unit.Visible = False
                SET_Button.Enabled = False
                OK_button.Enabled = True
                Me.AcceptButton = OK_button

                val.Re = MkrSetSts.MousePoint.Re
                val.Im = MkrSetSts.MousePoint.Im
                ' Marker types 0 and 2 display as type 0 and type 1 as type 1. Any other value
                ' leaves Mkrval at 0.
                Select Case MkrSetSts.MarkerType
                    Case 0
                        Mkrval = 0
                    Case 1
                        Mkrval = 1
                    Case 2
                        Mkrval = 0
                End Select
                Zvalue.Text = common.GenMkrDispTxt(val, Mkrval)
                ' The mouse case replaces the incoming comment outright rather than adding to it.
                Comment = Msg.MkrCommentTxt6

            Case opRX
                Zvalue.Visible = False
                Zvalue.Enabled = False
                ZRe.Visible = True
                ZRe.Enabled = True
                ZRe.Text = ""

                ZIm.Visible = True
                ZIm.Enabled = True
                ZIm.Text = ""
                j.Visible = True
                j.Text = "+j"
                Unit.Visible = True
                Unit.Text = "Ω"
                Me.ToolTip1.SetToolTip(Me.ZRe, Msg.MkrZRe)
                Me.ToolTip1.SetToolTip(Me.ZIm, Msg.MkrZIm)
                ' The fragment order follows each language: English puts the quantity name after
                ' "Set value of ", while the Japanese fragments put the name first.
                If Sys.English = True Then
                    Comment = Comment & Msg.MkrCommentTxt3
                Else
                    Comment = Msg.MkrCommentTxt3 & Comment
                End If

            Case opGB
                Zvalue.Visible = False
                Zvalue.Enabled = False
                ZRe.Visible = True
                ZRe.Enabled = True
                ZRe.Text = ""
                ZIm.Visible = True
                ZIm.Enabled = True
                ZIm.Text = ""
                j.Visible = True
                j.Text = "+j"
                Unit.Visible = True
                Unit.Text = "S"
                Me.ToolTip1.SetToolTip(Me.ZRe, Msg.MkrZRe)
                Me.ToolTip1.SetToolTip(Me.ZIm, Msg.MkrZIm)
                If Sys.English = True Then
                    Comment = Comment & Msg.MkrCommentTxt4
                Else
                    Comment = Msg.MkrCommentTxt4 & Comment
                End If

            Case opMagPhase
                Zvalue.Visible = False
                Zvalue.Enabled = False
                ZRe.Visible = True
                ZRe.Enabled = True
                ZRe.Text = ""
                ZIm.Visible = True
                ZIm.Enabled = True
                ZIm.Text = ""
                j.Visible = True
                ' For opMagPhase the separator and unit labels frame a magnitude and an angle in
                ' degrees, and the tooltips change to the magnitude and phase ranges.
                j.Text = "U∠"
                Unit.Visible = True
                Unit.Text = "deg"
                Me.ToolTip1.SetToolTip(Me.ZRe, Msg.MkrZReMag)
                Me.ToolTip1.SetToolTip(Me.ZIm, Msg.MkrZImPhs)
                If Sys.English = True Then
                    Comment = Comment & Msg.MkrCommentTxt5
                Else
                    Comment = Msg.MkrCommentTxt5 & Comment
                End If
        End Select
        Me.Comment.Text = Comment
    End Sub
    ''' <summary>
    ''' Decides two things: SetMkr, whether to store the typed value, and EndMkr, whether to close.
    ''' allchk is read before anything is stored by this click.
    ''' </summary>
    Private Sub OK_button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_button.Click
        Dim common As New Mr_Smith_common
        Dim MainWnd As New Mr_Smith
        Dim UTL As New UTL1
        Dim MkrSub As New Mr_Smith_Marker
        Dim MouseRe, MouseIm, Re, Im As Double
        Dim NewMkrTp, Mkrval, i As Integer
        Dim allchk As Boolean = MkrSub.ChkAllFrqMkrSetting()
        Dim val As COMPLEX
        Dim chk As Boolean = True
        Dim SetMkr As Boolean = True
        Dim EndMkr As Boolean = True
        ' chk True means both input boxes are empty.
        If (ZRe.Text = "" And ZIm.Text = "") Then
            chk = True
        Else
            chk = False
        End If
        ' Mouse always stores and closes. Without a sweep, a typed value stores and closes; empty
        ' boxes close only when every frequency is already set, otherwise it beeps and rebuilds.
        ' With a sweep, OK never stores and closes only when every frequency is set.
        If MkrSetSts.Command = opMouse Then
            SetMkr = True
            EndMkr = True
        ElseIf Sys.FrqSweep = False Then
            If chk = False Then
                SetMkr = True
                EndMkr = True
            Else
                If allchk = True Then
                    SetMkr = False
                    EndMkr = True
                Else
                    SetMkr = False
                    EndMkr = False
                    Beep()
                    Call RepeatMarkerSetting()
                End If
            End If
        Else
            If allchk = True Then
                SetMkr = False
                EndMkr = True
            Else
                SetMkr = False
                EndMkr = False
                Beep()
                Call RepeatMarkerSetting()
            End If
        End If
        ' UTL.KMG sets these flags when it parses the text. In the mouse case they keep their
        ' default False, so that path always stores.
        Dim KmgSts, KmgStsIm As Boolean
        If SetMkr = True Then
            Select Case MkrSetSts.Command
                Case opMouse
                    Select Case MkrSetSts.MarkerType
                        Case 0
                            NewMkrTp = 0
                        Case 1
                            NewMkrTp = 1
                        Case 2
                            NewMkrTp = 0
                    End Select
                    ' Mkrval is 0 for every command when passed to SaveMarkerA.
                    Mkrval = 0
                    MouseRe = MkrSetSts.MousePoint.Re
                    MouseIm = MkrSetSts.MousePoint.Im
                    ' The mouse point is converted with GammatoZ, and on to admittance when
                    ' NewMkrTp says admittance, so the stored Re and Im match the type.
                    Call common.GammatoZ(MouseRe, MouseIm, Re, Im)
                    If NewMkrTp = 1 Then Call common.YtoZ(Re, Im, Re, Im)
                Case opRX
                    NewMkrTp = 0
                    Mkrval = 0
                    Re = UTL.KMG(ZRe.Text, KmgSts)
                    Im = UTL.KMG(ZIm.Text, KmgStsIm)
                Case opGB
                    NewMkrTp = 1
                    Mkrval = 0
                    Re = UTL.KMG(ZRe.Text, KmgSts)
                    Im = UTL.KMG(ZIm.Text, KmgStsIm)
                Case opMagPhase
                    NewMkrTp = 2
                    Mkrval = 0
                    Re = UTL.KMG(ZRe.Text, KmgSts)
                    Im = UTL.KMG(ZIm.Text, KmgStsIm)
            End Select
            ' A value that does not read as a number is not stored; the dialog beeps and stays open.
            If KmgSts Or KmgStsIm Then
                Beep()
                Exit Sub
            End If
            ' Every selected row gets the same Re, Im and type, with an empty string and a zero
            ' complex value for the remaining SaveMarkerA arguments.
            For i = 0 To Sys.Point - 1
                If frequency.GetSelected(i) = True Then
                    val.Re = 0
                    val.Im = 0
                    Call MkrSub.SaveMarkerA(i, Re, Im, NewMkrTp, "", Mkrval, val)
                End If
            Next
        End If
        ' Closing clears MkrMod, sets EndStatus and resets Clear so the next new marker advances
        ' the index. It also enables the rotate options, clears MkrSave and redraws before
        ' disposing.
        If EndMkr = True Then
            MkrMod = False
            MkrSetSts.EndStatus = True
            MkrSetSts.Clear = False
            Enable.Rotate.Serial = True
            Enable.Rotate.Pararel = True
            Enable.Rotate.Complex = True
            Enable.Rotate.Line = True
            MkrSave = False
            Call MainWnd.RedrawMainWindow()
            Me.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Edit mode copies the backup back. New-marker mode returns the index by decrementing
    ''' LastMarker; for example 3 becomes 2 and the rotate options stay enabled. At 0 it stays 0,
    ''' Clear is set so the next Load does not advance, and the rotate options are disabled.
    ''' </summary>
    Private Sub Cansel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cansel_Button.Click
        Dim MainWnd As New Mr_Smith
        If MkrMod = True Then
            Call ResaveBackupMarkers()
            MkrMod = False
        Else
            If LastMarker > 0 Then
                LastMarker = LastMarker - 1
                MkrSetSts.Clear = False
                Enable.Rotate.Serial = True
                Enable.Rotate.Pararel = True
                Enable.Rotate.Complex = True
                Enable.Rotate.Line = True
            Else
                LastMarker = 0
                MkrSetSts.Clear = True
                Enable.Rotate.Serial = False
                Enable.Rotate.Pararel = False
                Enable.Rotate.Complex = False
                Enable.Rotate.Line = False
            End If
            MkrSetSts.EndStatus = False
        End If
        ' Restored in both modes; the marker list is resynced only when the main window's Markers
        ' panel is visible.
        ActiveMarker = BackActveMkr
        If My.Forms.Mr_Smith.Markers.Visible = True Then
            My.Forms.Mr_Smith.MarkerList.SelectedIndex = BackActveMkr
        End If
        Call MainWnd.RedrawMainWindow()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Width is held at 272. The list height follows the form, and the three buttons sit 65 pixels
    ''' above the bottom at x 38, 101 and 165; for example, a height of 400 gives a 282-pixel list
    ''' with buttons at y 335.
    ''' </summary>
    Private Sub SetMarker_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim x, y As Integer
        Dim p As Point
        Me.Width = 272
        Me.frequency.Height = Me.Height - 118
        y = Me.Height - 65
        x = 38
        p.X = x
        p.Y = y
        Me.SET_Button.Location = p
        y = Me.Height - 65
        x = 101
        p.X = x
        p.Y = y
        Me.OK_button.Location = p
        y = Me.Height - 65
        x = 165
        p.X = x
        p.Y = y
        Me.Cansel_Button.Location = p
    End Sub

    ''' <summary>
    ''' In mouse mode the one mouse value applies to every frequency, so a click beeps and reselects
    ''' all rows instead of narrowing the selection. Other modes send focus to ZRe.
    ''' </summary>
    Private Sub frequency_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles frequency.MouseClick
        Dim common As New Mr_Smith_common
        If MkrSetSts.Command = opMouse Then
            Beep()
            Call SelectAllFrequency()
            OK_button.Focus()
        Else
            ZRe.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Stores the typed value to the selected rows without closing the dialog; if both boxes are
    ''' empty it only beeps.
    ''' </summary>
    Private Sub SET_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SET_Button.Click
        Dim common As New Mr_Smith_common
        Dim UTL As New UTL1
        Dim MkrSub As New Mr_Smith_Marker
        Dim MouseRe, MouseIm, Re, Im As Double
        Dim NewMkrTp, Mkrval, i As Integer
        Dim val As COMPLEX
        Dim chk, chkIm As Boolean
        Dim SetMkr As Boolean = True
        ' Unlike OK, empty boxes here never close the dialog; they only skip storing.
        If ZRe.Text = "" And ZIm.Text = "" Then
            SetMkr = False
        Else
            SetMkr = True
        End If
        If SetMkr = True Then
            Select Case MkrSetSts.Command
                Case opMouse
                    Select Case MkrSetSts.MarkerType
                        Case 0
                            NewMkrTp = 0
                        Case 1
                            NewMkrTp = 1
                        Case 2
                            NewMkrTp = 0
                    End Select
                    Mkrval = 0
                    MouseRe = MkrSetSts.MousePoint.Re
                    MouseIm = MkrSetSts.MousePoint.Im
                    Call common.GammatoZ(MouseRe, MouseIm, Re, Im)
                    If NewMkrTp = 1 Then Call common.YtoZ(Re, Im, Re, Im)
                Case opRX
                    NewMkrTp = 0
                    Mkrval = 0
                    Re = UTL.KMG(ZRe.Text, chk)
                    Im = UTL.KMG(ZIm.Text, chkIm)
                Case opGB
                    NewMkrTp = 1
                    Mkrval = 0
                    Re = UTL.KMG(ZRe.Text, chk)
                    Im = UTL.KMG(ZIm.Text, chkIm)
                Case opMagPhase
                    NewMkrTp = 2
                    Mkrval = 0
                    Re = UTL.KMG(ZRe.Text, chk)
                    Im = UTL.KMG(ZIm.Text, chkIm)
            End Select
            ' As on OK, a value that does not read as a number is not stored.
            If chk Or chkIm Then
                Beep()
                Exit Sub
            End If
            For i = 0 To Sys.Point - 1
                If frequency.GetSelected(i) = True Then
                    val.Re = 0
                    val.Im = 0
                    Call MkrSub.SaveMarkerA(i, Re, Im, NewMkrTp, "", Mkrval, val)
                End If
            Next
        Else
            Beep()
        End If
        ' The boxes are emptied and the list rebuilt whether or not a value was stored.
        ' RepeatMarkerSetting also re-decides whether OK is enabled.
        ZRe.Text = ""
        ZIm.Text = ""
        ZRe.Focus()
        Call RepeatMarkerSetting()
    End Sub

    ''' <summary>
    ''' Msg is shared, so each Load rewrites its comment fragments and tooltip texts in the current
    ''' language.
    ''' </summary>
    Private Sub SetMsg()
        If Sys.English = True Then
            Call SetMsgEnglish()
        Else
            Call SetMsgJapanese()
        End If
    End Sub
    Private Sub SetMsgEnglish()

        Me.Text = "Definision of new marker"

        Me.SET_Button.Text = "Enter"
        Me.OK_button.Text = "OK"
        Me.Cansel_Button.Text = "Cancel"
        Msg.MkrCommentTxt1 = "Set value of "
        Msg.MkrCommentTxt2 = "Set values of frequency and "
        Msg.MkrCommentTxt3 = "impedance"
        Msg.MkrCommentTxt4 = "admitance"
        Msg.MkrCommentTxt5 = "refrection coefficient"
        Msg.MkrCommentTxt6 = "Setting the new marker at position of the mouse cursor"
        Msg.MkrZRe = "Input the real part value of new marker. " & vbCrLf & _
                     "Using subunits (G,M,k,m,u,n,p)  is available."
        Msg.MkrZIm = "Input the imaginaly part value of new marker" & vbCrLf & _
                     "Using subunits (G,M,k,m,u,n,p)  is available."
        Msg.MkrZReMag = "Input the magnitude of new marker in value of 0 to 1."
        Msg.MkrZImPhs = "Input the phase of new marker in value of -180degrees to +180degrees"
        Me.ToolTip1.SetToolTip(Me.ZRe, Msg.MkrZRe)
        Me.ToolTip1.SetToolTip(Me.ZIm, Msg.MkrZIm)
        Me.ToolTip1.SetToolTip(Me.frequency, "Select the frequency that you want to set inputted value." & vbCrLf & _
               "You can select multiple frequency with ""Shift"" key or ""Ctrl"" key.")
        Me.ToolTip1.SetToolTip(Me.SET_Button, "Set inputted value to the selected frequency of the new marker.")
        Me.ToolTip1.SetToolTip(Me.OK_button, "Return with changes.")
        Me.ToolTip1.SetToolTip(Me.Cansel_Button, "Return without reflecting changes.")
    End Sub
    Private Sub SetMsgJapanese()
        Me.Text = "新しいマーカの設定"

        Me.SET_Button.Text = "入力"
        Me.OK_button.Text = "決定"
        Me.Cansel_Button.Text = "ｷｬﾝｾﾙ"
        Msg.MkrCommentTxt1 = "を設定してください"
        ' The Japanese sweep fragment ends with a tab.
        Msg.MkrCommentTxt2 = "と周波数を設定して下さい" & vbTab
        Msg.MkrCommentTxt3 = "インピーダンス"
        Msg.MkrCommentTxt4 = "アドミッタンス"
        Msg.MkrCommentTxt5 = "反射係数"
        Msg.MkrCommentTxt6 = "マウスカーソルの値をマーカに設定します"

        Msg.MkrZRe = "追加するマーカの値（実数部）を入力します。" & vbCrLf & _
                     "補助単位(G,M,k,m,u,n,p)が使えます。"
        Msg.MkrZIm = "追加するマーカの値(虚数部）を入力します。" & vbCrLf & _
                     "補助単位(G,M,k,m,u,n,p)が使えます。"
        Msg.MkrZReMag = "追加するマーカの振幅を入力します（0～1)。"
        Msg.MkrZImPhs = "追加するマーカの位相を入力します(±180°)。"
        Me.ToolTip1.SetToolTip(Me.ZRe, Msg.MkrZRe)
        Me.ToolTip1.SetToolTip(Me.ZIm, Msg.MkrZIm)
        Me.ToolTip1.SetToolTip(Me.frequency, "入力した値を設定する周波数を選択します。" & vbCrLf & _
               "全ての周波数に同じ値を設定する場合は全ての周波数を選択します。")
        Me.ToolTip1.SetToolTip(Me.SET_Button, "選択した周波数に入力した値を設定します。")
        Me.ToolTip1.SetToolTip(Me.OK_button, "変更を反映して戻ります")
        Me.ToolTip1.SetToolTip(Me.Cansel_Button, "変更をキャンセルして戻ります")
    End Sub

    ''' <summary>
    ''' Once ZRe holds text, Enter goes to SET in edit mode or with a sweep, so the value is stored
    ''' per frequency; otherwise Enter goes to OK. Emptying the box leaves AcceptButton as it was.
    ''' </summary>
    Private Sub ZRe_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZRe.TextChanged
        If ZRe.Text = "" Then

        Else
            If MkrMod = True Then
                Me.AcceptButton = SET_Button
            Else
                If Sys.FrqSweep = True Then
                    Me.AcceptButton = SET_Button
                Else
                    Me.AcceptButton = OK_button
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rule as ZRe, so typing in either box sets the Enter target.
    ''' </summary>
    Private Sub ZIm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZIm.TextChanged
        If ZIm.Text = "" Then

        Else
            If MkrMod = True Then
                Me.AcceptButton = SET_Button
            Else
                If Sys.FrqSweep = True Then
                    Me.AcceptButton = SET_Button
                Else
                    Me.AcceptButton = OK_button
                End If
            End If
        End If
    End Sub
End Class
