' Declares the collection contract for ICustomerRelatedDocumentHouseholdView items, with typed
' indexing, AddNew and CreateNew only. It has no typed Add or Remove, so those go through the base
' collection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerRelatedDocumentHouseholdViewList classes implement.
  ''' </summary>
  Public Interface ICustomerRelatedDocumentHouseholdViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdView
  End Interface
End Namespace
