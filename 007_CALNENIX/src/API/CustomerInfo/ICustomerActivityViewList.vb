' Declares a typed collection of ICustomerActivityView items. It is the type of
' ICustomerActivityView.FollowUpActivityViews, so follow-up views nest inside each view.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivityViewList classes implement.
  ''' </summary>
  Public Interface ICustomerActivityViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerActivityView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerActivityView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerActivityView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerActivityView)
  End Interface
End Namespace
