Option Strict Off
Option Explicit On

Module 高圧経路検索

    ''' <summary>
    ''' Sorts the index list No(First..Last) so that XY(No(k) * Stp + Ofs) rises with k.
    ''' XY itself is not moved: each record of XY is Stp values wide and Ofs picks the key.
    ''' </summary>
    Public Sub JQuickSort(ByRef XY() As Single, ByRef No() As Integer, ByVal First As Integer, ByVal Last As Integer, ByVal Stp As Integer, ByVal Ofs As Integer)
        Dim i As Integer = First
        Dim j As Integer = Last
        Dim T As Integer
        If First >= Last Then Exit Sub
        Dim Piv As Single = XY(No((First + Last) \ 2) * Stp + Ofs)
        Do While i <= j
            Do While XY(No(i) * Stp + Ofs) < Piv : i += 1 : Loop
            Do While XY(No(j) * Stp + Ofs) > Piv : j -= 1 : Loop
            If i <= j Then
                T = No(i) : No(i) = No(j) : No(j) = T
                i += 1 : j -= 1
            End If
        Loop
        If First < j Then JQuickSort(XY, No, First, j, Stp, Ofs)
        If i < Last Then JQuickSort(XY, No, i, Last, Stp, Ofs)
    End Sub

    ''' <summary>
    ''' Pole number of end E (0 or 1) of the high-voltage span on screen HiWnP(2, K).
    ''' </summary>
    Public Function 高圧柱No(ByVal K As Integer, ByVal E As Integer) As String
        Return DentyuNo(Dnxy(E * 2 + 4 * HiWnP(2, K)) + 142, Dnxy(E * 2 + 1 + 4 * HiWnP(2, K)) + 42)
    End Function

    ''' <summary>
    ''' Shortest route over the high-voltage spans on screen (HiWnP(.., 0..HiWN)) of feeder Fed, from pole
    ''' Moto to pole Saki, passing no pole listed in Jogai (","-separated). Row i of the result is the
    ''' i-th span from the start: (0, i) its HiWnP index, (1, i) its end (0/1) on the start side.
    ''' Nothing when Saki cannot be reached.
    ''' </summary>
    Public Function 高圧経路(ByVal Moto As String, ByVal Saki As String, ByVal Fed As Integer, ByVal Jogai As String) As Integer(,)
        Dim Kyori As New System.Collections.Generic.Dictionary(Of String, Double)
        Dim Mae As New System.Collections.Generic.Dictionary(Of String, Integer)
        Dim P(1, HiWN) As String
        Dim Jidan(,) As Integer
        Dim Moto2 As String
        Dim k, e, n As Integer
        Dim L As Double
        Dim p2 As Boolean = True
        For k = 0 To HiWN
            P(0, k) = 高圧柱No(k, 0) : P(1, k) = 高圧柱No(k, 1)
        Next
        Kyori(Moto) = 0
        ' Every span of the feeder is relaxed from each pole already reached until no distance
        ' shrinks. Lengths are in degrees, the east difference scaled by cos(latitude).
        Do While p2
            p2 = False
            For k = 0 To HiWN
                If FedNo(HiWnP(2, k)) <> Fed Then Continue For
                L = Math.Sqrt((Dnxy(1 + 4 * HiWnP(2, k)) - Dnxy(3 + 4 * HiWnP(2, k))) ^ 2 + ((Dnxy(4 * HiWnP(2, k)) - Dnxy(2 + 4 * HiWnP(2, k))) * Math.Cos((Dnxy(3 + 4 * HiWnP(2, k)) + 42) * 3.141592 / 180)) ^ 2)
                For e = 0 To 1
                    If Kyori.ContainsKey(P(e, k)) AndAlso InStr("," & Jogai & ",", "," & P(e, k) & ",") = 0 Then
                        If Not Kyori.ContainsKey(P(1 - e, k)) OrElse Kyori(P(1 - e, k)) > Kyori(P(e, k)) + L Then
                            Kyori(P(1 - e, k)) = Kyori(P(e, k)) + L : Mae(P(1 - e, k)) = k * 2 + e : p2 = True
                        End If
                    End If
                Next
            Next
        Loop
        If Not Kyori.ContainsKey(Saki) Then Return Nothing
        ' Walk back from Saki once to count the spans, then again to fill them in from the end.
        Moto2 = Saki
        Do While Moto2 <> Moto : Moto2 = P(Mae(Moto2) Mod 2, Mae(Moto2) \ 2) : n += 1 : Loop
        ReDim Jidan(1, n - 1)
        Moto2 = Saki
        Do While n > 0
            n -= 1 : Jidan(0, n) = Mae(Moto2) \ 2 : Jidan(1, n) = Mae(Moto2) Mod 2 : Moto2 = P(Jidan(1, n), Jidan(0, n))
        Loop
        Return Jidan
    End Function

End Module
