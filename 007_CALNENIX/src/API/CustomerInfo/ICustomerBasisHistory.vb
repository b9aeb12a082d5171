' Contract for one dated basis record of a customer within an organization. Category and type
' codes appear as ICode and string, alongside start, end and basis dates and a Decimal BasisValue,
' with read-only audit stamps.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerBasisHistory classes implement.
  ''' </summary>
  Public Interface ICustomerBasisHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property BasisCategoryCode() As CALNENIX.API.Core.ICode
    Property BasisCategoryCodeString() As String
    Property StartDate() As Date
    Property OrganizationId() As String
    ''' <summary>
    ''' EndDate is a non-nullable Date, so an open-ended record still needs some Date value.
    ''' </summary>
    Property EndDate() As Date
    Property BasisTypeCode() As CALNENIX.API.Core.ICode
    Property BasisTypeCodeString() As String
    Property BasisDate() As Date
    Property BasisValue() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
