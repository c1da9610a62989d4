Option Strict Off
Option Explicit On

Partial Module Google

    ''' <summary>
    ''' Downloads url and returns its body. A failed download gives an empty array, so callers
    ''' that test UBound keep their cached copy.
    ''' </summary>
    Public Function GetWebFile(ByVal url As String) As Byte()
        Try
            Using client As New System.Net.WebClient()
                Return client.DownloadData(url)
            End Using
        Catch ex As Exception
            Debug.Print(url & " : " & ex.Message)
            Return New Byte() {}
        End Try
    End Function

    ''' <summary>Opens url (a web page, or a file or folder on a share) with the system's viewer.</summary>
    Public Sub UrlOpen(ByVal url As String)
        Try
            Process.Start(url)
        Catch ex As Exception
            MsgBox(url & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The share or local-copy variant of GooglMap2, chosen inside the company network. The code
    ''' names no share for these tiles, so the tiles come through GooglMap2, which caches them in
    ''' MyDir.
    ''' </summary>
    Function GooglMap2_copy(ByRef Pic As Object, ByRef E0 As Double, ByRef N0 As Double, ByRef Z As Short, ByRef Tip As Short, ByRef Ftip As String) As Boolean
        Return GooglMap2(Pic, E0, N0, Z, Tip, Ftip)
    End Function

End Module
