' Stand-in for Microsoft Word: no real Word is used; the .docx is written/read through
' DocumentFormat.OpenXml. A Range covers one paragraph (or one cell, or the footer); Start and
' End are character offsets in the document text. Font settings are accepted but not kept.

Public Class Range
    Friend ReadOnly Paragraph As Paragraph
    ' -1 until set: then the range covers its whole paragraph.
    Private _start As Integer = -1
    Private _end As Integer = -1

    Public ReadOnly Property Font As New Font
    Public ReadOnly Property Fields As New Fields

    Friend Sub New(paragraph As Paragraph)
        Me.Paragraph = paragraph
    End Sub

    ' Reads as Word does: the text, then the paragraph mark (vbCr), in a cell also ChrW(7).
    ' Setting replaces the paragraph's text.
    Public Property Text As String
        Get
            Return Paragraph.Text & vbCr & If(Paragraph.InCell, ChrW(7), "")
        End Get
        Set(value As String)
            Paragraph.Text = value
            Paragraph.PageField = False
        End Set
    End Property

    Public Property Start As Integer
        Get
            If _start >= 0 Then Return _start
            Return ParagraphStart()
        End Get
        Set(value As Integer)
            _start = value
        End Set
    End Property

    Public Property [End] As Integer
        Get
            If _end >= 0 Then Return _end
            Return ParagraphStart() + Text.Length
        End Get
        Set(value As Integer)
            _end = value
        End Set
    End Property

    Private Function ParagraphStart() As Integer
        If Paragraph.Document Is Nothing Then Return 0
        Return Paragraph.Document.OffsetOf(Paragraph)
    End Function

    Public ReadOnly Property Duplicate As Range
        Get
            Return New Range(Paragraph) With {._start = Start, ._end = [End]}
        End Get
    End Property

    ' Word's default direction is wdCollapseStart.
    Public Sub Collapse(Optional Direction As Object = Nothing)
        If Equals(Direction, WdCollapseDirection.wdCollapseEnd) Then
            _start = [End]
        Else
            _end = Start
        End If
    End Sub

    Public Sub InsertAfter(Text As String)
        Paragraph.Text &= Text
        If _end >= 0 Then _end += Text.Length
    End Sub

    ' Inserts an empty paragraph right after this one.
    Public Sub InsertParagraphAfter()
        Dim body As List(Of Object) = Paragraph.Document.Body
        body.Insert(body.IndexOf(Paragraph) + 1, New Paragraph(Paragraph.Document))
    End Sub

    Public ReadOnly Property ParagraphFormat As ParagraphFormat
        Get
            Return New ParagraphFormat(Paragraph)
        End Get
    End Property

    Public ReadOnly Property Borders As Borders
        Get
            Return New Borders(Paragraph)
        End Get
    End Property
End Class

Public Class Font
    Public Property Name As String
    Public Property Size As Single
    Public Property Bold As Integer
    Public Property Underline As WdUnderline
End Class

Public Class ParagraphFormat
    Private ReadOnly _paragraph As Paragraph

    Friend Sub New(paragraph As Paragraph)
        _paragraph = paragraph
    End Sub

    Public Property Alignment As WdParagraphAlignment
        Get
            Return _paragraph.Alignment
        End Get
        Set(value As WdParagraphAlignment)
            _paragraph.Alignment = value
        End Set
    End Property
End Class

Public Class Borders
    Private ReadOnly _paragraph As Paragraph

    Friend Sub New(paragraph As Paragraph)
        _paragraph = paragraph
    End Sub

    Public Property Enable As Integer

    ' Only the bottom border is used (a line under the paragraph).
    Default Public ReadOnly Property Item(Index As WdBorderType) As Border
        Get
            Return New Border(_paragraph)
        End Get
    End Property
End Class

Public Class Border
    Private ReadOnly _paragraph As Paragraph

    Friend Sub New(paragraph As Paragraph)
        _paragraph = paragraph
    End Sub

    Public Property LineStyle As WdLineStyle
        Get
            Return _paragraph.BottomBorder
        End Get
        Set(value As WdLineStyle)
            _paragraph.BottomBorder = value
        End Set
    End Property
End Class

Public Class Fields
    ' Only the PAGE field is used: it goes after the text of Range's paragraph.
    Public Sub Add(Range As Range, Optional Type As Object = Nothing)
        If Equals(Type, WdFieldType.wdFieldPage) Then Range.Paragraph.PageField = True
    End Sub

    ' Fields are computed by the program that opens the file.
    Public Sub Update()
    End Sub
End Class
