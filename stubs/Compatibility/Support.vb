' Stand-in for the Support module of Microsoft.VisualBasic.Compatibility (see ControlArrays.vb):
' VB6's Format rules and the font and list helpers that AlreZo calls.

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        ''' <summary>
        ''' Formats as VB6 did: date patterns are case-insensitive, "n" and an "m" next to an hour
        ''' or a second are minutes; a number with a date pattern (no # or 0) is a date serial; other
        ''' numbers use the numeric pattern as it is.
        ''' </summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            If Expression Is Nothing OrElse TypeOf Expression Is DBNull Then Return ""
            If Style = "" Then Return CStr(Expression)
            If IsNumeric(Expression) AndAlso HasDateToken(Style) AndAlso Style.IndexOfAny("#0".ToCharArray()) < 0 Then Expression = Date.FromOADate(CDbl(Expression))
            If TypeOf Expression Is Date OrElse (TypeOf Expression Is String AndAlso Not IsNumeric(Expression) _
                AndAlso IsDate(Expression) AndAlso HasDateToken(Style)) Then
                Return CDate(Expression).ToString(DatePattern(Style), Globalization.CultureInfo.InvariantCulture)
            End If
            If IsNumeric(Expression) Then Return Strings.Format(CDbl(Expression), Style)
            Return Strings.Format(Expression, Style)
        End Function

        Private Function HasDateToken(ByVal Style As String) As Boolean
            Return Style.IndexOfAny("yYmMdDhHnNsS".ToCharArray()) >= 0
        End Function

        ' Turns a VB6 date pattern into a .NET one; anything that is not a date letter is literal.
        Private Function DatePattern(ByVal Style As String) As String
            Dim tokens As New List(Of String)
            Dim i As Integer = 0
            While i < Style.Length
                Dim c As Char = Char.ToLowerInvariant(Style(i))
                Dim j As Integer = i
                If "ymdhns".IndexOf(c) >= 0 Then
                    While j < Style.Length AndAlso Char.ToLowerInvariant(Style(j)) = c
                        j += 1
                    End While
                Else
                    j = i + 1
                End If
                tokens.Add(Style.Substring(i, j - i))
                i = j
            End While
            Dim sb As New StringBuilder
            For k As Integer = 0 To tokens.Count - 1
                Dim t As String = tokens(k).ToLowerInvariant()
                Select Case t(0)
                    Case "y"c, "d"c, "s"c
                        sb.Append(t)
                    Case "h"c
                        sb.Append(t.ToUpperInvariant())
                    Case "n"c
                        sb.Append(t.Replace("n"c, "m"c))
                    Case "m"c
                        If t.Length <= 2 AndAlso (NearToken(tokens, k, -1, "h"c) OrElse NearToken(tokens, k, 1, "s"c)) Then
                            sb.Append(t)
                        Else
                            sb.Append(t.ToUpperInvariant())
                        End If
                    Case Else
                        sb.Append("\"c).Append(tokens(k))
                End Select
            Next
            Return sb.ToString()
        End Function

        ' True when the nearest date token before (step -1) or after (step 1) token k is letter c.
        Private Function NearToken(ByVal tokens As List(Of String), ByVal k As Integer, ByVal stepBy As Integer, ByVal c As Char) As Boolean
            Dim n As Integer = k + stepBy
            While n >= 0 AndAlso n < tokens.Count
                Dim f As Char = Char.ToLowerInvariant(tokens(n)(0))
                If "ymdhns".IndexOf(f) >= 0 Then Return f = c
                n += stepBy
            End While
            Return False
        End Function

        Public Function GetItemString(ByVal LB As Control, ByVal Index As Integer) As String
            Dim list As ListBox = CType(LB, ListBox)
            Return list.GetItemText(list.Items(Index))
        End Function

        Public Function FontChangeSize(ByVal CurrentFont As Font, ByVal Size As Single) As Font
            Return New Font(CurrentFont.FontFamily, Size, CurrentFont.Style, CurrentFont.Unit, CurrentFont.GdiCharSet)
        End Function

        Public Function FontChangeBold(ByVal CurrentFont As Font, ByVal Bold As Boolean) As Font
            Dim style As FontStyle = If(Bold, CurrentFont.Style Or FontStyle.Bold, CurrentFont.Style And Not FontStyle.Bold)
            Return New Font(CurrentFont, style)
        End Function

        Public Function CopyArray(ByVal SourceArray As Array) As Array
            Return If(SourceArray Is Nothing, Nothing, CType(SourceArray.Clone(), Array))
        End Function

    End Module

End Namespace
