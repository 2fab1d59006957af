' Manages the labour and expense entries held in dtAufwand and recalculates the price fields from
' them. Each of the three input buttons validates its fields, builds a row with
' Class_Aufwandberechnen.CreateRowFromInputs, appends it to dtAufwand and rebinds the grid to a
' reversed copy, so the newest entry shows on top. A grid click maps the visible row back to
' dtAufwand and loads it into one of three input groups, and the change button writes those fields
' back into that same row. The "_" or "__" value in the "Fahrz./Spesen" column tells the click
' handler which group a row belongs to. Every handler ends with Nettoerlös, which reads
' dtKalkulation, dtAufwand and several text boxes, and writes the results back into text boxes
' that later steps read again.
Imports Newtonsoft.Json
Imports System.Globalization

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Nettoerlös"
    ''' <summary>
    ''' Recomputes cost, net proceeds and sales prices whenever the entries change. If dtKalkulation
    ''' has rows, the net proceeds are recalculated from them first. If only dtAufwand has rows, the
    ''' value already in txtNettoerlös is reused. If both tables are empty, nothing is updated.
    ''' </summary>
    Private Sub Nettoerlös()
        ' Check if dtKalkulation has rows
        If dtKalkulation IsNot Nothing AndAlso dtKalkulation.Rows.Count > 0 Then
            ' Decimal accumulator, so that summing many prices gives no floating-point drift.
            Dim EinstandswertTotal As Decimal = 0
            ' Sum all Einstandswert values in dtKalkulation
            For Each row As DataRow In dtKalkulation.Rows
                ' CDec throws on a DBNull or non-numeric Einstandspreis. Nettoerlös has no handler
                ' of its own, so the exception reaches the Catch of the button handler that called
                ' it.
                EinstandswertTotal += CDec(row("Einstandspreis"))
            Next
            ' The total goes through the text box and is parsed back just below, so the
            ' calculation uses the two-decimal display value: 100.456 is shown as "100.46" and
            ' calculated as 100.46.
            txtEinstandswert.Text = EinstandswertTotal.ToString("N2")

            ' Use parsing for all input fields before calculation, ensuring culture-safe values
            Dim Einstandswert As Decimal = ParseDecimalOrZero(txtEinstandswert.Text)
            ' Empty or non-numeric surcharge fields count as 0 %, so BerechneKalkulation always
            ' receives numbers.
            Dim GemeinkostenZuschlag As Decimal = ParseDecimalOrZero(txtGemeinkostenZuschlag.Text)
            Dim RisicoGewinnZuschlag As Decimal = ParseDecimalOrZero(txtRisiko_Gewinn_Zuschlag.Text)

            ' BerechneKalkulation turns the cost value and both surcharges into Selbstkosten and
            ' Nettowerloes. Only those two fields of the result are used here.
            Dim result As Class_PreisBerechner.KalkulationsErgebnis = Class_PreisBerechner.BerechneKalkulation(
        Einstandswert,
        GemeinkostenZuschlag,
        RisicoGewinnZuschlag
    )
            txtSelbstkosten.Text = result.Selbstkosten.ToString("N2")
            ' From here on, txtNettoerlös is the source of the net proceeds for every later step,
            ' so it must hold a value that parses in the current culture.
            txtNettoerlös.Text = result.Nettowerloes.ToString("N2")

            ' safe check for valid input before using cdec later in calculations
            Dim checkForDec As Decimal
            ' Uses the same culture and NumberStyles.Number as the N2 formatting above, so group
            ' separators such as in "1,234.50" are accepted. On failure the method stops before
            ' any sales-price field is touched.
            If Not Decimal.TryParse(
            txtNettoerlös.Text.Trim(),
            Globalization.NumberStyles.Number,
            CultureInfo.CurrentCulture,
            checkForDec
        ) Then
                MessageBox.Show($"Ungültige Eingabe im Feld Nettoerlös: '{txtNettoerlös.Text}'")
                Exit Sub
            End If

            ' Calculate total sales price and update relevant textboxes
            Dim gesamtVerkaeufe As New Class1_GesammtVerkaufsPreis_Berechnen(
        Decimal.Parse(Me.txtNettoerlös.Text.Trim(),
                     Globalization.NumberStyles.Number,
                     CultureInfo.CurrentCulture),
        Me.dtAufwand
    )
            ' The net proceeds and the rows of dtAufwand go into
            ' Class1_GesammtVerkaufsPreis_Berechnen, which supplies the labour total, the net
            ' sales value and the net proceeds shown here.
            Me.txtArbeitskostenTotal.Text = gesamtVerkaeufe.ArbeitskostenTotal.ToString("N2")
            Me.txtNettoVerkaufswert.Text = gesamtVerkaeufe.BerechneNettoVerkaufswert().ToString("N2")
            Me.txtNettoerlösGesammt.Text = gesamtVerkaeufe.NettoErloes.ToString("N2")
            Me.txtArbeitsaufwandGesammt.Text = gesamtVerkaeufe.ArbeitskostenTotal.ToString("N2")

            ' An empty or non-numeric discount, rebate or VAT field counts as 0 %.
            Dim Verkaufspreis As Class_VerkausBerechnungsErbebnis =
        Class_PreisBerechner.BerechneVerkaufspreis(
            CDec(Me.txtNettoerlös.Text),
            ParseDecimalOrZero(Me.txtSkontoZuschlag.Text),
            ParseDecimalOrZero(Me.txtRabattZuschlag.Text),
            ParseDecimalOrZero(Me.txtMwStZuschlag.Text)
        )
            ' Both prices come from the same BerechneVerkaufspreis result, so excluding and
            ' including VAT always belong to one set of inputs.
            Me.txtVerkaufspreisexlMwSt.Text = Verkaufspreis.Verkaufspreis_exkl_MwSt.ToString("N2")
            Me.txtVerkaufspreis_inkl_MwSt.Text = Verkaufspreis.Verkaufspreis_inkl_MwSt.ToString("N2")

            ' These final assignments copy the text of the primary boxes, so the two "Gesammt"
            ' boxes show exactly what txtNettoerlös and txtArbeitskostenTotal display.
            Me.txtNettoerlösGesammt.Text = Me.txtNettoerlös.Text
            Me.txtArbeitsaufwandGesammt.Text = Me.txtArbeitskostenTotal.Text

            ' Calls the surcharge handler directly with txtNettoVerkaufswert as sender, so its
            ' follow-up calculation runs after every field above has been filled.
            ZuschlagEndberechnung_TextChanged(Me.txtNettoVerkaufswert, EventArgs.Empty)

        ElseIf dtAufwand IsNot Nothing AndAlso dtAufwand.Rows.Count > 0 Then
            ' If dtKalkulation has no rows but dtAufwand has some

            ' safe check for valid input before using cdec later in calculations
            Dim checkForDec As Decimal
            ' In this branch txtNettoerlös is not recalculated, so its earlier content is checked.
            ' An empty box fails here and shows the message instead of computing prices.
            If Not Decimal.TryParse(
            txtNettoerlös.Text.Trim(),
            Globalization.NumberStyles.Number,
            CultureInfo.CurrentCulture,
            checkForDec
        ) Then
                MessageBox.Show($"Ungültige Eingabe im Feld Nettoerlös: '{txtNettoerlös.Text}'")
                Exit Sub
            End If

            ' Calculate total sales price and update relevant textboxes
            Dim gesamtVerkaeufe As New Class1_GesammtVerkaufsPreis_Berechnen(
        Decimal.Parse(Me.txtNettoerlös.Text.Trim(),
                     Globalization.NumberStyles.Number,
                     CultureInfo.CurrentCulture),
        Me.dtAufwand
    )
            ' Same sequence as in the first branch, but based on the net proceeds already in the
            ' box rather than values derived from dtKalkulation.
            Me.txtArbeitskostenTotal.Text = gesamtVerkaeufe.ArbeitskostenTotal.ToString("N2")
            Me.txtNettoVerkaufswert.Text = gesamtVerkaeufe.BerechneNettoVerkaufswert().ToString("N2")
            Me.txtNettoerlösGesammt.Text = gesamtVerkaeufe.NettoErloes.ToString("N2")
            Me.txtArbeitsaufwandGesammt.Text = gesamtVerkaeufe.ArbeitskostenTotal.ToString("N2")

            ' Empty or invalid discount, rebate or VAT fields again count as 0 here.
            Dim Verkaufspreis As Class_VerkausBerechnungsErbebnis =
        Class_PreisBerechner.BerechneVerkaufspreis(
            CDec(Me.txtNettoerlös.Text),
            ParseDecimalOrZero(Me.txtSkontoZuschlag.Text),
            ParseDecimalOrZero(Me.txtRabattZuschlag.Text),
            ParseDecimalOrZero(Me.txtMwStZuschlag.Text)
        )
            Me.txtVerkaufspreisexlMwSt.Text = Verkaufspreis.Verkaufspreis_exkl_MwSt.ToString("N2")
            Me.txtVerkaufspreis_inkl_MwSt.Text = Verkaufspreis.Verkaufspreis_inkl_MwSt.ToString("N2")

            Me.txtNettoerlösGesammt.Text = Me.txtNettoerlös.Text
            Me.txtArbeitsaufwandGesammt.Text = Me.txtArbeitskostenTotal.Text

            ' Refreshes the surcharge end calculation exactly as the first branch does.
            ZuschlagEndberechnung_TextChanged(Me.txtNettoVerkaufswert, EventArgs.Empty)
        End If
    End Sub
#End Region
#Region "Event Handlers"
    ''' <summary>
    ''' Adds a first-worker row. The checks run in a fixed order and stop at the first empty field,
    ''' so only one message is shown per click.
    ''' </summary>
    Private Sub btStdEingabe_Click(sender As Object, e As EventArgs) Handles btStdEingabe.Click
        Try
            ' Hours, type of work, rate selection and the rate value itself must all be present
            ' before a row can be built.
            If String.IsNullOrWhiteSpace(txtStd.Text) Then
                MessageBox.Show("Bitte geben Sie die Stunden ein.", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If String.IsNullOrWhiteSpace(ComboBox1_ArtderArbeit.Text) Then
                MessageBox.Show("Bitte wählen Sie die Art der Arbeit aus.", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If String.IsNullOrWhiteSpace(ComboBox1_Std_Ansätze.Text) Then
                MessageBox.Show("Bitte wählen Sie die Stunden Ansatz aus.", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If String.IsNullOrWhiteSpace(txtStdAnsatz.Text) Then
                MessageBox.Show("Sie müssen einen Standartwert aus der Combobox auswählen oder in den Standartwerten unter Datei die Standartwerte ändern!", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Clearing the combo box forces a new selection instead of leaving a choice that
                ' has no rate behind it.
                ComboBox1_Std_Ansätze.Text = ""
                Exit Sub
            End If

            ' Standardwerte setzen, falls leer
            txtAnzahl.Text = If(String.IsNullOrWhiteSpace(txtAnzahl.Text), "0", txtAnzahl.Text)
            ' "_" marks the row as a first-worker row. DataGridView1_Arbeitsaufwand_CellClick
            ' compares the "Fahrz./Spesen" column against exactly this string.
            txtFahrzeuge_Spesen.Text = If(String.IsNullOrWhiteSpace(txtFahrzeuge_Spesen.Text), "_", txtFahrzeuge_Spesen.Text)

            ' Neue Zeile erstellen und einfügen
            Dim error_message As String = String.Empty
            ' Returns Nothing and fills error_message when the inputs cannot be turned into a row.
            ' In that case dtAufwand stays unchanged.
            Dim newRow As DataRow = Class_Aufwandberechnen.CreateRowFromInputs(dtAufwand, ComboBox1_ArtderArbeit.Text, txtStd.Text, txtAnzahl.Text, txtStdAnsatz.Text, txtFahrzeuge_Spesen.Text, error_message)
            If newRow Is Nothing Then
                MessageBox.Show(error_message, "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            dtAufwand.Rows.Add(newRow)

            ' DataGridView aktualisieren, sodass neue Zeile oben steht
            Dim sortedTable As DataTable = dtAufwand.Clone()
            For i As Integer = dtAufwand.Rows.Count - 1 To 0 Step -1
                sortedTable.ImportRow(dtAufwand.Rows(i))
            Next
            ' With the reversed binding, grid row 0 is the last row of dtAufwand. The click and
            ' change handlers rely on this inversion.
            DataGridView1_Arbeitsaufwand.DataSource = sortedTable

            ' Clears the inputs first and then re-enables every group, so the next entry can use
            ' any of the three modes.
            ClearAllArbeitsaufwandFields()

            txtStd.ReadOnly = False
            txtStd_zweitarbeiter.ReadOnly = False
            txtFahrzeuge_Spesen.ReadOnly = True
            txtAnzahl.ReadOnly = False
            ComboBox1_ArtderArbeit.Enabled = True
            ComboBox1_zweiteArbeitskraft.Enabled = True
            ComboBox1_Fahrzeuge_Spesen.Enabled = True

            ' Nettoerlös runs last so that it sees the row just added to dtAufwand.
            BerechneGesammtAufwand()
            EingabefelderlöschenMaterial()
            Nettoerlös()

        Catch ex As Exception
            ' Shows the exception type, message and stack trace, and leaves dtAufwand as it was at
            ' the moment of the error.
            MessageBox.Show($"Fehler in Prozedur '{NameOf(btStdEingabe_Click)}': {ex.GetType().Name} - {ex.Message}{Environment.NewLine}{ex.StackTrace}", "Fehler bei StdEingabe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Adds a second-worker row. It follows the same steps as the first-worker button, using the
    ''' second set of hour and rate fields.
    ''' </summary>
    Private Sub btEingabe_zweitArbeiter_Click(sender As Object, e As EventArgs) Handles btEingabe_zweitArbeiter.Click
        Try
            If String.IsNullOrWhiteSpace(txtStd_zweitarbeiter.Text) Then
                MessageBox.Show("Bitte geben Sie die Stunden der zweiten Arbeitskraft ein.", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If String.IsNullOrWhiteSpace(ComboBox1_zweiteArbeitskraft.Text) Then
                MessageBox.Show("Bitte wählen Sie die zweite Arbeitskraft aus.", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The rate box of the second worker must be filled, normally by choosing an entry in
            ' its combo box.
            If String.IsNullOrWhiteSpace(txtZweiteArbeitskraft_Std_Ansatz.Text) Then
                MessageBox.Show("Sie müssen einen Standartwert aus der Combobox auswählen oder in den Standartwerten unter Datei die Standartwerte ändern!", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ComboBox1_zweiteArbeitskraft.Text = ""
                Exit Sub
            End If

            ' Standardwerte setzen, falls leer
            txtAnzahl.Text = If(String.IsNullOrWhiteSpace(txtAnzahl.Text), "0", txtAnzahl.Text)
            ' "__" marks a second-worker row. It differs from the first-worker marker only by the
            ' extra underscore, and CellClick tests for it first.
            txtFahrzeuge_Spesen.Text = If(String.IsNullOrWhiteSpace(txtFahrzeuge_Spesen.Text), "__", txtFahrzeuge_Spesen.Text)

            ' Neue Zeile erstellen und einfügen
            Dim error_message As String = String.Empty
            ' The combo box text becomes the type of work, and the second worker's hours and rate
            ' replace those of the first worker.
            Dim newRow As DataRow = Class_Aufwandberechnen.CreateRowFromInputs(dtAufwand, ComboBox1_zweiteArbeitskraft.Text, txtStd_zweitarbeiter.Text, txtAnzahl.Text, txtZweiteArbeitskraft_Std_Ansatz.Text, txtFahrzeuge_Spesen.Text, error_message)
            If newRow Is Nothing Then
                MessageBox.Show(error_message, "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            dtAufwand.Rows.Add(newRow)

            ' DataGridView aktualisieren, sodass neue Zeile oben steht
            Dim sortedTable As DataTable = dtAufwand.Clone()
            For i As Integer = dtAufwand.Rows.Count - 1 To 0 Step -1
                sortedTable.ImportRow(dtAufwand.Rows(i))
            Next
            DataGridView1_Arbeitsaufwand.DataSource = sortedTable
            ' Sizes the columns to every cell so the new row is fully visible.
            DataGridView1_Arbeitsaufwand.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

            ClearAllArbeitsaufwandFields()

            txtStd.ReadOnly = False
            txtStd_zweitarbeiter.ReadOnly = False
            txtFahrzeuge_Spesen.ReadOnly = True
            txtAnzahl.ReadOnly = False
            ComboBox1_ArtderArbeit.Enabled = True
            ComboBox1_zweiteArbeitskraft.Enabled = True
            ComboBox1_Fahrzeuge_Spesen.Enabled = True

            BerechneGesammtAufwand()
            EingabefelderlöschenMaterial()
            Nettoerlös()

        Catch ex As Exception
            MessageBox.Show($"Fehler in Prozedur '{NameOf(btEingabe_zweitArbeiter_Click)}': {ex.GetType().Name} - {ex.Message}{Environment.NewLine}{ex.StackTrace}", "Fehler bei Zweitarbeiter-Eingabe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a vehicle or expense row, which has a count and a rate but no hours.
    ''' </summary>
    Private Sub btEingabe_Fahrzeuge_Spesen_Click(sender As Object, e As EventArgs) Handles btEingabe_Fahrzeuge_Spesen.Click
        Try
            If String.IsNullOrWhiteSpace(txtAnzahl.Text) Then
                MessageBox.Show("Bitte geben Sie die Anzahl ein.", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If String.IsNullOrWhiteSpace(ComboBox1_Fahrzeuge_Spesen.Text) Then
                MessageBox.Show("Bitte wählen Sie die Fahrzeuge/Spesen aus.", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' txtFahrzeuge_Spesen holds the rate in this mode, not the "_" marker used by the
            ' worker buttons.
            If String.IsNullOrWhiteSpace(txtFahrzeuge_Spesen.Text) Then
                MessageBox.Show("Sie müssen einen Standartwert aus der Combobox auswählen oder in den Standartwerten unter Datei die Standartwerte ändern!", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ComboBox1_Fahrzeuge_Spesen.Text = ""
                Exit Sub
            End If

            ' Standardwerte setzen, falls leer
            txtStd.Text = "0"
            ComboBox1_ArtderArbeit.Text = ""
            txtZweiteArbeitskraft_Std_Ansatz.Text = ""
            txtStd_zweitarbeiter.Text = ""
            ComboBox1_zweiteArbeitskraft.Text = ""

            ' Neue Zeile erstellen und einfügen
            Dim error_message As String = String.Empty
            ' Passes an empty type of work and "0" hours. The combo box text is given as the last
            ' value, so the "Fahrz./Spesen" column holds the item name. On a click, hours of 0
            ' then select the vehicle branch, as long as that name is neither "_" nor "__".
            Dim newRow As DataRow = Class_Aufwandberechnen.CreateRowFromInputs(dtAufwand, "", "0", txtAnzahl.Text, txtFahrzeuge_Spesen.Text, ComboBox1_Fahrzeuge_Spesen.Text, error_message)
            If newRow Is Nothing Then
                MessageBox.Show(error_message, "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            dtAufwand.Rows.Add(newRow)

            ' DataGridView aktualisieren, sodass neue Zeile oben steht
            Dim sortedTable As DataTable = dtAufwand.Clone()
            For i As Integer = dtAufwand.Rows.Count - 1 To 0 Step -1
                sortedTable.ImportRow(dtAufwand.Rows(i))
            Next
            DataGridView1_Arbeitsaufwand.DataSource = sortedTable
            DataGridView1_Arbeitsaufwand.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

            ClearAllArbeitsaufwandFields()

            txtStd.ReadOnly = False
            txtStd_zweitarbeiter.ReadOnly = False
            txtFahrzeuge_Spesen.ReadOnly = True
            txtAnzahl.ReadOnly = False
            ComboBox1_ArtderArbeit.Enabled = True
            ComboBox1_zweiteArbeitskraft.Enabled = True
            ComboBox1_Fahrzeuge_Spesen.Enabled = True

            BerechneGesammtAufwand()
            EingabefelderlöschenMaterial()
            ' Recalculates the prices with the new expense row included.
            Nettoerlös()

        Catch ex As Exception
            MessageBox.Show($"Fehler in Prozedur '{NameOf(btEingabe_Fahrzeuge_Spesen_Click)}': {ex.GetType().Name} - {ex.Message}{Environment.NewLine}{ex.StackTrace}", "Fehler bei Fahrzeuge/Spesen-Eingabe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the clicked row into the input group that matches its type and locks the controls of
    ''' the other groups.
    ''' </summary>
    Private Sub DataGridView1_Arbeitsaufwand_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1_Arbeitsaufwand.CellClick
        Try
            ' Sicherstellen, dass nur Klicks auf gültige Zeilen verarbeitet werden
            If e.RowIndex < 0 Then Exit Sub
            ' Zeilenindex in DataTable-Index umrechnen (Sortierung potenziell invertiert)
            ' Inverts the grid index because the grid shows dtAufwand in reverse order. With 5
            ' rows, grid row 1 maps to dtAufwand row 3.
            Dim OriginalIndex As Integer = dtAufwand.Rows.Count - 1 - e.RowIndex
            ' Guards against a grid whose row count no longer matches dtAufwand. In that case the
            ' mapping would point outside the table.
            If OriginalIndex < 0 OrElse OriginalIndex >= dtAufwand.Rows.Count Then Exit Sub

            Dim dr As DataRow = dtAufwand.Rows(OriginalIndex)

            ' Formular vor dem Laden bereinigen
            ClearAllArbeitsaufwandFields()

            ' Texte sicher als String auslesen (leere/NULL => Stringwert)
            Dim art_der_arbeit As String = dr("Art d. Arbeit").ToString()
            Dim fahrz_spesen As String = dr("Fahrz./Spesen").ToString()

            ' Numerische Werte robust parsen
            Dim std As Decimal = If(dr.IsNull("Std"), 0D, Convert.ToDecimal(dr("Std"), CultureInfo.CurrentCulture))
            Dim anzahl As Decimal = If(dr.IsNull("Anzahl"), 0D, Convert.ToDecimal(dr("Anzahl"), CultureInfo.CurrentCulture))
            Dim ansatz As Decimal = If(dr.IsNull("Ansatz"), 0D, Convert.ToDecimal(dr("Ansatz"), CultureInfo.CurrentCulture))

            ' Controls freischalten
            txtStd.ReadOnly = False
            txtStd_zweitarbeiter.ReadOnly = False
            txtZweiteArbeitskraft_Std_Ansatz.ReadOnly = True
            txtStdAnsatz.ReadOnly = True
            txtFahrzeuge_Spesen.ReadOnly = True
            txtAnzahl.ReadOnly = False
            ComboBox1_ArtderArbeit.Enabled = True
            ComboBox1_zweiteArbeitskraft.Enabled = True
            ComboBox1_Fahrzeuge_Spesen.Enabled = True

            ' Zweitarbeiter nur wenn art_der_arbeit gesetzt und fahrz_spesen == "__"
            If art_der_arbeit <> "" AndAlso fahrz_spesen = "__" Then
                ComboBox1_zweiteArbeitskraft.Text = art_der_arbeit
                ' "0.##" drops trailing zeros: 2.50 shows as "2.5" and 3 as "3", with the
                ' culture's decimal separator.
                txtStd_zweitarbeiter.Text = std.ToString("0.##", CultureInfo.CurrentCulture)
                txtZweiteArbeitskraft_Std_Ansatz.Text = ansatz.ToString("0.##", CultureInfo.CurrentCulture)

                ' Locks the first-worker and vehicle inputs, so only the second worker's hours
                ' remain editable, apart from its combo box.
                txtStd.ReadOnly = True
                txtStdAnsatz.ReadOnly = True
                ComboBox1_ArtderArbeit.Enabled = False
                ComboBox1_Fahrzeuge_Spesen.Enabled = False
                txtFahrzeuge_Spesen.ReadOnly = True
                txtAnzahl.ReadOnly = True

                'Ersttarbeiter nur wenn art_der_arbeit gesetzt und fahrz_spesen == "_"
            ElseIf art_der_arbeit <> "" AndAlso fahrz_spesen = "_" Then
                ComboBox1_ArtderArbeit.Text = art_der_arbeit
                txtStd.Text = std.ToString("0.##", CultureInfo.CurrentCulture)
                txtStdAnsatz.Text = ansatz.ToString("0.##", CultureInfo.CurrentCulture)

                txtStd_zweitarbeiter.ReadOnly = True
                txtZweiteArbeitskraft_Std_Ansatz.ReadOnly = True
                ComboBox1_zweiteArbeitskraft.Enabled = False
                ComboBox1_Fahrzeuge_Spesen.Enabled = False
                txtFahrzeuge_Spesen.ReadOnly = True
                txtAnzahl.ReadOnly = True

                ' Selbständige Fahrzeuge/Spesen, wenn keine Stunden angegeben sind und nur Anzahl/Ansatz
            ElseIf std = 0 Then
                ComboBox1_Fahrzeuge_Spesen.Text = fahrz_spesen
                txtAnzahl.Text = anzahl.ToString("0.##", CultureInfo.CurrentCulture)
                ' In this mode txtFahrzeuge_Spesen receives the rate, so txtFahrzeuge_Spesen means
                ' something different here than in the worker modes.
                txtFahrzeuge_Spesen.Text = ansatz.ToString("0.##", CultureInfo.CurrentCulture)

                txtStd.ReadOnly = True
                txtStd_zweitarbeiter.ReadOnly = True
                txtZweiteArbeitskraft_Std_Ansatz.ReadOnly = True
                txtStdAnsatz.ReadOnly = True
                ComboBox1_ArtderArbeit.Enabled = False
                ComboBox1_zweiteArbeitskraft.Enabled = False
            End If

        Catch ex As Exception
            ' Any conversion error in the row values ends up in this message, and the form stays
            ' cleared.
            MessageBox.Show($"Fehler in Prozedur '{NameOf(DataGridView1_Arbeitsaufwand_CellClick)}': {ex.GetType().Name} - {ex.Message}{Environment.NewLine}{ex.StackTrace}", "Fehler beim Klick auf Arbeitsaufwand-Grid", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the current input fields back into the selected row. It uses the grid's current row,
    ''' which the click handler has just loaded.
    ''' </summary>
    Private Sub btArbeitsaufwand_Aendern_Click(sender As Object, e As EventArgs) Handles btArbeitsaufwand_Aendern.Click
        Try
            If DataGridView1_Arbeitsaufwand.CurrentRow Is Nothing Then Exit Sub

            Dim visuIndex As Integer = DataGridView1_Arbeitsaufwand.CurrentRow.Index
            ' Same inversion as in the click handler: with 4 rows, grid row 0 is dtAufwand row 3.
            Dim dtIndex As Integer = dtAufwand.Rows.Count - 1 - visuIndex
            If dtIndex < 0 OrElse dtIndex >= dtAufwand.Rows.Count Then Exit Sub

            Dim dr As DataRow = dtAufwand.Rows(dtIndex)

            ' Variablen für die Berechnung der neuen Kosten und des Ansatzes
            Dim berechnungsError As String = String.Empty
            Dim berechneteKosten As Decimal = 0D
            Dim berechneterAnsatz As Decimal = 0D

            ' Variablen für die Bestimmung der Eingabemodi
            Dim erstMitarbeiterIstEingabemodus As Boolean = (ComboBox1_ArtderArbeit.Text.Trim() <> "")
            Dim zweitMitarbeiterIstEingabemodus As Boolean = (ComboBox1_zweiteArbeitskraft.Text.Trim() <> "")
            Dim fahrzeugeSpesenIstEingabemodus As Boolean = (ComboBox1_Fahrzeuge_Spesen.Text.Trim() <> "")

            If erstMitarbeiterIstEingabemodus Then
                ' ======================================================================
                ' 1. Modus: Mitarbeiter-Eingabe (Standard-Zeitabrechnung)
                ' ======================================================================

                'Variablen und Controls sind im Mitarbeiter-Einstellungs-Modus gefüllt und festgelegt
                Dim erstStunden As String = txtStd.Text
                ' The rate comes from txtStdAnsatz, which ClearAllArbeitsaufwandFields does not
                ' empty.
                Dim erstAnsatz As String = txtStdAnsatz.Text
                Dim anzahlStr As String = If(String.IsNullOrWhiteSpace(txtAnzahl.Text), "0", txtAnzahl.Text)
                ' An empty field becomes "_" again, so the updated row keeps its first-worker
                ' marker.
                Dim fahrzeugeStr As String = If(String.IsNullOrWhiteSpace(txtFahrzeuge_Spesen.Text), "_", txtFahrzeuge_Spesen.Text)

                ' Die Variablen 'berechneteKosten' und 'berechneterAnsatz' werden direkt als ByRef übergeben
                If Not Class_Aufwandberechnen.TryBerechneKosten(
            erstStunden, anzahlStr, erstAnsatz, fahrzeugeStr,
            berechneteKosten, berechneterAnsatz, berechnungsError) Then
                    MessageBox.Show(berechnungsError, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' Daten in die DataRow zurückschreiben
                dr("Art d. Arbeit") = ComboBox1_ArtderArbeit.Text
                dr("Std") = erstStunden
                dr("Anzahl") = anzahlStr
                dr("Fahrz./Spesen") = fahrzeugeStr
                dr("Ansatz") = berechneterAnsatz
                ' Rounds to cents with midpoints away from zero: 12.345 becomes 12.35 and -12.345
                ' becomes -12.35.
                dr("Kosten") = Math.Round(berechneteKosten, 2, MidpointRounding.AwayFromZero)

            ElseIf zweitMitarbeiterIstEingabemodus Then
                ' ======================================================================
                ' 2. Modus: Zweit-Mitarbeiter-Eingabe
                ' ======================================================================

                'Variablen und Controls sind im Zweitmitarbeiter-Einstellungs-Modus gefüllt und festgelegt
                Dim zweitStunden As String = txtStd_zweitarbeiter.Text
                Dim zweitAnsatz As String = txtZweiteArbeitskraft_Std_Ansatz.Text
                Dim anzahlStr As String = If(String.IsNullOrWhiteSpace(txtAnzahl.Text), "0", txtAnzahl.Text)
                ' Keeps the "__" marker for second-worker rows, so a later click still loads the
                ' row into the second-worker fields.
                Dim fahrzeugeStr As String = If(String.IsNullOrWhiteSpace(txtFahrzeuge_Spesen.Text), "__", txtFahrzeuge_Spesen.Text)

                If Not Class_Aufwandberechnen.TryBerechneKosten(
            zweitStunden, anzahlStr, zweitAnsatz, fahrzeugeStr,
            berechneteKosten, berechneterAnsatz, berechnungsError) Then
                    MessageBox.Show(berechnungsError, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                dr("Art d. Arbeit") = ComboBox1_zweiteArbeitskraft.Text
                dr("Std") = zweitStunden
                dr("Anzahl") = anzahlStr
                dr("Fahrz./Spesen") = fahrzeugeStr
                dr("Ansatz") = berechneterAnsatz
                ' Same cent rounding as for the first worker, so costs from both modes add up
                ' consistently.
                dr("Kosten") = Math.Round(berechneteKosten, 2, MidpointRounding.AwayFromZero)

            ElseIf fahrzeugeSpesenIstEingabemodus Then
                ' ======================================================================
                ' 3. Modus: Fahrzeuge/Spesen-Eingabe
                ' ======================================================================

                'variablen und Controls sind im Fahrzeuge/Spesen-Einstellungs-Modus gefüllt und festgelegt

                Dim fahrzeugeAnzahlStr As String = If(String.IsNullOrWhiteSpace(txtAnzahl.Text), "0", txtAnzahl.Text)
                Dim fahrzeugeAnsatzVal As Decimal
                ' Decimal.TryParse without a culture argument uses the current culture. An invalid
                ' rate counts as 0, so the costs become 0.
                If Not Decimal.TryParse(If(String.IsNullOrWhiteSpace(txtFahrzeuge_Spesen.Text), "0", txtFahrzeuge_Spesen.Text), fahrzeugeAnsatzVal) Then
                    fahrzeugeAnsatzVal = 0D
                End If

                Dim anzahlDecimal As Decimal
                ' An invalid count is replaced by "0" before Convert.ToDecimal runs, so that
                ' conversion cannot throw. For example, count 3 at a rate of 0.75 gives costs of
                ' 2.25.
                If Not Decimal.TryParse(fahrzeugeAnzahlStr, anzahlDecimal) Then
                    fahrzeugeAnzahlStr = "0"
                End If

                Dim berechneteFahrzeugeKosten As Decimal = Math.Round(Convert.ToDecimal(fahrzeugeAnzahlStr) * fahrzeugeAnsatzVal, 2, MidpointRounding.AwayFromZero)

                ' Empty type of work and hours of "0" keep the row in the vehicle branch when it
                ' is clicked again.
                dr("Art d. Arbeit") = ""
                dr("Std") = "0"
                dr("Anzahl") = fahrzeugeAnzahlStr
                dr("Fahrz./Spesen") = ComboBox1_Fahrzeuge_Spesen.Text
                dr("Ansatz") = fahrzeugeAnsatzVal
                dr("Kosten") = berechneteFahrzeugeKosten
            End If

            ' Änderungen am DataTable verbindlich machen
            dtAufwand.AcceptChanges()

            ' Grid anzeigen, neue Eingaben oben, mit Index von unten und inverser Reihenfolge
            Dim sorted As DataTable = dtAufwand.Clone()
            ' The grid is rebuilt in reversed order after the edit, which keeps the index mapping
            ' of both handlers valid.
            For i As Integer = dtAufwand.Rows.Count - 1 To 0 Step -1
                sorted.ImportRow(dtAufwand.Rows(i))
            Next
            DataGridView1_Arbeitsaufwand.DataSource = sorted

            ' Summen übertragen, zunächst den Datentyp korrekt festlegen, um zu verhindern, dass falsche Typen in der Summenberechnung eingesetzt werden
            Dim ArbeitskostenTotal As Decimal = 0D
            Dim gesamtStunden As Decimal = 0D
            For Each row As DataRow In Me.dtAufwand.Rows
                If row.RowState <> DataRowState.Deleted Then
                    If Not row.IsNull("Kosten") Then
                        ArbeitskostenTotal += Convert.ToDecimal(row("Kosten"))
                    End If
                    Dim stdValue As Decimal
                    ' Std may be stored as text, so its string form is parsed. "2.5" adds 2.5
                    ' hours, while an empty or invalid value adds 0.
                    If Decimal.TryParse(If(row.IsNull("Std"), "0", row("Std").ToString()), stdValue) Then
                        gesamtStunden += stdValue
                    End If
                End If
            Next
            ' AufwandSummen Gesammtübertragung an die Controls
            Me.txtArbeitskostenTotal.Text = ArbeitskostenTotal.ToString("N2")
            Me.txtTotalStd.Text = gesamtStunden.ToString("N2")

            ' Controls voraktivieren
            ClearAllArbeitsaufwandFields()

            ' The same control state as after a new entry: all groups are enabled, and only
            ' txtFahrzeuge_Spesen is read-only.
            txtStd.ReadOnly = False
            txtStd_zweitarbeiter.ReadOnly = False
            txtFahrzeuge_Spesen.ReadOnly = True
            txtAnzahl.ReadOnly = False
            ComboBox1_ArtderArbeit.Enabled = True
            ComboBox1_zweiteArbeitskraft.Enabled = True
            ComboBox1_Fahrzeuge_Spesen.Enabled = True

            EingabefelderlöschenMaterial()
            ' Recalculates the prices from the updated dtAufwand.
            Nettoerlös()

        Catch ex As Exception
            MessageBox.Show($"Fehler in Prozedur '{NameOf(btArbeitsaufwand_Aendern_Click)}': {ex.GetType().Name} - {ex.Message}{Environment.NewLine}{ex.StackTrace}", "Fehler beim Ändern des Arbeitsaufwands", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns 0 instead of failing for Nothing, empty or non-numeric text. In a culture with ","
    ''' as the decimal separator, "12,5" gives 12.5 and "abc" gives 0. Group separators are accepted
    ''' through NumberStyles.Number.
    ''' </summary>
    Private Function ParseDecimalOrZero(value As String) As Decimal
        Try
            Dim result As Decimal
            If Decimal.TryParse(value, Globalization.NumberStyles.Number,
                            Globalization.CultureInfo.CurrentCulture, result) Then
                Return result
            End If
        Catch ex As Exception
        End Try
        Return 0D
    End Function
    ''' <summary>
    ''' Empties the hour, count and combo inputs of all three groups. It sets neither ReadOnly nor
    ''' Enabled, so callers set the control states afterwards.
    ''' </summary>
    Private Sub ClearAllArbeitsaufwandFields()
        ' Leert alle Eingabefelder für Arbeitsaufwand
        txtStd.Text = ""
        ComboBox1_ArtderArbeit.Text = ""
        txtAnzahl.Text = ""
        txtFahrzeuge_Spesen.Text = ""
        txtZweiteArbeitskraft_Std_Ansatz.Text = ""
        txtStd_zweitarbeiter.Text = ""
        ComboBox1_zweiteArbeitskraft.Text = ""
        ' Clearing the vehicle combo box is what ends vehicle mode for the change handler, because
        ' that mode depends only on this combo box having text.
        ComboBox1_Fahrzeuge_Spesen.Text = ""
    End Sub
#End Region

End Class
