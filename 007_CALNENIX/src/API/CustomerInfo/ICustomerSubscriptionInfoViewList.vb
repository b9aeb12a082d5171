' Declares the typed collection of subscription info views; the element interface adds no members
' of its own, so typed items expose only what the base business-object interface offers.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSubscriptionInfoViewList classes implement.
  ''' </summary>
  Public Interface ICustomerSubscriptionInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item by name, so code holding only the base collection interface
    ''' reaches the base indexer instead of this one.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerSubscriptionInfoView
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerSubscriptionInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerSubscriptionInfoView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerSubscriptionInfoView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerSubscriptionInfoView)
  End Interface
End Namespace
