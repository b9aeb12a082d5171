' Exposes one opt-in as it applies to a household member. It joins the member and household ids
' and name to the opt-in's organization, customer keys, option type, names and description. It
' also carries the in and out flags and dates, opt-out reason, comments, delivery method code and
' description, and the opt-in id.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerOptInHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface ICustomerOptInHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property OptionTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property OptionShortName() As String
    ReadOnly Property OptionShortSubname() As String
    ReadOnly Property OptionDescription() As String
    ReadOnly Property OptedInFlag() As Boolean
    ReadOnly Property OptedInDate() As Date
    ReadOnly Property OptInExpirationDate() As Date
    ReadOnly Property OptedOutDate() As Date
    ReadOnly Property OptOutReasonCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Comments() As String
    ReadOnly Property DeliveryMethodCode() As String
    ReadOnly Property CustomerOptInId() As Long
    ReadOnly Property DeliveryMethodCodeDesc() As String
  End Interface
End Namespace
