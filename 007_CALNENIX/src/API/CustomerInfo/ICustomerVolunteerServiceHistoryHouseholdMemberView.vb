' A read-only view that joins one volunteer service-history row with household membership. It adds
' a household member id, a household id and a last-first name.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerServiceHistoryHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerServiceHistoryHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Every property in this view has only a getter, so its values cannot be changed through this
    ''' interface.
    ''' </summary>
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property CustomerVolunteerServiceHistoryId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property VolunteerTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property VolunteerClassCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' DateTime and Date name the same type in VB, so these dates match ServiceStartDate and
    ''' ServiceEndDate on ICustomerVolunteerServiceHistory.
    ''' </summary>
    ReadOnly Property ServiceStartDate() As DateTime
    ReadOnly Property ServiceEndDate() As DateTime
    ReadOnly Property SecurityLevelCode() As CALNENIX.API.Core.ICode
    ReadOnly Property VolunteerLevelCode() As CALNENIX.API.Core.ICode
    ReadOnly Property TerminationReasonCode() As CALNENIX.API.Core.ICode
    ReadOnly Property VolunteerServiceSourceCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Comments() As String
  End Interface
End Namespace
