Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.Globalization
Imports Newtonsoft.Json

''' <summary>
''' Startup gate that opens the main form only after a license binds or a trial is still running.
''' </summary>
Module Program

    ''' <summary>
    ''' Windows Forms dialogs require a single-threaded apartment on the UI thread.
    ''' </summary>
    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        ' Must run before any window is created, including the message boxes below.
        Application.SetCompatibleTextRenderingDefault(False)
        ' 1. Lizenzprüfung
        Try
            ' A license file takes precedence: while it exists, the trial is never consulted, even
            ' if the license fails.
            If File.Exists(LicenseManager.LicensePath) Then
                Dim licenseToken As String = File.ReadAllText(LicenseManager.LicensePath, System.Text.Encoding.UTF8).Trim()
                ' One call checks signature, device binding and expiry; on success startup
                ' continues after the message box.
                Dim bindResult = BindLicenseKey(licenseToken)
                If bindResult.Item1 Then
                    MessageBox.Show(bindResult.Item2, "Lizenz", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Trialdatei löschen, wenn vorhanden
                    Dim trialPath As String = System.IO.Path.Combine(
                        System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData),
                        "Zenlelin_Software_Entwicklung", "Kalkulation", "trial.dat")
                    ' Same path as LicenseManager.TrialInfoPath. Deletion errors are swallowed so
                    ' a locked file cannot stop a licensed start.
                    If File.Exists(trialPath) Then
                        Try : File.Delete(trialPath) : Catch : End Try
                    End If
                    ' weiter im Programmstart
                Else
                    ' Zeitrest anzeigen, falls Lizenz abgelaufen
                    Dim zeitRest As String = ""
                    Try
                        ' A token without '.' makes IndexOf return -1 and Substring throw, which
                        ' the Catch maps to the generic message.
                        Dim payloadBytes = System.Convert.FromBase64String(licenseToken.Substring(0, licenseToken.IndexOf("."c)))
                        Dim li = JsonConvert.DeserializeObject(Of LicenseManager.LicenseInfo)(System.Text.Encoding.UTF8.GetString(payloadBytes))

                        ' The payload is read without checking its signature, only to choose the
                        ' message text.
                        If System.String.Equals(li.Duration, "unlimited", System.StringComparison.OrdinalIgnoreCase) Then
                            zeitRest = "Lizenz unbegrenzt gültig."
                        ElseIf li.ExpiryUtc <> DateTime.MinValue Then
                            zeitRest = $"Lizenz abgelaufen am {(li.ExpiryUtc.ToLocalTime()):f}."
                        Else
                            zeitRest = "Lizenz ungültig oder abgelaufen."
                        End If
                    Catch
                        zeitRest = "Lizenz ungültig oder abgelaufen."
                    End Try

                    MessageBox.Show(zeitRest, "Lizenz abgelaufen", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    Dim licensed As Boolean = False
                    ' Only DialogResult.OK leads to re-reading LicensePath, and the file must then
                    ' pass BindLicenseKey again before licensed is set.
                    Using activateForm As New Form2()
                        If activateForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            If File.Exists(LicenseManager.LicensePath) Then
                                Dim bindResultNow = BindLicenseKey(File.ReadAllText(LicenseManager.LicensePath, System.Text.Encoding.UTF8).Trim())
                                If bindResultNow.Item1 Then
                                    licensed = True
                                    MessageBox.Show(bindResultNow.Item2, "Lizenz", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    ' Trialdatei löschen, wenn vorhanden
                                    Dim trialPath As String = System.IO.Path.Combine(
                                        System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData),
                                        "Zenlelin_Software_Entwicklung", "Kalkulation", "trial.dat")
                                    If File.Exists(trialPath) Then
                                        Try : File.Delete(trialPath) : Catch : End Try
                                    End If
                                    ' weiter im Programmstart
                                End If
                            End If
                        End If
                    End Using

                    ' Returning before Application.Run means the main form is never shown.
                    If Not licensed Then
                        MessageBox.Show("Keine gültige Lizenz vorhanden. Anwendung wird beendet.", "Lizenz", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Application.Exit()
                        Return
                    End If
                End If
            Else
                ' 2. Keine Lizenzdatei: Trialprüfung (einen Monat nach erstem Start)
                Dim trialResult = LicenseManager.IsTrialValid()
                If trialResult.Item1 Then
                    MessageBox.Show(trialResult.Item2, "Testversion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Testversion abgelaufen. Bitte kaufen Sie eine Lizenz.", "Testversion abgelaufen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Lizenzabfrage erzwingen
                    Dim licensed As Boolean = False
                    ' Same activation path as the expired-license branch: success requires OK from
                    ' the dialog plus a successful bind of the newly written file.
                    Using activateForm As New Form2()
                        If activateForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            If File.Exists(LicenseManager.LicensePath) Then
                                Dim bindResultNow = BindLicenseKey(File.ReadAllText(LicenseManager.LicensePath, System.Text.Encoding.UTF8).Trim())
                                If bindResultNow.Item1 Then
                                    licensed = True
                                    MessageBox.Show(bindResultNow.Item2, "Lizenz", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    ' Trialdatei löschen, wenn vorhanden
                                    Dim trialPath As String = System.IO.Path.Combine(
                                        System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData),
                                        "Zenlelin_Software_Entwicklung", "Kalkulation", "trial.dat")
                                    If File.Exists(trialPath) Then
                                        Try : File.Delete(trialPath) : Catch : End Try
                                    End If
                                    ' weiter im Programmstart, Form startet noch
                                End If
                            End If
                        End If
                    End Using
                    If Not licensed Then
                        MessageBox.Show("Keine gültige Lizenz vorhanden. Anwendung wird beendet.", "Lizenz", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Application.Exit()
                        Return
                    End If
                End If
            End If

            ' Formular starten
            Application.Run(New Form1())
        Catch ex As Exception
            ' Any unexpected exception during the checks ends startup with a message instead of
            ' opening the main form.
            MessageBox.Show("Fehler beim Starten der Anwendung: " & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
        End Try
    End Sub

    ' Trialprüfung
    Public Function IsTrialValid() As (Boolean, String)
        ' Main calls LicenseManager.IsTrialValid explicitly. This variant stores the start as
        ' plain text instead of encrypting it, so each one can parse only a file it wrote itself;
        ' a mismatch throws and returns failure.
        Try
            Dim trialInfoPath As String = System.IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
                "Zenlelin_Software_Entwicklung", "Kalkulation", "trial.dat")

            If Not File.Exists(trialInfoPath) Then
                ' ==== Trial noch nicht begonnen: 1 Monat ab JETZT starten ====
                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(trialInfoPath))
                ' The "o" format is culture-invariant, so writing it needs no culture argument.
                File.WriteAllText(trialInfoPath, DateTime.UtcNow.ToString("o"), System.Text.Encoding.UTF8)
            End If

            ' ==== Anfangsdatum auslesen
            Dim startDate = System.DateTime.ParseExact(File.ReadAllText(trialInfoPath, System.Text.Encoding.UTF8).Trim(), "o", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.RoundtripKind)

            ' ==== Ablaufdatum prüfen (1 Monat nach Start)
            Dim endDate = startDate.AddMonths(1)
            ' Inclusive boundary, as in LicenseManager.IsTrialValid.
            If DateTime.UtcNow <= endDate Then
                Return (True, $"1 Monat Testversion gültig bis {endDate.ToLocalTime():f}. Wenn Sie denken man kann die Application breichen erwerben Sie eine Lizenz.")
            Else
                Return (False, "Testversion abgelaufen. Bitte kaufen Sie eine Lizenz.")
            End If

        Catch ex As Exception
            Return (False, "Trialprüfung fehlgeschlagen: " & ex.Message)
        End Try
    End Function

End Module
