''' <summary>
''' Keeps only the digits of phone and accepts exactly ten starting with 05, hyphenated after the
''' third: "050 123 4567" becomes "050-1234567". Anything else, including Nothing, becomes an empty
''' string.
''' </summary>
Public NotInheritable Class PhoneNumberService
    Private Sub New()
    End Sub

    Public Shared Function NormalizeMobilePhone(phone As String) As String
        If phone Is Nothing Then
            Return String.Empty
        End If

        Dim digits As String = New String(phone.Where(Function(character) Char.IsDigit(character)).ToArray())

        If digits.Length <> 10 OrElse Not digits.StartsWith("05") Then
            Return String.Empty
        End If

        Return digits.Substring(0, 3) & "-" & digits.Substring(3)
    End Function
End Class
