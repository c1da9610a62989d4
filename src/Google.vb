' Picks one of two map-download routines from the command-line flag, two Form2 menu checks, 全社外
' and latitude. It also converts degrees to Web Mercator tile coordinates at zoom Z and back:
' lX/lY and MapX/MapY are inverse pairs.
Imports System.IO
Imports System.Net

Partial Module Google
    Public cx(2) As Short
    Public O_x(1), O_Y(1) As Integer
    Public O_G3D As Short
    Public O_z As Integer
    Public Const π As Double = 3.14159265358979
    Public Nwc As New System.Net.WebClient
    Public NasUp_Dt, MF_Key, TB_Up As String
    Public Panl_ST As Boolean, FNo As Short
    'Google Map Download 
    Public Function GooglMap(ByRef Pic As Object, ByRef E0 As Double, ByRef N0 As Double, ByRef Z As Short, ByRef Tip As Short, ByRef Ftip As String) As Boolean

        ' Because this branch is tested first, it takes precedence over the later ones.
        If CommandL = "-G" Or (InStr(CommandL, "F") > 0) Or (Form2.地図マルチダウンロード.Checked) Or Form2.地図更新ToolStripMenuItem.Checked Then
            Return GooglMap2(Pic, E0, N0, Z, Tip, Ftip)

        ElseIf CommandL = "G" Or CommandL = "+G" Then
            Return GooglMap2_copy(Pic, E0, N0, Z, Tip, Ftip)

        ElseIf 全社外 < 1 And N0 > 41.3 Then

            Return GooglMap2_copy(Pic, E0, N0, Z, Tip, Ftip)
        End If
        ' This is the fallback whenever no branch matched.
        Return GooglMap2(Pic, E0, N0, Z, Tip, Ftip)

    End Function

    Public Function GetDirTemp() As String
        GetDirTemp = System.IO.Path.GetTempPath()

    End Function
    Public Function lX(ByVal xE As Double, ByVal Z As Short) As Double
        ' Longitude -180..180 spans 0..2^Z; for example, lX(0, 1) = (0+1)*2/2 = 1.
        Return ((xE / 180 + 1) * 2 ^ Z) / 2
    End Function
    Public Function lY(ByVal yN As Double, ByVal Z As Short) As Double
        ' The equator gives 2^(Z-1), and northern latitudes give smaller values.
        Return ((-Math.Log(Math.Tan((45 + yN / 2) * π / 180))) + π) * 2 ^ Z / (2 * π)
    End Function
    Public Function MapX(ByVal Mx As Integer, ByVal Z As Short) As Double
        Return Mx / (2 ^ Z) * 360 - 180
    End Function
    Public Function MapY(ByVal My As Integer, ByVal Z As Short) As Double
        Dim Yn As Double
        Yn = (My / (2 ^ Z)) * 2 * π - π
        ' For example, My = 2^(Z-1) gives Yn = 0, and 2*atan(1)*180/π - 90 = 0°.
        Return 2 * Math.Atan(Math.Exp(-Yn)) * 180 / π - 90
    End Function

End Module
