' Typed collection of match functions, narrowing the base members to
' ICustomerDuplicateMatchFunction. Unlike the detail collections, it declares no Fill of its own.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateMatchFunctions classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateMatchFunctions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Parameters here omit ByVal, which is the Visual Basic default, so they pass the same way as
    ''' in the other collections.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction)
  End Interface
End Namespace
