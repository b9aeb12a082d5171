' Describes one record under a read-only Long control key. It holds an order number and date, a
' base total amount, a parent product and product code, a customer's master and sub ids and
' last-first name, and read-only audit fields.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceLastCustomer classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceLastCustomer
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ControlKey() As Long
    Property OrderNumber() As String
    Property OrderDate() As DateTime
    Property BaseTotalAmount() As Decimal
    Property ParentProduct() As String
    Property ProductCode() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property LastFirstName() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
