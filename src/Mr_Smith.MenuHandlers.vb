' Handles the main form's menu and context-menu clicks. Each handler writes shared state, such as
' the chart flags, OptMenu.Mode, ParamRotate.Mode, MkrSetSts.Command or MkrMod, and then opens a
' modal dialog or calls a form-level routine. Several items come in pairs (a main-menu version and
' a context-menu version) that run the same steps with the same codes, so a change to one should
' be mirrored in its twin. Dialog handlers write their mode value before ShowDialog, so the value
' is already in place while the modal dialog runs. The load and save handlers record the working
' directory first and restore it last.
Imports Mr_Smith_ver4.Mr_Smith_common

Partial Friend Class Mr_Smith
    Inherits System.Windows.Forms.Form

    '----- Data Friend -----

    Private Sub AdmittanceChartToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdmittanceChartToolStripMenuItem.Click
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart

        Enable.Chart.Zchart = False
        Enable.Chart.Ychart = True
        Enable.Chart.Ichart = False
        ' The chart-specific draw on a fresh Draw_Chart runs first. DrawChart and RedrawMainWindow
        ' then run in that order to bring the form up to date.
        ChartObj.DrawChartY()
        DrawChart()
        RedrawMainWindow()

    End Sub

    Private Sub ImmitanceChartToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImmitanceChartToolStripMenuItem.Click
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart

        ' Same flag pattern as the admittance item, but it leaves Ichart as the only True flag.
        Enable.Chart.Zchart = False
        Enable.Chart.Ychart = False
        Enable.Chart.Ichart = True
        ChartObj.DrawChartI()
        DrawChart()
        RedrawMainWindow()
    End Sub

    Private Sub DrawToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SWRDrawToolStripMenuItem.Click
        Dim SetSwrFrm As New Mr_Smith_ver4.SetSWR
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart
        Dim SwrMaxStp As Integer
        Dim LastCsr As Integer


        ' Cap on how many cursors may be drawn. With LastCursor = 127 the dialog opens; with
        ' LastCursor = 128 or more the handler only beeps.
        SwrMaxStp = 128
        LastCsr = LastCursor
        If LastCursor < SwrMaxStp Then
            SetDialogPosition()
            ' The mode is set before the modal SetSWR dialog opens, so it holds CsrSWR for the
            ' whole time the dialog is shown.
            OptMenu.Mode = CsrSWR
            SetSwrFrm.ShowDialog()
        Else
            Beep()
        End If
        ' Timer1 is enabled on both branches, including the beep path where no dialog was shown.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Unlike the draw handler, erasing has no 128-cursor cap: the EraseSWR dialog always opens
    ''' with the mode set to CsrSWR.
    ''' </summary>
    Private Sub EraseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SWREraseToolStripMenuItem.Click
        Dim EraseSwrFrm As New Mr_Smith_ver4.EraseSWR
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart
        Dim LastCsr As Integer

        LastCsr = LastCursor
        SetDialogPosition()
        OptMenu.Mode = CsrSWR
        EraseSwrFrm.ShowDialog()
        Dim Dword As Double

        Dword = OptMenu.Mode
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Same cap and flow as the SWR draw handler, and it opens the same SetSWR dialog, but it sets
    ''' OptMenu.Mode to CsrQ instead.
    ''' </summary>
    Private Sub DrawToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles QDrawToolStripMenuItem.Click
        Dim SetSwrFrm As New Mr_Smith_ver4.SetSWR
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart
        Dim SwrMaxStp As Integer
        Dim LastCsr As Integer

        SwrMaxStp = 128
        LastCsr = LastCursor
        If LastCursor < SwrMaxStp Then
            SetDialogPosition()
            OptMenu.Mode = CsrQ
            SetSwrFrm.ShowDialog()
        Else
            Beep()
        End If
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Same flow as the SWR erase handler, but it sets the mode to CsrQ before the shared EraseSWR
    ''' dialog opens.
    ''' </summary>
    Private Sub EraseToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles QEraseToolStripMenuItem.Click
        Dim EraseSwrFrm As New Mr_Smith_ver4.EraseSWR
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart
        Dim LastCsr As Integer
        LastCsr = LastCursor
        SetDialogPosition()
        OptMenu.Mode = CsrQ
        EraseSwrFrm.ShowDialog()
        Dim Dword As Double

        Dword = OptMenu.Mode
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Reuses the EraseSWR dialog for imported-scale cursors by setting the mode to CsrIpt before
    ''' it opens.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ImportedScaleDeleteToolStripMenuItem.Click
        Dim EraseSwrFrm As New Mr_Smith_ver4.EraseSWR
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart
        Dim LastCsr As Integer

        LastCsr = LastCursor
        SetDialogPosition()
        OptMenu.Mode = CsrIpt
        EraseSwrFrm.ShowDialog()
        Dim Dword As Double

        Dword = OptMenu.Mode
        Timer1.Enabled = True
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MainMenu1.ItemClicked

    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MenuItem6.Click

    End Sub

    ''' <summary>
    ''' Resets the job to a new, untitled state, but only after SaveCheck returns True for the clear
    ''' prompt.
    ''' </summary>
    Private Sub All_Clear_Click_1(sender As Object, e As EventArgs) Handles All_Clear.Click
        Dim Set_Cnd As New SetCondition
        Dim SysObj As New Mr_Smith_common
        Dim Mkr As New Mr_Smith_Marker


        If SaveCheck(Msg.SaveChkClear) = True Then
            ' The marker table is emptied before the SetCondition dialog opens, and the circle
            ' table is initialised after that dialog closes.
            Mkr.ClearMarkerTable()
            ' Scrn.Init stays False for the whole reset and is set back to True just before
            ' InitChart redraws the chart.
            Scrn.Init = False
            Set_Cnd.ShowDialog()
            SysObj.CircleTableInitialise()
            SmtVersion = 4
            JobName = Msg.TitleNew
            ' The caption is built as the title, a space, then the new-job text in brackets. For
            ' example, a title "T" and a new-job text "New" give "T [New]".
            Text = Sys.Title & " " & "[" & Msg.TitleNew & "]"
            Markers.Visible = False
            MarkerType.Visible = False
            Scrn.Init = True
            InitChart()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Loads a marker job file chosen in the file dialog. The working directory is read here and
    ''' restored at the end, so a folder picked in the dialog does not stay the process's current
    ''' directory.
    ''' </summary>
    Private Sub LoadMkrListFromFile_Click_1(sender As Object, e As EventArgs)
        Dim Mkr As New Mr_Smith_Marker
        Dim SvObj As New Mr_Smith_common
        Dim CurrentPath As String

        CurrentPath = CurDir()
        ' Nothing happens unless SaveCheck returns True for this prompt.
        If SaveCheck(Msg.SaveChkOpnCalData) = True Then
            OpenFileDialog1.Title = Msg.OpnCalDataTitle
            OpenFileDialog1.AddExtension = True
            OpenFileDialog1.DefaultExt = "smt"
            OpenFileDialog1.Filter = Msg.OpnCalDataFilter
            ' With CheckFileExists set, the dialog only returns OK for a file that exists.
            ' AddExtension appends "smt" when the typed name has no extension.
            OpenFileDialog1.CheckFileExists = True
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The version, the Init flag and JobName are set before the load runs. They are
                ' written whether or not LoadMkrSmt then succeeds.
                SmtVersion = 4
                Scrn.Init = False
                JobName = OpenFileDialog1.FileName
                ' The caption, the marker list, the chart and the menus are refreshed only when
                ' LoadMkrSmt(0) reports success.
                If LoadMkrSmt(0) = True Then
                    Text = Sys.Title & " " & "[" & JobName & "]"
                    Markers.Visible = False
                    MarkerType.Visible = False
                    ' When every frequency marker passes ChkAllFrqMkrSetting, FirstClick is set.
                    ' Otherwise it keeps its previous value.
                    If Mkr.ChkAllFrqMkrSetting = True Then
                        MkrSetSts.FirstClick = True
                    End If
                    RenewalMarkerList()
                    Scrn.Init = True
                    InitChart()
                    ' The menu-enable table is reinitialised before EnableMainMenu and
                    ' EnableContextMenu apply it to the menus.
                    SvObj.InitMainMenuEnable()
                    EnableMainMenu()
                    EnableContextMenu()
                End If
            End If
        End If
        ChDir(CurrentPath)
    End Sub

    ''' <summary>
    ''' Chooses between "save as" and an overwrite based on JobName.
    ''' </summary>
    Private Sub SaveMkrForFile_Click_1(sender As Object, e As EventArgs) Handles SaveMkrForFile.Click
        Dim CurrentPath As String

        CurrentPath = CurDir()
        ' An untitled job, or one whose name does not end in "smt" (compared case-insensitively),
        ' goes through SaveMkrAsNewFile. For example, "job.SMT" is saved in place, while "job.csv"
        ' asks for a new name.
        If JobName = Msg.TitleNew Then
            SaveMkrAsNewFile()
        Else
            If LCase(Strings.Right(JobName, 3)) <> "smt" Then
                SaveMkrAsNewFile()
            Else
                ' Only the in-place save stores its result in MkrSave. The SaveMkrAsNewFile paths
                ' leave MkrSave untouched here.
                MkrSave = SaveMkrSmt()
            End If
        End If
        ChDir(CurrentPath)
    End Sub

    ''' <summary>
    ''' Always asks for a new file name and keeps the caller's working directory unchanged
    ''' afterwards.
    ''' </summary>
    Private Sub SaveMkrForFileAsNewName_Click_1(sender As Object, e As EventArgs) Handles SaveMkrForFileAsNewName.Click
        Dim CurrentPath As String
        CurrentPath = CurDir()
        SaveMkrAsNewFile()
        ChDir(CurrentPath)
    End Sub

    Private Sub PageSetup_Click_1(sender As Object, e As EventArgs) Handles PageSetup.Click
        ' Any error while the page-setup dialog is set up or shown jumps to L0, which reports the
        ' printer error message.
        On Error GoTo L0
        PageSetupDialog1.Document = PrintDocument1
        PageSetupDialog1.ShowDialog()
        Exit Sub
L0:
        PerrMsg(Msg.PrinterErr)
        ' Error handling is switched back off after the message is shown.
        On Error GoTo 0

    End Sub

    Private Sub PrintPreview_Click_1(sender As Object, e As EventArgs) Handles PrintPreview.Click
        On Error GoTo L0
        ' Mono's preview leaves its controller in the document, and its print dialog one with a
        ' status window: each dialog starts from the document's own controller and gives it back.
        Dim Controller = PrintDocument1.PrintController
        PrintPreviewDialog1.Document = PrintDocument1
        ' InvalidatePreview discards any pages already rendered, so the preview draws the current
        ' chart rather than an earlier one.
        PrintPreviewDialog1.PrintPreviewControl.InvalidatePreview()
        PrintPreviewDialog1.ShowDialog()
        PrintDocument1.PrintController = Controller
        Exit Sub
L0:
        PerrMsg(Msg.PrinterErr)
        On Error GoTo 0
    End Sub

    Private Sub HardCopy_Click_1(sender As Object, e As EventArgs) Handles HardCopy.Click
        On Error GoTo L0
        ' The controller is recorded before the print dialog opens and put back afterwards,
        ' whether or not the user confirmed printing.
        Dim Controller = PrintDocument1.PrintController
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The document is printed only when the dialog returns OK.
            PrintDocument1.Print()
        End If
        PrintDocument1.PrintController = Controller
        Exit Sub
L0:
        PerrMsg(Msg.PrinterErr)
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' The marker CSV import items pass codes 2, 3 and 0. The cursor import items below use the
    ''' same three codes in the same order.
    ''' </summary>
    Private Sub InportMagPhase_Click_1(sender As Object, e As EventArgs)
        LoadMkrCsvMain(2)
    End Sub

    Private Sub InportReIm_Click_1(sender As Object, e As EventArgs)
        LoadMkrCsvMain(3)

    End Sub

    Private Sub InportZ_Click_1(sender As Object, e As EventArgs)
        LoadMkrCsvMain(0)

    End Sub

    ''' <summary>
    ''' Cursor import uses the same code numbering as the marker CSV import items.
    ''' </summary>
    Private Sub ImportCsrMagPhs_Click_1(sender As Object, e As EventArgs)
        ImportCsrMain(2)
    End Sub

    Private Sub ImportCsrReIm_Click_1(sender As Object, e As EventArgs)
        ImportCsrMain(3)
    End Sub

    Private Sub ImportCsrZ_Click_1(sender As Object, e As EventArgs)
        ImportCsrMain(0)
    End Sub

    ''' <summary>
    ''' Runs only when SaveCheck confirms the close. It stores the window geometry and parameters,
    ''' then ends the program.
    ''' </summary>
    Private Sub All_End_Click_1(sender As Object, e As EventArgs) Handles All_End.Click
        Dim SvObj As New Mr_Smith_common
        Dim Dword As Integer

        If SaveCheck(Msg.CloseDialogTitle) = True Then
            Scrn.LocX = Me.Location.X
            Scrn.LocY = Me.Location.Y
            ' WindowsStateValue is True only for a maximized window. Both maximized and minimized
            ' windows store the fixed 640 x 468 size, so the stored values describe a normal-state
            ' window.
            If (Me.WindowState = FormWindowState.Maximized) Then
                WindowsStateValue = True
                Scrn.Width = 640
                Scrn.Height = 468
                ' The chart area is the window size less 199 pixels across and 55 down. For
                ' example, 640 x 468 gives 441 x 413, and an 800 x 600 window gives 601 x 545.
                Scrn.ChartWidth = Scrn.Width - 199
                Scrn.ChartHeight = Scrn.Height - 55
            ElseIf (Me.WindowState = FormWindowState.Minimized) Then
                WindowsStateValue = False
                Scrn.Width = 640
                Scrn.Height = 468
                Scrn.ChartWidth = Scrn.Width - 199
                Scrn.ChartHeight = Scrn.Height - 55
            Else
                WindowsStateValue = False
                Scrn.Width = Me.Width
                Scrn.Height = Me.Height
                Scrn.ChartWidth = Scrn.Width - 199
                Scrn.ChartHeight = Scrn.Height - 55
            End If
            ' Parameters are saved after every Scrn field has been filled in. The returned status
            ' is not checked.
            Dword = SvObj.SaveParametar()
            ' The form is disposed and End then stops the whole process, so no code after this
            ' line runs.
            Me.Dispose()
            End
        End If
    End Sub

    ''' <summary>
    ''' Placement only goes ahead when CheckMarkIndex returns True.
    ''' </summary>
    Private Sub Pset_Z_Click_1(sender As Object, e As EventArgs) Handles Pset_Z.Click
        Dim MkrObj As New Mr_Smith_Marker

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ' MkrMod is False for placing a new marker and True in the edit handlers. The command
            ' value tells MarkerSetting which input form (R/X, G/B or magnitude/phase) to use.
            MkrMod = False
            MkrSetSts.Command = opRX
            MarkerSetting()

        End If
    End Sub

    Private Sub Pset_Y_Click_1(sender As Object, e As EventArgs) Handles Pset_Y.Click
        Dim MkrObj As New Mr_Smith_Marker

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            MkrMod = False
            MkrSetSts.Command = opGB
            MarkerSetting()

        End If
    End Sub

    Private Sub Pset_S11_Click_1(sender As Object, e As EventArgs) Handles Pset_S11.Click
        Dim MkrObj As New Mr_Smith_Marker

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            MkrMod = False
            MkrSetSts.Command = opMagPhase
            MarkerSetting()

        End If
    End Sub

    Private Sub EraseMarker_Click_1(sender As Object, e As EventArgs) Handles EraseMarker.Click
        EraseMarkerMain()
    End Sub

    ''' <summary>
    ''' Edits the active marker. Its stored type chooses the input command, after a warning message
    ''' box.
    ''' </summary>
    Private Sub Edit_Marker_Click_1(sender As Object, e As EventArgs) Handles Edit_Marker.Click
        Dim MkrObj As New Mr_Smith_Marker
        Dim Dword As Integer
        Dim Msg As String
        Dim Title As String
        Dim Style As MsgBoxStyle

        ' The type is read from row 0 of the Mkr table at ActiveMarker, before any dialog is
        ' shown.
        Dword = Mkr(0, ActiveMarker).Tp
        SetDialogPosition()
        Beep()
        Msg = Mr_Smith_common.Msg.EditMkrDialogMsg
        Title = Mr_Smith_common.Msg.EditMkrDialogTitle
        Style = MsgBoxStyle.Exclamation
        MsgBox(Msg, Style, Title)
        ' MkrMod is set True here, the reverse of the placement handlers.
        MkrMod = True
        ' Types 2, 3 and 4 all open command opMagPhase. Any other type leaves MkrSetSts.Command as it
        ' was before.
        Select Case Dword
            Case 0 'Z
                MkrSetSts.Command = opRX
            Case 1 'Y
                MkrSetSts.Command = opGB
            Case 2 'S_11
                MkrSetSts.Command = opMagPhase
            Case 3 'Z
                MkrSetSts.Command = opMagPhase
            Case 4 'Y
                MkrSetSts.Command = opMagPhase
        End Select
        MarkerSetting()
    End Sub

    ''' <summary>
    ''' Each rotate item follows the same sequence: check the marker index, set ParamRotate.Mode,
    ''' pass the prompt text through SetParamRotate, show the modal SetRotate dialog, then call
    ''' RotateReturnProcess.
    ''' </summary>
    Private Sub Rotate_SX_Click_1(sender As Object, e As EventArgs) Handles Rotate_SX.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialX
            Msg = Mr_Smith_common.Msg.RotateSX
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            ' RotateReturnProcess runs only after the modal dialog has closed, however the user
            ' closed it.
            RotateReturnProcess()

        End If
    End Sub

    ''' <summary>
    ''' Series-capacitor variant. Like the remaining rotate items, it also stores the prompt text in
    ''' ParamRotate.Title before calling SetParamRotate.
    ''' </summary>
    Private Sub Rotate_SC_Click_1(sender As Object, e As EventArgs) Handles Rotate_SC.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialC
            Msg = Mr_Smith_common.Msg.RotateSC
            ParamRotate.Title = Msg
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            RotateReturnProcess()

        End If
    End Sub

    ''' <summary>
    ''' Series-inductor variant, using the opSerialL mode.
    ''' </summary>
    Private Sub Rotate_SL_Click_1(sender As Object, e As EventArgs) Handles Rotate_SL.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialL
            Msg = Mr_Smith_common.Msg.RotateSL
            ParamRotate.Title = Msg
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            RotateReturnProcess()

        End If
    End Sub

    ''' <summary>
    ''' Series-resistor variant, using the opSerialR mode.
    ''' </summary>
    Private Sub Rotate_SR_Click_1(sender As Object, e As EventArgs) Handles Rotate_SR.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialR
            Msg = Mr_Smith_common.Msg.RotateSR
            ParamRotate.Title = Msg
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            RotateReturnProcess()

        End If
    End Sub

    ''' <summary>
    ''' Parallel variants start here, and this one uses opPararelX. The same handler steps apply as
    ''' for the series variants.
    ''' </summary>
    Private Sub Rotate_PX_Click_1(sender As Object, e As EventArgs) Handles Rotate_PX.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelX
            Msg = Mr_Smith_common.Msg.RotatePX
            ParamRotate.Title = Msg
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            RotateReturnProcess()

        End If
    End Sub

    ''' <summary>
    ''' Parallel-capacitor variant, using the opPararelC mode.
    ''' </summary>
    Private Sub Rotare_PC_Click_1(sender As Object, e As EventArgs) Handles Rotare_PC.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelC
            Msg = Mr_Smith_common.Msg.RotatePC
            ParamRotate.Title = Msg
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            RotateReturnProcess()

        End If
    End Sub

    ''' <summary>
    ''' Parallel-inductor variant, using the opPararelL mode.
    ''' </summary>
    Private Sub Rotate_PL_Click_1(sender As Object, e As EventArgs) Handles Rotate_PL.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelL
            Msg = Mr_Smith_common.Msg.RotatePL
            ParamRotate.Title = Msg
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            RotateReturnProcess()

        End If
    End Sub

    ''' <summary>
    ''' Parallel-resistor variant, using the opPararelR mode.
    ''' </summary>
    Private Sub Rotate_PR_Click_1(sender As Object, e As EventArgs) Handles Rotate_PR.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelR
            Msg = Mr_Smith_common.Msg.RotatePR
            ParamRotate.Title = Msg
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            RotateReturnProcess()

        End If
    End Sub

    Private Sub Rotate_Z_Click_1(sender As Object, e As EventArgs)
    End Sub

    Private Sub Rotate_Y_Click_1(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' The three transmission-line items share the RotateLine prompt and the SetRotate3 dialog.
    ''' They differ only in the mode they set: opConnTL_m, opConnTL_l or opConnTL_d.
    ''' </summary>
    Private Sub Rotate_Line_M_Click_1(sender As Object, e As EventArgs) Handles Rotate_Line_M.Click
        Dim RotObj3 As New SetRotate3
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opConnTL_m
            Msg = Mr_Smith_common.Msg.RotateLine
            SetParamRotate(Msg)
            RotObj3.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' Transmission-line variant that sets the opConnTL_l mode.
    ''' </summary>
    Private Sub Rotate_Line_W_Click_1(sender As Object, e As EventArgs) Handles Rotate_Line_W.Click
        Dim RotObj3 As New SetRotate3
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opConnTL_l
            Msg = Mr_Smith_common.Msg.RotateLine
            SetParamRotate(Msg)
            RotObj3.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' Transmission-line variant that sets the opConnTL_d mode.
    ''' </summary>
    Private Sub Rotate_Line_P_Click_1(sender As Object, e As EventArgs) Handles Rotate_Line_P.Click
        Dim RotObj3 As New SetRotate3
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opConnTL_d
            Msg = Mr_Smith_common.Msg.RotateLine
            SetParamRotate(Msg)
            RotObj3.ShowDialog()
            RotateReturnProcess()
        End If
    End Sub

    ''' <summary>
    ''' The constant-circle codes used here are 1 for R, 2 for G, 3 for X, 4 for B, 5 for SWR and 7
    ''' for the conjugate point. The erase handlers below pass the same codes to EraseCircleMain.
    ''' </summary>
    Private Sub CircleConstR_Click_1(sender As Object, e As EventArgs) Handles CircleConstR.Click
        Dim CircleConstCode As Integer

        CircleConstCode = 1
        CircleMain(CircleConstCode)
    End Sub

    Private Sub CircleConstG_Click_1(sender As Object, e As EventArgs) Handles CircleConstG.Click
        Dim CircleConstCode As Integer

        CircleConstCode = 2
        CircleMain(CircleConstCode)
    End Sub

    Private Sub CircleConstX_Click_1(sender As Object, e As EventArgs) Handles CircleConstX.Click
        Dim CircleConstCode As Integer

        CircleConstCode = 3
        CircleMain(CircleConstCode)
    End Sub

    Private Sub CircleConstB_Click_1(sender As Object, e As EventArgs) Handles CircleConstB.Click
        Dim CircleConstCode As Integer

        CircleConstCode = 4
        CircleMain(CircleConstCode)
    End Sub

    ''' <summary>
    ''' The conjugate point uses code 7 rather than the next free number after 5.
    ''' </summary>
    Private Sub ConjugatePoint_Click_1(sender As Object, e As EventArgs) Handles ConjugatePoint.Click
        Dim CircleConstCode As Integer

        CircleConstCode = 7
        CircleMain(CircleConstCode)
    End Sub

    Private Sub CircleConstSWR_Click_1(sender As Object, e As EventArgs) Handles CircleConstSWR.Click
        Dim CircleConstCode As Integer

        CircleConstCode = 5
        CircleMain(CircleConstCode)
    End Sub

    ''' <summary>
    ''' EraseCircleMain receives the active marker and the circle code. A False result means nothing
    ''' was found, and NotFindCsrMsg then tells the user.
    ''' </summary>
    Private Sub EraseCircleR_Click_1(sender As Object, e As EventArgs) Handles EraseCircleR.Click
        Dim EraseCirCode As Integer
        Dim Dword As Boolean

        EraseCirCode = 1
        Dword = EraseCircleMain(ActiveMarker, EraseCirCode)
        If Dword = False Then NotFindCsrMsg()
    End Sub

    Private Sub EraseCircleG_Click_1(sender As Object, e As EventArgs) Handles EraseCircleG.Click
        Dim EraseCirCode As Integer
        Dim Dword As Boolean

        EraseCirCode = 2
        Dword = EraseCircleMain(ActiveMarker, EraseCirCode)
        If Dword = False Then NotFindCsrMsg()
    End Sub

    Private Sub EraseCircleX_Click_1(sender As Object, e As EventArgs) Handles EraseCircleX.Click
        Dim EraseCirCode As Integer
        Dim Dword As Boolean

        EraseCirCode = 3
        Dword = EraseCircleMain(ActiveMarker, EraseCirCode)
        If Dword = False Then NotFindCsrMsg()
    End Sub

    Private Sub EraseCircleB_Click_1(sender As Object, e As EventArgs) Handles EraseCircleB.Click
        Dim EraseCirCode As Integer
        Dim Dword As Boolean

        EraseCirCode = 4
        Dword = EraseCircleMain(ActiveMarker, EraseCirCode)
        If Dword = False Then NotFindCsrMsg()
    End Sub

    Private Sub EraseConj_Click_1(sender As Object, e As EventArgs) Handles EraseConj.Click
        ' The form refers to itself through MainObj. Only this erase handler goes on to refresh
        ' the enable state and redraw the window.
        Dim MainObj As Mr_Smith_ver4.Mr_Smith = Me
        Dim EraseCirCode As Integer
        Dim Dword As Boolean

        EraseCirCode = 7
        Dword = EraseCircleMain(ActiveMarker, EraseCirCode)
        If Dword = False Then NotFindCsrMsg()
        ' The conjugate-erase enable flag is recomputed from code 7 after the erase, so it
        ' reflects whatever is left.
        Enable.Circle.EraseCsr.EraseConj = CircleEraseEnableCheck(EraseCirCode)
        MainObj.RedrawMainWindow()
    End Sub

    Private Sub EraseCircleSWR_Click_1(sender As Object, e As EventArgs) Handles EraseCircleSWR.Click
        Dim EraseCirCode As Integer
        Dim Dword As Boolean

        EraseCirCode = 5
        Dword = EraseCircleMain(ActiveMarker, EraseCirCode)
        If Dword = False Then NotFindCsrMsg()
    End Sub

    ''' <summary>
    ''' Z chart: sets Zchart as the only True flag, then draws in the same order as the other chart
    ''' handlers.
    ''' </summary>
    Private Sub Z_chart_Click_1(sender As Object, e As EventArgs) Handles Z_chart.Click
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart

        Enable.Chart.Zchart = True
        Enable.Chart.Ychart = False
        Enable.Chart.Ichart = False
        ChartObj.DrawChartZ()
        DrawChart()
        RedrawMainWindow()

    End Sub

    Private Sub Y_chart_Click_1(sender As Object, e As EventArgs) Handles Y_chart.Click
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart

        Enable.Chart.Zchart = False
        Enable.Chart.Ychart = True
        Enable.Chart.Ichart = False
        ChartObj.DrawChartY()
        DrawChart()
        RedrawMainWindow()

    End Sub

    Private Sub I_chart_Click_1(sender As Object, e As EventArgs) Handles I_chart.Click
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart

        Enable.Chart.Zchart = False
        Enable.Chart.Ychart = False
        Enable.Chart.Ichart = True
        ChartObj.DrawChartI()
        DrawChart()
        RedrawMainWindow()

    End Sub

    ''' <summary>
    ''' Same cursor cap of 128 and the same flow as the SWR draw item near the top of the file.
    ''' </summary>
    Private Sub DrawSWRCircle_Click_1(sender As Object, e As EventArgs) Handles DrawSWRCircle.Click
        Dim SetSwrFrm As New Mr_Smith_ver4.SetSWR
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart
        Dim SwrMaxStp As Integer
        Dim LastCsr As Integer

        SwrMaxStp = 128
        LastCsr = LastCursor
        If LastCursor < SwrMaxStp Then
            SetDialogPosition()
            OptMenu.Mode = CsrSWR
            SetSwrFrm.ShowDialog()
        Else
            Beep()
        End If
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Erase counterpart of the SWR circle item. It has no cursor cap.
    ''' </summary>
    Private Sub EraseSWRCircle_Click_1(sender As Object, e As EventArgs) Handles EraseSWRCircle.Click
        Dim EraseSwrFrm As New Mr_Smith_ver4.EraseSWR
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart
        Dim LastCsr As Integer

        LastCsr = LastCursor
        SetDialogPosition()
        OptMenu.Mode = CsrSWR
        EraseSwrFrm.ShowDialog()
        Dim Dword As Double

        Dword = OptMenu.Mode
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Q-cursor draw: the same 128 cap as the SWR draw, with the mode set to CsrQ.
    ''' </summary>
    Private Sub DrawQcursor_Click_1(sender As Object, e As EventArgs) Handles DrawQcursor.Click
        Dim SetSwrFrm As New Mr_Smith_ver4.SetSWR
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart
        Dim SwrMaxStp As Integer
        Dim LastCsr As Integer

        SwrMaxStp = 128
        LastCsr = LastCursor
        If LastCursor < SwrMaxStp Then
            SetDialogPosition()
            OptMenu.Mode = CsrQ
            SetSwrFrm.ShowDialog()
        Else
            Beep()
        End If
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Q-cursor erase, with the mode set to CsrQ before the shared EraseSWR dialog opens.
    ''' </summary>
    Private Sub EraseQcursor_Click_1(sender As Object, e As EventArgs) Handles EraseQcursor.Click
        Dim EraseSwrFrm As New Mr_Smith_ver4.EraseSWR
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart
        Dim LastCsr As Integer
        LastCsr = LastCursor
        SetDialogPosition()
        OptMenu.Mode = CsrQ
        EraseSwrFrm.ShowDialog()
        Dim Dword As Double

        Dword = OptMenu.Mode
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Imported-cursor erase, with the mode set to CsrIpt.
    ''' </summary>
    Private Sub EraseImportCsr_Click_1(sender As Object, e As EventArgs) Handles EraseImportCsr.Click
        Dim EraseSwrFrm As New Mr_Smith_ver4.EraseSWR
        Dim ChartObj As New Mr_Smith_ver4.Draw_Chart
        Dim LastCsr As Integer

        LastCsr = LastCursor
        SetDialogPosition()
        OptMenu.Mode = CsrIpt
        EraseSwrFrm.ShowDialog()
        Dim Dword As Double

        Dword = OptMenu.Mode
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' The clipboard gets a copy, so SmithChart stays with the form for later drawing. The copy is
    ''' not disposed: Mono reads it only when another program asks the clipboard for it.
    ''' </summary>
    Private Sub Chart2ClipBoard_Click_1(sender As Object, e As EventArgs) Handles Chart2ClipBoard.Click
        Dim oBitmap As New Bitmap(SmithChart)

        Clipboard.SetImage(oBitmap)
    End Sub

    Private Sub AllMarkers2ClipBoard_Click_1(sender As Object, e As EventArgs) Handles AllMarkers2ClipBoard.Click
        ' -1 is passed in place of a marker index to copy every marker. The next handler passes
        ' ActiveMarker to copy just one.
        Mkr2ClipboardMain(-1)
    End Sub

    Private Sub ActiveMarker2Clipboard_Click_1(sender As Object, e As EventArgs) Handles ActiveMarker2Clipboard.Click
        Mkr2ClipboardMain(ActiveMarker)
    End Sub

    Private Sub OperationCoads2ClipBoard_Click_1(sender As Object, e As EventArgs) Handles OperationCoads2ClipBoard.Click
        OpeCord2ClipboardMain()
    End Sub

    ''' <summary>
    ''' Sys.English chooses which of the two compiled help files is opened. The file name has no
    ''' folder, so it is looked up relative to the current directory.
    ''' </summary>
    Private Sub Help_Mr_Smith_Click_1(sender As Object, e As EventArgs) Handles Help_Mr_Smith.Click
        Dim HelpName As String

        If Sys.English = True Then
            HelpName = "Mr_Smith4_1E.chm"
        Else
            HelpName = "Mr_Smith4_1J.chm"
        End If
        Help.ShowHelp(Me, HelpName)
    End Sub

    Private Sub Info_Ver_Click_1(sender As Object, e As EventArgs) Handles Info_Ver.Click
        Dim Ver As New Form_InfoVirsion

        ' The version window is opened modelessly with Show, so the main form stays usable while
        ' it is open.
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Context-menu twin of EraseMarker, calling the same EraseMarkerMain routine.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        EraseMarkerMain()
    End Sub

    ''' <summary>
    ''' Context-menu twin of Edit_Marker. It takes the same type-to-command steps, including leaving
    ''' the command unchanged for types outside 0 to 4.
    ''' </summary>
    Private Sub EditToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditToolStripMenuItem.Click
        Dim MkrObj As New Mr_Smith_Marker
        Dim Dword As Integer
        Dim Msg As String
        Dim Title As String
        Dim Style As MsgBoxStyle

        Dword = Mkr(0, ActiveMarker).Tp
        SetDialogPosition()
        Beep()
        Msg = Mr_Smith_common.Msg.EditMkrDialogMsg
        Title = Mr_Smith_common.Msg.EditMkrDialogTitle
        Style = MsgBoxStyle.Exclamation
        MsgBox(Msg, Style, Title)
        MkrMod = True
        Select Case Dword
            Case 0 'Z
                MkrSetSts.Command = opRX
            Case 1 'Y
                MkrSetSts.Command = opGB
            Case 2 'S_11
                MkrSetSts.Command = opMagPhase
            Case 3 'Z
                MkrSetSts.Command = opMagPhase
            Case 4 'Y
                MkrSetSts.Command = opMagPhase
        End Select
        MarkerSetting()
    End Sub

    Private Sub MarkerList_MouseDown(sender As Object, e As MouseEventArgs) Handles MarkerList.MouseDown
        Dim mInd As Integer

        ' IndexFromPoint returns -1 when the pointer is not over an item, and the range check
        ' below filters that out.
        mInd = MarkerList.IndexFromPoint(e.Location)
        ' A press with any mouse button selects the row under the pointer, but only for rows 0 to
        ' LastMarker. For example, with LastMarker = 3, a press on row 5 or on empty space changes
        ' nothing.
        If (mInd >= 0) And (mInd <= LastMarker) Then
            MarkerList.SelectedIndex = mInd
        End If
    End Sub

    ''' <summary>
    ''' Context-menu twin of Rotate_SX: series reactance, with the same steps and the same mode.
    ''' </summary>
    Private Sub XToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles XToolStripMenuItem.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialX
            Msg = Mr_Smith_common.Msg.RotateSX
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            RotateReturnProcess()

        End If
    End Sub

    ''' <summary>
    ''' Context-menu twin of the series-capacitor item.
    ''' </summary>
    Private Sub CToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CToolStripMenuItem.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialC
            Msg = Mr_Smith_common.Msg.RotateSC
            ParamRotate.Title = Msg
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            RotateReturnProcess()

        End If
    End Sub

    ''' <summary>
    ''' Context-menu twin of the series-inductor item.
    ''' </summary>
    Private Sub LToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LToolStripMenuItem.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialL
            Msg = Mr_Smith_common.Msg.RotateSL
            ParamRotate.Title = Msg
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            RotateReturnProcess()

        End If
    End Sub

    ''' <summary>
    ''' Context-menu twin of the series-resistor item.
    ''' </summary>
    Private Sub RToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RToolStripMenuItem.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opSerialR
            Msg = Mr_Smith_common.Msg.RotateSR
            ParamRotate.Title = Msg
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            RotateReturnProcess()

        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this item sets opPararelX, the same mode as the Rotate_PX item.
    ''' </summary>
    Private Sub BToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BToolStripMenuItem.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelX
            Msg = Mr_Smith_common.Msg.RotatePX
            ParamRotate.Title = Msg
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            RotateReturnProcess()

        End If
    End Sub

    ''' <summary>
    ''' Context-menu twin of the parallel-capacitor item, using the opPararelC mode.
    ''' </summary>
    Private Sub CToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CToolStripMenuItem1.Click
        Dim RotObj As New Mr_Smith_ver4.SetRotate
        Dim MkrObj As New Mr_Smith_Marker
        Dim Msg As String

        If MkrObj.CheckMarkIndex = True Then
            SetDialogPosition()
            ParamRotate.Mode = opPararelC
            Msg = Mr_Smith_common.Msg.RotatePC
            ParamRotate.Title = Msg
            SetParamRotate(Msg)
            RotObj.ShowDialog()
            RotateReturnProcess()

        End If
    End Sub

End Class
