Option Strict Off
Option Explicit On

Partial Friend Class Form2

    ''' <summary>
    ''' 地中線表示: the underground transmission routes of SoKanro.dat (the item is enabled when
    ''' SoudenLood has read that file). On draws them over the map, off redraws without them.
    ''' </summary>
    Private Sub 地中ToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 地中ToolStripMenuItem.Click
        If 地中ToolStripMenuItem.Checked = False Then
            地中ToolStripMenuItem.Checked = True
            Souden_Tityu()
        Else
            地中ToolStripMenuItem.Checked = False
            Picture1.Image = Nothing
            JyusouHyouji()
        End If
    End Sub

    ''' <summary>
    ''' 個別管理高圧線データ使用: KouLood reads K_KouatuSen.dat (with the construction year of each
    ''' span) while this is checked, KouatuSen.dat otherwise. Frame14 「電線表示施設年」 gives the
    ''' year range HiKouPr draws in this mode.
    ''' </summary>
    Private Sub 個別管理高圧線データ使用ToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 個別管理高圧線データ使用ToolStripMenuItem.Click
        個別管理高圧線データ使用ToolStripMenuItem.Checked = Not 個別管理高圧線データ使用ToolStripMenuItem.Checked
        Frame14.Visible = 個別管理高圧線データ使用ToolStripMenuItem.Checked
        フレーム()
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        HiDtn = 0
        KouLood()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Picture1.Image = Nothing
        JyusouHyouji()
    End Sub

    ''' <summary>
    ''' 低風圧電線 95SQ (CL95.dat, Lo95Lood, drawn by Lo95Pr) and 200SQ (CL200.dat, Lo200Lood, drawn
    ''' by Lo200Pr), both inside HiKouPr, so the high-voltage layer is
    ''' switched on with them. They share HiWnP for the click pick, so only one is on.
    ''' </summary>
    Private Sub SQToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SQToolStripMenuItem.Click, SQToolStripMenuItem1.Click
        Dim Item As System.Windows.Forms.ToolStripMenuItem = eventSender
        If Item.Checked = False Then
            SQToolStripMenuItem.Checked = False
            SQToolStripMenuItem1.Checked = False
            Item.Checked = True
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            If Item Is SQToolStripMenuItem Then
                If Lo95N = 0 Then Lo95Lood()
            ElseIf Lo200N = 0 Then
                Lo200Lood()
            End If
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If Hih.Checked = False Then Call Hih_Click(Hih, New System.EventArgs())
        Else
            Item.Checked = False
        End If
        Picture1.Image = Nothing
        JyusouHyouji()
    End Sub

    ''' <summary>
    ''' 本柱 / 支線柱: one layer each of the poles of Dentyuu.dat (DENPr masks by these two items).
    ''' WCPLood reads the file once; on failure the item goes off again, as in 支持物.
    ''' </summary>
    Private Sub 本柱ToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 本柱ToolStripMenuItem.Click, 支線柱ToolStripMenuItem.Click
        Dim Item As System.Windows.Forms.ToolStripMenuItem = eventSender
        Item.Checked = Not Item.Checked
        If Item.Checked And WCPDtN = 0 Then
            If Not WCPLood() Then Item.Checked = False
        End If
        支持物再表示()
    End Sub

    ''' <summary>継柱: the spliced poles of Keityuu.dat, read once by KeiLood.</summary>
    Private Sub 継柱ToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 継柱ToolStripMenuItem.Click
        継柱ToolStripMenuItem.Checked = Not 継柱ToolStripMenuItem.Checked
        If 継柱ToolStripMenuItem.Checked And KeiDtN = 0 Then
            If Not KeiLood() Then 継柱ToolStripMenuItem.Checked = False
        End If
        支持物再表示()
    End Sub

    ''' <summary>
    ''' After one support item changed: the parent 支持物 is checked while any of them is, the
    ''' area count (Kisuu(0)) is offered with poles as the parent does, legend and map redrawn.
    ''' </summary>
    Sub 支持物再表示()
        支持物ToolStripMenuItem.Checked = 本柱ToolStripMenuItem.Checked Or 支線柱ToolStripMenuItem.Checked Or 継柱ToolStripMenuItem.Checked
        If 本柱ToolStripMenuItem.Checked Or 支線柱ToolStripMenuItem.Checked Then Kisuu(0).Enabled = True
        WCPHPr()
        JyusouHyouji()
    End Sub

    ''' <summary>
    ''' Manhole info box, as PictureBox7_MouseDown: left grabs it for dragging, right closes it,
    ''' and a press on a pinned box (K_No holds manholes negated) releases it.
    ''' </summary>
    Private Sub PictureBox8_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PictureBox8.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim I As Short

        If Button = 1 Then
            P8xy(0) = eventArgs.X
            P8xy(1) = eventArgs.Y
        End If
        If Button = 2 Then PictureBox8.Visible = False

        If K_NoN >= 0 Then
            For I = 0 To K_NoN
                If K_No(0, I) = -Val(PictureBox8.Tag) Then
                    K_No(0, I) = 0
                    管路_MH再表示()
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub PictureBox8_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PictureBox8.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        If Button = 1 Then
            PictureBox8.Top = PictureBox8.Top + (eventArgs.Y - P8xy(1))
            PictureBox8.Left = PictureBox8.Left + (eventArgs.X - P8xy(0))
        End If
    End Sub

    ''' <summary>
    ''' 選択フィーダ以外非表示: the drawers skip every item whose feeder code does not start with
    ''' Text2, so Frame5 「フィーダ抽出」 is shown for the code, as the colour modes do.
    ''' </summary>
    Private Sub 選択フィーダ以外非表示ToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 選択フィーダ以外非表示ToolStripMenuItem.Click
        If 選択フィーダ以外非表示ToolStripMenuItem.Checked = False Then
            選択フィーダ以外非表示ToolStripMenuItem.Checked = True
            Frame5.Visible = True
            Text2.Focus()
        Else
            選択フィーダ以外非表示ToolStripMenuItem.Checked = False
        End If
        Picture1.Image = Nothing
        フレーム()
        JyusouHyouji()
    End Sub

    ''' <summary>
    ''' Frame5 「選択」 (0): draws with the feeder code in Text2 and offers 選択フィーダ・バンク停電指定
    ''' for it (Text2_TextChanged takes that back). 「中心移動」 (1): centres on that feeder.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Dim Index As Short = Command3.GetIndex(eventSender)
        If Index = 1 Then
            Call FedSenta()
        Else
            TEIDEN.Enabled = True
            Picture1.Image = Nothing
            JyusouHyouji()
        End If
    End Sub

    ''' <summary>
    ''' 「参照」: the feeder-code picker FedForm. Its Tag tells where it writes the code: 0 Text2 and
    ''' Label7 (Frame5), otherwise Text7 (Frame8).
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        Dim Index As Short = Command6.GetIndex(eventSender)
        FedForm.Tag = Index
        FedForm.Show()
    End Sub

    ''' <summary>Frame5 「ｸﾘｱ」: drops the feeder code and its name and redraws.</summary>
    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        Text2.Text = ""
        Label7.Text = ""
        Command3(0).Tag = 0
        Picture1.Image = Nothing
        JyusouHyouji()
    End Sub

    ''' <summary>The pole number under the cursor: copied as 電柱Noコピー does.</summary>
    Private Sub LB2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LB2.Click
        If LB2.Text <> "" Then 電柱NoコピーToolStripMenuItem_Click(LB2, eventArgs)
    End Sub

    ''' <summary>The readout of the item under the cursor: copied to the clipboard.</summary>
    Private Sub LB3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LB3.Click
        If LB3.Text <> "" Then My.Computer.Clipboard.SetText(LB3.Text)
    End Sub

End Class
