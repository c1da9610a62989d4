' Event handlers and loaders for one partial piece of Form2. They read, add up and save a
' four-layer integer grid from binary files. They switch the selected branch, which resets counts
' and reloads that branch's data in a fixed order. They load tower, route and SVR data on demand
' into shared arrays, and they clean up numeric text typed into the input boxes. Most menu toggles
' flip a Checked flag, clear Picture1.Image and then call JyusouHyouji, so drawing is driven by
' form-level flags and arrays. The file number 3 is reused by the mesh load and save paths, and
' the loaders use 56 and 57, so each handler closes its number before another handler needs it.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index 0 replaces the grid with the chosen file, and any other index adds the file onto the
    ''' grid already held. For example, a cell at 5 plus a file cell at 7 gives 12, and if
    ''' RaiMesyuMax for that layer was 10 it becomes 12.
    ''' </summary>
    Sub RaiMesyuGet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RaiMesyuGet.Click
        Dim Index As Short = RaiMesyuGet.GetIndex(eventSender)
        Dim KRm(,,) As Integer
        Dim N As Integer
        Dim p As Integer
        Dim myReader As New System.Windows.Forms.OpenFileDialog() '１４

        myReader.Title = "雷メッシュ読み込み"
        myReader.Filter = "すべてのファイル (*.*)|*.*|" & "メッシュファイル (*.mes)|*.mes"
        If myReader.ShowDialog() = Windows.Forms.DialogResult.OK Then

            If Index = 0 Then '元ファイル
                ' ReDim without Preserve drops the previous grid. Both the header maximum and the
                ' grid are then read, in the same order RaiMesyuPut_Click writes them.
                ReDim RaiMesyu(570, 522, 3)
                RaiM.Enabled = True
                RaiMesyuPut.Enabled = True
                FileOpen(3, myReader.FileName, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                FileGet(3, RaiMesyuMax)
                RaiMesyuFile(3, RaiMesyu, False)
                FileClose(3)
            Else
                ' KRm is a scratch grid of the same shape. RaiMesyu is expected to hold a grid
                ' already, because the loop below indexes it directly.
                ReDim KRm(570, 522, 3)
                RaiM.Enabled = True
                RaiMesyuPut.Enabled = True
                FileOpen(3, myReader.FileName, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                ' This read replaces RaiMesyuMax with the added file's header values. The loop
                ' then raises each layer's maximum wherever a summed cell is larger.
                FileGet(3, RaiMesyuMax)
                RaiMesyuFile(3, KRm, False)
                FileClose(3)
                '雷密度積算
                N = 0
                ' Both loops are post-tested, so cells 0..560 by 0..512 are visited, with all four
                ' layers at each cell.
                Do
                    p = 0
                    Do
                        For S As Short = 0 To 3
                            RaiMesyu(N, p, S) = RaiMesyu(N, p, S) + KRm(N, p, S)
                            '最大値
                            If RaiMesyuMax(S) < RaiMesyu(N, p, S) Then RaiMesyuMax(S) = RaiMesyu(N, p, S)
                        Next S
                        p = p + 1
                    Loop Until p > 512
                    N = N + 1
                Loop Until N > 560
            End If
        End If
    End Sub

    Sub RaiMesyuPut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RaiMesyuPut.Click
        Dim fnm As String
        Dim Writer As New System.Windows.Forms.SaveFileDialog()

        Writer.Title = "雷メッシュ保存"
        Writer.Filter = "すべてのファイル (*.*)|*.*|" & "メッシュファイル (*.mes)|*.mes"
        If Writer.ShowDialog() = DialogResult.OK Then
            ' With no dot in the name, ".mes" is appended. Otherwise the name is cut at its first
            ' dot, so "a.b.txt" is saved as "a.mes" in the same folder.
            If InStr(Path.GetFileName(Writer.FileName), ".") = 0 Then
                fnm = Writer.FileName & ".mes"
            Else
                fnm = Path.Combine(Path.GetDirectoryName(Writer.FileName), Mid(Path.GetFileName(Writer.FileName), 1, InStr(Path.GetFileName(Writer.FileName), ".") - 1) & ".mes")
            End If
            FileOpen(3, fnm, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
            ' The write order is the header maximum first and then the grid. RaiMesyuGet_Click
            ' reads back in that same order.
            FilePut(3, RaiMesyuMax)
            RaiMesyuFile(3, RaiMesyu, True)
            FileClose(3)

        End If
    End Sub

    Sub RaiMn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RaiMn.Click

        ' Toggles the check by hand. Picture1 is then emptied so JyusouHyouji starts from a blank
        ' image.
        If RaiMn.Checked = False Then
            RaiMn.Checked = True
        Else
            RaiMn.Checked = False
        End If
        Picture1.Image = Nothing
        JyusouHyouji()
    End Sub

    ''' <summary>
    ''' RaiMs items 0 to 7 act like one choice group that can also be cleared. RaiMsSel stores Index
    ''' + 1, so 0 means nothing is selected.
    ''' </summary>
    Sub RaiMs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RaiMs.Click
        Dim Index As Short = RaiMs.GetIndex(eventSender)
        Dim wJi(20) As Integer
        Dim N As Integer

        ' Clicking the already checked item unchecks it, hides Picture3 and shows whichever of
        ' Picture2_0 and Picture2_1 matches the GColor choice.
        If RaiMs(Index).Checked = True Then '選択済の場合
            RaiMs(Index).Checked = False
            If GColor(0).Checked = True Then '色分けなしの時
                Picture3.Visible = False
                Picture2_0.Visible = True
            ElseIf GColor(1).Checked = True Then '色分けありの時
                Picture3.Visible = False
                Picture2_1.Visible = True
            End If
            RaiMsSel = 0
        Else
            ' Unchecks all eight items before checking the clicked one, so at most one stays
            ' checked.
            For N = 0 To 7
                RaiMs(N).Checked = False
            Next N
            RaiMs(Index).Checked = True
            '
            Picture2_0.Visible = False
            Picture2_1.Visible = False
            '
            RaiMsSel = Index + 1
        End If
        Picture1.Image = Nothing
        JyusouHyouji()
    End Sub

    ''' <summary>
    ''' Index 0 clears HiChk and KeiSiten. Any other index sets HiChk to 1, picks a folder into
    ''' HiPas and sets a group code in KeiSiten.
    ''' </summary>
    Sub Sitn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sitn.Click
        Dim Index As Short = Sitn.GetIndex(eventSender)
        If Index = 0 Then
            HiChk = 0
            KeiSiten = 0
        Else
            HiChk = 1
            Select Case Index
                Case 1 '旭川支店-拡張 220922
                    HiPas = "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報\旭川支店"
                    KeiSiten = 2
                Case 2 '北見支店-拡張 220922
                    HiPas = "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報\北見支店"
                    KeiSiten = 2
                Case 3 '札幌支店
                    HiPas = "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報\札幌支店"
                    KeiSiten = 3
                Case 4 '岩見沢支店-拡張 220922
                    HiPas = "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報\岩見沢支店"
                    KeiSiten = 3
                Case 5 '小樽支店-拡張 220922
                    HiPas = "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報\小樽支店"
                    KeiSiten = 3
                Case 6 '釧路支店 :+
                    HiPas = "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報\釧路支店"
                    KeiSiten = 4
                Case 7 '帯広支店
                    HiPas = "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報\帯広支店"
                    KeiSiten = 4
                Case 8 '室蘭支店
                    HiPas = "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報\室蘭支店"
                    KeiSiten = 5
                Case 9 '苫小牧支店
                    HiPas = "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報\苫小牧支店"
                    KeiSiten = 5
                Case 10 '函館支店-拡張 220922
                    HiPas = "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報\函館支店"
                    KeiSiten = 6
            End Select
            ' Siten is the group code shifted by two. For example, Index 3 gives KeiSiten 3, Siten
            ' 1 and St36 2.
            Siten = KeiSiten - 2
            If Index > 0 Then
                St36 = Index - 1
            Else
                St36 = S36Cx()
            End If
            '
            If InStr(SVDir, "\\fileserver.example\2pub\pub") > 0 Then '社内 220922
            ElseIf InStr(My.Application.Info.DirectoryPath, "\\") > 0 Then '2pubフォルダの時 220922
            End If
        End If

        ' In "-G" mode, or when the command line contains "F", HiPas is replaced by a local
        ' "teiden" folder under MyDir. With a branch chosen, a numbered subfolder Index - 1 is
        ' used, and each folder is created when missing.
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            HiPas = MyDir & "\teiden"
            If Dir(HiPas, FileAttribute.Directory) = "" Then
                MkDir(HiPas)
            End If
            If HiChk > 0 Then
                If Index > 0 Then
                    HiPas = HiPas & "\" & CStr(Index - 1)
                End If
                If Dir(HiPas, FileAttribute.Directory) = "" Then
                    MkDir(HiPas)
                End If
            End If
        End If
        ' Reloading happens only when the selection changes. Clicking the current item again keeps
        ' all loaded data.
        If SitenCx <> Index Then
            ' Counters are zeroed so data from the previous selection is not shown or summed.
            ' Clearing SVRDtN forces SVR_Click to read SVRN.dat again from the new folder.
            FusnN = -2 '移設していない場合 <- 2005/01/31
            TyousonN = 0
            TeiFedSu = 0
            TeidenXY(0) = 0
            TeidenXY(1) = 0
            SVRDtN = 0
            SisenN = 0
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            HiDtn = 0
            KaiDtn = 0
            ArDtN = 0
            TrDtN = 0
            LoDtn = 0
            FkDtcn = 0
            EDtN = 0
            Lo200N = 0 'ASC(2001/02/28)
            'add-0**(2000/02/09)*****
            Lo95N = 0
            HiAr.Checked = False
            HiTr.Checked = False
            SVR.Checked = False
            HiLo.Checked = False
            Earth.Checked = False
            SQToolStripMenuItem.Checked = False ' 2019/02/26 + SQ
            SQToolStripMenuItem1.Checked = False ' 2020/09/17 + SQ
            TeiFedSu = 0

            ' The old item is unchecked before SitenCx moves. The new one is checked only after
            ' every load has run.
            Sitn(SitenCx).Checked = False
            SitenCx = Index
            ' The loaders run in this order, and the summary and time-series steps follow them.
            ' The success flags returned by WCPLood and KeiLood are not checked before going on.
            KouLood() '高圧線データの読込
            KaiLood_N() '解列データの読込
            FukaLood() '付加物データの読込
            ZureLood() '座標補正ファイルの読込
            Dim success As Boolean
            success = WCPLood() '配電設備管理情報の読込
            success = KeiLood() '系統データの読込
            '地中管路＆MHの時
            If 地中管路ToolStripMenuItem.Checked = True Then
                地中管路ToolStripMenuItem.Checked = False
                地中管路ToolStripMenuItem_Click(地中管路ToolStripMenuItem, New System.EventArgs())
            End If
            ' As with the menu item above, the check is cleared and the click handler is called
            ' again. The handler then runs from the unchecked state against the newly loaded data.
            If マンホールハンドホールToolStripMenuItem.Checked = True Then
                マンホールハンドホールToolStripMenuItem.Checked = False
                マンホールハンドホールToolStripMenuItem_Click(マンホールハンドホールToolStripMenuItem, New System.EventArgs())
            End If
            '配電線系統推定
            停電集計()
            時系列処理()
            Picture1.Image = Nothing
            ' Optional layers are reloaded only when their menu items are checked.
            If FusenMe.Checked = True Then '芯線探査&支線支柱
                FusenLoed() '芯線探査データの読込
            End If
            If 支線支柱ToolStripMenuItem.Checked = True Then
                SisenLood() '支線支柱ファイルの読込
                K_SisenLood()
            End If
            JyusouHyouji()
            Sitn(SitenCx).Checked = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    '=== 20200916 追加 ===
    Sub SoudenLood()
        '送電線改修-2020/10/02
        Dim KanDRKa As Integer
        ' The wait cursor is not reset here. Souden_Click resets it after drawing.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        '社内メールアドレス変更に伴い、この部分を全員リモートアクセスに対応 220922
        Dim DefltPas As String
        ' The base folder depends on 全社外 and on where the program runs. An SoChk of 1 then
        ' overrides it with SoPas, and "-G"/"F" mode overrides everything with the local teiden
        ' folder.
        If 全社外 < 1 Then
            DefltPas = "\\10.127.252.69\map\" ' 172.**
        Else '全員先行対応
            If InStr(My.Application.Info.DirectoryPath, "172.") > 0 Then
                DefltPas = "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報\"
            ElseIf InStr(My.Application.Info.DirectoryPath, "\2pub\") > 0 Then
                DefltPas = My.Application.Info.DirectoryPath & "\"
                ' While running from a folder containing "\2pub\", one specific SoPas value turns
                ' SoChk off, so the program folder is used instead.
                If SoChk = 1 And SoPas = "\\172.18.245.96\map" Then
                    SoChk = 0
                End If
            Else
                DefltPas = "\\fileserver.example\2pub\pub\1285000_総合研究所\1650350_ネットワーク技術\配電\llsmap\停電情報\"
            End If
        End If
        If SoChk = 1 Then
            DefltPas = SoPas & "\"
        End If

        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            G_Open(0, "TetouW.dat")
            DefltPas = MyDir & "\teiden\"
        End If
        FileOpen(57, DefltPas & "TetouW.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        Try
        ' Counts are read first and the arrays are sized from them before being filled. FileGet
        ' fills an array to its current size, so this order must match the file layout exactly.
        FileGet(57, KanDtN) '幹線の本数
        FileGet(57, TetoN) 'シート有の配電線数
        ReDim KansenMei(KanDtN)
        ReDim KansenSu(KanDtN)
        ReDim Dt(2, TetoN)
        ReDim TeHDt(TetoN, 1)
        FileGet(57, KansenMei)
        FileGet(57, KansenSu)
        FileGet(57, Dt)
        '↓S支線    送電線用
        FileGet(57, SSN) '心線数
        ReDim SSDt(1, SSN)
        ReDim SSName(SSN)
        FileGet(57, SSDt)
        FileGet(57, SSName)
        FileGet(57, TeHDt)
        Finally
            FileClose(57)
        End Try

        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            G_Open(0, "SoKanro.dat")
        End If
        ' SoKanro.dat is optional. When it is missing, the route arrays keep their earlier
        ' contents and the 地中 menu item is not enabled.
        If Dir(DefltPas & "SoKanro.dat") <> "" Then '送電線幹線の読込
            FileOpen(56, DefltPas & "SoKanro.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            '↑FileOpen最小の空ファイル(2バイト)を禁止
            KanDRKa = LOF(56)
            ' A file shorter than two bytes is treated as empty, and the code jumps past the
            ' reads.
            If KanDRKa < 2 Then GoTo L0
            FileGet(56, KanroMeiN) '送電線幹線名の個数
            FileGet(56, KanroN) '範囲内のルートの本数
            ReDim KanroMei(KanroMeiN)
            ReDim KanroSu(KanroMeiN)
            FileGet(56, KanroMei)
            FileGet(56, KanroSu)
            ReDim KanroDt(KanroN, 2)
            FileGet(56, KanroDt)
            FileClose(56)
            '送電線改修
            地中ToolStripMenuItem.Checked = False
            地中ToolStripMenuItem.Enabled = True
            '送電線改修 + KanroN
        End If
        ' Any pending error is cleared. File 56 is closed at L0 on both the normal path and the
        ' short-file path.
        Err.Clear()
L0:
        FileClose(56)
    End Sub

    '=== 20200916 追加 ===
    Sub Souden_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Souden.Click
        ' Unchecking clears the image, redraws, and unchecks and disables the 地中 item. Checking
        ' reloads the files every time and then draws through Soudensen.
        If Souden.Checked = True Then
            Picture1.Image = Nothing
            Souden.Checked = False '鉄塔通過表示
            JyusouHyouji()
            '
            地中ToolStripMenuItem.Checked = False
            地中ToolStripMenuItem.Enabled = False
            '
        Else
            Souden.Checked = True '鉄塔通過表示
            SoudenLood()
            Soudensen()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            TetuNo(0).Enabled = True
        End If
    End Sub

    Sub SVR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SVR.Click
        '送電線改修 +++
        If SVR.Checked = True Then
            SVR.Checked = False
            Picture1.Image = Nothing
        Else
            SVR.Checked = True
            Dim n As Short
            ' Below scale 4 a warning is shown, but the item stays checked and loading continues.
            If MapSiz < 4 Then
                n = MsgBox("SVRの表示は『1/10万』以上です。", , "表示サイズの確認")
            End If
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            On Error GoTo L0
            ' SVRN.dat is read only while SVRDtN is 0, so later toggles reuse the arrays already
            ' loaded. The file is taken from HiPas when a branch is selected, and from DefltPas
            ' otherwise.
            If SVRDtN = 0 Then
                Dim MyPass As String
                If HiChk = 1 Then
                    MyPass = HiPas & "\"
                Else
                    MyPass = DefltPas & "\"
                End If

                If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                    G_Open(SitenCx, "SVRN.dat")
                End If
                FileOpen(56, MyPass & "SVRN.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                FileGet(56, SVRDtN)
                ReDim S_Syu(SVRDtN)
                ReDim S_No(SVRDtN)
                ' SVRxy holds two coordinates per record starting at index 1. For example, SVRDtN
                ' 3 gives SVRxy(7), which is eight elements.
                ReDim SVRxy(1 + 2 * SVRDtN)
                ReDim SVRYo(SVRDtN)
                ReDim SVRFedNo(SVRDtN) '2019/8/2 + SVRFedNo
                ReDim S_Ukb(SVRDtN) '送電線改修 +
                ReDim S_Kbn(SVRDtN) '送電線改修 +
                ' The read order must match the file layout. Note that SVRFedNo is read before
                ' SVRYo.
                FileGet(56, S_Syu)
                FileGet(56, S_No)
                FileGet(56, SVRxy)
                FileGet(56, SVRFedNo) '2019/8/2 + SVRFedNo
                FileGet(56, SVRYo)
                FileGet(56, S_Ukb)
                FileGet(56, S_Kbn) '送電線改修 +
                FileClose(56)
            End If
            Err.Clear()
            ' A count of 0 is handled like a failed read.
            If SVRDtN = 0 Then GoTo L0
            On Error GoTo 0
            If SVR.Checked = True And MapSiz >= 4 Then
            End If
            JyusouHyouji()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
' On a read error or empty data, file 56 is closed, SVRDtN goes back to 0 so the next click
' retries, and the user is told to check the data path.
L0:
            FileClose(56)
            SVRDtN = 0
            Me.Cursor = System.Windows.Forms.Cursors.Default
            n = MsgBox("SVRデータ(SVR.dat)が見つかりません。" & Chr(13) & "設定で配電線データのパスを確認してください。", , "ファイルの確認")
            Err.Clear()
        End If
    End Sub

    Sub TeiReSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TeiReSet.Click
        Dim KanSRKa As Short
        KanSRKa = MsgBox("停電戸数時系列データを初期化します。" & Chr(13) & "実行してよろしいですか？", MsgBoxStyle.OkCancel, "初期化の確認")
        ' MsgBox returns 1 for OK. Only the time-series counters and the two TeidenXY values are
        ' cleared.
        If KanSRKa = 1 Then
            TeiFedSu = 0
            TeidenXY(0) = 0
            TeidenXY(1) = 0
        End If
    End Sub

    Sub TetuNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TetuNo.Click
        Dim Index As Short = TetuNo.GetIndex(eventSender)
        ' Checking draws through Soudensen and enables item 1. Unchecking clears the image and
        ' redraws the layers.
        If TetuNo(Index).Checked = False Then
            TetuNo(Index).Checked = True
            Soudensen()
            TetuNo(1).Enabled = True '送電線改修 + 1
        Else
            TetuNo(Index).Checked = False
            Picture1.Image = Nothing '5/18
            JyusouHyouji()
        End If
    End Sub

    ''' <summary>
    ''' Text1(0) and Text1(1) take six-character codes. Assigning Text here raises TextChanged
    ''' again, and the shortened values keep that re-entry from repeating this work.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        Dim Index As Short = Text1.GetIndex(eventSender)
        Dim wsta As Short
        wsta = Text1(Index).SelectionStart
        ' A pasted code of 12 or more characters is split. With "123456-789012" the dash is at
        ' position 7, so Text1(1) gets "789012" and Text1(0) gets "123456". Without a dash, the
        ' six characters from position 7 are used, and both parts become narrow width.
        If Index = 0 And Len(Text1(0).Text) >= 12 Then
            If InStr(Text1(0).Text, "-") = 7 Or InStr(Text1(0).Text, "－") = 7 Then
                Text1(1).Text = StrConv(Mid(Text1(0).Text, 8, 6), vbNarrow)
            Else
                Text1(1).Text = StrConv(Mid(Text1(0).Text, 7, 6), vbNarrow)
            End If
            Text1(0).Text = StrConv(Mid(Text1(0).Text, 1, 6), vbNarrow)
            DNoPoint()
            Command2.Focus()
        Else
            ' Enter ends the field. Text before the carriage return is kept. A leading CR alone
            ' empties the box, and otherwise the first two characters are dropped. Focus then
            ' moves to the other box, and the lookup runs after Text1(1).
            If InStr(Text1(Index).Text, vbCr) > 0 Then
                If InStr(Text1(Index).Text, vbCr) > 1 Then
                    Text1(Index).Text = StrConv(Mid(Text1(Index).Text, 1, InStr(Text1(Index).Text, vbCr) - 1), vbNarrow)
                Else
                    If Len(Text1(Index).Text) = 1 Then
                        Text1(Index).Text = ""
                    Else
                        Text1(Index).Text = StrConv(Mid(Text1(Index).Text, 3), vbNarrow)
                    End If
                End If
                Text1(((Index + 1) Mod 2)).Focus()
                If Index = 1 Then
                    DNoPoint()
                End If
            Else
                ' Once the caret reaches six, the text is cut to six characters and focus moves
                ' on. In Text1(1) this also runs DNoPoint.
                If Text1(Index).SelectionStart >= 6 Then
                    Text1(Index).Text = Mid(Text1(Index).Text, 1, 6)
                    If Index = 0 Then
                        Text1(1).Focus()
                    Else
                        DNoPoint()
                        Command2.Focus()
                    End If
                End If
                ' Past six characters, the character just after the caret is removed, so typing
                ' overwrites. For example, typing 9 into "123456" at caret 3 gives "1239456" with
                ' wsta 4, which becomes "1239" + "56" = "123956".
                If Len(Text1(Index).Text) > 6 Then
                    Text1(Index).Text = Mid(Text1(Index).Text, 1, wsta) & Mid(Text1(Index).Text, wsta + 2, 6 - wsta)
                    Text1(Index).SelectionStart = wsta
                End If
            End If
        End If
    End Sub

    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        ' Any edit to Text2 disables TEIDEN until it is enabled again elsewhere.
        TEIDEN.Enabled = False
    End Sub

    Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged

        ' Only the last four characters are kept, so "12345" becomes "2345", and the caret moves
        ' to the end.
        If Len(Text3.Text) > 4 Then
            Text3.Text = Strings.Right(Text3.Text, 4)
            Text3.SelectionStart = 4
        End If
    End Sub

End Class
