' Describes a moves plan template for an organization unit, with its fund, campaign and active
' flag. Its plan type is given as an ICode, as a String and as a read-only
' IFundRaisingMovesPlanType. Its task templates sit under Tasks.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingMovesPlanTemplate classes implement.
  ''' </summary>
  Public Interface IFundRaisingMovesPlanTemplate
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingMovesPlanTemplateId() As Decimal
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MovesPlanTypeTemplateName() As String
    Property Fund() As String
    Property Campaign() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ''' <summary>
    ''' Int64 is the same type as the Long that other records here use for ConcurrencyId.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As Int64
    Property MovesPlanType() As CALNENIX.API.Core.ICode
    Property MovesPlanTypeString() As String
    ''' <summary>
    ''' Read-only, so the task collection itself can't be swapped for another; tasks change through
    ''' its own members.
    ''' </summary>
    ReadOnly Property Tasks() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates
    ReadOnly Property PlanTypeInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType
  End Interface
End Namespace
