' Gets the property descriptors for the items in the order master collection. It asks the concrete
' item type registered for IOrderMaster for its own static PropertyDescriptors method, and falls
' back to plain type reflection when there is none.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace OrderInfo
Partial Public Class OrderMasters
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.OrderInfo.IOrderMasters

    Public Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
        ' The item type is resolved at run time from the application's interface-to-type mapping.
        Dim itemType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderMaster))
        ' FlattenHierarchy lets this find a public static PropertyDescriptors declared on a base
        ' class of the item type.
        Dim selector As System.Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors",
                                                                          Reflection.BindingFlags.FlattenHierarchy Or
                                                                          Reflection.BindingFlags.Public Or
                                                                          Reflection.BindingFlags.Static)
        If selector IsNot Nothing Then
            ' The call passes no target and no arguments, so the method must be static and take no
            ' parameters.
            Return DirectCast(selector.Invoke(Nothing, Nothing), Global.System.ComponentModel.PropertyDescriptorCollection)
        Else
            ' default behaviour...
            Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
        End If
    End Function


End Class
End Namespace
