Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Forms
Imports System

''' <summary>
''' Keeps decimal default values under text keys, read from a key=value file when constructed and
''' written back only when SpeichereDatei is called. LadeInTextfelder fills text boxes from the
''' values, and AktualisiereAusTextfelder copies edited text back into them. A key absent from the
''' file reads as 0.
''' </summary>
Public Class Class_StandardwerteManager

    ''' <summary>
    ''' Keys ignore case, so "Rabatt" and "rabatt" share one entry.
    ''' </summary>
    Private standardwerte As New Dictionary(Of String, Decimal)(StringComparer.OrdinalIgnoreCase)
    Private filePath As String

    Public Sub New(ByVal dateiPfad As String)
        filePath = dateiPfad
        LeseDatei()
    End Sub

    Private Sub LeseDatei()
        ' A missing file leaves the dictionary empty.
        If Not File.Exists(filePath) Then Exit Sub

        For Each zeile In File.ReadAllLines(filePath)
            If Not String.IsNullOrWhiteSpace(zeile) Then
                Dim teile = zeile.Split("="c)
                ' Lines with no '=' or more than one are skipped.
                If teile.Length = 2 Then
                    Dim schluessel = teile(0).Trim()
                    Dim wert As Decimal

                    ' An unparsable value keeps wert at 0 but the key is still stored; a repeated
                    ' key overwrites the earlier one.
                    Decimal.TryParse(teile(1), wert)
                    standardwerte(schluessel) = wert
                End If
            End If
        Next
    End Sub

    Public Sub SpeichereDatei()
        Dim zeilen As New List(Of String)

        For Each kvp In standardwerte
            ' Values are written and later parsed using the current culture.
            zeilen.Add($"{kvp.Key}={kvp.Value}")
        Next

        File.WriteAllLines(filePath, zeilen)
    End Sub

    Public Function LeseStandardwert(schluessel As String) As Decimal
        If standardwerte.ContainsKey(schluessel) Then
            Return standardwerte(schluessel)
        Else
            Return 0D
        End If
    End Function

    Private Function ParseDecimalOrZero(text As String) As Decimal
        Dim wert As Decimal

        If Decimal.TryParse(text, wert) Then
            Return wert
        Else
            Return 0D
        End If
    End Function

    Public Sub LadeInTextfelder(tbDict As Dictionary(Of String, TextBox))
        ' Lückenlos jeden TextBox.Text mit Standardwert füllen
        For Each kvp In tbDict
            ' N2 gives two decimals with group separators, e.g. 1234.5 becomes "1,234.50" under
            ' en-US.
            kvp.Value.Text = LeseStandardwert(kvp.Key).ToString("N2")
        Next
    End Sub

    Public Sub AktualisiereAusTextfelder(tbDict As Dictionary(Of String, TextBox))
        ' Jede TextBox in das Dictionary zurückschreiben
        For Each kvp In tbDict
            ' Unparsable text is stored as 0.
            standardwerte(kvp.Key) = ParseDecimalOrZero(kvp.Value.Text)
        Next
    End Sub

End Class
