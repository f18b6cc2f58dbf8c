' Keeps a shared marker table, Mkr, indexed by frequency point and marker slot 0 to 31, along with
' per-slot cursor flags in CsrStatus; all of this state is shared variables, not fields of this
' class. ClearMarkerTable sizes and resets the table, so it must run before the other routines use
' it. SaveMarker writes into slot LastMarker and SaveMarkerA writes into slot ActiveMarker,
' converting the input by its type; LoadMarker undoes that conversion for the type asked for. The
' check routines scan slot LastMarker at every frequency point; IncrimentMrkIndex advances that
' slot, and DeleteMarker removes ActiveMarker and closes the gap.
Imports Mr_Smith_ver4.Mr_Smith_common

Public Class Mr_Smith_Marker
    ''' <summary>
    ''' Returns True only when the table is not marked clear and slot LastMarker is checked at every
    ''' point; if Sys.Point is 0 and the table is not clear, the empty loop leaves it True.
    ''' </summary>
    Friend Function ChkAllFrqMkrSetting() As Boolean
        Dim MkrObj = New Mr_Smith_Marker
        Dim AllMkrSet As Boolean
        If Not MkrSetSts.Clear Then
            AllMkrSet = True
            For nfrq As Integer = 0 To Sys.Point - 1
                AllMkrSet = AllMkrSet And Mkr(nfrq, LastMarker).Check
            Next
        Else
            AllMkrSet = False
        End If
        Return AllMkrSet
    End Function


    ''' <summary>
    ''' Returns True when no point has slot LastMarker checked, so it also returns True when
    ''' Sys.Point is 0.
    ''' </summary>
    Friend Function ChkFrqMkrNotSetting() As Boolean
        Dim MkrObj = New Mr_Smith_Marker
        Dim AnyMkrSet As Boolean
        AnyMkrSet = False
        For nfrq As Integer = 0 To Sys.Point - 1
            AnyMkrSet = AnyMkrSet Or Mkr(nfrq, LastMarker).Check
        Next
        ChkFrqMkrNotSetting = Not AnyMkrSet
    End Function

    ''' <summary>
    ''' Refuses with a beep and a critical message only when the index has reached MaxMarker - 1 and
    ''' that slot is filled at every point, so a partly filled last slot can still be completed.
    ''' </summary>
    Friend Function CheckMarkIndex() As Boolean
        If LastMarker >= MaxMarker - 1 And ChkAllFrqMkrSetting() Then
            Call Beep()
            MsgBox("設定できるマーカの数は" + Str(31) + "番までです", MsgBoxStyle.Critical, "Mr.Smith")
            CheckMarkIndex = False
        Else
            CheckMarkIndex = True
        End If
    End Function

    Friend Sub DeleteMarker()
        Dim tmpMkr As Marker
        Dim tmpState As ScaleState
        Dim Txt As String = ""


        ' Operand holds the number of another marker, so references must be fixed before the rows
        ' are shifted. References to the deleted marker are cut (&HFF), and higher ones, other than
        ' one cut before, drop by one to match the new numbering.
        For m As Integer = 0 To LastMarker
            ' The inner loop covers every point, because a marker's Operand is stored separately
            ' for each frequency.
            For nfrq As Integer = 0 To Sys.Point - 1
                Dim OperandMkr = Mkr(nfrq, m).Operand
                ' A marker built on the deleted one becomes an unlinked opNew marker with empty
                ' text, and its LenTxt is kept in step with Txt.
                If OperandMkr = ActiveMarker Then
                    Mkr(nfrq, m).Operand = &HFF
                    Mkr(nfrq, m).Operation = opNew
                    Mkr(nfrq, m).Txt = Txt
                    Mkr(nfrq, m).LenTxt = Len(Mkr(nfrq, m).Txt)
                ElseIf OperandMkr > ActiveMarker AndAlso OperandMkr <> &HFF Then
                    Mkr(nfrq, m).Operand = Mkr(nfrq, m).Operand - 1
                End If
            Next
        Next

        ' This clears the deleted slot even when it is the last one, which the shift below would
        ' not overwrite.
        For nfrq As Integer = 0 To Sys.Point - 1
            Mkr(nfrq, ActiveMarker).Check = False
        Next

        CsrStatus(ActiveMarker).CsrConstR = False
        CsrStatus(ActiveMarker).CsrConstG = False
        CsrStatus(ActiveMarker).CsrConstX = False
        CsrStatus(ActiveMarker).CsrConstB = False
        CsrStatus(ActiveMarker).CsrConj = False
        CsrStatus(ActiveMarker).CsrSWR = False


        ' Each higher slot moves down one, across all points, together with its cursor state. For
        ' example, with LastMarker 3 and ActiveMarker 1, slots 2 and 3 move to 1 and 2.
        For m As Integer = ActiveMarker + 1 To LastMarker
            For nfrq As Integer = 0 To Sys.Point - 1

                tmpMkr = Mkr(nfrq, m)
                Mkr(nfrq, m - 1) = tmpMkr
            Next
            tmpState = CsrStatus(m)
            CsrStatus(m - 1) = tmpState
        Next
        ' The last slot, moved down or deleted, is left empty for the next marker.
        For nfrq As Integer = 0 To Sys.Point - 1
            ' Only Check is reset here; the slot's other fields keep their old values until the
            ' slot is saved again.
            Mkr(nfrq, LastMarker).Check = False
        Next
        CsrStatus(LastMarker) = Nothing
        LastMarker -= 1
        ' When the only marker (slot 0) is deleted, the index drops to -1. It is then reset to 0,
        ' with the clear flag set and every rotate option turned off.
        If LastMarker < 0 Then
            MkrSetSts.Clear = True
            Enable.Rotate.Serial = False
            Enable.Rotate.Pararel = False
            Enable.Rotate.Complex = False
            Enable.Rotate.Line = False
            LastMarker = 0
        End If

        ' This keeps ActiveMarker a valid slot after the count shrinks.
        If ActiveMarker > LastMarker Then
            ActiveMarker = LastMarker
        End If

    End Sub
    ''' <summary>
    ''' Below 31 the index goes up by one and the call returns True. At 31 it stays put and still
    ''' returns True. Above 31 it is clamped to 31 and the call returns False.
    ''' </summary>
    Friend Function IncrimentMrkIndex() As Boolean

        Select Case LastMarker
            Case Is > 31
                LastMarker = 31
                IncrimentMrkIndex = False
            Case 31
                LastMarker = 31
                IncrimentMrkIndex = True
            Case Is < 31
                LastMarker += 1
                IncrimentMrkIndex = True
        End Select
    End Function


    Friend Function ClearMarkerTable() As Boolean
        ' ReDim drops all earlier contents. Bounds are inclusive, so rows 0 to Sys.Point exist,
        ' and the loop fills the first Sys.Point of them.
        ReDim Mkr(Sys.Point, 31)
        ReDim BUMkr(Sys.Point)
        ClearMarkerTable = False
        For nfrq As Integer = 0 To Sys.Point - 1
            For idx As Integer = 0 To 31
                ' Each slot starts holding the frequency of its point, with zero values and no
                ' operation.
                Mkr(nfrq, idx).frq = frequency(nfrq)
                Mkr(nfrq, idx).Re = 0

                Mkr(nfrq, idx).Im = 0
                Mkr(nfrq, idx).Operand = 0
                Mkr(nfrq, idx).Operation = opNop
                Mkr(nfrq, idx).Norm = False
                Mkr(nfrq, idx).LenTxt = 0
                Mkr(nfrq, idx).Txt = ""
                Mkr(nfrq, idx).Tp = mkZ
                Mkr(nfrq, idx).Check = False
            Next
            BUMkr(nfrq).frq = frequency(nfrq)
            BUMkr(nfrq).Re = 0

            BUMkr(nfrq).Im = 0

            BUMkr(nfrq).Operand = 0

            BUMkr(nfrq).Operation = opNop

            BUMkr(nfrq).Norm = False

            BUMkr(nfrq).LenTxt = 0

            BUMkr(nfrq).Txt = ""

            BUMkr(nfrq).Tp = mkZ

            BUMkr(nfrq).Check = False
        Next
        ' CsrStatus is not re-dimensioned, so it must already have 32 entries.
        For idx As Integer = 0 To 31
            CsrStatus(idx).CsrConstR = False
            CsrStatus(idx).CsrConstX = False
            CsrStatus(idx).CsrConstG = False
            CsrStatus(idx).CsrConstB = False
            CsrStatus(idx).CsrSWR = False
            CsrStatus(idx).CsrConj = False

        Next idx
        'Marker depth control
        ActiveMarker = 0
        LastMarker = 0
        MkrSetSts.Clear = True
        ' The result is False until the whole reset has run.
        ClearMarkerTable = True
        For j As Integer = 0 To 4
            Tmp(j).Re = 0.0
            Tmp(j).Im = 0.0
        Next

    End Function

    ''' <summary>
    ''' The input is converted according to Tp and stored as Re and Im; LoadMarker reverses each
    ''' conversion. If Tp matches no case, zeros are stored. Norm is False for every type.
    ''' </summary>
    Friend Sub SaveMarker(ByVal frq As Short, ByVal Re As Double, ByVal Im As Double,
                           ByVal Tp As Integer, ByVal Txt As String,
                           ByVal Operate As Integer, ByVal OpeParam As COMPLEX)

        Dim calc = New Mr_Smith_common
        Dim MkrObj = New Mr_Smith_Marker
        Dim Rnml As Double
        Dim Ixnml As Double
        Dim ys As Double
        Dim b As Double
        Dim swr As Double
        Select Case Tp
            Case mkZ
                calc.ZtoGamma(Re, Im, Rnml, Ixnml)
                Mkr(frq, LastMarker).Norm = False
            Case mkY
                calc.YtoZ(Re, Im, ys, b)
                calc.ZtoGamma(ys, b, Rnml, Ixnml)
                Mkr(frq, LastMarker).Norm = False
            Case mkS
                calc.XY(Re, Im, Rnml, Ixnml)
                Mkr(frq, LastMarker).Norm = False
            Case mkG
                Rnml = Re
                Ixnml = Im
                Mkr(frq, LastMarker).Norm = False
            Case mkW
                ' Re is taken as SWR and converted with SWRtoGamma, then passed with Im to XY, the
                ' same path as mkS input.
                swr = calc.SWRtoGamma(Re)
                calc.XY(swr, Im, Rnml, Ixnml)
                Mkr(frq, LastMarker).Norm = False
        End Select
        Mkr(frq, LastMarker).Re = Rnml
        Mkr(frq, LastMarker).Im = Ixnml
        Mkr(frq, LastMarker).Tp = Tp
        Mkr(frq, LastMarker).Txt = Txt
        Mkr(frq, LastMarker).LenTxt = Len(Txt)
        Mkr(frq, LastMarker).Operation = Operate
        ' Operand records ActiveMarker as the marker this one derives from; DeleteMarker renumbers
        ' these links.
        Mkr(frq, LastMarker).Operand = ActiveMarker
        Mkr(frq, LastMarker).OpeParam = OpeParam
        Mkr(frq, LastMarker).Check = True
        ' Setting this lets ChkAllFrqMkrSetting report the slot as complete.
        MkrSetSts.Clear = False
    End Sub

    ''' <summary>
    ''' This is the same conversion as SaveMarker, but it overwrites the active slot in place, and
    ''' its Operand points at that slot itself.
    ''' </summary>
    Friend Sub SaveMarkerA(ByVal frq As Short, ByVal Re As Double, ByVal Im As Double,
                           ByVal Tp As Integer, ByVal Txt As String,
                           ByVal Operate As Integer, ByVal OpeParam As COMPLEX)

        Dim calc = New Mr_Smith_common
        Dim MkrObj = New Mr_Smith_Marker
        Dim Rnml As Double
        Dim Ixnml As Double
        Dim ys As Double
        Dim b As Double
        Dim swr As Double
        Select Case Tp
            Case mkZ
                calc.ZtoGamma(Re, Im, Rnml, Ixnml)
                Mkr(frq, ActiveMarker).Norm = False
            Case mkY
                calc.YtoZ(Re, Im, ys, b)
                calc.ZtoGamma(ys, b, Rnml, Ixnml)
                Mkr(frq, ActiveMarker).Norm = False
            Case mkS
                calc.XY(Re, Im, Rnml, Ixnml)
                Mkr(frq, ActiveMarker).Norm = False
            Case mkG
                Rnml = Re
                Ixnml = Im
                Mkr(frq, ActiveMarker).Norm = False
            Case mkW
                swr = calc.SWRtoGamma(Re)
                calc.XY(swr, Im, Rnml, Ixnml)
                Mkr(frq, ActiveMarker).Norm = False
        End Select
        Mkr(frq, ActiveMarker).Re = Rnml
        Mkr(frq, ActiveMarker).Im = Ixnml
        Mkr(frq, ActiveMarker).Tp = Tp
        Mkr(frq, ActiveMarker).Txt = Txt
        Mkr(frq, ActiveMarker).LenTxt = Len(Txt)
        Mkr(frq, ActiveMarker).Operation = Operate
        Mkr(frq, ActiveMarker).Operand = ActiveMarker
        Mkr(frq, ActiveMarker).OpeParam = OpeParam
        Mkr(frq, ActiveMarker).Check = True
        MkrSetSts.Clear = False
    End Sub

    ''' <summary>
    ''' The function returns a copy of the stored marker and writes the converted values into Re and
    ''' Im. Passing &amp;HFF as Tp uses the stored type; a Tp matching no case leaves Re and Im
    ''' untouched.
    ''' </summary>
    Friend Function LoadMarker(ByVal fn As Integer, ByVal Mn As Integer, ByVal Tp As Integer, ByRef Re As Double, ByRef Im As Double) As Marker
        Dim tmpMkr As Marker
        Dim calc = New Mr_Smith_common
        tmpMkr = Mkr(fn, Mn)
        Dim tmp As COMPLEX
        tmp.Re = tmpMkr.Re
        Dim tmp0 As Double
        Dim tmp1 As Double
        Dim Rnml As Double = tmp.Re
        tmp.Im = tmpMkr.Im
        Dim Ixnml As Double = tmp.Im
        If Tp = &HFF Then
            Tp = Mkr(fn, Mn).Tp
        End If
        Select Case Tp
            Case mkZ
                calc.GammatoZ(Rnml, Ixnml, Re, Im)
            Case mkY
                calc.GammatoZ(Rnml, Ixnml, tmp0, tmp1)
                ' This reverses the mkY save path: ZtoGamma is undone first, then YtoZ.
                calc.YtoZ(tmp0, tmp1, Re, Im)
            Case mkS
                calc.Rtheta(Rnml, Ixnml, Re, Im)
            Case mkG
                Re = Rnml
                Im = Ixnml
            Case mkW
                calc.Rtheta(Rnml, Ixnml, Re, Im)
                ' For mkW, Re is replaced by GammatoSWR of the raw stored pair, while Im keeps the
                ' second output of Rtheta.
                Re = calc.GammatoSWR(tmp)
        End Select
        LoadMarker = tmpMkr

    End Function

End Class
