' Stand-in for AlreZo's two map servers (renderers), answering every request with a blank image
' of the asked size:
'   MapServer.exe <port> <folder>        (either may be "-" to leave that server out)
' 1. Legacy HTTP map server (MapSvURL(n) = "http://127.0.0.1:<port>/"): AlreZo asks
'    MapSvURL(n) & "?MAP=…&ZM=…&SZ=W,H&OPT=…&KN=…&COL=…" and saves the answer as MyDir\GhDt.gif
'    (Module1.7.vb Hyouji, Module1.8.vb Hyouji2, Module1.12.vb MapFan_GIS). Answer: a W×H GIF.
' 2. File-drop map server (folder = SVDir): AlreZo writes a request file <key>.PMAP (or <key>.MAP)
'    whose key is "…&…&W&H&kind&zoom&colour" (Module1.14.vb P_GIS, Module1.9.vb R_GIS,
'    Form2.7.vb print) and waits for <key>.PNG (.jpg for .MAP). Answer: a W×H image under that
'    name; the request file is taken away, as the program writes it again only while unanswered.
Module MapServer

    Sub Main(ByVal args As String())
        If args.Length < 2 Then
            Console.WriteLine("MapServer.exe <port|-> <folder|->")
            Exit Sub
        End If
        If args(0) <> "-" Then
            Dim web As New Net.HttpListener
            web.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
            web.Start()
            Dim t As New Threading.Thread(Sub() Serve(web))
            t.IsBackground = True
            t.Start()
        End If
        Do
            If args(1) <> "-" Then Answer(args(1))
            Threading.Thread.Sleep(200)
        Loop
    End Sub

    ''' <summary>GhDt.gif requests: SZ=W,H gives the size.</summary>
    Sub Serve(ByVal web As Net.HttpListener)
        Do
            Dim ctx As Net.HttpListenerContext = web.GetContext()
            Dim sz() As String = Split(ctx.Request.QueryString("SZ") & "", ",")
            If sz.Length = 2 AndAlso Val(sz(0)) > 0 AndAlso Val(sz(1)) > 0 Then
                Dim b() As Byte = Blank.Bytes("GhDt.gif", CInt(Val(sz(0))), CInt(Val(sz(1))))
                ctx.Response.ContentType = "image/gif"
                ctx.Response.ContentLength64 = b.Length
                ctx.Response.OutputStream.Write(b, 0, b.Length)
            Else
                ctx.Response.StatusCode = 400
            End If
            ctx.Response.Close()
        Loop
    End Sub

    ''' <summary>Answers each .PMAP/.MAP request in folder with the .PNG/.jpg of its W×H.</summary>
    Sub Answer(ByVal folder As String)
        For Each req As String In IO.Directory.GetFiles(folder)
            Dim ext As String = UCase(IO.Path.GetExtension(req))
            If ext <> ".PMAP" And ext <> ".MAP" Then Continue For
            Dim key() As String = Split(IO.Path.GetFileNameWithoutExtension(req), "&")
            If key.Length < 4 OrElse Val(key(2)) <= 0 OrElse Val(key(3)) <= 0 Then Continue For
            Dim img As String = IO.Path.ChangeExtension(req, If(ext = ".PMAP", ".PNG", ".jpg"))
            Blank.Save(img, CInt(Val(key(2))), CInt(Val(key(3))))
            IO.File.Delete(req)
        Next
    End Sub

End Module
