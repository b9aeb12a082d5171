Namespace API
  ''' <summary>
  ''' Members that OrderDetail implements under this name; IOrderDetail inherits it.
  ''' </summary>
  Public Interface IPremiumCapable
    Sub AddRemovePremiums(ByVal ProductTuples() As Tuple(Of Long, Boolean, Long))
    Function IsExistingPremium(ByVal ProductId As Long, ByVal Quantity As Long) As Boolean
  End Interface
End Namespace
