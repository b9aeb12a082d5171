Imports CALNENIX.API.Data
Imports CALNENIX.API.Core
Imports CALNENIX.API.Shared
Imports CALNENIX.API.Interfaces

Namespace CustomerInfo

  Partial Public Class Customers
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomers

    ''' <summary>
    ''' Return the property descriptors for the object.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      'NOTE: This method is shared, it does not have access to class fields. 

      'We are specifically looking for a "PropertyDescriptors" shared method
      'on the API Equivalent object, and invoking it if it exists.

      Dim objTypeMethod As Reflection.MethodInfo
      ' The lookup uses the item interface ICustomer, so bound lists get the columns of a single
      ' customer.
      Dim objType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomer))
      ' FlattenHierarchy also finds a public shared PropertyDescriptors declared on a base class;
      ' overloads of that name would make GetMethod throw.
      objTypeMethod = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

      ' Invoke passes no arguments, so the found method must take no parameters.
      If objTypeMethod Is Nothing Then
        'The method does not exist on the API Equivalent so return the default properties 
        'for the object based on metadata
        Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
      Else
        'The method exists, on the API equivalent. Call it and return the results.
        Return objTypeMethod.Invoke(Nothing, Nothing)
      End If

    End Function

  End Class

End Namespace
