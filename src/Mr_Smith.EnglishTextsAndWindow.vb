' Holds the English captions, tooltips and message strings for the main Smith-chart form, together
' with the form's startup, layout, resize, close and chart-selection handling. On load the form
' prepares its tables and saved parameters and shows an opening dialog. It then sizes and places
' itself, lays out its controls, and either starts a new job or loads the calculation file named
' at startup. Resizing repeats the same layout, scale and font steps. Closing saves the window
' geometry through the common parameter store before the process ends. DrawChart keeps the menu
' check marks in step with Sys.ChartType and draws the matching chart.
Option Explicit On

Imports System.ComponentModel
Imports System.Math
Imports Mr_Smith_ver4.Mr_Smith_common

Partial Class Mr_Smith
    Inherits Form

    ''' <summary>
    ''' Assigns the English text to the main menu bar, the three right-click context menus, the
    ''' control tooltips and the shared Msg strings that dialogs and error boxes read later. It only
    ''' sets text, so calling it again has no effect beyond rewriting the same values.
    ''' </summary>
    Private Sub SetEnglishMsg()
        M_program.Text = "&File"
        All_Clear.Text = "New"
        OpenToolStripMenuItem.Text = "Open"
        LoadMkrListFromFile.Text = "Calculation file…"
        SaveMkrForFile.Text = "Save…"
        SaveMkrForFileAsNewName.Text = "Save as…"
        PageSetup.Text = "Page setup…"
        PrintPreview.Text = "Print preview…"
        HardCopy.Text = "Print…"
        Open_Mkr.Text = "marker file"
        InportMagPhase.Text = "Mag/Phase…"
        InportReIm.Text = "Re+Im…"
        InportZ.Text = "R+jX…"
        All_End.Text = "Exit from Mr.Smith"

        M_marker.Text = "&Marker"
        Pset_Z.Text = "R+jX…"
        Pset_Y.Text = "G+jB…"
        Pset_S11.Text = "Refrection Coefficient…"
        ImportMkrToolStripMenuItem.Text = "Import"
        FromFileToolStripMenuItem2.Text = "from file…"
        FromClipBoadToolStripMenuItem.Text = "from clip board"
        MkrPasteRjX.Text = "R+jX"
        MkrPasteGjB.Text = "G+jB"
        MkrPasteReIm.Text = "Re+Im"
        MkrPasteMagPhs.Text = "Mag/Phase"
        CopyMarkerToolStripMenuItem.Text = "Copy Marker"
        MkrPasteMrSmith.Text = "Paste Marker"
        EraseMarker.Text = "Delete Marker"
        Edit_Marker.Text = "Edit Marker…"


        ' Connect menu: series, parallel and transmission-line elements, each with an entry point
        ' for values imported from a file or the clipboard.
        M_Rotate.Text = "&Connect"
        SerialElement.Text = "Series element"
        Rotate_SX.Text = "X…"
        Rotate_SC.Text = "Series C…"
        Rotate_SL.Text = "Series L…"
        Rotate_SR.Text = "Series R…"
        SFromClipBoardToolStripMenuItem.Text = "Series Imported Z"
        SFromFileToolStripMenuItem.Text = "from file…"
        SFromClipBoardToolStripMenuItem.Text = "from Clip board…"
        SYToolStripMenuItem.Text = "Series Y…"

        PararelElement.Text = "Parallel element"
        Rotate_PX.Text = "B…"
        Rotare_PC.Text = "Parallel C…"
        Rotate_PL.Text = "Parallel L…"
        Rotate_PR.Text = "Parallel R…"
        PFromClipBoardToolStripMenuItem1.Text = "Parallel Imported Z"
        PFromFileToolStripMenuItem1.Text = "from file…"
        PFromClipBoardToolStripMenuItem1.Text = "from Clip board…"

        PZToolStripMenuItem1.Text = "Parallel Z…"

        Rotate_Line.Text = "Transmission Line"
        Rotate_Line_M.Text = "by physical length [m]…"
        Rotate_Line_W.Text = "by wave length [λ]…"
        Rotate_Line_P.Text = "by phase [deg]…"


        M_Circle.Text = vbTab & "Additional &Line"
        CircleConstR.Text = "Constant R"
        CircleConstG.Text = "Constant G"
        CircleConstX.Text = "Constant X"
        CircleConstB.Text = "Constant B"
        ConjugatePoint.Text = "Conjugate Point"
        CircleConstSWR.Text = "Constant SWR"
        EraseCarsor.Text = "Erase Line"
        EraseCircleR.Text = "Constant R"
        EraseCircleG.Text = "Constant G"
        EraseCircleX.Text = "Constant X"
        EraseCircleB.Text = "Constant B"
        EraseConj.Text = "Conjugate Point"
        EraseCircleSWR.Text = "Constant SWR"

        ' Scale menu: choice among the three chart types, SWR and Q scales, and user-imported
        ' scales.
        M_option.Text = "&Scale"
        Z_chart.Text = "Impedance chart"
        Y_chart.Text = "Admitance chart"
        I_chart.Text = "Immittancechart"
        SWRcursor.Text = "SWR scale"
        DrawSWRCircle.Text = "Draw…"
        EraseSWRCircle.Text = "Erase…"
        Qcursor.Text = "Q scale"
        DrawQcursor.Text = "Draw…"
        EraseQcursor.Text = "Erase…"
        S_Imported.Text = "Imported scale"
        MagPhaseToolStripMenuItem.Text = "Add in Mag/Phase format…"
        ReImToolStripMenuItem.Text = "Add in Re+Im format…"
        RjXToolStripMenuItem.Text = "Add in R+jX format…"
        EraseImportCsr.Text = "Erase…"

        M_tool.Text = "&Tools"
        CopyChart.Text = "Copy to clipboard"
        Chart2ClipBoard.Text = "Chart"
        MarkersTable2ClipBoard.Text = "Markers"
        AllMarkers2ClipBoard.Text = "All Markers"
        ActiveMarker2Clipboard.Text = "Active Marker"
        OperationCoads2ClipBoard.Text = "Operation coads"

        CalculatingConditionToolStripMenuItem.Text = "Calculating condition…"
        FontAndColorsToolStripMenuItem.Text = "Optional setting…"
        DefoultSettingToolStripMenuItem.Text = "Defoult setting"

        HelpMenu.Text = "&Help"
        Help_Mr_Smith.Text = "Contents…"
        Info_Ver.Text = "About…"
        AuthenticationToolStripMenuItem.Text = "Authentication…"


        ' These items belong to the chart's context menu and repeat the main menu's chart-type,
        ' scale, zoom and connect entries, so both sets get the same captions.
        CopyChartToolStripMenuItem.Text = "Copy chart"
        PasteNewMarkerToolStripMenuItem.Text = "Paste Marker"

        ChangeChartToolStripMenuItem.Text = "Change chart"
        ImpedanceChartToolStripMenuItem.Text = "Impedance chart"
        AdmittanceChartToolStripMenuItem.Text = "Admitance chart"
        ImmitanceChartToolStripMenuItem.Text = "Immittancechart"

        ScaleToolStripMenuItem.Text = "Scale"
        SWRScaleToolStripMenuItem.Text = "SWR scale"
        SWRDrawToolStripMenuItem.Text = "Draw…"
        SWREraseToolStripMenuItem.Text = "Erase…"
        QScaleToolStripMenuItem.Text = "Q scale"
        QDrawToolStripMenuItem.Text = "Draw…"
        QEraseToolStripMenuItem.Text = "Erase…"
        ImportedScaleToolStripMenuItem.Text = "Imported scale"
        MagPhaseToolStripMenuItem1.Text = "Mag/Phase…"
        ReImToolStripMenuItem1.Text = "Re+Im…"
        RjXToolStripMenuItem1.Text = "R+jX…"
        ImportedScaleDeleteToolStripMenuItem.Text = "Delete…"

        ZoomToolStripMenuItem.Text = "Zoom"
        UpToolStripMenuItem.Text = "In"
        DnToolStripMenuItem.Text = "Out"
        FullPictureToolStripMenuItem.Text = "Fit Window"


        ConnectToolStripMenuItem1.Text = "Connect"
        SeriesElementToolStripMenuItem.Text = "Series element"
        XToolStripMenuItem1.Text = "X…"
        SeriesCToolStripMenuItem.Text = "Series C…"
        SeriesLToolStripMenuItem.Text = "Series L…"
        SeriesRToolStripMenuItem.Text = "Series R…"
        FromFileToolStripMenuItem3.Text = "from file…"
        FromClipBoardToolStripMenuItem2.Text = "from Clip board…"
        SeriesYToolStripMenuItem.Text = "Series Y…"

        ParallelElementToolStripMenuItem1.Text = "Parallel element"
        BToolStripMenuItem1.Text = "B…"
        ParallelCToolStripMenuItem.Text = "Parallel C…"
        ParallelLToolStripMenuItem.Text = "Parallel L…"
        ParallelRToolStripMenuItem.Text = "Parallel R…"
        FromFileToolStripMenuItem4.Text = "from file…"
        FromClipBoardToolStripMenuItem3.Text = "from Clip board…"

        ParallelZToolStripMenuItem.Text = "Parallel Z…"

        TransmissionLineToolStripMenuItem.Text = "Transmission Line"
        ByPhysicalLengthmToolStripMenuItem1.Text = "by physical length [m]…"
        ByWaveLengthλToolStripMenuItem1.Text = "by wave length [λ]…"
        ByPhasedegToolStripMenuItem1.Text = "by phase [deg]…"

        ' A second Connect set used by another context menu; its file and clipboard items carry
        ' "Series"/"Parallel" in the caption because they are not nested under a sub-menu of their
        ' own.
        ConnectToolStripMenuItem.Text = "Connect"
        SeriseElementToolStripMenuItem.Text = "Series element"
        XToolStripMenuItem.Text = "X…"
        CToolStripMenuItem.Text = "Series C…"
        LToolStripMenuItem.Text = "Series L…"
        RToolStripMenuItem.Text = "Series R…"
        YToolStripMenuItem.Text = "Series Y…"
        FromFileToolStripMenuItem.Text = "Series from file…"
        FromClipBoardToolStripMenuItem.Text = "Series from Clip board"

        ParallelElementToolStripMenuItem.Text = "Parallel element"
        BToolStripMenuItem.Text = "B…"
        CToolStripMenuItem1.Text = "Parallel C…"
        LToolStripMenuItem1.Text = "Parallel L…"
        RToolStripMenuItem1.Text = "Parallel R…"
        ZToolStripMenuItem.Text = "Parallel Z…"
        FromFileToolStripMenuItem1.Text = "Parallel from file…"
        FromClipBoardToolStripMenuItem1.Text = "Parallel from Clip board"

        TransmitionLineToolStripMenuItem.Text = "Transmission Line"
        ByPhysicalLengthmToolStripMenuItem.Text = "by physical length [m]…"
        ByWaveLengthλToolStripMenuItem.Text = "by wave length [λ]…"
        ByPhasedegToolStripMenuItem.Text = "by phase [deg]…"

        CopyToolStripMenuItem.Text = "Copy"
        AllMarkersToolStripMenuItem.Text = "All Markers"
        ActiveMarkerToolStripMenuItem.Text = "Active Marker"
        OperationCodesToolStripMenuItem.Text = "Operation coads"
        DeleteToolStripMenuItem.Text = "Delete"

        EditToolStripMenuItem.Text = "Edit…"

        ' Tooltips for the frequency selector, condition button, marker list and the radio buttons
        ' that switch the display format of the selected marker.
        ToolTip1.SetToolTip(frequency, "Select the frequency to display the locus.")
        ToolTip1.SetToolTip(ChangeCondition, "Change the calculating conditions.")
        ToolTip1.SetToolTip(MarkerList, "Select the marker to operation.")
        ToolTip1.SetToolTip(SelectZmarker, "Showing the selected marker in R+jX format.")
        ToolTip1.SetToolTip(SelectYmarker, "Showing the selected marker in G+jB format.")
        ToolTip1.SetToolTip(SelectNormarize, "Showing Z(Y) marker in normalized value by Z0(Y0).")
        ToolTip1.SetToolTip(SelectGmarker, "Showing the selected marker in dB∠θ format.")
        ToolTip1.SetToolTip(SelectSmarker, "Showing the selected marker in VSWR∠θ format.")
        ToolTip1.SetToolTip(SelectReIm, "Showing Γmarker in Re+jIm format.")

        ' Msg fields are read later by dialogs, title-bar text and error boxes, so they must be
        ' set before any of those can appear.
        Msg.TitleNew = "New"
        Msg.CloseDialogTitle = "Exit from Mr.Smith"
        Msg.EraseMarkDialogMsg1 = "Marker No."
        Msg.EraseMarkDialogMsg2 = "will be deleted"
        Msg.PrinterErr = "Printer Error"
        Msg.PerrMsg = "Prease check your printer settings"
        Msg.DskErrMSG1 = "File opening"
        Msg.DskErrMSG2 = "File acess failed"
        Msg.SaveChkMsg1 = "The current calculation has not been saved."
        Msg.SaveChkMsg2 = "Do you want to save?"

        Msg.SaveAsTitle = "Save as new name"
        ' File-dialog filter strings are description|pattern pairs. The Ver4 and Ver3 entries
        ' share *.smt, so the pattern alone cannot tell them apart; only the selected filter
        ' position can.
        Msg.SaveAsFilter = "Mr.Smith Ver4 calculated data files(*.smt)|*.smt|Mr.Smith Ver3 calculated data files(*.smt)|*.smt|" &
            "Re+jIm text files(*.txt)|*.txt|R+jX text files(*.csv)|*.csv|all files(*.*)|*.*"
        Msg.DskErrMSG3 = "Save calculation result"
        Msg.LoadMkrCsvMsg1 = "Importing a marker data"
        Msg.LoadMkrCsvMsg2 = "The current calculation will be quitted. because importing new marker need to change the points of frequency."
        Msg.LoadMkrTitle = "Importing a marker data"
        Msg.DskErrMSG4 = "Importing a marker data"
        Msg.ImportCsrTitle = "Importing a user definded scale"
        Msg.FilterTxt = "text files(csv format)|*.csv;*.txt|All files(*.*)|*.*"
        Msg.DskErrMSG5 = "Importing a user definded scale"
        Msg.DskErrMSG6 = "No more scale can be added"
        Msg.DskErrMSG7 = "Importing a user definded scale"
        Msg.SaveChkClear = "Clear"
        Msg.SaveChkOpnCalData = "Opening caliculated data file"

        Msg.OpnCalDataTitle = "Load calculated data file"
        Msg.OpnFrqTableTitle = "Load frequency table"

        Msg.OpnCalDataFilter = "Mr.Smith calculated data files(*.smt)|*.smt|csv format text files(*.csv)|*.csv|All files(*.*)|*.*"

        Msg.EditMkrDialogMsg = "This operation is valid only when defining value of new marker. " &
            "if values of a marker that connected other elements is editted, that is not refrected to calculation."
        Msg.EditMkrDialogTitle = "Mr.Smith"

        Msg.RotateSX = "Connecting series X"
        Msg.RotateSC = "Connecting series C"
        Msg.RotateSL = "Connecting series L"
        Msg.RotateSR = "Connecting series R"
        Msg.RotatePX = "Connecting Parallel X"
        Msg.RotatePC = "Connecting Parallel C"
        Msg.RotatePL = "Connecting Parallel L"
        Msg.RotatePR = "Connecting parallel R"
        Msg.RotateZ = "Connecting parallel Z"
        Msg.RotateY = "Connecting series Y"
        Msg.RotateLine = "Connecting Transmission line"
        Msg.DefaultSetting = "Chang to default settings"
        Msg.CanNotChangeZo = "Can not change Zo during calculation."
        Msg.NotFindCsr = "Selected scale is not finding"

        ' Reasons shown when an imported marker file does not match the current calculation's
        ' sweep mode, point count, start and stop frequency or dielectric constant.
        Msg.LoadMkrErrMsg1 = "Mr.Smith can not load this file"
        Msg.LoadMkrErrMsg2 = "Frequebcy sweep mode is different"
        Msg.LoadMkrErrMsg3 = "Number of frequency points is different"
        Msg.LoadMkrErrMsg4 = "Starting frequency is different"
        Msg.LoadMkrErrMsg5 = "Stop frequency is different"
        Msg.LoadMkrErrMsg6 = "illegal frequency value"
        Msg.LoadMkrErrMsg7 = "Dielectric constant value is different"

        Msg.CripBoardErrMsg1 = "Pasting the clip bpard to new marker"
        Msg.CripBoardErrMsg2 = "Mr.Smith can not paste new marker from clip board"
    End Sub
    ''' <summary>
    ''' Startup sequence. Tables and parameters are prepared first, then the opening dialog runs,
    ''' then the window is sized and laid out, and only after that is a job started or loaded. The
    ''' main window is made visible again only at the end of each branch.
    ''' </summary>
    Private Sub Mr_Smith_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim CmnMsc As New Mr_Smith_common
        Dim MkrCmf As New Mr_Smith_Marker
        Dim OpeningMsg As New Opening
        Dim SetCnd As New SetCondition
        Dim Auth As New Authentication
        Dim ChkFrame As New Form_Debug

        ' Starts with an empty marker table and MkrSave set to True, so nothing counts as unsaved
        ' yet.
        MkrCmf.ClearMarkerTable()
        MkrSave = True

        CmnMsc.InitCsrTables()

        CmnMsc.SetGeneralParametars()

        Auth.GenRefKey()

        ' When saved parameters cannot be loaded, the defaults are used and the stored
        ' authentication key is cleared along with them.
        If CmnMsc.LoadParametar() = False Then
            CmnMsc.SetDefaultParametars()
            Auth.ClrAuthentKey()
        End If

        ' Falls back to a 640×468 window when no size was stored. The same size is written back on
        ' close when the form ends maximized or minimized.
        If Scrn.Width = 0 Then Scrn.Width = 640
        If Scrn.Height = 0 Then Scrn.Height = 468

        ' VB's And does not short-circuit, so both the key comparison and the time-stamp check are
        ' always run.
        Authentication.Authenticated = Auth.CompKey() And Auth.ChkTimeStamp()

        Opening_Window_Ending_Flag = False
        ' ShowDialog is modal; the loop then waits on the flag that the opening dialog sets before
        ' it ends.
        OpeningMsg.ShowDialog()
        Do
        Loop Until Opening_Window_Ending_Flag

        ' The form stays hidden while its position, size and controls are rearranged, so the
        ' intermediate layouts are not shown.
        Me.Visible = False

        SetDialogPosition()

        ' Window size must be applied before SetFormParamater, which computes the chart area from
        ' ClientSize.
        SetWindowParameter()

        SetFormParamater()

        SetScaleValue()

        SetMsgText()

        ' Computed after SetFormParamater because it depends on MainWindow.Height.
        FntSize = GenFontSize()

        MainWindow.Image = SmithChart

        ' OpeningParamMsg False means no file was given at startup. A fresh job is begun: the
        ' condition dialog, circle tables and menu states are set up, and the title shows "[New]".
        If OpeningParamMsg = False Then

            SetCnd.ShowDialog()
            CmnMsc.CircleTableInitialise()
            CmnMsc.InitMainMenuEnable()
            Text = Sys.Title & " [" & Msg.TitleNew & "]"
            JobName = Msg.TitleNew
            Markers.Visible = False
            MarkerType.Visible = False
            Scrn.Init = True
            Me.Visible = True
        Else
            Scrn.Init = False
            JobName = OpeningJobName
            ' Loads the job file named at startup. If loading fails, Scrn.Init stays False and the
            ' title and marker list are not refreshed, though the form is still shown.
            If LoadMkrSmt(0) Then
                Text = Sys.Title & " [" & JobName & "]"
                Markers.Visible = False
                MarkerType.Visible = False

                ' FirstClick is set only when every frequency marker is already defined in the
                ' loaded file.
                If MkrCmf.ChkAllFrqMkrSetting() Then
                    MkrSetSts.FirstClick = True
                End If
                ' The scale is linear or not according to the frequency spacing found in the
                ' loaded data.
                Sys.LinearScale = CheckFrqInterval()
                RenewalMarkerList()
                Scrn.Init = True
            End If
            Me.Visible = True
        End If

        Timer1.Enabled = True
        ' Registers the form as an application message filter, so its PreFilterMessage sees
        ' messages before they are dispatched.
        Application.AddMessageFilter(Me)
    End Sub
    ''' <summary>
    ''' Lays the chart panel out on the left and a 198-pixel control column on the right, stacking
    ''' Condition, MouseMarkerFrame and Markers down that column. For example, a client area of 1000
    ''' wide gives a chart width of 1000 - 203 = 797. MainWindow is enlarged by Mag tenths inside
    ''' the panel: Mag 5 makes it 1.5 times the panel, Mag 0 makes it equal to the panel.
    ''' </summary>
    Private Sub SetFormParamater()
        Dim CtlWidth As Integer = 198

        Scrn.ChartHeight = Me.ClientSize.Height - MainMenu1.Height
        Scrn.ChartWidth = Me.ClientSize.Width - (CtlWidth + 5)

        MainWindowPanel.Width = Scrn.ChartWidth
        MainWindowPanel.Height = Scrn.ChartHeight
        MainWindowPanel.Location = New Point(0, MainMenu1.Height + 1)
        MainWindow.Width = CInt(Scrn.ChartWidth * (1 + Mag / 10))
        MainWindow.Height = CInt(Scrn.ChartHeight * (1 + Mag / 10))

        Condition.Width = CtlWidth
        Condition.Location = New Point(Me.ClientSize.Width - (CtlWidth + 2), MainMenu1.Height + 3)
        MouseMarkerFrame.Width = CtlWidth
        MouseMarkerFrame.Location = New Point(Me.ClientSize.Width - (CtlWidth + 2), MainMenu1.Height + 3 + Condition.Height + 3)

        Markers.Width = CtlWidth
        ' Markers takes whatever height is left under the menu, Condition and MouseMarkerFrame,
        ' minus 23 pixels of gaps.
        Markers.Height = Me.ClientSize.Height - (MainMenu1.Height + 3 + Condition.Height + 3 + MouseMarkerFrame.Height + 5 + 12)

        ' Reserves 147 pixels at the bottom of Markers; MarkerType sits in that space, 127 pixels
        ' above the bottom edge.
        MarkerList.Height = Markers.ClientSize.Height - 147
        MarkerType.Location = New Point(20, Markers.ClientSize.Height - 127)

        Markers.Location = New Point(Me.ClientSize.Width - (CtlWidth + 2), MainMenu1.Height + Condition.Height + 3 + MouseMarkerFrame.Height + 4)

    End Sub
    ''' <summary>
    ''' A negative stored X position means no position was saved, so the window is centred.
    ''' Otherwise it is placed at the saved point. Scrn.LocX/LocY are then overwritten with the
    ''' form's Location.
    ''' </summary>
    Private Sub SetWindowParameter()
        Dim pt As Point
        pt.X = Scrn.LocX
        pt.Y = Scrn.LocY

        If Scrn.LocX < 0 Then
            Me.StartPosition = FormStartPosition.CenterScreen
        Else
            Me.StartPosition = FormStartPosition.Manual
            Me.Location = pt
        End If
        Scrn.LocX = Me.Location.X
        Scrn.LocY = Me.Location.Y

        Me.Width = Scrn.Width
        Me.Height = Scrn.Height

        ' WindowsStateValue True restores the window maximized; False restores it to normal size.
        Select Case WindowsStateValue
            Case False
                Me.WindowState = FormWindowState.Normal
            Case Else
                Me.WindowState = FormWindowState.Maximized
        End Select

    End Sub

    ''' <summary>
    ''' Scales the reference font size by the ratio of SmithChartY to the displayed chart height.
    ''' For example, RefFntSize 9, SmithChartY 1000 and a MainWindow height of 500 give 18.
    ''' </summary>
    Private Function GenFontSize() As Single
        Dim FntSz As Single

        FntSz = CSng(RefFntSize * (SmithChartY / MainWindow.Height))

        Return FntSz
    End Function
    ''' <summary>
    ''' Closing goes ahead only when SaveCheck returns True. Otherwise e.Cancel keeps the form open.
    ''' On the accepted path, End stops the process before e.Cancel is reached.
    ''' </summary>
    Private Sub Mr_Smith_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Dim CmnMsc As New Mr_Smith_common
        Dim TrRtn As Boolean

        If SaveCheck(Msg.CloseDialogTitle) = True Then

            Scrn.LocX = Me.Location.X
            Scrn.LocY = Me.Location.Y

            ' A maximized or minimized window stores the 640×468 default instead of its current
            ' size, so the next normal start does not open at a maximized or minimized size. Only
            ' the maximized flag is kept.
            If Me.WindowState = FormWindowState.Maximized Then
                WindowsStateValue = True
                Scrn.Width = 640
                Scrn.Height = 468
            ElseIf Me.WindowState = FormWindowState.Minimized Then
                WindowsStateValue = False
                Scrn.Width = 640
                Scrn.Height = 468
            Else
                WindowsStateValue = False
                Scrn.Width = Me.Width
                Scrn.Height = Me.Height
            End If

            ' The result of SaveParametar is kept but does not affect whether the program exits.
            TrRtn = CmnMsc.SaveParametar()

            Me.Dispose()
            End
        End If

        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Records the size only in the normal state, so maximizing does not overwrite the size
    ''' restored on the next start. Then it repeats the layout, scale and font steps and repaints
    ''' the chart.
    ''' </summary>
    Private Sub Mr_Smith_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Normal Then
            Scrn.Height = CInt(Me.Height)
            Scrn.Width = CInt(Me.Width)
        End If

        SetFormParamater()
        SetScaleValue()

        FntSize = GenFontSize()

        MainWindow.Refresh()

    End Sub
    Private Sub AspectScroll_Change()
    End Sub

    ''' <summary>
    ''' Copies the operation title, the active marker and the marker list's current text, with the
    ''' lengths of both strings, into the shared ParamRotate structure for code that reads it
    ''' afterwards.
    ''' </summary>
    Private Sub SetParamRotate(ByVal TTL As String)
        ParamRotate.Title = TTL
        ParamRotate.LenTitle = Len(TTL)
        ParamRotate.Marker = ActiveMarker
        ParamRotate.MarkerWord = MarkerList.Text
        ParamRotate.LenMarkerWord = Len(MarkerList.Text)
    End Sub
    ''' <summary>
    ''' After an element has been connected, repaints the chart and rebuilds the marker list so the
    ''' new marker appears.
    ''' </summary>
    Private Sub RotateReturnProcess()
        Dim MakerCmf As New Mr_Smith_Marker
        MainWindow.Refresh()


        RenewalMarkerList()

    End Sub
    ''' <summary>
    ''' Gives only an audible beep.
    ''' </summary>
    Private Sub ChgZoMsg()
        Beep()
    End Sub

    ''' <summary>
    ''' Exactly one of the three chart types is checked in both the Scale menu and the context menu,
    ''' and the matching Draw_Chart routine is called. For a ChartType other than chZ, chY or chI,
    ''' the check marks are left unchanged and nothing is drawn.
    ''' </summary>
    Friend Sub DrawChart()
        Dim DrwCht As New Draw_Chart
        Select Case Sys.ChartType
            Case chZ
                Z_chart.Checked = True
                ImpedanceChartToolStripMenuItem.Checked = True
                Y_chart.Checked = False
                AdmittanceChartToolStripMenuItem.Checked = False
                I_chart.Checked = False
                ImmitanceChartToolStripMenuItem.Checked = False
                DrwCht.DrawChartZ()

            Case chY
                Z_chart.Checked = False
                ImpedanceChartToolStripMenuItem.Checked = False
                Y_chart.Checked = True
                AdmittanceChartToolStripMenuItem.Checked = True
                I_chart.Checked = False
                ImmitanceChartToolStripMenuItem.Checked = False
                DrwCht.DrawChartY()

            Case chI
                Z_chart.Checked = False
                ImpedanceChartToolStripMenuItem.Checked = False
                Y_chart.Checked = False
                AdmittanceChartToolStripMenuItem.Checked = False
                I_chart.Checked = True
                ImmitanceChartToolStripMenuItem.Checked = True
                DrwCht.DrawChartI()
        End Select

    End Sub

End Class
