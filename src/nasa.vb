Imports System.Runtime.InteropServices

Public Class NASアクセス
    <DllImport("mpr.dll", EntryPoint:="WNetCancelConnection2", CharSet:=CharSet.Unicode)>
    Private Shared Function WNetCancelConnection2(ByVal lpName As String, _
  ByVal dwFlags As Integer, ByVal fForce As Boolean) As Integer
    End Function

    <DllImport("mpr.dll", EntryPoint:="WNetAddConnection2", CharSet:=CharSet.Unicode)>
    Private Shared Function WNetAddConnection2(ByRef lpNetResource As NETRESOURCE, _
  ByVal lpPassword As String, ByVal lpUsername As String, _
  ByVal dwFlags As Integer) As Integer
    End Function

    ''' <summary>
    ''' Passed by reference to native code, so the field order and the LPWStr marshalling must match
    ''' the Windows layout.
    ''' </summary>
    Friend Structure NETRESOURCE
        Public dwScope As Integer
        Public dwType As Integer
        Public dwDisplayType As Integer
        Public dwUsage As Integer
        <MarshalAs(UnmanagedType.LPWStr)> Public lpLocalName As String
        <MarshalAs(UnmanagedType.LPWStr)> Public lpRemoteName As String
        <MarshalAs(UnmanagedType.LPWStr)> Public lpComment As String
        <MarshalAs(UnmanagedType.LPWStr)> Public lpProvider As String
    End Structure

    Private Shared m_ServerUNC As String 'サーバー名
    Private Shared m_ServerId As String '共有アカウント名 通常はセキュリティーが適応されていないので必要ない
    Private Shared m_ServerPass As String '共有アカウントのパスワード 通常はセキュリティーが適応されていないので必要ない

    '共有サーバーのURL、ログインID、パスワードの情報を取得及び設定する
    ' https://www.isdnet.co.jp/blog/web/visualbasic/10714.html

    Public Shared Property ServerUNC() As String
        Get
            Return m_ServerUNC
        End Get
        Set(ByVal Value As String)
            m_ServerUNC = Value
        End Set
    End Property

    Public Shared Property ServerId() As String
        Get
            Return m_ServerId
        End Get

        Set(ByVal Value As String)
            m_ServerId = Value
        End Set
    End Property

    Public Shared Property ServerPass() As String
        Get
            Return m_ServerPass
        End Get
        Set(ByVal Value As String)
            m_ServerPass = Value
        End Set
    End Property

    Public Shared Function NAS() As Boolean
        ServerUNC = "\\10.127.252.69\SelveVikDt"
        ' The share account comes from the program's settings (AlreZo.exe.config).
        ServerId = System.Configuration.ConfigurationManager.AppSettings("NasUser")
        ServerPass = System.Configuration.ConfigurationManager.AppSettings("NasPassword")
        Dim AN As Boolean
        Dim n As New NETRESOURCE
        n = New NETRESOURCE
        n.dwScope = 0
        ' dwType 1 requests a disk resource, and the empty lpLocalName connects without
        ' redirecting a drive letter.
        n.dwType = 1
        n.dwDisplayType = 0
        n.dwUsage = 0
        n.lpLocalName = ""
        n.lpRemoteName = ServerUNC
        n.lpProvider = ""
        Dim ret As Integer = 0

        Try
            ' The forced cancel clears any earlier connection to this share before the add;
            ' success is judged from the listing below, not from ret.
            ret = WNetCancelConnection2(ServerUNC, 0, True)
            ret = WNetAddConnection2(n, ServerPass, ServerId, 0)
        Catch ex As Exception
            Console.WriteLine("error")
        End Try

        Dim dirInfo As New System.IO.DirectoryInfo(ServerUNC)

        ' Dir gives the first matching file name or an empty string, so both an unreachable share
        ' and a reachable one without matching files return False.
        If Dir("\\10.127.252.69\SelveVikDt\", FileAttribute.Normal) <> "" Then AN = True
        Return AN
    End Function

End Class
