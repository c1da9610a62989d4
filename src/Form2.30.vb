Option Strict Off
Option Explicit On

Partial Friend Class Form2

    ''' <summary>
    ''' 雷時刻指定 (Frame7) の「表示」: RaiPR colours the strikes inside Text4 (date, time) ± Text5
    ''' seconds while 発生時刻 (GColor(3)) is checked, so the map is redrawn from the first strike.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        ScEnd = 0
        Picture1.Image = Nothing
        JyusouHyouji()
    End Sub

    ''' <summary>雷情報を表示しない: RaiPR draws nothing while this is checked.</summary>
    Public Sub NoRai_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NoRai.Click
        NoRai.Checked = Not NoRai.Checked
        ScEnd = 0
        Picture1.Image = Nothing
        JyusouHyouji()
    End Sub

    ''' <summary>
    ''' 雷データ数値表示: brings up Form1 (最新落雷情報), the strike list in numbers, which the
    ''' start puts behind the map; GrHyouge fills its grid only while Form1 is visible.
    ''' </summary>
    Public Sub NHg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NHg.Click
        Form1.Show()
        Form1.BringToFront()
        GrHyouge()
    End Sub

    ''' <summary>メッシュ線表示: MesLien draws the mesh grid lines while this is checked.</summary>
    Public Sub MeLin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MeLin.Click
        MeLin.Checked = Not MeLin.Checked
        Picture1.Image = Nothing
        JyusouHyouji()
    End Sub

    ''' <summary>タイル輪郭線: MesLien draws the tile outlines while this is checked (tile maps only).</summary>
    Public Sub TMeshi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TMeshi.Click
        TMeshi.Checked = Not TMeshi.Checked
        Picture1.Image = Nothing
        JyusouHyouji()
    End Sub

    ''' <summary>
    ''' メッシュ情報(枠色) / (数値): MesLien draws the loaded mesh cells while MesyuJyo(0) is checked,
    ''' and their values as well while MesyuJyo(1) is.
    ''' </summary>
    Public Sub MesyuJyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MesyuJyo.Click
        Dim Index As Short = MesyuJyo.GetIndex(eventSender)
        MesyuJyo(Index).Checked = Not MesyuJyo(Index).Checked
        Picture1.Image = Nothing
        JyusouHyouji()
    End Sub

    ''' <summary>
    ''' FileGet (Put = False) or FilePut of a 3-D lightning mesh in the bytes VB gives a whole 3-D
    ''' array (first index fastest), one 2-D layer at a time: Mono's VB runtime takes arrays of at
    ''' most two dimensions.
    ''' </summary>
    Sub RaiMesyuFile(ByVal fn As Short, ByRef Mesh(,,) As Integer, ByVal Put As Boolean)
        Dim Lay(UBound(Mesh, 1), UBound(Mesh, 2)) As Integer
        For S As Integer = 0 To UBound(Mesh, 3)
            If Not Put Then FileGet(fn, Lay)
            For N As Integer = 0 To UBound(Mesh, 1)
                For p As Integer = 0 To UBound(Mesh, 2)
                    If Put Then Lay(N, p) = Mesh(N, p, S) Else Mesh(N, p, S) = Lay(N, p)
                Next
            Next
            If Put Then FilePut(fn, Lay)
        Next
    End Sub

End Class
