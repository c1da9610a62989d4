Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        xL = New Single(1) {}
        yL = New Single(1) {}
        XYMax = New Single(1, 1) {}
        XYmin = New Single(1, 1) {}
        送電線名 = New String(2) {}
        XYES = New Short(1) {}
        UrlXY = New Short(1) {}
        Shape1 = New Module1.Shape(3) {}
        Shape1(3).Width = 12 : Shape1(3).Height = 12
        Line3 = New Module1.Line(9) {}
        WCP_SNoN = -1
        Kei_SNoN = -1
        GPSDt = New Double(6) {}
        P7xy = New Short(1) {}
        P8xy = New Short(1) {}
        P9xy = New Short(3) {}
        XYZ_SNoN = -1
        Keizu = 12
        KozW_No = New Short(20) {}
        P9_EN = New 複素数.Complex(1) {}
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents _raiLoood_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _raiLoood_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _raiLoood_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _FraiLoood_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _FraiLoood_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RaiMesyuPut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _RaiMesyuGet_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _RaiMesyuGet_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents 雷out As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents FSet As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _MapSV_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _MapSV_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _MapSV_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _MapSV_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _MapSV_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _MapSV_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _MapSV_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _MapSV_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _MapSV_8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _MapSV_9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _MapSV_10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MSV As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _HPoji_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _HPoji_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Tcex_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Tcex_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Cex As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MFSet As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _HiPrnt_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _HiPrnt_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _HiPrnt_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _HiPrnt_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _HiPrnt_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _BzPR_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _BzPR_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _PSave_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _PSave_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents k1Mesyu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PDtLood As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Hosyu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AEnd As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Fil As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ECopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Epaste_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Epaste_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ENo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents KNoJp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _IdoKeido_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _IdoKeido_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HeimenXY As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _JyusyoB_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _JyusyoB_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DJyusyo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Kisuu_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Kisuu_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Kisuu_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SouRot As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents 遊休低圧自動登録 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents アンマッチ負荷 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Kei_0 As System.Windows.Forms.ToolStripMenuItem
End Class
