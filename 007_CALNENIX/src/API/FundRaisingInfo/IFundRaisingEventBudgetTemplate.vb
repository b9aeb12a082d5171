' Contract for a reusable event budget template with a description, an active flag, organization
' keys and a read-only collection of template detail lines. Its TemplateCode has only an ICode
' form, without a String twin.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventBudgetTemplate classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventBudgetTemplate
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventBudgetTemplateId() As Long
    Property TemplateDescription() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property EventBudgetTemplateDetails() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetails
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property TemplateCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
