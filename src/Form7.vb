Option Strict Off
Option Explicit On
Friend Class Form7
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' 停電住所表示 enables this button when one feeder is out, with the feeder's name in the
	''' caption and its six-digit code in Tag. The code goes into Form2's feeder box, and FedSenta
	''' centres and zooms the map on the lines whose code starts with it.
	''' </summary>
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		Form2.Text2.Text = Command6.Tag
		FedSenta()
	End Sub

	''' <summary>
	''' 停電住所表示 enables this button when a feeder with households out found no address record
	''' (or none were read at all). It looks the addresses up again from the newest TeidenN.dat
	''' (TeiFJusyo.CSVH without it), which in the -G/F modes is fetched first.
	''' </summary>
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		停電住所表示()
	End Sub
End Class
