Imports System.IO

''' <summary>
''' Builds an editor for stored default values. On load it reads Standardwerte.txt from the user's
''' application data folder, adds one label and text box per key=value line, and lets the manager
''' fill them. Saving hands the boxes back to the manager, writes the file and closes the form.
''' </summary>
Public Class Standartwerte
    ' Dieselbe Datei, die Form1_Load schreibt und liest
    Private ReadOnly configPfad As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Zenlelin_Software_Entwicklung\Kalkulation", "Standardwerte.txt")
    Private standardManager As Class_StandardwerteManager
    Private ReadOnly textFelder As New Dictionary(Of String, TextBox)(StringComparer.OrdinalIgnoreCase)

    Private Sub Standartwerte_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        standardManager = New Class_StandardwerteManager(configPfad)
        ' standardManager is set before this exit, so btSpeichern_Click always has an object to
        ' call.
        If Not File.Exists(configPfad) Then Exit Sub

        ' Ein Label und eine TextBox je Schlüssel, in der Reihenfolge der Datei
        Dim top As Integer = 5
        For Each zeile In File.ReadAllLines(configPfad)
            Dim teile = zeile.Split("="c)
            ' A line with no "=" or with more than one is skipped; a repeated key, compared
            ' without case, keeps its first text box.
            If teile.Length <> 2 OrElse textFelder.ContainsKey(teile(0).Trim()) Then Continue For
            Dim label As New Label With {.Text = teile(0).Trim(), .Left = 5, .Top = top + 3, .Width = 300}
            Dim txt As New TextBox With {.Name = "txt" & label.Text, .Left = 310, .Top = top, .Width = 140}
            Panel1.Controls.Add(label)
            Panel1.Controls.Add(txt)
            textFelder(label.Text) = txt
            ' Each pair takes 32 pixels, so three keys start at 5, 37 and 69.
            top += 32
        Next
        standardManager.LadeInTextfelder(textFelder)
    End Sub

    Private Sub btSpeichern_Click(sender As Object, e As EventArgs) Handles btSpeichern.Click
        standardManager.AktualisiereAusTextfelder(textFelder)
        standardManager.SpeichereDatei()
        Me.Close()
    End Sub
End Class
