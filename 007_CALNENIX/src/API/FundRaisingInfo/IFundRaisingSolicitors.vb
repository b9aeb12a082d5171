' Defines the typed collection of fund-raising solicitors, with an indexer returning
' IFundRaisingSolicitor and solicitor-typed Fill, Add, AddNew, CreateNew and Remove.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingSolicitors classes implement.
  ''' </summary>
  Public Interface IFundRaisingSolicitors
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor
    ''' <summary>
    ''' Fill's five arguments line up with the OrganizationId, OrganizationUnitId,
    ''' SolicitorMasterCustomer, SolicitorSubCustomer and BeginDate properties of
    ''' IFundRaisingSolicitor.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal SolicitorMasterCustomer As String, ByVal SolicitorSubCustomer As Integer, ByVal BeginDate As Date)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor)
  End Interface
End Namespace
