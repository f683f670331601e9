' A TextBox that selects its whole text when focused and turns Enter into a Tab; its DataType
' offers only String.
Imports System.ComponentModel

Public Class FMerge_TextBox
    Inherits TextBox
#Region "ENUM"
    Enum intDataType
        [String] = 0

    End Enum
#End Region
    Dim intData As Integer
    <Category("DralaNor_Custom"), DefaultValueAttribute("String")> _
    Public Property DataType() As intDataType
        Get
            Return intData
        End Get
        Set(ByVal Value As intDataType)
            intData = Value
        End Set
    End Property
    Private Sub DralaNor_TextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        If Len(Me.Text) > 0 Then
            Me.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Key code 13 is Enter; sending Tab moves focus to the next control.
    ''' </summary>
    Private Sub DralaNor_TextBox_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
