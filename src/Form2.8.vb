' Event handlers for a map-viewing form. Menu clicks toggle panels, switch map size and colour
' modes, write settings to pasdt.txt, load a binary mesh file and redraw the map. The handlers
' share form-level state: MapSizX/MapSizY, the view centre xPo/yPo, Panel1.BackgroundImage and the
' checked states of menu arrays. Panning and resizing first copy the old background into a new
' bitmap at an offset, then call Hyouji or JyusouHyouji to redraw. Handlers that start a long
' redraw set the WaitCursor and restore it afterwards, and Image1_Click ignores clicks while that
' cursor is showing.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

    '*************************************************************
    '***         PA表示                                        ***
    '*************************************************************
    Public Sub HPoji_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HPoji.Click
        ' Index 0 records the current view and saves a snapshot of it. Any other index clears the
        ' flag and deletes the snapshot. Both paths then rewrite the whole settings file.
        Dim Index As Short = HPoji.GetIndex(eventSender)
        'PA測点データを書き込む
        If Index = 0 Then
            ' Slot 0 is the flag (1 = stored). Slots 1 to 5 keep MxE, MyN, Sizu and the map width
            ' and height, so the view can be rebuilt from them.
            HPojisyon(0) = 1
            HPojisyon(1) = MxE
            HPojisyon(2) = MyN
            HPojisyon(3) = Sizu
            HPojisyon(4) = MapSizX
            HPojisyon(5) = MapSizY
            Panel1.BackgroundImage.Save(SysPas(MyDir & "\StatMap.png"), System.Drawing.Imaging.ImageFormat.Png)
        Else
            ' Only the flag is reset here. Slots 1 to 5 keep their earlier values and are still
            ' written out below.
            HPojisyon(0) = 0.0#
            ' Kill runs only when StatMap.png is present.
            If System.IO.File.Exists(MyDir & "\StatMap.png") Then Kill(MyDir & "\StatMap.png")
        End If

        ' OpenMode.Output truncates pasdt.txt. Each PrintLine writes one value per line, so this
        ' order is the file's layout, and inserting or moving a line shifts every value after it.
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
        PrintLine(1, GR3D)
        PrintLine(1, HosyuDir)
        ' PrintLine with several arguments puts all six position values on one line, separated
        ' into print zones, rather than one per line.
        PrintLine(1, HPojisyon(0), HPojisyon(1), HPojisyon(2), HPojisyon(3), HPojisyon(4), HPojisyon(5))
        PrintLine(1, Siten)
        PrintLine(1, 停電更新許可)
        FileClose(1)
        GR3Ds = GR3D
    End Sub

    '****************************************************
    '*   スクロールバー処理                             *
    '****************************************************
    Private Sub HScroll1_Change(ByVal newScrollValue As Integer)
        Dim Num As Integer
        ' Each scroll unit stands for Int(RaiN / 32763) + 1 records, which lets a large RaiN fit
        ' the scrollbar range. Example: RaiN = 100000 gives a factor of 4, so value 30000 maps to
        ' 120000 and is clamped to 100000.
        Num = CInt(newScrollValue * (VB.Int(RaiN / 32763) + 1))
        If Num > RaiN Then Num = RaiN
        ' The last value the thumb can reach is Maximum - LargeChange + 1. There, auto-play stops
        ' and Image2's border goes back to 0, matching the off state that Image2_Click reads.
        If newScrollValue = HScroll1.Maximum - HScroll1.LargeChange + 1 Then
            Timer2.Enabled = False
            Image2.BorderStyle = 0
        End If
        ' The timestamp of record Num is shown in yy/mm/dd hh:mm form.
        ScrollTime = CDeW(RaiDt(Num).Dt.DeTm)
        Label2.Text = VB6.Format(ScrollTime, "yy/mm/dd hh:mm")

        ' Moving backward clears Picture1, resets ScEnd and redraws everything with JyusouHyouji.
        ' Moving forward only calls RaiPR with Num2 = 0 and refreshes. Old_Scloll must be stored
        ' after either path so the next change can be compared.
        If Old_Scloll > newScrollValue Then
            '戻すときは全部クリアー
            ScEnd = 0
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Picture1.Image = Nothing
            Call JyusouHyouji()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Else
            '進めるときはスクロール
            Dim Num2 As Short
            Num2 = 0
            Call RaiPR(Num2)
            Picture1.Refresh()
        End If
        Old_Scloll = newScrollValue
    End Sub


    '************************************************************
    '***      距離・経度・緯度測定関連     96/05/15          ***
    '***      VB5 に移植   2000/09/19                        ***
    '************************************************************
    Public Sub IdoKeido_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles IdoKeido.Click
        Dim Index As Short = IdoKeido.GetIndex(eventSender)
        ' Three cases. If the frame is hidden, show it and check this item. If this item is
        ' already checked, hide the frame and uncheck it. Otherwise move the check to this item
        ' and uncheck its partner, where (Index + 1) Mod 2 pairs 0 with 1.
        If Frame12.Visible = False Then
            Frame12.Visible = True
            IdoKeido(Index).Checked = True
            Text8(0).Focus()
        ElseIf IdoKeido(Index).Checked = True Then
            Frame12.Visible = False
            IdoKeido(Index).Checked = False
        Else
            IdoKeido(Index).Checked = True
            IdoKeido(((Index + 1) Mod 2)).Checked = False
        End If
        フレーム()
        ' The paste hint appears on every click, including the click that hides the frame.
        MsgBox("Excelからの貼り付けは2つのセルを選択コピーし、経度に張り付けると自動で分離します。")
    End Sub

    Private Sub Image1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Image1.Click
        Dim Index As Short = Image1.GetIndex(eventSender)
        ' Clicks are ignored while a redraw elsewhere holds the WaitCursor.
        If Me.Cursor Is System.Windows.Forms.Cursors.WaitCursor Then Exit Sub

        Dim i As Short
        Dim j As Short

        ' The nine images form a 3x3 grid. Row and column minus 1 give i and j in -1..1. Example:
        ' Index 5 gives i = 0, j = 1, so xPo = 0, yPo = MapSizY / 2, and the old image shifts
        ' right by half the map width. Index 4, the centre, gives no shift.
        i = Index \ 3
        j = Index Mod 3

        i = i - 1
        j = j - 1

        DNoJp = 0

        xPo = -(j * MapSizX / 2) + MapSizX / 2
        yPo = i * MapSizY / 2 + MapSizY / 2

        ' The old background is drawn at offset (txs, -tys) into a bitmap of the same size. The
        ' part still in view therefore shows at its new place until Hyouji redraws. The old image
        ' is disposed only after DrawImage has used it.
        Dim bmp As New Bitmap(MapSizX, MapSizY)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim ptb As Image = Panel1.BackgroundImage
        Dim txs, tys As Short

        txs = j * MapSizX / 2
        tys = i * MapSizY / 2

        If ptb IsNot Nothing Then g.DrawImage(ptb, txs, -tys, ptb.Width, ptb.Height)

        If ptb IsNot Nothing Then ptb.Dispose()
        g.Dispose()

        ' The panel drops its reference to the disposed image before taking the new bitmap.
        Panel1.BackgroundImage = Nothing
        Panel1.BackgroundImage = bmp

        Call Hyouji()
        ' The panel is centred against the client area using Picture1's size, with a 7 px left
        ' margin and a 50 px top offset.
        Panel1.Left = 7 - ((Picture1.Width - Me.ClientRectangle.Width - 7) / 2)
        Panel1.Top = 50 - ((Picture1.Height - Me.ClientRectangle.Height + 50) / 2)
        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' The overlays' positions come from the form size minus Panel1's offset, so they follow
        ' wherever the panel now sits.
        PictureBox1.Left = ((Me.Width) / 2) - 80 - Panel1.Left
        PictureBox1.Top = (Me.Height) - 60 - Panel1.Top
        PictureBox2.Left = ((Me.Width) / 2) - 80 - Panel1.Left
        PictureBox2.Top = (Me.Height) - 60 - Panel1.Top

        Label17.Left = (Me.Width) - 200 - Label17.Width - Panel1.Left
        Label17.Top = (Me.Height) - 50 - Panel1.Top
    End Sub

    Private Sub Image1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Image1.MouseDown
        ' MouseButtons.Left is &H100000, so this division gives 1 for the left button, 2 for the
        ' right and 4 for the middle.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim Index As Short = Image1.GetIndex(eventSender)

        ' The image looks pressed while the button is held, and MouseUp restores a flat border.
        Image1(Index).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    End Sub
    Private Sub Image1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Image1.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim Index As Short = Image1.GetIndex(eventSender)

        Image1(Index).BorderStyle = 0
    End Sub

    Private Sub Image2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Image2.Click
        ' The border style doubles as the play state. Fixed3D means Timer2 is running, and
        ' HScroll1_Change resets it to 0 when it stops play at the end.
        If Image2.BorderStyle = 0 Then
            Image2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Timer2.Enabled = True
        Else
            Image2.BorderStyle = 0
            Timer2.Enabled = False
        End If
    End Sub

    '924
    '住所検索
    Public Sub JyusyoB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles JyusyoB.Click
        Dim Index As Short = JyusyoB.GetIndex(eventSender)
        ' KenMod keeps which search button opened Form4N, and JyX/JyY are cleared before a new
        ' search. Index 0 starts with a fixed prefecture name and any other index with "ALL".
        ' Command2 is hidden in both cases.
        KenMod = Index
        JyX = 0
        JyY = 0

        Form4N.Text = "住所検索"
        Form4N.Visible = True
        Form4N.Show()
        If KenMod = 0 Then
            Form4N.Text2.Text = "北海道"
            Form4N.Command2.Visible = False
        Else
            Form4N.Text2.Text = "ALL"
            Form4N.Command2.Text = ""
            Form4N.Command2.Visible = False
        End If
    End Sub

    '   2002/07/03   共通メッシュの読み込み
    Public Sub k1Mesyu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles k1Mesyu.Click
        Dim Kensu As Integer
        Dim Name As Short
        Dim Dummy As Short
        Dim GD As New OpenFileDialog

        GD.Title = "メッシュ情報の読み込み"
        GD.InitialDirectory = "\\fileserver.example\share\llsmap\共通メッシュ\"
        GD.FileName = "Mesyu.dat"
        GD.Filter = "dat ファイル (*.dat)|*.dat;*.log|すべてのファイル|*.*"

        If GD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Name = InStr(GD.FileName, GD.FileName) 'ファイル名が長い（パス付）

            FileOpen(56, GD.FileName, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            Try

            ' File layout, in order: MColMax at byte 1, then Mcol, MDTMax, MesyuNo, MesyuDT, a
            ' name string and a Short. FileGet fills an array only to its current size, so each
            ' ReDim must come before its read and must use the count just read.
            FileGet(56, MColMax, 1)
            ReDim Mcol(Math.Abs(MColMax))
            FileGet(56, Mcol)
            FileGet(56, MDTMax)
            ReDim MesyuNo(MDTMax)
            ReDim MesyuDT(MDTMax, 1)
            FileGet(56, MesyuNo)
            FileGet(56, MesyuDT)
            ' Seek gives the byte position after the arrays. It is taken before the name is read
            ' so the following Short can be located from it.
            Kensu = Seek(56)
            ' The 40-space buffer sizes the string read at the current position (record -1). Only
            ' its first 20 characters are kept.
            MDTName = Space(40)
            FileGet(56, MDTName, -1)
            MDTName = Mid(MDTName, 1, 20)
            ' The offset grows by the Shift-JIS byte count, not the character count. Example: 20
            ' characters with 5 double-byte ones add 25 bytes.
            Kensu = Kensu + System.Text.Encoding.GetEncoding("shift-jis").GetByteCount(MDTName)

            FileGet(56, Dummy, Kensu)
            Finally
                FileClose(56)
            End Try

            ' A negative value encodes a fraction. Example: -4 gives Kyori = 0.25, while a
            ' positive value is used as it is.
            If Dummy < 0 Then
                Kyori = (-1 / Dummy)
            Else
                Kyori = Dummy
            End If

            HosyuV.Enabled = True
            MesyuJyo(0).Enabled = True
            MesyuJyo(0).Checked = True
            MesyuJyo(1).Enabled = True

            If MesyuJyo(0).Checked = True Then
                Dim G, R, B, C As Short 'これはカラー
                ' CC holds one entry per legend row. The colour formula divides by at least 1, so
                ' zero gives a single row.
                Dim CC(System.Math.Abs(MColMax)) As Integer
                Dim CN As Integer = System.Math.Max(1, System.Math.Abs(MColMax))
                For C = 0 To System.Math.Abs(MColMax)
                    ' The angle runs from 0 to about π across the legend rows. C = 0 gives B = 256
                    ' (RGB caps it at 255), G = 0 and R = 0, which is blue. The middle row gives
                    ' about B 128, G 255, R 128. C = CN gives red.
                    B = (System.Math.Cos(C / CN * 3.14) + 1) * &H80
                    G = System.Math.Sin(C / CN * 3.14) * 256
                    R = (System.Math.Cos(C / CN * 3.14) - 1) * -&H80
                    CC(C) = RGB(R, G, B)
                Next

                Picture3.Visible = True
                Picture3.Image = Nothing
                ' The legend sits at the bottom-right of the client area. Its height is 12 px per
                ' row plus 30, so the title and every row fit.
                Picture3.Top = Me.ClientRectangle.Height - (System.Math.Abs(MColMax) * 12 + 30)
                Picture3.Left = Me.ClientRectangle.Width - 80
                Picture3.Width = 80
                Picture3.Height = System.Math.Abs(MColMax) * 12 + 30
                TextOut_H(Picture3, 3, 0, MDTName, System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))

                For C = 0 To System.Math.Abs(MColMax)
                    ' Each row draws a coloured square and its Mcol label at y = C * 12 + 12,
                    ' below the title drawn at y = 0.
                    TextOut_H(Picture3, 2, C * 12 + 12, "■", System.Drawing.ColorTranslator.FromOle(CC(C)))
                    TextOut_H(Picture3, 15, C * 12 + 12, Mcol(C), System.Drawing.ColorTranslator.FromOle(CC(C)))
                Next
                Call JyusouHyouji()
            End If
        End If
    End Sub

    Public Sub KaiCol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles KaiCol.Click
        Dim Index As Short = KaiCol.GetIndex(eventSender)
        ' This works like a radio group. The previously stored KaiColor item is unchecked before
        ' the new index replaces it.
        KaiCol(KaiColor).Checked = False
        KaiCol(Index).Checked = True
        KaiColor = Index
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Picture1.Image = Nothing
        ' Frame5 appears when the colour index is 3 or higher, or when HihCol is between 3 and 7.
        ' It gets focus for input into Text2.
        If Index >= 3 Or (HihCol >= 3 And HihCol <= 7) Then
            Frame5.Visible = True
            Text2.Focus()
        Else
            Frame5.Visible = False
        End If
        フレーム()
        Call JyusouHyouji()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Public Sub KaiNohyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles KaiNohyo.Click
        ' Turning the numbers on draws them over the current image with KaiNoPr. Turning them off
        ' clears Picture1 and redraws the whole map.
        If KaiNohyo.Checked = False Then
            KaiNohyo.Checked = True
            KaiNoPr()
            Picture1.Refresh()
        Else
            KaiNohyo.Checked = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Picture1.Image = Nothing
            Call JyusouHyouji()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub
    Public Sub Kei_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Kei.Click
        Dim Index As Short = Kei.GetIndex(eventSender)
        ' The Command14 caption follows the selected mode. Indexes 2 to 4 also set GroupBox1.Tag
        ' to -1.
        If Index = 0 Then
            Command14.Text = "携帯URL"
        ElseIf Index = 1 Then
            Command14.Text = "Google"
        ElseIf Index = 2 Then
            Command14.Text = "ｽﾄﾘｰﾄﾋﾞｭｰ"
            GroupBox1.Tag = -1
        ElseIf Index = 3 Then
            Command14.Text = "付箋登録"
            GroupBox1.Tag = -1
        ElseIf Index = 4 Then
            Command14.Text = "住所取得"
            GroupBox1.Tag = -1
        End If

        ' Mode 3 needs SitenCx to be non-zero. When it is zero, only the message shows, but the
        ' caption set above stays.
        If Index = 3 And SitenCx = 0 Then
            MsgBox("付箋は登録する支店を選択する必要があります。" & vbCr & vbLf & "「停電」メニューの「支店」で登録する支店を選択してください。")
        Else
            If Kei(Index).Checked = True Then
                Kei(Index).Checked = False
                Command14.Visible = False
                Shape3.Visible = False
            Else
                Kei(Index).Checked = True
                Command14.Visible = True
                ' Checking a mode shows Command14 and moves Shape3 to Picture1's centre. The
                ' unchecked partner is (Index + 1) Mod 2. Example: Index 3 unchecks item 0, and
                ' Index 4 unchecks item 1.
                Call Shape3_Mov(CShort(Picture1.Width / 2), CShort(Picture1.Height / 2), True)
                Kei(((Index + 1) Mod 2)).Checked = False
            End If
        End If
    End Sub


    Public Sub KeikakuTeiden_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    '指定範囲
    Public Sub Kisuu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Kisuu.Click
        Dim Index As Short = Kisuu.GetIndex(eventSender)
        Dim i As Short

        If Kisuu(Index).Checked = False Then
            ' Items 0 to 2 are cleared here. Item 2 is mirrored by Kisuu2.
            For i = 0 To 2
                Kisuu(i).Checked = False
            Next i
            Kisuu2.Checked = False
            Kisuu(Index).Checked = True
            If Index = 2 Then Kisuu2.Checked = True

            Frame8.Visible = True
            Kisuu(((Index + 1) Mod 2)).Checked = False
            Frame8.Height = 50
            ' Frame8.Tag keeps which range mode opened the frame.
            Frame8.Tag = Index

            If Index = 0 Then
                Frame8.Text = "指定範囲設備カウント"
            ElseIf Index = 1 Then
                Label13.Visible = False
                Text7.Visible = False
                Command6(1).Visible = False

                Command13(2).Visible = False
                Command13(0).Visible = False
                Command13(1).Visible = True
                Command13(3).Visible = True
                Frame8.Text = "指定範囲低圧遊休登録"
            ElseIf Index = 2 Then
                Frame8.Text = "指定範囲停電設定"
                ' These click handlers are called only when the item is not already checked.
                If Hih.Checked = False Then Hih_Click(Hih, New System.EventArgs())
                If Fuka.Checked = False Then Fuka_Click(Fuka, New System.EventArgs())


                Label13.Visible = False
                Text7.Visible = False
                Command6(1).Visible = False

                Command13(2).Visible = False
                Command13(0).Visible = True
                Command13(1).Visible = True

                ' Command13(3) is shown in mode 2 only when Frame5 is visible and Text2 holds
                ' exactly 6 characters.
                If Frame5.Visible = True And Len(Text2.Text) = 6 Then
                    Command13(3).Visible = True
                End If
            End If
        Else
            Kisuu(Index).Checked = False
            If Index = 2 Then Kisuu2.Checked = False
            Frame8.Visible = False
            ' Unchecking hides the frame and runs Command8(2)'s click handler.
            Command8_Click(Command8(2), New System.EventArgs())
        End If

        ' The ten Line3 markers are hidden on both paths.
        For i = 0 To 9
            Line3(i).Visible = False
        Next i
        フレーム()
    End Sub
    Public Sub Kisuu2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Kisuu2.Click
        ' The second menu item always routes through Kisuu(2), so the two stay in step through
        ' Kisuu_Click.
        Kisuu_Click(Kisuu(2), New System.EventArgs())
    End Sub
    Public Sub KNoJp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles KNoJp.Click
        ' ENo follows Frame3's visibility. The HeimenXY input is closed before Frame6 is toggled,
        ' and Text3 is cleared each time the frame opens.
        ENo.Checked = Frame3.Visible
        HeimenXY.Checked = False
        Frame10.Visible = False
        If Frame6.Visible = False Then
            Frame6.Visible = True
            KNoJp.Checked = True
            Text3.Text = ""
            Text3.Focus()
        Else
            Frame6.Visible = False
            KNoJp.Checked = False
        End If
        フレーム()
    End Sub
    Public Sub L_Al_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles L_Al.Click
        If L_Al.Checked = False Then
            L_Al.Checked = True
        Else
            L_Al.Checked = False
        End If
        HiLoPr()
    End Sub
    Private Sub Label5_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label5.DoubleClick
        Dim Index As Short = Label5.GetIndex(eventSender)
        ' Only label 34 reacts. The LoSiz entry to change is indexed by Label5(199).Tag.
        If Index <> 34 Then Exit Sub

        If InStr(Label5(199).Text, "F:") = 0 And YouQ.Checked = True Then
            ' Xor flips bit &H1000 in place, so a second double-click restores it. Example: 5
            ' becomes &H1005, then 5 again.
            LoSiz(CInt(Label5(199).Tag)) = (LoSiz(CInt(Label5(199).Tag)) Xor &H1000)
            HiLoPr()
        End If
    End Sub

    'Label5ドラッグ時
    Private Sub Label5_DragOver(ByRef Index As Short, ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single, ByRef State As Short)
    End Sub
    'Label5ドラッグ開始時
    Dim L5T As Integer
    ''' <summary>
    ''' L5T and L5L hold the mouse point inside the label at the moment the left button was pressed.
    ''' MouseMove measures the drag from this point.
    ''' </summary>
    Dim L5L As Integer
    Private Sub Label5_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label5.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim Index As Short = Label5.GetIndex(eventSender)

        If Button <> 1 Then Exit Sub
        L5T = CInt(Y)
        L5L = CInt(X)
    End Sub
    Private Sub Label5_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label5.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim Index As Short = Label5.GetIndex(eventSender)

        If Button <> 1 Then Exit Sub

        ' The label moves by the pointer's distance from the press point divided by 15. Example:
        ' pressed at Y = 30 and moved to Y = 60 gives Top + 2.
        Label5(Index).Top = Label5(Index).Top - (L5T - Y) / 15
        Label5(Index).Left = Label5(Index).Left - (L5L - X) / 15
    End Sub
    Public Sub LB4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LB4.Click
        NGR_Click(NGR, New System.EventArgs())
    End Sub
    Public Sub LB5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LB5.Click
        ' This does the same bit flip as the double-click on label 34, but it tests LB5's own text
        ' for "F:".
        If InStr(LB5.Text, "F:") = 0 And YouQ.Checked = True Then
            LoSiz(CInt(Label5(199).Tag)) = (LoSiz(CInt(Label5(199).Tag)) Xor &H1000)
            HiLoPr()
        End If
    End Sub
    Public Sub MapBic_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MapBic.Click
        Dim Index As Short = MapBic.GetIndex(eventSender)
        Dim OldCx, OldCy As Short
        OldCx = MapSizX
        OldCy = MapSizY
        If MapSizX > 0 Then
        End If

        ' Each index sets a fixed map size and centres xPo/yPo on it. Only the chosen item is left
        ' checked.
        If Index = 0 Then
            MapSizX = 1100
            MapSizY = 800
            MapBic(0).Checked = True
            MapBic(1).Checked = False
            MapBic(2).Checked = False
            MapBic(3).Checked = False

            xPo = (MapSizX / 2)
            yPo = (MapSizY / 2)

        ElseIf Index = 1 Then
            MapSizX = 1600
            MapSizY = 1200
            MapBic(1).Checked = True
            MapBic(0).Checked = False
            MapBic(2).Checked = False
            MapBic(3).Checked = False
            xPo = (MapSizX / 2)
            yPo = (MapSizY / 2)

        ElseIf Index = 2 Then
            MapSizX = 2400
            MapSizY = 1800
            MapBic(2).Checked = True
            MapBic(0).Checked = False
            MapBic(1).Checked = False
            MapBic(3).Checked = False
            xPo = (MapSizX / 2)
            yPo = (MapSizY / 2)
        ElseIf Index = 3 Then
            MapSizX = 4000
            MapSizY = 2400
            MapBic(3).Checked = True
            MapBic(2).Checked = False
            MapBic(0).Checked = False
            MapBic(1).Checked = False
            xPo = (MapSizX / 2)
            yPo = (MapSizY / 2)
        End If

        ' The old image is redrawn centred in the new bitmap. The offset is (new - old) / 2.
        ' Example: 1600x1200 to 1100x800 gives (-250, -200), so the old centre stays at the
        ' centre.
        If OldCx > 0 And Google.Panl_ST Then
            '小さくする時は
            Dim bmp As New Bitmap(MapSizX, MapSizY)
            Dim g As Graphics = Graphics.FromImage(bmp)
            Dim ptb As Image = Panel1.BackgroundImage

            Panel1.Width = MapSizX + 4
            Panel1.Height = MapSizY + 4

            OldCx = (OldCx - MapSizX) / -2
            OldCy = (OldCy - MapSizY) / -2

            If ptb IsNot Nothing Then g.DrawImage(ptb, OldCx, OldCy, ptb.Width, ptb.Height)

            If ptb IsNot Nothing Then ptb.Dispose()
            g.Dispose()

            Panel1.BackgroundImage = bmp
            Panel1.Refresh()

            ' A negative offset means the map shrank, and a full JyusouHyouji runs. Otherwise
            ' O_G3D is reset and Hyouji redraws.
            If OldCx < 0 Then
                Call JyusouHyouji()
            Else
                Google.O_G3D = 0
                Call Hyouji()
            End If
        Else
            ' When there is no earlier size or Panl_ST is false, the panel is resized and its
            ' background dropped without a redraw here.
            Panel1.Width = MapSizX + 4
            Panel1.Height = MapSizY + 4
            Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
            Panel1.BackgroundImage = Nothing
        End If

        ' The panel is centred in the client area with margins of 7 and 50. Example: client width
        ' 1000 and panel width 1104 give Left = 7 - 48.5, about -41.
        Panel1.Left = 7 - ((Panel1.Width - Me.ClientRectangle.Width - 7) / 2)
        Panel1.Top = 50 - ((Panel1.Height - Me.ClientRectangle.Height + 50) / 2)

        PictureBox1.Left = ((Me.Width) / 2) - 80 - Panel1.Left
        PictureBox1.Top = (Me.Height) - 60 - Panel1.Top
        PictureBox2.Left = ((Me.Width) / 2) - 80 - Panel1.Left
        PictureBox2.Top = (Me.Height) - 60 - Panel1.Top

        Label17.Left = (Me.Width) - 200 - Label17.Width - Panel1.Left
        Label17.Top = (Me.Height) - 50 - Panel1.Top

    End Sub
    Public Sub MapCol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MapCol.Click
        Dim Index As Short = MapCol.GetIndex(eventSender)
        ' The previous MapColor item is unchecked before the index is replaced, so only one colour
        ' stays checked.
        MapCol(MapColor).Checked = False
        MapColor = Index
        MapCol(MapColor).Checked = True
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim OMS As Short = MapSiz
        ' OMS keeps the size from before the increment, which happens when MapSvNo is 3. Hyouji2
        ' receives that old value, and JyusouHyouji and G_GIS then run on the new MapSiz.
        If MapSvNo = 3 Then MapSiz = MapSiz + 1
        Hyouji2(OMS)
        Call JyusouHyouji()
        Dim vv As Short
        vv = G_GIS()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
End Class
