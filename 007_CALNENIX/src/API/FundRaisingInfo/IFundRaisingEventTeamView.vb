' Read-only summary of a team for one event detail: its id, name, type code with String companion,
' and linked company id pair and name. No member has a setter.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTeamView classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTeamView
    Inherits CALNENIX.API.Core.IBusinessObject
    Overloads ReadOnly Property ContainerType() As Type
    ReadOnly Property FundRaisingEventTeamId() As Long
    ReadOnly Property TeamName() As String
    ReadOnly Property TeamTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property TeamTypeCodeString() As String
    ReadOnly Property LinkedCompanyMasterCustomerId() As String
    ReadOnly Property LinkedCompanySubCustomerId() As Integer
    ReadOnly Property LinkedCompanyName() As String
    ReadOnly Property FundRaisingEventDetailId() As Long
  End Interface
End Namespace
