' Loads a marker set from an .smt or .csv file, or from clipboard text, and either copies it into
' a new marker slot or hands it to the rotation code as the load of a connected device. File data
' is read into temporary arrays sized for the current sweep. The two loaders accept it only when
' the file's sweep matches Sys and the global frequency table. Connecting stages reflection values
' in Rotation.Tmp, raises ParamRotate.FragR, rotates each point and then lowers the flag. The
' import paths end by enabling Timer2 for one deferred refresh, key handlers map Alt+letter to
' menu clicks, and Timer3 keeps the image, clipboard state and menus current.
Imports System.IO
Imports Mr_Smith_ver4.Mr_Smith_common
Partial Class Mr_Smith
    Inherits System.Windows.Forms.Form

#Region "Marker"
    ''' <summary>
    ''' Copies the last marker column of the chosen file into marker slot LastMarker as plain marker
    ''' data, with no rotation. If the dialog is cancelled or the extension is neither smt nor csv,
    ''' ret stays False and no marker changes, but the deferred refresh still runs.
    ''' </summary>
    Private Sub SetImportedMarkerMain()
        Dim MkrHead As SmtFormatHead
        Dim ret As Boolean
        Dim MarkerClass As New Mr_Smith_Marker
        Dim mc As New Mr_Smith_common
        Dim rot As New Rotation
        ' The arrays are sized for the current Sys.Point. The smt loader ReDims tempMkr to the
        ' file's marker count, and the csv loader ReDims it to MaxMarker columns.
        Dim loadMkrMax As Integer = Sys.Point - 1
        Dim tempfrq(loadMkrMax) As Double
        Dim tempMkr(loadMkrMax, 32) As Marker, tempCsr(LastCursor) As CursorStatus
        Dim title As String = ""
        Dim CurrentPath As String, path As String
        Dim MarkerIndex As Integer
        Dim MarkerData As Double
        Dim TP As Integer

        ' Check Marker data file name
        CurrentPath = FileSystem.CurDir()
        ' Default marker type. It is replaced by mkTp only when a csv file is chosen.
        TP = 3
        With OpenFileDialog1
            .Title = Msg.OpnCalDataTitle
            .AddExtension = True
            .DefaultExt = "smt"
            .Filter = Msg.OpnCalDataFilter
            .CheckFileExists = True
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                path = .FileName
                ' The extension is compared in lower case, so "SMT" and "CSV" are read too.
                Select Case LCase(Microsoft.VisualBasic.Right(path, 3))
                    Case "smt"
                        MkrHead.Filename = path
                        ret = LoadMkrSmtForConnect(MkrHead, tempfrq, tempMkr, tempCsr, title)
                    Case "csv"
                        Dim FchkOFF As Boolean = True
                        MkrHead.Filename = path
                        ' The modal type dialog leaves the user's choice in mkTp, which is read
                        ' right after it closes.
                        Form_FileTypeDialog.ShowDialog()
                        TP = mkTp
                        ret = LoadMkrCsvForConnect(FchkOFF, TP, MkrHead, tempfrq, tempMkr, title)
                End Select
            End If
        End With
        ' OpenFileDialog can change the process working directory, so the directory saved before
        ' the dialog is restored.
        FileSystem.ChDir(CurrentPath)
        If ret Then
            ' IncrimentMrkIndex is called only when markers already exist. On a cleared set the
            ' points go into the current LastMarker slot.
            If Not MkrSetSts.Clear Then
                MarkerClass.IncrimentMrkIndex()
            End If
            ActiveMarker = LastMarker
            ' Only the file's last marker column is imported. For a csv file LastMkr is 0, so
            ' column 0 is used.
            MarkerIndex = MkrHead.LastMkr
            For i As Integer = 0 To Sys.Point - 1
                Dim mre, mim, mtp As Double
                Dim marker_text As String
                Dim mem_okw as Integer
                Dim ope_param As COMPLEX
                mre = tempMkr(i, MarkerIndex).Re
                mim = tempMkr(i, MarkerIndex).Im
                mtp = tempMkr(i, MarkerIndex).Tp
                marker_text = tempMkr(i, MarkerIndex).Txt
                mem_okw = tempMkr(i, MarkerIndex).Operation
                ope_param = tempMkr(i, MarkerIndex).OpeParam
                MarkerData = tempMkr(i, MarkerIndex).frq
                Mkr(i, ActiveMarker).frq = MarkerData
                Mkr(i, ActiveMarker).Re = mre
                Mkr(i, ActiveMarker).Im = mim
                Mkr(i, ActiveMarker).Tp = mtp
                Mkr(i, ActiveMarker).Txt = marker_text
                Mkr(i, ActiveMarker).LenTxt = Len(marker_text)
                Mkr(i, ActiveMarker).Operation = mem_okw
                ' Operand is set to the new slot's own index, not to the Operand value stored in
                ' the file.
                Mkr(i, ActiveMarker).Operand = ActiveMarker
                Mkr(i, ActiveMarker).OpeParam = ope_param
                Mkr(i, ActiveMarker).Check = True
                ' Clearing the flag makes the next import call IncrimentMrkIndex instead of
                ' overwriting this slot.
                MkrSetSts.Clear = False
            Next
            RenewalMarkerList()
        End If
        ' The heavier refresh (font, scale, lists, menus) runs in Timer2_Tick after this handler
        ' returns.
        Timer2.Enabled = True           '処理順制御用
        RedrawMainWindow()
    End Sub
#End Region
    ''' <summary>
    ''' Loads a file through LoadMkrDialog and treats its last marker column as a device connected
    ''' at the active marker. After the call, ErrMsg holds the selected file name, because it is
    ''' bound to the FileName ByRef parameter. That name becomes the Operand text given to the
    ''' rotation.
    ''' </summary>
    Private Sub ConnectImportedMarkerMain()
        Dim LdMkrMax As Integer = Sys.Point - 1
        Dim tempfrq(LdMkrMax) As Double
        Dim tempMkr(LdMkrMax, 32) As Marker, tempCsr(LastCursor) As CursorStatus
        Dim MkrHead As SmtFormatHead
        Dim ret As Boolean
        Dim CallFnc As String
        Dim ErrMsg As String
        Dim TP As Integer

        MkrHead.Filename = ""
        CallFnc = ""
        ErrMsg = ""
        TP = 3
        ret = LoadMkrDialog(Msg.OpnCalDataTitle, MkrHead, tempfrq, tempMkr, tempCsr, TP, CallFnc, ErrMsg)
        If ret Then
            ConnectLoadedDevice(ErrMsg, MkrHead, tempMkr)
        End If
        Timer2.Enabled = True
        RedrawMainWindow()
    End Sub

    ''' <summary>
    ''' Parses the clipboard text into a table, checks its frequencies against the sweep, and
    ''' connects the last two columns as a device. All three tests are chained with AndAlso, so
    ''' nothing is connected on empty text, a parse failure, an invalid header or a frequency
    ''' mismatch. The refresh still runs in each of those cases.
    ''' </summary>
    Private Sub ConnectPastedMarkerMain()
        Dim ret As Boolean
        Dim ErrMsg As String = ""
        Dim CallFnc As String
        Dim FileType As Short = 0
        Dim ClipData As ConvCsvOfClipBoard = Nothing
        Dim jmax As Integer = MaxPoint
        Dim imax As Integer = 65
        ' Rows are sweep points up to MaxPoint, and columns are header fields. Column 0 is read as
        ' the frequency and the last two columns as the value pair.
        ReDim ClipData.Table(jmax, imax), ClipData.Header(imax)
        ClipData.imax = imax
        ClipData.jmax = jmax
        CallFnc = "from Clip board"
        ErrMsg = GetDatFromClipBoard(ret)
        If ErrMsg <> "" AndAlso (ConvStr2Tbl(FileType, ErrMsg, ClipData) And ClipData.ValidHeader) AndAlso CheckFrqPointsOfClipBoadSMT(FileType, ClipData) Then
            ConnectPastedDevice(CallFnc, ClipData)
        End If
        Timer2.Enabled = True
        RedrawMainWindow()
    End Sub

    ''' <summary>
    ''' Shows the open dialog and loads the chosen smt or csv file into the caller's temporary
    ''' arrays. The return value is True only when a loader succeeded. FileName receives the name
    ''' without its path whenever OK is pressed, even if the load then fails. TP is ByVal, so the
    ''' csv type chosen here stays local.
    ''' </summary>
    Private Function LoadMkrDialog(ByVal TTL As String, ByRef TempHeader As SmtFormatHead, _
    ByRef Tempfrq() As Double, ByRef TempMkr(,) As Marker, ByRef TempCsr() As CursorStatus, _
    ByVal TP As Integer, ByVal ErrMsg As String, ByRef FileName As String) As Boolean
        Dim ret As Boolean
        Dim loaded_flg As Boolean
        Dim CurrentPath As String, path As String

        CurrentPath = FileSystem.CurDir()

        loaded_flg = False
        With OpenFileDialog1
            .Title = TTL
            .AddExtension = True
            .DefaultExt = "smt"
            .Filter = Msg.OpnCalDataFilter
            .CheckFileExists = True
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                path = .FileName
                Select Case LCase(Microsoft.VisualBasic.Right(path, 3))
                    Case "smt"
                        TempHeader.Filename = path
                        ret = LoadMkrSmtForConnect(TempHeader, Tempfrq, TempMkr, TempCsr, ErrMsg)
                    Case "csv"
                        Dim FchkOFF As Boolean = True
                        TempHeader.Filename = path
                        Form_FileTypeDialog.ShowDialog()
                        TP = mkTp
                        ret = LoadMkrCsvForConnect(FchkOFF, TP, TempHeader, Tempfrq, TempMkr, ErrMsg)
                End Select
                loaded_flg = ret
                FileName = OpenFileDialog1.SafeFileName
            End If
        End With

        FileSystem.ChDir(CurrentPath)
        Return loaded_flg
    End Function

    ''' <summary>
    ''' Uses the last marker column of the loaded data as the device. Its reflection values are
    ''' first staged in Rotation.Tmp, then each point is passed to the serial or parallel rotation
    ''' according to ParamRotate.Mode. If IncrimentMrkIndex returns False, no rotation runs, but
    ''' ActiveMarker is still moved to LastMarker and FragR is lowered.
    ''' </summary>
    Private Sub ConnectLoadedDevice(ByVal Operand As String, ByRef TempHeader As SmtFormatHead, _
    ByRef TempMkr(,) As Marker)
        Dim MkrClass As New Mr_Smith_Marker
        Dim rota As New Rotation
        ' FragR stays True for the whole operation, and Marker records the source marker before
        ' ActiveMarker is moved to the new slot.
        ParamRotate.FragR = True
        ParamRotate.Marker = ActiveMarker
        Dim MaxIndex As Integer = TempHeader.LastMkr
        For i As Integer = 0 To Sys.Point - 1
            Rotation.Tmp(i).Re = TempMkr(i, MaxIndex).Re
            Rotation.Tmp(i).Im = TempMkr(i, MaxIndex).Im
        Next
        Dim fst As Boolean
        ' The window is redrawn after staging and before the marker index changes.
        RedrawMainWindow()
        If MkrClass.IncrimentMrkIndex() Then
            For idx As Integer = 0 To Sys.Point - 1
                ' fst is True for exactly one point, the one whose 0-based index equals
                ' Active_frq.
                If idx = Active_frq Then
                    fst = True
                Else
                    fst = False
                End If
                ParamRotate.ELvalRe = TempMkr(idx, MaxIndex).Re
                ParamRotate.ELvalIm = TempMkr(idx, MaxIndex).Im
                ' A Mode other than the serial or parallel constant matches no case, so that point
                ' is skipped.
                Select Case ParamRotate.Mode
                    Case opSerialIM
                        rota.RotateNewMarkerSZ(fst, idx, Operand)
                    Case opPararelIM
                        rota.RotateNewMarkerPI(fst, idx, Operand)
                End Select
            Next
        End If
        ActiveMarker = LastMarker
        ParamRotate.FragR = False
        MkrSave = False
    End Sub

    ''' <summary>
    ''' For SMT-format paste, the point count must equal Sys.Point and every frequency must match
    ''' the sweep, or False is returned after a message. VNA-format paste always returns True and
    ''' instead replaces the global sweep with the pasted frequencies. Any other format returns True
    ''' unchecked.
    ''' </summary>
    Private Function CheckFrqPointsOfClipBoadSMT(ByVal Fmode As Short, ByRef NewMarker As ConvCsvOfClipBoard) As Boolean
        Dim ret As Boolean = True
        Dim isNormarised As Double

        Select Case Fmode
            Case ClipboardFormat.SMTfmt
                If Sys.Point <> NewMarker.LastFrq Then
                    DskErrMsg(Msg.LoadMkrErrMsg8, Msg.LoadMkrErrMsg3)
                    ret = False
                Else
                    For i As Integer = 0 To Sys.Point - 1
                        ' A zero pasted frequency gives an infinite ratio, which fails the upper
                        ' bound.
                        isNormarised = Mr_Smith_common.frequency(i) / NewMarker.Table(i, 0)
                        ' Each pasted frequency must be within 0.01 percent of the current sweep.
                        ' At 1 GHz, 1000.05 MHz gives a ratio of about 0.99995 and passes. The
                        ' first mismatching point shows the message and ends the check.
                        If isNormarised > 1.0001 Or isNormarised < 0.9999 Then
                            DskErrMsg(Msg.LoadMkrErrMsg8, Msg.LoadMkrErrMsg6)
                            ret = False
                            Exit For
                        End If
                    Next
                End If
            Case ClipboardFormat.VNAfmt
                ' LastFrq is the number of rows read. VNA format replaces the whole current
                ' sweep with the pasted frequencies.
                Sys.Point = NewMarker.LastFrq
                ' A single pasted row is treated as a fixed-frequency setup, not a sweep.
                If Sys.Point > 1 Then
                    Sys.FrqSweep = True
                Else
                    Sys.FrqSweep = False
                End If
                ' ReDim without Preserve discards the old frequency table before the pasted values
                ' are copied in.
                ReDim Mr_Smith_common.frequency(Sys.Point - 1)
                For i As Integer = 0 To Sys.Point - 1
                    Mr_Smith_common.frequency(i) = NewMarker.Table(i, 0)
                Next
                ' With 101 points, Math.Round(50.5) rounds to even and gives 50, so Active_frq is
                ' 51. With 100 points it is also 51.
                Active_frq = CInt(Math.Round(Sys.Point / 2) + 1)
                Sys.StartFrq = Mr_Smith_common.frequency(0)
                Sys.StopFrq = Mr_Smith_common.frequency(Sys.Point - 1)
        End Select
        Return ret
    End Function

    Private Sub ConnectPastedDevice(ByVal Operand As String, ByRef NewMarker As ConvCsvOfClipBoard)
        Dim util As New UTL1
        Dim mc As New Mr_Smith_common
        Dim MarkerClass As New Mr_Smith_Marker
        Dim rota As New Rotation
        Dim idx As Integer
        Dim fst As Boolean
        ParamRotate.FragR = True
        ParamRotate.Marker = ActiveMarker
        Dim localLastMrk As Integer = NewMarker.LastMkr
        Dim Freq, Resistance, Reactance As Double
        Dim Mkre, Mkim As Double
        ' col indexes the last header, so its first letter selects the conversion.
        Dim col As Short = NewMarker.imax
        For idx = 0 To Sys.Point - 1
            Freq = NewMarker.Table(idx, 0)
            Resistance = NewMarker.Table(idx, NewMarker.imax - 1)
            Reactance = NewMarker.Table(idx, NewMarker.imax)
            Select Case NewMarker.Header(col).Substring(0, 1)
                Case "X"
                    ' A resistance that ValChk rejects is replaced by 1e-12 before conversion.
                    If Not util.ValChk(Resistance) Then Resistance = 0.000000000001
                    mc.ZtoGamma(Resistance, Reactance, Mkre, Mkim)
                Case "B" ' Convert Admittance B and G to impedance R and X for including MWFE 
                    Dim tmpZ, tmpX As Double
                    If Not util.ValChk(Resistance) Then Resistance = 0.000000000001
                    ' The admittance pair is turned into impedance first, then into reflection
                    ' through the same ZtoGamma used for impedance input.
                    mc.YtoZ(Resistance, Reactance, tmpZ, tmpX)
                    mc.ZtoGamma(tmpZ, tmpX, Mkre, Mkim)
                Case "I"
                    Mkre = Resistance
                    Mkim = Reactance
                Case "P" 'Convert Polar cordinate to cordinate red and x
                    Select Case NewMarker.Header(col - 1).Substring(0, 1)
                        Case "M" ' Convert Polar to Rectangular
                            mc.XY(Resistance, Reactance, Mkre, Mkim)
                        Case "S" ' Convert Polar to Rectangular
                            Dim tmpSWR As Double
                            ' The SWR is mapped to a reflection magnitude before the
                            ' polar-to-rectangular step.
                            tmpSWR = mc.SWRtoGamma(Resistance)
                            mc.XY(tmpSWR, Reactance, Mkre, Mkim)
                    End Select
            End Select
            Rotation.Tmp(idx).Re = Mkre
            Rotation.Tmp(idx).Im = Mkim
        Next
        RedrawMainWindow()
        ' The same per-point rotation loop as in ConnectLoadedDevice, fed from the converted
        ' Rotation.Tmp values.
        If MarkerClass.IncrimentMrkIndex() Then
            For idx = 0 To Sys.Point - 1
                If idx = Active_frq Then
                    fst = True
                Else
                    fst = False
                End If
                ParamRotate.ELvalRe = Rotation.Tmp(idx).Re
                ParamRotate.ELvalIm = Rotation.Tmp(idx).Im
                Select Case ParamRotate.Mode
                    Case opSerialIM
                        rota.RotateNewMarkerSZ(fst, idx, Operand)
                    Case opPararelIM
                        rota.RotateNewMarkerPI(fst, idx, Operand)
                End Select
            Next
        End If
        ActiveMarker = LastMarker
        ParamRotate.FragR = False
        MkrSave = False
    End Sub


    ''' <summary>
    ''' Reads an .smt file field by field in a fixed order and accepts it only if its sweep matches
    ''' the current one. ErrMsg is set before each read or check, so the handler at L1 reports the
    ''' step that failed. That label is reached either by a runtime error through On Error or by any
    ''' failed comparison falling out of the nested Ifs.
    ''' </summary>
    Private Function LoadMkrSmtForConnect(ByRef Head As SmtFormatHead, ByRef frequency() As Double, _
    ByRef Mkr(,) As Marker, ByRef Csr() As CursorStatus, ByVal ErrMsg As String) As Boolean
        ErrMsg = Msg.LoadMkrErrMsg1
        On Error GoTo L1
        ' File number 1 is fixed, and both exits close it with FileClose(1).
        FileOpen(1, Head.Filename, OpenMode.Input, OpenAccess.Read)
        Input(1, Head.Clear)
        Input(1, Head.Command)
        Input(1, Head.EndStatus)
        Input(1, Head.FirstClick)
        Input(1, Head.MarkerType)
        Input(1, Head.MousePointIm)
        Input(1, Head.MousePointRe)

        ErrMsg = Msg.LoadMkrErrMsg2
        Input(1, Head.FrqSweep)
        If Head.FrqSweep = Sys.FrqSweep Then
            ErrMsg = Msg.LoadMkrErrMsg3
            Input(1, Head.Point)
            If Head.Point = Sys.Point Then
                ErrMsg = Msg.LoadMkrErrMsg4
                Input(1, Head.StartFrq)
                ' Start and stop frequencies must be exactly equal Doubles. Only the per-point
                ' check below uses a tolerance.
                If Head.StartFrq = Sys.StartFrq Then
                    ErrMsg = Msg.LoadMkrErrMsg5
                    Input(1, Head.StopFrq)
                    If Head.StopFrq = Sys.StopFrq Then
                        ErrMsg = Msg.LoadMkrErrMsg1
                        Input(1, Head.ActiveFrequency)
                        Dim maxsize = Head.Point - 1
                        Dim tmpFrq As Double
                        For i As Integer = 0 To maxsize
                            Input(1, frequency(i))
                            ErrMsg = Msg.LoadMkrErrMsg6
                            ' The global table is qualified because the frequency parameter hides
                            ' it. The tolerance is 0.001 percent: at 1 GHz, 1000.005 MHz passes,
                            ' but 1000.02 MHz fails.
                            tmpFrq = frequency(i) / Mr_Smith_common.frequency(i)
                            If tmpFrq > 1.00001 Or tmpFrq < 0.99999 Then
                                GoTo L1
                            End If
                            ErrMsg = Msg.LoadMkrErrMsg1
                        Next
                        Input(1, Head.Ep)
                        ErrMsg = Msg.LoadMkrErrMsg7
                        If Head.Ep = Ep Then
                            ErrMsg = Msg.LoadMkrErrMsg1
                            Input(1, Head.ActiveMkr)
                            Input(1, Head.LastMkr)
                            ' Replaces the caller's array with LastMkr + 1 marker columns, so
                            ' indexing by Head.LastMkr afterwards is in range.
                            ReDim Mkr(maxsize, Head.LastMkr)
                            ' Data is stored marker by marker: all points of marker 0, then all
                            ' points of marker 1, with twelve fields per point in this order.
                            For j As Integer = 0 To Head.LastMkr
                                For i As Integer = 0 To maxsize
                                    Input(1, Mkr(i, j).Check)
                                    Input(1, Mkr(i, j).frq)
                                    Input(1, Mkr(i, j).Im)
                                    Input(1, Mkr(i, j).LenTxt)
                                    Input(1, Mkr(i, j).Norm)
                                    Input(1, Mkr(i, j).OpeParam.Im)
                                    Input(1, Mkr(i, j).OpeParam.Re)
                                    Input(1, Mkr(i, j).Operand)
                                    Input(1, Mkr(i, j).Operation)
                                    Input(1, Mkr(i, j).Re)
                                    Input(1, Mkr(i, j).Tp)
                                    Input(1, Mkr(i, j).Txt)
                                Next
                            Next
                            FileClose(1)
                            On Error GoTo 0
                            LoadMkrSmtForConnect = True
                            ErrMsg = ""
                            Exit Function
                        End If
                    End If
                End If
            End If
        End If
' Reached by a runtime error or by a failed check. It shows the last ErrMsg that was set and
' returns False.
L1:
        FileClose(1)
        On Error GoTo 0
        DskErrMsg(Msg.DskErrMSG1, ErrMsg)
        LoadMkrSmtForConnect = False
    End Function

    ''' <summary>
    ''' Reads a csv file laid out as a point count, the Z0 real and imaginary parts, then one
    ''' frequency and a value pair per point. The data fills marker column 0 as new markers of type
    ''' Tp. When Fchk is True, the count, sweep flag, start, stop and every frequency must match the
    ''' current sweep. The header fields that csv lacks get defaults so callers can use it like an
    ''' smt header.
    ''' </summary>
    Private Function LoadMkrCsvForConnect(ByVal Fchk As Boolean, ByVal Tp As Integer, ByRef Head As SmtFormatHead, _
    ByRef frequency() As Double, ByRef Mkr(,) As Marker, ByVal ErrMsg As String) As Boolean
        Dim m As Short = MaxPoint, l As Short
        Dim util As New UTL1()
        Dim mc As New Mr_Smith_common

        ErrMsg = Msg.LoadMkrErrMsg1
        On Error GoTo L1
        FileOpen(1, Head.Filename, OpenMode.Input, OpenAccess.Read)
        Input(1, Head.Point)
        ' The point count is checked by ValChk against 1 and MaxPoint + 1 before any array is
        ' sized.
        If util.ValChk(Head.Point, 1, m + 1) Then
            Dim tmpR, tmpX As Double
            Input(1, tmpR)
            If util.ValChk(tmpR) Then
                Input(1, tmpX)
                ' The sweep flag is derived from the count, because a csv file does not store it.
                If Head.Point > 1 Then
                    Head.FrqSweep = True
                Else
                    Head.FrqSweep = False
                End If
                Head.Z0.Re = tmpR
                Head.Z0.Im = tmpX

                If Fchk Then
                    ErrMsg = Msg.LoadMkrErrMsg2
                    If Head.FrqSweep <> Sys.FrqSweep Then GoTo L1
                    ErrMsg = Msg.LoadMkrErrMsg3
                    If Head.Point <> Sys.Point Then GoTo L1
                End If
                ReDim frequency(Head.Point - 1)
                ' Room is made for MaxMarker columns, but only column 0 is filled.
                ReDim Mkr(Head.Point - 1, MaxMarker - 1)
                Dim tmpFrq As Double
                Dim Z0, X0 As Double
                Dim Re0, Im0 As Double
                Do While Not EOF(1)
                    ' l starts at 0. A row beyond Head.Point sends control to L1. Fewer rows end
                    ' the loop early, which leaves the last frequency at 0, so the stop-frequency
                    ' check then fails when Fchk is True.
                    If l < Head.Point Then
                        Input(1, Z0)
                        ErrMsg = Msg.LoadMkrErrMsg6
                        If Not util.ValChk(Z0) Then GoTo L1
                        ErrMsg = Msg.LoadMkrErrMsg1
                        Input(1, Re0)
                        Input(1, Im0)
                        ' Tp sets how the two columns are read. mkS is polar and converted with
                        ' XY, mkG is reflection taken as is, and mkZ is impedance converted to
                        ' reflection.
                        Select Case Tp
                            Case mkS
                                mc.XY(Re0, Im0, tmpR, tmpX)
                            Case mkG
                                tmpR = Re0
                                tmpX = Im0
                            Case mkZ
                                If Not util.ValChk(Re0) Then
                                    Re0 = 0.000000000001
                                End If
                                mc.ZtoGamma(Re0, Im0, tmpR, tmpX)
                        End Select
                        Mkr(l, 0).Check = True
                        Mkr(l, 0).frq = Z0
                        Mkr(l, 0).Im = tmpX
                        Mkr(l, 0).LenTxt = 0
                        Mkr(l, 0).Norm = False
                        Mkr(l, 0).OpeParam.Im = 0.0
                        Mkr(l, 0).OpeParam.Re = 0.0
                        Mkr(l, 0).Operand = 0
                        Mkr(l, 0).Operation = opNew
                        Mkr(l, 0).Re = tmpR
                        Mkr(l, 0).Tp = Tp
                        Mkr(l, 0).Txt = ""
                        l += 1
                    Else
                        GoTo L1
                    End If
                Loop
                ' With 101 points, 50.5 + 1 = 51.5, which CShort rounds to even to give 52. With
                ' 100 points the value is 51.
                Head.ActiveFrequency = CShort((Head.Point / 2) + 1)
                Head.StartFrq = Mkr(0, 0).frq
                Head.StopFrq = Mkr(Head.Point - 1, 0).frq
                If Fchk Then
                    ErrMsg = Msg.LoadMkrErrMsg4
                    If Head.StartFrq <> Sys.StartFrq Then GoTo L1
                    ErrMsg = Msg.LoadMkrErrMsg5
                    If Head.StopFrq <> Sys.StopFrq Then GoTo L1
                End If
                ' Copies the frequencies into the caller's array, and when Fchk is True compares
                ' each one with the current sweep through Chk_equal_data.
                For l = 0 To Head.Point - 1
                    frequency(l) = Mkr(l, 0).frq
                    If Fchk Then
                        ErrMsg = Msg.LoadMkrErrMsg6
                        If Not Chk_equal_data(frequency(l), Mr_Smith_common.frequency(l)) Then GoTo L1
                    End If
                Next
                ErrMsg = Msg.LoadMkrErrMsg1
                ' LastMkr = 0 makes callers read the single marker column that was filled.
                Head.ActiveMkr = 0
                Head.LastMkr = 0
                Head.Clear = False
                Head.Command = 0
                Head.EndStatus = True
                Head.FirstClick = False
                Head.MarkerType = Tp
                Head.MousePointIm = 0.0
                Head.MousePointRe = 0.0
                FileClose(1)
                On Error GoTo 0
                ErrMsg = ""
                Return True
            End If
        End If
L1:
        FileClose(1)
        On Error GoTo 0
        Call DskErrMsg(Msg.DskErrMSG1, ErrMsg)
        Return False

    End Function

    ''' <summary>
    ''' Only records state: Alt sets ALTkey, and a mapped key sets MenuKey. The action happens in
    ''' KeyUp. M and T are mapped only on key up.
    ''' </summary>
    Private Sub Mr_Smith_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Alt Then
            ALTkey = True
        End If
        Select Case e.KeyCode
            Case Keys.F
                MenuKey = 1
            Case Keys.R
                MenuKey = 3
            Case Keys.C
                MenuKey = 4
            Case Keys.W
                MenuKey = 5
            Case Keys.H
                MenuKey = 7
            Case Keys.Delete
                MenuKey = 8
            Case Keys.None
                MenuKey = 0
        End Select
    End Sub

    ''' <summary>
    ''' Completes the key mapping begun in KeyDown, then acts on the stored pair. With Alt, the
    ''' matching main menu is clicked. Without Alt, Delete erases markers. Alt+Delete (key 8)
    ''' matches no Alt case and does nothing.
    ''' </summary>
    Private Sub Mr_Smith_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Dim key As Integer
        Dim alt As Boolean

        If e.Alt Then
            ALTkey = True
        End If
        Select Case e.KeyCode
            Case Keys.F
                MenuKey = 1
            Case Keys.M
                MenuKey = 2
            Case Keys.R
                MenuKey = 3
            Case Keys.C
                MenuKey = 4
            Case Keys.W
                MenuKey = 5
            Case Keys.T
                MenuKey = 6
            Case Keys.H
                MenuKey = 7
            Case Keys.Delete
                MenuKey = 8
        End Select
        ' Both values are copied and then reset before acting, so a menu click cannot see stale
        ' state.
        key = MenuKey
        alt = ALTkey
        MenuKey = 0
        ALTkey = False
        If alt Then
            Select Case key
                Case 1
                    M_program.PerformClick()
                Case 2
                    M_marker.PerformClick()
                Case 3
                    M_Rotate.PerformClick()
                Case 4
                    M_Circle.PerformClick()
                Case 5
                    M_option.PerformClick()
                Case 6
                    M_tool.PerformClick()
                Case 7
                    HelpMenu.PerformClick()
                Case 0
                    ' A lone Alt release leaves ALTkey set, so a following letter key up still
                    ' opens a menu.
                    ALTkey = alt
            End Select
        Else
            If key = 8 Then
                ' Mkr(0, 0).Check serves as the test that at least one marker exists.
                If Mkr(0, 0).Check Then
                    EraseMarkerMain()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works as a one-shot: it disables itself on entry and then runs the full refresh sequence in
    ''' order. If JobName is one of the three literal new-job names, it is replaced by the localized
    ''' Msg.TitleNew and the window title is rebuilt.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False         '処理順制御用
        Dim mc As New Mr_Smith_common
        FntSize = GenFontSize()
        SetScaleValue()
        RedrawMainWindow()
        RenewalMarkerList()
        SetMsgText()
        mc.InitMainMenuEnable()
        EnableMainMenu()
        EnableContextMenu()
        If JobName = "new" Or JobName = "New" Or JobName = "新規" Then
            JobName = Msg.TitleNew
            Me.Text = Sys.Title & " [" & JobName & "]"
        End If
        MainWindow.Refresh()
    End Sub

    ''' <summary>
    ''' Runs on each tick: it reattaches SmithChart as the displayed image, checks the clipboard and
    ''' recomputes the menu enable state.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Dim mc As New Mr_Smith_common
        MainWindow.Image = SmithChart
        CheckClipboard()
        mc.InitMainMenuEnable()
        EnableMainMenu()
        EnableContextMenu()
    End Sub

    Private Sub CopyChartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyChartToolStripMenuItem.Click
        ' The clipboard gets a separate copy of the chart bitmap, so SmithChart can go on being
        ' redrawn. The copy is not disposed, as Mono reads it only when another program asks.
        Dim CpyChart As New Bitmap(SmithChart)
        Clipboard.SetImage(CpyChart)
    End Sub

    Private Sub ImpedanceChartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImpedanceChartToolStripMenuItem.Click
        Dim ChartDrawer As New Draw_Chart()
        Enable.Chart.Zchart = True
        Enable.Chart.Ychart = False
        Enable.Chart.Ichart = False
        ChartDrawer.DrawChartZ()
        DrawChart()
        RedrawMainWindow()
    End Sub

End Class
