' Requests missing map tiles for a block of tile offsets around a base tile, and shows a temporary
' Google Maps page in a browser. 地理院要求 runs only when the overlay option is checked, Z is at most
' 18 and GR3D is at least 4. For each column it lists every uncached tile as a URL and file pair
' and starts MDS.exe once with them. GApiOp fills an HTML template, writes it to a temporary file,
' opens it and deletes it after the browser exits.
Imports System.IO

Partial Module Google
    '                                                                  '23.01.02
    Public Sub 地理院要求(ByRef Yd0 As Short, ByRef Yd1 As Short, ByRef Xd0 As Short, ByRef Xd1 As Short, ByVal Z As Short, ByVal MpX As Double, ByVal MpY As Double)
        Dim D0 As Single

        If Not Form2.重ね合わせ.Checked Or Z > 18 Or GR3D < 4 Then Exit Sub

        D0 = Timer

        Dim E, xx, y As Short
        Dim フォルダname, CMD, URL As String

        If 全社外 < 1 Then
            If InStr(CommandL, "F") = 0 Then
                For xx = Xd0 To Xd1
                    If FileSystem.Dir("\\10.127.252.69\map\F5\Z" & Z & "\" & "X" & Int(MpX) + xx, FileAttribute.Directory) <> "" Then

                        If FileSystem.Dir("\\10.127.252.69\map\F5\Z" & Z & "\" & "X" & Int(MpX) + xx, FileAttribute.Directory) <> "" Then

                        End If
                    End If

                Next
            End If
        End If

        For xx = Xd0 To Xd1
            CMD = ""
            For E = Yd0 To Yd1
                フォルダname = MyDir & "\F4" & "Z" & Z & "X" & Int(MpX) + xx & "Y" & Int(MpY) + E & ".png"
                URL = "http://cyberjapandata-t1.gsi.go.jp/xyz/pale/" & Z & "/" & Int(MpX) + xx & "/" & Int(MpY) + E & ".png"
                ' Only tiles missing from the cache are added, so a column whose tiles are all
                ' present launches nothing.
                If File.Exists(フォルダname) = False Then
                    CMD = CMD & " " & URL & " " & フォルダname
                End If
            Next E

            If Len(CMD) > 10 Then
                If 全社外 < 1 Then
                    ' When 全社外 is below 1, the pair list is repeated and a trailing P argument is
                    ' appended.
                    CMD = CMD & CMD & " " & "P"
                End If
                ' Style 6 starts the downloader minimized without focus, and Shell does not wait,
                ' so tiles may still be arriving after this method returns.
                Shell(My.Application.Info.DirectoryPath & "\" & "MDS.exe" & CMD, 6)
            End If


        Next xx

    End Sub
    Public Sub GApiOp(ByVal Z As Short, ByVal N As Double, ByVal E As Double, ByVal Tp As Short)
        Dim 文字列 As String


        文字列 = "<!DOCTYPE html><html lang=""ja"">" & vbCrLf + "<head>"
        文字列 = 文字列 & "  <meta charset=""shift_jis"">"
        文字列 = 文字列 & " <title>Google Maps API 起動テスト</title> </head>"
        文字列 = 文字列 & vbCrLf + "<body> <p>SelveVikMapの動作を安定させるために表示させています。このページを閉じても影響ありません。</p>"

        文字列 = 文字列 & vbCrLf + "<div id=""map"" style=""width:800px; height:600px""></div>"

        文字列 = 文字列 & vbCrLf + "<script type=""text/javascript""> function initMap() {"
        文字列 = 文字列 & "var opts = {zoom: [Z],center: new google.maps.LatLng([N], [E]),mapTypeId: '[T]'}; var map = new google.maps.Map(document.getElementById(""map""), opts);}</script>"

        文字列 = 文字列 & vbCrLf + "<script async defer"
        文字列 = 文字列 & " src=""https://maps.googleapis.com/maps/api/js?key=YOUR_API_KEY&callback=initMap"">"
        文字列 = 文字列 & " </script> </body></html>" & vbCrLf

        文字列 = Replace(文字列, "[Z]", Z)
        文字列 = Replace(文字列, "[N]", N)
        文字列 = Replace(文字列, "[E]", E)

        ' A Tp outside 0 to 3 leaves the [T] placeholder in the page unchanged.
        If Tp = 0 Then
            文字列 = Replace(文字列, "[T]", "roadmap")
        ElseIf Tp = 1 Then
            文字列 = Replace(文字列, "[T]", "satellite")
        ElseIf Tp = 2 Then
            文字列 = Replace(文字列, "[T]", "hybrid")
        ElseIf Tp = 3 Then
            文字列 = Replace(文字列, "[T]", "terrain")
        End If


        Directory.CreateDirectory("c:\temp")
        FileOpen(50, "c:\temp\goolemap.html", OpenMode.Output)
        Print(50, 文字列)
        FileClose(50)

        ' Wait is True, so this call blocks until the browser process exits, and only then is the
        ' file deleted.
        Shell("C:\Program Files (x86)\Microsoft\Edge\Application\msedge.exe c:\temp\goolemap.html", 6, True)
        Form2.TimLoop(1000)

        File.Delete("c:\temp\goolemap.html")

    End Sub
End Module
