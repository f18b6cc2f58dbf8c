' Keeps the main form's menus, marker list and marker-type controls in step with shared state from
' Mr_Smith_common: the Enable flags, MkrSetSts, CsrStatus, ActiveMarker and Active_frq. Menu state
' is always set in two steps: Mr_Smith_common.InitMainMenuEnable fills the Enable flags, then
' EnableMainMenu and EnableContextMenu copy them onto the items. Mouse pixels become normalized
' reflection coordinates through MsCsr's centre and radius, which SetScaleValue sets. A click goes
' from ReadOutMkrSave to the MarkerSetting dialog, then to RenewalMarkerList and a menu refresh,
' while ReadOutMkrChk snaps a click to the nearest stored marker and makes it active.
' MaskFrqLocusRedraw suppresses sweep redraws while the marker list is being rebuilt.
Imports Mr_Smith_ver4.Mr_Smith_common

Partial Friend Class Mr_Smith
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the Enable flags onto the main menu, so InitMainMenuEnable must run first. The
    ''' constant-circle items depend on CsrStatus(ActiveMarker): each draw item is enabled only
    ''' while its circle is not shown, and its erase item only while it is, so each pair is never
    ''' enabled together.
    ''' </summary>
    Private Sub EnableMainMenu()
        Dim ReDJumpFlag As Boolean
        Dim MkrTypeCheck As Integer
        Dim FrqRangeRetation As Boolean
        Dim Mkr As New Mr_Smith_Marker
        ReDJumpFlag = False
        M_program.Enabled = True
        All_Clear.Enabled = True
        'File
        LoadMkrListFromFile.Enabled = Enable.File.Open
        SaveMkrForFile.Enabled = Enable.File.Save
        SaveMkrForFileAsNewName.Enabled = Enable.File.SaveAs
        PageSetup.Enabled = Enable.File.SetPage
        PrintPreview.Enabled = Enable.File.Preview
        HardCopy.Enabled = Enable.File.Print
        All_End.Enabled = True
        'Marker
        M_marker.Enabled = Enable.Marker.All
        Pset_Z.Enabled = Enable.Marker.Impedance
        Pset_Y.Enabled = Enable.Marker.Addmitance
        Pset_S11.Enabled = Enable.Marker.Refrection
        ImportMkrToolStripMenuItem.Enabled = Enable.Marker.Imported
        FromClipBoadToolStripMenuItem.Enabled = Enable.Marker.Imported_csv
        CopyMarkerToolStripMenuItem.Enabled = Enable.Marker.Copy
        MkrPasteMrSmith.Enabled = Enable.Marker.Paste
        EraseMarker.Enabled = Enable.Marker.EraseMkr
        Edit_Marker.Enabled = Enable.Marker.EditMkr
        'Rotate
        M_Rotate.Enabled = Enable.Rotate.all
        M_Circle.Enabled = Enable.Circle.all
        ' Clear being False means markers are present, so the rotate items take their Enable flags
        ' and the circle items can read CsrStatus for ActiveMarker.
        If MkrSetSts.Clear = False Then
            SerialElement.Enabled = Enable.Rotate.Serial
            PararelElement.Enabled = Enable.Rotate.Pararel
            Rotate_Line.Enabled = Enable.Rotate.Line
            SFromFileToolStripMenuItem.Enabled = Enable.Rotate.S_Imported
            PFromFileToolStripMenuItem1.Enabled = Enable.Rotate.P_Imported
            SFromClipBoardToolStripMenuItem.Enabled = Enable.Rotate.S_Pasted
            PFromClipBoardToolStripMenuItem1.Enabled = Enable.Rotate.P_Pasted

            CircleConstR.Enabled = Not CsrStatus(ActiveMarker).CsrConstR
            CircleConstG.Enabled = Not CsrStatus(ActiveMarker).CsrConstG
            CircleConstX.Enabled = Not CsrStatus(ActiveMarker).CsrConstX
            CircleConstB.Enabled = Not CsrStatus(ActiveMarker).CsrConstB
            ConjugatePoint.Enabled = Not CsrStatus(ActiveMarker).CsrConj
            CircleConstSWR.Enabled = Not CsrStatus(ActiveMarker).CsrSWR
            EraseCircleR.Enabled = CsrStatus(ActiveMarker).CsrConstR
            EraseCircleX.Enabled = CsrStatus(ActiveMarker).CsrConstX
            EraseCircleG.Enabled = CsrStatus(ActiveMarker).CsrConstG
            EraseCircleB.Enabled = CsrStatus(ActiveMarker).CsrConstB
            EraseConj.Enabled = CsrStatus(ActiveMarker).CsrConj
            EraseCircleSWR.Enabled = CsrStatus(ActiveMarker).CsrSWR
        Else
            ' ReDJumpFlag is still False here, so each rotate item ANDs to False whatever its
            ' Enable flag says. Every circle item is also disabled, and CsrStatus is not read in
            ' this branch.
            SerialElement.Enabled = Enable.Rotate.Serial And ReDJumpFlag
            PararelElement.Enabled = Enable.Rotate.Pararel And ReDJumpFlag
            Rotate_Line.Enabled = Enable.Rotate.Line And ReDJumpFlag
            SFromFileToolStripMenuItem.Enabled = Enable.Rotate.S_Imported And ReDJumpFlag
            PFromFileToolStripMenuItem1.Enabled = Enable.Rotate.P_Imported And ReDJumpFlag
            SFromClipBoardToolStripMenuItem.Enabled = Enable.Rotate.S_Pasted And ReDJumpFlag
            PFromClipBoardToolStripMenuItem1.Enabled = Enable.Rotate.P_Pasted And ReDJumpFlag
            CircleConstR.Enabled = False
            CircleConstG.Enabled = False
            CircleConstX.Enabled = False
            CircleConstB.Enabled = False
            ConjugatePoint.Enabled = False
            CircleConstSWR.Enabled = False
            EraseCircleR.Enabled = False
            EraseCircleX.Enabled = False
            EraseCircleG.Enabled = False
            EraseCircleB.Enabled = False
            EraseConj.Enabled = False
            EraseCircleSWR.Enabled = False
        End If
        'Option
        M_option.Enabled = True
        EraseImportCsr.Enabled = Enable.Chart.ImpCursorErase
        ImportedScaleDeleteToolStripMenuItem.Enabled = Enable.Chart.ImpCursorErase
        Z_chart.Enabled = Enable.Chart.Zchart
        Y_chart.Enabled = Enable.Chart.Ychart
        I_chart.Enabled = Enable.Chart.Ichart
        DrawSWRCircle.Enabled = Enable.Chart.SWRcursor.Draw
        EraseSWRCircle.Enabled = Enable.Chart.SWRcursor.Ers
        ' The Q cursor is offered only when the characteristic impedance Zo is purely real. Any
        ' nonzero imaginary part disables the parent item and both of its children. The context
        ' menu and ChangeCondition_Click apply the same test.
        If Mr_Smith_common.Zo.Im <> 0 Then
            Qcursor.Enabled = False
            DrawQcursor.Enabled = False
            EraseQcursor.Enabled = False
        Else
            Qcursor.Enabled = True
            DrawQcursor.Enabled = Enable.Chart.Qcursor.Draw
            EraseQcursor.Enabled = Enable.Chart.Qcursor.Ers
        End If
        S_Imported.Enabled = True
        MagPhaseToolStripMenuItem.Enabled = Enable.File.ImportCsr
        ReImToolStripMenuItem.Enabled = Enable.File.ImportCsr
        RjXToolStripMenuItem.Enabled = Enable.File.ImportCsr
        EraseImportCsr.Enabled = Enable.Chart.ImpCursorErase
        'Tools
        M_tool.Enabled = True
        CopyChart.Enabled = True
        Chart2ClipBoard.Enabled = Enable.Tools.CopyChart2clipboard
        MarkersTable2ClipBoard.Enabled = Enable.Tools.CopyMarkers2clipboard
        OperationCoads2ClipBoard.Enabled = Enable.Tools.CopyOperation2clipboard
        'Help
        HelpMenu.Enabled = True
        AuthenticationToolStripMenuItem.Enabled = Enable.Help.Authentication
        'MainWindow
        MainMenuStrip = MainMenu1
    End Sub

    ''' <summary>
    ''' Mirrors EnableMainMenu for the chart's right-click menu, using the same Enable flags. Unlike
    ''' the main menu, both branches of the Clear test give the rotate items their plain Enable
    ''' flags, so MkrSetSts.Clear does not change the result here.
    ''' </summary>
    Private Sub EnableContextMenu()
        Dim Mkr As New Mr_Smith_Marker
        CopyChartToolStripMenuItem.Enabled = Enable.Tools.CopyChart2clipboard
        'Dirable
        ChangeChartToolStripMenuItem.Enabled = True
        ImpedanceChartToolStripMenuItem.Enabled = Enable.Chart.Zchart
        AdmittanceChartToolStripMenuItem.Enabled = Enable.Chart.Ychart
        ImmitanceChartToolStripMenuItem.Enabled = Enable.Chart.Ichart
        ScaleToolStripMenuItem.Enabled = True
        SWRScaleToolStripMenuItem.Enabled = True
        SWRDrawToolStripMenuItem.Enabled = Enable.Chart.SWRcursor.Draw
        SWREraseToolStripMenuItem.Enabled = Enable.Chart.SWRcursor.Ers
        QScaleToolStripMenuItem.Enabled = True
        ' Same rule as the main menu: Q draw and erase are offered only when Zo has no imaginary
        ' part.
        If Mr_Smith_common.Zo.Im <> 0 Then
            QDrawToolStripMenuItem.Enabled = False
            QEraseToolStripMenuItem.Enabled = False
        Else
            QDrawToolStripMenuItem.Enabled = Enable.Chart.Qcursor.Draw
            QEraseToolStripMenuItem.Enabled = Enable.Chart.Qcursor.Ers
        End If
        ImportedScaleToolStripMenuItem.Enabled = True
        MagPhaseToolStripMenuItem1.Enabled = Enable.File.ImportCsr
        ReImToolStripMenuItem1.Enabled = Enable.File.ImportCsr
        RjXToolStripMenuItem1.Enabled = Enable.File.ImportCsr
        ImportedScaleDeleteToolStripMenuItem.Enabled = Enable.Chart.ImpCursorErase
        'Common
        ZoomToolStripMenuItem.Enabled = True
        UpToolStripMenuItem.Enabled = True
        DnToolStripMenuItem.Enabled = True
        FullPictureToolStripMenuItem.Enabled = True
        'Enableed
        ConnectToolStripMenuItem.Enabled = Enable.Rotate.all
        If MkrSetSts.Clear = False Then
            'MarkerExist
            SeriseElementToolStripMenuItem.Enabled = Enable.Rotate.Serial
            FromFileToolStripMenuItem.Enabled = Enable.Rotate.S_Imported
            FromClipBoardToolStripMenuItem.Enabled = Enable.Rotate.S_Pasted
            ParallelElementToolStripMenuItem.Enabled = Enable.Rotate.Pararel
            FromFileToolStripMenuItem1.Enabled = Enable.Rotate.P_Imported
            FromClipBoardToolStripMenuItem1.Enabled = Enable.Rotate.P_Pasted
            TransmitionLineToolStripMenuItem.Enabled = Enable.Rotate.Line
        Else
            SeriseElementToolStripMenuItem.Enabled = Enable.Rotate.Serial
            FromFileToolStripMenuItem.Enabled = Enable.Rotate.S_Imported
            FromClipBoardToolStripMenuItem.Enabled = Enable.Rotate.S_Pasted
            ParallelElementToolStripMenuItem.Enabled = Enable.Rotate.Pararel
            FromFileToolStripMenuItem1.Enabled = Enable.Rotate.P_Imported
            FromClipBoardToolStripMenuItem1.Enabled = Enable.Rotate.P_Pasted
            TransmitionLineToolStripMenuItem.Enabled = Enable.Rotate.Line
        End If
        'Both
        CopyToolStripMenuItem.Enabled =
                Enable.Tools.CopyMarkers2clipboard Or Enable.Tools.CopyOperation2clipboard
        AllMarkersToolStripMenuItem.Enabled =
                Enable.Tools.CopyMarkers2clipboard
        ActiveMarkerToolStripMenuItem.Enabled =
                Enable.Tools.CopyMarkers2clipboard
        OperationCodesToolStripMenuItem.Enabled =
                Enable.Tools.CopyOperation2clipboard
        DeleteToolStripMenuItem.Enabled = Enable.Marker.EraseMkr
        EditToolStripMenuItem.Enabled = Enable.Marker.EditMkr

    End Sub
    ''' <summary>
    ''' Asks the user to confirm erasing ActiveMarker and returns Ok or Cancel. Str() puts a leading
    ''' space before a nonnegative number, so marker 3 appears as " 3" between the two message
    ''' parts. DefaultButton2 makes Cancel the default, so pressing Enter does not erase. The form
    ''' caption is used as the title.
    ''' </summary>
    Private Function EraseMarkMsg() As MsgBoxResult
        Dim ans As MsgBoxResult
        Dim MsgText As String
        Dim style As MsgBoxStyle
        Dim TitleBarMessage As String
        Beep()
        MsgText = Msg.EraseMarkDialogMsg1 & Str(ActiveMarker) & Msg.EraseMarkDialogMsg2
        style = MsgBoxStyle.OkCancel Or
            MsgBoxStyle.Exclamation _
            Or MsgBoxStyle.DefaultButton2
        TitleBarMessage = Text
        ans = MsgBox(MsgText, style, TitleBarMessage)
        Return ans
    End Function

    ''' <summary>
    ''' Rebuilds the chart's input panel from shared settings. It shows Zo, fills the frequency
    ''' combo with Sys.Point formatted entries and selects Active_frq, sets the sweep limits, then
    ''' clears, draws and redraws the chart. Active_frq must lie in 0..Sys.Point-1, or Items.Item
    ''' throws.
    ''' </summary>
    Private Sub InitChart()
        Dim msc As New Mr_Smith_common
        Dim PlChrt As New Plot_Graph
        Dim UTL As New UTL1
        Dim sts As String = ""
        Dim Mag As String = ""
        Dim Unit As String = ""
        'Zoの表示
        msc.dispZ(Mr_Smith_common.Zo, sts, Mag, Unit)
        Zo.Text = Mag + sts + Unit
        Dim i As Integer
        frequency.Items.Clear()
        For i = 0 To Sys.Point - 1
            frequency.Items.Add(UTL.GMK(Mr_Smith_common.frequency(i)))
        Next
        frequency.Text = frequency.Items.Item(Active_frq)
        ' Start and stop frequencies are meaningful only under a sweep. Otherwise the boxes are
        ' blanked and locked.
        If Sys.FrqSweep Then
            StaFrq.Text = UTL.GMK(Sys.StartFrq)
            StpFrq.Text = UTL.GMK(Sys.StopFrq)
            StaFrq.Enabled = True
            StpFrq.Enabled = True
        Else
            StaFrq.Text = ""
            StpFrq.Text = ""
            StaFrq.Enabled = False
            StpFrq.Enabled = False
        End If
        PlChrt.Clear_Chart()
        DrawChart()
        Call RedrawMainWindow()
    End Sub

    ''' <summary>
    ''' Formats one marker value and writes it into MarkerList row LastMarker. Z, Y and G markers go
    ''' through dispZ. S and W markers show a magnitude from GMK and an angle cut to 8 characters.
    ''' Each type then gets its own unit suffix. A Tp outside these five leaves the strings empty,
    ''' so the row shows only the index.
    ''' </summary>
    Friend Sub ListMarker(ByVal Re As Double, ByVal Im As Double, ByVal Tp As Integer)
        Dim msc As New Mr_Smith_common
        Dim UTL As New UTL1
        Dim Mkr As COMPLEX
        Dim MkrSts As String = ""
        Dim MkrMag As String = ""
        Dim MkrUnit As String = ""
        Dim Unit As String = ""

        Dim NewMarkItem As String
        Mkr.Re = Re
        Mkr.Im = Im
        Select Case Tp
            Case mkZ
                Call msc.dispZ(Mkr, MkrSts, MkrMag, MkrUnit)
                Unit = "Ω"
            Case mkY
                Call msc.dispZ(Mkr, MkrSts, MkrMag, MkrUnit)
                Unit = "S"
            Case mkS
                MkrMag = UTL.GMK(Re)
                ' Str of a negative value has no leading space, so -45.123456 gives "-45.1234".
                ' Str(12.5) gives " 12.5", which keeps a leading space.
                MkrUnit = Strings.Left(Str(Im), 8)
                MkrSts = "U ∠"
                Unit = "deg"
            Case mkW
                MkrMag = UTL.GMK(Re)
                MkrUnit = Strings.Left(Str(Im), 8)
                MkrSts = "U ∠"
                Unit = "deg"
            Case mkG
                Call msc.dispZ(Mkr, MkrSts, MkrMag, MkrUnit)
                Unit = "U"
        End Select
        NewMarkItem = Str(LastMarker) + ": " + MkrMag + MkrSts + MkrUnit + Unit
        Markers.Visible = True
        MarkerList.Visible = True
        MarkerType.Visible = True
        ' Add puts the row at index Count, so it lands at LastMarker only when Count equals
        ' LastMarker. Otherwise the existing row is overwritten in place. Either way the row is
        ' selected afterwards.
        If MarkerList.Items.Count <= LastMarker Then
            MarkerList.Items.Add(NewMarkItem)
        Else
            MarkerList.SelectedIndex = LastMarker
            MarkerList.Items(LastMarker) = NewMarkItem
        End If
        MarkerList.SelectedIndex = LastMarker
    End Sub

    ''' <summary>
    ''' The first index of Mkr (which elsewhere is the frequency index) runs from 0 to 2, and the
    ''' marker index runs from 0 to LastMarker. LastMarker and ActiveMarker are overwritten on each
    ''' step, and the copies saved here put both back afterwards, so callers see them unchanged.
    ''' </summary>
    Private Sub ListUpPMarker()
        Dim i As Integer
        Dim j As Integer
        Dim TpNum As Integer
        Dim LastMkr As Integer = LastMarker
        Dim ActvMkr As Integer = ActiveMarker
        For TpNum = 0 To 2
            For i = 0 To LastMkr
                LastMarker = i
                ActiveMarker = i
                j = Mkr(TpNum, i).Tp
                Select Case Mkr(TpNum, i).Tp
                    Case mkS, mkW

                    Case mkZ, mkY

                    Case mkG

                End Select
            Next
        Next
        LastMarker = LastMkr
        ActiveMarker = ActvMkr
    End Sub

    ''' <summary>
    ''' Loads the active marker at the active frequency (mode argument 2) into re and im, and builds
    ''' the magnitude and angle strings the same way ListMarker does for S markers.
    ''' </summary>
    Private Sub Option1_Click()
        Dim msc As New Mr_Smith_common
        Dim mk As New Mr_Smith_Marker
        Dim re As Double
        Dim im As Double
        Dim UTL As New UTL1
        Dim MkrNo As Marker
        MkrNo = mk.LoadMarker(Active_frq, ActiveMarker, 2, re, im)
        Dim MkrSts As String = ""
        Dim MkrMag As String = ""
        Dim MkrUnit As String = ""
        Dim NewMarkItem As String
        MkrMag = UTL.GMK(re)
        MkrUnit = Strings.Left(Str(im), 8)
        MkrSts = "U ∠"
        ' Forces the active marker at the active frequency to type mkS.
        Mr_Smith_common.Mkr(Active_frq, ActiveMarker).Tp = mkS
    End Sub

    ''' <summary>
    ''' Within each case, dispZ's outputs arrive by position (status, magnitude, unit, as InitChart
    ''' uses them). So here MkrUnit receives the status text, MkrSts the magnitude and MkrMag the
    ''' unit, and the block locals copy from those.
    ''' </summary>
    Private Sub PrintMarker(ByVal Re As Double, ByVal Im As Double, ByVal Tp As Integer)
        Dim msc As New Mr_Smith_common
        Dim UTL As New UTL1
        Dim Mkr As COMPLEX
        Dim MkrSts As String = ""
        Dim MkrMag As String = ""
        Dim MkrUnit As String = ""
        Mkr.Re = Re
        Mkr.Im = Im
        Select Case Tp
            Case mkZ
                Call msc.dispZ(Mkr, MkrUnit, MkrSts, MkrMag)
                Dim MkrVal0Mag As String = MkrSts
                Dim MkrVal0Re As String = MkrMag
            Case mkY
                Call msc.dispZ(Mkr, MkrUnit, MkrSts, MkrMag)
                Dim MkrVal1Mag As String = MkrSts
                Dim MkrVal1Re As String = MkrMag
            Case mkS
                Dim MkrVal2Mag As String = UTL.GMK(Re)
                Dim MkrVal2Re As String = Strings.Left(Str(Im), 8)
                MkrUnit = "u ∠"
            Case mkW
                Dim MkrVal4Mag As String = UTL.GMK(Re)
                Dim MkrVal4Re As String = Strings.Left(Str(Im), 8)
                MkrUnit = "u ∠"
            Case mkG
                Call msc.dispZ(Mkr, MkrUnit, MkrSts, MkrMag)
                Dim MkrVal3Mag As String = MkrSts
                Dim MkrVal3Re As String = MkrMag
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Maps a pixel to normalized reflection coordinates. Re = (x - Xo)/radius and Im = -(y -
    ''' Yo)/radius, with y negated because screen y grows downward. For example, with Xo 400, Yo 300
    ''' and radius 300, a click at (550,150) gives Re 0.5 and Im 0.5.
    ''' </summary>
    Private Sub ReadOutMarker(MouseX As Integer, MouseY As Integer)
        Dim Xmouse As Double = MouseX
        Dim Ymouse As Double = MouseY
        Dim ReMarker As Double
        Dim ImMarker As Double
        ' Recomputes the centre and radius first, so a resized window is reflected before the
        ' pixel is converted.
        Call SetScaleValue()
        ReMarker = (Xmouse - MsCsr.Xo) / MsCsr.radius
        ImMarker = -(Ymouse - MsCsr.Yo) / MsCsr.radius
        Call ReadOutMkrDisp(ReMarker, ImMarker)
    End Sub

    Private Sub ReadOutMkrDisp(Re As Double, im As Double)
        Dim msc As New Mr_Smith_common
        Dim Zext As COMPLEX
        Dim R As Double
        Dim X As Double
        Dim Xr As Double
        Dim Xi As Double
        Dim Re_sts As String = ""
        Dim im_sts As String = ""
        Dim Im_dg As String = ""
        Dim unit As String = ""
        Call msc.GammatoZ(Re, im, R, X)
        Select Case Sys.ChartType
            Case chZ, chI
                Zext.Re = R
                Zext.Im = X
                unit = "Ω"
            Case chY
                Call msc.YtoZ(R, X, Xr, Xi)
                Zext.Re = Xr
                Zext.Im = Xi
                unit = "S"
        End Select
        Call msc.dispZ(Zext, Re_sts, im_sts, Im_dg)
        MouseMarker.Text = im_sts & " " & Re_sts & Im_dg & unit
    End Sub

    ''' <summary>
    ''' Uses the same pixel mapping as ReadOutMarker but without calling SetScaleValue, so it relies
    ''' on MsCsr as last set there. It plots the point, records it in MkrSetSts as a mouse command
    ''' for the current chart type, and opens MarkerSetting. If the setting did not complete, the
    ''' point is plotted again with the other style value.
    ''' </summary>
    Private Sub ReadOutMkrSave(MouseX As Integer, MouseY As Integer)
        Dim Dx As Double = MouseX
        Dim Dy As Double = MouseY
        Dim msc As New Mr_Smith_common
        Dim MakerSet As New Mr_Smith_Marker
        Dim ReMarker As Double
        Dim ImMarker As Double
        Dim pltchrt As New Plot_Graph
        Dim drwchrt As New Draw_Chart
        ReMarker = (Dx - MsCsr.Xo) / MsCsr.radius
        ImMarker = -(Dy - MsCsr.Yo) / MsCsr.radius
        Call pltchrt.plotGM(SmithChart, ReMarker, ImMarker, 7)
        MkrSetSts.MousePoint.Re = ReMarker
        MkrSetSts.MousePoint.Im = ImMarker
        MkrSetSts.MarkerType = Sys.ChartType
        MkrSetSts.Command = opMouse
        Call MarkerSetting()
        If MkrSetSts.EndStatus = False Then
            Call pltchrt.plotGM(SmithChart, ReMarker, ImMarker, 15)
        End If
    End Sub

    ''' <summary>
    ''' Runs only when Authentication.Authenticated is set, and returns (9999, 9999) when nothing is
    ''' hit. It looks at every frequency and marker slots 0 to 31 for a stored point within 0.03 of
    ''' the click on both axes, and keeps the one with the smallest squared distance. Mkr must
    ''' therefore span Sys.Point by 32 entries.
    ''' </summary>
    Private Function ReadOutMkrChk(MouseX As Integer, MouseY As Integer) As COMPLEX
        Dim CommandManye As Boolean
        Dim MkrPoint As COMPLEX
        Dim Dx As Double = MouseX
        Dim Dy As Double = MouseY
        Dim ReMkr As Double
        Dim ImMkr As Double
        Dim dR As Double
        Dim dI As Double
        Dim Dm As Double
        Dim User_I As Integer
        Dim User_J As Integer
        Dim User_k As Integer
        Dim User_L As Integer
        Const User_Grid As Double = 0.03
        ' The starting threshold is 2*0.03^2 = 0.0018, the squared distance to a corner of the
        ' search box, so any point inside the box can qualify. For example, a click at (0.50,
        ' 0.50) and a marker at (0.52, 0.49) give 0.0004 + 0.0001 = 0.0005.
        Dim User_offset As Double = 2 * User_Grid ^ 2
        CommandManye = Authentication.Authenticated
        MkrPoint.Re = 9999
        MkrPoint.Im = 9999
        If CommandManye Then
            ReMkr = (Dx - MsCsr.Xo) / MsCsr.radius
            ImMkr = -(Dy - MsCsr.Yo) / MsCsr.radius
            For User_I = 0 To Sys.Point - 1
                For User_L = 0 To 31
                    dR = Math.Abs(Mkr(User_I, User_L).Re - ReMkr)
                    dI = Math.Abs(Mkr(User_I, User_L).Im - ImMkr)
                    Dm = dR ^ 2 + dI ^ 2
                    '≪点範囲の切り出し≫
                    If (dR < User_Grid AndAlso dI < User_Grid) Then
                        ' Slots equal to LastMarker or ActiveMarker compete at every frequency,
                        ' while other slots count only at Active_frq. The test is a strict "<", so
                        ' on equal distances the first point found is kept.
                        If (User_L = LastMarker) Or (User_L = ActiveMarker) Then
                            If (Dm < User_offset) Then
                                'マーカー点が本来の点より優先優位
                                User_J = User_I
                                User_k = User_L
                                MkrPoint.Re = Mkr(User_I, User_L).Re
                                MkrPoint.Im = Mkr(User_I, User_L).Im
                                User_offset = Dm
                            End If
                        Else
                            If (User_I = Active_frq) Then
                                If (Dm < User_offset) Then
                                    'アクティブマーカー以外は等距離で優先
                                    User_J = User_I
                                    User_k = User_L
                                    MkrPoint.Re = Mkr(User_I, User_L).Re
                                    MkrPoint.Im = Mkr(User_I, User_L).Im
                                    User_offset = Dm
                                End If
                            End If
                        End If
                    End If
                Next
                ' Stops scanning further frequencies once a point closer than about 0.0071
                ' (squared 0.00005) has been found.
                If User_offset < 0.00005 Then Exit For
            Next
            If MkrPoint.Re < 9999 Then
                ' ActiveMarker and Active_frq are assigned before the controls change. Changing a
                ' SelectedIndex raises that control's SelectedIndexChanged handler, which redraws
                ' and rebuilds the list around these values.
                ActiveMarker = User_k
                Active_frq = User_J
                frequency.SelectedIndex = User_J
                MarkerList.SelectedIndex = User_k
                Call RedrawMainWindow()
            End If
        End If
        Return MkrPoint
    End Function

    ''' <summary>
    ''' Redraws the chart into the SmithChart bitmap, puts it on MainWindow, and then starts Timer3.
    ''' </summary>
    Friend Sub RedrawMainWindow()
        Dim drwchrt As New Draw_Chart
        Call drwchrt.RedrawSmithChart()
        MainWindow.Image = SmithChart
        Timer3.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens the marker dialog only when CheckMarkIndex allows it, and shows a wait cursor during
    ''' the redraw that follows. On success it resets FirstClick, rebuilds the list and recomputes
    ''' the enable flags before applying them to both menus. When the dialog is not allowed,
    ''' EndStatus is forced False so that ReadOutMkrSave plots its fallback style.
    ''' </summary>
    Friend Sub MarkerSetting()
        Dim StpSetMkr As New SetMarker
        Dim Mkr As New Mr_Smith_Marker
        Dim msc As New Mr_Smith_common
        If Mkr.CheckMarkIndex = True Then
            StpSetMkr.ShowDialog()
            MainWindow.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Call RedrawMainWindow()
            MainWindow.Cursor = System.Windows.Forms.Cursors.Cross
            If MkrSetSts.EndStatus = True Then
                MkrSetSts.FirstClick = True
                Call RenewalMarkerList()
                'Enable disable Menu Command
                Call msc.InitMainMenuEnable()
                Call EnableMainMenu()
                Call EnableContextMenu()
                Exit Sub
            End If
        Else
            MkrSetSts.EndStatus = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds MarkerList with rows 0 to LastMarker and reselects ActiveMarker, which must lie in
    ''' that range. MaskFrqLocusRedraw stays True throughout, so any SelectedIndexChanged raised by
    ''' the rebuild skips the sweep redraw. When markers are cleared, the panels are hidden and the
    ''' list is emptied.
    ''' </summary>
    Friend Sub RenewalMarkerList()
        Dim msc As New Mr_Smith_common
        Dim i As Integer
        Dim LastMkr As Integer = LastMarker
        MaskFrqLocusRedraw = True
        If MkrSetSts.Clear = False Then
            'Draw Marker List
            Markers.Visible = True
            MarkerType.Visible = True
            MarkerList.Items.Clear()
            Markers.Visible = True
            MarkerList.Visible = True
            MarkerType.Visible = True
            For i = 0 To LastMkr
                MarkerList.Items.Add(msc.GenMkrDisplayText(i))
            Next
            MarkerList.SelectedIndex = ActiveMarker
            Call SetMkrTypeGroupBox()
        Else
            Markers.Visible = False
            MarkerType.Visible = False
            MarkerList.Items.Clear()
        End If
        MaskFrqLocusRedraw = False
    End Sub

    ''' <summary>
    ''' Shows the active marker's type in the group box. Both check boxes start cleared and
    ''' disabled, and the marker is loaded with mode 255. If Check is False, the whole group is
    ''' disabled. S and G markers share the G radio button and differ only in the Re/Im box
    ''' (unchecked for S, checked for G). Z and Y markers enable the normalize box and check it when
    ''' Norm is set.
    ''' </summary>
    Friend Sub SetMkrTypeGroupBox()
        Dim mkrdat As Marker
        Dim dRe As Double
        Dim [dIm] As Double
        Dim MakerSet As New Mr_Smith_Marker
        Dim user_i As Integer
        Dim user_j As Integer
        user_i = ActiveMarker
        user_j = Active_frq
        SelectNormarize.Checked = False
        SelectNormarize.Enabled = False
        SelectReIm.Checked = False
        SelectReIm.Enabled = False
        mkrdat = MakerSet.LoadMarker(user_j, user_i, 255, dRe, [dIm])
        If mkrdat.Check Then
            MarkerType.Enabled = True
            Select Case mkrdat.Tp
                Case mkZ
                    SelectZmarker.Checked = True
                    SelectNormarize.Enabled = True
                    If mkrdat.Norm = True Then SelectNormarize.Checked = True
                Case mkY
                    SelectYmarker.Checked = True
                    SelectNormarize.Enabled = True
                    If mkrdat.Norm = True Then SelectNormarize.Checked = True
                Case mkS
                    SelectGmarker.Checked = True
                    SelectReIm.Enabled = True
                    SelectReIm.Checked = False
                Case mkW
                    SelectSmarker.Checked = True
                Case mkG
                    SelectGmarker.Checked = True
                    SelectReIm.Enabled = True
                    SelectReIm.Checked = True
            End Select
        Else
            MarkerType.Enabled = False
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' The radius is half the shorter side times SmithChartR, so the whole circle fits. MsCsr takes
    ''' MainWindow's shorter side, as the zoomed picture fits the chart to it; Scale takes the side
    ''' that SmithChart's proportions choose. For example, an 800x600 SmithChart gives
    ''' Scale.radius = 300*SmithChartR.
    ''' </summary>
    Private Sub SetScaleValue()
        MsCsr.Xo = MainWindow.Width / 2
        MsCsr.Yo = MainWindow.Height / 2
        Mr_Smith_common.Scale.Xo = SmithChart.Width / 2
        Mr_Smith_common.Scale.Yo = SmithChart.Height / 2
        MsCsr.radius = Math.Min(MainWindow.Width, MainWindow.Height) / 2 * SmithChartR
        If (SmithChart.Height <= SmithChart.Width) Then
            Mr_Smith_common.Scale.radius = SmithChart.Height / 2 * SmithChartR
        Else
            Mr_Smith_common.Scale.radius = SmithChart.Width / 2 * SmithChartR
        End If
    End Sub

    ''' <summary>
    ''' Places the printed chart with a radius of 90% of half the shorter side of the print area,
    ''' centred horizontally. Yo is half the shorter side plus the top edge plus 20, so on a tall
    ''' page the circle sits near the top. For example, a 600x800 area at (50,50) gives radius 270,
    ''' Xo 350 and Yo 370.
    ''' </summary>
    Private Sub SetPrintScaleValue(PrintAria As Rectangle)
        Dim PrtWid As Double = PrintAria.Width
        Dim PrtHei As Double = PrintAria.Height
        PrintScale.Xo = PrtWid / 2 + PrintAria.X
        If PrtHei <= PrtWid Then
            PrintScale.radius = PrtHei / 2 * 0.9
            PrintScale.Yo = PrtHei / 2 + PrintAria.Y + 20
        Else
            PrintScale.radius = PrtWid / 2 * 0.9
            PrintScale.Yo = PrtWid / 2 + PrintAria.Y + 20
        End If
    End Sub

    ''' <summary>
    ''' Acts as a one-shot startup step. The timer disables itself first so the chart and menu setup
    ''' run only once, then the chart is set up before the enable flags are computed and applied.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Dim msc As New Mr_Smith_common
        Dim Mkr As New Mr_Smith_Marker
        Dim PeakFlag As New Form_Debug
        Call InitChart()
        Call msc.InitMainMenuEnable()
        Call EnableMainMenu()
        Call EnableContextMenu()
    End Sub

    ''' <summary>
    ''' Opens the condition dialog. If the frequencies changed, it resets the circle table, marks
    ''' the job as new, hides the marker panels and sets up the chart again. Otherwise it only
    ''' redraws. SmtVersion becomes 4 in both cases.
    ''' </summary>
    Private Sub ChangeCondition_Click(sender As Object, e As EventArgs) Handles ChangeCondition.Click
        Dim SetCond As New SetCondition
        Dim msc As New Mr_Smith_common
        Call SetCond.ShowDialog()
        If Sys.FrqChanged Then
            ' Draw Q is allowed only for a purely real Zo, following the same rule the menu
            ' builders use.
            If Mr_Smith_common.Zo.Im = 0 Then
                DrawQcursor.Enabled = Enable.Chart.Qcursor.Draw
            Else
                DrawQcursor.Enabled = False
            End If
            Call msc.CircleTableInitialise()
            JobName = Msg.TitleNew
            Me.Text = Sys.Title & " [" & Msg.TitleNew & "]"
            Me.Markers.Visible = False
            Me.MarkerType.Visible = False
            Call InitChart()
        Else
            MainWindow.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Call RedrawMainWindow()
            MainWindow.Cursor = System.Windows.Forms.Cursors.Cross
        End If
        SmtVersion = 4
    End Sub

    ''' <summary>
    ''' The active frequency follows the combo selection. The chart is redrawn first and the marker
    ''' list is rebuilt after.
    ''' </summary>
    Private Sub frequency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles frequency.SelectedIndexChanged
        Active_frq = frequency.SelectedIndex
        MainWindow.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Call RedrawMainWindow()
        MainWindow.Cursor = System.Windows.Forms.Cursors.Cross
        Call RenewalMarkerList()
    End Sub
    Private Sub MainWindow_Paint(sender As Object, e As PaintEventArgs)

    End Sub
    Private Sub MouseMarker_Click(sender As Object, e As EventArgs) Handles MouseMarker.Click
    End Sub
    ''' <summary>
    ''' ActiveMarker follows the list selection, which is -1 when nothing is selected. The type box
    ''' and both menus are refreshed because the circle items depend on CsrStatus(ActiveMarker). A
    ''' redraw follows only under a sweep, and only when RenewalMarkerList is not masking it.
    ''' </summary>
    Private Sub MarkerList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MarkerList.SelectedIndexChanged
        Dim msc As New Mr_Smith_common
        ActiveMarker = MarkerList.SelectedIndex
        Call SetMkrTypeGroupBox()
        Call msc.InitMainMenuEnable()
        Call EnableMainMenu()
        Call EnableContextMenu()
        If MaskFrqLocusRedraw = False Then
            If Sys.FrqSweep Then
                MainWindow.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Call RedrawMainWindow()
                MainWindow.Cursor = System.Windows.Forms.Cursors.Cross
            End If
        End If
    End Sub

End Class
