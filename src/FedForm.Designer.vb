<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FedForm
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _Command1_1 As System.Windows.Forms.Button
	Public WithEvents _Command1_0 As System.Windows.Forms.Button
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents Command1 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._Command1_1 = New System.Windows.Forms.Button()
		Me._Command1_0 = New System.Windows.Forms.Button()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.List1 = New System.Windows.Forms.ListBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me._Label1_2 = New System.Windows.Forms.Label()
		Me._Label1_1 = New System.Windows.Forms.Label()
		Me._Label1_0 = New System.Windows.Forms.Label()
		Me.Command1 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		CType(Me.Command1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me._Command1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.SetIndex(Me._Command1_1, CType(1, Short))
		Me._Command1_1.Location = New System.Drawing.Point(164, 184)
		Me._Command1_1.Name = "_Command1_1"
		Me._Command1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command1_1.Size = New System.Drawing.Size(73, 29)
		Me._Command1_1.TabIndex = 7
		Me._Command1_1.Text = "キャンセル"
		Me._Command1_1.UseVisualStyleBackColor = False
		Me._Command1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Command1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command1_0.Enabled = False
		Me._Command1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.SetIndex(Me._Command1_0, CType(0, Short))
		Me._Command1_0.Location = New System.Drawing.Point(164, 148)
		Me._Command1_0.Name = "_Command1_0"
		Me._Command1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command1_0.Size = New System.Drawing.Size(73, 29)
		Me._Command1_0.TabIndex = 6
		Me._Command1_0.Text = "選択"
		Me._Command1_0.UseVisualStyleBackColor = False
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(164, 44)
		Me.Text1.MaxLength = 0
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(49, 24)
		Me.Text1.TabIndex = 2
		Me.Text1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.List1.BackColor = System.Drawing.SystemColors.Window
		Me.List1.Cursor = System.Windows.Forms.Cursors.Default
		Me.List1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List1.ItemHeight = 12
		Me.List1.Items.AddRange(New Object(){"ｱ,4389:愛国(釧路)", "  0018:愛別(旭川)", "  0050:旭川(旭川)", "  6556:芦川 (旭川)", "  4666:芦別 (札幌)", "  4666:芦別(札幌)", "  4216.5:虻田 (室蘭)", "  0014:安足間(旭川)", "  6258:厚賀 (室蘭)", "  4362:厚岸(釧路)", "  6032:厚床(釧路)", "  4558:厚真 (室蘭)", "  4166:厚沢部(函館)", "  4484:厚田(札幌)", "  4467:厚別(札幌)", "  6157:秋月(旭川)", "  3605:青葉(札幌)", "  4551:赤井川(札幌)", "  4156:相沼内(函館)", "  5154:相内(旭川)", "  6282:足寄(釧路)", "  4212:飽別(釧路)", "  4553:明野 (室蘭)", "  5162:網走(旭川)", "ｲ,4116:磯谷川 (函館)", "  4376:磯分内(釧路)", "  5175:稲美(旭川)", "  0092:蔭の沢(旭川)", "  6250:岩見沢(札幌)", "  4116:岩松(釧路)", "  4312:岩知志 (室蘭)", "  4560:岩内(札幌)", "  9232:岩尾内(旭川)", "  6276:幾春別(札幌)", "  6252:今 金 (函館)", "  4555:色内 (札幌)", "  6658:生田原(旭川)", "  4280:石 川(函館)", "  4162:石崎(函館)", "  4481:石狩(札幌)", "  3355:泉沢(札幌)", "  6278:池田(釧路)", "ｳ,4300:右左府 (室蘭)", "  5169:宇登呂(旭川)", "  0028:雨竜(旭川)", "  6268.5:浦河 (室蘭)", "  6286:浦幌(釧路)", "  6460:歌登 (旭川)", "  5158:常呂(旭川)", "  4370:美しが丘(札幌)", "ｴ,6274:えりも(室蘭)", "  6650:遠軽(旭川)", "  4667:遠別 (旭川)", "  4269:恵 山 (函館)", "  0020:江卸(旭川)", "  4160:江差(函館)", "  4664:江部乙 (札幌)", "  4486:江別(札幌)", "  6458:枝幸(旭川)", "ｵ,6262:鬼鹿(旭川)", "  6270:小平(旭川)", "  0001:奥尻(函館)", "  6262:音更(釧路)", "  6258:音江(旭川)", "  4302:音別(釧路)", "  6364:興部(旭川)", "  4550:小樽(札幌)", "  4490:送毛(札幌)", "  6252:帯広(釧路)", "  4218:大岸 (室蘭)", "  4466:大曲(札幌)", "  4469:大谷地(札幌)", "  4451:大通(札幌)", "  4468:大麻(札幌)", "  5178:置戸(旭川)", "  6258:長万部(函館)", "  4276:渡島当別(函館)", "  4372:尾幌(釧路)", "  6368:雄武(旭川)", "  6259:落部(函館)", "ｶ,4217.1:仮豊浦 (室蘭)", "  4562:茅沼 (札幌)", "  4110:寒別(札幌)", "  0026:金 山 (旭川)", "  4267:上 磯 (函館)", "  4161:上ﾉ国(函館)", "  4114:上岩松(釧路)", "  6366:上興部(旭川)", "  4489:上江別(札幌)", "  6352:上士別(旭川)", "  6664:上渚滑(旭川)", "  0012:上川(旭川)", "  3367:上長都 (札幌)", "  3367:上長都(札幌)", "  6164:上富良野(旭川)", "  4210:上飽別(釧路)", "  4524:神居(旭川)", "  4262.1:川 汲 (函館)", "  4320:川沿(札幌)", "  6257:川西(釧路)", "  0952:川湯 (釧路)", "  4258:柏 木(函館)", "  4555:柏原 (室蘭)", "  6655:学田(旭川)", "ｷ,4352:橋北(釧路)", "  2640:清見(旭川)", "  6167:北の峰(旭川)", "  6289:北芽室(釧路)", "  3660:北郷(札幌)", "  5152:北見(旭川)", "  5151:北見西(旭川)", "  4473:北口(札幌)", "  4371:北広島(札幌)", "  4455:北三条(札幌)", "  6260:北村(札幌)", "  6254:北檜山 (函館)", "  4268:木古内 (函館)", "  6250:木野(釧路)", "ｸ,4212:久保内 (室蘭)", "  4154:倶知安(札幌)", "  4350:釧路(釧路)", "  4390:釧路中央(釧路)", "  4158:熊石(函館)", "  6262:栗山 (札幌)", "  5160:訓子府(旭川)", "  4152:軍 川(函館)", "  4564:国富 (札幌)", "ｹ,4475:恵南(札幌)", "  4380:計根別(釧路)", "  6354:剣渕(旭川)", "ｺ,4456:琴似(札幌)", "  0006:沓形 (旭川)", "  5170:湖南(旭川)", "  4250:湖畔(釧路)", "  6251:広陽(釧路)", "  4557:港南 (室蘭)", "  4114:昆布(札幌)", "  5164:小清水(旭川)", "  4661:声問(旭川)", "  4492:濃昼(札幌)", "ｻ,4118:ｻﾎﾛ(釧路)", "  6152:栄町(旭川)", "  6660:佐呂間(旭川)", "  6372:咲来 (旭川)", "  4152:作開 (札幌)", "  4351:桜ｹ岡 (釧路)", "  6259:札内(釧路)", "  0051:三条(旭川)", "  6390:沢木(旭川)", "  6270:様似 (室蘭)", "  4164:鰔川(函館)", "ｼ,6160:静内PS(室蘭)", "  6362:下川 (旭川)", "  6350:士別(旭川)", "  6266:士幌(釧路)", "  6170:鹿 越 (旭川)", "  4154:鹿 部 (函館)", "  6274:鹿追(釧路)", "  5168:斜里(旭川)", "  0090:朱鞠内(旭川)", "  4466:祝津 (室蘭)", "  4360:庶路(釧路)", "  6450:小頓別(旭川)", "  5182:小利別(釧路)", "  4493:尻苗(札幌)", "  6175:新旭川(旭川)", "  4457:新琴似(札幌)", "  4557:新光 (札幌)", "  6255:新篠津(札幌)", "  4668:新十津川(札幌)", "  6155:新星(旭川)", "  5177:新津別(旭川)", "  6272:新得(釧路)", "  6276:清水(釧路)", "  4290:清水川(函館)", "  5166:清里(旭川)", "  6260:静内 (室蘭)", "  4356:舌辛(釧路)", "  4350:占冠 (室蘭)", "  4115:然別(釧路)", "  5140:潮見(旭川)", "  4474:島松(札幌)", "  4153:島牧 (札幌)", "  4250:東 雲(函館)", "  4388:白糠(釧路)", "  4461:白石(札幌)", "  6654:白滝(旭川)", "  4562:白老(室蘭)", "  4382:標 津(釧路)", "  4377:標茶 (釧路)", "ｽ,4652:砂川(札幌)", "  4354:澄川(札幌)", "  4464:薄野(札幌)", "  4254:末 広(函館)", "ｾ,4385:釧白(釧路)", "  6288:仙美里(釧路)", "  4262:銭亀沢 (函館)", "  4553:銭函 (札幌)", "ｿ,4458:桑園(札幌)", "  4216:蘇牛(釧路)", "  4214.4:壮瞥 (室蘭)", "  0016:層雲峡(旭川)", "ﾀ,6256:多度志(旭川)", "  6258:大樹(釧路)", "  0011:大雪(旭川)", "  5118:滝上(旭川)", "  4660:滝川(札幌)", "  4212:滝里 (札幌)", "  4361:拓北(札幌)", "  4483:樽川(札幌)", "  4564:竹浦 (室蘭)", "  5156:田端(旭川)", "  4458:伊達 (室蘭)", "ﾁ,6156:近文(旭川)", "  4470:千歳(札幌)", "  3366:千歳空港(札幌)", "  6374:智恵文(旭川)", "  6255:中央(釧路)", "  4450:中央(札幌)", "  4452:中央(室蘭)", "  0022:忠別川(旭川)", "  6153:忠和(旭川)", "ﾂ,4462:月寒(札幌)", "  5176:津別(旭川)", "  4358:鶴居(釧路)", "ﾃ,4476:手稲(札幌)", "  4374:弟子屈(釧路)", "  6554:天塩 (旭川)", "ﾄ,4351:ﾄﾏﾑ (室蘭)", "  4264:戸 井 (函館)", "  4354:鳥取(釧路)", "  4314:砥山(札幌)", "  6151:東光(旭川)", "  4480:当別(札幌)", "  6158:当麻(旭川)", "  4210:洞爺 (室蘭)", "  4500.5:苫小牧 (室蘭)", "  6264:苫前(旭川)", "  4559:苫東ｺｰﾙ(室蘭)", "  4360:屯田(札幌)", "  4552:富岡(札幌)", "  6250:富川 (室蘭)", "  4117:富村(釧路)", "  6285:豊頃(釧路)", "  0002:豊富 (旭川)", "  4460:豊平(札幌)", "ﾅ,6172:永山(旭川)", "  4150:七 飯(函館)", "  4265:七重浜(函館)", "  0057:七条(旭川)", "  4252:中の橋(函館)", "  6256:中札内(釧路)", "  6264:中士幌(釧路)", "  6552:中川 (旭川)", "  6452:中頓別(旭川)", "  4378:中標津(釧路)", "  6656:中湧別(旭川)", "  4554:長橋(札幌)", "  6266:長沼 (札幌)", "  4654:奈井江 (札幌)", "  6254:南郷(釧路)", "  4459:苗穂(札幌)", "  6356:名寄(旭川)", "ﾆ,4156:ﾆｾｺ(札幌)", "  6254:荷負 (室蘭)", "  4501:錦岡 (室蘭)", "  4350:錦橋(札幌)", "  0030:仁宇布(旭川)", "  4356:西岡(札幌)", "  4444:西札幌(札幌)", "  4381:西春別(釧路)", "  6253:西帯広(釧路)", "  4661:西滝川(札幌)", "  4445:西野三条(札幌)", "  4662:二の坂(札幌)", "  4365:二十四軒(札幌)", "ﾇ,9411:糠平(釧路)", "  6254:沼田(旭川)", "ﾈ,4366:根室(釧路)", "ﾉ,4462:登別(室蘭)", "  4214:野花南 (札幌)", "  4487:野幌(札幌)", "ﾊ,6268:羽幌 (旭川)", "  6268:羽幌(旭川)", "  4556:早来 (室蘭)", "  4459:萩原 (室蘭)", "  4278:函館(函館)", "  6268:晩翠 (札幌)", "  4488:浜益(札幌)", "  4364:浜中(釧路)", "  6454:浜頓別(旭川)", "  4478:茨戸(札幌)", "ﾋ,6190:東の沢 (室蘭)", "  6260:広尾(釧路)", "  4259:東 山(函館)", "  6252:東岩見沢(札幌)", "  4368:東根室(釧路)", "  6262:東静内 (室蘭)", "  6160:東川(旭川)", "  5172:東藻琴(旭川)", "  4455:東町 (室蘭)", "  4443:東美園(札幌)", "  4112:比羅夫(札幌)", "  6162:美 瑛(旭川)", "  4491:日の出(札幌)", "  6256:美唄(札幌)", "  6358:美深 (旭川)", "  5174:美幌(旭川)", "  6253:美利河(函館)", "  4471:平岡(札幌)", "  6252:平取 (室蘭)", "ﾌ,4558:古平 (札幌)", "  6256:振内 (室蘭)", "  6250:深川(旭川)", "  4322:藤野(札幌)", "  6166:富良野(旭川)", "  4272:福島 (函館)", "ﾍ,4370:別 海(釧路)", "  4355:別保(釧路)", "ﾎ,4353:星が浦(釧路)", "  4566:穂別 (室蘭)", "  4439:北進(札幌)", "  6550:幌延 (旭川)", "  6257:幌加内(旭川)", "  6254:幌向(札幌)", "  4460:幌別(室蘭)", "  4472:幌北(札幌)", "  6272.7:幌満 (室蘭)", "  6266:本桐 (室蘭)", "  6284:本別(釧路)", "  4112:本流(室蘭)", "ﾏ,6272:増毛(旭川)", "  4452:円山(札幌)", "  6652:丸瀬布(旭川)", "  6560:曲渕 (旭川)", "  4274:松 前 (函館)", "  4355:真駒内(札幌)", "  4479:前田(札幌)", "  6280:幕別(釧路)", "ﾐ,4477:宮の沢(札幌)", "  6270:御影(釧路)", "  4454:御崎(室蘭)", "  9511:三股(釧路)", "  6264:三石 (室蘭)", "  6264:三川 (札幌)", "  4453:南九条(札幌)", "  0050:南札幌(札幌)", "  3325:南三条(札幌)", "  6278:南清水沢 (札幌)", "  6274:南大夕張 (札幌)", "  6280:南町(札幌)", "  4353:美園(札幌)", "  4442:美香保(札幌)", "  6258:美流渡 (札幌)", "  4383:峰 浜(釧路)", "  4552:緑町 (室蘭)", "ﾑ,4560:鵡川 (室蘭)", "  4450:室蘭 (室蘭)", "  4560:鵡川 (室蘭)", "ﾒ,6268:芽室(釧路)", "ﾓ,4454:元村(札幌)", "  4463:元町(札幌)", "  6256:森 (函館)", "  6257:森PS (函館)", "  4318:藻岩(札幌)", "  4656:文珠 (札幌)", "  4482:望来(札幌)", "  4456:本輪西(室蘭)", "  6252:妹背牛(旭川)", "  4658:茂尻(札幌)", "  6662:紋別(旭川)", "ﾔ,6168:山 部 (旭川)", "  4465:山の手(札幌)", "  4440:山鼻(札幌)", "  0003:焼尻 (旭川)", "  6250:八雲(函館)", "ﾕ,6456:猿払 (旭川)", "  4261:湯の川(函館)", "  4270:湯の里 (函館)", "  4554:勇払 (室蘭)", "  6270:由仁 (札幌)", "  6272:夕張 (札幌)", "ﾖ,4556:余市(札幌)", "ﾗ,4384:羅 臼(釧路)", "  4116:蘭越(札幌)", "ﾘ,5180:陸別(釧路)", "ﾙ,6260:留萌(旭川)", "  4150:留産(札幌)", "  0054:留辺蘂(旭川)", "ﾚ,0001:礼文 (旭川)", "ﾜ,6558.2:稚内(旭川)", "  4464:鷲別 (室蘭)"})
		Me.List1.Location = New System.Drawing.Point(8, 22)
		Me.List1.Name = "List1"
		Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List1.Size = New System.Drawing.Size(137, 196)
		Me.List1.TabIndex = 0
		Me.Label2.BackColor = System.Drawing.Color.Cyan
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(156, 104)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(89, 29)
		Me.Label2.TabIndex = 5
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me._Label1_2.AutoSize = True
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_2, CType(2, Short))
		Me._Label1_2.Location = New System.Drawing.Point(160, 80)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(76, 12)
		Me._Label1_2.TabIndex = 4
		Me._Label1_2.Text = "フィーダコード"
		Me._Label1_1.AutoSize = True
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
		Me._Label1_1.Location = New System.Drawing.Point(160, 24)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(70, 12)
		Me._Label1_1.TabIndex = 3
		Me._Label1_1.Text = "フィーダ番号"
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
		Me._Label1_0.Location = New System.Drawing.Point(8, 4)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(53, 12)
		Me._Label1_0.TabIndex = 1
		Me._Label1_0.Text = "変電所名"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(246, 224)
		Me.Controls.Add(Me._Command1_1)
		Me.Controls.Add(Me._Command1_0)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.List1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me._Label1_2)
		Me.Controls.Add(Me._Label1_1)
		Me.Controls.Add(Me._Label1_0)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Location = New System.Drawing.Point(257, 83)
		Me.Name = "FedForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "フィーダコード検索"
		CType(Me.Command1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
