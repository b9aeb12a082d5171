' Contract for one bill-me setting of a web user within an organization and unit. It holds the
' allow flag, an override code in ICode and String forms, and audit fields, plus an update method
' that takes no arguments.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebUserBillme classes implement.
  ''' </summary>
  Public Interface IWebUserBillme
    Inherits CALNENIX.API.Core.IBusinessObject
    Property UserId() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property AllowBillmeFlag() As Boolean
    Property BillmeOverrideCode() As CALNENIX.API.Core.ICode
    Property BillmeOverrideCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Sub UpdateAllowBillmeFlag()
  End Interface
End Namespace
