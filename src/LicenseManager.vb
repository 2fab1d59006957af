Imports System.IO
Imports System.Text

Imports System.Security.Cryptography
Imports System.Net.NetworkInformation
Imports Newtonsoft.Json
''' <summary>
''' Module of shared helpers for signed license keys and the trial clock. A key is the Base64 of a
''' JSON LicenseInfo, a ".", then the Base64 of an HMAC-SHA256 computed over exactly those JSON
''' bytes with secretKey.
''' </summary>
Public Module LicenseManager

    ''' <summary>
    ''' Payload carried inside every key. Duration holds one of allowedTokens, BoundMac is Nothing
    ''' or a MAC string as returned by GetPrimaryMacAddress, and IssuedUtc is the start point from
    ''' which BindLicenseKey counts the duration.
    ''' </summary>
    Public Class LicenseInfo
        Public Property Duration As String
        Public Property BoundMac As String
        Public Property IssuedUtc As DateTime
        Public Property ExpiryUtc As DateTime
    End Class

    ''' <summary>
    ''' Machine-wide location, so an activation written by CreateAndSaveCustomerLicense applies to
    ''' every user of the machine.
    ''' </summary>
    Public ReadOnly LicensePath As String = System.IO.Path.Combine(
        Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
        "Zenlelin_Software_Entwicklung", "Kalkulation", "license.dat")

    ''' <summary>
    ''' Holds the AES-encrypted first-start timestamp; its mere existence means the trial clock has
    ''' already started.
    ''' </summary>
    Public ReadOnly TrialInfoPath As String = System.IO.Path.Combine(
        Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
        "Zenlelin_Software_Entwicklung", "Kalkulation", "trial.dat")

    ' Geheimer Schlüssel für die Signatur
    Private ReadOnly secretKey As Byte() = System.Text.Encoding.UTF8.GetBytes("PLACEHOLDER_SECRET_KEY")

    ' Erlaubte Tokens — tokenbasiertes Laufzeitmodell (bevorzugt)
    Private ReadOnly allowedTokens As String() = {"2min", "7d", "1m", "3m", "6m", "1y", "unlimited"}

    ''' <summary>
    ''' The key's byte length must be 16, 24 or 32 (AES-128/192/256), and the IV must be 16 bytes,
    ''' otherwise assigning them to Aes throws.
    ''' </summary>
    Private ReadOnly AesKey As Byte() = System.Text.Encoding.UTF8.GetBytes("PLACEHOLDER_AES_KEY_0123456789AB")
    Private ReadOnly AesIV As Byte() = System.Text.Encoding.UTF8.GetBytes("PLACEHOLDER_IV16")



    ''' <summary>
    ''' Erstellt einen lizenzierten Key (Base64(payload).Base64(sig)), Das ist der String den du verteilst.
    ''' - durationToken muss eines von allowedTokens sein (z.B. "7d").
    ''' - boundMac optional; falls angegeben, wird Key an diese MAC gebunden.
    ''' Rückgabe: Token-Key als String.
    ''' </summary>
    Public Function CreateLicense(durationToken As String, Optional boundMac As String = Nothing) As String
        ' Normalizing first means " 7D " is checked and stored as "7d", so the signed payload
        ' always carries the lowercase token.
        durationToken = durationToken.Trim().ToLowerInvariant()
        If Not IsValidDurationToken(durationToken) Then
            Throw New ArgumentException($"Ungültiger durationToken: {durationToken}")
        End If

        ' JSON-Payload enthält Token statt fixem Datum (Ablauf wird beim Aktivieren berechnet)
        Dim payload = JsonConvert.SerializeObject(New LicenseInfo() With {
            .Duration = durationToken,
            .BoundMac = If(String.IsNullOrWhiteSpace(boundMac), Nothing, boundMac),
            .IssuedUtc = DateTime.UtcNow
        })

        ' The signature covers these exact bytes and validation recomputes it over the decoded
        ' Base64, so any change to the JSON, even whitespace, invalidates the key.
        Dim payloadBytes = System.Text.Encoding.UTF8.GetBytes(payload)

        Dim result As String
        Using hmac As New System.Security.Cryptography.HMACSHA256(secretKey)
            Dim hashBytes As Byte() = hmac.ComputeHash(payloadBytes)
            ' Standard Base64 never contains '.', so the first '.' cleanly separates the payload
            ' from the 44-character Base64 of the 32-byte hash.
            result = Convert.ToBase64String(payloadBytes) & "." & Convert.ToBase64String(hashBytes)
        End Using

        Return result
    End Function


    ''' <summary>
    ''' Validiert den Token-Key:
    ''' Rückgabe (Valid, Message, DurationToken, BoundMac).
    ''' </summary>
    Public Function ValidateLicenseKey(encodedKey As String) As (Boolean, String, String, String)
        ' (Valid, Message, DurationToken, BoundMac)
        If String.IsNullOrWhiteSpace(encodedKey) Then
            ' Null, empty and whitespace-only keys are rejected before any decoding.
            Return (False, "Kein Key übergeben.", Nothing, Nothing)
        End If

        Try
            ' Only the first '.' splits the key; any further dots end up in the signature part,
            ' make Base64 decoding fail, and are caught below.
            Dim idx = encodedKey.IndexOf("."c)
            If idx < 0 Then
                Return (False, "Ungültiger Key: Trenner '.' fehlt.", Nothing, Nothing)
            End If

            Dim b64payload = encodedKey.Substring(0, idx)
            Dim b64sig = encodedKey.Substring(idx + 1)

            ' Malformed Base64 throws FormatException here, which the Catch turns into a (False,
            ' message) result instead of letting it propagate.
            Dim payloadBytes = Convert.FromBase64String(b64payload)
            Dim sigBytes = Convert.FromBase64String(b64sig)

            Dim li As LicenseInfo

            Using hmac As New System.Security.Cryptography.HMACSHA256(secretKey)
                Dim expected As Byte() = hmac.ComputeHash(payloadBytes)
                ' The signature is checked before deserializing, so JSON whose signature does not
                ' match is never parsed.
                If Not ByteArrayEquals(sigBytes, expected) Then
                    Return (False, "Lizenzsignatur ungültig.", Nothing, Nothing)
                End If
            End Using

            ' JSON parsen
            li = JsonConvert.DeserializeObject(Of LicenseInfo)(System.Text.Encoding.UTF8.GetString(payloadBytes))

            ' Catches signed payloads without a usable duration, such as "null" (li is Nothing) or
            ' "{}" (Duration is Nothing).
            If li Is Nothing OrElse String.IsNullOrWhiteSpace(li.Duration) Then
                Return (False, "Lizenzdaten unvollständig.", Nothing, Nothing)
            End If

            ' Duration is matched case-insensitively, but the value returned in Item3 is
            ' li.Duration exactly as stored, not normalized.
            If Not IsValidDurationToken(li.Duration) Then
                Return (False, "Lizenz enthält ungültige Laufzeit-Angabe.", Nothing, Nothing)
            End If

            ' KEINE Ablaufprüfung hier — nur Signatur + Dauer + BoundMac zurückgeben
            Return (True, "Lizenz gültig (Signatur OK).", li.Duration, li.BoundMac)

        Catch ex As Exception
            ' Every failure path, including decoding and JSON errors, returns Nothing for Item3
            ' and Item4.
            Return (False, "Fehler bei Lizenzprüfung: " & ex.Message, Nothing, Nothing)
        End Try
    End Function


    ''' <summary>
    ''' Prüft die Gerätebindung des Keys und den Ablauf.
    ''' Rückgabe: (Success, Message)
    ''' </summary>
    Public Function BindLicenseKey(encodedKey As String) As (Boolean, String)
        ' Only a key that passes the signature and token checks reaches the device and expiry
        ' checks.
        Dim validation = ValidateLicenseKey(encodedKey)
        If Not validation.Item1 Then
            Return (False, validation.Item2)
        End If

        Try
            ' Uses the same MAC source that CreateAndSaveCustomerLicense writes into the payload,
            ' so a key bound on this machine compares equal here.
            Dim mac = GetPrimaryMacAddress()

            ' The payload is decoded a second time because ValidateLicenseKey returns the duration
            ' and MAC but not IssuedUtc, which the expiry needs.
            Dim idx = encodedKey.IndexOf("."c)
            If idx < 0 Then
                Return (False, "Ungültiger Key: Trenner '.' fehlt.")
            End If
            Dim b64payload = encodedKey.Substring(0, idx)
            Dim payloadJson = System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(b64payload))
            Dim li = JsonConvert.DeserializeObject(Of LicenseInfo)(payloadJson)

            ' Falls payload MAC gesetzt hat: prüfen
            If Not String.IsNullOrWhiteSpace(li.BoundMac) Then
                ' A key without BoundMac passes on any device. A bound key passes only if it
                ' equals the current MAC ignoring case, so an empty MAC (no active adapter) never
                ' matches a bound key.
                If Not String.Equals(li.BoundMac, mac, StringComparison.OrdinalIgnoreCase) Then
                    Return (False, "Lizenz ist nicht für dieses Gerät autorisiert.")
                End If
            End If

            ' Ablaufdatum berechnen
            Dim expiry As DateTime
            ' "unlimited" must be handled here because GetExpiryFromToken throws for it.
            If String.Equals(validation.Item3, "unlimited", StringComparison.OrdinalIgnoreCase) Then
                expiry = DateTime.MaxValue
            Else
                ' Expiry counts from the payload's IssuedUtc. For a key written by
                ' CreateAndSaveCustomerLicense that is the activation moment, so "7d" activated at
                ' 10:00 UTC runs until 10:00 UTC seven days later.
                expiry = GetExpiryFromToken(li.IssuedUtc, validation.Item3)
            End If


            ' The boundary is inclusive: a check at exactly the expiry instant still succeeds.
            If DateTime.UtcNow <= expiry Then
                ' The MaxValue test comes before the message text is built, so ToLocalTime is
                ' never applied to the maximum date.
                Dim msg = If(expiry = DateTime.MaxValue, "Lizenz unbegrenzt gültig.", $"Lizenz gültig bis {expiry.ToLocalTime():f}.")
                Return (True, msg)
            Else
                Return (False, $"Lizenz abgelaufen am {expiry.ToLocalTime():f}.")
            End If
        Catch ex As Exception
            ' Exceptions such as unreadable JSON or an unknown token thrown by GetExpiryFromToken
            ' end here as a failure message.
            Return (False, "Fehler beim Binden des Keys: " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Adds the token's span to the given start and keeps its DateTimeKind. Month and year steps
    ''' use calendar arithmetic, so "1m" from the 31st ends on the last day of a shorter following
    ''' month, such as the 30th. "unlimited" and any unknown token throw ArgumentException.
    ''' </summary>
    Public Function GetExpiryFromToken(startLocal As DateTime, token As String) As DateTime
        ' Trimming and lowercasing let " 1Y " match "1y".
        Select Case token.Trim().ToLowerInvariant()
            Case "2min"
                Return startLocal.AddMinutes(2)
            Case "7d"
                Return startLocal.AddDays(7)
            Case "1m"
                Return startLocal.AddMonths(1)
            Case "3m"
                Return startLocal.AddMonths(3)
            Case "6m"
                Return startLocal.AddMonths(6)
            Case "1y"
                Return startLocal.AddYears(1)
            Case Else
                Throw New ArgumentException($"Unbekannter Token: {token}")
        End Select
    End Function

    ''' <summary>
    ''' Liefert die MAC der ersten aktiven Nicht-Loopback-Schnittstelle.
    ''' </summary>
    Public Function GetPrimaryMacAddress() As String
        ' Erstes Interface mit Status UP suchen, das keine Loopback-Schnittstelle ist
        Dim ifaces = NetworkInterface.GetAllNetworkInterfaces()
        ' Adapters are checked in the order the OS enumerates them. The first one that is not
        ' loopback, is up and has a non-empty address wins, so enabling or disabling adapters can
        ' change the result.
        For Each nic In ifaces
            Try
                If nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                If nic.OperationalStatus <> OperationalStatus.Up Then Continue For
                Dim mac = nic.GetPhysicalAddress().GetAddressBytes()
                If mac.Length = 0 Then Continue For

                ' BitConverter.ToString writes uppercase hex pairs joined by '-', so the bytes
                ' &H0A, &HB1 become "0A-B1".
                Return BitConverter.ToString(mac)
            Catch
                ' An adapter that throws while being queried is skipped, and the search continues
                ' with the next one.
                Continue For
            End Try
        Next

        ' Fallback: leere MAC
        Return String.Empty
    End Function

    ' ---------- Hilfsfunktionen ----------

    Private Function IsValidDurationToken(token As String) As Boolean
        ' Nothing and whitespace-only tokens are never valid.
        If String.IsNullOrWhiteSpace(token) Then Return False
        Dim t = token.Trim().ToLowerInvariant()
        ' After normalizing, the match must be exact, so "7D" passes but "7 d" does not.
        For Each a In allowedTokens
            If a = t Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True only when both arrays are non-null, have the same length and match byte for byte; two
    ''' empty arrays count as equal.
    ''' </summary>
    Private Function ByteArrayEquals(a As Byte(), b As Byte()) As Boolean
        If a Is Nothing OrElse b Is Nothing Then Return False
        If a.Length <> b.Length Then Return False
        For i As Integer = 0 To a.Length - 1
            If a(i) <> b(i) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Encrypts text with AesKey and AesIV under the Aes defaults and returns the ciphertext as
    ''' Base64; only DecryptString with the same key and IV reverses it.
    ''' </summary>
    Private Function EncryptString(input As String) As String
        Using aesAlg As Aes = Aes.Create()
            aesAlg.Key = AesKey
            aesAlg.IV = AesIV
            Dim encryptor = aesAlg.CreateEncryptor(aesAlg.Key, aesAlg.IV)
            Using ms As New MemoryStream()
                Using cs As New CryptoStream(ms, encryptor, CryptoStreamMode.Write)
                    Using sw As New StreamWriter(cs)
                        sw.Write(input)
                    End Using
                End Using
                ' ToArray is read after the writer and CryptoStream are disposed, because
                ' disposing them flushes the final padded block into ms; reading earlier would
                ' return truncated ciphertext.
                Return Convert.ToBase64String(ms.ToArray())
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Inverse of EncryptString. Malformed Base64 throws FormatException, and ciphertext without
    ''' valid padding typically throws CryptographicException; both are left to the caller.
    ''' </summary>
    Private Function DecryptString(input As String) As String
        Using aesAlg As Aes = Aes.Create()
            aesAlg.Key = AesKey
            aesAlg.IV = AesIV
            Dim decryptor = aesAlg.CreateDecryptor(aesAlg.Key, aesAlg.IV)
            Using ms As New MemoryStream(Convert.FromBase64String(input))
                Using cs As New CryptoStream(ms, decryptor, CryptoStreamMode.Read)
                    Using sr As New StreamReader(cs)
                        Return sr.ReadToEnd()
                    End Using
                End Using
            End Using
        End Using
    End Function

    ' === Trialprüfung ===
    Public Function IsTrialValid() As (Boolean, String)
        Try
            ' The first call on a machine creates the file, so the trial starts at the first run
            ' of this method, not at installation.
            If Not File.Exists(TrialInfoPath) Then
                ' Wenn keine Datei existiert → Trial starten
                Directory.CreateDirectory(Path.GetDirectoryName(TrialInfoPath))
                ' The round-trip "o" format with the invariant culture keeps the UTC kind and full
                ' precision, so ParseExact below restores the same instant.
                Dim encrypted = EncryptString(DateTime.UtcNow.ToString("o", System.Globalization.CultureInfo.InvariantCulture))
                File.WriteAllText(TrialInfoPath, encrypted, System.Text.Encoding.UTF8)
            End If
            ' A freshly written file is read back through the same path as an existing one, so
            ' both cases share one parse. Trim removes a surrounding line break before Base64
            ' decoding.
            Dim trialString = DecryptString(File.ReadAllText(TrialInfoPath, System.Text.Encoding.UTF8).Trim())
            Dim startDate = DateTime.ParseExact(trialString, "o", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.RoundtripKind)

            ' Calendar month arithmetic; the trial is still valid at exactly startDate plus one
            ' month because the comparison below is inclusive.
            Dim endDate = startDate.AddMonths(1)
            If DateTime.UtcNow <= endDate Then
                Return (True, $"1 Monat Testversion gültig bis {endDate.ToLocalTime():f}. " &
                               "Wenn Sie denken man kann die Application brauchen, erwerben Sie eine Lizenz.")
            Else
                Return (False, "Testversion abgelaufen. Bitte kaufen Sie eine Lizenz, um das Programm weiter zu verwenden.")
            End If
        Catch ex As Exception
            ' An edited or corrupted trial.dat makes decryption or parsing throw, and that counts
            ' as an expired trial rather than a restart.
            Return (False, "Trialprüfung fehlgeschlagen: " & ex.Message)
        End Try
    End Function

    ' Lizenzdatei einlesen, an dieses Gerät binden und speichern
    Public Function CreateAndSaveCustomerLicense(sourceFile As String, Optional overwriteExisting As Boolean = False) As (Boolean, String)
        Try
            ' Without overwriteExisting, an existing activation is never replaced.
            If File.Exists(LicensePath) AndAlso Not overwriteExisting Then
                Return (False, "Lizenz bereits aktiviert. license.dat existiert.")
            End If
            ' The old license is deleted before the source file is read and validated, so any
            ' later failure leaves the machine without license.dat.
            If overwriteExisting AndAlso File.Exists(LicensePath) Then
                File.Delete(LicensePath)
            End If

            If Not File.Exists(sourceFile) Then
                Return (False, "Lizenzdatei nicht gefunden.")
            End If

            Dim originalToken = File.ReadAllText(sourceFile, Encoding.UTF8).Trim()
            If String.IsNullOrWhiteSpace(originalToken) Then
                Return (False, "Lizenzdatei ist leer.")
            End If

            ' The source key must carry a valid signature and token. Its own BoundMac is not
            ' checked, because the new token is bound to this machine either way.
            Dim validation = ValidateLicenseKey(originalToken)
            If Not validation.Item1 Then
                Return (False, "Ungültiger Original-Key: " & validation.Item2)
            End If

            Dim mac = GetPrimaryMacAddress()
            ' Without an active non-loopback adapter no binding is possible, and nothing is
            ' written.
            If String.IsNullOrEmpty(mac) Then
                Return (False, "Keine gültige MAC-Adresse gefunden.")
            End If

            ' Neuer Token mit BoundMac, aber kein Ablauf!
            Dim payload = JsonConvert.SerializeObject(New LicenseInfo() With {
                .Duration = validation.Item3,
                .BoundMac = mac,
                .IssuedUtc = DateTime.UtcNow
            })
            ' Signed exactly as in CreateLicense, so BindLicenseKey accepts it with the same
            ' secretKey. Because IssuedUtc was reset to now, the original duration starts counting
            ' at activation.
            Dim payloadBytes = Text.Encoding.UTF8.GetBytes(payload)
            Using hmac As New HMACSHA256(secretKey)
                Dim sig = hmac.ComputeHash(payloadBytes)
                Dim newToken = Convert.ToBase64String(payloadBytes) & "." & Convert.ToBase64String(sig)

                ' License-Datei schreiben
                Directory.CreateDirectory(Path.GetDirectoryName(LicensePath))
                ' Written without a trailing newline; readers Trim the text anyway.
                File.WriteAllText(LicensePath, newToken, Encoding.UTF8)
            End Using

            Return (True, "Lizenz erfolgreich erstellt und aktiviert.")
        Catch ex As Exception
            Return (False, "Fehler bei Lizenzgenerierung: " & ex.Message)
        End Try
    End Function

End Module
