' Declares a typed collection of IProductInvoiceMessage items. Besides the base collection
' members, it adds a Fill keyed by a Long message id.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the ProductInvoiceMessages classes implement.
  ''' </summary>
  Public Interface IProductInvoiceMessages
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage
    ''' <summary>
    ''' Overloads keeps any base Fill with a different signature reachable next to this Long-keyed
    ''' one.
    ''' </summary>
    Overloads Sub Fill(ByVal MessageID As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IProductInvoiceMessage)
  End Interface
End Namespace
