' Declares one audit record of a payor change on a receipt. It holds the original and new payor
' keys, added fields, and customer lookups with names for both payors.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderPayorAudit classes implement.
  ''' </summary>
  Public Interface IOrderPayorAudit
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderPayorAuditId() As Long
    Property OriginalPayorMasterCustomerId() As String
    ''' <summary>
    ''' The sub customer ids are Strings here, and ConcurrencyId is a String too.
    ''' </summary>
    Property OriginalPayorSubCustomerId() As String
    Property NewPayorMasterCustomerId() As String
    Property NewPayorSubCustomerId() As String
    Property ReceiptNumber() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ConcurrencyId() As String
    ReadOnly Property OriginalPayor() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property NewPayor() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property OriginalPayorName() As String
    ReadOnly Property NewPayorName() As String
  End Interface
End Namespace
