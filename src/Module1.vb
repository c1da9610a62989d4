' Shared state for the program sits in this module as public fields: counts, coordinate arrays,
' folder paths and flags that other code reads and writes. Its routines handle three jobs. The
' first is a list of note records kept in Fusen.dat: FusenLoed reads it, FusenSave writes it, and
' FusenPR draws the visible notes onto Form2's picture using the map centre (XE, YN), the
' per-pixel scale (Xpc, Ypc) and the map size. The second is a set of conversion helpers:
' short-integer coordinate offsets, a digit code built from a coordinate pair, and second counts
' from 1970/1/1 09:00. The third, NewDTlood_ol, reloads a binary record file into RaiDt whenever
' that file's timestamp changes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module1
    Public OldMapfanW(1) As String
    Public SVAds(1, 11) As String
    Public MapSvURL(3) As String
    Public Sizu As Short
    Public GR3D As Short
    Public GR3Ds As Short
    Public All_E As Short
    Public CFN As Short
    Public CFd(100) As Integer
    Public KeijyouName(20) As Str20

    Public KisuuXY(1, 9) As Double
    Public KenPoXY(3) As Single
    Public HPojisyon(5) As Single

    Public xC As Single
    Public yC As Single
    Public cxT As Single

    Public FusnDt() As Fusen
    ''' <summary>
    ''' Holds the highest index of FusnDt, not the count. -1 means no notes were found. The starting
    ''' value of -2 is also below zero, so the first FusenPR call loads the file.
    ''' </summary>
    Public FusnN As Integer = -2
    ''' <summary>
    ''' Maps each drawn note, in drawing order, back to its index in FusnDt. FusenPR refills it on
    ''' every call, and FusnPN holds how many entries are in use.
    ''' </summary>
    Public FusnPI() As Integer
    Public FusnPN As Integer

    Public RaiN As Integer
    ''' <summary>
    ''' NewDTlood_ol fills this array. Each element's Dt takes one 9-byte record from the file named
    ''' in Form1.SVname, and RaiN holds the highest index, or -1 when nothing was read.
    ''' </summary>
    Public RaiDt() As Hosyu.RaiTpT
    ''' <summary>
    ''' Captured once when the module initialises, so it holds the command line the process started
    ''' with.
    ''' </summary>
    Public CommandL As String = VB.Command()
    Public Kdt(27) As String
    Public BakTime As Short
    Public MapSiz As Short
    Public Xpc As Double
    Public YN As Double
    Public XE As Double
    Public Ypc As Double
    Public PROMode As Short
    Public MCont As Short
    Public SoChk As Short
    Public VZps As String
    Public ProSV As String
    Public RaiURL As String
    Public SoPas As String
    Public OutFile As String
    Public GoMax As Short
    Public URLChk As Short
    Public PNGchk As Short
    Public Dt(,) As Single
    Public TeHDt(,) As Single
    Public KansenMei() As String
    Public KansenSu() As Short
    Public KanDtN As Double
    Public TetoN As Double
    Public SoGrN() As Integer
    Public Tou As Short
    Public F2 As Short
    Public SSN As Short
    Public SSGn As Short
    Public PLN As Short
    Public SSDt(,) As Single
    Public SSName() As String
    Public SSGrN() As Integer
    Public HiChk As Integer
    Public Kako As Integer
    Public NewDtF As Integer
    Public LoWN As Integer
    Public HiPas As String

    Public HiWnP(,) As Integer
    Public HiZure() As Short
    Public HiWN As Integer
    Public Keikan() As Short
    Public LoWnP(,) As Integer
    Public Housiki() As Byte
    Public HiDtn As Integer
    Public Dnxy() As Single
    Public siz() As Short
    Public FedNo() As Integer
    Public hiGrN(,) As Integer
    Public HigikoN As Short
    Public HihCol As Short
    Public KaiDtn As Integer
    Public Kaixy() As Single
    Public KaiYRY() As Short
    Public KaiFedNo() As Integer
    Public KaiNO() As Str4
    Public KaiNO_N() As String
    Public ScrollTime As DateTime
    Public Old_Scloll As Integer
    Public ScEnd As Integer
    Public KaiColor As Short
    Public TrDtN As Integer
    Public TrHyN As Integer
    Public Trxy() As Single
    Public TrYo() As Short
    Public TrFedNo() As Integer
    Public TrTap() As Short
    Public TrSeiz() As Short
    Public TrKanri() As Integer
    Public TrColor As Short
    Public HiTrHN(,) As Integer
    Public ArDtN As Integer
    Public ArHyN As Integer
    Public Arxy() As Single
    Public Arshy() As Short
    Public HiArHN(,) As Integer
    Public LoDtn As Integer
    Public Loxy() As Single
    Public LoSiz() As Short
    Public xPo As Double
    Public yPo As Double
    Public JyX As Double
    Public JyY As Double
    Public DNoJp As Short
    Public OldMapfan As String
    Public LstFNm As String
    Public MapHttp As String
    Public SVNo As Short
    Public KenMod As Short
    Public MapSvNo As Short
    Public MapColor As Short
    Public MxE As Double
    Public MyN As Double
    Public MColMax As Short
    '代替地図用
    Public MapMaxSiz As Short
    Public Kyori As Single
    Public Mcol() As String
    Public MDTMax As Integer
    Public MesyuNo() As Integer
    Public MesyuDT(,) As Short
    Public MDTName As String
    Public Wcx As Boolean

    '公開標高点用
    Public M_Tho As Short
    Public HoDTMax As Integer
    Public HCol() As String
    Public HColMax As Short
    Public HDTName As String
    Public Keijyou As String
    Public HDnxy() As Single
    Public HColDT() As Short
    Public HTxtDT() As Str40
    Public HPointN As Integer
    Public HPointNo() As Integer

    '4点での範囲指定
    Public XMax As Double
    ''' <summary>
    ''' FusenPR overwrites Xmin and YMax with the left and top edges of the current map view, so
    ''' other readers of these fields see the last drawn view.
    ''' </summary>
    Public Xmin As Double
    Public Ymin As Double
    Public YMax As Double
    Public KisuuST As Boolean
    Public KisuuLinN As Short
    Public KisuuMax As Short
    Public KisuuPoint(,) As Double

    Public SVDir As String
    Public LoSvNM As String
    Public Inet2cx As Short
    Public LoSvChk As Short

    Public JpgSiz As Integer
    Public FkDnxy() As Single
    Public FkFedNo() As Integer
    Public FkLYou() As Short
    Public FkKosuu() As Short
    Public FkDtcn As Integer
    Public FukaHyN As Integer
    Public FukaHN(,) As Integer
    Public FkaFedN As Short
    Public FukaKenN As Integer = -1
    Public FakDTNo() As Integer
    Public FukaFed() As Integer
    Public IA() As Integer
    Public Kosu() As Integer
    Public MapSizX As Short
    Public MapSizY As Short
    Public HosyuDir As String
    Public Siten As Short
    Public SVRDtN As Integer
    Public S_Syu() As String
    Public S_No() As String
    Public S_Ukb() As Byte
    Public S_Kbn() As Byte
    Public S_Tni() As Byte
    Public SVRxy() As Single
    Public SVRYo() As Short
    Public SVRFedNo() As Integer
    Public PT As Short
    Public PL As Short

    Public PotoURLN As Integer
    Public PotoURLPN As Integer
    Public PotoURLDT() As PotoURL
    Public PotoURLPI() As Integer

    Public KozN As Integer
    Public KozDT() As KozURL

    Public X_Bay_Kjun As Double
    Public Y_Bay_Kjun As Double

    Public MapTip As Short
    Public HiTeiden() As Byte
    Public KaiJotai() As Byte
    Public FukaTeiden() As Byte
    Public EndFedNo() As Integer
    Public DefltPas As String
    Public MyDir As String

    Public Ver As Byte
    Public HPsz As Byte
    Public SVDir_FName As String
    Public PageNumber As Short
    Public Lo95N As Integer
    Public Lo95xy() As Single
    Public Lo95Fn() As Integer
    Public Lo95Kei() As Short
    Public Lo95Ho() As Byte
    Public Lo95Sz() As Byte
    Public Lo95Sk() As Short
    Public Lo200N As Integer
    Public Lo200xy() As Single
    Public Lo200Fn() As Integer
    Public Lo200Kei() As Short
    Public Lo200Ho() As Byte
    Public Lo200Sz() As Byte
    Public Lo200Sk() As Short

    Public WCPDtN As Integer
    Public WCPxy() As Single
    Public WCPS() As Byte
    Public WCPL() As Short
    Public WCPY() As Byte
    Public WCP_Sh(,) As Integer
    Public WCP_ShN As Integer
    Public WCP_ShRe As Integer

    Public KeiDtN As Integer
    Public Keixy() As Single
    Public KeiS() As Byte
    Public KeiL() As Byte
    Public Kei_Sh(,) As Integer
    Public Kei_ShN As Short
    Public Kei_ShRe As Short

    Public N_Kaiheki As Boolean
    Public N_Teiden As Boolean

    Public T3m As Short

    Public SVRHyN As Integer
    Public SVRHyNo(,) As Integer
    Public Sisetu() As Byte
    Public KanroDt(,) As Single
    Public KanroMei() As String
    Public KanroSu() As Short
    Public KanroMeiN As Short
    Public KanroN As Short
    Public T_SoGrN() As Integer
    Public T_Tou As Integer
    Public SitenCx As Short

    Public k_HiDtn As Integer
    Public k_Dnxy() As Single
    Public Fka() As Short
    Public Keik() As Short
    Public Gdan() As Byte
    Public Kanshy() As Byte
    Public KanKei() As Byte
    Public KanN() As Byte
    Public GiSyoyu() As Byte
    Public Siyou() As Byte
    Public MH() As MHHH
    Public MHn As Short
    Public CGcx As Boolean
    Public TimCx As Single
    Public HiMHn As Single
    Public HiMH() As Single
    Public k_HiWnP(,) As Integer
    Public k_HiWN As Short
    Public K_No(,) As Integer
    Public K_NoN As Short
    Public Kml_XY() As DJI
    Public Kml_N As Short
    Public 地番_Type As Short
    Public TMap_Cx As Integer
    Public TMap_URL(1) As String
    Public Haza_Cx As Integer
    Public Haza_URL As String

    Public D_SpotDT(,) As Double
    Public D_SpotN As Integer
    Public D_Gps(1) As Double
    Public Jx(2) As Double
    Public Jy(2) As Double
    Public JDx(2) As Double
    Public JDy(2) As Double

    Public SisenXY() As Single
    Public K_SisenXY() As Single
    Public SisenN As Integer
    Public K_SisenN As Integer
    Public SisenT() As Byte
    Public K_SisenT() As Byte
    Public Sis_Sh(,) As Integer
    Public Sis_ShN As Integer
    Public Sis_ShRe As Integer
    Public K_Sis_Sh(,) As Integer
    Public K_Sis_ShN As Integer
    Public K_Sis_ShRe As Integer

    Public G4x As Boolean
    Public GAPI As Boolean
    Public HiPr As Boolean
    Public St36 As Byte
    Public NASCx As Boolean
    Public GmapDL As Byte
    Public PG_EN() As Double
    Public PG_MEN() As Double
    Public PG_N(2) As Integer
    Public PG_PDt() As Integer
    Public PG_Bend() As Integer
    Public PG_BB() As String

    Public T_N As Short
    Public T_Col(2397) As Integer
    Public T_Str(2397) As String
    Public FH_kaju() As Byte
    Public ProxyN As String
    Public MDS1 As Boolean

    Public BcDx As Short
    Public BcDy As Short

    Public EDt() As EDtType
    Public EDtN As Integer
    Public SelEDtN As Integer
    Public SelEDt(,) As Integer

    Public Sub FusenLoed()
        Dim HzFu As String
        ' The folder is HiPas when HiChk is 1 and DefltPas in every other case. FusenSave chooses
        ' its folder the same way, so both routines always work on the same file.
        If HiChk = 1 Then
            HzFu = HiPas & "\"
        Else
            HzFu = DefltPas & "\"
        End If
        Dim FsD As Date
        ' Static, so it keeps the file time of the last load across calls. An unchanged file with
        ' notes already loaded is not read again.
        Static FsDte As Date

        If Dir(HzFu & "Fusen.dat") = "" Then
            ' With no file there is no list, so FusnN is set to -1. FusenPR treats this as "no
            ' notes" and clears its menu check.
            FusnN = -1
            Exit Sub
        End If

        FsD = FileDateTime(HzFu & "Fusen.dat")
        If FsD <> FsDte Or FusnN < 0 Then
            FileOpen(56, HzFu & "Fusen.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ' The file starts with the highest index and then holds the array. ReDim to that index
            ' before reading the array, so FileGet knows how many records to read.
            FileGet(56, FusnN)
            ReDim FusnDt(FusnN)
            FileGet(56, FusnDt)
            FileClose(56)
            FsDte = FsD
        End If
    End Sub

    Public Sub FusenSave()
        Dim HzFu As String
        If HiChk = 1 Then
            HzFu = HiPas & "\"
        Else
            HzFu = DefltPas & "\"
        End If

        ' The old file is deleted before writing. An empty list (FusnN below 0) therefore leaves
        ' no file at all, and the next load reports -1. A fresh write also changes the file time,
        ' so the next FusenLoed reads the saved data back.
        If Dir(HzFu & "Fusen.dat") <> "" Then VB.Kill(HzFu & "Fusen.dat")
        If FusnN >= 0 Then
            FileOpen(56, HzFu & "Fusen.dat", OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
            FilePut(56, FusnN)
            FilePut(56, FusnDt)
            FileClose(56)
        End If
    End Sub

    Public Sub FusenPR()

        ' Nothing is drawn unless the note menu item is checked and MapSiz is at least 1.
        If Form2.FusenMe.Checked = False Or MapSiz < 1 Then Exit Sub
        If FusnN < 0 Then
            ' Loads the file lazily on the first draw. If the file still yields no notes, the menu
            ' check is cleared, so later calls return at the first test.
            FusenLoed()
            If FusnN < 0 Then
                Form2.FusenMe.Checked = False
                Exit Sub
            End If
        End If

        Dim I As Integer
        Dim J As Short
        Dim K As Short

        FusnPN = 0
        If FusnN < 0 Then Exit Sub

        Dim Ex As Single
        Dim EN As Single
        Dim XX As Single
        Dim YY As Single

        ' Ex/EN and XX/YY are the x and y limits of the view plus 100 pixels on each side. Notes
        ' just outside the picture still count, so icons that overlap the edge are drawn.
        Ex = CSng(XE + (MapSizX + 200) / 2 * Xpc)
        EN = CSng(XE - (MapSizX + 200) / 2 * Xpc)
        XX = CSng(YN + (MapSizY + 200) / 2 * Ypc)
        YY = CSng(YN - (MapSizY + 200) / 2 * Ypc)
        ' The top-left corner of the view in map units. It anchors the screen conversion below:
        ' screen x grows with map x, and screen y grows as map y falls.
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc


        Dim gr As Graphics = Form2.AutoGraphics(Form2.Picture1)

        Dim Bm1 As Image = Form2.PictureBox5.Image
        Dim Bm2 As Image = Form2.PictureBox6.Image
        For I = 0 To FusnN
            ' Each note is tested at its point shifted by +142 in x and +42 in y, and the same
            ' shift is used for placement. Example: XE=1000, MapSizX=800 and Xpc=1 give Xmin=600,
            ' so a note at x=558 lands at J=(700-600)/1=100.
            If FusnDt(I).x + 142.0! < Ex And FusnDt(I).y + 42.0! < XX And FusnDt(I).x + 142.0! > EN And FusnDt(I).y + 42.0! > YY Then
                J = CShort((FusnDt(I).x + 142.0! - Xmin) / Xpc)
                K = CShort((YMax - FusnDt(I).y - 42.0!) / Ypc)
                ' Notes with a URL use PictureBox6's image and all others use PictureBox5's.
                ' Either image is drawn with its corner 16 pixels up and left of the computed
                ' point.
                If FusnDt(I).URL <> "" Then
                    gr.DrawImage(Bm2, J - 16, K - 16)
                Else
                    gr.DrawImage(Bm1, J - 16, K - 16)
                End If

                FusnPN = FusnPN + 1
                ' The array grows by one entry for each note drawn. FusnPI always ends with
                ' exactly FusnPN entries for this view.
                ReDim Preserve FusnPI(FusnPN - 1)
                FusnPI(FusnPN - 1) = I
                ' Labels use Label5 indexes FusnPN+4. The cap of 195 limits them to indexes 5
                ' through 198. Notes beyond that are still drawn and indexed, but get no label.
                ' The Tag keeps the label's anchor point as "J,K".
                If Form2.FusenLB.Checked And FusnPN < 195 Then
                    Form2.Label5(FusnPN + 4).Visible = True
                    Form2.Label5(FusnPN + 4).Top = K + 5
                    Form2.Label5(FusnPN + 4).Left = J + 5
                    Form2.Label5(FusnPN + 4).Text = FusnDt(I).Msg
                    Form2.Label5(FusnPN + 4).Tag = CStr(J) & "," & CStr(K)
                End If
            End If
        Next I

        gr.Dispose()

    End Sub

    ''' <summary>
    ''' The first coordinate is read through NCsin and the second through ECsin. Only points
    ''' strictly inside 41–46 and 139–146.6 produce a code, and everything else returns 0 with D2
    ''' set to "". The return value interleaves the first three digits of each coordinate. D2
    ''' receives the fourth digits followed by the two-digit fifth parts. Example: N=3500, E=1500
    ''' give 43.5 and 141.5. DI(0)=Int(3.5*1.5)=5, DI(1)=Int(0.25*8)=2, De(0)=141 Mod 10=1 and
    ''' De(1)=Int(0.5*8)=4, so the result is 512400 and D2 is "000000".
    ''' </summary>
    Public Function CRDno(ByRef N As Short, ByRef E As Short, ByRef D2 As String) As Integer
        Dim X As Single
        Dim Y As Single
        Dim DI(4) As Short
        Dim De(4) As Short
        X = ECsin(E)
        Y = NCsin(N)
        If Y > 41 And X > 139 And Y < 46 And X < 146.6 Then
            ' Each step takes the integer part as one digit and keeps the fraction for the next,
            ' finer step. The multipliers are 1.5 and 8 for the first coordinate, 8 for the
            ' second, and then 10, 10 and 100 for both.
            DI(0) = VB.Int((Y - 40) * 3 / 2)
            Y = (Y - 40) * 3 / 2 - VB.Int((Y - 40) * 3 / 2)
            DI(1) = VB.Int(Y * 8)
            Y = Y * 8 - VB.Int(Y * 8)
            DI(2) = VB.Int(Y * 10)
            Y = Y * 10 - VB.Int(Y * 10)
            DI(3) = VB.Int(Y * 10)
            Y = Y * 10 - VB.Int(Y * 10)
            DI(4) = VB.Int(Y * 100)

            De(0) = CShort(VB.Int(X) Mod 10)
            X = X - VB.Int(X)
            De(1) = VB.Int(X * 8)
            X = X * 8 - VB.Int(X * 8)
            De(2) = VB.Int(X * 10)
            X = X * 10 - VB.Int(X * 10)
            De(3) = VB.Int(X * 10)
            X = X * 10 - VB.Int(X * 10)
            De(4) = VB.Int(X * 100)

            CRDno = Val(CStr(DI(0)) & CStr(De(0)) & CStr(DI(1)) & CStr(De(1)) & CStr(DI(2)) & CStr(De(2)))
            D2 = CStr(DI(3)) & CStr(De(3)) & VB.Format(DI(4), "00") & VB.Format(De(4), "00")
        Else
            CRDno = 0
            D2 = ""
        End If

    End Function
    ''' <summary>
    ''' Shifts the value by 128 and clamps it into the 0–255 byte range. Example: -200 becomes -72
    ''' and then 0, while 200 becomes 328 and then 255. CShort raises an overflow error when I+128
    ''' exceeds 32767.
    ''' </summary>
    Public Function CRaI(ByVal I As Short) As Byte
        I = CShort(I + 128)
        If I > 255 Then I = 255
        If I < 0 Then I = 0
        CRaI = I
    End Function
    ''' <summary>
    ''' Counts seconds from 1970/1/1 09:00. Math.Abs makes a negative count behave like the positive
    ''' one. Example: 86400 gives 1970/1/2 09:00.
    ''' </summary>
    Public Function CDeW(ByRef LxDe As Integer) As Date
        CDeW = DateTime.FromOADate(CDate("1970/1/1 09:00:00").ToOADate + Math.Abs(LxDe) / 86400)
    End Function
    ''' <summary>
    ''' The inverse of CDeW. The day difference is scaled to seconds and rounded to the nearest
    ''' whole second by CInt. Dates before the base give negative counts, which CDeW does not map
    ''' back.
    ''' </summary>
    Public Function CDeL(ByRef MsDe As Date) As Integer
        CDeL = CInt((MsDe.ToOADate - CDate("1970/1/1 09:00:00").ToOADate) * 86400)
    End Function
    ''' <summary>
    ''' Stores the value as thousandths above 40, so 43.5 becomes 3500. CShort rounds to the nearest
    ''' integer and limits the input to roughly 7.232–72.767. NCsin reverses the conversion.
    ''' </summary>
    Public Function NCint(ByRef N As Single) As Short
        NCint = CShort((N - 40) * 1000)
    End Function
    Public Function NCsin(ByRef N As Short) As Single
        NCsin = N / 1000 + 40
    End Function
    ''' <summary>
    ''' Same scheme as NCint with a base of 140, so 141.5 becomes 1500. ECsin reverses it.
    ''' </summary>
    Public Function ECint(ByRef E As Single) As Short
        ECint = CShort((E - 140) * 1000)
    End Function
    Public Function ECsin(ByRef E As Short) As Single
        ECsin = E / 1000 + 140
    End Function

    '再読込時間
    Public Function NewDTlood_ol() As Short
        Form1.Cursor = Cursors.WaitCursor
        Dim I As Integer
        Dim S As Short
        ' Static file time of the last successful read. It is compared with the file on every
        ' call, so unchanged data is not re-read.
        Static Dte1 As Date
        ' Both flags are set on every call, whether or not the file is read.
        Kako = 0
        NewDtF = 1
        Dim DI(5) As Short
        Dim De(5) As Short
        Dim rai As Short
        ' From here on an error jumps to ERR_Renamed, which forgets the stored file time so the
        ' next call reads the file again.
        On Error GoTo ERR_Renamed
        If Dte1 <> FileDateTime(Form1.SVname.Text) Then

            Dte1 = FileDateTime(Form1.SVname.Text)
            Form1.Label3(1).Text = VB6.Format(Dte1, "yy/mm/dd hh:mm:ss")
            ' Mid from position 9 of the "yy/mm/dd hh:mm:ss" text drops the date part and keeps
            ' the space and time.
            If F2 = 1 Then Form2.LB4.Text = "雷Dt" & VB.Mid(Form1.Label3(1).Text, 9)
            RaiN = -1
            rai = FreeFile()
            Dim Hm() As Hosyu.RaiTp
            FileOpen(rai, Form1.SVname.Text, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ' Records are 9 bytes, so the highest index is the length \ 9 minus 1. Example: a
            ' 90-byte file gives RaiN=9, which is ten records. Bytes left over after the last full
            ' record are ignored.
            RaiN = CInt(LOF(rai) \ 9 - 1)
            If RaiN > -1 Then
                ReDim RaiDt(RaiN)
                ReDim Hm(RaiN)
                FileGet(rai, Hm)
            End If
            FileClose(rai)
            For I = 0 To RaiN
                ' The whole file is read into Hm with one FileGet, then copied into the Dt member
                ' of each RaiDt element. When RaiN is -1 this loop does not run.
                RaiDt(I).Dt = Hm(I)
            Next I
            NewDTlood_ol = 1
            ' Error trapping ends after the read, so errors in GrHyouge or in the control updates
            ' below are not caught by ERR_Renamed.
            On Error GoTo 0
        Else
            S = 1
            NewDTlood_ol = 0

        End If

        ' S stays 0 only when the file was just read, so GrHyouge runs only after a reload.
        If S = 0 Then

            GrHyouge()

        End If
        ' The same controls are reset after both a reload and an unchanged file. The error path
        ' below skips these resets.
        Form2.Check3.Visible = False
        Form2.Check3.CheckState = CheckState.Unchecked
        Form2.Frame4.Visible = False
        Form2.Image2.BorderStyle = BorderStyle.None
        Form2.Timer2.Enabled = False
        Form1.Cursor = Cursors.Default
        Exit Function

ERR_Renamed: ' ** 読込エラー時の戻り先 **
        Dte1 = Nothing
        ' rai is non-zero only after FreeFile succeeded, so the file is closed only when a number
        ' was taken. RaiN is then set to -1, so no partial data counts as loaded.
        If rai <> 0 Then
            FileClose(rai)
            RaiN = -1
        End If
        NewDTlood_ol = 0
        Form1.Cursor = Cursors.Default

    End Function

End Module
