''' <summary>
''' Draws Smith chart grids, traces and labels onto bitmaps, working in reflection-coefficient
''' coordinates where the unit circle is the chart edge. Draw_Circle and Draw_line map chart
''' coordinates to pixels using the shared Scale origin (Xo, Yo) and radius, with y flipped so
''' positive values go up; the label routines repeat the same mapping for text. The impedance and
''' admittance sweeps (plotR, plotG, plotX, plotB, plotY, plotZ and plotLine) step through values
''' and pass each pair of neighbouring points to LINEZ. LINEZ converts both points with ZtoGamma and
''' draws a straight chord, so every curve is a chain of short segments. Colors are chosen by
''' integer codes through the shared palette in Gen_Pen_Data and Gen_Color_Data.
''' </summary>
Friend Class Plot_Graph
   ''' <summary>
   ''' The palette fields are Shared, so reassigning one at run time changes the color of every pen
   ''' and brush made afterwards from its code, in all instances. Codes 6 and 14 both give yellow.
   ''' </summary>
   Friend Shared color0 As System.Drawing.Color = System.Drawing.Color.Black
   Friend Shared color1 As System.Drawing.Color = System.Drawing.Color.DarkBlue
   Friend Shared color2 As System.Drawing.Color = System.Drawing.Color.DarkGreen
   Friend Shared color3 As System.Drawing.Color = System.Drawing.Color.DarkCyan
   Friend Shared color4 As System.Drawing.Color = System.Drawing.Color.DarkRed
   Friend Shared color5 As System.Drawing.Color = System.Drawing.Color.DarkMagenta
   Friend Shared color6 As System.Drawing.Color = System.Drawing.Color.Yellow
   Friend Shared color7 As System.Drawing.Color = System.Drawing.Color.LightGray
   Friend Shared color8 As System.Drawing.Color = System.Drawing.Color.Gray
   Friend Shared color9 As System.Drawing.Color = System.Drawing.Color.Blue
   Friend Shared color10 As System.Drawing.Color = System.Drawing.Color.Green
   Friend Shared color11 As System.Drawing.Color = System.Drawing.Color.Cyan
   Friend Shared color12 As System.Drawing.Color = System.Drawing.Color.Red
   Friend Shared color13 As System.Drawing.Color = System.Drawing.Color.Magenta
   Friend Shared color14 As System.Drawing.Color = System.Drawing.Color.Yellow
   Friend Shared color15 As System.Drawing.Color = System.Drawing.Color.White
   Friend Shared color16 As System.Drawing.Color = System.Drawing.Color.Black

   ''' <summary>
   ''' Codes 21 to 52 are further palette entries grouped in tens, and some groups repeat one color
   ''' (31 and 32, 41 to 43). Any code not matched below, such as 16 to 20 or 25, falls through to
   ''' color16.
   ''' </summary>
   Friend Shared color21 As System.Drawing.Color = System.Drawing.Color.Green
   Friend Shared color22 As System.Drawing.Color = System.Drawing.Color.DarkRed
   Friend Shared color23 As System.Drawing.Color = System.Drawing.Color.PaleGreen
   Friend Shared color24 As System.Drawing.Color = System.Drawing.Color.PaleVioletRed
   Friend Shared color31 As System.Drawing.Color = System.Drawing.Color.DarkKhaki
   Friend Shared color32 As System.Drawing.Color = System.Drawing.Color.DarkKhaki
   Friend Shared color41 As System.Drawing.Color = System.Drawing.Color.DarkBlue
   Friend Shared color42 As System.Drawing.Color = System.Drawing.Color.DarkBlue
   Friend Shared color43 As System.Drawing.Color = System.Drawing.Color.DarkBlue
   Friend Shared color51 As System.Drawing.Color = System.Drawing.Color.Black
   Friend Shared color52 As System.Drawing.Color = System.Drawing.Color.Gray

   ''' <summary>
   ''' Returns a new Pen of width w in the palette color for code c, with color16 for any unmatched
   ''' code, so c=18 gives a black pen. The caller owns the returned Pen; LINEZ disposes its own pen
   ''' after one line.
   ''' </summary>
   Friend Function Gen_Pen_Data(ByVal c As Integer, ByVal w As Integer) As System.Drawing.Pen
      Select Case c
         Case 0 : Return New System.Drawing.Pen(color0, w)
         Case 1 : Return New System.Drawing.Pen(color1, w)
         Case 2 : Return New System.Drawing.Pen(color2, w)
         Case 3 : Return New System.Drawing.Pen(color3, w)
         Case 4 : Return New System.Drawing.Pen(color4, w)
         Case 5 : Return New System.Drawing.Pen(color5, w)
         Case 6 : Return New System.Drawing.Pen(color6, w)
         Case 7 : Return New System.Drawing.Pen(color7, w)
         Case 8 : Return New System.Drawing.Pen(color8, w)
         Case 9 : Return New System.Drawing.Pen(color9, w)
         Case 10 : Return New System.Drawing.Pen(color10, w)
         Case 11 : Return New System.Drawing.Pen(color11, w)
         Case 12 : Return New System.Drawing.Pen(color12, w)
         Case 13 : Return New System.Drawing.Pen(color13, w)
         Case 14 : Return New System.Drawing.Pen(color14, w)
         Case 15 : Return New System.Drawing.Pen(color15, w)
         Case 21 : Return New System.Drawing.Pen(color21, w)
         Case 22 : Return New System.Drawing.Pen(color22, w)
         Case 23 : Return New System.Drawing.Pen(color23, w)
         Case 24 : Return New System.Drawing.Pen(color24, w)
         Case 31 : Return New System.Drawing.Pen(color31, w)
         Case 32 : Return New System.Drawing.Pen(color32, w)
         Case 41 : Return New System.Drawing.Pen(color41, w)
         Case 42 : Return New System.Drawing.Pen(color42, w)
         Case 43 : Return New System.Drawing.Pen(color43, w)
         Case 51 : Return New System.Drawing.Pen(color51, w)
         Case 52 : Return New System.Drawing.Pen(color52, w)
         Case Else : Return New System.Drawing.Pen(color16, w)
      End Select
   End Function

   ''' <summary>
   ''' Paints the whole of Mr_Smith.SmithChart white, reading the bitmap's own width and height so
   ''' it works for any chart size.
   ''' </summary>
   Friend Sub Clear_Chart()
      Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Mr_Smith.SmithChart)
      Dim SmithChartY As Integer = Mr_Smith.SmithChart.Height
      Dim SmithChartX As Integer = Mr_Smith.SmithChart.Width
      g.FillRectangle(System.Drawing.Brushes.White, 0, 0, SmithChartX, SmithChartY)
      g.Dispose()
   End Sub

   ''' <summary>
   ''' Same code-to-color mapping as Gen_Pen_Data, returned as a Color for text brushes; both Select
   ''' blocks must be edited together to keep pen and text colors matched.
   ''' </summary>
   Friend Function Gen_Color_Data(ByVal c As Integer) As System.Drawing.Color
      Select Case c
         Case 0 : Return color0
         Case 1 : Return color1
         Case 2 : Return color2
         Case 3 : Return color3
         Case 4 : Return color4
         Case 5 : Return color5
         Case 6 : Return color6
         Case 7 : Return color7
         Case 8 : Return color8
         Case 9 : Return color9
         Case 10 : Return color10
         Case 11 : Return color11
         Case 12 : Return color12
         Case 13 : Return color13
         Case 14 : Return color14
         Case 15 : Return color15
         Case 21 : Return color21
         Case 22 : Return color22
         Case 23 : Return color23
         Case 24 : Return color24
         Case 31 : Return color31
         Case 32 : Return color32
         Case 41 : Return color41
         Case 42 : Return color42
         Case 43 : Return color43
         Case 51 : Return color51
         Case 52 : Return color52
         Case Else : Return color16
      End Select
   End Function

   ''' <summary>
   ''' Draws a circle given in chart units: center (xo, yo) and radius r are scaled by Scale.radius
   ''' and offset from Scale.Xo/Yo, with y subtracted because bitmap rows grow downward. With
   ''' Xo=Yo=200, radius=150 and a circle at (0.5, 0) of radius 0.5, r becomes 75, X1=200+75-75=200,
   ''' Y1=200-75=125, and the bounding box is 150 by 150.
   ''' </summary>
   Friend Sub Draw_Circle(ByRef PlotAria As System.Drawing.Bitmap, ByVal xo As Double, ByVal yo As Double, ByVal r As Double, ByVal c As System.Drawing.Pen)
      Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PlotAria)

      ' r is reused to hold the pixel radius, rounded to single precision by CSng before the
      ' bounding box is built.
      r = CSng(r * Mr_Smith_common.Scale.radius)
      Dim X1 As Single = Mr_Smith_common.Scale.Xo + xo * Mr_Smith_common.Scale.radius - r
      Dim Y1 As Single = Mr_Smith_common.Scale.Yo - (yo * Mr_Smith_common.Scale.radius + r)
      Dim W1 As Single = 2 * r
      Dim H1 As Single = 2 * r

      g.DrawEllipse(c, X1, Y1, W1, H1)
      g.Dispose()
   End Sub

   ''' <summary>
   ''' Draws a line between two chart-coordinate points with the same mapping as Draw_Circle; the
   ''' point (-1, 0) lands at Xo-radius, the left edge of the unit circle.
   ''' </summary>
   Friend Sub Draw_line(ByRef PlotAria As System.Drawing.Bitmap, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal c As System.Drawing.Pen)
      Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PlotAria)

      Dim sx1 As Single = Mr_Smith_common.Scale.Xo + x1 * Mr_Smith_common.Scale.radius
      Dim sy1 As Single = Mr_Smith_common.Scale.Yo - y1 * Mr_Smith_common.Scale.radius
      Dim sx2 As Single = Mr_Smith_common.Scale.Xo + x2 * Mr_Smith_common.Scale.radius
      Dim sy2 As Single = Mr_Smith_common.Scale.Yo - y2 * Mr_Smith_common.Scale.radius

      g.DrawLine(c, sx1, sy1, sx2, sy2)
      g.Dispose()
   End Sub

   ''' <summary>
   ''' Draws an admittance grid. In color code c it draws constant-conductance circles and
   ''' constant-susceptance arcs for the three SCL values, then the thick unit circle and the real
   ''' axis. When DrawNegScl is set, it adds the extended grid outside the unit circle in color code
   ''' nc.
   ''' </summary>
   Friend Sub Ysmith(ByRef PlotAria As System.Drawing.Bitmap, ByVal c As Integer, ByVal nc As Integer)
      Dim pn As System.Drawing.Pen = Gen_Pen_Data(c, 1)

      ' The shared Zo is forced to 1+j0 while the grid is drawn and restored at the end, so any
      ' conversion in plotG or LINEZ that reads Zo sees that value and the caller gets its own Zo
      ' back.
      Dim Zr As Double = Mr_Smith_common.Zo.Re
      Dim Zi As Double = Mr_Smith_common.Zo.Im
      Mr_Smith_common.Zo.Re = 1
      Mr_Smith_common.Zo.Im = 0
      Dim SC As Double, nSC As Double, xo As Double, yo As Double, r As Double
      For n = 0 To 2
         SC = Mr_Smith_common.SCL(n)
         For sw = 0 To 2
            Select Case sw
               Case 0
                  ' A constant-conductance circle for SC has center -SC/(SC+1) and radius
                  ' 1/(SC+1), so its left edge is always at -1; SC=1 gives center -0.5 and radius
                  ' 0.5, spanning -1 to 0.
                  xo = -SC / (SC + 1)
                  yo = 0
                  r = 1 / (SC + 1)
                  Draw_Circle(PlotAria, xo, yo, r, pn)
               Case 1
                  ' Case 1 traces the arc of susceptance +SC by sweeping conductance in four
                  ' ranges, and case 2 repeats it for -SC. Steps are finer at low values: 0.0495
                  ' on 0.01 to 1, 0.3 on 1 to 4, 0.6 on 4 to 10 and 9 on 10 to 100.
                  plotG(PlotAria, 0.01, 1, SC, 20, c, 1)
                  plotG(PlotAria, 1, 4, SC, 10, c, 1)
                  plotG(PlotAria, 4, 10, SC, 10, c, 1)
                  plotG(PlotAria, 10, 100, SC, 10, c, 1)
               Case 2
                  plotG(PlotAria, 0.01, 1, -SC, 20, c, 1)
                  plotG(PlotAria, 1, 4, -SC, 10, c, 1)
                  plotG(PlotAria, 4, 10, -SC, 10, c, 1)
                  plotG(PlotAria, 10, 100, -SC, 10, c, 1)
            End Select
            Call Draw_Circle(PlotAria, xo, yo, r, pn)
         Next
      Next

      ' The unit circle is drawn with width 3 to mark the chart edge; the real axis from -1 to 1
      ' follows in width 1.
      pn = Gen_Pen_Data(c, 3)
      Call Draw_Circle(PlotAria, 0, 0, 1, pn)

      pn = Gen_Pen_Data(c, 1)
      Call Draw_line(PlotAria, -1, 0, 1, 0, pn)

      ' The extended grid draws circles for all six NSCL values, but arcs only in the first three
      ' iterations; SC keeps SCL(2) for n of 3 to 5 and is not used there. These arcs sweep
      ' negative conductance from -1 up to 0.01 and from -100 up to -1, with 100 or 50 steps per
      ' range.
      If Mr_Smith_common.DrawNegScl = True Then
         pn = Gen_Pen_Data(nc, 1)
         For n = 0 To 5
            If n <= 2 Then SC = Mr_Smith_common.SCL(n)
            nSC = Mr_Smith_common.NSCL(n)
            For sw = 0 To 2
               Select Case sw
                  Case 0
                     xo = -nSC / (nSC + 1)
                     yo = 0
                     r = 1 / (nSC + 1)
                     Draw_Circle(PlotAria, xo, yo, r, pn)
                  Case 1
                     If n <= 2 Then
                        plotG(PlotAria, -1, 0.01, SC, 100, nc, 1)
                        plotG(PlotAria, -4, -1, SC, 100, nc, 1)
                        plotG(PlotAria, -10, -4, SC, 50, nc, 1)
                        plotG(PlotAria, -100, -10, SC, 50, nc, 1)
                     End If
                  Case 2
                     If n <= 2 Then
                        plotG(PlotAria, -1, 0.01, -SC, 100, nc, 1)
                        plotG(PlotAria, -4, -1, -SC, 100, nc, 1)
                        plotG(PlotAria, -10, -4, -SC, 50, nc, 1)
                        plotG(PlotAria, -100, -10, -SC, 50, nc, 1)
                     End If
               End Select
            Next
         Next

         ' Straight lines extend the real axis to ±10 on both sides of the unit circle, and a
         ' vertical line is drawn at x=-1, where all the constant-conductance circles meet.
         pn = Gen_Pen_Data(nc, 1)
         Call Draw_line(PlotAria, -10, 0, -1, 0, pn)
         Call Draw_line(PlotAria, 1, 0, 10, 0, pn)
         Call Draw_line(PlotAria, -1, -10, -1, 10, pn)
      End If

      Mr_Smith_common.Zo.Re = Zr
      Mr_Smith_common.Zo.Im = Zi
   End Sub

   ''' <summary>
   ''' Impedance counterpart of Ysmith. It draws constant-resistance circles centered at SC/(SC+1)
   ''' with radius 1/(SC+1), all touching +1, and constant-reactance arcs drawn with plotR at X=±SC.
   ''' It uses the same save and restore of Zo and the same optional extended grid in code nc. SC=1
   ''' gives center 0.5 and radius 0.5, spanning 0 to 1.
   ''' </summary>
   Friend Sub Zsmith(ByRef PlotAria As System.Drawing.Bitmap, ByVal c As Integer, ByVal nc As Integer)
      Dim pn As System.Drawing.Pen = Gen_Pen_Data(c, 1)

      Dim Zr As Double = Mr_Smith_common.Zo.Re
      Dim Zi As Double = Mr_Smith_common.Zo.Im
      Mr_Smith_common.Zo.Re = 1
      Mr_Smith_common.Zo.Im = 0
      Dim SC As Double, nSC As Double, xo As Double, yo As Double, r As Double
      For n = 0 To 2
         SC = Mr_Smith_common.SCL(n)
         For sw = 0 To 2
            Select Case sw
               Case 0
                  xo = SC / (SC + 1)
                  yo = 0
                  r = 1 / (SC + 1)
                  Draw_Circle(PlotAria, xo, yo, r, pn)
               Case 1
                  ' Reactance arcs sweep resistance from 0 rather than 0.01, with 20 steps on 0 to
                  ' 1 and 10 on each longer range.
                  plotR(PlotAria, 0, 1, SC, 20, c, 1)
                  plotR(PlotAria, 1, 4, SC, 10, c, 1)
                  plotR(PlotAria, 4, 10, SC, 10, c, 1)
                  plotR(PlotAria, 10, 100, SC, 10, c, 1)
               Case 2
                  plotR(PlotAria, 0, 1, -SC, 20, c, 1)
                  plotR(PlotAria, 1, 4, -SC, 10, c, 1)
                  plotR(PlotAria, 4, 10, -SC, 10, c, 1)
                  plotR(PlotAria, 10, 100, -SC, 10, c, 1)
            End Select
         Next
      Next

      pn = Gen_Pen_Data(c, 3)
      Call Draw_Circle(PlotAria, 0, 0, 1, pn)

      pn = Gen_Pen_Data(c, 1)
      Call Draw_line(PlotAria, -1, 0, 1, 0, pn)

      pn = Gen_Pen_Data(nc, 1)
      If Mr_Smith_common.DrawNegScl = True Then
         For n = 0 To 5
            If n <= 2 Then SC = Mr_Smith_common.SCL(n)
            nSC = Mr_Smith_common.NSCL(n)
            For sw = 0 To 2
               Select Case sw
                  Case 0
                     xo = nSC / (nSC + 1)
                     yo = 0
                     r = 1 / (nSC + 1)
                     Draw_Circle(PlotAria, xo, yo, r, pn)
                  Case 1
                     If n <= 2 Then
                        ' Extended arcs sweep negative resistance from -100 up to 0 in four
                        ' ranges, only for the first three SCL values.
                        plotR(PlotAria, -1, 0, SC, 100, nc, 1)
                        plotR(PlotAria, -4, -1, SC, 100, nc, 1)
                        plotR(PlotAria, -10, -4, SC, 50, nc, 1)
                        plotR(PlotAria, -100, -10, SC, 50, nc, 1)
                     End If
                  Case 2
                     If n <= 2 Then
                        plotR(PlotAria, -1, 0, -SC, 100, nc, 1)
                        plotR(PlotAria, -4, -1, -SC, 100, nc, 1)
                        plotR(PlotAria, -10, -4, -SC, 50, nc, 1)
                        plotR(PlotAria, -100, -10, -SC, 50, nc, 1)
                     End If
               End Select
            Next
         Next

         pn = Gen_Pen_Data(nc, 1)
         Call Draw_line(PlotAria, -10, 0, -1, 0, pn)
         Call Draw_line(PlotAria, 1, 0, 10, 0, pn)
         ' The vertical line here is at x=+1, where the constant-resistance circles meet,
         ' mirroring the x=-1 line of the admittance grid.
         Call Draw_line(PlotAria, 1, -10, 1, 10, pn)
      End If

      Mr_Smith_common.Zo.Re = Zr
      Mr_Smith_common.Zo.Im = Zi
   End Sub

   ''' <summary>
   ''' Traces the locus of constant susceptance B while conductance steps from Gstart by
   ''' (Gstop-Gstart)/Dstep. Each point is converted to impedance with YtoZ and joined to the
   ''' previous point through LINEZ; R2/X2 hold the previous point and R1/X1 the new one. With
   ''' Gstart=1, Gstop=4 and Dstep=10, DG=0.3 and the points fall at G=1.3, 1.6 and onward.
   ''' </summary>
   Friend Sub plotG(ByRef PlotAria As System.Drawing.Bitmap, ByVal Gstart As Double, ByVal Gstop As Double, ByVal B As Double, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer)
      Dim Zchart As New Mr_Smith_common
      Dim DG As Double = (Gstop - Gstart) / Dstep
      Dim G As Double, R2 As Double, X2 As Double, R1 As Double, X1 As Double
      Zchart.YtoZ(Gstart, B, R1, X1)
      G = Gstart
      Zchart.YtoZ(G, B, R2, X2)
      For n = 0 To Dstep
         G += DG
         Zchart.YtoZ(G, B, R1, X1)
         Call LINEZ(PlotAria, R2, X2, R1, X1, c, w)
         R2 = R1
         X2 = X1
      Next
   End Sub

   ''' <summary>
   ''' Draws one chord between impedances R1+jX1 and R2+jX2: both are mapped into the
   ''' reflection-coefficient plane with ZtoGamma and joined by Draw_line. The pen of code c and
   ''' width w is made for this call and disposed here.
   ''' </summary>
   Friend Sub LINEZ(ByRef PlotAria As System.Drawing.Bitmap, ByVal R1 As Double, ByVal X1 As Double, ByVal R2 As Double, ByVal X2 As Double, ByVal c As Integer, ByVal w As Integer)
      Dim Zchart As New Mr_Smith_common
      Dim xx1 As Double, yy1 As Double, xx2 As Double, yy2 As Double
      Zchart.ZtoGamma(R1, X1, xx1, yy1)
      Zchart.ZtoGamma(R2, X2, xx2, yy2)
      Dim pn As System.Drawing.Pen = Gen_Pen_Data(c, w)
      Call Draw_line(PlotAria, xx1, yy1, xx2, yy2, pn)
      pn.Dispose()
   End Sub

   ''' <summary>
   ''' Writes marker number no beside chart point (X, Y). TxtMode 0 writes just the number, 1
   ''' appends the marker text from LoadMarker cut to its LenTxt characters, and any other mode
   ''' draws an empty string. Str puts a leading space before a non-negative number, so no=3 gives "
   ''' 3".
   ''' </summary>
   Friend Sub markNO(ByRef PlotAria As System.Drawing.Bitmap, ByVal X As Double, ByVal Y As Double, ByVal frq As Integer, ByVal no As Integer, ByVal TxtMode As Integer)
      Dim Z As New Mr_Smith_common
      Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PlotAria)
      Dim Mbrush As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
      Dim Mfont As New System.Drawing.Font(Mr_Smith_common.MkrFontName, Mr_Smith_common.FntSize)
      Dim MKR As New Mr_Smith_Marker
      Dim Mtxt As String = ""
      Dim xx As Single, yy As Single
      Dim TXwidth As Single
      Dim Msgx As Double, Msgy As Double
      Dim Msg As Marker = MKR.LoadMarker(frq, no, 153, Msgx, Msgy)

      xx = CType(Mr_Smith_common.Scale.Xo + X * Mr_Smith_common.Scale.radius, Single)
      yy = CType(Mr_Smith_common.Scale.Yo - Y * Mr_Smith_common.Scale.radius, Single)
      Select Case TxtMode
         Case 0
            Mtxt = Str(no)
         Case 1
            Mtxt = Str(no) + Left(Msg.Txt, Msg.LenTxt)
      End Select

      ' Text width is estimated rather than measured: points become pixels by 96/72, each
      ' character is taken as 0.45 of that size, and one spare character is added. For " 3" at
      ' FntSize 9 this is 3*9*1.333*0.45, about 16.2 px; if the label would cross SmithChartX, it
      ' is moved left by that width.
      TXwidth = CType((Len(Mtxt) + 1) * Mr_Smith_common.FntSize * 96 / 72 * 0.45, Single)
      If xx + TXwidth > Mr_Smith_common.SmithChartX Then
         xx = xx - TXwidth
      End If

      ' The 4 pixel offset puts the text just below the marked point.
      g.DrawString(Mtxt, Mfont, Mbrush, xx, yy + 4)
      g.Dispose()
      Mbrush.Dispose()
      Mfont.Dispose()
   End Sub
   ''' <summary>
   ''' Writes the SWR value centered on the chart's vertical axis (x=0), about one text height above
   ''' height GM. Left(Str(SWR), 5) keeps the leading space and four more characters, so 2.3456
   ''' shows as " 2.34".
   ''' </summary>
   Friend Sub markSWR(ByRef PlotAria As System.Drawing.Bitmap, ByVal GM As Single, ByVal SWR As Double, ByVal c As Integer)
      Dim Z As New Mr_Smith_common
      Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PlotAria)
      Dim Mbrush As New System.Drawing.SolidBrush(Gen_Color_Data(c))
      Dim Mfont As New System.Drawing.Font(Mr_Smith_common.MkrFontName, Mr_Smith_common.FntSize)
      Dim Mtxt As String = Left(Str(SWR), 5)
      Dim SWRwidth As Single = (Len(Mtxt) + 1) * Mr_Smith_common.FntSize * 96 / 72 * 0.45
      Dim SWRHeight As Single = Mr_Smith_common.FntSize * 96 / 72
      Dim xx As Single, yy As Single
      xx = CType(Mr_Smith_common.Scale.Xo + 0 * Mr_Smith_common.Scale.radius - SWRwidth / 2, Single)
      yy = CType(Mr_Smith_common.Scale.Yo - GM * Mr_Smith_common.Scale.radius - SWRHeight, Single)

      g.DrawString(Mtxt, Mfont, Mbrush, xx, yy + 4)
      g.Dispose()
      Mbrush.Dispose()
      Mfont.Dispose()
   End Sub

   ''' <summary>
   ''' Writes Qf in palette color c so that its estimated width ends at chart point (x, y), about
   ''' one text height above it. The value is cut to five characters as in markSWR.
   ''' </summary>
   Friend Sub markQ(ByRef PlotAria As System.Drawing.Bitmap, ByVal x As Single, ByVal y As Single, ByVal Qf As Double, ByVal c As Integer)
      Dim Z As New Mr_Smith_common
      Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PlotAria)
      Dim Mbrush As New System.Drawing.SolidBrush(Gen_Color_Data(c))
      Dim Mfont As New System.Drawing.Font(Mr_Smith_common.MkrFontName, Mr_Smith_common.FntSize)
      Dim Mtxt As String = Left(Str(Qf), 5)
      Dim SWRwidth As Single = (Len(Mtxt) + 1) * Mr_Smith_common.FntSize * 96 / 72 * 0.45
      Dim SWRHeight As Single = Mr_Smith_common.FntSize * 96 / 72
      Dim xx As Single, yy As Single
      xx = CType(Mr_Smith_common.Scale.Xo + x * Mr_Smith_common.Scale.radius - SWRwidth, Single)
      yy = CType(Mr_Smith_common.Scale.Yo - y * Mr_Smith_common.Scale.radius - SWRHeight, Single)

      g.DrawString(Mtxt, Mfont, Mbrush, xx, yy + 4)
      g.Dispose()
      Mbrush.Dispose()
      Mfont.Dispose()
   End Sub

   ''' <summary>
   ''' Labels cursor CsrNum. Its Operand.Re, rounded by CInt, selects a row of CsrTable, and that
   ''' row's column 0 entry is used directly as chart coordinates (Re as x, Im as y). The first five
   ''' characters of OperandTxt are then centered above that point.
   ''' </summary>
   Friend Sub markCSR(ByRef PlotAria As System.Drawing.Bitmap, ByVal CsrNum As Integer, ByVal c As Integer)
      Dim Z As New Mr_Smith_common
      Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PlotAria)
      Dim MkrNo As Integer = CInt(Mr_Smith_common.CsrRec(CsrNum).Operand.Re)
      Dim Mbrush As New System.Drawing.SolidBrush(Gen_Color_Data(c))
      Dim Mfont As New System.Drawing.Font(Mr_Smith_common.MkrFontName, Mr_Smith_common.FntSize)
      Dim Mtxt As String = Left(Mr_Smith_common.CsrRec(CsrNum).OperandTxt, 5)
      Dim SWRwidth As Single = (Len(Mtxt) + 1) * Mr_Smith_common.FntSize * 96 / 72 * 0.45
      Dim SWRHeight As Single = Mr_Smith_common.FntSize * 96 / 72
      Dim xx As Single, yy As Single
      xx = CType(Mr_Smith_common.Scale.Xo + Mr_Smith_common.CsrTable(MkrNo, 0).Re * Mr_Smith_common.Scale.radius - SWRwidth / 2, Single)
      yy = CType(Mr_Smith_common.Scale.Yo - Mr_Smith_common.CsrTable(MkrNo, 0).Im * Mr_Smith_common.Scale.radius - SWRHeight, Single)

      g.DrawString(Mtxt, Mfont, Mbrush, xx, yy + 4)
      g.Dispose()
      Mbrush.Dispose()
      Mfont.Dispose()
   End Sub

   ''' <summary>
   ''' Marks a point with a circle of radius 0.01 chart units, which is 1.5 px when Scale.radius is
   ''' 150, drawn with a width-2 pen.
   ''' </summary>
   Friend Sub plotGM(ByRef PlotAria As System.Drawing.Bitmap, ByVal Gx As Double, ByVal Gy As Double, ByVal c As Integer)
      Dim pn As System.Drawing.Pen = Gen_Pen_Data(c, 2)
      Draw_Circle(PlotAria, Gx, Gy, 0.01, pn)
   End Sub

   ''' <summary>
   ''' Marks a point with a triangle of half-size 0.015 chart units. The base lies at Gy-0.015 and
   ''' the apex at Gy+0.015, which appears above the point on screen because Draw_line flips y.
   ''' </summary>
   Friend Sub plotGMT(ByRef PlotAria As System.Drawing.Bitmap, ByVal Gx As Double, ByVal Gy As Double, ByVal c As Integer)
      Dim pn As System.Drawing.Pen = Gen_Pen_Data(c, 1)
      Dim SZ As Double = 0.015
      Dim x1 As Double = Gx - SZ
      Dim y1 As Double = Gy - SZ
      Dim x2 As Double = Gx + SZ
      Dim y2 As Double = Gy - SZ
      Dim x3 As Double = Gx
      Dim y3 As Double = Gy + SZ
      Draw_line(PlotAria, x1, y1, x2, y2, pn)
      Draw_line(PlotAria, x2, y2, x3, y3, pn)
      Draw_line(PlotAria, x3, y3, x1, y1, pn)
   End Sub

   ''' <summary>
   ''' Marks a point with an X formed by the two diagonals of a square 0.03 chart units wide,
   ''' centered on (Gx, Gy).
   ''' </summary>
   Friend Sub plotGMX(ByRef PlotAria As System.Drawing.Bitmap, ByVal Gx As Double, ByVal Gy As Double, ByVal c As Integer)
      Dim pn As System.Drawing.Pen = Gen_Pen_Data(c, 1)
      Dim SZ As Double = 0.015
      Dim x1 As Double = Gx - SZ
      Dim y1 As Double = Gy - SZ
      Dim x2 As Double = Gx + SZ
      Dim y2 As Double = Gy - SZ
      Dim x3 As Double = Gx + SZ
      Dim y3 As Double = Gy + SZ
      Dim x4 As Double = Gx - SZ
      Dim y4 As Double = Gy + SZ
      Draw_line(PlotAria, x1, y1, x3, y3, pn)
      Draw_line(PlotAria, x2, y2, x4, y4, pn)
   End Sub

   ''' <summary>
   ''' Follows a line of value Zline from starting impedance Zstart at frequency frq over length
   ''' Lextend in Dstep equal steps. Each step asks ConnectLine for the impedance at the total
   ''' length L measured from Zstart, rather than from the previous step's result.
   ''' </summary>
   Friend Sub plotLine(ByVal Lo As Boolean, ByRef PlotAria As System.Drawing.Bitmap, ByVal Zstart As COMPLEX, ByRef Zstop As COMPLEX, ByVal Zline As COMPLEX, ByVal Lextend As Double, ByVal frq As Double, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer)
      Dim ZChart As New Mr_Smith_common
      Dim DL As Double = Lextend / Dstep
      Dim L As Double
      Dim xx2 As Double = Zstart.Re
      Dim yy2 As Double = Zstart.Im
      L = 0
      ' L starts at DL and the loop runs Dstep times, so Zstop is returned for the length Lextend.
      ' With Lo False nothing is drawn and only Zstop is computed.
      For n = 1 To Dstep
         L += DL
         Call ZChart.ConnectLine(Zstart, Zline, L, frq, Zstop)
         If Lo = True Then
            LINEZ(PlotAria, xx2, yy2, Zstop.Re, Zstop.Im, c, w)
         End If
         ' xx2/yy2 keep the previous impedance so the next chord starts where this one ended.
         xx2 = Zstop.Re
         yy2 = Zstop.Im
      Next
   End Sub

   ''' <summary>
   ''' Traces constant reactance X while resistance steps from Rstart by (Rstop-Rstart)/Dstep,
   ''' drawing each segment from the previous R to R+DR through LINEZ. Rstart=1, Rstop=4 and
   ''' Dstep=10 give DR=0.3 and segments 1 to 1.3, 1.3 to 1.6 and onward.
   ''' </summary>
   Friend Sub plotR(ByRef PlotAria As System.Drawing.Bitmap, ByVal Rstart As Double, ByVal Rstop As Double, ByVal X As Double, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer)

      Dim R As Double = Rstart
      Dim DR As Double = (Rstop - Rstart) / Dstep
      Dim xx2 As Double = Rstart
      Dim yy2 As Double = X
      For n = 0 To Dstep
         R += DR
         LINEZ(PlotAria, xx2, yy2, R, X, c, w)
         xx2 = R
         yy2 = X
      Next
   End Sub

   ''' <summary>
   ''' Traces constant resistance R while reactance moves from Xstart in a fixed 800 steps. yy2
   ''' holds the reactance at the start of each segment and xx2 the reactance at its end, and both
   ''' are paired with R in LINEZ. Xstart=0 and Xstop=8 give DX=0.01.
   ''' </summary>
   Friend Sub plotX(ByRef PlotAria As System.Drawing.Bitmap, ByVal R As Double, ByVal Xstart As Double, ByVal Xstop As Double, ByVal c As Integer, ByVal w As Integer)
      Dim DX As Double = (Xstop - Xstart) / 800
      Dim xx1 As Double, yy1 As Double, xx2 As Double, yy2 As Double
      xx1 = R : yy2 = Xstart
      For n = 0 To 800
         xx2 = yy2 + DX
         LINEZ(PlotAria, xx1, yy2, R, xx2, c, w)
         xx1 = R : yy2 = xx2
      Next
   End Sub

   ''' <summary>
   ''' Traces a straight line in the admittance plane from Ystart to Ystop, stepping G and B
   ''' together by dG and dB. Each point is converted to impedance with YtoZ, and LINEZ joins it to
   ''' the previous impedance held in xx2A/yy2A; the first YtoZ call seeds that previous point from
   ''' Ystart itself.
   ''' </summary>
   Friend Sub plotY(ByRef PlotAria As System.Drawing.Bitmap, ByVal Ystart As COMPLEX, ByVal Ystop As COMPLEX, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer)
      Dim z As New Mr_Smith_common
      Dim dG As Double = (Ystop.Re - Ystart.Re) / Dstep
      Dim dB As Double = (Ystop.Im - Ystart.Im) / Dstep
      Dim xx1 As Double, yy1 As Double, xx2 As Double, yy2 As Double
      Dim xx1A As Double, xx2A As Double, yy1A As Double, yy2A As Double
      xx1A = Ystart.Re
      yy1A = Ystart.Im
      z.YtoZ(xx1A, yy1A, xx2A, yy2A)
      xx1 = xx1A
      yy1 = yy1A
      For n = 0 To Dstep
         xx1 += dG
         yy1 += dB
         z.YtoZ(xx1, yy1, xx2, yy2)
         LINEZ(PlotAria, xx2A, yy2A, xx2, yy2, c, w)
         xx2A = xx2
         yy2A = yy2
      Next
   End Sub

   ''' <summary>
   ''' Traces a straight line in the impedance plane from Zstart, stepping R and X together by dr
   ''' and dx and drawing each short segment through LINEZ. Zstart=0+j0, Zstop=2+j1 and Dstep=4 give
   ''' dr=0.5 and dx=0.25.
   ''' </summary>
   Friend Sub plotZ(ByRef PlotAria As System.Drawing.Bitmap, ByVal Zstart As COMPLEX, ByVal Zstop As COMPLEX, ByVal Dstep As Integer, ByVal c As Integer, ByVal w As Integer)
      Dim dr As Double = (Zstop.Re - Zstart.Re) / Dstep
      Dim dx As Double = (Zstop.Im - Zstart.Im) / Dstep
      Dim xx1 As Double, yy1 As Double, xx2 As Double, yy2 As Double
      xx1 = Zstart.Re
      yy1 = Zstart.Im
      xx2 = xx1
      yy2 = yy1
      For n = 0 To Dstep
         xx2 = xx1 + dr
         yy2 = yy1 + dx
         LINEZ(PlotAria, xx1, yy1, xx2, yy2, c, w)
         xx1 = xx2
         yy1 = yy2
      Next
   End Sub

   ''' <summary>
   ''' Traces constant conductance G while susceptance runs from Bstart in a fixed 800 steps. Each
   ''' (G, B) pair is converted to impedance with YtoZ and joined through LINEZ to the previous
   ''' impedance held in R1/X1. Bstart=-2 and Bstop=2 give dB=0.005.
   ''' </summary>
   Friend Sub plotB(ByRef PlotAria As System.Drawing.Bitmap, ByVal G As Double, ByVal Bstart As Double, ByVal Bstop As Double, ByVal c As Integer, ByVal w As Integer)
      Dim z As New Mr_Smith_common
      Dim dB As Double = (Bstop - Bstart) / 800
      Dim xx1 As Double, yy1 As Double, xx2 As Double, yy2 As Double
      Dim R1 As Double, X1 As Double, R2 As Double, X2 As Double
      xx1 = Bstart
      z.YtoZ(G, xx1, R1, X1)
      xx2 = R1 : yy2 = X1
      For n = 0 To 800
         xx1 += dB
         z.YtoZ(G, xx1, R2, X2)
         LINEZ(PlotAria, R1, X1, R2, X2, c, w)
         xx2 = R2 : yy2 = X2
         R1 = R2 : X1 = X2
      Next
   End Sub

End Class
