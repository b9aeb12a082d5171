' Declares a read-only row describing one appeal activity for a customer: the date, appeal code,
' activity, description, classification, campaign, fund and comments, with organization ids.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProspectsAppealView classes implement.
  ''' </summary>
  Public Interface IFundRaisingProspectsAppealView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' All members are getters, and the codes are plain strings rather than ICode.
    ''' </summary>
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property AppealDate() As Date
    ReadOnly Property AppealCode() As String
    ReadOnly Property Activity() As String
    ReadOnly Property Description() As String
    ReadOnly Property Classification() As String
    ReadOnly Property Campaign() As String
    ReadOnly Property Fund() As String
    ReadOnly Property Comments() As String
    ReadOnly Property AppealActivityId() As Long
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property OrganizationId() As String
  End Interface
End Namespace
