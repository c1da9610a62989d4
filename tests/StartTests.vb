Public Class StartTests

    <Fact>
    Public Sub StartReadsSettingsAndLoadsTheDefaultBranch()
        StartProgram()
        OnUi(Sub()
                 Assert.True(Form2.Visible)
                 Assert.Equal(DataDir, MyDir)
                 Assert.Equal(DataDir, DefltPas)
                 Assert.Equal(1, HiDtn)
                 Assert.Equal(123456, FedNo(1))
                 Assert.Equal(0, KaiDtn)
                 Assert.Equal(1100, MapSizX)
                 Assert.Equal(141.35, XE, 3)
                 Assert.Equal(43.06, YN, 3)
                 Assert.Equal(2, GR3D)
             End Sub)
    End Sub

    <Fact>
    Public Sub PlaneRectangularZone12RoundTrip()
        ' Zone 12's origin is 44N 142.25E: X/Y are metres north/east of it.
        Dim E As Double = 142.25, N As Double = 44.0
        Assert.Equal(0, 平面直角座標変換.X座標(12, E, N, 0), 1)
        Assert.Equal(0, 平面直角座標変換.Y座標(12, E, N, 0), 1)
        E = 141.35 : N = 43.06
        Dim X As Double = 平面直角座標変換.X座標(12, E, N, 0)
        Dim Y As Double = 平面直角座標変換.Y座標(12, E, N, 0)
        Assert.InRange(X, -105000, -103000)
        Assert.InRange(Y, -74000, -72000)
        Assert.Equal(N, 平面直角座標変換.φ(12, X, Y, 0), 5)
        Assert.Equal(E, 平面直角座標変換.λ(12, X, Y, 0), 5)
    End Sub

End Class
