Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductAccount classes implement.
  ''' </summary>
  Public Interface IProductAccount
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property Subsystem() As String
    ReadOnly Property IsBeginDateValid() As Boolean
    ReadOnly Property IsOrderExistsForAccount() As Boolean
    Sub OnProductPropertyChange(PropertyName As String)
  End Interface
End Namespace
