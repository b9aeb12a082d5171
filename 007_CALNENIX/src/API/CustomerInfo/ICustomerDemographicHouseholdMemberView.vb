' Read-only view contract joining a household member to one demographic entry. It exposes
' household and member ids, a LastFirstName, customer keys, and the demographic code, subcode,
' user slots and comments.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDemographicHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface ICustomerDemographicHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The member id is Long, while CustomerHouseholdId is a String.
    ''' </summary>
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property DemographicCode() As CALNENIX.API.Core.ICode
    ReadOnly Property DemographicCodeString() As String
    ReadOnly Property DemographicSubcode() As CALNENIX.API.Core.ICode
    ReadOnly Property DemographicSubcodeString() As String
    ReadOnly Property UserD1() As Date
    ReadOnly Property UserD2() As Date
    ''' <summary>
    ''' Decimal here, while ICustomerDemographic uses Long, so assigning this value back needs a
    ''' narrowing conversion.
    ''' </summary>
    ReadOnly Property UserN1() As Decimal
    ReadOnly Property Comments() As String
    ReadOnly Property CustomerDemographicId() As Long
  End Interface
End Namespace
