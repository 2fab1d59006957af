Imports System.Data
Imports System.Windows.Forms

Public Class Class_RowUpdater

    ''' <summary>
    ''' Writes the purchase-price results for the grid's current row into the matching DataTable row
    ''' and also into the grid cells, so both show the same values.
    ''' </summary>
    Public Shared Sub UpdateSelectedRow(dgv As DataGridView,
                                        dtKalkulation As DataTable,
                                        txtMaterial As TextBox,
                                        txtKaufpreis As TextBox,
                                        txtVorsteuer As TextBox,
                                        txtRabatt As TextBox,
                                        txtSkonto As TextBox,
                                        txtBezugsspesen As TextBox)

        ' 1. Prüfen, ob eine Zeile im DataGridView ausgewählt ist
        If dgv.CurrentRow Is Nothing Then
            MessageBox.Show("Bitte zuerst eine Zeile auswählen.")
            Exit Sub
        End If

        ' 2. Werte aus den Textfeldern lesen
        Dim material As String = txtMaterial.Text
        ' Decimal.Parse uses the current culture and throws on empty or non-numeric text; because
        ' all parsing happens before any write, a failure leaves the row unchanged.
        Dim kaufpreis As Decimal = Decimal.Parse(txtKaufpreis.Text)
        Dim vorsteuer As Decimal = Decimal.Parse(txtVorsteuer.Text)
        Dim rabatt As Decimal = Decimal.Parse(txtRabatt.Text)
        Dim skonto As Decimal = Decimal.Parse(txtSkonto.Text)
        Dim bezugsspesen As Decimal = Decimal.Parse(txtBezugsspesen.Text)

        ' 3. Berechnung mit der Berechnungs-Klasse
        Dim berechner As New Class_PreisBerechner(material, kaufpreis, vorsteuer, rabatt, skonto, bezugsspesen)
        Dim ergebnis = berechner.Berechne()

        ' 4. Bestimmen, welche DataTable-Zeile aktualisiert wird
        Dim index = dgv.CurrentRow.Index

        ' Berechnung des reversed Index für die DataTable
        Dim reverseIndex = dtKalkulation.Rows.Count - 1 - index

        ' Überprüfen ob der reverseIndex gültig ist
        If reverseIndex < 0 OrElse reverseIndex >= dtKalkulation.Rows.Count Then
            MessageBox.Show("Fehler beim Zuordnen der Zeile.")
            Exit Sub
        End If

        ' The grid lists rows in reverse order of the DataTable: with 5 rows, grid row 1 maps to
        ' table row 3.
        Dim dr = dtKalkulation.Rows(reverseIndex)

        ' Zuerst die DataTable aktualisieren
        dr("Material") = material
        dr("Kaufpreis") = kaufpreis
        dr("Vorsteuer") = ergebnis.VorsteuerBetrag
        ' The sign is flipped before storing, so an amount of 12.50 is stored as -12.50.
        dr("Rabatt") = ergebnis.RabattBetrag * -1  ' Invertieren für die DataTable
        dr("Skonto") = ergebnis.SkontoBetrag * -1  ' Invertieren für die DataTable
        dr("Bezugsspesen") = bezugsspesen
        dr("Einstandspreis") = ergebnis.Endpreis

        ' Sicherstellen, dass die Änderungen akzeptiert werden
        dtKalkulation.AcceptChanges()

        ' DGV manuell aktualisieren
        dgv.CurrentRow.Cells("Material").Value = material
        ' The grid cells are written directly as well, and must use the same sign flips as the
        ' DataTable row above.
        dgv.CurrentRow.Cells("Kaufpreis").Value = kaufpreis
        dgv.CurrentRow.Cells("Vorsteuer").Value = ergebnis.VorsteuerBetrag
        dgv.CurrentRow.Cells("Rabatt").Value = ergebnis.RabattBetrag * -1  ' Invertieren für die Anzeige
        dgv.CurrentRow.Cells("Skonto").Value = ergebnis.SkontoBetrag * -1  ' Invertieren für die Anzeige
        dgv.CurrentRow.Cells("Bezugsspesen").Value = bezugsspesen
        dgv.CurrentRow.Cells("Einstandspreis").Value = ergebnis.Endpreis
    End Sub

End Class
