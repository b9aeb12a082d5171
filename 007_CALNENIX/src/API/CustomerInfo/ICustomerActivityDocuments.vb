' Declares a typed collection of ICustomerActivityDocument items on IBusinessObjectCollection. The
' Overloads members give typed Add, AddNew and Remove beside any base members of the same names.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivityDocuments classes implement.
  ''' </summary>
  Public Interface ICustomerActivityDocuments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerActivityDocument) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerActivityDocument
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerActivityDocument
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerActivityDocument)
  End Interface
End Namespace
