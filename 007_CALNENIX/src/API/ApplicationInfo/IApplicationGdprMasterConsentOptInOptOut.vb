' One master consent opt-in/opt-out record. It holds an Integer id, customer ids, a data category
' string, a Boolean flag and the opt-in and opt-out dates. It declares no audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprMasterConsentOptInOptOut classes implement.
  ''' </summary>
  Public Interface IApplicationGdprMasterConsentOptInOptOut
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationGdprMasterConsentOptInOptOutId() As Integer
    Property MasterCustomerId() As String
    ''' <summary>
    ''' SubCustomerId is an Integer here, while the other customer-related contracts in this
    ''' namespace type it as String.
    ''' </summary>
    Property SubCustomerId() As Integer
    Property DataCategoryString() As String
    Property OptInOptOutFlag() As Boolean
    Property OptInDate() As Date
    Property OptOutDate() As Date
  End Interface
End Namespace
