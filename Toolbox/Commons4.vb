''' <summary>
''' Numbers read back from the text in which the sheet shows them.
''' </summary>
Public Class Commons4

    ' Imperial lengths in inches: feet with ', inches with " (both optional), whole or decimal
    ' inches and a fraction, e.g. 1'-2 1/2", 1' 2.5", 14 1/2", 3/4", 2', -1'-2".
    Private Shared ReadOnly imperialLength As New Regex(
        "^(?<sign>-)?\s*(?:(?<ft>\d+(?:\.\d+)?)\s*')?[\s-]*(?:(?<in>\d+(?:\.\d+)?)(?=[\s""-]|$))?\s*(?:(?<num>\d+)\s*/\s*(?<den>\d+))?\s*""?$")

    ''' <summary>
    ''' The number in text as the sheet shows a length: metric (12.5, also with a decimal comma) or
    ''' imperial in inches (see imperialLength). failed is True, and the result 0, for other text.
    ''' </summary>
    Public Shared Function ValX(ByVal text As String, ByRef failed As Boolean) As Double
        Dim s As String = If(text, "").Trim()
        Dim value As Double
        failed = False
        If Double.TryParse(s.Replace(","c, "."c), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, value) Then Return value

        Dim m As Match = imperialLength.Match(s)
        Dim fraction As Boolean = m.Groups("num").Success
        If m.Success AndAlso (fraction OrElse m.Groups("ft").Success OrElse m.Groups("in").Success) AndAlso Not (fraction AndAlso Number(m, "den") = 0) Then
            value = 12 * Number(m, "ft") + Number(m, "in") + If(fraction, Number(m, "num") / Number(m, "den"), 0)
            Return If(m.Groups("sign").Success, -value, value)
        End If
        failed = True
        Return 0
    End Function

    Private Shared Function Number(ByVal m As Match, ByVal group As String) As Double
        Return If(m.Groups(group).Success, Double.Parse(m.Groups(group).Value, Globalization.CultureInfo.InvariantCulture), 0)
    End Function
End Class
