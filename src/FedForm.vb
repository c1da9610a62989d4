' Dialog that turns a chosen list entry, plus an optional number typed in Text1, into a padded
' code and a display name, then hands them to Form2. Selecting an entry parses it into FedNo and
' SSName, and both the selection handler and the Text1 handler rebuild Label2 and FedName from
' those fields. The OK button copies the results into Form2 fields chosen by this form's Tag.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class FedForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Kept between handlers so editing Text1 can rebuild the code without reselecting; FedNo stays
	''' 0 until an entry is picked.
	''' </summary>
	Private FedNo As Single
	Private FedName As String
	Private SSName As String
	
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim Index As Short = Command1.GetIndex(eventSender)
			Select Case Index
				Case 0
					' With Tag 0 the code and name go to Text2 and Label7; otherwise only the code
					' goes to Text7.
					If CDbl(Me.Tag) = 0 Then
						Form2.Text2.Text = Label2.Text
						Form2.Label7.Text = FedName
                        Form2.Command3(0).Tag = 1
                    Else
						Form2.Text7.Text = Label2.Text
                        Form2.Command3(0).Tag = 0
                    End If
					Me.Visible = False
				Case 1
					Me.Visible = False
			End Select
	End Sub
	
	Private Sub List1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged
		
		' FedNo is the text from character 3 up to the first ":"; SSName is the text between ":"
		' and "(", so entries need ":" before "(". Example: "ab12:North(3)" gives FedNo 12 and
		' SSName "North".
		FedNo = CSng(Val(Mid(VB6.GetItemString(List1, List1.SelectedIndex), 3, InStr(VB6.GetItemString(List1, List1.SelectedIndex), ":") - 3)))
		SSName = Mid(VB6.GetItemString(List1, List1.SelectedIndex), InStr(VB6.GetItemString(List1, List1.SelectedIndex), ":") + 1, InStr(VB6.GetItemString(List1, List1.SelectedIndex), "(") - InStr(VB6.GetItemString(List1, List1.SelectedIndex), ":") - 1)
		' With FedNo 12 and Text1 empty or 0 this gives "0012" and "North"; with Text1 "7" it
		' gives 12*100+7, shown as "001207", and "FNorth 7".
		If Val(Text1.Text) = 0 Then
			Label2.Text = Format(Int(FedNo), "0000")
			FedName = SSName
		Else
			Label2.Text = Format(FedNo * 100 + Val(Text1.Text), "000000")
			FedName = "F" & SSName & " " & CStr(Val(Text1.Text))
		End If
		' OK stays usable only once an entry has been parsed.
		Command1(0).Enabled = True
		
	End Sub
	
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		
		' Same rule as the selection handler.
		If Val(Text1.Text) = 0 Then
			Label2.Text = Format(Int(FedNo), "0000")
			FedName = SSName
		Else
			Label2.Text = Format(FedNo * 100 + Val(Text1.Text), "000000")
			FedName = "F" & SSName & " " & CStr(Val(Text1.Text))
		End If
		
	End Sub

    Private Sub _Command1_0_Click(sender As Object, e As EventArgs) Handles _Command1_0.Click

    End Sub
End Class
