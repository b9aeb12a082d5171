' Declares one due date in a product's payment schedule, with the percentage owed on that date.
' Its ProductId and DueDate match the pair that IProductPaymentSchedules.Fill takes.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductPaymentSchedule classes implement.
  ''' </summary>
  Public Interface IProductPaymentSchedule
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property DueDate() As Date
    Property PercentageDue() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
