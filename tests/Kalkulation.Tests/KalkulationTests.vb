''' <summary>
''' Drives the main window Form1 through its boxes and buttons as a user would, and checks the
''' totals shown as text. Each test opens a new window with NeuesHauptfenster, which removes the
''' defaults file, so every expected number rests on first-start defaults. The traced values fit 50
''' % overhead, 10 % profit, 8.1 % VAT and 2 % Skonto and Rabatt markups. A dialog is answered by
''' calling Antworte before the click that opens it.
''' </summary>
Public Class KalkulationTests

    ''' <summary>
    ''' Expected values use the same N2 format and current culture, so separators match the boxes
    ''' under any culture.
    ''' </summary>
    Private Shared Function N2(wert As Decimal) As String
        Return wert.ToString("N2")
    End Function

    ''' <summary>
    ''' Each call adds one material row. For a price of 100 the expected landed cost is 100 plus 8.1
    ''' Vorsteuer = 108.10, less 10 % = 97.29, less 2 % Skonto = 95.34, plus 5 = 100.34.
    ''' </summary>
    Private Shared Sub MaterialEingeben(form As Form1, kaufpreis As String, Optional skonto As String = "2")
        form.txtMaterialText.Text = "Eiche"
        form.txtEinkaufspreis.Text = kaufpreis
        form.txtErhaltenerRabatt.Text = "10"
        form.txtErhaltenerSkonto.Text = skonto
        form.txtBezugsspesen.Text = "5"
        form.btMaterial_Eingabe.PerformClick()
    End Sub

    ''' <summary>
    ''' At Zuschnitt the expected rate is 111 per hour, so 2 hours give 222.
    ''' </summary>
    Private Shared Sub ErsterArbeiterEingeben(form As Form1, art As String, std As String)
        form.ComboBox1_ArtderArbeit.Text = art
        form.txtStd.Text = std
        form.btStdEingabe.PerformClick()
    End Sub

    <Fact>
    Public Sub Material_und_Arbeit_ergeben_alle_Preise_und_Loeschen_nimmt_die_Arbeit_heraus()
        Using form = NeuesHauptfenster()
            MaterialEingeben(form, "100")
            ErsterArbeiterEingeben(form, "Zuschnitt", "2")

            ' From 100.34: overhead 50 % gives 150.51 and profit 10 % gives 165.56. Adding 222
            ' gives 387.56; 2 % on that gives 395.31, another 2 % gives 403.22, and 8.1 % VAT
            ' gives 435.88.
            Assert.Equal(N2(100.34D), form.txtEinstandswert.Text)
            Assert.Equal(N2(150.51D), form.txtSelbstkosten.Text)
            Assert.Equal(N2(165.56D), form.txtNettoerlös.Text)
            Assert.Equal(N2(222D), form.txtArbeitskostenTotal.Text)
            Assert.Equal(N2(387.56D), form.txtNettoVerkaufswert.Text)
            Assert.Equal(N2(395.31D), form.txtRabattierterNettoPreisZuschlag.Text)
            Assert.Equal(N2(403.22D), form.txtListenpreis.Text)
            Assert.Equal(N2(435.88D), form.txtBruttoVerkaufspreis.Text)

            ' Setting CurrentCell raises no CellClick, so the row is selected for deletion without
            ' being loaded into the inputs.
            form.DataGridView1_Arbeitsaufwand.CurrentCell = form.DataGridView1_Arbeitsaufwand.Rows(0).Cells(0)
            ' Started before the click, because the modal confirmation box blocks PerformClick
            ' until the timer presses Yes.
            Dim dialoge = Antworte("Yes")
            form.bt_Std_DGV_Löschen.PerformClick()
            Assert.Equal("Bestätigung", dialoge.Single().Split(":"c)(0))
            Assert.Equal(N2(0D), form.txtArbeitskostenTotal.Text)
            Assert.Equal(N2(165.56D), form.txtNettoVerkaufswert.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Materialzeile_wird_zurueckgeholt_geaendert_und_geloescht()
        Using form = NeuesHauptfenster()
            MaterialEingeben(form, "100")
            MaterialEingeben(form, "50")
            ' Newest first: row 1 of the grid is the first material.
            KlickeZeile(form.DataGridView1_Einkaufskalkulation, 1)
            ' Clicking loads the row back: the price comes back formatted, with 8.1 Vorsteuer on
            ' 100.
            Assert.Equal(N2(100D), form.txtEinkaufspreis.Text)
            Assert.Equal(N2(8.1D), form.txtVorsteuer.Text)
            Assert.Equal("10", form.txtErhaltenerRabatt.Text)
            Assert.Equal("2", form.txtErhaltenerSkonto.Text)

            form.txtEinkaufspreis.Text = "200"
            form.btEintagÄndern.PerformClick()
            ' 200 -> 195.69 landed cost, 50 -> 52.68
            Assert.Equal(N2(248.37D), form.txtEinstandswert.Text)

            ' Row 0 is the newest, the 50 material, so only the 200 row remains.
            form.DataGridView1_Einkaufskalkulation.CurrentCell = form.DataGridView1_Einkaufskalkulation.Rows(0).Cells(0)
            form.btMaterial_DGV_Löschen.PerformClick()
            Assert.Equal(N2(195.69D), form.txtEinstandswert.Text)
            Assert.Equal(1, form.DataGridView1_Einkaufskalkulation.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))

            ' Skonto is taken from the price after Rabatt: 9.73 of 97.29 is 10 %.
            MaterialEingeben(form, "100", "10")
            KlickeZeile(form.DataGridView1_Einkaufskalkulation, 0)
            Assert.Equal("10", form.txtErhaltenerSkonto.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Zuschlaege_rechnen_Selbstkosten_Nettoerloes_und_Endpreise_neu()
        Using form = NeuesHauptfenster()
            MaterialEingeben(form, "100")
            ' Setting the text alone recalculates: 100.34 * 1.40 = 140.48, then * 1.10 = 154.53.
            form.txtGemeinkostenZuschlag.Text = "40"
            Assert.Equal(N2(140.48D), form.txtSelbstkosten.Text)
            Assert.Equal(N2(154.53D), form.txtNettoerlös.Text)
            form.txtMwStZuschlag.Text = "10"
            ' 154.53 * 1.02 = 157.62; * 1.02 = 160.77; * 1.10 = 176.85
            Assert.Equal(N2(176.85D), form.txtVerkaufspreis_inkl_MwSt.Text)

            form.txtRZuschlagGesammt.Text = "5"
            ' 154.53 * 1.02 = 157.6206; * 1.05 = 165.50; * 1.081 = 178.91
            Assert.Equal(N2(157.62D), form.txtRabattierterNettoPreisZuschlag.Text)
            Assert.Equal(N2(165.5D), form.txtListenpreis.Text)
            Assert.Equal(N2(178.91D), form.txtBruttoVerkaufspreis.Text)

            ' An empty Skonto counts as 0 %: 154.53 * 1.02 = 157.62; * 1.10 = 173.38.
            form.txtSkontoZuschlag.Text = ""
            Assert.Equal(N2(173.38D), form.txtVerkaufspreis_inkl_MwSt.Text)
            ' Work adds to the net proceeds: 154.53 + 222 = 376.53.
            ErsterArbeiterEingeben(form, "Zuschnitt", "2")
            Assert.Equal(N2(376.53D), form.txtNettoVerkaufswert.Text)

            Dim feld As New TextBox()
            TextBoxHelper.SetzeDecimal(feld, 1234.5D)
            Assert.Equal(1234.5D, TextBoxHelper.LeseDecimal(feld))
        End Using
    End Sub

    <Fact>
    Public Sub Drei_Arten_von_Aufwand_werden_erfasst_zurueckgeholt_und_geaendert()
        Using form = NeuesHauptfenster()
            ErsterArbeiterEingeben(form, "Zuschnitt", "2")
            ' The costs below fit 39 per hour for this worker (1.5 h = 58.5) and 1.20 per km (30
            ' km = 36).
            form.ComboBox1_zweiteArbeitskraft.SelectedItem = "Lernende_1LJ"
            form.txtStd_zweitarbeiter.Text = 1.5D.ToString()
            form.btEingabe_zweitArbeiter.PerformClick()
            form.ComboBox1_Fahrzeuge_Spesen.SelectedItem = "PKW_pro_Km"
            form.txtAnzahl.Text = "30"
            form.btEingabe_Fahrzeuge_Spesen.PerformClick()

            ' Newest first, so the rows are in reverse order of entry; the markers __ and _ mark
            ' the second and first worker rows.
            Dim grid = DirectCast(form.DataGridView1_Arbeitsaufwand.DataSource, DataTable)
            Assert.Equal({"PKW_pro_Km", "__", "_"}, grid.Rows.Cast(Of DataRow).Select(Function(r) r("Fahrz./Spesen").ToString()).ToArray())
            Assert.Equal({36D, 58.5D, 222D}, grid.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("Kosten"))).ToArray())
            ' Only hours count, 2 + 1.5; the kilometres do not, while the cost total covers all
            ' three rows.
            Assert.Equal(N2(3.5D), form.txtTotalStd.Text)
            Assert.Equal(N2(316.5D), form.txtArbeitskostenTotal.Text)

            ' A vehicle row loads into the vehicle inputs and locks the first-worker hours box.
            KlickeZeile(form.DataGridView1_Arbeitsaufwand, 0)
            Assert.Equal("PKW_pro_Km", form.ComboBox1_Fahrzeuge_Spesen.Text)
            Assert.Equal("30", form.txtAnzahl.Text)
            Assert.True(form.txtStd.ReadOnly)
            KlickeZeile(form.DataGridView1_Arbeitsaufwand, 1)
            Assert.Equal("Lernende_1LJ", form.ComboBox1_zweiteArbeitskraft.Text)
            Assert.Equal(1.5D.ToString(), form.txtStd_zweitarbeiter.Text)
            KlickeZeile(form.DataGridView1_Arbeitsaufwand, 2)
            Assert.Equal("Zuschnitt", form.ComboBox1_ArtderArbeit.Text)
            Assert.Equal("2", form.txtStd.Text)

            ' With the Zuschnitt row loaded, 3 hours give 333 = 3 * 111; the total becomes 36 +
            ' 58.5 + 333 = 427.5 and the hours 4.5.
            form.txtStd.Text = "3"
            form.btArbeitsaufwand_Aendern.PerformClick()
            grid = DirectCast(form.DataGridView1_Arbeitsaufwand.DataSource, DataTable)
            Assert.Equal(333D, CDec(grid.Rows(2)("Kosten")))
            Assert.Equal(N2(427.5D), form.txtArbeitskostenTotal.Text)
            Assert.Equal(N2(4.5D), form.txtTotalStd.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Aufwand_ohne_Stunden_oder_mit_Text_wird_abgelehnt()
        Using form = NeuesHauptfenster()
            ' No hours entered must bring an Eingabefehler box and add no row.
            Dim dialoge = Antworte("OK")
            form.btStdEingabe.PerformClick()
            Assert.Equal("Eingabefehler", dialoge.Single().Split(":"c)(0))
            Assert.Equal(0, DirectCast(form.DataGridView1_Arbeitsaufwand.DataSource, DataTable).Rows.Count)
        End Using

        ' The same check without the form: text for hours makes TryBerechneKosten fail with a
        ' message naming Std, and makes CreateRowFromInputs return Nothing.
        Dim kosten, ansatz As Decimal
        Dim fehler As String = ""
        Assert.False(Class_Aufwandberechnen.TryBerechneKosten("abc", "0", "111", "_", kosten, ansatz, fehler))
        Assert.Contains("Std", fehler)
        Dim tabelle As New DataTable()
        Assert.Null(Class_Aufwandberechnen.CreateRowFromInputs(tabelle, "Zuschnitt", "abc", "0", "111", "_", fehler))
    End Sub

    <Fact>
    Public Sub Neu_Laden_stellt_den_Startzustand_her()
        Using form = NeuesHauptfenster()
            form.txt_Name.Text = "Muster"
            form.txt_Objekt.Text = "Küche"
            MaterialEingeben(form, "100")
            ErsterArbeiterEingeben(form, "Zuschnitt", "2")
            form.txtGemeinkostenZuschlag.Text = "40"

            ' Clears names, inputs and both grids, and puts overhead back to its default 50 after
            ' it was set to 40.
            form.btNeueLaden.PerformClick()
            Assert.Equal("", form.txt_Name.Text & form.txt_Objekt.Text & form.txtStd.Text & form.txtEinkaufspreis.Text)
            Assert.Equal(0, DirectCast(form.DataGridView1_Einkaufskalkulation.DataSource, DataTable).Rows.Count)
            Assert.Equal(0, DirectCast(form.DataGridView1_Arbeitsaufwand.DataSource, DataTable).Rows.Count)
            Assert.Equal("50", form.txtGemeinkostenZuschlag.Text)
            For Each summe In {form.txtEinstandswert, form.txtSelbstkosten, form.txtNettoerlös, form.txtArbeitskostenTotal, form.txtTotalStd, form.txtNettoVerkaufswert, form.txtListenpreis, form.txtBruttoVerkaufspreis}
                Assert.Equal(N2(0D), summe.Text)
            Next

            ' After the reset, material still gives the same 100.34 as in a fresh window.
            MaterialEingeben(form, "100")
            Assert.Equal(N2(100.34D), form.txtEinstandswert.Text)
        End Using
    End Sub
End Class
