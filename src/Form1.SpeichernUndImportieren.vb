' Keeps the form's cost totals, deletion of effort rows, and saving and importing of a Word
' calculation in step with one another. Both grids are bound to reversed copies of the shared
' tables dtKalkulation and dtAufwand, not to the tables themselves. So a grid row index has to be
' mapped back to a table index, and each change has to rebuild the copy. BerechneGesammtAufwand
' totals the cost and hour columns of dtAufwand, writes them to the total boxes and then calls
' Nettoerlös. Deleting a row and importing a file both end by calling it. Saving first formats
' every figure with the invariant culture, passes them to Class_WordSpeichern, and only after that
' resets the form and reloads its data.
Imports System.Globalization
Imports Newtonsoft.Json.Linq
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sums Kosten and Std over all rows of dtAufwand that are not deleted and writes both sums to
    ''' the total boxes. For example, Std values "1,5" and "2" under a German culture give 3.50. Any
    ''' exception is caught and shown with its type and stack trace, so a failure leaves the boxes
    ''' as they were.
    ''' </summary>
    Private Sub BerechneGesammtAufwand()
        Try
            Dim totalCosts As Decimal = 0D
            Dim totalHoursDecimal As Decimal = 0D

            For Each row As DataRow In dtAufwand.Rows
                ' Reading the values of a row marked Deleted throws an exception, so those rows
                ' are skipped.
                If row.RowState <> DataRowState.Deleted Then
                    ' Kostenspalte addieren, falls vorhanden
                    If Not row.IsNull("Kosten") Then
                        totalCosts += Convert.ToDecimal(row("Kosten"))
                    End If

                    ' Stunden-Spalte prüfen und addieren, falls vorhanden
                    If dtAufwand.Columns.Contains("Std") AndAlso Not row.IsNull("Std") Then
                        ' The value goes through a trimmed string so that a number stored as text
                        ' and a numeric cell are parsed the same way.
                        Dim stdWert As String = row("Std").ToString().Trim()
                        Dim stdDecimal As Decimal

                        ' Konvertiere "Std" in ein Dezimalformat
                        If Decimal.TryParse(stdWert, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture, stdDecimal) Then
                            totalHoursDecimal += stdDecimal
                        Else
                            ' Fehlermeldung bei ungültigem Wert anzeigen
                            MessageBox.Show($"Ungültiger Wert in 'Std': '{stdWert}'", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                End If
            Next

            ' Die Werte mit zwei Dezimalstellen formatieren und in die TextBoxen schreiben
            txtArbeitskostenTotal.Text = totalCosts.ToString("N2")
            ' This box receives the same cost total as txtArbeitskostenTotal, not the hours.
            txtArbeitsaufwandGesammt.Text = totalCosts.ToString("N2")
            txtTotalStd.Text = totalHoursDecimal.ToString("N2")
            ' Nettoerlös runs only after all three total boxes have been written.
            Nettoerlös()
        Catch ex As Exception
            MessageBox.Show($"Fehler in Prozedur '{NameOf(BerechneGesammtAufwand)}': {ex.GetType().Name} - {ex.Message}{Environment.NewLine}{ex.StackTrace}",
                            "Fehler bei Berechnung des Aufwands", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub


    ''' <summary>
    ''' Deletes the effort row selected in the grid after the user confirms. It then rebuilds the
    ''' reversed grid copy, recalculates the totals and resets the input fields.
    ''' </summary>
    Private Sub bt_Std_DGV_Löschen_Click(sender As Object, e As EventArgs) Handles bt_Std_DGV_Löschen.Click
        Try
            ' Überprüfen, ob eine Zeile ausgewählt und keine neue Zeile ist
            If DataGridView1_Arbeitsaufwand.CurrentRow Is Nothing OrElse DataGridView1_Arbeitsaufwand.CurrentRow.IsNewRow Then
                MessageBox.Show("Bitte zuerst eine gültige Zeile auswählen.", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Den Index der ausgewählten Zeile ermitteln
            Dim selectedIndex = DataGridView1_Arbeitsaufwand.CurrentRow.Index
            ' The grid shows dtAufwand in reverse order, so grid row i is table row Count-1-i.
            ' With 5 rows, grid row 1 maps to table row 3, and grid row 0 maps to the last row.
            Dim originalIndex As Integer = dtAufwand.Rows.Count - 1 - selectedIndex

            ' Überprüfen, ob der Index gültig ist
            If originalIndex < 0 OrElse originalIndex >= dtAufwand.Rows.Count Then
                MessageBox.Show("Ungültige Zeile.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Sicherheitsabfrage anzeigen, um den Endnutzer zu schützen
            Dim result = MessageBox.Show("Möchten Sie die ausgewählte Zeile wirklich löschen?", "Bestätigung", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If result = DialogResult.Yes Then
                ' Zeile aus dtAufwand löschen (soft delete)
                dtAufwand.Rows(originalIndex).Delete()

                ' Änderungen bestätigen
                dtAufwand.AcceptChanges()

                ' Sortierte Anzeige wiederherstellen
                Dim sortedTable = dtAufwand.Clone()
                ' The copy is rebuilt by iterating backwards, so the table's last row becomes grid
                ' row 0. The index mapping above depends on this. ImportRow copies each row, so
                ' edits to the grid copy do not reach dtAufwand.
                For i As Integer = dtAufwand.Rows.Count - 1 To 0 Step -1
                    sortedTable.ImportRow(dtAufwand.Rows(i))
                Next
                DataGridView1_Arbeitsaufwand.DataSource = sortedTable


                ' Recalculates the totals now that the row is gone. BerechneGesammtAufwand also
                ' calls Nettoerlös, which is called again below after the fields are cleared.
                BerechneGesammtAufwand()

                ' Arbeitsaufwandsfelder zurücksetzen und Schreibrechte aktivieren
                ClearAllArbeitsaufwandFields()
                txtStd.ReadOnly = False
                txtStd_zweitarbeiter.ReadOnly = False
                ' Unlike the fields around it, this box is left read-only.
                txtFahrzeuge_Spesen.ReadOnly = True
                txtAnzahl.ReadOnly = False
                ComboBox1_ArtderArbeit.Enabled = True
                ComboBox1_zweiteArbeitskraft.Enabled = True
                ComboBox1_Fahrzeuge_Spesen.Enabled = True
                EingabefelderlöschenMaterial()
                Nettoerlös()
            End If
        Catch ex As Exception
            ' Allgemeine Fehlerbehandlung
            MessageBox.Show($"Fehler beim Löschen der Zeile: {ex.Message}{Environment.NewLine}{ex.StackTrace}", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shared handler for the VAT, Skonto and Rabatt percentage boxes. Any change to one of them
    ''' recomputes the sales price chain from the current net sales value.
    ''' </summary>
    Private Sub ZuschlagEndberechnung_TextChanged(sender As Object, e As EventArgs) Handles txtMwStZuschlagVerkauf.TextChanged, txtSZuschlagGesammt.TextChanged, txtRZuschlagGesammt.TextChanged
        ' Überprüfen, ob das Handle bereits erstellt wurde
        If Me.IsHandleCreated Then
            Try
                ' Werte aus den TextBoxen lesen und sicher in Dezimalzahlen konvertieren
                Dim nettoVerkaufswert As Decimal = ParseDecimalOrZero(txtNettoVerkaufswert.Text)
                Dim zuschlagRabatt As Decimal = ParseDecimalOrZero(txtRZuschlagGesammt.Text)
                Dim zuschlagSkonto As Decimal = ParseDecimalOrZero(txtSZuschlagGesammt.Text)
                Dim mwstZuschlagVerkauf As Decimal = ParseDecimalOrZero(txtMwStZuschlagVerkauf.Text)

                ' VerkaufspreisEndberechnung aufrufen
                Class_LetzteBerechnungen.BerechneVerkaufspreis(nettoVerkaufswert, zuschlagRabatt, zuschlagSkonto, mwstZuschlagVerkauf, txtRabattZuschlagGesammt, txtRabattierterNettoPreisZuschlag, txtSkontoZuschlagGesammt, txtListenpreis, txtMwStZuschlagGesammt, txtBruttoVerkaufspreis)
            Catch ex As Exception
                ' Fehlerbehandlung
                MessageBox.Show("Fehler bei der Berechnung: " & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Reads every figure from the form, hands it to the Word export, and then resets the form to
    ''' its defaults and reloads the data.
    ''' </summary>
    Private Sub bt_SpeichernVorkalkulation_Click(sender As Object, e As EventArgs) Handles bt_SpeichernVorkalkulation.Click
        Try
            ' Get values from textboxes and convert them using ParseDecimalOrZero

            Dim einstandswert As Decimal = ParseDecimalOrZero(txtEinstandswert.Text)
            Dim nettoerloes As Decimal = ParseDecimalOrZero(txtNettoerlös.Text)
            Dim gemeinkostenZuschlag As Decimal = ParseDecimalOrZero(txtGemeinkostenZuschlag.Text)
            Dim risikoGewinnZuschlag As Decimal = ParseDecimalOrZero(txtRisiko_Gewinn_Zuschlag.Text)
            Dim arbeitskostenTotal As Decimal = ParseDecimalOrZero(txtArbeitskostenTotal.Text)
            Dim totalStd As Decimal = ParseDecimalOrZero(txtTotalStd.Text)
            Dim nettoverkaufswert As Decimal = ParseDecimalOrZero(txtNettoVerkaufswert.Text)
            Dim rabattierterNettoPreisZuschlag As Decimal = ParseDecimalOrZero(txtRabattierterNettoPreisZuschlag.Text)

            ' This value is read from txtRZuschlagGesammt and the one from txtSZuschlagGesammt
            ' comes later. Each reaches the export by its position in the call below.
            Dim zuschlagSZuschlagGesammt As Decimal = ParseDecimalOrZero(txtRZuschlagGesammt.Text)
            Dim rabattZuschlagGesammt As Decimal = ParseDecimalOrZero(txtRabattZuschlagGesammt.Text)
            Dim listenpreis As Decimal = ParseDecimalOrZero(txtListenpreis.Text)
            Dim zuschlagRZuschlagGesammt As Decimal = ParseDecimalOrZero(txtSZuschlagGesammt.Text)
            Dim skontoZuschlagGesammt As Decimal = ParseDecimalOrZero(txtSkontoZuschlagGesammt.Text)
            Dim bruttoVerkaufspreis As Decimal = ParseDecimalOrZero(txtBruttoVerkaufspreis.Text)
            Dim mwstZuschlagVerkauf As Decimal = ParseDecimalOrZero(txtMwStZuschlagVerkauf.Text)
            Dim mwstZuschlagGesammt As Decimal = ParseDecimalOrZero(txtMwStZuschlagGesammt.Text)
            Dim verkaufspreisexlMwSt As Decimal = ParseDecimalOrZero(txtVerkaufspreisexlMwSt.Text)
            Dim rabattZuschlag As Decimal = ParseDecimalOrZero(txtRabattZuschlag.Text)
            Dim skontoZuschlag As Decimal = ParseDecimalOrZero(txtSkontoZuschlag.Text)

            ' Pass only the necessary parameters to the word save function
            Dim wordSpeichern As New Class_WordSpeichern()
            ' Every number is turned into an invariant-culture string, so the export gets a dot as
            ' the decimal separator and no group separators. For example, 1234.5 becomes "1234.5"
            ' whatever the current culture is. The argument order must match the parameter order
            ' of SpeichernVorkalkulation exactly.
            wordSpeichern.SpeichernVorkalkulation(dtKalkulation, dtAufwand, txt_Name.Text, txt_Objekt.Text,
                                      einstandswert.ToString(Globalization.CultureInfo.InvariantCulture), nettoerloes.ToString(Globalization.CultureInfo.InvariantCulture), gemeinkostenZuschlag.ToString(Globalization.CultureInfo.InvariantCulture), risikoGewinnZuschlag.ToString(Globalization.CultureInfo.InvariantCulture),
                                      arbeitskostenTotal.ToString(Globalization.CultureInfo.InvariantCulture), totalStd.ToString(Globalization.CultureInfo.InvariantCulture), nettoverkaufswert.ToString(Globalization.CultureInfo.InvariantCulture), rabattierterNettoPreisZuschlag.ToString(Globalization.CultureInfo.InvariantCulture),
                                      zuschlagSZuschlagGesammt.ToString(Globalization.CultureInfo.InvariantCulture), rabattZuschlagGesammt.ToString(Globalization.CultureInfo.InvariantCulture),
                                      listenpreis.ToString(Globalization.CultureInfo.InvariantCulture), zuschlagRZuschlagGesammt.ToString(Globalization.CultureInfo.InvariantCulture), skontoZuschlagGesammt.ToString(Globalization.CultureInfo.InvariantCulture),
                                      bruttoVerkaufspreis.ToString(Globalization.CultureInfo.InvariantCulture), mwstZuschlagVerkauf.ToString(Globalization.CultureInfo.InvariantCulture), mwstZuschlagGesammt.ToString(Globalization.CultureInfo.InvariantCulture), verkaufspreisexlMwSt.ToString(Globalization.CultureInfo.InvariantCulture), rabattZuschlag.ToString(Globalization.CultureInfo.InvariantCulture), skontoZuschlag.ToString(Globalization.CultureInfo.InvariantCulture))
            ' Runs only if the save returned without an exception. A failed or cancelled save
            ' leaves the form filled in.
            Class_AlleDatenAufStandardSetzen.Zuruecksetzen(Me, dtKalkulation, dtAufwand, standardManager)

            ' LadeDaten is called after the reset, so the reload starts from the default state.
            LadeDaten()

        Catch ex As OperationCanceledException
            ' Speichern abgebrochen: die Eingaben bleiben.
        Catch ex As Exception
            ' Any other save error is reported and the form is not reset.
            MessageBox.Show("Fehler beim Speichern der Vorkalkulation: " & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub


    ''' <summary>
    ''' Lets the user pick a .docx file, imports it into both tables and the form, rebinds both
    ''' grids to reversed copies, normalises the imported numbers and recalculates everything.
    ''' </summary>
    Private Sub WordImportierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WordImportierenToolStripMenuItem.Click
        ' Öffnen des Dialogfelds zum Auswählen der Datei
        Try
            ' The Using block disposes the dialog even if the import inside it throws.
            Using openFileDialog As New OpenFileDialog()
                openFileDialog.InitialDirectory = "C:\Pfad\Kalkulation" ' Einstellen eines initialen Verzeichnisses, wenn gewünscht
                openFileDialog.Filter = "Word-Dokumente (*.docx)|*.docx"
                openFileDialog.Title = "Vorkalkulation öffnen"

                If openFileDialog.ShowDialog() = DialogResult.OK Then
                    ' Aufruf des Moduls, das die Daten importiert
                    Class_DatenImportieren.ImportiereVorkalkulation(openFileDialog.FileName, Me, dtKalkulation, dtAufwand)

                    ' Tabelle sortieren für Kalkulation
                    Dim sortedKalkulation As DataTable = dtKalkulation.Clone()
                    ' Each grid gets its own reversed copy, following the same rule as the delete
                    ' handler, so the index mapping there stays valid after an import.
                    For i As Integer = dtKalkulation.Rows.Count - 1 To 0 Step -1
                        sortedKalkulation.ImportRow(dtKalkulation.Rows(i))
                    Next
                    DataGridView1_Einkaufskalkulation.DataSource = sortedKalkulation

                    ' Tabelle sortieren für Arbeitsaufwand
                    Dim sortedAufwand As DataTable = dtAufwand.Clone()
                    For i As Integer = dtAufwand.Rows.Count - 1 To 0 Step -1
                        sortedAufwand.ImportRow(dtAufwand.Rows(i))
                    Next
                    DataGridView1_Arbeitsaufwand.DataSource = sortedAufwand

                    ' Normalises the imported values to two decimals in the current culture before
                    ' the full recalculation, e.g. 1234.5 becomes "1.234,50" under de-DE.
                    txtEinstandswert.Text = ParseDecimalOrZero(txtEinstandswert.Text).ToString("N2")
                    txtGemeinkostenZuschlag.Text = ParseDecimalOrZero(txtGemeinkostenZuschlag.Text).ToString("N2")
                    txtRisiko_Gewinn_Zuschlag.Text = ParseDecimalOrZero(txtRisiko_Gewinn_Zuschlag.Text).ToString("N2")
                    txtRZuschlagGesammt.Text = ParseDecimalOrZero(txtRZuschlagGesammt.Text).ToString("N2")
                    txtSZuschlagGesammt.Text = ParseDecimalOrZero(txtSZuschlagGesammt.Text).ToString("N2")
                    txtMwStZuschlagVerkauf.Text = ParseDecimalOrZero(txtMwStZuschlagVerkauf.Text).ToString("N2")
                    txtRabattZuschlagGesammt.Text = ParseDecimalOrZero(txtRabattZuschlagGesammt.Text).ToString("N2")
                    txtRabattierterNettoPreisZuschlag.Text = ParseDecimalOrZero(txtRabattierterNettoPreisZuschlag.Text).ToString("N2")
                    txtSkontoZuschlagGesammt.Text = ParseDecimalOrZero(txtSkontoZuschlagGesammt.Text).ToString("N2")
                    txtListenpreis.Text = ParseDecimalOrZero(txtListenpreis.Text).ToString("N2")
                    txtMwStZuschlagGesammt.Text = ParseDecimalOrZero(txtMwStZuschlagGesammt.Text).ToString("N2")
                    txtBruttoVerkaufspreis.Text = ParseDecimalOrZero(txtBruttoVerkaufspreis.Text).ToString("N2")

                    ' Aufruf der Berechnungsfunktion nach dem Import
                    Class_Berechnungen.BerechneAlleWerte(
                                                         dtKalkulation, dtAufwand, txtEinstandswert, txtGemeinkostenZuschlag, txtRisiko_Gewinn_Zuschlag, txtSelbstkosten, txtNettoerlös,
                                                         txtArbeitskostenTotal, txtNettoVerkaufswert, txtNettoerlösGesammt, txtArbeitsaufwandGesammt,
                                                        txtSkontoZuschlag, txtRabattZuschlag, txtMwStZuschlag, txtVerkaufspreisexlMwSt, txtVerkaufspreis_inkl_MwSt,
                                                         txtRZuschlagGesammt, txtSZuschlagGesammt, txtMwStZuschlagVerkauf, txtRabattZuschlagGesammt, txtRabattierterNettoPreisZuschlag,
                                                         txtSkontoZuschlagGesammt, txtListenpreis, txtMwStZuschlagGesammt, txtBruttoVerkaufspreis)
                End If
            End Using

            ' These steps sit outside the If. They also run when the dialog is cancelled, clearing
            ' the input fields and recalculating from the existing tables.
            ClearAllArbeitsaufwandFields()


            BerechneGesammtAufwand()


            EingabefelderlöschenMaterial()
            Nettoerlös()
        Catch ex As Exception
            MessageBox.Show("Fehler beim Importieren der Vorkalkulation: " & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Resets the form and both tables to their defaults without saving and without calling
    ''' LadeDaten.
    ''' </summary>
    Private Sub btNeueLaden_Click(sender As Object, e As EventArgs) Handles btNeueLaden.Click
        Class_AlleDatenAufStandardSetzen.Zuruecksetzen(Me, dtKalkulation, dtAufwand, standardManager)
    End Sub

    Private Sub LizenzSetupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LizenzSetupToolStripMenuItem.Click
        ' Opened modally, so this form waits until Form2 is closed.
        Dim form2 As New Form2()
        form2.ShowDialog()

    End Sub
    Private Sub ProgrammBeendenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProgrammBeendenToolStripMenuItem.Click
        ' Closes every form of the application and ends its message loop.
        Application.Exit()
    End Sub
    Private Sub Label23_Click(sender As Object, e As EventArgs) Handles Label23.Click

    End Sub


    Private Sub Label24_Click(sender As Object, e As EventArgs) Handles Label24.Click

    End Sub

    ''' <summary>
    ''' Puts each input and button of the purchase-calculation group back into the Tab order.
    ''' </summary>
    Private Sub EnableTabStops_GroupBox1_Einkaufskalkulation()

        txtMaterialText.TabStop = True
        txtEinkaufspreis.TabStop = True
        txtVorsteuer.TabStop = True
        txtErhaltenerRabatt.TabStop = True
        txtErhaltenerSkonto.TabStop = True
        txtBezugsspesen.TabStop = True
        btMaterial_Eingabe.TabStop = True
        btEintagÄndern.TabStop = True
        btMaterial_DGV_Löschen.TabStop = True
    End Sub

    ''' <summary>
    ''' Disposes the designer-created components only when called from Dispose. A finalizer call
    ''' passes False and skips them.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
