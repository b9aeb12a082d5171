' Describes a moves plan type, identified by organization, unit and a MovesPlanType string, with
' its description, active flag and stage collection.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingMovesPlanType classes implement.
  ''' </summary>
  Public Interface IFundRaisingMovesPlanType
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' A plain String here; the gift type and stage records hold the same key as MovesPlanType, and
    ''' the template holds it as MovesPlanTypeString.
    ''' </summary>
    Property MovesPlanType() As String
    Property MovesPlanTypeDescription() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Stages() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeStages
    ''' <summary>
    ''' A read-only Boolean with no setter.
    ''' </summary>
    ReadOnly Property HasActiveMovesStage() As Boolean
  End Interface
End Namespace
