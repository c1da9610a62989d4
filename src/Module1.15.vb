' Waits for a map image file to be written, loads it into Form2's Panel1, then draws optional
' overlays. It also reads two binary pole data files into module arrays and draws their legend on
' Picture3. G_GIS and CreateImage work through shared flags: CreateImage sets CGcx on each call,
' and G_GIS reads it right after to decide whether to retry. GR3D chooses the branch throughout,
' and SVDir_FName holds the base path of the expected image. The waits pump Application.DoEvents,
' so other handlers can change these globals while G_GIS is still running.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System

Partial Module Module1


	Private s As Boolean

    ''' <summary>
    ''' Returns 1 only when CreateImage has loaded the image. In every other case it returns 0,
    ''' including the immediate exit when GR3D is 2.
    ''' </summary>
    Public Function G_GIS() As Short
        Dim retry As Short
        Dim imgFile, imgDir, imgName As String
        Dim shellId As Integer
        ' Captured on entry so the check at L2 can tell whether SVDir_FName was replaced during
        ' the DoEvents waits. If it was, loading is skipped and only the overlays are drawn.
        Dim startFName As String = SVDir_FName
        ' Static, so its value survives between calls. Explorer opens only while u is 0, and the
        ' jump to L1 happens only while u is 1.
        Static u As Short
        If GR3D = 2 Then
            Exit Function
        End If
        If GR3D = 0 Then
            LstFNm = startFName & ".PNG"
        End If
        My.Forms.Form2.LB5.Text = " -- /--   " & Format(DateAndTime.Timer - cxT, "#0.000s")
        ' Polls for LstFNm up to ten times. The first seven pauses call TimLoop with 1000 and the
        ' last three with 500. A found file jumps straight to L0, and a file that never appears
        ' still reaches L0 after the tenth check. LB5 shows the stage and the time elapsed since
        ' cxT.
        If LstFNm = "" Then
            Debug.Print("L0")
            My.Forms.Form2.LB5.Text = " L0 /--   " & Format(DateAndTime.Timer - cxT, "#0.000s")
        Else
            If Not IO.File.Exists(LstFNm) Then
                Debug.Print("L1")
                My.Forms.Form2.LB5.Text = " L1 /--   " & Format(DateAndTime.Timer - cxT, "#0.000s")
                My.Forms.Form2.TimLoop(1000)
            Else
                Debug.Print("L0")
                GoTo L0
            End If
            If Not IO.File.Exists(LstFNm) Then
                Debug.Print("L2")
                My.Forms.Form2.LB5.Text = " L2 /--   " & Format(DateAndTime.Timer - cxT, "#0.000s")
                My.Forms.Form2.TimLoop(1000)
            Else
                GoTo L0
            End If
            If Not IO.File.Exists(LstFNm) Then
                Debug.Print("L3")
                My.Forms.Form2.LB5.Text = " L3 /--   " & Format(DateAndTime.Timer - cxT, "#0.000s")
                My.Forms.Form2.TimLoop(1000)
            Else
                GoTo L0
            End If
            If Not IO.File.Exists(LstFNm) Then
                Debug.Print("L4")
                My.Forms.Form2.LB5.Text = " L4 /--   " & Format(DateAndTime.Timer - cxT, "#0.000s")
                My.Forms.Form2.TimLoop(1000)
            Else
                GoTo L0
            End If
            If Not IO.File.Exists(LstFNm) Then
                My.Forms.Form2.LB5.Text = " L5 /--   " & Format(DateAndTime.Timer - cxT, "#0.000s")
                My.Forms.Form2.TimLoop(1000)
                Debug.Print("L5")
            Else
                GoTo L0
            End If
            If Not IO.File.Exists(LstFNm) Then
                Debug.Print("L6")
                My.Forms.Form2.LB5.Text = " L6 /--   " & Format(DateAndTime.Timer - cxT, "#0.000s")
                My.Forms.Form2.TimLoop(1000)
            Else
                GoTo L0
            End If
            If Not IO.File.Exists(LstFNm) Then
                Debug.Print("L7")
                My.Forms.Form2.LB5.Text = " L7 /--   " & Format(DateAndTime.Timer - cxT, "#0.000s")
                My.Forms.Form2.TimLoop(1000)
            Else
                GoTo L0
            End If
            If Not IO.File.Exists(LstFNm) Then
                Debug.Print("L8")
                My.Forms.Form2.LB5.Text = " L8 /--   " & Format(DateAndTime.Timer - cxT, "#0.000s")
                My.Forms.Form2.TimLoop(500)
            Else
                GoTo L0
            End If
            If Not IO.File.Exists(LstFNm) Then
                Debug.Print("L9")
                My.Forms.Form2.LB5.Text = " L9 /--   " & Format(DateAndTime.Timer - cxT, "#0.000s")
                My.Forms.Form2.TimLoop(500)
            Else
                GoTo L0
            End If
            If Not IO.File.Exists(LstFNm) Then
                Debug.Print("L10")
                My.Forms.Form2.LB5.Text = " L10 /--   " & Format(DateAndTime.Timer - cxT, "#0.000s")
                My.Forms.Form2.TimLoop(500)
            End If
        End If
L0:
        ' Cleared, so a later call with GR3D other than 0 and no new name skips the ladder.
        LstFNm = ""
        ' The OpenStreetMap path bypasses all file waiting and goes straight to the overlays at
        ' L3.
        If GR3D > 3 Then
            Google.OpenStreetMap(My.Forms.Form2.Panel1, MxE, MyN, Sizu + 7)
        Else
            If PNGchk = 1 Then
                imgFile = SVDir_FName & ".PNG"
            Else
                imgFile = SVDir_FName & ".jpg"
            End If
            ' Timer3.Enabled serves as the exit flag of this wait. The loop clears it once the
            ' file is larger than 1000 bytes, so a smaller file is treated as not yet complete.
            My.Forms.Form2.Timer3.Interval = 5000
            My.Forms.Form2.Timer3.Enabled = True
            While My.Forms.Form2.Timer3.Enabled
                Application.DoEvents()
                My.Forms.Form2.LB5.Text = Format(DateAndTime.Timer - TimCx, "0.00s")
                If IO.File.Exists(imgFile) Then
                    If FileLen(imgFile) > 1000 Then
                        My.Forms.Form2.Timer3.Enabled = False
                    End If
                Else
                    ' Elapsed time in tenths, taken modulo 40, is zero about every 4 seconds. For
                    ' example, 4.03 s gives 40 and writes, while 4.15 s gives 41 and skips. The
                    ' Exists check keeps the file from being written more than once.
                    If Int((DateAndTime.Timer - TimCx) * 10) Mod 40 = 0 Then
                        If Not IO.File.Exists(SVDir_FName & ".PMAP") Then
                            FileOpen(1, SVDir_FName & ".PMAP", OpenMode.Binary)
                            FilePut(1, 1196314761)
                            FileClose(1)
                        End If
                    End If
                End If
            End While
            ' On the normal path the L1 block is skipped; it is reached only by the jump from the
            ' retry loop.
            GoTo L2
L1:
            ' Opening in Binary mode creates the file if it is missing, and closing it at once
            ' leaves it empty. Any error here is ignored. Execution then falls through to L2 and
            ' re-enters the retry loop with retry still at 60.
            On Error Resume Next
            If PNGchk = 1 Then
                FileOpen(1, SVDir_FName & ".PMAP", OpenMode.Binary)
            Else
                FileOpen(1, SVDir_FName & ".MAP", OpenMode.Binary)
            End If
            FileClose(1)
            On Error GoTo 0
L2:
            If startFName <> SVDir_FName Then
                GoTo L3
            End If
            imgDir = Mid(imgFile, 1, InStrRev(imgFile, "\"))
            imgName = Mid(imgFile, 1 + InStrRev(imgFile, "\"))
            My.Forms.Form2.Panel1.BackgroundImageLayout = ImageLayout.None
            ' Each retry waits one Timer3 tick, and LB5 shows retry / 10, so retry 25 displays
            ' "2.5s". Ninety retries make about nine seconds.
            My.Forms.Form2.Timer3.Interval = 100
            While retry < 90
                retry = retry + 1
                ' With retry Mod 10 = 2, the check runs on retries 2, 12, 22 and so on up to 82.
                ' Each time it re-creates .PMAP if neither the image nor .PMAP exists.
                If Not IO.File.Exists(imgFile) And retry Mod 10 = 2 Then
                    If Not IO.File.Exists(SVDir_FName & ".PMAP") Then
                        FileOpen(100, SVDir_FName & ".PMAP", OpenMode.Binary)
                        FilePut(100, 1196314761)
                        FileClose(100)
                    End If
                End If
                ' On failure CreateImage returns Nothing, which blanks the panel, and sets CGcx to
                ' True, so the loop carries on.
                My.Forms.Form2.Panel1.BackgroundImage = CreateImage(imgFile)
                ' On success the image file is deleted, which works because CreateImage has
                ' already released it. Picture1 is cleared, Timer3 is stopped, the result is set
                ' to 1, and the loop ends.
                If Not CGcx Then
                    On Error Resume Next
                    Kill(imgFile)
                    My.Forms.Form2.Picture1.BackgroundImage = Nothing
                    My.Forms.Form2.Timer3.Enabled = False
                    G_GIS = 1
                    On Error GoTo 0
                    Exit While
                End If
                On Error GoTo 0
                My.Forms.Form2.Timer3.Enabled = True
                While My.Forms.Form2.Timer3.Enabled
                    Application.DoEvents()
                    My.Forms.Form2.LB5.Text = Format(retry / 10, "0.0s")
                End While
                ' At retry 50, on the first such occasion seen by the static u, explorer opens
                ' minimized on SVDir. At retry 60 the code jumps once to L1 to touch the .PMAP or
                ' .MAP file.
                If retry = 50 And u = 0 Then
                    shellId = Shell("explorer.exe """ & SVDir & """", AppWinStyle.MinimizedFocus)
                    u = 1
                End If
                If retry = 60 And u = 1 Then
                    u = 2
                    GoTo L1
                End If
            End While
            ' If the last load failed, Panel1 takes over Picture1's background image and Picture1
            ' is cleared.
            If CGcx Then
                My.Forms.Form2.Panel1.BackgroundImage = My.Forms.Form2.Picture1.BackgroundImage
                My.Forms.Form2.Picture1.BackgroundImage = Nothing
            End If
            ' This also applies when a success came at retry 85 or later, as long as u had already
            ' reached 2.
            If retry >= 85 And u = 2 Then
                SVDir = "\\fileserver.example\pub\research\llsmap\MAP\"
            End If
            If My.Forms.Form2.Shape1(0).Visible Then
                My.Forms.Form2.Shape1_Vew()
            End If
            If My.Forms.Form2.Shape3.Visible Then
                My.Forms.Form2.Shape3_Vew()
            End If
            ' Cleared after the load, whether it succeeded or failed.
            SVDir_FName = ""
        End If
L3:
        ' Only one of these three overlays is drawn, in priority order: 地番_Type of 1 or 2 first,
        ' then Haza_Cx above 0, then the 重ね合わせ check.
        If GR3D >= 4 And 地番_Type > 0 And 地番_Type < 3 Then
            Google.地番図表示(My.Forms.Form2.Picture1, MxE, MyN, Sizu + 7)
        ElseIf GR3D >= 4 And Haza_Cx > 0 Then
            Google.ハザードMap(My.Forms.Form2.Picture1, MxE, MyN, Sizu + 7)
        ElseIf GR3D >= 4 And My.Forms.Form2.重ね合わせ.Checked Then
            Google.地理院表示(My.Forms.Form2.Picture1, MxE, MyN, Sizu + 7)
        End If
        ' Independent of the choice above, so it can be drawn on top of any of them.
        If My.Forms.Form2.D_Spot.Checked Then
            Google.D_SpotMap(My.Forms.Form2.Picture1, MxE, MyN, Sizu + 7)
        End If
        ' With CheckBox3 checked, 公図表示 runs only when CheckBox5 is also checked, while 用地図位置表示
        ' always runs. Without CheckBox3, only 公図表示 runs.
        If My.Forms.Form2.地番図取り込みToolStripMenuItem.Checked Then
            If My.Forms.Form2.CheckBox3.Checked Then
                If My.Forms.Form2.CheckBox5.Checked Then
                    公図表示()
                    My.Forms.Form2.Picture1.Refresh()
                End If
                My.Forms.Form2.用地図位置表示()
            Else
                公図表示()
            End If
        End If
        ' Reached on every path except the GR3D = 2 exit, including the OpenStreetMap path and the
        ' path where loading was skipped.
        My.Forms.Form2.地番Shape表示()
        My.Forms.Form2.Picture1.Refresh()
    End Function

    ''' <summary>
    ''' The program's backslash path as this system names it, for the file calls of System.Drawing
    ''' (Image.FromFile, Image.Save), which MONO_IOMAP does not map.
    ''' </summary>
    Public Function SysPas(ByVal Pas As String) As String
        Return Pas.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    ''' <summary>
    ''' Copies the decoded image into a new Bitmap so that the stream can be closed here. The
    ''' returned image then does not depend on the file, which G_GIS can delete. On success CGcx is
    ''' set to False.
    ''' </summary>
    Public Function CreateImage(ByVal filename As String) As System.Drawing.Image
        On Error GoTo L0
        Dim fs As IO.FileStream = Nothing
        fs = New IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
        Dim srcImg As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
        Dim img As System.Drawing.Image = New System.Drawing.Bitmap(srcImg)
        srcImg.Dispose()
        fs.Close()
        CGcx = False
        Return img
' Any failure, such as a missing or half-written file, comes here. The stream is closed, and a
' short TimLoop(50) pause runs unless GR3D is 29. CGcx is set to True, and because no Return runs,
' the result is Nothing.
L0:
        If fs IsNot Nothing Then fs.Close()
        If Not (GR3D = 29) Then
            My.Forms.Form2.TimLoop(50)
        End If
        On Error GoTo 0
        CGcx = True
    End Function

    ''' <summary>
    ''' Returns False both when neither menu item is checked and when the file is missing. The data
    ''' directory is HiPas when HiChk is 1 and DefltPas otherwise.
    ''' </summary>
    Public Function WCPLood() As Boolean
        If Not My.Forms.Form2.本柱ToolStripMenuItem.Checked And Not My.Forms.Form2.支線柱ToolStripMenuItem.Checked Then
        Else
            Dim dataDir As String
            If HiChk = 1 Then
                dataDir = HiPas & "\"
            Else
                dataDir = DefltPas & "\"
            End If
            ' G_Open runs before the existence check, when CommandL is "-G" or contains "F".
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then G_Open(SitenCx, "Dentyuu.dat")
            If Not IO.File.Exists(dataDir & "Dentyuu.dat") Then
                WCPLood = False
            Else
                WCPLood = True
                ' The file layout is a count N followed by four arrays, read in this order.
                ' FileGet fills each array to its current length, so the ReDims decide how much is
                ' read. For N = 3, WCPxy and WCPY get 8 elements and WCPS and WCPL get 4.
                FileOpen(56, dataDir & "Dentyuu.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                FileGet(56, WCPDtN)
                ReDim WCPxy(WCPDtN * 2 + 1)
                ReDim WCPS(WCPDtN)
                ReDim WCPL(WCPDtN)
                ReDim WCPY(WCPDtN * 2 + 1)
                FileGet(56, WCPxy)
                FileGet(56, WCPS)
                FileGet(56, WCPL)
                FileGet(56, WCPY)
                FileClose(56)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same pattern as WCPLood, with three arrays: Keixy gets 2N+2 elements, and KeiS and KeiL get
    ''' N+1. Dir returns "" when the file is absent.
    ''' </summary>
    Public Function KeiLood() As Boolean
        If Not My.Forms.Form2.継柱ToolStripMenuItem.Checked Then
        Else
            Dim dataDir As String
            If HiChk = 1 Then
                dataDir = HiPas & "\"
            Else
                dataDir = DefltPas & "\"
            End If
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then G_Open(SitenCx, "Keityuu.dat")
            If Dir(dataDir & "Keityuu.dat") = "" Then
                KeiLood = False
            Else
                KeiLood = True
                FileOpen(56, dataDir & "Keityuu.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                FileGet(56, KeiDtN)
                ReDim Keixy(KeiDtN * 2 + 1)
                ReDim KeiS(KeiDtN)
                ReDim KeiL(KeiDtN)
                FileGet(56, Keixy)
                FileGet(56, KeiS)
                FileGet(56, KeiL)
                FileClose(56)
            End If
        End If
    End Function

    ''' <summary>
    ''' Hides Picture3 when both pole types are off. Otherwise it draws a legend 180 pixels wide,
    ''' anchored to the bottom-right corner of the form's client area.
    ''' </summary>
    Public Sub WCPHPr()
        If Not My.Forms.Form2.本柱ToolStripMenuItem.Checked And Not My.Forms.Form2.支線柱ToolStripMenuItem.Checked Then
            My.Forms.Form2.Picture3.Visible = False
        Else
            My.Forms.Form2.Picture3.Image = Nothing
            My.Forms.Form2.Picture3.Width = 180
            My.Forms.Form2.Picture3.Top = My.Forms.Form2.ClientRectangle.Height - My.Forms.Form2.Picture3.Height
            My.Forms.Form2.Picture3.Left = My.Forms.Form2.ClientRectangle.Width - My.Forms.Form2.Picture3.Width
            Dim legendColor As Color
            Dim drawPen As Pen
            Dim fillBrush As SolidBrush
            Dim gfx As Graphics = My.Forms.Form2.AutoGraphics(My.Forms.Form2.Picture3)
            ' Character set 128 selects Shift-JIS, which the Japanese legend labels need.
            Dim legendFont As New Font("ＭＳ Ｐゴシック", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            ' GR3D values 5, 6, 11, 12, 15, 20, 21, 26, 29 and 30 use the first color set, with
            ' Pic3_BW(8). All other values use the second set, with Pic3_BW(15). The same test
            ' picks the colors again further down.
            If GR3D = 5 Or GR3D = 6 Or GR3D = 11 Or GR3D = 12 Or GR3D = 15 Or GR3D = 26 Or GR3D = 29 Or GR3D = 30 Or GR3D = 20 Or GR3D = 21 Then
                legendColor = ColorTranslator.FromOle(QBColor(14))
                Pic3_BW(8)
            Else
                legendColor = ColorTranslator.FromOle(RGB(0, 0, 0))
                Pic3_BW(15)
            End If
            fillBrush = New SolidBrush(legendColor)
            gfx.DrawString("本柱　支線柱", legendFont, fillBrush, 10, 10)
            drawPen = New Pen(legendColor, 1)
            ' In each row, a 6-pixel circle at x 20 and a 4-pixel circle at x 60 mark the two pole
            ' kinds. FillPie with a 180-degree sweep fills half of the circle, with angles
            ' measured clockwise from the positive x axis. A start of 180 fills the top half, 90
            ' the left half, -90 the right half, and 0 the bottom half.
            gfx.DrawEllipse(drawPen, 20, 30, 6, 6)
            gfx.DrawEllipse(drawPen, 60, 30, 4, 4)
            gfx.DrawString("WP", legendFont, fillBrush, 80, 30)
            gfx.DrawEllipse(drawPen, 20, 50, 6, 6)
            gfx.DrawEllipse(drawPen, 60, 50, 4, 4)
            gfx.FillPie(fillBrush, 20, 50, 6, 6, 180, 180)
            gfx.FillPie(fillBrush, 60, 50, 4, 4, 180, 180)
            gfx.DrawString("OCP", legendFont, fillBrush, 80, 50)
            gfx.DrawEllipse(drawPen, 20, 70, 6, 6)
            gfx.DrawEllipse(drawPen, 60, 70, 4, 4)
            gfx.FillPie(fillBrush, 20, 70, 6, 6, 90, 180)
            gfx.FillPie(fillBrush, 60, 70, 4, 4, 90, 180)
            gfx.DrawString("ACP", legendFont, fillBrush, 80, 70)
            gfx.DrawEllipse(drawPen, 20, 90, 6, 6)
            gfx.DrawEllipse(drawPen, 60, 90, 4, 4)
            gfx.FillPie(fillBrush, 20, 90, 6, 6, -90, 180)
            gfx.FillPie(fillBrush, 60, 90, 4, 4, -90, 180)
            gfx.DrawString("BCP", legendFont, fillBrush, 80, 90)
            gfx.DrawEllipse(drawPen, 20, 110, 6, 6)
            gfx.DrawEllipse(drawPen, 60, 110, 4, 4)
            gfx.FillPie(fillBrush, 20, 110, 6, 6, 0, 180)
            gfx.FillPie(fillBrush, 60, 110, 4, 4, 0, 180)
            gfx.DrawString("CorD", legendFont, fillBrush, 78, 110)
            If GR3D = 5 Or GR3D = 6 Or GR3D = 11 Or GR3D = 12 Or GR3D = 15 Or GR3D = 26 Or GR3D = 29 Or GR3D = 30 Or GR3D = 20 Or GR3D = 21 Then
                legendColor = ColorTranslator.FromOle(QBColor(13))
            Else
                legendColor = ColorTranslator.FromOle(QBColor(11))
            End If
            ' Each brush and pen is disposed before its variable is reassigned, so only one of
            ' each is held at a time.
            fillBrush.Dispose()
            fillBrush = New SolidBrush(legendColor)
            gfx.DrawString("耐塩", legendFont, fillBrush, 85, 10)
            If GR3D = 5 Or GR3D = 6 Or GR3D = 11 Or GR3D = 12 Or GR3D = 15 Or GR3D = 26 Or GR3D = 29 Or GR3D = 30 Or GR3D = 20 Or GR3D = 21 Then
                legendColor = ColorTranslator.FromOle(QBColor(10))
            Else
                legendColor = ColorTranslator.FromOle(QBColor(2))
            End If
            fillBrush.Dispose()
            fillBrush = New SolidBrush(legendColor)
            gfx.DrawString("NTT", legendFont, fillBrush, 110, 10)
            drawPen.Dispose()
            drawPen = New Pen(legendColor, 1)
            gfx.DrawEllipse(drawPen, 120, 30, 6, 6)
            gfx.DrawEllipse(drawPen, 120, 50, 6, 6)
            gfx.FillPie(fillBrush, 120, 50, 6, 6, 180, 180)
            gfx.DrawEllipse(drawPen, 120, 70, 6, 6)
            gfx.FillPie(fillBrush, 120, 70, 6, 6, 90, 180)
            If GR3D = 5 Or GR3D = 6 Or GR3D = 11 Or GR3D = 12 Or GR3D = 15 Or GR3D = 26 Or GR3D = 29 Or GR3D = 30 Or GR3D = 20 Or GR3D = 21 Then
                legendColor = ColorTranslator.FromOle(QBColor(13))
            Else
                legendColor = ColorTranslator.FromOle(QBColor(11))
            End If
            fillBrush.Dispose()
            fillBrush = New SolidBrush(legendColor)
            drawPen.Dispose()
            drawPen = New Pen(legendColor, 1)
            gfx.DrawEllipse(drawPen, 120, 90, 6, 6)
            gfx.FillPie(fillBrush, 120, 90, 6, 6, -90, 180)
            PPr(gfx, 123, 113, 98, 0)
            If GR3D = 5 Or GR3D = 6 Or GR3D = 11 Or GR3D = 12 Or GR3D = 15 Or GR3D = 26 Or GR3D = 29 Or GR3D = 30 Or GR3D = 20 Or GR3D = 21 Then
                legendColor = ColorTranslator.FromOle(QBColor(14))
            Else
                legendColor = ColorTranslator.FromOle(RGB(0, 0, 0))
            End If
            fillBrush.Dispose()
            fillBrush = New SolidBrush(legendColor)
            gfx.DrawString("継柱", legendFont, fillBrush, 140, 10)
            ' The 10-pixel circles at x 118 use QBColor 9, 13, 2, 11 and 12, whatever GR3D is.
            ' Their labels keep the brush color chosen for "継柱".
            legendColor = ColorTranslator.FromOle(QBColor(9))
            drawPen.Dispose()
            drawPen = New Pen(legendColor, 1)
            gfx.DrawEllipse(drawPen, 118, 28, 10, 10)
            gfx.DrawString("アーム", legendFont, fillBrush, 135, 30)
            legendColor = ColorTranslator.FromOle(QBColor(13))
            drawPen.Dispose()
            drawPen = New Pen(legendColor, 1)
            gfx.DrawEllipse(drawPen, 118, 48, 10, 10)
            gfx.DrawString("特小", legendFont, fillBrush, 140, 50)
            legendColor = ColorTranslator.FromOle(QBColor(2))
            drawPen.Dispose()
            drawPen = New Pen(legendColor, 1)
            gfx.DrawEllipse(drawPen, 118, 68, 10, 10)
            gfx.DrawString("小", legendFont, fillBrush, 140, 70)
            legendColor = ColorTranslator.FromOle(QBColor(11))
            drawPen.Dispose()
            drawPen = New Pen(legendColor, 1)
            gfx.DrawEllipse(drawPen, 118, 88, 10, 10)
            gfx.DrawString("大", legendFont, fillBrush, 140, 90)
            legendColor = ColorTranslator.FromOle(QBColor(12))
            drawPen.Dispose()
            drawPen = New Pen(legendColor, 1)
            gfx.DrawEllipse(drawPen, 118, 108, 10, 10)
            gfx.DrawString("特大", legendFont, fillBrush, 140, 110)
            drawPen.Dispose()
            fillBrush.Dispose()
            legendFont.Dispose()
            gfx.Dispose()
            ' Picture3 is shown only after all drawing is done and the Graphics object has been
            ' disposed.
            My.Forms.Form2.Picture3.Visible = True
        End If
    End Sub

End Module
