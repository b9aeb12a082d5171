' Declares the segment view collection. Unlike its sibling lists it does not shadow Item, so
' indexing goes through the base collection's Item rather than returning the view type.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSegmentsViewList classes implement.
  ''' </summary>
  Public Interface ICustomerSegmentsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerSegmentsView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerSegmentsView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerSegmentsView
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerSegmentsView)
  End Interface
End Namespace
