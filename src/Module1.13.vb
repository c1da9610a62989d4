' Loads distribution-line data from binary .dat files into shared module arrays: high-voltage
' routes, branch lines, two low-voltage line sets, switch equipment and switch states. Every
' loader picks its folder from HiChk (HiPas when 1, otherwise DefltPas). When the command line is
' "-G" or contains "F", it calls G_Open or B_Open before opening the file. Each file is read
' through file number 56 as a count followed by arrays sized from that count, so the read order
' must match the file layout. KaiLood_N loads the switches and then calls KaiJotaiLood, which may
' call KaiLood_N once more when the two counts disagree.
Partial Module Module1

    ''' <summary>
    ''' Reads switch states into KaiJotai, whose upper index is KaiDtn, so KaiDtn must already be
    ''' set by KaiLood_N. a3 is the file length in bytes minus one, and it is compared directly with
    ''' that upper index.
    ''' </summary>
    Public Sub KaiJotaiLood()
        Dim a3 As Integer
        Dim Pas As String
        If HiChk = 1 Then
            Pas = HiPas & "\"
        Else
            Pas = DefltPas & "\"
        End If

        ' If the file is missing, G_Open is called. If the file exists, B_Open is called only when
        ' T3m is 0; T3m of 2 does nothing.
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            If Dir(Pas & "KaiJotai.dat", FileAttribute.Normal) = Nothing Then        'ファイルの存在確認
                G_Open(SitenCx, "KaiJotai.dat")     'G_DRV
            Else
                If T3m = 0 Then
                    B_Open(SitenCx, "KaiJotai.dat")       'B_DRV
                ElseIf T3m = 2 Then
                End If
            End If
        End If
        ' With no state file the method returns and leaves KaiJotai as it was, which is the
        ' freshly dimensioned array from KaiLood_N.
        If Dir(Pas & "KaiJotai.dat", FileAttribute.Normal) = Nothing Then Exit Sub  '2009-03-28 読み込まない
        a3 = FileLen(Pas & "KaiJotai.dat") - 1
        Static Chk1 As Boolean
        ' On the first mismatch, Chk1 is set and the switch data is reloaded. KaiLood_N calls back
        ' in here, and this time Chk1 is True, so execution falls through. The warning shows once
        ' per session (ChkMsg), and KaiDtn is lowered to a3 when larger. For example, KaiDtn 500
        ' with a3 498 gives KaiJotai(0..498).
        If KaiDtn <> a3 Then
            If Chk1 = False Then
                Chk1 = True
                KaiLood_N()
                Exit Sub
            End If
            Static ChkMsg As Boolean
            Dim MM As Short
            If ChkMsg = False Then
                ChkMsg = True
                MM = MsgBox("開閉器設備データ数(" & CStr(KaiDtn) & "件)と開閉器状態データ数(" & CStr(a3) & "件)があいません。" & vbCrLf & "停電している場合、停電箇所にずれが生じる可能性があります。" & vbCrLf & "継続する場合は 99-0000 配電部 鈴木 までご連絡ください")
            End If
            If KaiDtn > a3 Then
                KaiDtn = a3
            End If
        End If
        Static ChkDt As Boolean
        ' The stale-data warning appears at most once per session (ChkDt): only when the file's
        ' write time is more than 72 hours before Now.
        If ChkDt = False And Now > FileDateTime(Pas & "KaiJotai.dat").AddHours(72) Then
            ChkDt = True
            Dim MM As Short
            MM = MsgBox("設備データの更新が3日以上行なわれていません。" & vbCrLf & "支店の『停電情報集計ソフト』が停止している可能性があります。" & vbCrLf & "支店配電の担当者へご連絡ください。")
        End If
        ' FileGet fills the whole array from the start of the file, so only the first KaiDtn+1
        ' entries are read even if the file holds more.
        ReDim KaiJotai(KaiDtn)
        FileOpen(56, Pas & "KaiJotai.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.[Shared])
        FileGet(56, KaiJotai)
        FileClose(56)

        TeidenTime(5) = FileDateTime(Pas & "KaiJotai.dat")
        ' Clearing Chk1 after a completed read lets a later mismatch trigger another reload.
        Chk1 = False
    End Sub

    ''' <summary>
    ''' When the individually managed line menu item is checked, K_KouLood does the loading instead.
    ''' That path skips both HiTeidenLood and the ZureLood call at the end of this method.
    ''' </summary>
    Public Sub KouLood()
        Dim a3 As Double
        If Form2.個別管理高圧線データ使用ToolStripMenuItem.Checked = True Then
            K_KouLood()
            Exit Sub
        End If
        ' HiDtn of zero marks the data as not yet loaded; otherwise only ZureLood runs.
        If HiDtn = 0 Then
            Dim Pas As String
            If HiChk = 1 Then
                Pas = HiPas & "\"
            Else
                Pas = DefltPas & "\"
            End If
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                If Dir(Pas & "KouatuSen.dat", FileAttribute.Normal) = Nothing Then        'ファイルの存在確認
                    G_Open(SitenCx, "KouatuSen.dat")     'G_DRV
                Else
                    If T3m = 0 Then
                        B_Open(SitenCx, "KouatuSen.dat")       'B_DRV
                    ElseIf T3m = 2 Then
                    End If
                End If
            End If
            FileOpen(56, Pas & "KouatuSen.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.[Shared])
            FileGet(56, HiDtn)                                    '経路データ数読み込み
            地中追加.HiDtNBS = HiDtn
            ' Dnxy holds four values per segment: HiDtn 10 gives upper index 43, which is 44
            ' elements, 4 × 11 segments.
            ReDim Dnxy(HiDtn * 4 + 3)
            ReDim siz(HiDtn)
            ReDim FedNo(HiDtn)
            ReDim Keikan(HiDtn)
            ReDim Housiki(HiDtn)
            ' HiTeiden is only dimensioned here; HiTeidenLood fills it after the file is closed.
            ReDim HiTeiden(HiDtn)

            a3 = Timer
            FileGet(56, Dnxy)           '配電線座標読み込み
            FileGet(56, siz)            '配電線シズ読み込み
            FileGet(56, FedNo)          '配電線系統番号読み込み
            FileGet(56, Keikan)         '配電線経過時間読み込み
            FileGet(56, Housiki)        '配電線表示方式読み込み

            FileClose(56)
            Call HiTeidenLood()
        End If
        ' ZureLood runs on every call, whether or not the file was read this time.
        Call 座標補正.ZureLood()
    End Sub
    ''' <summary>
    ''' The layout is a count, four coordinates per entry in K_SisenXY, then K_SisenT. G_Open is
    ''' called only when the file is absent.
    ''' </summary>
    Public Sub K_SisenLood()
        If K_SisenN = 0 Then
            Dim Pas As String
            If HiChk = 1 Then
                Pas = HiPas & "\"
            Else
                Pas = DefltPas & "\"
            End If

            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                If Dir(Pas & "K_Sisen.dat", FileAttribute.Normal) = Nothing Then        'ファイルの存在確認
                    G_Open(SitenCx, "K_Sisen.dat")     'G_DRV
                Else
                End If
            End If
            FileOpen(56, Pas & "K_Sisen.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.[Shared])
            FileGet(56, K_SisenN)  '経路データ数読み込み
            ReDim K_SisenXY(K_SisenN * 4 + 3)
            ReDim K_SisenT(K_SisenN)
            FileGet(56, K_SisenXY)           '配電線座標読み込み
            FileGet(56, K_SisenT)        '配電線シズ読み込み
            FileClose(56)
        End If
        Call 座標補正.ZureLood()
    End Sub
    ''' <summary>
    ''' SisenXY holds two values per entry: SisenN 5 gives upper index 11, which is 12 elements.
    ''' </summary>
    Public Sub SisenLood()
        If SisenN = 0 Then
            Dim Pas As String
            If HiChk = 1 Then
                Pas = HiPas & "\"
            Else
                Pas = DefltPas & "\"
            End If

            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                If Dir(Pas & "Sisen.dat", FileAttribute.Normal) = Nothing Then        'ファイルの存在確認
                    G_Open(SitenCx, "Sisen.dat")     'G_DRV
                Else
                End If
            End If
            FileOpen(56, Pas & "Sisen.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.[Shared])
            FileGet(56, SisenN)  '経路データ数読み込み
            地中追加.HiDtNBS = HiDtn
            ReDim SisenXY(SisenN * 2 + 1)
            ReDim SisenT(SisenN)
            FileGet(56, SisenXY)           '配電線座標読み込み
            FileGet(56, SisenT)        '配電線シズ読み込み
            FileClose(56)
        End If



        Call 座標補正.ZureLood()
    End Sub

    ''' <summary>
    ''' The file layout matches KouatuSen.dat with a Sisetu array after Housiki. G_Open is called
    ''' whenever the command-line condition holds, even if the file exists.
    ''' </summary>
    Public Sub K_KouLood()
        Dim a3 As Double
        If HiDtn = 0 Then
            Dim Pas As String
            If HiChk = 1 Then
                Pas = HiPas & "\"
            Else
                Pas = DefltPas & "\"
            End If
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                G_Open(SitenCx, "K_KouatuSen.dat")     'G_DRV
            End If

            FileOpen(56, Pas & "K_KouatuSen.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.[Shared])
            FileGet(56, HiDtn)                                    '経路データ数読み込み
            地中追加.HiDtNBS = HiDtn
            ReDim Dnxy(HiDtn * 4 + 3)
            ReDim siz(HiDtn)
            ReDim FedNo(HiDtn)
            ReDim Keikan(HiDtn)
            ReDim Housiki(HiDtn)
            ReDim Sisetu(HiDtn)
            ReDim HiTeiden(HiDtn)

            a3 = Timer
            FileGet(56, Dnxy)           '配電線座標読み込み
            FileGet(56, siz)            '配電線シズ読み込み
            FileGet(56, FedNo)          '配電線系統番号読み込み

            FileGet(56, Keikan)         '配電線経過時間読み込み
            FileGet(56, Housiki)        '配電線表示方式読み込み
            FileGet(56, Sisetu)        '配電線表示方式読み込み

            FileClose(56)
        End If
    End Sub

    ''' <summary>
    ''' The layout is a count, then Lo95xy with four values per entry, then Fn, Kei, Ho, Sz and Sk
    ''' in that order, each with Lo95N+1 elements.
    ''' </summary>
    Public Sub Lo95Lood()
        If Lo95N = 0 Then
            Dim Pas As String
            If HiChk = 1 Then
                Pas = HiPas & "\"
            Else
                Pas = DefltPas & "\"
            End If
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                G_Open(SitenCx, "CL95.dat")     'G_DRV
            End If

            FileOpen(56, Pas & "CL95.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.[Shared])
            FileGet(56, Lo95N)  '経路データ数読み込み
            ReDim Lo95xy(Lo95N * 4 + 3)
            ReDim Lo95Fn(Lo95N)
            ReDim Lo95Kei(Lo95N)
            ReDim Lo95Ho(Lo95N)
            ReDim Lo95Sz(Lo95N)
            ReDim Lo95Sk(Lo95N)

            FileGet(56, Lo95xy)           '配電線座標読み込み
            FileGet(56, Lo95Fn)          '配電線系統番号読み込み
            FileGet(56, Lo95Kei)         '配電線経過時間読み込み
            FileGet(56, Lo95Ho)        '配電線表示方式読み込み
            FileGet(56, Lo95Sz)        '配電線表示方式読み込み
            FileGet(56, Lo95Sk)        '配電線表示方式読み込み

            FileClose(56)
        End If
    End Sub

    ''' <summary>
    ''' Lo200Lood uses the same layout and read order as Lo95Lood, applied to CL200.dat and the
    ''' Lo200 arrays.
    ''' </summary>
    Public Sub Lo200Lood()
        Dim Pas As String
        If Lo200N = 0 Then
            If HiChk = 1 Then
                Pas = HiPas & "\"
            Else
                Pas = DefltPas & "\"
            End If
            If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
                G_Open(SitenCx, "CL200.dat")     'G_DRV
            End If

            FileOpen(56, Pas & "CL200.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.[Shared])
            FileGet(56, Lo200N)  '経路データ数読み込み
            ReDim Lo200xy(Lo200N * 4 + 3)
            ReDim Lo200Fn(Lo200N)
            ReDim Lo200Kei(Lo200N)
            ReDim Lo200Ho(Lo200N)
            ReDim Lo200Sz(Lo200N)
            ReDim Lo200Sk(Lo200N)

            FileGet(56, Lo200xy)           '配電線座標読み込み
            FileGet(56, Lo200Fn)          '配電線系統番号読み込み
            FileGet(56, Lo200Kei)         '配電線経過時間読み込み
            FileGet(56, Lo200Ho)        '配電線表示方式読み込み
            FileGet(56, Lo200Sz)        '配電線表示方式読み込み
            FileGet(56, Lo200Sk)        '配電線表示方式読み込み
            FileClose(56)
        End If
    End Sub

    ''' <summary>
    ''' Sets N_Kaiheki and loads the switches through KaiLood_N.
    ''' </summary>
    Public Sub KaiLood()
        Dim i As Integer
        N_Kaiheki = True
        Call KaiLood_N()
        Exit Sub

        Form2.Cursor = Cursors.WaitCursor
        If KaiDtn > 0 Then Exit Sub
        Dim Pas As String
        If HiChk = 1 Then
            Pas = HiPas & "\"
        Else
            Pas = DefltPas & "\"
        End If
        If Dir(Pas & "KaiheikiN.dat", FileAttribute.Normal) <> Nothing Then        'ファイルの存在確認
            N_Kaiheki = True
            Call KaiLood_N()
            Exit Sub
        End If
        N_Kaiheki = False
        On Error GoTo L1
        FileOpen(56, Pas & "Kaiheiki.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.[Shared])
        FileGet(56, KaiDtn)
        ReDim Kaixy(1 + 2 * KaiDtn)
        ReDim KaiYRY(KaiDtn)
        ReDim KaiFedNo(KaiDtn)
        ReDim KaiNO(KaiDtn)
        ReDim KaiJotai(KaiDtn)
        FileGet(56, Kaixy)
        FileGet(56, KaiYRY)
        FileGet(56, KaiFedNo)
        FileGet(56, KaiNO)
        FileClose(56)
        TeidenTime(2) = FileDateTime(Pas & "Kaiheiki.dat")
        地中追加.OKaiDtn = KaiDtn
        Err.Clear()
        On Error GoTo 0
        FileClose()
        For i = 0 To KaiDtn
            If Asc(KaiNO(i).S4) < 65 Then
                KaiNO(i).S4 = RSet(Val(KaiNO(i).S4), Len(KaiNO(i).S4))
            End If
        Next i
        KaiJotaiLood()          '2009-05-08
        ReDim KSortNo(KaiDtn)
        For i = 0 To KaiDtn
            KSortNo(i) = i
        Next i
        Call 高圧経路検索.JQuickSort(Kaixy, KSortNo, 0, KaiDtn, 2, 1)
        Form2.Cursor = Cursors.Default
        Exit Sub
L1:
        Form2.Cursor = Cursors.Default
        Dim Yen As Integer
        Yen = MsgBox("開閉器データ(kaiheiki.dat)が見つかりません。" & Chr(13) & "設定で配電線データのパスを確認してください。", MsgBoxStyle.OkOnly, "ファイルの確認")
        Err.Clear()
        Resume Next
    End Sub

    ''' <summary>
    ''' Loads switch equipment from KaiheikiN.dat, then switch states, then builds the sort index.
    ''' Unlike the route loaders, it reloads on every call, whatever KaiDtn holds.
    ''' </summary>
    Public Sub KaiLood_N()
        Dim i As Integer
        N_Kaiheki = True
        Dim Pas As String
        If HiChk = 1 Then
            Pas = HiPas & "\"
        Else
            Pas = DefltPas & "\"
        End If

        ' B_Open is called when the file is absent, or when it exists and T3m is 0.
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            If Dir(Pas & "KaiheikiN.dat", FileAttribute.Normal) = Nothing Then        'ファイルの存在確認
                B_Open(SitenCx, "KaiheikiN.dat")       'B_DRV
            Else
                If T3m = 0 Then
                    B_Open(SitenCx, "KaiheikiN.dat")       'B_DRV
                ElseIf T3m = 2 Then
                End If
            End If
        End If

        ' Any failure from here jumps to L1, which shows a message and resumes at the statement
        ' after the one that failed.
        On Error GoTo L1
        FileOpen(56, Pas & "KaiheikiN.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.[Shared])
        FileGet(56, KaiDtn)
        ' Kaixy holds two coordinates per switch, so KaiDtn 99 gives Kaixy(0..199).
        ReDim Kaixy(1 + 2 * KaiDtn)
        ReDim KaiYRY(KaiDtn)
        ReDim KaiFedNo(KaiDtn)
        ReDim KaiNO_N(KaiDtn)
        ' KaiJotai is sized before KaiJotaiLood runs, so the array still exists if the state file
        ' is missing and that method returns early.
        ReDim KaiJotai(KaiDtn)
        FileGet(56, Kaixy)
        FileGet(56, KaiYRY)

        FileGet(56, KaiFedNo)

        FileGet(56, KaiNO_N)

        FileClose(56)
        TeidenTime(2) = FileDateTime(Pas & "KaiheikiN.dat")
        地中追加.OKaiDtn = KaiDtn
        Err.Clear()
        On Error GoTo 0
        ' Calling FileClose with no argument closes every file opened through these file-number
        ' functions.
        FileClose()
        ' KaiJotaiLood must follow the read of KaiDtn, because it compares against KaiDtn and may
        ' lower it.
        KaiJotaiLood()          '2009-05-08
        ' KSortNo is filled as 0, 1, …, KaiDtn before being passed with Kaixy to JQuickSort, so at
        ' the start each switch index appears exactly once.
        ReDim KSortNo(KaiDtn)
        For i = 0 To KaiDtn
            KSortNo(i) = i
        Next i

        Call 高圧経路検索.JQuickSort(Kaixy, KSortNo, 0, KaiDtn, 2, 1)
        Form2.Cursor = Cursors.Default
        Exit Sub
' The error path restores the cursor, shows the missing-file message and clears the error before
' Resume Next.
L1:
        Form2.Cursor = Cursors.Default
        Dim Yen As Integer
        Yen = MsgBox("開閉器データ(kaiheikiN.dat)が見つかりません。" & Chr(13) & "設定で配電線データのパスを確認してください。", MsgBoxStyle.OkOnly, "ファイルの確認")
        Err.Clear()
        Resume Next
    End Sub

End Module
