' Handles menu and text events on a map form. Two forest-map list menus set up Form4N: one passes
' it a data file path, the other reads a counted string table and hands the array to Tiban_JS.
' Each records its choice in Douyurin. NASCx chooses between a network share and a copy under
' MyDir, and G_Open runs first in the local case. Pasted coordinate text in Text6 is split into
' boxes before Command11_Click runs, and another menu copies the XY from MD.Text to the clipboard.
Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 2 by the 道有林 list menu and to 1 by the 市町村別 menu.
    ''' </summary>
    Dim Douyurin As Byte

    Private Sub 道有林林班図一覧ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 道有林林班図一覧ToolStripMenuItem.Click
        Dim FILE As String

        If NASCx Then
            FILE = "\\10.127.252.69\map\Shape\Drin.dat"

        Else
            G_Open(0, "Shape/Drin.dat")

            'LLs読み込み
            FILE = MyDir & "\teiden\Shape\Drin.dat"

        End If

        My.Forms.Form4N.Text = "道有林林班図一覧"
        My.Forms.Form4N.CheckBox1.Visible = False
        My.Forms.Form4N.Command2.Visible = False
        My.Forms.Form4N.Command4(0).Visible = False
        My.Forms.Form4N.Command4(1).Visible = False
        My.Forms.Form4N.Command4(2).Visible = False

        ' The file is not read here; Form4N receives only its path through Text2.
        My.Forms.Form4N.Text2.Text = FILE
        Douyurin = 2

    End Sub


    Private Sub 市町村別ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 市町村別ToolStripMenuItem.Click
        Dim FV() As String
        Dim N As Short


        If NASCx Then
            FileOpen(1, "\\10.127.252.69\map\Shape\rin_jys.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

        Else
            G_Open(0, "Shape/rin_jys.dat")

            'LLs読み込み
            FileOpen(1, MyDir & "\teiden\Shape\rin_jys.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

        End If

        ' The file starts with a Short count N, followed by the strings; ReDim FV(N) makes N+1
        ' slots, so N=3 gives indexes 0 to 3.
        FileGet(1, N)
        ReDim FV(N)
        FileGet(1, FV)

        ' File number 1 is released before Form4N gets the data.
        FileClose(1)
        Douyurin = 1

        My.Forms.Form4N.Command2.Visible = False
        My.Forms.Form4N.Command4(0).Visible = False
        My.Forms.Form4N.Command4(1).Visible = False
        My.Forms.Form4N.Command4(2).Visible = False
        My.Forms.Form4N.Text = "国有林林班図一覧"
        My.Forms.Form4N.Tiban_JS(FV)
    End Sub

    Private Sub EkensinMapToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EkensinMapToolStripMenuItem.Click
        Call UrlOpen("https://e-kensin-map.net/")
    End Sub

    Private Sub _Text6_0_TextChanged(sender As Object, e As EventArgs) Handles _Text6_0.TextChanged
        Dim www() As String

        ' Splits on spaces first and on tabs only when no space is found, so "10 20 30" gives
        ' UBound 2. Text6(0) is set last, and that write runs this handler again with a single
        ' value, where UBound 0 stops another call.
        www = Split(Text6(0).Text, " ")
        If UBound(www) = 0 Then
            www = Split(Text6(0).Text, vbTab)
        End If
        If UBound(www) = 2 Then
            Text6(2).Text = Val(www(2))
            Text6(1).Text = Val(www(1))
            'テキストにフォーカスがあると座標決定できない。
            Text6(0).Text = Val(www(0))
            Call Command11_Click(Command11, New System.EventArgs())
        End If
    End Sub

    Private Sub _Text6_1_TextChanged(sender As Object, e As EventArgs) Handles _Text6_1.TextChanged
        Dim www() As String

        www = Split(Text6(1).Text, " ")
        If UBound(www) = 0 Then
            www = Split(Text6(1).Text, vbTab)
        End If
        ' Writing Text6(1) fires this handler again with one value, so the two-value branch does
        ' not repeat.
        If UBound(www) = 1 Then
            Text6(2).Text = Val(www(1))
            Text6(1).Text = Val(www(0))
            Call Command11_Click(Command11, New System.EventArgs())
        End If
    End Sub


    Private Sub XY座標コピーToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles XY座標コピーToolStripMenuItem.Click
        Debug.Print(MD.Text)
        Dim ss() As String
        ss = Split(MD.Text, "/")
        ' Mid from position 3 drops the first two characters of the second and third "/" parts
        ' before Val reads the number.
        My.Computer.Clipboard.SetText(ss(0) & vbTab & Val(Mid(ss(1), 3)) & vbTab & Val(Mid(ss(2), 3)))
        MsgBox("XY座標をクリップボートにコピーしました。" & ss(0) & vbTab & Val(Mid(ss(1), 3)) & vbTab & Val(Mid(ss(2), 3)) & vbNewLine & "座標番号はメニューに表示されるXY座標をクリックすると12⇒13⇒11⇒12と順に変わります。")
    End Sub

    Private Sub _raiLoood_2_Click(sender As Object, e As EventArgs) Handles _raiLoood_2.Click

    End Sub

    Private Sub Picture1_DragOver(sender As Object, e As DragEventArgs) Handles Picture1.DragOver

    End Sub
End Class
