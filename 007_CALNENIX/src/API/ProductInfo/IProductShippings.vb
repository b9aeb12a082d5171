' Typed collection of product shipping rules. Fill loads it by product, ship-via code, begin date
' and a domestic flag. Factory overloads create a rule from a ship-via code, and UpdateEndDates
' works across the whole set.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductShippings classes implement.
  ''' </summary>
  Public Interface IProductShippings
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductShipping
    ''' <summary>
    ''' The domestic-or-foreign choice is a Boolean here, while each item exposes it as an ICode and
    ''' a String.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Long, ByVal ShipViaCode As String, ByVal EffectiveBeginDate As Date, ByVal DomesticOrForeign As Boolean)
    Overloads Function Add(Item As CALNENIX.API.ProductInfo.IProductShipping) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductShipping
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductShipping
    Overloads Sub Remove(Item As CALNENIX.API.ProductInfo.IProductShipping)
    Sub UpdateEndDates()
    Overloads Function CreateProductShipping(ByVal ShipViaCode As String, ByVal BeginDate As Date, ByVal IsDomestic As Boolean) As CALNENIX.API.ProductInfo.IProductShipping
    ''' <summary>
    ''' This overload takes only the ship-via code, so the begin date and domestic choice are left
    ''' to the implementation.
    ''' </summary>
    Overloads Function CreateProductShipping(ByVal ShipViaCode As String) As CALNENIX.API.ProductInfo.IProductShipping
  End Interface
End Namespace
