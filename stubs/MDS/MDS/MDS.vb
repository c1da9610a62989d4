' Stand-in for MDS.exe, the download helper AlreZo runs from its program folder
' (Google.5.vb, Module1.11.vb B_GIS, Google.7/8/9.vb, Drone.vb, Module1.17.vb B_Open):
'   MDS.exe URL path [URL path ...] [P]
' It fetches each URL into path, as Google.7.vb's in-process MDS() does. Here it reaches no
' host: each image path gets a blank image of the tile size the program draws, 512 px for the
' layers it draws from 512-px tiles (F19, F21-F24: GR3D 23, 25-28, Google.5.vb:35), else 256 px.
' Paths that name no image (data files of B_Open) are left alone, as a failed download.
Module MDS

    Sub Main(ByVal args As String())
        Dim i As Integer, name As String, siz As Integer
        For i = 0 To args.Length - 2 Step 2
            name = IO.Path.GetFileName(args(i + 1).Replace("\"c, "/"c))
            If Text.RegularExpressions.Regex.IsMatch(name, "\.(png|jpe?g|gif|webp)", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                If Text.RegularExpressions.Regex.IsMatch(name, "^F(19|21|22|23|24)Z") Then siz = 512 Else siz = 256
                Blank.Save(args(i + 1), siz, siz)
            End If
        Next
    End Sub

End Module
