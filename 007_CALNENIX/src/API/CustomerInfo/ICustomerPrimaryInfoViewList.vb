' Declares the collection contract for ICustomerPrimaryInfoView items. It offers a typed add and
' create but no typed Item indexer or Remove, so reads and removals go through the base
' collection's members.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerPrimaryInfoViewList classes implement.
  ''' </summary>
  Public Interface ICustomerPrimaryInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerPrimaryInfoView
  End Interface
End Namespace
