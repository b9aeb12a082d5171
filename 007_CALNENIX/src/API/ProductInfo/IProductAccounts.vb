' Declares a typed collection of IProductAccount entries. Fill loads it for a Long product id and
' a begin DateTime, and GetProductAccountForDate returns one entry for a reference DateTime.
' Parameters omit ByVal, which VB treats as ByVal anyway.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductAccounts classes implement.
  ''' </summary>
  Public Interface IProductAccounts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ProductInfo.IProductAccount
    Overloads Sub Fill(ProductId As Long, EffectiveBeginDate As DateTime)
    Overloads Function Add(Item As CALNENIX.API.ProductInfo.IProductAccount) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductAccount
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductAccount
    Overloads Sub Remove(Item As CALNENIX.API.ProductInfo.IProductAccount)
    Function GetProductAccountForDate(ReferenceDate As DateTime) As CALNENIX.API.ProductInfo.IProductAccount
  End Interface
End Namespace
