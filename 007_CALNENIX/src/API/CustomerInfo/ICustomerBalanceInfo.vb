' Contract for a customer's balance figures within an organization and unit: total, current,
' proforma, lifetime and fiscal-year-to-date amounts, all as Decimal.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerBalanceInfo classes implement.
  ''' </summary>
  Public Interface ICustomerBalanceInfo
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property TotalBalance() As Decimal
    Property CurrentBalance() As Decimal
    Property TransactionsLifetime() As Decimal
    Property TransactionsFiscalYearToDate() As Decimal
    ''' <summary>
    ''' Only AddedOn and ChangedOn are read-only; unlike its sibling contracts there is no AddedBy,
    ''' ChangedBy or ConcurrencyId.
    ''' </summary>
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedOn() As DateTime
    Property ProformaBalance() As Decimal
  End Interface
End Namespace
