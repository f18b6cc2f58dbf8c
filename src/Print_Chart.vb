' Prints a Smith chart page onto the PrintPageEventArgs surface. PrintMainWindow draws the grid
' selected by Sys.ChartType. If cursor 0 has an operation it then draws the cursor figures from
' CsrRec, and unless the marker set is cleared it traces every marker. TraceMarker dispatches each
' marker by its operation to a trace routine; these load values through
' Mr_Smith_Marker.LoadMarker, mark end points through markZ and draw curves through a fresh
' Print_Graph. Shared state such as Active_frq, Sys, Mkr, CsrRec, LastMarker and LastCursor is
' read throughout, and GenActMarkerString briefly rewrites Active_frq to build its text table.
Option Strict Off
Imports System.Text
Imports Mr_Smith_ver4.Mr_Smith_common

Public Class Print_Chart

    ''' <summary>
    ''' Picks the grid from Sys.ChartType: chZ draws only the grid passed code 21, chY only the one
    ''' passed code 22, and chI draws both. Any other chart type leaves the page without a grid.
    ''' </summary>
    Friend Sub DrawChart(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Select Case Sys.ChartType
            Case chZ : DrawChartZ(e)
            Case chY : DrawChartY(e)
            Case chI : DrawChartI(e)
        End Select
    End Sub

    ''' <summary>
    ''' The code 22 grid is drawn before the code 21 grid, so the later one is painted over the
    ''' earlier one where they cross.
    ''' </summary>
    Friend Sub DrawChartI(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim graph As New Print_Graph
        graph.Ysmith(22, e)
        graph.Zsmith(21, e)
    End Sub

    Friend Sub DrawChartY(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim graph As New Print_Graph
        graph.Ysmith(22, e)
    End Sub

    Friend Sub DrawChartZ(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim graph As New Print_Graph

        graph.Zsmith(21, e)
    End Sub

    ''' <summary>
    ''' Walks cursors 0 to LastCursor, and each cursor's Operation chooses one figure. Operations
    ''' not listed in the Select draw nothing, and a new Print_Graph and loader serve the whole
    ''' loop.
    ''' </summary>
    Friend Sub DrawCircle(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim smith As New Mr_Smith_common
        Dim loader As New Mr_Smith_Marker
        Dim graph As New Print_Graph

        Dim Xmin As Double
        Dim Xmax As Double
        Dim Ymin As Double
        Dim Ymax As Double
        '-----------------------------------------------------
        Dim Xc As Double
        Dim Yc As Double
        Dim Xg As Double
        Dim Yg As Double
        Dim Xz As Double
        Dim Yz As Double
        Dim Xy As Double
        Dim Yy As Double
        '-----------------------------------------------------
        Dim i As Integer

        ' The plot limits scale with Zo.Re: for Zo.Re = 50, X runs from -2500 to 2500 and Y from
        ' -1 to 1 (1/50 × 50).
        Xmin = (-Zo.Re * 50)
        Xmax = (Zo.Re * 50)
        Ymin = (-1 / Zo.Re * 50)
        Ymax = (1 / Zo.Re * 50)
        For i = 0 To LastCursor
            Select Case CsrRec(i).Operation
                ' The constant-R and constant-X cases load the cursor's marker at the active
                ' frequency in mode 0, which is the mode TraceZmarker uses for R and X. The
                ' constant-G and constant-B cases use mode 1, which TraceYmarker converts from
                ' admittance.
                Case CsrConstR
                    '''''''''''''''''''''''''''''''''''''''''''''
                    ' Plot Rc Circle
                    '
                    loader.LoadMarker(Active_frq, CsrRec(i).MkrNum, 0, Xc, Yc)
                    graph.plotX(Xc, Xmin, Xmax, 31, 1, e)

                Case CsrConstG
                    '''''''''''''''''''''''''''''''''''''''''''''
                    ' Plot Gc Circle
                    '
                    loader.LoadMarker(Active_frq, CsrRec(i).MkrNum, 1, Xy, Yy)
                    graph.plotB(Xy, Ymin, Ymax, 31, 1, e)

                ' Unlike the constant-R case, this uses the imaginary part Yc as the circle value
                ' and spans 0 to Xmax rather than Xmin to Xmax.
                Case CsrConstX
                    '''''''''''''''''''''''''''''''''''''''''''''
                    ' Plot Rcs Circle
                    '
                    loader.LoadMarker(Active_frq, CsrRec(i).MkrNum, 0, Xc, Yc)
                    graph.plotR(0, Xmax, Yc, 400, 31, 1, e)

                Case CsrConstB
                    '''''''''''''''''''''''''''''''''''''''''''''
                    ' Plot Gcs Circle
                    '
                    loader.LoadMarker(Active_frq, CsrRec(i).MkrNum, 1, Xy, Yy)
                    graph.plotG(0, Ymax, Yy, 400, 31, 1, e)

                ' The conjugate locus is loaded in mode 3, and every imaginary part is negated
                ' when plotted. The first point always comes from frequency index 0, even when
                ' there is no sweep.
                Case CsrConj
#Region "Plot all points of moveing point of marker."
                    loader.LoadMarker(0, CsrRec(i).MkrNum, 3, Xg, Yg)
                    If (Sys.FrqSweep = False) Then
                        graph.plotGM(Xg, -Yg, 32, e)
                    Else
                        graph.plotGMT(Xg, -Yg, 1, e)
                        ' Xg and Yg carry the previous point so each step draws a segment from it.
                        ' With Sys.Point = 3, jj = 1 plots a normal point and the segment 0→1,
                        ' then jj = 2 plots the end glyph and the segment 1→2. With Sys.Point = 1
                        ' the loop does not run.
                        For jj As Integer = 1 To (Sys.Point - 1)
                            loader.LoadMarker(jj, CsrRec(i).MkrNum, 3, Xz, Yz)
                            If (jj = Sys.Point - 1) Then
                                graph.plotGMX(Xz, -Yz, 1, e)
                            Else
                                graph.plotGM(Xz, -Yz, 32, e)
                            End If
                            graph.Draw_line(Xg, -Yg, Xz, -Yz, graph.Gen_Pen_Data(32, 1, e), e)
                            Xg = Xz
                            Yg = Yz
                        Next jj
                    End If
                    ' Records in the shared Enable state that a conjugate locus was drawn.
                    Enable.Circle.EraseCsr.EraseConj = True
#End Region

                ' For both SWR and Q cursors the operand's real part is the parameter; the SWR
                ' circle uses pen code 41 and the Q lines use 42.
                Case CsrSWR
                    CircleSWR(CsrRec(i).Operand.Re, 41, e)

                Case CsrQ
                    CircleQ(CsrRec(i).Operand.Re, 42, e)
            End Select
        Next i
    End Sub

    ''' <summary>
    ''' Converts R + jX to the reflection coefficient (Gx, Gy), then chooses a pen and label style
    ''' from the range c falls in. A c outside 0–399 leaves pen at its default of 0.
    ''' </summary>
    Friend Sub markZ(ByVal R As Double, ByVal X As Double, ByVal c As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        '---------------------------------------------------------------
        Dim m As New Mr_Smith_common
        Dim graph As New Print_Graph
        Dim Gx As Double
        Dim Gy As Double
        Dim pen As Integer
        '****************************************************************
        m.ZtoGamma(R, X, Gx, Gy)
        ' Only the 0–99 and 200–299 ranges draw a number label, with markNO's last argument set to
        ' 0 or 1 respectively. For example, c = 117 gives pen 1 and no label, and c = 203 gives
        ' pen 3 with the style-1 label.
        Select Case c
            Case 0 To 99
                pen = c Mod 16
                graph.markNO(Gx, Gy, Active_frq, pen, 0, e)

            Case 100 To 199
                pen = (c - 100) Mod 16

            Case 200 To 299
                pen = (c - 200) Mod 16
                graph.markNO(Gx, Gy, Active_frq, pen, 1, e)

            Case 300 To 399
                pen = 9

        End Select

        ' The glyph shows where the active frequency lies in the sweep. If Sys.Point is 1, index 0
        ' matches the first Case, so the start glyph wins over the end glyph.
        Select Case Active_frq
            Case 0
                graph.plotGMT(Gx, Gy, pen, e)

            Case (Sys.Point - 1)
                graph.plotGMX(Gx, Gy, pen, e)

            Case Else
                graph.plotGM(Gx, Gy, pen, e)
        End Select
    End Sub

    ''' <summary>
    ''' Drawing order is grid, then cursor figures, then markers, so later layers print over earlier
    ''' ones.
    ''' </summary>
    Friend Sub PrintMainWindow(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim i As Integer

        i = LastCursor

        DrawChart(e)
        ' Only cursor 0's operation is tested; when it is zero, no cursor figure is drawn even if
        ' later cursors are set.
        If (CsrRec(0).Operation <> 0) Then DrawCircle(e)

        If (MkrSetSts.Clear = False) Then
            TraceMarker(e)
        End If
    End Sub

    ''' <summary>
    ''' Traces a marker produced by a transmission-line operation whose length parameter is in
    ''' degrees. The start impedance comes from the operand marker in mode 0, and the line impedance
    ''' Zc is the real value in OpeParam.Re. Marker 0 is never traced because of the Mn &gt; 0
    ''' guard.
    ''' </summary>
    Private Sub TraceLDmarker(ByVal fn As Short, ByVal Mn As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim smith As New Mr_Smith_common
        Dim loader As New Mr_Smith_Marker
        Dim utl As New UTL2
        Dim graph As New Print_Graph

        Dim Zbuff As COMPLEX
        Dim Zend As COMPLEX
        Dim Zc As COMPLEX
        Dim dfrq As Double
        Dim frq1 As Double
        Dim tp As Integer
        Dim L As Double
        Dim oprn As Integer

        tp = 0
        frq1 = frequency(Active_frq)
        oprn = Mkr(fn, Mn).Operand

        If (Mn > 0) Then
            loader.LoadMarker(fn, oprn, tp, Zbuff.Re, Zbuff.Im)
            Zc.Re = Mkr(fn, Mn).OpeParam.Re
            Zc.Im = 0.0#
            dfrq = frequency(fn)
            ' Converts degrees to a length: L is OpeParam.Im / 360 of what utl.Lamda returns at
            ' the active frequency. For example, 90 gives a quarter of it.
            L = utl.Lamda(frq1) * Mkr(fn, Mn).OpeParam.Im / 360.0

            ' Zend is never assigned in this method, so the point that markZ marks is whatever
            ' plotLine leaves in it.
            graph.plotLine(True, Zbuff, Zend, Zc, L, dfrq, 400, Mn, 1, e)
            ' Adding 100 puts the code in markZ's 100–199 range, so markZ draws no label, and
            ' markNO labels the marker instead at its stored Mkr coordinates. For example, Mn = 18
            ' gives code 102 and pen 2.
            markZ(Zend.Re, Zend.Im, (Mn Mod 16) + 100, e)
            TraceFrqLocus(Mn, (Mn Mod 16) + 100, e)
            graph.markNO(Mkr(fn, Mn).Re, Mkr(fn, Mn).Im, fn, Mn, 1, e)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as TraceLDmarker, but OpeParam.Im is passed to plotLine as the length unchanged,
    ''' so no frequency lookup or conversion is needed.
    ''' </summary>
    Private Sub TraceLMmarker(ByVal fn As Short, ByVal Mn As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim smith As New Mr_Smith_common
        Dim loader As New Mr_Smith_Marker
        Dim graph As New Print_Graph

        Dim dL As Double
        Dim dfrq As Double
        Dim Zbuff As COMPLEX
        Dim Zend As COMPLEX
        Dim Zc As COMPLEX
        Dim tp As Integer
        Dim oprn As Integer

        tp = 0
        oprn = Mkr(fn, Mn).Operand

        If (Mn > 0) Then
            '******************************************************************************
            '  Marker load
            loader.LoadMarker(fn, oprn, tp, Zbuff.Re, Zbuff.Im)
            Zc.Re = Mkr(fn, Mn).OpeParam.Re
            Zc.Im = 0.0#
            '******************************************************************************
            dL = Mkr(fn, Mn).OpeParam.Im
            dfrq = frequency(fn)
            graph.plotLine(True, Zbuff, Zend, Zc, dL, dfrq, 400, Mn, 1, e)
            markZ(Zend.Re, Zend.Im, (Mn Mod 16) + 100, e)
            TraceFrqLocus(Mn, (Mn Mod 16) + 100, e)
            graph.markNO(Mkr(fn, Mn).Re, Mkr(fn, Mn).Im, fn, Mn, 1, e)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as TraceLDmarker, but here the length parameter counts whole multiples rather than
    ''' degrees.
    ''' </summary>
    Private Sub TraceLWmarker(ByVal fn As Short, ByVal Mn As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim smith As New Mr_Smith_common
        Dim loader As New Mr_Smith_Marker
        Dim utl As New UTL2
        Dim graph As New Print_Graph

        Dim Zbuff As COMPLEX
        Dim Zend As COMPLEX
        Dim Zc As COMPLEX
        Dim dfrq As Double
        Dim frq1 As Double
        Dim tp As Integer
        Dim L As Double
        Dim oprn As Integer

        tp = 0
        frq1 = frequency(Active_frq)
        oprn = Mkr(fn, Mn).Operand

        If (Mn > 0) Then
            loader.LoadMarker(fn, oprn, tp, Zbuff.Re, Zbuff.Im)
            Zc.Re = Mkr(fn, Mn).OpeParam.Re
            Zc.Im = 0.0#
            dfrq = frequency(fn)
            ' OpeParam.Im = 0.25 gives a quarter of the utl.Lamda value at the active frequency.
            ' The divide by 360 of the degree variant is absent here.
            L = Mkr(fn, Mn).OpeParam.Im * utl.Lamda(frq1)

            graph.plotLine(True, Zbuff, Zend, Zc, L, dfrq, 400, Mn, 1, e)
            markZ(Zend.Re, Zend.Im, (Mn Mod 16) + 100, e)
            TraceFrqLocus(Mn, (Mn Mod 16) + 100, e)
            graph.markNO(Mkr(fn, Mn).Re, Mkr(fn, Mn).Im, fn, Mn, 1, e)
        End If
    End Sub

    ''' <summary>
    ''' Draws every marker at the active frequency. During a sweep it first draws the frequency loci
    ''' of the active marker and of the last marker.
    ''' </summary>
    Friend Sub TraceMarker(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim loader As New Mr_Smith_Marker
        Dim i As Integer
        Dim x As Double
        Dim y As Double
        Dim LastC As Integer
        Dim FrqIndex As Integer
        Dim CsIndex As Integer
        Dim pm As Marker

        LastC = LastMarker
        FrqIndex = Active_frq
        CsIndex = ActiveMarker

        If (MkrSetSts.Clear = False) Then

            ' The locus routines receive the marker index itself as the pen code, so these two
            ' loci are coloured by their index.
            If (Sys.FrqSweep = True) Then
                TraceFrqLocus(CsIndex, CsIndex, e)
            End If

            If (Sys.FrqSweep = True) Then TraceFrqLocus(LastC, LastC, e)
            For i = 0 To LastC
                '***************************************************************************************************
                '**
                pm = loader.LoadMarker(FrqIndex, i, &HFF, x, y)
                '**
                '***************************************************************************************************
                Select Case pm.Operation
                    ' Serial operations are traced in the impedance plane and parallel ones in the
                    ' admittance plane. The three transmission-line variants differ only in how
                    ' the length is scaled, and an unlisted operation draws nothing.
                    Case opNew
                        PrintNewMarker(i, e)
                    Case opSerialC : TraceZmarker(FrqIndex, i, e)
                    Case opSerialL : TraceZmarker(FrqIndex, i, e)
                    Case opSerialR : TraceZmarker(FrqIndex, i, e)
                    Case opSerialX : TraceZmarker(FrqIndex, i, e)
                    Case opSerialY : TraceZmarker(FrqIndex, i, e)
                    Case opPararelC : TraceYmarker(FrqIndex, i, e)
                    Case opPararelL : TraceYmarker(FrqIndex, i, e)
                    Case opPararelR : TraceYmarker(FrqIndex, i, e)
                    Case opPararelX : TraceYmarker(FrqIndex, i, e)
                    Case opPararelZ : TraceYmarker(FrqIndex, i, e)
                    Case opConnTL_d : TraceLDmarker(FrqIndex, i, e)
                    Case opConnTL_l : TraceLWmarker(FrqIndex, i, e)
                    Case opConnTL_m : TraceLMmarker(FrqIndex, i, e)
                End Select
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Marks an unmodified marker at the active frequency, but only when its Check flag is set. The
    ''' marker index is the colour code, so i = 3 gives pen 3 with a style-0 label, while i = 120
    ''' gives pen 4 and no label.
    ''' </summary>
    Private Sub PrintNewMarker(ByVal i As Integer,
                               ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim loader As New Mr_Smith_Marker
        Dim FrqIndex As Integer
        Dim x As Double
        Dim y As Double
        Dim pm As Marker

        FrqIndex = Active_frq

        pm = loader.LoadMarker(FrqIndex, i, &H0, x, y)

        If (pm.Check = True) Then
            markZ(x, y, i, e)
        End If
    End Sub

    ''' <summary>
    ''' Draws marker Mn's path across all sweep points. Points are drawn only where the loaded
    ''' record's Check is set, and a segment only joins two adjacent points that are both set.
    ''' </summary>
    Private Sub TraceFrqLocus(ByVal Mn As Integer, ByVal C As Integer,
                              ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        'Mn: Marker Index
        'C: PEN color

        Dim smith As New Mr_Smith_common
        Dim loader As New Mr_Smith_Marker
        Dim graph As New Print_Graph

        Dim LastC As Integer
        Dim FrqIdx1 As Integer
        Dim FrqIdx2 As Integer
        Dim pm1 As Marker
        Dim pm2 As Marker
        Dim X As Double
        Dim Y As Double

        LastC = LastMarker
        FrqIdx1 = Active_frq

        ' The loop stops at Sys.Point - 2 because each pass also loads the next index. As a result
        ' each interior record is loaded twice, once as pm2 and again as pm1.
        For FrqIdx2 = 0 To (Sys.Point - 2)
            '***************************************************************************************************
            '**
            '*  pm1: marker buffer pointed by FrqIdx2th frequency point
            '*	 pm2: marker buffer pointed by (FrqIdx2 + 1)th frequency point
            pm1 = loader.LoadMarker(FrqIdx2, Mn, &HFF, X, Y)
            pm2 = loader.LoadMarker(FrqIdx2 + 1, Mn, &HFF, X, Y)
            '**
            '***************************************************************************************************
            If (pm1.Check = True) Then
                ' The start point uses the start glyph and the active point uses pen C; all other
                ' points use pen code 52 and every segment uses 51. When Active_frq is 0, the Case
                ' 0 branch wins.
                Select Case FrqIdx2
                    Case 0
                        graph.plotGMT(pm1.Re, pm1.Im, C, e)
                    Case FrqIdx1
                        graph.plotGM(pm1.Re, pm1.Im, C, e)
                    Case Else
                        graph.plotGM(pm1.Re, pm1.Im, 52, e)
                End Select
            End If

            If pm1.Check And pm2.Check Then
                graph.Draw_line(pm1.Re, pm1.Im,
                                pm2.Re, pm2.Im,
                                graph.Gen_Pen_Data(51, 1, e), e)
            End If
        Next FrqIdx2

        ' The last sweep point is drawn after the loop with the end glyph. When Sys.Point is 1 it
        ' is the only point drawn.
        FrqIdx2 = Sys.Point - 1
        pm1 = loader.LoadMarker(FrqIdx2, Mn, &HFF, X, Y)

        If (pm1.Check = True) Then
            graph.plotGMX(pm1.Re, pm1.Im, C, e)
        End If
    End Sub

    ''' <summary>
    ''' Traces a parallel operation in mode 1: Ye is this marker's value and Ze is the value of the
    ''' marker named in its Operand, which is the start of the curve. markZ expects R and X, so Ye
    ''' is first converted with YtoZ, while plotY receives both values in mode 1.
    ''' </summary>
    Private Sub TraceYmarker(
                            ByVal fn As Integer,
                            ByVal Mn As Integer,
                            ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim smith As New Mr_Smith_common
        Dim loader As New Mr_Smith_Marker
        Dim graph As New Print_Graph

        Dim pOperand As Marker
        Dim Ze As COMPLEX
        Dim Ye As COMPLEX
        Dim tp As Integer
        Dim X As Double
        Dim Y As Double

        tp = 1

        If (Mn > 0) Then
            '*****************************************************************************
            '**
            pOperand = loader.LoadMarker(fn, Mn, tp, Ye.Re, Ye.Im)
            loader.LoadMarker(fn, pOperand.Operand, tp, Ze.Re, Ze.Im)
            '**
            '*****************************************************************************
            smith.YtoZ(Ye.Re, Ye.Im, X, Y)
            markZ(X, Y, (Mn Mod 16) + 100, e)
            graph.markNO(Mkr(fn, Mn).Re, Mkr(fn, Mn).Im, fn, Mn, 1, e)
            graph.plotY(Ze, Ye, 800, Mn Mod 16, 1, e)
        End If
    End Sub

    ''' <summary>
    ''' Serial counterpart of TraceYmarker. The values are loaded in mode 0, so Ye is already R and
    ''' X and goes to markZ without conversion.
    ''' </summary>
    Private Sub TraceZmarker(
                            ByVal fn As Integer,
                            ByVal Mn As Integer,
                            ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim smith As New Mr_Smith_common
        Dim loader As New Mr_Smith_Marker
        Dim graph As New Print_Graph

        Dim pOperand As Marker
        Dim Ze As COMPLEX
        Dim Ye As COMPLEX
        Dim tp As Integer

        tp = 0

        If (Mn > 0) Then
            '*******************************************************************************************
            pOperand = loader.LoadMarker(fn, Mn, tp, Ye.Re, Ye.Im)
            loader.LoadMarker(fn, pOperand.Operand, tp, Ze.Re, Ze.Im)
            '*******************************************************************************************
            markZ(Ye.Re, Ye.Im, (Mn Mod 16) + 100, e)
            graph.markNO(Mkr(fn, Mn).Re, Mkr(fn, Mn).Im, fn, Mn, 1, e)
            graph.plotZ(Ze, Ye, 800, Mn Mod 16, 1, e)
        End If
    End Sub

    ''' <summary>
    ''' Converts the VSWR into a reflection-coefficient radius and draws that circle around the
    ''' chart centre (0, 0). The radius is narrowed to Single for Draw_Circle.
    ''' </summary>
    Private Sub CircleSWR(ByVal VSWR As Double,
                          ByVal c As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim smith As New Mr_Smith_common
        Dim graph As New Print_Graph

        Dim VS As Single
        Dim Vpen As System.Drawing.Pen

        VS = CSng(smith.SWRtoGamma(VSWR))
        Vpen = graph.Gen_Pen_Data(c, 1, e)
        graph.Draw_Circle(0.0#, 0.0#, VS, Vpen, e)
    End Sub

    ''' <summary>
    ''' Approximates the constant-Q lines as broken lines where the imaginary part equals QF times
    ''' the real part, drawing the upper and mirrored lower halves together. Each segment starts
    ''' where the previous one ended, because x and Y carry over.
    ''' </summary>
    Private Sub CircleQ(ByVal QF As Double, ByVal c As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim x As Double
        Dim Y As Double
        Dim X2 As Double
        Dim Y2 As Double
        Dim expX As Integer
        Dim TempQ As Integer
        Dim graph As New Print_Graph
        Dim smith As New Mr_Smith_common
        x = 0
        Y = 0
        X2 = 0
        Y2 = 0
        ' There are six decades (expX from -2 to 3), each with 45 steps because TempQ runs 1, 3,
        ' …, 89. The step grows tenfold per decade, so segments are finest near the origin.
        For expX = -2 To 3
            For TempQ = 1 To 90 Step 2
                ' For Zo.Re = 50, the first decade's step is 0.01 × 50 / 10 = 0.05, reaching x =
                ' 2.25. Over all decades x ends near 4.5 × 1111.11 × Zo.Re, about 250000.
                X2 = x + 10 ^ expX * Zo.Re / 10
                Y2 = X2 * QF
                graph.LINEZ(x, Y, X2, Y2, c, 1, e)
                graph.LINEZ(x, -Y, X2, -Y2, c, 1, e)
                x = X2
                Y = Y2

            Next TempQ
        Next expX
    End Sub

    ''' <summary>
    ''' Builds the marker table as CR/LF-separated text. It has a 9-character number column and one
    ''' 23-character column, or three with a sweep; 23 comes from (78 - 9) / 3.
    ''' </summary>
    Friend Function GenActMarkerString() As String
        Dim loader As New Mr_Smith_Marker
        Dim smith As New Mr_Smith_common
        Dim util As New UTL1

        Dim buf As New StringBuilder
        Dim FrqIndex As Integer
        Dim StopFrq As Double
        Dim i As Integer
        Dim ColumnOfBytes As Integer
        Dim Rowth As Integer
        Dim TempHz As Double

        FrqIndex = Active_frq
        StopFrq = Sys.StopFrq
        TempHz = Sys.StartFrq
        ColumnOfBytes = 78

        ' For PrintPageCount 0 or 1 the last row is PrintLineCount, and for 2 or more it is
        ' PrintPageCount + 50. A negative count leaves Rowth at 0.
        If PrintPageCount = 0 Then
            Rowth = PrintLineCount
        ElseIf PrintPageCount = 1 Then
            Rowth = PrintLineCount
        ElseIf PrintPageCount > 0 Then
            Rowth = PrintPageCount + 50
        End If

        ' The last row is capped at LastMarker. For example, PrintPageCount = 2 with LastMarker =
        ' 30 gives Rowth 52, capped to 30, so rows 2 to 30 are written.
        If (Rowth >= LastMarker) Then Rowth = LastMarker

        buf.Append(util.CentStr("Mkr.No.", 9))
        ' The sweep adds two more columns, headed △ and ×, and the second header row fills them
        ' with Sys.StartFrq and Sys.StopFrq beside the active frequency.
        buf.Append(util.CentStr("Locus", CShort((ColumnOfBytes - 9) / 3)))
        If (Sys.FrqSweep = True) Then
            buf.Append(util.CentStr("△", CShort((ColumnOfBytes - 9) / 3)))
            buf.Append(util.CentStr("×", CShort((ColumnOfBytes - 9) / 3)))
        End If
        buf.Append(ControlChars.Cr)
        buf.Append(ControlChars.Lf)

        buf.Append(" "c, 9)
        buf.Append(util.CentStr(util.GMK(frequency(FrqIndex)) & "Hz", CShort((ColumnOfBytes - 9) / 3)))
        If (Sys.FrqSweep = True) Then
            buf.Append(util.CentStr(util.GMK(TempHz) & "Hz", CShort((ColumnOfBytes - 9) / 3)))
            buf.Append(util.CentStr(util.GMK(StopFrq) & "Hz", CShort((ColumnOfBytes - 9) / 3)))
        End If
        buf.Append(ControlChars.Cr)
        buf.Append(ControlChars.Lf)
        ' The first row index is PrintPageCount itself, so the table starts at that marker number.
        For i = PrintPageCount To Rowth
            buf.Append(util.CentStr(Str(i), 9) & " : ")
            buf.Append(smith.GenMkrDisplayTextP(i))
            If (Sys.FrqSweep = True) Then
                ' Before each GenMkrDisplayTextP call, the shared Active_frq is set to the first
                ' and then to the last sweep index. It is restored to FrqIndex at the end of every
                ' row, so the table never leaves Active_frq changed.
                Active_frq = 0
                buf.Append(" : " & smith.GenMkrDisplayTextP(i))
                Active_frq = CShort(Sys.Point - 1)
                buf.Append(" : " & smith.GenMkrDisplayTextP(i))
                Active_frq = CShort(FrqIndex)
            End If
            buf.Append(ControlChars.Cr)
            buf.Append(ControlChars.Lf)
        Next
        GenActMarkerString = buf.ToString
    End Function

    ''' <summary>
    ''' Formats a complex value as text of about C characters, choosing a rectangular or polar
    ''' layout by tp.
    ''' </summary>
    Private Function GenPrintTxtZ(ByVal R As Double, ByVal X As Double, ByVal C As Integer, ByVal tp As Integer) As String
        Dim util As New UTL1
        Dim smith As New Mr_Smith_common

        Dim offSet As Integer
        Dim Temp_a As Integer
        Dim Temp_b As Integer
        Dim Temp_c As Integer
        Dim tmp_r As String
        Dim tmp_x As String
        Dim str_buff As String

        offSet = 1 : Temp_a = 2 : Temp_b = 2 : Temp_c = 5
        ' C is raised to at least 15 (1 + 2 + 2 + 5 × 2), so each number gets at least 5
        ' characters.
        If (C < (offSet + Temp_a + Temp_b + Temp_c * 2)) Then C = offSet + Temp_a + Temp_b + Temp_c * 2
        ' Each number gets half of what remains after the 5 fixed characters. CInt rounds halves
        ' to even, so C = 20 gives 8 (7.5 rounds up) and C = 22 also gives 8 (8.5 rounds down).
        Temp_c = CInt((C - offSet - Temp_a - Temp_b) / 2)
        tmp_r = util.GMK2(R, 2, Temp_c, False)
        tmp_x = util.GMK2(Math.Abs(X), 2, Temp_c, False)
        ' tp 0 and 3 end in Ω and tp 1 ends in S, each with a ±j sign taken from X because only
        ' its absolute value was formatted. tp 2 and 4 use the U∠…deg polar form, and any other tp
        ' yields "---".
        Select Case tp
            Case 0
                If (X < 0.0#) Then
                    tmp_x = "-j" & tmp_x
                Else
                    tmp_x = "+j" & tmp_x
                End If
                str_buff = tmp_r & tmp_x & "Ω"
            Case 1
                If (X < 0.0#) Then
                    tmp_x = "-j" & tmp_x
                Else
                    tmp_x = "+j" & tmp_x
                End If
                str_buff = tmp_r & tmp_x & "S"
            Case 3
                If (X < 0.0#) Then
                    tmp_x = "-j" & tmp_x
                Else
                    tmp_x = "+j" & tmp_x
                End If
                str_buff = tmp_r & tmp_x & "Ω"
            Case 2
                tmp_x = "U" & "∠" & tmp_x
                str_buff = tmp_r & tmp_x & "deg"

            Case 4
                tmp_x = "U" & "∠" & tmp_x
                str_buff = tmp_r & tmp_x & "deg"
            Case Else
                str_buff = "---"
        End Select
        GenPrintTxtZ = str_buff
    End Function

End Class
