' Typed collection of fund-raising appeals, with a three-argument Fill and typed indexing, adding,
' creating and removing.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAppeals classes implement.
  ''' </summary>
  Public Interface IFundRaisingAppeals
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ''' <summary>
    ''' The three Fill arguments match the OrganizationId, OrganizationUnitId and Appeal properties
    ''' of IFundRaisingAppeal, in the same order.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Appeal As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
  End Interface
End Namespace
