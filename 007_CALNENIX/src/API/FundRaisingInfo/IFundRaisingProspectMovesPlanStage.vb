' Declares one stage entry on a prospect moves plan: a stage code and date, comments, and a
' solicitor customer key.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProspectMovesPlanStage classes implement.
  ''' </summary>
  Public Interface IFundRaisingProspectMovesPlanStage
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The stage id is Decimal, matching Fill on the stages collection, while the plan id stays
    ''' Long.
    ''' </summary>
    Property FundRaisingProspectMovesPlanStageId() As Decimal
    Property FundRaisingProspectMovesPlanId() As Long
    Property MovesStageCode() As CALNENIX.API.Core.ICode
    Property MovesStageDate() As Date
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property SolicitorMasterCustomerId() As String
    Property SolicitorSubCustomerID() As Integer
  End Interface
End Namespace
