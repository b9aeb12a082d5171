' Typed collection of ICustomerAuditDefault items with typed indexing, add, create and remove over
' IBusinessObjectCollection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAuditDefaults classes implement.
  ''' </summary>
  Public Interface ICustomerAuditDefaults
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces any inherited Item by name for callers holding this interface type.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAuditDefault
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAuditDefault) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAuditDefault
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAuditDefault
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAuditDefault)
  End Interface
End Namespace
