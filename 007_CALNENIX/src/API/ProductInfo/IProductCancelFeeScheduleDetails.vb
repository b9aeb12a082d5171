' Declares the typed collection of cancel-fee schedule detail objects, adding typed Add, AddNew,
' CreateNew and Remove on top of the base business-object collection.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductCancelFeeScheduleDetails classes implement.
  ''' </summary>
  Public Interface IProductCancelFeeScheduleDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' No typed Item is declared here, so indexed reads use the members inherited from
    ''' IBusinessObjectCollection.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductCancelFeeScheduleDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductCancelFeeScheduleDetail
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductCancelFeeScheduleDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductCancelFeeScheduleDetail)
  End Interface
End Namespace
