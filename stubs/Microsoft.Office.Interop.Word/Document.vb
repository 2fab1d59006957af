' Stand-in for Microsoft Word: no real Word is used; the .docx is written/read through
' DocumentFormat.OpenXml. A document is a body list of blocks in order, each a Paragraph or a
' Table, plus one section with a primary footer.

Public Class Application
    Public Property Visible As Boolean
    Public ReadOnly Property Documents As New Documents

    Public Sub Quit()
    End Sub
End Class

Public Class Documents
    Public Function Add(Optional Template As Object = Nothing, Optional NewTemplate As Object = Nothing, Optional DocumentType As Object = Nothing, Optional Visible As Object = Nothing) As Document
        Dim doc As New Document()
        ' Like Word, a new document starts with one empty paragraph.
        doc.Body.Add(New Paragraph(doc))
        Return doc
    End Function

    Public Function Open(FileName As Object, Optional ConfirmConversions As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Document
        ' The file is read once into memory, so it is never changed.
        Return DocxFile.Load(CStr(FileName))
    End Function
End Class

Public Class Document
    ' Paragraph or Table, in document order.
    Friend ReadOnly Body As New List(Of Object)

    Public ReadOnly Property Paragraphs As New Paragraphs(Me)
    Public ReadOnly Property Tables As New Tables(Me)
    Public ReadOnly Property Sections As New List(Of Section) From {New Section}
    Public ReadOnly Property Fields As New Fields
    Public ReadOnly Property PageSetup As New PageSetup

    Public Sub SaveAs2(FileName As Object, Optional FileFormat As Object = Nothing)
        ' Always written as .docx (wdFormatXMLDocument); an existing file is replaced.
        DocxFile.Save(Me, CStr(FileName))
    End Sub

    Public Sub Close(Optional SaveChanges As Object = Nothing)
    End Sub

    ' Character offset of a paragraph: the lengths of all Range.Text before it.
    Friend Function OffsetOf(paragraph As Paragraph) As Integer
        Dim offset As Integer = 0
        For Each para As Paragraph In Paragraphs
            If para Is paragraph Then Exit For
            offset += para.Range.Text.Length
        Next
        Return offset
    End Function
End Class

Public Class PageSetup
    ' A4 with 2.54 cm margins, in points.
    Public Property PageWidth As Single = 595.3F
    Public Property LeftMargin As Single = 72
    Public Property RightMargin As Single = 72
End Class

Public Class Section
    Public ReadOnly Property Footers As New HeadersFooters
End Class

Public Class HeadersFooters
    Private ReadOnly _primary As New HeaderFooter

    ' Only the primary footer exists.
    Default Public ReadOnly Property Item(Index As WdHeaderFooterIndex) As HeaderFooter
        Get
            Return _primary
        End Get
    End Property
End Class

Public Class HeaderFooter
    ' A single paragraph, outside the document body.
    Friend ReadOnly Paragraph As New Paragraph(Nothing)

    Public ReadOnly Property Range As Range
        Get
            Return New Range(Paragraph)
        End Get
    End Property
End Class

Public Class Paragraphs
    Implements IEnumerable

    Private ReadOnly _document As Document

    Friend Sub New(document As Document)
        _document = document
    End Sub

    ' Appends an empty paragraph at the end of the document (the code never passes a Range).
    Public Function Add(Optional Range As Object = Nothing) As Paragraph
        Dim para As New Paragraph(_document)
        _document.Body.Add(para)
        Return para
    End Function

    Public ReadOnly Property Last As Paragraph
        Get
            Return _document.Body.OfType(Of Paragraph)().Last()
        End Get
    End Property

    ' As in Word, the paragraphs inside table cells are included, row by row.
    Public Iterator Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        For Each block As Object In _document.Body
            If TypeOf block Is Table Then
                For Each tableCell As Cell In DirectCast(block, Table).Cells
                    Yield tableCell.Paragraph
                Next
            Else
                Yield block
            End If
        Next
    End Function
End Class

Public Class Paragraph
    ' Nothing for the footer paragraph.
    Friend ReadOnly Document As Document
    ' Tabs and line ends are kept as they were set; SaveAs2 writes each line as a paragraph.
    Friend Text As String = ""
    Friend InCell As Boolean
    Friend BottomBorder As WdLineStyle
    ' A PAGE field follows the text (footer page number).
    Friend PageField As Boolean

    Public Property Alignment As WdParagraphAlignment
    Public ReadOnly Property TabStops As New TabStops

    Friend Sub New(document As Document)
        Me.Document = document
    End Sub

    Public ReadOnly Property Range As Range
        Get
            Return New Range(Me)
        End Get
    End Property
End Class

Public Class TabStops
    ' Tab stops are accepted but not kept.
    Public Sub ClearAll()
    End Sub

    Public Sub Add(Position As Single, Optional Alignment As Object = Nothing)
    End Sub
End Class
