' Collection contract for the orders view. It is loaded through one Fill overload that takes
' organization, unit, ship-to master and sub ids, and a campaign.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomerOrdersViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomerOrdersViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Parameters declared without ByVal or ByRef default to ByVal in VB.NET. Reassigning a
    ''' parameter inside an implementation therefore never changes the caller's variable.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerOrdersView
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, ShipMasterCustomerId As String, ShipSubCustomerId As Integer, Campaign As String)
    Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerOrdersView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerOrdersView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerOrdersView
    Overloads Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerOrdersView)
  End Interface
End Namespace
