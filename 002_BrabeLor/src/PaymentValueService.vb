Imports System.Globalization
Public NotInheritable Class PaymentValueService

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Blank input (Nothing, DBNull or whitespace) returns True with amount 0, so an empty cell
    ''' counts as zero. False comes back only when no culture can parse the cleaned text.
    ''' </summary>
    Public Shared Function TryParse(value As Object, ByRef amount As Decimal) As Boolean

        amount = 0D

        If value Is Nothing OrElse value Is DBNull.Value Then Return True

        Dim text As String = Convert.ToString(value).Trim()

        If text = String.Empty Then Return True

        ' Non-breaking spaces become ordinary spaces, and the ₪ sign and the listed text forms are
        ' stripped.
        text = text.
            Replace(ChrW(160), " ").
            Replace("₪", "").
            Replace("ש""ח", "").
            Replace("ש״ח", "").
            Replace("ש׳׳ח", "").
            Trim()

        Dim cultures As CultureInfo() = {
            CultureInfo.CurrentCulture,
            CultureInfo.GetCultureInfo("he-IL"),
            CultureInfo.InvariantCulture
        }

        ' The first culture that accepts the text wins, so "1,500" gives 1500 under he-IL but 1.5
        ' if the current culture uses a comma as its decimal separator.
        For Each culture In cultures

            If Decimal.TryParse(text,
                NumberStyles.Number,
                culture,
                amount) Then
                Return True
            End If

        Next

        Return False

    End Function

    ''' <summary>
    ''' Writes two decimals with a dot and no grouping, so 1234.5 becomes "1234.50".
    ''' </summary>
    Public Shared Function FormatForStorage(amount As Decimal) As String

        Return amount.ToString(
            "0.00",
            CultureInfo.InvariantCulture
        )

    End Function

End Class
