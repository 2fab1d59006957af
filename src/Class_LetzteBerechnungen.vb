''' <summary>
''' Builds a gross price from a net sales value by adding three percentage surcharges in a fixed
''' chain (Skonto, then Rabatt, then VAT), each on the previous subtotal, and writes all six amounts
''' into the passed text boxes.
''' </summary>
Public Class Class_LetzteBerechnungen
    ''' <summary>
    ''' Intermediates stay unrounded and are only rounded for display, so a shown part may differ by
    ''' a cent from the shown totals. Example: 1000 with 2 %, 10 % and 8.1 % gives 20, 1020, 102,
    ''' 1122, 90.88, 1212.88.
    ''' </summary>
    Public Shared Sub BerechneVerkaufspreis(
        nettoVerkaufswert As Decimal,
        rabattProzent As Decimal,
        skontoProzent As Decimal,
        mwstProzent As Decimal,
        ByRef txtRabattZuschlagGesammt As System.Windows.Forms.TextBox,
        ByRef txtRabattierterNettoPreisZuschlag As System.Windows.Forms.TextBox,
        ByRef txtSkontoZuschlagGesammt As System.Windows.Forms.TextBox,
        ByRef txtListenpreis As System.Windows.Forms.TextBox,
        ByRef txtMwStZuschlagGesammt As System.Windows.Forms.TextBox,
        ByRef txtBruttoVerkaufspreis As System.Windows.Forms.TextBox
    )

        ' A percentage of zero leaves the base unchanged, and a negative one lowers it.
        Dim skontoBetrag As Decimal = nettoVerkaufswert * (skontoProzent / 100)
        Dim rabattierterNettoPreis As Decimal = nettoVerkaufswert + skontoBetrag

        ' Rabatt is taken on the subtotal that already includes Skonto, so reordering these steps
        ' changes every later amount.
        Dim rabattBetrag As Decimal = rabattierterNettoPreis * (rabattProzent / 100)
        Dim listenpreis As Decimal = rabattierterNettoPreis + rabattBetrag

        ' VAT is taken on the list price, which includes both earlier surcharges.
        Dim mwstBetrag As Decimal = listenpreis * (mwstProzent / 100)
        Dim bruttoVerkaufspreis As Decimal = listenpreis + mwstBetrag

        '=======================================
        ' Zuweisung der Werte an die Textboxen
        '=======================================
        txtSkontoZuschlagGesammt.Text = Math.Round(skontoBetrag, 2).ToString("N2")
        ' Math.Round on Decimal rounds halves to even, so 0.125 shows as 0.12.
        txtRabattZuschlagGesammt.Text = Math.Round(rabattBetrag, 2).ToString("N2")
        txtRabattierterNettoPreisZuschlag.Text = Math.Round(rabattierterNettoPreis, 2).ToString("N2")
        txtListenpreis.Text = Math.Round(listenpreis, 2).ToString("N2")
        txtMwStZuschlagGesammt.Text = Math.Round(mwstBetrag, 2).ToString("N2")
        txtBruttoVerkaufspreis.Text = Math.Round(bruttoVerkaufspreis, 2).ToString("N2")

    End Sub
End Class
