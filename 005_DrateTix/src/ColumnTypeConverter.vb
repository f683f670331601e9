' Lets design-time code serialization describe a Column as a call to its parameterless
' constructor. CanConvertTo reports support for InstanceDescriptor, and ConvertTo builds that
' descriptor for Column values. All other conversions fall back to TypeConverter's default
' handling.
Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization
Imports System.ComponentModel.Design

Public Class ColumnTypeConverter
    Inherits TypeConverter

    Public Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destType As System.Type) As Boolean

        If destType Is GetType(InstanceDescriptor) Then

            Return True

        End If

        Return MyBase.CanConvertTo(context, destType)

    End Function


    Public Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destType As System.Type) As Object

        If destType Is GetType(InstanceDescriptor) AndAlso TypeOf value Is Column Then

            Dim constructorInfo As Reflection.ConstructorInfo

            Dim column As Column = CType(value, Column)

            constructorInfo = GetType(Column).GetConstructor(New Type() {})

            ' False marks the description as incomplete, so a serializer must write Text and Width
            ' as separate assignments after construction.
            Return New InstanceDescriptor(constructorInfo, New Object() {}, False)

        End If

        Return MyBase.ConvertTo(context, culture, value, destType)

    End Function
End Class
