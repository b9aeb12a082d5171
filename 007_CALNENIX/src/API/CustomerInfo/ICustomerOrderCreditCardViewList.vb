' Declares a typed collection contract for ICustomerOrderCreditCardView items, built on the base
' business-object collection. Callers fill it from five key values, then index, add, create or
' remove typed items.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerOrderCreditCardViewList classes implement.
  ''' </summary>
  Public Interface ICustomerOrderCreditCardViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item, so collection(i) returns the typed view without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CustomerCreditCardProfileId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView)
  End Interface
End Namespace
