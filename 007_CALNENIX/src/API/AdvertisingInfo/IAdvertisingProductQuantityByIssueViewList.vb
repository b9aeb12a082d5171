' A typed collection of per-issue product rows. It provides typed indexing, add, create and
' remove, but no Fill overload.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingProductQuantityByIssueViewList classes implement.
  ''' </summary>
  Public Interface IAdvertisingProductQuantityByIssueViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer, so list(i) returns IAdvertisingProductQuantityByIssueView.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView)
  End Interface
End Namespace
