''' <summary>
''' Holds one column's caption and width, which start as "Column" and 100. Changed is raised only
''' when a property setter receives a value different from the stored one. A ColumnCollection relays
''' that event, so edits to a column's text or width reach the collection's listeners.
''' </summary>
<Serializable()> _
<System.ComponentModel.TypeConverter(GetType(ColumnTypeConverter))> _
Public Class Column

    ' Columnとして保持する情報を変数に設定

    Private mText As String = "Column"
    Private mWidth As Integer = 100

    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            If mText <> Value Then
                mText = Value
                Me.OnChanged(Me, New EventArgs)
            End If
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return mWidth
        End Get
        Set(ByVal Value As Integer)
            If mWidth <> Value Then
                mWidth = Value
                Me.OnChanged(Me, New EventArgs)
            End If
        End Set
    End Property


    ' ChangedイベントにJoinする為の定義
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    ' Changedイベントの呼び出し
    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The sender is passed through as given, so callers decide whose identity listeners see.
        RaiseEvent Changed(sender, e)
    End Sub

End Class
