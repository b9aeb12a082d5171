' Returns item property descriptors by resolving the API type for the item interface and
' preferring that type's own static PropertyDescriptors method.
Imports System.ComponentModel

Namespace AccountingInfo
Partial Public Class ARReceipts
Inherits Core.BusinessObjectCollection
Implements CALNENIX.API.AccountingInfo.IARReceipts


    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim mytype As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARReceipt))
        ' FlattenHierarchy also finds a public static method inherited from a base class.
        Dim mi As Reflection.MethodInfo = mytype.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' Otherwise fall back to the type's standard component-model properties.
            Return TypeDescriptor.GetProperties(mytype)
        Else
            Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If


    End Function

End Class
End Namespace
