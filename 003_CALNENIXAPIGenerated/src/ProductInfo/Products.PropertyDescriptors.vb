' Returns property descriptors for the item type behind IProduct rather than for the collection,
' preferring that type's own static PropertyDescriptors method and otherwise reading its
' properties.
Option Explicit On
Option Strict On

#If DEBUG Then
''' <exclude />
#End If
Namespace ProductInfo


  Partial Public Class Products
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.ProductInfo.IProducts


#Region " PropertyDescriptors " 

    ''' <summary>
    ''' Returns the property descriptors for the properties in the object
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim t As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProduct))
      ' FlattenHierarchy lets a public static PropertyDescriptors inherited from a base class be
      ' found too.
      Dim m As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
      If m Is Nothing Then
        ' Falls back to standard component-model property discovery on the resolved type.
        Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      Else
        ' Invoked as a static, parameterless call.
        Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class

End Namespace
