Imports System.Reflection
Imports System.Text

Public Class StartTests

    ''' <summary>
    ''' Opening the main window must write a defaults file of 31 lines, with the Vorsteuer line
    ''' first, and fill the combo boxes and rate boxes from that file.
    ''' </summary>
    <Fact>
    Public Sub Hauptfenster_schreibt_Standardwerte_und_zeigt_den_Startzustand()
        Using form = NeuesHauptfenster()
            Dim zeilen = File.ReadAllLines(StandardwertePfad())
            Assert.Equal(31, zeilen.Length)
            ' The rate is written with the current culture's default format, so the expected line
            ' is "Vorsteuer=8.1" or "Vorsteuer=8,1" depending on culture.
            Assert.Equal("Vorsteuer=" & 8.1D.ToString(), zeilen(0))
            Assert.Contains("Schreiner_Berufsarbeiter=111", zeilen)

            Assert.Equal(14, form.ComboBox1_Std_Ansätze.Items.Count)
            Assert.Equal("Schreiner_Berufsarbeiter", form.ComboBox1_Std_Ansätze.Text)
            Assert.Equal("111", form.txtStdAnsatz.Text)
            Assert.Equal("Lernende_4LJ", form.ComboBox1_zweiteArbeitskraft.Items(0))
            Assert.Equal(9, form.ComboBox1_Fahrzeuge_Spesen.Items.Count)
            ' The box shows the same rate in N2 form, for example 8.10 under an English culture.
            Assert.Equal(8.1D.ToString("N2"), form.txtVorsteuer.Text)
            Assert.Equal("50", form.txtGemeinkostenZuschlag.Text)
            Assert.Equal("10", form.txtRisiko_Gewinn_Zuschlag.Text)
            ' Before any input, all five totals show zero in N2 form.
            For Each summe In {form.txtEinstandswert, form.txtNettoerlös, form.txtArbeitskostenTotal, form.txtNettoVerkaufswert, form.txtBruttoVerkaufspreis}
                Assert.Equal(0D.ToString("N2"), summe.Text)
            Next
        End Using

        ' A default rate that is no number leaves its box empty; the rest still loads.
        File.WriteAllLines(StandardwertePfad(), File.ReadAllLines(StandardwertePfad()).Select(Function(z) z.Replace("Schreiner_Berufsarbeiter=111", "Schreiner_Berufsarbeiter=abc")))
        ' The list returned here must stay empty, which proves that a non-numeric rate shows no
        ' message.
        Dim meldungen = Antworte("OK")
        ' standardwerteBehalten:=True is passed so that the window loads the edited file with
        ' "abc" in it.
        Using form = NeuesHauptfenster(standardwerteBehalten:=True)
            AntwortenBeenden()
            Assert.Empty(meldungen)
            Assert.Equal("", form.txtStdAnsatz.Text)
            Assert.Equal(9, form.ComboBox1_Fahrzeuge_Spesen.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Lizenzschluessel_ohne_passende_Signatur_wird_abgelehnt()
        ' An empty key is rejected, and a key with no '.' is rejected with the separator message.
        Assert.False(LicenseManager.ValidateLicenseKey("").Item1)
        Assert.Equal("Ungültiger Key: Trenner '.' fehlt.", LicenseManager.ValidateLicenseKey("ohnePunkt").Item2)

        ' The payload is Base64 of a JSON object with an unlimited duration. Joined to a 32-byte
        ' signature part, the key passes the format check and fails only the signature check.
        Dim payload = Convert.ToBase64String(Encoding.UTF8.GetBytes("{""Duration"":""unlimited""}"))
        Dim falsch = LicenseManager.ValidateLicenseKey(payload & "." & Convert.ToBase64String(New Byte(31) {}))
        Assert.False(falsch.Item1)
        Assert.Equal("Lizenzsignatur ungültig.", falsch.Item2)
    End Sub

    <Fact>
    Public Sub Lizenzdialog_verlangt_eine_Datei_und_lehnt_eine_unsignierte_ab()
        ' The temp file holds the same payload-dot-signature key, which validation rejects.
        Dim datei = Path.Combine(Path.GetTempPath(), "unsigniert.lic")
        File.WriteAllText(datei, Convert.ToBase64String(Encoding.UTF8.GetBytes("{""Duration"":""unlimited""}")) & "." & Convert.ToBase64String(New Byte(31) {}))
        Using dialog As New Form2()
            dialog.Show()
            Dim meldungen = Antworte("OK")
            ' Clicking without a chosen file gives exactly one message, and the text before its
            ' first colon is "Hinweis".
            dialog.btLicenseEingabe2.PerformClick()
            Assert.Equal("Hinweis", meldungen.Single().Split(":"c)(0))

            meldungen = Antworte("OK")
            ' A second answer is queued for the open-file dialog so that it returns datei.
            Antworte("Open", datei)
            dialog.btnOpenLicense2.PerformClick()
            ' Loading the rejected key gives one "Lizenzprüfung" message and leaves the license
            ' box empty.
            Assert.Equal("Lizenzprüfung", meldungen.Single().Split(":"c)(0))
            Assert.Equal("", dialog.txtLicense.Text)
        End Using
        File.Delete(datei)
    End Sub

    <Fact>
    Public Sub Tab_kreist_in_der_angeklickten_GroupBox()
        Using form = NeuesHauptfenster()
            ' OnMouseDown is protected, so reflection raises a left click on the customer GroupBox
            ' to make it the clicked group.
            GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.GroupBox1_Kunden_Informationen, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            form.txt_Objekt.Select()
            ' ProcessCmdKey is not public, so it is invoked directly with Tab. From txt_Objekt the
            ' focus must land on txt_Name, staying inside the clicked group.
            GetType(Form1).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {New Message(), Keys.Tab})
            Assert.Same(form.txt_Name, form.ActiveControl)
        End Using
    End Sub

    <Fact>
    Public Sub Erster_Start_beginnt_eine_Testversion_von_einem_Monat()
        ' A trial file of this machine is put aside and restored, so the test changes no trial.
        Dim beiseite = LicenseManager.TrialInfoPath & ".test"
        If File.Exists(LicenseManager.TrialInfoPath) Then File.Move(LicenseManager.TrialInfoPath, beiseite)
        Try
            ' With no trial file present, the first call must start a trial, write the file and
            ' report an end one month from now in UTC, shown as a local long date ("D").
            Dim ergebnis = LicenseManager.IsTrialValid()
            Assert.True(ergebnis.Item1)
            Assert.True(File.Exists(LicenseManager.TrialInfoPath))
            Assert.Contains("gültig bis " & DateTime.UtcNow.AddMonths(1).ToLocalTime().ToString("D"), ergebnis.Item2)
            ' The second call reads the file it just wrote and must still report a valid trial.
            Assert.True(LicenseManager.IsTrialValid().Item1)
        Finally
            ' Finally runs even when an assertion fails, so the test's trial file is always
            ' removed and any set-aside file is moved back.
            File.Delete(LicenseManager.TrialInfoPath)
            If File.Exists(beiseite) Then File.Move(beiseite, LicenseManager.TrialInfoPath)
        End Try
    End Sub
End Class
