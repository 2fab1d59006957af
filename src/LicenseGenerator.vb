Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Text

Module LicenseGenerator
    ' Lizenzpfad: Wird im protected Ordner unter ProgramData abgelegt
    Public ReadOnly LicensePath As String =
        Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
                     "Zenlelin_Software_Entwicklung", "Kalkulation", "license.dat")

    ''' <summary>
    ''' Erzeugt eine neue Lizenzdatei.
    ''' </summary>
    ''' <param name="expiry">Lizenzablaufdatum.</param>
    ''' <param name="unlimited">Wenn True, ist die Lizenz unbegrenzt gültig.</param>
    Public Sub GenerateLicense(expiry As Date, Optional unlimited As Boolean = False)
        ' Ermittle die primäre MAC-Adresse mittels NetworkInterface
        Dim macAddress As String = GetPrimaryMacAddress()
        If String.IsNullOrEmpty(macAddress) Then
            Throw New Exception("Keine gültige MAC-Adresse gefunden!")
        End If

        ' Erstelle den Lizenzinhalt im Format "MAC=<macAddress>;Expires=yyyy-MM-dd HH:mm;Unlimited=<True|False>"
        Dim licenseContent As String = $"MAC={macAddress};Expires={expiry.ToString("yyyy-MM-dd HH:mm")};Unlimited={unlimited}"

        ' Stelle sicher, dass das Verzeichnis existiert
        Directory.CreateDirectory(Path.GetDirectoryName(LicensePath))

        ' Schreibe die Lizenz in die Datei
        File.WriteAllText(LicensePath, licenseContent, Encoding.UTF8)
        Console.WriteLine("Lizenz erstellt: " & licenseContent)
    End Sub

    ''' <summary>
    ''' Versucht die primäre MAC-Adresse zu ermitteln.
    ''' Es wird über alle Netzwerkadapter iteriert und der erste aktive Adapter
    ''' (der nicht Loopback ist und den Status "Up" aufweist) zurückgegeben.
    ''' </summary>
    ''' <returns>Die MAC-Adresse als String mit Bindestrichen (z. B. "00-11-22-33-44-55"),
    '''          oder ein leerer String, falls keine geeignete Adresse gefunden wird.</returns>
    Public Function GetPrimaryMacAddress() As String
        For Each netInterface As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            Try
                If netInterface.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                If netInterface.OperationalStatus <> OperationalStatus.Up Then Continue For

                Dim physicalAddress As PhysicalAddress = netInterface.GetPhysicalAddress()
                If physicalAddress.GetAddressBytes().Length = 0 Then Continue For

                ' Konvertiere die MAC-Adresse in einen String mit Bindestrichen als Trennzeichen
                Return BitConverter.ToString(physicalAddress.GetAddressBytes())
            Catch
                Continue For
            End Try
        Next
        Return String.Empty
    End Function

End Module
