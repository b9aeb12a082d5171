' Declares a customer's tax exemption, made of an exemption id, country and state codes, begin and
' end dates, an active flag and comments, with read-only audit fields.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerTaxExemptInfo classes implement.
  ''' </summary>
  Public Interface ICustomerTaxExemptInfo
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    ''' <summary>
    ''' SubCustomerId, ConcurrencyId and CustomerTaxExemptId are Strings here, unlike the Integer
    ''' and Long forms used by most entities in this namespace.
    ''' </summary>
    Property SubCustomerId() As String
    Property BeginDate() As Date
    Property EndDate() As Date
    Property TaxExemptId() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
    Property CustomerTaxExemptId() As String
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property State() As CALNENIX.API.Core.ICode
    Property ActiveFlag() As Boolean
  End Interface
End Namespace
