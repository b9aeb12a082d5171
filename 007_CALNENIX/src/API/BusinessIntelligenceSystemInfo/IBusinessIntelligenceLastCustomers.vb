' Declares a typed collection of these control-keyed order records with a shadowed indexer, a Fill
' by control key, and typed add, create and remove members.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceLastCustomers classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceLastCustomers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceLastCustomer
    ''' <summary>
    ''' The square brackets around ControlKey and Item are escaped identifiers. They leave the
    ''' parameter names callers see unchanged.
    ''' </summary>
    Overloads Sub Fill(ByVal [ControlKey] As Long)
    Overloads Function Add(ByVal [Item] As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceLastCustomer) As Integer
    Overloads Function AddNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceLastCustomer
    Function CreateNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceLastCustomer
    Overloads Sub Remove(ByVal [Item] As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceLastCustomer)
  End Interface
End Namespace
