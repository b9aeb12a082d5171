' Typed collection of related-product views. Its Shadows indexer returns
' IWebMembershipRenewalRelatedProductView, and typed Add, AddNew, CreateNew and Remove sit beside
' Fill.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalRelatedProductViewList classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalRelatedProductViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView
    ''' <summary>
    ''' Both Long parameters lack ByVal, which VB assumes anyway, and they match the element view's
    ''' RelatedProductId and ProductId types.
    ''' </summary>
    Overloads Sub Fill(RelatedProductId As Long, ProductId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView)
  End Interface
End Namespace
