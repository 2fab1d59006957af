' Loads a stored purchase row back into the input boxes and turns its stored amounts into the
' percentages that Class_PreisBerechner.Berechne started from. Rabatt and Skonto are stored as
' negative amounts, so their ratios are negated to give positive percentages.
Imports System.Windows.Forms
Public Class Class_RowToFormMapper
    Public Shared Sub FuelleTextfelderAusZeile(row As DataGridViewRow,
                                              txtMaterialText As TextBox,
                                              txtEinkaufspreis As TextBox,
                                              txtVorsteuer As TextBox,
                                              txtErhaltenerRabatt As TextBox,
                                              txtErhaltenerSkonto As TextBox,
                                              txtBezugsspesen As TextBox)

        Dim material As String = row.Cells("Material").Value.ToString()
        Dim kaufpreis As Decimal = Convert.ToDecimal(row.Cells("Kaufpreis").Value)
        Dim vorsteuer As Decimal = Convert.ToDecimal(row.Cells("Vorsteuer").Value)
        Dim rabatt As Decimal = Convert.ToDecimal(row.Cells("Rabatt").Value)
        Dim skonto As Decimal = Convert.ToDecimal(row.Cells("Skonto").Value)
        Dim bezugsspesen As Decimal = Convert.ToDecimal(row.Cells("Bezugsspesen").Value)

        txtMaterialText.Text = material
        txtEinkaufspreis.Text = kaufpreis.ToString("N2")
        txtBezugsspesen.Text = bezugsspesen.ToString("N2")

        ' Rabatt = Gesamtbetrag (kaufpreis + vorsteuer) = 100 %
        Dim betrag_mit_vorsteuer = kaufpreis + vorsteuer
        Dim rabattProzent As Decimal = 0
        ' A zero base leaves the percentage at 0 instead of dividing by zero.
        If betrag_mit_vorsteuer <> 0 Then
            rabattProzent = (rabatt / betrag_mit_vorsteuer) * 100
            rabattProzent = rabattProzent * -1
        End If

        ' Skonto-Prozent: Berechne takes Skonto from the price after Rabatt (rabatt is negative).
        Dim betrag_mit_vorsteuer_Skonto = kaufpreis + vorsteuer + rabatt
        Dim skontoProzent As Decimal = 0
        If betrag_mit_vorsteuer_Skonto <> 0 Then
            ' Example: base 97.29 and Skonto -1.95 give about 2.004, which is shown as 2. N0 drops
            ' fractions, so a 2.4 % Skonto reappears as 2.
            skontoProzent = (skonto / betrag_mit_vorsteuer_Skonto) * 100
            skontoProzent = skontoProzent * -1
        End If

        ' Vorsteuer-Prozentsatz ermitteln
        Dim vorsteuerProzent As Decimal = 0
        If kaufpreis <> 0 Then
            ' Example: 8.10 on 100 gives 8.10 %. A zero Kaufpreis leaves it at 0.
            vorsteuerProzent = (vorsteuer / kaufpreis) * 100
        End If

        ' Textfelder befüllen
        txtVorsteuer.Text = vorsteuerProzent.ToString("N2")
        txtErhaltenerRabatt.Text = rabattProzent.ToString("N0")
        txtErhaltenerSkonto.Text = skontoProzent.ToString("N0")
    End Sub
End Class
