' Moves the main map in Form2 to a place found from typed text or from a stored coordinate string,
' then hides this small search window. A search calls the geocoding service, converts the result
' with 日本測地変換X/Y and sets map scale 11. TizPr and TizPr2 parse a location into JyX/JyY and turn it
' into a pixel position on the map. They then pick a map scale on Form2 and redraw it through
' Hyouji.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class Form6
	Inherits System.Windows.Forms.Form

	Private JyMax As Short
	''' <summary>
	''' Row 0 holds the location strings that TizPr parses, and row 1 holds the captions shown on
	''' the five Command2 buttons.
	''' </summary>
	Private JyURL(,) As String
	Private Sub TizPr(ByRef URL_DT As String)
		Dim cc4 As Short
		Dim cc5 As Short
		cc4 = InStr(URL_DT, "E")
		cc5 = InStr(URL_DT, "&")
		Dim sEN As String
		sEN = Mid(URL_DT, cc4 + 1, cc5 - cc4 - 1)
		Dim ENs As String
		Dim bb2 As Short
		bb2 = InStr(sEN, "N")
		Dim cc() As String
		ENs = Mid(sEN, 1, bb2 - 1)
		cc = Split(ENs, ".")
		' Degrees, minutes and seconds become decimal degrees: 139 + 45/60 + 30.5/3600 =
		' 139.758472.
		JyX = Val(cc(0)) + Val(cc(1)) / 60 + Val(cc(2) & "." & cc(3)) / 3600
		ENs = Mid(sEN, bb2 + 1)
		cc = Split(ENs, ".")
		JyY = Val(cc(0)) + Val(cc(1)) / 60 + Val(cc(2) & "." & cc(3)) / 3600
		Dim aY, aX As Single
		' Gives the offset from the map centre scaled by the pixels per degree; Y is negated
		' because screen rows grow downward.
		aX = (JyX - XE) / Xpc + MapSizX / 2
		aY = (JyY - YN) / -Ypc + MapSizY / 2

		' An off-map point leaves xPo/yPo unchanged.
		If aX > 0 And aX < MapSizX And aY > 0 And aY < MapSizY Then
			xPo = aX
			yPo = aY
		End If

		Form2.Show()

		' Uses scale 10 when that option is available, then 9 for G3D(3), otherwise 8.
		If Form2.Option1(10).Enabled = True Then
			MapSiz = 10 : Form2.Option1(10).Checked = True
		ElseIf Form2.G3D(3).Checked = True Then 
			MapSiz = 9 : Form2.Option1(9).Checked = True
		Else 
			MapSiz = 8 : Form2.Option1(8).Checked = True
		End If

		Form2.Picture1.Refresh()
		DNoJp = 2
		Hyouji()
		Form2.Panel1.Left = CInt((Form2.ClientRectangle.Width - MapSizX) / 2)
		Form2.Panel1.Top = CInt((Form2.ClientRectangle.Height - MapSizY) / 2 + 50)
		Me.Visible = False
	End Sub
	Private Sub TizPr2(ByRef Xz As String, ByRef Yz As String)
		' Inputs are in seconds, so 503100 becomes 139.75 degrees.
		JyX = Val(Xz) / 3600
		JyY = Val(Yz) / 3600

		Dim aY, aX As Single
		aX = (JyX - XE) / Xpc + MapSizX / 2
		aY = (JyY - YN) / -Ypc + MapSizY / 2

		If aX > 0 And aX < MapSizX And aY > 0 And aY < MapSizY Then
			xPo = aX
			yPo = aY
		End If

		Form2.Show()

		If Form2.Option1(10).Enabled = True Then
			MapSiz = 10 : Form2.Option1(10).Checked = True
		ElseIf Form2.G3D(3).Checked = True Then 
			MapSiz = 9 : Form2.Option1(9).Checked = True
		Else 
			MapSiz = 8 : Form2.Option1(8).Checked = True
		End If

		Form2.Picture1.Refresh()
		DNoJp = 2
		Hyouji()
		Form2.Panel1.Left = CInt((Form2.ClientRectangle.Width - MapSizX) / 2)
		Form2.Panel1.Top = CInt((Form2.ClientRectangle.Height - MapSizY) / 2 + 50)
		Me.Visible = False
	End Sub
	Private Sub Command1N_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1N.Click
		Dim lp(20) As String
		Dim mp As Integer
		Dim mp1 As Integer
		Dim io As Short
		Dim s1 As String
		' The length check uses the untrimmed text.
		If VB.Len(Text1.Text) < 3 Then Exit Sub
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

		s1 = Trim(Text1.Text)
		io = VB.FreeFile
		Dim b As String

		b = ""

		b = GetWebHtml("http://www.geocoding.jp/api/?q=" & Text1.Text)
		' An empty reply or any "error" text counts as not found.
		If b = "" Or InStr(b, "error") > 0 Then
			MsgBox("場所が見つかりません")
			Me.Visible = False
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Exit Sub
		End If
		Dim sLat As String
		Dim sLng As String
		mp = InStr(b, "<lat>")
		mp1 = InStr(b, "</lat>")
		' Adding 5 skips past the "<lat>" tag.
		sLat = Mid(b, mp + 5, mp1 - (mp + 5))

		mp = InStr(b, "<lng>")
		mp1 = InStr(b, "</lng>")
		sLng = Mid(b, mp + 5, mp1 - (mp + 5))

		Dim dLng As Double = VB.Val(sLng)
		Dim dLat As Double = VB.Val(sLat)
		JyX = 日本測地変換X(dLat, dLng)
		JyY = 日本測地変換Y(dLat, dLng)
		MapSiz = 11 : Form2.Option1(11).Checked = True
		Form2.Picture1.Refresh()
		'現在地に表示
		DNoJp = 2
		Form2.Command1_Click(Form2.Command1, New System.EventArgs())
		DNoJp = 0


		Me.Visible = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub

	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Me.Visible = False
	End Sub
	Private Sub Form6_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Height = 77
	End Sub
	Private Sub Form6_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' Keeps Command3 780 units above the bottom edge.
		Command3.Top = Me.Height - 780
	End Sub
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		Dim i As Short
		' A pasted or typed carriage return cuts the text there and starts a search. The text it
		' writes back has no vbCr, so the handler does not repeat the search.
		i = InStr(Text1.Text, vbCr)
		If i > 0 Then
			Text1.Text = Mid(Text1.Text, 1, i - 1)
			Command1N_Click(Command1N, New System.EventArgs())
		End If
	End Sub
	Private Sub VScroll1_Change(ByVal newScrollValue As Integer)
		Dim k As Short
		' With five or fewer entries, the captions are not rewritten on scroll.
		If JyMax <= 5 Then Exit Sub
		For k = 0 To 4
			Command2(k).Text = JyURL(1, k + newScrollValue)
		Next
	End Sub

	Private Sub VScroll1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
		Dim newScrollValue As Integer
		Select Case eventArgs.Type
			' Captions are refreshed only when scrolling ends.
			Case System.Windows.Forms.ScrollEventType.EndScroll
				newScrollValue = eventArgs.NewValue
				VScroll1_Change(newScrollValue)
		End Select
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Short = Command2.GetIndex(eventSender)
		' The five buttons show JyURL rows from the scroll position onward (VScroll1_Change).
		TizPr(JyURL(0, Index + VScroll1.Value))
	End Sub

	Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

		' Pasted text that contains a carriage return starts a search through Text1_TextChanged.
		Text1.Text = My.Computer.Clipboard.GetText

	End Sub
End Class
