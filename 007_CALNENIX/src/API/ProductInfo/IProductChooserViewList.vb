' Declares the typed list of product chooser views, loaded through Fill from one product id and
' indexed as IProductChooserView.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductChooserViewList classes implement.
  ''' </summary>
  Public Interface IProductChooserViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductChooserView
    ''' <summary>
    ''' Fill takes a Long, the same type as ProductId on IProductChooserView.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductChooserView) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductChooserView
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductChooserView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductChooserView)
  End Interface
End Namespace
