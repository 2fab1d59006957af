''' <summary>
''' Writes the grid's currently selected entry back into its DataTable row from five text boxes,
''' using Class_Aufwandberechnen.TryBerechneKosten for the cost figures. The grid shows the table in
''' reverse order, so the grid index is mirrored before the row is looked up. It returns False after
''' showing a message if there is no selection, the index is invalid or the calculation fails, and
''' True once the row is written.
''' </summary>
Public Class Class_RowUpdaterAufwand

    Public Shared Function UpdateSelectedRow(dgv As DataGridView,
                                             dt As DataTable,
                                             txtArtDerArbeit As TextBox,
                                             txtStd As TextBox,
                                             txtAnzahl As TextBox,
                                             txtAnsatz As TextBox,
                                             txtSpesen As TextBox) As Boolean

        If dgv.CurrentRow Is Nothing OrElse dgv.CurrentRow.Index < 0 Then
            MessageBox.Show("Bitte zuerst eine Zeile auswählen.")
            Return False
        End If

        Dim selectedRowIndex = dgv.CurrentRow.Index

        ' Richtige Zeile im DataTable finden basierend auf dem reverseIndex
        Dim reverseIndex = dt.Rows.Count - 1 - selectedRowIndex
        ' With 5 table rows, grid index 0 maps to table row 4 and index 4 to row 0; a grid longer
        ' than the table yields a negative index and stops here.
        If reverseIndex < 0 OrElse reverseIndex >= dt.Rows.Count Then
            MessageBox.Show("Ungültiger Zeilenindex.")
            Return False
        End If

        ' Error-Variable für die Berechnung
        Dim errText As String = String.Empty

        ' Leere Textfelder als 0 behandeln
        Dim stdText As String = If(String.IsNullOrWhiteSpace(txtStd.Text), "0", txtStd.Text)
        ' Blank fields become "0", so both the calculation and the stored columns get "0" instead
        ' of empty text.
        Dim anzahlText As String = If(String.IsNullOrWhiteSpace(txtAnzahl.Text), "0", txtAnzahl.Text)
        Dim ansatzText As String = If(String.IsNullOrWhiteSpace(txtAnsatz.Text), "0", txtAnsatz.Text)
        Dim spesenText As String = If(String.IsNullOrWhiteSpace(txtSpesen.Text), "0", txtSpesen.Text)

        ' Berechnung durchführen
        Dim gesamtkosten As Decimal
        Dim gesamtAnsatz As Decimal

        ' On failure errText carries the calculation's message and the row stays untouched.
        If Not Class_Aufwandberechnen.TryBerechneKosten(stdText, anzahlText, ansatzText, spesenText, gesamtkosten, gesamtAnsatz, errText) Then
            ' Fehlerfall
            MessageBox.Show(errText, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Daten in die korrekte Zeile der DataTable schreiben (reverseIndex)
        Dim dr = dt.Rows(reverseIndex)
        dr("Art d. Arbeit") = txtArtDerArbeit.Text.Trim()
        ' Std, Anzahl and Spesen are stored as their text, while Ansatz and Kosten get calculated
        ' values.
        dr("Std") = stdText
        dr("Anzahl") = anzahlText
        dr("Fahrz./Spesen") = spesenText
        dr("Ansatz") = gesamtAnsatz
        ' Rounds to two places with midpoints away from zero, e.g. 12.345 becomes 12.35.
        dr("Kosten") = Math.Round(gesamtkosten, 2, MidpointRounding.AwayFromZero)

        Return True
    End Function

End Class
