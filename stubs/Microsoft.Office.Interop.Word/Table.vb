' Stand-in for Microsoft Word: no real Word is used; the .docx is written/read through
' DocumentFormat.OpenXml. Tables are rows x columns of cells, each cell one paragraph.

Public Class Tables
    Private ReadOnly _document As Document

    Friend Sub New(document As Document)
        _document = document
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _document.Body.OfType(Of Table)().Count()
        End Get
    End Property

    ' 1-based, as in Word.
    Default Public ReadOnly Property Item(Index As Integer) As Table
        Get
            Return _document.Body.OfType(Of Table)().ElementAt(Index - 1)
        End Get
    End Property

    ' Word turns the empty paragraph at Range into the table and keeps a paragraph after it; here
    ' the table goes in just before that paragraph, which has the same result.
    Public Function Add(Range As Range, NumRows As Integer, NumColumns As Integer) As Table
        Dim newTable As New Table(_document, NumRows, NumColumns)
        _document.Body.Insert(_document.Body.IndexOf(Range.Paragraph), newTable)
        Return newTable
    End Function
End Class

Public Class Table
    Friend ReadOnly Cells As Cell(,)

    Public ReadOnly Property Rows As Rows
    Public ReadOnly Property Columns As Columns
    ' Always written with single borders; Enable is accepted.
    Public ReadOnly Property Borders As New Borders(Nothing)
    ' Only for formatting, which is not kept.
    Public ReadOnly Property Range As New Range(Nothing)

    Friend Sub New(document As Document, numRows As Integer, numColumns As Integer)
        Rows = New Rows(numRows)
        Columns = New Columns(numColumns)
        Cells = New Cell(numRows - 1, numColumns - 1) {}
        For row As Integer = 0 To numRows - 1
            For column As Integer = 0 To numColumns - 1
                Cells(row, column) = New Cell(New Paragraph(document) With {.InCell = True})
            Next
        Next
    End Sub

    ' 1-based, as in Word.
    Public Function Cell(Row As Integer, Column As Integer) As Cell
        Return Cells(Row - 1, Column - 1)
    End Function
End Class

Public Class Rows
    Public ReadOnly Property Count As Integer

    Friend Sub New(count As Integer)
        Me.Count = count
    End Sub
End Class

Public Class Columns
    Public ReadOnly Property Count As Integer

    Friend Sub New(count As Integer)
        Me.Count = count
    End Sub
End Class

Public Class Cell
    Friend ReadOnly Paragraph As Paragraph

    Friend Sub New(paragraph As Paragraph)
        Me.Paragraph = paragraph
    End Sub

    ' Its Text reads back as Word's does: text & vbCr & ChrW(7).
    Public ReadOnly Property Range As Range
        Get
            Return New Range(Paragraph)
        End Get
    End Property
End Class
