Option Strict Off
Option Explicit On
Friend Class URLForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' OK puts what the dialog shows back into the module settings, which AEnd_Click and
	''' HPoji_Click write to pasdt.txt. Form1_Load fills the controls from them (Text2 and TextBox1
	''' are read from the controls themselves), and URLSet_Click/FSet_Click set Check1 from MCont
	''' before the dialog opens.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim I As Short
		RaiURL = Text1.Text
		VZps = Text2.Text
		ProSV = Text3.Text
		For I = 0 To 2
			If Option1(I).Checked Then PROMode = I
		Next
		SoChk = Check2.CheckState
		SoPas = Text4.Text
		HiChk = Check3.CheckState
		HiPas = Text5.Text
		URLChk = Check4.CheckState
		OutFile = Text6.Text
		' As in Form1_Load: later code appends names to HosyuDir, so it must end in a backslash.
		If Strings.Right(Text7.Text, 1) <> "\" Then Text7.Text &= "\"
		HosyuDir = Text7.Text
		LoSvChk = LoSvCheck.CheckState
		LoSvNM = LoSvPas.Text
		PNGchk = PNG_Check.CheckState
		停電更新許可 = 停電Check.CheckState
		Siten = Combo2.SelectedIndex
		If Option2(0).Checked Then GoMax = 94 Else GoMax = 100
		' Checked gives MCont -1 (map information only), as Form1's MMap_Click sets it.
		MCont = -Check1.CheckState
		Form1.MMap.Checked = Check1.Checked
		' As in Form1_Load: with URLChk 1 the lightning file is the one in Text1.
		If URLChk = 1 Then Form1.SVname.Text = Text1.Text
		Me.Close()
	End Sub

	''' <summary>
	''' Sitn_Click (HiChk, HiPas, Siten) and SoudenLood (SoChk) change these settings after
	''' Form1_Load filled the controls, so they are shown afresh each time, and OK does not put
	''' old values back.
	''' </summary>
	Private Sub URLForm_VisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Me.Visible Then Exit Sub
		Check2.CheckState = SoChk
		Check3.CheckState = HiChk
		Text5.Text = HiPas
		Combo2.SelectedIndex = Siten
		Opened.Clear()
		Keep(Me)
	End Sub

	''' <summary>What the fields showed when the dialog opened, for キャンセル to put back.</summary>
	Private Opened As New Collections.Generic.Dictionary(Of Control, Object)

	''' <summary>Notes the text or check of each field inside p.</summary>
	Private Sub Keep(ByVal p As Control)
		For Each c As Control In p.Controls
			If TypeOf c Is CheckBox Then
				Opened(c) = CType(c, CheckBox).CheckState
			ElseIf TypeOf c Is RadioButton Then
				Opened(c) = CType(c, RadioButton).Checked
			ElseIf TypeOf c Is TextBox Or TypeOf c Is ComboBox Then
				Opened(c) = c.Text
			End If
			Keep(c)
		Next
	End Sub

	''' <summary>
	''' キャンセル keeps the settings in force, so the fields show them again: what was typed is
	''' dropped and a later OK does not save it.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		For Each f As Collections.Generic.KeyValuePair(Of Control, Object) In Opened
			If TypeOf f.Key Is CheckBox Then
				CType(f.Key, CheckBox).CheckState = f.Value
			ElseIf TypeOf f.Key Is RadioButton Then
				CType(f.Key, RadioButton).Checked = f.Value
			Else
				f.Key.Text = f.Value
			End If
		Next
	End Sub
End Class
