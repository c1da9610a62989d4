' Stand-in for MDS2.exe, the 512-px tile helper AlreZo runs from its program folder when
' G4x is set (Module1.11.vb B_GIS, Google.5.vb OpenStreetMap, Google.2.vb):
'   MDS2.exe F{n}Z{z}X{x}Y{y} [F{n}Z{z}X{x}Y{y} ...]
' The program then reads MyDir\F{n}Z{z}X{x}Y{y}.png (.jpg for F7, F8, F11: GR3D 11, 12, 15,
' Module1.11.vb) as a 512×512 tile. The names carry no folder, so the tiles are written to the
' current folder, the folder AlreZo is started in (its MyDir). Each is a blank 512×512 image.
Module MDS2

    Sub Main(ByVal args As String())
        Dim ext As String
        For Each name As String In args
            Select Case Text.RegularExpressions.Regex.Match(name, "^F(\d+)Z").Groups(1).Value
                Case "7", "8", "11" : ext = ".jpg"
                Case Else : ext = ".png"
            End Select
            Blank.Save(IO.Path.Combine(Environment.CurrentDirectory, name & ext), 512, 512)
        Next
    End Sub

End Module
