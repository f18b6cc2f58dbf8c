''' <summary>
''' Renders Smith chart grids, curves and markers onto a printed page. Every shape goes through
''' Draw_Circle or Draw_line, which map chart coordinates (the unit circle has radius 1) onto page
''' pixels using the shared PrintScale origin and radius, with y flipped. Curves are built from
''' short chords: the plot routines step through impedance or admittance values, convert admittance
''' to impedance with YtoZ, and LINEZ turns each impedance pair into reflection-coefficient points
''' with ZtoGamma before drawing. Colors come from Plot_Graph by integer code through Gen_Pen_Data,
''' and every method draws into the Graphics of the PrintPageEventArgs it is handed.
''' </summary>
Public Class Print_Graph

#Region "Drawing tools"
    ''' <summary>
    ''' Maps a color code to a new Pen of width w from the palette fields on Plot_Graph. Codes 0–15
    ''' and 21, 22, 31, 32, 41, 42, 43, 51, 52 each pick their own field; any other code, including
    ''' 16–20 and negatives, falls back to color16. The caller owns the returned Pen, and e is not
    ''' read.
    ''' </summary>
    Friend Function Gen_Pen_Data(c As Integer, w As Integer, e As Printing.PrintPageEventArgs) As Pen
        Dim penData As Pen
        Select Case c
            Case 0
                penData = New Pen(Plot_Graph.color0, w)
            Case 1
                penData = New Pen(Plot_Graph.color1, w)
            Case 2
                penData = New Pen(Plot_Graph.color2, w)
            Case 3
                penData = New Pen(Plot_Graph.color3, w)
            Case 4
                penData = New Pen(Plot_Graph.color4, w)
            Case 5
                penData = New Pen(Plot_Graph.color5, w)
            Case 6
                penData = New Pen(Plot_Graph.color6, w)
            Case 7
                penData = New Pen(Plot_Graph.color7, w)
            Case 8
                penData = New Pen(Plot_Graph.color8, w)
            Case 9
                penData = New Pen(Plot_Graph.color9, w)
            Case 10
                penData = New Pen(Plot_Graph.color10, w)
            Case 11
                penData = New Pen(Plot_Graph.color11, w)
            Case 12
                penData = New Pen(Plot_Graph.color12, w)
            Case 13
                penData = New Pen(Plot_Graph.color13, w)
            Case 14
                penData = New Pen(Plot_Graph.color14, w)
            Case 15
                penData = New Pen(Plot_Graph.color15, w)
            Case 21
                penData = New Pen(Plot_Graph.color21, w)
            Case 22
                penData = New Pen(Plot_Graph.color22, w)
            Case 31
                penData = New Pen(Plot_Graph.color31, w)
            Case 32
                penData = New Pen(Plot_Graph.color32, w)
            Case 41
                penData = New Pen(Plot_Graph.color41, w)
            Case 42
                penData = New Pen(Plot_Graph.color42, w)
            Case 43
                penData = New Pen(Plot_Graph.color43, w)
            Case 51
                penData = New Pen(Plot_Graph.color51, w)
            Case 52
                penData = New Pen(Plot_Graph.color52, w)
            Case Else
                penData = New Pen(Plot_Graph.color16, w)
        End Select
        Return penData
    End Function

    ''' <summary>
    ''' Converts a circle in chart units into the bounding box DrawEllipse needs. With Xo=300,
    ''' Yo=300 and radius=200, center (0.5, 0) and r=0.5 give r=100, px=300, py=200, and a width and
    ''' height of 200.
    ''' </summary>
    Friend Sub Draw_Circle(xo As Double, yo As Double, r As Double, c As Pen, e As Printing.PrintPageEventArgs)
        r = CSng(r * Mr_Smith_common.PrintScale.radius)
        Dim px As Single = CSng(Mr_Smith_common.PrintScale.Xo + xo * Mr_Smith_common.PrintScale.radius - r)
        ' Page y grows downward, so chart y is subtracted from Yo, and adding r first gives the
        ' top edge of the box.
        Dim py As Single = CSng(Mr_Smith_common.PrintScale.Yo - (yo * Mr_Smith_common.PrintScale.radius + r))
        Dim pw As Single = CSng(2 * r)
        Dim ph As Single = CSng(2 * r)
        e.Graphics.DrawEllipse(c, px, py, pw, ph)
    End Sub

    ''' <summary>
    ''' Applies the same chart-to-page mapping as Draw_Circle to both endpoints.
    ''' </summary>
    Friend Sub Draw_line(x1 As Double, y1 As Double, x2 As Double, y2 As Double, c As Pen, e As Printing.PrintPageEventArgs)
        Dim px1 As Single = CSng(Mr_Smith_common.PrintScale.Xo + x1 * Mr_Smith_common.PrintScale.radius)
        Dim py1 As Single = CSng(Mr_Smith_common.PrintScale.Yo - y1 * Mr_Smith_common.PrintScale.radius)
        Dim px2 As Single = CSng(Mr_Smith_common.PrintScale.Xo + x2 * Mr_Smith_common.PrintScale.radius)
        Dim py2 As Single = CSng(Mr_Smith_common.PrintScale.Yo - y2 * Mr_Smith_common.PrintScale.radius)
        e.Graphics.DrawLine(c, px1, py1, px2, py2)
    End Sub
#End Region

#Region "Smith chart Y"
    ''' <summary>
    ''' Draws the admittance grid. For each of the three SCL values it draws one
    ''' constant-conductance circle and susceptance arcs at +G and -G. It then draws the thick outer
    ''' boundary and the real axis.
    ''' </summary>
    Friend Sub Ysmith(c As Integer, e As Printing.PrintPageEventArgs) 'Draw Admittance Smith chart
        Dim G As Double
        Dim r As Double
        Dim Xc As Double
        Dim Yc As Double
        Dim penR As Pen
        penR = Gen_Pen_Data(c, 1, e)

        Dim Rsave As Double
        Dim ISave As Double
        Rsave = Mr_Smith_common.Zo.Re
        ISave = Mr_Smith_common.Zo.Im
        ' Zo is set to 1+j0 while the grid is drawn and written back at the end, so the caller's
        ' Zo is unchanged when the method returns.
        Mr_Smith_common.Zo.Re = 1
        Mr_Smith_common.Zo.Im = 0

        For i As Integer = 0 To 2
            G = Mr_Smith_common.SCL(i)
            For j As Integer = 0 To 2
                Select Case j
                    Case 0
                        ' A constant-conductance circle has center -G/(G+1) and radius 1/(G+1).
                        ' For G=1 that is center -0.5 and radius 0.5, passing through -1 and 0.
                        Xc = -G / (G + 1)
                        Yc = 0
                        r = 1 / (G + 1)
                        Draw_Circle(Xc, Yc, r, penR, e)
                    Case 1
                        ' The arc is drawn in four conductance ranges, using 20 steps for 0.01–1
                        ' and 10 steps for each wider range, out to 100.
                        plotG(0.01, 1, G, 20, c, 1, e)
                        plotG(1, 4, G, 10, c, 1, e)
                        plotG(4, 10, G, 10, c, 1, e)
                        plotG(10, 100, G, 10, c, 1, e)
                    Case 2
                        plotG(0.01, 1, -G, 20, c, 1, e)
                        plotG(1, 4, -G, 10, c, 1, e)
                        plotG(4, 10, -G, 10, c, 1, e)
                        plotG(10, 100, -G, 10, c, 1, e)

                End Select
                ' After the j=1 and j=2 passes, Xc, Yc and r still hold the j=0 values, so this
                ' call draws that same conductance circle again.
                Draw_Circle(Xc, Yc, r, penR, e)
            Next
        Next

        ' The |Γ|=1 boundary uses width 3, then a width-1 pen draws the horizontal axis from -1 to
        ' 1.
        penR = Gen_Pen_Data(c, 3, e)
        Draw_Circle(0, 0, 1, penR, e)
        penR = Gen_Pen_Data(c, 1, e)
        Draw_line(-1, 0, 1, 0, penR, e)

        Mr_Smith_common.Zo.Re = Rsave
        Mr_Smith_common.Zo.Im = ISave

    End Sub
#End Region
#Region "Smith chart Z"
    ''' <summary>
    ''' Draws the impedance counterpart of Ysmith: constant-resistance circles and ±G reactance arcs
    ''' for each SCL value.
    ''' </summary>
    Friend Sub Zsmith(c As Integer, e As Printing.PrintPageEventArgs) 'Draw Impedance Smith chart
        Dim G As Double
        Dim r As Double
        Dim Xc As Double
        Dim Yc As Double
        Dim penR As Pen
        penR = Gen_Pen_Data(c, 1, e)

        Dim Rsave As Double
        Dim ISave As Double
        Rsave = Mr_Smith_common.Zo.Re
        ISave = Mr_Smith_common.Zo.Im
        Mr_Smith_common.Zo.Re = 1
        Mr_Smith_common.Zo.Im = 0

        For i As Integer = 0 To 2
            G = Mr_Smith_common.SCL(i)
            For j As Integer = 0 To 2
                Select Case j
                    Case 0
                        ' For G=1 the center is 0.5 and the radius 0.5, so the circle passes
                        ' through 0 and 1.
                        Xc = G / (G + 1)
                        Yc = 0
                        r = 1 / (G + 1)
                        Draw_Circle(Xc, Yc, r, penR, e)
                    Case 1
                        ' Reactance arcs start at resistance 0, which lies on the outer circle,
                        ' and run out to 100 in four pieces.
                        plotR(0, 1, G, 20, c, 1, e)
                        plotR(1, 4, G, 10, c, 1, e)
                        plotR(4, 10, G, 10, c, 1, e)
                        plotR(10, 100, G, 10, c, 1, e)
                    Case 2
                        plotR(0, 1, -G, 20, c, 1, e)
                        plotR(1, 4, -G, 10, c, 1, e)
                        plotR(4, 10, -G, 10, c, 1, e)
                        plotR(10, 100, -G, 10, c, 1, e)

                End Select
            Next
        Next

        penR = Gen_Pen_Data(c, 3, e)
        Draw_Circle(0, 0, 1, penR, e)
        penR = Gen_Pen_Data(c, 1, e)
        Draw_line(-1, 0, 1, 0, penR, e)


        Mr_Smith_common.Zo.Re = Rsave
        Mr_Smith_common.Zo.Im = ISave
    End Sub
#End Region
#Region "Make data on the chart"
    ''' <summary>
    ''' Draws a constant-susceptance curve by stepping conductance from Gstart, converting each
    ''' admittance to impedance with YtoZ, and joining consecutive points with LINEZ. The loop runs
    ''' Dstep+1 times, so it ends one step past Gstop. For example, plotG(0.01, 1, B, 20) steps by
    ''' 0.0495 and stops at 1.0495. Dstep must be nonzero.
    ''' </summary>
    Friend Sub plotG(Gstart As Double, Gstop As Double, B As Double,
                     Dstep As Integer, c As Integer, w As Integer, e As Printing.PrintPageEventArgs)
        Dim R As Double
        Dim X As Double
        Dim R0 As Double
        Dim X0 As Double
        Dim mc As Mr_Smith_common
        mc = New Mr_Smith_common
        Dim Gdel As Double
        Gdel = (Gstop - Gstart) / Dstep
        Dim g As Double
        Dim Rpre As Double
        Dim Xpre As Double
        mc.YtoZ(Gstart, B, Rpre, Xpre)
        g = Gstart
        ' R0 and X0 hold the previous point, so each pass draws one chord from it to the new
        ' point.
        mc.YtoZ(g, B, R0, X0)
        For i As Integer = 0 To Dstep
            g = g + Gdel
            mc.YtoZ(g, B, R, X)
            LINEZ(R0, X0, R, X, c, w, e)
            R0 = R
            X0 = X
        Next

    End Sub

    ''' <summary>
    ''' Maps both impedance endpoints to reflection-coefficient coordinates and joins them with a
    ''' straight chord. How smooth a curve looks depends on how many steps the caller uses. A pen is
    ''' created and disposed for every chord.
    ''' </summary>
    Friend Sub LINEZ(R1 As Double, X1 As Double, R2 As Double, X2 As Double, c As Integer, w As Integer, e As Printing.PrintPageEventArgs)
        Dim mc As Mr_Smith_common
        mc = New Mr_Smith_common
        Dim Gx1 As Double
        Dim Gy1 As Double
        Dim Gx2 As Double
        Dim Gy2 As Double
        mc.ZtoGamma(R1, X1, Gx1, Gy1)
        mc.ZtoGamma(R2, X2, Gx2, Gy2)
        Dim pen_p As Pen = Gen_Pen_Data(c, w, e)
        Draw_line(Gx1, Gy1, Gx2, Gy2, pen_p, e)
        pen_p.Dispose()
    End Sub

    ''' <summary>
    ''' Labels marker number no at chart point (X, Y) in black 9-point text, 4 pixels below the
    ''' mapped point.
    ''' </summary>
    Friend Sub markNO(X As Double, Y As Double, frq As Integer, no As Integer, TxtMode As Integer, e As Printing.PrintPageEventArgs)
        Dim mc As Mr_Smith_common
        mc = New Mr_Smith_common
        Dim mb As New SolidBrush(Color.Black)
        Dim myFont As New Font("System", 9)
        Dim markerLoader = New Mr_Smith_Marker
        Dim MkrLabel As String
        MkrLabel = ""
        Dim Mx As Single
        Dim My As Single
        Dim M As Marker
        Dim Zo As Double
        Dim Yo As Double
        ' The marker record is used only for its text. Zo and Yo are locals handed to LoadMarker
        ' and not read afterwards.
        M = markerLoader.LoadMarker(frq, no, 153, Zo, Yo)
        Mx = CSng(Mr_Smith_common.PrintScale.Xo + X * Mr_Smith_common.PrintScale.radius)
        My = CSng(Mr_Smith_common.PrintScale.Yo - Y * Mr_Smith_common.PrintScale.radius)

        ' Mode 0 writes the number alone, mode 1 appends the first LenTxt characters of the marker
        ' text, and any other mode draws an empty string. Str puts a leading space before a
        ' non-negative number, so 5 becomes " 5".
        Select Case TxtMode
            Case 0
                MkrLabel = Str(no)
            Case 1
                MkrLabel = Str(no) + Left(M.Txt, M.LenTxt)
            Case Else

        End Select

        e.Graphics.DrawString(MkrLabel, myFont, mb, Mx, My + 4)
        myFont.Dispose()
        mb.Dispose()
    End Sub

    ''' <summary>
    ''' Marks a point with a circle of radius 0.01 chart units drawn with a width-2 pen. With
    ''' radius=200 this is 4 pixels across.
    ''' </summary>
    Friend Sub plotGM(Gx As Double, Gy As Double, c As Integer, e As Printing.PrintPageEventArgs)
        Dim pen_p As Pen
        pen_p = Gen_Pen_Data(c, 2, e)
        Draw_Circle(Gx, Gy, 0.01, pen_p, e)

    End Sub

    ''' <summary>
    ''' Draws a triangle with its apex above the point, because positive chart y maps upward on the
    ''' page; the vertices sit 0.015 chart units out.
    ''' </summary>
    Friend Sub plotGMT(Gx As Double, Gy As Double, c As Integer, e As Printing.PrintPageEventArgs)
        Dim pen_p As Pen
        pen_p = Gen_Pen_Data(c, 1, e)
        Dim len As Double = 0.015
        Dim Gx1 As Double
        Dim Gy1 As Double
        Dim Gx2 As Double
        Dim Gy2 As Double
        Dim Gx3 As Double
        Dim Gy3 As Double
        Gx1 = Gx - len
        Gy1 = Gy - len
        Gx2 = Gx + len
        Gy2 = Gy - len
        Gx3 = Gx
        Gy3 = Gy + len

        Draw_line(Gx1, Gy1, Gx2, Gy2, pen_p, e)
        Draw_line(Gx2, Gy2, Gx3, Gy3, pen_p, e)
        Draw_line(Gx3, Gy3, Gx1, Gy1, pen_p, e)
    End Sub
    ''' <summary>
    ''' Draws an X made of the two diagonals of a square with half-width 0.015 centred on the point.
    ''' </summary>
    Friend Sub plotGMX(Gx As Double, Gy As Double, c As Integer, e As Printing.PrintPageEventArgs)
        Dim pen_p As Pen
        pen_p = Gen_Pen_Data(c, 1, e)
        Dim len As Double = 0.015
        Dim Gx1 As Double
        Dim Gy1 As Double
        Dim Gx2 As Double
        Dim Gy2 As Double
        Dim Gx3 As Double
        Dim Gy3 As Double
        Dim Gx4 As Double
        Dim Gy4 As Double
        Gx1 = Gx - len
        Gy1 = Gy - len
        Gx2 = Gx + len
        Gy2 = Gy - len
        Gx3 = Gx + len
        Gy3 = Gy + len
        Gx4 = Gx - len
        Gy4 = Gy + len

        Draw_line(Gx1, Gy1, Gx3, Gy3, pen_p, e)
        Draw_line(Gx2, Gy2, Gx4, Gy4, pen_p, e)

    End Sub
#End Region

#Region "LINE"
    ''' <summary>
    ''' Steps the length Lx from Ldel upward through Dstep+1 increments. Each pass calls ConnectLine
    ''' with Zstart, Zline, Lx and frq, and the Zstop it leaves becomes the next chord endpoint.
    ''' With Lo False nothing is drawn. Because Zstop is ByRef, the caller gets the value from the
    ''' last step, at length Lextend*(Dstep+1)/Dstep: Lextend 1 with Dstep 10 ends at 1.1.
    ''' </summary>
    Friend Sub plotLine(Lo As Boolean, Zstart As COMPLEX, ByRef Zstop As COMPLEX, Zline As COMPLEX, Lextend As Double, frq As Double, Dstep As Integer, c As Integer, w As Integer, e As Printing.PrintPageEventArgs)
        Dim mc As Mr_Smith_common
        mc = New Mr_Smith_common
        Dim Ldel As Double
        Ldel = Lextend / Dstep
        Dim Lx As Double
        Dim Rx As Double
        Dim Xx As Double
        Rx = Zstart.Re
        Xx = Zstart.Im
        Lx = 0

        For i As Integer = 0 To Dstep
            Lx = Lx + Ldel
            mc.ConnectLine(Zstart, Zline, Lx, frq, Zstop)
            If Lo = True Then
                LINEZ(Rx, Xx, Zstop.Re, Zstop.Im, c, w, e)
            End If
            ' Keeping the previous endpoint makes each chord continue from the last computed
            ' point.
            Rx = Zstop.Re
            Xx = Zstop.Im
        Next i
    End Sub

#End Region
#Region "CONST R or X"
    ''' <summary>
    ''' Draws a constant-reactance curve, stepping resistance by (Rstop-Rstart)/Dstep. It draws
    ''' Dstep+1 chords, so the last point lies one step past Rstop.
    ''' </summary>
    Friend Sub plotR(Rstart As Double, Rstop As Double, X As Double, Dstep As Integer, c As Integer, w As Integer, e As Printing.PrintPageEventArgs)
        Dim R As Double
        Dim Del As Double
        Dim RW As Double
        Dim XW As Double
        R = Rstart
        Del = (Rstop - Rstart) / Dstep
        RW = Rstart
        XW = X
        For i As Integer = 0 To Dstep
            R = R + Del
            LINEZ(RW, XW, R, X, c, w, e)
            RW = R
            XW = X
        Next

    End Sub

    ''' <summary>
    ''' Draws a constant-resistance curve with a fixed step count of 800, giving 801 chords. Xstart
    ''' 0 and Xstop 8 give Del 0.01, and the curve ends at 8.01.
    ''' </summary>
    Friend Sub plotX(R As Double, Xstart As Double, Xstop As Double, c As Integer, w As Integer, e As Printing.PrintPageEventArgs)
        Dim Del As Double
        Dim RW As Double
        Dim XW As Double
        Dim X As Double
        Del = (Xstop - Xstart) / 800
        RW = R
        XW = Xstart
        For i As Integer = 0 To 800
            X = XW + Del
            LINEZ(RW, XW, R, X, c, w, e)
            ' RW is reset to the constant R on each pass, so only XW moves.
            RW = R
            XW = X
        Next
    End Sub
#End Region
#Region "Y SMITH CHART"
    ''' <summary>
    ''' Follows a straight line in the admittance plane by stepping Re and Im linearly. Each point
    ''' is converted to impedance so LINEZ can map it, which makes the path appear curved on the
    ''' chart.
    ''' </summary>
    Friend Sub plotY(Ystart As COMPLEX, Ystop As COMPLEX, Dstep As Integer, c As Integer, w As Integer, e As Printing.PrintPageEventArgs)
        Dim mc As Mr_Smith_common
        mc = New Mr_Smith_common
        Dim dR As Double
        Dim dX As Double
        Dim Gx As Double
        Dim Gy As Double
        Dim R As Double
        Dim X As Double
        Dim Rx As Double
        Dim Rw As Double
        Dim Xx As Double
        Dim Xw As Double
        dR = (Ystop.Re - Ystart.Re) / Dstep
        dX = (Ystop.Im - Ystart.Im) / Dstep
        Gx = Ystart.Re
        Gy = Ystart.Im
        mc.YtoZ(Gx, Gy, Rw, Xw)
        Rx = Gx
        Xx = Gy

        For i As Integer = 0 To Dstep
            Rx = Rx + dR
            Xx = Xx + dX
            mc.YtoZ(Rx, Xx, R, X)
            LINEZ(Rw, Xw, R, X, c, w, e)
            Rw = R
            Xw = X
        Next
    End Sub
#End Region
#Region "Z SMITH CHART"
    ''' <summary>
    ''' Follows a straight line in the impedance plane, with no conversion because the points are
    ''' already impedances. Like the other stepped loops, it ends one step past Zstop.
    ''' </summary>
    Friend Sub plotZ(Zstart As COMPLEX, Zstop As COMPLEX, Dstep As Integer, c As Integer, w As Integer, e As Printing.PrintPageEventArgs)
        Dim Zdel As Double
        Dim Xdel As Double
        Dim Zw As Double
        Dim Ww As Double
        Dim Zx As Double
        Dim Xx As Double
        Zdel = (Zstop.Re - Zstart.Re) / Dstep
        Xdel = (Zstop.Im - Zstart.Im) / Dstep
        Zx = Zstart.Re
        Xx = Zstart.Im
        Zw = Zx
        Ww = Xx
        For i As Integer = 0 To Dstep
            Zw = Zx + Zdel
            Ww = Xx + Xdel
            LINEZ(Zx, Xx, Zw, Ww, c, w, e)
            Zx = Zw
            Xx = Ww
        Next
    End Sub
#End Region
#Region "CONST G"
    ''' <summary>
    ''' Draws a constant-conductance curve by sweeping B from Bstart in 800 steps and converting
    ''' each point with YtoZ. The 801 chords end at Bstart+801*Bdel.
    ''' </summary>
    Friend Sub plotB(G As Double, Bstart As Double, Bstop As Double, c As Integer, w As Integer, e As Printing.PrintPageEventArgs)
        Dim mc As Mr_Smith_common
        mc = New Mr_Smith_common
        Dim R As Double
        Dim X As Double
        Dim Bdel As Double
        Dim B As Double
        Bdel = (Bstop - Bstart) / 800
        B = Bstart
        Dim Rpre As Double
        Dim Xpre As Double
        ' Seeding Rpre and Xpre with the Bstart point makes the first chord begin on the curve
        ' rather than at the origin of the impedance values.
        mc.YtoZ(G, Bstart, Rpre, Xpre)
        R = Rpre
        X = Xpre

        For i As Integer = 0 To 800
            B = B + Bdel
            mc.YtoZ(G, B, R, X)
            LINEZ(Rpre, Xpre, R, X, c, w, e)
            Rpre = R
            Xpre = X
        Next i
    End Sub
#End Region

End Class
