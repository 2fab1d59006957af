Public Module TextBoxHelper
    Private ReadOnly deCulture As New Globalization.CultureInfo("de-DE")

    ''' <summary>
    ''' Setzt einen Decimal-Wert in eine TextBox im Format der aktuellen Kultur.
    ''' </summary>
    ''' <param name="txt">Die Ziel-TextBox</param>
    ''' <param name="value">Der zu setzende Wert</param>
    ''' <param name="format">Optional: Format-String (Default "N2")</param>
    ''' <returns>Den gesetzten Wert</returns>
    Public Function SetzeDecimal(ByVal txt As TextBox, ByVal value As Decimal, Optional ByVal format As String = "N2") As Decimal
        ' Formats with the current culture; under de-DE, 1234.5 with "N2" becomes "1.234,50".
        txt.Text = value.ToString(format)
        Return value
    End Function

    ''' <summary>
    ''' Liest einen Decimal-Wert aus einer TextBox sicher ein (Tausendertrennzeichen werden entfernt).
    ''' </summary>
    ''' <param name="txt">Die Quell-TextBox</param>
    ''' <returns>Decimal-Wert oder 0, wenn leer oder ungültig</returns>
    Public Function LeseDecimal(ByVal txt As TextBox) As Decimal
        Dim cleaned As String = txt.Text.Trim()
        If String.IsNullOrEmpty(cleaned) Then Return 0D

        ' The current culture's group separator is dropped and its decimal separator becomes a
        ' point, as SetzeDecimal wrote it; under de-DE "1.234,56" becomes "1234.56".
        cleaned = cleaned.Replace(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "").Replace(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, ".")

        Dim result As Decimal
        If Decimal.TryParse(cleaned, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, result) Then
            Return result
        End If
        ' Invalid text returns 0 like empty text, so callers cannot tell them apart.
        Return 0D

    End Function

End Module
