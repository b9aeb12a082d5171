' Typed collection contract for IARRefundInfoView rows, adding typed item access, add, create and
' remove over IBusinessObjectCollection.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARRefundInfoViewList classes implement.
  ''' </summary>
  Public Interface IARRefundInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base collection's indexer, so list(i) returns an IARRefundInfoView without
    ''' a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AccountingInfo.IARRefundInfoView
    Overloads Function Add(Item As CALNENIX.API.AccountingInfo.IARRefundInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARRefundInfoView
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARRefundInfoView
    Overloads Sub Remove(Item As CALNENIX.API.AccountingInfo.IARRefundInfoView)
  End Interface
End Namespace
