''' <summary>
''' Opens and disposes a main window so that a fresh defaults file exists, and records its key
''' order. It then edits three fields in the Standartwerte dialog and saves. It checks that the keys
''' keep their order, that the text abc is stored as 0, and that the next window started with the
''' kept file shows the new values.
''' </summary>
Public Class StandartwerteTests

    <Fact>
    Public Sub Dialog_speichert_die_Werte_in_alter_Reihenfolge_fuer_den_naechsten_Start()
        NeuesHauptfenster().Dispose()
        Dim schluessel = File.ReadAllLines(StandardwertePfad()).Select(Function(z) z.Split("="c)(0)).ToList()

        Using dialog As New Standartwerte()
            dialog.Show()
            Dim felder = dialog.Panel1.Controls.OfType(Of TextBox)().ToDictionary(Function(t) t.Name)
            Assert.Equal(31, felder.Count)
            felder("txtGemeinkostenZuschlag").Text = "40"
            felder("txtSchreiner_Berufsarbeiter").Text = "115"
            ' Not a number, so it is expected to be written as 0.
            felder("txtPKW_pro_Km").Text = "abc"
            dialog.btSpeichern.PerformClick()
            Assert.False(dialog.Visible)
        End Using

        Dim zeilen = File.ReadAllLines(StandardwertePfad())
        Assert.Equal(schluessel, zeilen.Select(Function(z) z.Split("="c)(0)).ToList())
        Assert.Contains("GemeinkostenZuschlag=40", zeilen)
        Assert.Contains("Schreiner_Berufsarbeiter=115", zeilen)
        Assert.Contains("PKW_pro_Km=0", zeilen)

        Using form = NeuesHauptfenster(standardwerteBehalten:=True)
            Assert.Equal("40", form.txtGemeinkostenZuschlag.Text)
            Assert.Equal("115", form.txtStdAnsatz.Text)
        End Using
    End Sub
End Class
