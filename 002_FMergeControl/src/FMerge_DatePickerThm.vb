Imports System.ComponentModel

''' <summary>
''' Labelled, themed date picker.
''' </summary>
Public Class FMerge_DatePickerThm
    Inherits FMerge_ThmBase

    Private WithEvents dtpThm As DateTimePicker

    Public Event ValueChanged As EventHandler

    Public Sub New()
        MyBase.New(New DateTimePicker)
        dtpThm = CType(Me.Controls(0), DateTimePicker)
        dtpThm.Format = DateTimePickerFormat.Custom
        dtpThm.CustomFormat = "dd/MM/yyyy"
    End Sub

    Protected Overrides ReadOnly Property InnerControl() As Control
        Get
            Return dtpThm
        End Get
    End Property

    Public Property Value() As Date
        Get
            Return dtpThm.Value
        End Get
        Set(ByVal Value As Date)
            dtpThm.Value = Value
        End Set
    End Property

    Private Sub dtpThm_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpThm.ValueChanged
        RaiseEvent ValueChanged(Me, e)
    End Sub

End Class
