Imports System.Globalization

''' <summary>
''' Computes the cost of one labour, vehicle or expense row of dtAufwand.
''' </summary>
Public Class Class_Aufwandberechnen

    ''' <summary>
    ''' A worker row costs Std x Ansatz; a row without hours (vehicles/expenses) costs Anzahl x
    ''' Ansatz. spesen is the row's marker or vehicle/expense name and is not added.
    ''' </summary>
    Public Shared Function TryBerechneKosten(std As String, anzahl As String, ansatz As String, spesen As String, ByRef kosten As Decimal, ByRef gesamtAnsatz As Decimal, ByRef errorText As String) As Boolean
        Dim stdWert, anzahlWert, ansatzWert As Decimal
        If Not Decimal.TryParse(std, NumberStyles.Number, CultureInfo.CurrentCulture, stdWert) Then
            errorText = $"Ungültige Eingabe im Feld Std: '{std}'"
            Return False
        End If
        If Not Decimal.TryParse(anzahl, NumberStyles.Number, CultureInfo.CurrentCulture, anzahlWert) Then
            errorText = $"Ungültige Eingabe im Feld Anzahl: '{anzahl}'"
            Return False
        End If
        If Not Decimal.TryParse(ansatz, NumberStyles.Number, CultureInfo.CurrentCulture, ansatzWert) Then
            errorText = $"Ungültige Eingabe im Feld Ansatz: '{ansatz}'"
            Return False
        End If

        gesamtAnsatz = ansatzWert
        kosten = If(stdWert <> 0, stdWert, anzahlWert) * ansatzWert
        Return True
    End Function

    ''' <summary>
    ''' Returns a new, not yet added row of dt, or Nothing with errorText set.
    ''' </summary>
    Public Shared Function CreateRowFromInputs(dt As DataTable, artDerArbeit As String, std As String, anzahl As String, ansatz As String, spesen As String, ByRef errorText As String) As DataRow
        Dim kosten, gesamtAnsatz As Decimal
        If Not TryBerechneKosten(std, anzahl, ansatz, spesen, kosten, gesamtAnsatz, errorText) Then Return Nothing

        Dim row = dt.NewRow()
        row("Art d. Arbeit") = artDerArbeit
        row("Std") = std
        row("Anzahl") = anzahl
        row("Fahrz./Spesen") = spesen
        row("Ansatz") = gesamtAnsatz
        row("Kosten") = Math.Round(kosten, 2, MidpointRounding.AwayFromZero)
        Return row
    End Function
End Class
