Option Explicit On
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Path of the source file that the cloud branch of Button22_Click copies when CheckBox7 is
    ''' checked; the copy's name is this file name with its extension changed to pnd3.
    ''' </summary>
    Dim P9_FN As String

    ''' <summary>
    ''' Saves the Picture9 image with coordinate data appended after the PNG bytes. When the first
    ''' condition holds, it registers the image in the cloud and appends a KozDT record to Koz.dat.
    ''' Otherwise it asks for a local file name and writes the same kind of trailer there.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Dim f As New SaveFileDialog
        Dim Fna As String
        Dim I As Integer
        Dim Sx(1) As Integer
        Dim DT(0 To 4) As Double
        Dim X, Y As Double

        If (CheckBox3.Checked And NASCx = True And CheckBox7.Checked = False) Or (CheckBox3.Checked = True And Button29.Visible = True And CheckBox7.Checked = True) Then
            Picture1.Refresh()
            If CheckBox7.Checked = False Then
                ' Three corner points are converted, each built from TextBox11 plus one
                ' easting/northing pair: (TextBox10, TextBox9), (TextBox13, TextBox12) and
                ' (TextBox10+TBx, TextBox12+TBy). The λ/φ results go through 日本測地変換X/Y into Jx/Jy
                ' slots 0, 1 and 2.
                Y = 平面直角座標変換.λ(Val(TextBox11.Text), Val(TextBox10.Text), Val(TextBox9.Text), 1)
                X = 平面直角座標変換.φ(Val(TextBox11.Text), Val(TextBox10.Text), Val(TextBox9.Text), 1)
                Jx(0) = 平面直角座標変換.日本測地変換X(X, Y)
                Jy(0) = 平面直角座標変換.日本測地変換Y(X, Y)
                Y = 平面直角座標変換.λ(Val(TextBox11.Text), Val(TextBox13.Text), Val(TextBox12.Text), 1)
                X = 平面直角座標変換.φ(Val(TextBox11.Text), Val(TextBox13.Text), Val(TextBox12.Text), 1)
                Jx(1) = 平面直角座標変換.日本測地変換X(X, Y)
                Jy(1) = 平面直角座標変換.日本測地変換Y(X, Y)
                Y = 平面直角座標変換.λ(Val(TextBox11.Text), Val(TextBox10.Text) + Val(TBx.Text), Val(TextBox12.Text) + Val(TBy.Text), 1)
                X = 平面直角座標変換.φ(Val(TextBox11.Text), Val(TextBox10.Text) + Val(TBx.Text), Val(TextBox12.Text) + Val(TBy.Text), 1)
                Jx(2) = 平面直角座標変換.日本測地変換X(X, Y)
                Jy(2) = 平面直角座標変換.日本測地変換Y(X, Y)

                DNoJp = 3
                ' The midpoint of the first two converted points feeds DentyuNo, which gives the
                ' base of the temporary file name. The yyMMdd date of the current day is appended
                ' after it.
                MxE = (Jx(0) + Jx(1)) / 2
                MyN = (Jy(0) + Jy(1)) / 2
                Directory.CreateDirectory("c:\temp")
                Fna = "c:\temp\" & DentyuNo(MxE, MyN) & "." & Format(Now, "yyMMdd") & ".pndt"
                Picture9.Image.Save(Fna, System.Drawing.Imaging.ImageFormat.Png)
                DT(0) = Val(TextBox9.Text)
                DT(1) = Val(TextBox10.Text)
                DT(2) = Val(TextBox11.Text)
                DT(3) = Val(TextBox12.Text)
                DT(4) = Val(TextBox13.Text)
                ' Binary-mode positions are 1-based, so FileLen+1 is the first byte after the PNG.
                ' The five Doubles (40 bytes) are written there without array descriptors, so a
                ' reader gets the PNG followed by a raw trailer.
                I = FileLen(Fna)
                FileOpen(56, Fna, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
                FilePut(56, DT, I + 1, False, False)
                FileClose(56)

                ' The batch copies the file to the share, deletes the local copy, and finally
                ' deletes itself. Shell runs it hidden and does not wait for it to finish, so the
                ' upload may still be running when the message box appears.
                Google.NasUp_Dt = "copy " & Fna & " \\fileserver.example\share\llsmap\BMap\ /y" & vbNewLine
                Google.NasUp_Dt = Google.NasUp_Dt & "del " & Fna & vbNewLine
                FileOpen(56, "c:\temp\Koz.bat", OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
                FilePut(56, DT, I + 1, False, False)
                FileClose(56)
                FileOpen(50, "c:\temp\Koz.bat", OpenMode.Output)
                Print(50, Google.NasUp_Dt)
                Print(50, "del c:\temp\Koz.bat" & vbNewLine)
                FileClose(50)

                Shell("c:\temp\Koz.bat", vbHide)
            Else
                ' The Mid keeps the leading backslash. For example, "C:\a\b.png" becomes "\b.png",
                ' then "\b.", then the share path plus "\b.pnd3". File.Copy without an overwrite
                ' flag throws if that target already exists.
                Fna = Mid(P9_FN, InStrRev(P9_FN, "\"))
                Fna = "\\203.0.113.10\map\ThibanDT" & Mid(Fna, 1, InStrRev(Fna, ".")) & "pnd3"
                File.Copy(P9_FN, Fna)
                I = FileLen(Fna)
                FileOpen(56, Fna, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
                ' In this branch the trailer is the whole Jx array followed by the whole Jy array,
                ' with no length prefix. The second FilePut omits the position, so it continues
                ' where the first one ended.
                FilePut(56, Jx, I + 1, False, False)
                FilePut(56, Jy, , False, False)
                FileClose(56)
            End If

            ' KozN is the count before this call, so the array grows by one and the new record
            ' takes index KozN. The count is incremented only after the record is filled in.
            ReDim Preserve KozDT(0 To KozN)
            Fna = Mid(Fna, InStrRev(Fna, "\") + 1)
            KozDT(KozN).URL = Fna
            ' Stored coordinates are offset by subtracting 142 from X values and 42 from Y values.
            ' For example, a Jx(0) of 142.25 is stored as 0.25.
            KozDT(KozN).X0 = Jx(0) - 142
            KozDT(KozN).X1 = Jx(1) - 142
            KozDT(KozN).Y0 = Jy(0) - 42
            KozDT(KozN).Y1 = Jy(1) - 42
            KozDT(KozN).X = Jx(2) - 142
            KozDT(KozN).Y = Jy(2) - 42
            KozN = KozN + 1
            FileOpen(56, "\\fileserver.example\share\llsmap\360\Koz.dat", OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
            ' The record is appended at the end of Koz.dat, using the same FileLen+1 positioning
            ' as the image trailer.
            FilePut(56, KozDT(KozN - 1), FileLen("\\fileserver.example\share\llsmap\360\Koz.dat") + 1)
            FileClose(56)
            Button22.Visible = False
            MsgBox("クラウドへデータが登録されました。")
            Exit Sub
        End If
        If CheckBox7.Checked = False Then
            f.Filter = "法務局ファイル (*.PNDt)|*.pndt"
        Else
            f.Filter = "その他画像ファイル (*.PND3)|*.pnd3"
        End If
        ' The local save always forces the extension to match the mode: "map.png" becomes
        ' "map.pndt", or "map.pnd3" when CheckBox7 is checked.
        If f.ShowDialog() = DialogResult.OK Then
            If CheckBox7.Checked = False Then
                f.FileName = Mid(f.FileName, 1, InStrRev(f.FileName, ".")) & "pndt"
            Else
                f.FileName = Mid(f.FileName, 1, InStrRev(f.FileName, ".")) & "pnd3"
            End If
            Picture9.Image.Save(f.FileName, System.Drawing.Imaging.ImageFormat.Png)
            ReDim DT(0 To 4)
            DT(0) = Val(TextBox9.Text)
            DT(1) = Val(TextBox10.Text)
            DT(2) = Val(TextBox11.Text)
            DT(3) = Val(TextBox12.Text)
            DT(4) = Val(TextBox13.Text)
            I = FileLen(f.FileName)
            FileOpen(56, f.FileName, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
            If CheckBox7.Checked = False Then
                FilePut(56, DT, I + 1, False, False)
            Else
                FilePut(56, Jx, I + 1, False, False)
                FilePut(56, Jy, , False, False)
            End If
            FileClose(56)
        End If


    End Sub
    ''' <summary>
    ''' Enables Button20 and Button21 and shows Button22 only when all of these hold: Picture9 is
    ''' wider than 200, all five coordinate boxes are nonzero, and both spans |TextBox12−TextBox9|
    ''' and |TextBox10−TextBox13| are under 1520. For example, 1000 and 2400 give 1400, which
    ''' passes. On failure Button23 is shown, but nothing here hides it again.
    ''' </summary>
    Private Sub 地番入力確認()
        If Picture9.Width > 200 And Val(TextBox11.Text) <> 0 And Val(TextBox9.Text) <> 0 And Val(TextBox10.Text) <> 0 And Val(TextBox12.Text) <> 0 And Val(TextBox13.Text) <> 0 Then
            If Math.Abs(Val(TextBox12.Text) - Val(TextBox9.Text)) < 1520 And Math.Abs(Val(TextBox10.Text) - Val(TextBox13.Text)) < 1520 Then
                Button20.Enabled = True
                Button21.Enabled = True
                Button22.Visible = True
            Else
                Button20.Enabled = False
                Button21.Enabled = False
                Button22.Visible = False
                Button23.Visible = True
            End If
        Else
            Button20.Enabled = False
            Button21.Enabled = False
            Button22.Visible = False
            Button23.Visible = True
        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        地番入力確認()
        Exit Sub
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        Dim Tkn() As String

        Tkn = Split(TextBox10.Text, vbTab)
        If UBound(Tkn) > 0 Then

        End If

        地番入力確認()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Pasting a tab-separated row of at least five fields spreads it over the boxes. Field 0 goes
    ''' to TextBox11, 1 to TextBox10, 2 to TextBox9, 3 to TextBox13 and 4 to TextBox12. Setting
    ''' TextBox11.Text re-enters this handler with a single token, which then only runs the
    ''' validation.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        Dim Tkn() As String
        Tkn = Split(TextBox11.Text, vbTab)
        If UBound(Tkn) >= 4 Then
            TextBox11.Text = Tkn(0)
            TextBox9.Text = Tkn(2)
            TextBox10.Text = Tkn(1)
            TextBox12.Text = Tkn(4)
            TextBox13.Text = Tkn(3)
        End If
        地番入力確認()
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        地番入力確認()
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        Dim Tkn() As String

        Tkn = Split(TextBox13.Text, vbTab)
        If UBound(Tkn) > 0 Then

        End If

        地番入力確認()

    End Sub

    Private Sub Picture9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Picture9.Click
        Exit Sub
    End Sub

    ''' <summary>
    ''' Holds the press point in slots 0 and 1. Slots 2 and 3 hold the picture's position at press
    ''' time, or the current line end during a Control-drag.
    ''' </summary>
    Dim P9xy() As Short
    Private Sub Picture9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture9.MouseDown
        Dim Button, Shift As Short
        ' Dividing by the MouseButtons and Keys bit values turns left button into 1, Shift into 1
        ' and Control into 2. Combined modifiers give other values, so Shift = 0 means no
        ' modifier.
        Button = e.Button \ &H100000
        Shift = (Control.ModifierKeys) \ &H10000
        P9xy(0) = e.X : P9xy(2) = Picture9.Left
        P9xy(1) = e.Y : P9xy(3) = Picture9.Top
        Exit Sub
    End Sub
    Private Sub Picture9_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture9.MouseMove
        Dim Button, Shift As Short
        Dim G As Graphics
        Dim LP As Pen
        Button = e.Button \ &H100000
        Shift = (Control.ModifierKeys) \ &H10000
        ' A left drag with no modifier moves the picture by the cursor's offset from the press
        ' point. A Control drag instead draws an orange line from the press point to the cursor.
        ' The Refresh before drawing erases the previous line, because CreateGraphics output is
        ' not kept.
        If Button = 1 And Shift = 0 Then
            Picture9.Top = Picture9.Top + (e.Y - P9xy(1))
            Picture9.Left = Picture9.Left + (e.X - P9xy(0))
            Picture9.Refresh()
        ElseIf Shift = 2 Then
            P9xy(2) = e.X
            P9xy(3) = e.Y
            Picture9.Refresh()
            G = Picture9.CreateGraphics
            LP = New Pen(Color.Orange, 2)
            Call G.DrawLine(LP, P9xy(0), P9xy(1), P9xy(2), P9xy(3))
            G.Dispose()
            LP.Dispose()
        End If
    End Sub

    Private Sub _Help_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Help_0.Click
        Exit Sub
    End Sub

    ''' <summary>
    ''' Timer value at the end of the last processed drag, used to ignore repeat drags.
    ''' </summary>
    Dim ao As Single
    Private Sub Form2_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        Dim i As Integer
        Dim X0 As 平面直角座標変換.PotoGPS
        Dim Fna() As String
        Dim OOW As Integer
        Dim BatF As String
        Dim FT As DateTime
        ' Drags arriving within 7 seconds of the last processed one are skipped. Note that files
        ' are processed on DragEnter, not on drop.
        If ao > 0 And Math.Abs(DateAndTime.Timer - ao) < 7 Then Debug.Print(DateAndTime.Timer - ao) : Exit Sub

        Fna = e.Data.GetData(DataFormats.FileDrop, False)
        If Fna Is Nothing Then Exit Sub
        ' OOW keeps the photo count from before this drag. PotoURLN−OOW is the number of photos
        ' added now, and PotoURLDT(OOW) is the first new one.
        OOW = PotoURLN
        BatF = "@echo off" & vbNewLine
        For i = 0 To UBound(Fna)

            If InStr(Fna(i), ".jpg") + InStr(Fna(i), ".JPG") = 0 Then GoTo 次へ
            X0 = 平面直角座標変換.JPG_GPS(Fna(i))
            ' A positive x from JPG_GPS is taken as the photo carrying coordinates; other files
            ' are skipped. In Poto mode the local path is stored. In the 360/GPS modes a name is
            ' built from St36 and the file's timestamp, a record is appended to the PhotoURL file,
            ' and a copy line is added to the batch.
            If X0.x > 0 Then
                If Poto.Checked = True Then
                    PotoURLN = PotoURLN + 1
                    ReDim Preserve PotoURLDT(0 To PotoURLN - 1)
                    PotoURLDT(PotoURLN - 1).x = X0.x - 142
                    PotoURLDT(PotoURLN - 1).y = X0.y - 42
                    PotoURLDT(PotoURLN - 1).URL = Fna(i)

                ElseIf 画像登録360.Checked = True Or 画像登録GPS.Checked = True Then
                    PotoURLN = PotoURLN + 1
                    ReDim Preserve PotoURLDT(0 To PotoURLN - 1)
                    PotoURLDT(PotoURLN - 1).x = X0.x - 142
                    PotoURLDT(PotoURLN - 1).y = X0.y - 42

                    FT = FileDateTime(Fna(i))
                    If 画像登録360.Checked = True Then
                        PotoURLDT(PotoURLN - 1).URL = "S" & St36 & "_" & VB6.Format(FT, "YYYYMMDD_HHMMSS") & ".360.jpg"
                    Else
                        PotoURLDT(PotoURLN - 1).URL = "S" & St36 & "_" & VB6.Format(FT, "YYYYMMDD_HHMMSS") & ".jpg"
                    End If
                    FileOpen(56, "\\fileserver.example\share\llsmap\360\PhotoURL" & St36 & ".dat", OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
                    FilePut(56, PotoURLDT(PotoURLN - 1), FileLen("\\fileserver.example\share\llsmap\360\PhotoURL" & St36 & ".dat") + 1)
                    FileClose(56)
                    ' Percent signs are doubled because cmd would otherwise read them as variable
                    ' references inside the batch.
                    BatF = BatF & "copy """ & Replace(Fna(i), "%", "%%") & """ ""\\fileserver.example\share\llsmap\BMap\" & PotoURLDT(PotoURLN - 1).URL & """ /y" & vbNewLine
                End If
            End If
次へ:
        Next i
        ' The header "@echo off" plus newline is 11 characters, so a length over 15 means at least
        ' one copy line was added. The batch name uses i, which after the loop is the file count;
        ' three dropped files give Nsa360_Up3.bat.
        If Len(BatF) > 15 And 楕円新LLs.全社外 < 1 Then
            FileOpen(50, MyDir & "\Nsa360_Up" & i & ".bat", OpenMode.Output)
            Print(50, BatF)
            FileClose(50)
            BatF = ""
            Shell(MyDir & "\Nsa360_Up" & i & ".bat", vbHide)
            MsgBox(PotoURLN - OOW & "枚の座標付き写真を認識し、クラウドに保存しました。")
            JyusouHyouji()
        End If
        If PotoURLN - OOW > 0 And Poto.Checked = True Then
            MsgBox(PotoURLN - OOW & "枚の座標付き写真を認識しました。")
            JyusouHyouji()
            Option1(9).Checked = True : DNoJp = 3
            ' Adding back the 142/42 offsets restores the first new photo's coordinates as the map
            ' centre. DNoJp is set to 3 for the Command1_Click call and then reset to 0.
            MxE = PotoURLDT(OOW).x + 142
            MyN = PotoURLDT(OOW).y + 42
            Command1_Click(Command1, New System.EventArgs())
            DNoJp = 0


        End If
        ao = DateAndTime.Timer
        ' X0 still holds the result for the last JPEG processed. If no JPEG was dropped it stays
        ' at its default zero, so this test fails.
        If JPG_DRG_Mov.Checked = True And X0.x > 100 Then
            JyY = X0.y
            JyX = X0.x
            Picture1.Refresh()
            DNoJp = 2
            Picture1.Refresh()
            Hyouji()
            DNoJp = 0


        End If
        Exit Sub
    End Sub

    Private Sub _Command8_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command8_1.Click
        Exit Sub
    End Sub
    Private Sub _Command8_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command8_2.Click
        Exit Sub
    End Sub


End Class
