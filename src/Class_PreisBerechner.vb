''' <summary>
''' Holds one purchase line and works out its landed cost, and also offers shared routines for the
''' overhead and profit markup and for the sale price with surcharges and VAT. Berechne applies
''' Vorsteuer, Rabatt, Skonto and Bezugsspesen in that order, and ToDataRow stores the results as a
''' table row whose Einstandspreis the form totals. The two shared routines need no instance.
''' </summary>
Public Class Class_PreisBerechner
    Public Property Material As String
    Public Property Kaufpreis As Decimal
    Public Property VorsteuerProzent As Decimal
    Public Property RabattProzent As Decimal
    Public Property SkontoProzent As Decimal
    Public Property Bezugsspesen As Decimal

    Public Sub New(material As String, kaufpreis As Decimal,
                   vorsteuer As Decimal,
                   rabatt As Decimal, skonto As Decimal, bezugsspesen As Decimal)
        Me.Material = material
        Me.Kaufpreis = kaufpreis
        Me.VorsteuerProzent = vorsteuer
        Me.RabattProzent = rabatt
        Me.SkontoProzent = skonto
        Me.Bezugsspesen = bezugsspesen
    End Sub

    ''' <summary>
    ''' Example: Kaufpreis 100, Vorsteuer 8.1 %, Rabatt 10 %, Skonto 2 %, Bezugsspesen 5 gives 8.10,
    ''' then 108.10. Rabatt 10.81 leaves 97.29, Skonto 1.95 leaves 95.34, and adding the expenses
    ''' gives 100.34.
    ''' </summary>
    Public Function Berechne() As BerechnungsErgebnis
        Dim Ergebnis As New BerechnungsErgebnis()

        ' === 1. Vorsteuer ===
        Ergebnis.VorsteuerBetrag = Math.Round(Kaufpreis * (VorsteuerProzent / 100), 2)
        Dim preisNachMwst = Kaufpreis + Ergebnis.VorsteuerBetrag

        ' === 2. Rabatt ===
        ' Rabatt wird vom Preis inkl. Vorsteuer abgezogen
        Dim rabattBetrag = Math.Round(preisNachMwst * (RabattProzent / 100), 2)
        Ergebnis.RabattBetrag = rabattBetrag
        Ergebnis.PreisNachRabatt = preisNachMwst - rabattBetrag

        ' === 3. Skonto ===
        Dim skontoBetrag = Math.Round(Ergebnis.PreisNachRabatt * (SkontoProzent / 100), 2)
        Ergebnis.SkontoBetrag = skontoBetrag
        Ergebnis.PreisNachSkonto = Ergebnis.PreisNachRabatt - skontoBetrag

        ' === 4. Bezugsspesen ===
        ' Bezugsspesen werden addiert
        Ergebnis.Endpreis = Ergebnis.PreisNachSkonto + Bezugsspesen

        Return Ergebnis
    End Function
    ''' <summary>
    ''' The table needs the seven columns written below. NewRow does not insert the row, so the
    ''' caller must add it to dt.Rows.
    ''' </summary>
    Public Function ToDataRow(dt As DataTable) As DataRow
        Dim Ergebnis = Berechne()
        Dim row = dt.NewRow()

        row("Material") = Me.Material
        row("Kaufpreis") = Me.Kaufpreis
        row("Vorsteuer") = Ergebnis.VorsteuerBetrag
        ' Rabatt and Skonto are stored negative as deductions; Class_RowToFormMapper negates them
        ' again when reading a row back.
        row("Rabatt") = Ergebnis.RabattBetrag * -1
        row("Skonto") = Ergebnis.SkontoBetrag * -1
        row("Bezugsspesen") = Me.Bezugsspesen
        row("Einstandspreis") = Ergebnis.Endpreis

        Return row
    End Function

    Public Structure BerechnungsErgebnis

        Public Property PreisNachRabatt As Decimal
        Public Property RabattBetrag As Decimal
        Public Property PreisNachSkonto As Decimal
        Public Property SkontoBetrag As Decimal
        Public Property VorsteuerBetrag As Decimal
        Public Property PreisMitVorsteuer As Decimal
        Public Property Endpreis As Decimal

    End Structure

    '=====================================================
    '=====================================================
    ' Berechnung für Kalkulation
    Public Shared Function BerechneKalkulation(einstandswert As Decimal,
                                           gemeinkostenProzent As Decimal,
                                           risikoGewinnProzent As Decimal) As KalkulationsErgebnis
        ' Both markups are rounded to cents, and risk/profit is charged on Selbstkosten, not on
        ' Einstandswert.
        Dim Ergebnis As New KalkulationsErgebnis()

        ' 1. Gemeinkosten
        Ergebnis.GemeinkostenBetrag = Math.Round(einstandswert * (gemeinkostenProzent / 100), 2)

        ' 2. Selbstkosten
        Ergebnis.Selbstkosten = einstandswert + Ergebnis.GemeinkostenBetrag

        ' 3. Risiko & Gewinn
        Ergebnis.RisikoGewinnBetrag = Math.Round(Ergebnis.Selbstkosten * (risikoGewinnProzent / 100), 2)

        ' 4. Nettowerlös
        Ergebnis.Nettowerloes = Ergebnis.Selbstkosten + Ergebnis.RisikoGewinnBetrag

        Return Ergebnis
    End Function
    ' Berechnung für Verkauf
    Public Shared Function BerechneVerkaufspreis(nettoerloes As Decimal,
                                             skontoZuschlag As Decimal,
                                             rabattZuschlag As Decimal,
                                             mwstZuschlag As Decimal) As Class_VerkausBerechnungsErbebnis

        ' The net proceeds are rounded first, then each surcharge multiplies the previous rounded
        ' result. So 1320 with 2 % and 5 % becomes 1346.40, then 1413.72.
        Dim Ergebnis As New Class_VerkausBerechnungsErbebnis With {
            .Nettoerloes = Math.Round(nettoerloes, 2)
        }

        ' 1. Mit Skontozuschlag
        Ergebnis.MitSkontoZuschlag = Math.Round(Ergebnis.Nettoerloes * (1 + skontoZuschlag / 100), 2)

        ' 2. Mit Rabattzuschlag
        Ergebnis.MitRabattZuschlag = Math.Round(Ergebnis.MitSkontoZuschlag * (1 + rabattZuschlag / 100), 2)

        ' 3. Verkaufspreis exkl. MwSt
        Ergebnis.Verkaufspreis_exkl_MwSt = Ergebnis.MitRabattZuschlag

        ' 4. Verkaufspreis inkl. MwSt
        Ergebnis.Verkaufspreis_inkl_MwSt = Math.Round(Ergebnis.Verkaufspreis_exkl_MwSt * (1 + mwstZuschlag / 100), 2)

        Return Ergebnis

    End Function
    ' Datenstruktur zur Kalkulation eines Materials mit Gemeinkosten- und Risiko&Gewinnzuschlag
    Public Structure KalkulationsErgebnis
        Public Property Selbstkosten As Decimal
        Public Property Nettowerloes As Decimal
        Public Property GemeinkostenBetrag As Decimal
        Public Property RisikoGewinnBetrag As Decimal
    End Structure

End Class
