' Lets designers and data binding convert between strings and Code objects: a string becomes a new
' Code holding only that value, and a Code becomes its display text.
Imports System.ComponentModel
Imports System.Globalization

Namespace API.Core
<Serializable()>
Public Class CodeConverter
    Inherits TypeConverter

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
        If (sourceType Is GetType(String)) Then Return True
        Return False
    End Function

    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
        If (destinationType Is GetType(String)) Then Return True
        Return False
    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        ' The new Code has no row or business object, so the value is kept as its pending code; a
        ' null string becomes an empty code in the Code(String) constructor.
        Return New CALNENIX.API.Core.Code(CStr(value))
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        If Not value Is Nothing Then
            ' The value must be a Code; its ToString gives the code or the description, depending
            ' on DisplayAsCode.
            Return CType(value, CALNENIX.API.Core.Code).ToString
        Else
            Return Nothing
        End If
    End Function

End Class
End Namespace
