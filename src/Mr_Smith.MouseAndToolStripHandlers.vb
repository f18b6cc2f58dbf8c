' Handles mouse, wheel and menu events for the chart form, sharing the form's and the common
' module's state, chiefly Mag, ParamRotate.Mode and the marker table. Most element handlers run
' one sequence: a new Mr_Smith_Marker checks the marker index, the dialog position is set,
' ParamRotate.Mode and a title are prepared through SetParamRotate, a modal SetRotate, SetRotate2
' or SetRotate3 dialog is shown, and RotateReturnProcess runs after it closes. The zoom handlers
' keep Mag within 0 to 30, then call SetFormParamater, SetScaleValue and GenFontSize in that order
' and enable Timer1. Import and paste handlers set ParamRotate.Mode first, because the connect
' routines they call read it.
Imports Mr_Smith_ver4.Mr_Smith_common

Partial Class Mr_Smith
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    ''' <summary>
    ''' Element handlers on the SetRotate dialog. Each builds the dialog before the index check, so
    ''' one instance is created even when nothing is shown. Mode selects the element, here
    ''' opPararelL, and the title comes from Msg. Assigning ParamRotate.Title and also passing the
    ''' same text to SetParamRotate keeps both set before the dialog opens.
    ''' </summary>
    Private Sub LToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles LToolStripMenuItem1.Click
        Dim frmRot As New SetRotate
        Dim Mk As New Mr_Smith_Marker
        ' When CheckMarkIndex returns False, the handler does nothing: no dialog, no mode change
        ' and no return processing.
        If Mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelL
            Dim TtlBuf = Msg.RotatePL
            ParamRotate.Title = TtlBuf
            SetParamRotate(TtlBuf)
            ' The dialog result is not checked, so RotateReturnProcess runs however the dialog was
            ' closed.
            frmRot.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the parallel-L handler, with Mode opPararelR and the RotatePR title.
    ''' </summary>
    Private Sub RToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles RToolStripMenuItem1.Click
        Dim frmRot As New SetRotate
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelR
            Dim TtlBuf = Msg.RotatePR
            ParamRotate.Title = TtlBuf
            SetParamRotate(TtlBuf)
            frmRot.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' Transmission-line handlers on SetRotate3. The three modes opConnTL_m, opConnTL_l and
    ''' opConnTL_d share the RotateLine title, so Mode is the only thing that tells them apart.
    ''' ParamRotate.Title is not assigned directly here, only through SetParamRotate.
    ''' </summary>
    Private Sub ByPhysicalLengthmToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ByPhysicalLengthmToolStripMenuItem.Click
        Dim frmRot3 As New SetRotate3
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opConnTL_m
            Dim TtlBuf = Msg.RotateLine
            SetParamRotate(TtlBuf)
            frmRot3.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' Wavelength variant: the same sequence as the physical-length handler, with opConnTL_l.
    ''' </summary>
    Private Sub ByWaveLengthλToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ByWaveLengthλToolStripMenuItem.Click
        Dim frmRot3 As New SetRotate3
        Dim mk As New Mr_Smith_Marker

        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opConnTL_l
            Dim TtlBuf = Msg.RotateLine
            SetParamRotate(TtlBuf)
            frmRot3.ShowDialog()
            RotateReturnProcess()
        End If

    End Sub

    ''' <summary>
    ''' Phase variant of the same sequence, with opConnTL_d.
    ''' </summary>
    Private Sub ByPhasedegToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ByPhasedegToolStripMenuItem.Click
        Dim frmRot3 As New SetRotate3
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opConnTL_d
            Dim TtlBuf = Msg.RotateLine
            SetParamRotate(TtlBuf)
            frmRot3.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub
    ''' <summary>
    ''' Every pointer move over the chart passes the pixel position to ReadOutMarker. The left-click
    ''' branch below calls the same routine when no marker is matched.
    ''' </summary>
    Private Sub MainWindow_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainWindow.MouseMove
        Dim X As Integer = e.X
        Dim Y As Integer = e.Y

        ReadOutMarker(X, Y)
    End Sub

    ''' <summary>
    ''' A click first refreshes the scale through SetScaleValue, whatever the button, and then
    ''' branches on the button. ReadOutMkrChk turns the pixel into a complex value whose Re acts as
    ''' a sentinel. At 9999 or more, no marker display takes place. Below it, the Re and Im parts go
    ''' to ReadOutMkrDisp.
    ''' </summary>
    Private Sub MainWindow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainWindow.MouseDown
        ' The authentication state is read once, before the branch, and is used only to decide
        ' whether a right click may enable the Connect menu item.
        Dim blnBuf As Boolean = Authentication.Authenticated
        Dim X As Integer = e.X
        Dim Y As Integer = e.Y
        ' e.Button is a MouseButtons flag value. Converting it to Integer still lets the Case arms
        ' compare against the enum members.
        Dim SelectedMouseButton As Integer = e.Button

        'MAIN:     SMITH CHART CONTROL ======================================================================
        SetScaleValue()
        Select Case SelectedMouseButton
            'CASE SELECTION OF MOUSE BUTTON (RIGHT, LEFT, CENTER,,)
            '_______________ - Right Click ---------------------------------------
            Case Windows.Forms.MouseButtons.Right
                Dim CmpBuf = ReadOutMkrChk(X, Y)
                ' On the sentinel, Connect is disabled and the handler exits before any display,
                ' so the context menu opens with Connect unavailable.
                If CmpBuf.Re >= 9999 Then
                    ConnectToolStripMenuItem1.Enabled = False
                    Exit Sub
                End If
                ReadOutMkrDisp(CmpBuf.Re, CmpBuf.Im)
                ' Without authentication, the handler exits after the display and leaves Connect
                ' in whatever state it already had.
                If blnBuf = False Then Exit Sub
                ConnectToolStripMenuItem1.Enabled = True
                '_______________ - Left Click ---------------------------------------
            Case Windows.Forms.MouseButtons.Left
                Dim CmpBuf = ReadOutMkrChk(X, Y)
                ' On the sentinel, a left click updates the readout, positions the dialog and
                ' saves the clicked point through ReadOutMkrSave, in that order. Then it exits
                ' without calling ReadOutMkrDisp.
                If CmpBuf.Re >= 9999 Then
                    ReadOutMarker(X, Y)
                    SetDialogPosition()
                    ReadOutMkrSave(X, Y)
                    Exit Sub
                End If
                ReadOutMkrDisp(CmpBuf.Re, CmpBuf.Im)
            ' Middle, None and XButton1 clicks only get the SetScaleValue call made before the
            ' Select.
            Case Windows.Forms.MouseButtons.Middle
                'No exe
            Case Windows.Forms.MouseButtons.None
                'No exe
            Case Windows.Forms.MouseButtons.XButton1
                'No exe
        End Select

    End Sub

    ''' <summary>
    ''' Zooms in one step. Mag 29 becomes 30. Mag 30 stays 30, and any larger value is forced back
    ''' to 30.
    ''' </summary>
    Private Sub UpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UpToolStripMenuItem.Click
        If Mag < 30 Then
            Mag = Mag + 1
        Else
            Mag = 30
        End If
        ' These four steps appear identically in every zoom handler. Keep them in this order and
        ' together, so scale and font size follow the new Mag.
        SetFormParamater()
        SetScaleValue()
        FntSize = GenFontSize()
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Zooms out one step. Mag 1 becomes 0. A value at or below 0 is set to 0, so Mag never goes
    ''' negative here.
    ''' </summary>
    Private Sub DnToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DnToolStripMenuItem.Click
        If Mag > 0 Then
            Mag = Mag - 1
        Else
            Mag = 0
        End If
        SetFormParamater()
        SetScaleValue()
        FntSize = GenFontSize()
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Wheel zoom. Up deltas raise Mag and down deltas lower it, scaled by 120 per notch. A Delta
    ''' of 0 leaves Mag unchanged but still runs the refresh steps.
    ''' </summary>
    Private Sub MainWindowPanel_MouseWheel(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles MainWindowPanel.MouseWheel
        Dim Wd As Integer = e.Delta

        ' A half step rounds to even under CInt. With Mag 4 and Delta 60, 4.5 becomes 4. With Mag
        ' 5, 5.5 becomes 6.
        If Wd > 0 Then
            If Mag < 30 Then
                ' A standard wheel notch reports a Delta of 120, so one notch changes Mag by one
                ' and a Delta of 360 changes it by three, up to 30. CInt rounds a fractional step
                ' to the nearest integer.
                Mag = Math.Min(30, CInt(Mag + e.Delta / 120))
            Else
                Mag = 30
            End If
        ElseIf Wd < 0 Then
            If Mag > 0 Then
                ' Downward example: Mag 2 with Delta -360 gives 2 - 3 = -1, and Math.Max lifts
                ' that to 0.
                Mag = Math.Max(0, CInt(Mag + e.Delta / 120))
            Else
                Mag = 0
            End If
        End If
        SetFormParamater()
        SetScaleValue()
        FntSize = GenFontSize()
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Mono sends the wheel to the focused control, or to no window when none has the focus, never
    ''' to the chart under the pointer. A wheel over the chart that is meant for another window is
    ''' taken here by the chart's handler; the chart's own wheel, as Windows sends it, goes its way.
    ''' </summary>
    Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        ' Lets every message through (returns False) unless it is a mouse-wheel message (&H20A),
        ' the form is enabled, the target is neither the chart nor its panel, and the pointer lies
        ' inside the panel's screen rectangle. For the delta, the left shift by 32 moves bits 16
        ' to 31 to the top, and the arithmetic right shift by 48 sign-extends them. A WParam of
        ' &HFF880000 gives -120. The zero coordinates passed in the event arguments are harmless,
        ' because the wheel handler reads only Delta.
        If m.Msg <> &H20A OrElse Not Enabled OrElse m.HWnd = MainWindow.Handle OrElse m.HWnd = MainWindowPanel.Handle _
            OrElse Not MainWindowPanel.RectangleToScreen(MainWindowPanel.ClientRectangle).Contains(MousePosition) Then Return False
        ' The delta is the signed high word of WParam: 120 a notch up, -120 a notch down.
        MainWindowPanel_MouseWheel(MainWindowPanel, New MouseEventArgs(MouseButtons.None, 0, 0, 0, CInt((m.WParam.ToInt64() << 32) >> 48)))
        ' Returning True removes the message from dispatch, so the window it was addressed to
        ' never receives it and the wheel is applied only once.
        Return True
    End Function

    ''' <summary>
    ''' Resets zoom to the full chart by setting Mag to 0, then runs the same refresh steps as the
    ''' other zoom handlers.
    ''' </summary>
    Private Sub FullPictureToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FullPictureToolStripMenuItem.Click
        Mag = 0
        SetFormParamater()
        SetScaleValue()
        FntSize = GenFontSize()
        Timer1.Enabled = True
    End Sub
    '------------------------------------------------------------------------------------------------------
    ' MENU SETTINGS
    ' FUNCTION CALCULATING-CONDITION
    '------------------------------------------------------------------------------------------------------
    Private Sub CalculatingConditionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CalculatingConditionToolStripMenuItem.Click
        ' After the settings dialog closes, Sys.FrqChanged decides between a full chart rebuild
        ' and a plain redraw.
        Dim frmSetCondition As New SetCondition
        frmSetCondition.ShowDialog()
        If Sys.FrqChanged = True Then
            ' The Q cursor item is enabled only when the characteristic impedance Zo has a zero
            ' imaginary part, so a complex Zo disables it.
            If Mr_Smith_common.Zo.Im = 0 Then
                DrawQcursor.Enabled = True
            Else
                DrawQcursor.Enabled = False
            End If
            ' A changed condition marks the job as a new setting in the title and hides the marker
            ' panels before InitChart rebuilds the chart.
            Me.Text = Sys.Title + " [" + Msg.TitleNew + "]"  ' "[New Setting]"
            Markers.Visible = False
            MarkerType.Visible = False
            InitChart()
        Else
            ' The wait cursor covers the redraw. Afterwards the cursor is set to Cross, not
            ' restored to its earlier value.
            MainWindow.Cursor = Cursors.WaitCursor
            RedrawMainWindow()
            MainWindow.Cursor = Cursors.Cross
        End If

    End Sub

    '------------------------------------------------------------------------------------------------------
    ' MENU SETTINGS
    ' FUNCTION Font And Colors
    '------------------------------------------------------------------------------------------------------
    Private Sub FontAndColorsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FontAndColorsToolStripMenuItem.Click
        ' Only the colour dialog is shown modally. Nothing else on this form is refreshed here
        ' after it closes.
        Dim frmSetColor As New Form_ColorSet
        Dim mr As New Mr_Smith
        frmSetColor.ShowDialog()
    End Sub
    ''' <summary>
    ''' Resets everything to defaults. If SaveCheck returns False, the handler leaves before
    ''' anything changes. Otherwise Scrn.Init stays False while colours, the marker table and
    ''' parameters are reset, and the window, form, scale and font are recomputed. The condition
    ''' dialog then runs, and the circle table is initialised after it, so the table uses whatever
    ''' the dialog set. InitChart follows, and Init returns to True before Timer2 starts.
    ''' </summary>
    Private Sub DefoultSettingToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DefoultSettingToolStripMenuItem.Click
        Dim Cm As New Mr_Smith_common
        Dim Mk As New Mr_Smith_Marker
        Dim frmSetCondition As New SetCondition
        If SaveCheck(Msg.DefaultSetting) = False Then Exit Sub
        DefoultClor()
        Scrn.Init = False
        Call Mk.ClearMarkerTable()
        Call Cm.SetDefaultParametars()
        SetWindowParameter()
        SetFormParamater()
        SetScaleValue()
        FntSize = GenFontSize()
        ' The dialog's result is not checked. Cancelling it still continues with the circle table
        ' and chart initialisation.
        frmSetCondition.ShowDialog()
        Call Cm.CircleTableInitialise()
        InitChart()
        Me.Text = Sys.Title + " [" + Msg.TitleNew + "]"  ' "[New Setting]"
        Markers.Visible = False
        MarkerType.Visible = False
        Scrn.Init = True
        Timer2.Start()
    End Sub
    ''' <summary>
    ''' SetRotate2 handlers pass their title only through SetParamRotate. This one and the other two
    ''' opSerialY handlers below run identical code.
    ''' </summary>
    Private Sub SYToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SYToolStripMenuItem.Click
        Dim frmRot2 As New SetRotate2
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialY
            Dim TtlBuf = Msg.RotateY
            SetParamRotate(TtlBuf)
            frmRot2.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' Parallel-Z element via SetRotate2, the same as ZToolStripMenuItem and
    ''' ParallelZToolStripMenuItem.
    ''' </summary>
    Private Sub PZToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles PZToolStripMenuItem1.Click
        Dim frmRot2 As New SetRotate2
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelZ
            Dim TtlBuf = Msg.RotateZ
            SetParamRotate(TtlBuf)
            frmRot2.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired by its Handles clause to
    ''' PFromClipBoardToolStripMenuItem1. It sets the parallel import mode before connecting the
    ''' pasted marker.
    ''' </summary>
    Private Sub ImportedElementToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles PFromClipBoardToolStripMenuItem1.Click
        ParamRotate.Mode = opPararelIM
        Call ConnectPastedMarkerMain()
    End Sub
    Private Sub YToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles YToolStripMenuItem.Click
        Dim frmRot2 As New SetRotate2
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialY
            Dim TtlBuf = Msg.RotateY
            SetParamRotate(TtlBuf)
            frmRot2.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' This method and the next have no Handles clause, so they run only when wired elsewhere.
    ''' Their bodies match the _1 handlers further down.
    ''' </summary>
    Private Sub FromFileToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        ParamRotate.Mode = opSerialIM
        Call ConnectImportedMarkerMain()

    End Sub

    Private Sub FromFileToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs)
        ParamRotate.Mode = opPararelIM
        Call ConnectImportedMarkerMain()

    End Sub

    Private Sub ZToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ZToolStripMenuItem.Click
        Dim frmRot2 As New SetRotate2
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelZ
            Dim TtlBuf = Msg.RotateZ
            SetParamRotate(TtlBuf)
            frmRot2.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    Private Sub ImportedElementToolStripMenuItem3_Click(sender As System.Object, e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Copies only the marker at index ActiveMarker to the clipboard. The all-markers handler
    ''' passes -1 to the same routine.
    ''' </summary>
    Private Sub ActiveMarkerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ActiveMarkerToolStripMenuItem.Click
        Call Mkr2ClipboardMain(ActiveMarker)
    End Sub

    Private Sub AllMarkersToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AllMarkersToolStripMenuItem.Click
        Call Mkr2ClipboardMain(-1)

    End Sub

    ''' <summary>
    ''' Copies the operation codes to the clipboard through OpeCord2ClipboardMain.
    ''' </summary>
    Private Sub OperationCodesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OperationCodesToolStripMenuItem.Click
        Call OpeCord2ClipboardMain()
    End Sub

    ''' <summary>
    ''' Clicking this top-level menu rechecks the clipboard and then recomputes main and context
    ''' menu enablement, so the sub-items reflect the current state. CheckClipboard runs first,
    ''' before the enable routines.
    ''' </summary>
    Private Sub M_marker_Click(sender As System.Object, e As System.EventArgs) Handles M_marker.Click
        Dim Cm As New Mr_Smith_common

        Call CheckClipboard()
        Call Cm.InitMainMenuEnable()
        Call EnableMainMenu()
        Call EnableContextMenu()
    End Sub

    ''' <summary>
    ''' Shows the key-entry form through its default instance. That form is how the Authenticated
    ''' flag read in MouseDown can change.
    ''' </summary>
    Private Sub AuthenticationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AuthenticationToolStripMenuItem.Click
        Form_KeyEntry.ShowDialog()
    End Sub

    ''' <summary>
    ''' Unlike the connect-from-file handlers, loading imported marker data is guarded by
    ''' CheckMarkIndex and skipped when it fails.
    ''' </summary>
    Private Sub FromFileToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles FromFileToolStripMenuItem2.Click
        Dim Mk As New Mr_Smith_Marker
        If Mk.CheckMarkIndex = True Then
            Call SetImportedMarkerMain()
        End If
    End Sub
    Private Sub MagPhaseToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MagPhaseToolStripMenuItem.Click
        ' The format code passed to ImportCsrMain is 2 for MagPhase, 3 for ReIm and 0 for RjX. The
        ' same codes go to LoadMkrCsvMain and, together with 1 for GjB, to the clipboard CSV
        ' import.
        Call ImportCsrMain(2)
    End Sub

    Private Sub ReImToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ReImToolStripMenuItem.Click
        Call ImportCsrMain(3)
    End Sub

    Private Sub RjXToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RjXToolStripMenuItem.Click
        Call ImportCsrMain(0)
    End Sub

    ''' <summary>
    ''' Second menu copy of the MagPhase import, with the same code 2.
    ''' </summary>
    Private Sub MagPhaseToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles MagPhaseToolStripMenuItem1.Click
        Call ImportCsrMain(2)
    End Sub

    Private Sub ReImToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ReImToolStripMenuItem1.Click
        Call ImportCsrMain(3)
    End Sub

    Private Sub RjXToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles RjXToolStripMenuItem1.Click
        Call ImportCsrMain(0)
    End Sub

    ''' <summary>
    ''' Context-menu copy of the active-marker clipboard export.
    ''' </summary>
    Private Sub CopyMarkerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyMarkerToolStripMenuItem.Click
        Mkr2ClipboardMain(ActiveMarker)

    End Sub

    Private Sub MkrPasteMrSmith_Click(sender As System.Object, e As System.EventArgs) Handles MkrPasteMrSmith.Click
        'Paste Mr_Smith Marker
        Dim n As Short = 0
        ' A False result from the native-format clipboard import reports the two clipboard error
        ' messages through DskErrMsg. Otherwise nothing more happens here.
        If ImportMkrFromclipBoardSMT(n) = False Then
            DskErrMsg(Msg.CripBoardErrMsg1, Msg.CripBoardErrMsg2)
        End If

    End Sub

    ''' <summary>
    ''' Series connection from a file. Mode opSerialIM must be set before ConnectImportedMarkerMain
    ''' reads it.
    ''' </summary>
    Private Sub SFromFileToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SFromFileToolStripMenuItem.Click
        ParamRotate.Mode = opSerialIM
        Call ConnectImportedMarkerMain()

    End Sub

    ''' <summary>
    ''' Parallel counterpart of the handler above, with opPararelIM.
    ''' </summary>
    Private Sub PFromFileToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles PFromFileToolStripMenuItem1.Click
        ParamRotate.Mode = opPararelIM
        Call ConnectImportedMarkerMain()

    End Sub

    ''' <summary>
    ''' These three CSV load methods have no Handles clause. The _2 versions below are the ones
    ''' wired to the Inport menu items.
    ''' </summary>
    Private Sub InportMagPhase_Click(sender As System.Object, e As System.EventArgs)
        Call LoadMkrCsvMain(2)

    End Sub

    Private Sub InportReIm_Click(sender As System.Object, e As System.EventArgs)
        Call LoadMkrCsvMain(3)

    End Sub

    Private Sub InportZ_Click(sender As System.Object, e As System.EventArgs)
        Call LoadMkrCsvMain(0)

    End Sub

    ''' <summary>
    ''' Wired to FromFileToolStripMenuItem: series import from a file.
    ''' </summary>
    Private Sub FromFileToolStripMenuItem_Click_1(sender As System.Object, e As System.EventArgs) Handles FromFileToolStripMenuItem.Click
        ParamRotate.Mode = opSerialIM
        Call ConnectImportedMarkerMain()
    End Sub

    Private Sub FromFileToolStripMenuItem1_Click_1(sender As System.Object, e As System.EventArgs) Handles FromFileToolStripMenuItem1.Click
        ParamRotate.Mode = opPararelIM
        Call ConnectImportedMarkerMain()
    End Sub

    ''' <summary>
    ''' Opens a saved .smt marker list. SaveCheck can cancel before the file dialog appears. After
    ''' the dialog, the working directory captured at the start is restored.
    ''' </summary>
    Private Sub LoadMkrListFromFile_Click(sender As System.Object, e As System.EventArgs) Handles LoadMkrListFromFile.Click
        Dim Mk As New Mr_Smith_Marker
        Dim Cm As New Mr_Smith_common
        Dim fname As String

        ' CurDir is captured here because the file dialog can change the process working
        ' directory. ChDir at the end puts it back.
        fname = CurDir()
        If SaveCheck(Msg.SaveChkOpnCalData) = False Then Exit Sub
        OpenFileDialog1.Title = Msg.OpnCalDataTitle
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.DefaultExt = "smt"
        OpenFileDialog1.Filter = Msg.OpnCalDataFilter
        OpenFileDialog1.CheckFileExists = True

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' SmtVersion and JobName are set before LoadMkrSmt runs, and the chart is suspended
            ' through Scrn.Init.
            SmtVersion = 4                                          '< 20170424
            Scrn.Init = False
            JobName = OpenFileDialog1.FileName
            ' Only a successful load updates the title, panels, scale mode, marker list and menus.
            ' A failed load skips all of these.
            If LoadMkrSmt(0) = True Then
                Me.Text = Sys.Title + " [" + JobName + "]"          '< 20170420
                Markers.Visible = False
                MarkerType.Visible = False
                ' FirstClick is set only when ChkAllFrqMkrSetting reports True. Otherwise it keeps
                ' its previous value.
                If Mk.ChkAllFrqMkrSetting = True Then
                    MkrSetSts.FirstClick = True
                End If
                ' The scale type is recomputed from the loaded frequency spacing through
                ' CheckFrqInterval, before the marker list is renewed.
                Sys.LinearScale = CheckFrqInterval()
                Call RenewalMarkerList()
                ' Init goes back to True before InitChart, and the menus are re-enabled after the
                ' chart is built.
                Scrn.Init = True

                InitChart()

                Call Cm.InitMainMenuEnable()
                Call EnableMainMenu()
                Call EnableContextMenu()
            End If
        End If

        ChDir(fname)

    End Sub

    ''' <summary>
    ''' Wired CSV load handlers, with codes 2 for MagPhase, 3 for ReIm and 0 for Z.
    ''' </summary>
    Private Sub InportMagPhase_Click_2(sender As System.Object, e As System.EventArgs) Handles InportMagPhase.Click
        Call LoadMkrCsvMain(2)
    End Sub

    Private Sub InportReIm_Click_2(sender As System.Object, e As System.EventArgs) Handles InportReIm.Click
        Call LoadMkrCsvMain(3)

    End Sub

    Private Sub InportZ_Click_2(sender As System.Object, e As System.EventArgs) Handles InportZ.Click
        Call LoadMkrCsvMain(0)

    End Sub

    ''' <summary>
    ''' Series connection of a pasted marker, with Mode set before the connect routine runs.
    ''' </summary>
    Private Sub SFromClipBoardToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SFromClipBoardToolStripMenuItem.Click
        ParamRotate.Mode = opSerialIM
        Call ConnectPastedMarkerMain()
    End Sub

    Private Sub MkrPasteRjX_Click(sender As System.Object, e As System.EventArgs) Handles MkrPasteRjX.Click
        Dim n As Short = 0
        ' The second argument selects the CSV layout: 0 for RjX here, then 1 for GjB, 3 for ReIm
        ' and 2 for MagPhs below. A False result shows the clipboard error.
        If ImportMkrFromclipBoardCSV(n, 0) = False Then
            DskErrMsg(Msg.CripBoardErrMsg1, Msg.CripBoardErrMsg2)
        End If
    End Sub

    Private Sub MkrPasteGjB_Click(sender As System.Object, e As System.EventArgs) Handles MkrPasteGjB.Click
        Dim n As Short = 0
        If ImportMkrFromclipBoardCSV(n, 1) = False Then
            DskErrMsg(Msg.CripBoardErrMsg1, Msg.CripBoardErrMsg2)
        End If
    End Sub

    Private Sub MkrPasteReIm_Click(sender As System.Object, e As System.EventArgs) Handles MkrPasteReIm.Click
        Dim n As Short = 0
        If ImportMkrFromclipBoardCSV(n, 3) = False Then
            DskErrMsg(Msg.CripBoardErrMsg1, Msg.CripBoardErrMsg2)
        End If
    End Sub

    Private Sub MkrPasteMagPhs_Click(sender As System.Object, e As System.EventArgs) Handles MkrPasteMagPhs.Click
        Dim n As Short = 0
        If ImportMkrFromclipBoardCSV(n, 2) = False Then
            DskErrMsg(Msg.CripBoardErrMsg1, Msg.CripBoardErrMsg2)
        End If
    End Sub

    ''' <summary>
    ''' Same menu-open refresh as M_marker_Click, for the rotate menu.
    ''' </summary>
    Private Sub M_Rotate_Click(sender As System.Object, e As System.EventArgs) Handles M_Rotate.Click
        Dim Cm As New Mr_Smith_common

        Call CheckClipboard()
        Call Cm.InitMainMenuEnable()
        Call EnableMainMenu()
        Call EnableContextMenu()
    End Sub

    ''' <summary>
    ''' Frequency table loading is handled entirely inside LoadFrequencyMain.
    ''' </summary>
    Private Sub FrequencyTableToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FrequencyTableToolStripMenuItem.Click
        Call LoadFrequencyMain()
    End Sub

    ''' <summary>
    ''' Same native clipboard paste as MkrPasteMrSmith_Click, reached from another menu item.
    ''' </summary>
    Private Sub PasteNewMarkerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PasteNewMarkerToolStripMenuItem.Click
        'Paste Mr_Smith Marker
        Dim n As Short = 0
        If ImportMkrFromclipBoardSMT(n) = False Then
            DskErrMsg(Msg.CripBoardErrMsg1, Msg.CripBoardErrMsg2)
        End If
    End Sub

    Private Sub FromClipBoardToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FromClipBoardToolStripMenuItem.Click
        ParamRotate.Mode = opSerialIM
        Call ConnectPastedMarkerMain()

    End Sub

    Private Sub FromClipBoardToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles FromClipBoardToolStripMenuItem1.Click
        ParamRotate.Mode = opPararelIM
        Call ConnectPastedMarkerMain()

    End Sub

    ''' <summary>
    ''' Series-X handler on SetRotate. It does not assign ParamRotate.Title directly, while the
    ''' series C, L and R handlers below do.
    ''' </summary>
    Private Sub XToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles XToolStripMenuItem1.Click
        Dim frmRot As New SetRotate
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialX
            Dim Ttlbuf = Msg.RotateSX
            SetParamRotate(Ttlbuf)
            frmRot.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' Series C, L and R handlers differ only in Mode and Msg title.
    ''' </summary>
    Private Sub SeriesCToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SeriesCToolStripMenuItem.Click
        Dim frmRot As New SetRotate
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialC
            Dim TtlBuf = Msg.RotateSC
            ParamRotate.Title = TtlBuf
            SetParamRotate(TtlBuf)
            frmRot.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    Private Sub SeriesLToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SeriesLToolStripMenuItem.Click
        Dim frmRot As New SetRotate
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialL
            Dim TtlBuf = Msg.RotateSL
            ParamRotate.Title = TtlBuf
            SetParamRotate(TtlBuf)
            frmRot.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    Private Sub SeriesRToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SeriesRToolStripMenuItem.Click
        Dim frmRot As New SetRotate
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialR
            Dim TtlBuf = Msg.RotateSR
            ParamRotate.Title = TtlBuf
            SetParamRotate(TtlBuf)
            frmRot.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' A third opSerialY handler, the same as SYToolStripMenuItem_Click and
    ''' YToolStripMenuItem_Click.
    ''' </summary>
    Private Sub SeriesYToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SeriesYToolStripMenuItem.Click
        Dim frmRot2 As New SetRotate2
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialY
            Dim TtlBuf = Msg.RotateY
            SetParamRotate(TtlBuf)
            frmRot2.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' Duplicates of the serial-from-clipboard and serial-from-file handlers, for other menu items.
    ''' </summary>
    Private Sub FromClipBoardToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles FromClipBoardToolStripMenuItem2.Click
        ParamRotate.Mode = opSerialIM
        Call ConnectPastedMarkerMain()
    End Sub

    Private Sub FromFileToolStripMenuItem3_Click(sender As System.Object, e As System.EventArgs) Handles FromFileToolStripMenuItem3.Click
        ParamRotate.Mode = opSerialIM
        Call ConnectImportedMarkerMain()
    End Sub

    ''' <summary>
    ''' Parallel-X, C, L and R handlers on SetRotate each set Title directly and through
    ''' SetParamRotate. ParallelL and ParallelR duplicate LToolStripMenuItem1 and
    ''' RToolStripMenuItem1.
    ''' </summary>
    Private Sub BToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles BToolStripMenuItem1.Click
        Dim frmRot As New SetRotate
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelX
            Dim TtlBuf = Msg.RotatePX
            ParamRotate.Title = TtlBuf
            SetParamRotate(TtlBuf)
            frmRot.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    Private Sub ParallelCToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ParallelCToolStripMenuItem.Click
        Dim frmRot As New SetRotate
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelC
            Dim TtlBuf = Msg.RotatePC
            ParamRotate.Title = TtlBuf
            SetParamRotate(TtlBuf)
            frmRot.ShowDialog()
            RotateReturnProcess()
        End If

    End Sub

    Private Sub ParallelLToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ParallelLToolStripMenuItem.Click
        Dim frmRot As New SetRotate
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelL
            Dim TtlBuf = Msg.RotatePL
            ParamRotate.Title = TtlBuf
            SetParamRotate(TtlBuf)
            frmRot.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    Private Sub ParallelRToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ParallelRToolStripMenuItem.Click
        Dim frmRot As New SetRotate
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelR
            Dim TtlBuf = Msg.RotatePR
            ParamRotate.Title = TtlBuf
            SetParamRotate(TtlBuf)
            frmRot.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' Uses SetRotate2, not SetRotate, even though its variable is named frmRot.
    ''' </summary>
    Private Sub ParallelZToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ParallelZToolStripMenuItem.Click
        Dim frmRot As New SetRotate2
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelZ
            Dim TtlBuf = Msg.RotateZ
            SetParamRotate(TtlBuf)
            frmRot.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' Parallel import duplicates for another menu branch.
    ''' </summary>
    Private Sub FromClipBoardToolStripMenuItem3_Click(sender As System.Object, e As System.EventArgs) Handles FromClipBoardToolStripMenuItem3.Click
        ParamRotate.Mode = opPararelIM
        Call ConnectPastedMarkerMain()
    End Sub

    Private Sub FromFileToolStripMenuItem4_Click(sender As System.Object, e As System.EventArgs) Handles FromFileToolStripMenuItem4.Click
        ParamRotate.Mode = opPararelIM
        Call ConnectImportedMarkerMain()
    End Sub

    ''' <summary>
    ''' Second menu copies of the three transmission-line handlers, with the same modes and
    ''' RotateLine title as the first set.
    ''' </summary>
    Private Sub ByPhysicalLengthmToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ByPhysicalLengthmToolStripMenuItem1.Click
        Dim frmRot3 As New SetRotate3
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opConnTL_m
            Dim TtlBuf = Msg.RotateLine
            SetParamRotate(TtlBuf)
            frmRot3.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    Private Sub ByWaveLengthλToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ByWaveLengthλToolStripMenuItem1.Click
        Dim frmRot3 As New SetRotate3
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opConnTL_l
            Dim TtlBuf = Msg.RotateLine
            SetParamRotate(TtlBuf)
            frmRot3.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    Private Sub ByPhasedegToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ByPhasedegToolStripMenuItem1.Click
        Dim frmRot3 As New SetRotate3
        Dim mk As New Mr_Smith_Marker
        If mk.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opConnTL_d
            Dim TtlBuf = Msg.RotateLine
            SetParamRotate(TtlBuf)
            frmRot3.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

End Class
