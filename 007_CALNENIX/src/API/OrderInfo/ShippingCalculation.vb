Namespace API.OrderInfo

  ''' <summary>
  ''' Shipping calculation codes of a shipping rate line: by price, by weight or a flat rate.
  ''' </summary>
  Public NotInheritable Class ShippingCalculation

    Private Sub New()
    End Sub

    Public Const BY_PRICE As String = "BY_PRICE"
    Public Const BY_WEIGHT As String = "BY_WEIGHT"
    Public Const FLAT_RATE As String = "FLAT_RATE"

  End Class

End Namespace
