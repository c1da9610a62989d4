Option Strict Off
Option Explicit On

Partial Module Module1

    ''' <summary>
    ''' Seconds since midnight (VB's Timer). The project imports System.Windows.Forms, whose Timer
    ''' class would otherwise hide it where the code reads Timer as a value.
    ''' </summary>
    Public ReadOnly Property Timer As Double
        Get
            Return DateAndTime.Timer
        End Get
    End Property

End Module
