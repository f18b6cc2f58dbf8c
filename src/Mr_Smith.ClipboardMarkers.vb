' Builds clipboard text from the marker table Mkr and loads pasted tables back into it. The export
' functions walk Mkr by sweep point and marker. Each stored reflection-coefficient pair is
' converted into the form that the marker's Tp selects, and written as a frequency column plus two
' columns per marker, in CSV or TSV. Operation records are built in both formats and placed on the
' clipboard together. The imports parse clipboard text into a ConvCsvOfClipBoard buffer, turn the
' last value pair of each row into a reflection coefficient and write it as a marker. The SMT
' import keys on the same header letters the exports produce.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.IO
Imports Mr_Smith_ver4.Mr_Smith_common


Partial Friend Class Mr_Smith
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns CSV for marker i alone: a header row, then one row per sweep point. The frequency
    ''' column always comes from marker 0 (Mkr(j, 0).frq), so every marker is assumed to share
    ''' marker 0's sweep. If i is above LastMarker, the result is an empty string.
    ''' </summary>
    Private Function GenSelectedMkrCsv(ByVal i As Integer) As String
        Dim cmn As New Mr_Smith_common
        Dim cmp As New CalComp
        Dim wkText As String = ""
        Dim j As Integer

        If i <= LastMarker Then
            wkText = wkText & "frequency" & ","
            ' Only the type stored at point 0 decides the conversion for every row of this marker.
            ' A Tp matching no case leaves just the text "frequency," with no line break.
            Select Case Mkr(0, i).Tp
                Case mkZ
                    wkText = wkText & "R" & i.ToString & ",X" & i.ToString
                    wkText = wkText & vbCrLf
                    For j = 0 To Sys.Point - 1
                        Dim Re As Double
                        Dim Im As Double
                        Dim WkZ As COMPLEX
                        Dim wkfrq As Double
                        wkfrq = Mkr(j, 0).frq
                        wkText = wkText & wkfrq.ToString & ","
                        ' Mkr holds the reflection coefficient, so GammatoZ turns it into the R
                        ' and X pair before any normalisation.
                        cmn.GammatoZ(Mkr(j, i).Re, Mkr(j, i).Im, Re, Im)
                        ' The Norm flag is read from point 0 only and applies to the whole column.
                        ' When it is set, the impedance is passed through CalComp.Cdev with Zo
                        ' before output.
                        If Mkr(0, i).Norm = True Then
                            WkZ.Re = Re
                            WkZ.Im = Im
                            WkZ = cmp.Cdev(WkZ, Mr_Smith_common.Zo)
                            Re = WkZ.Re
                            Im = WkZ.Im
                        End If
                        wkText = wkText & Re.ToString & "," & Im.ToString
                        wkText = wkText & vbCrLf

                    Next
                Case mkY
                    wkText = wkText & "G" & i.ToString & ",B" & i.ToString
                    wkText = wkText & vbCrLf
                    For j = 0 To Sys.Point - 1
                        Dim Re As Double
                        Dim Im As Double
                        Dim wkRe As Double
                        Dim wkIm As Double
                        Dim wkfrq As Double
                        Dim Wkz As COMPLEX

                        wkfrq = Mkr(j, 0).frq
                        wkText = wkText & wkfrq.ToString & ","
                        ' Admittance is reached in two steps. The coefficient first goes to
                        ' impedance, then YtoZ is applied to that impedance, and its result fills
                        ' the G and B columns.
                        cmn.GammatoZ(Mkr(j, i).Re, Mkr(j, i).Im, Re, Im)
                        cmn.YtoZ(Re, Im, wkRe, wkIm)
                        ' In the admittance case, normalisation uses CalComp.Cmpl with Zo, not
                        ' Cdev as in the impedance case.
                        If Mkr(0, i).Norm = True Then
                            Wkz.Re = wkRe
                            Wkz.Im = wkIm
                            Wkz = cmp.Cmpl(Wkz, Mr_Smith_common.Zo)
                            wkRe = Wkz.Re
                            wkIm = Wkz.Im
                        End If
                        wkText = wkText & wkRe.ToString & "," & wkIm.ToString
                        wkText = wkText & vbCrLf

                    Next
                Case mkS
                    wkText = wkText & "Mag" & i.ToString & ",Phase" & i.ToString
                    wkText = wkText & vbCrLf
                    For j = 0 To Sys.Point - 1
                        Dim Re As Double
                        Dim Im As Double
                        Dim wkfrq As Double
                        wkfrq = Mkr(j, 0).frq
                        wkText = wkText & wkfrq.ToString & ","

                        ' Rtheta's two outputs fill the Mag and Phase columns directly. No
                        ' normalisation applies to this type.
                        cmn.Rtheta(Mkr(j, i).Re, Mkr(j, i).Im, Re, Im)
                        wkText = wkText & Re.ToString & "," & Im.ToString
                        wkText = wkText & vbCrLf

                    Next
                Case mkG
                    wkText = wkText & "Re" & i.ToString & ",Im" & i.ToString
                    wkText = wkText & vbCrLf
                    For j = 0 To Sys.Point - 1
                        Dim Re As Double
                        Dim Im As Double
                        Dim wkfrq As Double
                        wkfrq = Mkr(j, 0).frq
                        wkText = wkText & wkfrq.ToString & ","
                        ' This type writes the stored coefficient unchanged.
                        Re = Mkr(j, i).Re
                        Im = Mkr(j, i).Im
                        wkText = wkText & Re.ToString & "," & Im.ToString
                        wkText = wkText & vbCrLf

                    Next
                Case mkW
                    wkText = wkText & "SWR" & i.ToString & ",Phase" & i.ToString
                    wkText = wkText & vbCrLf
                    For j = 0 To Sys.Point - 1
                        Dim Re As Double
                        Dim Im As Double
                        Dim wkfrq As Double
                        Dim SWR As Double
                        Dim wkGamma As COMPLEX

                        wkfrq = Mkr(j, 0).frq
                        wkText = wkText & wkfrq.ToString & ","

                        wkGamma.Re = Mkr(j, i).Re
                        wkGamma.Im = Mkr(j, i).Im
                        ' The SWR column comes from GammatoSWR on the raw coefficient. Rtheta is
                        ' then called only for its second output, which fills the Phase column;
                        ' its first output is not written.
                        SWR = cmn.GammatoSWR(wkGamma)
                        cmn.Rtheta(Mkr(j, i).Re, Mkr(j, i).Im, Re, Im)
                        wkText = wkText & SWR.ToString & "," & Im.ToString
                        wkText = wkText & vbCrLf

                    Next
            End Select
        End If


        GenSelectedMkrCsv = wkText
    End Function
    ''' <summary>
    ''' Returns every marker from 0 to LastMarker side by side as tab-separated text, one row per
    ''' sweep point. For example, with LastMarker = 1, a Z marker 0 and an S marker 1, the header is
    ''' "frequency", R0, X0, Mag1, Phase1 joined by tabs. Each data row then carries the frequency
    ''' plus four values. The conversions match GenSelectedMkrCsv case by case.
    ''' </summary>
    Private Function GenAllMkrTsv() As String
        Dim cmn As New Mr_Smith_common
        Dim cmp As New CalComp
        Dim i As Integer
        Dim j As Integer

        Dim LastMkr As Integer
        Dim WkText As String = ""

        ' LastMarker is copied once, so the header and data loops agree on the column count.
        LastMkr = LastMarker

        WkText = WkText & "frequency" & vbTab


        ' This header loop must emit its columns in the same marker order and type choice as the
        ' data loop below, or the labels will not line up with the values.
        For j = 0 To LastMkr
            Select Case Mkr(0, j).Tp
                Case mkZ
                    WkText = WkText & "R" & j.ToString & vbTab & "X" & j.ToString
                Case mkY
                    WkText = WkText & "G" & j.ToString & vbTab & "B" & j.ToString
                Case mkS
                    WkText = WkText & "Mag" & j.ToString & vbTab & "Phase" & j.ToString
                Case mkG
                    WkText = WkText & "Re" & j.ToString & vbTab & "Im" & j.ToString
                Case mkW
                    WkText = WkText & "SWR" & j.ToString & vbTab & "Phase" & j.ToString
            End Select
            ' A tab goes after every marker except the last, which ends the line instead. A Tp
            ' matching no case still gets its separator.
            If j = LastMkr Then
                WkText = WkText & vbCrLf
            Else
                WkText = WkText & vbTab
            End If
        Next

        ' Row i is a sweep point, and j is the marker index inside each row. This is the reverse
        ' of the index naming used in GenSelectedMkrCsv.
        For i = 0 To Sys.Point - 1
            Dim Re As Double
            Dim Im As Double
            Dim WkZ As COMPLEX
            Dim WkRe As Double
            Dim WkIm As Double
            Dim wkfrq As Double
            Dim SWR As Double
            Dim wkZ2 As COMPLEX
            ' The row's frequency is taken from marker 0 at this point.
            wkfrq = Mkr(i, 0).frq
            WkText = WkText & wkfrq.ToString & vbTab


            For j = 0 To LastMkr
                ' The type and Norm flag are read from point 0 of marker j, the same source the
                ' header loop used.
                Select Case Mkr(0, j).Tp
                    Case mkZ
                        cmn.GammatoZ(Mkr(i, j).Re, Mkr(i, j).Im, Re, Im)
                        If Mkr(0, j).Norm Then
                            WkZ.Re = Re
                            WkZ.Im = Im
                            WkZ = cmp.Cdev(WkZ, Mr_Smith_common.Zo)
                            Re = WkZ.Re
                            Im = WkZ.Im
                        End If

                        WkText = WkText & Re.ToString & vbTab & Im.ToString
                    Case mkY
                        cmn.GammatoZ(Mkr(i, j).Re, Mkr(i, j).Im, Re, Im)
                        cmn.YtoZ(Re, Im, WkRe, WkIm)
                        If Mkr(0, j).Norm Then
                            wkZ2.Re = WkRe
                            wkZ2.Im = WkIm
                            wkZ2 = cmp.Cmpl(wkZ2, Mr_Smith_common.Zo)
                            WkRe = wkZ2.Re
                            WkIm = wkZ2.Im
                        End If
                        WkText = WkText & WkRe.ToString & vbTab & WkIm.ToString
                    Case mkS
                        cmn.Rtheta(Mkr(i, j).Re, Mkr(i, j).Im, Re, Im)
                        WkText = WkText & Re.ToString & vbTab & Im.ToString
                    Case mkG
                        Re = Mkr(i, j).Re
                        Im = Mkr(i, j).Im
                        WkText = WkText & Re.ToString & vbTab & Im.ToString
                    ' wkZ2 is reused here as a scratch pair for the coefficient. It holds nothing
                    ' from the admittance case.
                    Case mkW
                        wkZ2.Re = Mkr(i, j).Re
                        wkZ2.Im = Mkr(i, j).Im
                        SWR = cmn.GammatoSWR(wkZ2)
                        cmn.Rtheta(Mkr(i, j).Re, Mkr(i, j).Im, Re, Im)
                        WkText = WkText & SWR.ToString & vbTab & Im.ToString
                End Select
                If j = LastMkr Then
                    WkText = WkText & vbCrLf
                Else
                    WkText = WkText & vbTab
                End If
            Next
        Next
        GenAllMkrTsv = WkText
    End Function
    ''' <summary>
    ''' Same layout and conversions as GenAllMkrTsv, with commas in place of tabs. The two functions
    ''' must be changed together to stay column-compatible.
    ''' </summary>
    Private Function GenAllMkrCsv() As String
        Dim cmn As New Mr_Smith_common
        Dim cmp As New CalComp
        Dim i As Integer
        Dim j As Integer

        Dim LastMkr As Integer
        Dim WkText As String = ""

        LastMkr = LastMarker

        WkText = WkText & "frequency" & ","


        ' One label pair per marker, in the same order as the data columns written below.
        For j = 0 To LastMkr
            Select Case Mkr(0, j).Tp
                Case mkZ
                    WkText = WkText & "R" & j.ToString & "," & "X" & j.ToString

                Case mkY
                    WkText = WkText & "G" & j.ToString & "," & "B" & j.ToString
                Case mkS
                    WkText = WkText & "Mag" & j.ToString & "," & "Phase" & j.ToString
                Case mkG
                    WkText = WkText & "Re" & j.ToString & "," & "Im" & j.ToString
                Case mkW
                    WkText = WkText & "SWR" & j.ToString & "," & "Phase" & j.ToString
            End Select
            If j = LastMkr Then
                WkText = WkText & vbCrLf
            Else
                WkText = WkText & ","
            End If
        Next

        ' Each pass writes one sweep point: the frequency followed by a value pair for every
        ' marker.
        For i = 0 To Sys.Point - 1
            Dim Re As Double
            Dim Im As Double
            Dim WkZ As COMPLEX
            Dim WkRe As Double
            Dim WkIm As Double
            Dim wkfrq As Double
            Dim SWR As Double
            Dim wkZ2 As COMPLEX
            wkfrq = Mkr(i, 0).frq
            WkText = WkText & wkfrq.ToString & ","


            For j = 0 To LastMkr
                Select Case Mkr(0, j).Tp
                    Case mkZ
                        cmn.GammatoZ(Mkr(i, j).Re, Mkr(i, j).Im, Re, Im)
                        If Mkr(0, j).Norm Then
                            WkZ.Re = Re
                            WkZ.Im = Im
                            WkZ = cmp.Cdev(WkZ, Mr_Smith_common.Zo)
                            Re = WkZ.Re
                            Im = WkZ.Im
                        End If

                        WkText = WkText & Re.ToString & "," & Im.ToString

                    Case mkY
                        cmn.GammatoZ(Mkr(i, j).Re, Mkr(i, j).Im, Re, Im)
                        cmn.YtoZ(Re, Im, WkRe, WkIm)
                        If Mkr(0, j).Norm Then
                            wkZ2.Re = WkRe
                            wkZ2.Im = WkIm
                            wkZ2 = cmp.Cmpl(wkZ2, Mr_Smith_common.Zo)
                            WkRe = wkZ2.Re
                            WkIm = wkZ2.Im
                        End If
                        WkText = WkText & WkRe.ToString & "," & WkIm.ToString
                    Case mkS
                        cmn.Rtheta(Mkr(i, j).Re, Mkr(i, j).Im, Re, Im)
                        WkText = WkText & Re.ToString & "," & Im.ToString
                    Case mkG
                        Re = Mkr(i, j).Re
                        Im = Mkr(i, j).Im
                        WkText = WkText & Re.ToString & "," & Im.ToString
                    Case mkW
                        wkZ2.Re = Mkr(i, j).Re
                        wkZ2.Im = Mkr(i, j).Im
                        SWR = cmn.GammatoSWR(wkZ2)
                        cmn.Rtheta(Mkr(i, j).Re, Mkr(i, j).Im, Re, Im)
                        WkText = WkText & SWR.ToString & "," & Im.ToString
                End Select
                If j = LastMkr Then
                    WkText = WkText & vbCrLf
                Else
                    WkText = WkText & ","
                End If
            Next
        Next
        GenAllMkrCsv = WkText
    End Function

    ''' <summary>
    ''' Puts the operation records on the clipboard in two formats at once. The CSV text goes in as
    ''' a byte stream under the comma-separated-value format, and the TSV text goes in as plain
    ''' text. A pasting application picks whichever format it reads. The result is set to True
    ''' before the clipboard call and is never changed, so an exception from the clipboard
    ''' propagates instead of returning False.
    ''' </summary>
    Private Function OpeCord2ClipboardMain() As Boolean
        Dim Cord_str_Tsv As String
        Dim Cord_str_Csv As String
        Cord_str_Tsv = ""
        Cord_str_Csv = ""
        Cord_str_Tsv = GenOperationRecordsTSV()
        Cord_str_Csv = GenOperationRecordsCsv()

        OpeCord2ClipboardMain = True


        ' Set Tab Separated Value
        ' String ⇒ Clipboard ⇒
        ' MemoryStream with CSV binary ⇒ DataObject ⇒ Clipboard
        'make byte array from csv string
        Dim ByteArray() As Byte = System.Text.Encoding.Default.GetBytes(Cord_str_Csv)
        'make memory stream from this byte array
        Dim ms As New MemoryStream(ByteArray)

        ' A single DataObject carries both formats, so one SetDataObject call publishes them
        ' together. Two separate clipboard writes would each replace the previous contents.
        Dim dataObj As New DataObject

        'set csv format data
        dataObj.SetData(DataFormats.CommaSeparatedValue, ms)

        'set text (Tsv)
        dataObj.SetData(DataFormats.Text, Cord_str_Tsv)

        ' The object is placed without the keep-after-exit option, so availability after the
        ' program closes depends on Windows Forms defaults.
        Clipboard.SetDataObject(dataObj)


    End Function
    ''' <summary>
    ''' Returns a three-column table with one row per marker from 0 to LastMarker. The columns are
    ''' the marker number, its target marker (Operand), and a description of how the marker was
    ''' made.
    ''' </summary>
    Private Function GenOperationRecordsTSV() As String
        Dim i As Integer
        Dim LastMkr As Integer
        Dim wkSTR As String

        LastMkr = LastMarker

        wkSTR = "mkr num" & vbTab & "target mkr num" & vbTab & "operation" & vbCrLf
        For i = 0 To LastMkr
            ' An Operand of 255 is shown as "deleted" instead of a number. Every other value is
            ' printed as it is.
            If (Mkr(0, i).Operand = 255) Then
                wkSTR = wkSTR & i.ToString & vbTab & "deleted" & vbTab
            Else
                wkSTR = wkSTR & i.ToString & vbTab & Mkr(0, i).Operand.ToString & vbTab
            End If

            ' Known operation codes get fixed English labels. Any other operation falls back to
            ' the marker's own Txt, which covers markers produced by other operations.
            Select Case Mkr(0, i).Operation
                Case opNew
                    wkSTR = wkSTR & "New marker"
                Case opNop
                    wkSTR = wkSTR & "Non operation"

                Case opMouse
                    wkSTR = wkSTR & "New marker(by Mouse)"
                Case opRX
                    wkSTR = wkSTR & "New marker(inported by R+jX)"
                Case opGB
                    wkSTR = wkSTR & "New marker(inported by G+jB)"
                Case opMagPhase
                    wkSTR = wkSTR & "New marker(inported by Mag∠phase)"
                Case Else
                    wkSTR = wkSTR & Mkr(0, i).Txt

            End Select
            wkSTR = wkSTR & vbCrLf
        Next
        Return wkSTR
    End Function
    ''' <summary>
    ''' Returns the operation records as a single CSV line. The line starts with an empty field,
    ''' then gives an Operand, Txt pair for each marker. For example, two markers with Operand 0 and
    ''' Txt "Imp" give ",0,Imp,0,Imp" plus a line break. Only the first field is left empty, so
    ''' there is no header row.
    ''' </summary>
    Private Function GenOperationRecordsCsv() As String
        Dim i As Integer
        Dim LastMkr As Integer
        Dim wkSTR As String

        LastMkr = LastMarker
        wkSTR = ""
        wkSTR = wkSTR & ","
        For i = 0 To LastMkr
            wkSTR = wkSTR & Mkr(0, i).Operand.ToString & "," & Mkr(0, i).Txt

            If i = LastMkr Then
                wkSTR = wkSTR & vbCrLf
            Else
                wkSTR = wkSTR & ","
            End If
        Next
        Return wkSTR
    End Function

    ''' <summary>
    ''' Imports a marker from clipboard text whose header labels name the data form. The first
    ''' letter of the last header picks how the final two columns become a reflection coefficient.
    ''' The function returns False on empty clipboard text, on a failed parse or invalid header, or
    ''' when CheckFrqPointsOfClipBoadSMT rejects the sweep.
    ''' </summary>
    Private Function ImportMkrFromclipBoardSMT(ByVal Fmode As Short) As Boolean
        'SMT形式
        Dim cmn As New UTL1
        Dim Mcmn As New Mr_Smith_common
        Dim MkCmn As New Mr_Smith_Marker
        Dim Dmode As Short = 0
        ' The buffer gets Imax + 1 = 66 columns and MaxPoint + 1 rows. The value pair is read from
        ' columns Imax - 1 and Imax, that is 64 and 65.
        Dim Imax As Integer = 65
        Dim JMax As Integer = MaxPoint
        Dim DatStr As String
        Dim Sts As Boolean
        Dim Buf As ConvCsvOfClipBoard
        Dim frq As Double
        Dim Re As Double
        Dim Im As Double
        Dim ImpType As Integer
        Dim ReFlectionCoeff As Double
        Dim ImFlectionCoeff As Double
        Dim ReImpedense As Double
        Dim ImImpedense As Double

        Dim k As Integer
        ReDim Buf.Table(JMax, Imax)
        ReDim Buf.Header(Imax)
        Buf.imax = Imax
        Buf.jmax = JMax

        DatStr = GetDatFromClipBoard(Sts)

        ' This is the only path that skips the menu and chart refresh at the end.
        If DatStr = "" Then
            ImportMkrFromclipBoardSMT = False
            Exit Function
        End If

        ' Dmode 0 is passed as the parse mode here, while the CSV import passes 1. Both the parse
        ' result and Buf.ValidHeader must hold before any marker is written.
        If ConvStr2Tbl(Dmode, DatStr, Buf) And Buf.ValidHeader = True Then
            ImportMkrFromclipBoardSMT = True

            ' The sweep check result replaces the True set just above. Markers are written only if
            ' the pasted frequencies pass this check.
            ImportMkrFromclipBoardSMT = CheckFrqPointsOfClipBoadSMT(Dmode, Buf)
            If ImportMkrFromclipBoardSMT = True Then
                ' IncrimentMrkIndex runs before ActiveMarker is read from LastMarker. Any change
                ' it makes to LastMarker therefore decides which slot receives the data.
                If MkrSetSts.Clear = False Then
                    MkCmn.IncrimentMrkIndex()
                End If
                ActiveMarker = LastMarker
                ' Rows 0 to Sys.Point - 1 are read, so the current sweep length, not the pasted
                ' row count, limits the import.
                For k = 0 To Sys.Point - 1
                    frq = Buf.Table(k, 0)
                    Re = Buf.Table(k, Buf.imax - 1)
                    Im = Buf.Table(k, Buf.imax)

                    Select Case Buf.Header(Buf.imax).Substring(0, 1)
                        Case "X"
                            ImpType = 0
                            ' When ValChk rejects the real part, 1e-12 is put in its place before
                            ' conversion.
                            If cmn.ValChk(Re) = False Then
                                Re = 0.000000000001
                            End If
                            Call Mcmn.ZtoGamma(Re, Im, ReFlectionCoeff, ImFlectionCoeff)
                        Case "B"
                            ImpType = 1
                            If cmn.ValChk(Re) = False Then
                                Re = 0.000000000001
                            End If
                            ' The pasted G and B pair goes through YtoZ to get impedance, then
                            ' through ZtoGamma, reversing the export's two-step path.
                            Call Mcmn.YtoZ(Re, Im, ReImpedense, ImImpedense)
                            Call Mcmn.ZtoGamma(ReImpedense, ImImpedense, ReFlectionCoeff, ImFlectionCoeff)
                        Case "I"
                            ImpType = 3
                            ReFlectionCoeff = Re
                            ImFlectionCoeff = Im
                        Case "P"
                            Select Case Buf.Header(Buf.imax - 1).Substring(0, 1)
                                Case "M"
                                    ImpType = 2
                                    Call Mcmn.XY(Re, Im, ReFlectionCoeff, ImFlectionCoeff)
                                Case "S"
                                    ImpType = 4
                                    ' SWR is first turned into a coefficient magnitude by
                                    ' SWRtoGamma. That magnitude and the pasted phase then go
                                    ' through XY, as in the Mag/Phase case.
                                    ReImpedense = Mcmn.SWRtoGamma(Re)
                                    Call Mcmn.XY(ReImpedense, Im, ReFlectionCoeff, ImFlectionCoeff)

                            End Select
                    End Select
                    ' Each point of the new marker is written with fixed defaults: checked, not
                    ' normalised, operation opNew, operand 0, text "Imp". The pasted frequency
                    ' also overwrites the shared frequency array at that point.
                    Mkr(k, LastMarker).Check = True
                    Mkr(k, LastMarker).frq = frq
                    Mr_Smith_common.frequency(k) = frq
                    Mkr(k, LastMarker).Im = ImFlectionCoeff
                    Mkr(k, LastMarker).LenTxt = 0
                    Mkr(k, LastMarker).Norm = False
                    Mkr(k, LastMarker).OpeParam.Im = 0
                    Mkr(k, LastMarker).OpeParam.Re = 0
                    Mkr(k, LastMarker).Operand = 0
                    Mkr(k, LastMarker).Operation = opNew
                    Mkr(k, LastMarker).Re = ReFlectionCoeff
                    Mkr(k, LastMarker).Tp = ImpType
                    Mkr(k, LastMarker).Txt = "Imp"
                Next
                ActiveMarker = LastMarker
                MkrSetSts.Clear = False
                MkrSetSts.Command = 0
                MkrSetSts.EndStatus = True
                MkrSetSts.FirstClick = False
                ' MarkerType takes the ImpType of the last row processed, which is the same for
                ' every row because the headers do not change per row.
                MkrSetSts.MarkerType = ImpType
                MkrSetSts.MousePoint.Im = 0
                MkrSetSts.MousePoint.Re = 0
            End If
        Else

            ImportMkrFromclipBoardSMT = False
        End If

        ' The refresh below runs whether or not the import succeeded, once clipboard text was
        ' found.
        Markers.Visible = True
        MarkerType.Visible = True

        Call Mcmn.InitMainMenuEnable()
        Call EnableMainMenu()
        Call EnableContextMenu()
        Call RenewalMarkerList()

        ' Scrn.Init is set before InitChart so the chart is rebuilt and not just redrawn.
        Scrn.Init = True
        Call InitChart()
    End Function
    ''' <summary>
    ''' Imports a marker from clipboard CSV. Here the caller's Dmode, not a header letter, chooses
    ''' the data form, using the same ImpType codes as the SMT import. Fmode chooses whether the
    ''' pasted sweep must match the current one (0) or replaces it (1). Any other Fmode skips both
    ''' branches and imports against the current sweep.
    ''' </summary>
    Private Function ImportMkrFromclipBoardCSV(ByVal Fmode As Short,
                                               ByVal Dmode As Short) As Boolean
        Dim cmn As New UTL1
        Dim Mcmn As New Mr_Smith_common
        Dim MkCmn As New Mr_Smith_Marker
        Dim Sts As Boolean

        Dim Type As Short = 1
        Dim Buf As ConvCsvOfClipBoard
        Dim Imax As Integer = 65
        Dim JMax As Integer = MaxPoint
        Dim DatStr As String
        Dim frq As Double
        Dim Re As Double
        Dim Im As Double
        Dim ImpType As Integer
        Dim ReFlectionCoeff As Double
        Dim ImFlectionCoeff As Double
        Dim ReImpedense As Double
        Dim ImImpedense As Double

        Dim j As Short
        Dim k As Integer

        ReDim Buf.Table(JMax, Imax)
        ReDim Buf.Header(Imax)
        Buf.imax = Imax
        Buf.jmax = JMax

        DatStr = GetDatFromClipBoard(Sts)
        If DatStr = "" Then
            ImportMkrFromclipBoardCSV = False
            Exit Function
        End If

        ' Parse mode 1 is used. Unlike the SMT import, no header validity check gates the import.
        If ConvStr2Tbl(Type, DatStr, Buf) Then
            ImportMkrFromclipBoardCSV = True


            Select Case Fmode
                Case 0 'POINTS CHK
                    ' The row count must equal Sys.Point. Each frequency must then match the
                    ' current sweep exactly, with no tolerance for rounding in the pasted text.
                    ' The first mismatch reports an error and stops the import.
                    If Sys.Point <> Buf.LastFrq Then
                        Call DskErrMsg(Msg.LoadMkrErrMsg8, Msg.LoadMkrErrMsg3)
                        ImportMkrFromclipBoardCSV = False
                    Else
                        For j = 0 To Sys.Point - 1
                            If Mr_Smith_common.frequency(j) <> Buf.Table(j, 0) Then
                                Call DskErrMsg(Msg.LoadMkrErrMsg8, Msg.LoadMkrErrMsg6)
                                ImportMkrFromclipBoardCSV = False
                                Exit For
                            End If
                        Next
                    End If
                ' Fmode 1 adopts the pasted sweep. LastFrq is the number of rows read.
                Case 1 'Non CHK
                    ' The pasted sweep replaces the current one. FrqSweep is set only when there
                    ' is more than one point, and the frequency array is resized to exactly
                    ' Sys.Point entries before it is refilled.
                    Sys.Point = Buf.LastFrq
                    If Sys.Point > 1 Then
                        Sys.FrqSweep = True
                    Else
                        Sys.FrqSweep = False
                    End If
                    ReDim Mr_Smith_common.frequency(Sys.Point - 1)
                    For j = 0 To Sys.Point - 1
                        Mr_Smith_common.frequency(j) = Buf.Table(j, 0)
                    Next
                    ' The active frequency becomes the middle point plus one. Math.Round rounds
                    ' halves to even, so 11 points give Round(5.5) + 1 = 7, and 9 points give
                    ' Round(4.5) + 1 = 5.
                    Active_frq = CInt(Round(Sys.Point / 2) + 1)
                    ' The start and stop frequencies are taken from the first and last pasted
                    ' rows. The pasted order is not checked.
                    Sys.StartFrq = Mr_Smith_common.frequency(0)
                    Sys.StopFrq = Mr_Smith_common.frequency(Sys.Point - 1)

            End Select

            ' This reads the result as set by the branch above, so a failed sweep check leaves
            ' every marker unchanged.
            If ImportMkrFromclipBoardCSV = True Then
                If MkrSetSts.Clear = False Then
                    MkCmn.IncrimentMrkIndex()
                End If
                ActiveMarker = LastMarker
                For k = 0 To Sys.Point - 1
                    frq = Buf.Table(k, 0)
                    Re = Buf.Table(k, Buf.imax - 1)
                    Im = Buf.Table(k, Buf.imax)

                    ' A Dmode value outside 0 to 4 sets no ImpType or coefficient. The values left
                    ' from the previous row, or 0 on the first row, are written instead.
                    Select Case Dmode
                        Case 0 'Z
                            ImpType = 0
                            If cmn.ValChk(Re) = False Then
                                Re = 0.000000000001
                            End If
                            Call Mcmn.ZtoGamma(Re, Im, ReFlectionCoeff, ImFlectionCoeff)
                        Case 1 'Y
                            ImpType = 1
                            If cmn.ValChk(Re) = False Then
                                Re = 0.000000000001
                            End If
                            Call Mcmn.YtoZ(Re, Im, ReImpedense, ImImpedense)
                            Call Mcmn.ZtoGamma(ReImpedense, ImImpedense, ReFlectionCoeff, ImFlectionCoeff)
                        Case 3 'I
                            ImpType = 3
                            ReFlectionCoeff = Re
                            ImFlectionCoeff = Im
                        Case 2
                            ImpType = 2
                            Call Mcmn.XY(Re, Im, ReFlectionCoeff, ImFlectionCoeff)
                        Case 4
                            ImpType = 4
                            ReImpedense = Mcmn.SWRtoGamma(Re)
                            Call Mcmn.XY(ReImpedense, Im, ReFlectionCoeff, ImFlectionCoeff)
                    End Select
                    ' These are the same per-point defaults as the SMT import, so markers from
                    ' either path look alike to the rest of the program.
                    Mkr(k, LastMarker).Check = True
                    Mkr(k, LastMarker).frq = frq
                    Mr_Smith_common.frequency(k) = frq
                    Mkr(k, LastMarker).Im = ImFlectionCoeff
                    Mkr(k, LastMarker).LenTxt = 0
                    Mkr(k, LastMarker).Norm = False
                    Mkr(k, LastMarker).OpeParam.Im = 0
                    Mkr(k, LastMarker).OpeParam.Re = 0
                    Mkr(k, LastMarker).Operand = 0
                    Mkr(k, LastMarker).Operation = opNew
                    Mkr(k, LastMarker).Re = ReFlectionCoeff
                    Mkr(k, LastMarker).Tp = ImpType
                    Mkr(k, LastMarker).Txt = "Imp"
                Next
                ActiveMarker = LastMarker
                MkrSetSts.Clear = False
                MkrSetSts.Command = 0
                MkrSetSts.EndStatus = True
                MkrSetSts.FirstClick = False
                MkrSetSts.MarkerType = ImpType
                MkrSetSts.MousePoint.Im = 0
                MkrSetSts.MousePoint.Re = 0
            End If
        Else
            ImportMkrFromclipBoardCSV = False
        End If

        ' As in the SMT import, the menus, marker list and chart are refreshed even when the
        ' import returned False.
        Markers.Visible = True
        MarkerType.Visible = True

        Call Mcmn.InitMainMenuEnable()
        Call EnableMainMenu()
        Call EnableContextMenu()
        Call RenewalMarkerList()

        Scrn.Init = True
        Call InitChart()
    End Function


End Class
