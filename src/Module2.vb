' Tallies outage households from the load-point records into per-feeder and per-municipality
' buckets, shows them in Form7's grid, keeps timed snapshots of those tallies for the Form8 and
' Form9 tables, and traces the low-voltage lines reached from outaged load points so they can be
' drawn on Form2's map. 停電集計 builds TeiFedNo, TeiKosu, TyousonNo and TeiTyouKosu and then calls
' 停電住所表示, which reads its totals column. 時系列処理 reads the same arrays, so it must run after 停電集計.
' 停電低圧線検索 fills LoTedDen, which TeiLoPr draws. SetDt must fill SityosonCD before NewBdbLood or
' 市町村表示データ更新 read names from it.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module Module2
    ''' <summary>
    ''' Win32 SetWindowPos; HWND_TOPMOST or HWND_NOTOPMOST as hWndInsertAfter, with SWP_NOMOVE Or
    ''' SWP_NOSIZE, changes only the z-order and keeps the window's position and size.
    ''' </summary>
    Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal Cx As Integer, ByVal Cy As Integer, ByVal wFlags As Integer) As Integer
    Public Const SWP_NOMOVE As Integer = &H2
    Public Const SWP_NOSIZE As Integer = &H1
    Public Const HWND_TOPMOST As Short = -1
    Public Const HWND_NOTOPMOST As Short = -2

    ''' <summary>
    ''' Number of distinct feeder keys. TeiFedNo and the second dimension of TeiKosu have one slot
    ''' more than this, and index TeiFedSu is the spare or totals column.
    ''' </summary>
    Public TeiFedSu As Short
    Public TeiFedNo() As Decimal      '停電フィーダ番号
    ''' <summary>
    ''' Rows by first index: 0 sums households of records with FukaTeiden 1, 1 those with FukaTeiden
    ''' 2, 2 sums FkLYou, and 3 sums households of every record on the feeder.
    ''' </summary>
    Public TeiKosu(,) As Integer      '停電戸数
    ''' <summary>
    ''' Element 0 is the feeder count of the stored series, 1 the index of the latest snapshot, 2
    ''' the municipality count of the series; all zero means no series yet.
    ''' </summary>
    Public TeidenXY(2) As Short       '動画処理用　停電データ数
    ''' <summary>
    ''' Indexed (feeder slot, kind, snapshot). Kinds 0 and 1 copy TeiKosu rows 0 and 1, snapshots
    ''' start at 1, and (J, 0, 0) holds the feeder key used to remap rows.
    ''' </summary>
    Public TeidenToukei(,,) As Decimal  '停電統計データ
    Public TeidenTim() As Date          '統計時点
    ''' <summary>
    ''' Same layout as TeidenToukei but per municipality, with (J, 0, 0) holding the municipality
    ''' code.
    ''' </summary>
    Public TyousonToukei(,,) As Integer      '停電統計データ
    Public 時系列画面 As Short
    Public 停電更新許可 As Short
    Public 市町村画面 As Short
    ''' <summary>
    ''' Municipality code per load-point record. It is both the fractional part of a feeder key and
    ''' the index into SityosonCD.
    ''' </summary>
    Public Sityoson() As Short
    Public TyousonN As Short
    Public TyousonNo() As Short
    Public TeiTyouKosu(,) As Integer
    Public TeidenChng As Short
    Public KeiSiten As Short
    Public JuSyoSutoku As Boolean
    Public JuSyoFTime As Date
    Public TeidenTime(5) As Date
    ''' <summary>
    ''' Name table indexed directly by municipality code 0 to 694. Codes that SetDt does not assign
    ''' stay Nothing.
    ''' </summary>
    Public SityosonCD(694) As String
    Sub SetDt()
        SityosonCD(0) = "未登録"
        SityosonCD(100) = "札幌市"
        SityosonCD(101) = "札幌市中央区"
        SityosonCD(102) = "札幌市北区"
        SityosonCD(103) = "札幌市東区"
        SityosonCD(104) = "札幌市白石区"
        SityosonCD(105) = "札幌市豊平区"
        SityosonCD(106) = "札幌市南区"
        SityosonCD(107) = "札幌市西区"
        SityosonCD(108) = "札幌市厚別区"
        SityosonCD(109) = "札幌市手稲区"
        SityosonCD(110) = "札幌市清田区"
        SityosonCD(202) = "函館市"
        SityosonCD(203) = "小樽市"
        SityosonCD(204) = "旭川市"
        SityosonCD(205) = "室蘭市"
        SityosonCD(206) = "釧路市"
        SityosonCD(207) = "帯広市"
        SityosonCD(208) = "北見市"
        SityosonCD(209) = "夕張市"
        SityosonCD(210) = "岩見沢市"
        SityosonCD(211) = "網走市"
        SityosonCD(212) = "留萌市"
        SityosonCD(213) = "苫小牧市"
        SityosonCD(214) = "稚内市"
        SityosonCD(215) = "美唄市"
        SityosonCD(216) = "芦別市"
        SityosonCD(217) = "江別市"
        SityosonCD(218) = "赤平市"
        SityosonCD(219) = "紋別市"
        SityosonCD(220) = "士別市"
        SityosonCD(221) = "名寄市"
        SityosonCD(222) = "三笠市"
        SityosonCD(223) = "根室市"
        SityosonCD(224) = "千歳市"
        SityosonCD(225) = "滝川市"
        SityosonCD(226) = "砂川市"
        SityosonCD(227) = "歌志内市"
        SityosonCD(228) = "深川市"
        SityosonCD(229) = "富良野市"
        SityosonCD(230) = "登別市"
        SityosonCD(231) = "恵庭市"
        SityosonCD(233) = "伊逹市"
        SityosonCD(234) = "北広島市"
        SityosonCD(235) = "石狩市"
        SityosonCD(236) = "北斗市"

        SityosonCD(301) = "北広島市"
        SityosonCD(302) = "石狩市"
        SityosonCD(303) = "当別町"
        SityosonCD(304) = "新篠津村"
        SityosonCD(305) = "厚田村"
        SityosonCD(306) = "浜益村"

        SityosonCD(331) = "松前町"
        SityosonCD(332) = "福島町"
        SityosonCD(333) = "知内町"
        SityosonCD(334) = "木古内町"
        SityosonCD(335) = "上磯町"
        SityosonCD(336) = "大野町"
        SityosonCD(337) = "七飯町"
        SityosonCD(339) = "函館市(戸井支所)"
        SityosonCD(340) = "函館市(恵山支所)"
        SityosonCD(341) = "函館市(椴法華支所)"
        SityosonCD(342) = "函館市(南茅部支所)"
        SityosonCD(343) = "鹿部町"
        SityosonCD(344) = "砂原町"
        SityosonCD(345) = "森　町"
        SityosonCD(346) = "八雲町"
        SityosonCD(347) = "長万部町"

        SityosonCD(361) = "江差町"
        SityosonCD(362) = "上ノ国町"
        SityosonCD(363) = "厚沢部町"
        SityosonCD(364) = "乙部町"
        SityosonCD(365) = "熊石町"
        SityosonCD(366) = "大成町"
        SityosonCD(367) = "奥尻町"
        SityosonCD(368) = "瀬棚町"
        SityosonCD(369) = "北桧山町"
        SityosonCD(370) = "今金町"
        SityosonCD(371) = "せたな町"

        SityosonCD(391) = "島牧村"
        SityosonCD(392) = "寿都町"
        SityosonCD(393) = "黒松内町"
        SityosonCD(394) = "蘭越町"
        SityosonCD(395) = "ニセコ町"
        SityosonCD(396) = "真狩村"
        SityosonCD(397) = "留寿都村"
        SityosonCD(398) = "喜茂別町"
        SityosonCD(399) = "京極町"
        SityosonCD(400) = "倶知安町"
        SityosonCD(401) = "共和町"
        SityosonCD(402) = "岩内町"
        SityosonCD(403) = "泊　村"
        SityosonCD(404) = "神恵内村"
        SityosonCD(405) = "積丹町"
        SityosonCD(406) = "古平町"
        SityosonCD(407) = "仁木町"
        SityosonCD(408) = "余市町"
        SityosonCD(409) = "赤井川村"

        SityosonCD(421) = "北　村"
        SityosonCD(422) = "栗沢町"
        SityosonCD(423) = "南幌町"
        SityosonCD(424) = "奈井江町"
        SityosonCD(425) = "上砂川町"
        SityosonCD(427) = "由仁町"
        SityosonCD(428) = "長沼町"
        SityosonCD(429) = "栗山町"
        SityosonCD(430) = "月形町"
        SityosonCD(431) = "浦臼町"
        SityosonCD(432) = "新十津川町"
        SityosonCD(433) = "妹背牛町"
        SityosonCD(434) = "秩父別町"
        SityosonCD(436) = "雨竜町"
        SityosonCD(437) = "北竜町"
        SityosonCD(438) = "沼田町"
        SityosonCD(439) = "幌加内町"

        SityosonCD(452) = "鷹栖町"
        SityosonCD(453) = "東神楽町"
        SityosonCD(454) = "当麻町"
        SityosonCD(455) = "比布町"
        SityosonCD(456) = "愛別町"
        SityosonCD(457) = "上川町"
        SityosonCD(458) = "東川町"
        SityosonCD(459) = "美瑛町"
        SityosonCD(460) = "上富良野町"
        SityosonCD(461) = "中富良野町"
        SityosonCD(462) = "南富良野町"
        SityosonCD(463) = "占冠村"
        SityosonCD(464) = "和寒町"
        SityosonCD(465) = "剣淵町"
        SityosonCD(466) = "朝日町"
        SityosonCD(467) = "風連町"
        SityosonCD(468) = "下川町"
        SityosonCD(469) = "美深町"
        SityosonCD(470) = "音威子府村"
        SityosonCD(471) = "中川町"

        SityosonCD(481) = "増毛町"
        SityosonCD(482) = "小平町"
        SityosonCD(483) = "苫前町"
        SityosonCD(484) = "羽幌町"
        SityosonCD(485) = "初山別村"
        SityosonCD(485) = "初山別町"
        SityosonCD(486) = "遠別町"
        SityosonCD(487) = "天塩町"
        SityosonCD(488) = "幌延町"

        SityosonCD(511) = "猿払村"
        SityosonCD(512) = "浜頓別町"
        SityosonCD(513) = "中頓別町"
        SityosonCD(514) = "枝幸町"
        SityosonCD(515) = "歌登町"
        SityosonCD(516) = "豊富町"
        SityosonCD(517) = "礼文町"
        SityosonCD(518) = "利尻町"
        SityosonCD(519) = "利尻富士町"

        SityosonCD(541) = "東藻琴村"
        SityosonCD(542) = "女満別町"
        SityosonCD(543) = "美幌町"
        SityosonCD(544) = "津別町"
        SityosonCD(545) = "斜里町"
        SityosonCD(546) = "清里町"
        SityosonCD(547) = "小清水町"
        SityosonCD(548) = "端野町"
        SityosonCD(549) = "訓子府町"
        SityosonCD(550) = "置戸町"
        SityosonCD(551) = "留辺蘂町"
        SityosonCD(552) = "佐呂間町"
        SityosonCD(553) = "常呂町"
        SityosonCD(554) = "生田原町"
        SityosonCD(555) = "遠軽町"
        SityosonCD(556) = "丸瀬布町"
        SityosonCD(557) = "白滝村"
        SityosonCD(558) = "上湧別町"
        SityosonCD(559) = "湧別町"
        SityosonCD(560) = "滝上町"
        SityosonCD(561) = "興部町"
        SityosonCD(562) = "西興部村"
        SityosonCD(563) = "雄武町"
        SityosonCD(564) = "大空町"

        SityosonCD(571) = "豊浦町"
        SityosonCD(572) = "虻田町"
        SityosonCD(573) = "洞爺村"
        SityosonCD(574) = "大滝町"
        SityosonCD(575) = "壮瞥町"

        SityosonCD(578) = "白老町"
        SityosonCD(579) = "早来町"
        SityosonCD(580) = "追分町"
        SityosonCD(581) = "厚真町"
        SityosonCD(582) = "鵡川町"
        SityosonCD(583) = "穂別町"
        SityosonCD(584) = "洞爺湖町"
        SityosonCD(585) = "安平町"
        SityosonCD(586) = "むかわ町"

        SityosonCD(601) = "日高町"
        SityosonCD(602) = "平取町"
        SityosonCD(603) = "門別町"
        SityosonCD(604) = "新冠町"
        SityosonCD(605) = "静内町"
        SityosonCD(606) = "三石町"
        SityosonCD(607) = "浦河町"
        SityosonCD(608) = "様似町"
        SityosonCD(609) = "えりも町"
        SityosonCD(610) = "新ひだか町"

        SityosonCD(631) = "音更町"
        SityosonCD(632) = "士幌町"
        SityosonCD(633) = "上士幌町"
        SityosonCD(634) = "鹿追町"
        SityosonCD(635) = "新得町"
        SityosonCD(636) = "清水町"
        SityosonCD(637) = "芽室町"
        SityosonCD(638) = "中札内村"
        SityosonCD(639) = "更別村"
        SityosonCD(640) = "忠類村"
        SityosonCD(641) = "大樹町"
        SityosonCD(642) = "広尾町"
        SityosonCD(643) = "幕別町"
        SityosonCD(644) = "池田町"
        SityosonCD(645) = "豊頃町"
        SityosonCD(646) = "本別町"
        SityosonCD(647) = "足寄町"
        SityosonCD(648) = "陸別町"
        SityosonCD(649) = "浦幌町"

        SityosonCD(661) = "釧路町"
        SityosonCD(662) = "厚岸町"
        SityosonCD(663) = "浜中町"
        SityosonCD(664) = "標茶町"
        SityosonCD(665) = "弟子屈町"
        SityosonCD(666) = "阿寒町"
        SityosonCD(667) = "鶴居村"
        SityosonCD(668) = "白糠町"
        SityosonCD(669) = "音別町"

        SityosonCD(691) = "別海町"
        SityosonCD(692) = "中標津町"
        SityosonCD(693) = "標津町"
        SityosonCD(694) = "羅臼町"

    End Sub
    ''' <summary>
    ''' Returns the index of Fed in TeiFedNo, or TeiFedSu when it is absent. The last key and result
    ''' are held in statics, so calling again with the same key returns the stored index without
    ''' searching while that slot still holds the key.
    ''' </summary>
    Function 停電フィーダ(ByRef Fed As Decimal) As Integer
        Static sFed As Decimal
        Static iSub As Integer
        Dim I As Integer
        ' The iSub bound check comes first so that the cached slot is never read after TeiFedSu
        ' has shrunk. On a miss the result is TeiFedSu, the totals column.
        If Fed = sFed AndAlso iSub < TeiFedSu AndAlso TeiFedNo(iSub) = Fed Then
            停電フィーダ = iSub
        Else
            For I = 0 To TeiFedSu - 1
                If TeiFedNo(I) = Fed Then
                    Exit For
                End If
            Next
            停電フィーダ = I
            iSub = I
            sFed = Fed
        End If
    End Function
    ''' <summary>
    ''' Same cached lookup as 停電フィーダ, but over TyousonNo and TyousonN. An absent code yields
    ''' TyousonN, the totals column.
    ''' </summary>
    Function 停電町村(ByRef Fed As Short) As Integer  'テーブル番号
        Static sFed As Short
        Static iSub As Short
        Dim I As Short
        If Fed = sFed AndAlso iSub < TyousonN AndAlso TyousonNo(iSub) = Fed Then
            停電町村 = iSub
        Else
            For I = 0 To TyousonN - 1
                If TyousonNo(I) = Fed Then
                    Exit For
                End If
            Next
            停電町村 = I
            iSub = I
            sFed = Fed
        End If
    End Function
    ''' <summary>
    ''' Each record J is bucketed under a key of its upper FkFedNo digits, its end feeder number and
    ''' its municipality code. For example, FkFedNo 3012345, EndFedNo 12345 and Sityoson 204 give
    ''' 3000000 + 12345 + 0.204 = 3012345.204. Feeders are then sorted and totalled, row 3 is
    ''' counted, and Form7 is filled.
    ''' </summary>
    Sub 停電集計()
        Dim I As Integer
        Dim J As Integer
        Dim kk As Integer
        Dim F As Integer
        Dim Y0 As Single
        Dim Wf As Decimal
        Dim Fc As Decimal
        Dim Ft As Short
        Y0 = Timer
        ' Loads the load-point data only when no records are present and Form2.Fuka is unchecked.
        If FkDtcn = 0 And Form2.Fuka.Checked = False Then
            FukaLood()
        End If
        ' ReDim without Preserve zeroes every count. TeiFedSu, TeiFedNo, TyousonN and TyousonNo
        ' are kept, so feeders found in earlier runs keep their slots, with zero counts if they
        ' are no longer outaged.
        ReDim TeiKosu(3, TeiFedSu)
        ReDim TeiTyouKosu(2, TyousonN)
        For J = 0 To FkDtcn
            ' Records with FkLYou of -1 are left out of all outage tallies, but the row 3 pass
            ' further down still visits them.
            If FkLYou(J) = -1 Then Continue For
            ' Only records with FukaTeiden 1 or 2 and a nonzero household count are tallied. The
            ' sign of FkKosuu is dropped through Math.Abs.
            If ((FukaTeiden(J) = 1) Or (FukaTeiden(J) = 2)) And FkKosuu(1 + 2 * J) <> 0 Then

                ' An end feeder number outside 1 to 1000000 is replaced by the lower six digits of
                ' FkFedNo, e.g. 3012345 becomes 12345.
                If EndFedNo(J) <= 0 Or EndFedNo(J) > 1000000 Then EndFedNo(J) = FkFedNo(J) Mod 1000000
                ' The first feeder ever seen allocates both arrays with one extra spare slot.
                If TeiFedSu = 0 Then
                    TeiFedSu = 1
                    ReDim TeiFedNo(TeiFedSu)
                    ReDim TeiKosu(3, TeiFedSu)
                    TeiFedNo(TeiFedSu - 1) = (FkFedNo(J) \ 1000000) * 1000000 + EndFedNo(J) + Sityoson(J) / 1000
                    If FukaTeiden(J) = 2 Then
                        TeiKosu(1, 0) = TeiKosu(1, 0) + Math.Abs(FkKosuu(1 + 2 * J))
                    Else
                        TeiKosu(0, 0) = TeiKosu(0, 0) + Math.Abs(FkKosuu(1 + 2 * J))
                    End If
                    TeiKosu(2, 0) = FkLYou(J)
                ElseIf TeiFedNo(F) = (FkFedNo(J) \ 1000000) * 1000000 + EndFedNo(J) + Sityoson(J) / 1000 Then
                    If FukaTeiden(J) = 2 Then
                        TeiKosu(1, F) = TeiKosu(1, F) + Math.Abs(FkKosuu(1 + 2 * J))
                    Else
                        TeiKosu(0, F) = TeiKosu(0, F) + Math.Abs(FkKosuu(1 + 2 * J))
                    End If
                    TeiKosu(2, F) = TeiKosu(2, F) + FkLYou(J)
                Else
                    ' When the search runs to the end, F equals TeiFedSu, and the next lines
                    ' append a new slot at exactly that index.
                    For F = 0 To TeiFedSu - 1
                        If TeiFedNo(F) = (FkFedNo(J) \ 1000000) * 1000000 + EndFedNo(J) + Sityoson(J) / 1000 Then
                            Exit For
                        End If
                    Next
                    If F = TeiFedSu Then
                        TeiFedSu = TeiFedSu + 1
                        ReDim Preserve TeiFedNo(TeiFedSu)
                        ReDim Preserve TeiKosu(3, TeiFedSu)
                        TeiFedNo(TeiFedSu - 1) = (FkFedNo(J) \ 1000000) * 1000000 + EndFedNo(J) + Sityoson(J) / 1000
                    End If
                    If FukaTeiden(J) = 2 Then
                        TeiKosu(1, F) = TeiKosu(1, F) + Math.Abs(FkKosuu(1 + 2 * J))
                    Else
                        TeiKosu(0, F) = TeiKosu(0, F) + Math.Abs(FkKosuu(1 + 2 * J))
                    End If
                    TeiKosu(2, F) = TeiKosu(2, F) + FkLYou(J)
                End If
                If TyousonN = 0 Then
                    TyousonN = 1
                    ReDim TyousonNo(TyousonN)
                    ReDim TeiTyouKosu(2, TyousonN)
                    TyousonNo(TyousonN - 1) = Sityoson(J)
                    If FukaTeiden(J) = 2 Then
                        TeiTyouKosu(1, 0) = TeiTyouKosu(1, 0) + Math.Abs(FkKosuu(1 + 2 * J))
                    Else
                        TeiTyouKosu(0, 0) = TeiTyouKosu(0, 0) + Math.Abs(FkKosuu(1 + 2 * J))
                    End If
                ElseIf TyousonNo(I) = Sityoson(J) Then
                    If FukaTeiden(J) = 2 Then
                        TeiTyouKosu(1, I) = TeiTyouKosu(1, I) + Math.Abs(FkKosuu(1 + 2 * J))
                    Else
                        TeiTyouKosu(0, I) = TeiTyouKosu(0, I) + Math.Abs(FkKosuu(1 + 2 * J))
                    End If
                Else
                    For I = 0 To TyousonN - 1
                        If TyousonNo(I) = Sityoson(J) Then Exit For
                    Next
                    If I = TyousonN Then
                        TyousonN = TyousonN + 1
                        ReDim Preserve TyousonNo(TyousonN)
                        ReDim Preserve TeiTyouKosu(2, TyousonN)
                        TyousonNo(TyousonN - 1) = Sityoson(J)
                    End If
                    If FukaTeiden(J) = 2 Then
                        TeiTyouKosu(1, I) = TeiTyouKosu(1, I) + Math.Abs(FkKosuu(1 + 2 * J))
                    Else
                        TeiTyouKosu(0, I) = TeiTyouKosu(0, I) + Math.Abs(FkKosuu(1 + 2 * J))
                    End If
                End If
            End If
        Next
        ' With no outaged feeder, Form7 is hidden and 停電住所表示 is not called.
        If TeiFedSu = 0 Then
            Form7.Visible = False
        Else
            Form7.Text = "停電情報(ソート中)"
            ' Selection sort of feeders by key, ascending, so rows group by upper digits, then
            ' feeder number, then municipality. TeiKosu rows 0 to 2 are swapped through the spare
            ' column TeiFedSu, which is why that column is rewritten with totals afterwards.
            For F = 0 To TeiFedSu - 1
                Fc = TeiFedNo(F)
                kk = F
                For J = F + 1 To TeiFedSu - 1
                    If Fc > TeiFedNo(J) Then
                        Fc = TeiFedNo(J)
                        kk = J
                    End If
                Next
                If kk <> F Then
                    Fc = TeiFedNo(F)
                    TeiFedNo(F) = TeiFedNo(kk)
                    TeiFedNo(kk) = Fc
                    TeiKosu(0, TeiFedSu) = TeiKosu(0, F)
                    TeiKosu(0, F) = TeiKosu(0, kk)
                    TeiKosu(0, kk) = TeiKosu(0, TeiFedSu)
                    TeiKosu(1, TeiFedSu) = TeiKosu(1, F)
                    TeiKosu(1, F) = TeiKosu(1, kk)
                    TeiKosu(1, kk) = TeiKosu(1, TeiFedSu)
                    TeiKosu(2, TeiFedSu) = TeiKosu(2, F)
                    TeiKosu(2, F) = TeiKosu(2, kk)
                    TeiKosu(2, kk) = TeiKosu(2, TeiFedSu)
                End If
            Next

            ' The spare column was used as swap space during the sort, so it is cleared before it
            ' receives the feeder totals.
            TeiKosu(0, TeiFedSu) = 0
            TeiKosu(1, TeiFedSu) = 0
            TeiKosu(2, TeiFedSu) = 0
            For F = 0 To TeiFedSu - 1
                TeiKosu(0, TeiFedSu) = TeiKosu(0, TeiFedSu) + TeiKosu(0, F)
                TeiKosu(1, TeiFedSu) = TeiKosu(1, TeiFedSu) + TeiKosu(1, F)
                TeiKosu(2, TeiFedSu) = TeiKosu(2, TeiFedSu) + TeiKosu(2, F)
            Next
            ' Selection sort of municipality codes, ascending, swapping TeiTyouKosu rows 0 and 1
            ' through column TyousonN the same way as the feeder sort.
            For I = 0 To TyousonN - 1
                Wf = TyousonNo(I)  'テーブル番号
                kk = I
                For J = I + 1 To TyousonN - 1
                    If Wf > TyousonNo(J) Then
                        Wf = TyousonNo(J)  'テーブル番号
                        kk = J
                    End If
                Next
                If kk <> I Then
                    Wf = TyousonNo(I)
                    TyousonNo(I) = TyousonNo(kk)
                    TyousonNo(kk) = Wf
                    TeiTyouKosu(0, TyousonN) = TeiTyouKosu(0, I)
                    TeiTyouKosu(0, I) = TeiTyouKosu(0, kk)
                    TeiTyouKosu(0, kk) = TeiTyouKosu(0, TyousonN)
                    TeiTyouKosu(1, TyousonN) = TeiTyouKosu(1, I)
                    TeiTyouKosu(1, I) = TeiTyouKosu(1, kk)
                    TeiTyouKosu(1, kk) = TeiTyouKosu(1, TyousonN)
                End If
            Next
            ' Column TyousonN becomes the totals after the sort has finished using it as swap
            ' space.
            TeiTyouKosu(0, TyousonN) = 0
            TeiTyouKosu(1, TyousonN) = 0
            For I = 0 To TyousonN - 1
                TeiTyouKosu(0, TyousonN) = TeiTyouKosu(0, TyousonN) + TeiTyouKosu(0, I)
                TeiTyouKosu(1, TyousonN) = TeiTyouKosu(1, TyousonN) + TeiTyouKosu(1, I)
            Next

            ' Row 3 counts households of every record, whatever its FukaTeiden or FkLYou. F enters
            ' equal to TeiFedSu from the loop above, and the search runs only when the key differs
            ' from the slot F holds.
            For J = 0 To FkDtcn
                If TeiFedNo(F) <> (FkFedNo(J) \ 1000000) * 1000000 + EndFedNo(J) + Sityoson(J) / 1000 Then
                    For F = 0 To TeiFedSu - 1
                        If TeiFedNo(F) = (FkFedNo(J) \ 1000000) * 1000000 + EndFedNo(J) + Sityoson(J) / 1000 Then
                            Exit For
                        End If
                    Next
                End If
                If F < TeiFedSu Then
                    TeiKosu(3, F) += Math.Abs(FkKosuu(1 + 2 * J))
                Else
                    ' An unmatched key is parked in the spare slot, so the next record with the
                    ' same key fails the test above without searching again and also lands here.
                    TeiFedNo(F) = (FkFedNo(J) \ 1000000) * 1000000 + EndFedNo(J) + Sityoson(J) / 1000
                End If
            Next
            ' The grid is only refreshed while Form7 is shown. The totals for rows 0 to 2 have
            ' already been computed either way.
            If Form7.Visible Then
                Form7.DGV1.Visible = False
                Form7.Text = "停電情報(表示中)"
                ' One row per feeder plus a final totals row.
                Form7.DGV1.RowCount = TeiFedSu + 1
                For F = 0 To TeiFedSu - 1
                    Ft = 0
                    ' Ft marks a row whose feeder number or either count changed. Its address
                    ' cell, column 6, is then cleared so 停電住所表示 fills it again.
                    If Val(CStr(Form7.DGV1(0, F).Value)) <> Int(TeiFedNo(F) Mod 1000000) Then
                        Ft = 1
                    End If
                    ' Shows the lower six digits of the key zero-padded, e.g. 3012345.204 becomes
                    ' "012345".
                    Form7.DGV1(0, F).Value = Format(Int(TeiFedNo(F)) Mod 1000000, "000000")
                    If CStr(Form7.DGV1(3, F).Value) <> Format(TeiKosu(0, F), "##,##0") Then
                        Ft = 1
                        Form7.DGV1(3, F).Value = Format(TeiKosu(0, F), "##,##0")
                    End If
                    If CStr(Form7.DGV1(2, F).Value) <> Format(TeiKosu(1, F), "##,##0") Then
                        Ft = 1
                        Form7.DGV1(2, F).Value = Format(TeiKosu(1, F), "##,##0")
                    End If
                    ' Row 2 is shown with a trailing A. Column 4 shows row 3, whose total is
                    ' summed in the next lines, since the earlier totals pass skipped that row.
                    Form7.DGV1(7, F).Value = Format(TeiKosu(2, F), "##,##0A")
                    Form7.DGV1(4, F).Value = Format(TeiKosu(3, F), "##,##0")
                    If Ft = 1 Then
                        Form7.DGV1(6, F).Value = ""
                    End If
                    TeiKosu(3, TeiFedSu) += TeiKosu(3, F)
                Next
                ' F equals TeiFedSu after the loop, so these cells form the totals row.
                Form7.DGV1(0, F).Value = "合計"
                Form7.DGV1(1, F).Value = ""
                Form7.DGV1(2, F).Value = Format(TeiKosu(1, F), "##,##0")
                Form7.DGV1(3, F).Value = Format(TeiKosu(0, F), "##,##0")
                Form7.DGV1(4, F).Value = Format(TeiKosu(3, F), "##,##0")
                Form7.DGV1(5, F).Value = "停電総戸数: " + Format(TeiKosu(1, F) + TeiKosu(0, F), "##,##0") + "戸"
                Form7.DGV1(6, F).Value = ""
                Form7.DGV1(7, F).Value = Format(TeiKosu(2, F), "##,##0")
                Form7.DGV1(8, F).Value = ""
                Form7.DGV1(9, F).Value = ""

                If TeiFedSu = 0 Then Exit Sub
                Y0 = Timer
                Form7.Text = "停電情報(アクセス検索中)"
                Dim mFcord(,) As String
                ' Four strings per feeder, filled by NewBdbLood: name, column 5 text, upper digits
                ' and municipality name.
                ReDim mFcord(TeiFedSu - 1, 3)
                NewBdbLood(TeiFedNo, TeiFedSu - 1, mFcord)
                For J = 0 To TeiFedSu - 1
                    Form7.DGV1(1, J).Value = mFcord(J, 0)
                    Form7.DGV1(5, J).Value = mFcord(J, 1)
                    Form7.DGV1(8, J).Value = mFcord(J, 2)
                    Form7.DGV1(9, J).Value = mFcord(J, 3)
                Next
                Form7.Text = "停電情報"
                Form7.DGV1.Visible = True
            End If
            停電住所表示()
        End If
    End Sub
    ''' <summary>
    ''' Loads an address table keyed like TeiFedNo, either from the binary TeidenN.dat when it
    ''' exists or from the text file TeiFJusyo.CSVH. It writes the matching address into column 6
    ''' for each outaged feeder and enables Command5 when any outaged feeder has no address.
    ''' </summary>
    Sub 停電住所表示()
        Dim Jyusyo() As Decimal
        Dim ChrAdd() As String

        Dim fii As Short
        Dim Mfi As Short
        Dim mfed As Short

        Dim sost(1) As String
        Dim Fn As Short
        Dim Wk As String
        Dim ii As Short
        Dim Fk As String

        Dim TFc() As String
        Dim Tma() As String
        Dim JyuX() As Integer
        Dim TNm() As String
        Dim JyuY() As Integer
        Dim TAz() As String
        Dim TmX() As Integer
        Dim TmY() As Integer
        Dim TmD() As Integer
        Dim TmS() As Integer
        Dim TmK() As Integer
        Dim TmT() As Integer
        Dim KeiT() As String
        Dim StDd() As Integer

        ' Relies on the totals column written by 停電集計; without feeders or outage households
        ' nothing is loaded.
        If TeiFedSu = 0 Or (TeiKosu(0, TeiFedSu) + TeiKosu(1, TeiFedSu)) = 0 Then Exit Sub
        Form7.Command5.Enabled = False
        If HiChk = 1 Then
            Fk = HiPas & "\"
        Else
            Fk = DefltPas & "\"
        End If
        Fn = FreeFile()
        ' In -G mode, or when the command line contains F, G_Open is called with SitenCx before
        ' the file is looked for.
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            G_Open(SitenCx, "TeidenN.dat")
        End If
        If Dir(Fk & "TeidenN.dat") <> "" Then

            ' Layout: an Integer upper bound TeiFn, then 14 arrays of TeiFn + 1 elements in
            ' exactly the order read below. A file written in another order would misalign every
            ' following array.
            FileOpen(56, Fk & "TeidenN.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileGet(56, TeiFn)
            ' A negative TeiFn leaves the arrays unallocated. Jyusyo then becomes empty and mfed
            ' is 0, so the no-address branch runs.
            If TeiFn >= 0 Then
                ReDim TFc(TeiFn), Tma(TeiFn), JyuX(TeiFn), TNm(TeiFn), JyuY(TeiFn), TAz(TeiFn)
                ReDim TmX(TeiFn), TmY(TeiFn), TmD(TeiFn), TmS(TeiFn), TmK(TeiFn), TmT(TeiFn)
                ReDim KeiT(TeiFn), StDd(TeiFn)

                FileGet(56, TFc, -1, False, False)
                FileGet(56, Tma, -1, False, False)
                FileGet(56, JyuX, -1, False, False)
                FileGet(56, TNm, -1, False, False)
                FileGet(56, JyuY, -1, False, False)
                FileGet(56, TAz, -1, False, False)
                FileGet(56, TmX, -1, False, False)
                FileGet(56, TmY, -1, False, False)
                FileGet(56, TmD, -1, False, False)
                FileGet(56, TmS, -1, False, False)
                FileGet(56, TmK, -1, False, False)
                FileGet(56, TmT, -1, False, False)
                FileGet(56, KeiT, -1, False, False)
                FileGet(56, StDd, -1, False, False)
            End If
            FileClose(56)
            ReDim Preserve Jyusyo(TeiFn), ChrAdd(TeiFn)
            mfed = TeiFn + 1
            For ii = 0 To TeiFn
                ' Builds the same form of key as the feeder key: StDd 3, JyuX 12345 and JyuY 204
                ' give 3012345.204, so it can be compared with TeiFedNo by equality.
                Jyusyo(ii) = StDd(ii) * 1000000L + JyuX(ii) + JyuY(ii) / 1000
                ChrAdd(ii) = KeiT(ii)
            Next
            JuSyoFTime = FileDateTime(Fk & "\TeidenN.dat")
            ' N_Teiden tells the matching loop that TNm exists. Only this branch loads feeder
            ' names.
            N_Teiden = True
        Else
            ' Each line is split at its first comma into a numeric key, parsed by Val, and address
            ' text. Lines without a comma or with empty text are skipped, and mfed counts the
            ' entries kept.
            FileOpen(Fn, Fk & "TeiFJusyo.CSVH", OpenMode.Input)
            While Not EOF(Fn)
                Wk = LineInput(Fn)
                fii = InStr(Wk, ",")
                If fii > 0 Then
                    sost(0) = Mid(Wk, 1, fii - 1)
                    sost(1) = Mid(Wk, fii + 1)
                    If sost(1) <> "" Then
                        ReDim Preserve Jyusyo(mfed), ChrAdd(mfed)
                        Jyusyo(mfed) = Val(sost(0))
                        ChrAdd(mfed) = sost(1)
                        mfed = mfed + 1
                    End If
                End If
            End While
            FileClose(Fn)
            JuSyoFTime = FileDateTime(Fk & "TeiFJusyo.CSVH")
            N_Teiden = False
        End If
        ' No address entries were loaded, so every outaged feeder is unmatched.
        If mfed = 0 Then
            If TeiKosu(0, TeiFedSu) + TeiKosu(1, TeiFedSu) > 0 Then
                Form7.Command5.Enabled = True
            End If
        Else
            Form7.DGV1.Visible = False
            Form7.DGV1.RowCount = TeiFedSu + 1
            For fii = 0 To TeiFedSu - 1
                If TeiKosu(0, fii) + TeiKosu(1, fii) > 0 Then
                    For Mfi = 0 To mfed - 1
                        ' Exact Decimal equality, so the municipality fraction must match as well
                        ' as the feeder number.
                        If TeiFedNo(fii) = Jyusyo(Mfi) Then
                            Form7.DGV1(6, fii).Value = ChrAdd(Mfi)
                            If N_Teiden Then
                                Form7.DGV1(1, fii).Value = TNm(Mfi)
                            End If
                            Exit For
                        End If
                    Next
                    ' Mfi reaching mfed means the loop ended without a match.
                    If Mfi = mfed Then
                        Form7.Command5.Enabled = True
                    End If
                End If
            Next
            ' With a single feeder, the map buttons get its name and number. Command2's tag is the
            ' municipality code taken from the fraction, e.g. 3012345.204 gives 0.204 × 1000 =
            ' 204.
            If TeiFedSu = 1 Then
                Form7.Command6.Enabled = True
                Form7.Command2.Enabled = True
                Form7.Command6.Text = Form7.DGV1(1, 0).Value & " " + "エリア地図表示"
                Form7.Command6.Tag = Form7.DGV1(0, 0).Value
                Form7.Command2.Tag = CDec(TeiFedNo(0) - Int(TeiFedNo(0))) * 1000
            End If
            Form7.DGV1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Appends the current TeiKosu rows 0 and 1, totals included, as a new timed snapshot when they
    ''' differ from the latest one, and does the same for municipalities. When the feeder or
    ''' municipality count has changed, the old series is first remapped to the new slot order.
    ''' Form8 and Form9 are refreshed if shown.
    ''' </summary>
    Sub 時系列処理()
        Dim I As Short
        Dim J As Short
        Dim K As Short
        Dim OldGYou(,,) As Decimal
        Dim OldTyou(,,) As Integer
        If TeiFedSu = 0 Then
            Form8.Visible = False
        Else
            ' First snapshot: the series starts with time index 1, and index 0 holds the feeder
            ' keys.
            If TeidenXY(0) = 0 And TeidenXY(1) = 0 Then
                ReDim TeidenToukei(TeiFedSu, 1, 1)
                ReDim TeidenTim(1)
                TeidenTim(1) = Now
                TeidenXY(0) = TeiFedSu
                TeidenXY(1) = 1
                For J = 0 To TeiFedSu
                    TeidenToukei(J, 0, 1) = TeiKosu(0, J)
                    TeidenToukei(J, 1, 1) = TeiKosu(1, J)
                    TeidenToukei(J, 0, 0) = TeiFedNo(J)
                Next
            ElseIf TeidenXY(0) = TeiFedSu Then
                For J = 0 To TeiFedSu
                    If TeidenToukei(J, 0, TeidenXY(1)) <> TeiKosu(0, J) Or TeidenToukei(J, 1, TeidenXY(1)) <> TeiKosu(1, J) Then Exit For
                Next
                If J = TeiFedSu + 1 Then Exit Sub
                TeidenXY(1) = TeidenXY(1) + 1
                ReDim Preserve TeidenToukei(TeiFedSu, 1, TeidenXY(1))
                ReDim Preserve TeidenTim(TeidenXY(1))
                TeidenTim(TeidenXY(1)) = Now
                For J = 0 To TeiFedSu
                    TeidenToukei(J, 0, TeidenXY(1)) = TeiKosu(0, J)
                    TeidenToukei(J, 1, TeidenXY(1)) = TeiKosu(1, J)
                Next
            Else
                ' The feeder count changed, so the whole series is copied aside and reallocated
                ' with one more time slot.
                ReDim OldGYou(TeidenXY(0), 1, TeidenXY(1))
                For J = 0 To TeidenXY(0)
                    For K = 0 To TeidenXY(1)
                        OldGYou(J, 0, K) = TeidenToukei(J, 0, K)
                        OldGYou(J, 1, K) = TeidenToukei(J, 1, K)
                    Next
                Next

                ReDim TeidenToukei(TeiFedSu, 1, TeidenXY(1) + 1)

                ' Each old row is moved to the slot where 停電フィーダ finds its stored key. A feeder no
                ' longer present maps to TeiFedSu, the totals row, which the next loop overwrites
                ' with the old totals.
                For J = 0 To TeidenXY(0) - 1
                    I = 停電フィーダ(OldGYou(J, 0, 0))
                    For K = 0 To TeidenXY(1)
                        TeidenToukei(I, 0, K) = OldGYou(J, 0, K)
                        TeidenToukei(I, 1, K) = OldGYou(J, 1, K)
                    Next
                Next

                For K = 0 To TeidenXY(1)
                    TeidenToukei(TeiFedSu, 0, K) = OldGYou(TeidenXY(0), 0, K)
                    TeidenToukei(TeiFedSu, 1, K) = OldGYou(TeidenXY(0), 1, K)
                Next
                TeidenXY(0) = TeiFedSu
                TeidenXY(1) = TeidenXY(1) + 1
                ReDim Preserve TeidenTim(TeidenXY(1))
                TeidenTim(TeidenXY(1)) = Now
                For J = 0 To TeiFedSu
                    TeidenToukei(J, 0, TeidenXY(1)) = TeiKosu(0, J)
                    TeidenToukei(J, 1, TeidenXY(1)) = TeiKosu(1, J)
                    TeidenToukei(J, 0, 0) = TeiFedNo(J)
                Next
            End If

            ' The municipality series has its own count in TeidenXY(2) and follows the feeder
            ' snapshot index already advanced above.
            If TeidenXY(2) = 0 Then
                ReDim TyousonToukei(TyousonN, 1, 1)
                TeidenXY(2) = TyousonN
                For J = 0 To TyousonN
                    TyousonToukei(J, 0, 1) = TeiTyouKosu(0, J)
                    TyousonToukei(J, 1, 1) = TeiTyouKosu(1, J)
                    TyousonToukei(J, 0, 0) = TyousonNo(J)
                Next
            ElseIf TeidenXY(2) = TyousonN Then
                ReDim Preserve TyousonToukei(TyousonN, 1, TeidenXY(1))
                For J = 0 To TyousonN
                    TyousonToukei(J, 0, TeidenXY(1)) = TeiTyouKosu(0, J)
                    TyousonToukei(J, 1, TeidenXY(1)) = TeiTyouKosu(1, J)
                Next
            Else
                ' Only snapshots before the current index are copied; the current one is written
                ' fresh from TeiTyouKosu below.
                ReDim OldTyou(TeidenXY(2), 1, TeidenXY(1) - 1)
                For J = 0 To TeidenXY(2)
                    For K = 0 To TeidenXY(1) - 1
                        OldTyou(J, 0, K) = TyousonToukei(J, 0, K)
                        OldTyou(J, 1, K) = TyousonToukei(J, 1, K)
                    Next
                Next

                ReDim TyousonToukei(TyousonN, 1, TeidenXY(1))

                ' Old rows are placed by code through 停電町村. A code no longer present lands on the
                ' totals row, which the next loop overwrites.
                For J = 0 To TeidenXY(2) - 1
                    I = 停電町村(CShort(OldTyou(J, 0, 0)))
                    For K = 0 To TeidenXY(1) - 1
                        TyousonToukei(I, 0, K) = OldTyou(J, 0, K)
                        TyousonToukei(I, 1, K) = OldTyou(J, 1, K)
                    Next
                Next

                For K = 0 To TeidenXY(1) - 1
                    TyousonToukei(TyousonN, 0, K) = OldTyou(TeidenXY(2), 0, K)
                    TyousonToukei(TyousonN, 1, K) = OldTyou(TeidenXY(2), 1, K)
                Next
                TeidenXY(2) = TyousonN
                For J = 0 To TyousonN
                    TyousonToukei(J, 0, TeidenXY(1)) = TeiTyouKosu(0, J)
                    TyousonToukei(J, 1, TeidenXY(1)) = TeiTyouKosu(1, J)
                    TyousonToukei(J, 0, 0) = TyousonNo(J)
                Next
            End If
            ' Each form is redrawn with the view index it last used.
            If Form8.Visible = True Then
                時系列表示データ更新(時系列画面)
            End If
            If Form9.Visible = True Then
                市町村表示データ更新(市町村画面)
            End If
        End If
    End Sub

    ''' <summary>
    ''' For feeder keys 0 to F, returns in Out the feeder name, a text field, the key's upper digits
    ''' and the municipality name. The names come from Feeder.dat, which holds a Short upper bound
    ''' nn and then arrays FT, Tt, SC, FS, Fk and FC of nn + 1 elements each, with Tt sorted
    ''' ascending.
    ''' </summary>
    Sub NewBdbLood(ByRef Fcord() As Decimal, ByRef F As Integer, ByRef Out(,) As String)
        Dim nn As Short
        Dim Wf As Integer
        Dim Wk As Long
        Dim ii As Integer
        Dim nii As Integer
        Dim Tt() As Integer
        Dim FC() As String
        Dim SC() As Short
        Dim FS() As Short
        Dim Fk() As String
        Dim FT() As Short
        Dim Sityosn As String
        Sityosn = My.Application.Info.DirectoryPath
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            G_Open(0, "Feeder.dat")
            Sityosn = MyDir + "\teiden"
        Else
            Sityosn = "\\fileserver.example\pub\llsmap\SelveVikMap"
        End If
        ' The folder depends on the command-line mode; outside -G/F mode a fixed shared folder is
        ' used.
        FileOpen(5, Sityosn + "\Feeder.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        FileGet(5, nn)
        ReDim Tt(nn), FC(nn), SC(nn), FS(nn), Fk(nn), FT(nn)
        FileGet(5, FT, -1, False, False)
        FileGet(5, Tt, -1, False, False)
        FileGet(5, SC, -1, False, False)
        FileGet(5, FS, -1, False, False)
        FileGet(5, Fk, -1, False, False)
        FileGet(5, FC, -1, False, False)
        FileClose(5)
        For ii = 0 To F
            nii = 0
            ' For key 301012345.204: Out(ii, 2) = 301, Out(ii, 3) = SityosonCD(204) and Out(ii, 0)
            ' = 12345.
            Out(ii, 2) = Int(Fcord(ii) / 1000000)
            Out(ii, 3) = SityosonCD(CInt((Fcord(ii) - Int(Fcord(ii))) * 1000))
            Out(ii, 0) = Int(Fcord(ii)) Mod 1000000
            ' Search key in Feeder.dat's Tt: (301 \ 100 − 1) × 1000000 + 12345 = 2012345 for the
            ' example above.
            Wk = (Out(ii, 2) \ 100 - 1) * 1000000 + Out(ii, 0)
            ' Six halving steps move nii to a position below Wk, assuming Tt is ascending. The
            ' linear scan after it covers the remaining gap, about nn/64 entries.
            For Wf = 1 To 6
                If Tt(nii + nn / 2 ^ Wf) < Wk Then nii = nii + nn / 2 ^ Wf
            Next
            ' Scans forward while Tt ≤ Wk. Every equal entry overwrites the name and text, and the
            ' scan stops early at an entry whose FT equals the key's upper digits; otherwise the
            ' last equal entry wins.
            For Wf = nii To nn
                If Tt(Wf) = Wk Then
                    Out(ii, 0) = "Ｆ" + FC(Wf)
                    Out(ii, 1) = Fk(Wf)
                    If Out(ii, 2) = FT(Wf) Then Exit For
                ElseIf Tt(Wf) > Wk Then
                    Exit For
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Single-feeder form of NewBdbLood. Looks up Siten × 1000000 + Fcord in Feeder.dat and returns
    ''' "Ｆ" plus the name, or an empty string when absent. FT and FS are passed back through the
    ''' ByRef Jyusyo and Kosuu.
    ''' </summary>
    Function BdbLood(ByRef Fcord As Integer, ByRef Jyusyo As String, ByRef Kosuu As Single) As String
        Dim nn As Short
        Dim Wf As Integer
        Dim Kf As Integer
        Dim Wk As Integer
        Dim Tt() As Integer
        Dim FC() As String
        Dim SC() As Short
        Dim FS() As Short
        Dim Fk() As String
        Dim FT() As Short
        Dim Sityosn As String
        Sityosn = My.Application.Info.DirectoryPath
        ' Ver 6 reads from a fixed shared folder, and -G/F mode overrides both that and the
        ' application folder.
        If Ver = 6 Then
            Sityosn = "\\fileserver.example\pub\llsmap\SelveVikMap"
        End If
        If CommandL = "-G" Or InStr(CommandL, "F") > 0 Then
            G_Open(0, "Feeder.dat")
            Sityosn = MyDir + "\teiden"
        End If
        FileOpen(5, Sityosn + "\Feeder.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        FileGet(5, nn)
        ReDim Tt(nn), FC(nn), SC(nn), FS(nn), Fk(nn), FT(nn)
        FileGet(5, FT, -1, False, False)
        FileGet(5, Tt, -1, False, False)
        FileGet(5, SC, -1, False, False)
        FileGet(5, FS, -1, False, False)
        FileGet(5, Fk, -1, False, False)
        FileGet(5, FC, -1, False, False)
        FileClose(5)
        Kf = 0
        Wk = (Siten * 1000000) + Fcord
        BdbLood = ""
        For Wf = 1 To 6
            If Tt(Kf + nn / 2 ^ Wf) < Wk Then Kf = Kf + nn / 2 ^ Wf
        Next
        For Wf = Kf To nn
            If Tt(Wf) = Wk Then
                BdbLood = "Ｆ" + FC(Wf)
                Jyusyo = FT(Wf)
                Kosuu = FS(Wf)
                ' Among entries with equal keys, the first whose name has no "[" is kept;
                ' otherwise the scan continues and the last match wins.
                If InStr(FC(Wf), "[") = 0 Then Exit For
            ElseIf Tt(Wf) > Wk Then
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Index 0 or 1 shows that kind of count, and 2 shows their sum. Rows are feeder slots plus the
    ''' totals row; columns 0 to 2 are labels, and column I + 1 shows snapshot I − 1, so snapshots 1
    ''' to TeidenXY(1) fill columns 3 onward.
    ''' </summary>
    Sub 時系列表示データ更新(ByRef Index As Short)
        Dim I As Integer
        Dim J As Integer
        Form8.DGV1.Visible = False
        Form8.DGV1.RowCount = TeidenXY(0) + 1
        Form8.DGV1.ColumnCount = TeidenXY(1) + 3
        Form8.DGV1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Form8.DGV1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Form8.DGV1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' The header is the snapshot time as month/day hour:minute through the VB6 Format rules.
        For I = 2 To Form8.DGV1.ColumnCount - 2
            Form8.DGV1.Columns(I + 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Form8.DGV1.Columns(I + 1).Width = 90
            Form8.DGV1.Columns(I + 1).HeaderText = VB6.Format(TeidenTim(I - 1), "m/d HH:MM")
            For J = 0 To TeidenXY(0)
                If Index = 2 Then
                    Form8.DGV1(I + 1, J).Value = Format(TeidenToukei(J, 0, I - 1) + TeidenToukei(J, 1, I - 1), "##,##0")
                Else
                    Form8.DGV1(I + 1, J).Value = Format(TeidenToukei(J, Index, I - 1), "##,##0")
                End If
            Next
        Next
        ' J is TeidenXY(0) + 1 after the loop, so J − 1 is the totals row.
        Form8.DGV1(0, J - 1).Value = "合計"
        Form8.DGV1.Columns(1).HeaderText = "事業所"
        Form8.DGV1.Columns(2).HeaderText = "市町村"
        Form8.DGV1.Columns(0).HeaderText = "フィーダ名"
        Dim mFc(,) As String
        ReDim mFc(TeiFedSu - 1, 3)
        ' Row labels come from the current TeiFedNo order, one NewBdbLood call covering every
        ' feeder.
        NewBdbLood(TeiFedNo, TeiFedSu - 1, mFc)
        Form8.DGV1.Visible = True
        For I = 0 To TeiFedSu - 1
            Form8.DGV1(0, I).Value = mFc(I, 0)     'フィーダ名
            Form8.DGV1(1, I).Value = mFc(I, 2)
            Form8.DGV1(2, I).Value = mFc(I, 3)     '市町村名
        Next
    End Sub
    Sub 市町村表示データ更新(ByRef Index As Short)
        Dim I As Integer
        Dim J As Integer
        Form9.DGV1.Visible = False
        Form9.DGV1.RowCount = TeidenXY(2) + 1
        Form9.DGV1.ColumnCount = TeidenXY(1) + 2
        Form9.DGV1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Form9.DGV1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Form9.DGV1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        For I = 1 To Form9.DGV1.ColumnCount - 2
            Form9.DGV1.Columns(I + 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Form9.DGV1.Columns(I + 1).Width = 90
            Form9.DGV1.Columns(I + 1).HeaderText = VB6.Format(TeidenTim(I), "m/d HH:MM")
            For J = 0 To TeidenXY(2)
                If Index = 2 Then
                    Form9.DGV1(I + 1, J).Value = Format(TyousonToukei(J, 0, I) + TyousonToukei(J, 1, I), "##,##0")
                Else
                    Form9.DGV1(I + 1, J).Value = Format(TyousonToukei(J, Index, I), "##,##0")
                End If
            Next
        Next
        Form9.DGV1(0, J - 1).Value = "合計"
        Form9.DGV1.Columns(1).HeaderText = "コード"
        Form9.DGV1.Columns(0).HeaderText = "市町村"
        ' Name and code come from each row's stored code in (J, 0, 0), looked up in SityosonCD.
        For J = 0 To TeidenXY(2) - 1
            Form9.DGV1(0, J).Value = SityosonCD(TyousonToukei(J, 0, 0))  '市町村名
            Form9.DGV1(1, J).Value = CStr(TyousonToukei(J, 0, 0))     '市町村コード
        Next
        Form9.DGV1.Visible = True
    End Sub
    ''' <summary>
    ''' Returns the colour byte for key sFed. KeiDt entries pack a colour code × 10000000 + key and
    ''' are assumed sorted by key; e.g. entry 30012345 matches key 12345 and yields KeiTei(2). The
    ''' last key and colour are cached in statics.
    ''' </summary>
    Function KeiCor(ByRef sFed As Integer) As Byte
        Static s_Fd As Integer
        Static Col As Byte
        Dim Sbk As Short
        Dim S As Short
        Dim M As Short
        Dim e As Short
        Dim Col0 As Byte
        If sFed = s_Fd Then
            KeiCor = Col
        Else
            s_Fd = sFed
            ' Starts at the middle of KeiDt and makes six halving probes. Sbk keeps the last probe
            ' found below the key as the start of a fallback scan.
            M = CShort(KeiN / 2)
            S = M
            For e = 0 To 5
                If (KeiDt(S) Mod 10000000) = sFed Then
                    Col0 = KeiDt(S) \ 10000000
                    Exit For
                End If
                If (KeiDt(S) Mod 10000000) < sFed Then
                    M = CShort(M / 2)
                    Sbk = S
                    S = S + M
                Else
                    M = CShort(M / 2)
                    S = S - M
                End If

            Next
            ' Not found by probing: a linear scan from Sbk over 2M + 5 entries, stopping when a
            ' larger key appears or KeiN is reached.
            If Col0 = 0 Then
                For S = Sbk To Sbk + M * 2 + 5
                    If (KeiDt(S) Mod 10000000) = sFed Then
                        Col0 = KeiDt(S) \ 10000000
                        Exit For
                    ElseIf (KeiDt(S) Mod 10000000) > sFed Then
                        Exit For
                    End If
                    If S = KeiN Then Exit For
                Next
            End If
            ' A missing key, or a colour code of 0, gives colour 0.
            If Col0 = 0 Then
                Col = 0
            Else
                Col = KeiTei(Col0 - 1)
            End If
            KeiCor = Col
        End If
    End Function

    ''' <summary>
    ''' Walks the lines listed in LoWnP(2, ·) outward from load point FkaI's coordinates, passing
    ''' each line whose end point touches the current point to KekLoLin. A line is followed only if
    ''' its class (|LoSiz| mod 10) is at most the class of the line that reached the point, so a
    ''' path entered through a class 5 line continues only through classes 0 to 5.
    ''' </summary>
    Sub KekLoPr(ByRef FkaI As Integer, ByRef Col As Integer)
        Dim XkK As Single
        Dim YkK As Single
        Dim KkK As Byte
        Dim LoPPT() As Single
        Dim LoPPS() As Single
        Dim LoPPK() As Byte
        Dim KekP As Short
        Dim iip As Integer
        Dim Vis() As Boolean
        ReDim LoPPT(20), LoPPS(20), LoPPK(20)
        If LoWN = -1 Then Exit Sub
        ReDim Vis(LoWN)
        KekP = -1
        XkK = FkDnxy(2 * FkaI)
        YkK = FkDnxy(1 + (2 * FkaI))
        ' Class 8 at the start lets every class from 0 to 8 leave the load point.
        KkK = 8
Tinp:
        For iip = 0 To LoWN
            If LoWnP(2, iip) > -1 And Not Vis(iip) Then
                If (XkK = Loxy(4 * LoWnP(2, iip)) And YkK = Loxy(1 + 4 * LoWnP(2, iip))) And KkK >= Math.Abs(LoSiz(LoWnP(2, iip))) Mod 10 Then
                    KekLoLin(LoWnP(2, iip), Col)
                    KekP = KekP + 1
                    ' The far end of each line found is pushed; the stack grows as needed.
                    If KekP > UBound(LoPPT) Then ReDim Preserve LoPPT(KekP + 20), LoPPS(KekP + 20), LoPPK(KekP + 20)
                    LoPPT(KekP) = Loxy(2 + 4 * LoWnP(2, iip))
                    LoPPS(KekP) = Loxy(3 + 4 * LoWnP(2, iip))
                    LoPPK(KekP) = Math.Abs(LoSiz(LoWnP(2, iip))) Mod 10
                    ' Negating the index and setting Vis mark the line as visited, so the test
                    ' above skips it on later passes.
                    Vis(iip) = True
                    LoWnP(2, iip) = LoWnP(2, iip) * -1
                ElseIf (XkK = Loxy(2 + 4 * LoWnP(2, iip)) And YkK = Loxy(3 + 4 * LoWnP(2, iip))) And KkK >= Math.Abs(LoSiz(LoWnP(2, iip))) Mod 10 Then
                    KekLoLin(LoWnP(2, iip), Col)
                    KekP = KekP + 1
                    If KekP > UBound(LoPPT) Then ReDim Preserve LoPPT(KekP + 20), LoPPS(KekP + 20), LoPPK(KekP + 20)
                    LoPPT(KekP) = Loxy(4 * LoWnP(2, iip))
                    LoPPS(KekP) = Loxy(1 + 4 * LoWnP(2, iip))
                    LoPPK(KekP) = Math.Abs(LoSiz(LoWnP(2, iip))) Mod 10
                    Vis(iip) = True
                    LoWnP(2, iip) = LoWnP(2, iip) * -1
                End If
            End If
        Next
        ' Pops the next end point and its class and rescans the whole list. The walk ends when the
        ' stack is empty, and the visited entries stay negated in LoWnP.
        If KekP >= 0 Then
            XkK = LoPPT(KekP)
            YkK = LoPPS(KekP)
            KkK = LoPPK(KekP)
            KekP = KekP - 1
            GoTo Tinp
        End If
    End Sub
    Sub KekLoLin(ByRef I As Integer, ByRef ColNo As Integer)     '低圧線の検索

    End Sub

    ''' <summary>
    ''' Collects, for each outaged load point, the lines of class below 9 reached through shared end
    ''' points, and appends their indexes to LoTedDen before drawing them with TeiLoPr. The search
    ''' is redone only when TeidenTime(3) differs from the value stored in the static Tft.
    ''' </summary>
    Sub 停電低圧線検索()
        Static Tft As Date
        Dim I As Long
        Dim J As Long
        Dim K As Long
        Dim ik(150) As Long
        Dim ikn As Integer
        Dim kk As Integer
        Dim KekOx(1, 150) As Single
        Dim KekX(1) As Single

        If Form2.ToolStripMenuItem2.Checked = False Then Exit Sub
        If LoDtn <= 0 Then HiLoLode()
        If FkDtcn <= 0 Then
            FukaLood()
            FukaTeidenLood()
        End If

        ' Same outage time as the last search, so the stored LoTedDen is only redrawn.
        If Tft = TeidenTime(3) Then
            TeiLoPr()
        Else
            Tft = TeidenTime(3)
            Form2.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' The line list is rebuilt from empty; -1 is the empty value that TeiLoPr checks.
            LoTedDenN = -1
            For K = 0 To FkDtcn
                If FukaTeiden(K) = 0 Then Continue For

                kk = 0
                ' KekOx is a stack of points still to expand, with kk as its top. It starts with
                ' the load point, and kk of -1 ends the walk.
                KekOx(0, kk) = FkDnxy(2 * K)
                KekOx(1, kk) = FkDnxy(1 + 2 * K)
                Do
                    KekX(0) = KekOx(0, kk)
                    KekX(1) = KekOx(1, kk)
                    kk = kk - 1
                    ' LSatST jumps near the first line whose start x is just below the point, and
                    ' the scan stops once start x exceeds the point by more than 0.001.
                    For I = LSatST(KekX(0) - 0.001) To LoDtn
                        If ikn >= UBound(ik) Then ReDim Preserve ik(ikn + 151), KekOx(1, ikn + 151)
                        ' The class is the low 12 bits of LoSiz mod 10. A line touching the point
                        ' at its start pushes its end point, and the branch below handles the
                        ' reverse case.
                        If (LoSiz(LSortNo(I)) And 4095) Mod 10 < 9 And Loxy(4 * LSortNo(I)) = KekX(0) And Loxy(1 + 4 * LSortNo(I)) = KekX(1) Then
                            If ikn = 0 Then
                                ik(ikn) = LSortNo(I)
                                ikn = ikn + 1
                                kk = kk + 1
                                KekOx(0, kk) = Loxy(2 + 4 * LSortNo(I))
                                KekOx(1, kk) = Loxy(3 + 4 * LSortNo(I))
                            Else
                                ' ik lists the lines already taken for this load point. A line is
                                ' pushed only the first time, so loops in the network end. ik and
                                ' KekOx grow as needed.
                                For J = 0 To ikn - 1
                                    If ik(J) = LSortNo(I) Then Exit For
                                Next
                                If J = ikn Then
                                    ik(ikn) = LSortNo(I)
                                    ikn = ikn + 1
                                    kk = kk + 1
                                    KekOx(0, kk) = Loxy(2 + 4 * LSortNo(I))
                                    KekOx(1, kk) = Loxy(3 + 4 * LSortNo(I))
                                End If
                            End If
                        ElseIf (LoSiz(LSortNo(I)) And 4095) Mod 10 < 9 And Loxy(2 + 4 * LSortNo(I)) = KekX(0) And Loxy(3 + 4 * LSortNo(I)) = KekX(1) Then
                            If ikn = 0 Then
                                ik(ikn) = LSortNo(I)
                                ikn = ikn + 1
                                kk = kk + 1
                                KekOx(0, kk) = Loxy(4 * LSortNo(I))
                                KekOx(1, kk) = Loxy(1 + 4 * LSortNo(I))
                            Else
                                For J = 0 To ikn - 1
                                    If ik(J) = LSortNo(I) Then Exit For
                                Next
                                If J = ikn Then
                                    ik(ikn) = LSortNo(I)
                                    ikn = ikn + 1
                                    kk = kk + 1
                                    KekOx(0, kk) = Loxy(4 * LSortNo(I))
                                    KekOx(1, kk) = Loxy(1 + 4 * LSortNo(I))
                                End If
                            End If
                        End If
                        If KekX(0) + 0.001 < Loxy(4 * LSortNo(I)) Then Exit For
                    Next
                    If kk = -1 Then Exit Do
                Loop
                ' Appends this load point's lines after the last used index of LoTedDen.
                If ikn > 0 Then
                    I = LoTedDenN
                    LoTedDenN = LoTedDenN + ikn
                    ReDim Preserve LoTedDen(LoTedDenN)
                    For J = 0 To ikn - 1
                        LoTedDen(I + 1 + J) = ik(J)
                    Next
                End If
                ' ik is emptied per load point, so a line shared by two outaged load points is
                ' listed once for each.
                ikn = 0
            Next
            Form2.Cursor = System.Windows.Forms.Cursors.Default
            TeiLoPr()
        End If
    End Sub
    ''' <summary>
    ''' Draws each line in LoTedDen with a 2-pixel QBColor 13 pen when its start point, offset by
    ''' (142, 42), lies inside the map window centred on (XE, YN). When MapSiz ≥ 6 and Form2.HiLo is
    ''' unchecked, the drawn lines are also added to LoWnP.
    ''' </summary>
    Sub TeiLoPr()      '停電低圧線表示
        Dim I As Long
        Dim P1 As Integer
        Dim P2 As Integer
        Dim Q1 As Integer
        Dim Q2 As Integer
        Dim KekX(1) As Single
        Dim KekD(1) As Single
        Dim Kek(1) As Integer
        Dim Xmx As Single
        Dim Ymx As Single
        Dim Xmm As Single
        Dim Ymm As Single
        Dim Adsb As System.Drawing.Pen
        Dim GraphCT As System.Drawing.Graphics
        Dim LoWmax As Integer

        If LoTedDenN < 0 Or Form2.ToolStripMenuItem2.Checked = False Then Exit Sub

        GraphCT = Form2.AutoGraphics(Form2.Picture1)
        ' The window spans MapSizX × Xpc by MapSizY × Ypc map units. YMax and Xmin are also stored
        ' in shared fields.
        Xmx = CSng(XE + MapSizX / 2 * Xpc)
        Xmm = CSng(XE - MapSizX / 2 * Xpc)
        Ymx = CSng(YN + MapSizY / 2 * Ypc)
        Ymm = CSng(YN - MapSizY / 2 * Ypc)
        YMax = YN + MapSizY / 2 * Ypc
        Xmin = XE - MapSizX / 2 * Xpc
        LoWmax = -1
        Adsb = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(QBColor(13)), 2)
        For I = 0 To LoTedDenN
            If Loxy(4 * LoTedDen(I)) + 142 < Xmx And Loxy(1 + 4 * LoTedDen(I)) + 42 < Ymx And _
               Loxy(4 * LoTedDen(I)) + 142 > Xmm And Loxy(1 + 4 * LoTedDen(I)) + 42 > Ymm Then
                ' Position corrections from ZuXYZn apply only with the correction menu checked and
                ' MapSiz ≥ 6. KekX holds the x shift, and KekD the y shift, of each end point.
                If Form2.座標位置補正データToolStripMenuItem.Checked = True And MapSiz >= 6 Then
                    KekX(0) = ZuXYZn(Loxy(4 * LoTedDen(I)), Loxy(1 + 4 * LoTedDen(I)), KekD(0), Kek(0))
                    KekX(1) = ZuXYZn(Loxy(2 + 4 * LoTedDen(I)), Loxy(3 + 4 * LoTedDen(I)), KekD(1), Kek(1))
                End If
                ' Map to pixel, with y flipped: for Xpc 2, Xmin 1000 and x 1100, P1 = (1100 + 142
                ' − 1000) / 2 = 121.
                P1 = (Loxy(4 * LoTedDen(I)) + KekX(0) + 142 - Xmin) / Xpc
                Q1 = (YMax - Loxy(1 + 4 * LoTedDen(I)) - KekD(0) - 42) / Ypc
                P2 = (Loxy(2 + 4 * LoTedDen(I)) + KekX(1) + 142 - Xmin) / Xpc
                Q2 = (YMax - Loxy(3 + 4 * LoTedDen(I)) - KekD(1) - 42) / Ypc
                GraphCT.DrawLine(Adsb, P1, Q1, P2, Q2)
                ' LoWmax starts at -1, so the first added line reallocates LoWnP, which then grows
                ' 100 slots past LoWN each time it fills.
                If MapSiz >= 6 And Not Form2.HiLo.Checked Then      '*** 低圧線 ***
                    LoWN += 1
                    If LoWmax < LoWN Then
                        LoWmax = LoWN + 100
                        ReDim Preserve LoWnP(2, LoWmax)
                    End If
                    LoWnP(2, LoWN) = LoTedDen(I)
                    LoWnP(0, LoWN) = Math.Abs(Kek(0))
                    LoWnP(1, LoWN) = Math.Abs(Kek(1))
                End If
            End If
        Next
        Adsb.Dispose()
        GraphCT.Dispose()
    End Sub

    ''' <summary>
    ''' Nine halving steps over LSortNo, which is ordered by line start x, return a position whose
    ''' start x is below X. With LoDtn 1000 the steps are 500, 250, …, 1 and can reach position 994.
    ''' For larger LoDtn the result can fall well below the target, and callers scan forward from
    ''' it.
    ''' </summary>
    Function LSatST(ByVal X As Single) As Long
        Dim M As Long
        Dim S As Long
        Dim e As Integer
        M = LoDtn \ 2
        S = 0
        For e = 0 To 8
            If Loxy(4 * LSortNo(S + M)) < X Then S = S + M
            M = M \ 2
        Next
        LSatST = S
    End Function

    ''' <summary>
    ''' Same search as LSatST, over KSortNo ordered by the y value Kaixy(2i + 1), with KaiDtn
    ''' entries.
    ''' </summary>
    Function KSatST(ByVal Y As Single) As Long
        Dim M As Long
        Dim S As Long
        Dim e As Integer
        M = KaiDtn \ 2
        S = 0
        For e = 0 To 8
            If Kaixy(2 * KSortNo(S + M) + 1) < Y Then S = S + M
            M = M \ 2
        Next
        KSatST = S
    End Function

    ''' <summary>
    ''' Sorted packed entries read by KeiCor (colour code × 10000000 + key); KeiN is the last index.
    ''' </summary>
    Public KeiDt() As Integer
    Public KeiN As Short
    ''' <summary>
    ''' Colour table that KeiCor indexes with the colour code minus 1.
    ''' </summary>
    Public KeiTei(59) As Byte
    Public KeiColor(5) As Integer
    Public KeiCol As Byte
    ''' <summary>
    ''' Line indexes found by 停電低圧線検索 for outaged load points; LoTedDenN is the last used index,
    ''' with -1 meaning empty.
    ''' </summary>
    Public LoTedDen() As Integer
    Public LoTedDenN As Integer
    ''' <summary>
    ''' Line indexes ordered by start x, Loxy(4 × i), as LSatST requires.
    ''' </summary>
    Public LSortNo() As Integer
    Public KSortNo() As Integer
    ''' <summary>
    ''' Upper bound of the record arrays in TeidenN.dat, read by 停電住所表示.
    ''' </summary>
    Public TeiFn As Integer
End Module
