' Holds one expertise record for a customer, keyed by a Long id plus the MasterCustomerId and
' SubCustomerId pair. It carries expertise code, subcode and level as ICode values.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractReviewerExpertise classes implement.
  ''' </summary>
  Public Interface IAbstractReviewerExpertise
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractReviewerExpertiseId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property ExpertiseCode() As CALNENIX.API.Core.ICode
    Property ExpertiseSubcode() As CALNENIX.API.Core.ICode
    Property ExpertiseLevelCode() As CALNENIX.API.Core.ICode
    Property Comments() As String
    ''' <summary>
    ''' ActiveFlag is settable here, unlike the read-only ActiveFlag on IAbstractReviewerTerm.
    ''' </summary>
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
