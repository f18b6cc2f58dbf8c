''' <summary>
''' Implements arithmetic on COMPLEX values held as Re and Im pairs. Results come back either as
''' function values or through a ByRef Q argument. Cpow and Csqr work in polar form, combining CAbs
''' with the argument from Angle, and Cinv reuses Cdev.
''' </summary>
Class CalComp

    Friend Function Angle(X As COMPLEX) As Double

        ' Returns the argument in radians within (-π, π]. For example, Re = -1 and Im = 1 gives π
        ' - atan(1) = 3π/4. When Re = 0, the sign of Im picks ±π/2, so the origin yields π/2.
        Select Case X.Re
            Case Is > 0
                Angle = Math.Atan(X.Im / X.Re)
            Case Is < 0
                Select Case X.Im
                    Case Is >= 0
                        Angle = 3.14159265359 - Math.Atan(Math.Abs(X.Im / X.Re))
                    Case Is < 0
                        Angle = -3.14159265359 + Math.Atan(Math.Abs(X.Im / X.Re))
                End Select
            Case 0
                Select Case X.Im
                    Case Is >= 0
                        Angle = 1.570796326795
                    Case Is < 0
                        Angle = -1.570796326795
                End Select
        End Select
    End Function

    Friend Function CAbs(X As COMPLEX) As Double
        CAbs = Math.Sqrt(Math.Pow(X.Re, 2) + Math.Pow(X.Im, 2))
    End Function

    Friend Sub Cadd(A As COMPLEX, B As COMPLEX, ByRef Q As COMPLEX)
        Q.Re = A.Re + B.Re
        Q.Im = A.Im + B.Im
    End Sub


    Friend Function Cdev(A As COMPLEX, B As COMPLEX) As COMPLEX

        Dim cc As New CalComp

        ' A divisor with modulus at most 1e-30 returns 1e30 + 0i whatever A is.
        If cc.CAbs(B) <= 0.000000000000000000000000000001 Then
            Cdev.Re = 1000000000000000000000000000000.0
            Cdev.Im = 0.0
        Else
            ' Multiplies by B's conjugate over its squared modulus, so (1+2i)/(1+i) gives 1.5 +
            ' 0.5i.
            Cdev.Re = (A.Re * B.Re + A.Im * B.Im) / (Math.Pow(B.Re, 2) + Math.Pow(B.Im, 2))
            Cdev.Im = (A.Im * B.Re - A.Re * B.Im) / (Math.Pow(B.Re, 2) + Math.Pow(B.Im, 2))
        End If

    End Function

    Friend Sub Cexp(X As COMPLEX, ByRef Q As COMPLEX)

        Dim pn As Integer

        If X.Im < 0 Then
            pn = -1
        Else
            pn = 1
        End If
        Q.Re = Math.Exp(X.Re) * Math.Cos(Math.Abs(X.Im))
        ' pn restores the sign that Abs dropped, so this equals e^Re·sin(Im).
        Q.Im = Math.Exp(X.Re) * pn * Math.Sin(Math.Abs(X.Im))
    End Sub


    Friend Sub Cinv(A As COMPLEX, ByRef Q As COMPLEX)

        Dim C As COMPLEX

        C.Re = 1.0
        C.Im = 0.0
        Q = Cdev(C, A)

    End Sub


    Friend Function Cmpl(A As COMPLEX, B As COMPLEX) As COMPLEX
        ' For example, (1+2i)(3+i) gives 3-2 = 1 and 1+6 = 7, so the result is 1+7i.
        Cmpl.Re = A.Re * B.Re - A.Im * B.Im
        Cmpl.Im = A.Re * B.Im + A.Im * B.Re
    End Function


    Friend Sub Cpow(A As COMPLEX, n As Double, ByRef Q As COMPLEX)

        Dim cc As New CalComp
        Dim bb As New COMPLEX
        Dim ff As COMPLEX

        bb.Re = 0
        ' Computes |A|^n·e^(i·n·θ). For example, A = i with n = 2 gives angle π and modulus 1, so
        ' Q is about -1.
        bb.Im = Angle(A) * n
        Cexp(bb, ff)
        Cx(Math.Pow(cc.CAbs(A), n), ff, Q)

    End Sub


    Friend Sub Csqr(X As COMPLEX, ByRef Q As COMPLEX)

        Dim cc As New CalComp

        Q.Re = (cc.CAbs(X) * Math.Cos(Angle(X) / 2))
        Q.Im = (cc.CAbs(X) * Math.Sin(Angle(X) / 2))

    End Sub


    Friend Sub Csub(A As COMPLEX, B As COMPLEX, ByRef Q As COMPLEX)

        Q.Re = A.Re - B.Re
        Q.Im = A.Im - B.Im

    End Sub


    Friend Sub Cx(A As Double, B As COMPLEX, ByRef Q As COMPLEX)

        Q.Re = A * B.Re
        Q.Im = A * B.Im

    End Sub

End Class
