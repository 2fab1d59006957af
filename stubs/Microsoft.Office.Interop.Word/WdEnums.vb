' Stand-in for Microsoft Word: no real Word is used; the .docx is written/read through
' DocumentFormat.OpenXml. Only the enum members the program uses, with Word's numeric values.

Public Enum WdUnderline
    wdUnderlineNone = 0
    wdUnderlineSingle = 1
    wdUnderlineDouble = 3
End Enum

Public Enum WdTabAlignment
    wdAlignTabLeft = 0
    wdAlignTabRight = 2
End Enum

Public Enum WdParagraphAlignment
    wdAlignParagraphRight = 2
End Enum

Public Enum WdBorderType
    wdBorderBottom = -3
End Enum

Public Enum WdLineStyle
    wdLineStyleSingle = 1
End Enum

Public Enum WdSaveFormat
    wdFormatXMLDocument = 12
End Enum

Public Enum WdHeaderFooterIndex
    wdHeaderFooterPrimary = 1
End Enum

Public Enum WdCollapseDirection
    wdCollapseEnd = 0
End Enum

Public Enum WdFieldType
    wdFieldPage = 33
End Enum
