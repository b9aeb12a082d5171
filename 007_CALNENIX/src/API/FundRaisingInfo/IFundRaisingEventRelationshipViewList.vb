' Typed collection contract for relationship view rows. It extends the base business-object
' collection and narrows its indexer and item methods to IFundRaisingEventRelationshipView.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRelationshipViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRelationshipViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer, so indexing through this interface yields the typed view
    ''' without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelationshipView
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelationshipView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelationshipView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelationshipView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelationshipView)
  End Interface
End Namespace
