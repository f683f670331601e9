Imports System.ComponentModel

''' <summary>
''' Plain text box that keeps the number box's typing rules when DataType is "integer" or
''' "decimal" (at most DecimalPoint digits after the point); with any other DataType it takes
''' any text. Focus selects all; Enter acts as Tab.
''' </summary>
Public Class Fmerge_TextBox
    Inherits System.Windows.Forms.TextBox

    Private strDataType As String
    Private intDecimalPoint As Short

    <DefaultValueAttribute("string")> _
    Public Property DataType() As String
        Get
            Return strDataType
        End Get
        Set(ByVal Value As String)
            strDataType = Value
        End Set
    End Property

    Public Property DecimalPoint() As Short
        Get
            Return intDecimalPoint
        End Get
        Set(ByVal Value As Short)
            intDecimalPoint = Value
        End Set
    End Property

    ' clsData.gf_SetMaxlength hands on a column's DataColumn.MaxLength, which is -1 for a column
    ' with no maximum known: the box then takes text of any length.
    Public Overrides Property MaxLength() As Integer
        Get
            Return MyBase.MaxLength
        End Get
        Set(ByVal Value As Integer)
            MyBase.MaxLength = If(Value < 0, 32767, Value)
        End Set
    End Property

    Private Sub Fmerge_TextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        Me.SelectAll()
    End Sub

    Private Sub Fmerge_TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Not Me.Multiline Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub Fmerge_TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If strDataType Is Nothing OrElse Char.IsControl(e.KeyChar) Then Exit Sub
        Select Case strDataType.ToLower
            Case "integer"
                If Char.IsDigit(e.KeyChar) Then Exit Sub
                ' The minus is taken only as the first character.
                If e.KeyChar = "-"c AndAlso Me.SelectionStart = 0 AndAlso Not Me.Text.StartsWith("-") Then Exit Sub
                e.Handled = True
            Case "decimal"
                Dim intPoint As Integer = Me.Text.IndexOf(".")
                If e.KeyChar = "."c Then
                    e.Handled = intPoint >= 0
                ElseIf Char.IsDigit(e.KeyChar) Then
                    If intPoint >= 0 AndAlso Me.SelectionStart > intPoint AndAlso Me.TextLength - (intPoint + 1) >= intDecimalPoint Then
                        e.Handled = True
                    End If
                ElseIf e.KeyChar = "-"c AndAlso Me.SelectionStart = 0 AndAlso Not Me.Text.StartsWith("-") Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
        End Select
    End Sub

End Class
