Imports System.Globalization

Public Class WordTests

    ''' <summary>
    ''' The test runs once under the invariant culture ("") and once under de-DE, so saving and
    ''' importing are checked with both '.' and ',' as the decimal separator.
    ''' </summary>
    <Theory>
    <InlineData("")>
    <InlineData("de-DE")>
    Public Sub Speichern_und_Word_Importieren_bringen_die_Vorkalkulation_zurueck(kultur As String)
        Dim bisher = CultureInfo.CurrentCulture
        CultureInfo.CurrentCulture = New CultureInfo(kultur)
        Dim datei = Path.Combine(Path.GetTempPath(), "Vorkalkulation_Muster_Küche.docx")
        ' An old file is removed first, so File.Exists after saving proves this run wrote it.
        If File.Exists(datei) Then File.Delete(datei)
        Using form = NeuesHauptfenster()
            form.txt_Name.Text = "Muster"
            form.txt_Objekt.Text = "Küche"
            ' This builds two material rows (100 and 50, each with a 10 % rebate), two work rows
            ' of 2 hours and one vehicle row of 30 km.
            For Each preis In {"100", "50"}
                form.txtMaterialText.Text = "Platte " & preis
                form.txtEinkaufspreis.Text = preis
                form.txtErhaltenerRabatt.Text = "10"
                form.btMaterial_Eingabe.PerformClick()
            Next
            For Each art In {"Zuschnitt", "Montage"}
                form.ComboBox1_ArtderArbeit.Text = art
                form.txtStd.Text = "2"
                form.btStdEingabe.PerformClick()
            Next
            form.ComboBox1_Fahrzeuge_Spesen.SelectedItem = "PKW_pro_Km"
            form.txtAnzahl.Text = "30"
            form.btEingabe_Fahrzeuge_Spesen.PerformClick()
            ' Decimal inputs go through ToString so that they parse in the current culture, for
            ' example 12.5 or 12,5.
            form.txtGemeinkostenZuschlag.Text = 12.5D.ToString()
            form.txtRabattZuschlag.Text = 2.5D.ToString()

            Dim summen = {form.txtVerkaufspreisexlMwSt, form.txtEinstandswert, form.txtNettoerlös, form.txtArbeitskostenTotal, form.txtTotalStd, form.txtNettoVerkaufswert, form.txtRabattierterNettoPreisZuschlag, form.txtListenpreis, form.txtBruttoVerkaufspreis}
            ' The totals' texts are captured before saving, and after import they must come back
            ' identical.
            Dim vorher = summen.Select(Function(t) t.Text).ToArray()

            Antworte("Save", datei)
            ' Saving clears the form: the name becomes empty and the gross price returns to zero.
            form.bt_SpeichernVorkalkulation.PerformClick()
            Assert.True(File.Exists(datei))
            Assert.Equal("", form.txt_Name.Text)
            Assert.Equal(0D.ToString("N2"), form.txtBruttoVerkaufspreis.Text)

            ' An empty MwSt counts as 0 %.
            form.txtMwStZuschlag.Text = ""
            Antworte("Open", datei)
            Dim meldungen = Antworte("OK")
            ' The import reads the saved file and must show no message.
            form.WordImportierenToolStripMenuItem.PerformClick()
            AntwortenBeenden()
            Assert.Empty(meldungen)
            Assert.Equal("Muster", form.txt_Name.Text)
            Assert.Equal("Küche", form.txt_Objekt.Text)
            Dim material = DirectCast(form.DataGridView1_Einkaufskalkulation.DataSource, DataTable)
            Dim aufwand = DirectCast(form.DataGridView1_Arbeitsaufwand.DataSource, DataTable)
            ' The materials come back with the 50 row before the 100 row.
            Assert.Equal({"Platte 50", "Platte 100"}, material.Rows.Cast(Of DataRow).Select(Function(r) r("Material").ToString()).ToArray())
            ' The vehicle row comes first, and the two hour rows carry "_" in the vehicle column.
            Assert.Equal({"PKW_pro_Km", "_", "_"}, aufwand.Rows.Cast(Of DataRow).Select(Function(r) r("Fahrz./Spesen").ToString()).ToArray())
            ' The surcharge returns in N2 form, not as the raw text that was typed.
            Assert.Equal(12.5D.ToString("N2"), form.txtGemeinkostenZuschlag.Text)
            Assert.Equal(vorher, summen.Select(Function(t) t.Text).ToArray())
        End Using
        File.Delete(datei)
        CultureInfo.CurrentCulture = bisher
    End Sub

    <Fact>
    Public Sub Abgebrochenes_Speichern_behaelt_die_Eingaben()
        Using form = NeuesHauptfenster()
            form.txt_Name.Text = "Muster"
            form.txtEinkaufspreis.Text = "100"
            form.btMaterial_Eingabe.PerformClick()

            ' Cancelling the save dialog must keep the name and the single material row.
            Antworte("Cancel")
            form.bt_SpeichernVorkalkulation.PerformClick()
            Assert.Equal("Muster", form.txt_Name.Text)
            Assert.Equal(1, DirectCast(form.DataGridView1_Einkaufskalkulation.DataSource, DataTable).Rows.Count)
        End Using
    End Sub
End Class
