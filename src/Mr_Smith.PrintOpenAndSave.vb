' Handles the form's printing, opening and saving of marker data. Printing runs page by page
' through PrintPage, using counters held in Mr_Smith_common to resume the marker listing where the
' last page stopped. Opening goes through LoadFrequencyMain. It first offers to save unsaved work
' through SaveCheck and SaveCheckMain, then reads an smt file with LoadMkrSmt or a csv file, and
' finally tests whether the frequencies are evenly spaced. Saving goes through SaveMkrAsNewFile,
' where the chosen filter picks the smt layout version or a text format. The sweep settings, file
' name, save flag and frequency list live in shared members of Mr_Smith_common.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Friend Class Mr_Smith
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Called once per printed page. PrintPageCount is zero only for the first page, so it chooses
    ''' the layout. After each page it is advanced by the number of marker lines that fit on that
    ''' page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim Prn_Chart As New Print_Chart
        Dim cmn As New Mr_Smith_common

        Dim MR As Rectangle = e.MarginBounds
        Dim HeaderName As String
        Dim x_cordinate As Single
        Dim y_cordinate As Single
        Dim s As String

        HeaderName = cmn.JobName

        On Error GoTo PrnErr

        ' The first page holds the job name, the chart scaled to the margins, and the marker list
        ' below it.
        If cmn.PrintPageCount = 0 Then
            x_cordinate = MR.X
            y_cordinate = MR.Y
            e.Graphics.DrawString(HeaderName, New Font("ＭＳ ゴシック", 12, FontStyle.Regular), New SolidBrush(Color.Black), x_cordinate, y_cordinate)

            SetPrintScaleValue(MR)

            x_cordinate = MR.X
            ' The list starts below a square area whose side equals the margin width, measured
            ' from the top margin.
            y_cordinate = MR.Width + MR.Y

            ' Example: margin Y 100, width 650, height 950 gives y 750 and 200 units left, so 200
            ' / 20 = 10 lines. With 40 or fewer units left, no lines are counted for this page.
            If e.MarginBounds.Height - y_cordinate > 40 Then
                cmn.PrintLineCount = (e.MarginBounds.Height - y_cordinate) / 20
            Else
                cmn.PrintLineCount = 0
            End If

            s = Prn_Chart.GenActMarkerString
            Prn_Chart.PrintMainWindow(e)

            e.Graphics.DrawString(s, New Font("ＭＳ ゴシック", 12, FontStyle.Regular), New SolidBrush(Color.Black), x_cordinate, y_cordinate)

            ' The extra 1 covers the first entry beyond the lines counted for page one, so the
            ' next page resumes after it.
            cmn.PrintPageCount = cmn.PrintPageCount + (cmn.PrintLineCount + 1)

        ElseIf cmn.PrintPageCount > 0 Then
            x_cordinate = MR.X
            y_cordinate = MR.Y
            e.Graphics.DrawString(HeaderName, New Font("ＭＳ ゴシック", 12, FontStyle.Regular), New SolidBrush(Color.Black), x_cordinate, y_cordinate)

            x_cordinate = e.MarginBounds.X
            ' Pages after the first start the list 30 units below the header and use the full
            ' remaining height at 20 units per line.
            y_cordinate = e.MarginBounds.Y + 30
            cmn.PrintLineCount = (e.MarginBounds.Height - y_cordinate) / 20
            s = Prn_Chart.GenActMarkerString
            e.Graphics.DrawString(s, New Font("ＭＳ ゴシック", 12, FontStyle.Regular), New SolidBrush(Color.Black), x_cordinate, y_cordinate)

            cmn.PrintPageCount = cmn.PrintPageCount + cmn.PrintLineCount

        End If

        ' More pages are requested while LastMarker is at or beyond the count printed so far.
        ' Resetting the count to zero on the last page lets the next print job start with the
        ' first-page layout.
        If cmn.LastMarker >= cmn.PrintPageCount Then
            e.HasMorePages = True
        Else
            cmn.PrintPageCount = 0
            e.HasMorePages = False
        End If

        Exit Sub

PrnErr:
        ' An error ends printing, because HasMorePages stays False; the next job starts at page one.
        cmn.PrintPageCount = 0
        Call PerrMsg(cmn.Msg.PrinterErr)
        On Error GoTo 0

    End Sub

    ''' <summary>
    ''' SaveCheckMain runs before the error box, so unsaved data gets the save prompt first. Its
    ''' result is then replaced by the message box result, which is converted to Boolean on return.
    ''' </summary>
    Private Function PerrMsg(Title As String) As Boolean

        Dim MsgText As String

        MsgText = Mr_Smith_common.Msg.PerrMsg
        PerrMsg = SaveCheckMain(Title, MsgText)

        '効果音を鳴らす
        VB.Beep()
        'エラーメッセージのアイコンが表示されたダイアログボックス
        Dim yn As MsgBoxStyle
        yn = CShort(MsgBoxStyle.Critical)
        Dim msgresult As MsgBoxResult = MsgBox(MsgText, yn, Title)
        PerrMsg = msgresult

    End Function

    '  [概要] 
    '    色指定の初期化 
    '  [引数]
    '   なし
    '  [戻り値]
    '   なし

    Private Sub DefoultClor()

        ' Only shared settings in Mr_Smith_common and Plot_Graph change here; nothing is repainted
        ' by this method.
        Mr_Smith_common.MkrFontName = DefaultFont.Name
        Mr_Smith_common.RefFntSize = 8
        Plot_Graph.color0 = Color.Black
        Plot_Graph.color1 = Color.DarkBlue
        Plot_Graph.color2 = Color.DarkGreen
        Plot_Graph.color3 = Color.DarkCyan
        Plot_Graph.color4 = Color.DarkRed
        Plot_Graph.color5 = Color.DarkMagenta
        Plot_Graph.color6 = Color.Yellow
        Plot_Graph.color7 = Color.LightGray
        Plot_Graph.color8 = Color.Gray
        Plot_Graph.color9 = Color.Blue
        Plot_Graph.color10 = Color.Green
        Plot_Graph.color11 = Color.Cyan
        Plot_Graph.color12 = Color.Red
        Plot_Graph.color13 = Color.Magenta
        Plot_Graph.color14 = Color.Yellow
        Plot_Graph.color15 = Color.White
        Plot_Graph.color16 = Color.Black

        Plot_Graph.color21 = Color.Green
        Plot_Graph.color22 = Color.DarkRed

        Plot_Graph.color31 = Color.DarkKhaki
        Plot_Graph.color32 = Color.DarkKhaki

        Plot_Graph.color41 = Color.DarkBlue
        Plot_Graph.color42 = Color.DarkBlue
        Plot_Graph.color43 = Color.DarkBlue

        Plot_Graph.color51 = Color.Black
        Plot_Graph.color52 = Color.Gray

    End Sub

    ''' <summary>
    ''' Opens an smt or csv file after the unsaved-data check. It restarts Timer1 and redraws the
    ''' main window however the dialog or the load ends.
    ''' </summary>
    Private Sub LoadFrequencyMain()

        Dim mkr As New Mr_Smith_Marker
        Dim sysDat As SmtFormatHead
        Dim rot As New Rotation
        Dim cmn As New Mr_Smith_common

        Dim Point As Integer = cmn.Sys.Point - 1
        Dim FileName, Ext As String
        Dim Z(Point) As Double
        Dim Mkr11(Point, 32) As Marker
        Dim CsrWk(cmn.LastCursor) As CursorStatus
        Dim fileOut As String = ""
        Dim OK As Boolean

        ' The file dialog can change the process's current directory, so the original is restored
        ' at the end.
        Dim NowPath As String = VB.CurDir()

        Dim m As Integer
        Dim LoadFormat As Integer = 3


        ' A False result (Cancel, or a save that did not complete) skips the dialog entirely.
        If SaveCheck(cmn.Msg.SaveChkOpnCalData) = True Then

            With OpenFileDialog1
                .Title = cmn.Msg.OpnFrqTableTitle
                .AddExtension = True
                .DefaultExt = "smt"
                .Filter = cmn.Msg.OpnCalDataFilter
                .CheckFileExists = True

                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    FileName = .FileName
                    ' The format is chosen from the last three characters, lower-cased. Any other
                    ' extension leaves OK False and changes nothing.
                    Ext = LCase(VB.Right(FileName, 3))

                    Select Case Ext
                        Case "smt"
                            ' JobName is set before loading because LoadMkrSmt opens the file
                            ' named by JobName. Mode 1 reads only the sweep header and frequency
                            ' list, not markers or cursors.
                            cmn.JobName = FileName
                            OK = LoadMkrSmt(1)

                        Case "csv"

                            sysDat.Filename = FileName
                            LoadFormat = 3
                            OK = LoadMkrCsvForConnect(False, LoadFormat, sysDat, Z, Mkr11, fileOut)

                            If OK = True Then
                                cmn.Sys.StartFrq = sysDat.StartFrq
                                cmn.Sys.StopFrq = sysDat.StopFrq
                                cmn.Sys.Point = sysDat.Point
                                ' Example: StartFrq 1e6 and StopFrq 3e6 give CenterFrq 2e6.
                                cmn.Sys.CenterFrq = sysDat.StartFrq + (sysDat.StopFrq - sysDat.StartFrq) / 2.0#
                                cmn.Active_frq = sysDat.ActiveFrequency
                                cmn.Sys.FrqSweep = sysDat.FrqSweep
                                ' The arrays are resized to the newly loaded point count before
                                ' the frequencies from Z are copied in.
                                Point = cmn.Sys.Point - 1
                                ReDim cmn.frequency(Point)
                                ReDim rot.Tmp(Point)
                                ReDim cmn.Mkr(Point, 32)
                                ReDim cmn.BUMkr(Point)

                                For m = 0 To Point
                                    cmn.frequency(m) = Z(m)
                                Next
                            End If
                        Case Else
                            OK = False
                    End Select
                    ' Existing markers no longer match a new frequency list, so the table is
                    ' cleared. The linear-scale flag is recomputed from the new spacing.
                    If OK = True Then
                        Call mkr.ClearMarkerTable()
                        cmn.Sys.LinearScale = CheckFrqInterval()
                    End If
                End If
                VB.ChDir(NowPath)

            End With

        End If

        Timer1.Enabled = True
        Call RedrawMainWindow()

    End Sub

    'Log⇔Linear check


    '  [概要] 
    '    周波数が等間隔かどうか調べる
    Private Function CheckFrqInterval() As Boolean

        Dim m As Short
        Dim delta As Double
        ' Declared Short, so Point must stay within the Short range. Adjacent pairs (0,1) to
        ' (Point-2, Point-1) are compared.
        Dim WorkPoint As Short = Mr_Smith_common.Sys.Point - 2

        ' Example: StartFrq 1e6, StopFrq 2e6, Point 11 gives delta 1e5. A step within 0.001 % of
        ' delta counts as equal, so rounding does not make a sweep non-linear. With Point 1 the
        ' loop never runs and the result is True.
        delta = (Mr_Smith_common.Sys.StopFrq - Mr_Smith_common.Sys.StartFrq) / (Mr_Smith_common.Sys.Point - 1)
        CheckFrqInterval = True
        For m = 0 To WorkPoint
            ' Using the absolute value of delta keeps the tolerance positive for a descending
            ' sweep, where delta is negative.
            If Math.Abs(Mr_Smith_common.frequency(m + 1) - Mr_Smith_common.frequency(m) - delta) <= Math.Abs(delta) * 0.00001 Then
                CheckFrqInterval = True
            Else
                CheckFrqInterval = False
                Exit For
            End If

        Next

    End Function

    ''' <summary>
    ''' Fields are read positionally, so the order of these Input calls is the smt file layout. Mode
    ''' 0 loads everything. Any other mode still reads the marker-settings block to keep the
    ''' position, then applies only the sweep header and frequencies.
    ''' </summary>
    Private Function LoadMkrSmt(ByVal Mode As Short) As Boolean

        Dim i, j As Integer
        Dim cnt15 As Integer
        Dim cmn As New Mr_Smith_common

        Dim LastCsr As Short
        Dim TableCheck As Boolean = False

        Dim CntCsrNew As Boolean = False
        Dim TyoTmpCursor As CursorStatus
        Dim MkrSetStsWk As MarkerSettingStatus
        TyoTmpCursor.MkrNum = 0
        TyoTmpCursor.Operand.Re = 0
        TyoTmpCursor.Operand.Im = 0
        TyoTmpCursor.Operation = 0
        TyoTmpCursor.OperandTxt = ""

        On Error GoTo FileR_err

        FileOpen(1, cmn.JobName, OpenMode.Input, OpenAccess.Read)

        ' Read into a work copy so the fields are consumed even when Mode is not 0.
        Input(1, MkrSetStsWk.Clear)
        Input(1, MkrSetStsWk.Command)
        Input(1, MkrSetStsWk.EndStatus)
        Input(1, MkrSetStsWk.FirstClick)
        Input(1, MkrSetStsWk.MarkerType)
        Input(1, MkrSetStsWk.MousePoint.Im)
        Input(1, MkrSetStsWk.MousePoint.Re)
        If Mode = 0 Then cmn.MkrSetSts = MkrSetStsWk

        Input(1, cmn.Sys.FrqSweep)
        Input(1, cmn.Sys.Point)
        Input(1, cmn.Sys.StartFrq)
        Input(1, cmn.Sys.StopFrq)
        Input(1, cmn.Active_frq)

        ' These arrays are resized from the point count just read, before the per-point data that
        ' fills them.
        Dim Point As Integer = cmn.Sys.Point - 1
        ReDim cmn.frequency(Point)
        ReDim Rotation.Tmp(Point)
        ReDim cmn.Mkr(Point, 32)
        ReDim cmn.BUMkr(Point)
        For j = 0 To Point
            Input(1, cmn.frequency(j))
        Next

        If Mode = 0 Then
            Input(1, cmn.Ep)
            Input(1, cmn.ActiveMarker)
            Input(1, cmn.LastMarker)
            ' Markers 0 to LastMarker are read, each with one record per frequency point, and
            ' twelve fields per record.
            For i = 0 To cmn.LastMarker
                For j = 0 To Point
                    Input(1, cmn.Mkr(j, i).Check)
                    Input(1, cmn.Mkr(j, i).frq)
                    Input(1, cmn.Mkr(j, i).Im)
                    Input(1, cmn.Mkr(j, i).LenTxt)
                    Input(1, cmn.Mkr(j, i).Norm)
                    Input(1, cmn.Mkr(j, i).OpeParam.Im)
                    Input(1, cmn.Mkr(j, i).OpeParam.Re)
                    Input(1, cmn.Mkr(j, i).Operand)
                    Input(1, cmn.Mkr(j, i).Operation)
                    Input(1, cmn.Mkr(j, i).Re)
                    Input(1, cmn.Mkr(j, i).Tp)
                    Input(1, cmn.Mkr(j, i).Txt)
                Next j
            Next i

            Input(1, cmn.LastCursor)

            ' A stored value of 10000 or more marks the newer layout. Example: 10003 means
            ' LastCursor 3 and SmtVersion 4, with four cursor records that include OperandTxt.
            If cmn.LastCursor >= 10000 Then
                cmn.LastCursor = cmn.LastCursor - 10000
                CntCsrNew = True
                cmn.SmtVersion = 4
            Else
                CntCsrNew = False
                cmn.SmtVersion = 3
            End If

            LastCsr = CShort(cmn.LastCursor)
            ' The record array is always 129 entries (0 to 128), whatever LastCursor holds.
            ReDim cmn.CsrRec(128)

            If CntCsrNew = True Then
                For i = 0 To LastCsr
                    Input(1, cmn.CsrRec(i).MkrNum)
                    Input(1, cmn.CsrRec(i).Operand.Im)
                    Input(1, cmn.CsrRec(i).Operand.Re)
                    Input(1, cmn.CsrRec(i).Operation)
                    Input(1, cmn.CsrRec(i).OperandTxt)
                    If cmn.CsrRec(i).Operation = CsrIpt Then TableCheck = True
                Next i

                For i = 0 To cmn.LastMarker
                    Input(1, cmn.CsrStatus(i).CsrConj)
                    Input(1, cmn.CsrStatus(i).CsrConstB)
                    Input(1, cmn.CsrStatus(i).CsrConstG)
                    Input(1, cmn.CsrStatus(i).CsrConstR)
                    Input(1, cmn.CsrStatus(i).CsrConstX)
                    Input(1, cmn.CsrStatus(i).CsrSWR)
                Next i

                ' Each table row has up to 129 Re/Im pairs, ended by an Re of 9999 with no Im
                ' after it.
                If TableCheck = True Then
                    Input(1, cmn.LastCsrTable)
                    For j = 0 To cmn.LastCsrTable
                        For i = 0 To 128
                            Input(1, cmn.CsrTable(j, i).Re)
                            If cmn.CsrTable(j, i).Re = 9999 Then
                                Exit For
                            Else
                                Input(1, cmn.CsrTable(j, i).Im)
                            End If
                        Next i
                        ' If no terminator was read, i ends at 129. It is clamped to 128, and that
                        ' slot's Re is overwritten with 9999 so every row ends with the
                        ' terminator.
                        If i > 128 Then i = 128
                        cmn.CsrTable(j, i).Re = 9999
                    Next j
                End If
            Else
                ' In the older layout, constant-circle and conjugate operations become per-marker
                ' flags in CsrStatus and are not kept as records. SWR, Q and imported entries are
                ' packed into CsrRec from index 0, with cnt15 as the last used index.
                cnt15 = -1
                For i = 0 To LastCsr
                    Input(1, TyoTmpCursor.MkrNum)
                    Input(1, TyoTmpCursor.Operand.Im)
                    Input(1, TyoTmpCursor.Operand.Re)
                    Input(1, TyoTmpCursor.Operation)

                    Select Case TyoTmpCursor.Operation
                        Case CsrConstR
                            cmn.CsrStatus(TyoTmpCursor.MkrNum).CsrConstR = True
                            Continue For
                        Case CsrConstG
                            cmn.CsrStatus(TyoTmpCursor.MkrNum).CsrConstG = True
                            Continue For
                        Case CsrConstX
                            cmn.CsrStatus(TyoTmpCursor.MkrNum).CsrConstX = True
                            Continue For
                        Case CsrConstB
                            cmn.CsrStatus(TyoTmpCursor.MkrNum).CsrConstB = True
                            Continue For
                        Case CsrSWR
                            cnt15 = cnt15 + 1
                            cmn.CsrRec(cnt15) = TyoTmpCursor
                            Continue For
                        Case CsrQ
                            cnt15 = cnt15 + 1
                            cmn.CsrRec(cnt15) = TyoTmpCursor
                            Continue For
                        Case CsrConj
                            cmn.CsrStatus(TyoTmpCursor.MkrNum).CsrConj = True
                            Continue For
                        Case CsrIpt
                            ' Older files carry no operand text, so imported cursors get a name
                            ' built from their position in the file.
                            TyoTmpCursor.OperandTxt = "imported csr" & i.ToString
                            cnt15 = cnt15 + 1
                            cmn.CsrRec(cnt15) = TyoTmpCursor
                            TableCheck = True
                        Case Else
                            Continue For
                    End Select

                Next i
                ' LastCursor now counts only the kept records; with none kept it is 0, and slot 0
                ' stays at operation 0 as the ReDim above left it.
                cmn.LastCursor = Math.Max(cnt15, 0)
                If TableCheck = True Then
                    Input(1, cmn.LastCsrTable)
                    For j = 0 To cmn.LastCsrTable
                        For i = 0 To 128
                            Input(1, cmn.CsrTable(j, i).Re)
                            If cmn.CsrTable(j, i).Re = 9999 Then
                                Exit For
                            Else
                                Input(1, cmn.CsrTable(j, i).Im)
                            End If
                        Next i
                        If i > 128 Then i = 128
                        cmn.CsrTable(j, i).Re = 9999
                    Next j
                End If
            End If

        End If

        FileClose(1)
        On Error GoTo 0
        LoadMkrSmt = True

        Exit Function

' Any read error lands here. Values already read before the failure, such as the sweep settings,
' keep their new contents.
FileR_err:
        FileClose(1)
        On Error GoTo 0
        DskErrMsg(cmn.Msg.DskErrMSG1, cmn.Msg.DskErrMSG2)
        LoadMkrSmt = False

    End Function

    ''' <summary>
    ''' Uses the standard two-line save prompt.
    ''' </summary>
    Private Function SaveCheck(ByVal Title As String) As Boolean

        Dim MsgText As String = Mr_Smith_common.Msg.SaveChkMsg1 & vbCrLf & Mr_Smith_common.Msg.SaveChkMsg2
        SaveCheck = SaveCheckMain(Title, MsgText)

    End Function

    ''' <summary>
    ''' Puts OptMsg as the first line, above the standard save prompt.
    ''' </summary>
    Private Function SaveCheck(ByVal Title As String, ByVal OptMsg As String) As Boolean

        Dim MsgText As String = OptMsg & vbCrLf & Mr_Smith_common.Msg.SaveChkMsg1 & vbCrLf & Mr_Smith_common.Msg.SaveChkMsg2
        SaveCheck = SaveCheckMain(Title, MsgText)

    End Function

    ''' <summary>
    ''' Returns True when the caller may go on: data is already saved, the user declines to save, or
    ''' the save succeeds. Cancel, a failed save, or any other answer returns False.
    ''' </summary>
    Private Function SaveCheckMain(ByVal Title As String, ByVal Msg As String) As Boolean

        If Mr_Smith_common.MkrSave = False Then
            Dim msgresult As MsgBoxResult = DataNoSaveMsg(Title, Msg)
            Select Case msgresult
                Case MsgBoxResult.Yes
                    ' A new job or an existing target file opens the Save As dialog. Otherwise the
                    ' data is written directly with SaveMkrSmt.
                    If Mr_Smith_common.JobName = Mr_Smith_common.Msg.TitleNew Then
                        Call SaveMkrAsNewFile()
                    ElseIf System.IO.File.Exists(Mr_Smith_common.JobName) = True Then
                        Call SaveMkrAsNewFile()
                    Else
                        Mr_Smith_common.MkrSave = SaveMkrSmt()
                    End If

                    ' SaveMkrAsNewFile sets MkrSave only for smt saves. A txt or csv save, or a
                    ' cancelled dialog, therefore leaves MkrSave False and returns False.
                    If Mr_Smith_common.MkrSave = False Then
                        SaveCheckMain = False
                    Else
                        SaveCheckMain = True
                    End If

                Case MsgBoxResult.No
                    SaveCheckMain = True

                Case MsgBoxResult.Cancel
                    SaveCheckMain = False

                Case Else

            End Select
        Else
            SaveCheckMain = True
        End If

    End Function

    ''' <summary>
    ''' JobName takes the chosen name before any save. The save flag and window title are updated
    ''' only after a successful smt save.
    ''' </summary>
    Private Sub SaveMkrAsNewFile()

        Dim fileName As String

        With SaveFileDialog1
            .Title = Mr_Smith_common.Msg.SaveAsTitle
            .AddExtension = True
            .DefaultExt = "smt"
            .Filter = Mr_Smith_common.Msg.SaveAsFilter
            .CheckFileExists = False

            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Mr_Smith_common.JobName = .FileName
                ' Filter 1 writes smt version 4 and filter 2 version 3. Filters 3 and 4 write text
                ' and csv. Filter 5 decides by extension, and an unknown extension saves nothing
                ' although JobName has already changed.
                Select Case .FilterIndex
                    Case 1 ''smt"
                        Mr_Smith_common.SmtVersion = 4
                        If SaveMkrSmt() Then
                            Mr_Smith_common.MkrSave = True
                            Me.Text = Mr_Smith_common.Sys.Title & " [" & Mr_Smith_common.JobName & "]"
                        Else
                            GoTo SaveMkrAsNewFile_Exit
                        End If
                    Case 2
                        Mr_Smith_common.SmtVersion = 3
                        If SaveMkrSmt() Then
                            Mr_Smith_common.MkrSave = True
                            Me.Text = Mr_Smith_common.Sys.Title & " [" & Mr_Smith_common.JobName & "]"
                        Else
                            GoTo SaveMkrAsNewFile_Exit
                        End If

                    Case 3
                        Call SaveMkrTxt()
                    Case 4
                        Call SaveMkrTxtZ()
                    Case 5
                        'ファイル名拡張子指定
                        fileName = LCase(VB.Right(Mr_Smith_common.JobName, 3))
                        Select Case fileName
                            Case "smt"
                                Mr_Smith_common.SmtVersion = 4
                                If SaveMkrSmt() Then
                                    Mr_Smith_common.MkrSave = True
                                    Me.Text = Mr_Smith_common.Sys.Title & " [" & Mr_Smith_common.JobName & "]"
                                Else
                                    GoTo SaveMkrAsNewFile_Exit
                                End If
                            Case "txt"
                                Call SaveMkrTxt()
                            Case "csv"
                                Call SaveMkrTxtZ()
                            Case Else
                        End Select

                End Select

            End If
        End With
SaveMkrAsNewFile_Exit:
    End Sub

End Class
