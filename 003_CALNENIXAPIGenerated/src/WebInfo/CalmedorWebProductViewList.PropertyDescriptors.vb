' Returns property descriptors for the list's items from the type the application maps to the
' product-view interface.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace WebInfo
Partial Public Class CalmedorWebProductViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.WebInfo.ICalmedorWebProductViewList
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.ICalmedorWebProductView))
        ' FlattenHierarchy lets a shared method inherited from a base type be found.
        Dim m As MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        ' Without that method, the plain reflected properties of t are used.
        If m Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(t)
        Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function
End Class
End Namespace
