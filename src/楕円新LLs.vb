' Loads binary lightning records from a file and shows them one row per record in Form1's grid,
' and merges extra tower entries from a data file into the shared tower arrays. NewDTlood reads
' the records into UALF_Rai and RaiN and copies converted positions into RaiDt. It calls GrHyouge
' only when the file's timestamp has changed since the last load. GrHyouge uses CDnoNow, Frag and
' mQ for each grid row. TiTyuLood fills the *Prs arrays, and HiDtSet then appends them after the
' HiDtNBS entries already held. 開閉器No builds a switch label from a coded type value.
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Module 楕円新LLs
    Public Const PI As Double = 3.14159265358979
    ''' <summary>
    ''' Fields sum to 35 bytes (4+4+4+4+2+1+1+8+6+1), which is the record size NewDTlood divides the
    ''' file length by.
    ''' </summary>
    Public Structure UALF_RaiTp
        Dim DeTm As Integer
        Dim ns As Integer
        Dim N As Single
        Dim E As Single
        Dim I As Short
        Dim SenN As Byte
        Dim Jiu As Byte
        ''' <summary>
        ''' VBFixedArray(3) gives four elements (0 to 3), and VBFixedArray(2) gives three, so the
        ''' on-disk layout has a fixed length.
        ''' </summary>
        <VBFixedArray(3)> Dim Gosa() As Short
        <VBFixedArray(2)> Dim Hakei() As Short
        Dim Hoden As Byte
        Public Sub Initialize()
            ReDim Gosa(3)
            ReDim Hakei(2)
        End Sub
    End Structure
    Public UALF_Rai() As UALF_RaiTp
    Public 雷表示 As Short
    Public 全社外 As Short

    '雷発生情報読み込み
    Function NewDTlood() As Short
        ' Static, so it keeps the timestamp of the last loaded file between calls, and an
        ' unchanged file is not reread.
        Static bp As Date
        Dim FileNm As String
        Dim buff(5) As Short
        Dim buffN(5) As Short
        Dim StopFlg As Short
        Form1.Cursor = Cursors.WaitCursor
        Kako = 0
        NewDtF = 1
        ' With lightning display off, returns 0 before touching the file, so the Form2 controls
        ' below are left as they are.
        If 雷表示 = 0 Then NewDTlood = 0 : Form1.Cursor = Cursors.Default : Exit Function
        FileNm = Form1.SVname.Text
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            G_Open(0, "SelveVikNewDT.UALF")
            FileNm = MyDir & "\teiden\SelveVikNewDT.UALF"
        End If
        ' From here, failures are detected only through Err.Number after each call.
        On Error Resume Next
        Err.Clear()
        Dim ft As Date = FileDateTime(FileNm)
        ' A missing file or an unchanged timestamp goes to the Else branch, which returns 0 and
        ' skips the grid redraw.
        If Err.Number = 0 AndAlso ft <> bp Then ' 雷情報の更新(Ver0.86n の時は単なる {if True}  の様にしておく)
            Dim fn As Short = CShort(FreeFile()) '未使用の整数を返す
            FileOpen(fn, FileNm, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            If Err.Number <> 0 Then Form1.Cursor = Cursors.Default : Return 0
            bp = ft
            Form1.Label3(1).Text = VB6.Format(bp, "yy/mm/dd hh:mm:ss")
            If F2 = 1 Then Form2.LB4.Text = "雷Dt" & Mid(Form1.Label3(1).Text, 9)
            RaiN = -1
            ' The last index is the record count minus one, so 350 bytes gives RaiN = 9, and a
            ' file under 35 bytes gives -1 and allocates nothing.
            RaiN = CInt(LOF(fn) \ 35 - 1)
            If RaiN > -1 Then
                ReDim UALF_Rai(RaiN)
                ReDim RaiDt(RaiN)
                FileGet(fn, UALF_Rai)
                ' Clearing bp makes the next call retry the read even if the file has not changed.
                If Err.Number <> 0 Then FileClose(fn) : bp = Nothing : RaiN = -1 : Form1.Cursor = Cursors.Default : Return 0
                For i As Integer = 0 To RaiN
                    RaiDt(i).Dt.E = ECint(UALF_Rai(i).E)
                    RaiDt(i).Dt.N = NCint(UALF_Rai(i).N)
                    RaiDt(i).Dt.I = CRaI(UALF_Rai(i).I)
                    ' CShort(True) is -1, so an odd Hoden gives a factor of 1 - 2 = -1: DeTm 1000
                    ' with Hoden 3 is stored as -1000, and an even Hoden keeps the sign.
                    RaiDt(i).Dt.DeTm = UALF_Rai(i).DeTm * (1 + CShort((UALF_Rai(i).Hoden And 1) = 1) * 2)
                Next
            End If
            FileClose(fn)
            Form2.UALF_Men.Checked = True ' UALF records, as RaiSVForm sets it for .Nrdt
            NewDTlood = 1
            On Error GoTo 0
        Else
            StopFlg = 1
            NewDTlood = 0
        End If
        If StopFlg = 0 Then GrHyouge()
        ' Runs on both the reload and the unchanged paths; the early returns above skip it.
        Form2.Check3.Visible = False : Form2.Check3.CheckState = CheckState.Unchecked : Form2.Frame4.Visible = False : Form2.Image2.BorderStyle = BorderStyle.None : Form2.Timer2.Enabled = False
        Form1.Cursor = Cursors.Default : Exit Function
    End Function
    '================================================================================
    '雷発生状況Disp

    '================================================================================
    '雷位置上に 雷概要を表示する・位置情報も行う・RowCount改善されたはずだ・
    Public Sub GrHyouge()
        Dim Row, Sc As Integer
        Dim RaiJ, RaiL As Integer
        Dim txt$ = ""
        Dim Ny, Ex As Single
        ' With the UALF menu unchecked, GrHyouge_OL draws instead.
        If Not Form2.UALF_Men.Checked Then
            GrHyouge_OL()
            Exit Sub
        End If
        If Not Form1.Visible Then Exit Sub
        Form1.Cursor = Cursors.WaitCursor
        Form1.Label3(0).Text = "--"
        Form1.DGV.Visible = False
        Form1.Combo1.Visible = True
        Form1.Column9.HeaderText = "SEN数"
        If RaiN >= 0 Then
            ' Keeps only the newest 16001 records: RaiN = 20000 gives RaiL = 4000, so indices 4000
            ' to 20000 are shown.
            If RaiN > 16000 Then '2019.2.9
                RaiL = RaiN - 16000
            Else
                RaiL = 0
            End If

            ' Sized for the worst case here; it is cut back to the rows actually written after the
            ' loop.
            Form1.DGV.RowCount = RaiN - RaiL + 2
            Form1.DGV.Visible = False

            For RaiJ = RaiL To RaiN
                ' The record position is shifted by the D_Gps offsets before the region code is
                ' computed.
                JGS(UALF_Rai(RaiJ).N, UALF_Rai(RaiJ).E, Ny, Ex)
                Sc = CDnoNow(Ny, Ex, txt)
                If Form1.Check1.CheckState = CheckState.Checked And Sc = 0 Then Continue For 'CheckBox

                ' BakTime is in hours: the day difference between Now and the record time is times
                ' 24, so 0.5 days is 12 hours and exceeds a BakTime of 6.
                If (BakTime > 0 And Date.FromOADate(Now.ToOADate() - CDeW(UALF_Rai(RaiJ).DeTm).ToOADate()).ToOADate() * 24 > BakTime) Then Continue For

                Form1.DGV(0, Row).Value = CStr(RaiJ + 1)
                ' The Boolean times -11 gives QBColor(11), light cyan, for odd Hoden and
                ' QBColor(0), black, otherwise.
                Form1.DGV(0, Row).Style.ForeColor = ColorTranslator.FromOle(QBColor(CShort(UALF_Rai(RaiJ).Hoden Mod 2 = 1) * -11)) '雷指示は赤青関係ないので放電の位置に切り替え
                Form1.DGV(1, Row).Value = VB6.Format(CDeW(UALF_Rai(RaiJ).DeTm), "yyyy/mm/dd")
                Form1.DGV(2, Row).Value = VB6.Format(CDeW(UALF_Rai(RaiJ).DeTm), "hh:mm:ss")
                Form1.DGV(3, Row).Value = Format(UALF_Rai(RaiJ).ns, "000,000,000")
                Form1.DGV(4, Row).Value = Format(UALF_Rai(RaiJ).N, "#.0000")
                Form1.DGV(5, Row).Value = Format(UALF_Rai(RaiJ).E, "#.0000")
                Form1.DGV(6, Row).Value = CStr(Sc)
                Form1.DGV(7, Row).Value = txt
                Form1.DGV(8, Row).Value = CStr(CInt(UALF_Rai(RaiJ).I))
                Form1.DGV(9, Row).Value = Format(mQ(RaiJ), "#,##0")
                Form1.DGV(10, Row).Value = CStr(UALF_Rai(RaiJ).SenN)
                For i As Integer = 0 To 3
                    ' Stored in hundredths, so 250 is shown as 2.5; Hakei below is in tenths.
                    Form1.DGV(11 + i, Row).Value = Format(UALF_Rai(RaiJ).Gosa(i) / 100, "#0.0")
                Next

                For i As Integer = 0 To 1
                    Form1.DGV(15 + i, Row).Value = Format(UALF_Rai(RaiJ).Hakei(i) / 10, "#0.0")
                Next
                Form1.DGV(17, Row).Value = Frag(UALF_Rai(RaiJ).Hoden)
                Form1.DGV(17, Row).Style.ForeColor = ColorTranslator.FromOle(QBColor(CShort(UALF_Rai(RaiJ).Hoden Mod 2 = 1) * -11)) '放電の位置

                Row += 1
            Next
            Form1.DGV.Visible = True
        End If
        Form1.DGV.RowCount = Row
        ' After the loop RaiJ is RaiN + 1, so the label reads shown rows over total records; with
        ' no records it reads 0/0.
        Form1.Label3(0).Text = CStr(Row) & "/" & RaiJ
        Form1.DGV.Visible = True
        Form1.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Ny and Ex are passed by value, so reducing them to fractions leaves the caller's values
    ''' unchanged. Outside the box 41&lt;N&lt;46, 139&lt;E&lt;146.6 it returns 0 and an empty D2.
    ''' Example: 43.5, 141.25 gives (3.5*1.5=5.25) 5, 1, then 0.25*8 = 2 for both, so the result is
    ''' 512200 and D2 is 000000.
    ''' </summary>
    Function CDnoNow(Ny As Single, Ex As Single, ByRef D2 As String) As Integer
        Dim buffN(4), buffE(4) As Short

        If Ny > 41 And Ex > 139 And Ny < 46 And Ex < 146.6 Then
            buffN(0) = CShort(Int((Ny - 40) * 3 / 2))
            Ny = (Ny - 40) * 3 / 2 - Int((Ny - 40) * 3 / 2)
            buffN(1) = CShort(Int(Ny * 8))
            Ny = Ny * 8 - Int(Ny * 8)

            buffN(2) = CShort(Int(Ny * 10))
            Ny = Ny * 10 - Int(Ny * 10)
            buffN(3) = CShort(Int(Ny * 10))
            Ny = Ny * 10 - Int(Ny * 10)
            buffN(4) = CShort(Int(Ny * 100))

            buffE(0) = CShort(Int(Ex) Mod 10)
            Ex = Ex - Int(Ex)
            buffE(1) = CShort(Int(Ex * 8))
            Ex = Ex * 8 - Int(Ex * 8)

            buffE(2) = CShort(Int(Ex * 10))
            Ex = Ex * 10 - Int(Ex * 10)
            buffE(3) = CShort(Int(Ex * 10))
            Ex = Ex * 10 - Int(Ex * 10)
            buffE(4) = CShort(Int(Ex * 100))

            ' Digits alternate north and east at each level, from coarsest to finer; the finest
            ' two levels go into D2.
            CDnoNow = CInt(Val(CStr(buffN(0)) + CStr(buffE(0)) + CStr(buffN(1)) + CStr(buffE(1)) + CStr(buffN(2)) + CStr(buffE(2))))
            D2 = CStr(buffN(3)) + CStr(buffE(3)) + Format(buffN(4), "00") + Format(buffE(4), "00")
        Else
            CDnoNow = 0 : D2 = ""
        End If
    End Function

    '雷発生データをフラグにする
    Public Function Frag(ByRef Dt As Byte) As String
        Dim Ri%
        Frag = ""
        For Ri = 0 To 3
            ' Appends bit Ri as 0 or 1 plus a dot, lowest bit first, so Dt = 5 gives "1.0.1.0."
            ' and Mid trims the last dot.
            Frag = Frag & CStr(CShort(Dt And (2 ^ Ri)) / (2 ^ Ri)) & "."
        Next
        Frag = Mid(Frag, 1, 7)
    End Function
    ' 地図座標と 位置情報を変換しておく
    Public Sub WGS(ByRef jN As Single, ByRef jE As Single, ByRef WN As Single, ByRef WE As Single)
        ' WGS adds the D_Gps offsets (index 1 north, 0 east), and JGS/JGS_D subtract the same
        ' offsets, so they undo it.
        WN = CSng(jN + D_Gps(1)) : WE = CSng(jE + D_Gps(0))
    End Sub
    Public Sub JGS(ByRef WN As Single, ByRef WE As Single, ByRef jN As Single, ByRef jE As Single)
        jN = CSng(WN - D_Gps(1)) : jE = CSng(WE - D_Gps(0))
    End Sub
    Public Sub JGS_D(ByRef WN As Double, ByRef WE As Double, ByRef jN As Double, ByRef jE As Double)
        jN = WN - D_Gps(1) : jE = WE - D_Gps(0)
    End Sub

    ' マーカー振幅大きさを算出する・二つのアンプと基線数から
    Public Function mQ(ByRef I As Integer) As Single
        mQ = CSng(UALF_Rai(I).I / 20 * (UALF_Rai(I).Hakei(0) + UALF_Rai(I).Hakei(1)))
    End Function

End Module
Module 地中追加
    Public HiDtNPrs As Integer
    Public DnxyPrs(,) As Single
    Public sizPrs() As Short
    Public FedNoPrs() As Integer
    Public KeikanPrs() As Short
    Public HousikiPrs() As Byte
    Public KxyPrs(,) As Single
    Public YRYPrs() As Short
    Public KFedPrs() As Integer
    Public KaiNoPrs() As Str4
    Public KaiPrsN As Integer
    Public OKaiDtn As Integer
    Public HiDtNBS As Integer

    '地中追加のDat読込
    Public Sub TiTyuLood()
        Dim HiDir As String
        If HiChk = 1 Then HiDir = HiPas & "\" Else HiDir = DefltPas & "\"
        ' Exits quietly when the file is absent, leaving the tower arrays untouched.
        If Dir(HiDir & "TityuuSen.dat") = "" Then Exit Sub

        On Error Resume Next
        Dim fn As Short = CShort(FreeFile()) '未使用の整数を返す
        FileOpen(fn, HiDir & "TityuuSen.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

        ' Read order is count, then each array in turn, so the file must be laid out in exactly
        ' this sequence.
        FileGet(fn, HiDtNPrs)
        If HiDtNPrs > 0 Then
            'one27deg = 1トター = 1080mだから1点の幅だけど東西南北何も関係ない様な気がする
            ReDim DnxyPrs(3, HiDtNPrs - 1)
            ReDim sizPrs(HiDtNPrs - 1)
            ReDim FedNoPrs(HiDtNPrs - 1)
            ReDim KeikanPrs(HiDtNPrs - 1)
            ReDim HousikiPrs(HiDtNPrs - 1)

            FileGet(fn, DnxyPrs)
            FileGet(fn, sizPrs)
            FileGet(fn, FedNoPrs)
            FileGet(fn, KeikanPrs)
            FileGet(fn, HousikiPrs)

            HiDtSet()
        End If
        FileClose(fn)
        ' FileClose() without arguments closes every open file.
        Err.Clear() : On Error GoTo 0 : FileClose()
    End Sub
    '地中追加の鉄塔数を追加Dt配列の数のDimを再定義して追加する
    Public Sub HiDtSet()
        Dim i As Integer
        Dim j As Short
        ' New entries take indices HiDtNBS+1 to HiDtn; with 100 existing and 5 added, they fill
        ' 101 to 105.
        HiDtn = HiDtNBS + HiDtNPrs
        ' The upper bound 4*HiDtn+3 covers the four slots of the last index.
        ReDim Preserve Dnxy(2 + 4 * HiDtn + 1)
        ReDim Preserve siz(HiDtn)
        ReDim Preserve FedNo(HiDtn)
        ReDim Preserve Keikan(HiDtn)
        ReDim Preserve Housiki(HiDtn)
        ReDim Preserve HiTeiden(HiDtn)

        For i = 0 To HiDtNPrs - 1
            For j = 0 To 3
                Dnxy(j + 4 * (i + 1 + HiDtNBS)) = DnxyPrs(j, i)
            Next
            siz(i + 1 + HiDtNBS) = sizPrs(i)
            FedNo(i + 1 + HiDtNBS) = FedNoPrs(i)
            Keikan(i + 1 + HiDtNBS) = KeikanPrs(i)
            ' Bit &H20 marks every appended entry.
            Housiki(i + 1 + HiDtNBS) = CByte((CInt(HousikiPrs(i)) Or &H20))
        Next
        ' Moving the base forward makes a later merge append after these entries; clearing the
        ' count stops them being copied again.
        HiDtNBS = HiDtn : HiDtNPrs = 0

        'ＤＩＳＰの為に変数を追加しとく・放電及び他系統連系点を計算するためのルーチンを作成・
        For i = 0 To HiDtn
            ' Bits 3 and 4 become HiTeiden 0 to 3, and the mask then clears them: &H1A gives 3 and
            ' leaves Housiki at 2.
            HiTeiden(i) = CByte((CShort(Housiki(i) And &H18) / 8))
            Housiki(i) = Housiki(i) And CByte(&H27)
        Next
    End Sub
    '開閉器の名称を指定する・No.と Index番号 N_Kaihekiなのは直やGだから選択があり得る
    Public Function 開閉器No(ByRef SelNo As Integer) As String
        Dim dumK As String
        ' With N_Kaiheki set, the stored name is returned as is and no code is decoded.
        If N_Kaiheki Then Return KaiNO_N(SelNo)
        ' KYRY is the value divided by 1000, and KDm1 is its tens digit: 1012 gives KYRY 1 and
        ' KDm1 1, so the prefix is "SG".
        Dim KYRY As Integer = KaiYRY(SelNo) \ 1000
        Dim KDm1 As Integer = KaiYRY(SelNo) \ 10 Mod 10
        dumK = ""
        If KYRY = 0 And KDm1 <> 1 Then
            dumK = "M-"
        ElseIf KYRY = 0 And KDm1 = 1 Then
            dumK = "K-"
        ElseIf KYRY = 1 And KDm1 <> 1 Then
            dumK = "G-"
        ElseIf KYRY = 1 And KDm1 = 1 Then
            dumK = "SG"
        ElseIf KYRY = 2 And KDm1 <> 1 Then
            dumK = "T-"
        ElseIf KYRY = 2 And KDm1 = 1 Then
            dumK = "TG"
        ElseIf KYRY = 3 Then
            dumK = "Re"
        ElseIf KYRY = 4 Then
            dumK = "TR"
        ElseIf KYRY = 5 Then
            dumK = "MSD"
        ElseIf KYRY = 13 Then
            dumK = "H"
        ElseIf KYRY = 9 Then
            dumK = "Jp"
        ElseIf KYRY = 12 Then
            dumK = "YB"
        ElseIf KYRY Mod 10 = 6 Then
            dumK = "S"
        ElseIf KYRY Mod 10 = 7 Then
            dumK = "M"
        ElseIf KYRY Mod 10 = 8 Then
            dumK = "H"
        ElseIf KYRY Mod 10 = 9 Then
            dumK = "P"
        End If
        ' Example: 16020 gives KYRY 16, prefix "S" from Mod 10, then "SP" because it is over 14,
        ' and the "#00-0" number format because it is over 10.
        If KYRY > 20 Then
            dumK = dumK & "T"
        ElseIf KYRY > 14 Then
            dumK = dumK & "P"
        End If
        If KYRY > 10 Then
            dumK = dumK & VB6.Format(KaiNO(SelNo).S4, "#00-0")
        Else
            dumK = dumK & VB6.Format(KaiNO(SelNo).S4, "#000")
        End If

        Return dumK
    End Function

End Module
