' Resets and refills the calculation form, then runs the purchase rows through cost, labour and
' sale price calculations. It first reads list choices and hourly rates from Standardwerte.txt in
' the user's application data folder and fills the combo boxes from it. Next it clears the
' material inputs and writes surcharge percentages from the standard-values manager. Then it sums
' the purchase rows and passes the result on. Steps hand values to each other as formatted text in
' the boxes, which ParseDecimalOrZero reads back, so N2/N0 formatting and current-culture parsing
' must stay matched. BerechneLetztePreise separately reads four of those fields and hands them,
' with six output boxes, to Class_LetzteBerechnungen.
Imports System.IO
Imports System.Globalization
Imports System.Windows.Forms
Public Class Class_FormUpdater

    ''' <summary>
    ''' Reads net sale value and the three surcharge totals as numbers, where empty or non-numeric
    ''' text becomes zero, and passes the six other boxes to
    ''' Class_LetzteBerechnungen.BerechneVerkaufspreis as they are.
    ''' </summary>
    Public Shared Sub BerechneLetztePreise(
        txtNettoVerkaufswert As TextBox,
        txtRZuschlagGesammt As TextBox,
        txtSZuschlagGesammt As TextBox,
        txtMwStZuschlagVerkauf As TextBox,
        txtRabattZuschlagGesammt As TextBox,
        txtRabattierterNettoPreisZuschlag As TextBox,
        txtSkontoZuschlagGesammt As TextBox,
        txtListenpreis As TextBox,
        txtMwStZuschlagGesammt As TextBox,
        txtBruttoVerkaufspreis As TextBox
    )

        Class_LetzteBerechnungen.BerechneVerkaufspreis(
            ParseDecimalOrZero(txtNettoVerkaufswert.Text),
            ParseDecimalOrZero(txtRZuschlagGesammt.Text),
            ParseDecimalOrZero(txtSZuschlagGesammt.Text),
            ParseDecimalOrZero(txtMwStZuschlagVerkauf.Text),
            txtRabattZuschlagGesammt,
            txtRabattierterNettoPreisZuschlag,
            txtSkontoZuschlagGesammt,
            txtListenpreis,
            txtMwStZuschlagGesammt,
            txtBruttoVerkaufspreis
        )

    End Sub
    ''' <summary>
    ''' Runs in a fixed order: combo boxes, standard file, field reset, surcharges, Einstandswert,
    ''' Selbstkosten/Nettoerlös, labour, sale price. Later steps parse the text that earlier steps
    ''' wrote into the boxes, so moving a step ahead of the one that fills its input box makes it
    ''' read stale or empty text.
    ''' </summary>
    Public Shared Sub AktualisiereForm(
    txtMaterialText As TextBox,
    txtEinkaufspreis As TextBox,
    txtErhaltenerRabatt As TextBox,
    txtErhaltenerSkonto As TextBox,
    txtBezugsspesen As TextBox,
    txtVorsteuer As TextBox,
    txtEinstandswert As TextBox,
    txtSelbstkosten As TextBox,
    txtNettoerlös As TextBox,
    txtVerkaufspreisexlMwSt As TextBox,
    txtVerkaufspreis_inkl_MwSt As TextBox,
    txtGemeinkostenZuschlag As TextBox,
    txtRisiko_Gewinn_Zuschlag As TextBox,
    txtSkontoZuschlag As TextBox,
    txtRabattZuschlag As TextBox,
    txtMwStZuschlag As TextBox,
    txtGesammtVerkaufspreis_inkl_MwSt As TextBox,
    txtArbeitskostenTotal As TextBox,
    txtNettoerlösGesammt As TextBox,
    txtArbeitsaufwandGesammt As TextBox,
    txtNettoVerkaufswert As TextBox,
    txtRZuschlagGesammt As TextBox,
    txtSZuschlagGesammt As TextBox,
    txtMwStZuschlagVerkauf As TextBox,
    ComboBox1_Std_Ansätze As ComboBox,
    txtStdAnsatz As System.Windows.Forms.TextBox,
    ComboBox1_zweiteArbeitskraft As ComboBox,
    txtZweiteArbeitskraft_Std_Ansatz As TextBox,
    ComboBox1_Fahrzeuge_Spesen As ComboBox,
    txtFahrzeuge_Spesen As TextBox,
    ComboBox1_ArtderArbeit As ComboBox,
    dtKalkulation As DataTable,
    dtAufwand As DataTable,
    standardManager As Class_StandardwerteManager)

        '==================================================================
        '==================================================================
        'Combobox1_ArtderArbeit füllen
        '==================================================================
        '==================================================================
        Dim Artderarbeit() As String = {"Arbeitsvorbereitung",
            "Abladen",
            "Einlagern",
            "Zuschnitt",
            "Hobeln",
            "Schleifen",
            "Verleimen",
            "Kehlen",
            "Zusammenbauen",
            "Oberflächenbehandlung",
            "Montage",
            "Arbeitsweg",
            "Einrichten",
            "Aufladen",
            "Vertragen"
            }
        ComboBox1_ArtderArbeit.Items.Clear()
        ComboBox1_ArtderArbeit.Items.AddRange(Artderarbeit)
        ' The list above always has entries, so index 0 is valid and selects Arbeitsvorbereitung.
        ComboBox1_ArtderArbeit.SelectedIndex = 0


        ' Creating the folder only makes sure it exists; whether Standardwerte.txt is present
        ' still decides which branch below runs.
        Dim appdataPfad = IO.Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), "Zenlelin_Software_Entwicklung\Kalkulation")
        If Not IO.Directory.Exists(appdataPfad) Then
            IO.Directory.CreateDirectory(appdataPfad)
        End If
        Dim defaultSavePath As String = IO.Path.Combine(appdataPfad, "Standardwerte.txt")


        If File.Exists(defaultSavePath) Then
            ' Keys match regardless of case, and a repeated key keeps the last number read.
            Dim werteDict As New Dictionary(Of String, Decimal)(StringComparer.OrdinalIgnoreCase)
            'Beginn ComboBx1_Std_Ansätze:
            Dim start_combo1_Std_Ansätze As Boolean = False
            Dim liste_combobox1_std_ansätze As New List(Of String)
            'Ende ComboBx1_Std_Ansätze:
            'Beginn ComboBx1_Fahrzeuge_Spesen
            Dim start_combo1_km_Spesen As Boolean = False
            Dim liste_combo1_km_Spesen As New List(Of String)
            'Ende ComboBx1_Fahzeuge_Spesen

            For Each zeile In File.ReadAllLines(defaultSavePath)
                ' Blank lines and lines without '=' are ignored.
                If Not String.IsNullOrWhiteSpace(zeile) AndAlso zeile.Contains("=") Then
                    Dim teile = zeile.Split("="c)
                    ' A line with more than one '=' splits into more than two parts and is skipped
                    ' entirely, so its key goes into neither the dictionary nor the lists.
                    If teile.Length = 2 Then
                        Dim key As String = teile(0).Trim()
                        Dim value As Decimal
                        ' The invariant culture makes "80.50" read as 80.5 whatever the user's
                        ' locale. A key whose value fails to parse still reaches the list logic
                        ' below.
                        If Decimal.TryParse(teile(1).Trim(), NumberStyles.Any, CultureInfo.InvariantCulture, value) Then
                            werteDict(key) = value
                        End If
                        'Kriterien ComboBox1_Std_Ansätze
                        If key.Equals("Geschaeftsfuehrung_Beratung", StringComparison.OrdinalIgnoreCase) Then
                            start_combo1_Std_Ansätze = True
                        End If
                        If start_combo1_Std_Ansätze Then
                            liste_combobox1_std_ansätze.Add(key)
                        End If
                        If key.Equals("Lernende_4LJ", StringComparison.OrdinalIgnoreCase) Then
                            start_combo1_Std_Ansätze = False
                        End If
                        'Kriterien ComboBox1_Fahrzeuge_Spesen
                        If key.Equals("Kurzstrecke_10km", StringComparison.OrdinalIgnoreCase) Then
                            start_combo1_km_Spesen = True
                        End If
                        If start_combo1_km_Spesen Then
                            liste_combo1_km_Spesen.Add(key)
                        End If
                    End If
                End If
            Next
            'Combobx1_Std_Ansätze füllen:
            ComboBox1_Std_Ansätze.Items.Clear()
            ComboBox1_Std_Ansätze.Items.AddRange(liste_combobox1_std_ansätze.ToArray)
            Dim StandardKey As String
            StandardKey = "Schreiner_Berufsarbeiter"
            ' A key whose value is no number is not in werteDict and leaves the box empty.
            If ComboBox1_Std_Ansätze.Items.Contains(StandardKey) AndAlso werteDict.ContainsKey(StandardKey) Then
                ' The default worker is preselected only when Schreiner_Berufsarbeiter lies inside
                ' the window and has a numeric value. Its rate is written in invariant format, as
                ' read from the file.
                ComboBox1_Std_Ansätze.SelectedItem = StandardKey
                txtStdAnsatz.Text = werteDict(StandardKey).ToString(CultureInfo.InvariantCulture)
            Else
                txtStdAnsatz.Clear()
            End If
            ComboBox1_zweiteArbeitskraft.Items.Clear()
            ' ToArray above copied the list, so reversing it in place leaves the first box in file
            ' order and gives the second worker box the reverse order, with Lernende_4LJ first.
            liste_combobox1_std_ansätze.Reverse()
            ComboBox1_zweiteArbeitskraft.Items.AddRange(liste_combobox1_std_ansätze.ToArray)
            ' The second worker and the vehicle start with nothing selected and an empty rate box.
            ComboBox1_zweiteArbeitskraft.SelectedIndex = -1
            txtZweiteArbeitskraft_Std_Ansatz.Clear()
            'ComboBox1_Fahrzeuge_Spesen füllen
            ComboBox1_Fahrzeuge_Spesen.Items.Clear()
            ComboBox1_Fahrzeuge_Spesen.Items.AddRange(liste_combo1_km_Spesen.ToArray)
            ComboBox1_Fahrzeuge_Spesen.SelectedIndex = -1
            txtFahrzeuge_Spesen.Clear()
        Else
            'Aufruf des Form für das erste Mal
            txtStdAnsatz.Clear()
            txtZweiteArbeitskraft_Std_Ansatz.Clear()
            txtFahrzeuge_Spesen.Clear()
        End If
        txtMaterialText.Text = ""
        txtEinkaufspreis.Text = ""
        txtErhaltenerRabatt.Text = ""
        txtErhaltenerSkonto.Text = ""
        txtBezugsspesen.Text = ""
        ' ===== Arbeitskosten zurücksetzen =====
        txtArbeitskostenTotal.Text = 0D.ToString("N2")
        txtNettoerlösGesammt.Text = 0D.ToString("N2")
        txtArbeitsaufwandGesammt.Text = 0D.ToString("N2")
        ' === Zuschlagswerte setzen ===
        txtVorsteuer.Text = standardManager.LeseStandardwert("Vorsteuer").ToString("N2")
        txtGemeinkostenZuschlag.Text = standardManager.LeseStandardwert("GemeinkostenZuschlag").ToString("N0")
        txtRisiko_Gewinn_Zuschlag.Text = standardManager.LeseStandardwert("RisikoGewinnZuschlag").ToString("N0")
        txtSkontoZuschlag.Text = standardManager.LeseStandardwert("SkontoZuschlag").ToString("N0")
        txtRabattZuschlag.Text = standardManager.LeseStandardwert("RabattZuschlag").ToString("N0")
        txtMwStZuschlag.Text = standardManager.LeseStandardwert("MwStZuschlag").ToString("N2")
        ' The total fields get the same Rabatt, Skonto and MwSt standard values as the material
        ' fields, read again from the manager.
        txtRZuschlagGesammt.Text = standardManager.LeseStandardwert("RabattZuschlag").ToString("N0")
        txtSZuschlagGesammt.Text = standardManager.LeseStandardwert("SkontoZuschlag").ToString("N0")
        txtMwStZuschlagVerkauf.Text = standardManager.LeseStandardwert("MwStZuschlag").ToString("N2")
        ' Replaces the values written to these two boxes a few lines up with the material-sale
        ' keys in N2. These are the values BerechneVerkaufspreis receives below.
        txtRabattZuschlag.Text = standardManager.LeseStandardwert("RabattZuschlagMaterialVerkauf").ToString("N2")
        txtSkontoZuschlag.Text = standardManager.LeseStandardwert("SkontoZuschlagMaterialVerkauf").ToString("N2")
        '==================================================================
        ' ===== Einstandswert berechnen =====
        '==================================================================
        Dim einstandswert As Decimal = 0D
        ' Einstandswert is the sum of Einstandspreis over all rows, or 0 when the table is empty.
        ' Each row must hold a value CDec can convert.
        For Each row As DataRow In dtKalkulation.Rows
            einstandswert += CDec(row("Einstandspreis"))
        Next
        txtEinstandswert.Text = einstandswert.ToString("N2")
        '==================================================================
        ' ===== Selbstkosten und Nettoerlös berechnen =====
        '==================================================================
        Dim einstand = ParseDecimalOrZero(txtEinstandswert.Text)
        Dim zuschlagGemeinkostenProzent = ParseDecimalOrZero(txtGemeinkostenZuschlag.Text)
        Dim zuschlagRisikoGewinnProzent = ParseDecimalOrZero(txtRisiko_Gewinn_Zuschlag.Text)


        ' Example: Einstandswert 1000 with 20 % overheads gives Selbstkosten 1200, and 10 %
        ' risk/profit on that gives Nettoerlös 1320.
        Dim ergebnisKalkulation = Class_PreisBerechner.BerechneKalkulation(einstand, zuschlagGemeinkostenProzent, zuschlagRisikoGewinnProzent)
        txtSelbstkosten.Text = ergebnisKalkulation.Selbstkosten.ToString("N2")
        txtNettoerlös.Text = ergebnisKalkulation.Nettowerloes.ToString("N2")
        '==================================================================
        ' ===== Gesamt Verkaufspreis berechnen =====
        '==================================================================
        Dim nettoerlös As Decimal

        ' The text was just written with N2 in the current culture, so reading it with Number
        ' style and the same culture accepts its group separators. On failure a message appears
        ' and the labour and sale price steps are skipped.
        If Not Decimal.TryParse(txtNettoerlös.Text.Trim(), Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, nettoerlös) Then
            MessageBox.Show($"Ungültige Eingabe im Feld Nettoerlös: '{txtNettoerlös.Text}'")
            Exit Sub
        End If

        ' Built from the material net proceeds and the labour table. Its ArbeitskostenTotal fills
        ' both the labour total and the effort total boxes.
        Dim berechneArbeitskosten As New Class1_GesammtVerkaufsPreis_Berechnen(nettoerlös, dtAufwand)
        txtArbeitskostenTotal.Text = berechneArbeitskosten.ArbeitskostenTotal.ToString("N2")
        txtNettoVerkaufswert.Text = berechneArbeitskosten.BerechneNettoVerkaufswert().ToString("N2")
        txtNettoerlösGesammt.Text = berechneArbeitskosten.NettoErloes.ToString("N2")
        txtArbeitsaufwandGesammt.Text = berechneArbeitskosten.ArbeitskostenTotal.ToString("N2")
        ' The text of the four boxes is converted to the method's Decimal parameters. Example:
        ' 1320 with Skonto 2, Rabatt 5 and MwSt 8.1 gives 1413.72 excluding and 1528.23 including
        ' MwSt.
        Dim verkauf = Class_PreisBerechner.BerechneVerkaufspreis(txtNettoerlös.Text, txtSkontoZuschlag.Text, txtRabattZuschlag.Text, txtMwStZuschlag.Text)
        txtVerkaufspreisexlMwSt.Text = verkauf.Verkaufspreis_exkl_MwSt.ToString("N2")
        txtVerkaufspreis_inkl_MwSt.Text = verkauf.Verkaufspreis_inkl_MwSt.ToString("N2")
        txtNettoerlösGesammt.Text = txtNettoerlös.Text
        txtArbeitsaufwandGesammt.Text = txtArbeitskostenTotal.Text

    End Sub

    ''' <summary>
    ''' Uses Number style with the current culture, so sign, decimal point and group separators
    ''' produced by N2 are accepted. Null, empty or non-numeric text returns 0 instead of raising an
    ''' error.
    ''' </summary>
    Public Shared Function ParseDecimalOrZero(value As String) As Decimal
        Dim result As Decimal
        If Decimal.TryParse(value, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, result) Then
            Return result
        Else
            Return 0D
        End If
    End Function

End Class
