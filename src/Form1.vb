' A lightning-data window that loads settings from pasdt.txt at start-up, exports the loaded
' strikes as a binary UALF file, a CSV file or tab-separated clipboard text, and forwards grid
' rows and menu actions to Form2. The shared module state carries the data between the handlers:
' RaiN is the last valid index into RaiDt and UALF_Rai, with -1 meaning no data. BakTime and
' Check1 filter which strikes are exported. Form2.UALF_Men selects which record layout the exports
' use. Form1_Load must run first, because it fills that state and the URLForm controls that the
' other handlers rely on.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Pause counter for the scrolling Label1: it counts up to 10 ticks while the label sits at
	''' Left = 0 and is reset after each move.
	''' </summary>
	Private aq As Short
	
    Public Sub BaiOut_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BaiOut.Click
        Dim NFN As New SaveFileDialog
        Dim BNFN As String
        Dim i As Integer
        Dim sD() As Hosyu.RaiTp
        NFN.Title = "雷データBinari保存"
        '[ファイルの種類]に表示される選択肢を指定する
        NFN.Filter = "すべてのファイル (*.*)|*.*|UALF ファイル (*.UALF)|*.UALF"
        If NFN.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            '        二重拡張子なら
            If InStr(InStrRev(NFN.FileName, IO.Path.DirectorySeparatorChar) + 1, NFN.FileName, ".") = 0 Then
                BNFN = NFN.FileName & ".UALF"
            Else
                BNFN = Mid(NFN.FileName, 1, InStr(InStrRev(NFN.FileName, IO.Path.DirectorySeparatorChar) + 1, NFN.FileName, ".") - 1) & ".UALF"
            End If
            ' The file is opened and closed even when RaiN is -1, so a cancelled-free save with no
            ' data still leaves the chosen file in place. File number 25 is also used by
            ' CSVout_Click, and each handler closes it before returning.
            FileSystem.FileOpen(25, BNFN, OpenMode.Binary)
            If RaiN >= 0 Then
                ' Each RaiDt(i).Dt record is copied into a plain array so that FilePut writes all
                ' of them in one call, in index order 0 to RaiN.
                ReDim sD(RaiN)
                For i = 0 To RaiN
                    sD(i) = RaiDt(i).Dt
                Next
                FilePut(25, sD)
            End If
            FileClose(25)
        Else
            Exit Sub
            'キャンセルされた
        End If
    End Sub
	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
		
	End Sub
	
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Combo1.SelectedIndexChanged
		
		' BakTime is an age limit in hours, and 0 disables the age filter. Any text that matches
		' no entry leaves the previous value in place. The display is then redrawn with the new
		' limit.
		If Combo1.Text = "全データ" Then
			BakTime = 0
		ElseIf Combo1.Text = "過去７時間" Then 
			BakTime = 7
		ElseIf Combo1.Text = "過去５時間" Then 
			BakTime = 5
		ElseIf Combo1.Text = "過去３時間" Then 
			BakTime = 3
		ElseIf Combo1.Text = "過去２時間" Then 
			BakTime = 2
		ElseIf Combo1.Text = "過去１時間" Then 
			BakTime = 1
		End If
        楕円新LLs.GrHyouge()
    End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim MeLood As Short
		
        ' NewDTlood is always called. JyusouHyouji runs only when both F2 and its return value
        ' equal 1.
        MeLood = 楕円新LLs.NewDTlood
		If F2 = 1 And MeLood = 1 Then
			JyusouHyouji()
		End If
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Form2.Show()
		JyusouHyouji()
		' Stopping Timer1 freezes the scrolling label, and Form1_Activated turns it back on.
		Timer1.Enabled = False
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Me.Visible = False
    End Sub
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' Command4 is enabled only by DGV_CellClick, which stores the clicked row index in Tag. It
        ' disables itself here, so each use needs a fresh cell click.
        Command4.Enabled = False
        ' Grid columns 5 and 4 of the chosen row go into Text8(0) and Text8(3), and the other
        ' boxes are cleared before Form2.Command19_Click is invoked directly with that input.
        Form2.Text8(0).Text = DGV.Item(5, CInt(Command4.Tag)).Value
        Form2.Text8(1).Text = ""
        Form2.Text8(2).Text = ""
        Form2.Text8(3).Text = DGV.Item(4, CInt(Command4.Tag)).Value
        Form2.Text8(4).Text = ""
        Form2.Text8(5).Text = ""
        Form2.Frame12.Visible = True
        Form2.IdoKeido(1).Checked = True
        Form2.IdoKeido(0).Checked = False
        Form2.Command19_Click(Nothing, New System.EventArgs())
        Form2.Show()
    End Sub
    Public Sub CSVout_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CSVout.Click
        Dim NFN As New SaveFileDialog
        Dim BNFN As String
        Dim k, i As Integer
        Dim N, E As Single
        Dim D8 As String = ""
        NFN.Title = "雷CSVファイル保存"
        '[ファイルの種類]に表示される選択肢を指定する
        NFN.Filter = "すべてのファイル (*.*)|*.*|CSV ファイル (*.csv)|*.csv"
        ' FilterIndex is 1-based, so 2 preselects the CSV entry.
        NFN.FilterIndex = 2
        If NFN.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            '二重拡張子なら
            If InStr(InStrRev(NFN.FileName, IO.Path.DirectorySeparatorChar) + 1, NFN.FileName, ".") = 0 Then
                BNFN = NFN.FileName & ".csv"
            Else
                BNFN = Mid(NFN.FileName, 1, InStr(InStrRev(NFN.FileName, IO.Path.DirectorySeparatorChar) + 1, NFN.FileName, ".") - 1) & ".csv"
            End If
            ' Unlike the binary export, no file is created when there is no data (RaiN = -1).
            If RaiN >= 0 Then
                FileSystem.FileOpen(25, BNFN, OpenMode.Output)
                If Form2.UALF_Men.Checked Then
                    PrintLine(25, "No.,落雷日時,nS,緯度,経度,画区図,番の号,強度(kA),SEN数,誤差角(度),誤差長(km),誤差短(km),chi,0-P(μS),0-P(μS),雲地ESN")
                    For i = 0 To RaiN
                        楕円新LLs.JGS(UALF_Rai(i).N, UALF_Rai(i).E, E, N)
                        k = 楕円新LLs.CDnoNow(E, N, D8)
                        ' A strike is skipped when Check1 is ticked and the lookup returns 0. The
                        ' second test turns the age into hours: a record 3.5 h old gives 0.1458
                        ' days × 24 = 3.5, which is over a BakTime of 3, so it is skipped.
                        If Check1.CheckState = CheckState.Checked And k = 0 Then Continue For
                        If (BakTime > 0) And System.DateTime.FromOADate(Now.ToOADate - CDeW(RaiDt(i).Dt.DeTm).ToOADate).ToOADate * 24 > BakTime Then Continue For
                        ' The row number is the original index plus 1, so filtered strikes leave
                        ' gaps in the numbering. Print writes without a line end, and only the
                        ' final PrintLine closes the row.
                        Print(25, CStr(i + 1) & "," & CDeW(UALF_Rai(i).DeTm))
                        Print(25, "," & UALF_Rai(i).ns)
                        Print(25, "," & UALF_Rai(i).N)
                        Print(25, "," & UALF_Rai(i).E)
                        Print(25, "," & k)
                        Print(25, "," & D8)
                        Print(25, "," & CStr(UALF_Rai(i).I))
                        Print(25, "," & UALF_Rai(i).SenN)
                        ' k is reused as the loop counter only after its lookup value has already
                        ' been printed, so the Print of k must stay ahead of this loop. The four
                        ' Gosa values are divided by 100 and the two Hakei values by 10.
                        For k = 0 To 3
                            Print(25, "," & UALF_Rai(i).Gosa(k) / 100)
                        Next
                        For k = 0 To 1
                            Print(25, "," & UALF_Rai(i).Hakei(k) / 10)
                        Next
                        PrintLine(25, "," & Frag(UALF_Rai(i).Hoden))
                    Next i
                Else
                    PrintLine(25, "No.,落雷日時,緯度,経度,画区図,番の号,強度(kA),多重度")
                    For i = 0 To RaiN
                        ' In this layout the strike position is formatted by NCsin and ECsin
                        ' rather than converted through JGS.
                        k = CRDno(RaiDt(i).Dt.N, RaiDt(i).Dt.E, D8)
                        If Check1.CheckState = CheckState.Checked And k = 0 Then Continue For
                        If (BakTime > 0) And System.DateTime.FromOADate(Now.ToOADate - CDeW(RaiDt(i).Dt.DeTm).ToOADate).ToOADate * 24 > BakTime Then Continue For
                        Print(25, CStr(i + 1) & "," & CDeW(RaiDt(i).Dt.DeTm))
                        Print(25, "," & NCsin(RaiDt(i).Dt.N))
                        Print(25, "," & ECsin(RaiDt(i).Dt.E))
                        Print(25, "," & k)
                        Print(25, "," & D8)
                        ' Intensity is stored with an offset of 128, so a stored value of 150 is
                        ' written as 22. The mask And 254 clears the low bit of T, so 7 is written
                        ' as 6.
                        Print(25, "," & CStr(RaiDt(i).Dt.I - 128))
                        PrintLine(25, "," & (RaiDt(i).T And 254))
                    Next i
                End If
                FileClose(25)
            End If
        Else
            Exit Sub
            'キャンセルされた
        End If
    End Sub

	Public Sub dm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dm.Click
		
		
    End Sub

    Public Sub EaiLood_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EaiLood.Click

    End Sub

    Public Sub En_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles En.Click
        Command3_Click(Command3, New System.EventArgs())
    End Sub

    Public Sub Excel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Excel.Click
        Dim ComD As String = ""
        Dim k, i, m As Integer
        Dim N, E As Single
        Dim DSTR As String
        ' The whole table is built as one tab-separated string with CRLF row ends and placed on
        ' the clipboard at the end. With RaiN = -1, only the header row is copied.
        My.Computer.Clipboard.Clear()
        If Form2.UALF_Men.Checked Then
            DSTR = "No." & vbTab & "落雷日時" & vbTab & "nS" & vbTab & "緯度" & vbTab & "経度" & vbTab & "画区図" & vbTab & "番の号" & vbTab & _
                "強度(kA)" & vbTab & "電荷(mQ)" & vbTab & "SEN数" & vbTab & "誤差角(度)" & vbTab & "誤差長(km)" & vbTab & "誤差短(km)" & vbTab & "chi" & vbTab & "0-P(μS)" & vbTab & "P-0(μS)" & vbTab & _
                "雲地ESN" & vbCrLf
            For k = 0 To RaiN
                'このチェックを有効にすると範囲外の雷を排除
                楕円新LLs.JGS(UALF_Rai(k).N, UALF_Rai(k).E, E, N)
                m = 楕円新LLs.CDnoNow(E, N, ComD)
                If Check1.CheckState = CheckState.Checked And m = 0 Then Continue For
                ' The same filters as in the CSV export apply: the ticked Check1 with a zero
                ' lookup, and the age in hours compared with BakTime.
                If (BakTime > 0) And System.DateTime.FromOADate(Now.ToOADate - CDeW(RaiDt(k).Dt.DeTm).ToOADate).ToOADate * 24 > BakTime Then Continue For

                DSTR = DSTR & CStr(k + 1) & vbTab & CDeW(UALF_Rai(k).DeTm)
                DSTR = DSTR & vbTab & UALF_Rai(k).ns
                DSTR = DSTR & vbTab & UALF_Rai(k).N
                DSTR = DSTR & vbTab & UALF_Rai(k).E
                DSTR = DSTR & vbTab & m
                DSTR = DSTR & vbTab & ComD
                ' This layout has a charge column from mQ(k) that the CSV export lacks, so the two
                ' headers differ by one column.
                DSTR = DSTR & vbTab & CStr(UALF_Rai(k).I) & vbTab & mQ(k)
                DSTR = DSTR & vbTab & UALF_Rai(k).SenN
                For i = 0 To 3
                    DSTR = DSTR & vbTab & UALF_Rai(k).Gosa(i) / 100
                Next
                For i = 0 To 1
                    DSTR = DSTR & vbTab & UALF_Rai(k).Hakei(i) / 10
                Next
                DSTR = DSTR & vbTab & Frag(UALF_Rai(k).Hoden) & vbCrLf
            Next k
        Else
            DSTR = "No." & vbTab & "落雷日時" & vbTab & "緯度" & vbTab & "経度" & vbTab & "画区図" & vbTab & "番の号" & vbTab & "強度(kA)" & vbTab & "多重度" & vbCrLf
            For k = 0 To RaiN
                'このチェックを有効にすると範囲外の雷を排除
                m = CRDno(RaiDt(k).Dt.N, RaiDt(k).Dt.E, ComD)
                If Check1.CheckState = CheckState.Checked And m = 0 Then Continue For
                If (BakTime > 0) And System.DateTime.FromOADate(Now.ToOADate - CDeW(RaiDt(k).Dt.DeTm).ToOADate).ToOADate * 24 > BakTime Then Continue For

                DSTR = DSTR & CStr(k + 1) & vbTab & CDeW(RaiDt(k).Dt.DeTm)
                DSTR = DSTR & vbTab & NCsin(RaiDt(k).Dt.N)
                DSTR = DSTR & vbTab & ECsin(RaiDt(k).Dt.E)
                DSTR = DSTR & vbTab & m
                DSTR = DSTR & vbTab & ComD
                DSTR = DSTR & vbTab & CStr(RaiDt(k).Dt.I - 128)
                DSTR = DSTR & vbTab & (RaiDt(k).T And 254) & vbCrLf
            Next k
        End If
        My.Computer.Clipboard.SetText(DSTR)

    End Sub
	Private Sub Form1_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		
		' The label scrolls only while this window is the active one.
		Timer1.Enabled = True
	End Sub
	
	Private Sub Form1_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
		
		Timer1.Enabled = False
	End Sub
	
    Private Sub Form1_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        Dim SEM() As String
        'main入場時スタート処理
        'フォームの初期表示
        If CommandL <> "" Then
            ' With two or more space-separated tokens, the first is kept as CommandL and the
            ' second becomes MyDir, and any further tokens are ignored. A single token stays in
            ' CommandL unchanged.
            SEM = Split(CommandL, " ")
            If UBound(SEM) > 0 Then
                CommandL = SEM(0)
                MyDir = SEM(1)
            End If
        End If

        Ver = 5
        ' Ver starts at 5 and becomes 6 when, with no command line, characters 3–4 of the program
        ' path are "\A" in any case or the path contains "Debug". A path containing "AppData"
        ' forces 5 again. Otherwise, a non-UNC path combined with a command line gives 6.
        Text = (My.Application.Info.DirectoryPath) & "=" & My.Computer.FileSystem.CurrentDirectory
        If (StrConv(Mid(My.Application.Info.DirectoryPath, 3, 2), vbUpperCase) = "\A" Or InStr(My.Application.Info.DirectoryPath, "Debug") > 0) And CommandL = "" Then
            Ver = 6
            Form2.Button29.Visible = True
        End If
        If InStr(My.Application.Info.DirectoryPath, "AppData") > 0 Then
            Ver = 5
        Else
            If InStr(My.Application.Info.DirectoryPath, "\\") = 0 And CommandL <> "" Then Ver = 6
        End If
        ' From here to L0, any runtime error jumps to L0. A missing or short pasdt.txt therefore
        ' stops the reading early, and the values not yet read keep their URLForm defaults.
        On Error GoTo L0

        ' The program ends after the message when both the program path and the current directory
        ' are UNC, or when Ver is 5 and the program path is not UNC.
        If Mid(My.Application.Info.DirectoryPath, 1, 2) = "\\" And Mid(My.Computer.FileSystem.CurrentDirectory, 1, 2) = "\\" Or _
                Ver = 5 And Mid(My.Application.Info.DirectoryPath, 1, 2) <> "\\" Then
            MsgBox("ショートカットの作成方法が不正です。" & vbCrLf & "ホームページの作成方法にしたがっで正しく作成してください。(ソフトの更新ができなくなります)" & vbCrLf & _
                   "『OK』を押すとホームページが表示されます")
            UrlOpen("https://portal.example/sites/ha/1650350_grp/DL_Release/DocLib2/Soft/SelveVikMap.htm#7")
            End
        End If

        ' This duplicate-process check applies only in a 64-bit process (IntPtr.Size = 8).
        If System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1 And IntPtr.Size = 8 Then
            MsgBox("すでにプログラムが実行されています。")
            End
        End If

        Dim s As String
        If Ver > 2 And MyDir = "" Then
            s = Environment.GetEnvironmentVariable("windir")
            Console.WriteLine(s)
            MyDir = "c:\temp"
        Else
            If MyDir = "" Then MyDir = "c:"
        End If
        ' These URLForm values are defaults that the pasdt.txt reads below overwrite. The Input
        ' calls must keep the file's field order, since each one takes the next field.
        VZps = URLForm.Text2.Text
        ProSV = URLForm.Text3.Text
        RaiURL = URLForm.Text1.Text
        PROMode = 2
        RaiN = -1
        SoChk = URLForm.Check2.CheckState
        SoPas = URLForm.Text4.Text
        HiChk = URLForm.Check3.CheckState
        HiPas = URLForm.Text5.Text
        URLChk = URLForm.Check4.CheckState
        OutFile = URLForm.Text6.Text
        PNGchk = URLForm.PNG_Check.CheckState
        HosyuDir = URLForm.Text7.Text
        SVNo = 0
        If URLForm.Option2(0).Checked Then GoMax = 94 Else GoMax = 100
        Siten = 1
        FileOpen(1, MyDir & "\pasdt.txt", OpenMode.Input)
        Input(1, VZps)
        Input(1, MCont)
        ' The saved MCont value is read but always replaced by 0, so MMap starts unchecked.
        MCont = 0
        MMap.Checked = MCont
        Input(1, PROMode)
        Input(1, ProSV)
        Input(1, VZps)
        Input(1, RaiURL)
        Input(1, SoChk)
        Input(1, SoPas)
        Input(1, HiChk)
        Input(1, HiPas)
        Input(1, URLChk)
        Input(1, OutFile)
        Input(1, GoMax)
        Input(1, SVNo)
        Input(1, LoSvChk)
        Input(1, LoSvNM)
        Input(1, GR3Ds)
        Input(1, HosyuDir)
        Input(1, HPojisyon(0))
        Input(1, HPojisyon(1))
        Input(1, HPojisyon(2))
        Input(1, HPojisyon(3))
        Input(1, HPojisyon(4))
        Input(1, HPojisyon(5))
        Input(1, Siten)
        Input(1, 停電更新許可)
L0:
        ' On Error GoTo 0 restores normal error handling, and FileClose runs whether or not the
        ' reading finished.
        On Error GoTo 0
        FileClose(1)
        ' Ver is only ever 5 or 6 at this point, so the first branch always runs and overrides the
        ' URLChk and HiChk values from the file. LoSvChk, PNGchk and MapTip are likewise fixed
        ' regardless of the file.
        If Ver >= 4 Then
            URLChk = 1
            HiChk = 0
        Else
            URLChk = 0
            HiChk = 1
        End If
        LoSvChk = 0
        PNGchk = 1
        MapTip = 1
        URLForm.Text3.Text = ProSV
        Form2.Show()
        Me.Visible = False
        URLForm.Text1.Text = RaiURL
        URLForm.Option1(PROMode).Checked = True
        If MCont = -1 Then
            Form2.Show()
            Me.Visible = False
        End If
        URLForm.Check2.CheckState = SoChk
        If SoChk = 1 Then
            URLForm.Text4.Text = SoPas
        Else
            URLForm.Text4.Text = "\\172.18.245.96\SelveVikMap"
        End If
        If UCase(My.Application.Info.DirectoryPath) = "\\10.127.252.69\LLSMAP" Then
            URLForm.Text4.Text = "\\10.127.252.69\LLSMAP"
        End If
        URLForm.Check3.CheckState = HiChk
        URLForm.Text5.Text = HiPas
        URLForm.Check4.CheckState = URLChk
        URLForm.Text6.Text = OutFile
        If VB.Right(HosyuDir, 1) <> "\" Then
            HosyuDir &= "\"
        End If
        URLForm.Text7.Text = HosyuDir
        URLForm.LoSvPas.Text = LoSvNM
        URLForm.LoSvCheck.CheckState = LoSvChk
        URLForm.PNG_Check.CheckState = PNGchk
        URLForm.Combo2.SelectedIndex = Siten
        URLForm.停電Check.CheckState = 停電更新許可

        If Ver = 6 Then
            URLForm.Text1.Text = "\\172.16.35.21\llsdt\SelveVikNewDT.UALF"
        Else
            If InStr(My.Application.Info.DirectoryPath, "172") = 0 Then
                URLForm.Text1.Text = "\\hgfiles.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\SelveVikDt\SelveVikNewDT.UALF"
            Else
                ' The first three backslashes become "/", the path is cut after the last "/", and
                ' the slashes turn back. "\\srv\share\SelveVikMap" becomes "\\srv\", so the result is
                ' "\\srv\llsdt\SelveVikNewDT.UALF".
                URLForm.Text1.Text = Replace(Mid(Replace(My.Application.Info.DirectoryPath, "\", "/", 1, 3), _
                                        1, InStrRev(Replace(My.Application.Info.DirectoryPath, "\", "/", 1, 3), "/")), "/", "\") & _
                                        "llsdt\SelveVikNewDT.UALF"
            End If
        End If
        ' GoMax from the file is overridden, so Option2(1) is the one checked.
        GoMax = 100
        If GoMax = 100 Then
            URLForm.Option2(1).Checked = True
        Else
            URLForm.Option2(0).Checked = True
        End If
        SVname.Text = SVAds(1, 0) & "SelveVikNewDT.UALF"
        ' Because URLChk was forced to 1 above, SVname normally shows the URLForm.Text1 path
        ' instead of the SVAds-based name.
        If URLChk = 1 Then
            SVname.Text = URLForm.Text1.Text
        End If
        If My.Application.Info.DirectoryPath = "\\hgfiles.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\SelveVikMap" Or Ver = 6 Then
            SVname.Text = "\\hgfiles.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\SelveVikDt\SelveVikNewDT.UALF"
            URLForm.Text1.Text = "\\hgfiles.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\SelveVikDt\SelveVikNewDT.UALF"
        End If
        RaiN = -1
        Combo1.Items.Add("全データ")
        Combo1.Items.Add("過去７時間")
        Combo1.Items.Add("過去５時間")
        Combo1.Items.Add("過去３時間")
        Combo1.Items.Add("過去２時間")
        Combo1.Items.Add("過去１時間")
        Combo1.Text = "全データ"
        ' MCont is 0 unless an error skipped the reset above, so the data load through
        ' Command1_Click normally runs at start-up.
        If MCont = 0 Then
            Command1_Click(Command1, New System.EventArgs())
        End If

        If Dir(MyDir & "\StatMap.png") <> "" Then
        Else
        End If
        Panl_ST = True  'ボタンから新規処理を行わないようにする。
        Form2.Picture1.Refresh()
        If Ver = 6 Then
            Form2.MSV.Visible = True
            ' SVNo comes from pasdt.txt and indexes the MapSV and Sitn control arrays, so it must
            ' be a valid index in both.
            Form2.MapSV(SVNo).Checked = True
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                Form2.Sitn(0).Checked = False
                SitenCx = SVNo
                Form2.Sitn(SitenCx).Checked = True
            End If
            If SVNo > 0 Then Form2.Sitn_Click(Form2.Sitn(SVNo), New System.EventArgs())
            Form2.支店選択(SVNo)

        End If
        Me.Visible = False
        ' m is a Short variable, so RaiPR receives a variable rather than a literal.
        Dim m As Short
        m = 0
        RaiPR(m)
    End Sub
	
    Private Sub Form1_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
        Me.Visible = False
    End Sub
	
	Public Sub FrnkLood_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FrnkLood.Click
		Dim Index As Short
		' The same control-array index is forwarded to Form2.FraiLoood, so the two arrays must
		' stay aligned.
		Index = FrnkLood.GetIndex(eventSender)
		Form2.FraiLoood_Click(Form2.FraiLoood(Index), New System.EventArgs())
		
	End Sub
	
	Public Sub Manual_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Manual.Click
        UrlOpen("http://intranet.example/intra/honten/souken/haidenG/new-hp/Soft/SelveVikMap.htm")
    End Sub
	
	Public Sub Map_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Map.Click
		Form2.Show()
	End Sub
	
	Public Sub MMap_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MMap.Click
		
		If MMap.Checked = False Then
			MMap.Checked = True
			' MCont follows the Visual Basic True value: -1 when checked, 0 when not.
			MCont = - 1
		Else
			MMap.Checked = False
			MCont = 0
		End If
	End Sub

    Public Sub SVname_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SVname.Click

    End Sub

	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		' When the label reaches Left = 0, it holds there for ten extra ticks before moving again.
		If Label1.Left = 0 And aq < 10 Then
			aq = aq + 1
		Else
			aq = 0
			' Each move shifts the label 100 further left, wrapping modulo its width. With a width
			' of 350, -200 becomes -300. From -300, the result is (300 + 100) mod 350 = 50, giving
			' -50, which is above -99, so the label snaps back to 0 and the pause starts again.
			Label1.Left = ((Label1.Left * - 1 + 100) Mod Label1.Width) * - 1
			If Label1.Left > - 99 Then
				Label1.Left = 0
			End If
		End If
	End Sub
	
	Public Sub URLSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles URLSet.Click
		URLForm.Tag = 1
		' Multiplying by -1 turns the MCont value of -1 into CheckState 1 (Checked), and 0 stays
		' Unchecked.
		URLForm.Check1.CheckState = MCont * - 1
		URLForm.ShowDialog()
	End Sub

    Private Sub Check1_Click(sender As Object, e As EventArgs) Handles Check1.Click
        楕円新LLs.GrHyouge()
    End Sub

    Private Sub DGV_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellClick
        ' A RowIndex of -1 means the header row was clicked, so no data row is selected and
        ' Command4 stays as it was.
        If e.RowIndex < 0 Then Exit Sub
        Command4.Enabled = True
        Command4.Tag = e.RowIndex
    End Sub

    Private Sub DGV_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellContentClick

    End Sub

    Private Sub Check1_CheckedChanged(sender As Object, e As EventArgs) Handles Check1.CheckedChanged

    End Sub

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize

    End Sub

    Private Sub Form1_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp

    End Sub
End Class
