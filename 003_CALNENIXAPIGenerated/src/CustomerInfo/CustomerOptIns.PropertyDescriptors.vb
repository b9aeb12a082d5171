' Returns the property descriptors for a single opt-in item, not for the collection. It resolves
' the registered type for ICustomerOptIn and calls that type's public static PropertyDescriptors
' method if it has one. Otherwise it falls back to TypeDescriptor's reflection over that type.
Imports System.ComponentModel

Namespace CustomerInfo
    Partial Public Class CustomerOptIns
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim oDescriptorListType As Type
            oDescriptorListType = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerOptIn))

            Dim oMethodInfo As System.Reflection.MethodInfo
            ' FlattenHierarchy lets a static PropertyDescriptors declared on a base class of the
            ' resolved type be found too.
            oMethodInfo = oDescriptorListType.GetMethod("PropertyDescriptors", _
                    Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If oMethodInfo Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(oDescriptorListType)
            Else
                ' Static call with no arguments, so both the target and the argument array are
                ' Nothing.
                Return oMethodInfo.Invoke(Nothing, Nothing)
            End If
        End Function

    End Class
End Namespace
