' Lets designer code generation represent a Column as a call to its parameterless constructor.
' CanConvertTo reports that InstanceDescriptor is supported, and ConvertTo builds that descriptor.
' Every other conversion falls through to the base TypeConverter.
Option Explicit On
Option Strict On
Imports System
Imports System.Globalization
Imports System.Reflection
Imports System.ComponentModel

Public Class ColumnTypeConverter
    Inherits TypeConverter

    Overloads Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destType As Type) As Boolean
        If destType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) Then
            Return True
        End If

        Return MyBase.CanConvertTo(context, destType)
    End Function

    Overloads Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destType As Type) As Object
        ' Si es el tipo Column, permitimos la generación de código en tiempo de diseño.
        If destType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) AndAlso _
            TypeOf (value) Is Column Then
            Dim c As Column = CType(value, Column)
            ' An empty Type array selects the public parameterless constructor, matching the empty
            ' argument array passed below.
            Dim ctor As ConstructorInfo = GetType(Column).GetConstructor(New Type() {})
            ' Passing False marks the descriptor as incomplete, so the serializer also writes the
            ' column's properties, such as Text and Width, after the constructor call.
            Return New System.ComponentModel.Design.Serialization.InstanceDescriptor(ctor, New Object() {}, False)
        End If

        Return MyBase.ConvertTo(context, culture, value, destType)
    End Function

End Class
