Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerStatusView classes implement.
  ''' </summary>
  Public Interface ICustomerStatusView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property ActiveFlag() As Boolean
  End Interface
End Namespace
