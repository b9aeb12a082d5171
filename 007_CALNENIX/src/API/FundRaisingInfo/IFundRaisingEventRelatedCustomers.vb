' Typed collection of related customers that narrows the base indexer, add, add-new and remove
' members and adds Fill and CreateNew.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRelatedCustomers classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRelatedCustomers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' IFundRaisingEventRelatedCustomer declares no members of its own beyond IBusinessObject, so
    ''' items reached through this indexer offer only the base members.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelatedCustomer
    Overloads Sub Fill(ByVal FundRaisingEventRelatedCustomerId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelatedCustomer) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelatedCustomer
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelatedCustomer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelatedCustomer)
  End Interface
End Namespace
