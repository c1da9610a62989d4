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

End Module
