''' <summary>
''' Holds a table of points with per-point X/Y offsets, loads and saves it as one binary file, and
''' finds entries by raw or corrected coordinates; it also converts between a packed integer and an
''' interleaved eight-digit number. XY holds the raw pairs, XYZ the offsets, and ZS the entry
''' numbers in raw-X order that the searches bisect, so ZureSort or ZBakSort must have run after any
''' change to the table and before a lookup. Lookups return the X offset divided by 800000, set Zy
''' to the Y offset divided by 1200000, and set Zn to the matched entry.
''' </summary>
Module 座標補正

    ''' <summary>
    ''' Entry n has X at index 2n and Y at 2n+1; entries run 0..ZTn.
    ''' </summary>
    Public XY() As Single

    ''' <summary>
    ''' Offsets use the same layout; a stored X of 800 reads as 0.001.
    ''' </summary>
    Public XYZ() As Short
    Public SXYZ() As Short
    Public ZTn As Integer
    Public Tei() As Short
    ''' <summary>
    ''' ZS(k) is the entry at position k in raw-X order.
    ''' </summary>
    Public ZS() As Integer

    ''' <summary>
    ''' SitenCx of the last load, used to skip reloading.
    ''' </summary>
    Private bh As Short
    Public DZm(3) As Integer, DZxy(3) As Double

    Sub ZureLood()
        Dim a As String
        Dim xTn As Integer
        xTn = ZTn
        If Form2.座標保存.Enabled = True And bh = SitenCx Then
            Exit Sub
        Else
        End If
        If HiChk = 1 Then a = HiPas & "\" Else a = DefltPas & "\"
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            B_Open(SitenCx, "DNoZure.dat")
        Else
        End If
        bh = SitenCx
        FileOpen(56, a & "DNoZure.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        ' ZTn sits at byte 1, and the arrays follow in the order XY, XYZ, Tei, SXYZ, matching
        ' ZureSave.
        FileGet(56, ZTn, 1)
        ' If the stored count equals the loaded count, the file is not read again and the current
        ' arrays stay; an empty table (count 0) is read once so that the arrays exist.
        If xTn = ZTn And XY IsNot Nothing Then FileClose(56) : Exit Sub
        ' Arrays are sized from ZTn first because FileGet fills each array to its current length.
        ReDim XY(1 + ZTn * 2)
        ReDim XYZ(1 + ZTn * 2)
        ReDim SXYZ(1 + ZTn * 2)
        ReDim Tei(ZTn)
        FileGet(56, XY)
        FileGet(56, XYZ)
        FileGet(56, Tei)
        FileGet(56, SXYZ)
        FileClose(56)
        ' Entry 0 gets zero offsets, matching the zeros a missed lookup returns along with Zn 0.
        XYZ(0) = 0 : XYZ(1) = 0
        ZureSort()
    End Sub
    Sub ZureSave()
        Dim a As String
        If HiChk = 1 Then a = HiPas & "\" Else a = DefltPas & "\"
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            G_Open(SitenCx, "DNoZure.dat")
        Else
        End If
        FileOpen(56, a & "DNoZure.dat", OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
        FilePut(56, ZTn, 1)
        FilePut(56, XY)
        FilePut(56, XYZ)
        FilePut(56, Tei)
        FilePut(56, SXYZ)
        FileClose(56)

    End Sub
    ''' <summary>
    ''' JQuickSort reorders ZS over XY; the searches below assume ZS lists entries by ascending raw
    ''' X afterwards.
    ''' </summary>
    Sub ZureSort()
        Dim z As Integer
        ReDim ZS(ZTn)
        For z = 0 To ZTn
            ZS(z) = z
        Next

        JQuickSort(XY, ZS, 0, ZTn, 2, 0)

    End Sub
    ''' <summary>
    ''' Inserts entry ZTn into an already ordered ZS: larger X values shift up one slot and equal
    ''' ones stay ahead of it. Example: X values 1,3,5 plus a new 4 put the new entry at position 2;
    ''' if all X values are larger, z ends at -1 and it goes to position 0.
    ''' </summary>
    Sub ZBakSort()
        Dim z As Integer
        ReDim Preserve ZS(ZTn)
        For z = ZTn - 1 To 0 Step -1
            If XY(ZS(z) * 2) > XY(ZTn * 2) Then ZS(z + 1) = ZS(z) Else Exit For
        Next
        ZS(z + 1) = ZTn
    End Sub
    ''' <summary>
    ''' Adds halving steps from Int(ZTn/2) to land on the last position whose X is below the target,
    ''' or 0. The thirteen fixed rounds reach a step of 1 only while Int(ZTn/2) is below 8192.
    ''' Example, with X equal to position, ZTn 10 and target 6.5: steps 5, 2, 1 give 5, then 5, then
    ''' 6.
    ''' </summary>
    Function ZSXs(ByVal X As Single) As Integer
        Dim a As Integer, Zk As Integer
        '最初の配列ポインタを含んでいる箇所を検索する
        a = Int(ZTn / 2) : Zk = 0 : ZSXs = 0
        Do
            If XY(ZS(ZSXs + a) * 2) < X Then ZSXs = ZSXs + a
            a = Int(a / 2) : Zk = Zk + 1
        Loop Until Zk > 12

    End Function
    ''' <summary>
    ''' Tables under 500 entries scan to the end. Otherwise b keeps the last probed position whose X
    ''' is not below the target and is returned; a result still at Xs moves on by a*2+1.
    ''' </summary>
    Function ZSXe(ByVal X As Single, ByVal Xs As Integer) As Integer
        Dim a As Integer, Zk As Integer, b As Integer
        If ZTn < 500 Then ZSXe = ZTn : Exit Function
        '最初の配列ポインタを含んでいる箇所を検索する
        a = (ZTn - Xs) / 2 : ZSXe = Xs : Zk = 0
        Do
            If XY(ZS(ZSXe + a) * 2) < X Then ZSXe = ZSXe + a Else b = ZSXe + a
            a = Int(a / 2) : Zk = Zk + 1
        Loop Until Zk > 12
        If b > 0 Then ZSXe = b
        If ZSXe = Xs Then ZSXe = Xs + a * 2 + 1
    End Function
    ''' <summary>
    ''' Matches raw X and Y exactly; Zn is Single here.
    ''' </summary>
    Function Zux(ByVal X As Single, ByVal Y As Single, ByVal Xs As Integer, ByVal Xe As Integer, ByRef Zy As Single, ByRef Zn As Single) As Single
        Dim z As Integer
        Zy = 0 : Zn = 0
        For z = Xs To Xe
            If XY(ZS(z) * 2) = X And XY(ZS(z) * 2 + 1) = Y Then
                Zux = XYZ(ZS(z) * 2) / 800000
                Zy = XYZ(ZS(z) * 2 + 1) / 1200000
                Zn = ZS(z)
                Exit For
            End If
        Next z
    End Function
    ''' <summary>
    ''' Matches the corrected point (raw plus offset) within 30 offset units on each axis, which is
    ''' 0.0000375 in X and 0.000025 in Y. It scans the raw-X window X±0.00625 found by ZSXs and
    ''' ZSXe.
    ''' </summary>
    Function ZuMx(ByVal X As Single, ByVal Y As Single, ByRef Zy As Single, ByRef Zn As Integer) As Single
        Dim z As Integer, a As Integer, b As Integer
        Zy = 0 : Zn = 0
        a = ZSXs(X - 0.00625) : b = ZSXe(X + 0.00625, a)
        For z = a To b
            If XY(ZS(z) * 2) + XYZ(ZS(z) * 2) / 800000 <= X + 0.0000375 And XY(ZS(z) * 2) + XYZ(ZS(z) * 2) / 800000 >= X - 0.0000375 And _
               XY(ZS(z) * 2 + 1) + XYZ(ZS(z) * 2 + 1) / 1200000 >= Y - 0.000025 And XY(ZS(z) * 2 + 1) + XYZ(ZS(z) * 2 + 1) / 1200000 <= Y + 0.000025 Then
                ZuMx = XYZ(ZS(z) * 2) / 800000
                Zy = XYZ(ZS(z) * 2 + 1) / 1200000
                Zn = ZS(z)
                Exit For
            End If
        Next z

    End Function
    Function ZuXYZn(ByVal X As Single, ByVal Y As Single, ByRef Zy As Single, ByRef Zn As Integer) As Single
        Dim zc As Single = 1, zp As Integer,
            z As Integer, s As Integer, c As Integer
        ' With ZTn 0 it returns before Zy and Zn are cleared.
        If ZTn = 0 Then Exit Function
        '最初の配列ポインタを含んでいる箇所を検索する
        c = Math.Max(ZTn / 2, 1) : Zn = 0 : Zy = 0
        Do
            ' An X hit with a different Y means equal X values surround the probe, so both
            ' directions are scanned until X passes the target.
            If XY(ZS(z + c) * 2) = X Then
                If XY(ZS(z + c) * 2 + 1) = Y Then
                    Zn = ZS(z + c)
                    ZuXYZn = XYZ(ZS(z + c) * 2) / 800000
                    Zy = XYZ(ZS(z + c) * 2 + 1) / 1200000
                    Exit Function
                End If
                zp = z + c
                If z < ZTn Then
                    For z = zp + 1 To ZTn
                        If XY(ZS(z) * 2) = X And XY(ZS(z) * 2 + 1) = Y Then
                            Zn = ZS(z)
                            ZuXYZn = XYZ(ZS(z) * 2) / 800000
                            Zy = XYZ(ZS(z) * 2 + 1) / 1200000
                            Exit Function
                        End If
                        If XY(ZS(z) * 2) > X Then Exit For
                    Next
                End If
                If z > 0 Then
                    For z = zp - 1 To 0 Step -1
                        If XY(ZS(z) * 2) = X And XY(ZS(z) * 2 + 1) = Y Then
                            Zn = ZS(z)
                            ZuXYZn = XYZ(ZS(z) * 2) / 800000
                            Zy = XYZ(ZS(z) * 2 + 1) / 1200000
                            Exit Function
                        End If
                        If XY(ZS(z) * 2) < X Then Exit For
                    Next

                End If

                s = z : GoTo Sarch
            End If
            If XY(ZS(z + c) * 2) < X Then z = z + c
            If c = 1 Then s = z : Exit Do
            ' zp counts halvings and sets the scan length below: ZTn 10 gives c values 5, 2, 1 and
            ' zp 2, so positions z..z+2 are checked.
            c = c \ 2 : zp = zp + 1
        Loop
        For z = z To z + zp
            If XY(ZS(z) * 2) = X And XY(ZS(z) * 2 + 1) = Y Then
                Zn = ZS(z)
                ZuXYZn = XYZ(ZS(z) * 2) / 800000
                Zy = XYZ(ZS(z) * 2 + 1) / 1200000
                Exit Function
            End If
            If z = ZTn Then Exit For
        Next z

Sarch:
        ' Searches for the nearest raw point closer than 1, from up to 100 positions before z to
        ' 200 after it. The unmatch option reports that point as -ZS(zp) with zero offsets;
        ' otherwise it is taken only within 0.001.
        If z > 100 Then s = 100 Else s = z
        If (Form2.高圧線座標あいまい検索ToolStripMenuItem.Checked Or Form2.自動化高圧線アンマッチ表示ToolStripMenuItem.Checked) And HiPr = True Then
            For z = z - s To z + 200
                If zc > (((XY(ZS(z) * 2) - X) ^ 2 + (XY(ZS(z) * 2 + 1) - Y) ^ 2) ^ 0.5) Then
                    zp = z : zc = (((XY(ZS(z) * 2) - X) ^ 2 + (XY(ZS(z) * 2 + 1) - Y) ^ 2) ^ 0.5)
                End If
                If z = ZTn Then Exit For
            Next z
            If Form2.自動化高圧線アンマッチ表示ToolStripMenuItem.Checked = True Then Zn = -ZS(zp) : ZuXYZn = 0 : Zy = 0 : Exit Function
            If zc <= 0.001 Then
                Zn = ZS(zp) : ZuXYZn = XYZ(ZS(zp) * 2) / 800000 : Zy = XYZ(ZS(zp) * 2 + 1) / 1200000
            Else
            End If
        Else

        End If
    End Function

    ''' <summary>
    ''' Works like ZuXYZn, but X and Y match within 0.0000125 (10 X offset units) and there is no
    ''' nearest-point fallback.
    ''' </summary>
    Function ZuXYZn_N(ByVal X As Single, ByVal Y As Single, ByRef Zy As Single, ByRef Zn As Integer) As Single
        Dim z As Integer, e As Integer, c As Integer
        If ZTn = 0 Then Exit Function
        '最初の配列ポインタを含んでいる箇所を検索する
        c = Math.Max(ZTn / 2, 1) : Zn = 0 : Zy = 0
        Do
            If Math.Abs(XY(ZS(z + c) * 2) - X) < 0.0000125 Then
                If Math.Abs(XY(ZS(z + c) * 2 + 1) - Y) < 0.0000125 Then
                    Zn = ZS(z + c)
                    ZuXYZn_N = XYZ(ZS(z + c) * 2) / 800000
                    Zy = XYZ(ZS(z + c) * 2 + 1) / 1200000
                    Exit Function
                End If
                e = z + c
                If z < ZTn Then
                    For z = e + 1 To ZTn
                        If Math.Abs(XY(ZS(z) * 2) - X) < 0.0000125 And Math.Abs(XY(ZS(z) * 2 + 1) - Y) < 0.0000125 Then
                            Zn = ZS(z)
                            ZuXYZn_N = XYZ(ZS(z) * 2) / 800000
                            Zy = XYZ(ZS(z) * 2 + 1) / 1200000
                            Exit Function
                        End If
                        If XY(ZS(z) * 2) > X + 0.0000125 Then Exit For
                    Next
                End If
                If z > 0 Then
                    For z = e - 1 To 0 Step -1
                        If Math.Abs(XY(ZS(z) * 2) - X) < 0.0000125 And Math.Abs(XY(ZS(z) * 2 + 1) - Y) < 0.0000125 Then
                            Zn = ZS(z)
                            ZuXYZn_N = XYZ(ZS(z) * 2) / 800000
                            Zy = XYZ(ZS(z) * 2 + 1) / 1200000
                            Exit Function
                        End If
                        If XY(ZS(z) * 2) < X - 0.0000125 Then Exit For
                    Next

                End If

                Exit Function
            End If
            If XY(ZS(z + c) * 2) < X Then z = z + c
            If c = 1 Then Exit Do
            c = c \ 2 : e = e + 1
        Loop
        For z = z To z + e
            If Math.Abs(XY(ZS(z) * 2) - X) < 0.0000125 And Math.Abs(XY(ZS(z) * 2 + 1) - Y) < 0.0000125 Then
                Zn = ZS(z)
                ZuXYZn_N = XYZ(ZS(z) * 2) / 800000
                Zy = XYZ(ZS(z) * 2 + 1) / 1200000
                Exit For
            End If
            If z = ZTn Then Exit For
        Next z

    End Function

    ''' <summary>
    ''' Reads entry Zn's offsets directly, without a search.
    ''' </summary>
    Function Zdx(ByRef Zy As Single, ByVal Zn As Single) As Single
        Zdx = XYZ(Zn * 2) / 800000
        Zy = XYZ(Zn * 2 + 1) / 1200000
    End Function
    ''' <summary>
    ''' Splits Zuyo into a high part Int(Zuyo/65536)+1600 and a low part Zuyo Mod 65536 - 800, with
    ''' 8000 added if the low part is negative. It then interleaves the digits of both parts, using
    ''' digit values 800, 100, 10 and 1. Example: 1000 gives 1600 and 200, so 20020000; 300 gives
    ''' 1600 and 7500, so 29030000.
    ''' </summary>
    Function Zuyo_Dno(ByVal Zuyo As Integer) As Long
        Dim I(1) As Integer
        I(0) = Int(Zuyo / 65536) + 1600 : I(1) = Zuyo Mod 65536 - 800
        If I(1) < 0 Then I(1) = I(1) + 8000
        Zuyo_Dno = (I(0) \ 800) * 10000000 + (I(1) \ 800) * 1000000
        I(0) = I(0) Mod 800 : I(1) = I(1) Mod 800
        Zuyo_Dno = Zuyo_Dno + (I(0) \ 100) * 100000 + (I(1) \ 100) * 10000
        I(0) = I(0) Mod 100 : I(1) = I(1) Mod 100
        Zuyo_Dno = Zuyo_Dno + (I(0) \ 10) * 1000 + (I(1) \ 10) * 100
        Zuyo_Dno = Zuyo_Dno + (I(0) Mod 10) * 10 + I(1) Mod 10

    End Function

    ''' <summary>
    ''' Appends four digits from No, read as ABCDEFGH: (AB*100+EF-50)\100, then (CD*100+GH-50)\100.
    ''' Each pair drops by one when the pair after it is under 50, but not below 0. Example: Zuyo
    ''' 1000 and No 12345678 give 200200001234.
    ''' </summary>
    Function ZuyoNo_Dno(ByVal Zuyo As Integer, ByVal No As Integer) As Long
        Dim I(1) As Integer
        I(0) = Int(Zuyo / 65536) + 1600 : I(1) = Zuyo Mod 65536 - 800
        If I(1) < 0 Then I(1) = I(1) + 8000
        ZuyoNo_Dno = (I(0) \ 800) * 10000000 + (I(1) \ 800) * 1000000
        I(0) = I(0) Mod 800 : I(1) = I(1) Mod 800
        ZuyoNo_Dno = ZuyoNo_Dno + (I(0) \ 100) * 100000 + (I(1) \ 100) * 10000
        I(0) = I(0) Mod 100 : I(1) = I(1) Mod 100
        ZuyoNo_Dno = ZuyoNo_Dno + (I(0) \ 10) * 1000 + (I(1) \ 10) * 100
        ZuyoNo_Dno = ZuyoNo_Dno + (I(0) Mod 10) * 10 + I(1) Mod 10

        ZuyoNo_Dno = ZuyoNo_Dno * 10000
        I(1) = No Mod 100 + (No \ 10000 Mod 100) * 100
        I(0) = (No Mod 10000) \ 100 + (No \ 1000000) * 100
        ZuyoNo_Dno = ZuyoNo_Dno + (((I(0) - 50) \ 100) * 100 + (I(1) - 50) \ 100)

    End Function

    ''' <summary>
    ''' Inverse of Zuyo_Dno; the number must print as exactly eight digits. Example: 29030000 gives
    ''' 1600 and 7500, 7500 is over 7000 so it becomes -500, and the result is 300.
    ''' </summary>
    Function Dno_Zuyo(ByVal Dno As Double) As Integer
        Dim I(1) As Integer
        Dim C As String = Dno

        I(0) = Val(Mid(C, 1, 1)) * 800 + Val(Mid(C, 3, 1)) * 100 + Val(Mid(C, 5, 1)) * 10 + Val(Mid(Dno, 7, 1))
        I(1) = Val(Mid(Dno, 2, 1)) * 800 + Val(Mid(Dno, 4, 1)) * 100 + Val(Mid(Dno, 6, 1)) * 10 + Val(Mid(Dno, 8, 1))
        If I(1) > 7000 Then I(1) = I(1) - 8000
        Dno_Zuyo = (I(0) - 1600) * 65536 + I(1) + 800


    End Function

    ''' <summary>
    ''' Compares two twelve-digit numbers by their high part times 100 plus digits 9-10; the leading
    ''' space makes position 2 the first digit. Example: 200200001234 gives 160012.
    ''' </summary>
    Function YZ(ByVal Dn1 As Long, ByVal Dn2 As Long) As Integer
        Dim I(1) As Integer
        '緯度値
        Dim C As String = " " & CStr(Dn1)
        I(0) = Val(Mid(C, 2, 1)) * 80000 + _
                  (Val(Mid(C, 4, 1)) * 10000 + _
                   Val(Mid(C, 6, 1)) * 1000 + Val(Mid(C, 8, 1)) * 100 + Val(Mid(C, 10, 2)))
        C = " " & CStr(Dn2)
        I(1) = Val(Mid(C, 2, 1)) * 80000 + _
                  (Val(Mid(C, 4, 1)) * 10000 + _
                   Val(Mid(C, 6, 1)) * 1000 + Val(Mid(C, 8, 1)) * 100 + Val(Mid(C, 10, 2)))
        YZ = I(0) - I(1)

    End Function
    Function XZ(ByVal Dn1 As Long, ByVal Dn2 As Long) As Integer
        Dim I(1) As Integer
        Dim C As String = CStr(Dn1)
        Dim t As Integer
        ' A 9 here counts as -1, matching the 8000 wrap in Zuyo_Dno; 200200001234 gives 20034.
        If Val(Mid(C, 2, 1)) = 9 Then t = -1 Else t = Val(Mid(C, 2, 1))
        I(0) = t * 80000 + _
                  (Val(Mid(C, 4, 1)) * 10000 + _
                   Val(Mid(C, 6, 1)) * 1000 + Val(Mid(C, 8, 1)) * 100 + Val(Mid(C, 11, 2)))
        C = CStr(Dn2)
        If Val(Mid(C, 2, 1)) = 9 Then t = -1 Else t = Val(Mid(C, 2, 1))
        I(1) = t * 80000 + _
           (Val(Mid(C, 4, 1)) * 10000 + _
            Val(Mid(C, 6, 1)) * 1000 + Val(Mid(C, 8, 1)) * 100 + Val(Mid(C, 11, 2)))
        XZ = I(0) - I(1)

    End Function
    Function Dno_X(ByVal Dno As Double) As Integer
        Dim c As String = Dno
        ' A 9 means -800 instead of 7200, so 29030000 gives -500.
        If Mid(c, 2, 1) = "9" Then
            Dno_X = -800 + Val(Mid(c, 4, 1)) * 100 + Val(Mid(c, 6, 1)) * 10 + Val(Mid(c, 8, 1))
        Else
            Dno_X = Val(Mid(c, 2, 1)) * 800 + Val(Mid(c, 4, 1)) * 100 + Val(Mid(c, 6, 1)) * 10 + Val(Mid(c, 8, 1))
        End If
    End Function
    Function Dno_Y(ByVal Dno As Long) As Integer
        Dim c As String = Dno
        ' Keeps the +1600 added by Zuyo_Dno: 20020000 gives 1600.
        Dno_Y = Val(Mid(c, 1, 1)) * 800 + Val(Mid(c, 3, 1)) * 100 + Val(Mid(c, 5, 1)) * 10 + Val(Mid(c, 7, 1))
    End Function
    ''' <summary>
    ''' X differences shrink by the cosine of Y0 in degrees, and both axes scale by 10000000/90 per
    ''' degree; 0.0009 of X at Y0 0 gives 100.
    ''' </summary>
    Function Deg_Z(ByVal X0 As Double, ByVal Y0 As Double, ByVal X1 As Double, ByVal Y1 As Double) As Single
        Dim S0 As String, S1 As String
        S0 = (X0 - X1) * Math.Cos(Y0 * 3.1415926 / 180) * 10000000 / 90
        S1 = (Y0 - Y1) * 10000000 / 90
        Deg_Z = Math.Sqrt(S0 ^ 2 + S1 ^ 2)
    End Function
End Module
