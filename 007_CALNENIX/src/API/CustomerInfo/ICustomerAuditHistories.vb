' Typed collection of ICustomerAuditHistory items with a Fill that takes the same Long type the
' element exposes as CustomerAuditHistoryId.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAuditHistories classes implement.
  ''' </summary>
  Public Interface ICustomerAuditHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAuditHistory
    ''' <summary>
    ''' Leaving out ByVal here and on Add still passes by value, which is the Visual Basic default.
    ''' </summary>
    Overloads Sub Fill(CustomerAuditHistoryId As Long)
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerAuditHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAuditHistory
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAuditHistory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAuditHistory)
  End Interface
End Namespace
