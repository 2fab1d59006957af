' Stand-in for Microsoft Word: no real Word is used; the .docx is written/read through
' DocumentFormat.OpenXml. Writes the document model to a .docx and reads one back into it.

Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

''' <summary>
''' Converts between the document model and a .docx package. Save writes Document.Body in order,
''' sending each Table through TableXml and every other block as a Paragraph through ParagraphXml.
''' It then adds the first section's primary footer as a footer part and appends fixed A4 page
''' settings. Load rebuilds body paragraphs and tables through TextOf.
''' </summary>
Friend Module DocxFile

    Friend Sub Save(document As Document, fileName As String)
        Using package As WordprocessingDocument = WordprocessingDocument.Create(fileName, WordprocessingDocumentType.Document)
            Dim mainPart As MainDocumentPart = package.AddMainDocumentPart()
            Dim body As New W.Body()
            For Each block As Object In document.Body
                If TypeOf block Is Table Then
                    body.Append(TableXml(DirectCast(block, Table)))
                Else
                    body.Append(ParagraphXml(DirectCast(block, Paragraph)))
                End If
            Next

            Dim footerPart As FooterPart = mainPart.AddNewPart(Of FooterPart)()
            Dim footer As Paragraph = document.Sections(0).Footers(WdHeaderFooterIndex.wdHeaderFooterPrimary).Paragraph
            footerPart.Footer = New W.Footer(ParagraphXml(footer))
            ' A4 with 2.54 cm margins, as PageSetup gives them (in twips).
            body.Append(New W.SectionProperties(
                New W.FooterReference With {.Type = W.HeaderFooterValues.Default, .Id = mainPart.GetIdOfPart(footerPart)},
                New W.PageSize With {.Width = 11906UI, .Height = 16838UI},
                New W.PageMargin With {.Top = 1440, .Right = 1440UI, .Bottom = 1440, .Left = 1440UI, .Header = 708UI, .Footer = 708UI, .Gutter = 0UI}))
            mainPart.Document = New W.Document(body)
        End Using
    End Sub

    ' Each line of the text becomes a paragraph, as Word makes one of each line end; tabs become
    ' <w:tab/>.
    Private Function ParagraphXml(paragraph As Paragraph) As List(Of W.Paragraph)
        Dim result As New List(Of W.Paragraph)
        For Each line As String In paragraph.Text.Split({vbCrLf, vbCr, vbLf}, StringSplitOptions.None)
            Dim properties As New W.ParagraphProperties()
            If paragraph.BottomBorder = WdLineStyle.wdLineStyleSingle Then
                properties.Append(New W.ParagraphBorders(New W.BottomBorder With {.Val = W.BorderValues.Single, .Size = 6UI}))
            End If
            If paragraph.Alignment = WdParagraphAlignment.wdAlignParagraphRight Then
                properties.Append(New W.Justification With {.Val = W.JustificationValues.Right})
            End If

            Dim run As New W.Run()
            Dim pieces As String() = line.Split(ControlChars.Tab)
            For i As Integer = 0 To pieces.Length - 1
                If i > 0 Then run.Append(New W.TabChar())
                If pieces(i) <> "" Then run.Append(New W.Text(pieces(i)) With {.Space = SpaceProcessingModeValues.Preserve})
            Next
            result.Add(New W.Paragraph(properties, run))
        Next
        If paragraph.PageField Then result.Last().Append(New W.SimpleField(New W.Run(New W.Text("1"))) With {.Instruction = " PAGE "})
        Return result
    End Function

    Private Function TableXml(table As Table) As W.Table
        Dim borders As New W.TableBorders(Line(Of W.TopBorder)(), Line(Of W.LeftBorder)(), Line(Of W.BottomBorder)(),
                                          Line(Of W.RightBorder)(), Line(Of W.InsideHorizontalBorder)(), Line(Of W.InsideVerticalBorder)())
        Dim result As New W.Table(New W.TableProperties(New W.TableWidth With {.Type = W.TableWidthUnitValues.Pct, .Width = "5000"}, borders))
        Dim grid As New W.TableGrid()
        For column As Integer = 1 To table.Columns.Count
            grid.Append(New W.GridColumn With {.Width = (9026 \ table.Columns.Count).ToString()})
        Next
        result.Append(grid)
        For row As Integer = 1 To table.Rows.Count
            Dim rowXml As New W.TableRow()
            For column As Integer = 1 To table.Columns.Count
                rowXml.Append(New W.TableCell(ParagraphXml(table.Cell(row, column).Paragraph)))
            Next
            result.Append(rowXml)
        Next
        Return result
    End Function

    Private Function Line(Of T As {W.BorderType, New})() As T
        Return New T With {.Val = W.BorderValues.Single, .Size = 4UI}
    End Function

    ' Reads the whole body in order: paragraphs and tables.
    Friend Function Load(fileName As String) As Document
        Dim document As New Document()
        Using package As WordprocessingDocument = WordprocessingDocument.Open(fileName, False)
            For Each element As OpenXmlElement In package.MainDocumentPart.Document.Body.ChildElements
                If TypeOf element Is W.Paragraph Then
                    ' Only text is read back: alignment, the bottom border and the PAGE field are
                    ' not restored, unlike Word, which reopens a .docx with its formatting.
                    document.Body.Add(New Paragraph(document) With {.Text = TextOf(element)})
                ElseIf TypeOf element Is W.Table Then
                    Dim rows As List(Of W.TableRow) = element.Elements(Of W.TableRow)().ToList()
                    Dim loaded As New Table(document, rows.Count, rows.Max(Function(rowXml) rowXml.Elements(Of W.TableCell)().Count()))
                    For row As Integer = 0 To rows.Count - 1
                        Dim cells As List(Of W.TableCell) = rows(row).Elements(Of W.TableCell)().ToList()
                        For column As Integer = 0 To cells.Count - 1
                            loaded.Cell(row + 1, column + 1).Paragraph.Text = String.Join(vbCr, cells(column).Elements(Of W.Paragraph)().Select(AddressOf TextOf))
                        Next
                    Next
                    document.Body.Add(loaded)
                End If
            Next
        End Using
        Return document
    End Function

    ' Tabs come back as vbTab and manual line breaks as ChrW(11), as Word reads them.
    Private Function TextOf(paragraph As OpenXmlElement) As String
        Dim result As New System.Text.StringBuilder()
        For Each element As OpenXmlElement In paragraph.Descendants()
            If TypeOf element Is W.Text Then
                result.Append(element.InnerText)
            ElseIf TypeOf element Is W.TabChar Then
                result.Append(vbTab)
            ElseIf TypeOf element Is W.Break Then
                result.Append(ChrW(11))
            End If
        Next
        Return result.ToString()
    End Function

End Module
