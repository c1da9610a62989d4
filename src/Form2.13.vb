' Event handlers for a map form. They check a date and time pair of boxes, run periodic timers
' that replay timed records and reload outage data files when their recorded times move forward,
' and toggle menu options that redraw Picture1. They also mark feeders as out by number prefix,
' write those marks back to binary files, and draw a crosshair marker. The handlers share
' module-level state: the TeidenTime timestamps, the CommandL mode string, the T3m tick counter,
' the HiDtn and FkDtcn counts, and the Housiki and FkKosuu arrays. Writing the files updates the
' same timestamps that the reader compares against, so the program does not reload data it has
' just saved.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the date and time boxes together, so an error in either one is caught when either
    ''' box is left. The message is chosen by the box being left, not by the part that failed. For
    ''' example, leaving box 1 while box 0 holds a bad date shows the time message.
    ''' </summary>
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        Dim Index As Short = Text4.GetIndex(eventSender)
        Dim Dt As Date
        On Error GoTo ErrLine
        ' Both boxes are joined with a space and parsed as one value, so each box is checked in
        ' the context of the other.
        Dt = CDate(Text4(0).Text & " " & Text4(1).Text)
        On Error GoTo 0
        Exit Sub
ErrLine:
        ' Focus goes back to the box that was left, so the user stays on it until the pair parses.
        Text4(Index).Focus()
        If Index = 0 Then
            Call MsgBox("日付の入力形式が不正です。", MsgBoxStyle.OkOnly, "入力チェック")
        Else
            Call MsgBox("時刻の入力形式が不正です。", MsgBoxStyle.OkOnly, "入力チェック")
        End If
    End Sub

    Private Sub Text7_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.TextChanged
        ' Exactly six characters enable Command13(2); any other length, including five or seven,
        ' disables it.
        If Len(Text7.Text) = 6 Then
            Command13(2).Enabled = True
        Else
            Command13(2).Enabled = False
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' Each tick runs every enabled job in turn; a job runs only while its menu item is
        ' checked.
        If FusenMe.Checked Then Call FusenLoed()
        If AutG.Checked Then
            ' The display is cleared and redrawn only when NewDTlood returns 1.
            If NewDTlood() = 1 Then
                Picture1.Image = Nothing
                Call JyusouHyouji()
            End If
        End If

        ' The read handler itself uses T3m to decide whether this tick reads times, reopens the
        ' table, or does nothing.
        If 自動更新(0).Checked Then Call 停電情報読み込み_Click(停電情報読み込み, New System.EventArgs())

        ' At 03:00, with Ver at 4 or more, the form closes itself through AEnd_Click. It does so
        ' when TeiFedSu is zero or when both TeiKosu counts at index TeiFedSu sum to zero.
        If TeiFedSu = 0 Then
            If Hour(Now) = 3 And Minute(Now) = 0 And Ver >= 4 Then Call AEnd_Click(AEnd, New System.EventArgs())
        Else
            If TeiKosu(0, TeiFedSu) + TeiKosu(1, TeiFedSu) = 0 Then
                If Hour(Now) = 3 And Minute(Now) = 0 And Ver >= 4 Then Call AEnd_Click(AEnd, New System.EventArgs())
            End If
        End If
        ' T3m cycles 0, 1, 2, 0. It is advanced after the read handler has run, so that handler
        ' sees the value from before this tick.
        T3m = (T3m + 1) Mod 3

    End Sub

    Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        Dim I As Short

        ' Advances the replay clock by one minute, which is 1/1440 of an OLE Automation day.
        ScrollTime = ScrollTime.FromOADate(ScrollTime.ToOADate + 1 / 24 / 60)
        ' Maximum - LargeChange + 1 is the highest value the scroll bar can reach, so playback
        ' wraps to the start there.
        If HScroll1.Value >= HScroll1.Maximum - HScroll1.LargeChange + 1 Then HScroll1.Value = 0
        ' Any error in the scan, such as an index beyond RaiDt, jumps to ErrLine, which stops the
        ' replay timer.
        On Error GoTo ErrLine
        Do
            ' One scroll step covers Int(RaiN / 32763) + 1 records, which keeps the step count
            ' within a Short. For example, RaiN = 70000 gives 3 records per step, so at Value 10
            ' the first record checked is 31 + I. The loop counts the records whose time is not
            ' later than ScrollTime.
            If CDeW(RaiDt(I + 1 + HScroll1.Value * (Int(RaiN / 32763) + 1)).Dt.DeTm) > ScrollTime Then Exit Do
            I = I + 1
            ' Reaching the last record restarts playback from step 0 and redraws at once.
            If RaiN = (I + HScroll1.Value * (Int(RaiN / 32763) + 1)) Then
                HScroll1.Value = 0 : Call HScroll1_Change(0) : Exit Sub
            End If
        Loop
        ' When records were passed, Value is moved forward by that count I.
        If I > 0 Then
            HScroll1.Value = HScroll1.Value + I
        Else
            ' When no record was passed, Value steps by one only while ScEnd has not fallen behind
            ' the current step's first record. Otherwise only the clock label and the picture are
            ' refreshed.
            If ScEnd >= HScroll1.Value * (Int(RaiN / 32763) + 1) Then
                HScroll1.Value = HScroll1.Value + 1
            Else
                Label2.Text = VB6.Format(ScrollTime, "yy/mm/dd hh:mm")
                Call RaiPR(0)
                Picture1.Refresh()
                Exit Sub
            End If
        End If
        ' Redraws the map for the new scroll position.
        Call HScroll1_Change(HScroll1.Value)
        Exit Sub
ErrLine:
        Image2.BorderStyle = System.Windows.Forms.BorderStyle.None
        ' Stopping Timer2 ends playback, and the marker border is cleared to match.
        Timer2.Enabled = False
    End Sub

    Private Sub Timer3_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer3.Tick
        ' Timer3 is one-shot: it disables itself on its first tick.
        Timer3.Enabled = False
    End Sub

    ''' <summary>
    ''' Makes the TrCol items behave like radio items. The previously stored TrColor is unchecked
    ''' before the new index is checked and stored.
    ''' </summary>
    Public Sub TrCol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TrCol.Click
        Dim Index As Short = TrCol.GetIndex(eventSender)

        TrCol(TrColor).Checked = False
        TrCol(Index).Checked = True
        TrColor = Index

        ' Only indices 3 and 4 show Frame5 and move focus to Text2, which is the prefix box read
        ' by 全停指定_Click.
        If Index >= 3 And Index < 5 Then
            Frame5.Visible = True
            Text2.Focus()
        Else
            Frame5.Visible = False
        End If
        Call フレーム()
        Call HiTrPr()

    End Sub

    Public Sub TrWid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TrWid.Click
        ' Flips the option and redraws with the new setting.
        If TrWid.Checked = False Then
            TrWid.Checked = True
        Else
            TrWid.Checked = False
        End If
        Call JyusouHyouji()
    End Sub

    Public Sub UALF_Men_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UALF_Men.Click
        ' Only flips the check mark; nothing is redrawn here, so the setting takes effect wherever
        ' it is next read.
        If UALF_Men.Checked = False Then
            UALF_Men.Checked = True

        Else
            UALF_Men.Checked = False
        End If
    End Sub

    Public Sub YouQ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles YouQ.Click
        ' Flips the option and redraws with the new setting.
        If YouQ.Checked = False Then
            YouQ.Checked = True
        Else
            YouQ.Checked = False
        End If
        Call JyusouHyouji()
    End Sub

    Public Sub アンマッチ負荷_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles アンマッチ負荷.Click
        If アンマッチ負荷.Checked = False Then
            アンマッチ負荷.Checked = True
            ' Turning this on also turns on the Hih and Fuka layers. Each is guarded by Checked =
            ' False, so its handler runs only while that layer is off.
            Call HihColor_Click(HihColor(0), New System.EventArgs())
            If Hih.Checked = False Then Call Hih_Click(Hih, New System.EventArgs())
            If Fuka.Checked = False Then Call Fuka_Click(Fuka, New System.EventArgs())
        Else
            アンマッチ負荷.Checked = False
            ' Clearing the image before JyusouHyouji makes it redraw from scratch.
            Picture1.Image = Nothing
            Call JyusouHyouji()
        End If
    End Sub

    Public Sub 共同接地管理円_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 共同接地管理円.Click
        Dim Kei As Single

        If 共同接地管理円.Checked = False Then
            共同接地管理円.Checked = True
            ' Kei scales with the cosine of MyN in degrees. For example, MyN = 60 gives Kei of
            ' about 55.6, half of 111.11 at MyN = 0, so the circles come out twice as wide.
            Kei = 111.11 * System.Math.Cos(MyN * 3.1415929794311523 / 180) 'LMY計数

            ' The circles are drawn only at Sizu of 7 or more. At lower values the item is still
            ' checked, but only Frame11 is hidden.
            If Sizu >= 7 Then
                Shape1(0).Visible = True
                Shape1(1).Visible = True
                Shape1(3).Visible = True
                Shape1(2).Visible = True
                Label14(0).Visible = True
                Label14(1).Visible = True
                Label14(2).Visible = True
                ' Sizes are 0.4, 0.6 and 1, divided by Xpc and Kei for width and by Ypc and 111
                ' for height, so the rings keep a 0.4 : 0.6 : 1 ratio.
                Shape1(0).Width = 0.4 / Xpc / Kei
                Shape1(0).Height = 0.4 / Ypc / 111
                Shape1(1).Width = 0.6 / Xpc / Kei
                Shape1(1).Height = 0.6 / Ypc / 111
                Shape1(2).Width = 1 / Xpc / Kei
                Shape1(2).Height = 1 / Ypc / 111
                ' Every ring is centred on Picture1. Shape1(3) keeps whatever size it already has
                ' and is only re-centred.
                Shape1(0).Left = (Picture1.Width - Shape1(0).Width) / 2
                Shape1(0).Top = (Picture1.Height - Shape1(0).Height) / 2
                Shape1(1).Left = (Picture1.Width - Shape1(1).Width) / 2
                Shape1(1).Top = (Picture1.Height - Shape1(1).Height) / 2
                Shape1(3).Left = (Picture1.Width - Shape1(3).Width) / 2
                Shape1(3).Top = (Picture1.Height - Shape1(3).Height) / 2
                Shape1(2).Left = (Picture1.Width - Shape1(2).Width) / 2
                Shape1(2).Top = (Picture1.Height - Shape1(2).Height) / 2
                ' Each label sits 10 left of its ring's horizontal centre and 5 above its top
                ' edge.
                Label14(0).Left = Shape1(0).Left + Shape1(0).Width / 2 - 10
                Label14(0).Top = Shape1(0).Top - 5
                Label14(1).Left = Shape1(1).Left + Shape1(1).Width / 2 - 10
                Label14(1).Top = Shape1(1).Top - 5
                Label14(2).Left = Shape1(2).Left + Shape1(2).Width / 2 - 10
                Label14(2).Top = Shape1(2).Top - 5

                ' Frame11 is shown only when both Earth and HiLo are checked.
                If (Earth.Checked And HiLo.Checked) Then Frame11.Visible = True
            Else
                Frame11.Visible = False
            End If
            Call Shape1_Vew()
        Else
            共同接地管理円.Checked = False
            ' Turning the item off hides all four shapes and three labels, then refreshes the
            ' picture to erase anything drawn on it.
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
        Call フレーム()
    End Sub

    Public Sub 戸数計算_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 戸数計算.Click
        ' With no load data yet (FkDtcn = 0) and the load layer off, the layer is turned on and
        ' HihColor(8) is applied before counting.
        If FkDtcn = 0 And Fuka.Checked = False Then
            Call Fuka_Click(Fuka, New System.EventArgs())
            Call HihColor_Click(HihColor(8), New System.EventArgs())
        End If
        Form7.Show()
        Form7.Text = "停電情報(集計中)"
        ' Win32 SetWindowPos with -1 (HWND_TOPMOST) and flags 3 (SWP_NOSIZE or SWP_NOMOVE) keeps
        ' Form7 above other windows without moving or resizing it.
        SetWindowPos(Form7.Handle.ToInt32, -1, 0, 0, 0, 0, 3)
        Form7.WindowState = System.Windows.Forms.FormWindowState.Normal
        Form7.DGV1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Form7.DGV1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Form7.DGV1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Form7.DGV1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Form7.DGV1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Form7.DGV1.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Setting Checked directly does not run 自動更新_Click, so Timer1.Enabled is left as it was.
        Call 停電集計()
        自動更新(0).Checked = True
    End Sub

    Public Sub 市町村_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 市町村.Click
        Dim Index As Short = 市町村.GetIndex(eventSender)

        ' The index is stored in 市町村画面 so the update routine knows which municipality list to
        ' show.
        Form9.Text = "市町村別" & 市町村(Index).Text & "停電データ"
        市町村画面 = Index
        Form9.Show()
        Form9.Focus()
        ' TeidenXY(1) = 0 means there is no aggregate yet, so a full aggregation and time-series
        ' pass runs. Otherwise only this view is refreshed.
        If TeidenXY(1) = 0 Then
            Call 停電集計()
            Call 時系列処理()
        Else
            Call 市町村表示データ更新(市町村画面)
        End If
        自動更新(0).Checked = True

    End Sub

    Public Sub 時系列_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 時系列.Click
        Dim Index As Short = 時系列.GetIndex(eventSender)

        ' Same pattern as 市町村_Click, storing the index in 時系列画面 for the time-series view.
        Form8.Text = 時系列(Index).Text & "時系列停電データ"
        時系列画面 = Index
        Form8.Show()
        Form8.Focus()
        If TeidenXY(1) = 0 Then
            Call 停電集計()
            Call 時系列処理()
        Else
            Call 時系列表示データ更新(時系列画面)
        End If
        自動更新(0).Checked = True
    End Sub

    Public Sub 自動更新_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 自動更新.Click
        Dim Index As Short = 自動更新.GetIndex(eventSender)

        ' Checking either item starts Timer1 and enables 時系列作成. Unchecking leaves Timer1 running
        ' while AutG or the other item still needs it.
        If 自動更新(Index).Checked = False Then
            自動更新(Index).Checked = True
            Timer1.Enabled = True
            時系列作成.Enabled = True
        Else
            自動更新(Index).Checked = False
        End If
        ' Timer1 stops only when AutG and both auto-update items are all off.
        If AutG.Checked = False And 自動更新(0).Checked = False And 自動更新(1).Checked = False Then
            Timer1.Enabled = False
        End If

    End Sub

    Public Sub 全停指定_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 全停指定.Click
        Dim I As Integer
        Dim Len1 As Short
        Dim Index As Short = 全停指定.GetIndex(eventSender)

        ' Both layers are turned on so that the marks made below are visible.
        If Hih.Checked = False Then Call Hih_Click(Hih, New System.EventArgs())
        If Fuka.Checked = False Then Call Fuka_Click(Fuka, New System.EventArgs())

        Len1 = Len(Text2.Text)
        For I = 0 To HiDtn
            If KaiYRY(I) = -1 Then Continue For

            ' Matches Text2 against the leading digits of the feeder number padded to six places.
            ' For example, Text2 = "123" matches 123456 but not 1230, which pads to "001230".
            ' Entries with KaiYRY = -1 are skipped.
            If Text2.Text = Strings.Left(Format(FedNo(I), "000000"), Len1) Then
                If Index = 0 Then
                    ' Index 0 sets bit 8; index 1 keeps only bits 1 to 4 (And &H7), clearing 8 and
                    ' 16. Index 2 sets bit 16; index 3 keeps only the low four bits (And &HF),
                    ' clearing 16. For example, 5 becomes 13, then 29 with index 2, 13 with index
                    ' 3, and 5 with index 1.
                    Housiki(I) = Housiki(I) Or 8
                ElseIf Index = 1 Then
                    Housiki(I) = Housiki(I) And &H7
                ElseIf Index = 2 Then
                    Housiki(I) = Housiki(I) Or &H10
                ElseIf Index = 3 Then
                    Housiki(I) = Housiki(I) And &HF
                End If
            End If
        Next
        For I = 0 To FkDtcn
            ' Only the last six digits of FkFedNo are compared, so 12345678 is matched as
            ' "345678".
            If Text2.Text = Strings.Left(Format(FkFedNo(I) Mod 1000000, "000000"), Len1) Then
                If Index = 0 Then
                    ' Each load entry owns two FkKosuu slots, 2I and 2I + 1. A negative count
                    ' marks the slot; indices 0 and 1 set and clear the first slot, and indices 2
                    ' and 3 the second. Marking negates only positive values, so a count of zero
                    ' stays unmarked.
                    If FkKosuu(I + I) > 0 Then FkKosuu(I + I) = FkKosuu(I + I) * -1
                ElseIf Index = 1 Then
                    FkKosuu(I + I) = System.Math.Abs(FkKosuu(I + I))
                ElseIf Index = 2 Then
                    If FkKosuu(I + I + 1) > 0 Then FkKosuu(I + I + 1) = FkKosuu(I + I + 1) * -1
                ElseIf Index = 3 Then
                    FkKosuu(I + I + 1) = System.Math.Abs(FkKosuu(I + I + 1))
                End If
            End If
        Next

        Picture1.Image = Nothing
        Call JyusouHyouji()

        ' TeidenChng = 1 records that the in-memory marks differ from the files until 停電出力_Click
        ' writes them.
        TeidenChng = 1
        If 自動更新(1).Checked Then Call 停電出力_Click(停電出力, New System.EventArgs())
        Call 停電集計()
        Call 時系列処理()
    End Sub

    Public Sub 停電_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 停電.Click
        Call AllSiten_Click(AllSiten, New System.EventArgs())
    End Sub

    Public Sub 停電エリアマップ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 停電エリアマップ.Click
        Call HihColor_Click(HihColor(8), New System.EventArgs())
        Call KaiCol_Click(KaiCol(2), New System.EventArgs())
        If Hih.Checked = False Then Call Hih_Click(Hih, New System.EventArgs())
        If HiKai(0).Checked = False Then Call HiKai_Click(HiKai(0), New System.EventArgs())
        '無ければ停電集計 
        If TeidenXY(1) = 0 Then
            Call 停電集計()
            Call 時系列処理()
        End If
        If InStr(CommandL, "F") = 0 Then 自動更新(0).Checked = True
    End Sub

    Public Sub 停電出力_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 停電出力.Click
        Dim FolderPath As String

        '更新対象の窓口停電情報を出力
        If HiChk = 1 Then
            ' The folder is HiPas when HiChk = 1 and DefltPas otherwise, the same choice the
            ' reader makes.
            FolderPath = HiPas & "\"
        Else
            FolderPath = DefltPas & "\"
        End If
        Call FileOpen(56, FolderPath & "KouatuSen.dat", OpenMode.Binary, OpenAccess.Write)
        ' In Binary mode the FilePut position is a 1-based byte offset. For example, HiDtn = 9
        ' writes Housiki starting at byte 24 * 10 + 5 = 245.
        FilePut(56, Housiki, 24 * (HiDtn + 1) + 5)
        Call FileClose(56)

        Call FileOpen(56, FolderPath & "Fuka.dat", OpenMode.Binary, OpenAccess.Write)
        FilePut(56, FkKosuu, 14 * (FkDtcn + 1) + 5)
        Call FileClose(56)

        ' The written files' own modification times are stored, so the next read check finds
        ' nothing newer and does not reload this data.
        TeidenTime(0) = FileDateTime(FolderPath & "KouatuSen.dat")
        TeidenTime(1) = FileDateTime(FolderPath & "Fuka.dat")
        TeidenChng = 0
    End Sub

    Public Sub 停電情報自動更新_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 停電情報自動更新.Click
    End Sub

    Public Sub 停電情報読み込み_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 停電情報読み込み.Click
        Dim Bt As Short
        Dim FolderPath As String
        Dim Ftim As Date
        Dim TimList(17, 10) As Date
        Dim CommTp As Short

        ' The item ends up checked only when it was unchecked and CommandL contains F; in every
        ' other case it ends up unchecked.
        If 停電情報読み込み.Checked = False And InStr(CommandL, "F") > 0 Then
            停電情報読み込み.Checked = True
        Else
            停電情報読み込み.Checked = False
        End If

        ' Only the exact strings F, +F, FG and +FG give a non-zero CommTp. Any non-zero value
        ' forces every loader below to run, whatever the times say.
        If InStr(CommandL, "F") > 0 Then
            If CommandL = "F" Then
                CommTp = 1
            ElseIf CommandL = "+F" Then
                CommTp = 2
            ElseIf CommandL = "FG" Then
                CommTp = 3
            ElseIf CommandL = "+FG" Then
                CommTp = 4
            End If
        End If

        If HiChk = 1 Then
            FolderPath = HiPas & "\"
        Else
            FolderPath = DefltPas & "\"
        End If
        ' In -G or F modes, file times come from the Ftim.dat table, indexed by file kind and
        ' SitenCx. Otherwise they come from each file's modification time.
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            If Dir(FolderPath & "Ftim.dat") = "" Then
                Call G_Open(0, "Ftim.dat")
            Else
                ' When Ftim.dat exists, a T3m of 0 reopens it through B_Open and a T3m of 2 skips
                ' the tick, so the table is read only when T3m is 1.
                If T3m = 0 Then
                    Call B_Open(SitenCx, "Ftim.dat")
                    Exit Sub
                ElseIf T3m = 2 Then
                    Exit Sub
                End If
            End If
            Call FileOpen(56, FolderPath & "Ftim.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            Call FileGet(56, TimList)
            Call FileClose(56)
        End If

        ' From here a failing step, such as FileDateTime on a missing file, is skipped and Ftim
        ' keeps the value from the previous check. A loader that fails leaves its time unstored,
        ' so the file is read again on the next check.
        On Error Resume Next
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            Ftim = TimList(0, SitenCx)
        Else
            Ftim = FileDateTime(FolderPath & "KouatuSen.dat")
        End If
        ' The high-voltage data is reloaded when its time is newer; Bt = 1 marks that a redraw is
        ' needed.
        If TeidenTime(0) < Ftim Or CommTp > 0 Then
            HiDtn = 0 : Err.Clear()
            Call KouLood()
            If Err.Number = 0 Then TeidenTime(0) = Ftim
            Bt = 1
        End If

        ' HiTeiden is checked only when KouatuSen was not reloaded on this call.
        If Bt = 0 Then
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                Ftim = TimList(3, SitenCx)
            Else
                Ftim = FileDateTime(FolderPath & "HiTeiden.dat")
            End If
            If TeidenTime(4) < Ftim Or CommTp > 0 Then
                Call HiTeidenLood()
                Bt = 1
                ' Unlike TeidenTime(0) and (1), this time is stored without checking Err.
                TeidenTime(4) = Ftim
            End If
        End If

        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            Ftim = TimList(2, SitenCx)
        Else
            Ftim = FileDateTime(FolderPath & "KaiheikiN.dat")
        End If
        ' Switch data, and then KaiJotai only when KaiheikiN was not reloaded, raise Bt to 2.
        If TeidenTime(2) < Ftim Or CommTp > 0 Then
            Call KaiLood_N()
            Bt = 2
        End If

        If Bt < 2 Then
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                Ftim = TimList(5, SitenCx)
            Else
                Ftim = FileDateTime(FolderPath & "KaiJotai.dat")
            End If
            If TeidenTime(5) < Ftim Or CommTp > 0 Then
                Call KaiJotaiLood()
                Bt = 2
            End If
        End If

        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            Ftim = TimList(1, SitenCx)
        Else
            Ftim = FileDateTime(FolderPath & "Fuka.dat")
        End If
        ' Load data, and then FukaTeiden only when Fuka was not reloaded, raise Bt to 3.
        If TeidenTime(1) < Ftim Or CommTp > 0 Then
            FkDtcn = 0 : Err.Clear()
            Call FukaLood()
            If Err.Number = 0 Then TeidenTime(1) = Ftim
            Bt = 3
        End If

        If Bt < 3 Then
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                Ftim = TimList(4, SitenCx)
            Else
                Ftim = FileDateTime(FolderPath & "FukaTeiden.dat")
            End If
            If TeidenTime(3) < Ftim Or CommTp > 0 Then
                Call FukaTeidenLood()
                Bt = 3
            End If
        End If

        ' Aggregation, the time series and the address display are rebuilt only when load data was
        ' reloaded. Any reload at all triggers a map redraw.
        If Bt = 3 Then
            Call 停電集計()
            Call 時系列処理()
            Call 停電住所表示()
        End If
        If Bt > 0 Then
            Picture1.Image = Nothing
            Call JyusouHyouji()
        End If

        On Error GoTo 0

        ' Rewrites CommandL from CommTp, so when it matched one of the four strings on entry it
        ' ends with that same value.
        If CommTp = 1 Then
            CommandL = "F"
        ElseIf CommTp = 2 Then
            CommandL = "+F"
        ElseIf CommTp = 3 Then
            CommandL = "FG"
        ElseIf CommTp = 4 Then
            CommandL = "+FG"
        End If
    End Sub

    ''' <summary>
    ''' Places Shape3 as a 50 by 50 square centred on X, Y, so its top-left corner is at X - 25, Y -
    ''' 25. The square and Command14 are shown or hidden together according to Ve.
    ''' </summary>
    Public Sub Shape3_Mov(ByRef X As Short, ByRef Y As Short, ByRef Ve As Boolean)
        Shape3.Visible = Ve
        Command14.Visible = Ve
        Shape3.Width = 50
        Shape3.Height = 50
        Shape3.Top = Y - 25
        Shape3.Left = X - 25
        ' With Ve false, Shape3 is hidden, so Shape3_Vew draws nothing.
        Call Shape3_Vew()
        If Ve = True Then Call Shape3_Vew()
    End Sub

    Public Sub Shape3_Vew()
        Dim G As System.Drawing.Graphics
        Dim P As System.Drawing.Pen
        Dim P2 As Pen
        Dim X1, X2, Y1, Y2 As Short
        Dim R As System.Drawing.Rectangle

        ' Drawing goes straight onto Picture1 through CreateGraphics, so it is not kept and is
        ' lost on the next repaint of the picture.
        If Shape3.Visible Then
            ' Command14 is placed 52 below the square's top, which is 2 below its bottom edge, and
            ' 5 to its left.
            Command14.Top = Shape3.Top + 25 + 27
            Command14.Left = Shape3.Left - 5
            G = Picture1.CreateGraphics
            P = New System.Drawing.Pen(Color.Blue, 2)
            P2 = New Pen(Color.Red, 2)
            With Shape3
                R.X = .Left
                R.Y = .Top
                R.Width = .Width
                R.Height = .Height
                G.DrawRectangle(P, R)
                ' The red cross runs from offset 10 to 40 on each axis through the centre at 25,
                ' inside the blue 50 by 50 outline.
                X1 = .Left + 10
                X2 = .Left + 40
                Y1 = .Top + 25
                Y2 = .Top + 25
                G.DrawLine(P2, X1, Y1, X2, Y2)
                X1 = .Left + 25
                X2 = .Left + 25
                Y1 = .Top + 10
                Y2 = .Top + 40
                G.DrawLine(P2, X1, Y1, X2, Y2)
            End With
            ' The graphics object and both pens are disposed after each drawing, because this
            ' method creates new ones on every call.
            G.Dispose()
            P.Dispose()
            P2.Dispose()
        End If
    End Sub

End Class
