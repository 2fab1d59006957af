' Builds a costing report as a Word document through Office Interop and saves it as a .docx file
' at a path the user picks. SpeichernVorkalkulation first chooses a folder under the user's
' Documents, sorted by year and German month name, and asks for the file name. Only then does it
' start Word, create a document and call the Insert helpers in a fixed order. Each helper appends
' paragraphs or a table at the end of the document, so the call order is the order of the sections
' on the page. All figures arrive as preformatted strings and are printed as given. Some helpers
' find a value inside its line with IndexOf and make just that span bold and underlined.
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Reflection

Imports System.Globalization

Public Class Class_WordSpeichern


    ''' <summary>
    ''' No arithmetic happens here; every figure is written exactly as passed in. The folder and the
    ''' dialog come before Word starts, and the sections follow in the order of the calls below.
    ''' </summary>
    Public Sub SpeichernVorkalkulation(dtKalkulation As DataTable, dtAufwand As DataTable, name As String, objekt As String, einstandswert As String, nettoErloes As String, gemeinkostenZuschlag As String, risikoGewinnZuschlag As String, arbeitskostenTotal As String, totalStd As String, nettoVerkaufswert As String, rabattierterNettoPreisZuschlag As String, rZuschlagGesammt As String, rabattZuschlagGesammt As String, listenpreis As String, sZuschlagGesammt As String, skontoZuschlagGesammt As String, bruttoVerkaufspreis As String, mwstZuschlagVerkauf As String, mwstZuschlagGesammt As String, VerkaufspreisexlMwSt As String, RabattZuschlag As String, SkontoZuschlag As String)
            ' SpecialFolder.Personal resolves to the user's Documents folder, so files land under
            ' Vorkalkulationen\<year>\<month>.
            Dim documentsFolderPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Vorkalkulationen")
            Dim currentTime As Date = DateTime.Now
            Dim currentYear As String = currentTime.Year.ToString()
            ' Formatting with the de-DE culture keeps the month folder names German whatever the
            ' machine's culture is, e.g. März rather than March.
            Dim currentMonth As String = currentTime.ToString("MMMM", Globalization.CultureInfo.GetCultureInfo("de-DE"))
            Dim targetFolderPath As String = Path.Combine(documentsFolderPath, currentYear, currentMonth)
            ' CreateDirectory builds the year and month levels in one call, so a new year needs no
            ' separate step.
            If Not Directory.Exists(targetFolderPath) Then Directory.CreateDirectory(targetFolderPath)

            ' name and objekt are inserted unchanged, e.g. name "Muster" and objekt "Dach" give
            ' Vorkalkulation_Muster_Dach.docx.
            Dim defaultFileName As String = $"Vorkalkulation_{name}_{objekt}.docx"
            Dim saveFilePath As String = String.Empty

            Using saveDialog As New SaveFileDialog()
                saveDialog.InitialDirectory = targetFolderPath
                saveDialog.FileName = defaultFileName
                saveDialog.Filter = "Word-Dokumente (*.docx)|*.docx"
                ' Cancelling leaves before Word is started, so no Word instance is created, and the
                ' caller keeps the costing on screen. The folder above already exists by then.
                If saveDialog.ShowDialog() <> DialogResult.OK Then Throw New OperationCanceledException()
                saveFilePath = saveDialog.FileName
            End Using

            ' Word is made visible, so the user sees the document being built. It stays open there
            ' after SaveAs2, because this method neither closes the document nor quits Word.
            Dim WordApp As New Microsoft.Office.Interop.Word.Application
            WordApp.Visible = True

            Dim docs As Documents = WordApp.Documents
            ' Missing.Value marks each optional COM argument as omitted, so Word uses its defaults
            ' for the new document.
            Dim doc As Document = docs.Add(Template:=Missing.Value, NewTemplate:=Missing.Value, DocumentType:=Missing.Value, Visible:=Missing.Value)

            ' Only exceptions raised while building and saving are caught; the cancel exception
            ' above and failures when starting Word reach the caller.
            Try
                ' Titel einfügen
                Dim titleParagraph As Paragraph = doc.Paragraphs.Add()
                ' This pattern repeats throughout: append a paragraph, fill and format its range,
                ' then InsertParagraphAfter so the next Paragraphs.Add starts on its own line.
                With titleParagraph.Range
                    .Text = "Vorkalkulation"
                    .Font.Name = "Arial"
                    .Font.Size = 14
                    ' Font.Bold is an Integer in the Word interop, so 1 and 0 switch it on and
                    ' off.
                    .Font.Bold = 1
                    .Font.Underline = WdUnderline.wdUnderlineSingle
                    .InsertParagraphAfter()
                End With

                ' --- Kopfzeile für Name, Objekt und Datum erstellen ---
                Dim headerParagraph As Paragraph = doc.Paragraphs.Add()
                Dim headerRange As Range = headerParagraph.Range
                ' Gives the usable text width in points, e.g. a 595 pt page with 72 pt margins on
                ' each side leaves 451 pt. The tab stops here and in the Arbeitsaufwand line are
                ' based on it.
                Dim pageWidth As Single = doc.PageSetup.PageWidth - doc.PageSetup.LeftMargin - doc.PageSetup.RightMargin

                ' Setze einen rechtsausgerichteten Tab am Ende des Textbereichs
                headerParagraph.TabStops.ClearAll()
                ' ClearAll drops inherited stops, so the right-aligned stop at the margin decides
                ' where text after the tabs ends, pushing the date flush right.
                headerParagraph.TabStops.Add(Position:=pageWidth, Alignment:=WdTabAlignment.wdAlignTabRight)

                ' Füge den Text für Kopfzeile, Objekt und Datum hinzu
                headerRange.Text = $"Name: '{name}'" & vbTab & $"Objekt: '{objekt}'" & vbTab & vbTab & vbTab & vbTab & $"{Now:dd.MM.yyyy HH:mm}"

                ' Formatierung anwenden
                headerRange.Font.Name = "Arial"
                headerRange.Font.Size = 12
                headerRange.Font.Bold = 0
                headerRange.Font.Underline = WdUnderline.wdUnderlineNone


                ' Datumstext wiederfinden und Schriftgröße anpassen
                Dim dateStartIndex As Integer = headerRange.Text.LastIndexOf(vbTab)
                If dateStartIndex >= 0 Then
                    ' Duplicate gives an independent range, so moving its Start and End does not
                    ' shrink headerRange, which is still needed for InsertParagraphAfter.
                    Dim dateRange As Range = headerRange.Duplicate
                    dateRange.Start = headerRange.Start + dateStartIndex + 1
                    ' Only the date shrinks to 10 pt; the name and object text before it stay at
                    ' 12 pt.
                    dateRange.End = headerRange.End
                    dateRange.Font.Size = 10
                End If

                ' Absatz beenden
                headerRange.InsertParagraphAfter()


                ' The material heading and table come right after the header, because every helper
                ' writes at the current document end.
                InsertMaterial(doc, dtKalkulation)

                ' --- Total Einstandswert, Nettoerlös etc. einfügen ---
                InsertTotalEinstandswert(doc, einstandswert, nettoErloes, gemeinkostenZuschlag, risikoGewinnZuschlag)


                ' Linie
                Dim lineParagraph As Paragraph = doc.Paragraphs.Add()
                With lineParagraph.Range
                    ' A bottom border on an otherwise empty paragraph draws a horizontal rule
                    ' across the text width.
                    .Borders(WdBorderType.wdBorderBottom).LineStyle = WdLineStyle.wdLineStyleSingle
                    .InsertParagraphAfter()
                End With

                ' --- Tabs und Text für "Arbeitsaufwand" ---
                Dim arbeitsaufwandParagraph As Paragraph = doc.Paragraphs.Add()
                Dim arbeitsaufwandRange As Range = arbeitsaufwandParagraph.Range

                ' Setze Tabs: Einer in der Mitte und einer am Ende des Seite
                arbeitsaufwandParagraph.TabStops.ClearAll()
                ' There is a left stop at half the width and a right stop at the margin. The
                ' single tab in this line jumps to whichever stop follows the preceding text.
                arbeitsaufwandParagraph.TabStops.Add(Position:=pageWidth / 2, Alignment:=WdTabAlignment.wdAlignTabLeft)
                arbeitsaufwandParagraph.TabStops.Add(Position:=pageWidth, Alignment:=WdTabAlignment.wdAlignTabRight)

                ' Füge den Text für Arbeitsaufwand und Verkaufspreis hinzu
                arbeitsaufwandRange.Text = $"Material Verkaufspreis exkl. MwSt.: {VerkaufspreisexlMwSt}" & $"  " & $"Rabatt Zuschlag: '{RabattZuschlag}'%" & vbTab & $"Skonto Zuschlag: '{SkontoZuschlag}'%"
                ' Formatierung für den Text mit Tabs anwenden
                arbeitsaufwandRange.Font.Name = "Arial"
                arbeitsaufwandRange.Font.Size = 10
                arbeitsaufwandRange.Font.Bold = 0
                arbeitsaufwandRange.InsertParagraphAfter()


                ' Linie
                Dim lineParagraph2 As Paragraph = doc.Paragraphs.Add()
                With lineParagraph2.Range
                    .Borders(WdBorderType.wdBorderBottom).LineStyle = WdLineStyle.wdLineStyleSingle
                    .InsertParagraphAfter()
                End With

                ' --- Arbeitsaufwand einfügen ---
                InsertArbeitsaufwand(doc, dtAufwand, arbeitskostenTotal, totalStd)

                ' --- Bruttoverkaufspreis-Berechnung einfügen ---
                InsertBruttoVerkaufspreis(doc, nettoVerkaufswert, rabattierterNettoPreisZuschlag, rZuschlagGesammt, rabattZuschlagGesammt, listenpreis, sZuschlagGesammt, skontoZuschlagGesammt, bruttoVerkaufspreis, mwstZuschlagVerkauf, mwstZuschlagGesammt)

                ' --- Seitenzahlen in der Fusszeile einfügen ---
                InsertSeitenzahlenFusszeile(doc)

                ' Wort-Dokument speichern
                doc.SaveAs2(saveFilePath, WdSaveFormat.wdFormatXMLDocument)
            Catch ex As Exception
                ' The exception is shown but not rethrown, so the method returns normally even
                ' when the file was not saved.
                MessageBox.Show("Fehler beim Erstellen/Speichern des Dokuments: " & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ''' <summary>
        ''' The Material heading is always written, followed by either the table or a placeholder
        ''' line.
        ''' </summary>
        Private Sub InsertMaterial(doc As Word.Document, dtKalkulation As DataTable)
            ' "Material" einfügen
            Dim materialParagraph As Paragraph = doc.Paragraphs.Add()
            With materialParagraph.Range
                .Text = "Material"
                .Font.Name = "Arial"
                .Font.Size = 11
                .Font.Bold = 1
                .Font.Underline = WdUnderline.wdUnderlineNone
                .InsertParagraphAfter()
            End With

            ' Falls keine Daten im DataTable vorhanden sind
            If dtKalkulation Is Nothing OrElse dtKalkulation.Rows.Count = 0 Then
                Dim noDataParagraph As Paragraph = doc.Paragraphs.Add()
                With noDataParagraph.Range
                    .Text = "Keine Kalkulationsdaten vorhanden."
                    .Font.Name = "Arial"
                    .Font.Size = 10
                    .InsertParagraphAfter()
                End With
            Else
                InsertDataTable(doc, dtKalkulation)
            End If
        End Sub


        Public Sub InsertDataTable(doc As Word.Document, dt As DataTable)
            ' Returns silently for null or empty input, so the Arbeitsaufwand section then shows
            ' no table and no placeholder.
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return

            Dim columnsCount = dt.Columns.Count
            ' One extra row holds the column names.
            Dim rowsCount = dt.Rows.Count + 1
            ' The table is anchored on the last paragraph, the empty one left by the preceding
            ' InsertParagraphAfter, so it follows the content written so far.
            Dim wordDataTable As Table = doc.Tables.Add(doc.Paragraphs.Last.Range, rowsCount, columnsCount)
            ' Borders.Enable = 1 switches on all borders of the table.
            wordDataTable.Borders.Enable = 1
            wordDataTable.Range.Font.Name = "Arial"
            wordDataTable.Range.Font.Size = 11
            wordDataTable.Range.Font.Bold = 0
            wordDataTable.Range.Font.Underline = WdUnderline.wdUnderlineNone

            For i As Integer = 0 To columnsCount - 1
                ' Word cells are 1-based: headers go in row 1 and DataTable column i maps to Word
                ' column i + 1.
                Dim cellHeader As Cell = wordDataTable.Cell(1, i + 1)
                cellHeader.Range.Text = dt.Columns(i).ColumnName
                cellHeader.Range.Font.Bold = 1
                cellHeader.Range.Font.Size = 11
                cellHeader.Range.Font.Name = "Arial"
            Next

            For rowIndex As Integer = 0 To dt.Rows.Count - 1
                For colIndex As Integer = 0 To columnsCount - 1
                    ' Row 1 holds the headers, so DataRow rowIndex goes to Word row rowIndex + 2,
                    ' e.g. the first data row goes to row 2.
                    Dim cellContent As Cell = wordDataTable.Cell(rowIndex + 2, colIndex + 1)
                    ' A database null is a DBNull object, not Nothing, so it reaches ToString,
                    ' which yields an empty string.
                    cellContent.Range.Text = If(dt.Rows(rowIndex)(colIndex) IsNot Nothing, dt.Rows(rowIndex)(colIndex).ToString(), String.Empty)
                    cellContent.Range.Font.Name = "Arial"
                    cellContent.Range.Font.Size = 10
                    cellContent.Range.Font.Bold = 0
                    cellContent.Range.Font.Underline = WdUnderline.wdUnderlineNone
                Next
            Next
        End Sub


        ''' <summary>
        ''' Writes two right-aligned lines: the total cost price, then net revenue with both
        ''' surcharge percentages.
        ''' </summary>
        Private Sub InsertTotalEinstandswert(doc As Word.Document, txtEinstandswert As String, txtNettoerlös As String, txtGemeinkostenZuschlag As String, txtRisikoGewinnZuschlag As String)
            ' Text "Total Einstandswert" rechtsbündig einfügen
            Dim totalEinstandswertParagraph As Paragraph = doc.Paragraphs.Add()
            With totalEinstandswertParagraph
                .Alignment = WdParagraphAlignment.wdAlignParagraphRight
                .Range.Text = $"Total Einstandswert: {txtEinstandswert}"
                .Range.Font.Name = "Arial"
                .Range.Font.Size = 10
                .Range.Font.Bold = 0
                .Range.Font.Underline = WdUnderline.wdUnderlineNone
                .Range.InsertParagraphAfter()
            End With

            ' Text "Nettoerlös: ..." rechtsbündig einfügen
            Dim paragraphNetto As Paragraph = doc.Paragraphs.Add()
            With paragraphNetto
                .Alignment = WdParagraphAlignment.wdAlignParagraphRight
                ' All three values share one right-aligned paragraph separated by tabs; the two
                ' surcharges get a % sign appended.
                Dim fullText As String = $"Nettoerlös: {txtNettoerlös}" & vbTab & $"Gemeinkostenzuschlag: {txtGemeinkostenZuschlag}%" & vbTab & $"Risiko/Gewinn Zuschlag: {txtRisikoGewinnZuschlag}%"
                .Range.Text = fullText  ' Voller Text (Standardformatierung)
                .Range.Font.Name = "Arial"
                .Range.Font.Size = 10
                .Range.Font.Bold = 0
                .Range.Font.Underline = WdUnderline.wdUnderlineNone
                ' Finde den Bereich des Nettoerlös-Werts und formatiere ihn fett und unterstrichen:
                Dim searchText As String = txtNettoerlös ' z.B. "10000,‑"
                ' IndexOf returns the first match, normally the value right after its label. For
                ' example, with txtNettoerlös "10000", idx is 12 and the highlighted span is
                ' characters 12 to 17 of the paragraph.
                Dim idx As Integer = fullText.IndexOf(searchText)
                If idx >= 0 Then
                    Dim netVal As Range = .Range.Duplicate
                    ' A string offset maps onto Word positions by adding it to the paragraph
                    ' start, as long as each character of fullText is one character in the
                    ' document.
                    netVal.Start = .Range.Start + idx
                    netVal.End = netVal.Start + searchText.Length
                    netVal.Font.Bold = 1
                    netVal.Font.Underline = WdUnderline.wdUnderlineSingle
                End If
                .Range.InsertParagraphAfter()
            End With
        End Sub


        ''' <summary>
        ''' Writes the work section: heading, effort table, the cost and hours totals, and a closing
        ''' rule.
        ''' </summary>
        Private Sub InsertArbeitsaufwand(doc As Word.Document, dtAufwand As DataTable, txtArbeitskostenTotal As String, txtTotalStd As String)
            ' Text "Arbeitsaufwand"
            Dim arbeitsaufwandParagraph As Paragraph = doc.Paragraphs.Add()
            With arbeitsaufwandParagraph.Range
                .Text = "Arbeitsaufwand"
                .Font.Name = "Arial"
                .Font.Size = 11
                .Font.Bold = 1
                .Font.Underline = WdUnderline.wdUnderlineNone
                .InsertParagraphAfter()
            End With

            ' Arbeitsaufwand-Tabelle einfügen
            InsertDataTable(doc, dtAufwand)

            ' Text "Total Aufwand Kosten: ..." rechtsbündig einfügen
            Dim paragraphAufwand As Paragraph = doc.Paragraphs.Add()
            With paragraphAufwand

                .Alignment = WdParagraphAlignment.wdAlignParagraphRight

                Dim rangeAufwand As Range = .Range
                ' Here the font is set before the text is assigned, unlike the other sections,
                ' which set it afterwards.
                rangeAufwand.Font.Name = "Arial"
                rangeAufwand.Font.Size = 10
                rangeAufwand.Font.Bold = 0
                rangeAufwand.Font.Underline = WdUnderline.wdUnderlineNone
                ' The cost total and the hours total share one text, separated by a line break;
                ' the offset search below runs over this string.
                Dim fullText As String = $"Total Aufwand Kosten: {txtArbeitskostenTotal}" & vbCrLf & $"Total Std.: {txtTotalStd}"
                rangeAufwand.Text = fullText  ' Standardformatierung
                ' Suche den Bereich des Total-Aufwand-Kosten-Werts und formatiere ihn fett und unterstrichen:
                Dim searchText As String = txtArbeitskostenTotal
                ' The label "Total Aufwand Kosten: " is 22 characters long, so e.g. a total of
                ' "850" is found at index 22 and the span 22 to 25 is formatted.
                Dim idx As Integer = fullText.IndexOf(searchText)
                If idx >= 0 Then
                    Dim aufwandVal As Range = rangeAufwand.Duplicate
                    aufwandVal.Start = rangeAufwand.Start + idx
                    aufwandVal.End = aufwandVal.Start + searchText.Length
                    aufwandVal.Font.Bold = 1
                    aufwandVal.Font.Underline = WdUnderline.wdUnderlineSingle
                End If
                rangeAufwand.InsertParagraphAfter()
            End With

            ' Linie
            Dim lineParagraph As Paragraph = doc.Paragraphs.Add()
            ' This rule separates the work section from the gross price block that follows.
            With lineParagraph.Range
                .Borders(WdBorderType.wdBorderBottom).LineStyle = WdLineStyle.wdLineStyleSingle
                .InsertParagraphAfter()
            End With
        End Sub

        ''' <summary>
        ''' Writes a heading and four price lines. In three of them the formatted price is found by
        ''' IndexOf and emphasised; the last one gets a double underline.
        ''' </summary>
        Private Sub InsertBruttoVerkaufspreis(doc As Word.Document,
                                               nettoVerkaufswert As String,
                                               rabattierterNettoPreisZuschlag As String,
                                               rZuschlagGesammt As String,
                                               rabattZuschlagGesammt As String,
                                               listenpreis As String,
                                               sZuschlagGesammt As String,
                                               skontoZuschlagGesammt As String,
                                               bruttoVerkaufspreis As String,
                                               mwstZuschlagVerkauf As String,
                                               mwstZuschlagGesammt As String)
            ' Überschrift
            Dim bruttoVKPParagraph As Paragraph = doc.Paragraphs.Add()
            With bruttoVKPParagraph.Range
                .Text = "Bruttoverkaufspreis (interne Basis für die Offerte)"
                .Font.Name = "Arial"
                .Font.Size = 11
                .Font.Bold = 1
                .Font.Underline = WdUnderline.wdUnderlineNone
                .InsertParagraphAfter()
            End With

            ' Zeile: Nettoverkaufspreis
            Dim paragraphAll As Range = doc.Paragraphs.Add().Range
            paragraphAll.Font.Name = "Arial"
            paragraphAll.Font.Size = 10
            paragraphAll.Font.Bold = 0
            paragraphAll.Font.Underline = WdUnderline.wdUnderlineNone
            ' Three tabs put the amount in a column to the right of the label.
            paragraphAll.Text = $"Nettoverkaufspreis:{vbTab}{vbTab}{vbTab}{nettoVerkaufswert}"
            ' Suche den Nettoverkaufspreis-Wert und formatiere ihn fett und unterstrichen
            Dim searchNet As String = nettoVerkaufswert  ' z. B. "1530,‑ CHF"
            ' Here the search runs on the text read back from Word rather than on a local string;
            ' the value's offset is the same because the paragraph mark comes last.
            Dim idxNet As Integer = paragraphAll.Text.IndexOf(searchNet)
            If idxNet >= 0 Then
                Dim netRange As Range = paragraphAll.Duplicate
                netRange.Start = paragraphAll.Start + idxNet
                netRange.End = netRange.Start + searchNet.Length
                netRange.Font.Bold = 1
                netRange.Font.Underline = WdUnderline.wdUnderlineSingle
            End If
            paragraphAll.InsertParagraphAfter()

            ' Zeile: Nettokredit Verkaufspreis exkl. MwSt.
            Dim nettokreditParagraph As Paragraph = doc.Paragraphs.Add()
            nettokreditParagraph.Range.Font.Name = "Arial"
            nettokreditParagraph.Range.Font.Size = 10
            nettokreditParagraph.Range.Font.Bold = 0
            nettokreditParagraph.Range.Font.Underline = WdUnderline.wdUnderlineNone
            ' Each surcharge shows the percentage and then the amount, e.g. sZuschlagGesammt "2"
            ' and skontoZuschlagGesammt "40" print 2% 40 CHF.
            nettokreditParagraph.Range.Text = $"Nettokredit Verkaufspreis exkl. MwSt.:{vbTab}{rabattierterNettoPreisZuschlag}{vbTab}{vbTab}Skonto Zuschlag:{vbTab}{sZuschlagGesammt}% {skontoZuschlagGesammt} CHF"
            ' Suche den Betrag des Listenpreises und formatiere ihn fett und unterstrichen:
            Dim searchListen As String = listenpreis    ' z. B. "1971,05 CHF"
            ' The bold underline is applied only if the listenpreis text occurs in this line; with
            ' IndexOf returning -1 the line stays plain.
            Dim idxListen As Integer = nettokreditParagraph.Range.Text.IndexOf(searchListen)
            If idxListen >= 0 Then
                Dim listenRange As Range = nettokreditParagraph.Range.Duplicate
                listenRange.Start = nettokreditParagraph.Range.Start + idxListen
                listenRange.End = listenRange.Start + searchListen.Length
                listenRange.Font.Bold = 1
                listenRange.Font.Underline = WdUnderline.wdUnderlineSingle
            End If
            nettokreditParagraph.Range.InsertParagraphAfter()

            ' Zeile: Bruttokredit Verkaufspreis exkl. MwSt.
            Dim bruttokreditParagraph As Paragraph = doc.Paragraphs.Add()
            bruttokreditParagraph.Range.Font.Name = "Arial"
            bruttokreditParagraph.Range.Font.Size = 10
            bruttokreditParagraph.Range.Font.Bold = 0
            bruttokreditParagraph.Range.Font.Underline = WdUnderline.wdUnderlineNone
            ' This line has no highlighted value.
            bruttokreditParagraph.Range.Text = $"Bruttokredit Verkaufspreis exkl. MwSt.:{vbTab}{listenpreis}{vbTab}{vbTab}Rabatt Zuschlag:{vbTab}{rZuschlagGesammt}% {rabattZuschlagGesammt} CHF"
            bruttokreditParagraph.Range.InsertParagraphAfter()

            ' Zeile: Bruttoverkaufspreis inkl. MwSt.
            Dim paragraphLast As Range = doc.Paragraphs.Add().Range
            paragraphLast.Font.Name = "Arial"
            paragraphLast.Font.Size = 10
            paragraphLast.Font.Bold = 0
            paragraphLast.Font.Underline = WdUnderline.wdUnderlineNone
            ' Two tabs come before the gross price, and the double underline below marks it as the
            ' final figure.
            paragraphLast.Text = $"Bruttoverkaufspreis inkl. MwSt.:{vbTab}{vbTab}{bruttoVerkaufspreis}{vbTab}{vbTab}MwSt. Zuschlag:{vbTab}{mwstZuschlagVerkauf}% {mwstZuschlagGesammt} CHF"
            ' Suche den Textteil mit dem Brutto-Verkaufspreis inkl. MwSt. und formatiere ihn fett und doppelt unterstrichen:
            Dim searchBrutto As String = bruttoVerkaufspreis  ' z. B. "1990,‑ CHF"
            ' The label "Bruttoverkaufspreis inkl. MwSt.:" is 32 characters and is followed by two
            ' tabs, so without an earlier match the price starts at index 34.
            Dim idxBrutto As Integer = paragraphLast.Text.IndexOf(searchBrutto)
            If idxBrutto >= 0 Then
                Dim bruttoRange As Range = paragraphLast.Duplicate
                bruttoRange.Start = paragraphLast.Start + idxBrutto
                bruttoRange.End = bruttoRange.Start + searchBrutto.Length
                bruttoRange.Font.Bold = 1
                bruttoRange.Font.Underline = WdUnderline.wdUnderlineDouble
            End If
            paragraphLast.InsertParagraphAfter()
        End Sub


        ''' <summary>
        ''' This method is public and can run on any document, not only one built here. It throws
        ''' for a null document instead of failing inside the loop.
        ''' </summary>
        Public Sub InsertSeitenzahlenFusszeile(doc As Word.Document)
            If doc Is Nothing Then
                Throw New ArgumentNullException(NameOf(doc))
            End If

            ' Durchlaufe alle Abschnitte des Dokuments
            For Each section As Section In doc.Sections
                ' Hole den Bereich der primären Fußzeile (existiert immer, kann aber neu aufgebaut werden)
                Dim footerRange As Range = section.Footers(WdHeaderFooterIndex.wdHeaderFooterPrimary).Range
                ' Clearing first keeps repeated calls from piling up several "Seite" lines in the
                ' same footer.
                footerRange.Text = "" ' Leere den vorhandenen Inhalt (falls vorhanden)
                footerRange.Font.Name = "Arial"
                footerRange.Font.Size = 10
                footerRange.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphRight
                ' Text "Seite " hinzufügen
                footerRange.InsertAfter("Seite ")
                footerRange.Collapse(WdCollapseDirection.wdCollapseEnd)
                ' Das PAGE-Feld einfügen
                footerRange.Fields.Add(Range:=footerRange, Type:=WdFieldType.wdFieldPage)
                footerRange.Collapse(WdCollapseDirection.wdCollapseEnd)
            Next

            ' Alle Felder aktualisieren (z. B. die Seitennummerierung)
            doc.Fields.Update()
        End Sub

    End Class
