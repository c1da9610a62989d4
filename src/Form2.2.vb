' Handles menu and button events of the main map form: shutdown, a per-folder status listing,
' display toggles, map-size links and jumping to a typed coordinate. AEnd_Click saves settings to
' pasdt.txt, removes generated files through a self-deleting batch file, closes the serial port,
' offers to save pending coordinate changes and ends the process. AllSiten_Click reads the first
' value of TeidenN.dat in each of eleven folders and labels the matching Sitn entry.
' Command11_Click sets the shared JyX/JyY and then reuses Command1_Click, which redraws the map
' and places the overlay circles at the picture centre.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.IO.Ports
Imports VB = Microsoft.VisualBasic

Partial Friend Class Form2
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Entries 0 to 3 are laid out in Command1_Click; all four are centred on Picture1, but only 0
	''' to 2 get a computed size.
	''' </summary>
	Public Shape1() As Shape
	Public Line2 As Line

	Friend WithEvents Button31 As System.Windows.Forms.Button
	
	
	Public Sub AEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AEnd.Click
		Dim Fact As String
        ' Writes one value per line in this fixed order, so the line order is the file's layout;
        ' the six HPojisyon entries are the exception and share one line, separated by print
        ' zones.
        FileOpen(1, MyDir & "\pasdt.txt", OpenMode.Output)
        PrintLine(1, URLForm.Text2.Text)
        PrintLine(1, MCont)
        PrintLine(1, PROMode)
		PrintLine(1, ProSV)
		PrintLine(1, VZps)
		PrintLine(1, RaiURL)
		PrintLine(1, SoChk)
		PrintLine(1, SoPas)
		PrintLine(1, HiChk)
		PrintLine(1, HiPas)
		PrintLine(1, URLChk)
		PrintLine(1, OutFile)
		PrintLine(1, GoMax)
		PrintLine(1, SVNo)
		PrintLine(1, LoSvChk)
		PrintLine(1, LoSvNM)
		PrintLine(1, GR3Ds)
        PrintLine(1, HosyuDir)
        PrintLine(1, HPojisyon(0), HPojisyon(1), HPojisyon(2), HPojisyon(3), HPojisyon(4), HPojisyon(5))
		PrintLine(1, Siten)
		PrintLine(1, 停電更新許可)
		FileClose(1)
		
		Nwc.Dispose()
		
		Dim Ans As Short
		Dim FN As String
		' Ans is only set inside this If, so the jpg, pndt, geojson and webp scans below run only
		' when at least one matching png exists; otherwise FN stays empty and no batch file is
		' written.
		Fact = Dir$(MyDir & "\*Z*X*.png*")
		FN = ""
		If Fact <> "" Then
            Ans = MsgBoxResult.Yes
            Select Case Ans
                Case MsgBoxResult.Yes
                    FN = "del """ & MyDir & "\" & Fact & """" & vbCrLf
                    ' Dir$() with no argument continues the previous pattern, so this loop appends
                    ' every further png match after the first one.
                    Do While Fact <> ""
                        Fact = Dir$()
                        If Fact <> "" Then
                            FN = FN & "del """ & MyDir & "\" & Fact & """" & vbCrLf
                        End If
                    Loop
            End Select
        End If

		
		If Ans = MsgBoxResult.Yes Then
			Fact = Dir$(MyDir & "\*Z*X*.jpg")
			Do While Fact <> ""
				FN = FN & "del """ & MyDir & "\" & Fact & """" & vbCrLf
				Fact = Dir$()
			Loop
		End If

		
		If Ans = MsgBoxResult.Yes Then
			Fact = Dir$(MyDir & "\*-*.*.pndt")
			Do While Fact <> ""
				FN = FN & "del """ & MyDir & "\" & Fact & """" & vbCrLf
				Fact = Dir$()
			Loop
		End If
		
		If Ans = MsgBoxResult.Yes Then
			Fact = Dir$(MyDir & "\*.geojson")
			Do While Fact <> ""
				FN = FN & "del """ & MyDir & "\" & Fact & """" & vbCrLf
				Fact = Dir$()
			Loop
        End If

        If Ans = MsgBoxResult.Yes Then
            Fact = Dir$(MyDir & "\*.webp")
            Do While Fact <> ""
                FN = FN & "del """ & MyDir & "\" & Fact & """" & vbCrLf
                Fact = Dir$()
            Loop
        End If

        If FN <> "" Then
            ' The collected del commands go into a batch file whose last line deletes the batch
            ' file itself; Shell with style 0 runs it in a hidden window.
            FileOpen(50, MyDir & "\DelFil.bat", OpenMode.Output)
            Print(50, FN)
            Print(50, "del """ & MyDir & "\DelFil.bat""")
            FileClose(50)
            Shell("""" & MyDir & "\DelFil.bat""", 0)
        End If

        ' Removes the local teiden copies that AllSiten_Click reads when CommandL is "-G"; the
        ' True argument deletes the folder's contents too.
        If CommandL = "-G" Then Directory.Delete(MyDir & "\teiden\", True)

        If SerialPort1.IsOpen Then SerialPort1.Close()

        Dim R As Short
        ' An enabled 座標保存 control marks unsaved coordinate changes; any answer other than No saves
        ' them before End stops the process.
        If 座標保存.Enabled = True Then
            R = MsgBox("変更データが保存されていません。保存しますか？", MsgBoxStyle.YesNo, "座標データ保存の確認")
            If R <> vbNo Then
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                座標補正.ZureSave()
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If
            座標保存.Enabled = False
        End If

        End
	End Sub
	
	Public Sub AllSiten_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AllSiten.Click
		Dim SPas As String = ""
		Dim i As Short
		
		' Index 0 is the default folder and 1 to 10 are fixed branch folders; i also selects the
		' Sitn label written at the end of each pass.
		For i = 0 To 10
			Select Case i
				Case 0
					SPas = DefltPas
                Case 1
                    SPas = "\\172.16.35.21\停電情報\旭川支店"
                Case 2
                    SPas = "\\172.16.35.21\停電情報\北見支店"
                Case 3
                    SPas = "\\172.16.35.21\停電情報\札幌支店"
                Case 4
                    SPas = "\\172.16.35.21\停電情報\岩見沢支店"
                Case 5
                    SPas = "\\172.16.35.21\停電情報\小樽支店"
                Case 6
                    SPas = "\\172.16.35.21\停電情報\釧路支店"
                Case 7
                    SPas = "\\172.16.35.21\停電情報\帯広支店"
                Case 8
                    SPas = "\\172.16.35.21\停電情報\室蘭支店"
                Case 9
                    SPas = "\\172.16.35.21\停電情報\苫小牧支店"
                Case 10
                    SPas = "\\172.16.35.21\停電情報\函館支店"
            End Select
			
            ' Swaps the share root in SPas based on where the program runs: one server when
            ' started from that share, and another share path when SVDir contains it or when the
            ' start path has no "\\" (a local run).
            If UCase(My.Application.Info.DirectoryPath) = "\\10.127.252.69\LLSMAP" Then
                SPas = Replace(SPas, "\\172.16.35.21\停電情報", "\\10.127.252.69\停電情報")
            ElseIf InStr(SVDir, "\\fileserver.example\2pub\pub") > 0 Then
                SPas = Replace(SPas, "\\172.16.35.21\停電情報", "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報")
            ElseIf InStr(My.Application.Info.DirectoryPath, "\\") = 0 Then
                SPas = Replace(SPas, "\\172.16.35.21\停電情報", "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報")
            End If


            ' Keeps the last path segment minus its final two characters, so a four-character
            ' folder name yields its first two characters.
            Dim DF As String = Mid(SPas, InStrRev(SPas, "\") + 1, Len(SPas) - InStrRev(SPas, "\") - 2)

            If i = 0 Then DF = "デフォルト"
            ' In these command-line modes the data comes from the local teiden folder instead,
            ' with folder i mapped to subfolder i-1 and the default to teiden itself.
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                G_Open(i, "TeidenN.dat")
                SPas = MyDir & "\teiden"
                If i > 0 Then SPas = SPas & "\" & CStr(i - 1)
            End If
			
			Dim DT As Date = FileDateTime(SPas & "\TeidenN.dat")
			
			' FileGet reads TeiFn from the start of the file; the file is opened read-only and
			' shared so other processes can keep writing it.
			FileOpen(56, SPas & "\TeidenN.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
			FileGet(56, TeiFn)
			FileClose(56)
			
			' A file older than 72 hours is flagged as not updated before TeiFn is checked;
			' otherwise TeiFn >= 0 means an outage entry exists.
			If Date.Compare(Now, DT.AddHours(72)) > 0 Then
				' The padding is (5 - Len(DF)) * 2 spaces taken from a seven-space string: a
				' two-character name gets 6 spaces, and "デフォルト" (5 characters) gets none.
				Sitn(i).Text = DF & Mid("       ", 1, (5 - Len(DF)) * 2) & "（データ未更新?）"
            ElseIf TeiFn >= 0 Then
                Sitn(i).Text = DF & Mid("       ", 1, (5 - Len(DF)) * 2) & "（停電有）"
            Else
                Sitn(i).Text = DF & Mid("       ", 1, (5 - Len(DF)) * 2)
            End If
		Next i
	End Sub
	
	Sub APLin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles APLin.Click
		If APLin.Checked = False Then
			APLin.Checked = True
		Else
			APLin.Checked = False
		End If
	End Sub
	
	Sub APPi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles APPi.Click
		If APPi.Checked = False Then
			APPi.Checked = True
		Else
			APPi.Checked = False
		End If
	End Sub
	
	''' <summary>
	''' Timer1 is shared with the 自動更新(0) and 自動更新(1) options, so it is switched off only when all
	''' three are unchecked.
	''' </summary>
	Sub AutG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AutG.Click
		If AutG.Checked = False Then
			Timer1.Enabled = True
			AutG.Checked = True
		Else
			AutG.Checked = False
		End If
		If AutG.Checked = False And 自動更新(0).Checked = False And 自動更新(1).Checked = False Then
			Timer1.Enabled = False
		End If
	End Sub
	
	Sub BzPR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BzPR.Click
		' Overwrites the ten characters starting at "SZ=" in MapHttp in place; both replacements
		' are exactly ten characters long, so the rest of the URL keeps its position.
		Dim Index As Short = BzPR.GetIndex(eventSender)
		Dim IP As Short
		IP = InStr(MapHttp, "SZ=")
		If Index = 0 Then
			Mid(MapHttp, IP, 10) = "SZ=640,930"
		Else
			Mid(MapHttp, IP, 10) = "SZ=960,610"
		End If
		
		UrlOpen(MapHttp & MapKEY(OldMapfan))
	End Sub
	
	Public Sub C_Rai_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles C_Rai.Click
		If C_Rai.Checked = False Then
			C_Rai.Checked = True
			' RaiPR receives 0 as its argument; turning the option off clears the image and
			' redraws the layers through JyusouHyouji instead.
			Dim i As Short = 0
			RaiPR(i)
			Picture1.Refresh()
		Else
			C_Rai.Checked = False

            Picture1.Image = Nothing

			JyusouHyouji()
		End If
	End Sub
	
	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
		
	End Sub
	
	Private Sub Check3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.CheckStateChanged
		If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then
            Frame4.Visible = True
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Picture1.Image = Nothing

            ' ScEnd is reset before JyusouHyouji repaints the cleared image; unchecking hides
            ' Frame4 and stops Timer2.
            ScEnd = 0
			JyusouHyouji()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Else
			Frame4.Visible = False
			Image2.BorderStyle = System.Windows.Forms.BorderStyle.None
			Timer2.Enabled = False
		End If
	End Sub
	
	Public Sub Col_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Col.Click
		
	End Sub
	
	Public Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim Mp As Single
		
		Line2.Visible = False
		Hyouji()
		
		' Offsets Panel1 so that Picture1, which is larger than the client area, ends up centred;
		' the overlay controls subtract Panel1's position because they are placed relative to it.
		Panel1.Left = 7 - (Picture1.Width - Me.ClientRectangle.Width - 7) / 2
		Panel1.Top = 50 - (Picture1.Height - Me.ClientRectangle.Height + 50) / 2
		PictureBox1.Left = Me.Width / 2 - 80 - Panel1.Left
		PictureBox1.Top = Me.Height - 60 - Panel1.Top
		
        PictureBox2.Left = Me.Width / 2 - 80 - Panel1.Left
        PictureBox2.Top = Me.Height - 60 - Panel1.Top

        Label17.Left = Me.Width - 200 - Label17.Width - Panel1.Left
		Label17.Top = Me.Height - 50 - Panel1.Top
		' Mp is kilometres per degree of longitude at latitude MyN; at 43° the cosine is about
		' 0.731, so Mp is about 81.2.
		Mp = 111.11 * Math.Cos(MyN * 3.1415929794311523 / 180)
		If 共同接地管理円.Checked And Sizu >= 7 Then
			Shape1(0).Visible = True
            Shape1(1).Visible = True
            Shape1(3).Visible = True
            Shape1(2).Visible = True
            Label14(0).Visible = True
            Label14(1).Visible = True
            Label14(2).Visible = True
            ' Each circle's size in kilometres (0.4, 0.6, 1) is divided by Mp for width or by 111
            ' for height, then by Xpc or Ypc, so with Mp of 81.2 the 1 km circle's width is 0.0123
            ' / Xpc.
            Shape1(0).Width = 0.4 / Xpc / Mp
			Shape1(0).Height = 0.4 / Ypc / 111
            Shape1(1).Width = 0.6 / Xpc / Mp
            Shape1(1).Height = 0.6 / Ypc / 111
            Shape1(2).Width = 1 / Xpc / Mp
            Shape1(2).Height = 1 / Ypc / 111
            Shape1(2).Left = (Picture1.Width - Shape1(2).Width) / 2
            Shape1(2).Top = (Picture1.Height - Shape1(2).Height) / 2
            Shape1(0).Left = (Picture1.Width - Shape1(0).Width) / 2
			Shape1(0).Top = (Picture1.Height - Shape1(0).Height) / 2
            Shape1(1).Left = (Picture1.Width - Shape1(1).Width) / 2
            Shape1(1).Top = (Picture1.Height - Shape1(1).Height) / 2
            Shape1(3).Left = (Picture1.Width - Shape1(3).Width) / 2
            Shape1(3).Top = (Picture1.Height - Shape1(3).Height) / 2
            ' Each label sits 5 units above its circle's top edge and 10 units left of the
            ' circle's horizontal centre.
            Label14(0).Left = Shape1(0).Left + ((Shape1(0).Width) / 2) - 10
			Label14(0).Top = Shape1(0).Top - 5
            Label14(1).Left = Shape1(1).Left + ((Shape1(1).Width) / 2) - 10
            Label14(1).Top = Shape1(1).Top - 5
            Label14(2).Left = Shape1(2).Left + ((Shape1(2).Width) / 2) - 10
            Label14(2).Top = Shape1(2).Top - 5
            If Earth.Checked And HiLo.Checked Then Frame11.Visible = True
            Shape1_Vew()
		Else
			Shape1(0).Visible = False
            Shape1(1).Visible = False
            Shape1(3).Visible = False
            Shape1(2).Visible = False
            Label14(0).Visible = False
            Label14(1).Visible = False
            Label14(2).Visible = False
            Frame11.Visible = False
			Picture1.Refresh()
		End If
		フレーム()
		' Check1, and Epaste(0) when GR3D is 8, are enabled only at zoom level Sizu 11; this
		' handler never disables them.
		If Sizu = 11 Then
			Check1.Enabled = True
			If GR3D = 8 Then Epaste(0).Enabled = True
		End If
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
	
	Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        Frame9.Visible = False
        Frame8.Visible = True
        フレーム()
    End Sub
	
	Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
		Dim XJ As Short
		
		If CheckBox1.Checked = True Then
			XJ = 1
		Else
			XJ = 0
		End If
		
		MapSiz = 12
		Option1(11).Checked = True
		Picture1.Refresh()
		DNoJp = 2
        Dim T As Double
		' XJ passes CheckBox1's state to both conversions; the Text6 fields hold the zone number
		' and the two coordinate values.
		JyX = 平面直角座標変換.λ(CShort(Val(Text6(0).Text)), Val(Text6(1).Text), Val(Text6(2).Text), XJ)
        JyY = 平面直角座標変換.φ(CShort(Val(Text6(0).Text)), Val(Text6(1).Text), Val(Text6(2).Text), XJ)
		If CheckBox1.Checked = True Then
            ' T keeps the new X so that the Y conversion still receives the JyX value from before
            ' this step.
            T = 平面直角座標変換.日本測地変換X(JyY, JyX)
            JyY = 平面直角座標変換.日本測地変換Y(JyY, JyX)
            JyX = T
        End If

        ' The shared JyX/JyY are drawn by calling Command1_Click directly, with DNoJp set to 2
        ' only for that call and reset to 0 afterwards.
        Command1_Click(Command1, New System.EventArgs())
		DNoJp = 0
	End Sub

    Friend WithEvents 電柱たわみ量計測ソフトToolStripMenuItem As ToolStripMenuItem
End Class
