' Loads per-day binary record files over a date range and either appends their records to the
' shared RaiDt (and UALF_Rai) arrays or passes each one to RaiDtSyori, depending on Check1. Check3
' chooses the 35-byte record format (.Nrdt) over the 10-byte one (.rdt), and Check2 limits the
' range to chosen months. After the loop it redraws Form2 through GrHyouge and JyusouHyouji, sizes
' Form2's scroll bar from RaiN and closes itself.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class RaiSVForm
	Inherits System.Windows.Forms.Form
	
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
    End Sub

    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        Dim Index As Short = Check2.GetIndex(eventSender)
        ' Checking Check2(0) grows the form from 145 to 186; the same box turns on the month
        ' filter in Command1_Click.
        If Check2.Item(0).CheckState = System.Windows.Forms.CheckState.Checked Then
            Me.Height = 186
        Else
            Me.Height = 145
        End If
    End Sub
    Private Sub Check3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.CheckStateChanged
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim hDate(1) As Integer
        Dim FilTxt As String
        Dim FilNa As String
        Dim nDate As Integer
        Dim RaiSN As Integer
        Dim RaiNa As Integer
        Dim I As Integer
        Dim Index As Short = Command1.GetIndex(eventSender)
        Dim RaiTp() As RaiTpT
        Dim RaiTp2() As UALF_RaiTp
        Dim RaiSI As Integer
        Dim RaiNI As Short

        ' Button 2 only closes; the other buttons load data.
        If Index = 2 Then
            Me.Close()
            Exit Sub
        End If
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        On Error GoTo er2
        ' ToOADate gives a day count, stored as Integer so each step of the loop below is one day;
        ' unparsable text jumps to er2.
        hDate(0) = CDate(Text1(0).Text).ToOADate
        hDate(1) = CDate(Text1(1).Text).ToOADate
        On Error GoTo 0
        '処理区間
        If Index = 0 And Check1.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            RaiN = -1
        Else
            ' In mesh mode the RaiMesyu grid and its counters are cleared for button 0, or when
            ' RaiMesyuMax(0) shows nothing has been accumulated yet.
            If Check1.CheckState = System.Windows.Forms.CheckState.Checked And (Index = 0 Or RaiMesyuMax(0) = 0) Then
                ReDim RaiMesyu(570, 522, 3)
                Form2.RaiM.Enabled = True
                Form2.RaiMesyuPut.Enabled = True
                Label2.Text = 0
                For I = 0 To 3
                    RaiMesyuMax(I) = 0
                Next
                Kyori = 1.0#
            End If
        End If

        ' From here errors are ignored, so read failures are detected through Err.Number instead.
        On Error Resume Next

        Label4.Visible = True
        ' Both ends are inclusive; if the start date is after the end date, nothing is loaded.
        For nDate = hDate(0) To hDate(1)
            ' Check2(1) to Check2(12) stand for the months; an unchecked month jumps to er1, which
            ' only advances to the next day.
            If Check2.Item(0).CheckState = System.Windows.Forms.CheckState.Checked And Check2.Item(Month(Date.FromOADate(nDate))).CheckState = System.Windows.Forms.CheckState.Unchecked Then GoTo er1
            FilTxt = "\\10.127.252.69\llsdt\" & VB6.Format(nDate, "YYYYMM") & "\" & VB6.Format(nDate, "YYYYMMDD") & ".rdt"
            If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' Form2's menu and colour items are switched every day to match the format being
                ' read.
                FilTxt = Replace(FilTxt, ".rdt", ".Nrdt")
                Form2.UALF_Men.Checked = True '2013.1
                Form2.GColor(5).Enabled = True
                Form2.GColor(6).Enabled = True
            Else
                Form2.UALF_Men.Checked = False  '2013.1
                Form2.GColor(5).Enabled = False
                Form2.GColor(6).Enabled = False
            End If
            Label4.Text = VB6.Format(nDate, "yyyy/mm/dd")
            FilNa = ""
            ' Dir returns an empty string when the file is absent, so that day is skipped.
            FilNa = Dir(FilTxt)
            If FilNa <> "" Then
                Err.Clear()
                FileOpen(26, FilTxt, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

                If Check3.Checked Then

                    ' For example, a 700-byte file gives RaiSN 19, meaning 20 records; trailing
                    ' bytes that do not fill a record are ignored, and an empty file goes straight
                    ' to T1.
                    RaiSN = (LOF(26) \ 35) - 1
                    If RaiSN < 0 Then GoTo T1
                    ReDim RaiTp2(RaiSN)

                    FileGet(26, RaiTp2)
                    If Err.Number <> 0 Then GoTo T1

                    If Check1.Checked Then

                        For RaiSI = 0 To RaiSN
                            ' Only records with an even Hoden are passed on, with a weight of 1.
                            If RaiTp2(RaiSI).Hoden Mod 2 = 0 Then '正のみ
                                Call RaiDtSyori(ECint(RaiTp2(RaiSI).E), NCint(RaiTp2(RaiSI).N), RaiTp2(RaiSI).I, 1)
                            End If
                        Next
                        ' After the loop RaiSI equals RaiSN + 1, so the running total counts every
                        ' record read, skipped ones included; the separators are removed before
                        ' Val.
                        Label2.Text = Format(Val(Replace(Label2.Text, ",", "")) + RaiSI, "#,###,##0")
                        Label2.Refresh()

                    Else
                        ' New records fill slots RaiNa + 1 to RaiN; starting from RaiN = -1 with
                        ' 20 records, they fill slots 0 to 19.
                        RaiNa = RaiN
                        RaiN = RaiN + RaiSN + 1
                        ReDim Preserve UALF_Rai(RaiN)
                        ReDim Preserve RaiDt(RaiN) '
                        For RaiSI = 0 To RaiSN
                            UALF_Rai(RaiNa + RaiSI + 1) = RaiTp2(RaiSI)
                            With RaiDt(RaiNa + RaiSI + 1)
                                .Dt.E = ECint(RaiTp2(RaiSI).E)
                                .Dt.N = NCint(RaiTp2(RaiSI).N)
                                .Dt.I = CRaI(RaiTp2(RaiSI).I)
                                ' If Hoden is odd, CShort(True) is -1, so the factor becomes 1 +
                                ' (-1) * 2 = -1 and DeTm is stored negated; an even Hoden keeps
                                ' DeTm unchanged.
                                .Dt.DeTm = RaiTp2(RaiSI).DeTm * (1 + CShort((RaiTp2(RaiSI).Hoden And 1) = 1) * 2)  '2013.8
                            End With
                        Next RaiSI
                        Label2.Text = Format(RaiN + 1, "#,###,##0")
                        Label2.Refresh()
                    End If
                Else      '旧フォーマット
                    ' The old format uses 10-byte records whose RaiTpT layout copies straight into
                    ' RaiDt.
                    RaiSN = (LOF(26) \ 10) - 1
                    If RaiSN < 0 Then GoTo T1
                    ReDim RaiTp(RaiSN)

                    FileGet(26, RaiTp)
                    If Err.Number <> 0 Then GoTo T1

                    If Check1.Checked = False Then
                        RaiNa = RaiN
                        RaiN = RaiN + RaiSN + 1
                        ReDim Preserve RaiDt(RaiN) '
                        For RaiSI = 0 To RaiSN
                            RaiDt(RaiNa + RaiSI + 1) = RaiTp(RaiSI)
                        Next RaiSI
                        Label2.Text = CStr(RaiN + 1)
                        Label2.Refresh()
                    Else

                        For RaiSI = 0 To RaiSN
                            RaiNI = RaiTp(RaiSI).Dt.I - 128
                            Call RaiDtSyori(RaiTp(RaiSI).Dt.E, RaiTp(RaiSI).Dt.N, RaiNI, RaiTp(RaiSI).T)
                        Next

                        Label2.Text = Format(Val(Replace(Label2.Text, ",", "")) + RaiSI, "#,###,##0")
                        Label2.Refresh()
                    End If
                End If
T1:
                ' T1 is reached after both successful and failed reads, so file number 26 is
                ' always closed before the next day.
                FileClose(26)
            End If
            ' DoEvents lets Label4 repaint with each date during a long load.
            System.Windows.Forms.Application.DoEvents()
er1:
        Next nDate
        Label4.Visible = False

        Form2.Picture1.Image = Nothing
        Call GrHyouge()
        Call JyusouHyouji()
        Form2.AutG.Checked = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Close()
        If RaiN > -1 Then
            Form2.Check3.Visible = True
            If RaiN > 32767 Then
                ' This keeps the maximum within Short range: for RaiN = 70000, Int(70000 / 32763)
                ' + 1 = 3, giving about 23334 + LargeChange - 1.
                Form2.HScroll1.Maximum = (RaiN / (Int(RaiN / 32763) + 1.0#)) + 1 + Form2.HScroll1.LargeChange - 1
            Else
                Form2.HScroll1.Maximum = RaiN + Form2.HScroll1.LargeChange - 1
            End If
            ' The first record's DeTm sets both the start label and ScrollTime, which matches the
            ' scroll value reset to 0.
            Form2.Label2.Text = VB6.Format(CDeW(RaiDt(0).Dt.DeTm), "yy/mm/dd hh:mm") '2013.8
            ScrollTime = CDeW(RaiDt(0).Dt.DeTm)
            Form2.HScroll1.Value = 0
        End If

        On Error GoTo 0
L0:
        Exit Sub

er2:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' The cursor is restored first because Resume L0 exits without passing the normal reset.
        MsgBox("日付指定が合いません")
        Resume L0
    End Sub
    Private Sub RaiSVForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Both range ends default to today, so a plain load reads a single day.
        Text1(0).Text = VB6.Format(Now, "yyyy/mm/dd")
        Text1(1).Text = VB6.Format(Now, "yyyy/mm/dd")
    End Sub
    Public Function DHConv2(ByRef Dt As String) As Date
        ' The fields are read by fixed position: year from characters 15 and 16, month from 11 and
        ' 12, day from 13 and 14, and hh:mm:ss from 2 to 7; a year of 95 becomes 1995 and a year
        ' of 05 becomes 2005.
        If Val(Mid$(Dt, 15, 2)) > 80 Then '2012.12
            DHConv2 = CDate((1900 + Val(Mid$(Dt, 15, 2))) & "/" & Mid$(Dt, 11, 2) & "/" & Mid$(Dt, 13, 2) & " " & Mid$(Dt, 2, 2) & ":" & Mid$(Dt, 4, 2) & ":" & Mid$(Dt, 6, 2))
        Else
            DHConv2 = CDate((2000 + Val(Mid$(Dt, 15, 2))) & "/" & Mid$(Dt, 11, 2) & "/" & Mid$(Dt, 13, 2) & " " & Mid$(Dt, 2, 2) & ":" & Mid$(Dt, 4, 2) & ":" & Mid$(Dt, 6, 2))
        End If
    End Function

    Private Sub _Command1_0_Click(sender As Object, e As EventArgs) Handles _Command1_0.Click

    End Sub

    Private Sub Check3_CheckedChanged(sender As Object, e As EventArgs) Handles Check3.CheckedChanged

    End Sub

    Private Sub Check1_CheckedChanged(sender As Object, e As EventArgs) Handles Check1.CheckedChanged

    End Sub
End Class
