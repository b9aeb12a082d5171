' Typed collection contract for solicitor team records. Its add, create, remove and indexer
' members all use IFundRaisingCustomerSolicitorTeam.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomerSolicitorTeams classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomerSolicitorTeams
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam)
    ''' <summary>
    ''' Default makes Item the indexer, so teams(i) calls Item(i) and returns the typed record.
    ''' Shadows hides the inherited Item of the same name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam
  End Interface
End Namespace
