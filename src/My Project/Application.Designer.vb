Option Strict Off
Option Explicit On

Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.AlreZo.Form1
        End Sub

    End Class

End Namespace
