' Stand-in helper shared by MDS.exe, MDS2.exe and MapServer.exe (the map renderers AlreZo calls):
' writes a blank (white) image of the asked size under the asked name. No map content.

Friend Module Blank

    ''' <summary>A white w×h image in the format its name asks for: .jpg/.jpeg JPEG, .gif GIF, else PNG.</summary>
    Function Bytes(ByVal name As String, ByVal w As Integer, ByVal h As Integer) As Byte()
        Dim ext As String = LCase(Path.GetExtension(name))
        Dim fmt As ImageFormat = ImageFormat.Png
        If ext = ".jpg" Or ext = ".jpeg" Then fmt = ImageFormat.Jpeg
        If ext = ".gif" Then fmt = ImageFormat.Gif
        Using bmp As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
            End Using
            Using ms As New MemoryStream
                bmp.Save(ms, fmt)
                Return ms.ToArray()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Writes the image to file (AlreZo's paths use "\"; turned into this system's separator),
    ''' first under a temporary name, so a program polling for it never reads half a file.
    ''' </summary>
    Sub Save(ByVal file As String, ByVal w As Integer, ByVal h As Integer)
        file = file.Replace("\"c, Path.DirectorySeparatorChar)
        IO.File.WriteAllBytes(file & ".part", Bytes(file, w, h))
        If IO.File.Exists(file) Then IO.File.Delete(file)
        IO.File.Move(file & ".part", file)
    End Sub

End Module
