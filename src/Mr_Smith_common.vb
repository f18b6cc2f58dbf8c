' Holds the program-wide shared state of a Smith chart tool and the conversions it relies on:
' reflection coefficient to impedance, admittance, SWR and polar form, transmission-line
' transformation and reactance formulas. The methods read or write Shared fields such as Zo, Gen,
' Sys and the marker and cursor tables, so a new instance sees the same data as any other.
' SetGeneralParametars must run before any routine that uses Gen.Pie, Gen.Rad or Gen.Deg, and Zo
' must be set before the Z/Γ conversions. Settings are read by LoadParametar and written by
' SaveParametar, which share one field order in Mr_Smith.ini, or reset by SetDefaultParametars.
' The marker text builders load a marker, convert its coefficients and format them, and
' InitMainMenuEnable turns marker, cursor and authentication state into menu enable flags.
Imports Mr_Smith_ver4.Mr_Smith_common
Imports Mr_Smith_ver4.UTL1
Imports Mr_Smith_ver4.UTL2

Friend Class Mr_Smith_common
    Friend Shared Mag As Integer = 0
    Friend Shared Chart As ChartScreen
    Friend Shared Scrn As ChartScreen
    Friend Shared MsCsr As ChartScale
    Friend Shared Scale As ChartScale
    Friend Shared MkrFontName As String
    Friend Shared PrintScale As ChartScale

    Friend Shared SmithChartX As Integer = 1024
    Friend Shared SmithChartY As Integer = 1024
    Friend Shared SmithChartR As Double = 0.9
    Friend Shared RefFntSize As Single = 6 'Font.Size of marker text
    Friend Shared FntSize As Single = 6

    ''' <summary>
    ''' SCL holds three positive scale values and NSCL six negative ones; both go through the
    ''' parameter file and default to 1/3, 1, 3 and −1/3 down to −2.
    ''' </summary>
    Friend Shared SCL(2) As Double
    Friend Shared DrawNegScl As Boolean = True 'Negative Scale
    Friend Shared NSCL(5) As Double
    Friend Shared WindowsStateValue As Boolean
    Friend Shared Msg As MsgText
    Friend Shared OpeningParamMsg As Boolean = False
    Friend Shared OpeningParam2 As Boolean
    Friend Shared OpeningDebugWindowEnable As Boolean = False
    Friend Shared JobName As String = "new"
    Friend Shared OpeningJobName As String
    Friend Shared MkrSave As Boolean = False
    Friend Shared MkrMod As Boolean = False
    Friend Shared ALTkey As Boolean = False
    Friend Shared SmtVersion As Integer = 4


    ''' <summary>
    ''' Holds one entry per sweep point; LoadParametar re-dimensions it to Sys.Point entries and
    ''' SaveParametar writes exactly that many.
    ''' </summary>
    Friend Shared frequency(11) As Double

    Friend Shared Sys As ChartSystem
    Friend Shared MaxPoint As Short = 1999
    ''' <summary>
    ''' Passed to beta together with the frequency in ConnectLine; defaults to 1.
    ''' </summary>
    Friend Shared Ep As Double = 1
    Friend Shared Opening_Window_Ending_Flag As Boolean = False

    Friend Shared Tmp(4) As COMPLEX

    ''' <summary>
    ''' Indexed first by frequency point (Active_frq) and then by marker number, so the first
    ''' dimension follows Sys.Point; SetDefaultParametars re-dimensions it.
    ''' </summary>
    Friend Shared Mkr(Sys.Point - 1, MaxMarker - 1) As Marker
    Friend Shared BUMkr(Sys.Point - 1) As Marker
    ''' <summary>
    ''' Per-marker flags for the constant-circle cursors; InitCsrTables clears them.
    ''' </summary>
    Friend Shared CsrStatus(32) As ScaleState
    ''' <summary>
    ''' MaxCsrPoint equals MaxCursor, so CsrTable holds 128 cursor rows of 129 complex points each.
    ''' </summary>
    Friend Shared MaxCsrPoint As Integer = MaxCursor
    Friend Shared CsrRec(MaxCursor - 1) As CursorStatus
    Friend Shared CsrTable(MaxCursor - 1, MaxCsrPoint) As COMPLEX
    Friend Shared LastCsrTable As Integer = 0 'last table

    Friend Shared PrintPageCount As Integer = 0
    Friend Shared PrintLineCount As Integer = 0

    Friend Shared Zo As COMPLEX
    Friend Shared Active_frq As Short
    Friend Shared Gen As constants

    Friend Shared MenuKey As Integer

    ''' <summary>
    ''' Has only shared members, so the structure acts as one global record of a dialog's position
    ''' and maximized state rather than per-instance data.
    ''' </summary>
    Friend Structure DialogPosition
        Friend Shared max As Boolean
        Friend Shared x As Integer
        Friend Shared y As Integer
    End Structure

    Friend Shared Enable As MenuEnable

    Friend Const keyNon = 0
    Friend Const keyF = 1
    Friend Const keyM = 2
    Friend Const keyR = 3
    Friend Const keyC = 4
    Friend Const keyW = 5
    Friend Const keyT = 6
    Friend Const keyH = 7
    Friend Const keyD = 8

    ''' <summary>
    ''' Holds one of the marker kinds mkZ to mkW; the same codes appear as the TP argument of
    ''' GenMkrDispTxt and as Marker.Tp.
    ''' </summary>
    Friend Shared mkTp As Integer
    Friend Const mkZ = 0
    Friend Const mkY = 1
    Friend Const mkS = 2
    Friend Const mkG = 3
    Friend Const mkW = 4

    Friend Const mkZ_Real = 0
    Friend Const mkY_Real = 1
    Friend Const mkZ_Norm = 2
    Friend Const mkY_Norm = 3
    Friend Const mkR_ReIm = 4
    Friend Const mkR_MgPh = 5
    Friend Const mkR_SWph = 6

    ''' <summary>
    ''' Chart types for Sys.ChartType; InitMainMenuEnable disables the menu entry of whichever type
    ''' is current.
    ''' </summary>
    Friend Const chZ = 0
    Friend Const chY = 1
    Friend Const chI = 2

    Friend Shared ParamRotate As ROTATE

    ''' <summary>
    ''' Operation codes: serial elements 1 to 7, parallel 11 to 16, line connections 21 to 23 and
    ''' interactive entries from 100. The display-text builders pass opNop (255) to LoadMarker, and
    ''' opNew (0) in CsrRec(0).Operation is what InitMainMenuEnable treats as no cursor set.
    ''' </summary>
    Friend Const opNop = 255
    Friend Const opNew As Short = 0
    Friend Const opSerialR = 1
    Friend Const opSerialL = 2
    Friend Const opSerialC = 3
    Friend Const opSerialX = 4
    Friend Const opSerialY = 5
    Friend Const opSerialZ = 7 'Not active
    Friend Const opSerialIM = 6
    Friend Const opPararelR = 11
    Friend Const opPararelL = 12
    Friend Const opPararelC = 13
    Friend Const opPararelX = 14
    Friend Const opPararelZ = 15 'Not active
    Friend Const opPararelIM = 16
    Friend Const opConnTL_m = 21
    Friend Const opConnTL_l = 22
    Friend Const opConnTL_d = 23
    Friend Const opMouse = 100
    Friend Const opRX = 101
    Friend Const opGB = 102
    Friend Const opMagPhase = 103
    Friend Shared MkrSetSts As MarkerSettingStatus
    Friend Shared LastMarker As Integer
    Friend Shared ActiveMarker As Integer
    Friend Shared ModeSetMarker As String
    ''' <summary>
    ''' Bounds the second dimension of Mkr; InitMainMenuEnable allows adding markers while
    ''' LastMarker is below it.
    ''' </summary>
    Friend Const MaxMarker As Integer = 32
    Friend Shared LastCursor As Integer
    Friend Const MaxCursor = 128
    Friend Const CsrConstR As Integer = 1
    Friend Const CsrConstG = 2
    Friend Const CsrConstX = 3
    Friend Const CsrConstB = 4
    Friend Const CsrSWR = 5
    Friend Const CsrQ = 6
    Friend Const CsrConj = 7
    Friend Const CsrNF = 16
    Friend Const CsrGain = 17
    Friend Const CsrIpt = 21

    Friend Shared OptMenu As OptionMenu

    ''' <summary>
    ''' Resets every cursor record and its table row to zero and clears the per-marker circle flags.
    ''' </summary>
    Friend Sub InitCsrTables()
        For i = 0 To MaxMarker - 1
            CsrStatus(i).CsrConj = False
            CsrStatus(i).CsrConstB = False
            CsrStatus(i).CsrConstG = False
            CsrStatus(i).CsrConstR = False
            CsrStatus(i).CsrConstX = False
            CsrStatus(i).CsrSWR = False
        Next
        ' Each CsrRec row owns row j of CsrTable, so both are cleared in the same pass.
        For j = 0 To MaxCursor - 1
            CsrRec(j).Operation = 0
            CsrRec(j).Operand.Re = 0
            CsrRec(j).Operand.Im = 0
            CsrRec(j).OperandTxt = ""
            CsrRec(j).MkrNum = 0
            For i = 0 To MaxCsrPoint - 1
                CsrTable(j, i).Re = 0
                CsrTable(j, i).Im = 0
            Next
        Next
        LastCursor = 0 'circle table pointer
        ' −1 leaves the table pointer on no table, unlike LastCursor, which restarts at 0.
        LastCsrTable = -1   'csr table pointer
    End Sub
    ''' <summary>
    ''' A lighter reset than InitCsrTables: only the circle pointer and the first record's operation
    ''' are cleared, which is what InitMainMenuEnable checks against opNew; the stored table points
    ''' are kept.
    ''' </summary>
    Friend Sub CircleTableInitialise()

        LastCursor = 0
        CsrRec(0).Operation = 0

    End Sub
    ''' <summary>
    ''' Transforms Zs through a line of length L as Zex = ZL·(Zs + j·ZL·t)/(ZL + j·Zs·t) with t =
    ''' tan(beta·L), so ZL plays the line's impedance and Zs the terminating one. The result is
    ''' returned through Zex.
    ''' </summary>
    Friend Sub ConnectLine(ByVal Zs As COMPLEX, ByVal ZL As COMPLEX, ByVal L As Double, ByVal frequency As Double, ByRef Zex As COMPLEX)

        Dim cal As CalComp
        Dim TmpZ As COMPLEX
        Dim Zin As COMPLEX


        Dim pi_jb As COMPLEX
        Dim Y As COMPLEX
        Dim Y1 As COMPLEX
        Dim Z1 As COMPLEX


        cal = New CalComp

        ' pi_jb is the imaginary unit j; Y carries t as a purely real complex value so Cmpl can
        ' scale by it.
        pi_jb.Re = 0
        pi_jb.Im = 1
        Y.Im = 0
        Dim utl As UTL2
        utl = New UTL2
        Dim tl As Double
        ' tl is the electrical length in wavelengths (2·Gen.Pie radians); only its fractional part
        ' is tested below, where a quarter and three quarters make the tangent infinite.
        tl = utl.beta(frequency, Ep) * L / (2 * Gen.Pie)
        Dim fraction As Double
        fraction = tl - Int(tl)
        ' Exact quarter and three-quarter wavelengths would make Tan unbounded, so they are given
        ' ±1e9 instead. Example: at a quarter wave Zex ≈ ZL·(j·ZL·1e9)/(j·Zs·1e9) = ZL²/Zs, e.g.
        ' 50²/100 = 25. Only exact equality is caught; nearby lengths still go through Tan.
        If fraction = 0.25 Then
            Y.Re = 1000000000
        ElseIf fraction = 0.75 Then
            Y.Re = -1000000000
        Else
            Y.Re = System.Math.Tan(utl.beta(frequency, Ep) * L)
        End If
        ' Numerator Zs + j·ZL·t.
        Y1 = cal.Cmpl(ZL, Y)
        Z1 = cal.Cmpl(pi_jb, Y1)
        cal.Cadd(Zs, Z1, Zin)
        ' Denominator ZL + j·Zs·t, the same construction with Zs and ZL swapped.
        Y1 = cal.Cmpl(Zs, Y)
        Z1 = cal.Cmpl(pi_jb, Y1)

        cal.Cadd(ZL, Z1, TmpZ)

        ' Ratio times ZL gives the transformed impedance; with L = 0, t = 0 and Zex = ZL·Zs/ZL =
        ' Zs.
        Y1 = cal.Cdev(Zin, TmpZ)
        Zex = cal.Cmpl(ZL, Y1)

    End Sub


    ''' <summary>
    ''' Splits a complex value into display pieces: GMK formats the real part and the magnitude of
    ''' the imaginary part, and the sign moves into j as "+j" or "-j", so callers join them as ZRe
    ''' &amp; j &amp; ZIm. A zero imaginary part gets "+j".
    ''' </summary>
    Friend Sub dispZ(ByVal Z As COMPLEX, ByRef j As String, ByRef ZRe As String, ByRef ZIm As String)

        Dim utl As UTL1
        Dim d As Double
        utl = New UTL1

        ZRe = utl.GMK(Z.Re)
        ZIm = utl.GMK(System.Math.Abs(Z.Im))

        d = Z.Im
        Select Case d
            Case Is < 0
                j = "-j"
            Case Is >= 0
                j = "+j"
        End Select

    End Sub

    ''' <summary>
    ''' Returns (1+|Γ|)/(1−|Γ|); e.g. |Γ| = 0.5 gives 3. Within 1e-30 of |Γ| = 1 it returns 1e30, or
    ''' −1e30 when approached from above, instead of dividing by a near-zero value. For |Γ| &gt; 1
    ''' the result is negative, e.g. |Γ| = 2 gives 3/(−1) = −3.
    ''' </summary>
    Friend Function GammatoSWR(ByVal Gm As COMPLEX) As Double

        Dim cal As CalComp
        cal = New CalComp

        Dim VSWR As Double
        If cal.CAbs(Gm) <= 1 Then
            If 1 - cal.CAbs(Gm) <= 1.0E-30 Then
                VSWR = 1.0E+30
            Else
                VSWR = (1 + cal.CAbs(Gm)) / (1 - cal.CAbs(Gm))
            End If
        Else
            If 1 - cal.CAbs(Gm) >= -1.0E-30 Then
                VSWR = -1.0E+30
            Else
                VSWR = (1 + cal.CAbs(Gm)) / (1 - cal.CAbs(Gm))
            End If
        End If
        Return VSWR

    End Function

    ''' <summary>
    ''' Computes Z = Zo·(1+Γ)/(1−Γ) against the shared Zo and returns it as R and X. Example with Zo
    ''' = 50: Γ = 0 gives 50, Γ = 1/3 gives 50·(4/3)/(2/3) = 100. Inverse of ZtoGamma.
    ''' </summary>
    Friend Sub GammatoZ(ByVal Gx As Double, ByVal Gy As Double, ByRef R As Double, ByRef X As Double)
        Dim cal As CalComp
        cal = New CalComp

        Dim one, z, Gm, vw, here As COMPLEX
        Gm.Re = Gx : Gm.Im = Gy
        one.Re = 1 : one.Im = 0
        cal.Cadd(one, Gm, vw)
        cal.Csub(one, Gm, here)
        z = cal.Cdev(vw, here)
        vw = cal.Cmpl(Zo, z)
        R = vw.Re : X = vw.Im

    End Sub

    ''' <summary>
    ''' Builds text for a reflection coefficient in the format TP picks: impedance or admittance as
    ''' real part, sign and imaginary part, Γ itself, Γ in polar form, or SWR with Γ's angle. A TP
    ''' not listed leaves every piece empty and returns an empty string.
    ''' </summary>
    Friend Function GenMkrDispTxt(ByVal Gm As COMPLEX, ByVal TP As Integer) As String

        Dim utl1 As UTL1
        utl1 = New UTL1

        ' The instance is only a handle for calling the conversion methods; they work on shared
        ' fields, so it sees the same Zo and Gen as every other caller.
        Dim Mkr As Mr_Smith_common = New Mr_Smith_common

        Dim gx, gy As Double
        Gx = Gm.Re
        Gy = Gm.Im

        Dim u As COMPLEX
        Dim r, X, G, B, theta As Double

        Dim nr As String = ""
        Dim ni As String = ""
        Dim dr As String = ""
        Dim vt As String = ""
        Dim ph As String = ""

        Select Case TP

            Case mkZ
                Mkr.GammatoZ(Gx, Gy, r, X)
                u.Re = r : u.Im = X
                Mkr.dispZ(u, ni, nr, dr)
                vt = "Ω"

            ' YtoZ only inverts its complex argument, so applied to R + jX it yields the
            ' admittance G + jB.
            Case mkY
                Mkr.GammatoZ(Gx, Gy, r, X)
                Mkr.YtoZ(r, X, G, B)
                u.Re = G : u.Im = B
                Mkr.dispZ(u, ni, nr, dr)
                vt = "S"

            Case mkG
                Mkr.dispZ(Gm, ni, nr, dr)
                vt = "U"

            Case mkS
                Mkr.Rtheta(Gx, Gy, r, theta)
                ni = "U∠"
                nr = utl1.GMK(r)
                dr = utl1.GMK(theta)
                vt = "deg"

            ' The angle still comes from Rtheta, but the magnitude is replaced by the SWR of Γ.
            Case mkW
                Mkr.Rtheta(Gx, Gy, r, theta)
                r = Mkr.GammatoSWR(Gm)
                ni = "U∠"
                nr = utl1.GMK(r)
                dr = utl1.GMK(theta)
                vt = "deg"
        End Select

        ' Order is real part, sign, imaginary part, unit; Γ = 1/3 with Zo = 50 and mkZ gives 100,
        ' "+j", 0 and "Ω", with digits as GMK formats them.
        GenMkrDispTxt = nr & ni & dr & vt

    End Function

    ''' <summary>
    ''' Reads Mr_Smith.ini field by field straight into the shared settings, with AuthenKey entries
    ''' interleaved, in exactly the order SaveParametar writes them. Input splits on commas and line
    ''' ends, so only the order matters, not the line layout. Returns True on success. Returns False
    ''' on any read error or when the stored computer-name sum differs from this machine's.
    ''' </summary>
    Friend Function LoadParametar() As Boolean

        Dim d As Long
        Dim aths As Authentication
        Dim AuthenKey(4, 4) As Integer


        Dim cmp As String
        Dim cmpval As Integer
        Dim savedcmpval As Integer
        Dim i As Integer

        aths = New Authentication

        ' Sum of the character codes of the computer name, e.g. "AB" gives 65 + 66 = 131;
        ' SaveParametar stores the same sum, and a mismatch makes this method report False.
        cmp = System.Environment.GetEnvironmentVariable("computername")
        savedcmpval = 0
        cmpval = 0
        For i = 0 To Len(cmp) - 1
            cmpval += AscW(cmp.Substring(i, 1))
        Next


        ' From here any error jumps to L2. Fields already read stay in the shared variables, so a
        ' truncated file leaves a mix of loaded and earlier values.
        On Error GoTo L2

        FileOpen(2, "Mr_Smith.ini", OpenMode.Input, OpenAccess.Read, OpenShare.LockRead)

        Input(2, Authentication.AuthentTs)
        Input(2, d)
        Input(2, Scrn.LocX)
        Input(2, Scrn.LocY)
        Input(2, Scrn.Width)
        Input(2, Scrn.Height)
        Input(2, AuthenKey(3, 0))


        Input(2, Scrn.ChartWidth)
        Input(2, Scrn.ChartHeight)
        Input(2, AuthenKey(1, 2))


        Input(2, SmithChartR)


        Input(2, DrawNegScl)
        Input(2, AuthenKey(0, 1))
        Input(2, Sys.ChartType)
        Input(2, SCL(0))
        Input(2, AuthenKey(2, 0))
        Input(2, SCL(1))
        Input(2, SCL(2))

        Input(2, AuthenKey(3, 3))


        Input(2, NSCL(0))
        Input(2, NSCL(1))
        Input(2, AuthenKey(1, 3))

        Input(2, NSCL(2))
        Input(2, NSCL(3))
        Input(2, AuthenKey(3, 1))

        Input(2, NSCL(4))
        Input(2, NSCL(5))

        Input(2, Zo.Re)
        Input(2, Zo.Im)
        Input(2, AuthenKey(1, 0))

        Input(2, Sys.CenterFrq)
        Input(2, Sys.StartFrq)
        Input(2, AuthenKey(2, 2))
        Input(2, Sys.StopFrq)
        Input(2, Sys.Point)
        Input(2, AuthenKey(2, 3))

        Input(2, Active_frq)
        Input(2, Sys.FrqSweep)
        ' The stored computer-name sum, compared only after the whole file has been read.
        Input(2, savedcmpval)
        Input(2, Sys.LinearScale)
        Input(2, Ep)
        Input(2, WindowsStateValue)

        Input(2, AuthenKey(0, 2))
        Input(2, MkrFontName)
        Input(2, RefFntSize)
        Input(2, AuthenKey(1, 1))

        ' Colors are stored as ARGB integers and rebuilt with Color.FromArgb.
        Dim colval As Integer
        Input(2, colval)
        Plot_Graph.color21 = Color.FromArgb(colval)
        Input(2, colval)
        Plot_Graph.color22 = Color.FromArgb(colval)
        Input(2, AuthenKey(3, 2))
        Input(2, colval)
        Plot_Graph.color23 = Color.FromArgb(colval)
        Input(2, colval)
        Plot_Graph.color24 = Color.FromArgb(colval)

        Input(2, AuthenKey(0, 0))
        Input(2, colval)
        Plot_Graph.color31 = Color.FromArgb(colval)
        Input(2, colval)
        Plot_Graph.color32 = Color.FromArgb(colval)

        Input(2, AuthenKey(2, 1))
        Input(2, colval)
        Plot_Graph.color41 = Color.FromArgb(colval)
        Input(2, colval)
        Plot_Graph.color42 = Color.FromArgb(colval)
        Input(2, colval)
        Plot_Graph.color43 = Color.FromArgb(colval)

        Input(2, colval)
        Plot_Graph.color51 = Color.FromArgb(colval)

        Input(2, AuthenKey(0, 3))
        Input(2, Sys.English)

        ' frequency is re-dimensioned only after Sys.Point has been read, and exactly that many
        ' values end the file.
        ReDim frequency(Sys.Point - 1)
        For i = 0 To Sys.Point - 1
            Input(2, frequency(i))
        Next i
        ' True is set before the machine check, so a mismatch still reaches L2 and turns the
        ' result to False.
        LoadParametar = True
        If savedcmpval <> cmpval Then GoTo L2

L0:     FileClose(2)
        On Error GoTo 0
        ' The key entries are decoded with the shuffle code d after the file is closed. Both the
        ' success and the failure path reach this call.
        aths.DecodelodeAuthentKey(AuthenKey, d)

        Exit Function

L2:
        LoadParametar = False
        Resume L0

    End Function

    ''' <summary>
    ''' Converts Cartesian X, Y to magnitude and an angle in degrees, handling the four quadrants
    ''' case by case, so Theta lies in (−180, 180]. Examples: (−1, 0) gives 180, (1, −1) gives −45,
    ''' (0, −2) gives −90, and the origin gives 0. Needs Gen.Pie and Gen.Deg from
    ''' SetGeneralParametars.
    ''' </summary>
    Friend Sub Rtheta(ByVal X As Double, ByVal Y As Double, ByRef R As Double, ByRef Theta As Double)

        Dim cal As CalComp
        cal = New CalComp

        Dim a As COMPLEX
        a.Re = X : a.Im = Y
        R = cal.CAbs(a)

        Select Case X
            Case 0
                Select Case Y
                    Case 0
                        Theta = 0
                    Case Is > 0
                        Theta = Gen.Pie / 2
                    Case Is < 0
                        Theta = -Gen.Pie / 2
                End Select
            Case Is > 0
                Theta = System.Math.Atan(System.Math.Abs(Y) / System.Math.Abs(X))
                Select Case Y
                    Case Is >= 0
                        Theta = Theta * 1
                    Case Is < 0
                        Theta = Theta * (-1)
                End Select
            Case Is < 0
                Theta = System.Math.Atan(System.Math.Abs(Y) / System.Math.Abs(X))
                Select Case Y
                    Case Is >= 0
                        Theta = Gen.Pie - Theta
                    Case Is < 0
                        Theta = (-Gen.Pie) + Theta
                End Select
        End Select

        Theta = Theta * Gen.Deg

    End Sub

    ''' <summary>
    ''' Builds a marker list line: the marker index, then its value at the active frequency point,
    ''' formatted by the marker kind from the coefficients LoadMarker returns in coef1 and coef2. A
    ''' marker whose Check is False shows a dash instead of a value.
    ''' </summary>
    Friend Function GenMkrDisplayText(ByVal i As Integer) As String

        Dim utl1 As UTL1
        Dim utl2 As UTL2
        Dim cal As CalComp

        Dim Mk As Marker
        Dim MrkLoad As Mr_Smith_Marker
        Dim coef1 As Double
        Dim coef2 As Double

        utl1 = New UTL1
        utl2 = New UTL2
        cal = New CalComp
        Dim g As COMPLEX
        Dim Mkr As Mr_Smith_common = New Mr_Smith_common
        MrkLoad = New Mr_Smith_Marker

        Dim nt As String = ""
        Dim nr As String = ""
        Dim dr As String = ""
        Dim dt As String = ""

        Mk = MrkLoad.LoadMarker(Active_frq, i, opNop, coef1, coef2)

        If Mk.Check Then

            g.Re = coef1 : g.Im = coef2

            Select Case Mk.Tp
                Case Mr_Smith_common.mkZ
                    ' With Norm set, a Z value is divided by Zo and a Y value multiplied by Zo
                    ' before display, e.g. 100 + j0 with Zo = 50 shows as 2 + j0.
                    If Mk.Norm Then g = cal.Cdev(g, Zo)
                    Call Mkr.dispZ(g, dt, nr, dr)
                    nt = "Ω"
                Case Mr_Smith_common.mkY
                    If Mk.Norm Then g = cal.Cmpl(g, Zo)
                    Call Mkr.dispZ(g, dt, nr, dr)
                    nt = "S"
                Case Mr_Smith_common.mkS
                    ' coef1 is shown in dB as 20·log10 and coef2 as the angle. Str gives
                    ' non-negative numbers a leading space and Left keeps six characters, e.g.
                    ' coef1 = 0.5 gives −6.0206… shown as "-6.020".
                    nr = Left(Str(20 * utl1.Log10(coef1)), 6)
                    dr = Left(Str(coef2), 6)
                    dt = "dB ∠"
                    nt = "deg"
                Case Mr_Smith_common.mkW
                    nr = Left(Str(coef1), 6)
                    dr = Left(Str(coef2), 6)
                    dt = "U ∠"
                    nt = "deg"
                Case Mr_Smith_common.mkG
                    Call Mkr.dispZ(g, dt, nr, dr)
                    nt = "U"
            End Select
        Else
            nr = "   -   "
            dt = "" : dr = "" : nt = ""
        End If

        ' Str(i) also adds a leading space, so marker 3 starts " 3: ".
        GenMkrDisplayText = Str(i) & ": " & nr & dt & dr & nt

    End Function

    ''' <summary>
    ''' Does the same conversion as GenMkrDisplayText but without the index prefix. Each part passes
    ''' through RightStr or LeftStr with fixed widths (8, 7 or 5), and the angle is first cut to
    ''' five characters.
    ''' </summary>
    Friend Function GenMkrDisplayTextP(ByVal i As Integer) As String

        Dim utl1 As UTL1
        Dim utl2 As UTL2
        Dim cal As CalComp

        Dim Mk As Marker
        Dim MrkLoad As Mr_Smith_Marker
        Dim coef1 As Double
        Dim coef2 As Double
        Dim g As COMPLEX

        utl1 = New UTL1
        utl2 = New UTL2
        cal = New CalComp

        Dim Mkr As Mr_Smith_common = New Mr_Smith_common
        MrkLoad = New Mr_Smith_Marker

        Dim nt As String = ""
        Dim nr As String = ""
        Dim dr As String = ""
        Dim dt As String = ""

        Mk = MrkLoad.LoadMarker(Active_frq, i, opNop, coef1, coef2)

        If Mk.Check Then
            g.Re = coef1 : g.Im = coef2

            Select Case Mk.Tp
                Case Mr_Smith_common.mkZ
                    If Mk.Norm Then g = cal.Cdev(g, Zo)
                    Call Mkr.dispZ(g, dt, nr, dr)
                    nr = utl1.RightStr(nr, 8) : dr = utl1.LeftStr(dr, 8)
                    nt = "Ω"
                Case Mr_Smith_common.mkY
                    If Mk.Norm Then g = cal.Cmpl(g, Zo)
                    Call Mkr.dispZ(g, dt, nr, dr)
                    nr = utl1.RightStr(nr, 8) : dr = utl1.LeftStr(dr, 8)
                    nt = "S "
                Case Mr_Smith_common.mkS
                    nr = utl1.RightStr(Left(Str(20 * utl1.Log10(coef1)), 6), 7)
                    dr = utl1.LeftStr(Left(Str(coef2), 5), 5)
                    dt = "dB ∠"
                    nt = "deg"
                Case Mr_Smith_common.mkW
                    nr = utl1.RightStr(Left(Str(coef1), 6), 7)
                    dr = utl1.LeftStr(Left(Str(coef2), 5), 5)
                    dt = "U  ∠"
                    nt = "deg"
                Case Mr_Smith_common.mkG
                    Call Mkr.dispZ(g, dt, nr, dr)
                    nr = utl1.RightStr(nr, 8) : dr = utl1.LeftStr(dr, 8)
                    nt = "U "
            End Select

        Else
            nr = "   -   "
            dt = "" : dr = "" : nt = ""
        End If

        GenMkrDisplayTextP = nr & dt & dr & nt

    End Function

    ''' <summary>
    ''' Derives the menu enable flags from five facts. They are: whether marker 0 at frequency point
    ''' 0 exists; whether another marker can be added; whether another cursor can be added; whether
    ''' any cursor is set; and whether Authentication reports the program as authenticated. The
    ''' Enable.ClipBoard flags are read as they stand; this method does not set them.
    ''' </summary>
    Friend Sub InitMainMenuEnable()

        Dim fr As Short = Active_frq
        Dim id As Short = ActiveMarker

        Dim MkOn As Boolean = False
        Dim MkAdd As Boolean = False
        Dim CrsAdd As Boolean = False
        Dim Csrset As Boolean = False
        Dim Authed As Boolean = Authentication.Authenticated

        ' MkOn looks only at the first marker of the first frequency point.
        If Mkr(0, 0).Check Then MkOn = True
        If LastMarker < MaxMarker Then MkAdd = True
        ' CrsAdd uses ≤, so it remains True when LastCursor equals MaxCursor (128), whereas MkAdd
        ' turns False at LastMarker = 32.
        If LastCursor <= MaxCursor Then CrsAdd = True
        If CsrRec(0).Operation <> opNew Then Csrset = True


        Enable.File.Open = True
        Enable.File.Preview = True
        Enable.File.Print = True
        Enable.File.Save = MkOn
        Enable.File.SaveAs = MkOn
        Enable.File.SetPage = True
        Enable.File.ImportMkr = MkAdd
        Enable.File.ImportCsr = CrsAdd


        Enable.Marker.All = MkAdd
        Enable.Marker.Impedance = MkAdd
        Enable.Marker.Addmitance = MkAdd
        Enable.Marker.Refrection = MkAdd
        Enable.Marker.Imported = MkAdd And Authed
        Enable.Marker.Imported_csv = MkAdd And Enable.ClipBoard.csv And Authed
        Enable.Marker.Copy = MkAdd And Authed
        Enable.Marker.Paste = MkAdd And Enable.ClipBoard.Smt And Authed


        Enable.Marker.EraseMkr = MkOn

        ' Editing is blocked for Γ and SWR markers and for normalised Z or Y markers; every other
        ' case follows MkOn. The active marker is tested even when MkOn is False.
        If Mkr(fr, id).Tp = mkG Then
            Enable.Marker.EditMkr = False
        ElseIf Mkr(fr, id).Tp = mkZ Then
            If Mkr(fr, id).Norm Then
                Enable.Marker.EditMkr = False
            Else
                Enable.Marker.EditMkr = MkOn
            End If
        ElseIf Mkr(fr, id).Tp = mkY Then
            If Mkr(fr, id).Norm Then
                Enable.Marker.EditMkr = False
            Else
                Enable.Marker.EditMkr = MkOn
            End If
        ElseIf Mkr(fr, id).Tp = mkW Then
            Enable.Marker.EditMkr = False
        Else
            Enable.Marker.EditMkr = MkOn
        End If


        Enable.Rotate.all = MkOn
        Enable.Rotate.Serial = MkOn And MkAdd
        Enable.Rotate.S_Imported = MkOn And MkAdd And Authed
        Enable.Rotate.S_Pasted = MkOn And MkAdd And Enable.ClipBoard.Smt And Authed
        Enable.Rotate.Pararel = MkOn And MkAdd
        Enable.Rotate.P_Imported = MkOn And MkAdd And Authed
        Enable.Rotate.P_Pasted = MkOn And MkAdd And Enable.ClipBoard.Smt And Authed
        Enable.Rotate.Complex = MkOn And MkAdd
        Enable.Rotate.Line = MkOn And MkAdd

        Enable.Circle.all = MkOn
        Enable.Circle.ConstR = MkOn
        Enable.Circle.ConstG = MkOn
        Enable.Circle.ConstX = MkOn
        Enable.Circle.ConstB = MkOn
        Enable.Circle.Conjugate = MkOn
        Enable.Circle.ConstSWR = MkOn


        ' Each erase flag is ANDed with its own previous value, so this method can clear these
        ' flags but never set them.
        Enable.Circle.EraseCsr.EraseR = Enable.Circle.EraseCsr.EraseR And Csrset
        Enable.Circle.EraseCsr.EraseX = Enable.Circle.EraseCsr.EraseX And Csrset
        Enable.Circle.EraseCsr.EraseG = Enable.Circle.EraseCsr.EraseG And Csrset
        Enable.Circle.EraseCsr.EraseB = Enable.Circle.EraseCsr.EraseB And Csrset
        Enable.Circle.EraseCsr.EraseConj = Enable.Circle.EraseCsr.EraseConj And Csrset
        Enable.Circle.EraseCsr.EraseSWR = Enable.Circle.EraseCsr.EraseSWR And Csrset


        ' The menu entry for the chart type already shown is disabled and the other two enabled; a
        ' ChartType outside chZ, chY and chI leaves all three unchanged.
        Select Case Sys.ChartType
            Case Mr_Smith_common.chZ
                Enable.Chart.Zchart = False
                Enable.Chart.Ychart = True
                Enable.Chart.Ichart = True
            Case Mr_Smith_common.chY
                Enable.Chart.Zchart = True
                Enable.Chart.Ychart = False
                Enable.Chart.Ichart = True
            Case Mr_Smith_common.chI
                Enable.Chart.Zchart = True
                Enable.Chart.Ychart = True
                Enable.Chart.Ichart = False
        End Select


        Enable.Chart.SWRcursor.Draw = True
        Enable.Chart.Qcursor.Draw = True
        Enable.Chart.SWRcursor.Ers = Enable.Chart.SWRcursor.Ers And Csrset
        Enable.Chart.Qcursor.Ers = Enable.Chart.Qcursor.Ers And Csrset
        Enable.Chart.ImpCursorErase = (Enable.Chart.ImpCursorErase And Csrset)

        Enable.Tools.CopyChart2clipboard = Authed
        Enable.Tools.CopyMarkers2clipboard = MkOn And Authed
        Enable.Tools.CopyOperation2clipboard = MkOn And Authed

        Enable.Help.Authentication = Not Authed

    End Sub

    ''' <summary>
    ''' Writes the shared settings to Mr_Smith.ini in the order LoadParametar reads them. A fresh
    ''' shuffle code g from GenShuffleCode is written right after AuthentTs, and AuthenKey is
    ''' encoded with it. Write separates fields with commas and WriteLine ends a line; Input accepts
    ''' either. Returns False if opening or writing fails, and the file is closed on both paths.
    ''' </summary>
    Public Function SaveParametar() As Boolean

        Dim aths As Authentication
        Dim g As Long

        aths = New Authentication
        g = aths.GenShuffleCode
        Dim AuthenKey(4, 4) As Integer

        aths.EncodeSaveAuthentKey(AuthenKey, g)

        On Error GoTo L1
        FileOpen(2, "Mr_Smith.ini", OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)

        Dim cmp As String
        Dim cmpval As Integer
        Dim i As Integer

        cmp = System.Environment.GetEnvironmentVariable("computername")
        cmpval = 0
        For i = 0 To Len(cmp) - 1
            cmpval += AscW(cmp.Substring(i, 1))
        Next

        WriteLine(2, Authentication.AuthentTs)
        WriteLine(2, g)

        Write(2, Scrn.LocX)
        Write(2, Scrn.LocY)


        Write(2, Scrn.Width)
        Write(2, Scrn.Height)
        Write(2, AuthenKey(3, 0))


        Write(2, Scrn.ChartWidth)
        Write(2, Scrn.ChartHeight)
        Write(2, AuthenKey(1, 2))


        Write(2, SmithChartR)

        Write(2, DrawNegScl)
        WriteLine(2, AuthenKey(0, 1))

        WriteLine(2, Sys.ChartType)
        Write(2, SCL(0))
        Write(2, AuthenKey(2, 0))
        Write(2, SCL(1))
        Write(2, SCL(2))

        Write(2, AuthenKey(3, 3))


        Write(2, NSCL(0))
        Write(2, NSCL(1))
        Write(2, AuthenKey(1, 3))

        Write(2, NSCL(2))
        Write(2, NSCL(3))
        Write(2, AuthenKey(3, 1))

        Write(2, NSCL(4))
        WriteLine(2, NSCL(5))

        Write(2, Zo.Re)
        WriteLine(2, Zo.Im)
        Write(2, AuthenKey(1, 0))

        Write(2, Sys.CenterFrq)
        Write(2, Sys.StartFrq)
        Write(2, AuthenKey(2, 2))
        Write(2, Sys.StopFrq)
        Write(2, Sys.Point)


        Write(2, AuthenKey(2, 3))

        Write(2, Active_frq)
        Write(2, Sys.FrqSweep)
        ' Computer-name sum, in the slot LoadParametar reads into savedcmpval.
        Write(2, cmpval)
        WriteLine(2, Sys.LinearScale)
        WriteLine(2, Ep)
        WriteLine(2, WindowsStateValue)
        Write(2, AuthenKey(0, 2))

        Write(2, MkrFontName)
        Write(2, RefFntSize)

        Write(2, AuthenKey(1, 1))
        Write(2, Plot_Graph.color21.ToArgb)
        Write(2, Plot_Graph.color22.ToArgb)

        Write(2, AuthenKey(3, 2))
        Write(2, Plot_Graph.color23.ToArgb)
        Write(2, Plot_Graph.color24.ToArgb)

        Write(2, AuthenKey(0, 0))
        Write(2, Plot_Graph.color31.ToArgb)
        Write(2, Plot_Graph.color32.ToArgb)

        Write(2, AuthenKey(2, 1))
        Write(2, Plot_Graph.color41.ToArgb)
        Write(2, Plot_Graph.color42.ToArgb)
        Write(2, Plot_Graph.color43.ToArgb)

        Write(2, Plot_Graph.color51.ToArgb)
        WriteLine(2, AuthenKey(0, 3))

        WriteLine(2, Sys.English)

        ' All but the last frequency go out with Write and the last with WriteLine, so the record
        ' ends on a line break after Sys.Point values.
        For i = 0 To Sys.Point - 2
            Write(2, frequency(i))
        Next
        WriteLine(2, frequency(Sys.Point - 1))

        SaveParametar = True

L0:
        FileClose(2)
        On Error GoTo 0
        Exit Function

L1:
        SaveParametar = False
        Resume L0

    End Function

    Friend Sub SetDefaultParametars()
        'Default Setting for Scrn
        Scrn.LocX = -1
        Scrn.LocY = 0
        Scrn.Width = 640
        Scrn.Height = 468
        ' The chart area follows from the window size: 640 − 199 = 441 wide and 468 − 55 = 413
        ' high.
        Scrn.ChartWidth = Scrn.Width - 199
        Scrn.ChartHeight = Scrn.Height - 55
        'Default Setting for Smith Chart
        SmithChartR = 0.9
        DrawNegScl = False
        'Default Setting for Chart System 
        Sys.ChartType = chZ
        SCL(0) = 0.333333333333333
        SCL(1) = 1
        SCL(2) = 3

        NSCL(0) = -1 / 3
        NSCL(1) = -2 / 3
        NSCL(2) = -0.9
        NSCL(3) = -1.1
        NSCL(4) = -1.3
        NSCL(5) = -2

        Zo.Re = 50 : Zo.Im = 0
        Sys.CenterFrq = 1000000000
        Sys.StartFrq = 500000000
        Sys.StopFrq = 1500000000
        ' opPararelR has the value 11, so the default sweep has 11 points and Mkr below becomes 11
        ' × 32.
        Sys.Point = opPararelR

        Active_frq = 0
        Sys.FrqSweep = False
        Sys.LinearScale = True
        Ep = 1

        WindowsStateValue = False
        Sys.English = True

        MkrFontName = Control.DefaultFont.Name
        RefFntSize = 8

        Plot_Graph.color21 = Color.Green
        Plot_Graph.color22 = Color.DarkOrange
        Plot_Graph.color23 = Color.PaleGreen
        Plot_Graph.color24 = Color.PaleVioletRed

        Plot_Graph.color31 = Color.Gray
        Plot_Graph.color32 = Color.Gray

        Plot_Graph.color41 = Color.LightSeaGreen
        Plot_Graph.color42 = Color.LightSalmon
        Plot_Graph.color43 = Color.OrangeRed

        Plot_Graph.color51 = Color.Black

        ' Re-dimensioning without Preserve discards every existing marker.
        ReDim Mkr(Sys.Point - 1, MaxMarker - 1)

    End Sub
    ''' <summary>
    ''' Sets the constants the trigonometric helpers depend on: a rounded π, the degree-to-radian
    ''' and radian-to-degree factors, and c as the speed of light in m/s. Must run before
    ''' ConnectLine, Rtheta, XY, Xc_Bl or Xl_Bc.
    ''' </summary>
    Friend Sub SetGeneralParametars()
        Gen.Pie = 3.14159265354
        Gen.c = 2.99792458E+8
        Gen.Rad = Gen.Pie / 180
        Gen.Deg = 180 / Gen.Pie
    End Sub

    ''' <summary>
    ''' Returns |Γ| = (VSWR − 1)/(VSWR + 1); e.g. 3 gives 0.5 and 1 gives 0. It gives a magnitude
    ''' only and undoes GammatoSWR for VSWR ≥ 1.
    ''' </summary>
    Friend Function SWRtoGamma(ByVal VSWR As Double) As Double

        Dim r As Double
        'VSWR to Gamma
        r = -((1 - VSWR) / (1 + VSWR))
        Return r

    End Function

    ''' <summary>
    ''' Returns −1/(2·π·f·c); e.g. f = 1e9 and c = 1e-12 gives about −159.2. A zero product returns
    ''' 1e99 instead of dividing by zero.
    ''' </summary>
    Public Function Xc_Bl(ByVal f As Double, ByVal c As Double) As Double

        If (f * c) = 0 Then
            Xc_Bl = 1.0E+99
        Else
            Xc_Bl = -(1 / (2 * Gen.Pie * f * c))
        End If

    End Function
    ''' <summary>
    ''' Returns 2·π·f·L; e.g. f = 1e9 and L = 1e-9 gives about 6.28. Nothing is divided, so zero
    ''' inputs simply give 0.
    ''' </summary>
    Public Function Xl_Bc(ByVal f As Double, ByVal L As Double) As Double

        Xl_Bc = 2 * Gen.Pie * f * L

    End Function

    ''' <summary>
    ''' Inverse of Rtheta, taking Theta in degrees; e.g. R = 1, Theta = 90 gives X ≈ 0, Y = 1.
    ''' </summary>
    Friend Sub XY(ByVal R As Double, ByVal Theta As Double, ByRef X As Double, ByRef Y As Double)
        Dim d As Double
        d = theta * Gen.Rad
        X = R * Math.Cos(d)
        Y = R * Math.Sin(d)
    End Sub

    ''' <summary>
    ''' Inverts the complex number G + jB through Cinv. The same inversion maps Z to Y, which is how
    ''' GenMkrDispTxt uses it.
    ''' </summary>
    Friend Sub YtoZ(ByVal G As Double, ByVal B As Double, ByRef R As Double, ByRef X As Double)

        Dim a As COMPLEX
        Dim z As COMPLEX
        Dim cal As CalComp
        cal = New CalComp

        a.Re = G : a.Im = B
        cal.Cinv(a, z)
        R = z.Re : X = z.Im

    End Sub

    ''' <summary>
    ''' Computes Γ = (Z − Zo)/(Z + Zo) against the shared Zo; e.g. R = 100, X = 0 with Zo = 50 gives
    ''' Gx = 1/3, Gy = 0. Inverse of GammatoZ.
    ''' </summary>
    Friend Sub ZtoGamma(ByVal R As Double, ByVal X As Double, ByRef Gx As Double, ByRef Gy As Double)
        'Z to Gamma
        Dim z, vw, here, Gm As COMPLEX

        z = New COMPLEX
        vw = New COMPLEX
        here = New COMPLEX
        Gm = New COMPLEX

        Dim cal As CalComp
        cal = New CalComp

        z.Re = R : z.Im = X
        cal.Csub(z, Zo, vw)
        cal.Cadd(z, Zo, here)

        Gm = cal.Cdev(vw, here)
        Gx = Gm.Re : Gy = Gm.Im

    End Sub
    ''' <summary>
    ''' Mirrors value about the middle of [min, max]; e.g. min 0, max 100, value 30 gives 70. The
    ''' midpoint is computed with / and converted back to Integer, so an odd span rounds it. With
    ''' min 0 and max 5 the midpoint 2.5 is stored as 2 under banker's rounding, and value 0 maps to
    ''' 4.
    ''' </summary>
    Friend Function InvScroll(ByVal value As Integer, ByVal max As Integer, ByVal min As Integer) As Integer

        Dim center As Integer
        center = min + (max - min) / 2
        InvScroll = center - (value - center)

    End Function

End Class
