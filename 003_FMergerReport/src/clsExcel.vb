''' <summary>
''' Keeps the spreadsheet column letters A through Z alongside a method that takes a DataSet.
''' </summary>
Public Class clsExcel
    ''' <summary>
    ''' Zero-based, so index 0 gives A and index 25 gives Z.
    ''' </summary>
    Dim p_Column() As String = {"A", "B", "C", "D", "E", "F", "G", "H", _
    "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", _
    "U", "V", "W", "X", "Y", "Z"}

    Public Sub gf_Export(ByVal inDataset As DataSet)
    End Sub

End Class
