' Declares the typed collection of payor audit records, with typed item, add, create and remove
' members, and declares no Fill overload of its own.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderPayorAudits classes implement.
  ''' </summary>
  Public Interface IOrderPayorAudits
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderPayorAudit
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderPayorAudit) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderPayorAudit
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderPayorAudit
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderPayorAudit)
  End Interface
End Namespace
