' Declares the typed collection of customer status views, whose elements expose only a read-only
' customer pair and an active flag.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerStatusViewList classes implement.
  ''' </summary>
  Public Interface ICustomerStatusViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerStatusView
    ''' <summary>
    ''' Fill takes the customer pair as a String and an Integer, the same types as the view's
    ''' MasterCustomerId and SubCustomerId.
    ''' </summary>
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerStatusView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerStatusView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerStatusView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerStatusView)
  End Interface
End Namespace
