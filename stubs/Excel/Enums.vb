' Stand-in for the enumerations of Microsoft.Office.Interop.Excel (Excel automation) that the
' program names, with Excel's own values.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlFindLookIn
        xlFormulas = -4123
    End Enum

    Public Enum XlLookAt
        xlPart = 2
    End Enum

    Public Enum XlSearchOrder
        xlByRows = 1
    End Enum

    Public Enum XlSearchDirection
        xlPrevious = 2
    End Enum

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
    End Enum

    ''' <summary>
    ''' A colour of Excel's standard 56-colour palette, by its index (3 red, 6 yellow, 8 cyan...).
    ''' </summary>
    Public Enum XlColorIndex
        xlColorIndexNone = -4142
    End Enum

End Namespace
