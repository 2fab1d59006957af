' Sums the purchase prices from the calculation table, derives cost and proceeds figures from them
' and the surcharge text boxes, then the sales prices, and writes every result into the given text
' boxes as formatted text. Values pass between steps as display text: a figure is written to a
' text box and read back, so later steps work with the rounded two-decimal value.
' Class_PreisBerechner, Class1_GesammtVerkaufsPreis_Berechnen and Class_FormUpdater are called in
' that order, and the last one receives text boxes filled before it.
Imports System
Imports System.Globalization
Imports System.Windows.Forms

Public Class Class_Berechnungen
    ''' <summary>
    ''' Berechnet den Gesamteinstandspreis anhand der Spalte "Einstandspreis" in dtKalkulation.
    ''' </summary>
    Public Shared Function BerechneTotalEinstandspreis(dtKalkulation As DataTable) As Decimal
        If dtKalkulation Is Nothing OrElse dtKalkulation.Rows.Count = 0 Then
            Return 0
        End If

        Dim totalEinstandspreis As Decimal = 0
        ' Without an Einstandspreis column the sum stays 0, and cells that don't parse count as 0,
        ' so "12,50", "n/a" and "7" under de-DE add up to 19.50.
        If dtKalkulation.Columns.Contains("Einstandspreis") Then
            For Each row As DataRow In dtKalkulation.Rows
                Dim ep As Decimal = 0
                ' Parses with the current culture; on failure TryParse leaves ep at 0.
                Decimal.TryParse(row("Einstandspreis").ToString(), ep)
                totalEinstandspreis += ep
            Next
        End If

        Return totalEinstandspreis
    End Function
    ''' <summary>
    '''  Berechnet alle relevanten Werte (Einstandswert, Gemeinkosten, Selbstkosten, Verkaufspreis etc.).
    ''' </summary>
    Public Shared Sub BerechneAlleWerte(dtKalkulation As DataTable, dtAufwand As DataTable, txtEinstandswert As TextBox, txtGemeinkostenZuschlag As TextBox, txtRisiko_Gewinn_Zuschlag As TextBox, txtSelbstkosten As TextBox, txtNettoerlös As TextBox, txtArbeitskostenTotal As TextBox, txtNettoVerkaufswert As TextBox, txtNettoerlösGesammt As TextBox, txtArbeitsaufwandGesammt As TextBox, txtSkontoZuschlag As TextBox, txtRabattZuschlag As TextBox, txtMwStZuschlag As TextBox, txtVerkaufspreisexlMwSt As TextBox, txtVerkaufspreis_inkl_MwSt As TextBox, txtRZuschlagGesammt As TextBox, txtSZuschlagGesammt As TextBox, txtMwStZuschlagVerkauf As TextBox, txtRabattZuschlagGesammt As TextBox, txtRabattierterNettoPreisZuschlag As TextBox, txtSkontoZuschlagGesammt As TextBox, txtListenpreis As TextBox, txtMwStZuschlagGesammt As TextBox, txtBruttoVerkaufspreis As TextBox)
        'Gesamteinstandspreis ermitteln und in txtEinstandswert eintragen
        Dim einstandspreis As Decimal = BerechneTotalEinstandspreis(dtKalkulation)
        ' F2 rounds to two places without group separators, and the value is read back below, so
        ' 19.504 becomes "19.50" and the calculation continues with 19.50.
        txtEinstandswert.Text = einstandspreis.ToString("F2")

        'Einstandsspreis, Gemeinkostenzuschlag, Risiko/Gewinn Zuschlag Eingaben in Decimal Format versetzen
        Dim einstandswert As Decimal = ParseDecimalOrZero(txtEinstandswert.Text)
        Dim gemeinkostenZuschlag As Decimal = ParseDecimalOrZero(txtGemeinkostenZuschlag.Text)
        Dim risikoGewinnZuschlag As Decimal = ParseDecimalOrZero(txtRisiko_Gewinn_Zuschlag.Text)

        Dim result As Class_PreisBerechner.KalkulationsErgebnis = Class_PreisBerechner.BerechneKalkulation(einstandswert, gemeinkostenZuschlag, risikoGewinnZuschlag)
        txtSelbstkosten.Text = result.Selbstkosten.ToString("N2")
        txtNettoerlös.Text = result.Nettowerloes.ToString("N2")

        Dim nettoerloes As Decimal
        ' Re-reads the N2 text just written, which has group separators, so 1234.567 becomes
        ' "1.234,57" under de-DE and the following steps use 1234.57; if reading fails the message
        ' appears and no later field is updated.
        If Not Decimal.TryParse(txtNettoerlös.Text.Trim(), NumberStyles.Number, CultureInfo.CurrentCulture, nettoerloes) Then
            MessageBox.Show($"Ungültige Eingabe im Feld Nettoerlös: '{txtNettoerlös.Text}'")
            Return
        End If


        ' Receives the rounded net proceeds and the effort table; its totals fill the labour-cost
        ' and net-sales fields.
        Dim berechnung As New Class1_GesammtVerkaufsPreis_Berechnen(nettoerloes, dtAufwand)
        txtArbeitskostenTotal.Text = berechnung.ArbeitskostenTotal.ToString("N2")
        txtNettoVerkaufswert.Text = berechnung.BerechneNettoVerkaufswert().ToString("N2")
        txtNettoerlösGesammt.Text = berechnung.NettoErloes.ToString("N2")
        txtArbeitsaufwandGesammt.Text = berechnung.ArbeitskostenTotal.ToString("N2")


        ' An empty or non-numeric cash discount, discount or VAT field counts as 0, like the
        ' fields above.
        Dim verkaufspreis As Class_VerkausBerechnungsErbebnis = Class_PreisBerechner.BerechneVerkaufspreis(CDec(txtNettoerlös.Text), ParseDecimalOrZero(txtSkontoZuschlag.Text), ParseDecimalOrZero(txtRabattZuschlag.Text), ParseDecimalOrZero(txtMwStZuschlag.Text))
        txtVerkaufspreisexlMwSt.Text = verkaufspreis.Verkaufspreis_exkl_MwSt.ToString("N2")
        txtVerkaufspreis_inkl_MwSt.Text = verkaufspreis.Verkaufspreis_inkl_MwSt.ToString("N2")
        ' Both total fields end up with the same display text as the net proceeds and labour-cost
        ' fields.
        txtNettoerlösGesammt.Text = txtNettoerlös.Text
        txtArbeitsaufwandGesammt.Text = txtArbeitskostenTotal.Text

        ' Called last because it is handed the text boxes themselves, including the net sales
        ' value set above.
        Class_FormUpdater.BerechneLetztePreise(txtNettoVerkaufswert, txtRZuschlagGesammt, txtSZuschlagGesammt, txtMwStZuschlagVerkauf, txtRabattZuschlagGesammt, txtRabattierterNettoPreisZuschlag, txtSkontoZuschlagGesammt, txtListenpreis, txtMwStZuschlagGesammt, txtBruttoVerkaufspreis)
    End Sub
    ''' <summary>
    ''' Hilfsfunktion: Wandelt einen String (aktuelle Kultur) in ein Decimal um, sonst 0.
    ''' </summary>
    Private Shared Function ParseDecimalOrZero(value As String) As Decimal
        Dim result As Decimal
        ' NumberStyles.Any also accepts group separators, currency symbols and signs, so "1.234,5"
        ' under de-DE gives 1234.5; Nothing, empty or non-numeric text gives 0.
        If Decimal.TryParse(value, NumberStyles.Any, CultureInfo.CurrentCulture, result) Then
            Return result
        End If
        Return 0
    End Function
End Class
