' Draws the Smith chart grid onto the shared bitmap Mr_Smith.SmithChart, then lays marker
' contours, cursor curves and marker traces on top of it. RedrawSmithChart is the full sequence:
' it clears the area, draws the Z, Y or combined grid, draws cursors through DrawCircle, traces
' markers unless MkrSetSts.Clear is set, and adds the rotation overlay when ParamRotate.FragR is
' set. Later layers cover earlier ones, so that order decides what stays visible. All data comes
' from module-level state such as Sys, Active_frq, Mkr, CsrStatus, CsrRec, CsrTable, Zo and Ep,
' and each method does its drawing through Plot_Graph instances it creates locally.
Imports Mr_Smith_ver4.Mr_Smith_common

Class Draw_Chart
    '-----------------------------------------------------------------------
    Friend Smith_Chart As Plot_Graph
    '-----------------------------------------------------------------------
    Sub New()
        Smith_Chart = New Plot_Graph

    End Sub
    '---------------------------------------------------------------
    '　描画処理関係
    '---------------------------------------------------------------
    Friend Sub DrawChart()
        '************************************************
        '　スミスチャート描画
        '************************************************
        '
        Select Case Sys.ChartType
            '---- Z系スミスチャート ----
            Case chZ
                ' Only chZ, chY and chI are handled; any other Sys.ChartType value leaves the
                ' cleared area without a grid.
                DrawChartZ()
            '---- Y系スミスチャート ----
            Case chY
                DrawChartY()
            '---- Z,Y系スミスチャート ----
            Case chI
                DrawChartI()
        End Select

    End Sub
    '-----------------------------------------------------------------------
    Friend Sub DrawChartI()
        ' Both grids are drawn at full colour, Y first and then Z, so the Z lines lie over the Y
        ' lines where they cross.
        Dim C As Plot_Graph = New Plot_Graph()
        '----- Y グラフに表示 -----
        C.Ysmith(Mr_Smith.SmithChart, 22, 24)
        '----- Z グラフに表示 -----
        C.Zsmith(Mr_Smith.SmithChart, 21, 23)

        ' Storing the type here keeps Sys.ChartType matched to what is on screen even when this
        ' method is called directly, so the next DrawChart redraws the same grid.
        Sys.ChartType = chI

    End Sub
    '-----------------------------------------------------------------------
    Friend Sub DrawChartY()
        Dim C As Plot_Graph = New Plot_Graph()
        '----- Y グラフに表示 -----
        C.Zsmith(Mr_Smith.SmithChart, 15, 15)
        ' The Z grid is drawn first with colours 15,15, and the Y grid then goes over it with the
        ' colours DrawChartI uses. Swapping these two calls would bury the main grid under the
        ' secondary one.
        C.Ysmith(Mr_Smith.SmithChart, 22, 24)


        Sys.ChartType = chY

    End Sub
    '-----------------------------------------------------------------------
    Friend Sub DrawChartZ()

        Dim C As Plot_Graph = New Plot_Graph()
        '----- Z グラフに表示 -----
        C.Ysmith(Mr_Smith.SmithChart, 15, 15)
        ' This mirrors DrawChartY: the secondary Y grid is drawn first with 15,15, and the Z grid
        ' goes on top.
        C.Zsmith(Mr_Smith.SmithChart, 21, 23)

        Sys.ChartType = chZ

    End Sub
    '-----------------------------------------------------------------------
    Friend Sub DrawCircle()
        Dim Mr As Mr_Smith_common = New Mr_Smith_common()
        Dim Mk As Mr_Smith_Marker = New Mr_Smith_Marker()
        Dim C As Plot_Graph = New Plot_Graph()
        Dim i, n, fn As Integer
        Dim r1, r2, rb1, rb2 As Double
        Dim swr As Double
        Dim Re, Im, Gre, Gim, ScaleR1, ScaleL1, ScaleR2, ScaleL2 As Double
        Dim Ztmp As COMPLEX

        ' This holds the active frequency index, which picks out the highlighted point in the
        ' conjugate sweep locus below.
        fn = Active_frq

        '----------------------------------------------------------------------
        'Marker R,X,B,G,CIRCLE PLOT
        '     X=[5000,-2000,+2000,0,-1000,0]
        '     Y=[5000  500  500  0  200   0]
        '----------------------------------------------------------------------
        '---
        r1 = -Zo.Re * 50
        ' This is the span for the constant-R and constant-X contours. With Zo.Re = 50 the span is
        ' -2500 to 2500.
        r2 = Zo.Re * 50
        '---
        rb1 = -1 / Zo.Re * 50
        ' The precedence is (1 / Zo.Re) * 50, so with Zo.Re = 50 the admittance-side span is -1 to
        ' 1.
        rb2 = 1 / Zo.Re * 50
        '----------------------------------------------------------------------
        'Draw Marker related Contour
        '----------------------------------------------------------------------
        'R,X,B,G,G+jB
        For i = 0 To LastMarker
            ' Mode 0 loads the marker in its R/X form, and the contour through its real part is
            ' drawn across the whole r1..r2 span.
            If (CsrStatus(i).CsrConstR) Then
                Mk.LoadMarker(Active_frq, i, 0, Re, Im)
                C.plotX(Mr_Smith.SmithChart, Re, r1, r2, 31, 1)
            End If
            ' Mode 1 loads the marker into Gre/Gim, and the contour through Gre is drawn across
            ' rb1..rb2 with plotB.
            If CsrStatus(i).CsrConstG Then
                Mk.LoadMarker(Active_frq, i, 1, Gre, Gim)
                C.plotB(Mr_Smith.SmithChart, Gre, rb1, rb2, 31, 1)
            End If

            If (CsrStatus(i).CsrConstX) Then
                Mk.LoadMarker(Active_frq, i, 0, Re, Im)
                ' When the real part is negative or DrawNegScl is set, the contour covers r1..r2
                ' with argument 1000. Otherwise it covers only 0..r2 with argument 400.
                If (Re < 0) Then
                    C.plotR(Mr_Smith.SmithChart, r1, r2, Im, 1000, 31, 1)
                ElseIf DrawNegScl Then
                    C.plotR(Mr_Smith.SmithChart, r1, r2, Im, 1000, 31, 1)
                Else
                    C.plotR(Mr_Smith.SmithChart, 0, r2, Im, 400, 31, 1)
                End If
            End If
            If (CsrStatus(i).CsrConstB) Then
                Mk.LoadMarker(Active_frq, i, 1, Gre, Gim)
                ' This follows the same rule as the X contour above, applied to Gre and using the
                ' rb1..rb2 span.
                If (Gre < 0) Then
                    C.plotG(Mr_Smith.SmithChart, rb1, rb2, Gim, 1000, 31, 1)
                ElseIf DrawNegScl Then
                    C.plotG(Mr_Smith.SmithChart, rb1, rb2, Gim, 1000, 31, 1)
                Else
                    C.plotG(Mr_Smith.SmithChart, 0, rb2, Gim, 400, 31, 1)
                End If
            End If


            If (CsrStatus(i).CsrConj) Then
                ' Mode 3 at frequency index 0 gives the start point. The second value is negated
                ' in every plot call below, so the conjugate of the loaded point is what gets
                ' drawn.
                Mk.LoadMarker(0, i, 3, ScaleL1, ScaleR1)
                If (Not (Sys.FrqSweep)) Then
                    C.plotGM(Mr_Smith.SmithChart, ScaleL1, -1 * ScaleR1, 32)
                Else
                    ' -- For Frequency Sweep Measurement --
                    C.plotGMT(Mr_Smith.SmithChart, ScaleL1, -1 * ScaleR1, 1)
                    ' Each point from 1 to Sys.Point - 1 is joined to the previous one with pen
                    ' 32, and ScaleL1/ScaleR1 then move forward. The last point gets the end mark
                    ' even when it is the active frequency, the active point gets colour 1, and
                    ' the others get 32. When Sys.Point is 1 or less, only the start mark is
                    ' drawn.
                    For n = 1 To Sys.Point - 1
                        Mk.LoadMarker(n, i, 3, ScaleL2, ScaleR2)
                        If (n = Sys.Point - 1) Then
                            C.plotGMX(Mr_Smith.SmithChart, ScaleL2, -1 * ScaleR2, 1)
                        ElseIf (n = fn) Then
                            C.plotGM(Mr_Smith.SmithChart, ScaleL2, -1 * ScaleR2, 1)
                        Else
                            C.plotGM(Mr_Smith.SmithChart, ScaleL2, -1 * ScaleR2, 32)
                        End If
                        C.Draw_line(Mr_Smith.SmithChart, ScaleL1, -1 * ScaleR1, ScaleL2, -1 * ScaleR2, C.Gen_Pen_Data(32, 1))
                        ScaleL1 = ScaleL2
                        ScaleR1 = ScaleR2
                    Next
                End If
            End If
            '---- SWR
            If (CsrStatus(i).CsrSWR) Then
                ' Mkr holds the marker's reflection coefficient, which GammatoSWR turns into an
                ' SWR value. The circle is drawn with md False, so it carries no value label.
                Ztmp.Re = Mkr(Active_frq, i).Re
                Ztmp.Im = Mkr(Active_frq, i).Im
                swr = Mr.GammatoSWR(Ztmp)
                CircleSWR(swr, 41, False)
            End If
        Next


        ' Each cursor record is drawn by its operation type, and any other operation draws
        ' nothing. The Enable.Chart erase flags are set only after the matching cursor has been
        ' drawn.
        For i = 0 To LastCursor
            Select Case CsrRec(i).Operation
                Case CsrSWR
                    ' For an SWR cursor, Operand.Re is the SWR value itself, and md True adds the
                    ' value label.
                    CircleSWR(CsrRec(i).Operand.Re, 41, True)
                    '----ＳＷＲのｶｰｿﾙ消す -----
                    Enable.Chart.SWRcursor.Ers = True
                Case CsrQ
                    CircleQ(CsrRec(i).Operand.Re, 42)
                    '---- Ｑのカーソルを消す -----
                    Enable.Chart.Qcursor.Ers = True
                Case CsrIpt
                    ' Operand.Re holds a CsrTable row index, and CInt rounds it to the nearest
                    ' integer.
                    CircleReIm(Mr_Smith.SmithChart, i, CInt(CsrRec(i).Operand.Re), 43)
                    Enable.Chart.ImpCursorErase = True
            End Select
        Next
    End Sub
    '-----------------------------------------------------------------------
    Friend Sub CircleReIm(PlotAria As Bitmap, CsrNum As Integer, TableNum As Integer, C As Integer)
        Dim Pd As Plot_Graph = New Plot_Graph
        Dim i As Integer
        Dim x1, y1, x2, y2 As Double
        ' Index i + 1 goes up to MaxCsrPoint, so every CsrTable row needs MaxCsrPoint + 1 entries.
        ' A Re above 9998 in the next point ends the polyline before that segment is drawn.
        For i = 0 To MaxCsrPoint - 1
            x1 = CsrTable(TableNum, i).Re
            y1 = CsrTable(TableNum, i).Im
            x2 = CsrTable(TableNum, i + 1).Re
            y2 = CsrTable(TableNum, i + 1).Im
            If x2 > 9998 Then
                Exit For
            End If
            Pd.Draw_line(PlotAria, x1, y1, x2, y2, Pd.Gen_Pen_Data(C, 1))
        Next
        '--- draw marker ---
        Pd.markCSR(PlotAria, CsrNum, C)
    End Sub
    '-----------------------------------------------------------------------
    Friend Sub markZ(R As Double, X As Double, C As Integer)

        Dim Mr As Mr_Smith_common = New Mr_Smith_common()
        Dim Pd As Plot_Graph = New Plot_Graph()
        Dim Gre, Gim As Double
        Dim i As Integer

        ' The marker is converted to reflection-coefficient coordinates first, because every plot
        ' call below works in that plane.
        Mr.ZtoGamma(R, X, Gre, Gim)
        ' C packs a colour and a mark style. 0–99 gives colour C mod 16 with a numbered mark in
        ' style 0, 100–199 gives colour (C-100) mod 16 with no number, 200–299 gives a numbered
        ' mark in style 1, and 300–399 gives colour 9 with no number. Values outside these ranges
        ' leave i at 0. For example, the trace callers pass Mn mod 16 + 100, so Mn = 20 gives 104
        ' and colour 4.
        Select Case C
            Case 0 To 99
                i = C Mod 16
                Pd.markNO(Mr_Smith.SmithChart, Gre, Gim, Active_frq, i, 0)
            Case 100 To 199
                i = (C - 100) Mod 16
            Case 200 To 299
                i = (C - 200) Mod 16
                Pd.markNO(Mr_Smith.SmithChart, Gre, Gim, Active_frq, i, 1)
            Case 300 To 399
                i = 9
        End Select
        '**************************************
        '　Draw Smith Chart Marker
        '**************************************
        '
        Select Case Active_frq
            '---- 初点 ----
            Case 0
                Pd.plotGMT(Mr_Smith.SmithChart, Gre, Gim, i)

            '-----最終点 -----
            Case Sys.Point - 1
                Pd.plotGMX(Mr_Smith.SmithChart, Gre, Gim, i)

            Case Else
                Pd.plotGM(Mr_Smith.SmithChart, Gre, Gim, i)

        End Select
    End Sub
    '-----------------------------------------------------------------------
    Friend Sub RedrawSmithChart()
        Dim Rt As Rotation = New Rotation()
        Dim C As Plot_Graph = New Plot_Graph()
        Dim i As Integer
        i = LastCursor

        ' Clearing comes first, because every later step only draws on top of what is already in
        ' the bitmap.
        C.Clear_Chart()     'スミスチャート描画エリア消去
        DrawChart()         'スミスチャート描画

        '---- インピーダンスカーソル -----
        '
        DrawCircle()        'カーソル復活
        '---- マーカーの復活 ----
        ' 
        If (Not (MkrSetSts.Clear)) Then
            TraceMarker()
        End If
        ' The rotation overlay is drawn last, so it stays on top of the grid, the cursors and the
        ' markers.
        If (ParamRotate.FragR) Then
            Rt.SetRotateDraw(Mr_Smith.SmithChart)
        End If

    End Sub
    '-----------------------------------------------------------------------
    Private Sub TraceLDmarker(fn As Short, Mn As Integer)
        Dim Mr As Mr_Smith_common = New Mr_Smith_common
        Dim Mk As Mr_Smith_Marker = New Mr_Smith_Marker
        Dim u As UTL2 = New UTL2
        Dim Pd As Plot_Graph = New Plot_Graph
        Dim Zms, Zmc, Zme As COMPLEX
        Dim mke As Marker
        Dim Check As Integer
        Dim Length, freq, fq As Double
        Dim Open_ As Integer

        Check = 0
        freq = Mr.frequency(Active_frq)
        ' Operand is the index of the marker this line element starts from. Its impedance is
        ' loaded into Zme with mode 0.
        Open_ = Mkr(fn, Mn).Operand
        ' Marker 0 has no source element, so nothing is drawn for it.
        If Mn > 0 Then
            mke = Mk.LoadMarker(fn, Open_, Check, Zme.Re, Zme.Im)
            ' OpeParam.Re is passed as a purely real line impedance.
            Zms.Re = Mkr(fn, Mn).OpeParam.Re
            Zms.Im = 0
            fq = Mr.frequency(fn)
            ' OpeParam.Im is read as an electrical length in degrees and scaled by the wavelength
            ' at the active frequency divided by sqrt(Ep). For example, 90 degrees gives a quarter
            ' of that shortened wavelength. The frequency passed to plotLine, however, is the one
            ' at fn.
            Length = (u.Lamda(freq) / Math.Sqrt(Ep)) * Mkr(fn, Mn).OpeParam.Im / 360
            Pd.plotLine(True, Mr_Smith.SmithChart, Zme, Zmc, Zms, Length, fq, 400, Mn, 1)
            ' The end point Zmc after plotLine is marked with colour Mn mod 16 and no number, and
            ' the numbered marker label is then drawn from Mkr.
            markZ(Zmc.Re, Zmc.Im, (Mn Mod 16 + 100))
            '----- Marker表示
            Pd.markNO(Mr_Smith.SmithChart, Mkr(fn, Mn).Re, Mkr(fn, Mn).Im, fn, Mn, 1)
        End If
    End Sub
    '-----------------------------------------------------------------------
    Private Sub TraceLMmarker(fn As Short, Mn As Integer)
        Dim Mr As Mr_Smith_common = New Mr_Smith_common
        Dim Mk As Mr_Smith_Marker = New Mr_Smith_Marker
        Dim Pd As Plot_Graph = New Plot_Graph
        Dim Zme, Zmc, Zms As COMPLEX
        Dim mke As Marker
        Dim Check As Integer
        Dim Length As Double
        Dim fq As Double

        Dim Open_ As Integer

        Check = 0
        Open_ = Mkr(fn, Mn).Operand
        If Mn > 0 Then
            mke = Mk.LoadMarker(fn, Open_, Check, Zme.Re, Zme.Im)
            Zms.Re = Mkr(fn, Mn).OpeParam.Re
            Zms.Im = 0
            ' Here OpeParam.Im is passed to plotLine unchanged as the length, with no wavelength
            ' or Ep scaling, unlike the other two line traces.
            Length = Mkr(fn, Mn).OpeParam.Im
            fq = Mr.frequency(fn)
            Pd.plotLine(True, Mr_Smith.SmithChart, Zme, Zmc, Zms, Length, fq, 400, Mn, 1)
            markZ(Zmc.Re, Zmc.Im, (Mn Mod 16 + 100))
            '----- Marker表示
            Pd.markNO(Mr_Smith.SmithChart, Mkr(fn, Mn).Re, Mkr(fn, Mn).Im, fn, Mn, 1)
        End If
    End Sub
    '-----------------------------------------------------------------------
    Private Sub TraceLWmarker(fn As Short, Mn As Integer)
        Dim Mr As Mr_Smith_common = New Mr_Smith_common
        Dim Mk As Mr_Smith_Marker = New Mr_Smith_Marker
        Dim u As UTL2 = New UTL2
        Dim Pd As Plot_Graph = New Plot_Graph
        Dim Zme, Zmc, Zms As COMPLEX
        Dim mke As Marker
        Dim Check As Integer
        Dim Length, frq, fq As Double
        Dim Open_ As Integer

        Check = 0
        frq = Mr.frequency(Active_frq)
        Open_ = Mkr(fn, Mn).Operand
        If Mn > 0 Then
            mke = Mk.LoadMarker(fn, Open_, Check, Zme.Re, Zme.Im)
            Zms.Re = Mkr(fn, Mn).OpeParam.Re
            Zms.Im = 0
            fq = Mr.frequency(fn)
            ' Here OpeParam.Im is read in wavelengths: 0.25 gives a quarter of the wavelength at
            ' the active frequency divided by sqrt(Ep). The degree-based trace divides by 360
            ' instead.
            Length = (Mkr(fn, Mn).OpeParam.Im * (u.Lamda(frq) / Math.Sqrt(Ep)))
            Pd.plotLine(True, Mr_Smith.SmithChart, Zme, Zmc, Zms, Length, fq, 400, Mn, 1)
            markZ(Zmc.Re, Zmc.Im, (Mn Mod 16 + 100))
            '----- Marker表示
            Pd.markNO(Mr_Smith.SmithChart, Mkr(fn, Mn).Re, Mkr(fn, Mn).Im, fn, Mn, 1)
        End If
    End Sub
    '-----------------------------------------------------------------------
    Friend Sub TraceMarker()
        Dim Mk As Mr_Smith_Marker = New Mr_Smith_Marker
        Dim mke As Marker
        Dim i, Lst, fn, mcolor As Integer

        Dim Ze_Re, Ze_Im As Double
        '
        Lst = LastMarker
        fn = Active_frq
        ' ActiveMarker is used both as a marker index and as the colour for its locus.
        mcolor = ActiveMarker
        If Not MkrSetSts.Clear Then
            ' In a frequency sweep, the full loci of the last marker and of the active marker are
            ' drawn, each coloured by its own index. If the two are the same marker, its locus is
            ' drawn twice.
            If Sys.FrqSweep Then
                '----- 旧Active-Markerのマーカーを消す
                TraceFrqLocus(Lst, Lst)
            End If
            If Sys.FrqSweep Then
                '----- 新Active-Markerのマーカーを消す
                TraceFrqLocus(mcolor, mcolor)
            End If

            '-------------------------------------
            '  マーカー描画
            '-------------------------------------
            For i = 0 To Lst
                ' Mode 255 is used here only to read mke.Operation. The Ze values are not used.
                mke = Mk.LoadMarker(fn, i, 255, Ze_Re, Ze_Im)
                ' Every serial operation goes to TraceZmarker, every parallel one to TraceYmarker,
                ' and each transmission-line kind to its own trace. Any other operation draws
                ' nothing for that marker.
                Select Case mke.Operation
                    Case opNew
                        PrintNewMarker(i)
                    Case opSerialC
                        TraceZmarker(fn, i)
                    Case opSerialL
                        TraceZmarker(fn, i)
                    Case opSerialR
                        TraceZmarker(fn, i)
                    Case opSerialX
                        TraceZmarker(fn, i)
                    Case opSerialY
                        TraceZmarker(fn, i)
                    Case opSerialIM
                        TraceZmarker(fn, i)
                    Case opPararelC
                        TraceYmarker(fn, i)
                    Case opPararelL
                        TraceYmarker(fn, i)
                    Case opPararelR
                        TraceYmarker(fn, i)
                    Case opPararelX
                        TraceYmarker(fn, i)
                    Case opPararelZ
                        TraceYmarker(fn, i)
                    Case opPararelIM
                        TraceYmarker(fn, i)
                    Case opConnTL_d
                        TraceLDmarker(fn, i)
                    Case opConnTL_l
                        TraceLWmarker(fn, i)
                    Case opConnTL_m
                        TraceLMmarker(fn, i)
                End Select
            Next
        End If
    End Sub
    '-----------------------------------------------------------------------
    Private Sub PrintNewMarker(i As Integer)
        Dim Mk As Mr_Smith_Marker = New Mr_Smith_Marker
        Dim k As Integer
        Dim Zr, Zi As Double
        Dim mke As Marker

        k = Active_frq
        ' Loaded at the active frequency in mode 0. The marker is marked only when its Check flag
        ' is set.
        mke = Mk.LoadMarker(k, i, 0, Zr, Zi)
        '------- if Check then marker数>0 
        If mke.Check Then
            ' Passing the index straight through as C gives a numbered mark in style 0 with colour
            ' i mod 16, as long as i is below 100.
            markZ(Zr, Zi, i)
        End If
    End Sub
    '-----------------------------------------------------------------------
    Private Sub TraceFrqLocus(Mn As Integer, c As Integer)
        Dim Mr As Mr_Smith_common = New Mr_Smith_common()
        Dim Mk As Mr_Smith_Marker = New Mr_Smith_Marker
        Dim c1 As Plot_Graph = New Plot_Graph
        Dim Ze_Re, Ze_Im As Double
        Dim mke, mks As Marker
        Dim Lst, fn As Integer
        Dim n As Integer

        Lst = LastMarker
        fn = Active_frq


        ' Each frequency point except the last is visited together with its successor. Only points
        ' whose Check flag is set are marked, and a segment with pen 51 is drawn only when both
        ' ends are set, so gaps in the measurement break the line. The point's own Re and Im
        ' fields are plotted, not Ze_Re/Ze_Im.
        For n = 0 To Sys.Point - 2
            mke = Mk.LoadMarker(n, Mn, 255, Ze_Re, Ze_Im)
            mks = Mk.LoadMarker(n + 1, Mn, 255, Ze_Re, Ze_Im)
            If mke.Check Then
                ' Index 0 gets the start symbol in colour c, the active frequency gets the plain
                ' symbol in colour c, and every other point gets colour 52. When the active
                ' frequency is 0, the start-symbol branch wins.
                Select Case n
                    Case 0
                        c1.plotGMT(Mr_Smith.SmithChart, mke.Re, mke.Im, c)
                    Case fn
                        c1.plotGM(Mr_Smith.SmithChart, mke.Re, mke.Im, c)
                    Case Else
                        c1.plotGM(Mr_Smith.SmithChart, mke.Re, mke.Im, 52)
                End Select
            End If
            '---- 前の点も後の点も計測ﾎﾟｲﾝﾄの場合
            If (mke.Check And mks.Check) Then
                c1.Draw_line(Mr_Smith.SmithChart, mke.Re, mke.Im, mks.Re, mks.Im, c1.Gen_Pen_Data(51, 1))
            End If
        Next

        '----- 終点の描画
        n = Sys.Point - 1

        mke = Mk.LoadMarker(n, Mn, 255, Ze_Re, Ze_Im)
        If mke.Check Then
            c1.plotGMX(Mr_Smith.SmithChart, mke.Re, mke.Im, c)
        End If

    End Sub
    '-----------------------------------------------------------------------
    Private Sub TraceYmarker(fn As Integer, Mn As Integer)
        Dim Mr As Mr_Smith_common = New Mr_Smith_common()
        Dim Mk As Mr_Smith_Marker = New Mr_Smith_Marker
        Dim c1 As Plot_Graph = New Plot_Graph
        Dim Ye, Yc As COMPLEX
        Dim RVR, XVR As Double
        Dim mke As Marker
        Dim Check As Integer


        '
        '-------------------------------------
        ' アドミッタンス -> アドミッタンス
        '-------------------------------------
        Check = 1
        If (Mn > 0) Then
            '-- 要素情報の取り出し --
            mke = Mk.LoadMarker(fn, Mn, Check, Yc.Re, Yc.Im)
            ' mke.Operand gives the source marker, and Ye becomes the start of the parallel
            ' element's path.
            Mk.LoadMarker(fn, mke.Operand, Check, Ye.Re, Ye.Im)
            '-- Convert impedance -- 
            Mr.YtoZ(Yc.Re, Yc.Im, RVR, XVR)
            markZ(RVR, XVR, (Mn Mod 16 + 100))
            '----- Marker表示
            c1.markNO(Mr_Smith.SmithChart, Mkr(fn, Mn).Re, Mkr(fn, Mn).Im, fn, Mn, 1)
            ' The element path from Ye to Yc is drawn in colour Mn mod 16 with argument 800, after
            ' both marks.
            c1.plotY(Mr_Smith.SmithChart, Ye, Yc, 800, (Mn Mod 16), 1)
        End If
    End Sub
    '-----------------------------------------------------------------------
    Private Sub TraceZmarker(fn As Integer, Mn As Integer)
        Dim Mr As Mr_Smith_common = New Mr_Smith_common()
        Dim Mk As Mr_Smith_Marker = New Mr_Smith_Marker
        Dim c1 As Plot_Graph = New Plot_Graph
        Dim Check As Integer
        Dim mke As Marker
        Dim Ze, Zc As COMPLEX

        ' Mode 0 loads the impedance form of both this marker and its source, for the serial
        ' element path.
        Check = 0

        If Mn > 0 Then
            mke = Mk.LoadMarker(fn, Mn, Check, Zc.Re, Zc.Im)
            Mk.LoadMarker(fn, mke.Operand, Check, Ze.Re, Ze.Im)

            '----- Marker表示
            markZ(Zc.Re, Zc.Im, (Mn Mod 16 + 100))
            c1.markNO(Mr_Smith.SmithChart, Mkr(fn, Mn).Re, Mkr(fn, Mn).Im, fn, Mn, 1)
            '----- 要素 表示
            c1.plotZ(Mr_Smith.SmithChart, Ze, Zc, 800, (Mn Mod 16), 1)
        End If

    End Sub
    '-----------------------------------------------------------------------
    '                  SWR円の描画
    '               VSWR=[ 1, 1.5, 2, 4, 6, 10]　2004/05/17
    '-----------------------------------------------------------------------
    Private Sub CircleSWR(VSWR As Double, c As Integer, md As Boolean)
        Dim Mr As Mr_Smith_common = New Mr_Smith_common
        Dim c1 As Plot_Graph = New Plot_Graph
        Dim Tempgp As Single
        Dim Tempc As System.Drawing.Pen
        '------------------------------------------------
        '　円の描画　
        '------------------------------------------------
        Tempgp = Mr.SWRtoGamma(VSWR)
        Tempc = c1.Gen_Pen_Data(c, 1)
        c1.Draw_Circle(Mr_Smith.SmithChart, 0.0#, 0.0#, Tempgp, Tempc)
        '------------------------------------------------
        '　SWR 値　の表示
        '------------------------------------------------
        If (md) Then
            c1.markSWR(Mr_Smith.SmithChart, Tempgp, VSWR, c)
        End If
    End Sub
    '-----------------------------------------------------------------------
    '                  Ｑ円の描画
    '               Q=1,2,...400
    '  　    (R + jX)/Zo =  a + j(a*q)
    '                     ここでZo=50
    '       R - 50a=0  - - - - (Eq.1)
    '       X - (50*a)*q=0 - - (Eq.2)
    ' a=R/50 (15)  X=1200(24点)
    '               X= 450(12点)
    '　    R=0から3000の範囲をYが500になるまで(aを求める)
    '-----------------------------------------------------------------------
    Private Sub CircleQ(QF As Double, c As Integer)
        '------------------------------------------------------------------------------------------
        Dim c1 As Plot_Graph = New Plot_Graph
        Dim Mr As Mr_Smith_common = New Mr_Smith_common()
        Dim x1, y1, x2, y2 As Double
        Dim i, j As Integer
        Dim rt, xt As Double

        x1 = 0
        y1 = 0
        ' This draws the line X = Q·R in the impedance plane, with its mirror -jX, as one
        ' continuous polyline from the origin. There are 6 decades (j = -2 to 3) of 45 steps each,
        ' and the step size is 10^j·Zo.Re/10. With Zo.Re = 50, the steps go 0.05, 0.5, 5, 50, 500,
        ' 5000, and R reaches about 249999.75.
        For j = -2 To 3
            For i = 1 To 90 Step 2
                x2 = x1 + 10 ^ CDbl(j) * Zo.Re / 10
                y2 = x2 * QF
                c1.LINEZ(Mr_Smith.SmithChart, x1, y1, x2, y2, c, 1)                    '--- +jX 表示
                c1.LINEZ(Mr_Smith.SmithChart, x1, -y1, x2, -y2, c, 1)                  '--- -jX 表示
                ' Carrying the end point forward joins each segment to the next one. Resetting x1
                ' and y1 inside the loop would break the curve into separate pieces.
                x1 = x2
                y1 = y2
            Next
        Next

        ' This places the Q label at R = Zo.Re/(1.3823·Q + 1.5886), with X = Q·R. For Q = 1 and
        ' Zo.Re = 50, that gives R = X ≈ 16.83 ohms.
        x1 = 1 / (1.3823 * QF + 1.5886) * Zo.Re
        y1 = x1 * QF
        '--- マーカーの表示
        Mr.ZtoGamma(x1, y1, rt, xt)
        ' The label is drawn at the converted point and at its mirror with the imaginary part
        ' negated, so both the upper and lower branches are labelled.
        c1.markQ(Mr_Smith.SmithChart, rt, xt, QF, c)
        c1.markQ(Mr_Smith.SmithChart, rt, -xt, QF, c)
    End Sub
End Class
