' Returns property descriptors for the list's element view type, taken from that type's own shared
' PropertyDescriptors method when present, otherwise from reflection.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace CustomerInfo
Partial Public Class CustomerFormattedAddressViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerFormattedAddressViewList

    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim info As Reflection.MethodInfo
        Dim Type As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerFormattedAddressView))

        ' FlattenHierarchy also finds a public shared PropertyDescriptors inherited from a base
        ' class.
        info = Type.GetMethod("PropertyDescriptors",
               Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

        If info Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
        End If
        ' Invoked without instance or arguments; the cast throws if another type is returned.
        Return DirectCast(info.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

End Class
End Namespace
