''' <summary>
''' Applies one circuit element or transmission line, chosen by ParamRotate.Mode, to a stored marker
''' point at every frequency, draws the resulting move, and keeps the moved points. It also converts
''' between the value text and a scroll count, and saves the result as a new labelled marker. For
''' each frequency, SetRotateDraw first calls InitTmp, which loads the starting point into
''' Mr_Smith_common.Tmp(0) and copies it to Tmp(1). It then calls one Draw routine, which writes the
''' moved point into Mr_Smith_common.Tmp(1) and, for line modes, the line values into Tmp(2).
''' Finally it copies Tmp(1) into this class's own Tmp(i). The RotateNewMarker routines run after
''' that and read Tmp(frq) to build the saved marker. Resistor, inductor and capacitor counts step
''' through the E12 series, 12 steps per decade; the other counts step linearly by CounterConst.
''' </summary>
Public Class Rotation
    ''' <summary>
    ''' Holds one moved point per frequency index, 0 to 1999, so Sys.Point can be at most 2000. It
    ''' is separate from Mr_Smith_common.Tmp, which only holds the scratch slots 0 to 2 for the
    ''' point currently being processed.
    ''' </summary>
    Friend Shared Tmp(1999) As COMPLEX

    ''' <summary>
    ''' Clamps ScrollCount to CInt(Min) through CInt(Max), beeps when it had to clamp, and reports
    ''' that in Over; callers rewrite their text only when Over is set. When a caller passes a
    ''' Double or a local Double by reference, the value comes back converted to Integer whether or
    ''' not it was clamped. For example, 12345.6 against ±10000 becomes 10000 with Over set.
    ''' </summary>
    Public Sub CheckCount(ByRef ScrollCount As Integer, Max As Double, Min As Double, ByRef Over As Boolean)
        Dim Temp As Integer = ScrollCount


        If (Temp > CInt(Max)) Then
            Beep()
            ScrollCount = CInt(Max)
            Over = True
        ElseIf (Temp < CInt(Min)) Then
            Beep()
            ScrollCount = CInt(Min)
            Over = True
        Else
            Over = False
        End If

    End Sub


    ''' <summary>
    ''' Returns the size of one scroll step for the current mode; Re selects the impedance step for
    ''' the line modes. With Zo.Re = 50, opSerialX and opPararelZ give 5, while opPararelX and
    ''' opSerialY give 1/50/10 = 0.002. Modes not listed leave the function at its default of 0.
    ''' </summary>
    Friend Function CounterConst(Re As Boolean) As Double
        Dim UTL2 As New UTL2


        Dim lam As Double


        Select Case (Mr_Smith_common.ParamRotate.Mode)
            Case opSerialX, opPararelZ
                CounterConst = Mr_Smith_common.Zo.Re / 10
            Case opPararelX, opSerialY
                CounterConst = 1 / Mr_Smith_common.Zo.Re / 10
            ' For lines, Re = True steps the impedance by Zo.Re/10. Re = False steps the length
            ' instead: by Lamda2 of the centre frequency divided by 1000 here, by 0.005 for
            ' opConnTL_l, and by 1 for opConnTL_d.
            Case opConnTL_m
                If (Re) Then
                    CounterConst = Mr_Smith_common.Zo.Re / 10
                Else
                    lam = Mr_Smith_common.Sys.CenterFrq
                    CounterConst = UTL2.Lamda2(lam) / 1000
                End If
            Case opConnTL_l
                If (Re) Then
                    CounterConst = Mr_Smith_common.Zo.Re / 10
                Else
                    CounterConst = 0.005
                End If

            Case opConnTL_d
                If (Re) Then
                    CounterConst = Mr_Smith_common.Zo.Re / 10
                Else
                    CounterConst = 1
                End If

        End Select


    End Function

    ''' <summary>
    ''' Handles opConnTL_m, where Elvalue2 is used as the line length without any scaling. plotLine
    ''' starts from Tmp(0) and returns the end point in Result; the line impedance and length go
    ''' into Tmp(2) so later code can read the line back.
    ''' </summary>
    Private Sub DrawExtention(Lo As Boolean, ByRef PlotAria As Bitmap, frequency As Double)
        Dim Smith As New Mr_Smith_common
        Dim UTL1 As New UTL1
        Dim Elvalue2 As Double
        Dim Plot_Graph As New Plot_Graph
        Dim Marker As COMPLEX
        Dim L As COMPLEX
        Dim Result As COMPLEX
        Dim Chart As New Draw_Chart

        Marker.Re = Mr_Smith_common.Tmp(0).Re
        Marker.Im = Mr_Smith_common.Tmp(0).Im

        L.Re = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue, Nothing)
        L.Im = 0
        Elvalue2 = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue2, Nothing)

        ' The colour index ActiveMarker Mod 16 + 1 always falls between 1 and 16. Result is only
        ' meaningful after this call has filled it in.
        Plot_Graph.plotLine(Lo, PlotAria, Marker, Result, L, Elvalue2, frequency, 800, Mr_Smith_common.ActiveMarker Mod 16 + 1, 1)
        Mr_Smith_common.Tmp(1).Re = Result.Re
        Mr_Smith_common.Tmp(1).Im = Result.Im

        Mr_Smith_common.Tmp(2).Re = L.Re
        Mr_Smith_common.Tmp(2).Im = Elvalue2

        Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 100)

    End Sub

    ''' <summary>
    ''' Handles opConnTL_d, where Elvalue2 is in degrees. The length becomes the wavelength divided
    ''' by the square root of Ep, times degrees/360. For example, with Lamda(F)/√Ep = 0.3 and 90
    ''' degrees, the length is 0.075.
    ''' </summary>
    Private Sub DrawExtentionP(Lo As Boolean, ByRef PlotAria As Bitmap, frequency As Double)
        Dim Smith As New Mr_Smith_common
        Dim UTL1 As New UTL1
        Dim Elvalue2 As Double
        Dim UTL2 As New UTL2
        Dim Plot_Graph As New Plot_Graph
        Dim Marker As COMPLEX
        Dim L As COMPLEX
        Dim Result As COMPLEX
        Dim F As Double
        Dim Chart As New Draw_Chart

        ' The length is computed at the active frequency, not at the frequency argument. Every
        ' point therefore gets the same physical length, and only plotLine sees the per-point
        ' frequency.
        F = Mr_Smith_common.frequency(Mr_Smith_common.Active_frq)

        Marker.Re = Mr_Smith_common.Tmp(0).Re
        Marker.Im = Mr_Smith_common.Tmp(0).Im

        L.Re = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue, Nothing)
        L.Im = 0
        Elvalue2 = UTL2.Lamda(F) / Math.Sqrt(Mr_Smith_common.Ep) * UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue2, Nothing) / 360

        Plot_Graph.plotLine(Lo, PlotAria, Marker, Result, L, Elvalue2, frequency, 800, Mr_Smith_common.ActiveMarker Mod 16 + 1, 1)
        Mr_Smith_common.Tmp(1).Re = Result.Re
        Mr_Smith_common.Tmp(1).Im = Result.Im

        Mr_Smith_common.Tmp(2).Re = L.Re
        Mr_Smith_common.Tmp(2).Im = Elvalue2

        Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 100)


    End Sub

    ''' <summary>
    ''' Handles opConnTL_l, where Elvalue2 counts wavelengths. The length is Elvalue2 times
    ''' Lamda(F)/√Ep, with F taken at the active frequency, as in DrawExtentionP.
    ''' </summary>
    Private Sub DrawExtentionW(Lo As Boolean, ByRef PlotAria As Bitmap, frequency As Double)
        Dim Smith As New Mr_Smith_common
        Dim UTL1 As New UTL1
        Dim Elvalue2 As Double
        Dim UTL2 As New UTL2
        Dim Plot_Graph As New Plot_Graph
        Dim Marker As COMPLEX
        Dim L As COMPLEX
        Dim Result As COMPLEX
        Dim F As Double
        Dim Chart As New Draw_Chart

        F = Mr_Smith_common.frequency(Mr_Smith_common.Active_frq)

        Marker.Re = Mr_Smith_common.Tmp(0).Re
        Marker.Im = Mr_Smith_common.Tmp(0).Im

        L.Re = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue, Nothing)
        L.Im = 0
        Elvalue2 = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue2, Nothing) * (UTL2.Lamda(F) / Math.Sqrt(Mr_Smith_common.Ep))

        Plot_Graph.plotLine(Lo, PlotAria, Marker, Result, L, Elvalue2, frequency, 800, Mr_Smith_common.ActiveMarker Mod 16 + 1, 1)
        Mr_Smith_common.Tmp(1).Re = Result.Re
        Mr_Smith_common.Tmp(1).Im = Result.Im

        Mr_Smith_common.Tmp(2).Re = L.Re
        Mr_Smith_common.Tmp(2).Im = Elvalue2

        Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 100)

    End Sub


    ''' <summary>
    ''' Shunt susceptance step. Tmp(0) holds an admittance here because InitTmp loaded it in
    ''' admittance form. The conductance is kept, the susceptance is replaced by Im, and the result
    ''' is converted to impedance with YtoZ before it is marked. Only the active point (L) draws the
    ''' arc.
    ''' </summary>
    Public Sub DrawParallel_jB(L As Boolean, ByRef PlotAria As Bitmap, Im As Double)

        Dim Smith As New Mr_Smith_common
        Dim Re As Double
        Dim X As Double
        Dim Plot_Graph As New Plot_Graph
        Dim Chart As New Draw_Chart

        If (L) Then Plot_Graph.plotB(PlotAria, Mr_Smith_common.Tmp(0).Re, Mr_Smith_common.Tmp(0).Im, Im, Mr_Smith_common.ActiveMarker Mod 16 + 1, 1)

        Mr_Smith_common.Tmp(1).Re = Mr_Smith_common.Tmp(0).Re
        Mr_Smith_common.Tmp(1).Im = Im

        Smith.YtoZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, Re, X)


        ' The active point is marked with code 100 and every other point with 108; the other Draw
        ' routines use the same pair.
        If (L) Then
            Chart.markZ(Re, X, 100)
        Else
            Chart.markZ(Re, X, 108)
        End If

    End Sub

    ''' <summary>
    ''' Shunt conductance step. The susceptance of Tmp(0) is kept, the conductance becomes Re, and
    ''' the point is converted to impedance for markZ.
    ''' </summary>
    Public Sub DrawParallel_R(L As Boolean, ByRef PlotAria As Bitmap, Re As Double)
        Dim Smith As New Mr_Smith_common
        Dim X As Double
        Dim Y As Double
        Dim Plot_Graph As New Plot_Graph
        Dim Chart As New Draw_Chart

        If (L) Then Plot_Graph.plotG(PlotAria, Mr_Smith_common.Tmp(0).Re, Re, Mr_Smith_common.Tmp(0).Im, 800, Mr_Smith_common.ActiveMarker Mod 16 + 1, 1)

        Mr_Smith_common.Tmp(1).Re = Re
        Mr_Smith_common.Tmp(1).Im = Mr_Smith_common.Tmp(0).Im

        Smith.YtoZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, X, Y)


        If (L) Then
            Chart.markZ(X, Y, 100)
        Else
            Chart.markZ(X, Y, 108)

        End If
    End Sub


    ''' <summary>
    ''' Shunt admittance step. Tmp(1) is set first because plotY draws from Tmp(0) to Tmp(1). The
    ''' new admittance is converted to impedance only for the mark.
    ''' </summary>
    Public Sub DrawParallel_Y(L As Boolean, ByRef PlotAria As Bitmap, Re As Double, Im As Double)
        Dim Smith As New Mr_Smith_common
        Dim X As Double
        Dim Y As Double
        Dim Plot_Graph As New Plot_Graph
        Dim Chart As New Draw_Chart

        Mr_Smith_common.Tmp(1).Re = Re
        Mr_Smith_common.Tmp(1).Im = Im

        If (L) Then Plot_Graph.plotY(PlotAria, Mr_Smith_common.Tmp(0), Mr_Smith_common.Tmp(1), 800, Mr_Smith_common.ActiveMarker Mod 16 + 1, 1)
        Smith.YtoZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, X, Y)

        If (L) Then
            Chart.markZ(X, Y, 100)
        Else
            Chart.markZ(X, Y, 108)
        End If

    End Sub


    ''' <summary>
    ''' Series reactance step on an impedance-form Tmp(0). The resistance is kept and the reactance
    ''' becomes Im. No conversion is needed, so the point is marked directly.
    ''' </summary>
    Public Sub DrawSerial_jX(L As Boolean, ByRef PlotAria As Bitmap, Im As Double)

        Dim Smith As New Mr_Smith_common
        Dim Plot_Graph As New Plot_Graph
        Dim Chart As New Draw_Chart

        If (L) Then Plot_Graph.plotX(PlotAria, Mr_Smith_common.Tmp(0).Re, Mr_Smith_common.Tmp(0).Im, Im, Mr_Smith_common.ActiveMarker Mod 16 + 1, 1)

        Mr_Smith_common.Tmp(1).Re = Mr_Smith_common.Tmp(0).Re
        Mr_Smith_common.Tmp(1).Im = Im

        If (L) Then
            Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 100)
            Exit Sub
        End If

        Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 108)

    End Sub

    ''' <summary>
    ''' Series resistance step. The reactance is kept and the resistance becomes Re. This plot call
    ''' passes 400 where the others pass 800.
    ''' </summary>
    Public Sub DrawSerial_R(L As Boolean, ByRef PlotAria As Bitmap, Re As Double)
        Dim Smith As New Mr_Smith_common

        Dim Plot_Graph As New Plot_Graph
        Dim Chart As New Draw_Chart

        If (L) Then Plot_Graph.plotR(PlotAria, Mr_Smith_common.Tmp(0).Re, Re, Mr_Smith_common.Tmp(0).Im, 400, Mr_Smith_common.ActiveMarker Mod 16 + 1, 1)

        Mr_Smith_common.Tmp(1).Re = Re
        Mr_Smith_common.Tmp(1).Im = Mr_Smith_common.Tmp(0).Im

        If (L) Then
            Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 100)
            Exit Sub
        End If

        Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 108)
    End Sub


    ''' <summary>
    ''' Series impedance step. Tmp(1) must be written before plotZ, because plotZ draws from Tmp(0)
    ''' to Tmp(1).
    ''' </summary>
    Public Sub DrawSerial_Z(L As Boolean, ByRef PlotAria As Bitmap, Re As Double, Im As Double)
        Dim Smith As New Mr_Smith_common
        Dim Plot_Graph As New Plot_Graph
        Dim Chart As New Draw_Chart
        Mr_Smith_common.Tmp(1).Re = Re
        Mr_Smith_common.Tmp(1).Im = Im

        If (L) Then
            Plot_Graph.plotZ(PlotAria, Mr_Smith_common.Tmp(0), Mr_Smith_common.Tmp(1), 800, Mr_Smith_common.ActiveMarker Mod 16 + 1, 1)

            Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 100)
            Exit Sub
        End If
        Chart.markZ(Mr_Smith_common.Tmp(1).Re, Mr_Smith_common.Tmp(1).Im, 108)
    End Sub


    ''' <summary>
    ''' Gives the E12 mantissa for a count. Only Abs(Count) Mod 12 matters, so 26 gives 1.5 and -1
    ''' gives 1.2.
    ''' </summary>
    Friend Function GenelateE12(Count As Integer) As Double

        Dim E12 As Double

        Select Case (Math.Abs(Count) Mod 12)
            Case 0
                E12 = 1
            Case 1
                E12 = 1.2
            Case 2
                E12 = 1.5
            Case 3
                E12 = 1.8
            Case 4
                E12 = 2.2
            Case 5
                E12 = 2.7
            Case 6
                E12 = 3.3
            Case 7
                E12 = 3.9
            Case 8
                E12 = 4.7
            Case 9
                E12 = 5.6
            Case 10
                E12 = 6.8
            Case 11
                E12 = 8.2
        End Select
        GenelateE12 = E12
    End Function


    ''' <summary>
    ''' Turns a count into an L or C value: Count \ 12 picks the decade, e12 × 10^(decade − 15). For
    ''' example, Count 26 gives 1.5 × 10^-13, and Count 180 gives 1.
    ''' </summary>
    Friend Sub GenelateLCValue(Count As Integer, ByRef LCvalue As Double)

        Dim e12 As Double = GenelateE12(Count)
        ' Decade 0 rounds to 15 digits rather than 16, because Math.Round accepts at most 15.
        ' Decade 1 already reaches that limit with |1 − 15| + 1.
        If (Count \ 12 = 0) Then
            LCvalue = Math.Round(e12 * 10 ^ (Count \ 12 - 15), Math.Abs(Count \ 12 - 15))
        Else
            LCvalue = Math.Round(e12 * 10 ^ (Count \ 12 - 15), Math.Abs(Count \ 12 - 15) + 1)
        End If


    End Sub

    ''' <summary>
    ''' Same scheme as GenelateLCValue, but the exponent is decade − 6. Count 74 gives decade 6 and
    ''' mantissa 1.5, so the result is 1.5. Over counts 0 to 180 this spans 10^-6 to 10^9.
    ''' </summary>
    Friend Sub GenelateRValue(Count As Integer, ByRef Rvalue As Double)

        Dim e12 As Double = GenelateE12(Count)
        If (Count \ 12 = 0) Then
            Rvalue = Math.Round(e12 * 10 ^ (Count \ 12 - 6), Math.Abs(Count \ 12 - 6))
        Else
            Rvalue = Math.Round(e12 * 10 ^ (Count \ 12 - 6), Math.Abs(Count \ 12 - 6) + 1)
        End If


    End Sub

    ''' <summary>
    ''' Loads the marker for frequency index Frq into Mr_Smith_common.Tmp(0). Shunt modes load it as
    ''' an admittance (MODE 1); series and line modes load it as an impedance (MODE 0).
    ''' </summary>
    Public Sub InitTmp(Frq As Integer)
        Dim Smith As New Mr_Smith_common
        Dim Marker As New Mr_Smith_Marker
        Dim Re As Double
        Dim Im As Double
        Dim MODE As Integer



        Select Case (Mr_Smith_common.ParamRotate.Mode)
            ' Line modes and opSerialY also reset Tmp(2) to Zo with a zero imaginary part, so
            ' Tmp(2) has a known value before any line routine runs.
            Case opConnTL_l, opConnTL_m, opConnTL_d, opSerialY
                MODE = 0
                Mr_Smith_common.Tmp(2) = Mr_Smith_common.Zo
                Mr_Smith_common.Tmp(2).Im = 0
            Case opPararelX, opPararelR, opPararelL, opPararelC, opPararelZ, opPararelIM
                MODE = 1
            Case opSerialX, opSerialL, opSerialC, opSerialR, opSerialIM
                MODE = 0

        End Select

        Marker.LoadMarker(Frq, Mr_Smith_common.ParamRotate.Marker, MODE, Re, Im)
        Mr_Smith_common.Tmp(0).Re = Re
        Mr_Smith_common.Tmp(0).Im = Im
        ' Copying the start into Tmp(1) means that, if no Draw case matches, the stored result
        ' equals the starting point.
        Mr_Smith_common.Tmp(1) = Mr_Smith_common.Tmp(0)

    End Sub

    ''' <summary>
    ''' Saves Tmp(frq) as a marker in admittance form (1), together with the mode and the element
    ''' values converted from Elvalue and Elvalue2. SetRotateDraw must have filled Tmp(frq)
    ''' beforehand.
    ''' </summary>
    Public Sub RotateMkrSetY(Mk As Boolean, frq As Short, RotateMkr As String)

        Dim Smith As New Mr_Smith_common
        Dim Marker As New Mr_Smith_Marker
        Dim Plot_Graph As New Plot_Graph
        Dim Chart As New Draw_Chart
        Dim UTL1 As New UTL1

        Dim EL As COMPLEX
        EL.Re = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue, Nothing)
        EL.Im = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue2, Nothing)

        Marker.SaveMarker(frq, Tmp(frq).Re, Tmp(frq).Im, 1, RotateMkr, Mr_Smith_common.ParamRotate.Mode, EL)

    End Sub

    ''' <summary>
    ''' Like RotateMkrSetY, but the element values are taken from ELvalRe and ELvalIm as numbers,
    ''' with no text conversion.
    ''' </summary>
    Public Sub RotateMkrSetYI(Mk As Boolean, frq As Short, RotateMkr As String)
        Dim Smith As New Mr_Smith_common
        Dim Marker As New Mr_Smith_Marker
        Dim EL As COMPLEX


        EL.Re = Mr_Smith_common.ParamRotate.ELvalRe
        EL.Im = Mr_Smith_common.ParamRotate.ELvalIm

        Marker.SaveMarker(frq, Tmp(frq).Re, Tmp(frq).Im, 1, RotateMkr, Mr_Smith_common.ParamRotate.Mode, EL)

    End Sub

    ''' <summary>
    ''' Impedance-form (0) counterpart of RotateMkrSetY, used by the series and line labels.
    ''' </summary>
    Public Sub RotateMkrSetZ(Mk As Boolean, frq As Short, RotateMkr As String)

        Dim Smith As New Mr_Smith_common
        Dim Marker As New Mr_Smith_Marker
        Dim Plot_Graph As New Plot_Graph
        Dim Chart As New Draw_Chart
        Dim UTL1 As New UTL1

        Dim EL As COMPLEX
        EL.Re = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue, Nothing)
        EL.Im = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue2, Nothing)


        Marker.SaveMarker(frq, Tmp(frq).Re, Tmp(frq).Im, 0, RotateMkr, Mr_Smith_common.ParamRotate.Mode, EL)

    End Sub

    ''' <summary>
    ''' Impedance-form counterpart of RotateMkrSetYI.
    ''' </summary>
    Public Sub RotateMkrSetZI(Mk As Boolean, frq As Short, RotateMkr As String)
        Dim Smith As New Mr_Smith_common
        Dim Marker As New Mr_Smith_Marker
        Dim EL As COMPLEX

        EL.Re = Mr_Smith_common.ParamRotate.ELvalRe
        EL.Im = Mr_Smith_common.ParamRotate.ELvalIm

        Marker.SaveMarker(frq, Tmp(frq).Re, Tmp(frq).Im, 0, RotateMkr, Mr_Smith_common.ParamRotate.Mode, EL)

    End Sub

    ''' <summary>
    ''' The label joins the impedance text and the length text. The unit chosen here (m, deg or λ)
    ''' matches how each line mode reads Elvalue2.
    ''' </summary>
    Public Sub RotateNewMarkerLN(Mk As Boolean, frq As Short)
        Dim UTL1 As New UTL1
        Dim RotateMkr As String = UTL1.SPdel("[" + Mr_Smith_common.ParamRotate.Elvalue + "Ω/" + Mr_Smith_common.ParamRotate.Elvalue2 + "m]")
        RotateMkrSetZ(Mk, frq, RotateMkr)


    End Sub

    Public Sub RotateNewMarkerLNP(Mk As Boolean, frq As Short)
        Dim UTL1 As New UTL1
        Dim RotateMkr As String

        RotateMkr = UTL1.SPdel("[" + Mr_Smith_common.ParamRotate.Elvalue + "Ω/" + Mr_Smith_common.ParamRotate.Elvalue2 + "deg]")

        RotateMkrSetZ(Mk, frq, RotateMkr)
    End Sub

    Public Sub RotateNewMarkerLNW(Mk As Boolean, frq As Short)
        Dim UTL1 As New UTL1
        Dim RotateMkr As String
        RotateMkr = UTL1.SPdel("[" + Mr_Smith_common.ParamRotate.Elvalue + "Ω/" + Mr_Smith_common.ParamRotate.Elvalue2 + "λ]")
        RotateMkrSetZ(Mk, frq, RotateMkr)
    End Sub

    ''' <summary>
    ''' Labels that start with "//" describe shunt elements, so this group saves through
    ''' RotateMkrSetY.
    ''' </summary>
    Public Sub RotateNewMarkerPC(Mk As Boolean, frq As Short)
        Dim UTL1 As New UTL1
        Dim RotateMkr As String
        RotateMkr = "[//" + UTL1.SPdel(Mr_Smith_common.ParamRotate.Elvalue) + "F]"
        RotateMkrSetY(Mk, frq, RotateMkr)


    End Sub

    Public Sub RotateNewMarkerPL(Mk As Boolean, frq As Short)
        Dim UTL1 As New UTL1
        Dim RotateMkr As String
        RotateMkr = "[//" + UTL1.SPdel(Mr_Smith_common.ParamRotate.Elvalue) + "H]"
        RotateMkrSetY(Mk, frq, RotateMkr)

    End Sub

    Public Sub RotateNewMarkerPR(Mk As Boolean, frq As Short)
        Dim UTL1 As New UTL1
        Dim RotateMkr As String
        RotateMkr = "[//" + UTL1.SPdel(Mr_Smith_common.ParamRotate.Elvalue) + "Ω]"
        RotateMkrSetY(Mk, frq, RotateMkr)
    End Sub

    ''' <summary>
    ''' The sign shown in the label comes from the converted value, and GMK formats only the
    ''' magnitude. For example, -5 produces "-j" followed by GMK(5).
    ''' </summary>
    Public Sub RotateNewMarkerPX(Mk As Boolean, frq As Short)
        Dim UTL1 As New UTL1
        Dim RotateMkr As String
        Dim EL As Double = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue, Nothing)

        If (EL < 0) Then
            RotateMkr = " [-j" + UTL1.GMK(Math.Abs(EL)) + "S]"
        Else
            RotateMkr = " [+j" + UTL1.GMK(Math.Abs(EL)) + "S]"
        End If
        RotateMkrSetY(Mk, frq, RotateMkr)


    End Sub

    ''' <summary>
    ''' The sign in the label follows the imaginary part; the real part is shown as a magnitude.
    ''' </summary>
    Public Sub RotateNewMarkerPZ(Mk As Boolean, frq As Short)
        Dim UTL1 As New UTL1
        Dim RotateMkr As String
        Dim ReEL As Double = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue, Nothing)
        Dim ImEL As Double = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue2, Nothing)

        If (ImEL < 0) Then
            RotateMkr = UTL1.SPdel("[//" + UTL1.GMK(Math.Abs(ReEL)) + "-j" + UTL1.GMK(Math.Abs(ImEL)) + "Ω]")
        Else
            RotateMkr = UTL1.SPdel("[//" + UTL1.GMK(Math.Abs(ReEL)) + "+j" + UTL1.GMK(Math.Abs(ImEL)) + "Ω]")
        End If
        RotateMkrSetY(Mk, frq, RotateMkr)

    End Sub


    ''' <summary>
    ''' Labels that start with "+" describe series elements, so this group saves through
    ''' RotateMkrSetZ.
    ''' </summary>
    Public Sub RotateNewMarkerSC(Mk As Boolean, frq As Short)
        Dim UTL1 As New UTL1
        Dim RotateMkr As String
        RotateMkr = "[+ " + UTL1.SPdel(Mr_Smith_common.ParamRotate.Elvalue) + "F]"
        RotateMkrSetZ(Mk, frq, RotateMkr)

    End Sub

    Public Sub RotateNewMarkerSL(Mk As Boolean, frq As Short)
        Dim UTL1 As New UTL1
        Dim RotateMkr As String
        RotateMkr = "[+ " + UTL1.SPdel(Mr_Smith_common.ParamRotate.Elvalue) + "H]"

        RotateMkrSetZ(Mk, frq, RotateMkr)
    End Sub

    Public Sub RotateNewMarkerSR(Mk As Boolean, frq As Short)
        Dim UTL1 As New UTL1
        Dim RotateMkr As String

        RotateMkr = "[+" + UTL1.SPdel(Mr_Smith_common.ParamRotate.Elvalue) + "Ω]"
        RotateMkrSetZ(Mk, frq, RotateMkr)
    End Sub

    Public Sub RotateNewMarkerSX(Mk As Boolean, frq As Short)
        Dim UTL1 As New UTL1
        Dim RotateMkr As String
        Dim EL As Double = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue, Nothing)

        If (EL < 0) Then
            RotateMkr = " [-j" + UTL1.GMK(Math.Abs(EL)) + "Ω]"
        Else
            RotateMkr = " [+j" + UTL1.GMK(Math.Abs(EL)) + "Ω]"
        End If
        RotateMkrSetZ(Mk, frq, RotateMkr)

    End Sub
    ''' <summary>
    ''' A series admittance still produces an impedance-form point, because opSerialY adds its YtoZ
    ''' result to Tmp(0), which is in impedance form. It is therefore saved with RotateMkrSetZ even
    ''' though the label is in S.
    ''' </summary>
    Friend Sub RotateNewMarkerSY(Mk As Boolean, frq As Short)
        Dim UTL1 As New UTL1
        Dim RotateMkr As String
        Dim ReEL As Double = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue, Nothing)
        Dim ImEL As Double = UTL1.KMG(Mr_Smith_common.ParamRotate.Elvalue2, Nothing)

        If (ImEL < 0) Then
            RotateMkr = UTL1.SPdel("[" + UTL1.GMK(Math.Abs(ReEL)) + "-j" + UTL1.GMK(Math.Abs(ImEL)) + "S]")
        Else
            RotateMkr = UTL1.SPdel("[" + UTL1.GMK(Math.Abs(ReEL)) + "+j" + UTL1.GMK(Math.Abs(ImEL)) + "S]")
        End If
        RotateMkrSetZ(Mk, frq, RotateMkr)
    End Sub

    ''' <summary>
    ''' The caller's text is wrapped as +[text], and the element values come from ELvalRe and
    ''' ELvalIm.
    ''' </summary>
    Friend Sub RotateNewMarkerSZ(Mk As Boolean, frq As Short, RotateMkr As String)
        RotateMkr = "+" + "[" + RotateMkr + "]"
        RotateMkrSetZI(Mk, frq, RotateMkr)

    End Sub
    ''' <summary>
    ''' The caller's text is wrapped as //[text] and saved in admittance form.
    ''' </summary>
    Public Sub RotateNewMarkerPI(Mk As Boolean, frq As Short, RotateMkr As String)
        RotateMkr = "//" + "[" + RotateMkr + "]"
        RotateMkrSetYI(Mk, frq, RotateMkr)
    End Sub


    ''' <summary>
    ''' Processes every frequency point in order; c is set only for the active frequency, so only
    ''' that point draws its trace.
    ''' </summary>
    Friend Sub SetRotateDraw(ByRef PlotAria As Bitmap)

        Dim i As Integer
        Dim F As Double
        Dim UTL1 As New UTL1
        Dim Smith As New Mr_Smith_common
        Dim Temp As Double
        Dim Temp2 As Double
        Dim Re As Double
        Dim Im As Double
        Dim c As Boolean
        Dim X As Double
        Dim Y As Double
        With Mr_Smith_common.ParamRotate

            For i = 0 To Mr_Smith_common.Sys.Point - 1
                F = Mr_Smith_common.frequency(i)

                If (i = Mr_Smith_common.Active_frq) Then
                    c = True
                Else
                    c = False
                End If
                ' InitTmp must run before each case, since every case reads Tmp(0) and the Draw
                ' routines write Tmp(1).
                InitTmp(i)

                Select Case (Mr_Smith_common.ParamRotate.Mode)
                    Case opSerialX
                        Im = Mr_Smith_common.Tmp(0).Im + UTL1.KMG(.Elvalue, Nothing)
                        DrawSerial_jX(c, PlotAria, Im)
                    Case opSerialC
                        ' Xc_Bl serves both a series capacitor's reactance and a shunt inductor's
                        ' susceptance, and Xl_Bc serves the other two cases. Both forms are added
                        ' to the imaginary part of Tmp(0).
                        Im = Mr_Smith_common.Tmp(0).Im + Smith.Xc_Bl(F, UTL1.KMG(.Elvalue, Nothing))
                        DrawSerial_jX(c, PlotAria, Im)
                    Case opSerialL
                        Im = Mr_Smith_common.Tmp(0).Im + Smith.Xl_Bc(F, UTL1.KMG(.Elvalue, Nothing))
                        DrawSerial_jX(c, PlotAria, Im)
                    Case opSerialR
                        Re = Mr_Smith_common.Tmp(0).Re + UTL1.KMG(.Elvalue, Nothing)
                        DrawSerial_R(c, PlotAria, Re)
                    Case opPararelC
                        Im = Mr_Smith_common.Tmp(0).Im + Smith.Xl_Bc(F, UTL1.KMG(.Elvalue, Nothing))
                        DrawParallel_jB(c, PlotAria, Im)
                    Case opPararelL
                        Im = Mr_Smith_common.Tmp(0).Im + Smith.Xc_Bl(F, UTL1.KMG(.Elvalue, Nothing))
                        DrawParallel_jB(c, PlotAria, Im)
                    Case opPararelR
                        ' The shunt resistor is added as conductance 1/R; for example, 50 Ω adds
                        ' 0.02.
                        Re = Mr_Smith_common.Tmp(0).Re + 1 / (UTL1.KMG(.Elvalue, Nothing))
                        DrawParallel_R(c, PlotAria, Re)
                    Case opPararelX
                        Im = Mr_Smith_common.Tmp(0).Im + UTL1.KMG(.Elvalue, Nothing)
                        DrawParallel_jB(c, PlotAria, Im)
                    Case opSerialY
                        Smith.YtoZ(UTL1.KMG(.Elvalue, Nothing), UTL1.KMG(.Elvalue2, Nothing), Temp, Temp2)
                        Re = Mr_Smith_common.Tmp(0).Re + Temp
                        Im = Mr_Smith_common.Tmp(0).Im + Temp2
                        DrawSerial_Z(c, PlotAria, Re, Im)

                    Case opSerialIM
                        Smith.GammatoZ(Tmp(i).Re, Tmp(i).Im, Temp, Temp2)
                        Re = Mr_Smith_common.Tmp(0).Re + Temp

                        Im = Mr_Smith_common.Tmp(0).Im + Temp2
                        DrawSerial_Z(c, PlotAria, Re, Im)
                    Case opPararelZ
                        Smith.YtoZ(UTL1.KMG(.Elvalue, Nothing), UTL1.KMG(.Elvalue2, Nothing), X, Y)
                        Re = Mr_Smith_common.Tmp(0).Re + X
                        Im = Mr_Smith_common.Tmp(0).Im + Y

                        DrawParallel_Y(c, PlotAria, Re, Im)


                    Case opPararelIM
                        ' Same source as opSerialIM. The value from GammatoZ goes through YtoZ before
                        ' it is added to the admittance-form Tmp(0).
                        Smith.GammatoZ(Tmp(i).Re, Tmp(i).Im, Temp, Temp2)
                        Smith.YtoZ(Temp, Temp2, X, Y)
                        Re = Mr_Smith_common.Tmp(0).Re + X
                        Im = Mr_Smith_common.Tmp(0).Im + Y

                        DrawParallel_Y(c, PlotAria, Re, Im)

                    Case opConnTL_m
                        DrawExtention(c, PlotAria, F)

                    Case opConnTL_l
                        DrawExtentionW(c, PlotAria, F)
                    Case opConnTL_d
                        DrawExtentionP(c, PlotAria, F)
                End Select
                ' Saves the moved point for this frequency, which the RotateNewMarker routines
                ' later read back through Tmp(frq).
                Tmp(i) = Mr_Smith_common.Tmp(1)

            Next

        End With
    End Sub

    ''' <summary>
    ''' Converts the L or C text to an E12 count and clamps it to 0 through 180. The text is
    ''' regenerated from the count only when clamping happened. Zero or negative text gives count 1
    ''' and leaves the text unchanged.
    ''' </summary>
    Friend Sub SetCountLC(ByRef ValueText As String, ByRef ScrollCount As Integer)
        Dim UTL1 As New UTL1

        Dim LCvalue As Double
        Dim Over As Boolean

        ScrollCount = SetCountE12LC(UTL1.KMG(ValueText, Nothing))
        CheckCount(ScrollCount, 180, 0, Over)
        If (Over) Then
            GenelateLCValue(ScrollCount, LCvalue)
            ValueText = UTL1.GMK(LCvalue)
        End If
    End Sub

    ''' <summary>
    ''' The same as SetCountLC, but it uses the resistor decade offset from SetCountE12R and
    ''' GenelateRValue.
    ''' </summary>
    Friend Sub SetCountR(ByRef ValueText As String, ByRef ScrollCount As Integer)
        Dim UTL1 As New UTL1

        Dim Over As Boolean
        Dim RValue As Double
        ScrollCount = SetCountE12R(UTL1.KMG(ValueText, Nothing))
        CheckCount(ScrollCount, 180, 0, Over)

        If (Over) Then
            GenelateRValue(ScrollCount, RValue)
            ValueText = UTL1.GMK(RValue)
        End If
    End Sub
    ''' <summary>
    ''' Linear count equals the value divided by the length step. The ByRef Double is rounded to
    ''' Integer inside CheckCount. When it is clamped to ±10000, the text becomes the count times
    ''' the step.
    ''' </summary>
    Friend Sub SetCountLn(ByRef ValueText As String, ByRef ScrollCount As Double)
        Dim UTL1 As New UTL1
        Dim Over As Boolean
        ScrollCount = UTL1.KMG(ValueText, Nothing) / CounterConst(False)
        CheckCount(ScrollCount, 10000, -10000, Over)
        If (Over) Then ValueText = UTL1.GMK(ScrollCount * CounterConst(False))
    End Sub
    ''' <summary>
    ''' Range ±180 steps. For opConnTL_d the step is 1, so one count equals one degree.
    ''' </summary>
    Friend Sub SetCountLnp(ByRef ValueText As String, ByRef ScrollCount As Double)
        Dim Over As Boolean
        Dim UTL1 As New UTL1


        ScrollCount = UTL1.KMG(ValueText, Nothing) / CounterConst(False)
        CheckCount(ScrollCount, 180, -180, Over)
        If (Over) Then ValueText = UTL1.GMK(ScrollCount * CounterConst(False))
    End Sub
    ''' <summary>
    ''' Range ±200 steps. With the opConnTL_l step of 0.005, that is ±1.
    ''' </summary>
    Friend Sub SetCountLnw(ByRef ValueText As String, ByRef ScrollCount As Double)
        Dim Over As Boolean
        Dim UTL1 As New UTL1

        ScrollCount = UTL1.KMG(ValueText, Nothing) / CounterConst(False)
        CheckCount(ScrollCount, 200, -200, Over)
        If (Over) Then ValueText = UTL1.GMK(ScrollCount * CounterConst(False))

    End Sub

    ''' <summary>
    ''' Impedance count with range 0 to 1000. Temp is rounded to Integer by the ByRef call before it
    ''' is stored in ScrollCount.
    ''' </summary>
    Friend Sub SetCountSTD2(ByRef ValueText As String, ByRef ScrollCount As Integer)
        Dim Over As Boolean
        Dim UTL1 As New UTL1
        Dim Temp As Double

        Temp = UTL1.KMG(ValueText, Nothing) / CounterConst(True)

        CheckCount(Temp, 1000, 0, Over)
        If (Over) Then ValueText = UTL1.GMK(Temp * CounterConst(True))
        ScrollCount = Temp
    End Sub


    ''' <summary>
    ''' Signed count with range ±10000. The assignment to the Integer ScrollCount already rounds
    ''' Temp before clamping.
    ''' </summary>
    Friend Sub SetCountSTD(ByRef ValueText As String, ByRef ScrollCount As Integer)
        Dim Over As Boolean
        Dim UTL1 As New UTL1
        Dim Temp As Double

        Temp = UTL1.KMG(ValueText, Nothing) / CounterConst(True)
        ScrollCount = Temp

        CheckCount(ScrollCount, 10000, -10000, Over)
        If (Over) Then ValueText = UTL1.GMK(ScrollCount * CounterConst(True))

    End Sub

    ''' <summary>
    ''' Maps a mantissa to the index of the first E12 value at or above it, so 2.0 gives 4 (2.2).
    ''' Values of 1 or below give 0. Values above 8.2 give 12, which the callers' decade arithmetic
    ''' carries into index 0 of the next decade.
    ''' </summary>
    Private Function SetCountE12(Value As Double) As Integer
        Dim Temp As Integer

        If (Value <= 1) Then
            Temp = 0
        ElseIf (Value > 1 And Value <= 1.2) Then
            Temp = 1
        ElseIf (Value > 1.2 And Value <= 1.5) Then
            Temp = 2
        ElseIf (Value > 1.5 And Value <= 1.8) Then
            Temp = 3
        ElseIf (Value > 1.8 And Value <= 2.2) Then
            Temp = 4
        ElseIf (Value > 2.2 And Value <= 2.7) Then
            Temp = 5
        ElseIf (Value > 2.7 And Value <= 3.3) Then
            Temp = 6
        ElseIf (Value > 3.3 And Value <= 3.9) Then
            Temp = 7
        ElseIf (Value > 3.9 And Value <= 4.7) Then
            Temp = 8
        ElseIf (Value > 4.7 And Value <= 5.6) Then
            Temp = 9
        ElseIf (Value > 5.6 And Value <= 6.8) Then
            Temp = 10
        ElseIf (Value > 6.8 And Value <= 8.2) Then
            Temp = 11
        Else
            Temp = 12
        End If
        SetCountE12 = Temp

    End Function

    ''' <summary>
    ''' Splits the value into a decade Alpha and a mantissa between 1 and 10, then builds the count
    ''' as (Alpha + 15) × 12 plus the mantissa index. For example, if UTL1.Log10 returns the base-10
    ''' logarithm, 4.7e-12 gives Alpha = -12 and mantissa 4.7, so the count is 3 × 12 + 8 = 44;
    ''' GenelateLCValue maps 44 back to 4.7e-12.
    ''' </summary>
    Private Function SetCountE12LC(Value As Double) As Integer
        Dim e12 As Double
        Dim UTL1 As New UTL1
        Dim Alpha As Double

        If (Value = 0) Then
            SetCountE12LC = 1
        ElseIf (Value < 0) Then
            SetCountE12LC = 1
        Else

            ' Subtracting 0.5 before rounding takes the lower decade. When Math.Round lands on the
            ' upper decade (it rounds halves to even), the mantissa is 10, index 12 follows, and
            ' the count comes out the same.
            Alpha = Math.Round(UTL1.Log10(Value) - 0.5)

            e12 = Value / 10 ^ Alpha
            SetCountE12LC = CInt((Alpha + 15) * 12) + SetCountE12(e12)
        End If

    End Function

    ''' <summary>
    ''' Same decomposition as SetCountE12LC, with offset 6 to match GenelateRValue. For example, 1.5
    ''' gives (0 + 6) × 12 + 2 = 74.
    ''' </summary>
    Private Function SetCountE12R(Value As Double) As Integer
        Dim e12 As Double
        Dim UTL1 As New UTL1
        Dim Alpha As Double

        If (Value = 0) Then
            SetCountE12R = 1
        ElseIf (Value < 0) Then
            SetCountE12R = 1
        Else

            Alpha = Math.Round(UTL1.Log10(Value) - 0.5)

            e12 = Value / 10 ^ Alpha
            SetCountE12R = CInt((Alpha + 6) * 12) + SetCountE12(e12)
        End If

    End Function

End Class
