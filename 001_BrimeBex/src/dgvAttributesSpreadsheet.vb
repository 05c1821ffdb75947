Imports Toolbox

''' <summary>
''' The attribute sheet: one row per block reference (or multileader) of the drawings loaded, the
''' four key columns first, then a column per attribute tag, position and dynamic property.
''' </summary>
Public Class dgvAttributesSpreadsheet
    Inherits datagridSpreadsheet

    ''' <summary>Multiline cells are allowed; rows (BrefData) are read only while it is on.</summary>
    Public Shared DRS_AllowMultilines As Boolean = True
    ''' <summary>Lengths are shown in feet and inches.</summary>
    Public Shared Property Imperial As Boolean
    ''' <summary>The step lengths are rounded to, as text: "0.01" gives two decimals; 0 the finest (nine).</summary>
    Public Shared Property Precision As String = "0.01"

    ''' <summary>
    ''' A length as the sheet shows it, rounded to Precision: metric (12.35), or with imperial in
    ''' feet and decimal inches (1'-2.5"); Commons4.ValX reads both back. Nothing for imperial
    ''' (angles) shows the number.
    ''' </summary>
    Public Shared Function ValueToString(ByVal value As Double, ByVal imperial As Boolean?) As String
        Dim p As Double
        If Not Double.TryParse(Precision, p) Then Double.TryParse(Precision, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, p)
        Dim decimals As Integer = If(p <= 0, 9, Math.Max(0, CInt(Math.Round(-Math.Log10(p)))))
        Dim format As String = If(decimals = 0, "0", "0." & New String("#"c, decimals))
        If Not imperial.GetValueOrDefault() Then Return Math.Round(value, decimals).ToString(format, Globalization.CultureInfo.InvariantCulture)
        Dim feet As Double = Math.Floor(Math.Abs(value) / 12)
        Dim inches As Double = Math.Round(Math.Abs(value) - 12 * feet, decimals)
        If inches >= 12 Then
            feet += 1
            inches -= 12
        End If
        Dim text As String = inches.ToString(format, Globalization.CultureInfo.InvariantCulture) & """"
        If feet > 0 Then text = feet.ToString(Globalization.CultureInfo.InvariantCulture) & "'-" & text
        Return If(value < 0 AndAlso (feet > 0 OrElse inches > 0), "-", "") & text
    End Function

    Public Sub New(ByVal dgv As DataGridView)
        MyBase.New(dgv)
    End Sub
End Class
