''' <summary>
''' The mod 10 (Luhn) check of card numbers.
''' </summary>
Public Class Luhn

    ''' <summary>
    ''' Only the digits count, so "4111 1111 1111 1111" is valid. A number with no digits is not.
    ''' </summary>
    Public Function IsValid(ByVal number As String) As Boolean
        Dim digits As String = StringEx.ReturnNumeric(number)
        If digits.Length = 0 Then Return False
        Dim sum As Integer = 0
        ' From the right, every second digit is doubled, and a double over 9 loses 9.
        For i As Integer = 0 To digits.Length - 1
            Dim d As Integer = AscW(digits(digits.Length - 1 - i)) - AscW("0"c)
            If i Mod 2 = 1 Then
                d *= 2
                If d > 9 Then d -= 9
            End If
            sum += d
        Next
        Return sum Mod 10 = 0
    End Function

End Class
