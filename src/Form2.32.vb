Option Strict Off
Option Explicit On

Partial Friend Class Form2

    ''' <summary>
    ''' Fills the municipality-name table (SetDt, Module2) at the start. Nothing else calls it, and
    ''' the outage tables (Form7 column 9, Form8 and Form9 市町村) and the load readout name a
    ''' municipality by its code through SityosonCD.
    ''' </summary>
    Private Sub 市町村名_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        SetDt()
    End Sub

End Class
