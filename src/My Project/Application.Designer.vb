Option Strict Off
Option Explicit On

Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.AlreZo.Form1
        End Sub

        ' Mono sizes AutoSize labels to their text only with compatible (GDI+) text rendering,
        ' which the application framework's Main would otherwise turn off.
        Protected Shared Shadows ReadOnly Property UseCompatibleTextRendering() As Boolean
            Get
                Return True
            End Get
        End Property

    End Class

End Namespace
