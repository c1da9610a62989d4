''' <summary>
''' Does complex arithmetic on either a Complex structure or separate real and imaginary Single
''' arguments. The Im functions each return one part of a product, quotient or angle of A+jB and
''' C+jD, while the i functions return whole Complex values. iDiv builds on iPQ, and RiPro and RiDiv
''' apply iPro and iDiv to a Single pair in place.
''' </summary>
Module 複素数
    Structure Complex
        Dim R, I As Double
    End Structure
    Function ImPRO(ByVal A As Single, ByVal B As Single, ByVal C As Single, ByVal D As Single) As Single
        ImPRO = A * C - B * D
    End Function
    Function ImPROj(ByVal A As Single, ByVal B As Single, ByVal C As Single, ByVal D As Single) As Single
        ImPROj = A * D + B * C
    End Function
    ''' <summary>
    ''' Real part of (A+jB)/(C+jD), found by multiplying by C-jD and dividing by C^2+D^2.
    ''' </summary>
    Function ImDIV(ByVal A As Single, ByVal B As Single, ByVal C As Single, ByVal D As Single) As Single
        ImDIV = (A * C + B * D) / (C ^ 2 + D ^ 2)
    End Function
    Function ImDIVj(ByVal A As Single, ByVal B As Single, ByVal C As Single, ByVal D As Single) As Single
        ImDIVj = (B * C - A * D) / (C ^ 2 + D ^ 2)
    End Function
    Function ImARG(ByVal A As Single, ByVal B As Single) As Single
        ' Returns the angle in radians. True is -1 in VB, so a negative A adds pi when B is not
        ' negative and subtracts pi otherwise; the 1E-20 keeps A = 0 from dividing by zero.
        ' Example: A -1, B 1 gives -pi/4 + pi.
        ImARG = Math.Atan(B / (A + 0.00000000000000000001)) - (A < 0) * 3.1415926 * ((B < 0) * 2 + 1)
    End Function
    Function iRJ(ByVal A As Single, ByVal B As Single) As Complex
        iRJ.R = A
        iRJ.I = B
    End Function
    Function iSum(ByVal A As Complex, ByVal B As Complex) As Complex
        iSum.R = A.R + B.R
        iSum.I = A.I + B.I
    End Function
    Function iSub(ByVal A As Complex, ByVal B As Complex) As Complex
        iSub.R = A.R - B.R
        iSub.I = A.I - B.I

    End Function
    ''' <summary>
    ''' Adds A to the conjugate of B.
    ''' </summary>
    Function iSub2(ByVal A As Complex, ByVal B As Complex) As Complex
        iSub2.R = A.R + B.R
        iSub2.I = A.I - B.I
    End Function
    Function iSum3(ByVal A As Complex, ByVal B As Complex, ByVal C As Complex) As Complex
        iSum3.R = A.R + B.R + C.R
        iSum3.I = A.I + B.I + C.I
    End Function
    Function iPro(ByVal A As Complex, ByVal B As Complex) As Complex
        iPro.R = A.R * B.R - A.I * B.I
        iPro.I = A.R * B.I + B.R * A.I
    End Function
    Function iDiv(ByVal A As Complex, ByVal B As Complex) As Complex
        Dim C As Complex
        C = iPQ(A, B)
        iDiv.R = C.R / (B.R ^ 2 + B.I ^ 2)
        iDiv.I = C.I / (B.R ^ 2 + B.I ^ 2)
    End Function
    Sub RiPro(ByRef R As Single, ByRef I As Single, ByRef B As Complex)
        Dim A As Complex
        A.R = R : A.I = I
        Dim C As Complex = iPro(A, B)
        R = C.R : I = C.I
    End Sub
    Sub RiDiv(ByRef R As Single, ByRef I As Single, ByRef B As Complex)
        Dim A As Complex
        A.R = R : A.I = I
        Dim C As Complex = iDiv(A, B)
        R = C.R : I = C.I
    End Sub
    Function iRag(ByVal A As Complex) As Single
        iRag = Math.Atan(A.I / (A.R + 0.00000000000000000001)) - (A.R < 0) * 3.1415926 * ((A.I < 0) * 2 + 1)
    End Function
    Function Ragi(ByVal R As Single) As Complex
        Ragi.R = Math.Cos(R)
        Ragi.I = Math.Sin(R)
    End Function
    ''' <summary>
    ''' A times the conjugate of B, the numerator that iDiv divides by |B|^2.
    ''' </summary>
    Function iPQ(ByVal A As Complex, ByVal B As Complex) As Complex
        iPQ.R = A.R * B.R + A.I * B.I
        iPQ.I = -A.R * B.I + B.R * A.I
    End Function
    Function iABS(ByVal A As Complex) As Single
        iABS = Math.Sqrt(A.R ^ 2 + A.I ^ 2)
    End Function
    ''' <summary>
    ''' Multiplies the parts separately, not as a complex product.
    ''' </summary>
    Function iPrx(ByVal A As Complex, ByVal B As Complex) As Complex
        iPrx.R = A.R * B.R
        iPrx.I = A.I * B.I
    End Function

End Module
