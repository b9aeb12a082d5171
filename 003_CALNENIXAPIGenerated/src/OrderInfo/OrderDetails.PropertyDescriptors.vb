Option Strict On
Imports CALNENIX.API.Core
Namespace OrderInfo
    Partial Public Class OrderDetails
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.OrderInfo.IOrderDetails
#Region " Public Properties "
#Region " PropertyDescriptors "
        ''' <summary>
        ''' Returns a collection of PropertyDescriptor objects describing
        ''' the collection object.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' we actually return the list of property descriptors 
            ' for a collection object, NOT THE COLLECTION ITSELF!
            Dim method As System.Reflection.MethodInfo
            Dim apiType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetail))
            ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class
            ' of the order line type be found too.
            method = apiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                ' Without that method, binding gets the descriptors read from the type's public
                ' properties.
                Return System.ComponentModel.TypeDescriptor.GetProperties(apiType)
            End If
            ' The method is shared, so it is invoked with no instance and no arguments; a result
            ' of another type makes CType throw.
            Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function
#End Region
#End Region
    End Class
End Namespace
