''' <summary>
''' Converts coordinates between the Japanese datum on the Bessel ellipsoid (KEI 0) and the world
''' datum on GRS80 (KEI 1). Each conversion pairs the source ellipsoid from afe2(KEI) with the
''' target from afe2(KEI - 1) and the fixed shift from xyz2xyz. The Molodensky functions apply
''' closed-form corrections, while the Cartesian ones go through earth-centred X, Y, Z and back. All
''' of them take degrees and return only the component chosen by SEL. Separately, TYJ_Dx looks up
''' per-cell correction values from TKJ2_600.dat using cell codes built by NZUYo.
''' </summary>
Module 座標変換

    ''' <summary>
    ''' TYJ must hold cell codes in ascending order for the search in TYJ_Dx, and TYJ_xy holds two
    ''' values per code; TYJ_N is the top index read from the file, with 0 meaning not yet loaded.
    ''' </summary>
    Public TYJ() As Integer
    Public TYJ_xy(,) As Single
    Public TYJ_N As Integer
    ''' <summary>
    ''' Packs longitude X and latitude Y into a cell number: columns are 1/80° wide from 139°E, rows
    ''' are 1/120° high counted from 40° less 160 rows, and each row has 600 columns. X = 140.5, Y =
    ''' 41.5 gives column 120, row 180 - 160 = 20, code 12120.
    ''' </summary>
    Function NZUYo(ByVal X As Double, ByVal Y As Double) As Long
        Dim NZU As Single
        Dim NSU As Single
        ' The 0.0005 keeps a product that should be whole but lands just below it in the intended
        ' cell.
        NZU = Int((X - 139) * 80 + 0.0005)
        NSU = Int((Y - 40) * 120 + 0.0005) - 160 '400で大崎地区
        If NSU < 0 Then
        End If
        Return NSU * 600 + NZU
    End Function
    ''' <summary>
    ''' Returns the cell's south-west corner: 12120 Mod 600 = 120 gives 120 / 80 + 139 = 140.5, and
    ''' 12120 \ 600 = 20 gives 180 / 120 + 40 = 41.5; this holds for non-negative codes with the
    ''' column in 0..599.
    ''' </summary>
    Function NZUYO_X(ByVal NZUYo As Long) As Double
        Return (NZUYo Mod 600) / 80 + 139
    End Function
    Function NZUYO_Y(ByVal NZUYo As Long) As Double
        Return (NZUYo \ 600 + 160) / 120 + 40
    End Function

    ''' <summary>
    ''' Returns the first correction value for a cell code and writes the second to Dy; a code not
    ''' in the table gives 0 for both. The table is read from disk only while TYJ_N is 0.
    ''' </summary>
    Function TYJ_Dx(ByVal NZUYo As Long, ByRef Dy As Single) As Single
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then G_Open(0, "TKJ2_600.dat")
        Dim AP As Single
        Dim M1 As Integer
        Dim M2 As Integer
        Dim IX As Integer = -1
        Dim i As Integer
        If TYJ_N = 0 Then
            ' The count comes first and sets the upper bound of both arrays, which FileGet then
            ' fills in turn, so the file layout must follow this order.
            FileOpen(56, DefltPas & "\TKJ2_600.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileGet(56, TYJ_N)
            ReDim TYJ(TYJ_N)
            ReDim TYJ_xy(TYJ_N, 1)
            FileGet(56, TYJ)
            FileGet(56, TYJ_xy)
            FileClose(56)
        End If

        ' Binary search in which M1 tracks an index holding a smaller code and M2 is the halving
        ' step. With TYJ_N = 8 and the key at index 5, M1 goes from 0 to 4, index 6 is too large,
        ' and then index 5 matches.
        M1 = 0
        IX = -1
        M2 = Int(TYJ_N / 2)
        For i = 0 To 16
            If TYJ(M1 + M2) < NZUYo Then
                M1 = M1 + M2
            ElseIf TYJ(M1 + M2) = NZUYo Then
                IX = M1 + M2
                Exit For
            End If
            M2 = Int(M2 / 2)
            If M2 + M1 > TYJ_N Then Exit For
        Next
        ' Without a match, the 16 entries after M1 are checked one by one.
        If IX = -1 Then
            For i = 1 To 16
                If M1 + i > TYJ_N Then Exit For
                If TYJ(M1 + i) = NZUYo Then
                    IX = M1 + i
                    Exit For
                End If
            Next
        End If
        If IX = -1 Then
            AP = 0 : Dy = 0
        Else
            AP = TYJ_xy(IX, 0)
            Dy = TYJ_xy(IX, 1)
        End If
        Return AP
    End Function

    ''' <summary>
    ''' SY = 1 returns the second correction value for the point, and any other SY returns the
    ''' first.
    ''' </summary>
    Function TYJ2_Dxy(ByVal X As Double, ByVal Y As Double, ByVal SY As Integer) As Single
        Dim YY As Single, XX As Single
        YY = TYJ_Dx(座標変換.NZUYo(X, Y), XX)
        If SY = 1 Then YY = XX
        TYJ2_Dxy = YY
    End Function

    ''' <summary>
    ''' Returns only the seconds of a packed degrees-minutes-seconds number: 1393045.5 splits into
    ''' 139, 30 and 45.5, and 45.5 is returned.
    ''' </summary>
    Function dms3byo(ByVal dms As Double) As Double
        Dim L As Double, dms2byo As Double
        Dim dms1byo As Double
        dms1byo = Int(dms / 10000)
        dms2byo = Int((dms - dms1byo * 10000) / 100)
        L = (dms - dms1byo * 10000 - dms2byo * 100)
        dms3byo = L
    End Function

    'Molodenskyの式 https://www.engcorp.com/study/general/nikonns/article-10p.html

    Function afe2(ByRef KEI As Long, ByRef A As Double, ByRef f As Double, ByRef e2 As Double) As Double
        ' KEI 0 gives Bessel and any other value gives GRS80, so the KEI - 1 that callers pass for
        ' the target turns 1 into 0 and 0 into -1, giving the other ellipsoid when KEI is 0 or 1.
        If KEI = 0 Then
            ' 0:日本測地系 1:世界測地系
            A = 6377397.155
            f = 1.0 / 299.152813
        Else
            A = 6378137.0 'GRS80準拠楕円体 赤道半径[m]
            f = 1.0 / 298.257223
        End If
        e2 = 2.0 * f - f ^ 2 '離心率
    End Function

    Function doRad(ByVal deg As Double) As Double
        '世界測地系変換
        Return (deg * PI / 180.0)
    End Function

    Function radDo(ByVal rad As Double) As Double
        Return (rad * 180.0 / PI)
    End Function

    ' 逆三角関数（アークサイン、アークコサイン、アークタンジェント2）

    Function arcSin(ByVal x As Double) As Double
        If (x <= -1) Then
            Return -PI / 2.0
        ElseIf (x >= 1) Then
            Return PI / 2.0
        Else
            Return Math.Atan(x / Math.Sqrt(1 - x ^ 2))
        End If
    End Function

    Function arcCos(ByVal x As Double) As Double
        If (x <= -1) Then
            Return PI
        ElseIf (x >= 1) Then
            Return 0
        Else
            Return Math.Atan(-x / Math.Sqrt(-x * x + 1)) + 2 * Math.Atan(1)
        End If
    End Function

    ''' <summary>
    ''' Returns an angle from 0 to 2π instead of Math.Atan2's -π to π: y = -1, x = 1 gives 7π/4.
    ''' </summary>
    Function Atan2(ByVal y As Double, ByVal x As Double) As Double
        If (x = 0 And y = 0) Then
            Return 0
        ElseIf (x > 0 And y = 0) Then
            Return 0
        ElseIf (x = 0 And y > 0) Then
            Return PI / 2.0
        ElseIf (x < 0 And y = 0) Then
            Return PI
        ElseIf (x = 0 And y < 0) Then
            Return (3.0 / 2.0) * PI
        ElseIf (x > 0 And y > 0) Then
            Return Math.Atan(Math.Abs(y) / Math.Abs(x))
        ElseIf (x < 0 And y > 0) Then
            Return PI - Math.Atan(Math.Abs(y) / Math.Abs(x))
        ElseIf (x < 0 And y < 0) Then
            Return Math.Atan(Math.Abs(y) / Math.Abs(x)) + PI
        ElseIf (x > 0 And y < 0) Then
            Return 2.0 * PI - Math.Atan(Math.Abs(y) / Math.Abs(x))
        End If
    End Function

    ''' <summary>
    ''' Full Molodensky correction from the source ellipsoid to the target: it forms the radii of
    ''' curvature, then the latitude, longitude and height changes. SEL picks one of these, so a
    ''' whole point takes three calls.
    ''' </summary>
    Function Molodensky(ByVal lat As Double, ByVal lon As Double, ByVal height As Double, ByVal SEL As Long, ByVal KEI As Long) As Double
        'Molodensky近似式 緯度・経度・高さを扱うとき
        lat = doRad(lat) '緯度（ラジアン化）
        lon = doRad(lon) '経度（ラジアン化）
        Dim A As Double, f As Double, e2 As Double 'A,f,e:元楕円体準拠
        afe2(KEI, A, f, e2)
        Dim dA As Double, df As Double, de2 As Double 'A,f,e:先楕円体準拠
        afe2(KEI - 1, dA, df, de2)
        Dim dx As Double, dy As Double, dz As Double 'ΔX,ΔY,ΔZ:元→先平行移動量[m]
        ' With zeros passed in, xyz2xyz yields just the shift for this KEI.
        xyz2xyz(0.0, 0.0, 0.0, KEI, dx, dy, dz)
        'French雑節10www16.pdf:(33)
        Dim da_a As Double, df_a As Double
        da_a = dA - A '楕円体変換量（長軸半径）
        df_a = df - f '楕円体変換量（扁平率）
        'French雑節10www16.pdf:(34)
        Dim slat As Double, clat As Double, slon As Double, clon As Double
        slat = Math.Sin(lat)
        clat = Math.Cos(lat)
        slon = Math.Sin(lon)
        clon = Math.Cos(lon)
        Dim w As Double, m As Double
        w = 1.0 / Math.Sqrt(1 - e2 * (slat ^ 2)) '卯酉線曲率半径 W
        ' m needs w while it still holds 1/W, before the next line scales it into N.
        m = A * (1 - e2) * (w ^ 3) '子午線曲率半径 M
        w = A * w '楕円体長半径(卯酉線線曲率半径) N
        'Molodenskyの式
        Dim dlat As Double, dlon As Double, dh As Double
        dlat = -dx * slat * clon - dy * slat * slon + dz * clat
        dlat = dlat + (da_a * (w * e2 * slat * clat)) / A
        dlat = dlat + (df_a * ((m / (1 - f)) + w * (1 - f)) * slat * clat)
        dlat = dlat / (m + height)
        dlon = (-dx * slon + dy * clon) / ((w + height) * clat)
        dh = dx * clat * clon + dy * clat * slon + dz * slat - da_a * A / w
        dh = dh + df_a * (1 - f) * w * slat * slat
        ' SEL 0 returns latitude and SEL 1 longitude, both in degrees; any other value returns
        ' height in metres.
        If (SEL = 0) Then
            Return radDo(lat + dlat)
        ElseIf (SEL = 1) Then
            Return radDo(lon + dlon)
        Else
            Return height + dh
        End If
    End Function
    ''' <summary>
    ''' Abridged form in which the axis and flattening changes enter latitude through sin 2φ and
    ''' height is left out of the denominators; dh matches Molodensky.
    ''' </summary>
    Function Molodensky_R(ByVal lat As Double, ByVal lon As Double, ByVal height As Double, ByVal SEL As Long, ByVal KEI As Long) As Double
        'Molodensky近似式 緯度・経度・高さを扱うとき 南関東？
        lat = doRad(lat) '緯度（ラジアン化）
        lon = doRad(lon) '経度（ラジアン化）
        Dim A As Double, f As Double, e2 As Double 'A,f,e:元楕円体準拠
        afe2(KEI, A, f, e2)
        Dim dA As Double, df As Double, de2 As Double 'A,f,e:先楕円体準拠
        afe2(KEI - 1, dA, df, de2)
        Dim dx As Double, dy As Double, dz As Double 'ΔX,ΔY,ΔZ:元→先平行移動量[m]
        xyz2xyz(0.0, 0.0, 0.0, KEI, dx, dy, dz)
        'French雑節10www16.pdf:(33)
        Dim da_a As Double, df_a As Double
        da_a = dA - A '楕円体変換量（長軸半径）
        df_a = df - f '楕円体変換量（扁平率）
        'French雑節10www16.pdf:(34)
        Dim slat As Double, clat As Double, slon As Double, clon As Double
        slat = Math.Sin(lat)
        clat = Math.Cos(lat)
        slon = Math.Sin(lon)
        clon = Math.Cos(lon)
        Dim w As Double, m As Double
        w = 1.0 / Math.Sqrt(1 - e2 * (slat ^ 2)) '卯酉線曲率半径 W
        m = A * (1 - e2) * (w ^ 3) '子午線曲率半径 M
        w = A * w '楕円体長半径(卯酉線線曲率半径) N
        'Molodenskyの式
        Dim dlat As Double, dlon As Double, dh As Double
        Dim S As Double
        S = Math.Sin(doRad(1.0 / 3600))
        ' S ends as 1, so dlat and dlon stay in radians and can be added to lat and lon.
        S = 1.0
        dlat = -dx * slat * clon - dy * slat * slon + dz * clat
        dlat = dlat + ((A * df_a) + (f * da_a)) * Math.Sin(2 * lat)
        dlat = dlat / (m * S)
        dlon = (-dx * slon + dy * clon) / (w * clat * S)
        dh = dx * clat * clon + dy * clat * slon + dz * slat - da_a * A / w
        dh = dh + df_a * (1 - f) * w * slat * slat
        If (SEL = 0) Then
            Return radDo(lat + dlat)
        ElseIf (SEL = 1) Then
            Return radDo(lon + dlon)
        Else
            Return height + dh
        End If
    End Function
    ''' <summary>
    ''' Uses the same latitude and longitude terms as Molodensky_R, but the height change uses -Δa +
    ''' (fΔa + aΔf)·sin²φ instead.
    ''' </summary>
    Function Molodensky_A(ByVal lat As Double, ByVal lon As Double, ByVal height As Double, ByVal SEL As Long, ByVal KEI As Long) As Double
        'Molodensky近似式 緯度・経度・高さを扱うとき　青木の式
        lat = doRad(lat) '緯度（ラジアン化）
        lon = doRad(lon) '経度（ラジアン化）
        Dim A As Double, f As Double, e2 As Double 'A,f,e:元楕円体準拠
        afe2(KEI, A, f, e2)
        Dim dA As Double, df As Double, de2 As Double 'A,f,e:先楕円体準拠
        afe2(KEI - 1, dA, df, de2)
        Dim dx As Double, dy As Double, dz As Double 'ΔX,ΔY,ΔZ:元→先平行移動量[m]
        xyz2xyz(0.0, 0.0, 0.0, KEI, dx, dy, dz)
        'French雑節10www16.pdf:(33)
        Dim da_a As Double, df_a As Double
        da_a = dA - A '楕円体変換量（長軸半径）
        df_a = df - f '楕円体変換量（扁平率）
        'French雑節10www16.pdf:(34)
        Dim slat As Double, clat As Double, slon As Double, clon As Double
        slat = Math.Sin(lat)
        clat = Math.Cos(lat)
        slon = Math.Sin(lon)
        clon = Math.Cos(lon)
        Dim w As Double, m As Double
        w = 1.0 / Math.Sqrt(1 - e2 * (slat ^ 2)) '卯酉線曲率半径 W
        m = A * (1 - e2) * (w ^ 3) '子午線曲率半径 M
        w = A * w '楕円体長半径(卯酉線線曲率半径) N
        'Molodenskyの式
        Dim dlat As Double, dlon As Double, dh As Double
        dlat = -dx * slat * clon - dy * slat * slon + dz * clat
        dlat = dlat + ((A * df_a) + (f * da_a)) * Math.Sin(2 * lat)
        dlat = dlat / (m)
        dlon = (-dx * slon + dy * clon) / (w * clat)
        dh = dx * clat * clon + dy * clat * slon + dz * slat
        dh = dh - da_a + (((f * da_a) + A * df_a) * ((slat ^ 2)))
        If (SEL = 0) Then
            Return radDo(lat + dlat)
        ElseIf (SEL = 1) Then
            Return radDo(lon + dlon)
        Else
            Return height + dh
        End If
    End Function

    ''' <summary>
    ''' Applies blh2xyz on the source ellipsoid, then the datum shift, then Bowring's closed form on
    ''' the target; SEL picks the component as in Molodensky.
    ''' </summary>
    Function Cartesian_bowring(ByVal lat As Double, ByVal lon As Double, ByVal height As Double, ByVal SEL As Long, ByVal KEI As Long) As Double 'ブラウリングの方法
        'VBAF-本文2x.pdf
        lat = doRad(lat) '緯度（ラジアン化）
        lon = doRad(lon) '経度（ラジアン化）
        Dim x As Double = 0.0, y As Double = 0.0, z As Double = 0.0 '空間直交座標
        blh2xyz(lat, lon, height, KEI, x, y, z) '測地座標(lat,lon,height)→空間直交座標(x,y,z)
        ' x, y and z serve as input and output at once, which works because each line of xyz2xyz
        ' reads its coordinate before writing it.
        xyz2xyz(x, y, z, KEI, x, y, z) '空間直交座標(x,y,z)
        xyz2blh_bowring(x, y, z, KEI, lat, lon, height) '空間直交座標(x,y,z)→測地座標(lat,lon,height)
        If (SEL = 0) Then
            Return radDo(lat)
        ElseIf (SEL = 1) Then
            Return radDo(lon)
        Else
            Return height
        End If
    End Function
    Function Cartesian_cyber(ByVal lat As Double, ByVal lon As Double, ByVal height As Double, ByVal SEL As Long, ByVal KEI As Long) As Double 'サイバーの方法
        'VBAF-本文2x.pdf
        lat = doRad(lat) '緯度（ラジアン化）
        lon = doRad(lon) '経度（ラジアン化）
        Dim x As Double = 0.0, y As Double = 0.0, z As Double = 0.0 '空間直交座標
        blh2xyz(lat, lon, height, KEI, x, y, z) '測地座標(lat,lon,height)→空間直交座標(x,y,z)
        xyz2xyz(x, y, z, KEI, x, y, z) '空間直交座標(x,y,z)
        xyz2blh_cyber(x, y, z, KEI, lat, lon, height) '空間直交座標(x,y,z)→測地座標(lat,lon,height)
        If (SEL = 0) Then
            Return radDo(lat)
        ElseIf (SEL = 1) Then
            Return radDo(lon)
        Else
            Return height
        End If
    End Function
    Function Cartesian_tky2jgd(ByVal lat As Double, ByVal lon As Double, ByVal height As Double, ByVal SEL As Long, ByVal KEI As Long) As Double 'Tky2Jgd
        'Tky2Jgd Ver.2.1.1 manual
        lat = doRad(lat) '緯度（ラジアン化）
        lon = doRad(lon) '経度（ラジアン化）
        Dim x As Double = 0.0, y As Double = 0.0, z As Double = 0.0 '空間直交座標
        blh2xyz(lat, lon, height, KEI, x, y, z) '測地座標(lat,lon,height)→空間直交座標(x,y,z)
        xyz2xyz(x, y, z, KEI, x, y, z) '空間直交座標(x,y,z)

        xyz2blh_tky2jgd(x, y, z, KEI, lat, lon, height) '空間直交座標(x,y,z)→測地座標(lat,lon,height)
        If (SEL = 0) Then
            Return radDo(lat)
        ElseIf (SEL = 1) Then
            Return radDo(lon)
        Else
            Return height
        End If
    End Function

    ''' <summary>
    ''' Needs lat and lon in radians, and the results come back through x, y and z. On GRS80, lat =
    ''' lon = height = 0 gives x = 6378137, y = 0, z = 0.
    ''' </summary>
    Function blh2xyz(ByRef lat As Double, ByRef lon As Double, ByRef height As Double, ByRef KEI As Long, ByRef x As Double, ByRef y As Double, ByRef z As Double) As Double
        'VBAF-本文2x.pdf
        Dim A As Double, f As Double, e2 As Double
        afe2(KEI, A, f, e2)
        Dim W As Double, n As Double
        Dim sinlat As Double
        sinlat = Math.Sin(lat)
        W = Math.Sqrt(1 - e2 * (sinlat ^ 2))
        n = A / W '卯酉線曲率半径（楕円体長半径）
        ' y first holds the distance from the polar axis, and x is taken from it before y is
        ' overwritten.
        y = (n + height) * Math.Cos(lat)
        x = y * Math.Cos(lon)
        y = y * Math.Sin(lon)
        z = (n * (1 - e2) + height) * sinlat
    End Function

    ''' <summary>
    ''' (-1)^KEI flips the shift: KEI 0 adds (-146.414, 507.337, 680.507) metres and KEI 1 subtracts
    ''' it, so only the parity of KEI counts.
    ''' </summary>
    Function xyz2xyz(ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double, ByRef KEI As Long, ByRef x2 As Double, ByRef y2 As Double, ByRef z2 As Double) As Double
        'Tky2Jgd Ver.2.1.1 manual https://www.gsi.go.jp/common/000134107.pdf
        x2 = x1 - (146.414 * ((-1) ^ KEI))
        y2 = y1 + (507.337 * ((-1) ^ KEI))
        z2 = z1 + (680.507 * ((-1) ^ KEI))
    End Function

    ''' <summary>
    ''' Iterates latitude on the target ellipsoid, starting from the spherical angle, until it moves
    ''' less than 1e-12 radians or 10 rounds pass; height uses N from the last estimate.
    ''' </summary>
    Function xyz2blh_cyber(ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef KEI As Long, ByRef lat As Double, ByRef lon As Double, ByRef height As Double) As Double
        'VBAF-本文2x.pdf
        Dim A As Double, f As Double, e2 As Double
        afe2(KEI - 1, A, f, e2)
        Dim p As Double, N As Double, i As Long, ta As Double
        p = Math.Sqrt(x ^ 2 + y ^ 2)
        i = 0
        ta = Atan2(z, p)
        Do
            N = A / Math.Sqrt(1 - e2 * (Math.Sin(ta) ^ 2))
            lat = Atan2(z, p - e2 * N * Math.Cos(ta))
            If (Math.Abs(lat - ta) >= 10 ^ -12) Then
                ta = lat
                i = i + 1
            Else
                Exit Do
            End If
            If (i >= 10) Then Exit Do
        Loop
        lon = Atan2(y, x)
        height = p / Math.Cos(lat) - N
    End Function

    Function xyz2blh_bowring(ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef KEI As Long, ByRef lat As Double, ByRef lon As Double, ByRef height As Double) As Double
        'VBAF-本文2x.pdf
        Dim A As Double, f As Double, e2 As Double
        afe2(KEI - 1, A, f, e2)
        Dim e2dash As Double, p As Double, theta As Double, n As Double
        e2dash = (e2 / (1 - e2))
        p = Math.Sqrt(x ^ 2 + y ^ 2)
        ' theta is the parametric latitude, from z and p scaled by a and b = a(1 - f); the cubes
        ' of its sine and cosine then give geodetic latitude without iterating.
        theta = Atan2((z * A), (p * A * (1 - f)))
        lat = Atan2((z + e2dash * A * (1 - f) * (Math.Sin(theta) ^ 3)), (p - e2 * A * (Math.Cos(theta) ^ 3)))
        lon = Atan2(y, x)
        n = (A / (Math.Sqrt(1 - e2 * (Math.Sin(lat) ^ 2))))
        height = p / Math.Cos(lat) - n
    End Function

    Sub xyz2blh_tky2jgd(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal KEI As Long, ByVal lat As Double, ByVal lon As Double, ByVal height As Double)
        'VBAF-本文2x.pdf
        Dim A As Double, f As Double, e2 As Double
        afe2(KEI - 1, A, f, e2)

    End Sub

End Module
