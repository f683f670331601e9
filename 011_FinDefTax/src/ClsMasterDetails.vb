''' <summary>
''' The marker images of a master-details grid: the first cell of a master row shows Plus (closed)
''' or minus (open), a row without details shows blank. A click on a marker cell only opens or
''' closes the row, so screens compare the clicked value with these instances.
''' </summary>
Public Class ClsMasterDetails

    Public blank As Image
    Public Plus As Image
    Public minus As Image

    Public Sub New()
        blank = DrawMarker("")
        Plus = DrawMarker("+")
        minus = DrawMarker("-")
    End Sub

    Private Function DrawMarker(ByVal sSign As String) As Image
        Dim bmpMarker As New Bitmap(9, 9)
        Using g As Graphics = Graphics.FromImage(bmpMarker)
            g.Clear(Color.White)
            If sSign <> "" Then
                g.DrawRectangle(Pens.Gray, 0, 0, 8, 8)
                g.DrawLine(Pens.Black, 2, 4, 6, 4)
                If sSign = "+" Then g.DrawLine(Pens.Black, 4, 2, 4, 6)
            End If
        End Using
        Return bmpMarker
    End Function

End Class
