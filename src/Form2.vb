Imports System.Windows.Forms
Imports System.IO
Imports System.Text

Public Class Form2
    ' Interner Speicher für den Pfad der geladenen Lizenzdatei (zum Aktualisieren toter Dateien)
    Private licenseFilePath As String = String.Empty

    ''' <summary>
    ''' Stores the chosen path in licenseFilePath before the file is read or validated. The path
    ''' therefore stays set even if reading throws or validation rejects the file, and
    ''' btLicenseEingabe2_Click later works from that field.
    ''' </summary>
    Private Sub btnOpenLicense2_Click(sender As Object, e As EventArgs) Handles btnOpenLicense2.Click
        Try
            Using openFileDlg As New OpenFileDialog()
                ' The first entry accepts both .lic and .txt files; "Alle Dateien" lets the user
                ' pick any other file, which then simply goes through the same validation.
                openFileDlg.Filter = "Lizenzdatei|*.lic;*.txt|Alle Dateien|*.*"

                If openFileDlg.ShowDialog() = DialogResult.OK Then
                    licenseFilePath = openFileDlg.FileName
                    ' Trim removes surrounding whitespace and line breaks, so the key is validated
                    ' and shown without them.
                    Dim licenseContent As String = File.ReadAllText(licenseFilePath, Encoding.UTF8).Trim()

                    Dim validation = LicenseManager.ValidateLicenseKey(licenseContent)

                    ' A non-empty Item4 is checked before Item1, so a file that is already bound
                    ' is rejected even if the key itself would count as valid.
                    If Not String.IsNullOrEmpty(validation.Item4) Then
                        MessageBox.Show("Diese Lizenzdatei ist bereits an ein Gerät gebunden und kann nicht geladen werden.",
                                    "Lizenzprüfung",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Warning)

                        ' Textfeld leeren
                        txtLicense.Text = String.Empty
                        Exit Sub
                    End If

                    If validation.Item1 Then
                        txtLicense.Text = licenseContent
                        ' Item2 carries the validator's detail text in both branches, appended
                        ' below the fixed status line.
                        MessageBox.Show("Lizenz erfolgreich geladen und gültig." & Environment.NewLine & validation.Item2,
                                    "Lizenzprüfung",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Ungültige Lizenzdatei: " & validation.Item2,
                                    "Lizenzprüfung",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)

                        ' Textfeld leeren
                        txtLicense.Text = String.Empty
                    End If
                End If
            End Using
        Catch ex As Exception
            ' Catches failures from reading the file or from validation and shows the exception
            ' type, message and stack trace instead of letting the form crash.
            MessageBox.Show(
            $"Fehler in Prozedur '{NameOf(btnOpenLicense2_Click)}': {ex.GetType().Name} - {ex.Message}{Environment.NewLine}{ex.StackTrace}",
            "Fehler beim Laden der Lizenz",
            MessageBoxButtons.OK,
            MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Requires a path from btnOpenLicense2_Click that still exists on disk, then creates the
    ''' customer license from it and restarts the application.
    ''' </summary>
    Private Sub btLicenseEingabe2_Click(sender As Object, e As EventArgs) Handles btLicenseEingabe2.Click
        Try
            ' Stelle sicher, dass eine Lizenzdatei bereits geladen wurde
            If String.IsNullOrWhiteSpace(licenseFilePath) OrElse Not File.Exists(licenseFilePath) Then
                MessageBox.Show("Bitte zuerst eine Lizenzdatei laden.",
                            "Hinweis",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The tuple's Item1 signals success, and Item2 holds the message shown when it fails.
            Dim result = LicenseManager.CreateAndSaveCustomerLicense(licenseFilePath, True)

            ' The text box is filled from LicenseManager.LicensePath, not from the loaded file, so
            ' it shows the license as it was stored.
            If result.Item1 = True Then
                ' Nachdem die Lizenz erstellt wurde, lade die endgültige Lizenz aus LicensePath
                txtLicense.Text = File.ReadAllText(LicenseManager.LicensePath, Encoding.UTF8).Trim()

                ' Überschreibe temporäre Datei als "tote Datei"
                Try
                    ' Writes the stored license text back over the loaded file, so that file
                    ' afterwards holds the same content as the license at LicensePath.
                    File.WriteAllText(licenseFilePath, txtLicense.Text, Encoding.UTF8)
                Catch ex As Exception
                    ' A write failure only warns, and activation still continues to the restart.
                    MessageBox.Show("Fehler beim Aktualisieren der Lizenzdatei: " & ex.Message,
                                "Fehler",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
                End Try

                ' After this message is confirmed, the application restarts.
                MessageBox.Show("Lizenz erfolgreich aktiviert und an dieses Gerät gebunden." & Environment.NewLine &
                            "Das Programm wird nun neu gestartet, um die Lizenz zu übernehmen.",
                            "Info",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)

                ' Neustart der Anwendung, damit die neue Lizenz verwendet wird
                Application.Restart()
            Else
                MessageBox.Show(result.Item2,
                            "Fehler bei der Lizenzaktivierung",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            ' Also covers a failure to read LicensePath after a successful creation, in which case
            ' no restart happens.
            MessageBox.Show(
            $"Fehler in Prozedur '{NameOf(btLicenseEingabe2_Click)}': {ex.GetType().Name} - {ex.Message}{Environment.NewLine}{ex.StackTrace}",
            "Lizenzaktivierung fehlgeschlagen",
            MessageBoxButtons.OK,
            MessageBoxIcon.Error)
        End Try

    End Sub

End Class
