' Opens a Word document read-only through COM interop, copies its first two tables into DataTables
' and scans every paragraph with regular expressions for percentages, discount values, name and
' object, writing each hit into a text box found by name on the given form. The tables go out
' through ByRef parameters, which keep their previous value when the document has fewer tables. A
' later matching paragraph overwrites what an earlier one wrote to the same text box. A loading
' dialog stays open during the import, and the Finally block closes the document, quits Word and
' releases the COM objects whether or not an error occurred.
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Public Class Class_DatenImportieren
    ''' <summary>
    ''' Importiert die Tabellen und Werte aus dem gegebenen Word-Dokument
    ''' in die DataTables und in die Textboxen des übergebenen Formulars
    ''' (Prozentwerte, Rabatt Zuschlag, Skonto Zuschlag, Name und Objekt).
    ''' </summary>
    Public Shared Sub ImportiereVorkalkulation(ByVal pfad As String, ByVal form As Form, ByRef dtKalkulation As DataTable, ByRef dtAufwand As DataTable)
        Dim wordApp As Microsoft.Office.Interop.Word.Application = Nothing
        Dim wordDoc As Microsoft.Office.Interop.Word.Document = Nothing
        ' The dialog is shown modeless with the form as owner and repainted at once, since the
        ' Word work that follows runs on the UI thread.
        Dim loadingDialog As New LoadingForm
        loadingDialog.Show(form)
        loadingDialog.Refresh()
        Try
            wordApp = New Microsoft.Office.Interop.Word.Application
            ' The third argument opens the document read-only; the second is left at Word's
            ' default.
            wordDoc = wordApp.Documents.Open(pfad, , True)


            ' Tabellen aus Word einlesen
            If wordDoc.Tables.Count >= 1 Then dtKalkulation = LeseTabelle(wordDoc.Tables(1))
            ' Word collections count from 1, so Tables(2) is the second table; with only one table
            ' dtAufwand is left as it was.
            If wordDoc.Tables.Count >= 2 Then
                dtAufwand = LeseTabelle(wordDoc.Tables(2))
            End If


            ' Mapping: Word-Textbausteine -> Textbox-Namen auf dem Formular
            Dim kalkMapping As New Dictionary(Of String, String) From {
                {"Gemeinkostenzuschlag", "txtGemeinkostenZuschlag"},
                {"Risiko/Gewinn Zuschlag", "txtRisiko_Gewinn_Zuschlag"},
                {"Skonto", "txtSZuschlagGesammt"},          ' Skonto-Prozenttextbox
                {"Rabatt", "txtRZuschlagGesammt"},        ' Rabatt-Prozenttextbox
                {"MwSt", "txtMwStZuschlagVerkauf"}
            }

            ' Jeden Absatz durchsuchen
            For Each para As Microsoft.Office.Interop.Word.Paragraph In wordDoc.Paragraphs
                Dim txt As String = para.Range.Text.Replace(ChrW(7), "").Replace(vbCr, "").Trim() ' ChrW(7) = Zelltrennzeichen

                ' 1. Kalkulationsbausteine auf dem Formular (Textboxen)
                For Each key In kalkMapping.Keys
                    ' The pattern takes the label, then the shortest run of any text, then a
                    ' number with an optional comma or point fraction followed by a percent sign,
                    ' so "Gemeinkostenzuschlag: 15,5 %" yields "15,5"; a paragraph without a
                    ' percent sign sets nothing.
                    Dim pattern = System.Text.RegularExpressions.Regex.Escape(key) & ".*?(\d+([.,]\d+)?)\s*%"
                    Dim m = System.Text.RegularExpressions.Regex.Match(txt, pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    If m.Success Then
                        ' A decimal comma or point is read alike and written in the current
                        ' culture, for example "12,5" becomes "12.5" under an invariant culture.
                        Dim val = Decimal.Parse(m.Groups(1).Value.Replace(",", "."), Globalization.CultureInfo.InvariantCulture).ToString()
                        ' Searching all children finds text boxes inside panels or group boxes;
                        ' only the first control with that name is used, and a control of another
                        ' type is skipped.
                        Dim ctrl = form.Controls.Find(kalkMapping(key), True)
                        If ctrl.Length > 0 AndAlso TypeOf ctrl(0) Is TextBox Then
                            DirectCast(ctrl(0), TextBox).Text = val
                        End If
                    End If
                Next

                ' 2. Rabatt Zuschlag bzw. Skonto Zuschlag als Prozentzahlen in die Textboxen übernehmen
                Dim rMatch = System.Text.RegularExpressions.Regex.Match(txt, "Rabatt Zuschlag:\s*'([\d.,]+)'", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                ' The value must be in single quotes, for example Rabatt Zuschlag: '3,5' gives
                ' "3,5" under de-DE and "3.5" under an invariant culture.
                If rMatch.Success Then
                    ' A string such as "1,2,3" fits the pattern but makes Parse throw; the outer
                    ' handler then reports the error and the remaining paragraphs are not read.
                    Dim val = Decimal.Parse(rMatch.Groups(1).Value.Replace(",", "."), Globalization.CultureInfo.InvariantCulture).ToString()
                    Dim ctrl = form.Controls.Find("txtRabattZuschlag", True)
                    If ctrl.Length > 0 AndAlso TypeOf ctrl(0) Is TextBox Then
                        DirectCast(ctrl(0), TextBox).Text = val
                    End If
                End If

                Dim sMatch = System.Text.RegularExpressions.Regex.Match(txt, "Skonto Zuschlag:\s*'([\d.,]+)'", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If sMatch.Success Then
                    Dim val = Decimal.Parse(sMatch.Groups(1).Value.Replace(",", "."), Globalization.CultureInfo.InvariantCulture).ToString()
                    Dim ctrl = form.Controls.Find("txtSkontoZuschlag", True)
                    If ctrl.Length > 0 AndAlso TypeOf ctrl(0) Is TextBox Then
                        DirectCast(ctrl(0), TextBox).Text = val
                    End If
                End If


                ' 3. Name und Objekt
                ' Allgemein: Wert eines Placeholders wie "Name:" oder "Objekt:" aus dem Paragraphen holen und in Form-Textfeld schreiben
                Dim nameMatch = System.Text.RegularExpressions.Regex.Match(txt, "Name:\s*'(.*?)'", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If nameMatch.Success Then
                    Dim val = nameMatch.Groups(1).Value
                    Dim ctrl = form.Controls.Find("txt_Name", True)
                    If ctrl.Length > 0 AndAlso TypeOf ctrl(0) Is TextBox Then
                        DirectCast(ctrl(0), TextBox).Text = val
                    End If
                End If
                Dim objektMatch = System.Text.RegularExpressions.Regex.Match(txt, "Objekt:\s*'(.*?)'", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If objektMatch.Success Then
                    Dim val = objektMatch.Groups(1).Value
                    Dim ctrl = form.Controls.Find("txt_Objekt", True)
                    If ctrl.Length > 0 AndAlso TypeOf ctrl(0) Is TextBox Then
                        DirectCast(ctrl(0), TextBox).Text = val
                    End If
                End If
            Next

        Catch ex As Exception
            MessageBox.Show("Fehler beim Importieren: " & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If wordDoc IsNot Nothing Then
                ' False closes without saving, leaving the file unchanged.
                wordDoc.Close(False)
                ReleaseComObjectSafe(wordDoc)
                wordDoc = Nothing
            End If

            If wordApp IsNot Nothing Then
                wordApp.Quit()
                ReleaseComObjectSafe(wordApp)
                wordApp = Nothing
            End If

            ' Wrappers created implicitly in the loop, such as each Paragraph and its Range, are
            ' not released one by one; a collection followed by waiting for finalizers lets them
            ' drop their references to Word.
            GC.Collect()
            GC.WaitForPendingFinalizers()

            ' Runs last and also after an error, so the dialog closes in that case as well.
            loadingDialog.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Liest den Inhalt einer Word-Tabelle in ein DataTable ein (Zeilenweise).
    ''' </summary>
    Private Shared Function LeseTabelle(wordTable As Microsoft.Office.Interop.Word.Table) As DataTable
        Dim dt As New DataTable()
        Try
            For colIndex As Integer = 1 To wordTable.Columns.Count
                ' The first row supplies the column names; Trim removes the end-of-cell characters
                ' from both ends, and an empty header becomes "Col" plus its position, such as
                ' Col3.
                Dim cellText As String = wordTable.Cell(1, colIndex).Range.Text.Trim(ChrW(13), ChrW(7))
                If cellText = String.Empty Then
                    cellText = "Col" & colIndex
                End If
                ' Column names must be unique, so a repeated header throws; the handler below then
                ' shows a message and the table is returned with the columns added so far and no
                ' rows.
                dt.Columns.Add(cellText)

            Next

            ' Data starts in row 2, so a table with only a header row gives a DataTable with
            ' columns and no rows.
            For rowIndex As Integer = 2 To wordTable.Rows.Count
                Dim newRow = dt.NewRow()

                For colIndex As Integer = 1 To wordTable.Columns.Count
                    ' Word cells count from 1 and DataRow columns from 0, hence colIndex - 1.
                    newRow(colIndex - 1) = wordTable.Cell(rowIndex, colIndex).Range.Text.Trim(ChrW(13), ChrW(7))
                Next

                dt.Rows.Add(newRow)
            Next
        Catch ex As Exception
            MessageBox.Show("Fehler beim Lesen der Word-Tabelle: " & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return dt
    End Function
    ''' <summary>
    '''  Sicheres Freigeben eines COM-Objekts.
    ''' </summary>
    Private Shared Sub ReleaseComObjectSafe(comObj As Object)
        ' Any error during release is ignored so the remaining cleanup in the caller's Finally
        ' block still runs.
        Try
            If comObj IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(comObj)
            End If
        Catch
        End Try
    End Sub
End Class
