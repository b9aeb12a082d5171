' Typed collection of IOrderFundRaisingDetail items. It narrows the generic business-object
' collection so that indexing, adding, creating and removing all work with the fund-raising detail
' type.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderFundRaisingDetails classes implement.
  ''' </summary>
  Public Interface IOrderFundRaisingDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows the base Item, so obj(i) returns an IOrderFundRaisingDetail without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderFundRaisingDetail
    ''' <summary>
    ''' Fill is keyed by a String order number and an Integer line number. Some sibling lists key by
    ''' a Decimal line number instead.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderFundRaisingDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderFundRaisingDetail
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderFundRaisingDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderFundRaisingDetail)
  End Interface
End Namespace
