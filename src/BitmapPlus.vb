Option Strict Off
Option Explicit On

''' <summary>
''' Fast pixel access to a Bitmap: BeginAccess locks its bits as 32-bit ARGB, GetPixel/SetPixel
''' read and write the locked copy, and EndAccess writes it back and unlocks.
''' </summary>
Public Class BitmapPlus
    Private ReadOnly bmp As Bitmap
    Private data As System.Drawing.Imaging.BitmapData
    Private px() As Integer

    Public Sub New(ByVal original As Bitmap)
        bmp = original
    End Sub

    Public Sub BeginAccess()
        data = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        ReDim px((data.Stride \ 4) * bmp.Height - 1)
        System.Runtime.InteropServices.Marshal.Copy(data.Scan0, px, 0, px.Length)
    End Sub

    Public Sub EndAccess()
        If data Is Nothing Then Exit Sub
        System.Runtime.InteropServices.Marshal.Copy(px, 0, data.Scan0, px.Length)
        bmp.UnlockBits(data)
        data = Nothing
    End Sub

    Public Function GetPixel(ByVal x As Integer, ByVal y As Integer) As Color
        Return Color.FromArgb(px(y * (data.Stride \ 4) + x))
    End Function

    Public Sub SetPixel(ByVal x As Integer, ByVal y As Integer, ByVal c As Color)
        px(y * (data.Stride \ 4) + x) = c.ToArgb()
    End Sub
End Class
