' Contract for one demographic entry of a customer, with code and subcode in ICode and String
' form, user date and number slots, comments and read-only audit data.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDemographic classes implement.
  ''' </summary>
  Public Interface ICustomerDemographic
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerDemographicId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property DemographicCode() As CALNENIX.API.Core.ICode
    Property DemographicCodeString() As String
    Property DemographicSubcode() As CALNENIX.API.Core.ICode
    Property DemographicSubcodeString() As String
    ''' <summary>
    ''' UserD1 and UserD2 are Dates and UserN1 is Long; ICustomerDemographicHouseholdMemberView
    ''' types UserN1 as Decimal.
    ''' </summary>
    Property UserD1() As Date
    Property UserD2() As Date
    Property UserN1() As Long
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' A settable Boolean whose effect is left to the implementing class.
    ''' </summary>
    Property SelectConnectionForWalker() As Boolean
  End Interface
End Namespace
