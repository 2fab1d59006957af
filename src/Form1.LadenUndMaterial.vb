Imports System.IO

Partial Public Class Form1
    Inherits Form

    Private dtAufwand As New DataTable("dtAufwand")
    ''' <summary>
    ''' Keys compare case-insensitively, so a key in the file written in any casing updates the same
    ''' entry. A key that appears twice in the file keeps its last value.
    ''' </summary>
    Private regieWerte As New Dictionary(Of String, Decimal)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub LadeDaten()
        Try

            ' Aufruf der Update-Methode, um die Formularelemente zu aktualisieren
            Class_FormUpdater.AktualisiereForm(
            txtMaterialText, txtEinkaufspreis, txtErhaltenerRabatt, txtErhaltenerSkonto, txtBezugsspesen, txtVorsteuer,
            txtEinstandswert, txtSelbstkosten, txtNettoerlös, txtVerkaufspreisexlMwSt, txtVerkaufspreis_inkl_MwSt, txtGemeinkostenZuschlag,
            txtRisiko_Gewinn_Zuschlag, txtSkontoZuschlag, txtRabattZuschlag, txtMwStZuschlag, txtBruttoVerkaufspreis, txtArbeitskostenTotal,
            txtNettoerlösGesammt, txtArbeitsaufwandGesammt, txtNettoVerkaufswert, txtRZuschlagGesammt, txtSZuschlagGesammt,
            txtMwStZuschlagVerkauf, ComboBox1_Std_Ansätze, txtStdAnsatz, ComboBox1_zweiteArbeitskraft,
            txtZweiteArbeitskraft_Std_Ansatz, ComboBox1_Fahrzeuge_Spesen, txtFahrzeuge_Spesen, ComboBox1_ArtderArbeit,
            dtKalkulation, dtAufwand, standardManager)

            ' Methodenaufruf, um die letzten Preise zu berechnen
            Class_FormUpdater.BerechneLetztePreise(txtNettoVerkaufswert, txtRZuschlagGesammt, txtSZuschlagGesammt, txtMwStZuschlagVerkauf, txtRabattZuschlagGesammt, txtRabattierterNettoPreisZuschlag, txtSkontoZuschlagGesammt, txtListenpreis, txtMwStZuschlagGesammt, txtBruttoVerkaufspreis)

        Catch ex As Exception
            ' Allgemeine Fehlerbehandlung
            MessageBox.Show(String.Format("Fehler in Prozedur '{0}': {1} - {2}", NameOf(LadeDaten), ex.GetType().Name, ex.Message) & Environment.NewLine & ex.StackTrace, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        'Dies erstellt die Datei falls sie noch nicht existiert und füllt sie mit Standardwerten.
        Try

            ' Definieren Sie den Ordner, in dem die Konfigurationsdatei gespeichert werden soll

            Dim zenlelinFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Zenlelin_Software_Entwicklung\Kalkulation")
            If Not Directory.Exists(zenlelinFolder) Then
                ' CreateDirectory also creates the missing parent folder under AppData.
                Directory.CreateDirectory(zenlelinFolder) ' Erstellen Sie den Ordner, wenn er nicht existiert
            End If

            ' Setzen Sie den Pfad zur Datei
            configPfad = Path.Combine(zenlelinFolder, "Standardwerte.txt")

            ' Prüfen Sie, ob die Datei bereits existiert
            If Not File.Exists(configPfad) Then
                ' Standardwerte vorbereiten
                Dim standardValues As New Dictionary(Of String, Decimal)(StringComparer.OrdinalIgnoreCase)

                ' Beispielwerte (anpassen nach Bedarf)
                standardValues.Add("Vorsteuer", 8.1D)
                standardValues.Add("GemeinkostenZuschlag", 50D)
                standardValues.Add("RisikoGewinnZuschlag", 10D)
                standardValues.Add("RabattZuschlagMaterialVerkauf", 2D)
                standardValues.Add("SkontoZuschlagMaterialVerkauf", 2D)
                standardValues.Add("SkontoZuschlag", 2D)
                standardValues.Add("RabattZuschlag", 2D)
                standardValues.Add("MwStZuschlag", 8.1D)
                ' Keys from Geschaeftsfuehrung_Beratung to Lernende_4LJ make up the hourly-rate
                ' lists. A new rate must be inserted inside that range to appear there.
                standardValues.Add("Geschaeftsfuehrung_Beratung", 149D)
                standardValues.Add("Projektleitung", 141D)
                standardValues.Add("Auftragsbearbeitung_Sachbearbeiter", 122D)
                standardValues.Add("Schreiner_Berufsarbeiter", 111D)
                standardValues.Add("Schreiner_Praktiker", 99D)
                standardValues.Add("Schreiner_Hilfsarbeiter", 97D)
                standardValues.Add("Maschinenarbeiten_Normalmaschinen", 140D)
                standardValues.Add("Maschinenarbeiten_Spezialmaschinen", 187D)
                standardValues.Add("Montage_MonteurHandmaschinen", 125D)
                standardValues.Add("Montage_Hilfsarbeiten_Handmaschinen", 101D)
                standardValues.Add("Lernende_1LJ", 39D)
                standardValues.Add("Lernende_2LJ", 48D)
                standardValues.Add("Lernende_3LJ", 63D)
                standardValues.Add("Lernende_4LJ", 71D)
                ' Everything from Kurzstrecke_10km to the end of the file goes into the
                ' vehicle/expense list. Keys appended after Uebernachtung land there too.
                standardValues.Add("Kurzstrecke_10km", 32D)
                standardValues.Add("PKW_pro_Km", 1.2D)
                standardValues.Add("Montagefahrzeug_pro_km", 1.85D)
                standardValues.Add("Kleinlastwagen_pro_km", 2.35D)
                standardValues.Add("Montagefahrzeug_Std_Ansatz", 10D)
                standardValues.Add("Morgenessen", 13D)
                standardValues.Add("Mittagessen", 22D)
                standardValues.Add("Abendessen", 22D)
                standardValues.Add("Uebernachtung", 97D)

                ' Jetzt Datei schreiben
                Using writer As New StreamWriter(configPfad, False)
                    ' The loaders below pick keys by their position between boundary keys, so the
                    ' line order in this file decides which list each entry lands in.
                    For Each kvp In standardValues
                        ' Values are written with the current culture and parsed back with it at
                        ' load. Under a comma-decimal culture 8.1 is stored as "8,1", so reading
                        ' depends on the same culture being active.
                        writer.WriteLine($"{kvp.Key}={kvp.Value.ToString(Globalization.CultureInfo.CurrentCulture)}")
                    Next
                End Using
            End If

            ' Deaktivieren der TabStops für jedes Steuerelement in jeder GroupBox
            For Each gb In Me.Controls.OfType(Of GroupBox)()
                For Each ctrl As Control In gb.Controls
                    ctrl.TabStop = False
                Next
            Next

            ' Definieren Sie die gewünschte Größe des Formulars
            Dim desiredWidth As Integer = 694 ' Gewünschte Breite
            ' Each dimension is clamped to the working area on its own. A 1920 × 1040 working area
            ' gives 694 × 1040.
            Dim desiredHeight As Integer = 1390 ' Gewünschte Höhe

            ' Bestimmen Sie die Bildschirmgröße des primären Bildschirms
            Dim screenWidth As Integer = Screen.PrimaryScreen.WorkingArea.Width
            Dim screenHeight As Integer = Screen.PrimaryScreen.WorkingArea.Height

            ' Stellen Sie sicher, dass das Formular nicht größer als der Bildschirm ist
            If desiredWidth > screenWidth OrElse desiredHeight > screenHeight Then
                ' Wenn die gewünschte Größe größer als der Bildschirm ist, stellen Sie die Größe des Formulars auf 100% des Bildschirms ein
                Me.Size = New Size(Math.Min(desiredWidth, screenWidth), Math.Min(desiredHeight, screenHeight))
            Else
                ' Ansonsten behalten Sie die gewünschte Größe bei
                Me.Size = New Size(desiredWidth, desiredHeight)
            End If

            ' Platzieren Sie das Formular zentriert auf dem Bildschirm
            Me.StartPosition = FormStartPosition.CenterScreen

            ' Stellt sicher, dass die Standardwerte von der Datei geladen werden
            ' Beginnt Einlesen und Filtern der Standartwerte aus der Datei ab "Geschaeftsfuehrung_Beratung" bis inklusive "Lernende_4LJ"
            If File.Exists(configPfad) Then
                Dim foundStart As Boolean = False
                Dim selectedKeys As New List(Of String)()

                ' The range only works if the start key comes before the end key in the file. If
                ' Geschaeftsfuehrung_Beratung is missing, the list stays empty. If Lernende_4LJ is
                ' missing, every key after the start is collected.
                For Each line In File.ReadAllLines(configPfad)
                    If String.IsNullOrWhiteSpace(line) OrElse Not line.Contains("=") Then Continue For
                    Dim parts = line.Split("="c)
                    ' A value that itself contains "=" splits into more than two parts, and the
                    ' whole line is skipped.
                    If parts.Length <> 2 Then Continue For
                    Dim key = parts(0).Trim()
                    ' Zahlwert nach regieWerte laden
                    Dim val As Decimal
                    ' NumberStyles.Any also accepts thousands separators, currency symbols and
                    ' parentheses. A value that fails to parse is simply left out of regieWerte.
                    If Decimal.TryParse(parts(1).Trim(), Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, val) Then
                        regieWerte(key) = val
                    End If

                    ' Startpunkt erkennen
                    If key.Equals("Geschaeftsfuehrung_Beratung", StringComparison.OrdinalIgnoreCase) Then
                        foundStart = True
                    End If

                    ' Ab dem Startpunkt Schlüssel sammeln
                    If foundStart Then
                        ' The key is listed even when its value did not parse. This is why the
                        ' SelectedIndexChanged handlers check ContainsKey before reading.
                        selectedKeys.Add(key)
                    End If

                    ' Endpunkt erkennen
                    If key.Equals("Lernende_4LJ", StringComparison.OrdinalIgnoreCase) Then Exit For
                Next

                ' ComboBox1_Std_Ansätze füllen
                ComboBox1_Std_Ansätze.Items.Clear()
                ComboBox1_Std_Ansätze.Items.AddRange(selectedKeys.ToArray())

                ' Standardauswahl und Anzeige
                Dim defaultKey = "Schreiner_Berufsarbeiter"
                If ComboBox1_Std_Ansätze.Items.Contains(defaultKey) AndAlso regieWerte.ContainsKey(defaultKey) Then
                    ' Setting SelectedItem raises SelectedIndexChanged, which writes the rate as
                    ' "N2". The next line then overwrites it with the unformatted value, for
                    ' example "111". A rate that did not parse leaves the box empty.
                    ComboBox1_Std_Ansätze.SelectedItem = defaultKey
                    txtStdAnsatz.Text = regieWerte(defaultKey).ToString(Globalization.CultureInfo.CurrentCulture)
                Else
                    txtStdAnsatz.Clear()
                End If

                ' Diese Liste umkehren
                selectedKeys.Reverse()


                ' ComboBox1_zweiteArbeitskraft füllen
                ComboBox1_zweiteArbeitskraft.Items.Clear()
                ' The second-worker list holds the same keys in reverse order, so Lernende_4LJ
                ' comes first and Geschaeftsfuehrung_Beratung last.
                ComboBox1_zweiteArbeitskraft.Items.AddRange(selectedKeys.ToArray())

                ' After Items.Clear the index is already -1, so this may raise no event. The rate
                ' box is therefore cleared directly.
                ComboBox1_zweiteArbeitskraft.SelectedIndex = -1
                txtZweiteArbeitskraft_Std_Ansatz.Clear()

            End If

            ' Füllen der ComboBox1_Fahrzeuge_Spesen aus Konfigurationsdatei
            If File.Exists(configPfad) Then
                ' This loop has no end marker and reloads every parseable value into regieWerte.
                ' Values already read by the first loop are overwritten with the same numbers.
                Dim foundStart As Boolean = False
                Dim selectedKeys As New List(Of String)()

                For Each line In File.ReadAllLines(configPfad)
                    If String.IsNullOrWhiteSpace(line) OrElse Not line.Contains("=") Then Continue For
                    Dim parts = line.Split("="c)
                    If parts.Length <> 2 Then Continue For
                    Dim key = parts(0).Trim()
                    Dim val As Decimal
                    If Decimal.TryParse(parts(1).Trim(), Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, val) Then
                        regieWerte(key) = val
                    End If

                    ' Startpunkt erkennen
                    If key.Equals("Kurzstrecke_10km", StringComparison.OrdinalIgnoreCase) Then
                        foundStart = True
                    End If

                    ' Ab dem Startpunkt Schlüssel sammeln
                    If foundStart Then
                        selectedKeys.Add(key)
                    End If
                Next

                ComboBox1_Fahrzeuge_Spesen.Items.Clear()
                ComboBox1_Fahrzeuge_Spesen.Items.AddRange(selectedKeys.ToArray())
                ComboBox1_Fahrzeuge_Spesen.SelectedIndex = -1
                txtFahrzeuge_Spesen.Clear()
            End If

            ' Created only after the file is known to exist, since it is given configPfad.
            standardManager = New Class_StandardwerteManager(configPfad)
            ' Zuordnung der Standardwert-Schlüssel zu den Textfeldern
            Dim textFelder As New Dictionary(Of String, TextBox)(StringComparer.OrdinalIgnoreCase) From {
        {"Vorsteuer", txtVorsteuer},
        {"GemeinkostenZuschlag", txtGemeinkostenZuschlag},
        {"RisikoGewinnZuschlag", txtRisiko_Gewinn_Zuschlag},
        {"SkontoZuschlag", txtSkontoZuschlag},
        {"RabattZuschlag", txtRabattZuschlag},
        {"MwStZuschlag", txtMwStZuschlag}
        }
            ' Laden der Standardwerte aus der Konfigurationsdatei in die Textfelder
            standardManager.LadeInTextfelder(textFelder)

            ' Definition der Tabelle und ihre Spaltenüberschriften
            dtKalkulation = New DataTable("Kalkulation")
            dtKalkulation.Columns.Add("Material", GetType(String))
            dtKalkulation.Columns.Add("Kaufpreis", GetType(Decimal))
            dtKalkulation.Columns.Add("Vorsteuer", GetType(Decimal))
            dtKalkulation.Columns.Add("Rabatt", GetType(Decimal))
            dtKalkulation.Columns.Add("Skonto", GetType(Decimal))
            dtKalkulation.Columns.Add("Bezugsspesen", GetType(Decimal))
            dtKalkulation.Columns.Add("Einstandspreis", GetType(Decimal))

            DataGridView1_Einkaufskalkulation.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells ' Setzt den Modus für die automatische Anpassung der Spaltenbreite in DataGridView1_Einkaufskalkulation
            ' Erstellen einer neuen Tabelle vom Typ DataTable
            Dim dtReversed As DataTable = dtKalkulation.Clone() ' Erstellt eine Kopie der Struktur von dtKalkulation in einer neuen Tabelle namens dtReversed

            ' Durchlaufen von dtKalkulation rückwärts und Kopieren jeder Zeile in dtReversed
            For i As Integer = dtKalkulation.Rows.Count - 1 To 0 Step -1 ' Schleife durch die Zeilen von dtKalkulation von hinten nach vorne
                ' ImportRow copies each row into a separate table, so the grid never writes back
                ' to dtKalkulation. Every add, change or delete must rebuild this copy and rebind
                ' it. At load dtKalkulation is still empty, so only the columns are bound.
                dtReversed.ImportRow(dtKalkulation.Rows(i)) ' Kopiert die aktuelle Zeile von dtKalkulation in dtReversed
            Next

            DataGridView1_Einkaufskalkulation.DataSource = dtReversed ' Setzt dtReversed als Datenquelle für DataGridView1_Einkaufskalkulation

            ' Columns are added only here. A second Add with an existing name throws
            ' DuplicateNameException, so this setup must run once per form instance. Std and
            ' Anzahl are stored as text, while Ansatz and Kosten are Decimal.
            dtAufwand.Columns.Add("Art d. Arbeit", GetType(String))
            dtAufwand.Columns.Add("Std", GetType(String))
            dtAufwand.Columns.Add("Fahrz./Spesen", GetType(String))
            dtAufwand.Columns.Add("Anzahl", GetType(String))
            dtAufwand.Columns.Add("Ansatz", GetType(Decimal))
            dtAufwand.Columns.Add("Kosten", GetType(Decimal))

            ' Dieser Abschnitt ist wichtig, um die DataGridView-Komponente richtig zu konfigurieren
            DataGridView1_Arbeitsaufwand.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

            ' Erstellen einer neuen Tabelle vom Typ DataTable
            Dim AufwandReversed As DataTable = dtAufwand.Clone()

            ' Durchlaufen von dtAufwand rückwärts und Kopieren jeder Zeile in AufwandReversed
            For i As Integer = dtAufwand.Rows.Count - 1 To 0 Step -1
                AufwandReversed.ImportRow(dtAufwand.Rows(i))
            Next

            DataGridView1_Arbeitsaufwand.DataSource = AufwandReversed

            ' Skaliert die Positionen der Textfelder
            Form1_Resize(sender, e)

            ' ProcessCmdKey uses this object on every key press, so it has to exist before the
            ' user can type.
            tabManagerGroupbox = New TabManager()
            ' GroupBoxen registrieren
            tabManagerGroupbox.RegisterGroupBoxes({
        GroupBox1_Kunden_Informationen,
        GroupBox1_Einkaufskalkulation,
        GroupBox2_Bruttogewinnzuschlag,
        GroupBox5_Verkaufskalkulation,
        GroupBox5_Arbeitsaufwand,
        GroupBox6_Verkaufspreis_inkl_Aufwand
    })

            ' LadeDaten receives dtKalkulation, dtAufwand and standardManager, so it must run
            ' after all three are set up above.
            LadeDaten()
            ' Alle TabStops deaktivieren
            DisableAllTabStops()

            ' After all tab stops are switched off, only the customer fields remain reachable with
            ' Tab.
            txt_Name.TabStop = True
            txt_Objekt.TabStop = True
            txt_Name.Focus()


            ' Each call adds another set of handlers, so this must run once per form.
            AttachGroupBoxFocusHandlers()

        Catch ex As Exception
            MessageBox.Show(
            String.Format("Fehler in Prozedur '{0}': {1} - {2}", NameOf(Form1_Load), ex.GetType().Name, ex.Message) & Environment.NewLine & ex.StackTrace,
            "Fehler beim Laden des Formulars",
            MessageBoxButtons.OK,
            MessageBoxIcon.Error
        )
        End Try

    End Sub
    Private Sub AttachGroupBoxFocusHandlers()
        For Each gb As GroupBox In {
        GroupBox1_Kunden_Informationen,
        GroupBox1_Einkaufskalkulation,
        GroupBox2_Bruttogewinnzuschlag,
        GroupBox5_Verkaufskalkulation,
        GroupBox5_Arbeitsaufwand,
        GroupBox6_Verkaufspreis_inkl_Aufwand}

            For Each ctrl As Control In gb.Controls
                ' VB gives each For Each iteration its own gb, so every handler activates the
                ' group box its control belongs to. Only direct children of the group box get this
                ' handler.
                AddHandler ctrl.Enter, Sub(sender, e) ActivateGroupBox(gb)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Keeps only one group's direct child controls tabbable, so Tab cycles within the group that
    ''' last received focus. currentActiveGroupBox starts as Nothing, so the first activation
    ''' switches nothing off. txt_Name and txt_Objekt keep their tab stops until another group is
    ''' left.
    ''' </summary>
    Private Sub ActivateGroupBox(newActiveGroupBox As GroupBox)
        ' Wenn eine andere GroupBox aktiv war, deren Controls de-aktivieren
        If currentActiveGroupBox IsNot Nothing AndAlso currentActiveGroupBox IsNot newActiveGroupBox Then
            For Each ctrl As Control In currentActiveGroupBox.Controls
                ctrl.TabStop = False
            Next
        End If
        ' Aktuelle GroupBox aktivieren
        For Each ctrl As Control In newActiveGroupBox.Controls
            ctrl.TabStop = True
        Next
        ' Merken, welche GroupBox momentan aktiv ist
        currentActiveGroupBox = newActiveGroupBox
    End Sub
    Private Sub DisableAllTabStops()
        ' Alle Steuerelemente in jeder GroupBox deaktivieren
        DisableTabStops_GroupBox1_Einkaufskalkulation()
        DisableTabStops_GroupBox2_Bruttogewinnzuschlag()
        DisableTabStops_GroupBox5_Verkaufskalkulation()
        DisableTabStops_GroupBox5_Arbeitsaufwand()
        DisableTabStops_GroupBox6_Verkaufspreis_inkl_Aufwand()
    End Sub


    Private Sub EnableTabStops_GroupBox1_KundenInformation()
        ' Tab-Stopps aktivieren
        txt_Name.TabStop = True
        txt_Objekt.TabStop = True
    End Sub
    Private Sub DisableTabStops_GroupBox1_Kunden_Informationen()
        ' Tab-Stopps deaktivieren
        txt_Name.TabStop = False
        txt_Objekt.TabStop = False
    End Sub
    Private Sub DisableTabStops_GroupBox1_Einkaufskalkulation()
        ' Tab-Stopps deaktivieren
        txtMaterialText.TabStop = False
        txtEinkaufspreis.TabStop = False
        txtVorsteuer.TabStop = False
        txtErhaltenerRabatt.TabStop = False
        txtErhaltenerSkonto.TabStop = False
        txtBezugsspesen.TabStop = False
        btMaterial_Eingabe.TabStop = False
        btEintagÄndern.TabStop = False
        btMaterial_DGV_Löschen.TabStop = False
    End Sub
    Private Sub DisableTabStops_GroupBox2_Bruttogewinnzuschlag()
        ' Tab-Stopps deaktivieren
        txtGemeinkostenZuschlag.TabStop = False
        txtRisiko_Gewinn_Zuschlag.TabStop = False
    End Sub
    Private Sub DisableTabStops_GroupBox5_Verkaufskalkulation()
        ' Tab-Stopps deaktivieren
        txtRabattZuschlag.TabStop = False
        txtSkontoZuschlag.TabStop = False
        txtMwStZuschlag.TabStop = False
    End Sub
    Private Sub DisableTabStops_GroupBox5_Arbeitsaufwand()
        ' Tab-Stopps deaktivieren
        txtStd.TabStop = False
        txtStd_zweitarbeiter.TabStop = False
        txtAnzahl.TabStop = False
        ComboBox1_ArtderArbeit.TabStop = False
        ComboBox1_Std_Ansätze.TabStop = False
        ComboBox1_zweiteArbeitskraft.TabStop = False
        ComboBox1_Fahrzeuge_Spesen.TabStop = False
        btStdEingabe.TabStop = False
        btArbeitsaufwand_Aendern.TabStop = False
        bt_Std_DGV_Löschen.TabStop = False
        btEingabe_zweitArbeiter.TabStop = False
        btEingabe_Fahrzeuge_Spesen.TabStop = False
    End Sub
    Private Sub DisableTabStops_GroupBox6_Verkaufspreis_inkl_Aufwand()
        ' Tab-Stopps deaktivieren
        txtRZuschlagGesammt.TabStop = False
        txtSZuschlagGesammt.TabStop = False
        txtMwStZuschlagVerkauf.TabStop = False
        bt_SpeichernVorkalkulation.TabStop = False
        btNeueLaden.TabStop = False
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If Me.ActiveControl IsNot Nothing Then
            ' Runs for every command key, not only Tab. The KeyEventArgs carries the modifier bits
            ' from keyData, the result of TrapTabKey is not used, and the key still goes on to the
            ' base handling.
            tabManagerGroupbox.TrapTabKey(New KeyEventArgs(keyData), Me.ActiveControl)
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub ComboBox1_zweiteArbeitskraft_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1_zweiteArbeitskraft.SelectedIndexChanged
        ' Without this guard, SelectedItem would be Nothing and ToString would throw.
        If ComboBox1_zweiteArbeitskraft.SelectedIndex = -1 Then
            txtZweiteArbeitskraft_Std_Ansatz.Clear()
            Return
        End If

        Dim key As String = ComboBox1_zweiteArbeitskraft.SelectedItem.ToString()
        If regieWerte.ContainsKey(key) Then
            ' weniger Dezimalstellen anzeigen, z. B. "N2"
            TextBoxHelper.SetzeDecimal(txtZweiteArbeitskraft_Std_Ansatz, regieWerte(key), "N2")
        End If
    End Sub

    Private Sub ComboBox1_Std_Ansätze_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1_Std_Ansätze.SelectedIndexChanged
        If ComboBox1_Std_Ansätze.SelectedIndex = -1 Then
            ' Keine Auswahl → TextBox leeren
            txtStdAnsatz.Clear()
            Return
        End If

        Dim key As String = ComboBox1_Std_Ansätze.SelectedItem.ToString()
        If regieWerte.ContainsKey(key) Then
            ' weniger Dezimalstellen anzeigen, z. B. "N2"
            TextBoxHelper.SetzeDecimal(txtStdAnsatz, regieWerte(key), "N2")
        End If
    End Sub

    Private Sub ComboBox1_Std_Ansätze_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox1_Std_Ansätze.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Auswahl löschen
            ComboBox1_Std_Ansätze.SelectedIndex = -1
            ' 2) Textanzeige zurücksetzen
            ComboBox1_Std_Ansätze.Text = String.Empty
            ' 3) Std.-Ansatz-Box leeren
            txtStdAnsatz.Clear()
        End If
    End Sub

    Private Sub ComboBox1_zweiteArbeitskraft_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox1_zweiteArbeitskraft.KeyDown
        If e.KeyCode = Keys.Delete Then
            ComboBox1_zweiteArbeitskraft.SelectedIndex = -1
            ComboBox1_zweiteArbeitskraft.Text = String.Empty
            txtZweiteArbeitskraft_Std_Ansatz.Clear()
        End If
    End Sub

    Private Sub ComboBox1_Fahrzeuge_Spesen_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox1_Fahrzeuge_Spesen.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Auswahl löschen
            ComboBox1_Fahrzeuge_Spesen.SelectedIndex = -1
            ' 2) Textanzeige zurücksetzen
            ComboBox1_Fahrzeuge_Spesen.Text = String.Empty
            ' 3) Fahrzeuge/Spesen-Box leeren
            txtFahrzeuge_Spesen.Clear()
        End If
    End Sub

    Private Sub ComboBox1_Fahrzeuge_Spesen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1_Fahrzeuge_Spesen.SelectedIndexChanged
        If ComboBox1_Fahrzeuge_Spesen.SelectedIndex = -1 Then
            txtFahrzeuge_Spesen.Clear()
            Return
        End If
        Dim key As String = ComboBox1_Fahrzeuge_Spesen.SelectedItem.ToString()
        If regieWerte.ContainsKey(key) Then
            txtFahrzeuge_Spesen.Text = regieWerte(key).ToString(Globalization.CultureInfo.InvariantCulture)
        End If
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

        ' Bestimmt den Abstand zwischen PictureBox1 und Label1
        Dim spacing As Integer = 5
        ' Positioniert Label1 neben PictureBox1 und vertikal zentriert
        Label1.Location = New Point(PictureBox1.Left - Label1.Width - spacing, PictureBox1.Top + (PictureBox1.Height - Label1.Height) \ 2)

        ' Positioniert die GroupBoxen an den Punkten
        PositionGroupBoxes()

    End Sub

    Private Sub PositionGroupBoxes()
        Dim spacing As Integer = 10 ' Abstand zwischen den GroupBoxen
        Dim startTop As Integer = 20
        For Each gb As GroupBox In {
        GroupBox1_Kunden_Informationen,
        GroupBox1_Einkaufskalkulation,
        GroupBox2_Bruttogewinnzuschlag,
        GroupBox5_Verkaufskalkulation,
        GroupBox5_Arbeitsaufwand,
        GroupBox6_Verkaufspreis_inkl_Aufwand}

            ' Group boxes are stacked from top 20 with 10 px gaps and centred horizontally.
            ' Heights of 100 and 200 give tops of 20, 130 and 340. A group box wider than the
            ' client area gets a negative Left.
            gb.Left = (Me.ClientSize.Width - gb.Width) \ 2
            gb.Top = startTop
            startTop += gb.Height + spacing
        Next
    End Sub

    Private Sub DeaktiviereAlleGroupBoxen()
        GroupBox1_Kunden_Informationen.TabStop = False
        GroupBox1_Einkaufskalkulation.TabStop = False
        GroupBox2_Bruttogewinnzuschlag.TabStop = False
        GroupBox5_Verkaufskalkulation.TabStop = False
        GroupBox5_Arbeitsaufwand.TabStop = False
        GroupBox6_Verkaufspreis_inkl_Aufwand.TabStop = False
    End Sub

    Private Sub btMaterial_Eingabe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btMaterial_Eingabe.Click

        ' Berechnet die Einstandspreise und fügt eine Zeile in die Tabelle ein
        Dim NeuberechnungMaterial As New Class_PreisBerechner(txtMaterialText.Text, ParseDecimalOrZero(txtEinkaufspreis.Text), ParseDecimalOrZero(txtVorsteuer.Text),
               ParseDecimalOrZero(txtErhaltenerRabatt.Text), ParseDecimalOrZero(txtErhaltenerSkonto.Text), ParseDecimalOrZero(txtBezugsspesen.Text))

        ' Füge die Einstandspreise berechnenden DatenZeile in die Tabelle ein
        dtKalkulation.Rows.Add(NeuberechnungMaterial.ToDataRow(dtKalkulation))

        DataGridView1_Einkaufskalkulation.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Dim dtReversed As DataTable = dtKalkulation.Clone() ' Erstellt eine Kopie der Struktur von dtKalkulation in einer neuen Tabelle namens dtReversed

        ' Durchlaufen von dtKalkulation rückwärts und Kopieren jeder Zeile in dtReversed
        For i As Integer = dtKalkulation.Rows.Count - 1 To 0 Step -1 ' Schleife durch die Zeilen von dtKalkulation von hinten nach vorne
            dtReversed.ImportRow(dtKalkulation.Rows(i)) ' Kopiert die aktuelle Zeile von dtKalkulation in dtReversed
        Next

        DataGridView1_Einkaufskalkulation.DataSource = dtReversed

        ' The fields are cleared only after the row has been added, because the calculator above
        ' reads their text first.
        EingabefelderlöschenMaterial()

        Nettoerlös()
    End Sub

    Private Sub EingabefelderlöschenMaterial()
        txtMaterialText.Text = ""
        txtEinkaufspreis.Text = ""
        txtErhaltenerRabatt.Text = ""
        txtErhaltenerSkonto.Text = ""
        txtBezugsspesen.Text = ""
    End Sub

    Private Sub StandartwerteSetztenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StandartwerteSetztenToolStripMenuItem.Click

        Dim Standartwerte As New Standartwerte()
        Standartwerte.ShowDialog()

    End Sub

    ''' <summary>
    ''' Row index -1 is the header row, so clicks on it are ignored.
    ''' </summary>
    Private Sub DataGridView1_Einkaufskalkulation_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1_Einkaufskalkulation.CellClick

        ' Überprüfen, ob eine gültige Zeile ausgewählt wurde
        If e.RowIndex >= 0 Then
            ' Aufruf der Class_RowToFormMapper, um die Textfelder mit den Daten der ausgewählten Zeile zu füllen
            Class_RowToFormMapper.FuelleTextfelderAusZeile(DataGridView1_Einkaufskalkulation.Rows(e.RowIndex), txtMaterialText, txtEinkaufspreis, txtVorsteuer, txtErhaltenerRabatt, txtErhaltenerSkonto, txtBezugsspesen)
        End If

    End Sub

    Private Sub btEintagÄndern_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btEintagÄndern.Click
        ' Aufruf der UpdateSelectedRow-Methode, um die Daten der ausgewählten Zeile zu aktualisieren
        Class_RowUpdater.UpdateSelectedRow(DataGridView1_Einkaufskalkulation, dtKalkulation, txtMaterialText, txtEinkaufspreis, txtVorsteuer, txtErhaltenerRabatt, txtErhaltenerSkonto, txtBezugsspesen)

        ' Erstellt eine Kopie der Struktur von dtKalkulation in einer neuen Tabelle namens dtReversed
        Dim dtReversed As DataTable = dtKalkulation.Clone()

        ' Durchläuft die Zeilen von dtKalkulation in umgekehrter Reihenfolge und kopiert jede Zeile in dtReversed
        For i As Integer = dtKalkulation.Rows.Count - 1 To 0 Step -1
            dtReversed.ImportRow(dtKalkulation.Rows(i))
        Next

        ' Legt dtReversed als Datenquelle für das DataGridView fest
        DataGridView1_Einkaufskalkulation.DataSource = dtReversed

        ' Diese Methode zum Löschen der Eingabefelder wird nach dem Aktualisieren der ausgewählten Zeile aufgerufen
        EingabefelderlöschenMaterial()

        ' Diese Methode wird aufgerufen, um den Nettoerlös neu zu berechnen, nachdem die Daten in der DataTable aktualisiert wurden
        Nettoerlös()

    End Sub

    Private Sub btMaterial_DGV_Löschen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btMaterial_DGV_Löschen.Click

        ' Prüft, ob eine Zeile ausgewählt ist
        If DataGridView1_Einkaufskalkulation.CurrentRow IsNot Nothing Then
            ' Holt den Index der ausgewählten Zeile
            Dim selectedIndex As Integer = DataGridView1_Einkaufskalkulation.CurrentRow.Index

            ' Berechnet den Index für die entsprechende Zeile in der DataTable
            Dim tableIndex As Integer = dtKalkulation.Rows.Count - 1 - selectedIndex

            ' Löscht die entsprechende Zeile aus der DataTable
            If tableIndex >= 0 AndAlso tableIndex < dtKalkulation.Rows.Count Then
                ' The grid shows a reversed copy with the newest row at the top, so a grid index
                ' maps to Count - 1 - index in dtKalkulation. For example, with 5 rows, grid row 1
                ' is table row 3.
                dtKalkulation.Rows(tableIndex).Delete()
                ' Delete only marks the row as deleted and leaves it in Rows. AcceptChanges
                ' removes it, so Rows.Count and the reversed copy below no longer include it.
                dtKalkulation.AcceptChanges()
            End If

            DataGridView1_Einkaufskalkulation.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

            ' Erstellt eine Kopie der Struktur von dtKalkulation in einer neuen Tabelle namens dtReversed
            Dim dtReversed As DataTable = dtKalkulation.Clone()

            ' Durchläuft die Zeilen von dtKalkulation in umgekehrter Reihenfolge und kopiert jede Zeile in dtReversed
            For i As Integer = dtKalkulation.Rows.Count - 1 To 0 Step -1
                dtReversed.ImportRow(dtKalkulation.Rows(i))
            Next

            ' Legt dtReversed als Datenquelle für das DataGridView fest
            DataGridView1_Einkaufskalkulation.DataSource = dtReversed

            ' Löscht die Eingabefelder und berechnet den Nettoerlös neu
            EingabefelderlöschenMaterial()
            Nettoerlös()

        End If
    End Sub

    ''' <summary>
    ''' Recalculates on every keystroke in the five markup boxes. txtVorsteuer is not part of this
    ''' list.
    ''' </summary>
    Private Sub Zuschlag_TextChanged(sender As Object, e As EventArgs) Handles txtMwStZuschlag.TextChanged, txtSkontoZuschlag.TextChanged, txtRabattZuschlag.TextChanged, txtRisiko_Gewinn_Zuschlag.TextChanged, txtGemeinkostenZuschlag.TextChanged
        AktualisiereSelbstkosten()
    End Sub


    Private Sub AktualisiereSelbstkosten()
        ' user-friendly: 0 statt FormatException
        Dim einstandswert As Decimal = Class_FormUpdater.ParseDecimalOrZero(txtEinstandswert.Text)
        Dim gemeinkostenzuschlag As Decimal = Class_FormUpdater.ParseDecimalOrZero(txtGemeinkostenZuschlag.Text)
        Dim risiko_gewinnzuschlag As Decimal = Class_FormUpdater.ParseDecimalOrZero(txtRisiko_Gewinn_Zuschlag.Text)

        ' Berechnung über den PreisRechner:
        Dim result = Class_PreisBerechner.BerechneKalkulation(
        einstandswert,
        gemeinkostenzuschlag,
        risiko_gewinnzuschlag
    )
        ' Ausgabe ins UI:
        txtSelbstkosten.Text = result.Selbstkosten.ToString("N2")
        txtNettoerlös.Text = result.Nettowerloes.ToString("N2")

        Dim verkaufspreis = Class_PreisBerechner.BerechneVerkaufspreis(
    result.Nettowerloes,
    Class_FormUpdater.ParseDecimalOrZero(txtSkontoZuschlag.Text),
    Class_FormUpdater.ParseDecimalOrZero(txtRabattZuschlag.Text),
    Class_FormUpdater.ParseDecimalOrZero(txtMwStZuschlag.Text)
)
        TextBoxHelper.SetzeDecimal(txtVerkaufspreisexlMwSt, verkaufspreis.Verkaufspreis_exkl_MwSt, "N2")
        TextBoxHelper.SetzeDecimal(txtVerkaufspreis_inkl_MwSt, verkaufspreis.Verkaufspreis_inkl_MwSt, "N2")

        Nettoerlös()
    End Sub

End Class
