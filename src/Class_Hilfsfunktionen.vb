''' <summary>
''' Parses text with the current culture's default number style and returns zero whenever parsing
''' fails.
''' </summary>
Public Class Class_Hilfsfunktionen
    Public Shared Function ParseDecimalOrZero(text As String) As Decimal
        Dim result As Decimal
        If Decimal.TryParse(text, result) Then
            Return result
        Else
            Return 0D
        End If
    End Function
End Class
