''' <summary>
''' Converts between geographic latitude/longitude and the zone-based plane rectangular coordinates,
''' and between two geodetic datums, for use by the forms. 初期値 fills shared module fields: the
''' ellipsoid axis, the eccentricity and the meridian-arc series coefficients. It runs again
''' whenever the Mode passed to φ, λ, X座標 or Y座標 differs from the last one used. φ and λ turn plane
''' X/Y back into degrees through the footpoint latitude from φn1, while X座標 and Y座標 go the other
''' way through S. JPG_GPS reads the Exif GPS latitude and longitude from a JPEG and passes them
''' through the 日本測地変換 pair, which picks a datum method from the Form2 menu checks.
''' </summary>
Module 平面直角座標変換
    ''' <summary>
    ''' Shared ellipsoid state written only by 初期値; a = 0 means it has not run yet, and every entry
    ''' point tests that before using these fields.
    ''' </summary>
    Private e2, F, a, E, m0 As Double      'グローバル変数　　省略中に演算のループ節約
    ''' <summary>
    ''' NewMode is set by each public converter from its Mode argument; 初期値 copies it into OldMode,
    ''' so a mismatch shows that the ellipsoid must be rebuilt.
    ''' </summary>
    Private NewMode, OldMode As Short
    ''' <summary>
    ''' hh, ff, dd, bb, aa, cc, ee, gg and ii are the meridian-arc series coefficients in powers of
    ''' e2, all computed together in 初期値 and read only by S.
    ''' </summary>
    Private hh As Double
    Private ff As Double
    Private dd As Double
    Private bb As Double
    Private aa As Double
    Private cc As Double
    Private ee As Double
    Private gg As Double
    Private ii As Double
    ''' <summary>
    ''' Returns the origin longitude in degrees for zones 1–19. For any other zone, Return Nothing
    ''' yields 0.0 for a Double.
    ''' </summary>
    Function GXo(ByRef G As Short) As Double   '原点の経度
        Select Case G
            Case 1
                Return 129.5
            Case 2
                Return 131
            Case 3
                Return 132 + 10 / 60
            Case 4
                Return 133 + 30 / 60
            Case 5
                Return 134 + 20 / 60
            Case 6
                Return 136
            Case 7
                Return 137 + 10 / 60
            Case 8
                Return 138 + 30 / 60
            Case 9
                Return 139 + 50 / 60
            Case 10
                Return 140 + 50 / 60
            Case 11
                Return 140 + 15 / 60
            Case 12
                Return 142 + 15 / 60
            Case 13
                Return 144 + 15 / 60
            Case 14
                Return 142
            Case 15
                Return 127 + 30 / 60
            Case 16
                Return 124
            Case 17
                Return 131
            Case 18
                Return 136
            Case 19
                Return 154
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the origin latitude in degrees for zones 1–19, and 0.0 for any other zone.
    ''' </summary>
    Function GYo(ByRef G As Short) As Double   '原点の緯度
        Select Case G
            Case 1
                Return 33
            Case 2
                Return 33
            Case 3
                Return 36
            Case 4
                Return 33
            Case 5
                Return 36
            Case 6
                Return 36
            Case 7
                Return 36
            Case 8
                Return 36
            Case 9
                Return 36
            Case 10
                Return 40
            Case 11
                Return 44
            Case 12
                Return 44
            Case 13
                Return 44
            Case 14
                Return 26
            Case 15
                Return 26
            Case 16
                Return 26
            Case 17
                Return 26
            Case 18
                Return 20
            Case 19
                Return 26
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Finds the footpoint latitude in radians: the latitude whose meridian arc from the equator
    ''' equals the origin's arc plus X/m0. The caller must have set NewMode first, because this
    ''' function only compares NewMode with OldMode.
    ''' </summary>
    Public Function φn1(ByRef Keizu As Short, ByRef X As Double)
        If (a = 0) Or (NewMode <> OldMode) Then
            初期値()
        End If
        Dim K0 As Double = GYo(Keizu) * 3.14159265358979 / 180
        Dim S0 As Double = S(K0)
        ' Target arc length. For example, X = 0 makes S1 = S0, so the first step leaves K0
        ' unchanged and the loop ends at once with the origin latitude.
        Dim S1 As Double = S0 + X / m0
        Do
            φn1 = K0 + 2 * (S0 - S1) * (1 - e2 * Math.Pow(Math.Sin(K0), 2)) ^ 1.5 / (3 * e2 * (S0 - S1) * Math.Sin(K0) * Math.Cos(K0) * (1 - e2 * Math.Pow(Math.Sin(K0), 2)) ^ 0.5 - 2 * a * (1 - e2))
            ' Iteration stops once a step changes the latitude by less than 0.00002 rad. There is
            ' no iteration cap.
            If Math.Abs(φn1 - K0) < 0.00002 Then Exit Do
            K0 = φn1
            S0 = S(K0)
        Loop
    End Function
    ''' <summary>
    ''' Mode 0 selects one semi-major axis and inverse flattening, and any other mode selects the
    ''' second pair. All derived fields are then recomputed, so this must run before S is called.
    ''' </summary>
    Public Sub 初期値()
        If NewMode = 0 Then
            a = 6377397.155
            F = 299.152813
        Else
            a = 6378137
            F = 298.257222101
        End If
        OldMode = NewMode
        ' With f = 1/F, the first eccentricity squared is 2f − f² = (2F − 1)/F². Its square root
        ' gives E.
        E = Math.Sqrt(2 * F - 1) / F    ' E = 離心率ｅに対して第一離心率を用いる 
        e2 = Math.Pow(E, 2)
        ' Fixed scale factor at the zone origin. Every plane distance is divided by it on input
        ' and multiplied by it on output.
        m0 = 0.9999
        aa = 1 + 3 / 4 * e2 + 45 / 64 * Math.Pow(e2, 2) + 175 / 256 * Math.Pow(e2, 3) + 11025 / 16384 * Math.Pow(e2, 4) + 43659 / 65536 * Math.Pow(e2, 5) + 693693 / 1048576 * Math.Pow(e2, 6) + 0.65818190574646 * Math.Pow(e2, 7) + 0.6556108826771379 * Math.Pow(e2, 8)
        bb = 3 / 4 * e2 + 15 / 16 * Math.Pow(e2, 2) + 525 / 512 * Math.Pow(e2, 3) + 2205 / 2048 * Math.Pow(e2, 4) + 72765 / 65536 * Math.Pow(e2, 5) + 1.1340980529785156 * Math.Pow(e2, 6) + 1.151818335056305 * Math.Pow(e2, 7) + 1.1655304580926895 * Math.Pow(e2, 8)
        cc = 15 / 64 * Math.Pow(e2, 2) + 105 / 256 * Math.Pow(e2, 3) + 2205 / 4096 * Math.Pow(e2, 4) + 10395 / 16384 * Math.Pow(e2, 5) + 0.7088112831115723 * Math.Pow(e2, 6) + 0.7678788900375366 * Math.Pow(e2, 7) + 0.8158713206648827 * Math.Pow(e2, 8)
        dd = 35 / 512 * Math.Pow(e2, 3) + 315 / 2048 * Math.Pow(e2, 4) + 31185 / 131072 * Math.Pow(e2, 5) + 165165 / 524288 * Math.Pow(e2, 6) + 0.3839394450187683 * Math.Pow(e2, 7) + 0.44502072036266327 * Math.Pow(e2, 8)
        ee = 315 / 16384 * Math.Pow(e2, 4) + 3465 / 65536 * Math.Pow(e2, 5) + 99099 / 1048576 * Math.Pow(e2, 6) + 0.13961434364318848 * Math.Pow(e2, 7) + 0.1854253001511097 * Math.Pow(e2, 8)
        ff = 693 / 131072 * Math.Pow(e2, 5) + 9009 / 524288 * Math.Pow(e2, 6) + 0.03490358591079712 * Math.Pow(e2, 7) + 0.05705393850803375 * Math.Pow(e2, 8)
        gg = 3003 / 2097152 * Math.Pow(e2, 6) + 0.005369782447814941 * Math.Pow(e2, 7) + 0.012225843966007233 * Math.Pow(e2, 8)
        hh = 45045 / 117440512 * Math.Pow(e2, 7) + 0.0016301125288009644 * Math.Pow(e2, 8)
        ii = 765765 / 7516192768L * Math.Pow(e2, 8)
    End Sub
    '**********************************************************************************
    '緯度φに対する子午線弧長‘S’を求める。
    '**********************************************************************************
    Function S(ByRef Sita As Double) As Double
        ' Only the a = 0 case is handled here, not a mode change. Callers that switch mode must
        ' reinitialise before calling.
        If a = 0 Then
            初期値()
        End If
        ' Arc length from the equator to latitude Sita (radians), as a Fourier-type series up to
        ' sin 16φ. At Sita = 0 every term vanishes, so S(0) = 0.
        S = a * (1 - e2) * (aa * Sita - bb * Math.Sin(2 * Sita) / 2 + cc * Math.Sin(4 * Sita) / 4 - dd * Math.Sin(6 * Sita) / 6 + ee * Math.Sin(8 * Sita) / 8 - ff * Math.Sin(10 * Sita) / 10 + gg * Math.Sin(12 * Sita) / 12 - hh * Math.Sin(14 * Sita) / 14 + ii * Math.Sin(16 * Sita) / 16)
    End Function      'φに対する子午線弧長‘S’を求める。

    ''' <summary>
    ''' Inverse projection for latitude: plane X (north) and Y (east) in metres give latitude in
    ''' degrees. Mode picks the ellipsoid.
    ''' </summary>
    Function φ(ByRef Keizu As Short, ByRef X As Double, ByRef Y As Double, ByRef Mode As Short) As Double
        NewMode = Mode
        Dim N As Double      '平面直角座標原点のの曲率半径
        Dim ita2 As Double  '①
        Dim t As Double     '②
        ' Footpoint latitude. With Y = 0 all series terms below vanish, so the result is just this
        ' value converted to degrees.
        Dim φ1 As Double = φn1(Keizu, X)
        ' ita2 is e′²·cos²φ1, using e′² = e2/(1 − e2). N is the prime-vertical radius at the
        ' footpoint.
        ita2 = e2 / (1 - e2) * Math.Pow(Math.Cos(φ1), 2)
        N = a / Math.Sqrt(1 - e2 * Math.Pow(Math.Sin(φ1), 2))
        t = Math.Tan(φ1)
        'φ = Φn＋------（1＋ita2)（y/m0) ^ 2+------({5+3t^2+6ita^2-6t^2ita^2-3ita^4-9t^2ita^4}(y/m0)^4 –  -----------{61+90t^2+45t^4+107ita^2-162t^2ita-45t^4ita^2}(y/m0)^6
        φ = φ1 - t / 2 / Math.Pow(N, 2) * (1 + ita2) * Math.Pow(Y / m0, 2) + t / 24 / Math.Pow(N, 4) * (5 + 3 * Math.Pow(t, 2) + 6 * ita2 - 6 * Math.Pow(t, 2) * ita2 - 3 * Math.Pow(ita2, 2) - 9 * Math.Pow(t, 2) * Math.Pow(ita2, 2)) * Math.Pow(Y / m0, 4) - t / 720 / Math.Pow(N, 6) * (61 + 90 * Math.Pow(t, 2) + 45 * Math.Pow(t, 4) + 107 * ita2 - 162 * Math.Pow(t, 2) * ita2 - 45 * Math.Pow(t, 4) * ita2) * Math.Pow(Y / m0, 6) + t / 40320 / Math.Pow(N, 8) * (1385 + 3633 * Math.Pow(t, 2) + 4095 * Math.Pow(t, 4) + 1575 * Math.Pow(t, 6)) * Math.Pow(Y / m0, 8)
        '上の式を度に角度変換 
        φ = φ * 180 / 3.14159265358979
    End Function      '平面直角座標からｘ、ｙを用いて緯度φを求める。

    ''' <summary>
    ''' Inverse projection for longitude: plane X and Y give longitude in degrees, measured from the
    ''' zone's origin longitude.
    ''' </summary>
    Function λ(ByRef Keizu As Short, ByRef X As Double, ByRef Y As Double, ByRef Mode As Short) As Double

        NewMode = Mode
        Dim N As Double     '曲率半径
        Dim ita2 As Double  '①
        Dim t As Double     '①＝tanΦn1から求める。
        ' Same footpoint, ita2, N and t as in φ. Calling both functions repeats the φn1 iteration.
        Dim φ1 As Double = φn1(Keizu, X)
        ita2 = e2 / (1 - e2) * Math.Pow(Math.Cos(φ1), 2)
        N = a / Math.Sqrt(1 - e2 * Math.Pow(Math.Sin(φ1), 2))
        t = Math.Tan(φ1)
        'λ = 平面直角座標からλを求める。　　GXo + -------y / m0 - ----------{1＋2t^2+ita^2}（y/m0)^3＋--------- {5+28t^2+24t^4+6ita^2+8t^2ita^2}(y/m0)^5 – -------{61+662t^2+1320t^4+720t^6}(y/m0)^7

        λ = GXo(Keizu) * 3.14159265358979 / 180 + 1 / N / Math.Cos(φ1) * (Y / m0) - 1 / 6 / Math.Pow(N, 3) / Math.Cos(φ1) * (1 + 2 * Math.Pow(t, 2) + ita2) * Math.Pow(Y / m0, 3) + 1 / 120 / Math.Pow(N, 5) / Math.Cos(φ1) * (5 + 28 * Math.Pow(t, 2) + 24 * Math.Pow(t, 4) + 6 * ita2 + 8 * Math.Pow(t, 2) * ita2) * Math.Pow(Y / m0, 5) - 1 / 5040 / Math.Pow(N, 7) / Math.Cos(φ1) * (61 + 662 * Math.Pow(t, 2) + 1320 * Math.Pow(t, 4) + 720 * Math.Pow(t, 6) * ita2) * Math.Pow(Y / m0, 7)
        '上の式を度に角度変換 
        λ = λ * 180 / 3.14159265358979
    End Function      '平面直角座標からｘ、ｙを用いて経度λを求める。
    ''' <summary>
    ''' Forward projection north coordinate. Here E is the longitude in degrees and ns the latitude
    ''' in degrees. The parameter E hides the module's eccentricity field E inside this function.
    ''' </summary>
    Public Function X座標(ByRef Keizu As Short, ByRef E As Double, ByRef ns As Double, ByRef Mode As Short) As Double
        Dim λL As Double, ita2 As Double, が As Double, t As Double
        Dim Sita1 As Double, K0 As Double, K1 As Double, S1 As Double
        NewMode = Mode
        If (a = 0) Or (NewMode <> OldMode) Then
            初期値()
        End If
        λL = (E - GXo(Keizu)) * 3.14159265358979 / 180
        K0 = E * 3.14159265358979 / 180
        K1 = ns * 3.14159265358979 / 180
        が = a / Math.Sqrt(1 - e2 * Math.Pow(Math.Sin(K1), 2))
        ita2 = e2 / (1 - e2) * Math.Pow(Math.Cos(K1), 2)
        t = Math.Tan(K1)
        S1 = S(K1)
        ' Arc length of the origin latitude, subtracted so that X is measured from the zone
        ' origin.
        Sita1 = S(GYo(Keizu) * 3.14159265358979 / 180)
        ' When λL = 0 only S1 − Sita1 remains, scaled by m0. A point on the origin meridian at the
        ' origin latitude therefore gives X = 0.
        X座標 = ((S1 - Sita1 + が / 2 * Math.Pow(Math.Cos(K1), 2) * t * λL ^ 2 + が / 24 * Math.Pow(Math.Cos(K1), 4) * t * (5 - t ^ 2 + 9 * ita2 + 4 * ita2 ^ 2) * λL ^ 4 - が / 720 * Math.Pow(Math.Cos(K1), 6) * t * (-61 + 58 * t ^ 2 - t ^ 4 - 270 * ita2 + 330 * t ^ 2 * ita2) * λL ^ 6 - が / 40320 * Math.Pow(Math.Cos(K1), 8) * t * (-1385 + 3111 * t ^ 2 - 543 * t ^ 4 + t ^ 6) * λL ^ 8)) * m0
    End Function      '2組の座標からXを計算する

    ''' <summary>
    ''' Forward projection east coordinate from longitude E and latitude ns in degrees. Every term
    ''' carries an odd power of λL, so it is 0 on the origin meridian.
    ''' </summary>
    Public Function Y座標(ByRef Keizu As Short, ByRef E As Double, ByRef ns As Double, ByRef Mode As Short) As Double
        Dim λL As Double, ita2 As Double, が As Double, t As Double
        Dim K1 As Double
        NewMode = Mode
        If (a = 0) Or (NewMode <> OldMode) Then
            初期値()
        End If
        λL = (E - GXo(Keizu)) * 3.14159265358979 / 180
        K1 = ns * 3.14159265358979 / 180
        が = a / Math.Sqrt(1 - e2 * Math.Pow(Math.Sin(K1), 2))
        ita2 = e2 / (1 - e2) * Math.Pow(Math.Cos(K1), 2)
        t = Math.Tan(K1)
        Y座標 = (が * Math.Cos(K1) * λL - が / 6 * Math.Pow(Math.Cos(K1), 3) * (-1 + t ^ 2 - ita2) * λL ^ 3 - が / 120 * Math.Pow(Math.Cos(K1), 5) * (-5 + 18 * t ^ 2 - t ^ 4 + 58 * t ^ 2 * ita2) * λL ^ 5 - が / 5040 * Math.Pow(Math.Cos(K1), 7) * (-61 + 479 * t ^ 2 - 179 * t ^ 4 + t ^ 6) * λL ^ 7) * m0
    End Function      '2組の座標からYを計算する
    ''' <summary>
    ''' Datum shift of the first coordinate toward the world datum. Form2 menu checks choose the
    ''' method: the linear formula, Molodensky, or else the TYJ2_Dxy shift.
    ''' </summary>
    Public Function 世界座標変換Y(ByRef Y As Double, ByRef X As Double) As Double
        Dim s1 As Single
        Dim Yn As Double
        If Form2.一次式ToolStripMenuItem.Checked = True Then
            ' Linear shift. For example, Y = 35 and X = 135 give 35 − 0.00374325 + 0.00235764 +
            ' 0.0046017 = 35.00321609.
            Yn = Y - 0.00010695 * Y + 0.000017464 * X + 0.0046017
            Return Yn
        ElseIf Form2.Molodensky式ToolStripMenuItem.Checked = True Then
            世界座標変換Y = 座標変換.Molodensky(Y, X, 0, 0, 0)
        Else
            'tokyo97パラメータによる東京測地系→世界測地系標準座標
            s1 = 座標変換.TYJ2_Dxy(X, Y, 0)
            ' Shows the computed shift on Form2 as a side effect.
            Form2.Cx0.Text = CStr(s1)
            ' A zero shift from TYJ2_Dxy is treated as no result, and Molodensky is used instead.
            If s1 = 0 Then
                世界座標変換Y = 座標変換.Molodensky(Y, X, 0, 0, 0)
                Exit Function
            Else
                世界座標変換Y = s1 + Y
            End If
        End If
    End Function      'tokyo97 「日華み」用の世界測地系標準座標
    ''' <summary>
    ''' Companion of 世界座標変換Y for the second coordinate, using the same method choice. It passes 1
    ''' instead of 0 as the component selector to TYJ2_Dxy and Molodensky and shows its shift in
    ''' Cx1.
    ''' </summary>
    Public Function 世界座標変換X(ByRef Y As Double, ByRef X As Double) As Double
        Dim s1 As Single
        Dim Xn As Double
        If Form2.一次式ToolStripMenuItem.Checked = True Then
            Xn = X - 0.000046038 * Y - 0.000083043 * X + 0.01004
            Return Xn
        ElseIf Form2.Molodensky式ToolStripMenuItem.Checked = True Then
            世界座標変換X = 座標変換.Molodensky(Y, X, 0, 1, 0)
        Else
            'tokyo97パラメータによる東京測地系→世界測地系標準座標
            s1 = 座標変換.TYJ2_Dxy(X, Y, 1)
            Form2.Cx1.Text = CStr(s1)
            If s1 = 0 Then
                世界座標変換X = 座標変換.Molodensky(Y, X, 0, 1, 0)
                Exit Function
            Else
                世界座標変換X = s1 + X
            End If
        End If
    End Function       'tokyo97 「日華み」用の世界測地系標準座標
    ''' <summary>
    ''' Reverse datum shift of the first coordinate, toward the local datum. The linear coefficients
    ''' have the opposite signs of those in 世界座標変換Y, and Molodensky gets 1 as its last argument.
    ''' </summary>
    Public Function 日本測地変換Y(ByRef Y As Double, ByRef X As Double) As Double
        Dim s1 As Single
        Dim Yn As Double
        If Form2.一次式ToolStripMenuItem.Checked = True Then
            Yn = Y + Y * 0.000106961 - X * 0.000017467 - 0.004602017
            Return Yn
        ElseIf Form2.Molodensky式ToolStripMenuItem.Checked = True Then
            日本測地変換Y = 座標変換.Molodensky(Y, X, 0, 0, 1)
        Else
            'tokyo97パラメータによる世界測地系→東京測地系座標
            s1 = 座標変換.TYJ2_Dxy(X, Y, 0)
            日本測地変換Y = Y - s1
            ' An unchanged result means TYJ2_Dxy gave a zero shift, so Molodensky is used instead.
            If 日本測地変換Y = Y Then
                日本測地変換Y = 座標変換.Molodensky(Y, X, 0, 0, 1)
            End If
        End If
    End Function
    ''' <summary>
    ''' Reverse datum shift of the second coordinate. Its structure matches 日本測地変換Y, with component
    ''' selector 1.
    ''' </summary>
    Public Function 日本測地変換X(ByRef Y As Double, ByRef X As Double) As Double
        Dim s1 As Single
        Dim Xn As Double
        If Form2.一次式ToolStripMenuItem.Checked = True Then
            Xn = X + Y * 0.000046047 + X * 0.000083049 - 0.010041046
            Return Xn
        ElseIf Form2.Molodensky式ToolStripMenuItem.Checked = True Then
            日本測地変換X = 座標変換.Molodensky(Y, X, 0, 1, 1)
        Else

            'tokyo97パラメータによる世界測地系→東京測地系座標
            s1 = 座標変換.TYJ2_Dxy(X, Y, 1)
            日本測地変換X = X - s1
            If 日本測地変換X = X Then
                日本測地変換X = 座標変換.Molodensky(Y, X, 0, 1, 1)
            End If
        End If
    End Function
    '//
    '// Ｇ　Ｐ　Ｓが読み込んだ写真に書き込まれているか
    '//

    Public Structure PotoGPS
        ''' <summary>
        ''' x = 0 is how JPG_GPS reports that no position was found, so callers should test x before
        ''' using y.
        ''' </summary>
        Dim x As Double
        Dim y As Double
    End Structure

    ''' <summary>
    ''' Layout of one 12-byte Exif IFD entry, read in declaration order: tag id (Tg0), type (Tg1),
    ''' count (Dt0) and value or offset (Dt1).
    ''' </summary>
    Public Structure tag
        Dim Tg0 As Short
        Dim Tg1 As Short
        Dim Dt0 As Integer
        Dim Dt1 As Integer
    End Structure

    ''' <summary>
    ''' Reads the GPS latitude and longitude of a JPEG into degrees and shifts them with the 日本測地変換
    ''' pair. On any failure it returns x = 0.
    ''' </summary>
    Public Function JPG_GPS(ByVal FName As String) As PotoGPS
        Dim ByteOfs As Integer    ' Exifユニークバイト数
        Dim FileBase0 As String = "                          "
        Dim FileBase1 As String = "  "
        Dim Dt1() As Byte
        Dim Dt2(1) As Double
        Dim Dt3(1) As Double
        Dim tmp() As Integer
        Dim x, y As Integer
        Dim Base0 As Integer
        Dim Base1 As Integer
        Dim TagMax As Short
        Dim aTag As tag
        Dim Pt0 As Integer
        Dim Pt1 As Integer
        Dim Pt2 As Integer
        ' A name without a directory separator is rejected before the file is opened.
        If InStr(FName, IO.Path.DirectorySeparatorChar) = 0 Then
            JPG_GPS.x = 0
            Exit Function
        End If
        JPG_GPS.x = 0
        ReDim Dt1(3)
        ReDim Dt2(1)
        ReDim Dt3(1)
        ReDim tmp(5)
        On Error GoTo errorexit
        FileOpen(1, FName, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        ' FileGet with a String reads as many bytes as the string's length, 26 here, starting at
        ' byte 7, just after the SOI marker and the APP1 marker and length.
        FileGet(1, FileBase0, 7)  ' ユニークバイト数最大25バイト
        ByteOfs = InStr(FileBase0, "Exif") - 1
        If ByteOfs = -1 Then
            JPG_GPS.x = 0
            FileClose(1)
            Exit Function
        ElseIf ByteOfs > 0 Then
            ' The character index is converted back to a byte count, because the decoded
            ' characters may not map one-to-one onto bytes.
            ByteOfs = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(Mid(FileBase0, 1, ByteOfs))  ' 文字列をJispのバイトコードに変換した時のバイト数
        End If
        ' The TIFF header follows "Exif" plus two padding bytes, so it starts at byte 13 +
        ' ByteOfs. All Exif offsets are relative to that point.
        FileGet(1, FileBase1, 13 + ByteOfs)
        If FileBase1 = "II" Then
            '  ”II” の場合は　インテルのリトルエンディアン
            FileGet(1, x, 17 + ByteOfs)
            ' 17 + x − 4 = 13 + x, the start of IFD0, whose first two bytes hold the entry count.
            FileGet(1, TagMax, 17 + x - 4 + ByteOfs)
            For y = 0 To TagMax - 1
               ' Entry y lies at header + x + 2 + 12y.
               FileGet(1, aTag, x - 2 + 17 + y * 12 + ByteOfs)
               ' Sdd16 turns the signed Short into 0–65535 so it can be compared with 0x8825, the
               ' GPS IFD pointer tag.
               If Sdd16(aTag.Tg0) = &H8825 Then
                  Pt0 = aTag.Dt1
               End If
            Next

            If Pt0 > 0 Then
               Pt1 = 0
               Pt2 = 0
               ' Scans a fixed 27 entries of the GPS IFD without reading its count. Tag 2 gives
               ' the latitude offset and tag 4 the longitude offset.
               For y = 0 To 26
                  FileGet(1, aTag, 15 + Pt0 + y * 12 + ByteOfs)
                  If Sdd16(aTag.Tg0) = 2 And Pt1 = 0 Then
                        Pt1 = aTag.Dt1
                    Else
                     If Sdd16(aTag.Tg0) = 4 Then
                        Pt2 = aTag.Dt1
                        If Pt1 > 0 Then
                           Exit For
                        End If
                     End If
                  End If
               Next
            End If

            If Pt1 > 0 Then
               ' Reads six Integers, three numerator/denominator pairs, into the existing tmp
               ' bounds.
               FileGet(1, tmp, 13 + Pt1 + ByteOfs, False, False)
               ' Degrees + minutes/60 + seconds/3600. For example, 35/1, 30/1, 36/1 gives 35 + 0.5
               ' + 0.01 = 35.51.
               Dt2(0) = tmp(0) / tmp(1) + tmp(2) / tmp(3) / 60 + tmp(4) / tmp(5) / 3600
               FileGet(1, tmp, 13 + Pt2 + ByteOfs, False, False)
               Dt3(0) = tmp(0) / tmp(1) + tmp(2) / tmp(3) / 60 + tmp(4) / tmp(5) / 3600
            Else
               FileClose(1)
               JPG_GPS.x = 0
               Exit Function
            End If

         Else
             If FileBase1 = "MM" Then
                 ' "MM" の場合は　モトローラのビッグエンディアン
                 FileGet(1, x, 17 + ByteOfs)
                 ' In Motorola order every offset, count and rational must be byte-swapped before
                 ' use.
                 x = CBLB_Long(x)
                 FileGet(1, TagMax, 17 + x - 4 + ByteOfs)
                 TagMax = CBLB_Int(TagMax)
                 For y = 0 To TagMax - 1
                     FileGet(1, aTag, x - 2 + 17 + y * 12 + ByteOfs)
                     aTag.Tg0 = CBLB_Int(aTag.Tg0)
                     aTag.Dt0 = CBLB_Long(aTag.Dt0)
                     aTag.Tg1 = CBLB_Int(aTag.Tg1)
                     aTag.Dt1 = CBLB_Long(aTag.Dt1)
                     If Sdd16(aTag.Tg0) = &H8825 Then
                         Pt0 = aTag.Dt1
                     End If
                 Next

                 If Pt0 > 0 Then
                     Pt1 = 0
                     Pt2 = 0
                     For y = 0 To 26
                         FileGet(1, aTag, 15 + Pt0 + y * 12 + ByteOfs)
                         aTag.Tg0 = CBLB_Int(aTag.Tg0)
                         aTag.Dt0 = CBLB_Long(aTag.Dt0)
                         aTag.Tg1 = CBLB_Int(aTag.Tg1)
                         aTag.Dt1 = CBLB_Long(aTag.Dt1)
                         If Sdd16(aTag.Tg0) = 2 And Pt1 = 0 Then
                             Pt1 = aTag.Dt1
                         Else
                             If Sdd16(aTag.Tg0) = 4 And Pt2 = 0 Then
                                 Pt2 = aTag.Dt1
                             End If
                         End If
                     Next
                 End If

                 If Pt1 > 0 Then
                     FileGet(1, tmp, 13 + Pt1 + ByteOfs, False, False)
                     For y = 0 To 5
                         tmp(y) = CBLB_Long(tmp(y))
                     Next
                     Dt2(0) = tmp(0) / tmp(1) + tmp(2) / tmp(3) / 60 + tmp(4) / tmp(5) / 3600
                     FileGet(1, tmp, 13 + Pt2 + ByteOfs, False, False)
                     For y = 0 To 5
                         tmp(y) = CBLB_Long(tmp(y))
                     Next
                     Dt3(0) = tmp(0) / tmp(1) + tmp(2) / tmp(3) / 60 + tmp(4) / tmp(5) / 3600
                 Else
                     FileClose(1)
                     JPG_GPS.x = 0
                     Exit Function
                 End If

             End If
         End If

         FileClose(1)
        ' Latitude is passed as the Y argument and longitude as X. The returned x holds the
        ' shifted longitude and y the shifted latitude.
        JPG_GPS.x = 日本測地変換X(Dt2(0), Dt3(0))
        JPG_GPS.y = 日本測地変換Y(Dt2(0), Dt3(0))
        Exit Function
' Any runtime error during reading, such as a missing file or a bad offset, closes file 1 and
' reports x = 0.
errorexit:
        FileClose(1)
        JPG_GPS.x = 0
        Exit Function
    End Function
    ' are_these_bits_endian
    ' ビッグエンディアンをリトルエンディアンに変換する
    Function CBLB_Int(ByVal Dt As Short) As Short
        Dim s0 As String
        s0 = Right("000" & Hex(Dt), 4)
        CBLB_Int = Val("&H" & Right(s0, 2) & Left(s0, 2))
    End Function
    ''' <summary>
    ''' Reverses the four bytes. For example, &amp;H11223344 becomes &amp;H44332211.
    ''' </summary>
    Function CBLB_Long(ByVal Dt As Integer) As Integer
        Dim s0 As String
        s0 = Right("0000000" & Hex(Dt), 8)
        CBLB_Long = Val("&H" & Mid(s0, 7, 2) & Mid(s0, 5, 2) & Mid(s0, 3, 2) & Mid(s0, 1, 2))
    End Function
    '
    ' 符号付きを符号無に変換する
    '  入力: 符号付きの変換したい値
    ' 戻り値: 変換した符号無の値
    '
    Function Sdd16(Dt As Short) As Integer
        If Dt < 0 Then
            Sdd16 = 2 ^ 16 + Dt
        Else
            Sdd16 = Dt
        End If
    End Function
End Module
