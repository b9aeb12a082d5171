' Defines a read-only view row that lists a solicitor's customer key, names and city, state and
' postal code. It also gives a team with its description, the team role as code, string and
' description, and begin and end dates.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingSolicitorView classes implement.
  ''' </summary>
  Public Interface IFundRaisingSolicitorView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MasterCustomerId() As String
    ''' <summary>
    ''' SubCustomerId is a String here, while the sub-customer members of the solicitor and team
    ''' interfaces are Integer, so matching them needs a conversion.
    ''' </summary>
    ReadOnly Property SubCustomerId() As String
    ReadOnly Property CustomerLabelName() As String
    ReadOnly Property SearchName() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property PostalCode() As String
    ReadOnly Property Team() As String
    ReadOnly Property TeamDescription() As String
    ReadOnly Property TeamRoleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property TeamRoleCodeString() As String
    ReadOnly Property TeamRoleDescription() As String
    ReadOnly Property BeginDate() As Date
    ReadOnly Property EndDate() As Date
  End Interface
End Namespace
