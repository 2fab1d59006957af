Public Class WordTests

    <Fact>
    Public Sub Speichern_und_Word_Importieren_bringen_die_Vorkalkulation_zurueck()
        Dim datei = Path.Combine(Path.GetTempPath(), "Vorkalkulation_Muster_Küche.docx")
        If File.Exists(datei) Then File.Delete(datei)
        Using form = NeuesHauptfenster()
            form.txt_Name.Text = "Muster"
            form.txt_Objekt.Text = "Küche"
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

            Dim summen = {form.txtEinstandswert, form.txtNettoerlös, form.txtArbeitskostenTotal, form.txtTotalStd, form.txtNettoVerkaufswert, form.txtRabattierterNettoPreisZuschlag, form.txtListenpreis, form.txtBruttoVerkaufspreis}
            Dim vorher = summen.Select(Function(t) t.Text).ToArray()

            Antworte("Save", datei)
            form.bt_SpeichernVorkalkulation.PerformClick()
            Assert.True(File.Exists(datei))
            Assert.Equal("", form.txt_Name.Text)
            Assert.Equal(0D.ToString("N2"), form.txtBruttoVerkaufspreis.Text)

            Antworte("Open", datei)
            form.WordImportierenToolStripMenuItem.PerformClick()
            Assert.Equal("Muster", form.txt_Name.Text)
            Assert.Equal("Küche", form.txt_Objekt.Text)
            Dim material = DirectCast(form.DataGridView1_Einkaufskalkulation.DataSource, DataTable)
            Dim aufwand = DirectCast(form.DataGridView1_Arbeitsaufwand.DataSource, DataTable)
            Assert.Equal({"Platte 50", "Platte 100"}, material.Rows.Cast(Of DataRow).Select(Function(r) r("Material").ToString()).ToArray())
            Assert.Equal({"PKW_pro_Km", "_", "_"}, aufwand.Rows.Cast(Of DataRow).Select(Function(r) r("Fahrz./Spesen").ToString()).ToArray())
            Assert.Equal("50", form.txtGemeinkostenZuschlag.Text.Split("."c)(0))
            Assert.Equal(vorher, summen.Select(Function(t) t.Text).ToArray())
        End Using
        File.Delete(datei)
    End Sub

    <Fact>
    Public Sub Abgebrochenes_Speichern_behaelt_die_Eingaben()
        Using form = NeuesHauptfenster()
            form.txt_Name.Text = "Muster"
            form.txtEinkaufspreis.Text = "100"
            form.btMaterial_Eingabe.PerformClick()

            Antworte("Cancel")
            form.bt_SpeichernVorkalkulation.PerformClick()
            Assert.Equal("Muster", form.txt_Name.Text)
            Assert.Equal(1, DirectCast(form.DataGridView1_Einkaufskalkulation.DataSource, DataTable).Rows.Count)
        End Using
    End Sub
End Class
