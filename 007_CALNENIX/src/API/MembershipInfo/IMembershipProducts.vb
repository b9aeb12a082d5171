' Declares the typed collection of membership products. Fill loads it by a Long product id, and
' the indexer and list members use IMembershipProduct.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipProducts classes implement.
  ''' </summary>
  Public Interface IMembershipProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipProduct
    ''' <summary>
    ''' Takes a Long, the same type as IMembershipProduct.ProductId.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipProduct) As Integer
    Overloads Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipProduct
    Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipProduct
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipProduct)
  End Interface
End Namespace
